' Turns a received ASF stream into a file. Derived classes pass the collected header blocks to
' WriteAsfHeaderToFile, then lists of data packets to WriteAsfDatasToFile, and the StreamToFile
' loop finally calls WriteTotalInfoToFile. The header step checks the sizes, patches the
' file-properties object in a copy of the header, and records where that object and the data
' object start. Before each packet is written, its send time and each payload's time are rebased
' on the first packet's send time, and the packet count and byte total grow. At the end the
' counters, the last payload time and derived sizes are written back by seeking to the recorded
' positions, and an AFMFileInfo is built.
Imports Bradanex.Util

Namespace Bradanex.Com.Net

    ''' <summary>
    ''' ストリーム情報をASFファイルに書き込むための基本処理を提供する抽象クラスです。
    ''' </summary>
    Public MustInherit Class StreamToAsf
        Inherits StreamToFile

        ''' <summary>
        ''' 読み込みBuffの先頭から開始位置を探すByte配列
        ''' </summary>
        ''' <remarks></remarks>
        Protected Shared sAsfDataStartBytes As Byte() = {0, &H82, 0, 0}
        ''' <summary>
        ''' The same four bytes read as one Int32 by BitConverter, in the machine's byte order,
        ''' computed once when the class is initialised.
        ''' </summary>
        Protected Shared sAsfDataStart As Integer = BitConverter.ToInt32(sAsfDataStartBytes, 0)

        '****************************************
        '* Asf Header Info
        '****************************************
        ''' <summary>
        ''' Asfヘッダーレベルオブジェクトの開始を探すByte配列
        ''' </summary>
        ''' <remarks></remarks>
        Protected Shared sAsfHeaderObjectIdBytes As Byte() = {&H30, &H26, &HB2, &H75, _
                                                              &H8E, &H66, &HCF, &H11, _
                                                              &HA6, &HD9, &H0, &HAA, _
                                                              &H0, &H62, &HCE, &H6C}

        ''' <summary>
        ''' Asfファイルプロパティオブジェクトの開始を探すByte配列
        ''' </summary>
        ''' <remarks></remarks>
        Protected Shared sAsfFilePropertiesObjectIdBytes As Byte() = {&HA1, &HDC, &HAB, &H8C, _
                                                                      &H47, &HA9, &HCF, &H11, _
                                                                      &H8E, &HE4, &H0, &HC0, _
                                                                      &HC, &H20, &H53, &H65}

        ''' <summary>
        ''' Asfファイルプロパティオブジェクトに書き込むFlags
        ''' </summary>
        ''' <remarks></remarks>
        Protected Shared sAsfFilePropertiesObjFlags As Byte() = {2, 0, 0, 0}

        '****************************************
        '* Asf Data Info
        '****************************************

        '****************************************
        '* Common Info
        '****************************************
        Protected eNeedConvertTimeCodeToRelative As Boolean
        ''' <summary>
        ''' Created empty in the constructor; WriteTotalInfoToFile multiplies its AsfPacketLen by
        ''' the packet count, so a zero length gives a data object size of just 50.
        ''' </summary>
        Protected eStreamInfo As AsfStreamInfo


        '****************************************
        '* 録音終了後書き換え必要情報 Start
        '****************************************

        Protected eAsfFilePropertiesObjStartIdx As Integer
        ''' <summary>
        ''' These counters are kept from the header write until WriteTotalInfoToFile seeks back and
        ''' patches them into the file; eSendTimeFirst of -1 means no packet has been seen yet.
        ''' </summary>
        Protected eAsfTotalFileSize As Long = 0
        Protected eAsfDataPacketsCount As Long = 0
        Protected eSendTimeFirst As Long = -1
        Protected eTotalDurationTime As Long = 0    '再生時間（単位：HNS）
        ''' <summary>
        ''' Set on every payload from the rebased time, so after the last packet it holds the newest
        ''' payload time, which becomes the file duration.
        ''' </summary>
        Protected eLastSendTime As Long             '送信時間（単位：MS）

        '* AsfDataLevelObjectの開始位置
        Protected eAsfDataObjStartIdx As Integer

        '****************************************
        '* 録音終了後書き換え必要情報 End
        '****************************************

        ''' <summary>
        ''' コンストラクタ
        ''' </summary>
        ''' <param name="streamUrl">ストリームURL</param>
        ''' <param name="asfFilePath">ASFファイルパス</param>
        ''' <param name="needConvertTimeCodeToRelative">Timeコードをrelativeに変換するかフラグ</param>
        ''' <param name="receiveBuff">受信バッファ</param>
        ''' <param name="readTimeout">読み込みタイムアウト秒数</param>
        ''' <remarks></remarks>
        Public Sub New(ByVal streamUrl As String, ByVal asfFilePath As String, _
                       ByVal needConvertTimeCodeToRelative As Boolean, _
                       ByVal receiveBuff() As Byte, ByVal readTimeout As Integer)
            MyBase.New(streamUrl, asfFilePath, receiveBuff, readTimeout)
            ' The flag only decides whether rebased times are written into the packets; the
            ' counters and eLastSendTime are updated either way.
            Me.eNeedConvertTimeCodeToRelative = needConvertTimeCodeToRelative
            Me.eStreamInfo = New AsfStreamInfo()
        End Sub

        ''' <summary>
        ''' StartRec appends this to the recording path after the number suffix.
        ''' </summary>
        Protected Overrides ReadOnly Property FileExt() As String
            Get
                Return ".asf"
            End Get
        End Property

        ''' <summary>
        ''' Asfヘッダーをファイルに書き込むメソッドです。
        ''' </summary>
        ''' <param name="blockList">Asfヘッダーが入っているList</param>
        ''' <returns>
        ''' Asfヘッダーの書き込みが成功した場合→True
        ''' 上記以外→False
        ''' </returns>
        ''' <remarks></remarks>
        Protected Function WriteAsfHeaderToFile(ByVal blockList As List(Of Byte())) As Boolean
            Dim rtnCd As Boolean = True

            ' The header marker must lie in the first block, followed by at least four more bytes
            ' holding the header size, or the header is rejected.
            Dim startIdx As Integer = AFMUtil.IndexOf(blockList(0), sAsfHeaderObjectIdBytes, 0, blockList(0).Length)
            If startIdx < 0 OrElse startIdx + sAsfHeaderObjectIdBytes.Length + 4 > blockList(0).Length Then
                Return Me.FailAsfHeader("Asfヘッダーが見つかりません")
            End If

            '受信済みAsfヘッダーの合計サイズ
            Dim receivedLen As Long = 0
            ' The total of all blocks is used both to check the declared header size and to size
            ' the working buffer.
            For Each buff As Byte() In blockList
                receivedLen += buff.Length
            Next buff

            '* AsfヘッダーLevelのBytes
            Dim asfHeaderLevelSizeBytes(3) As Byte
            Array.Copy(blockList(0), startIdx + sAsfHeaderObjectIdBytes.Length, asfHeaderLevelSizeBytes, 0, asfHeaderLevelSizeBytes.Length)
            ' BitConverter reads the four bytes right after the marker, in machine byte order.
            Dim asfHeaderLevelSize As Integer = BitConverter.ToInt32(asfHeaderLevelSizeBytes, 0) '* Int32=4バイト
            ' Example: a size of 5000 needs at least 5050 received bytes, and then gives
            ' eAsfTotalFileSize 5050 and a data object start index of 5000.
            If asfHeaderLevelSize < 0 OrElse CLng(asfHeaderLevelSize) + 50 > receivedLen Then
                Return Me.FailAsfHeader("Asfヘッダーサイズが不正です[" & asfHeaderLevelSize & "]")
            End If

            'Asf全体のサイズを取得
            Me.eAsfTotalFileSize = asfHeaderLevelSize + 50
            ' Once set, WriteTotalInfoToFile takes a non-zero value as the sign that a header size
            ' was read.
            Me.eAsfDataObjStartIdx = asfHeaderLevelSize


            'Asfのヘッダーレベルオブジェクト＋100バイト(未定)
            'のサイズのByteBUFFを作成
            Dim receiveBuff(CInt(Math.Max(CLng(asfHeaderLevelSize) + 100, receivedLen - 1))) As Byte

            '取得したAsfヘッダーレベルオブジェクトをBufferにコピー
            Dim offset As Integer = 0
            ' receiveBuff was declared with upper bound Max(size + 100, receivedLen - 1), so it
            ' has at least receivedLen elements and every block fits; for size 5000 and 5060
            ' received bytes it has 5101 elements, and the last 41 stay zero.
            For Each buff As Byte() In blockList
                Array.Copy(buff, 0, receiveBuff, offset, buff.Length)
                offset += buff.Length
            Next buff

            'Asfファイルプロパティオブジェクトの開始位置の取得
            Dim asfFilePropertiesObjStartIdx As Integer = AFMUtil.IndexOf(receiveBuff, sAsfFilePropertiesObjectIdBytes, 0, receiveBuff.Length)
            ' The search covers the whole buffer, zero padding included, and the index is stored
            ' even when the check below fails.
            Me.eAsfFilePropertiesObjStartIdx = asfFilePropertiesObjStartIdx
            ' The four flag bytes written at offset 88 must end within the size + 50 bytes that go
            ' to the file.
            If asfFilePropertiesObjStartIdx < 0 OrElse _
               asfFilePropertiesObjStartIdx + 88 + sAsfFilePropertiesObjFlags.Length > asfHeaderLevelSize + 50 Then
                Return Me.FailAsfHeader("Asfファイルプロパティオブジェクトが見つかりません")
            End If

            '****************************************
            '* 書き換え
            '****************************************
            'FileID書き換え
            Dim fileId As Byte() = New Byte(15) {}
            ' These 16 bytes at offset 24 past the header level object lie in received data,
            ' because size + 50 does not exceed receivedLen. They are copied into the
            ' file-properties object at its own offset 24.
            Array.Copy(receiveBuff, asfHeaderLevelSize + 24, fileId, 0, fileId.Length)
            Array.Copy(fileId, 0, receiveBuff, asfFilePropertiesObjStartIdx + 24, fileId.Length)

            'Flags書き換え
            Array.Copy(sAsfFilePropertiesObjFlags, 0, _
                       receiveBuff, asfFilePropertiesObjStartIdx + 88, _
                       sAsfFilePropertiesObjFlags.Length)


            ' Only the first size + 50 bytes reach the file, and any further received bytes in the
            ' buffer are dropped; on failure the writer is closed and False returned.
            Try
                'Asfヘッダーの書き込み
                Me.eBw.Write(receiveBuff, 0, asfHeaderLevelSize + 50)
            Catch ex As Exception
                Me.eBw.Close()
                rtnCd = False
                WriteLog(ex.ToString(), 1)
            End Try

            Return rtnCd
        End Function

        ''' <summary>
        ''' This shared failure path for the checks above closes the writer, logs the message at
        ''' level 1 and returns False.
        ''' </summary>
        Private Function FailAsfHeader(ByVal msg As String) As Boolean
            Me.eBw.Close()
            WriteLog(msg, 1)
            Return False
        End Function


        ''' <summary>
        ''' Asfデータをファイルに書き込むメソッドです。
        ''' </summary>
        ''' <param name="asfPacketList">Asfデータが入っているListデータ</param>
        ''' <returns>Asfデータの書き込み成功した場合→True</returns>
        ''' <remarks></remarks>
        Protected Function WriteAsfDatasToFile(ByVal asfPacketList As List(Of Byte())) As Boolean
            Dim rtnCd As Boolean = True
            Try
                ' Each packet is changed in place by TimeCodeOpe before it is written, so the
                ' caller's arrays hold the rebased times afterwards; a packet is counted and its
                ' length added only after its write succeeds.
                For Each asfPacket As Byte() In asfPacketList

                    'TimeCodeの相対化
                    'TimerCodeが通算されていく
                    TimeCodeOpe(asfPacket)

                    'Asfデータパケットの書き込み
                    Me.eBw.Write(asfPacket, 0, asfPacket.Length)

                    'Asfデータパケット個数更新
                    Me.eAsfDataPacketsCount += 1

                    WriteLog("[ASFパケットの累計個数]" & Me.eAsfDataPacketsCount, 3)

                    'Asfファイルサイズ更新
                    Me.eAsfTotalFileSize += asfPacket.Length

                Next asfPacket
            Catch ex As Exception
                Me.eBw.Close()
                rtnCd = False
                WriteLog(ex.ToString(), 1)
            End Try

            Return rtnCd
        End Function

        ''' <summary>
        ''' ファイルに総情報を書き込むメソッドです。
        ''' </summary>
        ''' <remarks></remarks>
        Protected Overrides Sub WriteTotalInfoToFile(ByRef doneCd As Integer)
            'Asfヘッダーを書き込む前に終了した場合は何もしない
            If Me.eAsfDataObjStartIdx = 0 Then Return
            ' Every value below is an Int64 written over bytes already in the file, so the file
            ' length does not change; any failure sets doneCd to 3.
            Try


                'Asfファイル全体のサイズを設定
                'Int64=8bytes
                Dim totalFileSizeBytes As Byte() = BitConverter.GetBytes(Me.eAsfTotalFileSize)
                ' Example: a properties object found at 30 gets the total size at 70, the packet
                ' count at 86 and the duration at 94 and 102.
                Me.eBw.Seek(Me.eAsfFilePropertiesObjStartIdx + 40, IO.SeekOrigin.Begin)
                Me.eBw.Write(totalFileSizeBytes, 0, totalFileSizeBytes.Length)
                WriteLog("[TotalFileSize   ]" & Me.eAsfTotalFileSize, 2)


                'Asfデータパケットの個数を設定
                'Int64=8bytes
                Dim dataPacketsCountBytes As Byte() = BitConverter.GetBytes(Me.eAsfDataPacketsCount)
                Me.eBw.Seek(Me.eAsfFilePropertiesObjStartIdx + 56, IO.SeekOrigin.Begin)
                Me.eBw.Write(dataPacketsCountBytes, 0, dataPacketsCountBytes.Length)
                WriteLog("[DataPacketsCount]" & Me.eAsfDataPacketsCount, 2)

                'Asfファイルの再生時間を設定
                'Int64=8bytes
                Dim playDuration As Long = Me.eLastSendTime * TimeSpan.TicksPerMillisecond
                Dim playDurationBytes As Byte() = BitConverter.GetBytes(playDuration)
                Me.eBw.Seek(Me.eAsfFilePropertiesObjStartIdx + 64, IO.SeekOrigin.Begin)
                Me.eBw.Write(playDurationBytes, 0, 8)
                WriteLog("[Play Duration   ]" & Me.eTotalDurationTime, 2)

                'Asfファイルの送信時間を設定
                'Int64=8bytes
                Dim sendDurationBytes As Byte() = BitConverter.GetBytes(playDuration)
                ' The same duration value is written into this second field too.
                Me.eBw.Seek(Me.eAsfFilePropertiesObjStartIdx + 72, IO.SeekOrigin.Begin)
                Me.eBw.Write(sendDurationBytes, 0, 8)
                WriteLog("[Send Duration   ]" & Me.eLastSendTime, 2)

                ' This is the packet count times AsfPacketLen, not eAsfTotalFileSize.
                Dim dataPacketCapa As Long = (Me.eStreamInfo.AsfPacketLen * Me.eAsfDataPacketsCount)

                '* Asfデータサイズを書き込む(Int64=8バイト)
                Dim asfDataTotalFileSizeBytes As Byte() = BitConverter.GetBytes(50 + dataPacketCapa)
                ' The data object, which starts where the header level object ended, gets 50 plus
                ' the packet bytes at its offset 16 and the packet count again at offset 40.
                Me.eBw.Seek(Me.eAsfDataObjStartIdx + 16, IO.SeekOrigin.Begin)
                Me.eBw.Write(asfDataTotalFileSizeBytes, 0, asfDataTotalFileSizeBytes.Length)

                '* Asfデータパケットの個数を設定
                'Int64=8bytes
                Me.eBw.Seek(Me.eAsfDataObjStartIdx + 40, IO.SeekOrigin.Begin)
                Me.eBw.Write(dataPacketsCountBytes, 0, dataPacketsCountBytes.Length)

                'AFMFileInfo
                eAvFi = New AFMFileInfo()
                eAvFi.RecDateTime = Me.eRecDateTime
                eAvFi.RecType = "ASF"
                eAvFi.PlayTime = playDuration
                ' Kilobits per second: 7500000 packet bytes over 600000000 ticks (60 s) give
                ' 7500000 * 8 / 60 / 1000 = 1000; the guard avoids dividing by a zero duration.
                If playDuration > 0 Then eAvFi.BitRate = CInt((dataPacketCapa * 8) / (playDuration / TimeSpan.TicksPerSecond) / 1000)
                eAvFi.FileSize = eAsfTotalFileSize
                eAvFi.FileName = IO.Path.GetFileName(eRecFilePath)


            Catch ex As Exception
                doneCd = 3
                WriteLog(ex.ToString(), 1)
            End Try

        End Sub

        '-----------------------------------------------------------------------------
        '*  TimeCodeの相対化
        Private Sub TimeCodeOpe(ByVal asfPacket As Byte())

            'Static Init
            Static sendTimeBuff As Byte() = New Byte(7) {}

            '* エラー訂正データの開始位置を求める
            Dim lengthTypeFlags As Byte = asfPacket(3)
            ' Byte 3 of the packet decides, through AsfPpiTypeSize, how many variable-size bytes
            ' come before the send time, so readIdx is 5 plus that count.
            Dim ppiTypeSize As New AsfPpiTypeSize(lengthTypeFlags)
            Dim readIdx As Integer = 5 + ppiTypeSize.GetNeededSize()
            Array.Clear(sendTimeBuff, 0, sendTimeBuff.Length)
            ' Static keeps one buffer per instance between calls, so it is cleared first; with
            ' only four bytes copied, the Int64 holds the 32-bit value unsigned on a little-endian
            ' machine.
            Array.Copy(asfPacket, readIdx, sendTimeBuff, 0, 4)

            Dim sendTime As Long = BitConverter.ToInt64(sendTimeBuff, 0)

            ' The first packet fixes the base time; its own send time is zeroed when conversion is
            ' on, and no elapsed time is reported for it.
            If Me.eSendTimeFirst = -1 Then

                Me.eSendTimeFirst = sendTime

                'SendTimeをクリア
                If Me.eNeedConvertTimeCodeToRelative Then
                    Array.Clear(asfPacket, readIdx, 4)
                End If
            Else
                ' Example: a first send time of 1000 and a current one of 4500 give 3500. Only the
                ' low four bytes are written back, and the value goes to eRecTimeSpan, which must
                ' be assigned.
                Dim sendTimeRelative As Long = sendTime - Me.eSendTimeFirst
                Dim newSendTimeBytes As Byte() = BitConverter.GetBytes(sendTimeRelative)

                If Me.eNeedConvertTimeCodeToRelative Then
                    '* SendTime書き換え
                    '* readIdxはエラー訂正データの開始位置
                    Array.Copy(newSendTimeBytes, 0, asfPacket, readIdx, 4)
                End If

                '* 現在の録音時間
                Me.eRecTimeSpan.Invoke(sendTimeRelative)
            End If

            '**************************
            '*Package Lengthを足す
            Array.Clear(sendTimeBuff, 0, sendTimeBuff.Length)
            ' The two bytes after the send time are added to eTotalDurationTime, which
            ' WriteTotalInfoToFile only logs.
            Array.Copy(asfPacket, readIdx + 4, sendTimeBuff, 0, 2)
            Dim packageLen As Long = BitConverter.ToInt64(sendTimeBuff, 0)
            Me.eTotalDurationTime += packageLen
            '**************************

            '* readIdx = エラー訂正データの開始位置
            Me.ConvertTimeCodeToRelative(asfPacket, readIdx + 6, ppiTypeSize.HasMultiplePayloads)
        End Sub

        ''' <summary>
        ''' Walks the payloads starting at payloadDataStartIdx and rebases the four bytes at each
        ''' payload's time position; byte 4 of the packet, read through AsfPpTypeSize, gives the
        ''' width of the fields before them.
        ''' </summary>
        Private Sub ConvertTimeCodeToRelative(ByVal asfPacket As Byte(), ByVal payloadDataStartIdx As Integer, _
                                                                         ByVal hasMultiplePayloads As Boolean)

            'Static Init
            Static payloadLenBytes As Byte() = New Byte(3) {}

            Dim payloadTypeSizes As Byte = asfPacket(4)
            Dim ptts As New AsfPpTypeSize(payloadTypeSizes)

            'Payload内のPresentation Time(Replicated Dataの5バイト目)の位置
            Dim readIdx As Integer = payloadDataStartIdx + 1 + ptts.GetNeededSize() + 4

            '* Variable #1
            If hasMultiplePayloads Then
                ' Example: a flags byte of &H83 gives length type 2 from its top two bits and 3
                ' payloads from its low six bits.
                Dim num As Byte = asfPacket(payloadDataStartIdx)
                'Payload Flagsの下位6ビットがPayload数、上位2ビットがPayload Lengthの長さ種別
                Dim lenSize As Integer = AsfPpTypeSize.GetTypeSize(num >> 6)
                Dim repLenSize As Integer = AsfPpTypeSize.GetTypeSize(payloadTypeSizes)
                num = num And &H3F
                ' This skips the payload flags byte itself, so readIdx points at the first
                ' payload's time.
                readIdx += 1

                For i As Integer = 0 To num - 1
                    Me.ConvertTimeCodeToRelative(asfPacket, readIdx)

                    '次のPayloadへ(Replicated Data、Payload Length、Payload Dataを飛ばす)
                    Array.Clear(payloadLenBytes, 0, payloadLenBytes.Length)
                    ' The replicated data length sits repLenSize bytes before readIdx - 4, and the
                    ' payload length follows the replicated data; both are read zero-padded into
                    ' the four-byte buffer.
                    Array.Copy(asfPacket, readIdx - 4 - repLenSize, payloadLenBytes, 0, repLenSize)
                    Dim repLen As Integer = BitConverter.ToInt32(payloadLenBytes, 0)
                    Array.Clear(payloadLenBytes, 0, payloadLenBytes.Length)
                    Array.Copy(asfPacket, readIdx - 4 + repLen, payloadLenBytes, 0, lenSize)
                    Dim payloadLen As Integer = BitConverter.ToInt32(payloadLenBytes, 0)
                    ' This moves past the current payload to the same time position in the next
                    ' one; a payload count of 0 rewrites nothing.
                    readIdx += repLen + lenSize + payloadLen + 1 + ptts.GetNeededSize()

                Next i

            Else
                Me.ConvertTimeCodeToRelative(asfPacket, readIdx)
            End If
        End Sub

        ''' <summary>
        ''' Rebases one four-byte time and keeps it as eLastSendTime whether or not the packet is
        ''' rewritten.
        ''' </summary>
        Private Sub ConvertTimeCodeToRelative(ByVal asfPacket As Byte(), ByVal replicatedDataStartIdx As Integer)

            'Static Init
            Static sendTimeBytes As Byte() = New Byte(7) {}

            Array.Clear(sendTimeBytes, 0, sendTimeBytes.Length)
            Array.Copy(asfPacket, replicatedDataStartIdx, sendTimeBytes, 0, 4)
            Dim sendTime As Long = BitConverter.ToInt64(sendTimeBytes, 0)

            ' TimeCodeOpe always sets eSendTimeFirst before calling here, so it is never -1 at
            ' this point.
            Dim sendTimeRelative As Long = sendTime - Me.eSendTimeFirst
            Dim newSendTimeBytes As Byte() = BitConverter.GetBytes(sendTimeRelative)

            If (Me.eNeedConvertTimeCodeToRelative) Then
                '* SendTime書き換え
                Array.Copy(newSendTimeBytes, 0, asfPacket, replicatedDataStartIdx, 4)
            End If

            Me.eLastSendTime = sendTimeRelative

        End Sub

    End Class
End Namespace
