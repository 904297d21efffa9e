Imports jp.pelrora.LabelPrintClient.Z01I01V01.Configuration

Namespace Z01I01V01.Entity

    ''' <summary>会員ログインユーザ台帳</summary>
    Public Class T070MemberLinDic
    End Class

End Namespace
