' Lets the user build a row filter for the table myDS.T from conditions on its columns. The
' Available list is filled with one default condition per column. A double-click copies a
' condition into the Selected list, and a double-click there edits it through frmFilterValue.
' Selected conditions can be removed or reordered. OK joins them into one string, stores it in
' myDS.Sys and applies it to vT's RowFilter. MyFilter is shared scratch state: each use loads it
' with ValuesSet and then reads FieldName, Merge or Show from it.
Option Compare Text

Public Class frmFilter

    Private Sub frmFilter_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        AllStart()

        ' The Selected columns are set up before ScreenUpdate, so the buttons start out matching
        ' an empty Selected list.
        FillAvailable()
        FormatSelected()
        ScreenUpdate()

        If ListViewAvailable.Items.Count > 0 Then ListViewAvailable.Items(0).Selected = True
        If ListViewSelected.Items.Count > 0 Then ListViewSelected.Items(0).Selected = True

    End Sub
    Public Sub FillAvailable()
        Dim n As Integer
        Dim tbl As DataTable
        Dim ch As ColumnHeader
        Dim it As ListViewItem

        ListViewAvailable.BeginUpdate()
        ' Clear removes the columns as well as the items, so both headers are rebuilt on every
        ' fill.
        ListViewAvailable.Clear()

        ch = New ColumnHeader
        ch.Text = "Item"
        ch.TextAlign = HorizontalAlignment.Left
        ch.Width = 100
        ListViewAvailable.Columns.Add(ch)

        ch = New ColumnHeader
        ch.Text = "Default value"
        ch.Width = 300
        ch.TextAlign = HorizontalAlignment.Left
        ListViewAvailable.Columns.Add(ch)

        tbl = myDS.T
        ' The loop includes TColN, so TColN must be the index of the last column shown, below
        ' tbl.Columns.Count.
        For n = 0 To TColN

            ' MyFilter is loaded with the column name and its type name, for example
            ' "System.Int32". Tag keeps Merge's string so that it can be passed back to ValuesSet
            ' when the condition is edited.
            MyFilter.ValuesSet(tbl.Columns(n).ColumnName, tbl.Columns(n).DataType.ToString)

            it = New ListViewItem(MyFilter.FieldName)
            it.Tag = MyFilter.Merge()
            it.SubItems.Add(MyFilter.Show())

            ListViewAvailable.Items.Add(it)

        Next n

        ListViewAvailable.EndUpdate()

    End Sub
    Public Sub FormatSelected()
        Dim ch As ColumnHeader

        ListViewSelected.BeginUpdate()
        ' Clearing also drops any conditions the user had selected.
        ListViewSelected.Clear()

        ch = New ColumnHeader
        ch.Text = "Item"
        ch.TextAlign = HorizontalAlignment.Left
        ch.Width = 100

        ListViewSelected.Columns.Add(ch)

        ch = New ColumnHeader
        ch.Text = "Value"
        ch.Width = 300
        ch.TextAlign = HorizontalAlignment.Left
        ListViewSelected.Columns.Add(ch)

        ListViewSelected.EndUpdate()

    End Sub
    Private Sub ScreenUpdate()

        If ListViewAvailable.SelectedItems.Count > 0 Then ListViewAvailable.SelectedItems(0).EnsureVisible()
        If ListViewSelected.SelectedItems.Count > 0 Then ListViewSelected.SelectedItems(0).EnsureVisible()

        ' Up and Down are worked out from the selected item's position. For example, with three
        ' items and index 2 selected, Up is enabled (2 > 0) and Down is disabled (2 = 3 - 1).
        butDeselectAll.Enabled = ListViewSelected.Items.Count > 0
        butDeselectOne.Enabled = ((ListViewSelected.SelectedItems.Count > 0) And (ListViewSelected.Items.Count > 0))

        If ((ListViewSelected.SelectedItems.Count = 0) Or (ListViewSelected.Items.Count <= 1)) Then

            butUp.Enabled = False
            butDown.Enabled = False

        Else

            ' This line is reached only when an item is selected and there are at least two items,
            ' so SelectedItems(0) exists here.
            butUp.Enabled = ListViewSelected.SelectedItems(0).Index > 0
            butDown.Enabled = ListViewSelected.SelectedItems(0).Index _
                            <> ListViewSelected.Items.Count - 1

        End If

    End Sub
    Private Sub ListViewAvailable_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListViewAvailable.Click

        ScreenUpdate()

    End Sub
    Private Sub ListViewSelected_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListViewSelected.Click

        ScreenUpdate()

    End Sub

    Private Sub butDeselectOne_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butDeselectOne.Click
        Dim it As ListViewItem
        Dim n As Integer

        Try

            ' SelectedItems(0) throws when nothing is selected. The empty Catch then ends the
            ' handler with no change.
            it = ListViewSelected.SelectedItems(0)
            If ListViewSelected.Items.Count = 0 Then Exit Sub

            ' n is the item to select after removal: the previous neighbour, or index 0 when the
            ' first item goes. For example, removing B from A,B,C selects A, and removing A
            ' selects what was B. With a single item, n stays -1 and nothing is selected.
            n = -1

            If ListViewSelected.Items.Count > 1 Then
                If it.Index = 0 Then
                    n = 0
                Else
                    n = it.Index - 1
                End If
            End If

            ListViewSelected.Items.Remove(it)
            If n >= 0 Then
                ListViewSelected.Items(n).Selected = True
                ListViewSelected.Items(n).EnsureVisible()
            End If
            ScreenUpdate()

        Catch ex As Exception
        End Try

    End Sub
    Private Sub butDeselectAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butDeselectAll.Click
        Dim it As ListViewItem

        ' A True result from Ask ends the handler and leaves the list as it is.
        If Ask("frmFilter.butDeselectAll", "Deselect all") Then Exit Sub

        ' A copy of the list is walked, as an item is removed from the list on each pass.
        For Each it In New ArrayList(ListViewSelected.Items)
            ListViewSelected.Items.Remove(it)
        Next

        ScreenUpdate()

    End Sub

    Private Sub butDown_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butDown.Click
        Dim it As ListViewItem
        Dim n As Integer

        Try

            it = ListViewSelected.SelectedItems(0)
            n = ListViewSelected.SelectedItems(0).Index
            ListViewSelected.Items.Remove(it)
            ' Remove then Insert at n + 1 moves the item one place down. For example, index 1 of 3
            ' ends up last. ScreenUpdate disables Down on the last item.
            ListViewSelected.Items.Insert(n + 1, it)
            it.EnsureVisible()
            ScreenUpdate()

        Catch ex As Exception
        End Try

    End Sub
    Private Sub butUp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butUp.Click
        Dim it As ListViewItem
        Dim n As Integer

        Try

            it = ListViewSelected.SelectedItems(0)
            n = ListViewSelected.SelectedItems(0).Index
            ListViewSelected.Items.Remove(it)
            ' ScreenUpdate enables Up only when the index is above 0, so n - 1 is at least 0 here.
            ListViewSelected.Items.Insert(n - 1, it)
            it.EnsureVisible()
            ScreenUpdate()

        Catch ex As Exception
        End Try

    End Sub
    Private Sub butOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butOk.Click
        Dim n As Integer
        Dim s1 As String
        Dim s2 As String = ""

        For n = 0 To ListViewSelected.Items.Count - 1

            ' The displayed condition text in the second column is what goes into the filter, not
            ' the Tag.
            s1 = ListViewSelected.Items(n).SubItems(1).Text

            If n = 0 Then
                ' The first condition has no preceding condition to join, so its leading "AND " (4
                ' chars) or "OR " (3 chars) is cut. For example, "AND Age > 5" becomes "Age > 5".
                If s1.StartsWith("AND") Then s1 = s1.Remove(0, 4)
                If s1.StartsWith("OR") Then s1 = s1.Remove(0, 3)
            End If

            ' Each condition gets a trailing space, so the final string ends with one.
            s2 = s2 & s1 & " "

        Next

        If s2.Length = 0 Then
            If Ask("frmFilter", "Do not filter records?") Then Exit Sub
        Else
            If Ask("frmFilter", "Filter records using " & s2 & "?") Then Exit Sub
        End If

        ' An empty list writes an empty string, which clears both the stored and the applied
        ' filter. Row 0 of Sys must exist. AcceptChanges marks the stored value as unchanged.
        myDS.Sys.Rows(0).Item("FilterString") = s2
        vT.RowFilter = s2
        myDS.Sys.AcceptChanges()

        Me.Close()

    End Sub
    Private Sub ListViewAvailable_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListViewAvailable.DoubleClick
        Dim itold As ListViewItem
        Dim itnew As ListViewItem

        ' Only the item count is checked here, so SelectedItems(0) on the next line still needs an
        ' item to be selected.
        If ListViewAvailable.Items.Count = 0 Then Exit Sub

        itold = ListViewAvailable.SelectedItems(0)
        ' A ListViewItem can belong to only one ListView, so a copy is added. Its Tag and text
        ' are carried over, and the same column may be selected more than once. The copy is made
        ' anew: Mono's Clone leaves its value tied to the original's row, where it is drawn.
        itnew = New ListViewItem(New String() {itold.Text, itold.SubItems(1).Text})
        itnew.Tag = itold.Tag

        ListViewSelected.Items.Add(itnew)

        ' Selecting the copy makes it the current item in the Selected list.
        itnew.Selected = True

        ScreenUpdate()

    End Sub
    Private Sub ListViewSelected_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListViewSelected.DoubleClick
        Dim it As ListViewItem
        Dim frm As frmFilterValue

        If ListViewSelected.Items.Count = 0 Then Exit Sub

        frm = New frmFilterValue
        it = ListViewSelected.SelectedItems(0)

        ' The Tag holds Merge's string and is passed back into MyFilter as this item's current
        ' condition. Once the dialog closes, whatever it left in MyFilter becomes the item's Tag
        ' and displayed value.
        MyFilter.ValuesSet(it.Text, it.Tag.ToString)
        frm.ShowDialog()
        frm.Dispose()
        frm = Nothing

        it.Tag = MyFilter.Merge
        it.SubItems(1).Text = MyFilter.Show

        ScreenUpdate()

    End Sub
    Private Sub ListViewSelected_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListViewSelected.SelectedIndexChanged

        ' This keeps the buttons in step when the selection changes by keyboard or by code, not
        ' only by click.
        ScreenUpdate()

    End Sub
    Private Sub ListViewAvailable_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListViewAvailable.SelectedIndexChanged

    End Sub
End Class
