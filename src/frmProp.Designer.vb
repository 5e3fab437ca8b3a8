Partial Class frmProp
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
    Friend WithEvents butImport As System.Windows.Forms.Button
    Friend WithEvents butAccept As System.Windows.Forms.Button
    Friend WithEvents txtLog As System.Windows.Forms.TextBox
    Friend WithEvents ButDelete As System.Windows.Forms.Button
    Friend WithEvents butDone As System.Windows.Forms.Button
    Friend WithEvents butReplace As System.Windows.Forms.Button
    Friend WithEvents lblImport As System.Windows.Forms.Label
    Friend WithEvents ComboImport As System.Windows.Forms.ComboBox
    Friend WithEvents lblNow As System.Windows.Forms.Label
    Friend WithEvents Listnow As System.Windows.Forms.ListBox
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmProp))
        Me.butImport = New System.Windows.Forms.Button()
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.butAccept = New System.Windows.Forms.Button()
        Me.txtLog = New System.Windows.Forms.TextBox()
        Me.ButDelete = New System.Windows.Forms.Button()
        Me.butDone = New System.Windows.Forms.Button()
        Me.butReplace = New System.Windows.Forms.Button()
        Me.ComboImport = New System.Windows.Forms.ComboBox()
        Me.lblImport = New System.Windows.Forms.Label()
        Me.lblNow = New System.Windows.Forms.Label()
        Me.Listnow = New System.Windows.Forms.ListBox()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.SuspendLayout()
        '
        'butImport
        '
        Me.butImport.BackColor = System.Drawing.Color.Silver
        Me.butImport.ForeColor = System.Drawing.Color.Black
        Me.butImport.ImageIndex = 3
        Me.butImport.ImageList = Me.ImageList1
        Me.butImport.Location = New System.Drawing.Point(104, 0)
        Me.butImport.Name = "butImport"
        Me.butImport.Size = New System.Drawing.Size(26, 26)
        Me.butImport.TabIndex = 4
        Me.ToolTip1.SetToolTip(Me.butImport, "Import text file")
        '
        'ImageList1
        '
        Me.ImageList1.ImageSize = New System.Drawing.Size(16, 16)
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
        '
        'butAccept
        '
        Me.butAccept.BackColor = System.Drawing.Color.Silver
        Me.butAccept.ForeColor = System.Drawing.Color.Black
        Me.butAccept.ImageIndex = 2
        Me.butAccept.ImageList = Me.ImageList1
        Me.butAccept.Location = New System.Drawing.Point(26, 0)
        Me.butAccept.Name = "butAccept"
        Me.butAccept.Size = New System.Drawing.Size(26, 26)
        Me.butAccept.TabIndex = 1
        Me.ToolTip1.SetToolTip(Me.butAccept, "Add")
        '
        'txtLog
        '
        Me.txtLog.BackColor = System.Drawing.Color.Silver
        Me.txtLog.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.txtLog.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtLog.ForeColor = System.Drawing.Color.Black
        Me.txtLog.Location = New System.Drawing.Point(0, 285)
        Me.txtLog.Multiline = True
        Me.txtLog.Name = "txtLog"
        Me.txtLog.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.txtLog.Size = New System.Drawing.Size(320, 56)
        Me.txtLog.TabIndex = 8
        Me.txtLog.Text = "Log"
        '
        'ButDelete
        '
        Me.ButDelete.BackColor = System.Drawing.Color.Silver
        Me.ButDelete.ForeColor = System.Drawing.Color.Black
        Me.ButDelete.ImageIndex = 1
        Me.ButDelete.ImageList = Me.ImageList1
        Me.ButDelete.Location = New System.Drawing.Point(52, 0)
        Me.ButDelete.Name = "ButDelete"
        Me.ButDelete.Size = New System.Drawing.Size(26, 26)
        Me.ButDelete.TabIndex = 2
        Me.ToolTip1.SetToolTip(Me.ButDelete, "Delete not used")
        '
        'butDone
        '
        Me.butDone.BackColor = System.Drawing.Color.Silver
        Me.butDone.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.butDone.ForeColor = System.Drawing.Color.Black
        Me.butDone.ImageIndex = 0
        Me.butDone.ImageList = Me.ImageList1
        Me.butDone.Location = New System.Drawing.Point(0, 0)
        Me.butDone.Name = "butDone"
        Me.butDone.Size = New System.Drawing.Size(26, 26)
        Me.butDone.TabIndex = 0
        Me.ToolTip1.SetToolTip(Me.butDone, "Done")
        '
        'butReplace
        '
        Me.butReplace.BackColor = System.Drawing.Color.Silver
        Me.butReplace.ForeColor = System.Drawing.Color.Black
        Me.butReplace.ImageIndex = 4
        Me.butReplace.ImageList = Me.ImageList1
        Me.butReplace.Location = New System.Drawing.Point(78, 0)
        Me.butReplace.Name = "butReplace"
        Me.butReplace.Size = New System.Drawing.Size(26, 26)
        Me.butReplace.TabIndex = 3
        Me.ToolTip1.SetToolTip(Me.butReplace, "Replace")
        '
        'ComboImport
        '
        Me.ComboImport.BackColor = System.Drawing.Color.White
        Me.ComboImport.DropDownStyle = System.Windows.Forms.ComboBoxStyle.Simple
        Me.ComboImport.ForeColor = System.Drawing.Color.Black
        Me.ComboImport.Location = New System.Drawing.Point(0, 208)
        Me.ComboImport.Name = "ComboImport"
        Me.ComboImport.Size = New System.Drawing.Size(200, 65)
        Me.ComboImport.TabIndex = 7
        Me.ToolTip1.SetToolTip(Me.ComboImport, "Entered/Imported data - click add button to add")
        '
        'lblImport
        '
        Me.lblImport.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblImport.Location = New System.Drawing.Point(0, 200)
        Me.lblImport.Name = "lblImport"
        Me.lblImport.Size = New System.Drawing.Size(200, 12)
        Me.lblImport.TabIndex = 79
        Me.lblImport.Text = "Entered/Imported"
        Me.lblImport.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblNow
        '
        Me.lblNow.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblNow.Location = New System.Drawing.Point(0, 32)
        Me.lblNow.Name = "lblNow"
        Me.lblNow.Size = New System.Drawing.Size(64, 12)
        Me.lblNow.TabIndex = 80
        Me.lblNow.Text = "Stored"
        Me.lblNow.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Listnow
        '
        Me.Listnow.BackColor = System.Drawing.Color.White
        Me.Listnow.ForeColor = System.Drawing.Color.Black
        Me.Listnow.Location = New System.Drawing.Point(0, 48)
        Me.Listnow.Name = "Listnow"
        Me.Listnow.Size = New System.Drawing.Size(200, 147)
        Me.Listnow.TabIndex = 5
        '
        'frmProp
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.BackColor = System.Drawing.Color.Silver
        Me.CancelButton = Me.butDone
        Me.ClientSize = New System.Drawing.Size(320, 341)
        Me.Controls.Add(Me.Listnow)
        Me.Controls.Add(Me.lblNow)
        Me.Controls.Add(Me.lblImport)
        Me.Controls.Add(Me.ComboImport)
        Me.Controls.Add(Me.butReplace)
        Me.Controls.Add(Me.butDone)
        Me.Controls.Add(Me.ButDelete)
        Me.Controls.Add(Me.txtLog)
        Me.Controls.Add(Me.butAccept)
        Me.Controls.Add(Me.butImport)
        Me.ForeColor = System.Drawing.Color.Black
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmProp"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Import/Enter Values"
        Me.ResumeLayout(False)

    End Sub

End Class
