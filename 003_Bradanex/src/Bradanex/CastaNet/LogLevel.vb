Namespace Bradanex.CastaNet
''' <summary>
''' ログレベル（ComUtil.WriteLogのlogLevel）
''' </summary>
Public Enum LogLevel
    C_Error = 1
End Enum
End Namespace
