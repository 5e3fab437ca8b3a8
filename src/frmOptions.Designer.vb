Partial Class frmOptions
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents Button7 As System.Windows.Forms.Button
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Button9 As System.Windows.Forms.Button
    Friend WithEvents Button10 As System.Windows.Forms.Button
    Friend WithEvents butClear As System.Windows.Forms.Button
    Friend WithEvents FinYear0 As System.Windows.Forms.RadioButton
    Friend WithEvents FinYear1 As System.Windows.Forms.RadioButton
    Friend WithEvents FinYear2 As System.Windows.Forms.RadioButton
    Friend WithEvents FinYear3 As System.Windows.Forms.RadioButton
    Friend WithEvents PrintPreviewDialog1 As System.Windows.Forms.PrintPreviewDialog
    Friend WithEvents butPurchases As System.Windows.Forms.Button
    Friend WithEvents FinYear As System.Windows.Forms.GroupBox
    Friend WithEvents butFrom As System.Windows.Forms.Button
    Friend WithEvents chNote As System.Windows.Forms.CheckBox
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmOptions))
        Me.Button2 = New System.Windows.Forms.Button
        Me.Button7 = New System.Windows.Forms.Button
        Me.Button1 = New System.Windows.Forms.Button
        Me.Button9 = New System.Windows.Forms.Button
        Me.Button10 = New System.Windows.Forms.Button
        Me.butClear = New System.Windows.Forms.Button
        Me.FinYear3 = New System.Windows.Forms.RadioButton
        Me.FinYear2 = New System.Windows.Forms.RadioButton
        Me.FinYear1 = New System.Windows.Forms.RadioButton
        Me.FinYear0 = New System.Windows.Forms.RadioButton
        Me.PrintPreviewDialog1 = New System.Windows.Forms.PrintPreviewDialog
        Me.butPurchases = New System.Windows.Forms.Button
        Me.FinYear = New System.Windows.Forms.GroupBox
        Me.butFrom = New System.Windows.Forms.Button
        Me.chNote = New System.Windows.Forms.CheckBox
        Me.FinYear.SuspendLayout()
        Me.SuspendLayout()
        '
        'Button2
        '
        Me.Button2.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Button2.ForeColor = System.Drawing.Color.Black
        Me.Button2.Location = New System.Drawing.Point(0, 24)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(108, 24)
        Me.Button2.TabIndex = 4
        Me.Button2.Text = "C&lients"
        '
        'Button7
        '
        Me.Button7.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Button7.ForeColor = System.Drawing.Color.Black
        Me.Button7.Location = New System.Drawing.Point(216, 0)
        Me.Button7.Name = "Button7"
        Me.Button7.Size = New System.Drawing.Size(108, 24)
        Me.Button7.TabIndex = 2
        Me.Button7.Text = "&Reasons"
        '
        'Button1
        '
        Me.Button1.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Button1.ForeColor = System.Drawing.Color.Black
        Me.Button1.Location = New System.Drawing.Point(324, 0)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(108, 24)
        Me.Button1.TabIndex = 3
        Me.Button1.Text = "&Types"
        '
        'Button9
        '
        Me.Button9.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Button9.ForeColor = System.Drawing.Color.Black
        Me.Button9.Location = New System.Drawing.Point(108, 0)
        Me.Button9.Name = "Button9"
        Me.Button9.Size = New System.Drawing.Size(108, 24)
        Me.Button9.TabIndex = 1
        Me.Button9.Text = "&Drivers"
        '
        'Button10
        '
        Me.Button10.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Button10.ForeColor = System.Drawing.Color.Black
        Me.Button10.Location = New System.Drawing.Point(0, 0)
        Me.Button10.Name = "Button10"
        Me.Button10.Size = New System.Drawing.Size(108, 24)
        Me.Button10.TabIndex = 0
        Me.Button10.Text = "&Cars"
        '
        'butClear
        '
        Me.butClear.BackColor = System.Drawing.Color.Silver
        Me.butClear.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.butClear.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.butClear.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.butClear.Location = New System.Drawing.Point(324, 24)
        Me.butClear.Name = "butClear"
        Me.butClear.Size = New System.Drawing.Size(108, 24)
        Me.butClear.TabIndex = 7
        Me.butClear.Text = "Delete &All"
        '
        'FinYear3
        '
        Me.FinYear3.Location = New System.Drawing.Point(328, 20)
        Me.FinYear3.Name = "FinYear3"
        Me.FinYear3.Size = New System.Drawing.Size(80, 16)
        Me.FinYear3.TabIndex = 3
        Me.FinYear3.Text = "April/March"
        '
        'FinYear2
        '
        Me.FinYear2.Location = New System.Drawing.Point(204, 20)
        Me.FinYear2.Name = "FinYear2"
        Me.FinYear2.Size = New System.Drawing.Size(124, 16)
        Me.FinYear2.TabIndex = 2
        Me.FinYear2.Text = "January/December"
        '
        'FinYear1
        '
        Me.FinYear1.Location = New System.Drawing.Point(80, 20)
        Me.FinYear1.Name = "FinYear1"
        Me.FinYear1.Size = New System.Drawing.Size(128, 16)
        Me.FinYear1.TabIndex = 1
        Me.FinYear1.Text = "October/September"
        '
        'FinYear0
        '
        Me.FinYear0.Checked = True
        Me.FinYear0.Location = New System.Drawing.Point(4, 20)
        Me.FinYear0.Name = "FinYear0"
        Me.FinYear0.Size = New System.Drawing.Size(76, 16)
        Me.FinYear0.TabIndex = 0
        Me.FinYear0.TabStop = True
        Me.FinYear0.Text = "July/June"
        '
        'PrintPreviewDialog1
        '
        Me.PrintPreviewDialog1.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.PrintPreviewDialog1.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.PrintPreviewDialog1.ClientSize = New System.Drawing.Size(400, 300)
        Me.PrintPreviewDialog1.Enabled = True
        Me.PrintPreviewDialog1.Icon = CType(resources.GetObject("PrintPreviewDialog1.Icon"), System.Drawing.Icon)
        Me.PrintPreviewDialog1.Location = New System.Drawing.Point(154, 154)
        Me.PrintPreviewDialog1.MinimumSize = New System.Drawing.Size(375, 250)
        Me.PrintPreviewDialog1.Name = "PrintPreviewDialog1"
        Me.PrintPreviewDialog1.TransparencyKey = System.Drawing.Color.Empty
        Me.PrintPreviewDialog1.Visible = False
        '
        'butPurchases
        '
        Me.butPurchases.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.butPurchases.ForeColor = System.Drawing.Color.Black
        Me.butPurchases.Location = New System.Drawing.Point(108, 24)
        Me.butPurchases.Name = "butPurchases"
        Me.butPurchases.Size = New System.Drawing.Size(108, 24)
        Me.butPurchases.TabIndex = 5
        Me.butPurchases.Text = "&Purchases"
        '
        'FinYear
        '
        Me.FinYear.Controls.Add(Me.FinYear2)
        Me.FinYear.Controls.Add(Me.FinYear1)
        Me.FinYear.Controls.Add(Me.FinYear0)
        Me.FinYear.Controls.Add(Me.FinYear3)
        Me.FinYear.Location = New System.Drawing.Point(0, 52)
        Me.FinYear.Name = "FinYear"
        Me.FinYear.Size = New System.Drawing.Size(432, 40)
        Me.FinYear.TabIndex = 8
        Me.FinYear.TabStop = False
        Me.FinYear.Text = "Financial year"
        '
        'butFrom
        '
        Me.butFrom.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.butFrom.ForeColor = System.Drawing.Color.Black
        Me.butFrom.Location = New System.Drawing.Point(216, 24)
        Me.butFrom.Name = "butFrom"
        Me.butFrom.Size = New System.Drawing.Size(108, 24)
        Me.butFrom.TabIndex = 6
        Me.butFrom.Text = "&From"
        '
        'chNote
        '
        Me.chNote.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.chNote.Location = New System.Drawing.Point(4, 96)
        Me.chNote.Name = "chNote"
        Me.chNote.Size = New System.Drawing.Size(420, 36)
        Me.chNote.TabIndex = 11
        Me.chNote.Text = "Automatically update note - turn it off only if systems slows down processing lar" & _
        "ge number of records"
        '
        'frmOptions
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.BackColor = System.Drawing.Color.Silver
        Me.ClientSize = New System.Drawing.Size(434, 135)
        Me.Controls.Add(Me.chNote)
        Me.Controls.Add(Me.butFrom)
        Me.Controls.Add(Me.FinYear)
        Me.Controls.Add(Me.butPurchases)
        Me.Controls.Add(Me.butClear)
        Me.Controls.Add(Me.Button10)
        Me.Controls.Add(Me.Button9)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.Button7)
        Me.Controls.Add(Me.Button2)
        Me.ForeColor = System.Drawing.Color.Black
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmOptions"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "System Settings"
        Me.FinYear.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
