''' <summary>Jobs 9 and 10: sorting and filtering the view from the main window.</summary>
Public Class SortFilterTests

    Private Shared Sub Data()
        ' The cars are abc 123, xyz 789, abc 123 and mno 456 for IDs 1 to 4, so sorting by car
        ' needs ID to break the tie.
        Fresh(Trip("abc 123", "2024/07/01", "2024/07/02", 1000, 1100),
              Trip("xyz 789", "2024/07/03", "2024/07/04", 500, 600),
              Trip("abc 123", "2024/07/05", "2024/07/06", 1100, 1200),
              Trip("mno 456", "2024/07/07", "2024/07/08", 10, 20))
    End Sub

    ''' <summary>Double-clicks the item of a list view with the given text.</summary>
    Private Shared Sub Pick(f As Form, list As String, text As String)
        Dim lv As ListView = CType(Ctl(f, list), ListView)
        For Each it As ListViewItem In lv.Items
            ' Every item whose text differs is deselected, so the handler sees only the matching
            ' item. With no match, nothing is selected.
            it.Selected = (it.Text = text)
        Next
        ' The double-click handler is run by name, with the list view as its sender.
        Run(f, list & "_DoubleClick", lv, EventArgs.Empty)
    End Sub

    Private Shared Function Ids() As String
        Dim l As New List(Of String)
        ' Ids follows View() in its current sort and filter order, so the string shows what the
        ' user sees.
        For Each r As DataRowView In View()
            l.Add(r("ID").ToString)
        Next
        Return String.Join(",", l)
    End Function

    <Fact>
    Public Sub ASortByCarDescendingThenIdIsStoredAndShown()
        Data()
        Dim button As String = "", selected As String = ""
        OnUi(Sub()
                 Dim main As Form = MainWindow()
                 Dim list As ListView = SelectId(main, 1)
                 Press(main, "butSort")
                 button = CType(Ctl(main, "butSort"), Button).Text
                 selected = list.SelectedItems(0).Text
                 main.Dispose()
             End Sub, New Action(Of Form)(Sub(f)
                                              ' Car is moved to the selected list, and a
                                              ' double-click there turns it descending. ID is then
                                              ' added in ascending order, giving "Car DESC, ID".
                                              Pick(f, "ListViewAvailable", "Car")
                                              Pick(f, "ListViewSelected", "Car")
                                              Pick(f, "ListViewAvailable", "ID")
                                              Press(f, "butApply")
                                          End Sub), "Yes")
        Assert.Contains("Sort records in Car DESC, ID order?", Said())
        Assert.Equal("Car DESC, ID", DS().Sys.Rows(0)("SortString"))
        Assert.Equal("Car DESC, ID", View().Sort)
        Assert.Equal("&Sorted by Car DESC, ID", button)
        ' Descending car gives xyz 789 (2), mno 456 (4), then abc 123 with its IDs ascending (1,
        ' 3), so the order is "2,4,1,3".
        Assert.Equal("2,4,1,3", Ids())
        ' The row selected before sorting must still be selected afterwards.
        Assert.Equal("1", selected)
    End Sub

    <Fact>
    Public Sub TheDefaultSortIsById()
        Data()
        ' The stored sort and the view's sort are both changed, so butDefault must reset each of
        ' them to "ID".
        DS().Sys.Rows(0)("SortString") = "Car"
        View().Sort = "Car"
        FromMain("butSort", New Action(Of Form)(Sub(f) Press(f, "butDefault")), "Yes")
        Assert.Equal("ID", DS().Sys.Rows(0)("SortString"))
        Assert.Equal("1,2,3,4", Ids())
    End Sub

    <Fact>
    Public Sub AFilterOfTwoConditionsIsAppliedAndClearedAgain()
        Data()
        Dim button As String = ""
        OnUi(Sub()
                 Dim main As Form = MainWindow()
                 Press(main, "butFilter")
                 button = CType(Ctl(main, "butFilter"), Button).Text
                 main.Dispose()
             End Sub,
             New Action(Of Form)(Sub(f)
                                     ' Car is picked into the selected list twice, giving two
                                     ' conditions. Each one is served by its own value dialog in
                                     ' the order of the later actions.
                                     Pick(f, "ListViewAvailable", "Car")
                                     Pick(f, "ListViewSelected", "Car")
                                     Pick(f, "ListViewAvailable", "Car")
                                     ' A double-click with no sender and no selection must not add
                                     ' a third condition.
                                     Run(f, "ListViewSelected_DoubleClick", Nothing, EventArgs.Empty)
                                     Press(f, "butOk")
                                 End Sub),
             New Action(Of Form)(Sub(v)
                                     Dim list As ListBox = CType(Ctl(v, "ListBoxValues"), ListBox)
                                     ' Choosing "abc 123" from the value list produces the first
                                     ' condition, Car = 'abc 123'.
                                     list.SelectedItem = "abc 123"
                                     Run(v, "ListBoxValues_DoubleClick", list, EventArgs.Empty)
                                     Press(v, "butOK")
                                 End Sub),
             New Action(Of Form)(Sub(v)
                                     ' butOr joins this second condition to the first, and "mno"
                                     ' becomes Car LIKE 'mno*'.
                                     Press(v, "butOr")
                                     Press(v, "Button6")
                                     Fill(v, "TextBoxValue", "mno")
                                     Press(v, "butOK")
                                 End Sub), "Yes")
        ' The trailing space belongs to the stored filter string. The button text repeats that
        ' string after "F&iltered by ".
        Assert.Equal("Car = 'abc 123' OR Car LIKE 'mno*' ", DS().Sys.Rows(0)("FilterString"))
        Assert.Equal("Car = 'abc 123' OR Car LIKE 'mno*' ", View().RowFilter)
        Assert.Equal("F&iltered by Car = 'abc 123' OR Car LIKE 'mno*' ", button)
        ' Rows 1 and 3 match abc 123 and row 4 matches mno*, which gives "1,3,4".
        Assert.Equal("1,3,4", Ids())

        Dim kept As String = "", left As Integer = -1
        ' With the answers "No", "Yes", "Yes", the first OK must leave the stored filter as it
        ' was. After Deselect All empties the selected list, the second OK must ask "Do not filter
        ' records?" and clear the filter, so all four rows show.
        FromMain("butFilter", New Action(Of Form)(Sub(f)
                                                      Press(f, "butOk")
                                                      kept = CStr(DS().Sys.Rows(0)("FilterString"))
                                                      Pick(f, "ListViewAvailable", "Car")
                                                      Pick(f, "ListViewAvailable", "ID")
                                                      Press(f, "butDeselectAll")
                                                      left = CType(Ctl(f, "ListViewSelected"), ListView).Items.Count
                                                      Press(f, "butOk")
                                                  End Sub), "No", "Yes", "Yes")
        Assert.Equal("Car = 'abc 123' OR Car LIKE 'mno*' ", kept)
        Assert.Equal(0, left)
        Assert.Contains("Do not filter records?", Said())
        Assert.Equal("", View().RowFilter)
        Assert.Equal(4, View().Count)
    End Sub

    <Fact>
    Public Sub ADistancePickedFromTheListFiltersItsRowWhateverItsDecimals()
        ' The two distances, 1300.3 - 1100.1 and 500.2 - 300, are both about 200.2. In binary
        ' floating point they can differ in the last digits, and the value list shows both
        ' spellings.
        Fresh(Trip("abc 123", "2024/07/01", "2024/07/02", 1100.1, 1300.3),
              Trip("xyz 789", "2024/07/03", "2024/07/04", 300, 500.2))
        Dim values As String = ""
        FromMain("butFilter",
                 New Action(Of Form)(Sub(f)
                                         Pick(f, "ListViewAvailable", "Traveled")
                                         Pick(f, "ListViewSelected", "Traveled")
                                         Press(f, "butOk")
                                     End Sub),
                 New Action(Of Form)(Sub(v)
                                         Dim list As ListBox = CType(Ctl(v, "ListBoxValues"), ListBox)
                                         values = String.Join(",", list.Items.Cast(Of String))
                                         list.SelectedItem = "200.20000000000005"
                                         Run(v, "ListBoxValues_DoubleClick", list, EventArgs.Empty)
                                         Press(v, "butOK")
                                     End Sub), "Yes")
        Assert.Equal("200.2,200.20000000000005", values)
        ' Picking the longer spelling must keep only row 1, so the filter matches the exact stored
        ' double of that row rather than its rounded text.
        Assert.Equal("1", Ids())
    End Sub

    <Fact>
    Public Sub CancelRestoresTheEarlierCondition()
        Data()
        Dim filter As FilterInfo = CType(G("MyFilter"), FilterInfo)
        ' The Car entry is set directly as fields separated by NUL characters: type, joiner,
        ' column, operator and quoted value.
        filter.ValuesSet("Car", "System.String" & ControlChars.NullChar & "AND" & ControlChars.NullChar & "Car" & ControlChars.NullChar & "=" & ControlChars.NullChar & "'abc 123'")
        Dim before As String = filter.Merge()
        OnUi(Sub() CType(Activator.CreateInstance(Program.GetType("CarLogBookPro.frmFilterValue")), Form).ShowDialog(),
             New Action(Of Form)(Sub(v)
                                     Press(v, "butOr")
                                     Press(v, "Button3")
                                     Fill(v, "TextBoxValue", "zzz")
                                     Press(v, "butCancel")
                                 End Sub))
        ' Cancel after butOr and a typed value must leave both the merged condition and its shown
        ' text as they were before the dialog opened.
        Assert.Equal(before, filter.Merge())
        Assert.Equal("AND Car = 'abc 123'", filter.Show())
    End Sub
End Class
