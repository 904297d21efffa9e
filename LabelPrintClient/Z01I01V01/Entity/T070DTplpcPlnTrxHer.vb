Imports Byd.Connection
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Configuration

Namespace Z01I01V01.Entity

    ''' <summary>デフォルトテンプレート発送予定 (ヘッダ T070DTplpcPlnTrxHer_1/_3、entry_type と tpl_id を持つ)</summary>
    Public Class T070DTplpcPlnTrxHer

        ''' <summary>会員・PC のテンプレートの _1 の列 (where は " AND ..." で _1 と _3 の列に付ける条件)</summary>
        Public Shared Function GetT070DTplpcPlnTrxHer1(ByVal dba As DataAccess, ByVal where As String, ByVal order As String) As DataTable
            Return FillWith(dba, "SELECT T070DTplpcPlnTrxHer_1.* FROM T070DTplpcPlnTrxHer_1 INNER JOIN T070DTplpcPlnTrxHer_3" &
                            " ON T070DTplpcPlnTrxHer_1.com_member_id = T070DTplpcPlnTrxHer_3.com_member_id AND T070DTplpcPlnTrxHer_1.com_pc_id = T070DTplpcPlnTrxHer_3.com_pc_id" &
                            " AND T070DTplpcPlnTrxHer_1.kanri_no = T070DTplpcPlnTrxHer_3.kanri_no" &
                            " WHERE T070DTplpcPlnTrxHer_1.com_member_id = :member AND T070DTplpcPlnTrxHer_1.com_pc_id = :pc " & where &
                            " ORDER BY " & If(String.IsNullOrEmpty(order), "T070DTplpcPlnTrxHer_1.tpl_id", order),
                            "member", SystemContext.ComMemberID, "pc", SystemContext.ComPcID)
        End Function

    End Class

End Namespace
