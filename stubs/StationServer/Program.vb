' Stand-in for the radio stations' streaming servers, for local tests only.
' Command line entry point; see README.md for the options, ports and URLs.
Module Program
    Private Const Usage As String =
        "Stand-in station server for local tests (listens on 127.0.0.1 only)." & vbLf &
        "usage: StationServer.exe [--http PORT] [--mms PORT] [--rtsp PORT] [--mp3 FILE] [--asf FILE]" & vbLf &
        "                         [--fast | --interval MS] [--gap MS] [--hold] [--rtsp-timeout S] [--quiet]" & vbLf &
        "  --http PORT        playlists and the MP3 stream (default 8000)" & vbLf &
        "  --mms PORT         MMS over TCP; also answers RTSP (default 1755)" & vbLf &
        "  --rtsp PORT        RTSP; also answers MMS (default 5554)" & vbLf &
        "                     PORT 0 picks a free port, ""off"" disables it" & vbLf &
        "  --mp3 FILE         MP3 file served, looped, at /stream.mp3" & vbLf &
        "  --asf FILE         ASF file with fixed-size packets served over MMS and RTSP" & vbLf &
        "  --fast             same as --interval 5" & vbLf &
        "  --interval MS      one ASF packet / MP3 frame every MS ms instead of real time" & vbLf &
        "  --gap MS           pause before messages that must arrive alone (default 300)" & vbLf &
        "  --hold             after the last ASF packet keep the connection open, no end message" & vbLf &
        "  --rtsp-timeout S   timeout= in the RTSP Session header (default 60)" & vbLf &
        "  --quiet            no log lines, only the READY line"

    Function Main(args As String()) As Integer
        Dim httpPort As Integer = 8000, mmsPort As Integer = 1755, rtspPort As Integer = 5554
        Dim mp3 As String = Nothing, asf As String = Nothing
        Dim interval As Integer = -1, gap As Integer = 300, timeout As Integer = 60
        Dim hold As Boolean = False, quiet As Boolean = False
        Try
            Dim i As Integer = 0
            Do While i < args.Length
                Dim a As String = args(i)
                Select Case a
                    Case "--fast" : interval = 5
                    Case "--hold" : hold = True
                    Case "--quiet" : quiet = True
                    Case "-h", "--help"
                        Console.WriteLine(Usage)
                        Return 0
                    Case "--http", "--mms", "--rtsp", "--mp3", "--asf", "--interval", "--gap", "--rtsp-timeout"
                        If i + 1 >= args.Length Then Throw New ArgumentException(a & " needs a value")
                        Dim v As String = args(i + 1)
                        i += 1
                        Select Case a
                            Case "--http" : httpPort = PortArg(v)
                            Case "--mms" : mmsPort = PortArg(v)
                            Case "--rtsp" : rtspPort = PortArg(v)
                            Case "--mp3" : mp3 = v
                            Case "--asf" : asf = v
                            Case "--interval" : interval = Integer.Parse(v)
                            Case "--gap" : gap = Integer.Parse(v)
                            Case "--rtsp-timeout" : timeout = Integer.Parse(v)
                        End Select
                    Case Else
                        Throw New ArgumentException("unknown option " & a)
                End Select
                i += 1
            Loop
            If mp3 Is Nothing AndAlso asf Is Nothing Then Throw New ArgumentException("give --mp3 and/or --asf")
        Catch ex As Exception When TypeOf ex Is ArgumentException OrElse TypeOf ex Is FormatException
            Console.Error.WriteLine("StationServer: " & ex.Message)
            Console.Error.WriteLine(Usage)
            Return 2
        End Try

        Dim st As Station
        Try
            st = New Station(mp3, asf)
            st.PacketIntervalMs = interval
            st.MessageGapMs = gap
            st.HoldAtEnd = hold
            st.RtspSessionTimeout = timeout
            If Not quiet Then st.Log = Console.Out
            For Each w As String In st.AsfWarnings
                Console.Error.WriteLine("StationServer: warning: " & asf & ": " & w)
            Next
            st.Start(httpPort, mmsPort, rtspPort)
        Catch ex As Exception
            Console.Error.WriteLine("StationServer: " & ex.Message)
            Return 1
        End Try

        If Not quiet Then
            If asf IsNot Nothing Then
                Console.WriteLine("ASF: header " & st.AsfHeaderLength & " bytes, " & st.AsfPacketCount &
                                  " packets of " & st.AsfPacketSize & " bytes")
            End If
            If st.HttpPort >= 0 Then
                Console.WriteLine("  " & st.HttpUrl("stream.mp3") & "    " & st.HttpUrl("test.m3u") & "    " & st.HttpUrl("test.pls"))
                Console.WriteLine("  " & st.HttpUrl("mms.asx") & "  -> " & st.MmsUrl("mms"))
                Console.WriteLine("  " & st.HttpUrl("rtsp.asx") & " -> " & st.RtspUrl("rtsp"))
            End If
            If st.MmsPort >= 0 OrElse st.RtspPort >= 0 Then
                Console.WriteLine("  " & st.MmsUrl("test") & "    " & st.RtspUrl("test") & "    " & st.RtspUrl("nortsp") & " (RTSP 404, MMS works)")
            End If
        End If
        ' A line a script can wait for and read the ports from (useful with port 0).
        Console.WriteLine("READY http=" & st.HttpPort & " mms=" & st.MmsPort & " rtsp=" & st.RtspPort)
        Console.Out.Flush()
        Threading.Thread.Sleep(Threading.Timeout.Infinite)
        Return 0
    End Function

    Private Function PortArg(v As String) As Integer
        If v = "off" Then Return -1
        Dim p As Integer = Integer.Parse(v)
        If p < -1 OrElse p > 65535 Then Throw New ArgumentException("bad port " & v)
        Return p
    End Function
End Module
