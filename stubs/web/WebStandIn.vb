' Stand-in for the web site that the program reads its moon servers, news and upgrades from, which
' can't be had here. A small web server of its own: it listens on 127.0.0.1 at the port it is given
' and serves the files of the folder it is given by the request's path (a request through a proxy
' carries the whole URL), 404 for what the folder lacks.
' Usage: mono WebStandIn.exe PORT FOLDER, then start the program with http_proxy=http://127.0.0.1:PORT
Imports System.IO
Imports System.Net
Imports System.Net.Sockets
Imports System.Text

Public Module WebStandIn
    Public Sub Main(ByVal args() As String)
        Serve(New TcpListener(IPAddress.Loopback, CInt(args(0))), args(1))
    End Sub

    ''' <summary>Answers each request, one at a time, until the listener is stopped.</summary>
    Public Sub Serve(ByVal obj_LISTENER As TcpListener, ByVal str_FOLDER As String)
        obj_LISTENER.Start()
        Do
            Dim obj_CLIENT As TcpClient
            Try
                obj_CLIENT = obj_LISTENER.AcceptTcpClient()
            Catch obj_EX As SocketException
                Exit Sub
            End Try
            Using obj_CLIENT
                Dim obj_STREAM As NetworkStream = obj_CLIENT.GetStream()
                Dim obj_READER As New StreamReader(obj_STREAM, Encoding.ASCII)
                Dim str_REQUEST As String = obj_READER.ReadLine()
                Do While obj_READER.ReadLine() <> ""
                Loop
                If str_REQUEST Is Nothing OrElse str_REQUEST.Split(" "c).Length < 2 Then Continue Do

                Dim str_PATH As String = New Uri(New Uri("http://localhost/"), str_REQUEST.Split(" "c)(1)).AbsolutePath
                Dim str_FILE As String = Path.Combine(str_FOLDER, Uri.UnescapeDataString(str_PATH).TrimStart("/"c))
                Dim bln_FOUND As Boolean = File.Exists(str_FILE)
                Dim byt_BODY() As Byte = If(bln_FOUND, File.ReadAllBytes(str_FILE), Encoding.ASCII.GetBytes("Not Found"))
                Dim byt_HEAD() As Byte = Encoding.ASCII.GetBytes(If(bln_FOUND, "HTTP/1.0 200 OK", "HTTP/1.0 404 Not Found") & vbCrLf &
                                                                 "Content-Length: " & byt_BODY.Length & vbCrLf & "Connection: close" & vbCrLf & vbCrLf)
                obj_STREAM.Write(byt_HEAD, 0, byt_HEAD.Length)
                obj_STREAM.Write(byt_BODY, 0, byt_BODY.Length)
            End Using
        Loop
    End Sub
End Module
