Namespace Z01I01V01.Entity

    ''' <summary>送り状ラベル設定マスタ</summary>
    Public Class T070PrtLblCnfMst
    End Class

End Namespace
