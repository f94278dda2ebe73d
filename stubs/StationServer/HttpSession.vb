' Stand-in for the radio stations' streaming servers, for local tests only.
' HttpSession answers one HTTP request: a playlist (.m3u, .pls, .asx) or the endless MP3 stream.
'   GET /<name>.m3u        -> #EXTM3U and http://127.0.0.1:<http>/stream.mp3
'   GET /<name>.pls        -> [playlist] with File1=http://127.0.0.1:<http>/stream.mp3
'   GET /<name>.asx        -> ASX whose Ref href is mms://127.0.0.1:<mms>/<name>, or, when <name>
'                             starts with "rtsp", rtsp://127.0.0.1:<rtsp>/<name>
'   GET /stream.mp3        -> 200 audio/mpeg, the MP3 file's bytes looped forever, paced
'   GET /stream.mp3?once   -> the same, but the file only once, then the connection is closed
'   anything else          -> 404
Friend Class HttpSession
    Private ReadOnly mStation As Station
    Private ReadOnly mConn As Conn
    Private ReadOnly mId As Integer

    Public Sub New(station As Station, conn As Conn, id As Integer)
        mStation = station
        mConn = conn
        mId = id
    End Sub

    Public Sub Run()
        Dim headEnd As Integer = mConn.WaitForPattern(Bytes.CrLfCrLf, 16384)
        If headEnd < 0 Then Return
        Dim head As String = Text.Encoding.ASCII.GetString(mConn.Take(headEnd + 4))
        Dim requestLine As String = head.Substring(0, head.IndexOf(vbCrLf))
        mStation.WriteLog("#" & mId & " HTTP " & requestLine)
        Dim parts As String() = requestLine.Split(" "c)
        If parts.Length < 2 OrElse parts(0) <> "GET" Then
            SendText("404 Not Found", "text/plain", "Not found" & vbCrLf)
            Return
        End If
        Dim target As String = parts(1)
        Dim query As String = ""
        Dim q As Integer = target.IndexOf("?"c)
        If q >= 0 Then
            query = target.Substring(q + 1)
            target = target.Substring(0, q)
        End If
        Dim fileName As String = target.Substring(target.LastIndexOf("/"c) + 1)
        Dim name As String = IO.Path.GetFileNameWithoutExtension(fileName)
        Dim ext As String = IO.Path.GetExtension(fileName).ToLowerInvariant()
        Dim streamUrl As String = mStation.HttpUrl("stream.mp3")

        If target.Equals("/stream.mp3", StringComparison.OrdinalIgnoreCase) AndAlso mStation.Mp3 IsNot Nothing Then
            StreamMp3(query.Equals("once", StringComparison.OrdinalIgnoreCase))
        ElseIf ext = ".m3u" AndAlso name <> "" Then
            SendText("200 OK", "audio/x-mpegurl", "#EXTM3U" & vbCrLf & streamUrl & vbCrLf)
        ElseIf ext = ".pls" AndAlso name <> "" Then
            SendText("200 OK", "audio/x-scpls", "[playlist]" & vbCrLf & "NumberOfEntries=1" & vbCrLf &
                     "File1=" & streamUrl & vbCrLf & "Version=2" & vbCrLf)
        ElseIf ext = ".asx" AndAlso name <> "" AndAlso (mStation.MmsPort >= 0 OrElse mStation.RtspPort >= 0) Then
            Dim href As String = If(name.StartsWith("rtsp", StringComparison.OrdinalIgnoreCase),
                                    mStation.RtspUrl(name), mStation.MmsUrl(name))
            SendText("200 OK", "video/x-ms-asf",
                     "<ASX version=""3.0"">" & vbCrLf &
                     "  <Title>Stand-in station</Title>" & vbCrLf &
                     "  <Entry>" & vbCrLf &
                     "    <Ref href=""" & href & """ />" & vbCrLf &
                     "  </Entry>" & vbCrLf &
                     "</ASX>" & vbCrLf)
        Else
            SendText("404 Not Found", "text/plain", "Not found" & vbCrLf)
        End If
    End Sub

    Private Sub SendText(status As String, contentType As String, body As String)
        Dim b As Byte() = Text.Encoding.UTF8.GetBytes(body)
        mConn.Send(Bytes.Ascii("HTTP/1.0 " & status & vbCrLf &
                               "Content-Type: " & contentType & vbCrLf &
                               "Content-Length: " & b.Length & vbCrLf &
                               "Connection: close" & vbCrLf & vbCrLf))
        mConn.Send(b)
        mStation.WriteLog("#" & mId & " -> " & status)
    End Sub

    ''' <summary>Sends the MP3 chunks in a loop. Every 20 ms or so it sends, in one write, all
    ''' chunks that are due (at most about 8 KB). It stops when the client closes (or after one pass with once).</summary>
    Private Sub StreamMp3(once As Boolean)
        If Not mConn.Send(Bytes.Ascii("HTTP/1.0 200 OK" & vbCrLf & "Content-Type: audio/mpeg" & vbCrLf &
                                      "Cache-Control: no-cache" & vbCrLf & vbCrLf)) Then Return
        mStation.WriteLog("#" & mId & " -> 200, MP3 stream" & If(once, " (once)", ""))
        Dim mp3 As Mp3Source = mStation.Mp3
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Dim due As Double = 0       ' when chunk n is due, in ms
        Dim n As Long = 0           ' chunks sent, over all passes
        Dim pending As New IO.MemoryStream()
        Do
            Dim i As Integer = CInt(n Mod mp3.Chunks.Count)
            If once AndAlso n = mp3.Chunks.Count Then Exit Do
            Dim waitNeeded As Boolean = due > sw.ElapsedMilliseconds
            If waitNeeded OrElse pending.Length >= 8192 Then
                If pending.Length > 0 Then
                    If Not mConn.Send(pending.ToArray()) Then Exit Do
                    pending.SetLength(0)
                End If
                If Not mStation.WaitUntil(sw, CLng(Math.Ceiling(due)), AddressOf ClientStillThere) Then Exit Do
            End If
            pending.Write(mp3.Chunks(i), 0, mp3.Chunks(i).Length)
            n += 1
            due = If(mStation.PacketIntervalMs >= 0, n * mStation.PacketIntervalMs, due + mp3.Durations(i))
        Loop
        If pending.Length > 0 Then mConn.Send(pending.ToArray())
        mStation.WriteLog("#" & mId & " MP3 stream ended after " & n & " frames")
    End Sub

    ''' <summary>The recorder sends nothing after its request; anything readable means it closed
    ''' (or stray bytes, which are dropped).</summary>
    Private Function ClientStillThere() As Boolean
        If mConn.Receive(0) Then mConn.Take(mConn.Count)
        Return Not mConn.Closed
    End Function
End Class
