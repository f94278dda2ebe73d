Namespace Bradanex.Com.Net

    ''' <summary>
    ''' 受信中のASFストリームの情報を保持するクラスです。
    ''' </summary>
    Public Class AsfStreamInfo

        ''' <summary>
        ''' ASFデータパケットの固定長(0:未取得)
        ''' </summary>
        Public Property AsfPacketLen() As Integer = 0

        ''' <summary>
        ''' 放送の種類(MMSの0x06応答の値、1または2)
        ''' </summary>
        Public Property BroadcastType() As Integer = 0

    End Class
End Namespace
