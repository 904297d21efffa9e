Imports Byd.Connection
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Configuration

Namespace Z01I01V01.Entity

    ''' <summary>取込条件 (フィルタごとの重量・件数の上限と、超えた行の扱い)</summary>
    Public Class T070MstCndCaptur

        ''' <summary>
        ''' The result holds the capture conditions of one filter name for the logged-in member and
        ''' PC.
        ''' </summary>
        Public Shared Function GetMstCndCapturData(ByVal dataNm As String) As DataTable
            ' Rows are sorted by disp_order and then cond_no, so conditions with the same display
            ' order keep condition-number order.
            Return Fill("SELECT * FROM T070MstCndCaptur WHERE com_member_id = :member AND com_pc_id = :pc AND data_nm = :nm ORDER BY disp_order, cond_no",
                        "member", SystemContext.ComMemberID, "pc", SystemContext.ComPcID, "nm", dataNm)
        End Function

    End Class

End Namespace
