Imports System.IO
Imports System.Threading

''' <summary>Jobs 19, 24 and 25, through the stand-ins in stubs/ that the start command brings up.</summary>
Public Class ExcelUpdateHelpTests

    <Fact>
    Public Sub ExportToExcelWritesTheViewAndTheComments()
        Fresh(Trip("abc 123", "2024/07/01", "2024/07/02", 1000, 1100), Trip("xyz 789", "2024/07/03", "2024/07/04", 500, 600))
        Microsoft.Win32.Registry.ClassesRoot.CreateSubKey("Excel.Application").Close()
        OnUi(Sub() M("ExportToExcel"), "Yes")
        Dim view() As String = File.ReadAllLines(Path.Combine(Work, "Current View.txt"))
        Assert.Equal(3, view.Length)
        Assert.StartsWith("ID" & vbTab & "Locked" & vbTab & "Marker" & vbTab & "Purchase" & vbTab & "Car", view(0))
        Assert.StartsWith("1" & vbTab & "False" & vbTab & "False" & vbTab & "False" & vbTab & "abc 123", view(1))
        Assert.StartsWith("2" & vbTab & "False" & vbTab & "False" & vbTab & "False" & vbTab & "xyz 789", view(2))
        Dim comments() As String = File.ReadAllLines(Path.Combine(Work, "Comments.txt"))
        Assert.StartsWith("Exported as at ", comments(0))
        Assert.Equal({"Sort set to ID", "", "Note legend", "?" & vbTab & "Note is not updated", "(dup)" & vbTab & "Duplicated record"}, comments.Skip(1).Take(5).ToArray())
        Assert.Equal("ok" & vbTab & "Ok", comments.Last())
    End Sub

    Private Shared Sub CheckForUpdates(ParamArray answers() As Object)
        FromMain("MenuUpdateCheck", answers)
    End Sub

    <Fact>
    Public Sub CheckForUpdatesTellsOfANewerVersionOrTheLatestAndReportsNoServer()
        Fresh()
        Dim version As String = Path.Combine(Work, "version.txt")
        File.WriteAllText(version, "3.1" & vbLf)
        Environment.SetEnvironmentVariable("http_proxy", "http://127.0.0.1:8732")
        Dim server As Process = Process.Start(New ProcessStartInfo("mono", """" & Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "UpdateServer.exe") & """ 8732 """ & version & """") With {.UseShellExecute = False})
        Try
            Thread.Sleep(1500)
            CheckForUpdates("Yes", "No")
            Assert.Contains("is at version 3.0 do you wish to upgrade to version 3.1?", Said())
            File.WriteAllText(version, "3.0" & vbLf)
            CheckForUpdates("Yes", "OK")
            Assert.Contains("Car Logbook Pro is at the latest version", Said())
        Finally
            server.Kill()
            server.WaitForExit()
        End Try
        CheckForUpdates("Yes", "OK")
        Assert.Contains("Error in accessing internet check for updates failed", Said())
    End Sub

    <Fact>
    Public Sub HelpOpensTheHelpFileInTheViewerOrSaysItIsMissing()
        Fresh()
        Dim help As String = CStr(G("gFileHelp")).Replace("\", "/")
        Dim record As String = Path.Combine(Work, "Help Viewer.txt")
        File.Copy(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Car Logbook Pro Help.htm"), help, True)
        If File.Exists(record) Then File.Delete(record)
        Environment.SetEnvironmentVariable("MONO_HELP_VIEWER", Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "HelpViewer.exe"))
        Dim openHelp As Action = Sub()
                                 Dim main As Form = MainWindow()
                                 Press(main, "MenuHelpContent")
                                 main.Dispose()
                             End Sub
        OnUi(openHelp)
        For i As Integer = 1 To 40
            If File.Exists(record) Then Exit For
            Thread.Sleep(250)
        Next
        Assert.Contains("Car Logbook Pro Help.htm", File.ReadAllText(record))
        File.Delete(help)
        OnUi(openHelp, "OK")
        Assert.Contains("Help not available can't find", Said())
    End Sub
End Class
