' Stand-in for the download host that DownLoadM.vb names (www.fennevel.co.jp/HTmdb/), which cannot
' be reached. Listening on 127.0.0.1, it answers as an HTTP proxy: for each request it sends the
' file named by the last part of the requested address from its folder (HTSource.lzh for
' .../HTmdb/Day1/HTSource.lzh), or 404 when there is none.
' Start:  mono DownloadServer.exe [port [folder]]   (8080 and the current folder if not given)
' Point the program at it with http_proxy=http://127.0.0.1:<port>.
Public Module DownloadServer

    Sub Main(ByVal args() As String)
        Dim port As Integer = 8080
        Dim folder As String = Directory.GetCurrentDirectory()
        If args.Length > 0 Then port = CInt(args(0))
        If args.Length > 1 Then folder = Path.GetFullPath(args(1))
        Dim listener As New TcpListener(IPAddress.Loopback, port)
        listener.Start()
        Console.WriteLine("Serving {0} on http://127.0.0.1:{1}/", folder, CType(listener.LocalEndpoint, IPEndPoint).Port)
        Serve(listener, folder)
    End Sub

    ''' <summary>Answers one request at a time until the listener is stopped.</summary>
    Public Sub Serve(ByVal listener As TcpListener, ByVal folder As String)
        Do
            Dim client As TcpClient
            Try
                client = listener.AcceptTcpClient()
            Catch ex As SocketException
                Exit Do
            Catch ex As ObjectDisposedException
                Exit Do
            End Try
            Try
                Using client
                    Answer(client.GetStream(), folder)
                End Using
            Catch ex As IOException
                Console.WriteLine(ex.Message)
            End Try
        Loop
    End Sub

    Private Sub Answer(ByVal stream As NetworkStream, ByVal folder As String)
        ' The request line names the whole address (GET http://host/path HTTP/1.1); the headers
        ' that follow, up to the empty line, are read and not needed.
        Dim reader As New StreamReader(stream, Encoding.ASCII)
        Dim request As String = reader.ReadLine()
        Dim line As String = request
        Do While Not String.IsNullOrEmpty(line)
            line = reader.ReadLine()
        Loop
        If request Is Nothing Then Exit Sub
        Dim parts() As String = request.Split(" "c)
        Dim name As String = If(parts.Length > 1, parts(1), "")
        name = name.Split("?"c)(0)
        name = Uri.UnescapeDataString(name.Substring(name.LastIndexOf("/"c) + 1))
        Dim file As String = Path.Combine(folder, name)
        Dim body() As Byte
        Dim status As String
        If name <> "" AndAlso name.IndexOfAny(Path.GetInvalidFileNameChars()) < 0 AndAlso IO.File.Exists(file) Then
            body = IO.File.ReadAllBytes(file)
            status = "200 OK"
        Else
            body = Encoding.ASCII.GetBytes("Not found: " & name)
            status = "404 Not Found"
        End If
        Dim head() As Byte = Encoding.ASCII.GetBytes("HTTP/1.0 " & status & vbCrLf & _
            "Content-Type: application/octet-stream" & vbCrLf & _
            "Content-Length: " & body.Length & vbCrLf & _
            "Connection: close" & vbCrLf & vbCrLf)
        stream.Write(head, 0, head.Length)
        stream.Write(body, 0, body.Length)
        Console.WriteLine("{0} -> {1}", request, status)
    End Sub

End Module
