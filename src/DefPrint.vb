' Builds printable reports as a queue of line records, each holding text, an indent and a bold
' flag, from the table myDS.T and the view vT. Each public report method first calls Clear, sets
' the shared mainHeading and subHeading, then repeatedly sets Text and BoldFont on the working
' record q and calls Add to queue a line. A consumer then drains the lines with QueGet or
' QueCount. Tabular reports build rows as text, with ">" between fields and "<" between records,
' split them into a two-dimensional string array, and pad each column to a common width before
' queuing. Option Compare Text makes every = and <> string comparison here case-insensitive,
' including the Note checks against gcOk.
Option Compare Text
Option Strict Off
Public Class DefPrint
    ''' <summary>
    ''' Lines in the order reports add them; QueGet removes them first in, first out.
    ''' </summary>
    Dim mNodeQue As New Queue
    ''' <summary>
    ''' Working record. Reports change its Text and BoldFont and then call Add. Values persist
    ''' between Adds, so bold stays set until a later line turns it off.
    ''' </summary>
    Private q As DefListRec
    Const cLeft0 As String = ""
    Const cLeft2 As String = "  "
    Const cLeft4 As String = "    "
    ''' <summary>
    ''' Label width for summary lines in ReportView and CountText. For example, "Total cost" is
    ''' padded to 27 and the amount padded left to cPadLeft 15, giving a 42-character line.
    ''' </summary>
    Const cPadRight As Integer = 27
    Const cPadLeft As Integer = 15
    Private PerformanceMatrix As String = ""
    ''' <summary>
    ''' Sort order used by the car and year views in ReportByRow and OdoRange, so DV1(0) is the
    ''' first row by car, year, start date, start odometer and ID.
    ''' </summary>
    Const ReportCarSort As String = "Car, FinYear, DateStart, OdoStart, ID"

    ''' <summary>
    ''' Starting values for the working record. The Indent, FontBold and Text properties can change
    ''' them before the first Add.
    ''' </summary>
    Public Sub New()
        q.Indent = ""
        q.Text = " "
        q.BoldFont = False
    End Sub

#Region "Properties"
    Public Property Indent() As String
        Get
            Return q.Indent
        End Get
        Set(ByVal Value As String)
            q.Indent = Value
        End Set
    End Property
    Public Property FontBold() As Boolean
        Get
            Return q.BoldFont
        End Get
        Set(ByVal Value As Boolean)
            q.BoldFont = Value
        End Set
    End Property
    Public Property Text() As String
        Get
            Return q.Text
        End Get
        Set(ByVal Value As String)
            q.Text = Value
        End Set
    End Property
#End Region

    ''' <summary>
    ''' Queues the working record as it stands, so callers set Text and BoldFont first.
    ''' </summary>
    Public Sub Add()
        mNodeQue.Enqueue(q)
    End Sub
    ''' <summary>
    ''' Every report method calls this first, so the queue holds only that report's lines.
    ''' </summary>
    Public Sub Clear()
        mNodeQue.Clear()
    End Sub

    Private Sub mLoadMutiLine(ByVal s As String)
        'Will load a multi line text to list treating ~ as paragraph. 
        Dim x() As String = Split(s, "~", , CompareMethod.Text)
        Dim i As Integer
        For i = 0 To UBound(x)
            q.Text = x(i) & " "
            mNodeQue.Enqueue(q)
        Next
    End Sub

    ''' <summary>
    ''' Returns Nothing once the queue is empty, so a consumer can loop until Nothing. Each call
    ''' removes the line it returns.
    ''' </summary>
    Public Function QueGet() As Object
        'Return next defList object in que
        If mNodeQue.Count = 0 Then Return Nothing
        ' With Option Strict Off, the Object from Dequeue converts to DefListRec implicitly.
        Dim x As DefListRec = mNodeQue.Dequeue
        Return x
    End Function

    Public ReadOnly Property QueCount() As Integer
        Get
            Return mNodeQue.Count
        End Get
    End Property

    ''' <summary>
    ''' Lists each column of dr as its name padded to 12 characters followed by its formatted value.
    ''' For example, column Car with value ABC gives "Car" plus nine spaces plus "ABC". Columns run
    ''' from index 0 to TColN of myDS.T, so dr must share that table's column layout.
    ''' </summary>
    Public Sub ReportOneRow(ByVal dr As DataRow)
        'Treat dr as single item 
        Clear()
        mainHeading = "Listing"
        subHeading = "Field".PadRight(12) & "Value"
        q.BoldFont = False
        Dim i As Integer
        Dim sFieldName As String
        Dim sv As String
        ' Any exception ends the listing where it reached. Lines already queued stay, and no error
        ' is reported.
        Try
            For i = 0 To TColN
                sFieldName = myDS.T.Columns(i).ColumnName
                ' Null fields print empty instead of passing DBNull to the formatters.
                If IsDBNull(dr(i)) Then
                    sv = ""
                Else
                    Select Case myDS.T.Columns(i).DataType.ToString
                        Case "System.String"
                            sv = dr(i).ToString
                        Case "System.Boolean"
                            sv = FormatBoolean(dr(i))
                        Case "System.Double"
                            sv = FormatValue(dr(i))
                        Case "System.Integer", "System.Int32", "System.Int16", "System.Int64"
                            sv = Format(dr(i), "#,##0")
                        ' Other column types are reported through NotifyError, and the line is
                        ' still queued.
                        Case Else
                            MyCore.NotifyError("ReportOneRow", "Error datatype not defined")
                    End Select
                End If
                q.Text = sFieldName.PadRight(12) & sv
                Add()
            Next i
            ' The note legend is added only when this row's Note differs from gcOk, compared
            ' without case. It prints each NoteLegend pair as a code padded to 8 characters and
            ' its description, after a blank line and a bold heading.
            If dr("Note").ToString <> gcOk Then
                q.Text = ""
                Add()
                q.Text = "Note legend"
                q.BoldFont = True
                Add()
                q.BoldFont = False
                Dim n As Integer
                For n = 0 To UBound(NoteLegend)
                    q.Text = NoteLegend(n, 0).PadRight(8) & NoteLegend(n, 1)
                    Add()
                Next n

            End If
        Catch
        End Try
    End Sub
    ''' <summary>
    ''' Pads a table whose row 0 holds the headings. Column 0 is left-aligned and every other column
    ''' right-aligned, each to its widest cell (headings included) plus two spaces. Example: column
    ''' 0 cells "Car" and "Sedan" give width 7, so "Car" gains four trailing spaces. A column
    ''' holding "Cost", "1,234" and "56" also gets width 7, so "56" gets five leading spaces.
    ''' </summary>
    Private Function ArrayPad(ByVal s(,) As String) As String(,)
        Dim i As Integer
        Dim j As Integer
        Dim n As Integer
        Dim w As Integer
        n = UBound(s, 1)
        w = 0
        For i = 0 To n
            If s(i, 0).Length > w Then w = s(i, 0).Length
        Next i
        w = w + 2
        For i = 0 To n
            s(i, 0) = s(i, 0) & Space(w - s(i, 0).Length)
        Next i
        For j = 1 To UBound(s, 2)
            w = 0
            For i = 0 To n
                If s(i, j).Length > w Then w = s(i, j).Length
            Next i

            'PAD ON LEFT ... 
            w = w + 2
            For i = 0 To n
                s(i, j) = Space(w - s(i, j).Length) & s(i, j)
            Next i
        Next j
        Return s
    End Function
    ''' <summary>
    ''' Pads every column, row 0 included, to its widest cell and appends one separating space.
    ''' sAllign needs one entry per column in order: "L" left-aligns and any other value
    ''' right-aligns. Example: an "L" column holding "Car" and "Falcon" gives "Car" plus four spaces
    ''' and "Falcon" plus one.
    ''' </summary>
    Private Function ArrayPadAllign(ByVal s(,) As String, ByVal sAllign() As String) As String(,)
        'Pad so allignment can be passed as an array in a row to report so allignment is under control of one called.
        Dim i As Integer
        Dim j As Integer
        Dim w As Integer
        Dim c As Integer
        c = UBound(s, 1)
        For j = 0 To UBound(s, 2)
            w = 0
            For i = 0 To c
                If s(i, j).Length > w Then w = s(i, j).Length
            Next i
            For i = 0 To c
                If sAllign(j) = "L" Then
                    s(i, j) = s(i, j).PadRight(w) & " "
                Else
                    s(i, j) = s(i, j).PadLeft(w) & " "
                End If
            Next i
        Next j
        Return s
    End Function

    ''' <summary>
    ''' Queues a paper form for handwritten entries: a bold car and page line, then a Trips/markers
    ''' table and a Purchases table. Each table has a bold heading row and ten writing rows, and
    ''' each writing row is preceded by a blank line.
    ''' </summary>
    Public Sub BlankForm()
        Clear()
        mainHeading = "Blank Form"
        subHeading = ""
        q.BoldFont = True
        q.Text = "Car:_____________________________________ Page ___ Of ___"
        Add()

        q.BoldFont = True
        q.Text = "Trips/markers"
        Add()

        Try
            Dim i As Integer
            Dim sf() As String = New String() {"DateStart", "DateEnd", "Business", "OdoStart", "OdoEnd", "Driver", "Client", "Reason", "Type"}
            ' Widths pair by index with sf and sv. The trip heading row totals 12+12+10+12+12+4*25
            ' = 158 characters.
            Dim w() As Integer = New Integer() {12, 12, 10, 12, 12, 25, 25, 25, 25}
            Dim sv() As String = New String() {"__/__/__", "__/__/__", "Y/N", "_", "_", "_", "_", "_", "_"}
            Dim s As String = ""
            For i = sf.GetLowerBound(0) To sf.GetUpperBound(0)
                s &= sf(i).PadRight(w(i))
            Next
            q.BoldFont = True
            q.Text = s
            Add()
            s = ""
            For i = sf.GetLowerBound(0) To sf.GetUpperBound(0)
                ' The first three columns (two dates and Business) show their placeholder padded
                ' to width. The rest are a line of width-minus-one underscores and a space, so
                ' Driver at width 25 gives 24 underscores.
                If i <= 2 Then
                    s &= sv(i).PadRight(w(i))
                Else
                    s = s & StrDup(w(i) - 1, "_"c) & " "
                End If
            Next
            q.BoldFont = False
            For i = 1 To 10
                q.Text = " "
                Add()
                q.Text = s
                Add()
            Next i

            q.BoldFont = True
            q.Text = ""
            Add()
            q.BoldFont = True
            q.Text = "Purchases"
            Add()
            sf = New String() {"Date", "Driver", "Purchased", "Units", "Cost"}
            ' Purchase widths total 12+45+45+15+15 = 132 characters.
            w = New Integer() {12, 45, 45, cPadLeft, cPadLeft}
            sv = New String() {"__/__/__", "_", "_", "_", "_"}
            s = ""
            For i = sf.GetLowerBound(0) To sf.GetUpperBound(0)
                s &= sf(i).PadRight(w(i))
            Next
            q.BoldFont = True
            q.Text = s
            Add()
            s = ""
            For i = sf.GetLowerBound(0) To sf.GetUpperBound(0)
                ' Only Date gets a placeholder here; the other purchase columns are underscores.
                If i = 0 Then
                    s &= sv(i).PadRight(w(i))
                Else
                    s = s & StrDup(w(i) - 1, "_"c) & " "
                End If
            Next
            q.BoldFont = False
            For i = 1 To 10
                q.Text = " "
                Add()
                q.Text = s
                Add()
            Next
        Catch ex As Exception
            MyCore.NotifyError("ReportView", ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Builds one summary line per car and financial year pair that has rows. The heading row is
    ''' moved into subHeading, and a notes legend follows the table. Does nothing when myDS.T has no
    ''' rows.
    ''' </summary>
    Public Sub ReportByCar()
        If myDS.T.Rows.Count = 0 Then Exit Sub
        Ms.Wait()
        Dim j As Integer
        Dim i As Integer
        Dim sv As String = ""
        Dim sReport As String = ""
        Clear()
        mainHeading = "All Stored By Car Within Each Fiancial Year " & FinYearPeriod()
        Try
            Dim sHeadings() As String = Split("Car,FinYear,DateStart,DateEnd,OdoStart,OdoEnd,Distance,BTravel,B%,Cost,Not Ok", ",")
            ' Every car is tried against every year. A pair with no rows returns an empty string
            ' from ReportByRow and is skipped.
            Dim sCar() As String = ValuesUnique("Car")
            Dim sFinYear() As String = ValuesUnique("FinYear")
            For i = 0 To UBound(sCar)
                For j = 0 To UBound(sFinYear)
                    sv = ReportByRow(sCar(i), sFinYear(j))
                    If sv.Length > 0 Then
                        ' Records are joined with "<" while ReportByRow separates fields with ">".
                        ' A car or year text containing either character would therefore shift
                        ' columns.
                        sReport &= sv & "<"
                    End If
                Next j
            Next i

            ' Removes the final separator so Split does not yield an empty last record. If no pair
            ' produced a record, the split yields one empty entry; indexing its fields then raises
            ' an error, and the catch reports it.
            sReport = sReport.TrimEnd("<"c)

            Dim x() As String = Split(sReport, "<")
            ' One extra row holds the headings. The column count follows the 11 headings, which
            ' matches the 11 fields ReportByRow writes.
            Dim Report(UBound(x) + 1, UBound(sHeadings)) As String

            For j = 0 To UBound(sHeadings)
                Report(0, j) = sHeadings(j)
            Next j

            Dim e() As String
            For i = 0 To UBound(x)
                e = Split(x(i), ">")
                For j = 0 To UBound(sHeadings)
                    Report(i + 1, j) = e(j)
                Next j
            Next i

            Report = ArrayPad(Report)
            For i = 0 To UBound(Report)
                sv = ""
                For j = 0 To UBound(Report, 2)
                    sv = sv & Report(i, j) & " "
                Next j
                q.BoldFont = False
                ' The padded heading row becomes subHeading instead of a queued line, so it lines
                ' up with the padded data below.
                If i = 0 Then
                    subHeading = sv
                Else
                    q.Text = sv
                    Add()
                End If
            Next i
            q.BoldFont = False
            q.Text = ""
            Add()
            q.BoldFont = True
            q.Text = "Notes"
            Add()
            q.BoldFont = False

            q.Text = "DateStart".PadRight(12) & "is lowest start date"
            Add()
            q.Text = "DateEnd".PadRight(12) & "is highest end date"
            Add()
            q.Text = "OdoStart".PadRight(12) & "is lowest odometer start"
            Add()
            q.Text = "OdoEnd".PadRight(12) & "is highest odometer end"
            Add()
            q.Text = "Distance".PadRight(12) & "is OdoEnd - OdoStart"
            Add()
            q.Text = "BTravel".PadRight(12) & "is Business Travel and is calculated from entered values i.e.  sum of OdoEnd - OdoStart"
            Add()
            q.Text = "B%".PadRight(12) & "100 * BTravel/Distance  ie. Percentage business travel"
            Add()
            q.Text = "Cost".PadRight(12) & "Total cost"
            Add()
            q.Text = "Not Ok".PadRight(12) & "Number of records in error"
            Add()
            q.Text = " "
            Add()
            q.Text = "Please use markers to indicate distance traveled by a car and check notes Not Ok"
            Add()
            Ms.Ready()
        Catch ex As Exception
            MyCore.NotifyError("PrintReportByCar", ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' Returns one "&gt;"-separated record of 11 fields for a car and year, or an empty string when
    ''' the pair has no rows. Trip rows (Purchase = False) are used first; only when there are none
    ''' does it fall back to the pair's purchase rows, where odometer and travel figures are zero.
    ''' On an exception it reports through NotifyError and returns no string.
    ''' </summary>
    Private Function ReportByRow(ByVal sCar As String, ByVal sFinYear As String) As String

        Try
            Dim s As String = ""
            Dim DV1 As New DataView(myDS.T)

            ' Single quotes in the car or year text are doubled so the RowFilter expression stays
            ' a valid string literal; for example, Bob's Car becomes Bob''s Car.
            DV1.RowFilter = "Car = '" & Replace(sCar, "'", "''") & "' And FinYear = '" & Replace(sFinYear, "'", "''") & "' and Purchase = False"
            DV1.Sort = ReportCarSort
            ' CurrentRows leaves out deleted rows.
            DV1.RowStateFilter = DataViewRowState.CurrentRows

            Dim sFYear, sDateA, sDateB As String
            Dim sCostSum, sTravelSum As Double
            Dim rvOdoStart(), rvOdoEnd() As Double
            Dim OdoStart, OdoEnd, OdoDif, OdoTotal As Double
            Dim n As Integer
            Dim dr As DataRowView

            If DV1.Count > 0 Then
                sFYear = DV1(0)("FinYear").ToString
                ' DatesRange sorts text, so the lowest DateStart and highest DateEnd follow the
                ' text order of the stored values.
                sDateA = DatesRange(DV1, "DateStart")(0)
                ' Cost comes from the pair's purchase rows through CostSum, not from these trip
                ' rows.
                sCostSum = CostSum(sCar, sFinYear)
                sDateB = DatesRange(DV1, "DateEnd")(1)
                'Odo readings out of order ...
                rvOdoStart = OdoRange(sCar, sFinYear, "OdoStart")
                rvOdoEnd = OdoRange(sCar, sFinYear, "OdoEnd")
                OdoStart = rvOdoStart(0)
                OdoEnd = rvOdoEnd(1)
                OdoDif = OdoEnd - OdoStart
                OdoTotal = OdoDif 'Deal with NONE ZERO so no runtime error
                ' Only the B% divisor changes; the Distance column still prints OdoDif.
                If OdoTotal = 0 Then OdoTotal = 1
                sTravelSum = TravelSum(sCar, sFinYear)
                n = 0
                For Each dr In DV1
                    ' Counts rows whose Note differs from gcOk, compared without case, for the Not
                    ' Ok column.
                    If dr("Note").ToString <> gcOk Then n = n + 1
                Next dr
                s = sCar
                s = s & ">" & sFYear
                s = s & ">" & sDateA
                s = s & ">" & sDateB
                s = s & ">" & FormatValue(OdoStart)
                s = s & ">" & FormatValue(OdoEnd)
                s = s & ">" & FormatValue(OdoDif)
                s = s & ">" & FormatValue(sTravelSum)
                ' The "0.00%" format multiplies by 100. For example, OdoStart 10,000, OdoEnd
                ' 12,000 and a Traveled sum of 500 give 500 / 2,000 = 0.25, shown as 25.00%.
                s = s & ">" & Format(sTravelSum / OdoTotal, "0.00%")
                s = s & ">" & Format(sCostSum, "#,##0.00")
                s = s & ">" & Format(n, "#,##0")
                DV1.Dispose()
                DV1 = Nothing
                Return s
            End If

            'Purchase record ...
            DV1.RowFilter = "Car = '" & Replace(sCar, "'", "''") & "' And FinYear = '" & Replace(sFinYear, "'", "''") & "' and Purchase = True"
            DV1.Sort = ReportCarSort
            DV1.RowStateFilter = DataViewRowState.CurrentRows

            ' For a purchase-only pair, dates and cost still come from the rows, while odometer,
            ' distance and travel are zero and B% is 0 / 1 = 0.00%.
            If DV1.Count > 0 Then
                sFYear = DV1(0)("FinYear").ToString
                sDateA = DatesRange(DV1, "DateStart")(0)
                sCostSum = CostSum(sCar, sFinYear)
                sDateB = DatesRange(DV1, "DateEnd")(1)
                OdoStart = 0.0#
                OdoEnd = 0.0#

                OdoDif = 0.0#
                OdoTotal = OdoDif
                If OdoTotal = 0 Then OdoTotal = 1

                sTravelSum = 0.0#
                n = 0
                For Each dr In DV1
                    If dr("Note").ToString <> gcOk Then n = n + 1
                Next dr

                s = sCar
                s = s & ">" & sFYear
                s = s & ">" & sDateA
                s = s & ">" & sDateB
                s = s & ">" & FormatValue(OdoStart)
                s = s & ">" & FormatValue(OdoEnd)
                s = s & ">" & FormatValue(OdoDif)
                s = s & ">" & FormatValue(sTravelSum)
                s = s & ">" & Format(sTravelSum / OdoTotal, "0.00%")
                s = s & ">" & Format(sCostSum, "#,##0.00")
                s = s & ">" & Format(n, "#,##0")
            End If
            DV1.Dispose()
            DV1 = Nothing
            Return s

        Catch ex As Exception
            MyCore.NotifyError("ReportByFinYear1Row", ex.Message)
        End Try
    End Function

    ''' <summary>
    ''' Lists the rows of vT in the columns marked Selected in ViewPrintSelection, ordered by its
    ''' Order column. It then queues a footer with the not-Ok count, the current filter and sort,
    ''' totals of Traveled and Cost, cost per distance, and unique text counts. Exits with an empty
    ''' queue when vT has no rows or no column is selected.
    ''' </summary>
    Public Sub ReportView()
        Ms.Wait()
        Clear()
        mainHeading = "Data Listing"
        If vT.Count = 0 Then Ms.Ready() : Exit Sub
        Dim n As Integer
        Dim i As Integer
        Dim c As DataRowView
        Dim s As String = ""
        Dim sReport As String = ""
        'create  list of  fields in order the view settings 
        Dim DVOrdered As New DataView(ViewPrintSelection)
        DVOrdered.Sort = "Order"
        DVOrdered.RowFilter = "Selected = TRUE"
        For i = 0 To DVOrdered.Count - 1
            s = s & DVOrdered(i)("ColumnName").ToString & ">"
        Next i
        DVOrdered.Dispose()
        DVOrdered = Nothing
        ' The trailing ">" is removed so Split gives exactly one name per selected column.
        s = s.TrimEnd(">")
        If s.Length = 0 Then Ms.Ready() : Exit Sub
        'TAG report with allignment type L,R 
        Dim FieldNames() As String = Split(s, ">")
        Dim nUBound As Integer = UBound(FieldNames)
        Dim f As String
        Dim v As String
        Dim sAllign As String = ""
        Try
            'create an AllignmentList and FieldList
            For i = 0 To nUBound
                f = FieldNames(i)
                ' Text and Boolean columns align left and numeric ones right. ColumnAllignment
                ' gets an entry only for these four type cases, and ArrayPadAllign reads one entry
                ' per field.
                Select Case myDS.T.Columns(f).DataType.ToString
                    Case "System.String"
                        sAllign &= "L" & ">"
                    Case "System.Boolean"
                        sAllign &= "L" & ">"
                    Case "System.Double"
                        sAllign &= "R" & ">"
                    Case "System.Integer", "System.Int32", "System.Int16", "System.Int64"
                        sAllign &= "R" & ">"
                End Select
                sReport = sReport & f & ">"
            Next i
            sReport = sReport.TrimEnd(">")
            sAllign = sAllign.TrimEnd(">")
            Dim ColumnAllignment() As String = Split(sAllign, ">")

            ' sReport already holds the field names as row 0. Each row of the view adds a "<"
            ' record of ">"-separated values, so values containing "<" or ">" would shift columns.
            For Each c In vT

                s = ""
                For i = 0 To nUBound
                    f = FieldNames(i)
                    Select Case myDS.T.Columns(f).DataType.ToString
                        Case "System.String"
                            v = c(f).ToString
                        Case "System.Boolean"
                            v = FormatBoolean(c(f))
                        Case "System.Double"
                            v = FormatValue(c(f))
                        Case "System.Integer", "System.Int32", "System.Int16", "System.Int64"
                            v = Format(c(f), "#,##0")
                        Case Else
                            v = ""
                            MyCore.NotifyError("ReportOneRow", "Error datatype not defined")
                    End Select
                    ' Each value is followed by ">", so a record splits into one extra empty item
                    ' after the last field, which the copy loop over nUBound never reads.
                    s = s & v & ">"
                Next i
                sReport = sReport & "<" & s
            Next
            sReport = sReport.TrimEnd("<")
            Dim TReport() As String = Split(sReport, "<")
            ' Row 0 holds the field names, and rows 1 to vT.Count hold the values.
            Dim Report(UBound(TReport), nUBound) As String

            Dim x() As String
            For i = 0 To UBound(TReport)
                x = Split(TReport(i), ">")
                For n = 0 To nUBound
                    Report(i, n) = x(n)
                Next n
            Next i

            Report = ArrayPadAllign(Report, ColumnAllignment)
            q.BoldFont = True
            s = ""
            For n = 0 To nUBound
                s = s & Report(0, n)
            Next
            ' The padded name row becomes subHeading, so the headings line up with the data lines.
            subHeading = s
            q.BoldFont = False

            For i = 1 To UBound(TReport)
                s = ""
                For n = 0 To nUBound
                    s = s & Report(i, n)
                Next
                q.Text = s
                Add()
            Next i

            'Warning for not oks 
            n = 0
            ' Note is compared with gcOk without case, and every mismatch counts.
            For i = 0 To vT.Count - 1
                If vT(i)("Note").ToString <> gcOk Then n = n + 1
            Next i
            If n <> 0 Then
                q.BoldFont = True
                q.Text = "Warning: " & n.ToString & " notes not Ok in the view"
                Add()
            End If

            'Filtering 
            If vT.RowFilter = "" Then
                q.BoldFont = True
                q.Text = "Not filtered"
                Add()
            Else
                q.BoldFont = True
                q.Text = "Filter set to: " & vT.RowFilter
                Add()
            End If
            'sorting 
            If vT.Sort = "" Then
                q.BoldFont = True
                q.Text = "Not sorted"
                Add()
            Else
                q.BoldFont = True
                q.Text = "Sort by: " & vT.Sort
                Add()
            End If

            ' Both totals use Val on each value's text, so only its leading number counts.
            Dim TotalTraveled As Double = sumTraveled(vT)
            Dim TotalCost As Double = sumCost(vT)

            q.BoldFont = True
            q.Text = "Total traveled".PadRight(cPadRight) & Format(TotalTraveled, "#,##0.00").PadLeft(cPadLeft)
            Add()

            q.BoldFont = True
            q.Text = "Total cost".PadRight(cPadRight) & Format(TotalCost, "#,##0.00").PadLeft(cPadLeft)
            Add()

            ' Zero or negative distance prints 0.00 instead of dividing. For example, cost 300
            ' over 1,200 traveled gives 0.25.
            If TotalTraveled <= 0 Then
                q.BoldFont = True
                q.Text = "Cost/Traveled".PadRight(cPadRight) & Format(0, "#,##0.00").PadLeft(cPadLeft)
                Add()
            Else
                q.BoldFont = True
                q.Text = "Cost/Traveled".PadRight(cPadRight) & Format(TotalCost / TotalTraveled, "#,##0.00").PadLeft(cPadLeft)
                Add()
            End If
            q.BoldFont = True
            q.Text = "Unique text values in view".PadRight(cPadRight) & "Count".PadLeft(cPadLeft)
            Add()
            q.BoldFont = False
            ' Starts at column 1, so column 0 is not counted even if it holds text. Each text
            ' column gets one line from CountText.
            For i = 1 To TColN
                If myDS.T.Columns(i).DataType.ToString = "System.String" Then
                    CountText(myDS.T.Columns(i).ColumnName)
                End If
            Next i

            Ms.Ready()
        Catch ex As Exception
            MyCore.NotifyError("ReportView", ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Adds Val of Cost for every row in the view, as filtered at the time of the call.
    ''' </summary>
    Private Function sumCost(ByVal dv As DataView) As Double
        Dim i As Integer
        Dim nSum As Double = 0.0#
        For i = 0 To dv.Count - 1
            nSum = nSum + Val(dv(i)("Cost"))
        Next i
        Return nSum
    End Function
    ''' <summary>
    ''' Adds Val of Traveled for every row in the view, as filtered at the time of the call.
    ''' </summary>
    Private Function sumTraveled(ByVal dv As DataView) As Double
        Dim i As Integer
        Dim nSum As Double = 0.0#
        For i = 0 To dv.Count - 1
            nSum = nSum + Val(dv(i)("Traveled"))
        Next i
        Return nSum
    End Function
    ''' <summary>
    ''' Queues one line: a plural label padded to 27 and the unique count padded left to 15.
    ''' "Purchased" becomes "Purchases", and any other name just gains an s, so Driver becomes
    ''' Drivers.
    ''' </summary>
    Private Sub CountText(ByVal s As String)
        Dim n As Integer = CountField(s)
        If s = "Purchased" Then
            s = "Purchases"
        Else
            s = s & "s"
        End If
        q.Text = s.PadRight(cPadRight) & Format(n, "#,##0").PadLeft(cPadLeft)
        Add()
    End Sub

    ''' <summary>
    ''' Counts distinct values of sField across vT, ignoring gcNA. It joins the values with "&gt;",
    ''' sorts them, and keeps each value that differs from the one before it, with comparisons
    ''' ignoring case. A value containing "&gt;" would split into two.
    ''' </summary>
    Private Function CountField(ByVal sField As String) As Integer
        ' Field counts uniq values 
        If vT.Count = 0 Then Return 0
        Dim i As Integer
        Dim s1 As String = ""
        'Get list
        For i = 0 To vT.Count - 1
            If vT(i)(sField).ToString <> gcNA Then
                s1 = s1 & vT(i)(sField).ToString & ">"
            End If
        Next i
        s1 = s1.TrimEnd(">")
        ' Returns 0 when vT holds only gcNA or empty values.
        If s1.Length = 0 Then Return 0
        'Have list
        Dim s() As String = Split(s1, ">")
        'Sort
        Array.Sort(s)
        Dim sUnique As String = s(0)
        Dim sUniqueTEST As String = s(0)
        For i = 1 To s.GetUpperBound(0)
            If sUniqueTEST <> s(i) Then
                sUniqueTEST = s(i)
                sUnique = sUnique & ">" & s(i)
            End If
        Next i
        ' Empty values sort first and leave a leading ">", which this removes, so they are not
        ' counted when other values exist. For example, values "", "A" and "A" give a count of 1.
        sUnique = sUnique.TrimStart(">")
        'Have unique
        Dim SUnique1() As String = Split(sUnique, ">")
        Return SUnique1.GetUpperBound(0) + 1
    End Function

    ''' <summary>
    ''' Returns {min, max} of sField over the pair's trip rows, compared as numbers after Val, or
    ''' {0, 0} when there are none. Example: readings 500, 120 and 300 give {120, 500}.
    ''' </summary>
    Private Function OdoRange(ByVal sCar As String, ByVal sFinYear As String, ByVal sField As String) As Double()
        'Return min and max so row checker can warn if out of order 
        Dim DV As New DataView(myDS.T)
        DV.Sort = ReportCarSort
        DV.RowFilter = "Car = '" & Replace(sCar, "'", "''") & "' And FinYear = '" & Replace(sFinYear, "'", "''") & "' AND Purchase = False"
        DV.RowStateFilter = DataViewRowState.CurrentRows
        Dim MinMax(1) As Double
        If DV.Count = 0 Then
            MinMax(0) = 0
            MinMax(1) = 0
        Else
            Dim a(DV.Count - 1) As Double
            Dim i As Integer
            For i = 0 To DV.Count - 1
                a(i) = Val(DV(i)(sField))
            Next i
            Array.Sort(a)
            MinMax(0) = a(0)
            MinMax(1) = a(a.GetUpperBound(0))
        End If
        DV.Dispose()
        DV = Nothing
        Return MinMax
    End Function
    ''' <summary>
    ''' Sums Traveled over the pair's non-purchase rows, giving 0 when there are none.
    ''' </summary>
    Private Function TravelSum(ByVal sCar As String, ByVal sFinYear As String) As Double
        Dim DV As New DataView(myDS.T)
        DV.RowFilter = "Car = '" & Replace(sCar, "'", "''") & "' And FinYear = '" & Replace(sFinYear, "'", "''") & "' AND Purchase = False"
        DV.RowStateFilter = DataViewRowState.CurrentRows
        Dim nSum As Double = 0.0#
        If DV.Count = 0 Then
        Else
            Dim i As Integer
            For i = 0 To DV.Count - 1
                nSum = nSum + Val(DV(i)("Traveled"))
            Next i
        End If
        DV.Dispose()
        DV = Nothing
        Return nSum
    End Function
    ''' <summary>
    ''' Sums Cost over the pair's purchase rows only, so trip rows never add to the Cost column of
    ''' ReportByCar.
    ''' </summary>
    Private Function CostSum(ByVal sCar As String, ByVal sFinYear As String) As Double
        Dim DV As New DataView(myDS.T)
        DV.RowFilter = "Car = '" & Replace(sCar, "'", "''") & "' And FinYear = '" & Replace(sFinYear, "'", "''") & "' AND Purchase = True"
        DV.RowStateFilter = DataViewRowState.CurrentRows

        Dim nSum As Double = 0.0#
        If DV.Count = 0 Then
        Else
            Dim i As Integer
            For i = 0 To DV.Count - 1
                nSum = nSum + Val(DV(i)("Cost"))
            Next i
        End If
        DV.Dispose()
        DV = Nothing
        Return nSum
    End Function
    ''' <summary>
    ''' Returns {lowest, highest} of sField as text after a string sort, or Nothing for an empty
    ''' view. ReportByRow calls it only when the view has rows.
    ''' </summary>
    Private Function DatesRange(ByVal Dv As DataView, ByVal sField As String) As String()
        If Dv.Count = 0 Then Return Nothing
        Dim s(Dv.Count - 1) As String
        Dim i As Integer
        For i = 0 To Dv.Count - 1
            s(i) = Dv(i)(sField).ToString
        Next i
        Array.Sort(s)
        Dim RangeMinMax(1) As String
        RangeMinMax(0) = s(0)
        RangeMinMax(1) = s(s.GetUpperBound(0))
        Return RangeMinMax
    End Function

End Class
