Imports System.IO
Imports System.Threading

''' <summary>Jobs 19, 24, 25 and 27, through the stand-ins in stubs/ that the start command brings up.</summary>
Public Class ExcelUpdateHelpTests

    <Fact>
    Public Sub ExportToExcelWritesTheViewAndTheComments()
        ' Two trips, so the exported view should hold a header line and two data lines.
        Fresh(Trip("abc 123", "2024/07/01", "2024/07/02", 1000, 1100), Trip("xyz 789", "2024/07/03", "2024/07/04", 500, 600))
        ' Creates the Excel.Application key under the registry's classes root, so the program
        ' finds that class and starts the export.
        Microsoft.Win32.Registry.ClassesRoot.CreateSubKey("Excel.Application").Close()
        ' The export raises one message box, answered Yes; the sheets are written as tab-separated
        ' text files when the program makes the application visible.
        OnUi(Sub() M("ExportToExcel"), "Yes")
        Dim view() As String = File.ReadAllLines(Path.Combine(Work, "Current View.txt"))
        Assert.Equal(3, view.Length)
        Assert.StartsWith("ID" & vbTab & "Locked" & vbTab & "Marker" & vbTab & "Purchase" & vbTab & "Car", view(0))
        Assert.StartsWith("1" & vbTab & "False" & vbTab & "False" & vbTab & "False" & vbTab & "abc 123", view(1))
        Assert.StartsWith("2" & vbTab & "False" & vbTab & "False" & vbTab & "False" & vbTab & "xyz 789", view(2))
        Dim comments() As String = File.ReadAllLines(Path.Combine(Work, "Comments.txt"))
        Assert.StartsWith("Exported as at ", comments(0))
        ' After the timestamp line come the sort, a blank line and the note legend, starting with
        ' the "?" and "(dup)" entries.
        Assert.Equal({"Sort set to ID", "", "Note legend", "?" & vbTab & "Note is not updated", "(dup)" & vbTab & "Duplicated record"}, comments.Skip(1).Take(5).ToArray())
        Assert.Equal("ok" & vbTab & "Ok", comments.Last())
    End Sub

    ''' <summary>
    ''' The help viewer program appends each address it is asked to open to Record, one line per
    ''' request.
    ''' </summary>
    Private Shared ReadOnly Viewer As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "HelpViewer.exe")
    Private Shared ReadOnly Record As String = Path.Combine(Work, "Help Viewer.txt")

    ''' <summary>Has the desktop's opener hand pages to the viewer stand-in, as the start command does.</summary>
    Private Shared Sub UseBrowser()
        ' Pages opened through the desktop's browser now reach the viewer program; the record is
        ' deleted so that lines from an earlier test cannot satisfy a check.
        Environment.SetEnvironmentVariable("BROWSER", "mono " & Viewer)
        If File.Exists(Record) Then File.Delete(Record)
    End Sub

    ''' <summary>What the viewer stand-in recorded, once it holds the given text or ten seconds have passed.</summary>
    Private Shared Function Viewed(text As String) As String
        ' Forty tries 250 ms apart give the ten seconds, since the viewer runs as a separate
        ' process and writes late.
        For i As Integer = 1 To 40
            If File.Exists(Record) AndAlso File.ReadAllText(Record).Contains(text) Then Exit For
            Thread.Sleep(250)
        Next
        ' Returns whatever was recorded even when the text never arrived, so the failed assertion
        ' shows what the viewer was actually asked to open.
        Return If(File.Exists(Record), File.ReadAllText(Record), "")
    End Function

    Private Shared Sub CheckForUpdates(ParamArray answers() As Object)
        FromMain("MenuUpdateCheck", answers)
    End Sub

    <Fact>
    Public Sub CheckForUpdatesTellsOfANewerVersionOrTheLatestAndReportsNoServer()
        Fresh()
        Dim version As String = Path.Combine(Work, "version.txt")
        ' The server answers a request for clps.txt with this file, so "3.1" is the newest version
        ' on offer.
        File.WriteAllText(version, "3.1" & vbLf)
        ' The update check goes through the local server on port 8732 as its HTTP proxy.
        Environment.SetEnvironmentVariable("http_proxy", "http://127.0.0.1:8732")
        Dim server As Process = Process.Start(New ProcessStartInfo("mono", """" & Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "UpdateServer.exe") & """ 8732 """ & version & """") With {.UseShellExecute = False})
        Try
            ' Gives the server process time to start listening before the first request.
            Thread.Sleep(1500)
            UseBrowser()
            ' Both message boxes answered Yes, the second agreeing to upgrade, which opens the
            ' upgrade page in the browser.
            CheckForUpdates("Yes", "Yes")
            Assert.Contains("is at version 3.0 do you wish to upgrade to version 3.1?", Said())
            Assert.Contains("http://www.vendor.example/clp/clpUpgrade.htm", Viewed("clpUpgrade"))
            ' With the offered version equal to the installed 3.0, the check only reports that it
            ' is up to date.
            File.WriteAllText(version, "3.0" & vbLf)
            CheckForUpdates("Yes", "OK")
            Assert.Contains("Car Logbook Pro is at the latest version", Said())
        Finally
            ' Once the server is gone the next check cannot connect, and the program reports the
            ' failure.
            server.Kill()
            server.WaitForExit()
        End Try
        CheckForUpdates("Yes", "OK")
        Assert.Contains("Error in accessing internet check for updates failed", Said())
    End Sub

    <Fact>
    Public Sub HelpOpensTheHelpFileInTheViewerOrSaysItIsMissing()
        Fresh()
        ' The program's help path uses backslashes, which are turned into slashes before the file
        ' is copied there.
        Dim help As String = CStr(G("gFileHelp")).Replace("\", "/")
        File.Copy(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Car Logbook Pro Help.htm"), help, True)
        If File.Exists(Record) Then File.Delete(Record)
        ' Help.ShowHelp under Mono runs the program named by MONO_HELP_VIEWER, here the viewer
        ' that records requests.
        Environment.SetEnvironmentVariable("MONO_HELP_VIEWER", Viewer)
        Dim openHelp As Action = Sub()
                                 Dim main As Form = MainWindow()
                                 Press(main, "MenuHelpContent")
                                 main.Dispose()
                             End Sub
        OnUi(openHelp)
        Assert.Contains("Car Logbook Pro Help.htm", Viewed("Help.htm"))
        ' Without the help file the program shows a message instead, which is answered OK.
        File.Delete(help)
        OnUi(openHelp, "OK")
        Assert.Contains("Help not available can't find", Said())
    End Sub

    <Fact>
    Public Sub MyHomeAndBuyMeNowOpenTheirPagesInTheBrowser()
        Fresh()
        UseBrowser()
        FromMain("MenuHome")
        ' Each menu opens its own page, so the second check waits for a different text.
        Assert.Contains("http://www.vendor.example/clp/clpHome.htm", Viewed("clpHome"))
        FromMain("MenuBuyNow")
        Assert.Contains("http://www.vendor.example/clp/clpOrder.htm", Viewed("clpOrder"))
    End Sub
End Class
