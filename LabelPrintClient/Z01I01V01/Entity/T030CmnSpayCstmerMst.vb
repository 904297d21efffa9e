Imports Byd.Connection
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Configuration

Namespace Z01I01V01.Entity

    ''' <summary>
    ''' 料金後納・別納の承認顧客マスタ
    ''' </summary>
    Public Class T030CmnSpayCstmerMst

        Public Shared Function FindByPrimaryKeyK(ByVal entCod As String, ByVal besCod As String) As DataTable
            ' Both EntCod and BEsCod must match; an empty table means no matching master row.
            Return Fill("SELECT * FROM T030CmnSpayCstmerMst WHERE EntCod = :ent AND BEsCod = :bes", "ent", entCod, "bes", besCod)
        End Function

    End Class

End Namespace
