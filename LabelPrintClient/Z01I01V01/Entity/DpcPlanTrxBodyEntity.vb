Imports Byd.Connection

Namespace Z01I01V01.Entity

    ''' <summary>
    ''' 発送予定データの明細 (T070DpcPlnTrxBDw、1 件の発送予定に商品の行が並ぶ)
    ''' </summary>
    Public Class DpcPlanTrxBodyEntity

        ''' <summary>明細 1 行</summary>
        Public Class DetailRow
            ''' <summary>
            ''' Field names must equal the T070DpcPlnTrxBDw column names, because InsertFields pairs
            ''' fields and columns by name through reflection; every field is a String, and an empty
            ''' one is written as NULL.
            ''' </summary>
            Public com_member_id, com_pc_id, login_group_id, login_user_id, kanri_no, meisai_no, syuyaku_kanri_no, shohin_cd As String
            Public shohin_nm, shohin_suryo, shohin_jyuryo, shohin_tanka, tax_rate_kbn, shohin_kingaku, shohin_biko01, shohin_biko02 As String
            Public shohin_biko03, shohin_biko04, shohin_biko05, shohin_biko06, shohin_biko07, shohin_biko08, shohin_biko09 As String
            Public shohin_biko10, torikomi_syori_kbn, toroku_ymd, koshin_ymd, koshin_login_group_id, koshin_login_user_id As String
        End Class

        ''' <summary>明細の行 (where は " and ..." で明細の列に付ける条件)</summary>
        Public Shared Function GetT070DpcPlnTrxBDwData(ByVal dba As DataAccess, ByVal where As String, ByVal order As String) As DataTable
            ' where is pasted after WHERE 1 = 1, so it must start with " and"; an empty order
            ' falls back to kanri_no, meisai_no. No member or PC filter is added here, so where
            ' has to supply it.
            Return FillWith(dba, "SELECT * FROM T070DpcPlnTrxBDw WHERE 1 = 1 " & where & " ORDER BY " & If(String.IsNullOrEmpty(order), "kanri_no, meisai_no", order))
        End Function

        ''' <summary>
        ''' 一覧表示用に、ヘッダの条件 (DpcPlanTrxHeader.GetT070DpcPlnTrxHerData1 と同じ where) に合う発送予定ごとの
        ''' 先頭の商品コード・商品名・税率区分と数量の合計 (primary_key 付き)
        ''' </summary>
        Public Shared Function GetT070DpcPlnTrxBDwData_Disp(ByVal dba As DataAccess, ByVal where As String) As DataTable
            ' The subquery folds details per five-part key (member, PC, group, user, kanri_no),
            ' taking MIN of code, name and tax class separately and SUM of quantity, so the code
            ' and name can come from different detail rows. The inner join drops headers with no
            ' details, and every header row sharing a kanri_no gets the same totals.
            Return FillWith(dba, "SELECT " & DpcPlanTrxHeader.PrimaryKey & ", b.shohin_cd, b.shohin_nm, b.shohin_suryo, b.tax_rate_kbn" &
                            DpcPlanTrxHeader.HeaderJoin & " INNER JOIN (SELECT com_member_id AS b_member, com_pc_id AS b_pc, login_group_id AS b_group," &
                            " login_user_id AS b_user, kanri_no AS b_kanri_no, MIN(shohin_cd) AS shohin_cd, MIN(shohin_nm) AS shohin_nm," &
                            " SUM(shohin_suryo) AS shohin_suryo, MIN(tax_rate_kbn) AS tax_rate_kbn FROM T070DpcPlnTrxBDw" &
                            " GROUP BY com_member_id, com_pc_id, login_group_id, login_user_id, kanri_no) b ON b.b_member = T070DpcPlnTrxHer_1.com_member_id" &
                            " AND b.b_pc = T070DpcPlnTrxHer_1.com_pc_id AND b.b_group = T070DpcPlnTrxHer_1.login_group_id" &
                            " AND b.b_user = T070DpcPlnTrxHer_1.login_user_id AND b.b_kanri_no = T070DpcPlnTrxHer_1.kanri_no WHERE 1 = 1 " & where)
        End Function

        ''' <summary>明細を 1 行挿入する</summary>
        Public Sub InsertDetailData(ByVal dba As DataAccess, ByVal row As DetailRow)
            ' Delegates to InsertFields, which skips any DetailRow field the table has no column
            ' for.
            DpcPlanTrxHeader.InsertFields(dba, "T070DpcPlnTrxBDw", row)
        End Sub

    End Class

End Namespace
