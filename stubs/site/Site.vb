' Stand-in for the two sites that Form1 names, servers that can't be had here: an HTTP server on 127.0.0.1,
' reached as the proxy (http_proxy), that answers by the request's host and writes each request it serves.
' The videos come from videos.txt beside it (id, tab, title). Usage: site.exe <port>
Module Site
    ''' <summary>
    ''' Answers each connection with one bare HTML page, then closes it, where the real sites serve
    ''' full pages: a title, plus a link list on the YouTube home page or a version line for
    ''' checkversion.asp; other paths get a 404.
    ''' </summary>
    Const Latest As String = "version1_0"

    Sub Main(args As String())
        Dim videos As New Dictionary(Of String, String)
        For Each line As String In File.ReadAllLines(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "videos.txt"))
            Dim fields As String() = line.Split(ControlChars.Tab)
            videos(fields(0)) = fields(1)
        Next
        Dim listener As New Sockets.TcpListener(IPAddress.Loopback, CInt(args(0)))
        listener.Start()
        Do
            Using client As Sockets.TcpClient = listener.AcceptTcpClient(), stream As Stream = client.GetStream()
                Dim reader As New StreamReader(stream)
                Dim target As New Uri(reader.ReadLine().Split(" "c)(1))
                Do While reader.ReadLine() <> ""
                Loop
                Console.WriteLine(target)
                Dim status As String = "200 OK", title As String = Nothing, body As String = ""
                Select Case target.Host & target.AbsolutePath
                    Case "www.youtube.com/"
                        title = "YouTube"
                        For Each video As KeyValuePair(Of String, String) In videos
                            body &= "<p><a href=""/watch?v=" & video.Key & """>" & WebUtility.HtmlEncode(video.Value) & "</a></p>"
                        Next
                    Case "www.youtube.com/watch"
                        If videos.TryGetValue(Query(target, "v"), title) Then title &= " - YouTube"
                    Case "www2.softwarehouse.example/"
                        title = "softwarehouse.example"
                    Case "www2.softwarehouse.example/checkversion.asp"
                        title = "Version check"
                        body = If(Query(target, "id") = Latest, "You have the latest version.", "Version " & Latest & " is available.")
                End Select
                If title Is Nothing Then status = "404 Not Found" : title = status
                Dim page As Byte() = Text.Encoding.UTF8.GetBytes("<html><head><title>" & WebUtility.HtmlEncode(title) & "</title></head><body>" & body & "</body></html>")
                Dim head As Byte() = Text.Encoding.ASCII.GetBytes("HTTP/1.1 " & status & vbCrLf & "Content-Type: text/html; charset=utf-8" & vbCrLf & "Content-Length: " & page.Length & vbCrLf & "Connection: close" & vbCrLf & vbCrLf)
                stream.Write(head, 0, head.Length)
                stream.Write(page, 0, page.Length)
            End Using
        Loop
    End Sub

    Function Query(target As Uri, name As String) As String
        Return Uri.UnescapeDataString(Text.RegularExpressions.Regex.Match(target.Query, "[?&]" & name & "=([^&]*)").Groups(1).Value)
    End Function
End Module
