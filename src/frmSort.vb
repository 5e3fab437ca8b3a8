' A dialog in which the user builds a sort order from the columns of myDS.T. Every column starts
' in ListViewAvailable marked Ascending. A double-click moves a column into ListViewSelected, and
' a double-click there toggles its direction. The Up, Down and deselect buttons reorder or remove
' entries. Apply joins the selected list into a sort expression, asks for confirmation, then
' stores it in the first row of myDS.Sys and assigns it to vT.Sort. ScreenUpdate runs after each
' change to keep the buttons matched to the current selection.
Option Compare Text

Public Class frmSort
    Inherits System.Windows.Forms.Form

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

    Private Sub frmSort_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim iCol As Integer
        Dim myItem As ListViewItem
        Dim myColumn As ColumnHeader

        Call AllStart()

        ' Repainting of both lists is suspended while columns and items are added, until the
        ' EndUpdate calls below.
        ListViewAvailable.BeginUpdate()
        ListViewSelected.BeginUpdate()

        ' Both lists get the same two columns, so sub-item 1 of any item holds its direction,
        ' which the Apply and toggle code read.
        myColumn = New ColumnHeader
        myColumn.Text = "Item"
        myColumn.TextAlign = HorizontalAlignment.Left
        myColumn.Width = 100
        ListViewAvailable.Columns.Add(myColumn)

        myColumn = New ColumnHeader
        myColumn.Text = "Item"
        myColumn.TextAlign = HorizontalAlignment.Left
        myColumn.Width = 100
        ListViewSelected.Columns.Add(myColumn)

        myColumn = New ColumnHeader
        myColumn.Text = "Order"
        myColumn.Width = 80
        myColumn.TextAlign = HorizontalAlignment.Left
        ListViewAvailable.Columns.Add(myColumn)

        myColumn = New ColumnHeader
        myColumn.Text = "Order"
        myColumn.Width = 80
        myColumn.TextAlign = HorizontalAlignment.Left
        ListViewSelected.Columns.Add(myColumn)

        ' TColN is an inclusive upper bound, so a TColN of 3 adds four items. ListViewSelected
        ' stays empty, so the selection check on it below finds nothing on load.
        For iCol = 0 To TColN
            myItem = New ListViewItem(myDS.T.Columns.Item(iCol).ColumnName)
            myItem.SubItems.Add("Ascending")
            ListViewAvailable.Items.Add(myItem)
        Next

        ListViewSelected.EndUpdate()
        ListViewAvailable.EndUpdate()

        If ListViewSelected.Items.Count > 0 Then
            ListViewSelected.Items.Item(0).Selected = True
        End If

        If ListViewAvailable.Items.Count > 0 Then
            ListViewAvailable.Items.Item(0).Selected = True
        End If

        ScreenUpdate()
    End Sub

    ''' <summary>
    ''' Scrolls each list's selection into view, then enables buttons from ListViewSelected alone.
    ''' For example, with three items: at index 0, Up is off and Down is on; at index 2, Up is on
    ''' and Down is off.
    ''' </summary>
    Private Sub ScreenUpdate()
        If ListViewAvailable.SelectedItems.Count > 0 Then
            ListViewAvailable.SelectedItems.Item(0).EnsureVisible()
        End If

        If ListViewSelected.SelectedItems.Count > 0 Then
            ListViewSelected.SelectedItems.Item(0).EnsureVisible()
        End If

        butDeselectOne.Enabled = (ListViewSelected.SelectedItems.Count > 0) And (ListViewSelected.Items.Count > 0)

        ' The Else branch only runs with a selection and at least two items, so reading
        ' SelectedItems.Item(0) there has an item to read.
        If (ListViewSelected.SelectedItems.Count = 0) Or (ListViewSelected.Items.Count <= 1) Then
            butUp.Enabled = False
            butDown.Enabled = False
        Else
            butUp.Enabled = (ListViewSelected.SelectedItems.Item(0).Index > 0)
            butDown.Enabled = Not (ListViewSelected.SelectedItems.Item(0).Index = (ListViewSelected.Items.Count - 1))
        End If

    End Sub

    Private Sub ListViewAvailable_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListViewAvailable.Click
        ScreenUpdate()
    End Sub

    Private Sub ListViewSelected_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListViewSelected.Click
        ScreenUpdate()
    End Sub

    Private Sub butDeselectOne_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butDeselectOne.Click
        Dim myItem As ListViewItem
        Dim pos As Integer

        Try
            ' With nothing selected, Item(0) throws, and the empty Catch turns the click into a
            ' no-op.
            myItem = ListViewSelected.SelectedItems.Item(0)
            If myItem Is Nothing Then Return
            pos = ListViewSelected.SelectedItems.Item(0).Index
            If pos < 0 Then Return
            ' pos becomes the index to select after removal. The item that slides into the same
            ' index is chosen, or the previous one if the last was removed. With three items,
            ' removing index 2 selects index 1, and removing index 0 selects the new index 0.
            If pos = (ListViewSelected.Items.Count - 1) Then pos -= 1

            ' The item is removed from one list before it is added to the other, because a
            ' ListViewItem can belong to only one ListView at a time.
            ListViewSelected.Items.Remove(myItem)
            ListViewAvailable.Items.Add(myItem)

            If ListViewSelected.Items.Count > 0 Then
                ListViewSelected.Items.Item(pos).Selected = True
                ListViewSelected.Items.Item(pos).EnsureVisible()
            End If

            ScreenUpdate()

        Catch x As Exception

        End Try

    End Sub

    Private Sub butDeselectAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub butOrder_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub butDown_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butDown.Click
        Dim myItem As ListViewItem
        Dim pos As Integer

        Try
            myItem = ListViewSelected.SelectedItems.Item(0)
            If myItem Is Nothing Then Return
            pos = ListViewSelected.SelectedItems.Item(0).Index
            If pos < 0 Then Return

            ' Down is only enabled when the item is not last. So after removal, pos + 1 is at most
            ' the new count: with three items and pos 1, two remain and the insert at 2 puts the
            ' item last.
            ListViewSelected.Items.Remove(myItem)
            ListViewSelected.Items.Insert(pos + 1, myItem)
            myItem.EnsureVisible()

            ScreenUpdate()

        Catch x As Exception

        End Try

    End Sub

    Private Sub butUp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butUp.Click
        Dim myItem As ListViewItem
        Dim pos As Integer

        Try
            myItem = ListViewSelected.SelectedItems.Item(0)
            If myItem Is Nothing Then Return
            pos = ListViewSelected.SelectedItems.Item(0).Index
            If pos < 0 Then Return

            ListViewSelected.Items.Remove(myItem)
            ' Up is only enabled for pos > 0, so pos - 1 is never negative.
            ListViewSelected.Items.Insert(pos - 1, myItem)
            myItem.EnsureVisible()

            ScreenUpdate()

        Catch x As Exception

        End Try

    End Sub

    Private Sub butOk_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles butApply.Click
        Dim iCol As Integer
        Dim myItem As ListViewItem
        Dim s As String

        Try
            myItem = New ListViewItem
            s = ""

            ' Joins the items in list order, adding DESC where needed. For example, Name ascending
            ' then Date descending gives "Name, Date DESC".
            For iCol = 0 To ListViewSelected.Items.Count - 1
                myItem = ListViewSelected.Items.Item(iCol)
                s += myItem.Text
                ' Under Option Compare Text, this comparison ignores case.
                If myItem.SubItems.Item(1).Text = "Descending" Then s += " DESC"
                If iCol <> (ListViewSelected.Items.Count - 1) Then s = s & ", "
            Next

            If s.Length = 0 Then
                ' When Ask returns True, nothing is stored and the form stays open. The same holds
                ' for the Ask below.
                If MyCore.Ask("frmSort", "Do not sort records?") Then Return
            Else
                If MyCore.Ask("frmSort", "Sort records in " & s & " order?") Then Return
            End If

            ' Row 0 of myDS.Sys must exist. Any exception here goes to NotifyError and leaves the
            ' form open.
            myDS.Sys.Rows(0)("SortString") = s
            vT.Sort = s
            myDS.Sys.AcceptChanges()
            Me.Close()

        Catch x As Exception
            NotifyError("frmSort.butOk", x.Message)
        End Try
    End Sub

    Private Sub ListViewAvailable_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListViewAvailable.DoubleClick
        Dim myItem As ListViewItem

        If ListViewAvailable.Items.Count = 0 Then Return
        myItem = ListViewAvailable.SelectedItems.Item(0)
        ' The item leaves ListViewAvailable before it joins ListViewSelected, and its direction
        ' sub-item travels with it.
        ListViewAvailable.Items.Remove(myItem)
        ' Mono raises SelectedIndexChanged inside Add for a selected item, before the list can
        ' scroll to it, so the item is selected again once it is in the list.
        myItem.Selected = False
        ListViewSelected.Items.Add(myItem)
        myItem.Selected = True

        ScreenUpdate()
    End Sub

    Private Sub ListViewSelected_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListViewSelected.DoubleClick
        Dim myItem As ListViewItem

        If ListViewSelected.Items.Count = 0 Then Return
        myItem = ListViewSelected.SelectedItems.Item(0)

        ' Any text other than "Ascending" becomes "Ascending", so the value only flips between the
        ' two words.
        If myItem.SubItems.Item(1).Text = "Ascending" Then
            myItem.SubItems.Item(1).Text = "Descending"
        Else
            myItem.SubItems.Item(1).Text = "Ascending"
        End If

        ScreenUpdate()
    End Sub

    Private Sub ListViewSelected_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListViewSelected.SelectedIndexChanged
        ScreenUpdate()
    End Sub

    Private Sub ListViewAvailable_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListViewAvailable.SelectedIndexChanged

    End Sub

    Private Sub butDefault_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butDefault.Click
        If MyCore.Ask("frmSort.Default", "Sort by ID?") Then Return

        ' The value is written to the settings row first and then read back, so vT.Sort and the
        ' stored SortString hold the same text.
        myDS.Sys.Rows(0)("SortString") = "ID"
        vT.Sort = myDS.Sys.Rows(0)("SortString").ToString()
        myDS.Sys.AcceptChanges()
        Me.Close()
    End Sub
End Class
