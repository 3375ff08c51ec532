' Stand-in for the POI web server behind www.telrovia.com and www.poigps.com. It serves the files of
' a folder on 127.0.0.1, reached as a proxy (http_proxy=http://127.0.0.1:PORT): the request line holds
' the absolute URL, and the file is found by its path. poi.xml goes to anyone; any other file only to
' a request with the HTTP Basic credentials given on the command line.
'     mono PoiServer.exe FOLDER PORT USER PASSWORD
Imports System.IO
Imports System.Net
Imports System.Net.Sockets
Imports System.Text

Module PoiServer
    Sub Main(ByVal args() As String)
        Dim folder As String = Path.GetFullPath(args(0))
        Dim credentials As String = "Basic " & Convert.ToBase64String(Encoding.UTF8.GetBytes(args(2) & ":" & args(3)))
        Dim listener As New TcpListener(IPAddress.Loopback, CInt(args(1)))
        listener.Start()
        Console.WriteLine("PoiServer: " & folder & " on 127.0.0.1:" & args(1))
        Do
            Dim client As TcpClient = listener.AcceptTcpClient()
            Threading.ThreadPool.QueueUserWorkItem(Sub() Serve(client, folder, credentials))
        Loop
    End Sub

    ''' <summary>Answers the requests of one connection until the client closes it (HTTP/1.1 keep-alive).</summary>
    Private Sub Serve(ByVal client As TcpClient, ByVal folder As String, ByVal credentials As String)
        Using client
            Try
                Dim stream As NetworkStream = client.GetStream()
                Dim reader As New StreamReader(stream, Encoding.ASCII)
                Dim request() As String = (reader.ReadLine() & "").Split(" "c)
                Do While request.Length = 3
                    Dim authorization As String = ""
                    Dim header As String = reader.ReadLine()
                    Do While Not String.IsNullOrEmpty(header)
                        If header.StartsWith("Authorization:", StringComparison.OrdinalIgnoreCase) Then authorization = header.Substring(14).Trim()
                        header = reader.ReadLine()
                    Loop
                    Dim filePath As String = Uri.UnescapeDataString(New Uri(New Uri("http://localhost/"), request(1)).AbsolutePath)
                    Dim file As String = Path.Combine(folder, filePath.TrimStart("/"c))
                    If Not filePath.Equals("/poi.xml", StringComparison.OrdinalIgnoreCase) AndAlso authorization <> credentials Then
                        Reply(stream, "401 Unauthorized", "WWW-Authenticate: Basic realm=""POI""" & vbCrLf, Encoding.ASCII.GetBytes("401 Unauthorized"))
                    ElseIf Not IO.File.Exists(file) Then
                        Reply(stream, "404 Not Found", "", Encoding.ASCII.GetBytes("404 Not Found"))
                    Else
                        Reply(stream, "200 OK", "", IO.File.ReadAllBytes(file))
                    End If
                    request = (reader.ReadLine() & "").Split(" "c)
                Loop
            Catch ex As IOException
                ' The client went away.
            End Try
        End Using
    End Sub

    Private Sub Reply(ByVal stream As Stream, ByVal status As String, ByVal headers As String, ByVal body() As Byte)
        Dim head() As Byte = Encoding.ASCII.GetBytes("HTTP/1.1 " & status & vbCrLf & headers &
                                                     "Content-Length: " & body.Length & vbCrLf & vbCrLf)
        stream.Write(head, 0, head.Length)
        stream.Write(body, 0, body.Length)
    End Sub
End Module
