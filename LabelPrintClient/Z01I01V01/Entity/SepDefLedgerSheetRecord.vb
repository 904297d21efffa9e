Namespace Z01I01V01.Entity

    ''' <summary>帳票定義 (明細) T070SepDefLdgShtMstBDw</summary>
    Public Class SepDefLedgerSheetRecord
    End Class

End Namespace
