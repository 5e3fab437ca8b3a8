Option Compare Text
Imports System
Imports System.Xml
Imports System.Drawing.Printing
Imports System.Security.Cryptography
Module Module1

    ''' <summary>
    ''' These indexes pair kText with kValue. kText(i) is a column name in myDS.T and kValue(i) is
    ''' the one-letter key stored in column 0 of myDS.P. For example, kCar = 2 pairs column "Car"
    ''' with key "s". The combo helpers take one of these indexes as iKey.
    ''' </summary>
    Public Const kReason As Integer = 0
    Public Const kType As Integer = 1
    Public Const kCar As Integer = 2
    Public Const kDriver As Integer = 3
    Public Const kClient As Integer = 4
    Public Const kPurchase As Integer = 5
    Public Const kFrom As Integer = 6

    Public kSelected As Integer
    Public Structure DefListRec
        Public Text As String
        Public BoldFont As Boolean
        Public Indent As String
    End Structure
    Public Const cSchemaVersion As Integer = 2
    Public Const gcVersion As String = "3.0"
    ''' <summary>
    ''' SetValue edits exactly the rows this view currently shows. Column 0 of each view row must
    ''' hold the ID that myDS.T.Rows.Find accepts as its key.
    ''' </summary>
    Public vT As DataView
    Public TripEdit As Boolean
    Public PurchaseEdit As Boolean
    Public NowRow As DataRow
    Public gPrintFirstTime As Boolean
    Public Declare Function OpenIcon Lib "user32" (ByVal hwnd As IntPtr) As Integer
    Public Declare Function SetForegroundWindow Lib "user32" (ByVal hwnd As IntPtr) As Integer
    ''' <summary>
    ''' When False, NoteCreate and NoteCheckPurchase do nothing unless called with bForce. About
    ''' reports which mode is active.
    ''' </summary>
    Public gbAutoNote As Boolean = True
    Public Const gcOk As String = "ok"
    Public MarkArrOld() As String = {"~naxas~", "~odometer value~", "~marker~", "~na~"}
    Public Const gcNull As Char = "?"c
    ''' <summary>
    ''' FilterStore turns these two separators into "}" and "{", and FilterDisplay turns them back.
    ''' Stored filter text therefore carries no angle brackets.
    ''' </summary>
    Public Const gcSep0 As Char = ">"c
    Public Const gcSep1 As Char = "<"c
    ''' <summary>
    ''' CleanText drops these characters, InvalidCharacter reports them, and About lists them to the
    ''' user. The single quote is among them, which keeps cleaned values safe to place inside the
    ''' quoted DataView filters used below.
    ''' </summary>
    Public Const cInvalid As String = "<>[]{}*%""'\"
    ''' <summary>
    ''' This reserved value is hidden by ComboPropertyLoad and rejected by CheckCombo. Both compare
    ''' it lowercased or under Option Compare Text, so "~NA~" counts as the same value.
    ''' </summary>
    Public Const gcNA As String = "~na~"
    Public Const cBuyUrl As String = "http://www.melmetor.com.au/clp/clpOrder.htm"
    Public Const cDownloadUrl As String = "http://www.melmetor.com.au/clp/clps.txt"
    Public Const gHomeUrl As String = "http://www.melmetor.com.au/clp/clpHome.htm"
    Public Const gUpgradeUrl As String = "http://www.melmetor.com.au/clp/clpUpgrade.htm"
    ''' <summary>
    ''' NoteCreate sorts by this order so that each pair of adjacent rows compared by NoteCheckTwo
    ''' is in odometer order. "Marker DESC" puts marker rows first among equal odometer readings,
    ''' and ID breaks any remaining tie so the order repeats from run to run.
    ''' </summary>
    Public Const cNoteCheckSort As String = "OdoStart,OdoEnd,Marker DESC,ID"
    ''' <summary>
    ''' BackupData keeps files numbered 0 up to this value, so 9 means ten copies, from X0.xml
    ''' (newest) to X9.xml (oldest).
    ''' </summary>
    Public Const cBackupLimit As Integer = 9
    Public FindCol As String = ""
    Public FindValue As String = ""
    Public NewRecID As Integer = -1
    Public MyName As String = "Car Logbook Pro"
    Public subHeading As String = ""
    Public mainHeading As String = ""
    Public LastTrip As String = ""
    Public gRowsUpdated As Boolean = False
    Public BackUpPrefix As Char = "X"c
    ''' <summary>
    ''' Parallel to kValue, index for index. ValuesUnique reads these names as columns of myDS.T,
    ''' and PropertiesUpdate walks all seven.
    ''' </summary>
    Public kText() As String = {"Reason", "Type", "Car", "Driver", "Client", "Purchased", "From"}
    Public kValue() As String = {"d", "t", "s", "x", "c", "p", "f"}
    ''' <summary>
    ''' Nine rows by two columns, filled by AllStart. Column 0 is a code that the note checks write
    ''' into a row's Note, and column 1 is its readable text. screenNoteLegend matches codes against
    ''' column 0.
    ''' </summary>
    Public NoteLegend(8, 1) As String
    Public gPrintPageNumber As Int32 = 0
    Public gPrint As DefPrint = New DefPrint
    ''' <summary>
    ''' The AlreadyStarted guard makes any second call return at once. The flag is set only after
    ''' DataLoad and VerifyData finish, so if either throws, a later call runs the whole setup
    ''' again. The legend must be filled before screenNoteLegend is used.
    ''' </summary>
    Public Sub AllStart()
        If AlreadyStarted Then Exit Sub
        NoteLegend(0, 0) = "?"
        NoteLegend(0, 1) = "Note is not updated"
        NoteLegend(1, 0) = "(dup)"
        NoteLegend(1, 1) = "Duplicated record"
        NoteLegend(2, 0) = "(o s,e)"
        NoteLegend(2, 1) = "Odometer start is less than previous end value"
        NoteLegend(3, 0) = "(o s,s)"
        NoteLegend(3, 1) = "Odometer start is less than previous start value"
        NoteLegend(4, 0) = "(o e,e)"
        NoteLegend(4, 1) = "Odometer end is less than previous end value"
        NoteLegend(5, 0) = "(d s,e)"
        NoteLegend(5, 1) = "Date start is lower than previous date end"
        NoteLegend(6, 0) = "(d s,s)"
        NoteLegend(6, 1) = "Date start is lower than previous date start"
        NoteLegend(7, 0) = "(d e,e)"
        NoteLegend(7, 1) = "Date end is lower than previous date end"
        NoteLegend(8, 0) = gcOk
        NoteLegend(8, 1) = "Ok"
        myDS.DataLoad("", False)
        VerifyData()
        AlreadyStarted = True
    End Sub
    ''' <summary>
    ''' The Try block is empty, so only the Finally part matters: Application.Exit followed by End.
    ''' End terminates the process at once, so nothing placed after a call to QuitApp ever runs.
    ''' </summary>
    Public Sub QuitApp()
        Try
        Catch ex As Exception
        Finally
            Application.Exit()
            End
        End Try

    End Sub
    ''' <summary>
    ''' These paths are fixed when the module is first touched, using the current directory at that
    ''' moment; a later change of directory does not move them. Module fields initialize in
    ''' declaration order, so MyName (declared above) already has its value when these names are
    ''' built.
    ''' </summary>
    Public BackUpDir As String = System.Environment.CurrentDirectory & "\BackUp"
    Public gFileData As String = System.Environment.CurrentDirectory & "\" & MyName & " Data.xml"
    Public gFileHelp As String = System.Environment.CurrentDirectory & "\" & MyName & " Help.htm"
    Public gFileTemp As String = System.Environment.CurrentDirectory & "\" & MyName & " Temp.txt"
    Public gFileLog As String = System.Environment.CurrentDirectory & "\" & MyName & " Log.txt"
    Public Ms As MyCore = New MyCore(MyName, False)
    Public MyFilter As FilterInfo = New FilterInfo
    ''' <summary>
    ''' sPath is ByRef, so the caller's variable comes back trimmed. Under Option Compare Text the
    ''' "=" tests ignore case, so a path differing from a system file only in letter case still
    ''' counts as protected. A match shows a notice and returns True.
    ''' </summary>
    Public Function ProtectedFiles(ByRef sPath As String) As Boolean
        ProtectedFiles = False
        sPath = sPath.Trim
        ' The system paths are built with "\"; Mono's dialogs give "/", so both are compared with "/".
        Dim sSlashed As String = sPath.Replace("\", "/")
        ProtectedFiles = ProtectedFiles Or (sSlashed = gFileLog.Replace("\", "/"))
        ProtectedFiles = ProtectedFiles Or (sSlashed = gFileData.Replace("\", "/"))
        ProtectedFiles = ProtectedFiles Or (sSlashed = gFileHelp.Replace("\", "/"))
        ProtectedFiles = ProtectedFiles Or (sSlashed = gFileTemp.Replace("\", "/"))
        If ProtectedFiles Then MyCore.Notify("ProtectedFiles", sPath & " is used by the system please choose another file")
        Return ProtectedFiles
    End Function
    Public AlreadyStarted As Boolean = False
    Public myDS As DefData = New DefData
    ''' <summary>
    ''' Computed once, at initialization, from the column count of myDS.T. myDS must be declared
    ''' above this line for that to work, and columns added later do not change the value.
    ''' </summary>
    Public TColN As Integer = myDS.T.Columns.Count - 1
    Public ViewPrintSelection As DataTable = New DataTable
    ''' <summary>
    ''' Rotates numbered backups and then saves. With cBackupLimit = 9, it deletes X9, moves X8 to
    ''' X9 and so on down to X0 to X1, moves the data file to X0, and finally writes the in-memory
    ''' data set as a new gFileData. The first failing step shows a notice and ends the routine,
    ''' leaving any moves already done in place.
    ''' </summary>
    Public Sub BackupData()
        Const MySub As String = "BackupData"
        Dim iFile As Integer
        Dim sFile As String

        Try
            If Not IO.Directory.Exists(BackUpDir) Then
                IO.Directory.CreateDirectory(BackUpDir)
            End If
        Catch ex As Exception
            MyCore.NotifyError(MySub, "[Backup] Attempting to create directory " & BackUpDir & " error: " & ex.Message & " backup failed")
            Exit Sub
        End Try
        'Generate X9.xml
        sFile = BackUpDir & "\" & BackUpPrefix & cBackupLimit.ToString & ".xml"
        If IO.File.Exists(sFile) Then
            Try
                System.IO.File.Delete(sFile)
            Catch ex As Exception
                MyCore.NotifyError(MySub, "[Backup] Attempting to delete" & sFile & " error: " & ex.Message & " backup failed")
                Exit Sub
            End Try
        End If
        'Rename 0 to 8.xml to 1...9.xml
        For iFile = cBackupLimit - 1 To 0 Step -1
            sFile = BackUpDir & "\" & BackUpPrefix & iFile.ToString & ".xml"
            If IO.File.Exists(sFile) Then
                Try
                    System.IO.File.Move(sFile, BackUpDir & "\" & BackUpPrefix & (iFile + 1).ToString & ".xml")
                Catch ex As Exception
                    MyCore.NotifyError(MySub, "[Backup] Attempting to rename " & sFile & " error: " & ex.Message & " backup failed")
                    Exit Sub
                End Try
            End If
        Next
        'Create 0.xml
        If IO.File.Exists(gFileData) Then
            Try
                System.IO.File.Move(gFileData, BackUpDir & "\" & BackUpPrefix & "0.xml")
            Catch ex As Exception
                MyCore.NotifyError(MySub, "[Backup] Attempting to rename " & gFileData & " to " & BackUpDir & "\0.xml" & " error: " & ex.Message & " backup failed")
                Exit Sub
            End Try
        End If
        'Store sys in gFileData
        Try
            myDS.Ds.WriteXml(gFileData)
        Catch ex As Exception
            MyCore.NotifyError(MySub, "[Backup] Attempting to save data to " & gFileData & " error: " & ex.Message & " backup failed")
            Exit Sub
        End Try
        MyCore.LogOnly(MySub, "Backup done")
    End Sub
    ''' <summary>
    ''' Increments the counter in Sys row 0, column Index0, and commits it with AcceptChanges before
    ''' returning it. A stored 41 becomes 42 and 42 is returned. Every call uses up one number, and
    ''' Sys must already hold a row.
    ''' </summary>
    Public Function GetTripsID() As Integer
        myDS.Sys.Rows(0)("Index0") = CInt(myDS.Sys.Rows(0)("Index0")) + 1
        myDS.Sys.AcceptChanges()
        Return CInt(myDS.Sys.Rows(0)("Index0"))
    End Function
    ''' <summary>
    ''' Builds a grid text column. An empty Header falls back to MappingName, and an empty Format
    ''' leaves the column's own format. Select Case follows Option Compare Text, so "c" works like
    ''' "C". Any other letter shows an error notice but still returns the column with its default
    ''' alignment.
    ''' </summary>
    Public Function ColText(ByVal MappingName As String, ByVal Width As Integer, ByVal Alignment As String, ByVal Format As String, Optional ByVal Header As String = "") As DataGridTextBoxColumn
        Dim d As New DataGridTextBoxColumn
        d.MappingName = MappingName
        If Header = "" Then
            d.HeaderText = MappingName
        Else
            d.HeaderText = Header
        End If
        d.Width = Width
        If Format <> "" Then d.Format = Format
        Select Case Alignment
            Case "C"
                d.Alignment = HorizontalAlignment.Center
            Case "R"
                d.Alignment = HorizontalAlignment.Right
            Case "L"
                d.Alignment = HorizontalAlignment.Left
            Case Else
                MyCore.NotifyError("ColText", "ColText: Invalid Alignment")
        End Select
        Return d
    End Function
    ''' <summary>
    ''' Same alignment rule as ColText, but with no format, and the header is always the mapping
    ''' name.
    ''' </summary>
    Public Function ColBoolean(ByVal MappingName As String, ByVal Width As Integer, ByVal Alignment As String) As DataGridBoolColumn
        Dim d As New DataGridBoolColumn
        d.MappingName = MappingName
        d.HeaderText = MappingName
        d.Width = Width
        Select Case Alignment
            Case "C"
                d.Alignment = HorizontalAlignment.Center
            Case "R"
                d.Alignment = HorizontalAlignment.Right
            Case "L"
                d.Alignment = HorizontalAlignment.Left
            Case Else
                MyCore.NotifyError("ColBoolean", "ColBoolean: Invalid Alignment")
        End Select
        Return d
    End Function
    ''' <summary>
    ''' Trims, then keeps only printable ASCII characters (codes 32 to 126) that are not in
    ''' cInvalid, then lowercases and trims again. The second trim matters because removing
    ''' characters can expose spaces: " * Ab " becomes "* Ab", then " Ab", then "ab". Nothing and
    ''' all-blank input both give "".
    ''' </summary>
    Public Function CleanText(ByVal s As String) As String
        If s Is Nothing Then Return ""
        s = s.Trim
        If s.Length = 0 Then Return ""
        Dim c As Char() = s.ToCharArray
        s = ""
        Dim i As Integer
        For i = 0 To c.GetUpperBound(0)
            If InStr(cInvalid, c(i)) = 0 AndAlso (Asc(c(i)) > 31 And Asc(c(i)) < 127) Then
                s &= c(i)
            End If
        Next
        Return s.ToLower.Trim
    End Function
    ''' <summary>
    ''' Tests only membership in cInvalid. Unlike CleanText, it lets control and non-ASCII
    ''' characters through.
    ''' </summary>
    Public Function InvalidCharacter(ByVal c As Char) As Boolean
        Return InStr(cInvalid, c) > 0
    End Function
    ''' <summary>
    ''' Reads the year from characters 0 to 3 and the month from characters 5 and 6, which matches
    ''' the DateToString layout. If characters 5 and 6 are "08", the result is the first four
    ''' characters followed by "-3". Months below 4 give quarter 1 and months above 9 give quarter
    ''' 4. A string that is too short or has a non-numeric month has its exception swallowed, and
    ''' the function returns Nothing.
    ''' </summary>
    Public Function Qrt(ByVal d As String) As String
        Try

            Qrt = d.Substring(0, 4) & "-"
            Select Case CInt(d.Substring(5, 2))
                Case Is < 4
                    Qrt = Qrt & "1"
                Case 4 To 6
                    Qrt = Qrt & "2"
                Case 7 To 9
                    Qrt = Qrt & "3"
                Case Else
                    Qrt = Qrt & "4"
            End Select
        Catch

        End Try
    End Function
    ''' <summary>
    ''' Each call is idempotent, since no angle brackets are left after FilterStore. A round trip
    ''' through FilterStore and FilterDisplay returns the original text only if that text had no
    ''' braces of its own.
    ''' </summary>
    Public Function FilterStore(ByVal s As String) As String
        If s.Length = 0 Then Return s
        s = s.Replace(gcSep1, "{"c)
        s = s.Replace(gcSep0, "}"c)
        Return s
    End Function
    Public Function FilterDisplay(ByVal s As String) As String
        If s.Length = 0 Then Return s
        s = s.Replace("{"c, gcSep1)
        s = s.Replace("}"c, gcSep0)
        Return s
    End Function
    ''' <summary>
    ''' A data set with errors is only reported and is still processed. AcceptChanges then commits
    ''' every pending change in memory, so rows become Unchanged and can no longer be rejected.
    ''' Nothing is written to disk here. Any exception ends the application through QuitApp.
    ''' </summary>
    Public Sub DataUpdate()
        Const MySub As String = "DataUpdate"
        Try
            If myDS.Ds.HasErrors Then
                MyCore.NotifyError(MySub, "Data has structural errors and will not be saved" & vbNewLine & _
                                    "THIS IS A CRITICAL DATA ERROR!" & vbNewLine & _
                                    "THE SYSTEM MAY NOT WORK")
            End If

            If myDS.Ds.HasChanges Then
                myDS.Ds.AcceptChanges()
            End If
        Catch ex As Exception
            MyCore.NotifyError(MySub, ex.Message & vbNewLine & _
                                "THIS IS A CRITICAL DATA ERROR!" & vbNewLine & _
                                "THE SYSTEM WILL SHUTDOWN")
            QuitApp()
        End Try
    End Sub
    ''' <summary>
    ''' Converts the FilterString in Sys row 0 and every string column of every SoF row to the
    ''' stored form. FilterTablesDisplay is its exact mirror. The DataUpdate calls before and after
    ''' commit each stage, so no converted row is left pending.
    ''' </summary>
    Public Sub FilterTablesStore()
        myDS.Sys.Rows(0)("FilterString") = FilterStore(myDS.Sys.Rows(0)("FilterString").ToString)
        DataUpdate()
        Dim r As DataRow
        Dim i As Integer
        For Each r In myDS.SoF.Rows
            For i = 0 To myDS.SoF.Columns.Count - 1
                ' Only String columns are converted, because FilterStore works on text and writing
                ' a string back into another column type could fail. The type-name test follows
                ' Option Compare Text.
                If myDS.SoF.Columns(i).DataType.ToString = "System.String" Then
                    r(i) = FilterStore(r(i).ToString)
                End If
            Next
        Next
        DataUpdate()
    End Sub
    Public Sub FilterTablesDisplay()
        myDS.Sys.Rows(0)("FilterString") = FilterDisplay(myDS.Sys.Rows(0)("FilterString").ToString)
        DataUpdate()
        Dim r As DataRow
        Dim i As Integer
        For Each r In myDS.SoF.Rows
            For i = 0 To myDS.SoF.Columns.Count - 1
                If myDS.SoF.Columns(i).DataType.ToString = "System.String" Then
                    r(i) = FilterDisplay(r(i).ToString)
                End If
            Next
        Next
        DataUpdate()
    End Sub
    ''' <summary>
    ''' Zero-padded year, month and day make these strings sort in date order. NoteCheckTwo relies
    ''' on that when it compares dates with "&gt;".
    ''' </summary>
    Public Function DateToString(ByVal dDate As Date) As String
        Return Format(dDate, "yyyy/MM/dd")
    End Function
    ''' <summary>
    ''' Copies a column of myDS.T as strings, sorts them, keeps the first of each run of equal
    ''' values, joins them with "&lt;" and splits them back out. For example, "b", "a", "b" gives
    ''' "a&lt;b" and then {"a", "b"}. Under Option Compare Text, values differing only in case count
    ''' as one. An empty table returns Nothing, so callers check Rows.Count first.
    ''' </summary>
    Public Function ValuesUnique(ByVal sField As String) As String()
        Dim c() As String
        Dim a As Integer
        Dim l As String
        Dim f As String
        If myDS.T.Rows.Count = 0 Then Return Nothing
        ReDim c(myDS.T.Rows.Count - 1)
        For a = 0 To myDS.T.Rows.Count - 1
            c(a) = myDS.T.Rows(a)(sField).ToString
        Next
        Array.Sort(c)
        l = c(0)
        f = c(0)
        For a = 1 To c.GetUpperBound(0)
            If l <> c(a) Then
                l = c(a)
                f = f & "<" & c(a)
            End If
        Next
        Return Split(f, "<")
    End Function
    ''' <summary>
    ''' Clears sFin first, so every exit path other than full success leaves it Nothing. The file
    ''' name comes from the literal with "&lt;" removed. The file's contents are decoded by
    ''' CheckValue and must split on "\" into exactly five fields whose last is "logbook" before
    ''' sFin is set. About and PurchaseNa read sFin.
    ''' </summary>
    Public Sub VerifyData()
        Try
            sFin = Nothing
            Dim s() As String
            Dim sFile As String = System.Environment.CurrentDirectory & "\" & "c<l<p.<l<i<c".Replace("<", "")
            If Not IO.File.Exists(sFile) Then Exit Sub
            Dim sr As New IO.StreamReader(sFile)
            Dim sText As String = CheckValue(sr.ReadToEnd())
            sr.Close()
            If sText.Length = 0 Then Exit Sub
            s = Split(sText, "\")
            ' UBound 4 means five fields. About uses fields 1 to 3.
            If UBound(s) <> 4 Then Exit Sub
            If s(4) <> "logbook" Then Exit Sub
            sFin = Split(sText, "\")
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' For each of the seven kText columns, adds every distinct value in myDS.T to myDS.P as a
    ''' (kValue key, value) pair if it is not already there. Find with a two-element array needs
    ''' myDS.P's primary key to be those two columns in that order. Each new row is committed at
    ''' once. An empty table exits early, which also keeps ValuesUnique from returning Nothing.
    ''' </summary>
    Public Sub PropertiesUpdate()
        If myDS.T.Rows.Count = 0 Then Exit Sub
        Dim sValues() As String
        Dim r As DataRow
        Dim i As Integer
        Dim j As Integer
        For i = 0 To kText.GetUpperBound(0)
            sValues = ValuesUnique(kText(i))
            For j = 0 To sValues.GetUpperBound(0)
                Dim s(1) As String
                s(0) = kValue(i)
                s(1) = sValues(j)
                r = myDS.P.Rows.Find(s)
                If r Is Nothing Then
                    r = myDS.P.NewRow
                    r(0) = kValue(i)
                    r(1) = sValues(j)
                    myDS.P.Rows.Add(r)
                    myDS.P.AcceptChanges()
                End If
            Next
        Next
    End Sub
    ''' <summary>
    ''' Looks for a process whose main window title equals the name, ignoring case. If one is found,
    ''' it tells the user, restores and raises that window, and End terminates this process. If none
    ''' matches, hnd stays 0 and the caller carries on.
    ''' </summary>
    Public Sub ActivatePrevInstance(ByVal sAppToFind As String)
        Dim allProc() As Process = Process.GetProcesses
        Dim hnd As Long
        Dim p As Process

        For Each p In allProc
            If UCase(p.MainWindowTitle) = UCase(sAppToFind) Then
                MsgBox("Another instance of " & sAppToFind & " is alms.ready running. You can't run 2 instances. Switching to the first instance.")
                hnd = p.MainWindowHandle.ToInt32()
                Exit For
            End If
        Next

        If hnd = 0 Then Exit Sub

        ' Restore application to full size if it's minimized. 
        OpenIcon(hnd)

        ' Set our application as the foreground application. 
        SetForegroundWindow(hnd)
        End
    End Sub

    Public Sub PrintToPrinter(ByVal xDoc As PrintDocument)
        'Print and Show Preview of a report
        Const MySub As String = "PrintReport"
        Try
            'Set some system Variables
            Ms.Ready()
            Dim PreView As PrintPreviewDialog
            ' Both print globals are reset here and again once the setup dialog is accepted, so
            ' each preview begins with page 0 and the first-time flag set.
            gPrintPageNumber = 0
            gPrintFirstTime = True
            Dim PageNew As PageSetupDialog = New PageSetupDialog()
            With PageNew
                ' ... Reveal the page settings dialog and read
                ' ... its settings into the document object.
                .AllowPrinter = True
                .Document = xDoc
                .PrinterSettings = xDoc.PrinterSettings
                .PageSettings = xDoc.DefaultPageSettings
                ' The setup dialog opens in landscape with the top, bottom and right margins
                ' copied from the left, so all four are equal. A left margin of 100 hundredths of
                ' an inch gives 100 on every side.
                .PageSettings.Landscape = True
                .PageSettings.Margins.Top = .PageSettings.Margins.Left
                .PageSettings.Margins.Bottom = .PageSettings.Margins.Left
                .PageSettings.Margins.Right = .PageSettings.Margins.Left
            End With

            ' Only an accepted dialog copies the settings back and opens the preview. Cancelling
            ' leaves the document untouched.
            If PageNew.ShowDialog = DialogResult.OK Then
                xDoc.DefaultPageSettings = PageNew.PageSettings
                xDoc.PrinterSettings = PageNew.PrinterSettings
                gPrintPageNumber = 0
                gPrintFirstTime = True
                'this is the object that will be used to preview the pages
                PreView = New PrintPreviewDialog()

                'Set the document, with a plain controller again: Mono's preview keeps the controller
                'that an earlier preview left on it, and collects no pages then
                xDoc.PrintController = New StandardPrintController()
                PreView.Document = xDoc
                PreView.UseAntiAlias = True

                'Set the AutoScale of the PreView
                PreView.AutoScale = True

                'Do not Show the object in the taskbar the Dialog Box is the only way to see this PreView
                PreView.ShowInTaskbar = False

                'Because the ShowInTaskBar is False the window must be at least maximized or the user 
                'can't access the screen or close the PreView
                PreView.WindowState = FormWindowState.Maximized

                'Mono's preview gives its print button no action and keeps its own controller on the
                'document; the button prints the pages as the preview draws them to the printer, as
                '.NET's does (Mono's printer measures and places text otherwise)
                For Each bar As Control In PreView.Controls
                    If TypeOf bar Is ToolBar Then
                        ' The handler acts only on the first toolbar button. It renders every page
                        ' into images through a PreviewPrintController, then prints the images
                        ' with a second document that has cloned page settings. The clone lets
                        ' TurnLandscapePaper swap that copy's paper without altering xDoc. Because
                        ' paper has no QueryPageSettings handler, TurnLandscapePaper is called on
                        ' it directly.
                        AddHandler CType(bar, ToolBar).ButtonClick,
                        Sub(s, e)
                            If e.Button IsNot CType(s, ToolBar).Buttons(0) Then Return
                            Dim drawn As New PreviewPrintController()
                            xDoc.PrintController = drawn
                            xDoc.Print()
                            Dim pages() As PreviewPageInfo = drawn.GetPreviewPageInfo()
                            Dim paper As New PrintDocument With {.PrinterSettings = xDoc.PrinterSettings, .DefaultPageSettings = CType(xDoc.DefaultPageSettings.Clone(), PageSettings), .PrintController = New StandardPrintController()}
                            TurnLandscapePaper(paper, New QueryPageSettingsEventArgs(paper.DefaultPageSettings))
                            Dim n As Integer = 0
                            ' n counts the printed images. With 3 pages the handler runs for n =
                            ' 0, 1 and 2; after the third, n = 3 is not less than 3, so
                            ' HasMorePages ends the job. Each image is drawn from the top-left
                            ' corner at its physical size.
                            AddHandler paper.PrintPage, Sub(p, pe)
                                                            pe.Graphics.DrawImage(pages(n).Image, New Rectangle(Point.Empty, pages(n).PhysicalSize))
                                                            n += 1
                                                            pe.HasMorePages = n < pages.Length
                                                        End Sub
                            paper.Print()
                        End Sub
                        ' Removing before adding keeps exactly one registration, even across
                        ' several toolbars or repeated calls with the same document. RemoveHandler
                        ' does nothing when the handler is absent.
                        RemoveHandler xDoc.QueryPageSettings, AddressOf TurnLandscapePaper
                        AddHandler xDoc.QueryPageSettings, AddressOf TurnLandscapePaper
                    End If
                Next

                'Show the PreView as a Dialog Box
                PreView.ShowDialog()

                'Clean up
                xDoc.Dispose()
                ' xDoc is disposed here, so the caller's document cannot be printed again. Setting
                ' the ByVal parameter to Nothing affects only this local copy.
                xDoc = Nothing
                PageNew.Dispose()
                PageNew = Nothing
                PreView.Dispose()
                PreView = Nothing
            End If
        Catch ex As Exception
            'Notify us if there is an error
            MyCore.NotifyError(MySub, "An error occurred while trying to load " & _
                        "the document for Printing. Make sure you currently " & _
                        "have access to a printer. A printer must be connected " & _
                        "and accessible for Print Preview to work " & _
                        "error - " & ex.Message)
        End Try

    End Sub
    ''' <summary>
    ''' Mono's preview draws every page on portrait paper, and Mono's printer turns only the first
    ''' page of a landscape job, so a landscape page is given the paper turned.
    ''' </summary>
    Private Sub TurnLandscapePaper(ByVal sender As Object, ByVal e As QueryPageSettingsEventArgs)
        ' Swaps the paper's width and height and clears the Landscape flag. A 827 by 1169 sheet
        ' becomes 1169 by 827 marked portrait, so the page keeps its landscape shape.
        With e.PageSettings
            If .Landscape Then .PaperSize = New PaperSize(.PaperSize.PaperName, .PaperSize.Height, .PaperSize.Width) : .Landscape = False
        End With
    End Sub
    ''' <summary>
    ''' Val reads only the leading numeric part of the value. 1234.5 gives "1,234.50", and text with
    ''' no leading number gives "0.00".
    ''' </summary>
    Public Function FormatValue(ByVal m As Object) As String
        Return Format(Val(m), "#,##0.00")
    End Function
    ''' <summary>
    ''' CBool treats any nonzero number or the text "True" as Yes.
    ''' </summary>
    Public Function FormatBoolean(ByVal m As Object) As String
        If CBool(m) Then
            Return "Yes"
        End If
        Return "No"
    End Function
    ''' <summary>
    ''' Uses the same layout as DateToString, so picker values compare directly with stored date
    ''' strings.
    ''' </summary>
    Public Function DateRead(ByVal ds As DateTimePicker) As String
        Return Format(ds.Value, "yyyy/MM/dd")
    End Function
    ''' <summary>
    ''' Rewrites the control's text in place: "12abc" becomes "12.00" and "" becomes "0.00".
    ''' </summary>
    Public Sub valueFormat(ByVal c As Control)
        c.Text = Format(Val(c.Text), "0.00")
    End Sub
    ''' <summary>
    ''' Fills the combo with the values stored in myDS.P under the key letter for iKey, sorted by
    ''' column 1 and without the reserved gcNA value. The given text is then shown. BeginUpdate and
    ''' EndUpdate keep the list from redrawing once per added item. Errors become a notice.
    ''' </summary>
    Public Sub ComboPropertyLoad(ByVal cb As ComboBox, ByVal iKey As Integer, ByVal sValue As String)
        Const MySub As String = "frmPurchase.ComboPropertyLoad"
        Dim s As String
        Dim t As String
        Dim dv As DataView
        Dim a As Integer
        Try
            t = kText(iKey)
            s = kValue(iKey)
            dv = New DataView(myDS.P)
            cb.Items.Clear()
            cb.Text = ""
            cb.BeginUpdate()
            dv.RowFilter = "Type = '" & s & "'"
            dv.Sort = myDS.P.Columns(1).ColumnName
            dv.RowStateFilter = DataViewRowState.CurrentRows
            For a = 0 To dv.Count - 1
                If gcNA <> dv(a)(1).ToString.ToLower Then
                    cb.Items.Add(dv(a)(1).ToString)
                End If
            Next
            cb.EndUpdate()
            cb.Text = sValue
            dv.Dispose()
            dv = Nothing
        Catch xx As Exception
            MyCore.NotifyError(MySub, xx.Message)
        End Try
    End Sub
    ''' <summary>
    ''' The cleaned text is written back into the combo, so the user sees the lowercased form. Empty
    ''' text adds nothing.
    ''' </summary>
    Public Sub ComboPropertyAdd(ByVal cb As ComboBox, ByVal iKey As Integer)
        cb.Text = CleanText(cb.Text)
        If cb.Text = "" Then Exit Sub
        TextPropertyAdd(cb.Text, iKey)
    End Sub
    ''' <summary>
    ''' Looks up the pair (key letter, cleaned text) in myDS.P and adds a committed row only when
    ''' the pair is missing. Text that cleans to empty adds nothing. Errors become a notice.
    ''' </summary>
    Public Sub TextPropertyAdd(ByVal sText As String, ByVal iKey As Integer)
        Const MySub As String = "TextPropertyAdd"
        Dim r As DataRow
        Dim s(1) As String
        Dim t As String
        Dim sListKey As String
        Try
            sListKey = kValue(iKey)
            t = CleanText(sText)
            If t = "" Then Exit Sub
            s(0) = sListKey
            s(1) = t
            r = myDS.P.Rows.Find(s)
            If r Is Nothing Then
                r = myDS.P.NewRow
                r(0) = sListKey
                r(1) = sText
                myDS.P.Rows.Add(r)
                myDS.P.AcceptChanges()
            End If
        Catch xx As Exception
            MyCore.NotifyError(MySub, xx.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Expects year, month and day separated by "/". DateSerial rolls out-of-range parts over, so
    ''' month 13 lands in January of the next year. Fewer than three parts or a non-numeric part
    ''' raises an exception, which shows a notice and sets the picker to Now.
    ''' </summary>
    Public Sub DateSet(ByVal ds As DateTimePicker, ByVal Value As String)
        Const MySub As String = "DateSet"
        Try

            Dim s() As String
            s = Split(Value, "/")
            ds.Value = DateSerial(CInt(s(0)), CInt(s(1)), CInt(s(2)))
        Catch xx As Exception
            MyCore.NotifyError(MySub, " Invalid date - " & xx.Message)
            ds.Value = Now
        End Try
    End Sub
    ''' <summary>
    ''' Returns True when the combo is invalid, meaning empty after cleaning or equal to gcNA, and
    ''' moves focus to it. Otherwise the function's default return value, False, comes back. The
    ''' cleaned text replaces what the user typed.
    ''' </summary>
    Public Function CheckCombo(ByVal cb As ComboBox) As Boolean
        'if invalid true
        cb.Text = CleanText(cb.Text)
        If cb.Text = "" Or cb.Text.ToLower = gcNA Then
            MyCore.Notify("frmPurchase.CheckCombo", "Invalid " & cb.Name)
            cb.Focus()
            Return True
        End If
    End Function
    ''' <summary>
    ''' Returns True for empty text or text whose Val is zero or less: "0", "-5" and "abc" are all
    ''' rejected, while "3x" passes as 3. Otherwise returns the default False.
    ''' </summary>
    Public Function CheckText(ByVal cb As TextBox) As Boolean
        'if invalid true
        cb.Text = cb.Text.Trim
        If cb.Text = "" Or Val(cb.Text) <= 0 Then
            MyCore.Notify("CheckText", "Invalid " & cb.Name)
            cb.Focus()
            Return True
        End If
    End Function
    ''' <summary>
    ''' Centers the form within the primary screen's working area using integer division. Any
    ''' exception is ignored and the form stays where it was.
    ''' </summary>
    Public Sub CenterForm(ByVal f As Form)
        Try
            f.Location = New Point((Screen.PrimaryScreen.WorkingArea.Width() - f.Width()) \ 2, (Screen.PrimaryScreen.WorkingArea.Height() - f.Height()) \ 2)
        Catch
        End Try

    End Sub
    ''' <summary>
    ''' Turns a note into readable text. A note containing "(dup)" and "(o s,e)" gives "Duplicated
    ''' record; Odometer start is less than previous end value". The trailing "; " is trimmed away.
    ''' A note matching no code comes back unchanged. The method relies on AllStart having filled
    ''' NoteLegend.
    ''' </summary>
    Public Function screenNoteLegend(ByVal s As String) As String
        If s = gcOk Then Return "Appears to be ok"
        Dim i As Integer
        screenNoteLegend = ""
        For i = 0 To UBound(NoteLegend)
            If InStr(s, NoteLegend(i, 0)) > 0 Then
                screenNoteLegend &= NoteLegend(i, 1) & "; "
            End If
        Next
        If screenNoteLegend.Length > 0 Then
            screenNoteLegend = screenNoteLegend.TrimEnd(" "c)
            screenNoteLegend = screenNoteLegend.TrimEnd(";"c)
            screenNoteLegend = screenNoteLegend.TrimEnd(" "c)
            screenNoteLegend = screenNoteLegend.TrimEnd(";"c)
            Return screenNoteLegend
        End If
        Return s
    End Function
    ''' <summary>
    ''' Shows the disclaimer with Yes and No buttons. Yes returns to the caller, and any other
    ''' answer exits the application and terminates the process with End.
    ''' </summary>
    Public Sub SoftAgree()
        Dim s As String
        s = MyName & " is provided by ZenveTro Pty Ltd ‘as is’ and any express or implied warranties, including,"
        s &= " but not limited to, the implied warranties of merchantability, fitness for a particular purpose,"
        s &= " or non-infringement, are disclaimed. In no event shall ZenveTro Pty Ltd be liable for any direct,"
        s &= " indirect, incidental, special, exemplary, or consequential damages (including, but not limited to,"
        s &= " procurement of substitute goods or services; loss of use, data, or profits; or business interruption)"
        s &= " however caused and on any theory of liability, whether in contract, strict liability, or"
        s &= " tort (including negligence or otherwise) arising in any way out of the use of " & MyName
        s &= " even if advised of the possibility of such damage."
        s &= vbNewLine & vbNewLine & "I agree"
        If MessageBox.Show(s, "Software License Agreement", MessageBoxButtons.YesNo, MessageBoxIcon.Warning) = DialogResult.Yes Then Exit Sub
        System.Windows.Forms.Application.Exit()
        End
    End Sub
    ''' <summary>
    ''' Nothing means no valid license file was read. VerifyData sets it to the five decoded fields.
    ''' </summary>
    Public sFin() As String = Nothing
    ''' <summary>
    ''' Builds a single information message: the license fields when sFin is set, the forbidden
    ''' characters separated by spaces, the row count of myDS.T, the note mode, and the working and
    ''' backup folders.
    ''' </summary>
    Public Sub About()
        Dim s As String
        Dim t As String
        Dim i As Integer
        s = "Name: " & MyName
        s &= vbNewLine & "Version: " & gcVersion
        If sFin Is Nothing Then
            s &= vbNewLine & "License: Shareware, Purchases not available"
        Else
            s &= vbNewLine & "License number: " & sFin(1)
            s &= vbNewLine & "Licensed to: " & sFin(2) & " " & sFin(3)
        End If
        t = ""
        For i = 1 To cInvalid.Length
            t &= Mid(cInvalid, i, 1) & " "
        Next
        s &= vbNewLine & "My characters : " & t & " are not allowed. Instead ' or " & Chr(34) & " you can use `"
        s &= vbNewLine & "Reserved word: " & gcNA
        s &= vbNewLine & "Number of records: " & myDS.T.Rows.Count.ToString
        If gbAutoNote Then
            s &= vbNewLine & "Notes updated by the system"
        Else
            s &= vbNewLine & "Notes updated manually"
        End If
        s &= vbNewLine & "My directory: " & System.Environment.CurrentDirectory
        s &= vbNewLine & "Back up directory: " & BackUpDir
        s &= vbNewLine & "Back files are numbered X0.xml(the latest copy) to X" & cBackupLimit.ToString & ".xml"
        MessageBox.Show(s, "About", MessageBoxButtons.OK, MessageBoxIcon.Information)
    End Sub

    ''' <summary>
    ''' Returns True and shows a notice only when sFin is Nothing. Otherwise the function's default
    ''' return value, False, comes back.
    ''' </summary>
    Public Function PurchaseNa() As Boolean
        If sFin Is Nothing Then
            MyCore.Notify("", "Purchases are not available in shareware version please buy a license" & vbNewLine & _
                   "by clicking on Buy Me Now menu item")
            Return True
        End If
    End Function

    ''' <summary>
    ''' Values 0 to 3 select both the rule in FinYear and the label in FinYearPeriod. The value must
    ''' stay in that range, because FinYearPeriod indexes a four-element array with it.
    ''' </summary>
    Public FinYearOption As Integer = 0
    ''' <summary>
    ''' Takes a Qrt result "year-quarter" and returns the year in which that financial year starts.
    ''' With option 0 (July/June), quarters 3 and 4 keep the year and quarters 1 and 2 give year
    ''' minus 1. Option 1 moves quarters 1 to 3 back a year, option 2 keeps the calendar year, and
    ''' option 3 moves only quarter 1 back. Input without exactly one "-" gives "????", and a
    ''' non-numeric year part throws out of this function.
    ''' </summary>
    Public Function FinYear(ByVal sQRT As String) As String
        Dim s As String
        If IsDBNull(sQRT) Then Return "????"
        Dim qp() As String
        qp = Split(sQRT, "-")
        If qp.GetUpperBound(0) <> 1 Then
            Return "????"
        End If
        Dim iYear As Integer = CInt(qp(0))
        Select Case FinYearOption
            Case 0
                If InStr("34", qp(1)) > 0 Then
                    Return iYear.ToString
                End If
                Return (iYear - 1).ToString
            Case 1
                If InStr("123", qp(1)) > 0 Then
                    Return (iYear - 1).ToString
                End If
                Return iYear.ToString
            Case 2
                Return iYear.ToString
            Case 3
                If InStr("1", qp(1)) > 0 Then
                    Return (iYear - 1).ToString
                End If
                Return iYear.ToString
        End Select
        Return s
    End Function
    ''' <summary>
    ''' Base64-decodes s, then decrypts it with RijndaelManaged using a 16-byte IV array and a key
    ''' made from cKey. The key text is cut to 32 characters or padded with "X", so a 20-character
    ''' constant gains 12. Decryption errors are swallowed. Invalid base64 throws before the Try,
    ''' which VerifyData catches.
    ''' </summary>
    Public Function CheckValue(ByVal s As String) As String
        Const cKey As String = "LICENSE_KEY_PLACEHOLDER"
        Dim sKey As String = String.Empty
        Dim im() As Byte = New Byte(15) {}

        Dim r() As Byte
        Dim o() As Byte
        Dim x() As Byte
        Dim t As Byte()

        Dim i As Integer
        Dim xx As Integer
        Dim d As RijndaelManaged
        Dim e As System.IO.MemoryStream
        Dim u As String
        Dim intCrypt As CryptoStream
        d = New RijndaelManaged
        u = cKey
        r = Convert.FromBase64String(s)
        i = Len(u)
        If i >= 32 Then
            u = Left(u, 32)
        Else
            i = Len(u)
            xx = 32 - i
            u = u & StrDup(xx, "X")
        End If
        o = System.Text.Encoding.ASCII.GetBytes(u.ToCharArray())
        ' ReDim makes the buffer one byte longer than the input. Bytes the decryptor does not fill
        ' remain Chr(0), which mRemoveNulls then strips.
        ReDim x(r.Length)
        e = New System.IO.MemoryStream(r)
        Try
            intCrypt = New CryptoStream(e, d.CreateDecryptor(o, im), _
            CryptoStreamMode.Read)
            intCrypt.Read(x, 0, x.Length)
            intCrypt.FlushFinalBlock()
            e.Close()
            intCrypt.Close()
        Catch
        End Try
        Return mRemoveNulls(System.Text.Encoding.ASCII.GetString(x))
    End Function

    ''' <summary>
    ''' Each pass searches s from position p and cuts that position out of t. For a trailing run of
    ''' Chr(0), the same position is found again and again, so "abc" followed by three zeros shrinks
    ''' by one character per pass. The loop stops once p lies beyond the end of t, leaving "abc".
    ''' </summary>
    Private Function mRemoveNulls(ByVal s As String) As String
        Dim p As Integer = 1
        Dim t As String = s
        While p > 0
            p = InStr(p, s, Chr(0))
            If p > 0 Then
                t = Left(t, p - 1) & Right(t, Len(t) - p)
            End If
            If p > t.Length Then Exit While
        End While
        Return t
    End Function
    ''' <summary>
    ''' Recomputes FinYear for every row from its QRT value and commits the result. Needed after
    ''' FinYearOption changes, because the stored FinYear values do not follow the option on their
    ''' own.
    ''' </summary>
    Public Sub FinYearUpdate()
        Dim r As DataRow
        For Each r In myDS.T.Rows
            r("FinYear") = FinYear(r("QRT").ToString)
        Next
        myDS.T.AcceptChanges()
    End Sub
    Public Function FinYearPeriod() As String
        Dim s() As String = {"July/June", "October/September", _
        "January/December", "April/March"}
        Return s(FinYearOption)
    End Function
    ''' <summary>
    ''' Assigns Value to the field sFieldName on every row vT currently shows and commits the
    ''' changes. The filter is restored afterwards. Exceptions become a notice naming the field and
    ''' value.
    ''' </summary>
    Public Sub SetValue(ByVal sFieldName As String, ByVal Value As Object)
        Const MySub As String = "SetValue"
        Dim iRowId() As Integer
        Dim r As DataRow
        Dim i As Integer
        Dim SaveFilter As String
        Try
            If vT.Count = 0 Then Exit Sub
            Ms.Wait()
            ReDim iRowId(vT.Count - 1)
            ' IDs are collected and the filter cleared before any edit, because changing a
            ' filtered field can drop a row from the view and shift the indexes of the rows after
            ' it.
            For i = 0 To vT.Count - 1
                iRowId(i) = CInt(vT(i)(0))
            Next
            SaveFilter = vT.RowFilter
            vT.RowFilter = ""
            For i = 0 To iRowId.GetUpperBound(0)
                r = myDS.T.Rows.Find(iRowId(i))
                r(sFieldName) = Value
            Next
            myDS.T.AcceptChanges()
            vT.RowFilter = SaveFilter
            Ms.Ready()
        Catch ex As Exception
            MyCore.NotifyError(MySub & "." & sFieldName & "=" & Value.ToString, ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Finds the row by its key and writes the note, turning an empty note into gcOk. A missing row
    ''' only shows a notice. Callers commit the change.
    ''' </summary>
    Private Sub NoteRowUpdate(ByVal Id As Integer, ByVal sNote As String)
        Const MySub As String = "NoteRowUpdate"
        Dim r As DataRow
        Try
            r = myDS.T.Rows.Find(Id)
            If IsNothing(r) Then
                MyCore.NotifyError(MySub, "Row " & Id.ToString & " not found")
                Exit Sub
            End If
            If sNote.Length = 0 Then sNote = gcOk
            r("Note") = sNote
        Catch ex As Exception
            MyCore.NotifyError(MySub, "Error " & ex.Message & " while updating row " & Id.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Compares row i with row i - 1 of the sorted view, so i must be at least 1. Returns the codes
    ''' for every failed test, joined in sequence, or "" if none fail. Odometers go through Val, and
    ''' dates are compared as yyyy/MM/dd strings. For example, a previous end of 150 with this start
    ''' of 140 gives "(o s,e)".
    ''' </summary>
    Private Function NoteCheckTwo(ByVal i As Integer, ByVal dv As DataView) As String
        Dim PrevDateEnd As String
        Dim PrevOdoEnd As Double
        Dim ThisOdoEnd As Double
        Dim PrevOdoStart As Double
        Dim ThisOdoStart As Double
        Dim PrevDateStart As String
        Dim ThisDateStart As String
        NoteCheckTwo = ""
        PrevOdoEnd = Val(dv(i - 1)("OdoEnd"))
        ThisOdoEnd = Val(dv(i)("OdoEnd"))
        PrevOdoStart = Val(dv(i - 1)("OdoStart"))
        ThisOdoStart = Val(dv(i)("OdoStart"))
        PrevDateStart = dv(i - 1)("DateStart").ToString
        ThisDateStart = dv(i)("DateStart").ToString
        PrevDateEnd = dv(i - 1)("DateEnd").ToString
        If PrevOdoEnd = ThisOdoEnd AndAlso PrevOdoStart = ThisOdoStart AndAlso PrevDateStart = ThisDateStart Then
            NoteCheckTwo = NoteCheckTwo & "(dup)"
        End If
        If PrevOdoEnd > ThisOdoStart Then
            NoteCheckTwo = NoteCheckTwo & "(o s,e)"
        End If
        If PrevOdoStart > ThisOdoStart Then
            NoteCheckTwo = NoteCheckTwo & "(o s,s)"
        End If
        If PrevOdoEnd > ThisOdoEnd Then
            NoteCheckTwo = NoteCheckTwo & "(o e,e)"
        End If
        If PrevDateStart > ThisDateStart Then
            NoteCheckTwo = NoteCheckTwo & "(d s,s)"
        End If
        If PrevDateEnd > ThisDateStart Then
            NoteCheckTwo = NoteCheckTwo & "(d s,e)"
        End If
        If PrevDateEnd > dv(i)("DateEnd").ToString Then
            NoteCheckTwo = NoteCheckTwo & "(d e,e)"
        End If
    End Function
    ''' <summary>
    ''' Runs only when bForce or gbAutoNote is set. Purchase rows for the car are noted first, then
    ''' the non-purchase rows in cNoteCheckSort order. The first row has no predecessor and gets
    ''' gcOk, and each later row gets NoteCheckTwo against the row before it. The car name sits
    ''' inside single quotes in the filter, so it must not contain one.
    ''' </summary>
    Public Sub NoteCreate(ByVal sCar As String, Optional ByVal bForce As Boolean = False)
        Const MySub As String = "NoteCreate"
        Dim dv As DataView
        Dim i As Integer
        Try
            If myDS.T.Rows.Count = 0 Then Exit Sub
            If Not (bForce Or gbAutoNote) Then Exit Sub
            NoteCheckPurchase(sCar, bForce)
            dv = New DataView(myDS.T)
            dv.Sort = cNoteCheckSort
            dv.RowFilter = "Car = '" & sCar & "' And Purchase = False"
            dv.RowStateFilter = DataViewRowState.CurrentRows
            If dv.Count > 0 Then
                NoteRowUpdate(CInt(dv(0)(0)), "")
                For i = 1 To dv.Count - 1
                    NoteRowUpdate(CInt(dv(i)(0)), NoteCheckTwo(i, dv))
                Next
            End If
            dv.Dispose()
            dv = Nothing
            ' One commit here covers the note changes made by both this routine and
            ' NoteCheckPurchase.
            myDS.T.AcceptChanges()
        Catch ex As Exception
            MyCore.NotifyError(MySub, "Creating Notes " & ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Sorts the car's purchase rows by DateStart. A row is marked "(dup)" when date, driver, item,
    ''' seller, units and cost all equal the adjacent previous row's values; otherwise it gets gcOk.
    ''' Only neighbours in that sort order are compared, and this routine does not commit its
    ''' changes itself.
    ''' </summary>
    Private Sub NoteCheckPurchase(ByVal sCar As String, Optional ByVal bForce As Boolean = False)
        Dim dv As DataView
        Dim i As Integer
        If myDS.T.Rows.Count = 0 Then Exit Sub
        If Not (bForce Or gbAutoNote) Then Exit Sub
        dv = New DataView(myDS.T)
        dv.Sort = "DateStart"
        dv.RowFilter = "Car = '" & sCar & "' And Purchase = True"
        dv.RowStateFilter = DataViewRowState.CurrentRows
        If dv.Count > 0 Then
            NoteRowUpdate(CInt(dv(0)(0)), "")
            For i = 1 To dv.Count - 1
                If dv(i - 1)("DateStart").ToString = dv(i)("DateStart").ToString AndAlso _
                dv(i - 1)("Driver").ToString = dv(i)("Driver").ToString AndAlso _
                dv(i - 1)("Purchased").ToString = dv(i)("Purchased").ToString AndAlso _
                dv(i - 1)("From").ToString = dv(i)("From").ToString AndAlso _
                dv(i - 1)("Units").ToString = dv(i)("Units").ToString AndAlso _
                dv(i - 1)("Cost").ToString = dv(i)("Cost").ToString Then
                    NoteRowUpdate(CInt(dv(i)("ID")), "(dup)")
                Else
                    NoteRowUpdate(CInt(dv(i)("ID")), "")
                End If
            Next
        End If
        dv.Dispose()
        dv = Nothing
    End Sub
    ''' <summary>
    ''' Runs NoteCreate once for each distinct car in myDS.T. The empty-table check comes before
    ''' ValuesUnique because that function returns Nothing for an empty table.
    ''' </summary>
    Public Sub NoteCreateAll(Optional ByVal bForce As Boolean = False)
        Const MySub As String = "NoteCreateAll"
        Dim i As Integer
        Dim sCars() As String
        Try
            If myDS.T.Rows.Count = 0 Then Exit Sub
            Ms.Wait()
            sCars = ValuesUnique("Car")
            For i = 0 To sCars.GetUpperBound(0)
                NoteCreate(sCars(i), bForce)
            Next
            sCars = Nothing
            Ms.Ready()
        Catch ex As Exception
            MyCore.NotifyError(MySub, "Creating Notes " & ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Checks run in priority order: "?" gives purple, any other note that is not gcOk gives red,
    ''' then the black override, then purchase, then marker. A row with note "ok" that is both a
    ''' purchase and a marker is olive. Under Option Compare Text, "OK" also matches gcOk.
    ''' </summary>
    Public Function ItemColor(ByVal sNote As String, _
                              ByVal bPurchase As Boolean, _
                              ByVal bMarker As Boolean, _
                              Optional ByVal bBlack As Boolean = False) As Color
        If sNote = "?" Then Return Color.Purple
        If sNote <> gcOk Then Return Color.Red
        If bBlack Then Return Color.Black
        If bPurchase Then Return Color.Olive
        If bMarker Then Return Color.Green
        Return Color.Navy
    End Function
End Module
