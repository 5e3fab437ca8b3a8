Imports System.IO
Imports System.Threading

''' <summary>
''' Jobs 1 and 28 as a user meets them: the program started by the start command in its own process,
''' worked with keys sent by xdotool.
''' </summary>
Public Class ProcessTests
    ''' <summary>
    ''' Four ".." steps climb from the test binary's base directory to the folder that holds
    ''' start.sh, so Start depends on how deep the output folder sits below it.
    ''' </summary>
    Private Shared ReadOnly Root As String = Path.GetFullPath(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "..", "..", "..", ".."))

    Private Shared Function Start(folder As String) As Process
        ' The script path and the folder are each wrapped in double quotes, so paths with spaces
        ' reach bash as single arguments. The caller owns the returned Process and disposes it
        ' with Using.
        Dim p As New ProcessStartInfo("bash", """" & Path.Combine(Root, "start.sh") & """ """ & folder & """")
        p.UseShellExecute = False
        p.RedirectStandardOutput = True
        Return Process.Start(p)
    End Function

    ''' <summary>
    ''' Xdo runs xdotool and blocks until it ends. Standard output is read to the end before
    ''' WaitForExit, so a full output pipe cannot stall the child while this waits. The text is
    ''' trimmed, so a search that finds nothing comes back as "".
    ''' </summary>
    Private Shared Function Xdo(args As String) As String
        Dim p As New ProcessStartInfo("xdotool", args)
        p.UseShellExecute = False
        p.RedirectStandardOutput = True
        p.RedirectStandardError = True
        Using x As Process = Process.Start(p)
            Dim text As String = x.StandardOutput.ReadToEnd()
            x.WaitForExit()
            Return text.Trim()
        End Using
    End Function

    ''' <summary>Waits for a window whose title matches, activates it and sends it the keys.</summary>
    Private Shared Sub Keys(title As String, ParamArray keyList() As String)
        Dim id As String = ""
        ' The search is retried up to 120 times, 500 ms apart, which allows about a minute for a
        ' slow start. A search can print several window ids one per line, and only the first is
        ' kept.
        For i As Integer = 1 To 120
            id = Xdo("search --onlyvisible --name """ & title & """").Split(ControlChars.Lf)(0)
            If id <> "" Then Exit For
            Thread.Sleep(500)
        Next
        ' An id that is still empty after all retries means no matching window ever appeared, so
        ' the test fails here instead of sending keys nowhere.
        Assert.NotEqual("", id)
        ' The pauses before activating and between keys give the program time to react, because
        ' xdotool returns as soon as a key is sent.
        Thread.Sleep(500)
        Xdo("windowactivate --sync " & id)
        For Each k As String In keyList
            Xdo("key " & k)
            Thread.Sleep(300)
        Next
    End Sub

    Private Shared Function NewFolder() As String
        ' The GUID in "N" format is 32 hex digits with no dashes. Each test therefore gets its own
        ' empty folder under Work, and files the started program writes cannot collide between
        ' tests.
        Dim d As String = Path.Combine(Work, Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(d)
        Return d
    End Function

    <Fact>
    Public Sub TheLicenceIsAskedFirstAndNoQuits()
        Dim folder As String = NewFolder()
        Using p As Process = Start(folder)
            ' After Tab then Return on the licence window, the process must end within 20 seconds
            ' and leave no data file behind.
            Keys("Software License Agreement", "Tab", "Return")
            Assert.True(p.WaitForExit(20000))
        End Using
        Assert.False(File.Exists(Path.Combine(folder, "Car Logbook Pro Data.xml")))
    End Sub

    <Fact>
    Public Sub ASecondCopyIsRefusedAndExitSavesOnceAndEnds()
        Dim folder As String = NewFolder()
        Dim data As String = Path.Combine(folder, "Car Logbook Pro Data.xml")
        Dim log As String = Path.Combine(folder, "Car Logbook Pro Log.txt")
        Using first As Process = Start(folder)
            Keys("Software License Agreement", "Return")
            ' Calling Keys with no keys only waits for the main window, so the data file is
            ' checked after that window is up.
            Keys("Car Logbook Pro - Shareware Version")
            Assert.True(File.Exists(data))
            Using second As Process = Start(folder)
                ' The ^ and $ anchors make the name pattern match only a window titled exactly
                ' CarLogBookPro.
                Keys("^CarLogBookPro$", "Return")
                Assert.True(second.WaitForExit(20000))
            End Using
            ' The second copy must have ended while the first keeps running.
            Assert.False(first.HasExited)
            ' Splitting on "Data Saved" yields one piece more than the number of matches. For
            ' example, two saves give 3 pieces, and after exit the count must be 4, which is
            ' exactly one new save.
            Dim saves As Integer = File.ReadAllText(log).Split({"Data Saved"}, StringSplitOptions.None).Length
            Keys("Car Logbook Pro - Shareware Version", "alt+f", "x")
            Assert.True(first.WaitForExit(20000))
            Assert.Equal(saves + 1, File.ReadAllText(log).Split({"Data Saved"}, StringSplitOptions.None).Length)
        End Using
        Dim saved As New DataSet()
        ' The file written on exit must read back as a DataSet whose Sys table holds the expected
        ' system name in its first row.
        saved.ReadXml(data)
        Assert.Equal("Car Logbook Pro", saved.Tables("Sys").Rows(0)("SystemName"))
    End Sub
End Class
