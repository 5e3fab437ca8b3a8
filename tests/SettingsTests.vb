Imports System.IO

''' <summary>Jobs 22, 23 and 26: settings, pick lists and About.</summary>
Public Class SettingsTests

    Private Shared Sub Data()
        ' The trips fall in February, August and November 2024, so different financial-year
        ' settings split them differently.
        Fresh(Trip("abc 123", "2024/02/01", "2024/02/02", 1000, 1100),
              Trip("xyz 789", "2024/08/03", "2024/08/04", 500, 600),
              Trip("abc 123", "2024/11/05", "2024/11/06", 1100, 1300))
    End Sub

    Private Shared Sub Settings(ParamArray answers() As Object)
        FromMain("MenuToolsOptions", answers)
    End Sub

    Private Shared Function Values(code As String) As String
        ' Values returns the stored values of one type code, sorted by Data and joined with
        ' commas, leaving out "?" entries.
        Return String.Join(",", DS().P.Select("Type = '" & code & "' AND Data <> '?'", "Data").Select(Function(r) r("Data").ToString))
    End Function

    <Fact>
    Public Sub TheFinancialYearIsRecomputedAndAutomaticNotesCanBeTurnedOff()
        Data()
        Dim noteButton As Boolean
        Settings(New Action(Of Form)(Sub(f)
                                         ' With FinYear2 checked, all three trips get FinYear 2024
                                         ' and Sys stores 2. After FinYear3, the February trip
                                         ' becomes 2023 while August and November stay 2024.
                                         CType(Ctl(f, "FinYear2"), RadioButton).Checked = True
                                         CType(Ctl(f, "chNote"), CheckBox).Checked = False
                                         f.Close()
                                     End Sub))
        Assert.Equal({"2024", "2024", "2024"}, DS().T.Rows.Cast(Of DataRow).Select(Function(r) r("FinYear").ToString).ToArray())
        Assert.Equal(2, DS().Sys.Rows(0)("FinYear"))
        ' Turning chNote off must clear gbAutoNote, while butNote on a newly opened main window
        ' stays enabled.
        Assert.False(CBool(G("gbAutoNote")))
        OnUi(Sub()
                 Dim main As Form = MainWindow()
                 noteButton = CType(Ctl(main, "butNote"), Button).Enabled
                 main.Dispose()
             End Sub)
        Assert.True(noteButton)
        Settings(New Action(Of Form)(Sub(f)
                                         CType(Ctl(f, "FinYear3"), RadioButton).Checked = True
                                         f.Close()
                                     End Sub))
        Assert.Equal({"2023", "2024", "2024"}, DS().T.Rows.Cast(Of DataRow).Select(Function(r) r("FinYear").ToString).ToArray())
    End Sub

    <Fact>
    Public Sub DeleteAllAsksTwiceThenEmptiesTheLogbook()
        Data()
        ' "Yes" then "No" must leave all three rows. Only "Yes" twice empties the logbook.
        Settings(New Action(Of Form)(Sub(f) Press(f, "butClear")), "Yes", "No")
        Assert.Equal(3, DS().T.Rows.Count)
        Settings(New Action(Of Form)(Sub(f) Press(f, "butClear")), "Yes", "Yes")
        Assert.Equal(0, DS().T.Rows.Count)
    End Sub

    <Fact>
    Public Sub PickListsImportAcceptReplaceAndDeleteUnusedValues()
        Data()
        Dim list As String = Path.Combine(Work, "cars.txt")
        ' The import file mixes a plain name, a blank line, a name with angle brackets and "~na~".
        File.WriteAllText(list, "Ute 1" & vbLf & vbLf & "van<2>" & vbLf & "~na~" & vbLf)
        Settings(New Action(Of Form)(Sub(f)
                                         Press(f, "butCars")
                                         f.Close()
                                     End Sub),
                 New Action(Of Form)(Sub(p)
                                         Press(p, "butImport")
                                         Fill(p, "ComboImport", "Bus 3")
                                         Press(p, "butAccept")
                                         Dim stored As ListBox = CType(Ctl(p, "Listnow"), ListBox)
                                         ' Selecting stored "abc 123" makes the replacement apply
                                         ' to trips 1 and 3. ButDelete then leaves only values
                                         ' still in use, giving "car 9,xyz 789".
                                         stored.SelectedIndex = stored.FindStringExact("abc 123")
                                         Press(p, "butReplace")
                                         Press(p, "ButDelete")
                                         p.Close()
                                     End Sub), FileAnswer(list), Typed("car 9"), "Yes")
        Assert.Equal("car 9,xyz 789", Values("s"))
        Assert.Equal({"car 9", "xyz 789", "car 9"}, DS().T.Rows.Cast(Of DataRow).Select(Function(r) r("Car").ToString).ToArray())
    End Sub

    <Fact>
    Public Sub AboutTellsTheSharewareLicenceAndTheRecordCount()
        Data()
        ' The About text must state the licence, the count of 3 records and the version.
        FromMain("MenuHelpAboutMe", "OK")
        Assert.Contains("License: Shareware, Purchases not available", Said())
        Assert.Contains("Number of records: 3", Said())
        Assert.Contains("Version: 3.0", Said())
    End Sub
End Class
