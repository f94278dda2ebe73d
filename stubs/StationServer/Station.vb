' Stand-in for the radio stations' streaming servers, for local tests only.
' Station is the server itself: it listens on 127.0.0.1 only, on an HTTP port (playlists and an
' endless MP3 stream) and on up to two media ports that each speak both MMS over TCP and RTSP,
' telling them apart by the first byte a client sends (0x01: MMS, anything else: RTSP).
Imports System.Net
Imports System.Net.Sockets
Imports System.Threading

''' <summary>
''' A stand-in station server that a test can run in-process:
''' <code>
''' Using st As New Station("data/tone.mp3", "data/tone.asf")
'''     st.PacketIntervalMs = 5
'''     st.Start()                  ' free ports; see HttpPort, MmsPort, RtspPort
'''     ... record from st.MmsUrl("test") ...
''' End Using                       ' or st.Stop()
''' </code>
''' </summary>
Public Class Station
    Implements IDisposable

    Private ReadOnly mAsf As AsfSource
    Private ReadOnly mMp3 As Mp3Source
    Private ReadOnly mListeners As New List(Of TcpListener)
    Private ReadOnly mAcceptThreads As New List(Of Thread)
    Private ReadOnly mSockets As New List(Of Socket)
    Private ReadOnly mLogLock As New Object
    Private mStopping As Boolean
    Private mConnCount As Integer
    Private mHttpPort As Integer = -1
    Private mMmsPort As Integer = -1
    Private mRtspPort As Integer = -1

    ''' <summary>Loads the media files; either may be Nothing (then that stream is not offered).</summary>
    Public Sub New(mp3Path As String, asfPath As String)
        If Not String.IsNullOrEmpty(mp3Path) Then mMp3 = New Mp3Source(mp3Path)
        If Not String.IsNullOrEmpty(asfPath) Then mAsf = New AsfSource(asfPath)
    End Sub

    ''' <summary>-1 (default): pace ASF packets by their send times and MP3 frames by their
    ''' durations, about real time. 0 or more: one ASF packet or MP3 frame every this many ms.</summary>
    Public Property PacketIntervalMs As Integer = -1

    ''' <summary>Pause in ms before a message that must reach the client in a read of its own:
    ''' the ASF header after MMS 0x11, the data after MMS 0x05 and after the RTSP SET_PARAMETER
    ''' reply, and the end-of-stream message.</summary>
    Public Property MessageGapMs As Integer = 300

    ''' <summary>False (default): after the last ASF packet, end the stream (MMS 0x1E, RTSP
    ''' SET_PARAMETER frame). True: send nothing more and keep the connection open until the
    ''' client closes it (to test a user stop).</summary>
    Public Property HoldAtEnd As Boolean

    ''' <summary>The timeout= value in the RTSP Session header, in seconds.</summary>
    Public Property RtspSessionTimeout As Integer = 60

    ''' <summary>Where to write a line per event; Nothing (default) for silence.</summary>
    Public Property Log As IO.TextWriter

    ''' <summary>The bound ports after Start; -1 when that port is off.</summary>
    Public ReadOnly Property HttpPort As Integer
        Get
            Return mHttpPort
        End Get
    End Property

    Public ReadOnly Property MmsPort As Integer
        Get
            Return mMmsPort
        End Get
    End Property

    Public ReadOnly Property RtspPort As Integer
        Get
            Return mRtspPort
        End Get
    End Property

    ''' <summary>Notes about the ASF file that the recorder may trip over (empty when none).</summary>
    Public ReadOnly Property AsfWarnings As String()
        Get
            Return If(mAsf Is Nothing, New String() {}, mAsf.Warnings.ToArray())
        End Get
    End Property

    ''' <summary>Length of the ASF header as sent: the Header Object plus the 50-byte Data Object head (0 without an ASF file).</summary>
    Public ReadOnly Property AsfHeaderLength As Integer
        Get
            Return If(mAsf Is Nothing, 0, mAsf.Header.Length)
        End Get
    End Property

    ''' <summary>The fixed ASF data packet size P (0 without an ASF file).</summary>
    Public ReadOnly Property AsfPacketSize As Integer
        Get
            Return If(mAsf Is Nothing, 0, mAsf.PacketSize)
        End Get
    End Property

    ''' <summary>How many ASF data packets one stream sends (0 without an ASF file).</summary>
    Public ReadOnly Property AsfPacketCount As Integer
        Get
            Return If(mAsf Is Nothing, 0, mAsf.Packets.Count)
        End Get
    End Property

    Friend ReadOnly Property Asf As AsfSource
        Get
            Return mAsf
        End Get
    End Property

    Friend ReadOnly Property Mp3 As Mp3Source
        Get
            Return mMp3
        End Get
    End Property

    Friend ReadOnly Property IsStopping As Boolean
        Get
            Return mStopping
        End Get
    End Property

    ''' <summary>Starts listening on 127.0.0.1. For each port: 0 picks a free port, a negative
    ''' value leaves it off. The MMS and RTSP ports both accept either protocol.</summary>
    Public Sub Start(Optional httpPort As Integer = 0, Optional mmsPort As Integer = 0, Optional rtspPort As Integer = 0)
        mHttpPort = Listen(httpPort, "HTTP")
        mMmsPort = Listen(mmsPort, "MMS/RTSP")
        mRtspPort = Listen(rtspPort, "RTSP/MMS")
    End Sub

    ''' <summary>Stops listening and closes every open connection. It waits (briefly) until the
    ''' ports are closed, so they refuse connections once it returns; the session threads end
    ''' on their own shortly after.</summary>
    Public Sub [Stop]()
        mStopping = True
        SyncLock mListeners
            For Each l As TcpListener In mListeners
                l.Stop()
            Next
            mListeners.Clear()
            ' Mono closes a socket only once a pending Poll on it returns (at most 50 ms here).
            For Each t As Thread In mAcceptThreads
                t.Join(1000)
            Next
            mAcceptThreads.Clear()
        End SyncLock
        SyncLock mSockets
            For Each s As Socket In mSockets
                Try
                    s.Close()
                Catch
                End Try
            Next
            mSockets.Clear()
        End SyncLock
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        [Stop]()
    End Sub

    ''' <summary>http://127.0.0.1:HttpPort/path (path without the leading "/").</summary>
    Public Function HttpUrl(path As String) As String
        Return "http://127.0.0.1:" & HttpPort & "/" & path
    End Function

    ''' <summary>mms://127.0.0.1:MmsPort/name (falls back to the RTSP port when the MMS port is off).</summary>
    Public Function MmsUrl(name As String) As String
        Return "mms://127.0.0.1:" & If(MmsPort >= 0, MmsPort, RtspPort) & "/" & name
    End Function

    ''' <summary>rtsp://127.0.0.1:RtspPort/name (falls back to the MMS port when the RTSP port is off).</summary>
    Public Function RtspUrl(name As String) As String
        Return "rtsp://127.0.0.1:" & If(RtspPort >= 0, RtspPort, MmsPort) & "/" & name
    End Function

    Private Function Listen(port As Integer, kind As String) As Integer
        If port < 0 Then Return -1
        Dim l As New TcpListener(IPAddress.Loopback, port)
        l.Start()
        SyncLock mListeners
            mListeners.Add(l)
        End SyncLock
        Dim bound As Integer = CType(l.LocalEndpoint, IPEndPoint).Port
        Dim isHttp As Boolean = (kind = "HTTP")
        Dim t As New Thread(Sub() AcceptLoop(l, isHttp))
        t.IsBackground = True
        t.Name = kind & " " & bound
        t.Start()
        SyncLock mListeners
            mAcceptThreads.Add(t)
        End SyncLock
        WriteLog(kind & " listening on 127.0.0.1:" & bound)
        Return bound
    End Function

    Private Sub AcceptLoop(l As TcpListener, isHttp As Boolean)
        Do Until mStopping
            Dim s As Socket
            Try
                If Not l.Server.Poll(50000, SelectMode.SelectRead) Then Continue Do
                s = l.AcceptSocket()
            Catch ex As Exception When TypeOf ex Is SocketException OrElse TypeOf ex Is ObjectDisposedException OrElse TypeOf ex Is InvalidOperationException
                Exit Do
            End Try
            SyncLock mSockets
                mSockets.Add(s)
            End SyncLock
            Dim id As Integer = Interlocked.Increment(mConnCount)
            Dim t As New Thread(Sub() Serve(s, isHttp, id))
            t.IsBackground = True
            t.Start()
        Loop
    End Sub

    Private Sub Serve(s As Socket, isHttp As Boolean, id As Integer)
        Dim c As New Conn(Me, s)
        Try
            If isHttp Then
                Call New HttpSession(Me, c, id).Run()
            ElseIf c.WaitFor(1) Then
                If c.ByteAt(0) = 1 Then
                    Call New MmsSession(Me, c, id).Run()
                Else
                    Call New RtspSession(Me, c, id).Run()
                End If
            End If
        Catch ex As Exception
            WriteLog("#" & id & " failed: " & ex.Message)
        Finally
            c.Close()
            SyncLock mSockets
                mSockets.Remove(s)
            End SyncLock
            WriteLog("#" & id & " closed")
        End Try
    End Sub

    Friend Sub WriteLog(text As String)
        Dim w As IO.TextWriter = Log
        If w Is Nothing Then Return
        SyncLock mLogLock
            w.WriteLine(DateTime.Now.ToString("HH:mm:ss.fff") & " " & text)
            w.Flush()
        End SyncLock
    End Sub

    ''' <summary>Waits until the stopwatch reaches dueMs, calling service (when given) every 20 ms
    ''' or so to answer the client. False if service returns False or the server stops.</summary>
    Friend Function WaitUntil(sw As Stopwatch, dueMs As Long, service As Func(Of Boolean)) As Boolean
        Do
            If mStopping Then Return False
            If service IsNot Nothing AndAlso Not service() Then Return False
            Dim left As Long = dueMs - sw.ElapsedMilliseconds
            If left <= 0 Then Return True
            Thread.Sleep(CInt(Math.Min(left, 20)))
        Loop
    End Function

    ''' <summary>Sleeps MessageGapMs. False if the server stops meanwhile.</summary>
    Friend Function Gap() As Boolean
        Return WaitUntil(Stopwatch.StartNew(), MessageGapMs, Nothing)
    End Function

    ''' <summary>Sends data in two writes, MessageGapMs apart, cut in the middle (for paths
    ''' containing "split"). False if the connection ends or the server stops.</summary>
    Friend Function SendSplit(conn As Conn, data As Byte()) As Boolean
        Dim half As Integer = data.Length \ 2
        Return conn.Send(data.Take(half).ToArray()) AndAlso Gap() AndAlso conn.Send(data.Skip(half).ToArray())
    End Function

    ''' <summary>When the i-th ASF packet is due, in ms after the first one.</summary>
    Friend Function AsfDueMs(i As Integer) As Long
        If PacketIntervalMs >= 0 Then Return CLng(i) * PacketIntervalMs
        Return Math.Max(0, mAsf.SendTimes(i) - mAsf.SendTimes(0))
    End Function
End Class
