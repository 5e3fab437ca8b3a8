Partial Class frmSort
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
    Friend WithEvents butDown As System.Windows.Forms.Button
    Friend WithEvents ListViewAvailable As System.Windows.Forms.ListView
    Friend WithEvents butDeselectOne As System.Windows.Forms.Button
    Friend WithEvents butDefault As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents butUp As System.Windows.Forms.Button
    Friend WithEvents butApply As System.Windows.Forms.Button

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmSort))
        Me.ListViewAvailable = New System.Windows.Forms.ListView()
        Me.ListViewSelected = New System.Windows.Forms.ListView()
        Me.butDeselectOne = New System.Windows.Forms.Button()
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.butUp = New System.Windows.Forms.Button()
        Me.butDown = New System.Windows.Forms.Button()
        Me.butApply = New System.Windows.Forms.Button()
        Me.butDefault = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.SuspendLayout()
        '
        'ListViewAvailable
        '
        Me.ListViewAvailable.BackColor = System.Drawing.Color.White
        Me.ListViewAvailable.ForeColor = System.Drawing.Color.Black
        Me.ListViewAvailable.FullRowSelect = True
        Me.ListViewAvailable.GridLines = True
        Me.ListViewAvailable.HideSelection = False
        Me.ListViewAvailable.Location = New System.Drawing.Point(0, 20)
        Me.ListViewAvailable.MultiSelect = False
        Me.ListViewAvailable.Name = "ListViewAvailable"
        Me.ListViewAvailable.Size = New System.Drawing.Size(200, 152)
        Me.ListViewAvailable.TabIndex = 0
        Me.ListViewAvailable.View = System.Windows.Forms.View.Details
        '
        'ListViewSelected
        '
        Me.ListViewSelected.BackColor = System.Drawing.Color.White
        Me.ListViewSelected.ForeColor = System.Drawing.Color.Black
        Me.ListViewSelected.FullRowSelect = True
        Me.ListViewSelected.GridLines = True
        Me.ListViewSelected.HideSelection = False
        Me.ListViewSelected.Location = New System.Drawing.Point(195, 20)
        Me.ListViewSelected.MultiSelect = False
        Me.ListViewSelected.Name = "ListViewSelected"
        Me.ListViewSelected.Size = New System.Drawing.Size(200, 152)
        Me.ListViewSelected.TabIndex = 1
        Me.ListViewSelected.View = System.Windows.Forms.View.Details
        '
        'butDeselectOne
        '
        Me.butDeselectOne.ForeColor = System.Drawing.Color.Black
        Me.butDeselectOne.ImageIndex = 4
        Me.butDeselectOne.ImageList = Me.ImageList1
        Me.butDeselectOne.Location = New System.Drawing.Point(200, 175)
        Me.butDeselectOne.Name = "butDeselectOne"
        Me.butDeselectOne.Size = New System.Drawing.Size(26, 26)
        Me.butDeselectOne.TabIndex = 3
        Me.ToolTip1.SetToolTip(Me.butDeselectOne, "Remove")
        '
        'ImageList1
        '
        Me.ImageList1.ImageSize = New System.Drawing.Size(16, 16)
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
        '
        'butUp
        '
        Me.butUp.ForeColor = System.Drawing.Color.Black
        Me.butUp.ImageIndex = 2
        Me.butUp.ImageList = Me.ImageList1
        Me.butUp.Location = New System.Drawing.Point(226, 175)
        Me.butUp.Name = "butUp"
        Me.butUp.Size = New System.Drawing.Size(26, 26)
        Me.butUp.TabIndex = 4
        Me.ToolTip1.SetToolTip(Me.butUp, "Move up")
        '
        'butDown
        '
        Me.butDown.ForeColor = System.Drawing.Color.Black
        Me.butDown.ImageIndex = 3
        Me.butDown.ImageList = Me.ImageList1
        Me.butDown.Location = New System.Drawing.Point(252, 175)
        Me.butDown.Name = "butDown"
        Me.butDown.Size = New System.Drawing.Size(26, 26)
        Me.butDown.TabIndex = 5
        Me.ToolTip1.SetToolTip(Me.butDown, "Move down")
        '
        'butApply
        '
        Me.butApply.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.butApply.ForeColor = System.Drawing.Color.Black
        Me.butApply.ImageIndex = 0
        Me.butApply.ImageList = Me.ImageList1
        Me.butApply.Location = New System.Drawing.Point(0, 175)
        Me.butApply.Name = "butApply"
        Me.butApply.Size = New System.Drawing.Size(26, 26)
        Me.butApply.TabIndex = 2
        Me.ToolTip1.SetToolTip(Me.butApply, "Set")
        '
        'butDefault
        '
        Me.butDefault.ForeColor = System.Drawing.Color.Black
        Me.butDefault.ImageIndex = 5
        Me.butDefault.ImageList = Me.ImageList1
        Me.butDefault.Location = New System.Drawing.Point(278, 175)
        Me.butDefault.Name = "butDefault"
        Me.butDefault.Size = New System.Drawing.Size(26, 26)
        Me.butDefault.TabIndex = 6
        Me.ToolTip1.SetToolTip(Me.butDefault, "Default sorted by Id")
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(0, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(180, 16)
        Me.Label1.TabIndex = 6
        Me.Label1.Text = "Available (double click to select)"
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(195, 0)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(200, 16)
        Me.Label2.TabIndex = 7
        Me.Label2.Text = "Selected (double click to change order)"
        '
        'frmSort
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.BackColor = System.Drawing.Color.Silver
        Me.ClientSize = New System.Drawing.Size(394, 201)
        Me.Controls.Add(Me.butDefault)
        Me.Controls.Add(Me.butApply)
        Me.Controls.Add(Me.butDown)
        Me.Controls.Add(Me.butUp)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.butDeselectOne)
        Me.Controls.Add(Me.ListViewSelected)
        Me.Controls.Add(Me.ListViewAvailable)
        Me.ForeColor = System.Drawing.Color.Black
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmSort"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "New Sort Specification"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents ListViewSelected As System.Windows.Forms.ListView
End Class
