Partial Class frmMain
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

    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents butDel As System.Windows.Forms.Button
    Friend WithEvents butSort As System.Windows.Forms.Button
    Friend WithEvents butFilter As System.Windows.Forms.Button
    Friend WithEvents butPrintOne As System.Windows.Forms.Button
    Friend WithEvents MainMenu1 As System.Windows.Forms.MainMenu
    Friend WithEvents MenuFile As System.Windows.Forms.MenuItem
    Friend WithEvents MenuFileSave As System.Windows.Forms.MenuItem
    Friend WithEvents MenuFileExit As System.Windows.Forms.MenuItem
    Friend WithEvents MenuEdit As System.Windows.Forms.MenuItem
    Friend WithEvents MenuTools As System.Windows.Forms.MenuItem
    Friend WithEvents MenuHelp As System.Windows.Forms.MenuItem
    Friend WithEvents MenuHelpContent As System.Windows.Forms.MenuItem
    Friend WithEvents MenuHelpAboutMe As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem2 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuToolsOptions As System.Windows.Forms.MenuItem
    Friend WithEvents MenuToolsExportXML As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem5 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuEditUnlock As System.Windows.Forms.MenuItem
    Friend WithEvents MenuEditLock As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem11 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuToolsImportXML As System.Windows.Forms.MenuItem
    Friend WithEvents MenuToolsExportSchema As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem18 As System.Windows.Forms.MenuItem
    Friend WithEvents butAdd As System.Windows.Forms.Button
    Friend WithEvents MenuFilePrintBlank As System.Windows.Forms.MenuItem
    Friend WithEvents MenuEditFind As System.Windows.Forms.MenuItem
    Friend WithEvents MenuFileReport As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem14 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem10 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuEditGoto As System.Windows.Forms.MenuItem
    Friend WithEvents MenuFileViews As System.Windows.Forms.MenuItem
    Friend WithEvents MenuFileExport As System.Windows.Forms.MenuItem
    Friend WithEvents MenuFileExportCSV As System.Windows.Forms.MenuItem
    Friend WithEvents MenuFileExportExcel As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem12 As System.Windows.Forms.MenuItem
    Friend WithEvents ImageList2 As System.Windows.Forms.ImageList
    Friend WithEvents lblMsg As System.Windows.Forms.Label
    Friend WithEvents PanelCommand As System.Windows.Forms.Panel
    Friend WithEvents lvTrips As System.Windows.Forms.ListView
    Friend WithEvents colId As System.Windows.Forms.ColumnHeader
    Friend WithEvents colCar As System.Windows.Forms.ColumnHeader
    Friend WithEvents colDateStart As System.Windows.Forms.ColumnHeader
    Friend WithEvents colDateEnd As System.Windows.Forms.ColumnHeader
    Friend WithEvents colOdoStart As System.Windows.Forms.ColumnHeader
    Friend WithEvents colOdoEnd As System.Windows.Forms.ColumnHeader
    Friend WithEvents colTraveled As System.Windows.Forms.ColumnHeader
    Friend WithEvents colDriver As System.Windows.Forms.ColumnHeader
    Friend WithEvents colClient As System.Windows.Forms.ColumnHeader
    Friend WithEvents colReason As System.Windows.Forms.ColumnHeader
    Friend WithEvents colType As System.Windows.Forms.ColumnHeader
    Friend WithEvents colFinYear As System.Windows.Forms.ColumnHeader
    Friend WithEvents colQuarter As System.Windows.Forms.ColumnHeader
    Friend WithEvents colNote As System.Windows.Forms.ColumnHeader
    Friend WithEvents MenuItem1 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem4 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuFilePrint As System.Windows.Forms.MenuItem
    Friend WithEvents colPurchased As System.Windows.Forms.ColumnHeader
    Friend WithEvents colUnits As System.Windows.Forms.ColumnHeader
    Friend WithEvents colCost As System.Windows.Forms.ColumnHeader
    Friend WithEvents butPurchase As System.Windows.Forms.Button
    Friend WithEvents MenuItem9 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuBuyNow As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem6 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuUpgrade As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem8 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuUpdateCheck As System.Windows.Forms.MenuItem
    Friend WithEvents colFrom As System.Windows.Forms.ColumnHeader
    Friend WithEvents MenuHome As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem15 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuLarge As System.Windows.Forms.MenuItem
    Friend WithEvents MenuDelete As System.Windows.Forms.MenuItem
    Friend WithEvents ButLock As System.Windows.Forms.Button
    Friend WithEvents MenuItem17 As System.Windows.Forms.MenuItem
    Friend WithEvents butNote As System.Windows.Forms.Button

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmMain))
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.butPurchase = New System.Windows.Forms.Button
        Me.ImageList2 = New System.Windows.Forms.ImageList(Me.components)
        Me.butDel = New System.Windows.Forms.Button
        Me.butSort = New System.Windows.Forms.Button
        Me.butFilter = New System.Windows.Forms.Button
        Me.butPrintOne = New System.Windows.Forms.Button
        Me.ButLock = New System.Windows.Forms.Button
        Me.butAdd = New System.Windows.Forms.Button
        Me.lvTrips = New System.Windows.Forms.ListView
        Me.colId = New System.Windows.Forms.ColumnHeader
        Me.colCar = New System.Windows.Forms.ColumnHeader
        Me.colDateStart = New System.Windows.Forms.ColumnHeader
        Me.colDateEnd = New System.Windows.Forms.ColumnHeader
        Me.colOdoStart = New System.Windows.Forms.ColumnHeader
        Me.colOdoEnd = New System.Windows.Forms.ColumnHeader
        Me.colTraveled = New System.Windows.Forms.ColumnHeader
        Me.colDriver = New System.Windows.Forms.ColumnHeader
        Me.colClient = New System.Windows.Forms.ColumnHeader
        Me.colReason = New System.Windows.Forms.ColumnHeader
        Me.colType = New System.Windows.Forms.ColumnHeader
        Me.colPurchased = New System.Windows.Forms.ColumnHeader
        Me.colFrom = New System.Windows.Forms.ColumnHeader
        Me.colUnits = New System.Windows.Forms.ColumnHeader
        Me.colCost = New System.Windows.Forms.ColumnHeader
        Me.colFinYear = New System.Windows.Forms.ColumnHeader
        Me.colQuarter = New System.Windows.Forms.ColumnHeader
        Me.colNote = New System.Windows.Forms.ColumnHeader
        Me.butNote = New System.Windows.Forms.Button
        Me.MainMenu1 = New System.Windows.Forms.MainMenu
        Me.MenuFile = New System.Windows.Forms.MenuItem
        Me.MenuFileSave = New System.Windows.Forms.MenuItem
        Me.MenuItem11 = New System.Windows.Forms.MenuItem
        Me.MenuFilePrint = New System.Windows.Forms.MenuItem
        Me.MenuFileReport = New System.Windows.Forms.MenuItem
        Me.MenuFilePrintBlank = New System.Windows.Forms.MenuItem
        Me.MenuItem14 = New System.Windows.Forms.MenuItem
        Me.MenuFileViews = New System.Windows.Forms.MenuItem
        Me.MenuItem9 = New System.Windows.Forms.MenuItem
        Me.MenuFileExit = New System.Windows.Forms.MenuItem
        Me.MenuEdit = New System.Windows.Forms.MenuItem
        Me.MenuEditUnlock = New System.Windows.Forms.MenuItem
        Me.MenuEditLock = New System.Windows.Forms.MenuItem
        Me.MenuItem5 = New System.Windows.Forms.MenuItem
        Me.MenuEditFind = New System.Windows.Forms.MenuItem
        Me.MenuEditGoto = New System.Windows.Forms.MenuItem
        Me.MenuItem17 = New System.Windows.Forms.MenuItem
        Me.MenuDelete = New System.Windows.Forms.MenuItem
        Me.MenuTools = New System.Windows.Forms.MenuItem
        Me.MenuFileExport = New System.Windows.Forms.MenuItem
        Me.MenuFileExportCSV = New System.Windows.Forms.MenuItem
        Me.MenuItem12 = New System.Windows.Forms.MenuItem
        Me.MenuFileExportExcel = New System.Windows.Forms.MenuItem
        Me.MenuItem1 = New System.Windows.Forms.MenuItem
        Me.MenuItem4 = New System.Windows.Forms.MenuItem
        Me.MenuToolsExportSchema = New System.Windows.Forms.MenuItem
        Me.MenuToolsExportXML = New System.Windows.Forms.MenuItem
        Me.MenuItem18 = New System.Windows.Forms.MenuItem
        Me.MenuToolsImportXML = New System.Windows.Forms.MenuItem
        Me.MenuItem8 = New System.Windows.Forms.MenuItem
        Me.MenuUpgrade = New System.Windows.Forms.MenuItem
        Me.MenuUpdateCheck = New System.Windows.Forms.MenuItem
        Me.MenuItem10 = New System.Windows.Forms.MenuItem
        Me.MenuToolsOptions = New System.Windows.Forms.MenuItem
        Me.MenuHelp = New System.Windows.Forms.MenuItem
        Me.MenuHelpContent = New System.Windows.Forms.MenuItem
        Me.MenuItem2 = New System.Windows.Forms.MenuItem
        Me.MenuHelpAboutMe = New System.Windows.Forms.MenuItem
        Me.MenuItem6 = New System.Windows.Forms.MenuItem
        Me.MenuHome = New System.Windows.Forms.MenuItem
        Me.MenuItem15 = New System.Windows.Forms.MenuItem
        Me.MenuBuyNow = New System.Windows.Forms.MenuItem
        Me.MenuLarge = New System.Windows.Forms.MenuItem
        Me.lblMsg = New System.Windows.Forms.Label
        Me.PanelCommand = New System.Windows.Forms.Panel
        Me.PanelCommand.SuspendLayout()
        Me.SuspendLayout()
        '
        'butPurchase
        '
        Me.butPurchase.BackColor = System.Drawing.Color.Silver
        Me.butPurchase.Cursor = System.Windows.Forms.Cursors.Default
        Me.butPurchase.ImageIndex = 6
        Me.butPurchase.ImageList = Me.ImageList2
        Me.butPurchase.Location = New System.Drawing.Point(40, 0)
        Me.butPurchase.Name = "butPurchase"
        Me.butPurchase.Size = New System.Drawing.Size(28, 26)
        Me.butPurchase.TabIndex = 1
        Me.butPurchase.TabStop = False
        Me.ToolTip1.SetToolTip(Me.butPurchase, "New purchase")
        '
        'ImageList2
        '
        Me.ImageList2.ImageSize = New System.Drawing.Size(16, 16)
        Me.ImageList2.ImageStream = CType(resources.GetObject("ImageList2.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList2.TransparentColor = System.Drawing.Color.Transparent
        '
        'butDel
        '
        Me.butDel.BackColor = System.Drawing.Color.Silver
        Me.butDel.Cursor = System.Windows.Forms.Cursors.Default
        Me.butDel.ForeColor = System.Drawing.Color.Black
        Me.butDel.ImageIndex = 7
        Me.butDel.ImageList = Me.ImageList2
        Me.butDel.Location = New System.Drawing.Point(152, 0)
        Me.butDel.Name = "butDel"
        Me.butDel.Size = New System.Drawing.Size(28, 26)
        Me.butDel.TabIndex = 5
        Me.butDel.TabStop = False
        Me.ToolTip1.SetToolTip(Me.butDel, "Delete")
        '
        'butSort
        '
        Me.butSort.Cursor = System.Windows.Forms.Cursors.Default
        Me.butSort.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.butSort.ForeColor = System.Drawing.Color.Black
        Me.butSort.Location = New System.Drawing.Point(180, 0)
        Me.butSort.Name = "butSort"
        Me.butSort.Size = New System.Drawing.Size(40, 26)
        Me.butSort.TabIndex = 6
        Me.butSort.TabStop = False
        Me.butSort.Text = "ss"
        Me.butSort.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ToolTip1.SetToolTip(Me.butSort, "Set up or remove sorting sequence")
        '
        'butFilter
        '
        Me.butFilter.BackColor = System.Drawing.Color.Silver
        Me.butFilter.Cursor = System.Windows.Forms.Cursors.Default
        Me.butFilter.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.butFilter.ForeColor = System.Drawing.Color.Black
        Me.butFilter.Location = New System.Drawing.Point(0, 26)
        Me.butFilter.Name = "butFilter"
        Me.butFilter.Size = New System.Drawing.Size(32, 26)
        Me.butFilter.TabIndex = 7
        Me.butFilter.TabStop = False
        Me.butFilter.Text = "ss"
        Me.butFilter.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ToolTip1.SetToolTip(Me.butFilter, "Set up or remove filter")
        '
        'butPrintOne
        '
        Me.butPrintOne.BackColor = System.Drawing.Color.Silver
        Me.butPrintOne.Cursor = System.Windows.Forms.Cursors.Default
        Me.butPrintOne.ImageIndex = 8
        Me.butPrintOne.ImageList = Me.ImageList2
        Me.butPrintOne.Location = New System.Drawing.Point(68, 0)
        Me.butPrintOne.Name = "butPrintOne"
        Me.butPrintOne.Size = New System.Drawing.Size(28, 26)
        Me.butPrintOne.TabIndex = 2
        Me.butPrintOne.TabStop = False
        Me.ToolTip1.SetToolTip(Me.butPrintOne, "Print")
        '
        'ButLock
        '
        Me.ButLock.BackColor = System.Drawing.Color.Silver
        Me.ButLock.Cursor = System.Windows.Forms.Cursors.Default
        Me.ButLock.ImageIndex = 9
        Me.ButLock.ImageList = Me.ImageList2
        Me.ButLock.Location = New System.Drawing.Point(96, 0)
        Me.ButLock.Name = "ButLock"
        Me.ButLock.Size = New System.Drawing.Size(28, 26)
        Me.ButLock.TabIndex = 3
        Me.ButLock.TabStop = False
        Me.ToolTip1.SetToolTip(Me.ButLock, "Toggle Lock/Unlock")
        '
        'butAdd
        '
        Me.butAdd.BackColor = System.Drawing.Color.Silver
        Me.butAdd.Cursor = System.Windows.Forms.Cursors.Default
        Me.butAdd.Image = CType(resources.GetObject("butAdd.Image"), System.Drawing.Image)
        Me.butAdd.Location = New System.Drawing.Point(0, 0)
        Me.butAdd.Name = "butAdd"
        Me.butAdd.Size = New System.Drawing.Size(40, 26)
        Me.butAdd.TabIndex = 0
        Me.butAdd.TabStop = False
        Me.ToolTip1.SetToolTip(Me.butAdd, "New trip/marker")
        '
        'lvTrips
        '
        Me.lvTrips.BackColor = System.Drawing.Color.White
        Me.lvTrips.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.colId, Me.colCar, Me.colDateStart, Me.colDateEnd, Me.colOdoStart, Me.colOdoEnd, Me.colTraveled, Me.colDriver, Me.colClient, Me.colReason, Me.colType, Me.colPurchased, Me.colFrom, Me.colUnits, Me.colCost, Me.colFinYear, Me.colQuarter, Me.colNote})
        Me.lvTrips.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lvTrips.ForeColor = System.Drawing.Color.Black
        Me.lvTrips.FullRowSelect = True
        Me.lvTrips.GridLines = True
        Me.lvTrips.HideSelection = False
        Me.lvTrips.LabelWrap = False
        Me.lvTrips.LargeImageList = Me.ImageList2
        Me.lvTrips.Location = New System.Drawing.Point(0, 52)
        Me.lvTrips.MultiSelect = False
        Me.lvTrips.Name = "lvTrips"
        Me.lvTrips.Size = New System.Drawing.Size(612, 317)
        Me.lvTrips.SmallImageList = Me.ImageList2
        Me.lvTrips.TabIndex = 0
        Me.ToolTip1.SetToolTip(Me.lvTrips, "Double click to edit item")
        Me.lvTrips.View = System.Windows.Forms.View.Details
        '
        'colId
        '
        Me.colId.Text = "ID"
        '
        'colCar
        '
        Me.colCar.Text = "Car"
        '
        'colDateStart
        '
        Me.colDateStart.Text = "Date Start"
        Me.colDateStart.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'colDateEnd
        '
        Me.colDateEnd.Text = "Date End"
        Me.colDateEnd.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'colOdoStart
        '
        Me.colOdoStart.Text = "OdoStart"
        Me.colOdoStart.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'colOdoEnd
        '
        Me.colOdoEnd.Text = "OdoEnd"
        Me.colOdoEnd.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'colTraveled
        '
        Me.colTraveled.Text = "Traveled"
        Me.colTraveled.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.colTraveled.Width = 50
        '
        'colDriver
        '
        Me.colDriver.Text = "Driver"
        '
        'colClient
        '
        Me.colClient.Text = "Client"
        '
        'colReason
        '
        Me.colReason.Text = "Reason"
        '
        'colType
        '
        Me.colType.Text = "Type"
        '
        'colPurchased
        '
        Me.colPurchased.Text = "Purchased"
        '
        'colFrom
        '
        Me.colFrom.Text = "From"
        '
        'colUnits
        '
        Me.colUnits.Text = "Units"
        Me.colUnits.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'colCost
        '
        Me.colCost.Text = "Cost"
        Me.colCost.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'colFinYear
        '
        Me.colFinYear.Text = "Fin Year"
        '
        'colQuarter
        '
        Me.colQuarter.Text = "Quarter"
        '
        'colNote
        '
        Me.colNote.Text = "Note"
        '
        'butNote
        '
        Me.butNote.BackColor = System.Drawing.Color.Silver
        Me.butNote.Cursor = System.Windows.Forms.Cursors.Default
        Me.butNote.ForeColor = System.Drawing.Color.Black
        Me.butNote.ImageIndex = 10
        Me.butNote.ImageList = Me.ImageList2
        Me.butNote.Location = New System.Drawing.Point(124, 0)
        Me.butNote.Name = "butNote"
        Me.butNote.Size = New System.Drawing.Size(28, 26)
        Me.butNote.TabIndex = 4
        Me.butNote.TabStop = False
        Me.ToolTip1.SetToolTip(Me.butNote, "Manually update note field")
        '
        'MainMenu1
        '
        Me.MainMenu1.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuFile, Me.MenuEdit, Me.MenuTools, Me.MenuHelp, Me.MenuLarge})
        '
        'MenuFile
        '
        Me.MenuFile.Index = 0
        Me.MenuFile.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuFileSave, Me.MenuItem11, Me.MenuFilePrint, Me.MenuFileReport, Me.MenuFilePrintBlank, Me.MenuItem14, Me.MenuFileViews, Me.MenuItem9, Me.MenuFileExit})
        Me.MenuFile.Text = "&File"
        '
        'MenuFileSave
        '
        Me.MenuFileSave.Index = 0
        Me.MenuFileSave.Shortcut = System.Windows.Forms.Shortcut.CtrlS
        Me.MenuFileSave.Text = "&Save"
        '
        'MenuItem11
        '
        Me.MenuItem11.Index = 1
        Me.MenuItem11.Text = "-"
        '
        'MenuFilePrint
        '
        Me.MenuFilePrint.Index = 2
        Me.MenuFilePrint.Text = "&Print..."
        '
        'MenuFileReport
        '
        Me.MenuFileReport.Index = 3
        Me.MenuFileReport.Shortcut = System.Windows.Forms.Shortcut.CtrlR
        Me.MenuFileReport.Text = "&Report By Car"
        '
        'MenuFilePrintBlank
        '
        Me.MenuFilePrintBlank.Index = 4
        Me.MenuFilePrintBlank.Shortcut = System.Windows.Forms.Shortcut.CtrlB
        Me.MenuFilePrintBlank.Text = "Print &Blank Form..."
        '
        'MenuItem14
        '
        Me.MenuItem14.Index = 5
        Me.MenuItem14.Text = "-"
        '
        'MenuFileViews
        '
        Me.MenuFileViews.Index = 6
        Me.MenuFileViews.Shortcut = System.Windows.Forms.Shortcut.CtrlV
        Me.MenuFileViews.Text = "&Views..."
        '
        'MenuItem9
        '
        Me.MenuItem9.Index = 7
        Me.MenuItem9.Text = "-"
        '
        'MenuFileExit
        '
        Me.MenuFileExit.Index = 8
        Me.MenuFileExit.Shortcut = System.Windows.Forms.Shortcut.CtrlQ
        Me.MenuFileExit.Text = "E&xit"
        '
        'MenuEdit
        '
        Me.MenuEdit.Index = 1
        Me.MenuEdit.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuEditUnlock, Me.MenuEditLock, Me.MenuItem5, Me.MenuEditFind, Me.MenuEditGoto, Me.MenuItem17, Me.MenuDelete})
        Me.MenuEdit.Text = "&Edit"
        '
        'MenuEditUnlock
        '
        Me.MenuEditUnlock.Index = 0
        Me.MenuEditUnlock.Shortcut = System.Windows.Forms.Shortcut.CtrlU
        Me.MenuEditUnlock.Text = "&Unlock..."
        '
        'MenuEditLock
        '
        Me.MenuEditLock.Index = 1
        Me.MenuEditLock.Shortcut = System.Windows.Forms.Shortcut.CtrlL
        Me.MenuEditLock.Text = "&Lock..."
        '
        'MenuItem5
        '
        Me.MenuItem5.Index = 2
        Me.MenuItem5.Text = "-"
        '
        'MenuEditFind
        '
        Me.MenuEditFind.Index = 3
        Me.MenuEditFind.Shortcut = System.Windows.Forms.Shortcut.CtrlF
        Me.MenuEditFind.Text = "&Find..."
        '
        'MenuEditGoto
        '
        Me.MenuEditGoto.Index = 4
        Me.MenuEditGoto.Shortcut = System.Windows.Forms.Shortcut.CtrlG
        Me.MenuEditGoto.Text = "&Goto To Selected"
        '
        'MenuItem17
        '
        Me.MenuItem17.Index = 5
        Me.MenuItem17.Text = "-"
        '
        'MenuDelete
        '
        Me.MenuDelete.Index = 6
        Me.MenuDelete.Text = "&Delete..."
        '
        'MenuTools
        '
        Me.MenuTools.Index = 2
        Me.MenuTools.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuFileExport, Me.MenuItem18, Me.MenuToolsImportXML, Me.MenuItem8, Me.MenuUpgrade, Me.MenuUpdateCheck, Me.MenuItem10, Me.MenuToolsOptions})
        Me.MenuTools.Text = "&Tools"
        '
        'MenuFileExport
        '
        Me.MenuFileExport.Index = 0
        Me.MenuFileExport.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuFileExportCSV, Me.MenuItem12, Me.MenuFileExportExcel, Me.MenuItem1, Me.MenuItem4})
        Me.MenuFileExport.Shortcut = System.Windows.Forms.Shortcut.CtrlP
        Me.MenuFileExport.Text = "&Export.."
        '
        'MenuFileExportCSV
        '
        Me.MenuFileExportCSV.Index = 0
        Me.MenuFileExportCSV.Text = "CSV File"
        '
        'MenuItem12
        '
        Me.MenuItem12.Index = 1
        Me.MenuItem12.Text = "-"
        '
        'MenuFileExportExcel
        '
        Me.MenuFileExportExcel.Index = 2
        Me.MenuFileExportExcel.Text = "Excel"
        '
        'MenuItem1
        '
        Me.MenuItem1.Index = 3
        Me.MenuItem1.Text = "-"
        '
        'MenuItem4
        '
        Me.MenuItem4.Index = 4
        Me.MenuItem4.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuToolsExportSchema, Me.MenuToolsExportXML})
        Me.MenuItem4.Text = "XML"
        '
        'MenuToolsExportSchema
        '
        Me.MenuToolsExportSchema.Index = 0
        Me.MenuToolsExportSchema.Text = "S&chema..."
        '
        'MenuToolsExportXML
        '
        Me.MenuToolsExportXML.Index = 1
        Me.MenuToolsExportXML.Text = "&File..."
        '
        'MenuItem18
        '
        Me.MenuItem18.Index = 1
        Me.MenuItem18.Text = "-"
        '
        'MenuToolsImportXML
        '
        Me.MenuToolsImportXML.Index = 2
        Me.MenuToolsImportXML.Text = "&Import XML File..."
        '
        'MenuItem8
        '
        Me.MenuItem8.Index = 3
        Me.MenuItem8.Text = "-"
        '
        'MenuUpgrade
        '
        Me.MenuUpgrade.Index = 4
        Me.MenuUpgrade.Text = "&Upgrade Data File..."
        '
        'MenuUpdateCheck
        '
        Me.MenuUpdateCheck.Index = 5
        Me.MenuUpdateCheck.Text = "&Check  For Updates..."
        '
        'MenuItem10
        '
        Me.MenuItem10.Index = 6
        Me.MenuItem10.Text = "-"
        '
        'MenuToolsOptions
        '
        Me.MenuToolsOptions.Index = 7
        Me.MenuToolsOptions.Text = "&Settings..."
        '
        'MenuHelp
        '
        Me.MenuHelp.Index = 3
        Me.MenuHelp.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuHelpContent, Me.MenuItem2, Me.MenuHelpAboutMe, Me.MenuItem6, Me.MenuHome, Me.MenuItem15, Me.MenuBuyNow})
        Me.MenuHelp.Text = "&Help"
        '
        'MenuHelpContent
        '
        Me.MenuHelpContent.Index = 0
        Me.MenuHelpContent.Shortcut = System.Windows.Forms.Shortcut.F1
        Me.MenuHelpContent.Text = "&Contents..."
        '
        'MenuItem2
        '
        Me.MenuItem2.Index = 1
        Me.MenuItem2.Text = "-"
        '
        'MenuHelpAboutMe
        '
        Me.MenuHelpAboutMe.Index = 2
        Me.MenuHelpAboutMe.Text = "&About Me..."
        '
        'MenuItem6
        '
        Me.MenuItem6.Index = 3
        Me.MenuItem6.Text = "-"
        '
        'MenuHome
        '
        Me.MenuHome.Index = 4
        Me.MenuHome.Text = "&My Home"
        '
        'MenuItem15
        '
        Me.MenuItem15.Index = 5
        Me.MenuItem15.Text = "-"
        '
        'MenuBuyNow
        '
        Me.MenuBuyNow.Index = 6
        Me.MenuBuyNow.Text = "&Buy Me Now"
        '
        'MenuLarge
        '
        Me.MenuLarge.Index = 4
        Me.MenuLarge.Text = "Large"
        Me.MenuLarge.Visible = False
        '
        'lblMsg
        '
        Me.lblMsg.BackColor = System.Drawing.Color.Silver
        Me.lblMsg.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.lblMsg.Location = New System.Drawing.Point(0, 369)
        Me.lblMsg.Name = "lblMsg"
        Me.lblMsg.Size = New System.Drawing.Size(612, 24)
        Me.lblMsg.TabIndex = 9
        Me.lblMsg.Text = "Label1"
        Me.lblMsg.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'PanelCommand
        '
        Me.PanelCommand.Controls.Add(Me.butNote)
        Me.PanelCommand.Controls.Add(Me.butPurchase)
        Me.PanelCommand.Controls.Add(Me.butDel)
        Me.PanelCommand.Controls.Add(Me.butSort)
        Me.PanelCommand.Controls.Add(Me.butPrintOne)
        Me.PanelCommand.Controls.Add(Me.ButLock)
        Me.PanelCommand.Controls.Add(Me.butAdd)
        Me.PanelCommand.Controls.Add(Me.butFilter)
        Me.PanelCommand.Dock = System.Windows.Forms.DockStyle.Top
        Me.PanelCommand.Location = New System.Drawing.Point(0, 0)
        Me.PanelCommand.Name = "PanelCommand"
        Me.PanelCommand.Size = New System.Drawing.Size(612, 52)
        Me.PanelCommand.TabIndex = 10
        '
        'frmMain
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.BackColor = System.Drawing.Color.Silver
        Me.ClientSize = New System.Drawing.Size(612, 393)
        Me.Controls.Add(Me.lvTrips)
        Me.Controls.Add(Me.PanelCommand)
        Me.Controls.Add(Me.lblMsg)
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ForeColor = System.Drawing.Color.Black
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Menu = Me.MainMenu1
        Me.MinimumSize = New System.Drawing.Size(300, 300)
        Me.Name = "frmMain"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Car logbook"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.PanelCommand.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
