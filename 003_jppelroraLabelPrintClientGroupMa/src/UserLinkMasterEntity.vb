' Reads and writes user rows of T070UsrLinMst, each tied to a com_member_id and com_pc_id pair, by
' building SQL text in a StringBuilder and running it as a PreparedQuery. Lookups run on
' DataAccess.GetInstance and return a DataTable, an Integer count or a String array. The insert,
' logical delete and update methods run on a DataAccess passed in by the caller. Deleting only
' sets del_kbn to '1', and most reads keep only rows with del_kbn = '0'. Group membership is held
' in login_group_id, where a single space means no group. Every method disposes its query in
' Finally and rethrows any error.
Imports System.Text
Imports Byd.Connection
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Configuration
Imports jp.pelrora.LabelPrintClient.Z01I01V01
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Entity
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Utility
Imports Microsoft.VisualBasic

''' <summary>
''' Adds query methods to the T070UsrLinMst entity. None of them read or set instance state: every
''' value comes from the arguments, SystemContext, SqlHelper or DataAccess.
''' </summary>
Public Class UserLinkMasterEntity
    Inherits Z01I01V01.Entity.T070UsrLinMst

    ''' <summary>
    ''' ユーザー一覧取得
    ''' </summary>
    ''' <returns>取得結果</returns>
    Public Function GetAllUserForAddUsr() As DataTable
        Dim result As New DataTable
        Dim row As DataRow = Nothing
        Dim query As PreparedQuery = Nothing
        Dim strBuilder As New StringBuilder
        Dim strConvertSqlDate As String
        ' The date expression is computed once, so both ends of the validity-window test at the
        ' end of the query compare against the same value.
        strConvertSqlDate = SqlHelper.ConvertSqlDataToLng()
        ' The outer SELECT passes the MST columns through unchanged. Callers see the aliases
        ' login_user_id and login_group_id already trimmed, plus the constant add_kbn column.
        strBuilder.AppendLine(" SELECT ")
        strBuilder.AppendLine(" '0' as [add_kbn] ")
        strBuilder.AppendLine("  ,MST.com_member_id                                                        ")
        strBuilder.AppendLine("  ,MST.com_pc_id                                                       ")
        strBuilder.AppendLine("  ,RTRIM(MST.login_user_id) as  login_user_id                                                    ")
        strBuilder.AppendLine("  ,MST.login_user_name                                                       ")
        strBuilder.AppendLine("  ,MST.unchin_block_id                                                        ")
        strBuilder.AppendLine("  ,RTRIM(MST.login_group_id) as login_group_id                                                      ")
        strBuilder.AppendLine("  ,MST.del_kbn                                                       ")
        strBuilder.AppendLine("  ,MST.toroku_ymd                                                      ")
        strBuilder.AppendLine("  ,MST.koshin_ymd                                                       ")
        strBuilder.AppendLine("  ,MST.koshin_login_group_id                                                       ")
        strBuilder.AppendLine("  ,MST.koshin_login_user_id                                                       ")
        strBuilder.AppendLine("  ,MST.login_group_nm ")
        strBuilder.AppendLine(" FROM T070MemberLinDic , ")
        ' Derived table MST holds the non-deleted users of the current SystemContext member and
        ' PC. The LEFT JOIN keeps a user whose group ID is blank or has no T070GrpLinMst row, with
        ' login_group_nm as NULL.
        strBuilder.AppendLine(" (SELECT                                                                         ")
        strBuilder.AppendLine(" '0' as [add_kbn] ")
        strBuilder.AppendLine("  ,T070UsrLinMst.com_member_id                                                        ")
        strBuilder.AppendLine("  ,T070UsrLinMst.com_pc_id                                                       ")
        strBuilder.AppendLine("  ,RTRIM(T070UsrLinMst.login_user_id) as  login_user_id                                                    ")
        strBuilder.AppendLine("  ,T070UsrLinMst.login_user_name                                                       ")
        strBuilder.AppendLine("  ,T070UsrLinMst.unchin_block_id                                                        ")
        strBuilder.AppendLine("  ,RTRIM(T070UsrLinMst.login_group_id) as login_group_id                                                      ")
        strBuilder.AppendLine("  ,T070UsrLinMst.del_kbn                                                       ")
        strBuilder.AppendLine("  ,T070UsrLinMst.toroku_ymd                                                      ")
        strBuilder.AppendLine("  ,T070UsrLinMst.koshin_ymd                                                       ")
        strBuilder.AppendLine("  ,T070UsrLinMst.koshin_login_group_id                                                       ")
        strBuilder.AppendLine("  ,T070UsrLinMst.koshin_login_user_id                                                       ")
        strBuilder.AppendLine("  ,T070GrpLinMst.login_group_nm ")
        strBuilder.AppendLine("  FROM  T070UsrLinMst                         ")
        strBuilder.AppendLine("  LEFT JOIN  T070GrpLinMst  ")
        ' Both group IDs are RTRIM'd so blank-padded values still pair up. Member and PC must also
        ' match, so a group of another member never supplies the name.
        strBuilder.AppendLine("  ON RTRIM(T070UsrLinMst.login_group_id) = RTRIM(T070GrpLinMst.login_group_id)   ")
        strBuilder.AppendLine("  AND T070UsrLinMst.com_member_id = T070GrpLinMst.com_member_id   ")
        strBuilder.AppendLine("  AND T070UsrLinMst.com_pc_id = T070GrpLinMst.com_pc_id   ")
        strBuilder.AppendLine("  WHERE 1=1                                                ")
        strBuilder.AppendLine("  AND T070UsrLinMst.com_member_id = " & SqlHelper.GetSqlCharForString(SystemContext.ComMemberID))
        strBuilder.AppendLine("  AND T070UsrLinMst.com_pc_id = " & SqlHelper.GetSqlCharForString(SystemContext.ComPcID))
        strBuilder.AppendLine("  AND T070UsrLinMst.del_kbn = '0' ")
        strBuilder.AppendLine("   ) AS MST ")
        ' The comma join keeps only users with a T070MemberLinDic row for the same trimmed user
        ' ID, member and PC. That row's apl_stt_ymd to apl_tmt_ymd range must contain
        ' strConvertSqlDate. A user with two such rows comes out twice.
        strBuilder.AppendLine(" WHERE RTRIM(MST.login_user_id) = RTRIM(T070MemberLinDic.login_user_id)   ")
        strBuilder.AppendLine("  AND MST.com_member_id = T070MemberLinDic.com_member_id   ")
        strBuilder.AppendLine("  AND MST.com_pc_id = T070MemberLinDic.com_pc_id   ")
        strBuilder.AppendLine("  AND T070MemberLinDic.apl_stt_ymd <=" & strConvertSqlDate & "")
        strBuilder.AppendLine("  AND T070MemberLinDic.apl_tmt_ymd >=" & strConvertSqlDate & "")
        ' Sorts by the trimmed group ID alias from MST, so users of the same group come out next
        ' to each other.
        strBuilder.AppendLine(" ORDER BY MST.login_group_id ")

        Try
            ' Reads use the shared DataAccess.GetInstance instead of a caller-supplied DataAccess.
            query = DataAccess.GetInstance.CreatePreparedQuery(strBuilder.ToString)

            ' Fill builds the DataTable's columns from the result set, so callers read values by
            ' the aliases above, such as add_kbn and login_group_nm.
            query.Fill(result)
        Catch ex As Exception
            Throw ex
        Finally
            ' query starts as Nothing. If CreatePreparedQuery throws, there is nothing to dispose
            ' and this check skips the Dispose call.
            If Not query Is Nothing Then
                query.Dispose()
            End If
        End Try

        ' result is created up front, so the caller gets a DataTable object even when no user
        ' matches.
        Return result
    End Function


    ''' <summary>
    ''' ユーザーを論理削除
    ''' </summary>
    ''' <param name="strComMemberID">事業所ID</param> 
    ''' <param name="strComPcID">PC識別ID</param> 
    ''' <param name="strLoginUserID">ログインユーザーID</param>
    Public Sub LogicDeleteUser(ByVal strComMemberID As String, ByVal strComPcID As String, ByVal strLoginUserID As String, ByVal dAccess As DataAccess)
        Dim query As PreparedQuery = Nothing
        Dim strBuilder As New StringBuilder

        ' Logical delete: the row stays and only del_kbn becomes '1'. That drops it from the reads
        ' that filter del_kbn = '0' (GetAllUserForAddUsr, GetUsrLinMst, GetUserCount,
        ' GetGrpLoginUserId), but GetUsrLinMstByUserName still returns it.
        strBuilder.AppendLine(" UPDATE T070UsrLinMst ")
        strBuilder.AppendLine(" SET del_kbn = '1' ")
        ' The audit columns record the change date and the SystemContext user and group making the
        ' change, not the user being deleted.
        strBuilder.AppendLine(" ,koshin_ymd = " & SqlHelper.ConvertSqlDate())
        strBuilder.AppendLine(" ,koshin_login_user_id = " & SqlHelper.GetSqlCharForString(SystemContext.LoginUserID))
        strBuilder.AppendLine(" ,koshin_login_group_id = " & SqlHelper.GetSqlCharForString(SystemContext.LoginGroupID))
        strBuilder.AppendLine(" WHERE 1=1 ")

        ' Here the target is taken from the arguments. The user ID is matched after RTRIM, so a
        ' blank-padded stored ID still matches the caller's value.
        strBuilder.AppendLine(" AND T070UsrLinMst.com_member_id = " & SqlHelper.GetSqlCharForString(strComMemberID))
        strBuilder.AppendLine(" AND T070UsrLinMst.com_pc_id = " & SqlHelper.GetSqlCharForString(strComPcID))
        strBuilder.AppendLine(" AND RTRIM(T070UsrLinMst.login_user_id)= " & SqlHelper.GetSqlCharForString(strLoginUserID))

        Try
            ' Runs on the caller's DataAccess, so the caller decides which DataAccess this update
            ' shares with its other writes.
            query = dAccess.CreatePreparedQuery(strBuilder.ToString)
            query.ExecuteNoQuery()

        Catch ex As Exception
            Throw ex
        Finally
            If Not query Is Nothing Then
                query.Dispose()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Inserts one user row. When newFlg is True, seikyu_tax_calc_kbn and reduced_tax_calc_kbn are
    ''' written as '0'. When it is False, those two columns are left out of the statement, so the
    ''' table decides their values.
    ''' </summary>
    Public Sub InsertUser(ByVal strComMemberID As String,
                         ByVal strComPcID As String,
                         ByVal strUserID As String,
                         ByVal strLoginUserNm As String,
                         ByVal strHaitatsumailKbn As String,
                         ByVal strSaihaitatsumailKbn As String,
                         ByVal strHaitatsukanryoMailKbn As String,
                         ByVal strKyokudomeMailKbn As String,
                         ByVal strYupackUnchinCalcKbn As String,
                         ByVal strYubinUnchinCalcKbn As String,
                         ByVal strKounouSashidashihyoPrtKbn As String,
                         ByVal strBetsunouSashidashihyoPrtKbn As String,
                         ByVal strMail As String,
                         ByVal strWebUserId As String,
                         ByVal strWebPassword As String,
                         ByVal strWebSyukaKokyakuKeyCd As String,
                         ByVal strTsuisekiNoTorikomiFlg As String,
                         ByVal strLINEKbn As String,
                         ByVal dAccess As DataAccess,
                         ByVal newFlg As Boolean)
        Dim query As PreparedQuery = Nothing
        Dim strBuilder As New StringBuilder
        Try
            strBuilder = New StringBuilder
            ' The column list and the VALUES list match by position: 26 of each, or 28 when newFlg
            ' is True. Adding, removing or reordering a column needs the same change in the VALUES
            ' part below.
            strBuilder.AppendLine(" INSERT INTO T070UsrLinMst ")
            strBuilder.AppendLine(" (                            ")
            strBuilder.AppendLine(" com_member_id                   ")
            strBuilder.AppendLine(",com_pc_id                   ")
            strBuilder.AppendLine(",login_user_id                   ")
            strBuilder.AppendLine(",login_user_name")
            strBuilder.AppendLine(",login_group_id")
            strBuilder.AppendLine(",haitatsumail_kbn")
            strBuilder.AppendLine(",saihaitatsumail_kbn")
            strBuilder.AppendLine(",haitatsukanryo_mail_kbn")
            strBuilder.AppendLine(",kyokudome_mail_kbn")
            strBuilder.AppendLine(",yupack_unchin_calc_kbn")
            strBuilder.AppendLine(",yubin_unchin_calc_kbn")
            strBuilder.AppendLine(",kounou_sashidashihyo_prt_kbn")
            strBuilder.AppendLine(",betsunou_sashidashihyo_prt_kbn")
            strBuilder.AppendLine(",e_mail")
            strBuilder.AppendLine(",WebSyuka_kokyaku_key_cd")
            strBuilder.AppendLine(",web_user_id")
            strBuilder.AppendLine(",web_password")
            strBuilder.AppendLine(",tsuiseki_no_torikomi_flg")
            strBuilder.AppendLine(",del_kbn")
            strBuilder.AppendLine(",toroku_ymd")
            strBuilder.AppendLine(",koshin_ymd")
            strBuilder.AppendLine(",koshin_login_group_id")
            strBuilder.AppendLine(",koshin_login_user_id")
            strBuilder.AppendLine(",goirai_same_flg")
            strBuilder.AppendLine(",branchshop_kbn")
            ' The two optional columns sit just before LINE_information_kbn. The '0' values in the
            ' second newFlg block must stay in the same relative slot.
            If newFlg Then
                strBuilder.AppendLine(",seikyu_tax_calc_kbn")
                strBuilder.AppendLine(",reduced_tax_calc_kbn")
            End If
            strBuilder.AppendLine(",LINE_information_kbn ")
            strBuilder.AppendLine(" ) VALUES (                   ")
            strBuilder.AppendLine(SqlHelper.GetSqlCharForString(strComMemberID))
            strBuilder.AppendLine("," & SqlHelper.GetSqlCharForString(strComPcID))
            strBuilder.AppendLine("," & SqlHelper.GetSqlCharForString(strUserID))
            strBuilder.AppendLine("," & SqlHelper.GetSqlCharForString(strLoginUserNm))
            ' A new user starts with login_group_id as a single space. UpdateUserGrpIDByGrpID
            ' writes the same blank when it detaches users from a group, and
            ' UpdateUserGrpIDByUserID assigns a real group.
            strBuilder.AppendLine("," & SqlHelper.GetSqlCharForString(Space(1)))
            ' The four mail flags, haitatsumail_kbn through kyokudome_mail_kbn, are stored as the
            ' literal '1'. UpdateUserData writes the same literal.
            strBuilder.AppendLine(",'1'")
            strBuilder.AppendLine(",'1'")
            strBuilder.AppendLine(",'1'")
            strBuilder.AppendLine(",'1'")
            strBuilder.AppendLine("," & SqlHelper.GetSqlCharForString(strYupackUnchinCalcKbn))
            strBuilder.AppendLine("," & SqlHelper.GetSqlCharForString(strYubinUnchinCalcKbn))
            strBuilder.AppendLine("," & SqlHelper.GetSqlCharForString(strKounouSashidashihyoPrtKbn))
            strBuilder.AppendLine("," & SqlHelper.GetSqlCharForString(strBetsunouSashidashihyoPrtKbn))
            ' These four values follow the column order: e_mail, then WebSyuka_kokyaku_key_cd,
            ' then web_user_id, then web_password. This differs from the parameter order, where
            ' the key code comes last.
            strBuilder.AppendLine("," & SqlHelper.GetSqlCharForString(strMail))
            strBuilder.AppendLine("," & SqlHelper.GetSqlCharForString(strWebSyukaKokyakuKeyCd))
            strBuilder.AppendLine("," & SqlHelper.GetSqlCharForString(strWebUserId))
            strBuilder.AppendLine("," & SqlHelper.GetSqlCharForString(strWebPassword))
            strBuilder.AppendLine("," & SqlHelper.GetSqlCharForString(strTsuisekiNoTorikomiFlg))
            ' del_kbn '0' makes the new row visible to the reads that filter for active users.
            ' toroku_ymd and koshin_ymd both get the ConvertSqlDate expression.
            strBuilder.AppendLine(",'0'")
            strBuilder.AppendLine("," & SqlHelper.ConvertSqlDate())
            strBuilder.AppendLine("," & SqlHelper.ConvertSqlDate())
            ' Audit group then audit user, matching the order of koshin_login_group_id and
            ' koshin_login_user_id in the column list.
            strBuilder.AppendLine("," & SqlHelper.GetSqlCharForString(SystemContext.LoginGroupID))
            strBuilder.AppendLine("," & SqlHelper.GetSqlCharForString(SystemContext.LoginUserID))
            ' goirai_same_flg starts as '1' and branchshop_kbn as '0'. UpdateUserData does not
            ' change either of them.
            strBuilder.AppendLine(",'1'")
            strBuilder.AppendLine(",'0'")
            If newFlg Then
                strBuilder.AppendLine(",'0'")
                strBuilder.AppendLine(",'0'")
            End If
            strBuilder.AppendLine("," & SqlHelper.GetSqlCharForString(strLINEKbn))
            strBuilder.AppendLine(" )                            ")

            ' Any failure from ExecuteNoQuery propagates to the caller after Finally has disposed
            ' the query.
            query = dAccess.CreatePreparedQuery(strBuilder.ToString)
            query.ExecuteNoQuery()
        Catch ex As Exception
            Throw ex
        Finally
            If Not query Is Nothing Then
                query.Dispose()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' 基本情報更新
    ''' </summary>
    ''' <param name="strComMemberID">事業所ID</param> 
    ''' <param name="strComPcID">PC識別ID</param> 
    ''' <param name="strLoginUserID">ログインユーザーID</param>
    ''' <param name="strWebSyukaKokyakuKeyCd">顧客コード(WEB集荷依頼用)</param>
    ''' <param name="strTsuisekiNoTorikomiFlg">追跡情報問合せ取込フラグ</param>
    Public Sub UpdateUserData(ByVal strComMemberID As String,
                              ByRef strComPcID As String,
                              ByVal strLoginUserID As String,
                              ByVal strLoginUserNM As String,
                              ByVal strHaitatsumailKbn As String,
                              ByVal strSaihaitatsumailKbn As String,
                              ByVal strHaitatsukanryoMailKbn As String,
                              ByVal strKyokudomeMailKbn As String,
                              ByVal strYupackUnchinCalcKbn As String,
                              ByVal strYubinUnchinCalcKbn As String,
                              ByVal strKounouSashidashihyoPrtKbn As String,
                              ByVal strBetsunouSashidashihyoPrtKbn As String,
                              ByVal strMail As String,
                              ByVal strWebUserId As String,
                              ByVal strWebPassword As String,
                              ByVal strWebSyukaKokyakuKeyCd As String,
                              ByVal strTsuisekiNoTorikomiFlg As String,
                              ByVal strLINEKbn As String,
                              ByVal dAccess As DataAccess)
        Dim query As PreparedQuery = Nothing
        Dim strBuilder As New StringBuilder
        ' Rewrites the editable fields of one user. login_group_id, del_kbn, toroku_ymd,
        ' goirai_same_flg and branchshop_kbn are not in the SET list, so an edit keeps the user's
        ' group, deletion state and registration date.
        strBuilder.AppendLine("UPDATE T070UsrLinMst ")
        strBuilder.AppendLine("SET ")
        strBuilder.AppendLine(" login_user_name    =" & SqlHelper.GetSqlCharForString(strLoginUserNM))
        strBuilder.AppendLine(" ,koshin_ymd = " & SqlHelper.ConvertSqlDate())
        strBuilder.AppendLine(" ,koshin_login_user_id = " & SqlHelper.GetSqlCharForString(SystemContext.LoginUserID))
        strBuilder.AppendLine(" ,koshin_login_group_id = " & SqlHelper.GetSqlCharForString(SystemContext.LoginGroupID))
        ' The mail flags are set to '1' on every update, the same literal InsertUser stores.
        strBuilder.AppendLine(",haitatsumail_kbn = '1' ")
        strBuilder.AppendLine(",saihaitatsumail_kbn = '1' ")
        strBuilder.AppendLine(",haitatsukanryo_mail_kbn = '1' ")
        strBuilder.AppendLine(",kyokudome_mail_kbn = '1' ")
        strBuilder.AppendLine(",yupack_unchin_calc_kbn = " & SqlHelper.GetSqlCharForString(strYupackUnchinCalcKbn))
        strBuilder.AppendLine(",yubin_unchin_calc_kbn = " & SqlHelper.GetSqlCharForString(strYubinUnchinCalcKbn))
        strBuilder.AppendLine(",kounou_sashidashihyo_prt_kbn = " & SqlHelper.GetSqlCharForString(strKounouSashidashihyoPrtKbn))
        strBuilder.AppendLine(",betsunou_sashidashihyo_prt_kbn = " & SqlHelper.GetSqlCharForString(strBetsunouSashidashihyoPrtKbn))
        strBuilder.AppendLine(",e_mail = " & SqlHelper.GetSqlCharForString(strMail))
        strBuilder.AppendLine(",WebSyuka_kokyaku_key_cd = " & SqlHelper.GetSqlCharForString(strWebSyukaKokyakuKeyCd))
        strBuilder.AppendLine(",web_user_id = " & SqlHelper.GetSqlCharForString(strWebUserId))
        strBuilder.AppendLine(",web_password = " & SqlHelper.GetSqlCharForString(strWebPassword))
        strBuilder.AppendLine(",tsuiseki_no_torikomi_flg = " & SqlHelper.GetSqlCharForString(strTsuisekiNoTorikomiFlg))
        strBuilder.AppendLine(",LINE_information_kbn = " & SqlHelper.GetSqlCharForString(strLINEKbn))
        strBuilder.AppendLine(" WHERE 1 = 1             ")
        ' The row is found by SystemContext.ComMemberID and ComPcID plus the trimmed user ID, so
        ' only a user of the member and PC in context can be reached.
        strBuilder.AppendLine(" AND com_member_id = " & SqlHelper.GetSqlCharForString(SystemContext.ComMemberID))
        strBuilder.AppendLine(" AND com_pc_id = " & SqlHelper.GetSqlCharForString(SystemContext.ComPcID))
        ' If no row matches, the UPDATE changes nothing, and nothing here checks the affected-row
        ' count.
        strBuilder.AppendLine(" AND RTRIM(login_user_id) = " & SqlHelper.GetSqlCharForString(strLoginUserID))

        Try
            query = dAccess.CreatePreparedQuery(strBuilder.ToString)
            query.ExecuteNoQuery()
        Catch ex As Exception
            Throw ex
        Finally
            If Not query Is Nothing Then
                query.Dispose()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' 利用ユーザー一覧データ(利用ユーザーテーブル)取得
    ''' </summary>
    ''' <param name="strComMemberID">事業所ID</param> 
    ''' <param name="strComPcID">PC識別ID</param> 
    ''' <param name="strLoginGrpID">ログイングループID</param>
    ''' <param name="strLoginUserID">ログインユーザーID</param>
    ''' <param name="TabSort">検索区分(User/Group)</param>
    ''' <returns>取得結果</returns>
    Public Function GetUsrLinMst(ByVal strComMemberID As String,
                                 ByVal strComPcID As String,
                                 ByVal strLoginGrpID As String,
                                 ByVal strLoginUserID As String,
                                 ByVal TabSort As String) As DataTable
        Dim result As New DataTable
        Dim row As DataRow = Nothing
        Dim query As PreparedQuery = Nothing
        Dim strBuilder As New StringBuilder
        Dim strConvertSqlDate As String
        strConvertSqlDate = SqlHelper.ConvertSqlDataToLng()
        strBuilder.AppendLine(" SELECT                                                  ")
        ' The constant '0' column named 削除 gives every returned row a starting value for that
        ' column. Fill adds it to the DataTable like the table's own columns.
        strBuilder.AppendLine(" '0' as [削除]                                           ")
        strBuilder.AppendLine(" ,T070UsrLinMst.com_member_id                                          ")
        strBuilder.AppendLine(" ,T070UsrLinMst.com_pc_id                                              ")
        strBuilder.AppendLine(" ,RTRIM(T070UsrLinMst.login_user_id) as login_user_id                                                    ")
        strBuilder.AppendLine(" ,T070UsrLinMst.login_user_name                                                      ")
        strBuilder.AppendLine(" ,T070UsrLinMst.unchin_block_id                                                       ")
        strBuilder.AppendLine(" ,RTRIM(T070UsrLinMst.login_group_id) as login_group_id                                                     ")
        strBuilder.AppendLine(",T070UsrLinMst.del_kbn                                                      ")
        strBuilder.AppendLine(" ,T070UsrLinMst.toroku_ymd                                                     ")
        strBuilder.AppendLine(" ,T070UsrLinMst.koshin_ymd                                                      ")
        strBuilder.AppendLine(" ,T070UsrLinMst.koshin_login_group_id                                                      ")
        strBuilder.AppendLine(" ,T070UsrLinMst.koshin_login_user_id                                                      ")
        strBuilder.AppendLine(" ,T070UsrLinMst.hassomoto1                                                      ")
        strBuilder.AppendLine(" ,T070UsrLinMst.hassomoto2                                                      ")
        strBuilder.AppendLine(" ,T070UsrLinMst.goirai_same_flg                                                      ")
        strBuilder.AppendLine(" ,T070UsrLinMst.branch_kokyaku_key_cd                                                      ")
        strBuilder.AppendLine(" ,T070UsrLinMst.branchshop_kbn                                                      ")
        strBuilder.AppendLine(" FROM T070UsrLinMst                                  ")
        ' WHERE 1=1 lets each optional filter below be appended as its own AND clause, whichever
        ' branch runs.
        strBuilder.AppendLine(" WHERE 1=1                                               ")
        strBuilder.AppendLine(" AND T070UsrLinMst.com_member_id = " & SqlHelper.GetSqlCharForString(strComMemberID))
        strBuilder.AppendLine(" AND T070UsrLinMst.com_pc_id = " & SqlHelper.GetSqlCharForString(strComPcID))
        ' TabSort picks at most one extra filter: "User" with a non-empty user ID narrows to that
        ' trimmed ID, and "Group" with a non-empty group ID narrows to that trimmed group. Any
        ' other TabSort, or an empty or Nothing key, adds nothing. For example, TabSort = "Group"
        ' with strLoginGrpID = "" lists all active users of the member and PC.
        If TabSort = "User" Then
            If Not String.IsNullOrEmpty(strLoginUserID) Then
                strBuilder.AppendLine(" AND RTRIM(T070UsrLinMst.login_user_id) = " & SqlHelper.GetSqlCharForString(strLoginUserID))
            End If
        ElseIf TabSort = "Group" Then
            If Not String.IsNullOrEmpty(strLoginGrpID) Then
                strBuilder.AppendLine(" AND RTRIM(T070UsrLinMst.login_group_id) = " & SqlHelper.GetSqlCharForString(strLoginGrpID))
            End If
        End If
        ' Only active rows are returned. The ORDER BY uses the stored login_user_id, not the
        ' trimmed alias.
        strBuilder.AppendLine(" AND T070UsrLinMst.del_kbn = '0'")
        strBuilder.AppendLine(" ORDER BY T070UsrLinMst.login_user_id")

        Try
            query = DataAccess.GetInstance.CreatePreparedQuery(strBuilder.ToString)

            query.Fill(result)
        Catch ex As Exception
            Throw ex
        Finally
            If Not query Is Nothing Then
                query.Dispose()
            End If
        End Try

        Return result
    End Function

    ''' <summary>
    ''' ログインユーザー名で利用ユーザー一覧データ(利用ユーザーテーブル)取得
    ''' </summary>
    ''' <param name="strComMemberID">事業所ID</param> 
    ''' <param name="strComPcID">PC識別ID</param> 
    ''' <param name="strLoginUserName">ログインユーザー名</param>
    ''' <returns>取得結果</returns>
    Public Function GetUsrLinMstByUserName(ByVal strComMemberID As String,
                                           ByVal strComPcID As String,
                                           ByVal strLoginUserName As String) As DataTable
        Dim result As New DataTable
        Dim row As DataRow = Nothing
        Dim query As PreparedQuery = Nothing
        Dim strBuilder As New StringBuilder

        ' Uses Append, not AppendLine, so every fragment must begin with a space to keep SQL
        ' tokens apart, for example before FROM and each AND.
        strBuilder.Append(" SELECT                                                  ")
        strBuilder.Append(" '0' as [削除]                                           ")
        strBuilder.Append(" ,com_member_id                                                       ")
        strBuilder.Append(" ,com_pc_id                                                      ")
        strBuilder.Append(" ,RTRIM(login_user_id) as login_user_id                                                    ")
        ' The name is trimmed both in the output and in the filter below, so the caller's value is
        ' compared with trailing blanks removed.
        strBuilder.Append(" ,RTRIM(login_user_name) as login_user_name                                                      ")
        strBuilder.Append(" ,unchin_block_id                                                       ")
        strBuilder.Append(" ,RTRIM(login_group_id) as login_group_id                                                     ")
        strBuilder.Append(",del_kbn                                                      ")
        strBuilder.Append(" ,toroku_ymd                                                     ")
        strBuilder.Append(" ,koshin_ymd                                                      ")
        strBuilder.Append(" ,koshin_login_group_id                                                      ")
        strBuilder.Append(" ,koshin_login_user_id                                                      ")
        strBuilder.Append(" FROM T070UsrLinMst                                      ")
        strBuilder.Append(" WHERE 1=1                                               ")
        strBuilder.Append(" AND com_member_id = " & SqlHelper.GetSqlCharForString(strComMemberID))
        strBuilder.Append(" AND com_pc_id = " & SqlHelper.GetSqlCharForString(strComPcID))
        ' There is no del_kbn condition, so logically deleted users with this name are returned as
        ' well, with del_kbn in the row. Several users sharing a name give several rows.
        strBuilder.AppendLine(" AND RTRIM(login_user_name) = " & SqlHelper.GetSqlCharForString(strLoginUserName))
        strBuilder.AppendLine(" ORDER BY login_user_id")
        Try
            query = DataAccess.GetInstance.CreatePreparedQuery(strBuilder.ToString)

            query.Fill(result)
        Catch ex As Exception
            Throw ex
        Finally
            If Not query Is Nothing Then
                query.Dispose()
            End If
        End Try

        Return result
    End Function

    ''' <summary>
    ''' ログイングループ変更
    ''' </summary>
    ''' <param name="strComMemberID">事業所ID</param> 
    ''' <param name="strComPcID">PC識別ID</param> 
    ''' <param name="strLoginGrpID">ログイングループID</param>
    Public Sub UpdateUserGrpIDByGrpID(ByVal strComMemberID As String,
                                      ByRef strComPcID As String,
                                      ByVal strLoginGrpID As Integer,
                                      ByVal dAccess As DataAccess)
        Dim query As PreparedQuery = Nothing
        Dim strBuilder As New StringBuilder
        ' Detaches every user of one group. Each row of the SystemContext member and PC whose
        ' trimmed login_group_id matches gets ' ', the blank InsertUser starts with. With no
        ' del_kbn condition, logically deleted users change too.
        strBuilder.AppendLine("UPDATE T070UsrLinMst ")
        strBuilder.AppendLine("SET ")
        strBuilder.AppendLine(" login_group_id  = ' '")
        strBuilder.AppendLine(" ,koshin_ymd = " & SqlHelper.ConvertSqlDate())
        strBuilder.AppendLine(" ,koshin_login_group_id = " & SqlHelper.GetSqlCharForString(SystemContext.LoginGroupID))
        strBuilder.AppendLine(" ,koshin_login_user_id = " & SqlHelper.GetSqlCharForString(SystemContext.LoginUserID))
        strBuilder.AppendLine(" WHERE 1 = 1             ")
        strBuilder.AppendLine(" AND com_member_id = " & SqlHelper.GetSqlCharForString(SystemContext.ComMemberID))
        strBuilder.AppendLine(" AND com_pc_id = " & SqlHelper.GetSqlCharForString(SystemContext.ComPcID))
        ' The group ID arrives as an Integer and goes through GetSqlCharForString before being
        ' compared with the trimmed column. For example, 5 is compared as 5 written as text.
        strBuilder.AppendLine(" AND RTRIM(login_group_id) = " & SqlHelper.GetSqlCharForString(strLoginGrpID))

        Try
            query = dAccess.CreatePreparedQuery(strBuilder.ToString)
            query.ExecuteNoQuery()
        Catch ex As Exception
            Throw ex
        Finally
            If Not query Is Nothing Then
                query.Dispose()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' ユーザーのグループID変更
    ''' </summary>
    ''' <param name="strComMemberID">事業所ID</param> 
    ''' <param name="strComPcID">PC識別ID</param> 
    ''' <param name="strLoginUserID">ログインユーザーID</param>
    ''' <param name="strLoginGrpID">ログイングループID</param>
    Public Sub UpdateUserGrpIDByUserID(ByVal strComMemberID As String,
                                       ByRef strComPcID As String,
                                       ByVal strLoginUserID As String,
                                       ByVal strLoginGrpID As String,
                                       ByVal dAccess As DataAccess)
        Dim query As PreparedQuery = Nothing
        Dim strBuilder As New StringBuilder
        strBuilder.AppendLine("UPDATE T070UsrLinMst ")
        strBuilder.AppendLine("SET ")
        ' Assigns strLoginGrpID to one user. It leaves the name and the other settings alone and
        ' only updates the audit columns alongside.
        strBuilder.AppendLine(" login_group_id    = " & SqlHelper.GetSqlCharForString(strLoginGrpID))
        strBuilder.AppendLine(" ,koshin_ymd = " & SqlHelper.ConvertSqlDate())
        strBuilder.AppendLine(" ,koshin_login_group_id = " & SqlHelper.GetSqlCharForString(SystemContext.LoginGroupID))
        strBuilder.AppendLine(" ,koshin_login_user_id = " & SqlHelper.GetSqlCharForString(SystemContext.LoginUserID))
        strBuilder.AppendLine(" WHERE 1 = 1             ")
        strBuilder.AppendLine(" AND com_member_id = " & SqlHelper.GetSqlCharForString(SystemContext.ComMemberID))
        strBuilder.AppendLine(" AND com_pc_id = " & SqlHelper.GetSqlCharForString(SystemContext.ComPcID))
        ' The user is matched by trimmed ID within the SystemContext member and PC, the same scope
        ' UpdateUserData uses.
        strBuilder.AppendLine(" AND RTRIM(login_user_id) = " & SqlHelper.GetSqlCharForString(strLoginUserID))

        Try
            query = dAccess.CreatePreparedQuery(strBuilder.ToString)
            query.ExecuteNoQuery()
        Catch ex As Exception
            Throw ex
        Finally
            If Not query Is Nothing Then
                query.Dispose()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' 登録ユーザー数の取得
    ''' </summary>
    ''' <returns>登録ユーザー数</returns>
    Public Function GetUserCount() As Integer
        Dim query As PreparedQuery = Nothing
        Dim strBuilder As New StringBuilder

        Dim intUserCount As Integer = 0

        ' Counts active rows (del_kbn '0') of the SystemContext member and PC. COUNT returns
        ' exactly one row even when nothing matches, so the result is 0 for a member with no
        ' users.
        strBuilder.Append(" SELECT COUNT(1) FROM T070UsrLinMst                  ")
        strBuilder.Append(" WHERE 1 = 1             ")
        strBuilder.Append(" AND com_member_id = " & SqlHelper.GetSqlCharForString(SystemContext.ComMemberID))
        strBuilder.Append(" AND com_pc_id = " & SqlHelper.GetSqlCharForString(SystemContext.ComPcID))
        strBuilder.Append(" AND del_kbn = '0'   ")

        Try
            query = DataAccess.GetInstance.CreatePreparedQuery(strBuilder.ToString())

            ' GetFirstRow()(0) is the single COUNT value, and DBHelper.GetInt converts it to
            ' Integer.
            intUserCount = DBHelper.GetInt(query.GetFirstRow()(0))
        Catch ex As Exception
            Throw ex
        Finally
            If Not query Is Nothing Then
                query.Dispose()
            End If
        End Try

        Return intUserCount
    End Function

    ''' <summary>
    ''' Returns the login_user_id of each active user in one group of the SystemContext member and
    ''' PC. There is no ORDER BY, so the array follows whatever order the database returns.
    ''' </summary>
    Public Function GetGrpLoginUserId(ByVal LoginGroupId As String) As String()
        Dim strBuilder As New StringBuilder
        Dim query As PreparedQuery = Nothing
        Dim intDicIndex As Integer
        Dim dTable As New DataTable
        ' str(-1) declares an array with no elements, so a group with no active users yields a
        ' zero-length array rather than Nothing.
        Dim str(-1) As String

        strBuilder.Append(" SELECT login_user_id FROM T070UsrLinMst                  ")
        strBuilder.Append(" WHERE 1 = 1             ")
        strBuilder.Append(" AND com_member_id = " & SqlHelper.GetSqlCharForString(SystemContext.ComMemberID))
        strBuilder.Append(" AND com_pc_id = " & SqlHelper.GetSqlCharForString(SystemContext.ComPcID))
        ' Unlike the other group filters here, login_group_id is compared without RTRIM, and the
        ' returned IDs are not trimmed either.
        strBuilder.Append(" AND login_group_id = " & SqlHelper.GetSqlCharForString(LoginGroupId))
        strBuilder.Append(" AND del_kbn = '0'   ")

        Try
            query = DataAccess.GetInstance.CreatePreparedQuery(strBuilder.ToString())
            query.Fill(dTable)
            For intDicIndex = 0 To dTable.Rows.Count - 1
                ' ReDim Preserve grows the array by one slot per row and keeps earlier entries.
                ' For example, three rows give indexes 0, 1 and 2, each filled by
                ' DBHelper.GetString from the row's first column.
                ReDim Preserve str(intDicIndex)
                str(intDicIndex) = DBHelper.GetString(dTable.Rows(intDicIndex)(0))
            Next
        Catch ex As Exception
            Throw ex
        Finally
            If Not query Is Nothing Then
                query.Dispose()
            End If
        End Try
        Return str
    End Function
End Class
