Option Compare Text

Imports System.Drawing.Printing

''' <summary>
''' Screen for choosing which fields go on the printed report, and in what order. The choice is kept
''' in ViewPrintSelection (Order, ColumnName, Selected). Named choices are kept in PrintSaved and
''' stored as one string in myDS.Sys.
''' </summary>
Public Class frmPrintView

	Public Sub New()
		MyBase.New()

		'This call is required by the Windows Form Designer.
		InitializeComponent()

		'Add any initialization after the InitializeComponent() call

	End Sub

    '=====================================================================================
    '   myListing
    '   Specific to this form
    '=====================================================================================
    Private WithEvents myListing As PrintDocument = New PrintDocument

	'=====================================================================================
	' Form variables
	'=====================================================================================
    Private PrintSaved As DataTable = New DataTable
    Private ReportView As DataView

    ''' <summary>
    ''' SetUpPrintSel must run before SetUpView, which reads ViewPrintSelection.
    ''' </summary>
    Private Sub frmPrintView_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        AllStart()
        ' set up PrintSel table is required
        SetUpPrintSel()
        ' set up PrintSaved table is required
        SetUpPrintSaved()
        SetUpView()
        ShowButtons()
        ms.Ready()
    End Sub

    '=====================================================================================
    ' Ok - print the view
    '=====================================================================================
    Private Sub butOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butOk.Click
        ' check that at least one row has been selected
        Dim bFlag As Boolean = False
        Dim i As Integer
        For i = 0 To ListView1.Items.Count - 1
            If ListView1.Items.Item(i).Checked = True Then
                bFlag = True
            End If
        Next
        ' display error if nothing selected
        If Not bFlag Then
            ' Returns before ms.Wait, so the wait state is not entered.
            MyCore.Notify("frmPrintView.butOk", "No fields were selected")
            Exit Sub
        End If

        ' ======= display print now ========

        ' setup ViewSelect table
        ms.Wait()
        ' Refills the selection table from the list as shown, so printing uses the current order
        ' and ticks even if nothing was saved.
        ViewPrintLoad()
        ' print selected view
		PrintToPrinter(myListing)

    End Sub

    '=====================================================================================
    ' Move item up
    '=====================================================================================
    Private Sub butUp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butUp.Click
        Dim MyItem As ListViewItem
        Dim iSelected As Integer

        ' remove and re-instert values
        MyItem = ListView1.SelectedItems(0)
        ' ShowButtons disables this button on the first item or with no selection, so Insert never
        ' receives -1 and SelectedItems(0) exists. MultiSelect is off, so there is at most one
        ' selected item.
        iSelected = ListView1.SelectedItems(0).Index
        ListView1.Items.Remove(MyItem)
        ListView1.Items.Insert(iSelected - 1, MyItem)
        ' Display the moved item.
        MyItem.EnsureVisible()

        ' Show buttons according to items selected
        ShowButtons()

        ' get focus
        ListView1.Focus()
    End Sub

    '=====================================================================================
    ' Item selection has changed
    '=====================================================================================
    Private Sub ListView1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ListView1.SelectedIndexChanged
        ' Show buttons according to items selected
        ShowButtons()

    End Sub

    '=====================================================================================
    ' Select all
    '=====================================================================================
    Private Sub ButAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButAll.Click
        ' ask if sure
        If MyCore.Ask("frmPrintView.butAll", "Select all") Then Exit Sub
        ' Select all
        ListView1.BeginUpdate()
        For i As Integer = 0 To ListView1.Items.Count - 1
            ListView1.Items.Item(i).Checked = True
        Next
        ListView1.EndUpdate()
    End Sub

    '=====================================================================================
    ' DeSelect all
    '=====================================================================================
    Private Sub butDeselect_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butDeselect.Click
        ' ask if sure
        If MyCore.Ask("frmPrintView.butDeselect", "Deselect all") Then Exit Sub
        ' DeSelect all
        ListView1.BeginUpdate()
        For i As Integer = 0 To ListView1.Items.Count - 1
            ListView1.Items.Item(i).Checked = False
        Next
        ListView1.EndUpdate()

    End Sub

    '=====================================================================================
    ' Move item down
    '=====================================================================================
    Private Sub butDown_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butDown.Click
        Dim MyItem As ListViewItem
        Dim iSelected As Integer

        Try
            ' remove and re-instert values
            MyItem = ListView1.SelectedItems(0)
            iSelected = ListView1.SelectedItems(0).Index
            ListView1.Items.Remove(MyItem)
            ' After Remove the list is one shorter. With 5 items and index 2 selected, the item is
            ' reinserted at 3. ShowButtons keeps this off for the last item.
            ListView1.Items.Insert(iSelected + 1, MyItem)
            ' Display the moved item.
            MyItem.EnsureVisible()

            ' Show buttons according to items selected
            ShowButtons()

            ' get focus
            ListView1.Focus()

        Catch ex As Exception
            MyCore.NotifyError("frmPrintView.butDown", ex.Message)
        End Try

    End Sub


    '=====================================================================================
    ' Save current print selection 
    '=====================================================================================
    Private Sub butSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butSave.Click
        Dim sName As String
        Dim row As DataRow
        ' save print selection
        ' set up input box
        sName = InputBox("Would you like to save the print selection" & vbCrLf & _
          "If so please specify new name:", , "")
        ' Trim it
        sName = sName.Trim()
        ' check if empty return with no changes
        If sName = "" Then Exit Sub
        ' cleanup text
        sName = CleanText(sName).Trim
        ' strip : ; as these are delimiters
        sName = sName.Replace(":", "")
        sName = sName.Replace(";", "")
        ' Trim it
        sName = sName.Trim()
        ' check if empty return with no changes
        If sName = "" Then Exit Sub

        ' check if loaded, if so display message
        If listStored.FindStringExact(sName) >= 0 Then
            MyCore.Notify("frmPrintView.butsave", sName & " already stored")
            Exit Sub
        End If

        ' create row
        row = PrintSaved.NewRow()
        ' load row 
        row.Item("Name") = sName
        row.Item("Value") = PrintEncode(sName)

        ' add the new row to the collection. 
        PrintSaved.Rows.Add(row)
        ' accept changes
        PrintSaved.AcceptChanges()

        ' store to places
        ' store to database
        PrintSavedStore()

        ' add to list
        listStored.Items.Add(sName)

        ' select item so that this new one is highlighted
        listStored.SelectedIndex = listStored.FindStringExact(sName)

        ' Show buttons according to items selected
        ShowButtons()
    End Sub

    '=====================================================================================
    ' Delete Print Selection
    '=====================================================================================
    Private Sub butDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butDelete.Click
        ' delete table
        ' declare
        Dim drDelete As DataRow
        ' The same index is kept after removal, or the new last one if the last item was removed:
        ' deleting index 2 of 3 selects index 1. AcceptChanges runs before PrintSavedStore so the
        ' deleted row is gone when values are read.
        Dim iSelectedIndex As Integer
        ' return if nothing highlighted
        If listStored.SelectedIndex < 0 Then Exit Sub
        ' get row
        drDelete = PrintSaved.Rows.Find(listStored.Text)
        ' return if didn't find what was expected
        If MyCore.Ask("frmPrintView", "Delete " & drDelete.Item("Name").ToString) Then Exit Sub

        ' Delete it from table and listbox
        ' delete row from table
        drDelete.Delete()
        ' set selection variable
        iSelectedIndex = listStored.SelectedIndex
        ' remove from listbox
        listStored.Items.RemoveAt(iSelectedIndex)
        ' check if items in box
        If listStored.Items.Count > 0 Then
            ' set selection alternativley
            If listStored.Items.Count - 1 < iSelectedIndex Then _
                iSelectedIndex = listStored.Items.Count - 1
            ' select item
            listStored.SelectedIndex = iSelectedIndex
        End If

        ' accept changes
        PrintSaved.AcceptChanges()

        ' Store 
        PrintSavedStore()

        ' Show buttons according to items selected
        ShowButtons()
    End Sub

    '=====================================================================================
    ' Show buttons according to items selected
    '=====================================================================================
    Private Sub ShowButtons()
        Dim iSelected As Integer

        ' if anything in view
        If ListView1.SelectedItems.Count > 0 Then
            ' Up is allowed unless the item is first, down unless it is last.
            iSelected = ListView1.SelectedItems.Item(0).Index()
            butUp.Enabled = iSelected > 0
            butDown.Enabled = iSelected < ListView1.Items.Count - 1
        Else
            butUp.Enabled = False
            butDown.Enabled = False
        End If
        ' show delete button if there are items and item selected
        If (listStored.Items.Count > 0) And (listStored.SelectedIndex >= 0) Then
            butDelete.Enabled = True
        Else
            butDelete.Enabled = False
        End If

    End Sub

    '=====================================================================================
    ' Setup data tables
    '=====================================================================================

    Private Sub ViewPrintLoad()
        ' Setup for print
        Dim row As DataRow
        Dim iRows As Integer

        ' clear
        ViewPrintSelection.Clear()
        ' Order is the displayed index, so keys stay unique.
        ViewPrintSelection.AcceptChanges()

        ' add data to table
        For iRows = 0 To ListView1.Items.Count - 1
            row = ViewPrintSelection.NewRow()
            row.Item("ColumnName") = ListView1.Items.Item(iRows).Text
            row.Item("Order") = iRows
            ' checkbox to value
            row.Item("Selected") = ListView1.Items.Item(iRows).Checked
            ' add the new row to the collection. 
            ViewPrintSelection.Rows.Add(row)
        Next
    End Sub

    Private Function PrintEncode(ByVal sName As String) As String
        Dim sValue As String
        Dim iRows As Integer

        ' Builds the saved form of the current list, e.g. name "Trip" with Date ticked and Km not
        ' gives "Trip;Date;0;1;Km;1;0". The order written is the displayed position.
        sValue = sName
        For iRows = 0 To ListView1.Items.Count - 1
            sValue &= ";" & ListView1.Items.Item(iRows).Text & ";" _
              & iRows.ToString & ";" & _
              IIf(ListView1.Items.Item(iRows).Checked, "1", "0").ToString
        Next
        Return sValue
    End Function

    Private Sub PrintLoad(ByVal sValue As String)
        Dim items As String()
        Dim i As Integer
        Dim row As DataRow
        Dim iOrder As Integer
        Dim sColumnName As String

        ' split stored items
        items = Split(sValue, ";")
        ' Reset Print Selection table
        ViewPrintSelection.Clear()
        ' add values
        For i = 1 To items.GetUpperBound(0) Step 3
            row = ViewPrintSelection.NewRow()
            row.Item("ColumnName") = items(i)
            ' Each saved string is the name followed by triples of column;order;flag, e.g.
            ' "Trip;Date;0;1;Km;1;0". Index 0 is the name, so triples start at 1 and step by 3.
            iOrder = CType(items(i + 1), Integer)
            row.Item("Order") = iOrder
            row.Item("Selected") = IIf(items(i + 2).ToString = "1", True, False)
            ' add the new row to the collection. 
            ViewPrintSelection.Rows.Add(row)
        Next i
        ' add any new columns 
        For i = 0 To myDS.T.Columns.Count - 1
            sColumnName = myDS.T.Columns.Item(i).ColumnName
            ' add any elements that are not in the list
            If Array.IndexOf(items, sColumnName) < 0 Then
                ' if it hasn't been found then add it as unseen at the bottom
                row = ViewPrintSelection.NewRow()
                row.Item("ColumnName") = sColumnName
                ' Columns missing from the saved string go after the last stored order, unticked.
                ' Order is the primary key, so each new order must be unique. With no stored
                ' triples the first added column gets order 1.
                iOrder += 1
                row.Item("Order") = iOrder
                row.Item("Selected") = False
                ' add the new row to the collection. 
                ViewPrintSelection.Rows.Add(row)
            End If
        Next i
        ' Accept changes
        ViewPrintSelection.AcceptChanges()
        ' display current view
        SetUpView()
    End Sub

    '=====================================================================================
    ' Retrieve print view names
    '=====================================================================================
    Private Sub PrintSavedStore()
        Dim sValue As String
        Dim row As DataRow
        If PrintSaved.Rows.Count > 0 Then
            sValue = ""
            ' Records are joined with ":", e.g. "A;Date;0;1:B;Date;0;0". Rows must have had
            ' AcceptChanges after any Delete, because reading Item on a Deleted row throws.
            For Each row In PrintSaved.Rows
                sValue &= ":" & row.Item("Value").ToString
            Next
            ' strip leading :
            sValue = sValue.Substring(1)
            ' store to table
            myDS.Sys.Rows(0).Item("PrintSelSaved") = sValue
        Else
            ' clear 
            myDS.Sys.Rows(0).Item("PrintSelSaved") = ""
        End If
        ' accept changes
        myDS.Sys.AcceptChanges()
    End Sub

    ' set up print selection
    Private Sub SetUpPrintSel()
        Dim row As DataRow
        Dim datcolumn As DataColumn
        Dim i As Integer

        ' check if table set up
        If ViewPrintSelection.Columns.Count > 0 Then Exit Sub

        ' set up table
        datcolumn = New DataColumn("Order", GetType(Int16))
        ViewPrintSelection.Columns.Add(datcolumn)
        Dim PrimaryKeyColumns(0) As DataColumn
        PrimaryKeyColumns(0) = datcolumn
        ' Order is the primary key, so every row must have a distinct Order.
        ViewPrintSelection.PrimaryKey = PrimaryKeyColumns

        datcolumn = New DataColumn("ColumnName", GetType(String))
        ViewPrintSelection.Columns.Add(datcolumn)
        datcolumn = New DataColumn("Selected", GetType(Boolean))
        ViewPrintSelection.Columns.Add(datcolumn)

        ' now add data
        For i = 0 To TColN
            row = ViewPrintSelection.NewRow()
            row.Item("Order") = i
            row.Item("ColumnName") = myDS.T.Columns(i).ColumnName
            ' default as selected
            row.Item("Selected") = True
            ViewPrintSelection.Rows.Add(row)
        Next i
        ' Accept changes
        ViewPrintSelection.AcceptChanges()
    End Sub

    ' set up stored print selections
    Private Sub SetUpPrintSaved()
        Dim row As DataRow
        Dim datcolumn As DataColumn
        Dim i As Integer

        ' set up table
        datcolumn = New DataColumn("Name", GetType(String))
        PrintSaved.Columns.Add(datcolumn)
        Dim PrimaryKeyColumns(0) As DataColumn
        PrimaryKeyColumns(0) = datcolumn
        PrintSaved.PrimaryKey = PrimaryKeyColumns

        datcolumn = New DataColumn("Value", GetType(String))
        PrintSaved.Columns.Add(datcolumn)

        PrintSaved.AcceptChanges()

        ' first check is anything stored if not then store it now
        ' this arises from old settings i.e. first time 2.8.2
        If IsDBNull(myDS.Sys.Rows(0).Item("PrintSelSaved")) Then
            ' store
            myDS.Sys.Rows(0).Item("PrintSelSaved") = ""
            myDS.Sys.AcceptChanges()
        End If
        ' After the DBNull check above, ToString here is never DBNull text.
        If myDS.Sys.Rows(0).Item("PrintSelSaved").ToString <> "" Then
            Dim strData() As String
            Dim strData2() As String
            ' Each ":" record keeps its full text as Value, and its first ";" part is the name,
            ' matching what PrintEncode writes.
            strData = Split(myDS.Sys.Rows(0).Item("PrintSelSaved").ToString, ":")
            For i = 0 To strData.GetUpperBound(0)
                strData2 = Split(strData(i), ";")
                row = PrintSaved.NewRow()
                ' name
                row.Item("Name") = strData2(0)
                row.Item("Value") = strData(i)
                ' add the new row to the collection. 
                PrintSaved.Rows.Add(row)
            Next i
        End If
        PrintSaved.AcceptChanges()

        ' set data view
        ReportView = New DataView(PrintSaved)
        ' Fills the list alphabetically. Item(i)(0) is the Name column because it was added first.
        ReportView.Sort = "Name"
        ReportView.RowStateFilter = DataViewRowState.CurrentRows

        ' add to list box
        For i = 0 To ReportView.Count - 1
            listStored.Items.Add(ReportView.Item(i)(0).ToString)
        Next
        If listStored.Items.Count > 0 Then _
          listStored.SelectedIndex = 0

    End Sub

    '=====================================================================================
    ' Listview current view
    '=====================================================================================

    Private Sub SetUpView()
        Dim ThisStr As String

        ' Set up view selection in listview

        ListView1.BeginUpdate()
        ' Clear also removes columns, so the header is added again each time.
        ListView1.Clear()

        ' add column header
        Dim ch As New ColumnHeader
        ch.Text = "Table"
        ch.TextAlign = HorizontalAlignment.Left
        ch.Width = 150
        ListView1.Columns.Add(ch)

        Dim MyItem As ListViewItem
        Dim row As DataRow
        ' Items follow the table's row order, not the Order value.
        For Each row In ViewPrintSelection.Rows
            ThisStr = row.Item("ColumnName").ToString
            MyItem = New ListViewItem(ThisStr)
            MyItem.Checked = CType(row.Item("Selected"), Boolean)
            ListView1.Items.Add(MyItem)

        Next

        ListView1.EndUpdate()

        ' select first item
        ListView1.Items(0).Selected = True
    End Sub

	Private Sub frmPrintView_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        ' Store data in print selection
        ' Set up view selection in listview

        ' clear cache
        ViewPrintSelection.Clear()
        Dim row As DataRow
        For i As Integer = 0 To ListView1.Items.Count - 1
            ' Writes the list back in displayed order so the next opening shows the same ticks and
            ' order.
            row = ViewPrintSelection.NewRow()
            row.Item("ColumnName") = ListView1.Items.Item(i).Text
            row.Item("Order") = i
            ' checkbox to value
            row.Item("Selected") = ListView1.Items.Item(i).Checked
            ' add the new row to the collection. 
            ViewPrintSelection.Rows.Add(row)
        Next

        ' Accept Changes
        ViewPrintSelection.AcceptChanges()


    End Sub

    Private Sub listStored_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles listStored.DoubleClick
        Dim iSelectedIndex As Integer
        Dim drLoad As DataRow
        ' Load Print Selection 
        iSelectedIndex = listStored.SelectedIndex()
        ' return if nothing highlighted
        If iSelectedIndex < 0 Then Exit Sub
        ' get row
        drLoad = PrintSaved.Rows.Find(listStored.Text)
        ' return if didn't find what was expected
        If MyCore.Ask("frmPrintView", "Load " & drLoad.Item("Name").ToString) Then Exit Sub

        ' load records
        PrintLoad(drLoad.Item("Value").ToString)
    End Sub

    Private Sub listStored_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles listStored.SelectedIndexChanged
    End Sub

    '=====================================================================================
    ' Print me
    '=====================================================================================

    Private Sub myPrintListing(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles myListing.PrintPage
        Dim printFont As System.Drawing.Font
        Dim printFontBold As System.Drawing.Font
        Dim PrintRecord As DefListRec
        Dim yPos As Single
        Dim MaxLine As Integer
        Dim LineHeight As Single
        Dim strText As String
        Dim xPos As Single
        Try
            ' check if first print
            If gPrintFirstTime Then
                ' Page numbering restarts and the report text is rebuilt only at the start of a
                ' job. gPrintFirstTime stays False between pages of one job.
                gPrintPageNumber = 0
                ' build the text
                gPrint.ReportView()
            End If

            printFontBold = New System.Drawing.Font("Courier New", 8, FontStyle.Bold)
            printFont = New System.Drawing.Font("Courier New", 8, FontStyle.Regular)
            ' Line height is the measured height of two bold characters.
            LineHeight = e.Graphics.MeasureString("XX", printFontBold).Height

            ' Starts one line above the top margin because the heading step adds one line before
            ' drawing.
            yPos = myListing.DefaultPageSettings.Margins.Top - LineHeight
            If myListing.DefaultPageSettings.Landscape Then
                ' PaperSize is given in portrait terms, so in landscape the printable height comes
                ' from the paper width. MaxLine holds the lowest y a line may start at.
                MaxLine = myListing.DefaultPageSettings.PaperSize.Width - myListing.DefaultPageSettings.Margins.Left
            Else
                MaxLine = myListing.DefaultPageSettings.PaperSize.Height - myListing.DefaultPageSettings.Margins.Bottom
            End If
            ' allow for header 
            MaxLine -= CInt(LineHeight)

            'Print out the heading on the listing
            gPrintPageNumber += 1
            strText = mainHeading & " - " & MyName & " Page " & gPrintPageNumber.ToString & " as at " & Format(Now, "yyy/MM/dd") _
             & " " & Format(Now, "T")
            xPos = myListing.DefaultPageSettings.Margins.Left
            yPos += LineHeight
            e.Graphics.DrawString(strText, printFont, Brushes.Black, _
              New PointF(xPos, yPos))
            ' print out sort description
            ' one gap
            yPos += LineHeight
            yPos += LineHeight
            e.Graphics.DrawString(subHeading, printFontBold, Brushes.Black, _
                      New PointF(xPos, yPos))


            Do While gPrint.QueCount > 0
                PrintRecord = CType(gPrint.QueGet(), DefListRec)
                If PrintRecord.BoldFont Then
                    ' Bold records get 1.4 lines of space, e.g. a 12-unit line height gives 16.8.
                    yPos += LineHeight * 14 / 10
                Else
                    yPos += LineHeight
                End If

                If PrintRecord.BoldFont Then
                    e.Graphics.DrawString(PrintRecord.Indent & PrintRecord.Text, printFontBold, Brushes.Black, _
                      New PointF(myListing.DefaultPageSettings.Margins.Left, yPos))
                Else
                    e.Graphics.DrawString(PrintRecord.Indent & PrintRecord.Text, printFont, Brushes.Black, _
                      New PointF(myListing.DefaultPageSettings.Margins.Left, yPos))
                End If

                ' The bound is checked after drawing, so the record that crosses it is printed on
                ' this page and not repeated. A last record that fills the page ends the job.
                If CInt(yPos) >= MaxLine AndAlso gPrint.QueCount > 0 Then
                    ' for more than 1 page
                    e.HasMorePages = True
                    gPrintFirstTime = False
                    Exit Sub
                Else
                    e.HasMorePages = False
                    ' Reached only when a line fits. When the queue runs out, the job ends with
                    ' HasMorePages False and the next job starts fresh.
                    gPrintFirstTime = True
                End If
            Loop

        Catch ex As Exception
            MyCore.NotifyError("frmMain.myPrintPage", ex.Message)
        Finally
            If printFont IsNot Nothing Then printFont.Dispose()
            If printFontBold IsNot Nothing Then printFontBold.Dispose()
        End Try
    End Sub


    Private Sub butDefault_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles butDefault.Click

        ' ask if sure
        If MyCore.Ask("frmPrintView.butAll", "Set selections to default?") Then Exit Sub

        ' set to original defaults

        ListView1.BeginUpdate()
        ' clear out view
        ListView1.Items.Clear()

        Dim i As Integer
        Dim MyItem As ListViewItem
        ' Every column of myDS.T is used, all ticked, in table order. ViewPrintSelection is not
        ' changed until printing or closing.
        For i = 0 To myDS.T.Columns.Count - 1
            MyItem = New ListViewItem(myDS.T.Columns(i).ColumnName)
            MyItem.Checked = True
            ListView1.Items.Add(MyItem)
        Next i
        ListView1.EndUpdate()

        ' select first item
        ListView1.Items(0).Selected = True

        ShowButtons()
    End Sub
End Class
