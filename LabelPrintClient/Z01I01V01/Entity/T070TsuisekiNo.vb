Namespace Z01I01V01.Entity

    ''' <summary>お問い合わせ番号の枠</summary>
    Public Class T070TsuisekiNo
    End Class

End Namespace
