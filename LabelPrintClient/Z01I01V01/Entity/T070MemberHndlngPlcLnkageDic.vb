Imports jp.pelrora.LabelPrintClient.Z01I01V01.Configuration

Namespace Z01I01V01.Entity

    ''' <summary>
    ''' 会員出荷先連携台帳。1 行が依頼元 (com_member_id, com_pc_id, login_user_id) から出荷先 (syu_ の 3 列) への連携。
    ''' 一覧は VALUE_MEMBER ("会員,PC,ユーザー" または依頼元と出荷先の 6 つ) と DISPLAY_MEMBER (ユーザー名) の表
    ''' </summary>
    Public Class T070MemberHndlngPlcLnkageDic

        ''' <summary>
        ''' This SQL expression builds the requester key "member,pc,user", with each part RTRIM'd so
        ''' that padding stays out of the key; for example 'M01  ' contributes 'M01'.
        ''' </summary>
        Private Const Moto As String = "RTRIM(lk.com_member_id) + ',' + RTRIM(lk.com_pc_id) + ',' + RTRIM(lk.login_user_id)"
        ''' <summary>
        ''' This is the same key for the ship-to side's syu_ columns; Moto + ',' + Saki gives the
        ''' six-part key used by the Base and Entry lists.
        ''' </summary>
        Private Const Saki As String = "RTRIM(lk.syu_com_member_id) + ',' + RTRIM(lk.syu_com_pc_id) + ',' + RTRIM(lk.syu_login_user_id)"

        ''' <summary>ログイン中の会員・PC が依頼元か出荷先の連携 (validOnly なら今日有効なものだけ)</summary>
        Private Shared Function Links(ByVal columns As String, ByVal validOnly As Boolean, Optional ByVal sakiOnly As Boolean = False) As DataTable
            ' Every public method goes through this query, and columns is inserted after SELECT
            ' DISTINCT so repeated value pairs collapse. Both LEFT JOINs keep link rows that have
            ' no matching ledger user, and the name columns are then null for COALESCE to replace
            ' with the raw ID. The closing parenthesis of the WHERE group comes from the If:
            ' sakiOnly keeps only links where the logged-in member and PC are the ship-to, and
            ' otherwise links where they are the requester are added with OR. ORDER BY 1 sorts by
            ' the first selected column.
            Return Fill("SELECT DISTINCT " & columns & " FROM T070MemberHndlngPlcLnkageDic lk" &
                        " LEFT JOIN T070MemberLinDic m ON m.com_member_id = lk.com_member_id AND m.com_pc_id = lk.com_pc_id AND RTRIM(m.login_user_id) = RTRIM(lk.login_user_id)" &
                        " LEFT JOIN T070MemberLinDic s ON s.com_member_id = lk.syu_com_member_id AND s.com_pc_id = lk.syu_com_pc_id AND RTRIM(s.login_user_id) = RTRIM(lk.syu_login_user_id)" &
                        " WHERE ((lk.syu_com_member_id = :member AND lk.syu_com_pc_id = :pc)" &
                        If(sakiOnly, ")", " OR (lk.com_member_id = :member AND lk.com_pc_id = :pc))") &
                        If(validOnly, " AND lk.apl_stt_ymd <= :today AND lk.apl_tmt_ymd >= :today", String.Empty) & " ORDER BY 1",
                        "member", SystemContext.ComMemberID, "pc", SystemContext.ComPcID, "today", Today())
        End Function

        ''' <summary>会員・PC に今日有効な連携があるか (監視の対象か)</summary>
        Public Shared Function CheckRecordAll() As Boolean
            ' DISTINCT on a single member column keeps the result small, and a count above zero
            ' means at least one currently valid link exists in either direction.
            Return Links("lk.com_member_id", True).Rows.Count > 0
        End Function

        ''' <summary>今日有効な連携の出荷先ユーザー</summary>
        Public Shared Function GetSakiMemberUserList() As DataTable
            ' Both directions are included because sakiOnly is False, so links where the logged-in
            ' PC is the requester also contribute their ship-to users.
            Return Links(Saki & " AS VALUE_MEMBER, COALESCE(s.login_user_nm, lk.syu_login_user_id) AS DISPLAY_MEMBER", True)
        End Function

        ''' <summary>会員・PC が出荷先になっている今日有効な連携</summary>
        Public Shared Function GetSyukkaSakiData() As DataTable
            ' sakiOnly is True here, so only links whose ship-to side is the logged-in member and
            ' PC are returned, with all link columns.
            Return Links("lk.*", True, True)
        End Function

        ''' <summary>連携の依頼元ユーザー</summary>
        ''' <param name="validOnly">今日有効な連携だけ</param>
        Public Shared Function GetMotoMemberUserList(ByVal validOnly As Boolean) As DataTable
            ' The display name falls back to the raw login_user_id when the requester has no
            ' ledger row.
            Return Links(Moto & " AS VALUE_MEMBER, COALESCE(m.login_user_nm, lk.login_user_id) AS DISPLAY_MEMBER", validOnly)
        End Function

        ''' <summary>連携 (依頼元と出荷先の 6 つの ID) ごとの依頼元ユーザー名</summary>
        ''' <param name="validOnly">今日有効な連携だけ</param>
        Public Shared Function GetBaseMemberUserList(ByVal validOnly As Boolean) As DataTable
            ' VALUE_MEMBER is the six-part key "m,p,u,sm,sp,su", for example "M1,P1,U1,M2,P2,U2",
            ' and it is shown with the requester's name.
            Return Links(Moto & " + ',' + " & Saki & " AS VALUE_MEMBER, COALESCE(m.login_user_nm, lk.login_user_id) AS DISPLAY_MEMBER", validOnly)
        End Function

        ''' <summary>連携 (依頼元と出荷先の 6 つの ID) ごとの出荷先ユーザー名</summary>
        ''' <param name="validOnly">今日有効な連携だけ</param>
        Public Shared Function GetEntryMemberUserList(ByVal validOnly As Boolean) As DataTable
            ' The key is the same six-part value as in GetBaseMemberUserList but is shown with the
            ' ship-to user's name, so the two lists can be matched row for row by VALUE_MEMBER.
            Return Links(Moto & " + ',' + " & Saki & " AS VALUE_MEMBER, COALESCE(s.login_user_nm, lk.syu_login_user_id) AS DISPLAY_MEMBER", validOnly)
        End Function

    End Class

End Namespace
