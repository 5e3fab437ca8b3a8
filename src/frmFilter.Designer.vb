<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmFilter
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents ListViewAvailable As System.Windows.Forms.ListView
    Friend WithEvents ListViewSelected As System.Windows.Forms.ListView
    Friend WithEvents butDeselectAll As System.Windows.Forms.Button
    Friend WithEvents butDeselectOne As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents butUp As System.Windows.Forms.Button
    Friend WithEvents butOk As System.Windows.Forms.Button
    Friend WithEvents butDown As System.Windows.Forms.Button
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmFilter))
        Me.ListViewAvailable = New System.Windows.Forms.ListView()
        Me.ListViewSelected = New System.Windows.Forms.ListView()
        Me.butDeselectAll = New System.Windows.Forms.Button()
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.butDeselectOne = New System.Windows.Forms.Button()
        Me.butUp = New System.Windows.Forms.Button()
        Me.butDown = New System.Windows.Forms.Button()
        Me.butOk = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.SuspendLayout()
        '
        'ListViewAvailable
        '
        Me.ListViewAvailable.BackColor = System.Drawing.Color.White
        Me.ListViewAvailable.Cursor = System.Windows.Forms.Cursors.Default
        Me.ListViewAvailable.ForeColor = System.Drawing.Color.Black
        Me.ListViewAvailable.FullRowSelect = True
        Me.ListViewAvailable.GridLines = True
        Me.ListViewAvailable.HideSelection = False
        Me.ListViewAvailable.Location = New System.Drawing.Point(0, 16)
        Me.ListViewAvailable.MultiSelect = False
        Me.ListViewAvailable.Name = "ListViewAvailable"
        Me.ListViewAvailable.Size = New System.Drawing.Size(424, 152)
        Me.ListViewAvailable.TabIndex = 0
        Me.ListViewAvailable.View = System.Windows.Forms.View.Details
        '
        'ListViewSelected
        '
        Me.ListViewSelected.BackColor = System.Drawing.Color.White
        Me.ListViewSelected.Cursor = System.Windows.Forms.Cursors.Hand
        Me.ListViewSelected.ForeColor = System.Drawing.Color.Black
        Me.ListViewSelected.FullRowSelect = True
        Me.ListViewSelected.GridLines = True
        Me.ListViewSelected.HideSelection = False
        Me.ListViewSelected.Location = New System.Drawing.Point(0, 190)
        Me.ListViewSelected.MultiSelect = False
        Me.ListViewSelected.Name = "ListViewSelected"
        Me.ListViewSelected.Size = New System.Drawing.Size(424, 175)
        Me.ListViewSelected.TabIndex = 1
        Me.ListViewSelected.View = System.Windows.Forms.View.Details
        '
        'butDeselectAll
        '
        Me.butDeselectAll.BackColor = System.Drawing.Color.Silver
        Me.butDeselectAll.Cursor = System.Windows.Forms.Cursors.Default
        Me.butDeselectAll.ForeColor = System.Drawing.Color.Black
        Me.butDeselectAll.ImageIndex = 5
        Me.butDeselectAll.ImageList = Me.ImageList1
        Me.butDeselectAll.Location = New System.Drawing.Point(125, 370)
        Me.butDeselectAll.Name = "butDeselectAll"
        Me.butDeselectAll.Size = New System.Drawing.Size(30, 26)
        Me.butDeselectAll.TabIndex = 6
        Me.ToolTip1.SetToolTip(Me.butDeselectAll, "Remove all")
        '
        'ImageList1
        '
        Me.ImageList1.ImageSize = New System.Drawing.Size(16, 16)
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
        '
        'butDeselectOne
        '
        Me.butDeselectOne.Cursor = System.Windows.Forms.Cursors.Default
        Me.butDeselectOne.ForeColor = System.Drawing.Color.Black
        Me.butDeselectOne.ImageIndex = 4
        Me.butDeselectOne.ImageList = Me.ImageList1
        Me.butDeselectOne.Location = New System.Drawing.Point(95, 370)
        Me.butDeselectOne.Name = "butDeselectOne"
        Me.butDeselectOne.Size = New System.Drawing.Size(30, 26)
        Me.butDeselectOne.TabIndex = 5
        Me.ToolTip1.SetToolTip(Me.butDeselectOne, "Remove one")
        '
        'butUp
        '
        Me.butUp.Cursor = System.Windows.Forms.Cursors.Default
        Me.butUp.ForeColor = System.Drawing.Color.Black
        Me.butUp.ImageIndex = 2
        Me.butUp.ImageList = Me.ImageList1
        Me.butUp.Location = New System.Drawing.Point(35, 370)
        Me.butUp.Name = "butUp"
        Me.butUp.Size = New System.Drawing.Size(30, 26)
        Me.butUp.TabIndex = 3
        Me.ToolTip1.SetToolTip(Me.butUp, "Move up")
        '
        'butDown
        '
        Me.butDown.Cursor = System.Windows.Forms.Cursors.Default
        Me.butDown.ForeColor = System.Drawing.Color.Black
        Me.butDown.ImageIndex = 3
        Me.butDown.ImageList = Me.ImageList1
        Me.butDown.Location = New System.Drawing.Point(65, 370)
        Me.butDown.Name = "butDown"
        Me.butDown.Size = New System.Drawing.Size(30, 26)
        Me.butDown.TabIndex = 4
        Me.ToolTip1.SetToolTip(Me.butDown, "Move down")
        '
        'butOk
        '
        Me.butOk.Cursor = System.Windows.Forms.Cursors.Default
        Me.butOk.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.butOk.ForeColor = System.Drawing.Color.Black
        Me.butOk.ImageIndex = 0
        Me.butOk.ImageList = Me.ImageList1
        Me.butOk.Location = New System.Drawing.Point(0, 370)
        Me.butOk.Name = "butOk"
        Me.butOk.Size = New System.Drawing.Size(30, 26)
        Me.butOk.TabIndex = 2
        Me.ToolTip1.SetToolTip(Me.butOk, "Set filter")
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(8, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(337, 16)
        Me.Label1.TabIndex = 6
        Me.Label1.Text = "Available columns (double click to select)"
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(0, 170)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(410, 16)
        Me.Label2.TabIndex = 7
        Me.Label2.Text = "Selected columns (double click to change value, first AND/OR is ignored)"
        '
        'frmFilter
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.BackColor = System.Drawing.Color.Silver
        Me.ClientSize = New System.Drawing.Size(424, 396)
        Me.Controls.Add(Me.butOk)
        Me.Controls.Add(Me.butDown)
        Me.Controls.Add(Me.butUp)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.butDeselectAll)
        Me.Controls.Add(Me.butDeselectOne)
        Me.Controls.Add(Me.ListViewSelected)
        Me.Controls.Add(Me.ListViewAvailable)
        Me.ForeColor = System.Drawing.Color.Black
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmFilter"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "New Filter Specification"
        Me.ResumeLayout(False)

    End Sub

End Class
