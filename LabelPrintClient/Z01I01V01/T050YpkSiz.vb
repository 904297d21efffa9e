Imports jp.pelrora.LabelPrintClient.Z01I01V01.Entity

Namespace Z01I01V01

    ''' <summary>ゆうパックのサイズ区分 (区分範囲ごとの値と表示名)</summary>
    Public Class T050YpkSiz

        ''' <summary>
        ''' rngCod is bound as a parameter rather than concatenated. Rows come back ordered by
        ''' value.
        ''' </summary>
        Public Shared Function FindByPrimaryKey(ByVal rngCod As String) As DataTable
            Return Fill("SELECT * FROM T050YpkSiz WHERE RngCod = :rng ORDER BY value", "rng", rngCod)
        End Function

    End Class

End Namespace
