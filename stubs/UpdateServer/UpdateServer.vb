Imports System.IO
Imports System.Net
Imports System.Net.Sockets
''' <summary>
''' Stand-in for the maker's update web server, which cannot be had here. It serves the files of a
''' folder of its own (www beside it, or the folder given second) on 127.0.0.1 at a port (8765, or
''' the one given first). Tepros reaches it as a proxy (http_proxy=http://127.0.0.1:8765), so the
''' URLs in VBAll stay as they are: a request for http://any-host/VerUp/Tepros5/File.dat is
''' answered with www/VerUp/Tepros5/File.dat, and a missing file with 404.
''' </summary>
Module UpdateServer
    Sub Main(ByVal Args As String())
        Start(If(Args.Length > 0, CInt(Args(0)), 8765), If(Args.Length > 1, Args(1), Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "www")))
        Threading.Thread.Sleep(Threading.Timeout.Infinite)
    End Sub

    ''' <summary>Serves Root at Port until the returned listener is stopped.</summary>
    Public Function Start(ByVal Port As Integer, ByVal Root As String) As TcpListener
        Dim Listener As New TcpListener(IPAddress.Loopback, Port)
        Listener.Start()
        Dim Loop1 As New Threading.Thread(Sub()
                                              Try
                                                  Do
                                                      Using Client As TcpClient = Listener.AcceptTcpClient()
                                                          Answer(Client.GetStream(), Root)
                                                      End Using
                                                  Loop
                                              Catch ex As SocketException
                                              Catch ex As ObjectDisposedException
                                              End Try
                                          End Sub) With {.IsBackground = True}
        Loop1.Start()
        Return Listener
    End Function

    Private Sub Answer(ByVal Stream As NetworkStream, ByVal Root As String)
        Dim Reader As New StreamReader(Stream)
        ' The request line is "GET http://host/path HTTP/1.1" through a proxy, or "GET /path ...".
        Dim Target As String = Reader.ReadLine().Split(" "c)(1)
        Do While Reader.ReadLine() <> ""
        Loop
        Dim UrlPath As String = New Uri(New Uri("http://localhost/"), Target).AbsolutePath
        Dim FileName As String = Path.Combine(Root, Uri.UnescapeDataString(UrlPath).TrimStart("/"c))
        Dim Body As Byte() = {}
        Dim Status As String = "404 Not Found"
        If File.Exists(FileName) Then
            Body = File.ReadAllBytes(FileName)
            Status = "200 OK"
        End If
        Dim Head As Byte() = Text.Encoding.ASCII.GetBytes("HTTP/1.1 " & Status & vbCrLf & "Content-Length: " & Body.Length & vbCrLf & "Connection: close" & vbCrLf & vbCrLf)
        Stream.Write(Head, 0, Head.Length)
        Stream.Write(Body, 0, Body.Length)
    End Sub
End Module
