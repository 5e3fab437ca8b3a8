Imports System.IO

''' <summary>Jobs 1 and 28 in the program's own process: the first start, loading and saving.</summary>
Public Class StartTests

    Private Shared Function Window(name As String) As Form
        ' OpenForms is copied into an ArrayList first, so the loop does not enumerate the live
        ' collection while forms open or close. The first form with the matching type name is
        ' returned, or Nothing if none matches.
        For Each f As Form In New ArrayList(Application.OpenForms)
            If f.GetType().Name = name Then Return f
        Next
        Return Nothing
    End Function

    <Fact>
    Public Sub FirstStartWritesDefaultsAndLaterLoadsRotateTheBackups()
        Dim data As String = CStr(G("gFileData"))
        Dim backup As String = CStr(G("BackUpDir"))
        OnUi(Sub()
                 ' Deleting the data file and the backup folder, clearing AlreadyStarted and
                 ' emptying the DataSet make the start form take the first-start path.
                 If File.Exists(data) Then File.Delete(data)
                 If Directory.Exists(backup) Then Directory.Delete(backup, True)
                 SetG("AlreadyStarted", False)
                 DS().Ds.Clear()
                 Dim start As Form = CType(Activator.CreateInstance(Program.GetType("CarLogBookPro.frmStartUp")), Form)
                 For i As Integer = 1 To 10
                     Run(start, "Timer1_Tick", Nothing, EventArgs.Empty)
                 Next
                 Dim main As Form = Window("frmMain")
                 Assert.Equal("Car Logbook Pro - Shareware Version", main.Text)
                 main.Dispose()
                 start.Dispose()
             End Sub, "Yes")
        Assert.Contains("I agree", Said())
        Assert.True(File.Exists(data))
        Dim saved As New DataSet()
        saved.ReadXml(data)
        Assert.Equal("Car Logbook Pro", saved.Tables("Sys").Rows(0)("SystemName"))
        Assert.Equal("ID", saved.Tables("Sys").Rows(0)("SortString"))
        ' The first start must write the default Sys row, 7 rows in P and the backup X0.xml, but
        ' no X1.xml.
        Assert.Equal(7, saved.Tables("P").Rows.Count)
        Assert.True(File.Exists(Path.Combine(backup, "X0.xml")))
        Assert.False(File.Exists(Path.Combine(backup, "X1.xml")))

        ' After two more loads, X2.xml must exist, and the stored sort stays "ID".
        DS().DataLoad("", False)
        DS().DataLoad("", False)
        Assert.True(File.Exists(Path.Combine(backup, "X2.xml")))
        Assert.Equal("ID", DS().Sys.Rows(0)("SortString"))
    End Sub

    <Fact>
    Public Sub SaveWritesTheDataAndReloadsEqual()
        Fresh(Trip("abc 123", "2024/07/01", "2024/07/02", 1000, 1100), Buy("abc 123", "2024/08/01", "fuel", 40, 60))
        OnUi(Sub()
                 Dim main As Form = MainWindow()
                 DS().Sys.Rows(0)("Owner") = "Jan"
                 Press(main, "MenuFileSave")
                 main.Dispose()
             End Sub)
        ' The XML after a reload must equal the XML before it, and the Owner set before
        ' MenuFileSave must survive, which shows the save round-trips.
        Dim before As String = DS().Ds.GetXml()
        DS().DataLoad("", False)
        Assert.Equal(before, DS().Ds.GetXml())
        Assert.Equal("Jan", DS().Sys.Rows(0)("Owner"))
        Assert.Equal(2, DS().T.Rows.Count)
    End Sub

    <Fact>
    Public Sub ADataFileOfAnotherProgramIsRefusedAndEmptied()
        Dim other As String = Path.Combine(Work, "other.xml")
        Fresh(Trip("abc 123", "2024/07/01", "2024/07/02", 1000, 1100))
        ' A copy is written whose system name differs. Loading it must give the refusal, answered
        ' "OK", and leave the trip table empty.
        DS().Sys.Rows(0)("SystemName") = "Boat log"
        DS().Ds.WriteXml(other)
        OnUi(Sub() DS().DataLoad(other, True), "OK")
        Assert.Contains("is not Car Logbook Pro data", Said())
        Assert.Equal(0, DS().T.Rows.Count)
    End Sub
End Class
