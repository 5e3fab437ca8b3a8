Partial Class frmPrintView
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
    Friend WithEvents butOk As System.Windows.Forms.Button
    Friend WithEvents ListView1 As System.Windows.Forms.ListView
    Friend WithEvents butUp As System.Windows.Forms.Button
    Friend WithEvents ButAll As System.Windows.Forms.Button
    Friend WithEvents butDeselect As System.Windows.Forms.Button
    Friend WithEvents butDown As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents listStored As System.Windows.Forms.ListBox
    Friend WithEvents butSave As System.Windows.Forms.Button
    Friend WithEvents butDelete As System.Windows.Forms.Button
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents butDefault As System.Windows.Forms.Button
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmPrintView))
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.butOk = New System.Windows.Forms.Button
        Me.ListView1 = New System.Windows.Forms.ListView
        Me.butUp = New System.Windows.Forms.Button
        Me.ButAll = New System.Windows.Forms.Button
        Me.butDeselect = New System.Windows.Forms.Button
        Me.butDown = New System.Windows.Forms.Button
        Me.Label1 = New System.Windows.Forms.Label
        Me.listStored = New System.Windows.Forms.ListBox
        Me.butSave = New System.Windows.Forms.Button
        Me.butDelete = New System.Windows.Forms.Button
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.butDefault = New System.Windows.Forms.Button
        Me.SuspendLayout()
        '
        'ImageList1
        '
        Me.ImageList1.ImageSize = New System.Drawing.Size(16, 16)
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
        '
        'butOk
        '
        Me.butOk.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.butOk.ForeColor = System.Drawing.Color.Black
        Me.butOk.ImageIndex = 7
        Me.butOk.ImageList = Me.ImageList1
        Me.butOk.Location = New System.Drawing.Point(366, 0)
        Me.butOk.Name = "butOk"
        Me.butOk.Size = New System.Drawing.Size(26, 26)
        Me.butOk.TabIndex = 8
        Me.ToolTip1.SetToolTip(Me.butOk, "Print")
        '
        'ListView1
        '
        Me.ListView1.AllowColumnReorder = True
        Me.ListView1.AutoArrange = False
        Me.ListView1.BackColor = System.Drawing.Color.White
        Me.ListView1.CheckBoxes = True
        Me.ListView1.ForeColor = System.Drawing.Color.Black
        Me.ListView1.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.None
        Me.ListView1.HideSelection = False
        Me.ListView1.LabelWrap = False
        Me.ListView1.Location = New System.Drawing.Point(0, 0)
        Me.ListView1.MultiSelect = False
        Me.ListView1.Name = "ListView1"
        Me.ListView1.Size = New System.Drawing.Size(184, 360)
        Me.ListView1.TabIndex = 0
        Me.ToolTip1.SetToolTip(Me.ListView1, "Select field to print")
        Me.ListView1.View = System.Windows.Forms.View.Details
        '
        'butUp
        '
        Me.butUp.ForeColor = System.Drawing.Color.Black
        Me.butUp.ImageIndex = 0
        Me.butUp.ImageList = Me.ImageList1
        Me.butUp.Location = New System.Drawing.Point(184, 0)
        Me.butUp.Name = "butUp"
        Me.butUp.Size = New System.Drawing.Size(26, 26)
        Me.butUp.TabIndex = 1
        Me.ToolTip1.SetToolTip(Me.butUp, "Move field up")
        '
        'ButAll
        '
        Me.ButAll.ForeColor = System.Drawing.Color.Black
        Me.ButAll.ImageIndex = 5
        Me.ButAll.ImageList = Me.ImageList1
        Me.ButAll.Location = New System.Drawing.Point(236, 0)
        Me.ButAll.Name = "ButAll"
        Me.ButAll.Size = New System.Drawing.Size(26, 26)
        Me.ButAll.TabIndex = 3
        Me.ToolTip1.SetToolTip(Me.ButAll, "Select all fields")
        '
        'butDeselect
        '
        Me.butDeselect.ForeColor = System.Drawing.Color.Black
        Me.butDeselect.ImageIndex = 6
        Me.butDeselect.ImageList = Me.ImageList1
        Me.butDeselect.Location = New System.Drawing.Point(262, 0)
        Me.butDeselect.Name = "butDeselect"
        Me.butDeselect.Size = New System.Drawing.Size(26, 26)
        Me.butDeselect.TabIndex = 4
        Me.ToolTip1.SetToolTip(Me.butDeselect, "Deselect all fields")
        '
        'butDown
        '
        Me.butDown.ForeColor = System.Drawing.Color.Black
        Me.butDown.ImageIndex = 1
        Me.butDown.ImageList = Me.ImageList1
        Me.butDown.Location = New System.Drawing.Point(210, 0)
        Me.butDown.Name = "butDown"
        Me.butDown.Size = New System.Drawing.Size(26, 26)
        Me.butDown.TabIndex = 2
        Me.ToolTip1.SetToolTip(Me.butDown, "Move field down")
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(184, 28)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(152, 12)
        Me.Label1.TabIndex = 9
        Me.Label1.Text = "Stored print selections"
        '
        'listStored
        '
        Me.listStored.BackColor = System.Drawing.Color.White
        Me.listStored.ForeColor = System.Drawing.Color.Black
        Me.listStored.Location = New System.Drawing.Point(188, 44)
        Me.listStored.Name = "listStored"
        Me.listStored.Size = New System.Drawing.Size(236, 225)
        Me.listStored.Sorted = True
        Me.listStored.TabIndex = 9
        Me.ToolTip1.SetToolTip(Me.listStored, "Double click to load stored print selection")
        '
        'butSave
        '
        Me.butSave.ForeColor = System.Drawing.Color.Black
        Me.butSave.ImageIndex = 3
        Me.butSave.ImageList = Me.ImageList1
        Me.butSave.Location = New System.Drawing.Point(314, 0)
        Me.butSave.Name = "butSave"
        Me.butSave.Size = New System.Drawing.Size(26, 26)
        Me.butSave.TabIndex = 6
        Me.ToolTip1.SetToolTip(Me.butSave, "Save current print selection")
        '
        'butDelete
        '
        Me.butDelete.ForeColor = System.Drawing.Color.Black
        Me.butDelete.ImageIndex = 2
        Me.butDelete.ImageList = Me.ImageList1
        Me.butDelete.Location = New System.Drawing.Point(340, 0)
        Me.butDelete.Name = "butDelete"
        Me.butDelete.Size = New System.Drawing.Size(26, 26)
        Me.butDelete.TabIndex = 7
        Me.ToolTip1.SetToolTip(Me.butDelete, "Delete print selection")
        '
        'butDefault
        '
        Me.butDefault.ForeColor = System.Drawing.Color.Black
        Me.butDefault.ImageIndex = 8
        Me.butDefault.ImageList = Me.ImageList1
        Me.butDefault.Location = New System.Drawing.Point(288, 0)
        Me.butDefault.Name = "butDefault"
        Me.butDefault.Size = New System.Drawing.Size(26, 26)
        Me.butDefault.TabIndex = 5
        Me.ToolTip1.SetToolTip(Me.butDefault, "Default setting")
        '
        'frmPrintView
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.BackColor = System.Drawing.Color.Silver
        Me.ClientSize = New System.Drawing.Size(426, 363)
        Me.Controls.Add(Me.butDefault)
        Me.Controls.Add(Me.butDelete)
        Me.Controls.Add(Me.butSave)
        Me.Controls.Add(Me.listStored)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.butDown)
        Me.Controls.Add(Me.butDeselect)
        Me.Controls.Add(Me.ButAll)
        Me.Controls.Add(Me.butUp)
        Me.Controls.Add(Me.ListView1)
        Me.Controls.Add(Me.butOk)
        Me.ForeColor = System.Drawing.Color.Black
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmPrintView"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Print View"
        Me.ResumeLayout(False)

    End Sub

End Class
