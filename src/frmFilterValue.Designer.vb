Partial Class frmFilterValue
#Region "Windows Form Designer generated code "
    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmFilterValue))
        Me.ListBoxValues = New System.Windows.Forms.ListBox
        Me.TextBoxValue = New System.Windows.Forms.TextBox
        Me.LabelMsg = New System.Windows.Forms.Label
        Me.Button6 = New System.Windows.Forms.Button
        Me.butAnd = New System.Windows.Forms.Button
        Me.butOr = New System.Windows.Forms.Button
        Me.Button0 = New System.Windows.Forms.Button
        Me.Button1 = New System.Windows.Forms.Button
        Me.Button2 = New System.Windows.Forms.Button
        Me.Button3 = New System.Windows.Forms.Button
        Me.Button4 = New System.Windows.Forms.Button
        Me.Button5 = New System.Windows.Forms.Button
        Me.Label1 = New System.Windows.Forms.Label
        Me.butCancel = New System.Windows.Forms.Button
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.butOK = New System.Windows.Forms.Button
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.SuspendLayout()
        '
        'ListBoxValues
        '
        Me.ListBoxValues.BackColor = System.Drawing.Color.White
        Me.ListBoxValues.ForeColor = System.Drawing.Color.Black
        Me.ListBoxValues.Location = New System.Drawing.Point(0, 84)
        Me.ListBoxValues.Name = "ListBoxValues"
        Me.ListBoxValues.Size = New System.Drawing.Size(400, 134)
        Me.ListBoxValues.TabIndex = 10
        '
        'TextBoxValue
        '
        Me.TextBoxValue.BackColor = System.Drawing.Color.White
        Me.TextBoxValue.ForeColor = System.Drawing.Color.Black
        Me.TextBoxValue.Location = New System.Drawing.Point(0, 64)
        Me.TextBoxValue.MaxLength = 2000
        Me.TextBoxValue.Name = "TextBoxValue"
        Me.TextBoxValue.Size = New System.Drawing.Size(400, 20)
        Me.TextBoxValue.TabIndex = 9
        Me.TextBoxValue.Text = ""
        '
        'LabelMsg
        '
        Me.LabelMsg.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.LabelMsg.Location = New System.Drawing.Point(0, 24)
        Me.LabelMsg.Name = "LabelMsg"
        Me.LabelMsg.Size = New System.Drawing.Size(400, 24)
        Me.LabelMsg.TabIndex = 10
        '
        'Button6
        '
        Me.Button6.Cursor = System.Windows.Forms.Cursors.Default
        Me.Button6.ForeColor = System.Drawing.Color.Navy
        Me.Button6.Location = New System.Drawing.Point(328, 0)
        Me.Button6.Name = "Button6"
        Me.Button6.Size = New System.Drawing.Size(72, 24)
        Me.Button6.TabIndex = 8
        Me.Button6.Text = "LIKE"
        Me.ToolTip1.SetToolTip(Me.Button6, "Set to LIKE")
        '
        'butAnd
        '
        Me.butAnd.Cursor = System.Windows.Forms.Cursors.Default
        Me.butAnd.ForeColor = System.Drawing.Color.Navy
        Me.butAnd.Location = New System.Drawing.Point(0, 0)
        Me.butAnd.Name = "butAnd"
        Me.butAnd.Size = New System.Drawing.Size(40, 24)
        Me.butAnd.TabIndex = 0
        Me.butAnd.Tag = ""
        Me.butAnd.Text = "And"
        Me.ToolTip1.SetToolTip(Me.butAnd, "Set to AND")
        '
        'butOr
        '
        Me.butOr.Cursor = System.Windows.Forms.Cursors.Default
        Me.butOr.ForeColor = System.Drawing.Color.Navy
        Me.butOr.Location = New System.Drawing.Point(40, 0)
        Me.butOr.Name = "butOr"
        Me.butOr.Size = New System.Drawing.Size(40, 24)
        Me.butOr.TabIndex = 1
        Me.butOr.Tag = ""
        Me.butOr.Text = "Or"
        Me.ToolTip1.SetToolTip(Me.butOr, "Set to OR")
        '
        'Button0
        '
        Me.Button0.Cursor = System.Windows.Forms.Cursors.Default
        Me.Button0.ForeColor = System.Drawing.Color.Navy
        Me.Button0.Location = New System.Drawing.Point(88, 0)
        Me.Button0.Name = "Button0"
        Me.Button0.Size = New System.Drawing.Size(32, 24)
        Me.Button0.TabIndex = 2
        Me.Button0.Text = "="
        Me.ToolTip1.SetToolTip(Me.Button0, "Set to EQUAL")
        '
        'Button1
        '
        Me.Button1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Button1.ForeColor = System.Drawing.Color.Navy
        Me.Button1.Location = New System.Drawing.Point(120, 0)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(32, 24)
        Me.Button1.TabIndex = 3
        Me.Button1.Text = "<"
        Me.ToolTip1.SetToolTip(Me.Button1, "Set to LESS THAN")
        '
        'Button2
        '
        Me.Button2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Button2.ForeColor = System.Drawing.Color.Navy
        Me.Button2.Location = New System.Drawing.Point(152, 0)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(32, 24)
        Me.Button2.TabIndex = 4
        Me.Button2.Text = "<="
        Me.ToolTip1.SetToolTip(Me.Button2, "Set to LESS OR EQUAL TO")
        '
        'Button3
        '
        Me.Button3.Cursor = System.Windows.Forms.Cursors.Default
        Me.Button3.ForeColor = System.Drawing.Color.Navy
        Me.Button3.Location = New System.Drawing.Point(184, 0)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(32, 24)
        Me.Button3.TabIndex = 5
        Me.Button3.Text = ">"
        Me.ToolTip1.SetToolTip(Me.Button3, "Set to GREATER THAN")
        '
        'Button4
        '
        Me.Button4.Cursor = System.Windows.Forms.Cursors.Default
        Me.Button4.ForeColor = System.Drawing.Color.Navy
        Me.Button4.Location = New System.Drawing.Point(216, 0)
        Me.Button4.Name = "Button4"
        Me.Button4.Size = New System.Drawing.Size(32, 24)
        Me.Button4.TabIndex = 6
        Me.Button4.Text = ">="
        Me.ToolTip1.SetToolTip(Me.Button4, "Set to GREATER OR EQUAL TO")
        '
        'Button5
        '
        Me.Button5.Cursor = System.Windows.Forms.Cursors.Default
        Me.Button5.ForeColor = System.Drawing.Color.Navy
        Me.Button5.Location = New System.Drawing.Point(248, 0)
        Me.Button5.Name = "Button5"
        Me.Button5.Size = New System.Drawing.Size(32, 24)
        Me.Button5.TabIndex = 7
        Me.Button5.Text = "<>"
        Me.ToolTip1.SetToolTip(Me.Button5, "Set to NOT EQUAL")
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(0, 48)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(384, 16)
        Me.Label1.TabIndex = 11
        Me.Label1.Text = "Specify value"
        '
        'butCancel
        '
        Me.butCancel.Cursor = System.Windows.Forms.Cursors.Default
        Me.butCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.butCancel.ForeColor = System.Drawing.Color.Black
        Me.butCancel.ImageIndex = 1
        Me.butCancel.ImageList = Me.ImageList1
        Me.butCancel.Location = New System.Drawing.Point(32, 220)
        Me.butCancel.Name = "butCancel"
        Me.butCancel.Size = New System.Drawing.Size(26, 26)
        Me.butCancel.TabIndex = 12
        Me.ToolTip1.SetToolTip(Me.butCancel, "Cancel")
        '
        'ImageList1
        '
        Me.ImageList1.ImageSize = New System.Drawing.Size(16, 16)
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
        '
        'butOK
        '
        Me.butOK.Cursor = System.Windows.Forms.Cursors.Default
        Me.butOK.ForeColor = System.Drawing.Color.Black
        Me.butOK.ImageIndex = 0
        Me.butOK.ImageList = Me.ImageList1
        Me.butOK.Location = New System.Drawing.Point(0, 220)
        Me.butOK.Name = "butOK"
        Me.butOK.Size = New System.Drawing.Size(26, 26)
        Me.butOK.TabIndex = 11
        Me.ToolTip1.SetToolTip(Me.butOK, "Set")
        '
        'frmFilterValue
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.BackColor = System.Drawing.Color.Silver
        Me.CancelButton = Me.butCancel
        Me.ClientSize = New System.Drawing.Size(402, 247)
        Me.ControlBox = False
        Me.Controls.Add(Me.Button6)
        Me.Controls.Add(Me.butOK)
        Me.Controls.Add(Me.butCancel)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.LabelMsg)
        Me.Controls.Add(Me.Button5)
        Me.Controls.Add(Me.Button4)
        Me.Controls.Add(Me.Button3)
        Me.Controls.Add(Me.Button2)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.Button0)
        Me.Controls.Add(Me.butOr)
        Me.Controls.Add(Me.butAnd)
        Me.Controls.Add(Me.TextBoxValue)
        Me.Controls.Add(Me.ListBoxValues)
        Me.ForeColor = System.Drawing.Color.Black
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmFilterValue"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "frmSelectFilterValue"
        Me.ResumeLayout(False)

    End Sub
    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer
    Friend WithEvents ListBoxValues As System.Windows.Forms.ListBox
    Friend WithEvents Button3 As System.Windows.Forms.Button
    Friend WithEvents TextBoxValue As System.Windows.Forms.TextBox
    Friend WithEvents butAnd As System.Windows.Forms.Button
    Friend WithEvents butOr As System.Windows.Forms.Button
    Friend WithEvents Button0 As System.Windows.Forms.Button
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Button4 As System.Windows.Forms.Button
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents Button5 As System.Windows.Forms.Button
    Friend WithEvents LabelMsg As System.Windows.Forms.Label
    Friend WithEvents butCancel As System.Windows.Forms.Button
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents Button6 As System.Windows.Forms.Button
    Friend WithEvents butOK As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
#End Region
End Class
