' Defines the in-memory data set of a car logbook (parameter, system settings, saved sort/filter
' and trip tables) and loads, upgrades, resets and saves it as XML, plus a helper that packs one
' filter condition into a null-separated string. Option Compare Text makes every = and Select Case
' string test in both classes ignore case. Loading clears the set, reads the file into the tables
' the constructor built, fills empty tables with defaults, checks the system name, upgrades older
' schema versions and then binds the global view vT to the stored filter and sort. Saving calls
' FilterTablesStore, stamps the settings row, writes XML, then calls FilterTablesDisplay again.
' Most methods act on the global myDS instance rather than on Me, and they read Sys Rows(0), which
' DefaultValues creates when Sys is empty.
Option Compare Text

Public Class FilterInfo

    ''' <summary>
    ''' Wraps string values in single quotes, so Show yields text such as AND Name = 'abc'.
    ''' </summary>
    Const Quote As String = "'"
    ''' <summary>
    ''' Separates the five parts in Merge and ValuesSet, so no part may itself contain a null
    ''' character without shifting the split.
    ''' </summary>
    Const SeperateChar As Char = ControlChars.NullChar
    ''' <summary>
    ''' Slots are 0 DataType, 1 AndOr, 2 FieldName, 3 XRelation, 4 Value. The array is Shared, so
    ''' every FilterInfo instance reads and writes the same five slots, and the last ValuesSet or
    ''' setter call holds for all of them.
    ''' </summary>
    Dim Shared m_S() As String = {"", "", "", "", ""}

    Public Property DataType() As String
        Get
            Return m_S(0)
        End Get
        Set(ByVal Value As String)
            m_S(0) = Value
        End Set
    End Property

    Public Property AndOr() As String
        Get
            Return m_S(1)
        End Get
        Set(ByVal Value As String)
            m_S(1) = Value
        End Set
    End Property

    'Fieldname and value are set together
    Public ReadOnly Property FieldName() As String
        Get
            Return m_S(2)
        End Get
    End Property

    Public Property XRelation() As String
        Get
            Return m_S(3)
        End Get
        Set(ByVal Value As String)
            m_S(3) = Value
        End Set
    End Property

    Public Property Value() As String
        Get
            Return m_S(4)
        End Get
        Set(ByVal Value As String)
            ' Formatting depends on slot 0, so DataType must be set before Value; e.g. with
            ' System.String, setting abc stores 'abc', and with System.Boolean an empty string
            ' stores TRUE.
            Select Case m_S(0)
                Case "System.String"
                    m_S(4) = Quote & Value & Quote
                Case "System.Int32", "System.Double"
                    m_S(4) = Value.ToString
                Case "System.Boolean"
                    If Value = "" Then
                        m_S(4) = "TRUE"
                    Else
                        m_S(4) = Value
                    End If
                ' An unknown type shows the message and leaves slot 4 as it was.
                Case Else
                    MsgBox("Filter.Value: System error datatype " & Value & " not defined")
            End Select
        End Set
        End Property

    ''' <summary>
    ''' Rebuilds all five slots from a Merge string, writing straight into the array so an already
    ''' quoted value is not quoted twice; FName only fills FieldName when the string lacks it. The
    ''' string must have at most five parts, since a sixth would index past m_S and throw.
    ''' </summary>
    Public Sub ValuesSet(ByVal FName As String, ByVal s As String)
        Dim v() As String = Split(s, SeperateChar)
        ' Clearing first means parts missing from s fall to the defaults below instead of keeping
        ' earlier values.
        For i = 0 To (m_S.GetUpperBound(0))
            m_S(i) = ""
        Next

        For i = 0 To (v.GetUpperBound(0))
            m_S(i) = v(i)
        Next

        If m_S(1) = "" Then m_S(1) = "AND"
        If m_S(2) = "" Then m_S(2) = FName
        If m_S(3) = "" Then m_S(3) = "="
        ' An empty value gets a type default: '' (an empty quoted string) for strings, 0 for
        ' numbers, TRUE for booleans; an unknown type reports an error and stays empty.
        If m_S(4) = "" Then
            Select Case m_S(0)
                Case "System.String"
                    m_S(4) = "''"
                Case "System.Int32", "System.Double"
                    m_S(4) = "0"
                Case "System.Boolean"
                    m_S(4) = "TRUE"
                Case Else
                    MyCore.NotifyError("Tag", "Invalid field datatype")
            End Select
        End If
    End Sub

    ''' <summary>
    ''' Uses the properties, so Value is already formatted; e.g. System.String, AND, Name, =, 'abc'
    ''' joined by null characters, which ValuesSet splits back into the same slots.
    ''' </summary>
    Function Merge() As String
        Return DataType & SeperateChar & AndOr & SeperateChar & FieldName & SeperateChar & XRelation & SeperateChar & Value
    End Function

    ''' <summary>
    ''' With the example above this returns AND Name = 'abc'.
    ''' </summary>
    Function Show() As String
        Return AndOr & " " & FieldName & " " & XRelation & " " & Value
    End Function

End Class
''' <summary>
''' Builds the typed schema of four tables in its constructor; the load, save and upgrade methods
''' then work on the global myDS instance and on globals such as vT, gFileData and gbAutoNote.
''' </summary>
Public Class DefData


    'Purpose: Define Logbook data
    'Remark: THIS IS USEFULLY REPLACEABLE MODULE ACROSS APPLICATIONS
    'Logic: if data is null new table created (else loaded later)

    Public Ds As New DataSet("System")

    ''' <summary>
    ''' Holds one settings row; every reader uses Rows(0) only.
    ''' </summary>
    Public Sys As New DataTable("Sys")
    ''' <summary>
    ''' Keyed on Type and Data together, so one Type may have several Data values but each pair only
    ''' once.
    ''' </summary>
    Public P As New DataTable("P")
    ''' <summary>
    ''' Named sort/filter pairs, one per Name.
    ''' </summary>
    Public SoF As New DataTable("SoF")
    ''' <summary>
    ''' Trip and purchase records, one per ID.
    ''' </summary>
    Public T As New DataTable("T")

    '
    'Washing machine - data definitions and defaults
    '
    '           1) Define -> 2) Load/set default -> 3) Save
    '

    Public Sub New()

        ' A failure while building is reported, and the object keeps only the tables added before
        ' it.
        Try

            Dim llDC As DataColumn
            ' Two slots for P's composite key; single-column keys use sdck below.
            Dim lldck(1) As DataColumn


            'A1 Params
            llDC = New DataColumn("Type", GetType(System.String))
            llDC.AllowDBNull = False
            P.Columns.Add(llDC)
            lldck(0) = llDC
            llDC = New DataColumn("Data", GetType(System.String))
            llDC.AllowDBNull = False
            P.Columns.Add(llDC)
            lldck(1) = llDC
            P.PrimaryKey = lldck
            Ds.Tables.Add(P)

            'A2 System table
            llDC = New DataColumn("SystemName", GetType(System.String))
            llDC.AllowDBNull = False
            Sys.Columns.Add(llDC)
            Dim sdck(0) As DataColumn
            sdck(0) = llDC
            Sys.PrimaryKey = sdck

            llDC = New DataColumn("SchemaVersion", GetType(System.Int32))
            llDC.AllowDBNull = False
            Sys.Columns.Add(llDC)

            llDC = New DataColumn("VersionCreated", GetType(System.String))
            llDC.AllowDBNull = False
            Sys.Columns.Add(llDC)

            llDC = New DataColumn("VersionSaved", GetType(System.String))
            llDC.AllowDBNull = False
            Sys.Columns.Add(llDC)

            llDC = New DataColumn("SortString", GetType(System.String))
            llDC.AllowDBNull = False
            Sys.Columns.Add(llDC)

            llDC = New DataColumn("FilterString", GetType(System.String))
            llDC.AllowDBNull = False
            Sys.Columns.Add(llDC)

            llDC = New DataColumn("Owner", GetType(System.String))
            llDC.AllowDBNull = False
            Sys.Columns.Add(llDC)

            llDC = New DataColumn("Index0", GetType(System.Int32))
            llDC.AllowDBNull = False
            Sys.Columns.Add(llDC)

            llDC = New DataColumn("FinYear", GetType(System.Int32))
            llDC.AllowDBNull = False
            Sys.Columns.Add(llDC)

            llDC = New DataColumn("AutoNote", GetType(System.Boolean))
            llDC.AllowDBNull = False
            Sys.Columns.Add(llDC)

            llDC = New DataColumn("PrintSelSaved", GetType(System.String))
            llDC.AllowDBNull = False
            Sys.Columns.Add(llDC)

            Ds.Tables.Add(Sys)

            'A3 Sort & Filter table
            llDC = New DataColumn("Name", GetType(System.String))
            llDC.AllowDBNull = False
            SoF.Columns.Add(llDC)
            sdck(0) = llDC
            SoF.PrimaryKey = sdck

            llDC = New DataColumn("SortString", GetType(System.String))
            llDC.AllowDBNull = False
            SoF.Columns.Add(llDC)

            llDC = New DataColumn("FilterString", GetType(System.String))
            llDC.AllowDBNull = False
            SoF.Columns.Add(llDC)

            Ds.Tables.Add(SoF)

            'A4 Wash table
            llDC = New DataColumn("ID", GetType(System.Int32))
            llDC.AllowDBNull = False
            T.Columns.Add(llDC)
            sdck(0) = llDC
            T.PrimaryKey = sdck

            llDC = New DataColumn("Locked", GetType(System.Boolean))
            llDC.AllowDBNull = False
            T.Columns.Add(llDC)

            llDC = New DataColumn("Marker", GetType(System.Boolean))
            llDC.AllowDBNull = False
            T.Columns.Add(llDC)

            llDC = New DataColumn("Purchase", GetType(System.Boolean))
            ' In T only Purchase, Purchased, From, Units and Cost accept DBNull; every other
            ' column needs a value when a row is added.
            llDC.AllowDBNull = True
            T.Columns.Add(llDC)

            llDC = New DataColumn("Car", GetType(System.String))
            llDC.AllowDBNull = False
            T.Columns.Add(llDC)

            llDC = New DataColumn("DateStart", GetType(System.String))
            llDC.AllowDBNull = False
            T.Columns.Add(llDC)

            llDC = New DataColumn("DateEnd", GetType(System.String))
            llDC.AllowDBNull = False
            T.Columns.Add(llDC)

            llDC = New DataColumn("OdoStart", GetType(System.Double))
            llDC.AllowDBNull = False
            T.Columns.Add(llDC)

            llDC = New DataColumn("OdoEnd", GetType(System.Double))
            llDC.AllowDBNull = False
            T.Columns.Add(llDC)

            llDC = New DataColumn("Traveled", GetType(System.Double))
            llDC.AllowDBNull = False
            T.Columns.Add(llDC)

            llDC = New DataColumn("Driver", GetType(System.String))
            llDC.AllowDBNull = False
            T.Columns.Add(llDC)

            llDC = New DataColumn("Client", GetType(System.String))
            llDC.AllowDBNull = False
            T.Columns.Add(llDC)

            llDC = New DataColumn("Reason", GetType(System.String))
            llDC.AllowDBNull = False
            T.Columns.Add(llDC)

            llDC = New DataColumn("Type", GetType(System.String))
            llDC.AllowDBNull = False
            T.Columns.Add(llDC)

            llDC = New DataColumn("Purchased", GetType(System.String))
            llDC.AllowDBNull = True
            T.Columns.Add(llDC)

            llDC = New DataColumn("From", GetType(System.String))
            llDC.AllowDBNull = True
            T.Columns.Add(llDC)

            llDC = New DataColumn("Units", GetType(System.Double))
            llDC.AllowDBNull = True
            T.Columns.Add(llDC)

            llDC = New DataColumn("Cost", GetType(System.Double))
            llDC.AllowDBNull = True
            T.Columns.Add(llDC)


            ' Text here, while the Sys column of the same name is Int32.
            llDC = New DataColumn("FinYear", GetType(System.String))
            llDC.AllowDBNull = False
            T.Columns.Add(llDC)

            llDC = New DataColumn("QRT", GetType(System.String))
            llDC.AllowDBNull = False
            T.Columns.Add(llDC)

            llDC = New DataColumn("Note", GetType(System.String))
            llDC.AllowDBNull = False
            T.Columns.Add(llDC)

            Ds.Tables.Add(T)

            RowsUpdated()

        Catch ex As Exception
            MyCore.NotifyError("DefSys.New", "New - " & ex.Message)
        End Try
    End Sub

    'SYSTEM

    Public Sub DataSaveToDisk()

        Ms.Wait()

        Try
            ' HasErrors is true when any row carries an error; then nothing is written.
            If myDS.Ds.HasErrors Then
                MyCore.NotifyError("DataSaveToDisk", "Data has internal structural errors and will not be saved to disk!")
                Exit Sub
            Else


                'store display filter for sort and filter tables
                FilterTablesStore()


                ' Stamping the current cSchemaVersion here is what lets Upgrade skip on the next
                ' load; row 0 must exist.
                myDS.Sys.Rows(0).Item("VersionSaved") = Application.ProductVersion
                myDS.Sys.Rows(0).Item("SchemaVersion") = cSchemaVersion
                myDS.Sys.Rows(0).Item("AutoNote") = gbAutoNote
                DataUpdate()
                ' WriteXml with only a path writes data without schema, so reading back relies on
                ' the constructor's typed tables.
                myDS.Ds.WriteXml(gFileData)
                MyCore.LogOnly("DataSaveToDisk", "Data Saved")


                'do not show filters as no-filters will be saved upon new save and data will be wrong
                FilterTablesDisplay()
                ' After writing, the display filters are put back and refreshed so the screen
                ' matches the data again.
                DataUpdate()

            End If
        Catch ex As Exception
            MyCore.NotifyError("DataSaveToDisk", "Saving data to " & gFileData & " error: " & ex.Message & " !!! DATA NOT SAVED !!!")
        End Try

        Ms.Ready()
    End Sub
    ''' <summary>
    ''' sPath defaults to gFileData. The order matters: file into existing tables, defaults for
    ''' empty P and Sys, display refresh, name check, Upgrade, then globals and vT from Sys row 0,
    ''' then a backup.
    ''' </summary>
    Public Sub DataLoad(Optional ByVal sPath As String = "", Optional bForceNullsCheck As Boolean = False)
        Try
            If sPath = "" Then sPath = gFileData

            ' Empties every table while keeping the constructor's columns and keys, so the file is
            ' read into typed columns.
            myDS.Ds.Clear()
            myDS.Ds.AcceptChanges()     'Fixes schema changes error
            ' InferSchema adds tables or columns found in the file that the current schema lacks.
            myDS.Ds.ReadXml(sPath, XmlReadMode.InferSchema)
            ' With the flag, DBNull is replaced before defaults; otherwise the null pass runs only
            ' inside Upgrade for an older schema version.
            If bForceNullsCheck Then CheckDataForNulls()

            'If any system value is modified by older version it will be set.
            DefaultValues()

            DataUpdate()
            FilterTablesDisplay()
            DataUpdate()

            ' Both sides ignore case, so any SystemName containing car logbook passes; otherwise
            ' TDefault replaces the data with defaults and loading continues on that set.
            If InStr(myDS.Sys.Rows(0).Item("SystemName").ToString.ToUpper, "CAR LOGBOOK", CompareMethod.Text) = 0 Then
                MyCore.NotifyError("DataLoad", sPath & " is not " & MyName & " data")
                TDefault()
            End If


            ' Runs after the name check, so data reset by TDefault, which carries cSchemaVersion,
            ' skips it.
            Upgrade()

            'Add new values - may be executed first on updated later on new version
            gbAutoNote = myDS.Sys.Rows(0).Item("AutoNote")
            ' These globals are taken from the settings row only after defaults and upgrade have
            ' run.
            FinYearOption = myDS.Sys.Rows(0).Item("FinYear")

            'Link data view to data
            vT = New DataView(myDS.T)
            ' CurrentRows shows added, modified and unchanged rows but hides deleted ones.
            vT.RowStateFilter = DataViewRowState.CurrentRows
            vT.RowFilter = myDS.Sys.Rows(0).Item("FilterString").ToString
            vT.Sort = myDS.Sys.Rows(0).Item("SortString").ToString

            BackupData()


        Catch ex As Exception
            MyCore.NotifyError("DataLoad", "[DataLoad] Error " & vbCrLf & ex.Message & vbCrLf & "the system can't load data and it is set to null")
            ' If loading fails, a reset to defaults is tried; if that also throws, the user is
            ' told and the application quits.
            Try
                TDefault()
            Catch ex2 As Exception
                MyCore.NotifyError("DataLoad", "[DataLoad] Error " & vbCrLf & ex2.Message & vbCrLf & _
                    "Failed to restart. Delete " & sPath & " and try again. Recover any data from " & _
                    "backup by importing")
                QuitApp()
            End Try
        End Try

    End Sub
    ''' <summary>
    ''' Runs only when the stored SchemaVersion differs from cSchemaVersion; since the new version
    ''' is written only by DataSaveToDisk, the upgrade repeats on every load until the data is
    ''' saved.
    ''' </summary>
    Private Sub Upgrade()
        'Order of execution is very important: lists will be refrshed at end

        'Replace null values (not updated)
        If CInt(myDS.Sys.Rows(0).Item("SchemaVersion")) = cSchemaVersion Then Exit Sub
        ' Nulls are replaced first, so every cell has a value when the table pass compares it.
        CheckDataForNulls()


        'convert old data to 'not available' text
        'should be executed before any conversion
        Dim i As Integer
        ' Every table, P and Sys included, goes through the same pass.
        For i = 0 To myDS.Ds.Tables.Count - 1
            UpgradeTable(myDS.Ds.Tables(i))
        Next i

        'Convert notes to mandatory
        NoteCreateAll(False)

        'add now to reflect changes
        myDS.Ds.AcceptChanges()

    End Sub

    ''' <summary>
    ''' An empty Purchased or From cell becomes gcNA, and any cell whose text equals a MarkArrOld
    ''' entry becomes gcNA too, ignoring case under Option Compare Text; e.g. an empty From is set
    ''' by the first check.
    ''' </summary>
    Private Sub UpgradeTable(ByVal dt As DataTable)
        Dim MyRow As DataRow, MyCol As Integer, MyVal As String, c As Integer
        For Each MyRow In dt.Rows

            For MyCol = 0 To dt.Columns.Count - 1
                If dt.Columns(MyCol).ColumnName = "Purchased" Then
                    If MyRow.Item(MyCol).ToString.Length = 0 Then MyRow.Item(MyCol) = gcNA
                End If
                If dt.Columns(MyCol).ColumnName = "From" Then
                    If MyRow.Item(MyCol).ToString.Length = 0 Then MyRow.Item(MyCol) = gcNA
                End If

                ' Read after the Purchased/From step, so a cell just set to gcNA is compared in
                ' its new form.
                MyVal = MyRow(MyCol).ToString
                For c = 0 To UBound(MarkArrOld)
                    If MyVal = MarkArrOld(c) Then MyRow.Item(MyCol) = gcNA
                Next
            Next

        Next
    End Sub

    ''' <summary>
    ''' DBNull becomes an empty string for string columns, False for booleans and 0 for others such
    ''' as Int32 and Double. AcceptChanges runs only when something was replaced, and then commits
    ''' every pending change in that table.
    ''' </summary>
    Private Sub CheckTableForNulls(ByVal dt As DataTable)
        Dim h As Boolean = False


        Dim c As Integer, r As DataRow
        For Each r In dt.Rows
            For c = 0 To dt.Columns.Count - 1
                If IsDBNull(r(c)) Then
                    Select Case dt.Columns(c).DataType.ToString
                        Case "System.String"
                            r(c) = ""
                        Case "System.Boolean"
                            r(c) = False
                        Case Else
                            r(c) = 0
                    End Select
                    h = True
                End If
            Next
        Next
        If h Then dt.AcceptChanges()
    End Sub
    ''' <summary>
    ''' Same replacement rules for one row, without AcceptChanges, so the row keeps its edited
    ''' state.
    ''' </summary>
    Public Sub CheckRowForNulls(ByVal dr As DataRow)
        Dim c As Integer
        For c = 0 To dr.Table.Columns.Count - 1
            If IsDBNull(dr.Item(c)) Then
                Select Case dr.Table.Columns(c).DataType.ToString
                    Case "System.String"
                        dr.Item(c) = ""
                    Case "System.Boolean"
                        dr.Item(c) = False
                    Case Else
                        dr.Item(c) = 0
                End Select
            End If
        Next
    End Sub
    ''' <summary>
    ''' Runs the table pass over every table in myDS.
    ''' </summary>
    Public Sub CheckDataForNulls()
        Dim i As Integer
        For i = 0 To myDS.Ds.Tables.Count - 1
            CheckTableForNulls(myDS.Ds.Tables(i))
        Next i
    End Sub
    ''' <summary>
    ''' Fills only empty tables and leaves existing rows as they are. P gets one row per kValue
    ''' entry with Data ?, so the entries must be distinct to satisfy P's key; Sys gets the single
    ''' settings row the other methods read as Rows(0).
    ''' </summary>
    Public Sub DefaultValues()
        Dim r As DataRow

        'Set default app parameters [1 Like this]
        Dim dt As DataTable = myDS.P
        If dt.Rows.Count = 0 Then
            Dim i As Integer
            For i = 0 To kValue.GetUpperBound(0)
                r = dt.NewRow
                r(0) = kValue(i)
                r(1) = "?"c
                dt.Rows.Add(r)
            Next i
        End If

        'Set default system values [1 Like this <NOT dt.rows.count=0 because changes on update needs to be conforemd>]
        dt = myDS.Sys
        If dt.Rows.Count = 0 Then
            r = dt.NewRow
            r.Item("SystemName") = MyName
            r.Item("SchemaVersion") = cSchemaVersion
            r.Item("VersionCreated") = Application.ProductVersion
            r.Item("VersionSaved") = ""
            ' Sorting by ID with an empty filter makes vT show every current row.
            r.Item("SortString") = "ID"
            r.Item("FilterString") = ""
            r.Item("Owner") = "Your name"
            r.Item("Index0") = 0
            r.Item("FinYear") = 0
            r.Item("PrintSelSaved") = ""
            r.Item("AutoNote") = True
            dt.Rows.Add(r)
        End If

        DataUpdate()

    End Sub

    ''' <summary>
    ''' Resets to an empty set holding only default P and Sys rows, refreshes the display filters
    ''' and rebinds vT with the default filter and sort.
    ''' </summary>
    Private Sub TDefault()
        myDS.Ds.Clear()
        myDS.Ds.AcceptChanges()     'Fixes schema changes error
        DefaultValues()
        DataUpdate()
        FilterTablesDisplay()
        DataUpdate()

        'Mandatory values - default values only
        FinYearOption = myDS.Sys.Rows(0).Item("FinYear")

        'Link data view to data
        vT = New DataView(myDS.T)
        vT.RowStateFilter = DataViewRowState.CurrentRows
        vT.RowFilter = myDS.Sys.Rows(0).Item("FilterString").ToString
        vT.Sort = myDS.Sys.Rows(0).Item("SortString").ToString
    End Sub

    ''' <summary>
    ''' Sets gRowsUpdated from a text file in the current working directory.
    ''' </summary>
    Private Sub RowsUpdated()
        Try
            gRowsUpdated = False
            ' The file name is the literal with every > removed, looked up in the current
            ' directory rather than the application folder.
            Dim sFile As String = Environment.CurrentDirectory & "\" & "c>l>p.l>i>c".Replace(">", "")
            Dim sText As String
            Dim s() As String
            ' The flag becomes True only when the file exists and its text after CheckValue splits
            ' on backslash into exactly five parts, the fifth being logbook in any case; e.g.
            ' a\b\c\d\logbook passes while a\b\logbook fails the count. Any other outcome,
            ' including an exception swallowed by the Catch, leaves it False.
            If System.IO.File.Exists(sFile) Then
                Dim fs As New System.IO.StreamReader(sFile)
                sText = CheckValue(fs.ReadToEnd)
                fs.Close()
                If sText.Length = 0 Then Exit Sub
                s = Split(sText, "\")
                If UBound(s) <> 4 Then Exit Sub
                If s(4) <> "logbook" Then Exit Sub

                gRowsUpdated = True
            End If
        Catch ex As Exception
        End Try

    End Sub
End Class
