Imports jp.pelrora.LabelPrintClient.Z01I01V01.Configuration

Namespace Z01I01V01.Entity

    ''' <summary>会員差出事業所台帳</summary>
    Public Class T070MemberFarDic

        ''' <summary>ユーザの差出事業所 (会員ログインユーザ台帳の差出事業所コード、本日有効)</summary>
        Public Shared Function SelectMemberFarDicData(ByVal member As String, ByVal pc As String, ByVal user As String) As DataTable
            Return Fill("SELECT fd.* FROM T070MemberFarDic fd INNER JOIN T070MemberLinDic ld ON ld.com_member_id = fd.com_member_id" &
                        " AND ld.com_pc_id = fd.com_pc_id AND ld.far_mot_cd = fd.far_mot_cd WHERE fd.com_member_id = :member AND fd.com_pc_id = :pc" &
                        " AND ld.login_user_id = :usr AND fd.apl_stt_ymd <= :today AND fd.apl_tmt_ymd >= :today", "member", member, "pc", pc, "usr", user, "today", Today())
        End Function

    End Class

End Namespace
