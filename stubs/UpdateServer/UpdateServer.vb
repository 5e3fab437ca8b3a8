' Stand-in for the maker's web server that Tools > Check For Updates downloads the version file
' from. It listens on 127.0.0.1 at the port given and is reached as the program's HTTP proxy
' (http_proxy), so each request line carries the full address. A request for ".../clp/clps.txt" is
' answered with the version file given (clps.txt beside this program by default); anything else gets
' 404. Usage: UpdateServer.exe port [version file]
Imports System.IO
Imports System.Net
Imports System.Net.Sockets
Imports System.Text

Module UpdateServer
    Sub Main(args As String())
        Dim versionFile As String = If(args.Length > 1, args(1), Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "clps.txt"))
        Dim listener As New TcpListener(IPAddress.Loopback, CInt(args(0)))
        listener.Start()
        Do
            Using client As TcpClient = listener.AcceptTcpClient()
                Try
                    Answer(client.GetStream(), versionFile)
                Catch ex As IOException
                End Try
            End Using
        Loop
    End Sub

    Private Sub Answer(stream As NetworkStream, versionFile As String)
        Dim reader As New StreamReader(stream, Encoding.ASCII)
        Dim requestLine As String = reader.ReadLine()
        Do While reader.ReadLine() <> ""
        Loop
        Dim parts() As String = If(requestLine, "").Split(" "c)
        Dim status As String = "404 Not Found"
        Dim body() As Byte = Encoding.ASCII.GetBytes("Not found")
        If parts.Length > 1 AndAlso parts(1).EndsWith("/clp/clps.txt") AndAlso File.Exists(versionFile) Then
            status = "200 OK"
            body = File.ReadAllBytes(versionFile)
        End If
        Dim head() As Byte = Encoding.ASCII.GetBytes("HTTP/1.1 " & status & vbCrLf & "Content-Type: text/plain" & vbCrLf &
                                                  "Content-Length: " & body.Length & vbCrLf & "Connection: close" & vbCrLf & vbCrLf)
        stream.Write(head, 0, head.Length)
        stream.Write(body, 0, body.Length)
    End Sub
End Module
