' Stand-in for the radio stations' streaming servers, for local tests only.
' Loads the media files the server plays: an ASF file cut into its header and its fixed-size data
' packets, and an MP3 file cut into chunks that each end with one MPEG audio frame (for pacing).

''' <summary>An ASF file cut the way the MMS and RTSP sessions send it.</summary>
Friend Class AsfSource
    Private Shared ReadOnly HeaderObjectId As Byte() = {&H30, &H26, &HB2, &H75, &H8E, &H66, &HCF, &H11, &HA6, &HD9, &H0, &HAA, &H0, &H62, &HCE, &H6C}
    Private Shared ReadOnly DataObjectId As Byte() = {&H36, &H26, &HB2, &H75, &H8E, &H66, &HCF, &H11, &HA6, &HD9, &H0, &HAA, &H0, &H62, &HCE, &H6C}
    Private Shared ReadOnly FilePropertiesId As Byte() = {&HA1, &HDC, &HAB, &H8C, &H47, &HA9, &HCF, &H11, &H8E, &HE4, &H0, &HC0, &HC, &H20, &H53, &H65}
    ''' <summary>The MMS command marker; the recorder looks for it anywhere in what it reads.</summary>
    Friend Shared ReadOnly MmsMarker As Byte() = {&HCE, &HFA, &HB, &HB0}

    ''' <summary>The Header Object followed by the 50-byte head of the Data Object.</summary>
    Public ReadOnly Header As Byte()
    ''' <summary>The data packets, each exactly PacketSize bytes, as stored in the file.</summary>
    Public ReadOnly Packets As New List(Of Byte())
    ''' <summary>Each packet's send time in ms (from its payload parsing information).</summary>
    Public ReadOnly SendTimes As New List(Of Long)
    Public ReadOnly PacketSize As Integer
    ''' <summary>Things in the file that the recorder may not cope with (see RECORDING.md §3.4).</summary>
    Public ReadOnly Warnings As New List(Of String)

    Public Sub New(path As String)
        Dim d As Byte() = IO.File.ReadAllBytes(path)
        If d.Length < 30 OrElse Bytes.IndexOf(d, HeaderObjectId, 0, 16) <> 0 Then
            Throw New IO.InvalidDataException(path & ": no ASF Header Object at offset 0")
        End If
        Dim headerSize As Long = Bytes.LE64(d, 16)
        If headerSize < 30 OrElse headerSize + 50 > d.Length Then
            Throw New IO.InvalidDataException(path & ": bad ASF header size " & headerSize)
        End If
        Dim hs As Integer = CInt(headerSize)
        If Bytes.IndexOf(d, DataObjectId, hs, hs + 16) <> hs Then
            Throw New IO.InvalidDataException(path & ": the Data Object does not follow the header")
        End If

        ' Find the File Properties Object among the header's child objects.
        Dim fp As Integer = -1
        Dim p As Integer = 30
        Do While p + 24 <= hs
            If Bytes.IndexOf(d, FilePropertiesId, p, p + 16) = p Then fp = p
            Dim size As Long = Bytes.LE64(d, p + 16)
            If size < 24 Then Exit Do
            p += CInt(size)
        Loop
        If fp < 0 OrElse fp + 104 > hs Then
            Throw New IO.InvalidDataException(path & ": no File Properties Object in the header")
        End If
        Dim minSize As Long = Bytes.LE32(d, fp + 92)
        Dim maxSize As Long = Bytes.LE32(d, fp + 96)
        If minSize <> maxSize OrElse minSize <= 0 OrElse minSize > 65527 Then
            Throw New IO.InvalidDataException(path & ": packets are not of one fixed size (min " & minSize & ", max " & maxSize & ")")
        End If
        PacketSize = CInt(minSize)

        Header = New Byte(hs + 50 - 1) {}
        Array.Copy(d, 0, Header, 0, Header.Length)
        Dim dataFileId(15) As Byte
        Array.Copy(d, hs + 24, dataFileId, 0, 16)
        If Bytes.IndexOf(d, dataFileId, fp + 24, fp + 40) <> fp + 24 Then
            Warnings.Add("the File ID in the Data Object differs from the one in File Properties (the recorder copies it over)")
        End If

        ' Packets: as many whole ones as the Data Object and the file hold.
        Dim count As Long = Bytes.LE64(d, hs + 40)
        Dim dataSize As Long = Bytes.LE64(d, hs + 16)
        Dim fit As Long = (d.Length - (hs + 50)) \ PacketSize
        If dataSize >= 50 Then fit = Math.Min(fit, (dataSize - 50) \ PacketSize)
        If count <= 0 OrElse count > fit Then count = fit
        Dim noEc As Integer = 0
        Dim marker As Integer = 0
        For i As Integer = 0 To CInt(count) - 1
            Dim pk(PacketSize - 1) As Byte
            Array.Copy(d, hs + 50 + i * PacketSize, pk, 0, PacketSize)
            Packets.Add(pk)
            If pk(0) <> &H82 Then noEc += 1
            Dim o As Integer = If((pk(0) And &H80) <> 0, 1 + (pk(0) And &HF), 0)
            Dim ltf As Integer = pk(o)
            o += 2 + FieldSize(ltf >> 5) + FieldSize(ltf >> 1) + FieldSize(ltf >> 3)
            SendTimes.Add(Bytes.LE32(pk, o))
            If Bytes.IndexOf(pk, MmsMarker, 0, pk.Length) >= 0 Then marker += 1
        Next
        If Packets.Count = 0 Then Throw New IO.InvalidDataException(path & ": no data packets")
        If noEc > 0 Then Warnings.Add(noEc & " packet(s) do not start with error correction 0x82 (the recorder reads fixed offsets 3, 4, 5)")
        If marker > 0 Then Warnings.Add(marker & " packet(s) contain CE FA 0B B0, which the MMS recorder takes for a command")
        If Header.Length + 8 > 61440 Then Warnings.Add("the header is larger than the recorder's 61440-byte receive buffer")
        If PacketSize + 20 > 61440 Then Warnings.Add("the packets are larger than the recorder's 61440-byte receive buffer")
    End Sub

    ''' <summary>Size in bytes of a field whose 2-bit length type is in the low bits of typeBits.</summary>
    Private Shared Function FieldSize(typeBits As Integer) As Integer
        Select Case typeBits And 3
            Case 1 : Return 1
            Case 2 : Return 2
            Case 3 : Return 4
            Case Else : Return 0
        End Select
    End Function
End Class

''' <summary>An MP3 file cut into chunks for pacing. The chunks, joined, are the file's bytes
''' unchanged; each chunk ends with one MPEG audio frame and lasts that frame's duration.
''' Bytes that are not frames (ID3 tags) ride along with the next frame, or the last one.</summary>
Friend Class Mp3Source
    Public ReadOnly Chunks As New List(Of Byte())
    ''' <summary>Duration of each chunk in ms.</summary>
    Public ReadOnly Durations As New List(Of Double)

    ' Layer III bit rates in kbps: MPEG-1, then MPEG-2 and 2.5.
    Private Shared ReadOnly BitRatesV1 As Integer() = {0, 32, 40, 48, 56, 64, 80, 96, 112, 128, 160, 192, 224, 256, 320, 0}
    Private Shared ReadOnly BitRatesV2 As Integer() = {0, 8, 16, 24, 32, 40, 48, 56, 64, 80, 96, 112, 128, 144, 160, 0}
    Private Shared ReadOnly SampleRatesV1 As Integer() = {44100, 48000, 32000, 0}

    Public Sub New(path As String)
        Dim d As Byte() = IO.File.ReadAllBytes(path)
        Dim chunkStart As Integer = 0
        Dim i As Integer = 0
        ' An ID3v2 tag at the start: skip it so its bytes are not mistaken for frames.
        If d.Length >= 10 AndAlso d(0) = AscW("I"c) AndAlso d(1) = AscW("D"c) AndAlso d(2) = AscW("3"c) Then
            Dim tagSize As Integer = (CInt(d(6) And &H7F) << 21) Or (CInt(d(7) And &H7F) << 14) Or (CInt(d(8) And &H7F) << 7) Or (d(9) And &H7F)
            i = Math.Min(d.Length, 10 + tagSize + If((d(5) And &H10) <> 0, 10, 0))
        End If
        Do While i + 4 <= d.Length
            Dim frameLen As Integer
            Dim ms As Double
            If ParseFrame(d, i, frameLen, ms) AndAlso i + frameLen <= d.Length Then
                Dim chunk(i + frameLen - chunkStart - 1) As Byte
                Array.Copy(d, chunkStart, chunk, 0, chunk.Length)
                Chunks.Add(chunk)
                Durations.Add(ms)
                i += frameLen
                chunkStart = i
            Else
                i += 1
            End If
        Loop
        If Chunks.Count = 0 Then Throw New IO.InvalidDataException(path & ": no MPEG Layer III frames found")
        If chunkStart < d.Length Then
            ' Trailing bytes (an ID3v1 tag, say) go with the last frame.
            Dim last As Byte() = Chunks(Chunks.Count - 1)
            Dim joined(last.Length + d.Length - chunkStart - 1) As Byte
            Array.Copy(last, joined, last.Length)
            Array.Copy(d, chunkStart, joined, last.Length, d.Length - chunkStart)
            Chunks(Chunks.Count - 1) = joined
        End If
    End Sub

    ''' <summary>Reads an MPEG Layer III frame header at offset i.</summary>
    Private Shared Function ParseFrame(d As Byte(), i As Integer, ByRef frameLen As Integer, ByRef ms As Double) As Boolean
        If d(i) <> &HFF OrElse (d(i + 1) And &HE0) <> &HE0 Then Return False
        Dim version As Integer = (d(i + 1) >> 3) And 3     ' 3: MPEG-1, 2: MPEG-2, 0: MPEG-2.5
        Dim layer As Integer = (d(i + 1) >> 1) And 3       ' 1: Layer III
        If version = 1 OrElse layer <> 1 Then Return False
        Dim rateIndex As Integer = d(i + 2) >> 4
        Dim srIndex As Integer = (d(i + 2) >> 2) And 3
        Dim padding As Integer = (d(i + 2) >> 1) And 1
        Dim sampleRate As Integer = SampleRatesV1(srIndex)
        If version = 2 Then sampleRate \= 2
        If version = 0 Then sampleRate \= 4
        Dim kbps As Integer = If(version = 3, BitRatesV1(rateIndex), BitRatesV2(rateIndex))
        If kbps = 0 OrElse sampleRate = 0 Then Return False
        Dim samples As Integer = If(version = 3, 1152, 576)
        frameLen = ((samples \ 8) * kbps * 1000) \ sampleRate + padding
        ms = samples * 1000.0 / sampleRate
        Return True
    End Function
End Class
