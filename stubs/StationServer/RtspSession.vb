' Stand-in for the radio stations' streaming servers, for local tests only.
' RtspSession plays the server side of the RTSP exchange (Windows Media flavour, RTP interleaved
' on the TCP connection) that the recorder runs (RECORDING.md §3.3). Each request gets one reply
' in one write, "RTSP/1.0 <code> <reason>", CRLF line ends, Content-Length whenever there is a body:
'   DESCRIBE       -> SDP: the first a=control is the request URL, a=maxps is the packet size,
'                     a=pgmpu carries the ASF header (base64), one m=audio with a=control:audio.
'                     A URL containing "nortsp" gets 404 instead (to make the client fall back to MMS).
'   GET_PARAMETER  -> 200, no body (before PLAY and as keep-alive while data flows; for a URL
'                     containing "split", a reply while data flows goes in two writes, a pause apart)
'   SETUP          -> 200 with Session: <id>;timeout=<s> and the Transport echoed
'   PLAY           -> 200, nothing else in that write
'   SET_PARAMETER  -> body read, 200 without a body; after PLAY, pause, then the data frames,
'                     pause, then a SET_PARAMETER request as end of stream (client's done code 5)
'   TEARDOWN       -> 200 and close
' A data frame is 24 00 LEN(BE16), the RTP header 80 60 seq(BE16) ts(BE32) ssrc(BE32), the payload
' header 40 + the ASF packet length (BE24), then one whole ASF packet.
Friend Class RtspSession
    Private Const SessionId As String = "5432100123"
    Private Const Ssrc As Long = &H5354414EL

    Private ReadOnly mStation As Station
    Private ReadOnly mConn As Conn
    Private ReadOnly mId As Integer
    Private mPlaying As Boolean
    Private mSetUp As Boolean
    Private mTornDown As Boolean
    Private mInData As Boolean
    Private mUrl As String = ""
    Private mCSeq As Integer = 100

    Private Class Request
        Public Method As String
        Public Url As String
        Public ReadOnly Headers As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)
        Public Body As Byte() = New Byte() {}

        Public Function Header(name As String) As String
            Dim v As String = Nothing
            Return If(Headers.TryGetValue(name, v), v, "")
        End Function
    End Class

    Public Sub New(station As Station, conn As Conn, id As Integer)
        mStation = station
        mConn = conn
        mId = id
    End Sub

    Public Sub Run()
        Do Until mTornDown
            Dim req As Request = ReadRequest(True)
            If req Is Nothing Then Return
            Answer(req)
            If req.Method = "SET_PARAMETER" AndAlso mPlaying Then
                mPlaying = False
                If Not mStation.Gap() Then Return
                If Not SendFrames() Then Return
                If mStation.HoldAtEnd Then
                    mStation.WriteLog("#" & mId & " RTSP holding the connection open")
                    mStation.WaitUntil(Stopwatch.StartNew(), Long.MaxValue, AddressOf ServiceClient)
                    Return
                End If
                If Not mStation.Gap() Then Return
                mCSeq += 1
                mConn.Send(Bytes.Ascii("SET_PARAMETER " & mUrl & " RTSP/1.0" & vbCrLf &
                                       "CSeq: " & mCSeq & vbCrLf &
                                       "Session: " & SessionId & vbCrLf &
                                       "Content-Length: 0" & vbCrLf & vbCrLf))
                mStation.WriteLog("#" & mId & " RTSP -> SET_PARAMETER (end of stream)")
            End If
        Loop
    End Sub

    ''' <summary>Replies to one request.</summary>
    Private Sub Answer(req As Request)
        Dim asf As AsfSource = mStation.Asf
        Select Case req.Method
            Case "DESCRIBE"
                If asf Is Nothing OrElse req.Url.IndexOf("nortsp", StringComparison.OrdinalIgnoreCase) >= 0 Then
                    Reply(req, "404 Not Found", Nothing, Nothing)
                    Return
                End If
                mUrl = req.Url.TrimEnd("/"c)
                Dim sdp As String =
                    "v=0" & vbCrLf &
                    "o=- 0 0 IN IP4 127.0.0.1" & vbCrLf &
                    "s=Stand-in station" & vbCrLf &
                    "c=IN IP4 0.0.0.0" & vbCrLf &
                    "t=0 0" & vbCrLf &
                    "a=control:" & mUrl & vbCrLf &
                    "a=maxps:" & asf.PacketSize & vbCrLf &
                    "a=pgmpu:data:application/vnd.ms.wms-hdr.asfv1;base64," & Convert.ToBase64String(asf.Header) & vbCrLf &
                    "m=audio 0 RTP/AVP 96" & vbCrLf &
                    "a=rtpmap:96 x-asf-pf/1000" & vbCrLf &
                    "a=control:audio" & vbCrLf
                Reply(req, "200 OK", "Content-Type: application/sdp" & vbCrLf & "X-Playlist-Gen-Id: 1" & vbCrLf, sdp)
            Case "SETUP"
                mSetUp = True
                Reply(req, "200 OK", "Transport: " & req.Header("Transport") & vbCrLf, Nothing)
            Case "PLAY"
                mPlaying = mSetUp
                Reply(req, "200 OK", "Range: npt=0.000-" & vbCrLf, Nothing)
            Case "GET_PARAMETER", "SET_PARAMETER", "OPTIONS"
                Reply(req, "200 OK", Nothing, Nothing)
            Case "TEARDOWN"
                Reply(req, "200 OK", Nothing, Nothing)
                mTornDown = True
            Case Else
                Reply(req, "501 Not Implemented", Nothing, Nothing)
        End Select
    End Sub

    Private Sub Reply(req As Request, status As String, extraHeaders As String, body As String)
        Dim text As String = "RTSP/1.0 " & status & vbCrLf & "CSeq: " & req.Header("CSeq") & vbCrLf
        If mSetUp Then text &= "Session: " & SessionId & ";timeout=" & mStation.RtspSessionTimeout & vbCrLf
        If extraHeaders IsNot Nothing Then text &= extraHeaders
        If body IsNot Nothing Then text &= "Content-Length: " & body.Length & vbCrLf
        text &= vbCrLf & body
        If mInData AndAlso mUrl.IndexOf("split", StringComparison.OrdinalIgnoreCase) >= 0 Then
            mStation.SendSplit(mConn, Bytes.Ascii(text))
        Else
            mConn.Send(Bytes.Ascii(text))
        End If
        mStation.WriteLog("#" & mId & " RTSP -> " & status)
    End Sub

    Private Function SendFrames() As Boolean
        Dim asf As AsfSource = mStation.Asf
        mStation.WriteLog("#" & mId & " RTSP data: " & asf.Packets.Count & " packets of " & asf.PacketSize & " bytes")
        Dim sw As Stopwatch = Stopwatch.StartNew()
        For i As Integer = 0 To asf.Packets.Count - 1
            If Not mStation.WaitUntil(sw, mStation.AsfDueMs(i), AddressOf ServiceClient) Then Return False
            Dim pk As Byte() = asf.Packets(i)
            Dim f(20 + pk.Length - 1) As Byte
            f(0) = &H24
            f(1) = 0
            Bytes.PutBE(f, 2, f.Length - 4, 2)
            f(4) = &H80
            f(5) = &H60
            Bytes.PutBE(f, 6, i And &HFFFF, 2)
            Bytes.PutBE(f, 8, asf.SendTimes(i), 4)
            Bytes.PutBE(f, 12, Ssrc, 4)
            f(16) = &H40
            Bytes.PutBE(f, 17, pk.Length, 3)
            Array.Copy(pk, 0, f, 20, pk.Length)
            If Not mConn.Send(f) Then Return False
        Next
        Return True
    End Function

    ''' <summary>Answers requests that arrive while data flows (keep-alive GET_PARAMETER,
    ''' TEARDOWN) between two frames. False once the client tears down or closes.</summary>
    Private Function ServiceClient() As Boolean
        mInData = True
        Do
            Dim req As Request = ReadRequest(False)
            If req Is Nothing Then Exit Do
            Answer(req)
        Loop
        Return Not (mConn.Closed OrElse mTornDown)
    End Function

    ''' <summary>The next whole request, or Nothing (connection ended, or nothing complete yet
    ''' when block is False).</summary>
    Private Function ReadRequest(block As Boolean) As Request
        Dim headEnd As Integer
        If block Then
            headEnd = mConn.WaitForPattern(Bytes.CrLfCrLf, 65536)
        Else
            mConn.Receive(0)
            headEnd = mConn.IndexOf(Bytes.CrLfCrLf)
        End If
        If headEnd < 0 Then Return Nothing
        Dim lines As String() = Text.Encoding.ASCII.GetString(mConn.Take(headEnd + 4)).Split({vbCrLf}, StringSplitOptions.RemoveEmptyEntries)
        Dim first As String() = lines(0).Split(" "c)
        Dim req As New Request With {.Method = first(0), .Url = If(first.Length > 1, first(1), "")}
        For k As Integer = 1 To lines.Length - 1
            Dim colon As Integer = lines(k).IndexOf(":"c)
            If colon > 0 Then req.Headers(lines(k).Substring(0, colon).Trim()) = lines(k).Substring(colon + 1).Trim()
        Next
        Dim len As Integer = 0
        Integer.TryParse(req.Header("Content-Length"), len)
        If len > 0 Then
            If Not mConn.WaitFor(len) Then Return Nothing
            req.Body = mConn.Take(len)
        End If
        mStation.WriteLog("#" & mId & " RTSP <- " & lines(0) & If(len > 0, " (+" & len & " bytes)", ""))
        Return req
    End Function
End Class
