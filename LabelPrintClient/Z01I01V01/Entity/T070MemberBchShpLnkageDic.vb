Imports jp.pelrora.LabelPrintClient.Z01I01V01.Configuration

Namespace Z01I01V01.Entity

    ''' <summary>会員支店連携台帳</summary>
    Public Class T070MemberBchShpLnkageDic
    End Class

End Namespace
