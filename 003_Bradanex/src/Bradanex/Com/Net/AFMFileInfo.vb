Namespace Bradanex.Com.Net

    ''' <summary>
    ''' 録音したAVファイルの情報を保持するクラスです。
    ''' </summary>
    Public Class AFMFileInfo

        ''' <summary>
        ''' 録音を開始した日時
        ''' </summary>
        Public Property RecDateTime() As DateTime

        ''' <summary>
        ''' 録音の種類("ASF"または"MP3")
        ''' </summary>
        Public Property RecType() As String

        ''' <summary>
        ''' 再生時間(単位：100ナノ秒)
        ''' </summary>
        Public Property PlayTime() As Long

        ''' <summary>
        ''' ビットレート(単位：Kbps、MP3は0)
        ''' </summary>
        Public Property BitRate() As Integer

        ''' <summary>
        ''' ファイルサイズ(単位：バイト)
        ''' </summary>
        Public Property FileSize() As Long

        ''' <summary>
        ''' ファイル名(フォルダなし)
        ''' </summary>
        Public Property FileName() As String

        ''' <summary>
        ''' 内容(呼び出し側が設定)
        ''' </summary>
        Public Property Contents() As String

        ''' <summary>
        ''' 放送局名(呼び出し側が設定)
        ''' </summary>
        Public Property StationName() As String

    End Class
End Namespace
