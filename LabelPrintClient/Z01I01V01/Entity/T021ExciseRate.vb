Imports Byd.Connection
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Configuration

Namespace Z01I01V01.Entity

    ''' <summary>消費税率 (CspTaxRat は 0.1 のような率)</summary>
    Public Class T021ExciseRate

        ''' <summary>本日有効な税率</summary>
        Public Shared Function GetTaxRate() As DataTable
            ' Both bounds are inclusive; :today is bound once and used twice. Overlapping periods
            ' would return several rows.
            Return Fill("SELECT * FROM T021ExciseRate WHERE apl_stt_ymd <= :today AND apl_tmt_ymd >= :today", "today", Today())
        End Function

    End Class

End Namespace
