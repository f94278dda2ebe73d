' Runs one recording of a network stream. StartRec opens a TCP connection, builds the file name
' and hands control to DoRec, which opens the file and loops through ProcessPacket, WritePacket
' and ReadPacket until an end code of 0 or more appears. Derived classes supply the protocol id,
' extension, packet handling and the final patch in WriteTotalInfoToFile. Received bytes collect
' in eReceiveBuff from eBuffOffset, and StopRec only sets a flag that the loop and the pending
' read poll.
Imports Bradanex.Util

Namespace Bradanex.Com.Net

    ''' <summary>
    ''' ストリーム情報をファイルに書き込むための基本処理を提供する抽象クラスです。
    ''' </summary>
    Public MustInherit Class StreamToFile

        ''' <summary>
        ''' 進捗を通知するためのdelegate
        ''' </summary>
        ''' <param name="msg"></param>
        ''' <remarks></remarks>
        Public Delegate Sub RecProgressDelegate(ByVal msg As String)
        ''' <summary>
        ''' 録音した長さを通知するためのdelegate
        ''' </summary>
        ''' <param name="ticks"></param>
        ''' <remarks></remarks>
        Public Delegate Sub RecTimeSpanDelegate(ByVal ticks As Long)
        ''' <summary>
        ''' 録音終了時に結果を通知するためのdelegate
        ''' </summary>
        ''' <param name="doneCd">終了コード</param>
        ''' <remarks></remarks>
        Public Delegate Sub RecDoneDelegate(ByVal doneCd As Integer)
        ''' <summary>
        ''' 録音終了時にAV録音ファイル情報を返すためのdelegate
        ''' </summary>
        ''' <param name="avFi">AV録音ファイル情報</param>
        ''' <remarks></remarks>
        Public Delegate Sub AvFileInfoDelegate(ByVal avFi As AFMFileInfo)

        ''' <summary>
        ''' 進捗を通知するためのdelegate
        ''' </summary>
        ''' <remarks></remarks>
        Public eRecProgress As RecProgressDelegate
        ''' <summary>
        ''' 録音した長さを通知するためのdelegate
        ''' </summary>
        ''' <remarks></remarks>
        Public eRecTimeSpan As RecTimeSpanDelegate
        ''' <summary>
        ''' 録音終了時に結果を通知するためのdelegate
        ''' </summary>
        ''' <remarks></remarks>
        Public eRecDone As RecDoneDelegate
        ''' <summary>
        ''' 録音終了時にAV録音ファイル情報を返すためのdelegate
        ''' </summary>
        ''' <remarks></remarks>
        Public eAvFileInfo As AvFileInfoDelegate

        Protected eStreamUrl As String
        Protected eAvFilePath As String
        Protected eStream As System.Net.Sockets.NetworkStream
        Protected eReceiveBuff As Byte()
        Protected eBuffOffset As Integer = 0

        Protected eServerInfo As AFMServerInfo
        Protected eLocalInfo As AFMLocalInfo

        ''' <summary>
        ''' Starting as BinaryWriter.Null makes Close before the file opens do nothing, and lets
        ''' DoRec tell whether a file was opened.
        ''' </summary>
        Protected eBw As System.IO.BinaryWriter = System.IO.BinaryWriter.Null
        Protected eUserStop As Boolean
        Protected eRecFilePath As String
        Protected eAvFi As AFMFileInfo = Nothing
        Protected eRecDateTime As DateTime
        Protected eReadTimeout As Integer

        ''' <summary>
        ''' バイト配列 改行(CRLF)用
        ''' </summary>
        ''' <remarks></remarks>
        Protected Shared sNewLineBytes As Byte() = {&HD, &HA}

        ''' <summary>
        ''' バイト配列 Replyヘッダーの最後を判断する目的で使用
        ''' </summary>
        ''' <remarks></remarks>
        Protected Shared sReplyHeaderEndBytes As Byte() = {&HD, &HA, &HD, &HA}

        Protected MustOverride ReadOnly Property PrtclId() As Integer
        Protected MustOverride ReadOnly Property FileExt() As String

        ''' <summary>
        ''' コンストラクタ
        ''' </summary>
        ''' <param name="streamUrl">ストリームURL</param>
        ''' <param name="avFilePath">AVファイルパス</param>
        ''' <param name="receiveBuff">受信バッファ</param>
        ''' <param name="readTimeout">読み込みタイムアウト(ミリ秒)</param>
        ''' <remarks></remarks>
        Public Sub New(ByVal streamUrl As String, ByVal avFilePath As String, ByVal receiveBuff() As Byte, _
                       ByVal readTimeout As Integer)
            Me.eStreamUrl = streamUrl
            Me.eAvFilePath = avFilePath
            Me.eReceiveBuff = receiveBuff
            Me.eReadTimeout = readTimeout
        End Sub

        ''' <summary>
        ''' ファイルへの書き込みを開始するメソッドです。
        ''' 書き込みを開始する時に呼び出す必要があります。
        ''' </summary>
        ''' <param name="recNo">録音番号</param>
        ''' <returns>終了コード(0:正常終了、1:ユーザー停止、2:通信異常、3:録音ファイル異常)</returns>
        ''' <remarks></remarks>
        Public Overridable Function StartRec(ByVal recNo As Integer) As Integer
            Dim rtnCd As Integer = -1

            ' eRecProgress and eAvFileInfo are invoked without a null check, so they must be
            ' assigned before StartRec.
            Me.eRecProgress.Invoke("接続しています...")
            If Me.DoConnect() Then
                Me.eRecProgress.Invoke("通信しています...")

                ' Example: a path of rec/show, recNo 2 and extension .asf give rec/show_2.asf.
                Me.eRecFilePath = eAvFilePath & "_" & recNo & Me.FileExt
                rtnCd = Me.DoRec()
            Else
                rtnCd = 2
            End If
            WriteLog("[doneCd]" & rtnCd, 2)
            ' This is called on every outcome; eAvFi stays Nothing unless WriteTotalInfoToFile
            ' built it.
            Me.eAvFileInfo.Invoke(eAvFi)
            Return rtnCd
        End Function

        ''' <summary>
        ''' ファイルへの書き込みを停止するメソッドです。
        ''' 書き込みを停止するのに呼び出す必要があります。
        ''' </summary>
        ''' <remarks></remarks>
        Public Overridable Sub StopRec()
            ' DoRec reads this flag before each ProcessPacket call, and ReadPacket checks it every
            ' 100 ms while a read is pending.
            eUserStop = True
        End Sub

        ''' <summary>
        ''' サーバに接続する際に必要な処理です。
        ''' 接続後、受信するための準備を行います。
        ''' </summary>
        ''' <returns>接続成功→True</returns>
        ''' <remarks></remarks>
        Private Function DoConnect() As Boolean
            Dim resultConnected As Boolean = True

            Dim StreamUrl As String = Me.eStreamUrl
            If (Me.PrtclId = AFMProtocolId.RTSP) Then
                Dim idx As Integer = Me.eStreamUrl.IndexOf("://")
                StreamUrl = "rtsp" & Me.eStreamUrl.Substring(idx)
            End If

            Me.eServerInfo = New AFMServerInfo(StreamUrl)

            Dim socket As System.Net.Sockets.Socket = Nothing
            Try
                Dim ipe As New System.Net.IPEndPoint(Me.eServerInfo.Address, Me.eServerInfo.PortNo)
                ' The connection is IPv4 TCP only; on any failure the socket is closed and False
                ' returned.
                socket = New System.Net.Sockets.Socket( _
                                System.Net.Sockets.AddressFamily.InterNetwork, _
                                System.Net.Sockets.SocketType.Stream, _
                                System.Net.Sockets.ProtocolType.Tcp)
                socket.Connect(ipe)
                Me.eLocalInfo = New AFMLocalInfo(socket.LocalEndPoint)
                ' The stream owns the socket, so closing eStream also closes the connection.
                Me.eStream = New System.Net.Sockets.NetworkStream(socket, True)
            Catch ex As Exception
                resultConnected = False
                If socket IsNot Nothing Then socket.Close()
                WriteLog(ex.ToString(), 1)
            End Try
            Return resultConnected
        End Function

        '-----------------------------------------------------------------------------
        '* 準備され次第RTP通信開始
        Private Function DoRec() As Integer

            Try
                eBw = New System.IO.BinaryWriter(IO.File.Open(eRecFilePath, IO.FileMode.Create))
                Me.eRecDateTime = DateTime.Now
            Catch ex As Exception
                ' eBw is still the Null writer here, so closing it does nothing; the connection is
                ' closed and 3 returned.
                eBw.Close()
                Me.eStream.Close()
                WriteLog(ex.ToString(), 1)
                Return 3
            End Try

            Dim doneCd As Integer = -1       '処理終了コード -1:未終了 0:正常終了 1:ユーザー停止 2:通信異常 3:録音ファイル作成失敗
            Dim readLen As Integer = -1      '読み込んだ「長さ」
            While True
                ' A stop request sets 0 before ProcessPacket runs, so after any final send the
                ' loop exits.
                If Me.eUserStop Then
                    doneCd = 0
                End If

                '読み込んだPacketから必要なデータを抽出
                Dim outputData As Byte() = ProcessPacket( _
                                            readLen, doneCd)

                ' A code of -2 from ProcessPacket asks for another ProcessPacket call on the same
                ' readLen, without sending or reading.
                If doneCd = -2 Then
                    doneCd = -1
                    Continue While
                End If

                ' Non-null output goes back over the network stream, not to the file, and a send
                ' error sets 2.
                WritePacket(outputData, doneCd)

                ' More data is read only while the code is still -1; readLen becomes the fill
                ' level ReadPacket returns, and codes such as 6 from a read timeout end the loop.
                If Not doneCd > -1 Then
                    readLen = ReadPacket(doneCd)
                    If Not doneCd > -1 Then
                        Continue While
                    End If
                End If

                Exit While
            End While

            ' The final patch is skipped after network or file errors and when no file was opened,
            ' but it runs for stop and timeout codes.
            If Not doneCd = 3 AndAlso Not doneCd = 2 AndAlso Me.eBw IsNot System.IO.BinaryWriter.Null Then
                WriteTotalInfoToFile(doneCd)
            End If

            Me.eBw.Close()

            If Not (eStream Is Nothing) Then
                Me.eStream.Close()
            End If

            Return doneCd
        End Function


        ''' <summary>
        ''' Takes the current fill length and returns bytes to send to the server or Nothing; it may
        ''' set doneCd to end the loop, or to -2 to be called again.
        ''' </summary>
        Protected MustOverride Function ProcessPacket(ByVal readLen As Integer, ByRef doneCd As Integer) As Byte()

        Private Sub WritePacket(ByVal packet As Byte(), ByRef doneCd As Integer)
            If Not packet Is Nothing Then
                Try
                    Me.eStream.Write(packet, 0, packet.Length)
                Catch ex As Exception
                    doneCd = 2
                    WriteLog(ex.ToString(), 1)
                End Try
            End If
        End Sub

        Private eReadLen As Integer

        Private eRead0StartTime As System.DateTime = System.DateTime.MinValue
        Private eMre As New System.Threading.ManualResetEvent(False)
        Private eAc As New AsyncCallback(AddressOf ReadPacketCallBack)

        ''' <summary>
        ''' Reads into eReceiveBuff from eBuffOffset, repeating while the stream reports more data,
        ''' and returns the offset reached, which is eBuffOffset plus every byte read in this call.
        ''' </summary>
        Private Function ReadPacket(ByRef doneCd As Integer) As Integer

            'Static Init
            Static readTimeoutTicks As Integer = Me.eReadTimeout * TimeSpan.TicksPerMillisecond

            ' readTimeoutTicks is computed once per instance, so 30000 ms gives 300000000 ticks.
            Dim OffSet As Integer = eBuffOffset
            Do
                WriteLog("[offset]" & OffSet, 3)
                Try
                    Me.eMre.Reset()
                    ' The callback sets eMre after EndRead; the loop below polls every 100 ms so a
                    ' stop request can abandon the wait.
                    Dim ar As IAsyncResult = eStream.BeginRead(eReceiveBuff, OffSet, eReceiveBuff.Length - OffSet, eAc, Nothing)
                    Dim completed As Boolean = False
                    While (True)
                        ' This runs on the recorder's own thread: a short wait, not the UI's messages
                        ' (under Mono, DoEvents here takes X events the UI thread waits for).
                        ar.AsyncWaitHandle.WaitOne(100)
                        If (ar.IsCompleted) Then
                            completed = True
                            Exit While
                        ElseIf (eUserStop) Then
                            Exit While
                        End If
                    End While

                    If completed Then
                        ' IsCompleted can turn true before the callback has stored eReadLen, and
                        ' this wait makes the value current.
                        Me.eMre.WaitOne()
                        WriteLog("[readLen]" & eReadLen, 3)

                        ' The first empty read starts a timer, and a later empty read more than
                        ' readTimeoutTicks after it sets 6.
                        If (eReadLen <= 0) Then
                            If Me.eRead0StartTime = System.DateTime.MinValue Then
                                Me.eRead0StartTime = System.DateTime.Now
                            ElseIf (System.DateTime.Now - Me.eRead0StartTime).Ticks > readTimeoutTicks Then
                                doneCd = 6
                                WriteLog("読み込みタイムアウトしました", 3)
                                Exit Do
                            End If
                        End If

                        OffSet += eReadLen
                        ' Continue Do evaluates DataAvailable, so reading stops as soon as no more
                        ' data is buffered.
                        Continue Do
                    End If

                    ' This is reached only when the user stopped before the read completed.
                    doneCd = 0

                Catch ex As Exception
                    doneCd = 2
                    WriteLog(ex.ToString(), 1)
                End Try

                Exit Do
            Loop While eStream.DataAvailable


            Return OffSet
        End Function

        ''' <summary>
        ''' An EndRead failure is treated as a zero-length read, and the event is set in every case,
        ''' so ReadPacket never waits forever.
        ''' </summary>
        Private Sub ReadPacketCallBack(ByVal iar As IAsyncResult)
            Try
                eReadLen = eStream.EndRead(iar)
            Catch
                eReadLen = 0
            Finally
                Me.eMre.Set()
            End Try
        End Sub


        ''' <summary>
        ''' DoRec calls this after the loop unless the code is 2 or 3 or no file was opened; the
        ''' writer is still open then and is closed right after.
        ''' </summary>
        Protected MustOverride Sub WriteTotalInfoToFile(ByRef doneCd As Integer)

    End Class
End Namespace
