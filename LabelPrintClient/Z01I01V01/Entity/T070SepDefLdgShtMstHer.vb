Namespace Z01I01V01.Entity

    ''' <summary>帳票定義 (ヘッダ)</summary>
    Public Class T070SepDefLdgShtMstHer
    End Class

End Namespace
