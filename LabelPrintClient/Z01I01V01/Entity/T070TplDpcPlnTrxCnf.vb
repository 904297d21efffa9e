Namespace Z01I01V01.Entity

    ''' <summary>テンプレート設定</summary>
    Public Class T070TplDpcPlnTrxCnf
    End Class

End Namespace
