' Stand-in for the help viewer (and the desktop's browser) that Mono runs for Help.ShowHelp through
' MONO_HELP_VIEWER: a viewer is a host program this machine does not have. It records what it was
' asked to open, a line a request, in "Help Viewer.txt" in the working folder, and prints it.
Imports System.IO

Module HelpViewer
    Sub Main(args As String())
        Dim target As String = String.Join(" ", args)
        File.AppendAllText(Path.Combine(Environment.CurrentDirectory, "Help Viewer.txt"), target & Environment.NewLine)
        Console.WriteLine("Opened " & target)
    End Sub
End Module
