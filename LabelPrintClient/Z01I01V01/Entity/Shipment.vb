Namespace Z01I01V01.Entity

    ''' <summary>発送予定データ (ヘッダ)</summary>
    Public Class T070DpcPlnTrxHer
    End Class

    ''' <summary>お問い合わせ番号の枠</summary>
    Public Class T070TsuisekiNo
    End Class

End Namespace
