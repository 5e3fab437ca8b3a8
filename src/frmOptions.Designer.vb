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
    Friend WithEvents butClients As System.Windows.Forms.Button
    Friend WithEvents butReasons As System.Windows.Forms.Button
    Friend WithEvents butTypes As System.Windows.Forms.Button
    Friend WithEvents butDrivers As System.Windows.Forms.Button
    Friend WithEvents butCars As System.Windows.Forms.Button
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
        Me.butClients = New System.Windows.Forms.Button
        Me.butReasons = New System.Windows.Forms.Button
        Me.butTypes = New System.Windows.Forms.Button
        Me.butDrivers = New System.Windows.Forms.Button
        Me.butCars = New System.Windows.Forms.Button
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
        'butClients
        '
        Me.butClients.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.butClients.ForeColor = System.Drawing.Color.Black
        Me.butClients.Location = New System.Drawing.Point(0, 24)
        Me.butClients.Name = "butClients"
        Me.butClients.Size = New System.Drawing.Size(108, 24)
        Me.butClients.TabIndex = 4
        Me.butClients.Text = "C&lients"
        '
        'butReasons
        '
        Me.butReasons.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.butReasons.ForeColor = System.Drawing.Color.Black
        Me.butReasons.Location = New System.Drawing.Point(216, 0)
        Me.butReasons.Name = "butReasons"
        Me.butReasons.Size = New System.Drawing.Size(108, 24)
        Me.butReasons.TabIndex = 2
        Me.butReasons.Text = "&Reasons"
        '
        'butTypes
        '
        Me.butTypes.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.butTypes.ForeColor = System.Drawing.Color.Black
        Me.butTypes.Location = New System.Drawing.Point(324, 0)
        Me.butTypes.Name = "butTypes"
        Me.butTypes.Size = New System.Drawing.Size(108, 24)
        Me.butTypes.TabIndex = 3
        Me.butTypes.Text = "&Types"
        '
        'butDrivers
        '
        Me.butDrivers.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.butDrivers.ForeColor = System.Drawing.Color.Black
        Me.butDrivers.Location = New System.Drawing.Point(108, 0)
        Me.butDrivers.Name = "butDrivers"
        Me.butDrivers.Size = New System.Drawing.Size(108, 24)
        Me.butDrivers.TabIndex = 1
        Me.butDrivers.Text = "&Drivers"
        '
        'butCars
        '
        Me.butCars.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.butCars.ForeColor = System.Drawing.Color.Black
        Me.butCars.Location = New System.Drawing.Point(0, 0)
        Me.butCars.Name = "butCars"
        Me.butCars.Size = New System.Drawing.Size(108, 24)
        Me.butCars.TabIndex = 0
        Me.butCars.Text = "&Cars"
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
        Me.Controls.Add(Me.butCars)
        Me.Controls.Add(Me.butDrivers)
        Me.Controls.Add(Me.butTypes)
        Me.Controls.Add(Me.butReasons)
        Me.Controls.Add(Me.butClients)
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
