' Stand-in for the update server that File > Update asks, which cannot be had here. It serves
' HTTP on 127.0.0.1 as the proxy that the program uses (http_proxy): cd_stat.php?type=cd_update
' redirects to the newest edition in its folder (files named jalmeno_cd_YYYY_MM_DD...), and
' /downloads/<name> serves that file.
' Usage: UpdateServer.exe [port (8099)] [folder of editions (editions beside the exe)]
Module UpdateServer

    Sub Main(ByVal args As String())
        Dim port As Integer = If(args.Length > 0, Integer.Parse(args(0)), 8099)
        Dim folder As String = If(args.Length > 1, args(1), Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "editions"))
        Dim listener As New TcpListener(IPAddress.Loopback, port)
        listener.Start()
        Console.WriteLine("Update server stand-in on 127.0.0.1:{0}, editions in {1}", port, folder)
        Do
            Using client As TcpClient = listener.AcceptTcpClient(), stream As NetworkStream = client.GetStream()
                Answer(stream, folder)
            End Using
        Loop
    End Sub

    Private Sub Answer(ByVal stream As NetworkStream, ByVal folder As String)
        Dim reader As New StreamReader(stream)
        Dim requestLine As String = reader.ReadLine()
        Do While Not String.IsNullOrEmpty(reader.ReadLine())
        Loop
        If requestLine Is Nothing Then Return
        ' Through a proxy the request line holds the whole address.
        Dim target As New Uri(New Uri("http://localhost/"), requestLine.Split(" "c)(1))
        Console.WriteLine(requestLine)
        Dim newest As String = Directory.GetFiles(folder, "jalmeno_cd_*").Select(Function(f) Path.GetFileName(f)).OrderBy(Function(n) n, StringComparer.Ordinal).LastOrDefault()
        If target.AbsolutePath.EndsWith("/cd_stat.php") AndAlso target.Query = "?type=cd_update" AndAlso newest IsNot Nothing Then
            Send(stream, "302 Found", "Location: " & target.GetLeftPart(UriPartial.Authority) & "/downloads/" & newest & vbCrLf, New Byte() {})
        ElseIf target.AbsolutePath.StartsWith("/downloads/") AndAlso File.Exists(Path.Combine(folder, Path.GetFileName(target.AbsolutePath))) Then
            Send(stream, "200 OK", "", File.ReadAllBytes(Path.Combine(folder, Path.GetFileName(target.AbsolutePath))))
        Else
            Send(stream, "404 Not Found", "", New Byte() {})
        End If
    End Sub

    Private Sub Send(ByVal stream As NetworkStream, ByVal status As String, ByVal headers As String, ByVal body As Byte())
        Dim head As Byte() = Text.Encoding.ASCII.GetBytes("HTTP/1.1 " & status & vbCrLf & headers & "Content-Length: " & body.Length & vbCrLf & "Connection: close" & vbCrLf & "Proxy-Connection: close" & vbCrLf & vbCrLf)
        stream.Write(head, 0, head.Length)
        stream.Write(body, 0, body.Length)
    End Sub
End Module
