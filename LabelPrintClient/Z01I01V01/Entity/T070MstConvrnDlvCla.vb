Imports Byd.Connection
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Configuration

Namespace Z01I01V01.Entity

    ''' <summary>配送種別変換 (利用者の配送種別→郵便種別・保冷・元着・セキュリティ・送り状)</summary>
    Public Class T070MstConvrnDlvCla

        ''' <param name="condition">追加の条件 ("and ...")</param>
        Public Shared Function GetMstConvrnDlvClaData(ByVal dataNm As String, ByVal condition As String) As DataTable
            ' As in T070MstConvrnCod, condition is inserted verbatim before ORDER BY; an empty
            ' string returns every row of the filter, sorted by the user's delivery type.
            Return Fill("SELECT * FROM T070MstConvrnDlvCla WHERE com_member_id = :member AND com_pc_id = :pc AND data_nm = :nm " & condition &
                        " ORDER BY user_haiso_sbt", "member", SystemContext.ComMemberID, "pc", SystemContext.ComPcID, "nm", dataNm)
        End Function

    End Class

End Namespace
