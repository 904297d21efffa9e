Namespace Z01I01V01.Entity

    ''' <summary>送り状ラベル設定マスタ</summary>
    Public Class T070PrtLblCnfMst
    End Class

    ''' <summary>帳票定義 (明細) T070SepDefLdgShtMstBDw</summary>
    Public Class SepDefLedgerSheetRecord
    End Class

    ''' <summary>帳票定義 (ヘッダ)</summary>
    Public Class T070SepDefLdgShtMstHer
    End Class

    ''' <summary>テンプレート発送予定 (明細)</summary>
    Public Class T070TplDpcPlnTrxBDw
    End Class

    ''' <summary>テンプレート設定</summary>
    Public Class T070TplDpcPlnTrxCnf
    End Class

    ''' <summary>デフォルトテンプレート発送予定 (ヘッダ)</summary>
    Public Class T070DTplpcPlnTrxHer
    End Class

End Namespace
