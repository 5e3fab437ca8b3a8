' Exports the columns and rows reached through vT either into a new Excel workbook, driven by
' late-bound COM, or into a CSV file the user picks. Both exports take headers from
' vT.Table.Columns and cell values from vT(j)(i), and they report failures through MyCore.
' ExportToExcel first calls ExcelNotInstalled, which looks up the same Excel.Application ProgID
' that CreateObject later uses, and then asks the user to confirm. The module fields mRow and
' mColumn are shared cursor state that ExportToExcel resets before it fills each sheet.
Option Compare Text

Imports System
Imports System.IO
Imports System.Windows.Forms
Imports Microsoft.Win32
Module ModuleOffice
    Private Const mAllignCenter = -4108
    Private Const mAllignRight = -4152
    Private Const mColorRed = 3
    Private Const mColorBlue = 11
    ''' <summary>
    ''' Row and column cursors for the cell being written; ExportToExcel sets them before each pass,
    ''' so their values between calls carry no meaning.
    ''' </summary>
    Private mRow, mColumn As Integer
    Public Declare Function FindWindow Lib "user32" Alias "FindWindowA" (ByVal lpClassName As String, ByVal lpWindowName As Long) As Long
    Public Declare Function ShellExecute Lib "shell32.dll" Alias "ShellExecuteA" (ByVal hwnd As Long, ByVal lpOperation As String, ByVal lpFile As String, ByVal lpParameters As String, ByVal lpDirectory As String, ByVal nShowCmd As Long) As Long
    Public Declare Function OpenIcon Lib "user32" (ByVal hwnd As Long) As Long
    Public Declare Function SetForegroundWindow Lib "user32" (ByVal hwnd As Long) As Long
    Public Declare Function SendMessage Lib "user32" Alias "SendMessageA" (ByVal hwnd As Long, ByVal wMsg As Long, ByVal wParam As Long, ByVal lParam As Long) As Long
    Private gFormatString As String = "#,##0"

    ''' <summary>
    ''' Looks for a top-level window whose class is XLMAIN and, if one exists, sends it message 1042
    ''' with zero parameters; when no such window is found nothing is sent.
    ''' </summary>
    Sub ExcelDetect()
        Dim hwnd As Long
        Dim TopWinClass As String
        TopWinClass = "XLMAIN"
        hwnd = FindWindow(TopWinClass, 0)
        If hwnd = 0 Then Exit Sub
        SendMessage(hwnd, 1042, 0, 0)
        Exit Sub
    End Sub
    ''' <summary>
    ''' Returns False only when HKEY_CLASSES_ROOT has an Excel.Application key; a missing key or any
    ''' registry exception tells the user and returns True, so ExportToExcel stops before
    ''' CreateObject.
    ''' </summary>
    Function ExcelNotInstalled() As Boolean
        Try
            ExcelNotInstalled = True
            ' Open the root HKEY.
            Dim reg_key As RegistryKey = Registry.ClassesRoot

            ' See if Excel is installed.
            reg_key = reg_key.OpenSubKey("Excel.Application")
            If reg_key Is Nothing Then
                MyCore.Notify("ExportToExcel", "Can't start Excel")
                Return True
            Else
                ' The key is opened only to test that it exists, so it is closed at once.
                reg_key.Close()
                ExcelNotInstalled = False
            End If
        Catch ex As Exception
            ExcelNotInstalled = True
            MyCore.NotifyError("ExportToExcel", "Can't start Excel " & ex.Message)
        End Try
    End Function
    Sub ExportToExcel()
        If ExcelNotInstalled() Then
            Exit Sub
        End If

        ' Ask returns True when the user answers No, so a No ends the export here.
        If MyCore.Ask("ExportToExcel", "Export to Excel") Then
            Exit Sub
        End If
        Try

            Ms.Wait()

            ' Object variables make every Excel call late-bound; Excel stays hidden and the first
            ' sheet's calculation stays off while cells are filled, and both are switched back on
            ' further down.
            Dim objExcel = CreateObject("Excel.Application")
            Dim objWorkBook = objExcel.Workbooks.Add
            Dim wksh As Object = objWorkBook.Worksheets(1)
            Dim wksh2 As Object = objWorkBook.Worksheets(2)
            wksh.Name = "Current View"
            wksh2.name = "Comments"
            objExcel.visible = False
            wksh.EnableCalculation = False
            Dim ch As Object = wksh
            ' Data starts on row 2 because row 1 holds the column names, which the header loop
            ' writes to columns 1 to N starting from mColumn = 1.
            mRow = 2
            mColumn = 1

            Dim i, j As Integer

            For i = 0 To vT.Table.Columns.Count - 1
                ch.cells(1, mColumn) = vT.Table.Columns(i).ColumnName
                mColumn = mColumn + 1
            Next i
            For j = 0 To vT.Count - 1
                ' mColumn is reset to 0 and raised before each write, so every data row also uses
                ' columns 1 to N; with 3 columns and 2 rows, headers go to row 1 and data to rows
                ' 2 and 3.
                mColumn = 0
                For i = 0 To vT.Table.Columns.Count - 1
                    mColumn += 1
                    ch.cells(mRow, mColumn) = vT(j)(i)
                Next i
                mRow += 1
            Next j

            ' Formatting comes after all values are written, so AutoFit sizes columns and rows to
            ' the final contents.
            ch.Rows("1:1").Font.Bold = True
            ch.cells.Font.Name = "Courier New"
            ch.cells.Font.Size = 8
            ch.cells.VerticalAlignment = -4160
            ch.Cells.EntireColumn.AutoFit()
            ch.Cells.EntireRow.AutoFit()
            ch.EnableCalculation = True
            ch = Nothing


            ' The second sheet records the export time, then a sort line and a filter line only
            ' when vT.Sort or vT.RowFilter is non-empty.
            wksh = wksh2
            mRow = 1

            wksh.cells(mRow, 1) = "Exported as at " & Now
            If vT.Sort <> "" Then
                mRow += 1
                wksh.cells(mRow, 1) = "Sort set to " & vT.Sort

            End If
            If vT.RowFilter <> "" Then
                mRow += 1
                wksh.cells(mRow, 1) = "Filter set to " & vT.RowFilter

            End If
            ' Adding 2 leaves one blank row before the legend heading: with no sort or filter the
            ' heading lands on row 3 and the first entry on row 4; with both set, on rows 5 and 6.
            mRow += 2
            wksh.cells(mRow, 1) = "Note legend"
            ' NoteLegend is read as a two-dimensional array; each index of its first dimension
            ' becomes one row, with element 0 in column 1 and element 1 in column 2.
            For j = 0 To UBound(NoteLegend, 1)
                mRow = mRow + 1
                wksh.cells(mRow, 1) = NoteLegend(j, 0)
                wksh.cells(mRow, 2) = NoteLegend(j, 1)
            Next
            wksh = Nothing

            ' The workbook is shown only once it is filled, and it is left open for the user with
            ' no save made here.
            objExcel.visible = True
            Exit Sub
        Catch ex As Exception
            MyCore.NotifyError("ExportToExcel", "Creating Excel spreadsheet error: " & ex.Message)
        End Try

    End Sub
    ''' <summary>
    ''' Writes a header line with every column name in quotes, then one line per row of vT; TrimEnd
    ''' drops the trailing commas from each line.
    ''' </summary>
    Sub ExportToCSV()
        Dim sfd As New System.Windows.Forms.SaveFileDialog
        sfd.InitialDirectory = Environment.CurrentDirectory
        sfd.Filter = "CSV files (*.csv)|*.csv|All files (*.*)|*.*"
        sfd.FilterIndex = 1
        sfd.DefaultExt = "csv"
        sfd.Title = "Export to CSV file"
        sfd.RestoreDirectory = True
        If sfd.ShowDialog = DialogResult.OK Then
            Dim t As String = sfd.FileName.Trim
            If t = "" Then
                Exit Sub
            End If
            ' When ProtectedFiles returns True for the chosen path, nothing is written.
            If ProtectedFiles(t) Then Exit Sub
            Dim sw As StreamWriter = Nothing
            Try
                ' False means an existing file is overwritten, not appended to.
                sw = New StreamWriter(t, False)

                Dim i, j As Integer
                Dim s As String
                Ms.Wait()
                For i = 0 To vT.Table.Columns.Count - 1
                    ' s starts as Nothing, which VB string concatenation treats as empty.
                    s += """" & vT.Table.Columns(i).ColumnName & ""","
                Next i
                sw.WriteLine(s.TrimEnd(","c))

                For j = 0 To vT.Count - 1
                    s = ""
                    For i = 0 To vT.Table.Columns.Count - 1
                        ' Only string columns are wrapped in quotes, with their own quotes doubled.
                        ' Other types are written as they are.
                        If vT.Table.Columns(i).DataType.ToString = "System.String" Then
                            ' A string value He said "hi" is written as "He said ""hi""", while a
                            ' number 42 is written as 42.
                            s &= """"c & vT(j)(i).ToString.Replace("""", """""") & ""","
                        Else
                            s &= vT(j)(i) & ","
                        End If
                    Next i
                    sw.WriteLine(s.TrimEnd(","c))
                Next j
                ' Exit Sub still runs the Finally block, so the writer is closed and Ms.Ready is
                ' called on success as well as on error.
                Exit Sub
            Catch ex As Exception
                MyCore.NotifyError("ExportToCSV", ex.Message)
            Finally
                If sw IsNot Nothing Then sw.Close()
                Ms.Ready()
            End Try


        End If
    End Sub

End Module
