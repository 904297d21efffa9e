Imports jp.pelrora.LabelPrintClient.Z01I01V01.Configuration

Namespace Z01I01V01.Entity

    ''' <summary>会員ログインユーザ台帳</summary>
    Public Class T070MemberLinDic

        ''' <summary>会員・PC・ユーザーの今日有効な台帳の行 (なければ Nothing)</summary>
        Public Shared Function GetMemberLinDic(ByVal member As String, ByVal pc As String, ByVal user As String) As DataRow
            ' Trim on the argument and RTRIM on the column let padded IDs match, and the date
            ' window is inclusive on both ends; only the first matching row is returned.
            Return FirstRow("SELECT * FROM T070MemberLinDic WHERE com_member_id = :member AND com_pc_id = :pc AND RTRIM(login_user_id) = :usr" &
                            " AND apl_stt_ymd <= :today AND apl_tmt_ymd >= :today", "member", member, "pc", pc, "usr", Trim(user), "today", Today())
        End Function

    End Class

End Namespace
