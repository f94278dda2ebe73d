' Saves the stream's bytes unchanged: a derived class passes each received length to
' WriteMp3DatasToFile, which copies that many bytes from the start of eReceiveBuff to the file. At
' the end, WriteTotalInfoToFile reports elapsed wall-clock time and eMp3TotalFileSize in an
' AFMFileInfo; this class assigns neither eRecStartTime nor eMp3TotalFileSize.
Imports Bradanex.Util

Namespace Bradanex.Com.Net

    ''' <summary>
    ''' ストリーム情報をMP3ファイルに書き込むための基本処理を提供する抽象クラスです。
    ''' </summary>
    Public MustInherit Class StreamToMp3
        Inherits StreamToFile

        Protected eRecStartTime As DateTime
        Protected eMp3TotalFileSize As Long = 0

        ''' <summary>
        ''' コンストラクタ
        ''' </summary>
        ''' <param name="streamUrl">ストリームURL</param>
        ''' <param name="mp3FilePath">MP3ファイルパス</param>
        ''' <param name="receiveBuff">受信バッファ</param>
        ''' <param name="readTimeout">読み込みタイムアウト秒数</param>
        ''' <remarks></remarks>
        Public Sub New(ByVal streamUrl As String, ByVal mp3FilePath As String, ByVal receiveBuff() As Byte, _
                       ByVal readTimeout As Integer)
            MyBase.New(streamUrl, mp3FilePath, receiveBuff, readTimeout)
        End Sub

        Protected Overrides ReadOnly Property FileExt() As String
            Get
                Return ".mp3"
            End Get
        End Property

        ''' <summary>
        ''' Mp3データをファイルに書き込むメソッドです。
        ''' </summary>
        ''' <param name="readLen">受信データの長さ</param>
        ''' <returns>Mp3データの書き込みが成功した場合→True</returns>
        ''' <remarks></remarks>
        Protected Function WriteMp3DatasToFile(ByVal readLen As Integer) As Boolean
            Dim rtnCd As Boolean = True
            Try
                ' Bytes are always taken from index 0 of the buffer, and a write error closes the
                ' writer and returns False.
                Me.eBw.Write(Me.eReceiveBuff, 0, readLen)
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
            '録音時間を計算
            Dim recTime As TimeSpan = DateTime.Now - Me.eRecStartTime

            'AFMFileInfo
            eAvFi = New AFMFileInfo()
            eAvFi.RecDateTime = Me.eRecDateTime
            eAvFi.RecType = "MP3"
            ' PlayTime is the ticks of wall-clock time since eRecStartTime, not a value from the
            ' stream, and doneCd is left unchanged.
            eAvFi.PlayTime = recTime.Ticks
            eAvFi.FileSize = eMp3TotalFileSize
            eAvFi.FileName = IO.Path.GetFileName(eRecFilePath)

        End Sub
    End Class
End Namespace
