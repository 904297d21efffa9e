Imports jp.pelrora.LabelPrintClient.Z01I01V01.Configuration

Namespace Z01I01V01.Entity

    ''' <summary>会員差出事業所台帳</summary>
    Public Class T070MemberFarDic
    End Class

End Namespace
