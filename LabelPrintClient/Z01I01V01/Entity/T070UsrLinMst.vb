Imports jp.pelrora.LabelPrintClient.Z01I01V01.Configuration

Namespace Z01I01V01.Entity

    ''' <summary>ログインユーザマスタ</summary>
    Public Class T070UsrLinMst

        ''' <summary>ログインユーザーの行 (なければ Nothing)</summary>
        Public Shared Function FindByPrimaryKey() As DataRow
            ' Keyed by SystemContext's member, PC and login user. There is no del_kbn filter here,
            ' so a deleted user's row is still found.
            Return FirstRow("SELECT * FROM T070UsrLinMst WHERE com_member_id = :member AND com_pc_id = :pc AND login_user_id = :usr",
                            "member", SystemContext.ComMemberID, "pc", SystemContext.ComPcID, "usr", SystemContext.LoginUserID)
        End Function

        ''' <summary>会員・PC の削除されていないユーザー</summary>
        Public Shared Function GetUserLinMstData() As DataTable
            ' Unlike FindByPrimaryKey, rows with a del_kbn other than '0' are excluded. The result
            ' is ordered by login_user_id.
            Return Fill("SELECT * FROM T070UsrLinMst WHERE com_member_id = :member AND com_pc_id = :pc AND del_kbn = '0' ORDER BY login_user_id",
                        "member", SystemContext.ComMemberID, "pc", SystemContext.ComPcID)
        End Function

    End Class

End Namespace
