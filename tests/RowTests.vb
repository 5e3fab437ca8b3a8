Imports System.IO

''' <summary>Jobs 6 to 8: deleting, locking and unlocking rows from the main window.</summary>
Public Class RowTests

    Private Shared Sub Data()
        ' In this data, row 3 starts at 1150, below row 2's end of 1200. Row 3's note depends on
        ' that overlap and changes once row 2 is gone. The trailing True leaves row 4 locked,
        ' which Locks later shows as "4L".
        Fresh(Trip("abc 123", "2024/07/01", "2024/07/02", 1000, 1100),
              Trip("abc 123", "2024/07/03", "2024/07/04", 1100, 1200),
              Trip("abc 123", "2024/07/05", "2024/07/06", 1150, 1300),
              Trip("xyz 789", "2024/07/07", "2024/07/08", 500, 600, True))
    End Sub

    ''' <summary>Selects a row of the main window by ID, presses a button or menu item and returns the selected ID after.</summary>
    Private Shared Function Act(id As Integer, name As String, ParamArray answers() As Object) As String
        ' The selection is read after the press and before the window is disposed. It stays ""
        ' when nothing is selected.
        Dim selected As String = ""
        OnUi(Sub()
                 Dim main As Form = MainWindow()
                 Dim list As ListView = SelectId(main, id)
                 Press(main, name)
                 If list.SelectedItems.Count > 0 Then selected = list.SelectedItems(0).Text
                 main.Dispose()
             End Sub, answers)
        Return selected
    End Function

    ''' <summary>
    ''' Locks lists each row ID with an "L" after locked ones, such as "1L,2,3,4L", so one string
    ''' compares the whole lock state.
    ''' </summary>
    Private Shared Function Locks() As String
        Dim l As New List(Of String)
        For Each r As DataRow In DS().T.Rows
            l.Add(r("ID").ToString & If(CBool(r("Locked")), "L", ""))
        Next
        Return String.Join(",", l)
    End Function

    <Fact>
    Public Sub DeleteAsksRemovesTheRowRedoesTheNotesAndSelectsTheNeighbour()
        Data()
        Assert.Equal("(o s,e)", Row(3)("Note"))
        ' Deleting 2 with "Yes" must select its neighbour 3, remove the row and reset row 3's note
        ' to "ok".
        Assert.Equal("3", Act(2, "butDel", "Yes"))
        Assert.Contains("Delete 2?", Said())
        Assert.Null(Row(2))
        Assert.Equal("ok", Row(3)("Note"))
        ' With "No", row 1 must survive.
        Act(1, "butDel", "No")
        ' The locked row 4 gets no answer, stays selected and is still present in the following
        ' Locks check.
        Assert.Equal("4", Act(4, "butDel"))
        Assert.Equal("1,3,4L", Locks())
    End Sub

    <Fact>
    Public Sub LockTogglesOneRowAndTheEditMenuSetsAllDisplayed()
        Data()
        Act(1, "ButLock", "Yes")
        Assert.Equal("1L,2,3,4L", Locks())
        Act(1, "ButLock", "Yes")
        Assert.Equal("1,2,3,4L", Locks())
        ' With the view narrowed to car abc 123, MenuEditLock locks rows 1 to 3. Row 4 was already
        ' locked, so all four show "L".
        SetView("ID", "Car = 'abc 123'")
        Act(1, "MenuEditLock", "Yes")
        Assert.Equal("1L,2L,3L,4L", Locks())
        ' With the filter cleared, MenuEditUnlock reaches every row, including row 4.
        SetView("ID", "")
        Act(1, "MenuEditUnlock", "Yes")
        Assert.Equal("1,2,3,4", Locks())
    End Sub

    <Fact>
    Public Sub DeleteAllDisplayedAsksTwiceAndKeepsLockedRows()
        Data()
        ' Answering "Yes" then "No" must delete nothing, and the log must end with the "No" reply.
        Act(1, "MenuDelete", "Yes", "No")
        Assert.Equal(4, DS().T.Rows.Count)
        Assert.EndsWith("[User reply] No", File.ReadAllText(CStr(G("gFileLog"))).TrimEnd())
        ' Two "Yes" answers delete every displayed row except locked row 4, which becomes both the
        ' selection and NowRow.
        Assert.Equal("4", Act(1, "MenuDelete", "Yes", "Yes"))
        Assert.Equal("4L", Locks())
        Assert.Equal(4, CInt(CType(G("NowRow"), DataRow)("ID")))
    End Sub
End Class
