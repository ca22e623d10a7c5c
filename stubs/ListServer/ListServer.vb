' Stand-in for the block-list providers' web servers, which can't be reached from here.
' P2Wiz reaches it as an HTTP proxy (UseProxy, Address and Port in [NET]), so a request line carries
' the whole URL. It answers with the file FOLDER/HOST/PATH, or 404 when there is no such file.
' Given USER:PASSWORD, it asks for them as a proxy's Basic authentication (407) before it answers,
' and keeps the connection open for the request that brings them. Each connection has its own task.
' Usage: ListServer FOLDER PORT [USER:PASSWORD]
Module ListServer
    Sub Main(ByVal args() As String)
        Dim listener As New Net.Sockets.TcpListener(Net.IPAddress.Loopback, CInt(args(1)))
        listener.Start()
        Console.WriteLine("Serving " & args(0) & " on " & listener.LocalEndpoint.ToString())
        Do
            Dim client As Net.Sockets.TcpClient = listener.AcceptTcpClient()
            Threading.Tasks.Task.Run(
                Sub()
                    Using client
                        Dim stream As Net.Sockets.NetworkStream = client.GetStream()
                        Dim reader As New IO.StreamReader(stream)
                        Dim request As String = reader.ReadLine()
                        Do While request <> ""
                            Dim url As New Uri(request.Split(" "c)(1))
                            Dim agent As String = "", referer As String = "", login As String = ""
                            Dim line As String = reader.ReadLine()
                            Do While line <> ""
                                If line.StartsWith("User-Agent:", StringComparison.OrdinalIgnoreCase) Then agent = line.Substring(11).Trim()
                                If line.StartsWith("Referer:", StringComparison.OrdinalIgnoreCase) Then referer = line.Substring(8).Trim()
                                If line.StartsWith("Proxy-Authorization: Basic ", StringComparison.OrdinalIgnoreCase) Then login = Text.Encoding.UTF8.GetString(Convert.FromBase64String(line.Substring(27).Trim()))
                                line = reader.ReadLine()
                            Loop

                            Dim file As String = IO.Path.Combine(args(0), url.Host & Uri.UnescapeDataString(url.AbsolutePath))
                            Dim found As Boolean = IO.File.Exists(file)
                            Dim body As Byte() = If(found, IO.File.ReadAllBytes(file), New Byte() {})
                            Dim status As String = If(found, "200 OK", "404 Not Found")
                            Dim extra As String = "Connection: close"
                            If args.Length > 2 AndAlso login <> args(2) Then
                                body = New Byte() {}
                                status = "407 Proxy Authentication Required"
                                extra = "Proxy-Authenticate: Basic realm=""ListServer"""
                            End If
                            Dim head As Byte() = Text.Encoding.ASCII.GetBytes("HTTP/1.1 " & status & vbCrLf & extra & vbCrLf & "Content-Length: " & body.Length & vbCrLf & vbCrLf)
                            stream.Write(head, 0, head.Length)
                            stream.Write(body, 0, body.Length)
                            Console.WriteLine(url.ToString() & " User-Agent: " & agent & " Referer: " & referer & " " & status)
                            request = If(status.StartsWith("407"), reader.ReadLine(), "")
                        Loop
                    End Using
                End Sub)
        Loop
    End Sub
End Module
