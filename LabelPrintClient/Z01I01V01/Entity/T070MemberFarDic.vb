Imports jp.pelrora.LabelPrintClient.Z01I01V01.Configuration

Namespace Z01I01V01.Entity

    ''' <summary>会員差出事業所台帳</summary>
    Public Class T070MemberFarDic

        ''' <summary>ユーザーの差出事業所 (会員ログインユーザ台帳の far_mot_cd) の、今日有効な台帳の行</summary>
        Public Shared Function SelectMemberFarDicData(ByVal member As String, ByVal pc As String, ByVal user As String) As DataTable
            ' The join on member, PC and far_mot_cd links the user's ledger row to its office
            ' rows; both validity windows must include today, so an office drops out when either
            ' the user row or the office row is outside its dates. User IDs are trimmed on both
            ' sides.
            Return Fill("SELECT fd.* FROM T070MemberFarDic fd INNER JOIN T070MemberLinDic lin ON lin.com_member_id = fd.com_member_id" &
                        " AND lin.com_pc_id = fd.com_pc_id AND lin.far_mot_cd = fd.far_mot_cd WHERE lin.com_member_id = :member" &
                        " AND lin.com_pc_id = :pc AND RTRIM(lin.login_user_id) = :usr AND lin.apl_stt_ymd <= :today AND lin.apl_tmt_ymd >= :today" &
                        " AND fd.apl_stt_ymd <= :today AND fd.apl_tmt_ymd >= :today", "member", member, "pc", pc, "usr", Trim(user), "today", Today())
        End Function

    End Class

End Namespace
