Namespace Z01I01V01.Entity

    ''' <summary>テンプレート発送予定 (明細)</summary>
    Public Class T070TplDpcPlnTrxBDw
    End Class

End Namespace
