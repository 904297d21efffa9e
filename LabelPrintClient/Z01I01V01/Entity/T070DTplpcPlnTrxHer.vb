Namespace Z01I01V01.Entity

    ''' <summary>デフォルトテンプレート発送予定 (ヘッダ)</summary>
    Public Class T070DTplpcPlnTrxHer
    End Class

End Namespace
