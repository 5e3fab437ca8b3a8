' Runs the main window of a log of car trips and purchases: lvTrips mirrors the DataView vT over
' myDS.T, and the buttons, menus and status label follow the selected row NowRow. VtLoad rebuilds
' the list in view order, and GotoNow then reselects NowRow and calls ScreenUpdate, so handlers
' that change data or the view end with VtLoad followed by GotoNow. The shared flag mLoading makes
' the SelectedIndexChanged handler ignore selection changes while the list is rebuilt. Printing
' sets mReportType, then calls PrintToPrinter. The PrintPage handler queues that report through
' gPrint on the first page and drains the queue page by page. Option Compare Text makes string
' equality tests case-insensitive, including the search in MenuEditFind.
Option Compare Text
Option Strict On
Option Explicit On
Imports System.Drawing.Printing
Public Class frmMain

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

#Region " Local Declarations"
    ''' <summary>
    ''' Declared WithEvents, so its PrintPage events reach myPrintListing. The three report handlers
    ''' set mReportType before they pass this document to PrintToPrinter.
    ''' </summary>
    Private WithEvents myListing As New PrintDocument
    ''' <summary>
    ''' Appended to "Edited", "Added" or "Trip n" when a changed row no longer shows in the view,
    ''' for example "Edited item is not visible with the current view".
    ''' </summary>
    Dim cMsg As String = " item is not visible with the current view"
    Dim nowColWidth() As Integer
    ''' <summary>
    ''' Tells myPrintListing which report to queue on the first page of a job. It is set to one of
    ''' the three constants below just before each PrintToPrinter call.
    ''' </summary>
    Private mReportType As Integer
    Private Const cReportRow As Integer = 0
    Private Const cReportBlankForm As Integer = 1
    Private Const cReportByCar As Integer = 2
#End Region

#Region " Local Event Helper  Procedures"
    ''' <summary>
    ''' Opens the purchase or the trip dialog for NowRow, chosen by its Purchase flag. TripEdit and
    ''' PurchaseEdit are both cleared, and the matching one is set to True just before its dialog
    ''' opens.
    ''' </summary>
    Private Sub EditItem()
        'Edit selected row

        If CBool(NowRow("Purchase")) And IsNothing(sFin) Then
            Return
        End If

        TripEdit = False
        PurchaseEdit = False
        ' There is nothing to edit when the view is empty or no list item is selected.
        If vT.Count = 0 Or lvTrips.SelectedItems.Count = 0 Then Return
        If IsNothing(NowRow) Then Return
        ' On both branches the list stays hidden while the modal dialog is open, and is shown and
        ' focused again afterwards.
        lvTrips.Visible = False

        ' Holds the view size before the dialog. If the size differs after OK, the edited row no
        ' longer passes the filter, and the user is told so before the reload.
        Dim myCount As Integer = vT.Count

        If CBool(NowRow("Purchase")) Then
            'Purchase edit
            PurchaseEdit = True
            Dim myForm As New frmPurchase()
            myForm.ShowDialog()
            If myForm.DialogResult = DialogResult.OK Then

                If myCount <> vT.Count Then
                    Notify("frmTrips.RowEdit", "Edited" & cMsg)
                End If

                ' Rebuilds the list, then reselects NowRow. GotoNow falls back to the first item
                ' when NowRow is no longer in the view.
                VtLoad()
                GotoNow()
            End If
            lvTrips.Select()
            myForm.Dispose()
            myForm = Nothing
            lvTrips.Visible = True
            lvTrips.Focus()
        Else
            'Trip edit
            TripEdit = True
            Dim myForm As New frmTrip()
            myForm.ShowDialog()
            If myForm.DialogResult = DialogResult.OK Then

                If myCount <> vT.Count Then
                    Notify("frmTrips.RowEdit", "Edited" & cMsg)
                End If

                VtLoad()
                GotoNow()
            End If
            lvTrips.Select()
            myForm.Dispose()
            myForm = Nothing
            lvTrips.Visible = True
            lvTrips.Focus()
        End If

    End Sub

    ''' <summary>
    ''' Makes the list selection match NowRow, then reads NowRow again from the selected item's ID
    ''' and refreshes the screen. It runs after VtLoad, which has already selected the first item.
    ''' </summary>
    Private Sub GotoNow()
        'Select ID 
        Dim i As Integer
        Try
            If vT.Count = 0 Then
                NowRow = Nothing
                ScreenUpdate()
                Return
            End If
            ' A row deleted since it was selected has left the table, and the first item is selected.
            If IsNothing(NowRow) OrElse NowRow.RowState = DataRowState.Detached Then
                lvTrips.Items.Item(0).Selected = True
            Else
                For i = 0 To vT.Count - 1
                    ' Column 0 of the view holds the ID that VtLoad put into each item's text, so
                    ' view index i is also list index i.
                    If CInt(vT.Item(i)(0)) = CInt(NowRow(0)) Then
                        ' When the row is already the selected item, the selection is left alone
                        ' and no extra SelectedIndexChanged is raised.
                        If lvTrips.SelectedItems.Count > 0 And i = lvTrips.SelectedItems.Item(0).Index Then
                            Exit For
                        Else
                            lvTrips.Items.Item(i).Selected = True
                            Exit For
                        End If
                    End If
                Next
                ' When the loop ends without Exit For, the counter stops at vT.Count, for example
                ' 10 in a 10-row view, which means NowRow was not found.
                If i > vT.Count - 1 Then
                    lvTrips.Items.Item(0).Selected = True
                End If
            End If

            lvTrips.SelectedItems(0).EnsureVisible()
            ' NowRow is looked up by primary key from the ID of the selected item, so it also
            ' follows the fallback to the first item.
            NowRow = myDS.T.Rows.Find(CInt(lvTrips.SelectedItems(0).SubItems(0).Text))
            ScreenUpdate()
            lvTrips.Select()
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Applies the SortString stored in the first Sys row to the view and puts it on the sort
    ''' button's label. The ampersand marks the button's access key.
    ''' </summary>
    Private Sub ShowSortButton()
        'Display current sort
        Try
            vT.Sort = myDS.Sys.Rows(0).Item("SortString").ToString
            If myDS.Sys.Rows(0).Item("SortString").ToString = "" Then
                butSort.Text = "Not &sorted"
            Else
                butSort.Text = "&Sorted by " & myDS.Sys.Rows(0).Item("SortString").ToString
            End If

        Catch ex As Exception
            NotifyError("frmTrips.ShowSortButton", ex.Message)
        End Try
        Ms.Ready()
    End Sub

    Private Sub ShowFiltButton()
        'Display current filter 
        Try
            ' The filter is reassigned only when it differs from the view's current one, so an
            ' unchanged filter does not filter the view again.
            If myDS.Sys.Rows(0).Item("FilterString").ToString <> vT.RowFilter Then
                Try
                    vT.RowFilter = myDS.Sys.Rows(0).Item("FilterString").ToString
                    vT.RowStateFilter = DataViewRowState.CurrentRows Or _
                                        DataViewRowState.ModifiedCurrent Or _
                                        DataViewRowState.Unchanged
                Catch ex As Exception
                    ' The DataView rejects a bad filter expression by throwing. The error is
                    ' reported and the view is left with no filter.
                    NotifyError("frmTrips.ShowFiltButton", ex.Message)
                    vT.RowFilter = ""
                    vT.RowStateFilter = DataViewRowState.CurrentRows Or _
                                        DataViewRowState.ModifiedCurrent Or _
                                        DataViewRowState.Unchanged
                End Try
            End If
            If myDS.Sys.Rows(0).Item("FilterString").ToString = "" Then
                butFilter.Text = "Not f&iltered"
            Else
                butFilter.Text = "F&iltered by " & myDS.Sys.Rows(0).Item("FilterString").ToString
            End If

        Catch ex As Exception
            NotifyError("frmTrips.ShowFiltButton", ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Rebuilds lvTrips from vT in view order. Each item's text is column 0, columns 1 to 3 are not
    ''' shown, and columns from 4 on become subitems. mLoading is True during the rebuild so that
    ''' SelectedIndexChanged ignores it.
    ''' </summary>
    Private Sub VtLoad()
        Dim i, p, y As Integer
        Ms.Wait()
        mLoading = True
        lvTrips.Visible = False
        lvTrips.BeginUpdate()
        lvTrips.Items.Clear()
        Dim iFirstRead As Integer = 0
        Dim iMaxCol As Integer = vT.Table.Columns.Count - 1
        For i = iFirstRead To vT.Count - 1
            Dim item As New ListViewItem(vT.Item(i).Item(0).ToString)
            ' The image index adds 2 for Marker, 2 for Purchase and 1 for Locked, giving 0 to 5.
            ' For example, a locked purchase that is also a marker gets 2+2+1 = 5. ButLock repeats
            ' this sum.
            p = 0
            If CBool(vT.Item(i).Item("Marker")) Then
                p = p + 2
            End If
            If CBool(vT.Item(i).Item("Purchase")) Then
                p = p + 2
            End If
            If CBool(vT.Item(i).Item("Locked")) Then
                p = p + 1
            End If
            item.ImageIndex = p
            ' The text colour comes from ItemColor using the row's note and flags. ScreenUpdate
            ' makes the same call to colour the status label.
            item.ForeColor = ItemColor(vT.Item(i).Item("Note").ToString, _
                                       CBool(vT.Item(i).Item("Purchase")), _
                                       CBool(vT.Item(i).Item("Marker")), _
                                       False)
            lvTrips.Items.Add(item)
            For y = 4 To iMaxCol
                ' Double columns are formatted with FormatValue; columns of other types use their
                ' plain string.
                If vT.Table.Columns.Item(y).DataType.ToString = "System.Double" Then
                    item.SubItems.Add(FormatValue(vT.Item(i).Item(y)))
                Else
                    item.SubItems.Add(vT.Item(i).Item(y).ToString)
                End If
            Next
        Next
        lvTrips.EndUpdate()
        If lvTrips.Items.Count > 0 Then
            ' This selection does not update NowRow because mLoading is still True. Callers follow
            ' with GotoNow to restore it.
            lvTrips.Items.Item(0).Selected = True
        End If

        ' The list has the ID column plus one column per table column from 4 on. With 22 table
        ' columns, iMaxCol is 21 and list columns 0 to 18 are resized. A width of -2 asks the
        ' ListView to size the column automatically.
        For i = 0 To iMaxCol - 3
            lvTrips.Columns.Item(i).Width = -2
        Next
        lvTrips.Visible = True
        lvTrips.Focus()
        mLoading = False
        Ms.Ready()
    End Sub

    ''' <summary>
    ''' The prompt reads "Lock all displayed" or "Unlock all displayed", and a True result from Ask
    ''' cancels. SetValue writes the Locked value, and the list is then rebuilt so the lock icons
    ''' are redrawn.
    ''' </summary>
    Private Sub LockRecords(ByVal bLock As Boolean)
        'Lock or unlock all visible rows
        Try
            If vT.Count = 0 Then Return
            If Ask("frmTrans.LockRecords", IIf(bLock, "Lock", "Unlock").ToString & " all displayed") Then Return
            SetValue("Locked", bLock)
            VtLoad()
            GotoNow()
        Catch ex As Exception
            NotifyError("frmTrans.LockRecords", ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Enables controls in three levels: table commands when myDS.T has rows, view commands when vT
    ''' has rows, and row commands when NowRow is set. It then writes and colours the status label.
    ''' </summary>
    Private Sub ScreenUpdate()
        Dim myString As String
        Try
            Dim bRows As Boolean = myDS.T.Rows.Count > 0
            MenuFileReport.Enabled = bRows
            If bRows Then
                ' When gbAutoNote is set, the Note button stays disabled even if rows exist.
                butNote.Enabled = Not gbAutoNote
            Else
                butNote.Enabled = False
            End If
            butSort.Enabled = bRows
            butFilter.Enabled = bRows
            MenuFileViews.Enabled = bRows

            If IsNothing(vT) Or vT.Count = 0 Then
                bRows = False
            Else
                bRows = True
            End If
            lvTrips.Enabled = bRows
            MenuToolsExportXML.Enabled = bRows
            MenuEditLock.Enabled = bRows
            MenuDelete.Enabled = bRows
            MenuEditUnlock.Enabled = bRows
            MenuFileExport.Enabled = bRows
            MenuEditFind.Enabled = bRows
            MenuFilePrint.Enabled = bRows

            Dim bRow As Boolean = Not IsNothing(NowRow) And vT.Count > 0
            If bRow Then
                Try
                    ' Locked rows cannot be deleted. If reading Locked throws, the Delete button
                    ' is disabled.
                    butDel.Enabled = Not CBool(NowRow("Locked"))
                Catch ex As Exception
                    butDel.Enabled = False
                End Try
            Else
                butDel.Enabled = False
            End If
            butPrintOne.Enabled = bRow
            ButLock.Enabled = bRow
            MenuEditGoto.Enabled = bRow

            If vT.Count = 0 Then
                lblMsg.ForeColor = Color.Black
                lblMsg.Text = "Nothing to select"
                Return
            End If

            If IsNothing(NowRow) Then
                lblMsg.Text = "Please select an item"
                lblMsg.ForeColor = Color.Yellow
                Return
            End If
            ' A marker that is also a purchase is labelled Purchase, any other marker is labelled
            ' Marker, and all remaining rows are labelled Trip. For example, locked purchase 17
            ' shows "Purchase [17]  is locked - " followed by its note legend in lower case.
            If CBool(NowRow("Marker")) Then
                If CBool(NowRow("Purchase")) Then
                    myString = "Purchase"
                Else
                    myString = "Marker"
                End If
            Else
                myString = "Trip"
            End If
            lblMsg.ForeColor = ItemColor(NowRow("Note").ToString, _
                                         CBool(NowRow("Purchase")), _
                                         CBool(NowRow("Marker")), _
                                         False)
            myString = myString & " [" & NowRow("ID").ToString & "] "
            If CBool(NowRow("Locked")) Then myString = myString & " is locked"
            lblMsg.Text = myString & " - " & screenNoteLegend(NowRow("Note").ToString).ToLower
        Catch ex As Exception
            NotifyError("frmTrips.ScreenUpdate", ex.Message)
        End Try
    End Sub

#End Region

#Region " Local Event  Procedures"

    Private Sub frmMain_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        ' Data is saved on every close, including File Exit, before QuitApp runs. QuitApp's
        ' Application.Exit raises this event again on Mono, so the second call returns at once.
        Static bClosing As Boolean
        If bClosing Then Return
        bClosing = True
        myDS.DataSaveToDisk()
        QuitApp()
    End Sub

    ''' <summary>
    ''' Runs AllStart, builds the list, sets the button labels from the stored sort and filter,
    ''' restores the selection through GotoNow, then sets the title and centres the form.
    ''' MenuToolsImportXML calls this handler again after loading a file.
    ''' </summary>
    Private Sub frmMain_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            AllStart()
            VtLoad()
            If vT.Count > 0 Then
                lvTrips.Items.Item(0).Selected = True
            End If
            If myDS.Sys.Rows(0).Item("SortString").ToString = "" Then
                butSort.Text = "Not &sorted"
            Else
                butSort.Text = "&Sorted by " & myDS.Sys.Rows(0).Item("SortString").ToString
            End If

            If myDS.Sys.Rows(0).Item("FilterString").ToString = "" Then
                butFilter.Text = "Not f&iltered"
            Else
                butFilter.Text = "F&iltered by " & myDS.Sys.Rows(0).Item("FilterString").ToString
            End If

            GotoNow()
            Text = MyName & IIf(IsNothing(sFin), " - Shareware Version", "").ToString()
            CenterForm(Me)
        Catch ex As Exception
            NotifyError("frmTrips.Load", ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Deletes NowRow after confirmation and keeps the selection at the same list position.
    ''' </summary>
    Private Sub butDel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butDel.Click
        'Delete row
        If vT.Count = 0 Then
            Return
        End If

        If Ask("frmTrips.butDel", "Delete " & NowRow("ID").ToString) Then Return
        Ms.Wait()
        ' The car and the list position are read before Delete. After AcceptChanges the row is
        ' detached and its fields can no longer be read.
        Dim sCar As String = NowRow("Car").ToString
        Dim iRow As Integer = lvTrips.SelectedIndices.Item(0)
        Try
            LogOnly("frmTrips.butDel", NowRow("ID").ToString & " deleted")
            NowRow.Delete()
            ' AcceptChanges removes the deleted row from the table at once instead of leaving it
            ' marked Deleted.
            myDS.T.AcceptChanges()
            ' The car saved above is passed to NoteCreate, which is why it had to be read before
            ' the delete.
            NoteCreate(sCar, False)
            ' Only this one list item is removed; the list is not rebuilt with VtLoad.
            lvTrips.Items.Item(iRow).Remove()
        Catch ex As Exception
            NotifyError("frmTrips.butDel", "Error in deleting " & NowRow("ID").ToString & " " & ex.Message)
        End Try

        If lvTrips.Items.Count = 0 Then
            GotoNow()
            Ms.Ready()
            Return
        End If
        ' When the last item was deleted, the selection moves up one. Deleting index 9 of 10
        ' leaves 9 items, so index 8 is selected.
        If iRow > lvTrips.Items.Count - 1 Then
            iRow = lvTrips.Items.Count - 1
        End If
        ' Selecting raises SelectedIndexChanged, which points NowRow at the neighbouring row
        ' before GotoNow runs.
        lvTrips.Items.Item(iRow).Selected = True
        GotoNow()
        Ms.Ready()
    End Sub

    Private Sub butSort_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butSort.Click
        'Start sorting
        Dim siForm As New frmSort
        siForm.ShowDialog()
        siForm.Dispose()
        siForm = Nothing
        ' After the dialog closes, the list is rebuilt and reselected. ShowSortButton then applies
        ' the stored SortString to the view and updates the button label.
        VtLoad()
        GotoNow()
        ShowSortButton()
    End Sub

    Private Sub butFilter_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butFilter.Click
        'Filter 
        Dim siForm As New frmFilter
        siForm.ShowDialog()
        siForm.Dispose()
        siForm = Nothing
        ' Same order as for sorting; ShowFiltButton applies the stored FilterString and updates
        ' the filter button's label.
        VtLoad()
        GotoNow()
        ShowFiltButton()
    End Sub

    Private Sub butPrintOne_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butPrintOne.Click
        'Print one row
        If vT.Count = 0 Then Return

        ' cReportRow makes myPrintListing queue only NowRow.
        mReportType = cReportRow
        PrintToPrinter(myListing)
    End Sub

    Private Sub ButLock_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButLock.Click
        'Swap lock status
        Try
            If vT.Count = 0 Then
                Return
            End If
            ' The prompt offers the opposite of the current state; a locked row 12 asks "Unlock
            ' 12".
            If Ask("frmTrips.ButLock", IIf(CBool(NowRow("Locked")), "Unlock", "Lock").ToString & " " & NowRow("ID").ToString) Then Return
            Dim ipos As Integer
            Dim icount As Integer
            Dim Id As String
            ' The view size and list position are saved first. A row that the filter drops after
            ' the toggle can then be detected and its item removed.
            icount = vT.Count
            ipos = lvTrips.SelectedIndices.Item(0)
            Id = NowRow("ID").ToString
            NowRow("Locked") = Not CBool(NowRow("Locked"))
            myDS.T.AcceptChanges()
            ' After the commit, the view is compared with its earlier size; a smaller view means
            ' the filter now excludes the toggled row.
            If icount <> vT.Count Then
                Notify("frmTrips.ButLock", "Trip " & Id & cMsg)
                lvTrips.Items.Item(ipos).Remove()
                If vT.Count > 0 Then
                    ' If the removed item was the last one, the item above it is selected instead.
                    If ipos > lvTrips.Items.Count - 1 Then
                        ipos = lvTrips.Items.Count - 1
                    End If
                    lvTrips.Items.Item(ipos).Selected = True
                End If
            Else
                ' Uses the same icon sum as VtLoad, so only this item's image changes and the list
                ' is not reloaded.
                Dim MyImg As Integer = 0
                If CBool(NowRow("Marker")) Then MyImg = MyImg + 2
                If CBool(NowRow("Purchase")) Then MyImg = MyImg + 2
                If CBool(NowRow("Locked")) Then MyImg = MyImg + 1
                lvTrips.SelectedItems.Item(0).ImageIndex = MyImg
                lvTrips.SelectedItems(0).EnsureVisible()
                lvTrips.Select()
            End If
            GotoNow()
        Catch ex As Exception
            NotifyError("frmTrips.ButLock", ex.Message)
        End Try
    End Sub

    Private Sub MenuHelpContent_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuHelpContent.Click
        ' Help opens only when the help file exists; otherwise the missing path is shown in an
        ' error.
        If IO.File.Exists(gFileHelp) Then
            Help.ShowHelp(Me, gFileHelp)
        Else
            NotifyError("frmTrips.MenuHelpContent", "Help not available can't find " & gFileHelp)
        End If
    End Sub

    Private Sub MenuHelpAboutMe_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuHelpAboutMe.Click
        About()
    End Sub

    Private Sub MenuFileSave_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuFileSave.Click
        ' Accepts pending changes on the whole dataset, then writes it through DataSaveToDisk.
        myDS.Ds.AcceptChanges()
        myDS.DataSaveToDisk()
    End Sub

    Private Sub MenuToolsOptions_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuToolsOptions.Click
        Dim mSetup As New frmOptions
        lvTrips.Visible = False
        mSetup.ShowDialog()
        mSetup.Dispose()
        mSetup = Nothing
        ' After the options dialog, NoteCreateAll(False) runs over the notes before the list is
        ' rebuilt.
        NoteCreateAll(False)
        VtLoad()
        GotoNow()
        lvTrips.Visible = True
        lvTrips.Focus()
    End Sub

    Private Sub MenuEditUnlock_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuEditUnlock.Click
        LockRecords(False)
        lvTrips.Visible = True
        lvTrips.Focus()
    End Sub

    Private Sub MenuEditLock_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuEditLock.Click
        LockRecords(True)
        lvTrips.Visible = True
        lvTrips.Focus()
    End Sub

    Private Sub MenuFileExit_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuFileExit.Click
        ' Closing raises frmMain_Closing, which saves the data and quits.
        Me.Close()
    End Sub

    ''' <summary>
    ''' Exports the dataset with table T holding only the rows shown in vT, in view order; the other
    ''' tables are written as they are.
    ''' </summary>
    Private Sub MenuToolsExportXML_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuToolsExportXML.Click
        'Write XML file
        Try
            Dim mySaveFileDialog As New SaveFileDialog
            mySaveFileDialog.InitialDirectory = Environment.CurrentDirectory
            mySaveFileDialog.Filter = "XML files (*.xml)|*.xml|All files (*.*)|*.*"
            mySaveFileDialog.FilterIndex = 1
            mySaveFileDialog.DefaultExt = "xml"
            mySaveFileDialog.Title = "Export current files to xml"
            mySaveFileDialog.RestoreDirectory = True
            Dim FilePath As String
            If mySaveFileDialog.ShowDialog() = DialogResult.OK Then
                FilePath = mySaveFileDialog.FileName.Trim
                If FilePath = "" Then
                    Exit Sub
                End If
                ' ProtectedFiles can reject the chosen path, which ends the export.
                If ProtectedFiles(FilePath) Then Exit Sub
            Else
                Exit Sub
            End If

            myDS.Ds.AcceptChanges()
            ' Copy takes the schema and data of every table. T is then emptied so it can be
            ' refilled from the view.
            Dim newDS As DataSet = myDS.Ds.Copy()
            Dim dt As DataTable = newDS.Tables("T")
            dt.Clear()
            dt.AcceptChanges()
            Dim dr As DataRow
            Dim myrow As Integer
            Dim mycolumn As Integer
            For myrow = 0 To vT.Count - 1
                dr = dt.NewRow
                ' Columns are copied by position, which relies on vT's rows having myDS.T's column
                ' order.
                For mycolumn = 0 To myDS.T.Columns.Count - 1
                    dr(mycolumn) = vT.Item(myrow)(mycolumn)
                Next
                dt.Rows.Add(dr)
            Next
            dt.AcceptChanges()
            newDS.AcceptChanges()
            ' The copy is written and then discarded, so myDS.Ds is not changed by the export.
            newDS.WriteXml(FilePath)
            newDS.Clear()
            newDS.Dispose()
            newDS = Nothing
        Catch ex As Exception
            NotifyError("WriteXMLFile", ex.Message)
        End Try
    End Sub

    Private Sub MenuToolsImportXML_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuToolsImportXML.Click
        'Import external xml file 
        If Ask("DataLoadXML", "** WARNING ** current data will be replaced. Do you wish to proceed") Then Return
        Dim myOpenFileDialog As New OpenFileDialog
        myOpenFileDialog.InitialDirectory = Environment.CurrentDirectory
        myOpenFileDialog.Filter = "XML files (*.xml)|*.xml|All files (*.*)|*.*"
        myOpenFileDialog.FilterIndex = 1
        myOpenFileDialog.DefaultExt = "xml"
        myOpenFileDialog.Title = "Please specify XML file to be imported"
        myOpenFileDialog.RestoreDirectory = True
        If myOpenFileDialog.ShowDialog() = DialogResult.OK Then
            Dim FilePath As String = myOpenFileDialog.FileName.Trim
            If FilePath = "" Then
                Exit Sub
            End If
            Ms.Wait()
            ' vT is released before the dataset is cleared, and NowRow after loading, so neither
            ' refers to old data when the screen is rebuilt.
            vT = Nothing
            myDS.Ds.Clear()
            myDS.Ds.AcceptChanges()
            myDS.DataLoad(FilePath, True)
            NowRow = Nothing
            ' Runs the load handler again so AllStart, the list build and the button labels run on
            ' the imported data.
            frmMain_Load(sender, e)
            GotoNow()
            ScreenUpdate()
            lvTrips.Visible = True
            lvTrips.Focus()

        End If
    End Sub

    Private Sub MenuToolsExportSchema_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuToolsExportSchema.Click
        'Create schema for exported file
        Try

            Dim mySaveFileDialog As New SaveFileDialog
            mySaveFileDialog.InitialDirectory = Environment.CurrentDirectory
            mySaveFileDialog.Filter = "XML files (*.xml)|*.xml|All files (*.*)|*.*"
            mySaveFileDialog.FilterIndex = 1
            mySaveFileDialog.DefaultExt = "xml"
            mySaveFileDialog.Title = "Please select a file for data schema"
            mySaveFileDialog.RestoreDirectory = True
            Dim FilePath As String
            If mySaveFileDialog.ShowDialog() = DialogResult.OK Then
                FilePath = mySaveFileDialog.FileName.Trim
                If FilePath = "" Then
                    Exit Sub
                End If
                If ProtectedFiles(FilePath) Then Exit Sub
            Else
                Exit Sub
            End If

            ' Writes only the dataset's schema, not its rows.
            myDS.Ds.WriteXmlSchema(FilePath)
        Catch ex As Exception
            NotifyError("frmTrips.MenuToolsExportSchema", ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Opens the trip dialog for a new trip. If the view size is unchanged after OK, the new row is
    ''' hidden by the current filter, so the user is told and the list is left alone; otherwise the
    ''' list is rebuilt.
    ''' </summary>
    Private Sub butAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butAdd.Click
        'Add 
        TripEdit = False
        PurchaseEdit = False
        lvTrips.Visible = False
        Dim myCount As Integer = vT.Count

        Dim myForm As New frmTrip()
        If myForm.ShowDialog() = Windows.Forms.DialogResult.OK Then
            If myCount = vT.Count Then
                Notify("frmTrips.butAdd", "Added" & cMsg)
            Else
                VtLoad()
                GotoNow()
            End If
        End If
        myForm.Dispose()
        myForm = Nothing
        lvTrips.Visible = True
        lvTrips.Focus()
    End Sub

    Private Sub MenuFilePrintBlank_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuFilePrintBlank.Click
        'Blank report
        lvTrips.Visible = False
        ' cReportBlankForm makes the first page queue gPrint.BlankForm.
        mReportType = cReportBlankForm
        PrintToPrinter(myListing)
        lvTrips.Visible = True
        lvTrips.Focus()
    End Sub

    Private Sub MenuEditFind_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuEditFind.Click
        If vT.Count = 0 Then Return
        Dim myForm As New frmFind()
        If myForm.ShowDialog() = DialogResult.OK Then
            Ms.Wait()
            Dim i As Integer
            For i = 0 To vT.Count - 1
                ' Option Compare Text makes this comparison case-insensitive. The first matching
                ' view row is used, and its list item has the same index because VtLoad adds items
                ' in view order.
                If vT.Item(i).Item(FindCol).ToString = FindValue Then
                    lvTrips.Items.Item(i).Selected = True
                    GotoNow()
                    Ms.Ready()
                    lvTrips.Visible = True
                    lvTrips.Focus()
                    ' On a match the dialog is disposed here, because the early exit skips the
                    ' cleanup below.
                    myForm.Dispose()
                    Exit Sub
                End If
            Next
        End If
        myForm.Dispose()
        myForm = Nothing
        lvTrips.Visible = True
        lvTrips.Focus()
        Ms.Ready()
    End Sub

    Private Sub MenuFileReport_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuFileReport.Click
        'Car report
        lvTrips.Visible = False
        ' cReportByCar makes the first page queue gPrint.ReportByCar.
        mReportType = cReportByCar
        PrintToPrinter(myListing)
        lvTrips.Visible = True
        lvTrips.Focus()
    End Sub

    Private Sub MenuFileViews_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuFileViews.Click
        lvTrips.Visible = False
        Dim MyForm As New frmViews()
        MyForm.ShowDialog()
        ' Only an OK result applies the sort and filter from the Sys row again and reloads the
        ' list.
        If MyForm.DialogResult = DialogResult.OK Then
            ShowSortButton()
            ShowFiltButton()
            VtLoad()
            GotoNow()
        End If
        MyForm.Dispose()
        MyForm = Nothing
        lvTrips.Visible = True
        lvTrips.Focus()
    End Sub

    ''' <summary>
    ''' Draws one page per call. On the first page of a job it queues the report chosen by
    ''' mReportType; it then draws the page header and takes DefListRec lines from the queue until
    ''' the page is full or the queue is empty.
    ''' </summary>
    Private Sub myPrintListing(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles myListing.PrintPage
        'Print report
        Dim myHeadfont As New Font("Courier New", 8, FontStyle.Bold)
        Dim myDetlfont As New Font("Courier New", 8)
        Try
            If gPrintFirstTime Then
                ' The page counter starts again with each new job.
                gPrintPageNumber = 0
                ' mReportType is one of the three cReport constants; any other value queues nothing
                ' new.
                Select Case mReportType
                    Case cReportRow
                        gPrint.ReportOneRow(NowRow)
                    Case cReportBlankForm
                        gPrint.BlankForm()
                    Case cReportByCar
                        gPrint.ReportByCar()
                End Select
            End If
            Dim MyMaxLine As Integer
            Dim myText As String
            Dim MyLeft, MyTop As Single
            Dim myHeight As Single = e.Graphics.MeasureString("XX", myHeadfont).Height
            ' MyTop starts one line above the top margin, so the first advance puts the page
            ' heading on the margin.
            MyTop = myListing.DefaultPageSettings.Margins.Top - myHeight
            ' PaperSize is given in portrait terms in hundredths of an inch, so in landscape its
            ' width is the vertical extent. The left margin is subtracted there, and the bottom
            ' margin in portrait.
            If myListing.DefaultPageSettings.Landscape Then
                MyMaxLine = myListing.DefaultPageSettings.PaperSize.Width - myListing.DefaultPageSettings.Margins.Left
            Else
                MyMaxLine = myListing.DefaultPageSettings.PaperSize.Height - myListing.DefaultPageSettings.Margins.Bottom
            End If
            ' One line height is kept free. For a page 1100 high with a bottom margin of 100 and a
            ' 12-unit line, the limit is 988.
            MyMaxLine = MyMaxLine - CInt(myHeight)
            gPrintPageNumber = gPrintPageNumber + 1
            myText = mainHeading & " - " & MyName & " Page " & gPrintPageNumber.ToString & " as at " & _
                     Format(Now(), "yyy/MM/dd") & " " & Format(Now(), "T")
            MyLeft = myListing.DefaultPageSettings.Margins.Left
            MyTop = MyTop + myHeight
            e.Graphics.DrawString(myText, myDetlfont, Brushes.Black, MyLeft, MyTop)
            ' Two line advances leave a blank line between the page heading and subHeading.
            MyTop = MyTop + myHeight
            MyTop = MyTop + myHeight
            e.Graphics.DrawString(subHeading, myHeadfont, Brushes.Black, MyLeft, MyTop)

            Dim MyDefListRec As New DefListRec
            While gPrint.QueCount > 0
                MyDefListRec = CType(gPrint.QueGet, DefListRec)
                If MyDefListRec.BoldFont Then
                    ' Bold lines get 1.4 line heights of space above them, 16.8 units for a
                    ' 12-unit line, to set headings apart.
                    MyTop = MyTop + 14 * myHeight / 10
                Else
                    MyTop = MyTop + myHeight
                End If
                If MyDefListRec.BoldFont Then
                    e.Graphics.DrawString(MyDefListRec.Indent & MyDefListRec.Text, myHeadfont, Brushes.Black, myListing.DefaultPageSettings.Margins.Left, MyTop)
                Else
                    e.Graphics.DrawString(MyDefListRec.Indent & MyDefListRec.Text, myDetlfont, Brushes.Black, myListing.DefaultPageSettings.Margins.Left, MyTop)
                End If
                ' The test runs after drawing, so the last line on a page can reach up to one line
                ' past the limit. When the queue empties, gPrintFirstTime is reset for the next
                ' job, also when the last line fills the page.
                If CInt(MyTop) >= MyMaxLine AndAlso gPrint.QueCount > 0 Then
                    e.HasMorePages = True
                    ' gPrintFirstTime stays False between pages so the report is not queued again;
                    ' the next PrintPage call continues from the queue.
                    gPrintFirstTime = False
                    Exit Sub
                Else
                    e.HasMorePages = False
                    gPrintFirstTime = True
                End If

            End While
        Catch ex As Exception
            NotifyError("frmMain.myPrintPage", ex.Message)
        Finally
            ' The fonts are created for each page and disposed in Finally, even after an error.
            myHeadfont.Dispose()
            myDetlfont.Dispose()
        End Try
    End Sub

    Private Sub MenuFileExportExcel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuFileExportExcel.Click
        'Export to excel
        lvTrips.Visible = False
        ExportToExcel()
        lvTrips.Visible = True
        lvTrips.Focus()
    End Sub

    Private Sub MenuFileExportCSV_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuFileExportCSV.Click
        'Export to csv
        lvTrips.Visible = False
        ExportToCSV()
        lvTrips.Visible = True
        lvTrips.Focus()
    End Sub

    ''' <summary>
    ''' Keeps NowRow in step with the user's selection. During VtLoad, mLoading makes this handler
    ''' do nothing; when nothing is selected, NowRow is cleared.
    ''' </summary>
    Private Sub lvTrips_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lvTrips.SelectedIndexChanged
        'New selection
        If mLoading Then
            Return
        End If

        If lvTrips.SelectedItems.Count = 0 Then
            NowRow = Nothing
        Else
            ' SubItems(0) is the item's own text, the ID, which is used as the key for Rows.Find.
            NowRow = myDS.T.Rows.Find(CInt(lvTrips.SelectedItems(0).SubItems(0).Text))
        End If

        ScreenUpdate()
    End Sub

    ''' <summary>
    ''' Stays True until the first VtLoad finishes, so selection events raised while the form is
    ''' being built are ignored.
    ''' </summary>
    Private mLoading As Boolean = True

    Private Sub PanelCommand_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles PanelCommand.Resize
        Try
            ' Stretches the sort and filter buttons to the panel's right edge. A panel 300 wide
            ' and a button at left 80 give a width of 220.
            butSort.Width = PanelCommand.DisplayRectangle.Width - _
                            butSort.Left
            butFilter.Width = PanelCommand.DisplayRectangle.Width - _
                              butFilter.Left
        Catch
            'Ignore
        End Try
    End Sub

    Private Sub MenuEditGoto_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuEditGoto.Click
        ' ScreenUpdate enables this menu only when NowRow is set and the view has rows.
        lvTrips.SelectedItems(0).EnsureVisible()
        lvTrips.Visible = True
        lvTrips.Focus()
    End Sub

    Private Sub lvTrips_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lvTrips.DoubleClick
        EditItem()
    End Sub

    Private Sub lvTrips_VisibleChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lvTrips.VisibleChanged
        ' Mono leaves the column headings blank when the hidden list is shown again; setting the
        ' heading style anew draws them.
        lvTrips.HeaderStyle = ColumnHeaderStyle.None
        lvTrips.HeaderStyle = ColumnHeaderStyle.Clickable
    End Sub

    Private Sub lvTrips_EnabledChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lvTrips.EnabledChanged
        ' Mono disables this window while a dialog is open and then draws each row's ID in the faint
        ' ControlLight colour, so the list draws its ID column itself until it is enabled again.
        lvTrips.OwnerDraw = Not lvTrips.Enabled
    End Sub

    Private Sub lvTrips_DrawColumnHeader(ByVal sender As Object, ByVal e As DrawListViewColumnHeaderEventArgs) Handles lvTrips.DrawColumnHeader
        e.DrawDefault = True
    End Sub

    Private Sub lvTrips_DrawSubItem(ByVal sender As Object, ByVal e As DrawListViewSubItemEventArgs) Handles lvTrips.DrawSubItem
        ' Only the ID column is drawn here; the other columns and the headers use default drawing.
        e.DrawDefault = e.ColumnIndex > 0
        If e.DrawDefault Then Return
        e.DrawBackground()
        ' Draws the row icon from ImageList2 at the icon bounds, using the image index that VtLoad
        ' or ButLock set. It then draws the ID in the item's colour, centred vertically in the
        ' label bounds.
        ImageList2.Draw(e.Graphics, e.Item.GetBounds(ItemBoundsPortion.Icon).Location, e.Item.ImageIndex)
        Using b As New SolidBrush(e.Item.ForeColor), f As New StringFormat With {.LineAlignment = StringAlignment.Center}
            e.Graphics.DrawString(e.Item.Text, e.Item.Font, b, e.Item.GetBounds(ItemBoundsPortion.Label), f)
        End Using
    End Sub

    Private Sub MenuFilePrint_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuFilePrint.Click
        lvTrips.Visible = False
        Dim myForm As New frmPrintView()
        myForm.ShowDialog()
        myForm.Dispose()
        myForm = Nothing
        lvTrips.Visible = True
        lvTrips.Focus()
    End Sub


    Private Sub butPurchase_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butPurchase.Click
        ' PurchaseNa can block adding a purchase.
        If PurchaseNa() Then Return

        TripEdit = False
        PurchaseEdit = False
        lvTrips.Visible = False
        Dim myCount As Integer = vT.Count

        Dim myForm As New frmPurchase()
        If myForm.ShowDialog() = Windows.Forms.DialogResult.OK Then
            If myCount = vT.Count Then
                Notify("frmTrips.butAdd", "Added" & cMsg)
            End If
            ' Unlike butAdd, this rebuilds the list after every OK, whether or not the new row is
            ' visible.
            VtLoad()
            GotoNow()
        End If
        lvTrips.Select()
        myForm.Dispose()
        myForm = Nothing
        lvTrips.Visible = True
        lvTrips.Focus()
    End Sub

    Private Sub MenuBuyNow_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuBuyNow.Click
        Try
            OpenPage("http://www.vendor.example/clp/clpOrder.htm")
        Catch ex As Exception
        End Try
    End Sub

    Private Sub MenuUpgrade_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuUpgrade.Click
        Dim myMess As String
        myMess = "To upgrade Car Logbook data file"
        myMess = myMess & vbCrLf & "Import it or its back up file X0.xml, X1.xml,  X2.xml ..."
        myMess = myMess & vbCrLf & vbCrLf & "Do you wish to IMPORT Car Logbook data file?"
        If Ask("MenuUpgrade", myMess) Then Exit Sub
        MenuToolsImportXML_Click(sender, e)
    End Sub

    Private Sub MenuUpdateCheck_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuUpdateCheck.Click
        'Check for updates
        If Ask("butUpdates", "I will need access to internet to check for updates, should I proceed") Then
            Exit Sub
        End If
        Ms.Wait()
        Dim myObjReader As IO.StreamReader
        Dim myString As String
        Dim myweb As System.Net.WebClient
        Try
            myweb = New System.Net.WebClient()
            ' Any earlier download is deleted first, so a failed download cannot leave an old file
            ' to be read as the new version.
            If IO.File.Exists(gFileTemp) Then Kill(gFileTemp)
            myweb.DownloadFile("http://www.vendor.example/clp/clps.txt", gFileTemp)
            myweb = Nothing
        Catch ex As Exception
            NotifyError("butUpdates", "Error in accessing internet check for updates failed")
            Exit Sub
        End Try
        If Not IO.File.Exists(gFileTemp) Then
            NotifyError("butUpdates", "Error update file failed to download from internet")
            Exit Sub
        End If
        Dim myVerCurrent As Double
        Try
            myObjReader = New IO.StreamReader(gFileTemp)
            myString = myObjReader.ReadLine()
            ' Val reads the leading number of the first line; a line that does not start with a
            ' number gives 0.
            myVerCurrent = Val(myString)
            myObjReader.Close()
        Catch ex As Exception
            NotifyError("butUpdates", "Error reading update file and please try again")
            Exit Sub
        End Try
        ' Versions are compared as numbers. A first line of 2.1 against gcVersion 2.0 offers the
        ' upgrade page; 2.0 or lower reports that the program is at the latest version.
        If myVerCurrent <= Val(gcVersion) Then
            Notify("butUpdates", MyName & " is at the latest version")
        Else
            If Ask("butUpdates", MyName & " is at version " & gcVersion & " do you wish to upgrade to version " & myVerCurrent.ToString & "?") Then
                Exit Sub
            End If
            Try
                OpenPage("http://www.vendor.example/clp/clpUpgrade.htm")
            Catch ex As Exception
            End Try
        End If
        Ms.Ready()
    End Sub

    Private Sub MenuHome_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuHome.Click
        Try
            OpenPage("http://www.vendor.example/clp/clpHome.htm")
        Catch ex As Exception
        End Try
    End Sub

    Private Sub OpenPage(ByVal url As String)
        ' Mono's shell cannot open a page, so the desktop's opener is handed it then, as .NET's shell
        ' hands it to the browser. The callers swallow a failure of either.
        Try
            System.Diagnostics.Process.Start(url)
        Catch ex As Exception
            System.Diagnostics.Process.Start("xdg-open", url)
        End Try
    End Sub

    ''' <summary>
    ''' Adds 2001 test trips for one car, from the loop 0 to 2000, each 100 long. The first trip
    ''' runs 100 to 200 on the odometer and the second 300 to 400, so consecutive trips are 100
    ''' apart.
    ''' </summary>
    Private Sub MenuLarge_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuLarge.Click
        Dim myrow As DataRow
        Dim i As Integer
        Dim myCar As String = "ttt 123"
        Dim myClient As String
        Dim myDriver As String = "tester"
        myClient = "test client"
        Dim myReason As String = "volume testing"
        Dim myType As String = "to test the speed"
        Dim myOdoStart As Integer
        TextPropertyAdd(myCar, kCar)
        TextPropertyAdd(myDriver, kDriver)
        TextPropertyAdd(myClient, kClient)
        TextPropertyAdd(myReason, kReason)
        TextPropertyAdd(myType, kType)
        myOdoStart = 0
        For i = 0 To 2000
            myOdoStart = myOdoStart + 200
            myrow = myDS.T.NewRow
            myrow.Item("ID") = GetTripsID()
            myrow.Item("Locked") = False
            myrow.Item("Marker") = False
            myrow.Item("Purchase") = False
            myrow.Item("Car") = myCar
            myrow.Item("DateStart") = "2005/04/06"
            myrow.Item("DateEnd") = "2005/04/06"
            myrow.Item("OdoStart") = myOdoStart - 100
            myrow.Item("OdoEnd") = myOdoStart
            myrow.Item("traveled") = 100
            myrow.Item("Driver") = myDriver
            myrow.Item("Client") = myClient
            myrow.Item("Reason") = myReason
            myrow.Item("Type") = myType
            myrow.Item("Purchased") = gcNA
            myrow.Item("From") = gcNA
            myrow.Item("Cost") = 0
            myrow.Item("Units") = 0
            myrow.Item("FinYear") = "2004"
            myrow.Item("QRT") = "2005-2"
            myrow.Item("Note") = gcOk
            myDS.T.Rows.Add(myrow)
        Next
        ' A single AcceptChanges after the loop commits all the new rows together.
        myDS.T.AcceptChanges()
        VtLoad()
        GotoNow()
    End Sub

    ''' <summary>
    ''' After two confirmations, permanently deletes the unlocked rows among those listed; locked
    ''' rows are skipped.
    ''' </summary>
    Private Sub MenuDelete_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuDelete.Click
        'Purge multiple rows
        If vT.Count = 0 Then
            Exit Sub
        End If
        If Ask("frmTrans.Delete", "Permanently delete all displayed unlocked records?") Then Return
        If Ask("frmTrans.Delete", "Did you created a back up file by using Tools Export XML File function?" & vbCrLf & vbCrLf & _
                                  " Are you sure you want to permanently delete all displayed ublocked records?") Then Return
        Dim myrow As DataRow
        Dim i As Integer
        Try
            Ms.Wait()
            ' IDs are copied from the list into an array first. The list is not rebuilt until
            ' VtLoad, so its items stay in place while rows are deleted, whereas vT drops deleted
            ' rows and its indexes would shift.
            Dim iRowId(lvTrips.Items.Count - 1) As Integer
            For i = 0 To lvTrips.Items.Count - 1
                iRowId(i) = CInt(lvTrips.Items.Item(i).Text)
            Next
            For i = 0 To lvTrips.Items.Count - 1
                myrow = myDS.T.Rows.Find(iRowId(i))
                If Not CBool(myrow("Locked")) Then
                    myrow.Delete()
                End If
            Next
            myDS.T.AcceptChanges()
            VtLoad()
            GotoNow()
            Ms.Ready()
        Catch ex As Exception
            NotifyError("frmMain", ex.Message)
        End Try
    End Sub

    Private Sub butNote_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butNote.Click
        ' Runs NoteCreateAll(True), then reloads the list, because item colours depend on each
        ' row's note.
        NoteCreateAll(True)
        VtLoad()
        GotoNow()
    End Sub

#End Region

    Private Sub PanelCommand_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles PanelCommand.Paint

    End Sub
End Class
