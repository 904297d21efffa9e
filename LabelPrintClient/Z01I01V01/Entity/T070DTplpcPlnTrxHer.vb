Imports Byd.Connection
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Configuration

Namespace Z01I01V01.Entity

    ''' <summary>デフォルトテンプレート発送予定 (ヘッダ 1～3、ログイン中の会員・PC の行)</summary>
    Public Class T070DTplpcPlnTrxHer

        ''' <summary>ヘッダ n の行 (where は "AND ..." の条件、ヘッダ 1 と 3 を結合して使える。from は追加の表)</summary>
        Private Shared Function GetHer(ByVal n As Integer, ByVal dba As DataAccess, ByVal where As String, ByVal from As String) As DataTable
            ' {0} is the table joined to {1}; only five keys are used here, without meisai_no, so
            ' the tables are matched per kanri_no.
            Dim keys As String = " AND {0}.com_member_id = {1}.com_member_id AND {0}.com_pc_id = {1}.com_pc_id AND {0}.login_group_id = {1}.login_group_id" &
                                 " AND {0}.login_user_id = {1}.login_user_id AND {0}.kanri_no = {1}.kanri_no"
            ' The three tables are comma-joined and linked through the WHERE text, which works as
            ' an inner join; from is appended after them so it must start with a comma, and where
            ' must start with AND. Returns table n's columns only, sorted by kanri_no.
            Return FillWith(dba, "SELECT T070DTplpcPlnTrxHer_" & n & ".* FROM T070DTplpcPlnTrxHer_1, T070DTplpcPlnTrxHer_2, T070DTplpcPlnTrxHer_3 " & from &
                            " WHERE T070DTplpcPlnTrxHer_1.com_member_id = :member AND T070DTplpcPlnTrxHer_1.com_pc_id = :pc" &
                            String.Format(keys, "T070DTplpcPlnTrxHer_2", "T070DTplpcPlnTrxHer_1") & String.Format(keys, "T070DTplpcPlnTrxHer_3", "T070DTplpcPlnTrxHer_1") &
                            " " & where & " ORDER BY T070DTplpcPlnTrxHer_1.kanri_no", "member", SystemContext.ComMemberID, "pc", SystemContext.ComPcID)
        End Function

        Public Shared Function GetT070DTplpcPlnTrxHer1(ByVal dba As DataAccess, ByVal where As String, ByVal from As String) As DataTable
            ' The three public readers differ only in n, so the same where and from give rows for
            ' the same headers.
            Return GetHer(1, dba, where, from)
        End Function

        Public Shared Function GetT070DTplpcPlnTrxHer2(ByVal dba As DataAccess, ByVal where As String, ByVal from As String) As DataTable
            Return GetHer(2, dba, where, from)
        End Function

        Public Shared Function GetT070DTplpcPlnTrxHer3(ByVal dba As DataAccess, ByVal where As String, ByVal from As String) As DataTable
            Return GetHer(3, dba, where, from)
        End Function

    End Class

End Namespace
