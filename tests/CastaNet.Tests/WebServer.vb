Imports System.IO
Imports System.Net
Imports System.Threading

''' <summary>
''' Serves the files of the tests' data folder over HTTP on 127.0.0.1, for the playlist pages the
''' stations fetch. A folder gives its index.php, a missing file 404, and the query string is ignored.
''' </summary>
Public Module WebServer
    Private ReadOnly sListener As HttpListener = Start()
    Public ReadOnly BaseUrl As String = sListener.Prefixes.First()

    Private Function Start() As HttpListener
        Dim port As Integer = FreePort()
        Dim l As New HttpListener()
        l.Prefixes.Add("http://127.0.0.1:" & port & "/")
        l.Start()
        Dim th As New Thread(Sub() Serve(l))
        th.IsBackground = True
        th.Start()
        Return l
    End Function

    Public Function FreePort() As Integer
        Dim tl As New Sockets.TcpListener(IPAddress.Loopback, 0)
        tl.Start()
        Dim port As Integer = CType(tl.LocalEndpoint, IPEndPoint).Port
        tl.Stop()
        Return port
    End Function

    Private Sub Serve(ByVal l As HttpListener)
        Do
            Dim ctx As HttpListenerContext = l.GetContext()
            Dim file As String = Path.Combine(TestEnv.DataDir, ctx.Request.Url.AbsolutePath.TrimStart("/"c))
            ' A folder URL gets its index page, as FranceVivace's first fetch (its template cut after
            ' the last "/") expects.
            If file.EndsWith("/") Then file &= "index.php"
            If IO.File.Exists(file) Then
                Dim body As Byte() = IO.File.ReadAllBytes(file)
                ctx.Response.ContentLength64 = body.Length
                ctx.Response.OutputStream.Write(body, 0, body.Length)
            Else
                ctx.Response.StatusCode = 404
            End If
            ctx.Response.Close()
        Loop
    End Sub
End Module
