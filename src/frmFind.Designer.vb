Option Compare Text
Partial Class frmFind
	Inherits System.Windows.Forms.Form
	
	'Form overrides dispose to clean up the component list.
	Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
		If Disposing Then
			If Not components Is Nothing Then
				components.Dispose()
			End If
		End If
		MyBase.Dispose(Disposing)
	End Sub
	
	'Required by the Windows Form Designer
	Private components As System.ComponentModel.IContainer
	Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
	Friend WithEvents lblRefer As System.Windows.Forms.Label
	Friend WithEvents ListBoxValues As System.Windows.Forms.ListBox
	Friend WithEvents butOk As System.Windows.Forms.Button
	Friend WithEvents Label1 As System.Windows.Forms.Label
	Friend WithEvents ListBoxCol As System.Windows.Forms.ListBox
	Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me.components = New System.ComponentModel.Container
		Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmFind))
		Me.lblRefer = New System.Windows.Forms.Label
		Me.Label1 = New System.Windows.Forms.Label
		Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
		Me.butOk = New System.Windows.Forms.Button
		Me.ListBoxValues = New System.Windows.Forms.ListBox
		Me.ListBoxCol = New System.Windows.Forms.ListBox
		Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
		Me.SuspendLayout()
		'
		'lblRefer
		'
		Me.lblRefer.Location = New System.Drawing.Point(0, 0)
		Me.lblRefer.Name = "lblRefer"
		Me.lblRefer.Size = New System.Drawing.Size(48, 20)
		Me.lblRefer.TabIndex = 19
		Me.lblRefer.Text = "In:"
		Me.lblRefer.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		'
		'Label1
		'
		Me.Label1.Location = New System.Drawing.Point(0, 128)
		Me.Label1.Name = "Label1"
		Me.Label1.Size = New System.Drawing.Size(48, 16)
		Me.Label1.TabIndex = 20
		Me.Label1.Text = "Value:"
		Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		'
		'ImageList1
		'
		Me.ImageList1.ImageSize = New System.Drawing.Size(16, 16)
		Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
		Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
		'
		'butOk
		'
		Me.butOk.BackColor = System.Drawing.Color.Silver
		Me.butOk.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.butOk.ForeColor = System.Drawing.Color.Black
		Me.butOk.ImageIndex = 0
		Me.butOk.ImageList = Me.ImageList1
		Me.butOk.Location = New System.Drawing.Point(0, 296)
		Me.butOk.Name = "butOk"
		Me.butOk.Size = New System.Drawing.Size(26, 26)
		Me.butOk.TabIndex = 2
		Me.ToolTip1.SetToolTip(Me.butOk, "Find")
		'
		'ListBoxValues
		'
		Me.ListBoxValues.BackColor = System.Drawing.Color.White
		Me.ListBoxValues.ForeColor = System.Drawing.Color.Black
		Me.ListBoxValues.Location = New System.Drawing.Point(0, 144)
		Me.ListBoxValues.Name = "ListBoxValues"
		Me.ListBoxValues.Size = New System.Drawing.Size(400, 147)
		Me.ListBoxValues.TabIndex = 1
		Me.ToolTip1.SetToolTip(Me.ListBoxValues, "Select search value")
		'
		'ListBoxCol
		'
		Me.ListBoxCol.BackColor = System.Drawing.Color.Silver
		Me.ListBoxCol.ForeColor = System.Drawing.Color.Black
		Me.ListBoxCol.Location = New System.Drawing.Point(0, 20)
		Me.ListBoxCol.Name = "ListBoxCol"
		Me.ListBoxCol.Size = New System.Drawing.Size(400, 108)
		Me.ListBoxCol.TabIndex = 0
		Me.ToolTip1.SetToolTip(Me.ListBoxCol, "Select search field")
		'
		'frmFind
		'
		Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
		Me.BackColor = System.Drawing.Color.Silver
		Me.ClientSize = New System.Drawing.Size(398, 323)
		Me.Controls.Add(Me.ListBoxCol)
		Me.Controls.Add(Me.ListBoxValues)
		Me.Controls.Add(Me.butOk)
		Me.Controls.Add(Me.Label1)
		Me.Controls.Add(Me.lblRefer)
		Me.ForeColor = System.Drawing.Color.Black
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
		Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
		Me.Name = "frmFind"
		Me.ShowInTaskbar = False
		Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
		Me.Text = "Find First Value"
		Me.ResumeLayout(False)

	End Sub
End Class
