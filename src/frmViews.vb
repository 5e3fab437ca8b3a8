' Keeps a table of named sort and filter definitions (SoF) and moves them to and from the first
' Sys row, which holds the current view. On load it refreshes the data, seeds four views if SoF is
' empty, and binds the list to a DataView sorted by Name. Add copies the current Sys definition
' under a new name, delete removes the selected one, and a double-click loads one into Sys and
' closes with OK. ScreenUpdate runs after each action to reset which controls are enabled. Option
' Compare Text makes the string comparisons here ignore case.
Option Compare Text
Option Explicit On 

Public Class frmViews

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

    Private dv As DataView

    ''' <summary>
    ''' The list entry with this name can never be deleted, since ScreenUpdate disables the delete
    ''' button while it is selected.
    ''' </summary>
    Private Const cDefault As String = "Default view"

    Private Sub frmViews_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        AllStart()
        'update dataset from database
        Dim row As DataRow = myDS.SoF.NewRow
        With myDS.SoF
            DataUpdate()
            'display content in listbox
            If .Rows.Count = 0 Then
                'set up a few default views
                row = .NewRow
                row("Name") = "errors"
                row("SortString") = "ID"
                row("FilterString") = "Note <> 'ok'"
                .Rows.Add(row)

                row = .NewRow
                row("Name") = "data entry"
                row("SortString") = "ID DESC"
                row("FilterString") = ""
                .Rows.Add(row)

                row = .NewRow
                row("Name") = "purchases"
                row("SortString") = ("Car, DateStart")
                row("FilterString") = "Purchase = true"
                .Rows.Add(row)

                row = .NewRow
                row("Name") = "trips and markers"
                row("SortString") = "Car,OdoStart,OdoEnd,Marker DESC,ID"
                row("FilterString") = "Purchase = false"
                .Rows.Add(row)

                ' Runs DataUpdate again so the four seeded rows go through the same update as
                ' existing ones.
                DataUpdate()
            End If
        End With
        'use dataview to display listbox content
        dv = New DataView(myDS.SoF)
        ' CurrentRows hides rows marked Deleted, so a row removed with Delete leaves the list at
        ' once.
        dv.RowStateFilter = DataViewRowState.CurrentRows
        dv.Sort = "Name"
        'fill list
        ListBox1.DataSource = dv
        ' The list shows column 0, while delete and load pass the shown text to Rows.Find, so
        ' column 0 must hold the primary key value.
        ListBox1.DisplayMember = myDS.SoF.Columns(0).ColumnName
        ScreenUpdate()
    End Sub


    Private Sub butDone_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.DialogResult = DialogResult.Cancel
        Me.Close()
    End Sub


    Private Sub butAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butAdd.Click
        Dim row As DataRow
        Dim s As String
        s = InputBox("Would you like to save the current view definition?" + vbCrLf + vbCrLf + "If so please specify new name:")
        s = s.Trim
        If s = "" Then Exit Sub
        s = CleanText(s).Trim
        If s = "" Then Exit Sub
        'adding row
        row = myDS.SoF.Rows.Find(s)
        If row Is Nothing Then
            row = myDS.SoF.NewRow
            row("Name") = s
            ' The new view copies the sort and filter from the first Sys row, so that row must
            ' exist.
            row("SortString") = myDS.Sys.Rows(0)("SortString").ToString()
            row("FilterString") = myDS.Sys.Rows(0)("FilterString").ToString
            myDS.SoF.Rows.Add(row)
            ' Selecting the new entry lets the ScreenUpdate call below see its text.
            ListBox1.SelectedIndex = ListBox1.FindStringExact(s)
        Else
            Notify("frmViews.butAdd", s & " is already stored")
        End If
        ScreenUpdate()
    End Sub

    Private Sub ScreenUpdate()
        Dim b As Boolean
        b = (myDS.SoF.Rows.Count > 0)
        ' With three rows and "Default view" selected, b is True but the comparison is False, so
        ' delete stays disabled.
        butDelete.Enabled = b And (cDefault <> ListBox1.Text)
        ListBox1.Enabled = b
    End Sub

    Private Sub butDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butDelete.Click
        Try
            With myDS.SoF.Rows.Find(ListBox1.Text)
                ' A True result from Ask returns at once and leaves the row alone. If Find returns
                ' Nothing, .Item throws and the Catch reports it.
                If Ask("frmViews.butDelete", "Delete " & .Item(0).ToString) Then Exit Sub
                .Delete()
                DataUpdate()
            End With
        Catch ex As Exception
            NotifyError("frmViews.butDelete", ex.Message)
        End Try
        ScreenUpdate()
    End Sub

    Private Sub LoadView()
        Try
            If ListBox1.Items.Count = 0 Then Exit Sub
            ' A True result returns inside the Try, so the form stays open.
            If MyCore.Ask("frmSortedFilterSaved", "Load view " & ListBox1.Text & "?") Then Exit Sub
            With myDS.SoF.Rows.Find(ListBox1.Text)
                myDS.Sys.Rows(0)("SortString") = .Item("SortString").ToString
                myDS.Sys.Rows(0)("FilterString") = .Item("FilterString").ToString
                DataUpdate()
            End With
        Catch ex As Exception
            NotifyError("frmViews.butLoad", ex.Message)
        End Try
        ' This is reached after a caught error as well, so the form still closes with OK.
        Me.DialogResult = DialogResult.OK
        Me.Close()
    End Sub

    Private Sub frmViews_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        dv = Nothing
    End Sub
    Private Sub ListBox1_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListBox1.DoubleClick
        LoadView()
    End Sub

    Private Sub frmViews_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        Try
            ' Fills the client width and the height below the list's top edge, and any error is
            ' ignored.
            ListBox1.Width = DisplayRectangle.Width
            ListBox1.Height = DisplayRectangle.Height - ListBox1.Top
        Catch ex As Exception

        End Try
    End Sub

    Private Sub ListBox1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ListBox1.SelectedIndexChanged
        ' The delete button depends on the selected text, so it is rechecked on each change of
        ' selection.
        ScreenUpdate()
    End Sub
End Class
