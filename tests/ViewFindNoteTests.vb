''' <summary>Jobs 11 to 13: saved views, find and goto, and the notes.</summary>
Public Class ViewFindNoteTests

    ''' <summary>
    ''' The third trip starts at 1050, below the first trip's 1100 end on the same car, and the
    ''' errors view loaded later shows one row.
    ''' </summary>
    Private Shared Sub Data()
        Fresh(Trip("abc 123", "2024/07/01", "2024/07/02", 1000, 1100),
              Trip("xyz 789", "2024/07/03", "2024/07/04", 500, 600),
              Trip("abc 123", "2024/07/05", "2024/07/06", 1050, 1300),
              Buy("abc 123", "2024/07/05", "fuel", 40, 72.5))
    End Sub


    ''' <summary>
    ''' FindStringExact returns -1 when no item matches, which clears the selection instead of
    ''' throwing.
    ''' </summary>
    Private Shared Sub Choose(f As Form, name As String)
        Dim list As ListBox = CType(Ctl(f, "ListBox1"), ListBox)
        list.SelectedIndex = list.FindStringExact(name)
    End Sub

    <Fact>
    Public Sub ViewsListTheDefaultsSaveTheCurrentOneLoadAndDelete()
        Data()
        ' This is set before the dialog opens, so the view saved under the typed name carries this
        ' sort.
        DS().Sys.Rows(0)("SortString") = "Car"
        Dim names As New List(Of String)
        FromMain("MenuFileViews", New Action(Of Form)(Sub(f)
                                                          Dim list As ListBox = CType(Ctl(f, "ListBox1"), ListBox)
                                                          ' The names are read before any add or delete, so
                                                          ' only the four defaults are listed.
                                                          For i As Integer = 0 To list.Items.Count - 1
                                                              names.Add(list.GetItemText(list.Items(i)))
                                                          Next
                                                          ' The typed answer "Mine" names the saved view,
                                                          ' which is then keyed in lower case as "mine".
                                                          Press(f, "butAdd")
                                                          Choose(f, "data entry")
                                                          Press(f, "butDelete")
                                                          Choose(f, "errors")
                                                          ' Double-clicking loads the chosen view, so its
                                                          ' filter replaces the current one and its sort
                                                          ' replaces "Car" with "ID".
                                                          Run(f, "ListBox1_DoubleClick", Nothing, EventArgs.Empty)
                                                      End Sub), Typed("Mine"), "Yes", "Yes")
        Assert.Equal({"data entry", "errors", "purchases", "trips and markers"}, names)
        Assert.Equal("Car", DS().SoF.Rows.Find("mine")("SortString"))
        Assert.Null(DS().SoF.Rows.Find("data entry"))
        Assert.Equal("Note <> 'ok'", DS().Sys.Rows(0)("FilterString"))
        Assert.Equal("ID", View().Sort)
        Assert.Equal(1, View().Count)
    End Sub

    <Fact>
    Public Sub FindSelectsTheFirstMatchAndGotoKeepsIt()
        Data()
        Dim selected As String = ""
        OnUi(Sub()
                 Dim main As Form = MainWindow()
                 Press(main, "MenuEditFind")
                 ' Goto runs after Find, and the selection read afterwards shows it still on the
                 ' found row.
                 Press(main, "MenuEditGoto")
                 selected = CType(Ctl(main, "lvTrips"), ListView).SelectedItems(0).Text
                 main.Dispose()
             End Sub, New Action(Of Form)(Sub(f)
                                              ' 72.5 is the cost of the seeded purchase, the
                                              ' fourth row, so Find lands on ID 4.
                                              CType(Ctl(f, "ListBoxCol"), ListBox).SelectedItem = "Cost"
                                              CType(Ctl(f, "ListBoxValues"), ListBox).SelectedItem = "72.5"
                                              Press(f, "butOk")
                                          End Sub))
        Assert.Equal("4", selected)
        Assert.Equal(4, CInt(CType(G("NowRow"), DataRow)("ID")))
        Assert.Equal("Cost", G("FindCol"))
    End Sub

    <Fact>
    Public Sub NotesFlagDuplicatesReadingsAndDatesOutOfOrderAndPurchasesOnlyAgainstPurchases()
        Fresh(Trip("abc 123", "2024/07/01", "2024/07/02", 1000, 1100),
              Trip("abc 123", "2024/07/01", "2024/07/02", 1000, 1100),
              Trip("abc 123", "2024/06/20", "2024/06/21", 1150, 1200),
              Trip("abc 123", "2024/07/10", "2024/07/11", 1180, 1250),
              Buy("abc 123", "2024/07/05", "fuel", 40, 60),
              Buy("abc 123", "2024/07/05", "fuel", 40, 60),
              Buy("abc 123", "2024/07/06", "fuel", 40, 60))
        ' Automatic notes are off and each note is set to "?", so any note read afterwards comes
        ' from the butNote press alone.
        SetG("gbAutoNote", False)
        For Each r As DataRow In DS().T.Rows
            r("Note") = "?"
        Next
        Dim enabled As Boolean
        OnUi(Sub()
                 Dim main As Form = MainWindow()
                 enabled = CType(Ctl(main, "butNote"), Button).Enabled
                 Press(main, "butNote")
                 main.Dispose()
             End Sub)
        Assert.True(enabled)
        Dim notes As New List(Of String)
        For Each r As DataRow In DS().T.Rows
            notes.Add(r("Note").ToString)
        Next
        ' In each identical pair only the later row is marked (dup) and the earlier one stays ok,
        ' while the third purchase, dated a day later, stays ok.
        Assert.Equal({"ok", "(dup)(o s,e)(d s,e)", "(d s,s)(d s,e)(d e,e)", "(o s,e)", "ok", "(dup)", "ok"}, notes)
    End Sub
End Class
