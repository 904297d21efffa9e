Imports jp.pelrora.LabelPrintClient.Z01I01V01.Configuration
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Entity
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Utility

Namespace CenterInterface

    ''' <summary>
    ''' 会員ステーション情報更新要求 (会員・PC のログインユーザーを会員サーバに同期する)
    ''' </summary>
    Public Class SoftMemberReq

        ''' <summary>
        ''' isInit = True: 会員サーバを初期化し、払い出されたセッションIDを sessionId に返す。
        ''' isInit = False: そのセッションで会員・PC の現在のユーザー (T070UsrLinMst の del_kbn '0' で T070MemberLinDic に
        ''' 有効な行があるもの) を送り、正常なら T070MemberLinDic の center_send_flg を '1' にする。
        ''' res には ReturnCD ("0000" = 正常) と ErrorInfo が入る。
        ''' </summary>
        Public Sub RequestUser(ByVal isInit As Boolean, ByRef sessionId As String, ByRef res As Hashtable)
            ' The init request sends no data tables, only the Kind header. SessionID is one of the
            ' Result columns that Post copies into res. It becomes an empty string when the server
            ' returns none, and also when communication fails, because Post clears res and then
            ' sets only ReturnCD and ErrorInfo.
            If isInit Then
                Post(res, Nothing, "Kind", "SoftMemberInit")
                sessionId = CStr(If(res("SessionID"), String.Empty))
                Return
            End If

            ' today is taken once, so the SELECT and the later UPDATE use the same validity
            ' window.
            Dim today As String = SqlHelper.ConvertSqlDataToLng()
            ' Login IDs are compared trimmed, so padded values still match. A user is sent only if
            ' the dictionary row is valid on today (apl_stt_ymd <= today <= apl_tmt_ymd). ORDER BY
            ' 1 sorts by the trimmed login_user_id.
            Dim users As DataTable = Fill(
                "SELECT RTRIM(U.login_user_id) AS login_user_id, U.login_user_name, U.login_group_id, D.far_mot_cd, D.siten_ren_kahi_kbn, D.syu_print_kahi_kbn" &
                " FROM T070UsrLinMst U INNER JOIN T070MemberLinDic D ON D.com_member_id = U.com_member_id AND D.com_pc_id = U.com_pc_id AND RTRIM(D.login_user_id) = RTRIM(U.login_user_id)" &
                " WHERE U.com_member_id = :member AND U.com_pc_id = :pc AND U.del_kbn = '0' AND D.apl_stt_ymd <= :today AND D.apl_tmt_ymd >= :today" &
                " ORDER BY 1", "member", SystemContext.ComMemberID, "pc", SystemContext.ComPcID, "today", today)
            ' Post sends each table under its own name, so the server reads these rows as "Users".
            users.TableName = "Users"
            Post(res, {users}, "Kind", "SoftMemberUser", "SessionID", sessionId)
            If CStr(res("ReturnCD")) = "0000" Then
                ' The flag is set only after "0000". It covers every dictionary row of this member
                ' and PC valid today, including rows whose user was not sent because of del_kbn.
                Execute(Nothing, "UPDATE T070MemberLinDic SET center_send_flg = '1' WHERE com_member_id = :member AND com_pc_id = :pc AND apl_stt_ymd <= :today AND apl_tmt_ymd >= :today",
                        "member", SystemContext.ComMemberID, "pc", SystemContext.ComPcID, "today", today)
            End If
        End Sub

    End Class

End Namespace
