' Stand-in for the radio stations' streaming servers, for local tests only.
' Conn wraps one accepted TCP connection: a growing receive buffer that the protocol sessions
' take whole messages from, and a Send that puts one message on the wire per call.
Imports System.Net.Sockets

Friend Class Conn
    Private ReadOnly mStation As Station
    Private ReadOnly mSock As Socket
    Private mBuf As Byte() = New Byte(65535) {}
    Private mLen As Integer
    Private mClosed As Boolean

    Public Sub New(station As Station, sock As Socket)
        mStation = station
        mSock = sock
        ' Each message goes out in its own write; no coalescing by Nagle.
        mSock.NoDelay = True
    End Sub

    ''' <summary>True once the peer closed, a socket call failed, or the server is stopping.</summary>
    Public ReadOnly Property Closed As Boolean
        Get
            Return mClosed OrElse mStation.IsStopping
        End Get
    End Property

    ''' <summary>Number of received bytes not yet taken.</summary>
    Public ReadOnly Property Count As Integer
        Get
            Return mLen
        End Get
    End Property

    Public Function ByteAt(index As Integer) As Byte
        Return mBuf(index)
    End Function

    ''' <summary>Reads whatever has arrived, waiting at most waitMs (0: do not wait).
    ''' Returns True when new bytes were added.</summary>
    Public Function Receive(waitMs As Integer) As Boolean
        If Closed Then Return False
        Try
            If Not mSock.Poll(waitMs * 1000, SelectMode.SelectRead) Then Return False
            If mLen = mBuf.Length Then Array.Resize(mBuf, mBuf.Length * 2)
            Dim n As Integer = mSock.Receive(mBuf, mLen, mBuf.Length - mLen, SocketFlags.None)
            If n <= 0 Then
                mClosed = True
                Return False
            End If
            mLen += n
            Return True
        Catch ex As Exception When TypeOf ex Is SocketException OrElse TypeOf ex Is ObjectDisposedException
            mClosed = True
            Return False
        End Try
    End Function

    ''' <summary>Blocks until at least count bytes are buffered; False if the connection ends first.</summary>
    Public Function WaitFor(count As Integer) As Boolean
        Do While mLen < count
            If Closed Then Return False
            Receive(200)
        Loop
        Return True
    End Function

    ''' <summary>Blocks until pattern is in the buffer and returns its index; -1 if the connection
    ''' ends first or more than maxLen bytes arrive without it.</summary>
    Public Function WaitForPattern(pattern As Byte(), maxLen As Integer) As Integer
        Do
            Dim i As Integer = IndexOf(pattern)
            If i >= 0 Then Return i
            If Closed OrElse mLen > maxLen Then Return -1
            Receive(200)
        Loop
    End Function

    Public Function IndexOf(pattern As Byte()) As Integer
        Return Bytes.IndexOf(mBuf, pattern, 0, mLen)
    End Function

    ''' <summary>Removes and returns the first count buffered bytes.</summary>
    Public Function Take(count As Integer) As Byte()
        Dim result(count - 1) As Byte
        Array.Copy(mBuf, 0, result, 0, count)
        Array.Copy(mBuf, count, mBuf, 0, mLen - count)
        mLen -= count
        Return result
    End Function

    ''' <summary>Sends one whole message in one write.</summary>
    Public Function Send(data As Byte()) As Boolean
        If Closed Then Return False
        Try
            Dim sent As Integer = 0
            Do While sent < data.Length
                sent += mSock.Send(data, sent, data.Length - sent, SocketFlags.None)
            Loop
            Return True
        Catch ex As Exception When TypeOf ex Is SocketException OrElse TypeOf ex Is ObjectDisposedException
            mClosed = True
            Return False
        End Try
    End Function

    Public Sub Close()
        mClosed = True
        Try
            mSock.Shutdown(SocketShutdown.Both)
        Catch
        End Try
        mSock.Close()
    End Sub
End Class

''' <summary>Small byte helpers shared by the sessions.</summary>
Friend Module Bytes
    Public ReadOnly CrLfCrLf As Byte() = {13, 10, 13, 10}

    ''' <summary>First index i in [start, [end] - pattern.Length] where pattern matches; -1 if none.</summary>
    Public Function IndexOf(buf As Byte(), pattern As Byte(), start As Integer, [end] As Integer) As Integer
        For i As Integer = start To [end] - pattern.Length
            Dim j As Integer = 0
            Do While j < pattern.Length AndAlso buf(i + j) = pattern(j)
                j += 1
            Loop
            If j = pattern.Length Then Return i
        Next
        Return -1
    End Function

    Public Function LE16(buf As Byte(), offset As Integer) As Integer
        Return buf(offset) Or (CInt(buf(offset + 1)) << 8)
    End Function

    Public Function LE32(buf As Byte(), offset As Integer) As Long
        Return BitConverter.ToUInt32(buf, offset)
    End Function

    Public Function LE64(buf As Byte(), offset As Integer) As Long
        Return BitConverter.ToInt64(buf, offset)
    End Function

    Public Sub PutLE16(buf As Byte(), offset As Integer, value As Integer)
        buf(offset) = CByte(value And &HFF)
        buf(offset + 1) = CByte((value >> 8) And &HFF)
    End Sub

    Public Sub PutLE32(buf As Byte(), offset As Integer, value As Long)
        For k As Integer = 0 To 3
            buf(offset + k) = CByte((value >> (8 * k)) And &HFF)
        Next
    End Sub

    ''' <summary>Writes the low n bytes of value, most significant first.</summary>
    Public Sub PutBE(buf As Byte(), offset As Integer, value As Long, n As Integer)
        For k As Integer = 0 To n - 1
            buf(offset + k) = CByte((value >> (8 * (n - 1 - k))) And &HFF)
        Next
    End Sub

    Public Function Ascii(text As String) As Byte()
        Return System.Text.Encoding.ASCII.GetBytes(text)
    End Function
End Module
