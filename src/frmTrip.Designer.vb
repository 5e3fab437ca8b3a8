<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmTrip
	Inherits System.Windows.Forms.Form
	
	'Form overrides dispose to clean up the component list.
	Protected Overrides Sub Dispose(ByVal disposing As Boolean)
		If disposing AndAlso components IsNot Nothing Then
			components.Dispose()
		End If
		MyBase.Dispose(disposing)
	End Sub
	Friend WithEvents butOk As System.Windows.Forms.Button
	Friend WithEvents lblClient As System.Windows.Forms.Label
	Friend WithEvents lblReason As System.Windows.Forms.Label
	Friend WithEvents lblDriver As System.Windows.Forms.Label
	Friend WithEvents lblCar As System.Windows.Forms.Label
	Friend WithEvents lblType As System.Windows.Forms.Label
	Friend WithEvents lblDateStart As System.Windows.Forms.Label
	Friend WithEvents lblDateEnd As System.Windows.Forms.Label
	Friend WithEvents lblOdoStart As System.Windows.Forms.Label
	Friend WithEvents lblOdoEnd As System.Windows.Forms.Label
	Friend WithEvents lbltraveled As System.Windows.Forms.Label
	Friend WithEvents butLastTrip As System.Windows.Forms.Button
	Friend WithEvents Client As System.Windows.Forms.ComboBox
	Friend WithEvents Reason As System.Windows.Forms.ComboBox
	Friend WithEvents Driver As System.Windows.Forms.ComboBox
	Friend WithEvents Car As System.Windows.Forms.ComboBox
	Friend WithEvents Type As System.Windows.Forms.ComboBox
	Friend WithEvents OdoStart As System.Windows.Forms.TextBox
	Friend WithEvents OdoEnd As System.Windows.Forms.TextBox
	Friend WithEvents butMarked As System.Windows.Forms.Button
	Friend WithEvents DateStart As System.Windows.Forms.DateTimePicker
	Friend WithEvents DateEnd As System.Windows.Forms.DateTimePicker
	Friend WithEvents lt1 As System.Windows.Forms.Label
	Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
	Friend WithEvents PanelLower As System.Windows.Forms.Panel
	Friend WithEvents lblMsg As System.Windows.Forms.Label
	Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
	
	'Required by the Windows Form Designer
	Private components As System.ComponentModel.IContainer
	
	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.  
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> _
	Private Sub InitializeComponent()
		Me.components = New System.ComponentModel.Container()
		Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmTrip))
		Me.lblDateStart = New System.Windows.Forms.Label()
		Me.lblOdoStart = New System.Windows.Forms.Label()
		Me.OdoStart = New System.Windows.Forms.TextBox()
		Me.Client = New System.Windows.Forms.ComboBox()
		Me.OdoEnd = New System.Windows.Forms.TextBox()
		Me.Reason = New System.Windows.Forms.ComboBox()
		Me.Driver = New System.Windows.Forms.ComboBox()
		Me.Car = New System.Windows.Forms.ComboBox()
		Me.Type = New System.Windows.Forms.ComboBox()
		Me.butLastTrip = New System.Windows.Forms.Button()
		Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
		Me.butMarked = New System.Windows.Forms.Button()
		Me.DateStart = New System.Windows.Forms.DateTimePicker()
		Me.DateEnd = New System.Windows.Forms.DateTimePicker()
		Me.butOk = New System.Windows.Forms.Button()
		Me.lbltraveled = New System.Windows.Forms.Label()
		Me.lblOdoEnd = New System.Windows.Forms.Label()
		Me.lblClient = New System.Windows.Forms.Label()
		Me.lblReason = New System.Windows.Forms.Label()
		Me.lblDriver = New System.Windows.Forms.Label()
		Me.lblCar = New System.Windows.Forms.Label()
		Me.lblType = New System.Windows.Forms.Label()
		Me.lblDateEnd = New System.Windows.Forms.Label()
		Me.lt1 = New System.Windows.Forms.Label()
		Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
		Me.PanelLower = New System.Windows.Forms.Panel()
		Me.lblMsg = New System.Windows.Forms.Label()
		Me.PanelLower.SuspendLayout()
		Me.SuspendLayout()
		'
		'lblDateStart
		'
		Me.lblDateStart.BackColor = System.Drawing.Color.Silver
		Me.lblDateStart.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblDateStart.Location = New System.Drawing.Point(0, 28)
		Me.lblDateStart.Name = "lblDateStart"
		Me.lblDateStart.Size = New System.Drawing.Size(70, 24)
		Me.lblDateStart.TabIndex = 9
		Me.lblDateStart.Tag = "0"
		Me.lblDateStart.Text = "Start"
		Me.lblDateStart.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		'
		'lblOdoStart
		'
		Me.lblOdoStart.BackColor = System.Drawing.Color.Silver
		Me.lblOdoStart.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblOdoStart.Location = New System.Drawing.Point(0, 84)
		Me.lblOdoStart.Name = "lblOdoStart"
		Me.lblOdoStart.Size = New System.Drawing.Size(70, 24)
		Me.lblOdoStart.TabIndex = 5
		Me.lblOdoStart.Tag = "0"
		Me.lblOdoStart.Text = "OdoStart"
		Me.lblOdoStart.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		'
		'OdoStart
		'
		Me.OdoStart.BackColor = System.Drawing.Color.White
		Me.OdoStart.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.OdoStart.ForeColor = System.Drawing.Color.Black
		Me.OdoStart.Location = New System.Drawing.Point(80, 80)
		Me.OdoStart.MaxLength = 20
		Me.OdoStart.Name = "OdoStart"
		Me.OdoStart.Size = New System.Drawing.Size(88, 20)
		Me.OdoStart.TabIndex = 4
		Me.OdoStart.Tag = "1"
		Me.OdoStart.Text = "0"
		Me.ToolTip1.SetToolTip(Me.OdoStart, "Odometer start")
		'
		'Client
		'
		Me.Client.BackColor = System.Drawing.Color.White
		Me.Client.ForeColor = System.Drawing.Color.Black
		Me.Client.Location = New System.Drawing.Point(88, 132)
		Me.Client.Name = "Client"
		Me.Client.Size = New System.Drawing.Size(168, 21)
		Me.Client.TabIndex = 7
		Me.Client.Tag = "1"
		Me.ToolTip1.SetToolTip(Me.Client, "Client name")
		'
		'OdoEnd
		'
		Me.OdoEnd.BackColor = System.Drawing.Color.White
		Me.OdoEnd.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.OdoEnd.ForeColor = System.Drawing.Color.Black
		Me.OdoEnd.Location = New System.Drawing.Point(256, 76)
		Me.OdoEnd.MaxLength = 20
		Me.OdoEnd.Name = "OdoEnd"
		Me.OdoEnd.Size = New System.Drawing.Size(88, 20)
		Me.OdoEnd.TabIndex = 5
		Me.OdoEnd.Tag = "1"
		Me.OdoEnd.Text = "0"
		Me.ToolTip1.SetToolTip(Me.OdoEnd, "Odometer end")
		'
		'Reason
		'
		Me.Reason.BackColor = System.Drawing.Color.White
		Me.Reason.ForeColor = System.Drawing.Color.Black
		Me.Reason.Location = New System.Drawing.Point(88, 156)
		Me.Reason.Name = "Reason"
		Me.Reason.Size = New System.Drawing.Size(200, 21)
		Me.Reason.TabIndex = 8
		Me.Reason.Tag = "1"
		Me.ToolTip1.SetToolTip(Me.Reason, "Reason for trip")
		'
		'Driver
		'
		Me.Driver.BackColor = System.Drawing.Color.White
		Me.Driver.ForeColor = System.Drawing.Color.Black
		Me.Driver.Location = New System.Drawing.Point(80, 104)
		Me.Driver.Name = "Driver"
		Me.Driver.Size = New System.Drawing.Size(200, 21)
		Me.Driver.TabIndex = 6
		Me.Driver.Tag = "1"
		Me.ToolTip1.SetToolTip(Me.Driver, "Driver name")
		'
		'Car
		'
		Me.Car.BackColor = System.Drawing.Color.White
		Me.Car.ForeColor = System.Drawing.Color.Black
		Me.Car.Location = New System.Drawing.Point(80, 0)
		Me.Car.Name = "Car"
		Me.Car.Size = New System.Drawing.Size(200, 21)
		Me.Car.TabIndex = 0
		Me.Car.Tag = "1"
		Me.ToolTip1.SetToolTip(Me.Car, "Car number plate")
		'
		'Type
		'
		Me.Type.BackColor = System.Drawing.Color.White
		Me.Type.ForeColor = System.Drawing.Color.Black
		Me.Type.Location = New System.Drawing.Point(88, 180)
		Me.Type.Name = "Type"
		Me.Type.Size = New System.Drawing.Size(200, 21)
		Me.Type.TabIndex = 9
		Me.Type.Tag = "1"
		Me.ToolTip1.SetToolTip(Me.Type, "Trip type")
		'
		'butLastTrip
		'
		Me.butLastTrip.BackColor = System.Drawing.Color.Silver
		Me.butLastTrip.Cursor = System.Windows.Forms.Cursors.Default
		Me.butLastTrip.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.butLastTrip.ForeColor = System.Drawing.Color.Black
		Me.butLastTrip.ImageIndex = 1
		Me.butLastTrip.ImageList = Me.ImageList1
		Me.butLastTrip.Location = New System.Drawing.Point(0, 52)
		Me.butLastTrip.Name = "butLastTrip"
		Me.butLastTrip.Size = New System.Drawing.Size(26, 26)
		Me.butLastTrip.TabIndex = 2
		Me.butLastTrip.Tag = "0"
		Me.butLastTrip.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		Me.ToolTip1.SetToolTip(Me.butLastTrip, "Create data from last trip")
		'
		'ImageList1
		'
		Me.ImageList1.ImageSize = New System.Drawing.Size(16, 16)
		Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
		Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
		'
		'butMarked
		'
		Me.butMarked.BackColor = System.Drawing.Color.Silver
		Me.butMarked.Cursor = System.Windows.Forms.Cursors.Default
		Me.butMarked.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.butMarked.ForeColor = System.Drawing.Color.Black
		Me.butMarked.ImageIndex = 2
		Me.butMarked.ImageList = Me.ImageList1
		Me.butMarked.Location = New System.Drawing.Point(26, 52)
		Me.butMarked.Name = "butMarked"
		Me.butMarked.Size = New System.Drawing.Size(26, 26)
		Me.butMarked.TabIndex = 3
		Me.butMarked.Tag = "0"
		Me.ToolTip1.SetToolTip(Me.butMarked, "Create trip marker")
		'
		'DateStart
		'
		Me.DateStart.CustomFormat = "yyyy/MM/dd"
		Me.DateStart.Format = System.Windows.Forms.DateTimePickerFormat.Custom
		Me.DateStart.Location = New System.Drawing.Point(72, 24)
		Me.DateStart.Name = "DateStart"
		Me.DateStart.Size = New System.Drawing.Size(88, 20)
		Me.DateStart.TabIndex = 1
		'
		'DateEnd
		'
		Me.DateEnd.CustomFormat = "yyyy/MM/dd"
		Me.DateEnd.Format = System.Windows.Forms.DateTimePickerFormat.Custom
		Me.DateEnd.Location = New System.Drawing.Point(248, 28)
		Me.DateEnd.Name = "DateEnd"
		Me.DateEnd.Size = New System.Drawing.Size(88, 20)
		Me.DateEnd.TabIndex = 2
		'
		'butOk
		'
		Me.butOk.BackColor = System.Drawing.Color.Silver
		Me.butOk.Cursor = System.Windows.Forms.Cursors.Default
		Me.butOk.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.butOk.ForeColor = System.Drawing.Color.Black
		Me.butOk.ImageIndex = 0
		Me.butOk.ImageList = Me.ImageList1
		Me.butOk.Location = New System.Drawing.Point(0, 0)
		Me.butOk.Name = "butOk"
		Me.butOk.Size = New System.Drawing.Size(26, 26)
		Me.butOk.TabIndex = 0
		Me.butOk.Tag = "0"
		Me.ToolTip1.SetToolTip(Me.butOk, "Ok")
		'
		'lbltraveled
		'
		Me.lbltraveled.BackColor = System.Drawing.Color.Silver
		Me.lbltraveled.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me.lbltraveled.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lbltraveled.Location = New System.Drawing.Point(256, 56)
		Me.lbltraveled.Name = "lbltraveled"
		Me.lbltraveled.Size = New System.Drawing.Size(96, 20)
		Me.lbltraveled.TabIndex = 39
		Me.lbltraveled.Tag = "0"
		Me.lbltraveled.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		'
		'lblOdoEnd
		'
		Me.lblOdoEnd.BackColor = System.Drawing.Color.Silver
		Me.lblOdoEnd.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblOdoEnd.Location = New System.Drawing.Point(176, 80)
		Me.lblOdoEnd.Name = "lblOdoEnd"
		Me.lblOdoEnd.Size = New System.Drawing.Size(70, 24)
		Me.lblOdoEnd.TabIndex = 42
		Me.lblOdoEnd.Tag = "0"
		Me.lblOdoEnd.Text = "OdoEnd"
		Me.lblOdoEnd.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		'
		'lblClient
		'
		Me.lblClient.BackColor = System.Drawing.Color.Silver
		Me.lblClient.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblClient.Location = New System.Drawing.Point(0, 124)
		Me.lblClient.Name = "lblClient"
		Me.lblClient.Size = New System.Drawing.Size(70, 24)
		Me.lblClient.TabIndex = 46
		Me.lblClient.Tag = "0"
		Me.lblClient.Text = "Client"
		Me.lblClient.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		'
		'lblReason
		'
		Me.lblReason.BackColor = System.Drawing.Color.Silver
		Me.lblReason.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblReason.Location = New System.Drawing.Point(0, 156)
		Me.lblReason.Name = "lblReason"
		Me.lblReason.Size = New System.Drawing.Size(70, 24)
		Me.lblReason.TabIndex = 75
		Me.lblReason.Tag = "0"
		Me.lblReason.Text = "Reason"
		Me.lblReason.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		'
		'lblDriver
		'
		Me.lblDriver.BackColor = System.Drawing.Color.Silver
		Me.lblDriver.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblDriver.Location = New System.Drawing.Point(0, 104)
		Me.lblDriver.Name = "lblDriver"
		Me.lblDriver.Size = New System.Drawing.Size(70, 24)
		Me.lblDriver.TabIndex = 76
		Me.lblDriver.Tag = "0"
		Me.lblDriver.Text = "Driver"
		Me.lblDriver.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		'
		'lblCar
		'
		Me.lblCar.BackColor = System.Drawing.Color.Silver
		Me.lblCar.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblCar.Location = New System.Drawing.Point(0, 0)
		Me.lblCar.Name = "lblCar"
		Me.lblCar.Size = New System.Drawing.Size(70, 24)
		Me.lblCar.TabIndex = 77
		Me.lblCar.Tag = "0"
		Me.lblCar.Text = "Car"
		Me.lblCar.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		'
		'lblType
		'
		Me.lblType.BackColor = System.Drawing.Color.Silver
		Me.lblType.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblType.Location = New System.Drawing.Point(0, 176)
		Me.lblType.Name = "lblType"
		Me.lblType.Size = New System.Drawing.Size(70, 24)
		Me.lblType.TabIndex = 78
		Me.lblType.Tag = "0"
		Me.lblType.Text = "Type"
		Me.lblType.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		'
		'lblDateEnd
		'
		Me.lblDateEnd.BackColor = System.Drawing.Color.Silver
		Me.lblDateEnd.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblDateEnd.Location = New System.Drawing.Point(184, 24)
		Me.lblDateEnd.Name = "lblDateEnd"
		Me.lblDateEnd.Size = New System.Drawing.Size(70, 24)
		Me.lblDateEnd.TabIndex = 80
		Me.lblDateEnd.Tag = "0"
		Me.lblDateEnd.Text = "End"
		Me.lblDateEnd.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		'
		'lt1
		'
		Me.lt1.BackColor = System.Drawing.Color.Silver
		Me.lt1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lt1.ForeColor = System.Drawing.Color.Black
		Me.lt1.Location = New System.Drawing.Point(176, 52)
		Me.lt1.Name = "lt1"
		Me.lt1.Size = New System.Drawing.Size(70, 20)
		Me.lt1.TabIndex = 81
		Me.lt1.Tag = "0"
		Me.lt1.Text = "Traveled"
		Me.lt1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		'
		'PanelLower
		'
		Me.PanelLower.BackColor = System.Drawing.Color.Silver
		Me.PanelLower.Controls.Add(Me.lblMsg)
		Me.PanelLower.Controls.Add(Me.butOk)
		Me.PanelLower.Dock = System.Windows.Forms.DockStyle.Bottom
		Me.PanelLower.Location = New System.Drawing.Point(0, 201)
		Me.PanelLower.Name = "PanelLower"
		Me.PanelLower.Size = New System.Drawing.Size(560, 56)
		Me.PanelLower.TabIndex = 82
		'
		'lblMsg
		'
		Me.lblMsg.BackColor = System.Drawing.Color.Silver
		Me.lblMsg.Dock = System.Windows.Forms.DockStyle.Bottom
		Me.lblMsg.Location = New System.Drawing.Point(0, 32)
		Me.lblMsg.Name = "lblMsg"
		Me.lblMsg.Size = New System.Drawing.Size(560, 24)
		Me.lblMsg.TabIndex = 15
		Me.lblMsg.Text = "New"
		Me.lblMsg.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		'
		'frmTrip
		'
		Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
		Me.BackColor = System.Drawing.Color.Silver
		Me.ClientSize = New System.Drawing.Size(560, 257)
		Me.Controls.Add(Me.PanelLower)
		Me.Controls.Add(Me.lt1)
		Me.Controls.Add(Me.DateEnd)
		Me.Controls.Add(Me.DateStart)
		Me.Controls.Add(Me.butMarked)
		Me.Controls.Add(Me.OdoEnd)
		Me.Controls.Add(Me.OdoStart)
		Me.Controls.Add(Me.butLastTrip)
		Me.Controls.Add(Me.lblDateEnd)
		Me.Controls.Add(Me.lblType)
		Me.Controls.Add(Me.lblCar)
		Me.Controls.Add(Me.lblDriver)
		Me.Controls.Add(Me.lblReason)
		Me.Controls.Add(Me.Type)
		Me.Controls.Add(Me.Car)
		Me.Controls.Add(Me.Driver)
		Me.Controls.Add(Me.Reason)
		Me.Controls.Add(Me.lblClient)
		Me.Controls.Add(Me.Client)
		Me.Controls.Add(Me.lblOdoEnd)
		Me.Controls.Add(Me.lbltraveled)
		Me.Controls.Add(Me.lblOdoStart)
		Me.Controls.Add(Me.lblDateStart)
		Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.ForeColor = System.Drawing.Color.Black
		Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
		Me.MinimumSize = New System.Drawing.Size(250, 200)
		Me.Name = "frmTrip"
		Me.ShowInTaskbar = False
		Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
		Me.Text = "Trip"
		Me.PanelLower.ResumeLayout(False)
		Me.ResumeLayout(False)

	End Sub

End Class
