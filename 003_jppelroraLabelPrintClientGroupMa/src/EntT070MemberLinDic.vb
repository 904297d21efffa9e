' Maintains T070MemberLinDic, whose rows hold for an inclusive apl_stt_ymd to apl_tmt_ymd window
' checked against the date from SqlHelper.ConvertSqlDataToLng. GetMemberLinDic reads one user's
' in-window row merged with T070UsrLinMst columns through the shared DataAccess instance. The
' write methods run on the DataAccess the caller passes in. InsertMemberLinDic opens a row at the
' reference date, UpdateMemberLinDic closes the current row, and UpdateMemberFarMotCD edits it in
' place. When replacing a row, close it before inserting: the insert's apl_stt_ymd equals the
' reference date, so a later close for the same key and date would close the new row too.
Imports System.Text
Imports Byd.Connection
Imports jp.pelrora.LabelPrintClient.Z01I01V01
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Configuration
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Utility
Public Class EntT070MemberLinDic
    Inherits Entity.T070MemberLinDic
    ''' <summary>
    ''' Get Member Lin Dic
    ''' </summary>
    Public Function GetMemberLinDic(ByVal strComMemberID As String, ByVal strComPcID As String, ByVal strLoginUserID As String) As DataTable
        Dim dtMemberLinDic As New DataTable
        Dim DR As DataRow = Nothing
        Dim pQuery As PreparedQuery = Nothing
        Dim sql As New StringBuilder
        ' This single reference value is spliced into all four window filters, on DU, SITEN and
        ' SYU, so every table is judged against the same date.
        Dim strDate As String = SqlHelper.ConvertSqlDataToLng
        ' The query nests three levels. The innermost joins user master U to in-window member rows
        ' DU, giving NU. NU is then left-joined to SITEN, giving EU, and EU is left-joined to SYU.
        ' Only EU columns reach the outer select list.
        sql.AppendLine(" SELECT ")
        sql.AppendLine("  EU.com_member_id                                                        ")
        sql.AppendLine("  ,EU.com_pc_id                                                       ")
        ' The login id comes back trimmed, so callers get it without the trailing blanks the joins
        ' tolerate.
        sql.AppendLine("  ,RTRIM(EU.login_user_id) AS login_user_id                                                    ")
        sql.AppendLine("  ,EU.apl_stt_ymd                                                       ")
        sql.AppendLine("  ,EU.apl_tmt_ymd                                                         ")
        sql.AppendLine("  ,EU.login_user_nm                                                       ")
        sql.AppendLine("  ,EU.far_mot_cd                                                       ")
        sql.AppendLine("  ,EU.siten_ren_kahi_kbn                                                      ")
        sql.AppendLine("  ,EU.syu_print_kahi_kbn                                                        ")
        sql.AppendLine("  ,EU.e_mail                                                        ")
        sql.AppendLine("  ,EU.login_group_id                                                        ")
        sql.AppendLine("  ,EU.haitatsumail_kbn                                                        ")
        sql.AppendLine("  ,EU.saihaitatsumail_kbn                                                        ")
        sql.AppendLine("  ,EU.haitatsukanryo_mail_kbn                                                        ")
        sql.AppendLine("  ,EU.kyokudome_mail_kbn                                                        ")
        sql.AppendLine("  ,EU.yupack_unchin_calc_kbn                                                        ")
        sql.AppendLine("  ,EU.yubin_unchin_calc_kbn                                                        ")
        sql.AppendLine("  ,EU.kounou_sashidashihyo_prt_kbn                                                        ")
        sql.AppendLine("  ,EU.betsunou_sashidashihyo_prt_kbn                                                        ")
        sql.AppendLine("  ,EU.WebSyuka_kokyaku_key_cd                                                        ")
        sql.AppendLine("  ,EU.web_user_id                                                        ")
        sql.AppendLine("  ,EU.web_password                                                        ")
        sql.AppendLine("  ,EU.tsuiseki_no_torikomi_flg                                            ")
        sql.AppendLine("  ,EU.LINE_information_kbn                                            ")
        sql.AppendLine("  ,EU.toroku_ymd                                                        ")
        sql.AppendLine("  ,EU.koshin_ymd                                                       ")
        sql.AppendLine("  ,EU.koshin_login_group_id                                                       ")
        sql.AppendLine("  ,EU.koshin_login_user_id    ")
        sql.AppendLine(" FROM  ")
        sql.AppendLine(" (SELECT  ")
        sql.AppendLine("  NU.com_member_id                                                        ")
        sql.AppendLine("  ,NU.com_pc_id                                                       ")
        sql.AppendLine("  ,NU.login_user_id                                                      ")
        sql.AppendLine("  ,NU.apl_stt_ymd                                                       ")
        sql.AppendLine("  ,NU.apl_tmt_ymd                                                         ")
        sql.AppendLine("  ,NU.login_user_nm                                                       ")
        sql.AppendLine("  ,NU.far_mot_cd                                                       ")
        sql.AppendLine("  ,NU.siten_ren_kahi_kbn                                                      ")
        sql.AppendLine("  ,NU.syu_print_kahi_kbn                                                        ")
        sql.AppendLine("  ,NU.e_mail                                                        ")
        sql.AppendLine("  ,NU.login_group_id                                                        ")
        sql.AppendLine("  ,NU.haitatsumail_kbn                                                        ")
        sql.AppendLine("  ,NU.saihaitatsumail_kbn                                                        ")
        sql.AppendLine("  ,NU.haitatsukanryo_mail_kbn                                                        ")
        sql.AppendLine("  ,NU.kyokudome_mail_kbn                                                        ")
        sql.AppendLine("  ,NU.yupack_unchin_calc_kbn                                                        ")
        sql.AppendLine("  ,NU.yubin_unchin_calc_kbn                                                        ")
        sql.AppendLine("  ,NU.kounou_sashidashihyo_prt_kbn                                                        ")
        sql.AppendLine("  ,NU.betsunou_sashidashihyo_prt_kbn                                                        ")
        sql.AppendLine("  ,NU.WebSyuka_kokyaku_key_cd                                                        ")
        sql.AppendLine("  ,NU.web_user_id                                                        ")
        sql.AppendLine("  ,NU.web_password                                                        ")
        sql.AppendLine("  ,NU.tsuiseki_no_torikomi_flg                                            ")
        sql.AppendLine("  ,NU.LINE_information_kbn                                            ")
        sql.AppendLine("  ,NU.toroku_ymd                                                        ")
        sql.AppendLine("  ,NU.koshin_ymd                                                       ")
        sql.AppendLine("  ,NU.koshin_login_group_id                                                       ")
        sql.AppendLine("  ,NU.koshin_login_user_id      ")
        sql.AppendLine(" FROM ")
        sql.AppendLine(" (SELECT                                                    ")
        sql.AppendLine("  DU.com_member_id                                                        ")
        sql.AppendLine("  ,DU.com_pc_id                                                       ")
        sql.AppendLine("  ,DU.login_user_id                                                      ")
        sql.AppendLine("  ,DU.apl_stt_ymd                                                       ")
        sql.AppendLine("  ,DU.apl_tmt_ymd                                                         ")
        sql.AppendLine("  ,DU.login_user_nm                                                       ")
        sql.AppendLine("  ,DU.far_mot_cd                                                       ")
        sql.AppendLine("  ,DU.siten_ren_kahi_kbn                                                      ")
        sql.AppendLine("  ,DU.syu_print_kahi_kbn                                                        ")
        ' From here through LINE_information_kbn the values come from T070UsrLinMst. The identity,
        ' permission and audit columns around them come from the in-window T070MemberLinDic row.
        sql.AppendLine("  ,U.login_group_id                                                        ")
        sql.AppendLine("  ,U.e_mail                                                        ")
        sql.AppendLine("  ,U.haitatsumail_kbn                                                        ")
        sql.AppendLine("  ,U.saihaitatsumail_kbn                                                        ")
        sql.AppendLine("  ,U.haitatsukanryo_mail_kbn                                                        ")
        sql.AppendLine("  ,U.kyokudome_mail_kbn                                                        ")
        sql.AppendLine("  ,U.yupack_unchin_calc_kbn                                                        ")
        sql.AppendLine("  ,U.yubin_unchin_calc_kbn                                                        ")
        sql.AppendLine("  ,U.kounou_sashidashihyo_prt_kbn                                                        ")
        sql.AppendLine("  ,U.betsunou_sashidashihyo_prt_kbn                                                        ")
        sql.AppendLine("  ,U.WebSyuka_kokyaku_key_cd                                                        ")
        sql.AppendLine("  ,U.web_user_id                                                        ")
        sql.AppendLine("  ,U.web_password                                                        ")
        sql.AppendLine("  ,U.tsuiseki_no_torikomi_flg                                            ")
        sql.AppendLine("  ,U.LINE_information_kbn                                            ")
        sql.AppendLine("  ,DU.toroku_ymd                                                        ")
        sql.AppendLine("  ,DU.koshin_ymd                                                       ")
        sql.AppendLine("  ,DU.koshin_login_group_id                                                       ")
        sql.AppendLine("  ,DU.koshin_login_user_id                                                     ")
        ' A master row that has no in-window member row is dropped by this inner join, so the user
        ' gets an empty table rather than a row with nulls.
        sql.AppendLine(" FROM T070UsrLinMst AS U   ")
        ' The window filter sits inside the derived table. Out-of-window member rows are removed
        ' before joining, so no expired row can pair with the master.
        sql.AppendLine(" INNER JOIN (SELECT * FROM T070MemberLinDic WHERE apl_stt_ymd <=" & strDate & " AND  apl_tmt_ymd >=" & strDate & ")  AS DU ")
        sql.AppendLine(" ON     U.com_member_id  = DU.com_member_id ")
        sql.AppendLine(" AND   U.com_pc_id = DU.com_pc_id ")
        sql.AppendLine(" AND   RTRIM(U.login_user_id)  = RTRIM(DU.login_user_id)         ")
        sql.AppendLine(" WHERE 1=1              ")
        ' The filters act on U, and through the join also restrict DU. Only the stored login id is
        ' trimmed, so the argument must carry no trailing blanks.
        sql.AppendLine(" AND RTRIM(U.login_user_id) = " & SqlHelper.GetSqlCharForString(strLoginUserID))
        sql.AppendLine(" AND U.com_member_id = " & SqlHelper.GetSqlCharForString(strComMemberID))
        sql.AppendLine(" AND U.com_pc_id = " & SqlHelper.GetSqlCharForString(strComPcID))
        sql.AppendLine(") AS NU  ")
        ' SITEN and SYU add no columns to the result and change only the row count. With no match,
        ' the EU row appears once; with n in-window matches, it is repeated n times.
        sql.AppendLine(" LEFT OUTER JOIN (SELECT * FROM T070MemberBchShpLnkageDic WHERE apl_stt_ymd <=" & strDate & "  AND  apl_tmt_ymd >=" & strDate & " )  AS SITEN  ")
        sql.AppendLine(" ON SITEN.com_member_id = NU.com_member_id  ")
        sql.AppendLine(" AND SITEN.com_pc_id = NU.com_pc_id  ")
        sql.AppendLine(" AND RTRIM(SITEN.login_user_id)  = RTRIM(NU.login_user_id) ) AS EU ")
        sql.AppendLine(" LEFT OUTER JOIN (SELECT * FROM T070MemberHndlngPlcLnkageDic WHERE apl_stt_ymd <=" & strDate & "  AND  apl_tmt_ymd >=" & strDate & " )  AS SYU  ")
        sql.AppendLine(" ON SYU.com_member_id = EU.com_member_id  ")
        sql.AppendLine(" AND SYU.com_pc_id = EU.com_pc_id  ")
        sql.AppendLine(" AND RTRIM(SYU.login_user_id)  = RTRIM(EU.login_user_id) ")
        Try
            pQuery = DataAccess.GetInstance.CreatePreparedQuery(sql.ToString)
            pQuery.Fill(dtMemberLinDic)
            ' After the fill, null or blank siten_ren_kahi_kbn and syu_print_kahi_kbn are set to
            ' "0". A NULL becomes "0", while "1" is left as is. These edits exist only in the
            ' returned DataTable.
            For Each row As DataRow In dtMemberLinDic.Rows
                If Core.ReplaceNullValueAsString(row("siten_ren_kahi_kbn"), "") = "" Then
                    row("siten_ren_kahi_kbn") = "0"
                End If
                If Core.ReplaceNullValueAsString(row("syu_print_kahi_kbn"), "") = "" Then
                    row("syu_print_kahi_kbn") = "0"
                End If
            Next
        Catch ex As Exception
            Throw (ex)
        Finally
            If pQuery IsNot Nothing Then pQuery.Dispose()
        End Try
        Return dtMemberLinDic
    End Function

    ''' <summary>
    ''' Insert Member Lin Dic
    ''' </summary>
    Public Sub InsertMemberLinDic(ByVal strComMemberID As String, ByVal strComPcID As String, ByVal strLoginUserID As String _
                                                  , ByVal strLoginUserNM As String, ByVal strFarMotCD As String _
                                                   , ByVal strSitenRenKahiKen As String, ByVal strSynPrintKahiKen As String, dAccess As DataAccess)
        ' Unlike GetMemberLinDic, this runs on the caller's dAccess instead of
        ' DataAccess.GetInstance.
        Dim pQuery As PreparedQuery = Nothing
        Dim sql As New StringBuilder
        ' The value becomes apl_stt_ymd, so the new row falls in the window from this reference
        ' date onward.
        Dim strDateTime As String = SqlHelper.ConvertSqlDataToLng
        Try
            sql = New StringBuilder
            ' The column list and the VALUES list must stay in the same order and the same count.
            ' Adding a column means adding it to both.
            sql.AppendLine(" INSERT INTO T070MemberLinDic ")
            sql.AppendLine(" (                            ")
            sql.AppendLine(" com_member_id                   ")
            sql.AppendLine(",com_pc_id                   ")
            sql.AppendLine(",login_user_id                   ")
            sql.AppendLine(",apl_stt_ymd")
            sql.AppendLine(",apl_tmt_ymd")
            sql.AppendLine(",login_user_nm")
            sql.AppendLine(",far_mot_cd")
            sql.AppendLine(",siten_ren_kahi_kbn")
            sql.AppendLine(",syu_print_kahi_kbn")
            sql.AppendLine(",Center_send_flg")
            sql.AppendLine(",toroku_ymd")
            sql.AppendLine(",koshin_ymd")
            sql.AppendLine(",koshin_login_user_id")
            sql.AppendLine(",koshin_login_group_id")
            sql.AppendLine(" ) VALUES (                   ")
            sql.AppendLine("" & SqlHelper.GetSqlCharForString(strComMemberID))
            sql.AppendLine("," & SqlHelper.GetSqlCharForString(strComPcID))
            sql.AppendLine("," & SqlHelper.GetSqlCharForString(strLoginUserID))
            ' Here the reference value is wrapped by GetSqlCharForString, while the window filters
            ' in this class splice it in unwrapped.
            sql.AppendLine("," & SqlHelper.GetSqlCharForString(strDateTime))
            ' The end of the window is a fixed literal, not derived from the reference date. The
            ' row stays in window for every reference date up to that value, until
            ' UpdateMemberLinDic pulls it back.
            sql.AppendLine(",99991231")
            sql.AppendLine("," & SqlHelper.GetSqlCharForString(strLoginUserNM))
            sql.AppendLine("," & SqlHelper.GetSqlCharForString(strFarMotCD))
            sql.AppendLine("," & SqlHelper.GetSqlCharForString(strSitenRenKahiKen))
            sql.AppendLine("," & SqlHelper.GetSqlCharForString(strSynPrintKahiKen))
            ' Center_send_flg is written as '0' here and in both update methods, so any change to
            ' the row resets it.
            sql.AppendLine(",'0' ")
            ' toroku_ymd and koshin_ymd both come from SqlHelper.ConvertSqlDate, a different
            ' helper from the one that supplies the window dates.
            sql.AppendLine("," & SqlHelper.ConvertSqlDate)
            sql.AppendLine("," & SqlHelper.ConvertSqlDate)
            ' The audit columns record the session's SystemContext login, not strLoginUserID. The
            ' user who made the change can therefore differ from the user the row describes.
            sql.AppendLine("," & SqlHelper.GetSqlCharForString(SystemContext.LoginUserID))
            sql.AppendLine("," & SqlHelper.GetSqlCharForString(SystemContext.LoginGroupID))
            sql.AppendLine(" )                            ")
            pQuery = dAccess.CreatePreparedQuery(sql.ToString)
            pQuery.ExecuteNoQuery()
        Catch ex As Exception
            Throw (ex)
        Finally
            If pQuery IsNot Nothing Then pQuery.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Update Member Lin Dic
    ''' </summary>
    Public Sub UpdateMemberLinDic(ByVal strComMemberID As String, ByRef strComPcID As String, ByVal strLoginUserID As String _
                                  , ByVal dAccess As DataAccess)
        Dim pQuery As PreparedQuery = Nothing
        Dim sql As New StringBuilder
        Dim strDate As String = SqlHelper.ConvertSqlDataToLng
        ' Closing works by moving apl_tmt_ymd to the value from ConvertSqlPreDataToLng. With a
        ' reference date of 15 and a closing value of 14, a row spanning 10 to the fixed end
        ' becomes 10 to 14 and no longer matches a reference date of 15.
        Dim strPreviousDateTime As String = SqlHelper.ConvertSqlPreDataToLng
        ' No row is deleted. The old values stay in the table outside the window, and other
        ' columns keep their contents.
        sql.AppendLine("UPDATE T070MemberLinDic ")
        sql.AppendLine("SET ")
        sql.AppendLine(" apl_tmt_ymd =" & strPreviousDateTime)
        sql.AppendLine(",Center_send_flg = '0' ")
        sql.AppendLine(" ,koshin_ymd = " & SqlHelper.ConvertSqlDate)
        sql.AppendLine(" ,koshin_login_user_id = " & SqlHelper.GetSqlCharForString(SystemContext.LoginUserID))
        sql.AppendLine(" ,koshin_login_group_id = " & SqlHelper.GetSqlCharForString(SystemContext.LoginGroupID))
        sql.AppendLine(" WHERE 1 = 1             ")
        sql.AppendLine(" AND com_member_id = " & SqlHelper.GetSqlCharForString(strComMemberID))
        sql.AppendLine(" AND com_pc_id = " & SqlHelper.GetSqlCharForString(strComPcID))
        sql.AppendLine(" AND RTRIM(login_user_id) = " & SqlHelper.GetSqlCharForString(strLoginUserID))
        ' Only rows in window at strDate are touched, so rows that are already closed stay
        ' unchanged. If none match, the statement changes nothing and raises no error.
        sql.AppendLine(" AND apl_stt_ymd <= " & strDate & "")
        sql.AppendLine(" AND apl_tmt_ymd >= " & strDate & "")
        Try
            pQuery = dAccess.CreatePreparedQuery(sql.ToString)
            pQuery.ExecuteNoQuery()
        Catch ex As Exception
            Throw (ex)
        Finally
            If pQuery IsNot Nothing Then pQuery.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Update Member Far Mot CD
    ''' </summary>
    Public Sub UpdateMemberFarMotCD(ByVal strComMemberID As String, ByRef strComPcID As String, ByVal strLoginUserID As String _
                                   , ByVal strFarMotCD As String, ByVal strLoginUserNM As String, ByVal strSitenRenKahiKen As String, ByVal strSynPrintKahiKen As String, dAccess As DataAccess)
        ' This overwrites the current row's name, permission flags and far_mot_cd in place without
        ' opening a new validity period. The earlier values are not kept, and apl_stt_ymd,
        ' apl_tmt_ymd and toroku_ymd stay as they were.
        Dim pQuery As PreparedQuery = Nothing
        Dim sql As New StringBuilder
        Dim strDate As String = SqlHelper.ConvertSqlDataToLng
        sql.AppendLine("UPDATE T070MemberLinDic ")
        sql.AppendLine("SET ")
        sql.AppendLine(" login_user_nm=" & SqlHelper.GetSqlCharForString(strLoginUserNM))
        sql.AppendLine(",siten_ren_kahi_kbn = " & SqlHelper.GetSqlCharForString(strSitenRenKahiKen))
        sql.AppendLine(",syu_print_kahi_kbn = " & SqlHelper.GetSqlCharForString(strSynPrintKahiKen))
        sql.AppendLine(" ,far_mot_cd =" & SqlHelper.GetSqlCharForString(strFarMotCD))
        sql.AppendLine(" ,koshin_ymd = " & SqlHelper.ConvertSqlDate)
        sql.AppendLine(" ,koshin_login_user_id = " & SqlHelper.GetSqlCharForString(SystemContext.LoginUserID))
        sql.AppendLine(" ,koshin_login_group_id = " & SqlHelper.GetSqlCharForString(SystemContext.LoginGroupID))
        ' This resets Center_send_flg in the same statement as the data change, matching the
        ' insert and the close.
        sql.AppendLine(",Center_send_flg = '0' ")
        sql.AppendLine(" WHERE 1 = 1             ")
        sql.AppendLine(" AND com_member_id = " & SqlHelper.GetSqlCharForString(strComMemberID))
        sql.AppendLine(" AND com_pc_id = " & SqlHelper.GetSqlCharForString(strComPcID))
        sql.AppendLine(" AND RTRIM(login_user_id) = " & SqlHelper.GetSqlCharForString(strLoginUserID))
        ' As in UpdateMemberLinDic, only the in-window row is updated. When no row matches,
        ' ExecuteNoQuery's result is not checked, so the call completes silently.
        sql.AppendLine(" AND apl_stt_ymd <= " & strDate & "")
        sql.AppendLine(" AND apl_tmt_ymd >= " & strDate & "")
        Try
            pQuery = dAccess.CreatePreparedQuery(sql.ToString)
            pQuery.ExecuteNoQuery()
        Catch ex As Exception
            Throw (ex)
        Finally
            If pQuery IsNot Nothing Then pQuery.Dispose()
        End Try
    End Sub
End Class
