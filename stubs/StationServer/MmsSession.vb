' Stand-in for the radio stations' streaming servers, for local tests only.
' MmsSession plays the server side of the MMS-over-TCP exchange that the recorder runs
' (RECORDING.md §3.2). Every command has a 40-byte header:
'   0  01 00 00 00          4  CE FA 0B B0           8  length - 16 (LE32)    12  "MMS "
'   16 (length - 16) / 8    20 sequence number       24 time sent (8, zero)
'   32 (length - 32) / 8    36 command (LE16)        38 direction (LE16): 3 to the server, 4 to the client
' followed by a body padded to a multiple of 8. The server answers each client command with one
' command in one write and then waits for the client's next one:
'   0x01 -> 0x01    0x18 -> 0x15    0x02 -> 0x02    0x05 (open, with the media path) -> 0x06
'   0x15 -> 0x11, pause, the header as one data packet with AFFlags 0x0C
'   0x33 -> 0x21
'   0x07 -> 0x05, pause, the data packets, pause, 0x1E (end of stream: the client's done code 4;
'          for a path containing "split", 0x1E goes in two writes, a pause apart)
'   0x0D (client stops) -> nothing; 0x1B (ping answer) -> nothing
' Data packets carry an 8-byte prefix: LocationId (LE32), incarnation (u8), AFFlags (u8),
' size including the prefix (LE16).
Friend Class MmsSession
    Private ReadOnly mStation As Station
    Private ReadOnly mConn As Conn
    Private ReadOnly mId As Integer
    Private mSeq As Integer
    Private mStopRequested As Boolean
    Private mSplit As Boolean

    Public Sub New(station As Station, conn As Conn, id As Integer)
        mStation = station
        mConn = conn
        mId = id
    End Sub

    Public Sub Run()
        Dim asf As AsfSource = mStation.Asf
        If asf Is Nothing Then
            mStation.WriteLog("#" & mId & " MMS refused: no ASF file")
            Return
        End If
        Do
            Dim msg As Byte() = ReadCommand(True)
            If msg Is Nothing Then Return
            Dim cmd As Integer = Bytes.LE16(msg, 36)
            Select Case cmd
                Case &H1
                    Reply(&H1, New Byte(7) {})
                Case &H18
                    Reply(&H15, New Byte(7) {})
                Case &H2
                    Reply(&H2, New Byte(7) {})
                Case &H5
                    Dim path As String = Text.Encoding.Unicode.GetString(msg, 56, msg.Length - 56).TrimEnd(ChrW(0))
                    mStation.WriteLog("#" & mId & " MMS open """ & path & """")
                    mSplit = path.IndexOf("split", StringComparison.OrdinalIgnoreCase) >= 0
                    ' The client reads byte 63 (1 or 2; it only logs it) and bytes 92-95, the
                    ' packet size, at fixed offsets; the rest of the 148 bytes stays zero.
                    Dim body(107) As Byte
                    body(63 - 40) = 2
                    Bytes.PutLE32(body, 92 - 40, asf.PacketSize)
                    Reply(&H6, body)
                Case &H15
                    Reply(&H11, New Byte(7) {})
                    If Not mStation.Gap() Then Return
                    mStation.WriteLog("#" & mId & " MMS header, " & asf.Header.Length & " bytes")
                    If Not mConn.Send(DataPacket(0, &HC, asf.Header)) Then Return
                Case &H33
                    Reply(&H21, New Byte(7) {})
                Case &H7
                    Reply(&H5, New Byte(7) {})
                    If Not mStation.Gap() Then Return
                    If Not SendPackets(asf) Then Return
                    If mStation.HoldAtEnd Then
                        mStation.WriteLog("#" & mId & " MMS holding the connection open")
                        mStation.WaitUntil(Stopwatch.StartNew(), Long.MaxValue, AddressOf ServiceClient)
                        Return
                    End If
                    If Not mStation.Gap() Then Return
                    Reply(&H1E, New Byte(7) {})
                Case &HD
                    mStation.WriteLog("#" & mId & " MMS client stops")
                Case Else
                    mStation.WriteLog("#" & mId & " MMS ignored command 0x" & cmd.ToString("X2"))
            End Select
        Loop
    End Sub

    Private Function SendPackets(asf As AsfSource) As Boolean
        mStation.WriteLog("#" & mId & " MMS data: " & asf.Packets.Count & " packets of " & asf.PacketSize & " bytes")
        Dim sw As Stopwatch = Stopwatch.StartNew()
        For i As Integer = 0 To asf.Packets.Count - 1
            If Not mStation.WaitUntil(sw, mStation.AsfDueMs(i), AddressOf ServiceClient) Then Return False
            If Not mConn.Send(DataPacket(i, 0, asf.Packets(i))) Then Return False
        Next
        Return True
    End Function

    ''' <summary>Handles what the client sends while data flows. False once it stops or closes.</summary>
    Private Function ServiceClient() As Boolean
        Do
            Dim msg As Byte() = ReadCommand(False)
            If msg Is Nothing Then Exit Do
            Dim cmd As Integer = Bytes.LE16(msg, 36)
            If cmd = &HD Then
                mStation.WriteLog("#" & mId & " MMS client stops")
                mStopRequested = True
            ElseIf cmd <> &H1B Then
                mStation.WriteLog("#" & mId & " MMS ignored command 0x" & cmd.ToString("X2"))
            End If
        Loop
        Return Not (mConn.Closed OrElse mStopRequested)
    End Function

    ''' <summary>The next whole client command, or Nothing (connection ended, or nothing complete
    ''' yet when block is False).</summary>
    Private Function ReadCommand(block As Boolean) As Byte()
        If block Then
            If Not mConn.WaitFor(12) Then Return Nothing
        Else
            mConn.Receive(0)
            If mConn.Count < 12 Then Return Nothing
        End If
        Dim head As Byte() = New Byte(11) {}
        For k As Integer = 0 To 11
            head(k) = mConn.ByteAt(k)
        Next
        If Bytes.IndexOf(head, AsfSource.MmsMarker, 4, 8) <> 4 Then
            mStation.WriteLog("#" & mId & " MMS: not a command, closing")
            mConn.Close()
            Return Nothing
        End If
        Dim total As Long = Bytes.LE32(head, 8) + 16
        If total < 40 OrElse total > 65536 Then
            mStation.WriteLog("#" & mId & " MMS: bad command length " & total & ", closing")
            mConn.Close()
            Return Nothing
        End If
        If block Then
            If Not mConn.WaitFor(CInt(total)) Then Return Nothing
        ElseIf mConn.Count < total Then
            Return Nothing
        End If
        Dim msg As Byte() = mConn.Take(CInt(total))
        mStation.WriteLog("#" & mId & " MMS <- 0x" & Bytes.LE16(msg, 36).ToString("X2") & " (" & total & " bytes)")
        Return msg
    End Function

    ''' <summary>Sends a server-to-client command with the given body (padded to 8 bytes).</summary>
    Private Sub Reply(cmd As Integer, body As Byte())
        Dim bodyLen As Integer = ((body.Length + 7) \ 8) * 8
        Dim total As Integer = 40 + bodyLen
        Dim m(total - 1) As Byte
        m(0) = 1
        Array.Copy(AsfSource.MmsMarker, 0, m, 4, 4)
        Bytes.PutLE32(m, 8, total - 16)
        Array.Copy(Bytes.Ascii("MMS "), 0, m, 12, 4)
        Bytes.PutLE32(m, 16, (total - 16) \ 8)
        Bytes.PutLE16(m, 20, mSeq)
        mSeq += 1
        Bytes.PutLE32(m, 32, (total - 32) \ 8)
        Bytes.PutLE16(m, 36, cmd)
        Bytes.PutLE16(m, 38, 4)
        Array.Copy(body, 0, m, 40, body.Length)
        If mSplit AndAlso cmd = &H1E Then mStation.SendSplit(mConn, m) Else mConn.Send(m)
        mStation.WriteLog("#" & mId & " MMS -> 0x" & cmd.ToString("X2"))
    End Sub

    Private Shared Function DataPacket(locationId As Integer, afFlags As Byte, payload As Byte()) As Byte()
        Dim p(payload.Length + 8 - 1) As Byte
        Bytes.PutLE32(p, 0, locationId)
        p(4) = 1
        p(5) = afFlags
        Bytes.PutLE16(p, 6, p.Length)
        Array.Copy(payload, 0, p, 8, payload.Length)
        Return p
    End Function
End Class
