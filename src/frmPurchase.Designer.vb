<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmPurchase
	Inherits System.Windows.Forms.Form

	'Form overrides dispose to clean up the component list.
	Protected Overrides Sub Dispose(ByVal disposing As Boolean)
		If disposing AndAlso components IsNot Nothing Then
			components.Dispose()
		End If
		MyBase.Dispose(disposing)
	End Sub
	Friend WithEvents lblCar As System.Windows.Forms.Label
	Friend WithEvents Car As System.Windows.Forms.ComboBox
	Friend WithEvents lblDateStart As System.Windows.Forms.Label
	Friend WithEvents DateStart As System.Windows.Forms.DateTimePicker
	Friend WithEvents lblDriver As System.Windows.Forms.Label
	Friend WithEvents Driver As System.Windows.Forms.ComboBox
	Friend WithEvents lblPurchased As System.Windows.Forms.Label
	Friend WithEvents Purchased As System.Windows.Forms.ComboBox
	Friend WithEvents lblFrom As System.Windows.Forms.Label
	Friend WithEvents From As System.Windows.Forms.ComboBox
	Friend WithEvents lblUnits As System.Windows.Forms.Label
	Friend WithEvents Units As System.Windows.Forms.TextBox
	Friend WithEvents lblCost As System.Windows.Forms.Label
	Friend WithEvents Cost As System.Windows.Forms.TextBox
	Friend WithEvents butOk As System.Windows.Forms.Button
	Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
	Friend WithEvents PanelLower As System.Windows.Forms.Panel
	Friend WithEvents lblMsg As System.Windows.Forms.Label

	'Required by the Windows Form Designer
	Private components As System.ComponentModel.IContainer

	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.  
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> _
	Private Sub InitializeComponent()
		Me.components = New System.ComponentModel.Container()
		Me.lblCar = New System.Windows.Forms.Label()
		Me.Car = New System.Windows.Forms.ComboBox()
		Me.lblDateStart = New System.Windows.Forms.Label()
		Me.DateStart = New System.Windows.Forms.DateTimePicker()
		Me.lblDriver = New System.Windows.Forms.Label()
		Me.Driver = New System.Windows.Forms.ComboBox()
		Me.lblPurchased = New System.Windows.Forms.Label()
		Me.Purchased = New System.Windows.Forms.ComboBox()
		Me.lblFrom = New System.Windows.Forms.Label()
		Me.From = New System.Windows.Forms.ComboBox()
		Me.lblUnits = New System.Windows.Forms.Label()
		Me.Units = New System.Windows.Forms.TextBox()
		Me.lblCost = New System.Windows.Forms.Label()
		Me.Cost = New System.Windows.Forms.TextBox()
		Me.butOk = New System.Windows.Forms.Button()
		Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
		Me.PanelLower = New System.Windows.Forms.Panel()
		Me.lblMsg = New System.Windows.Forms.Label()
		Me.PanelLower.SuspendLayout()
		Me.SuspendLayout()
		'
		'lblCar
		'
		Me.lblCar.Location = New System.Drawing.Point(0, 0)
		Me.lblCar.Name = "lblCar"
		Me.lblCar.Size = New System.Drawing.Size(70, 24)
		Me.lblCar.Text = "Car"
		Me.lblCar.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		'
		'Car
		'
		Me.Car.BackColor = System.Drawing.Color.White
		Me.Car.Location = New System.Drawing.Point(72, 0)
		Me.Car.Name = "Car"
		Me.Car.Size = New System.Drawing.Size(200, 21)
		Me.Car.TabIndex = 0
		Me.ToolTip1.SetToolTip(Me.Car, "Car number plate")
		'
		'lblDateStart
		'
		Me.lblDateStart.Location = New System.Drawing.Point(0, 24)
		Me.lblDateStart.Name = "lblDateStart"
		Me.lblDateStart.Size = New System.Drawing.Size(70, 24)
		Me.lblDateStart.Text = "Date"
		Me.lblDateStart.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		'
		'DateStart
		'
		Me.DateStart.CustomFormat = "yyyy/MM/dd"
		Me.DateStart.Format = System.Windows.Forms.DateTimePickerFormat.Custom
		Me.DateStart.Location = New System.Drawing.Point(72, 24)
		Me.DateStart.Name = "DateStart"
		Me.DateStart.Size = New System.Drawing.Size(88, 21)
		Me.DateStart.TabIndex = 1
		Me.ToolTip1.SetToolTip(Me.DateStart, "Date of purchase")
		'
		'lblDriver
		'
		Me.lblDriver.Location = New System.Drawing.Point(0, 48)
		Me.lblDriver.Name = "lblDriver"
		Me.lblDriver.Size = New System.Drawing.Size(70, 24)
		Me.lblDriver.Text = "Driver"
		Me.lblDriver.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		'
		'Driver
		'
		Me.Driver.BackColor = System.Drawing.Color.White
		Me.Driver.Location = New System.Drawing.Point(72, 48)
		Me.Driver.Name = "Driver"
		Me.Driver.Size = New System.Drawing.Size(200, 21)
		Me.Driver.TabIndex = 2
		Me.ToolTip1.SetToolTip(Me.Driver, "Driver name")
		'
		'lblPurchased
		'
		Me.lblPurchased.Location = New System.Drawing.Point(0, 72)
		Me.lblPurchased.Name = "lblPurchased"
		Me.lblPurchased.Size = New System.Drawing.Size(70, 24)
		Me.lblPurchased.Text = "Purchased"
		Me.lblPurchased.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		'
		'Purchased
		'
		Me.Purchased.BackColor = System.Drawing.Color.White
		Me.Purchased.Location = New System.Drawing.Point(72, 72)
		Me.Purchased.Name = "Purchased"
		Me.Purchased.Size = New System.Drawing.Size(200, 21)
		Me.Purchased.TabIndex = 3
		Me.ToolTip1.SetToolTip(Me.Purchased, "What was purchased")
		'
		'lblFrom
		'
		Me.lblFrom.Location = New System.Drawing.Point(0, 96)
		Me.lblFrom.Name = "lblFrom"
		Me.lblFrom.Size = New System.Drawing.Size(70, 24)
		Me.lblFrom.Text = "From"
		Me.lblFrom.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		'
		'From
		'
		Me.From.BackColor = System.Drawing.Color.White
		Me.From.Location = New System.Drawing.Point(72, 96)
		Me.From.Name = "From"
		Me.From.Size = New System.Drawing.Size(200, 21)
		Me.From.TabIndex = 4
		Me.ToolTip1.SetToolTip(Me.From, "Supplier")
		'
		'lblUnits
		'
		Me.lblUnits.Location = New System.Drawing.Point(0, 120)
		Me.lblUnits.Name = "lblUnits"
		Me.lblUnits.Size = New System.Drawing.Size(70, 24)
		Me.lblUnits.Text = "Units"
		Me.lblUnits.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		'
		'Units
		'
		Me.Units.BackColor = System.Drawing.Color.White
		Me.Units.MaxLength = 20
		Me.Units.Location = New System.Drawing.Point(72, 120)
		Me.Units.Name = "Units"
		Me.Units.Size = New System.Drawing.Size(88, 21)
		Me.Units.TabIndex = 5
		Me.ToolTip1.SetToolTip(Me.Units, "Units purchased")
		'
		'lblCost
		'
		Me.lblCost.Location = New System.Drawing.Point(0, 144)
		Me.lblCost.Name = "lblCost"
		Me.lblCost.Size = New System.Drawing.Size(70, 24)
		Me.lblCost.Text = "Cost"
		Me.lblCost.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		'
		'Cost
		'
		Me.Cost.BackColor = System.Drawing.Color.White
		Me.Cost.MaxLength = 20
		Me.Cost.Location = New System.Drawing.Point(72, 144)
		Me.Cost.Name = "Cost"
		Me.Cost.Size = New System.Drawing.Size(88, 21)
		Me.Cost.TabIndex = 6
		Me.ToolTip1.SetToolTip(Me.Cost, "Total cost")
		'
		'butOk
		'
		Me.butOk.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.butOk.Location = New System.Drawing.Point(0, 0)
		Me.butOk.Name = "butOk"
		Me.butOk.Size = New System.Drawing.Size(40, 26)
		Me.butOk.TabIndex = 7
		Me.butOk.Text = "Ok"
		Me.ToolTip1.SetToolTip(Me.butOk, "Ok")
		'
		'PanelLower
		'
		Me.PanelLower.Controls.Add(Me.lblMsg)
		Me.PanelLower.Controls.Add(Me.butOk)
		Me.PanelLower.Dock = System.Windows.Forms.DockStyle.Bottom
		Me.PanelLower.Name = "PanelLower"
		Me.PanelLower.Size = New System.Drawing.Size(300, 50)
		'
		'lblMsg
		'
		Me.lblMsg.Dock = System.Windows.Forms.DockStyle.Bottom
		Me.lblMsg.Name = "lblMsg"
		Me.lblMsg.Size = New System.Drawing.Size(300, 24)
		Me.lblMsg.Text = "New"
		Me.lblMsg.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		'
		'frmPurchase
		'
		Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
		Me.BackColor = System.Drawing.Color.Silver
		Me.ClientSize = New System.Drawing.Size(300, 218)
		Me.Controls.Add(Me.PanelLower)
		Me.Controls.Add(Me.Car)
		Me.Controls.Add(Me.lblCar)
		Me.Controls.Add(Me.DateStart)
		Me.Controls.Add(Me.lblDateStart)
		Me.Controls.Add(Me.Driver)
		Me.Controls.Add(Me.lblDriver)
		Me.Controls.Add(Me.Purchased)
		Me.Controls.Add(Me.lblPurchased)
		Me.Controls.Add(Me.From)
		Me.Controls.Add(Me.lblFrom)
		Me.Controls.Add(Me.Units)
		Me.Controls.Add(Me.lblUnits)
		Me.Controls.Add(Me.Cost)
		Me.Controls.Add(Me.lblCost)
		Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.ForeColor = System.Drawing.Color.Black
		Me.Name = "frmPurchase"
		Me.ShowInTaskbar = False
		Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
		Me.Text = "Purchase"
		Me.PanelLower.ResumeLayout(False)
		Me.ResumeLayout(False)

	End Sub

End Class
