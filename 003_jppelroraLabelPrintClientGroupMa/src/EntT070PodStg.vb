' Reads and writes per-member, per-PC, per-login-user rows of the T070PodStg table through
' prepared queries built on the DataAccess layer. The select, update and logical delete all find a
' row by com_member_id, com_pc_id and the right-trimmed login_user_id. InsertDefaultData creates a
' row with fixed defaults plus the caller's hasso_kbn and another_shop values and a tax_rate_kbn
' read from the code list. UpdateData later changes only those caller-supplied values, and
' DeleteData flags the row instead of removing it. The insert runs on the shared DataAccess
' instance and rolls it back on failure, while update and delete run on a DataAccess passed in by
' the caller, which then owns the transaction.
Imports Microsoft.VisualBasic
Imports System
Imports System.Data
Imports System.Text
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Utility
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Component
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Common
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Exceptions
Imports Byd.Connection
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Configuration
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Entity

''' <summary>
''' T070PodStgテーブル
''' </summary>
Public Class EntT070PodStg
    Inherits jp.pelrora.LabelPrintClient.Z01I01V01.Entity.T070PodStg

#Region "Functions"

#Region "Select Operation"
    ''' <summary>
    ''' T070PodStgテーブルから対象のデータを取得
    ''' </summary>
    ''' <returns>
    ''' 条件に一致したデータが存在する場合、第1レコードに取得値を返す
    ''' 条件に一致したデータが存在しない場合、0件レコードを返す
    ''' </returns>
    Public Function GetPodStg(ByVal strComMemberID As String _
                               , ByVal strComPcID As String _
                               , ByVal strLoginGrpID As String _
                               , ByVal strLoginUserID As String) As DataTable
        Dim dTable As New DataTable
        Dim strSelQuery As New StringBuilder
        Dim pQuery As PreparedQuery = Nothing
        strSelQuery.AppendLine(" SELECT                                                  ")
        strSelQuery.AppendLine("	com_member_id")
        strSelQuery.AppendLine("	,com_pc_id")
        strSelQuery.AppendLine("	,login_group_id")
        strSelQuery.AppendLine("	,login_user_id")
        strSelQuery.AppendLine("	,tax_calc_kbn")
        strSelQuery.AppendLine("	,daibiki_sokin_kbn")
        strSelQuery.AppendLine("	,kanyusya_nm")
        strSelQuery.AppendLine("	,furikae_account1")
        strSelQuery.AppendLine("	,furikae_account2")
        strSelQuery.AppendLine("	,furikae_account3")
        strSelQuery.AppendLine("	,sogo_account1")
        strSelQuery.AppendLine("	,sogo_account2")
        strSelQuery.AppendLine("	,sogo_account3")
        strSelQuery.AppendLine("	,matome_use")
        strSelQuery.AppendLine("	,matome_tax_kbn")
        strSelQuery.AppendLine("	,matome_tax_calc_kbn")
        strSelQuery.AppendLine("	,hasso_kbn")
        strSelQuery.AppendLine("	,unchin_print_kbn")
        strSelQuery.AppendLine("	,nouhin_kbn")
        strSelQuery.AppendLine("	,another_shop_kbn")
        strSelQuery.AppendLine("	,another_shop_nm")
        strSelQuery.AppendLine(" FROM T070PodStg                                         ")
        ' No del_kbn condition is added, so a row that DeleteData has flagged with '1' is still
        ' returned by this select.
        strSelQuery.AppendLine(" WHERE 1=1                                               ")

        strSelQuery.AppendLine(" AND com_member_id = :com_member_id")
        strSelQuery.AppendLine(" AND com_pc_id = :com_pc_id")
        ' Only the stored column is trimmed, so a stored 'user01  ' matches the argument 'user01',
        ' but an argument with trailing spaces such as 'user01 ' matches nothing.
        strSelQuery.AppendLine(" AND RTRIM(login_user_id) = :login_user_id")
        Try
            ' Reads through the shared DataAccess instance and fills the table created above, so
            ' the filled result goes straight back to the caller.
            pQuery = DataAccess.GetInstance.CreatePreparedQuery(strSelQuery.ToString())
            pQuery.SetString("com_member_id", strComMemberID)
            pQuery.SetString("com_pc_id", strComPcID)
            pQuery.SetString("login_user_id", strLoginUserID)
            pQuery.Fill(dTable)

        Catch ex As Exception
            Throw ex
        Finally
            ' pQuery is still Nothing if CreatePreparedQuery itself throws, so it is checked
            ' before Dispose.
            If pQuery IsNot Nothing Then
                pQuery.Dispose()
            End If
        End Try

        ' dTable is created with New before the query runs, so the caller never gets Nothing; when
        ' no row matches, it holds zero rows and callers should test Rows.Count.
        Return dTable

    End Function

#End Region

#Region "Insert Operation"
    ''' <summary>
    ''' T070PodStgテーブルに以下の値を挿入する
    ''' </summary>
    Public Sub InsertDefaultData(ByVal argMemberId As String, _
                               ByVal argPcId As String, _
                               ByVal argLoginGroupId As String, _
                               ByVal argLoginUserId As String, _
                               ByVal argHassoKbn As String, _
                               ByVal argAnotherShopKbn As String, _
                               ByVal argAnotherShopNm As String)
        Dim strQuery As New StringBuilder
        Dim pQuery As PreparedQuery = Nothing
        ' The singleton is held in a local so the Catch block rolls back the same instance that
        ' ran the insert.
        Dim dataAcc As DataAccess = DataAccess.GetInstance()
        Dim bIsExec As Boolean = False
        ' Column names and the VALUES list must stay in the same order one for one; the last six
        ' values mix bound parameters with literals and inline SQL.
        strQuery.AppendLine("INSERT INTO T070PodStg (")
        strQuery.AppendLine("	com_member_id")
        strQuery.AppendLine("	,com_pc_id")
        strQuery.AppendLine("	,login_group_id")
        strQuery.AppendLine("	,login_user_id")
        strQuery.AppendLine("	,tax_calc_kbn")
        strQuery.AppendLine("	,daibiki_sokin_kbn")
        strQuery.AppendLine("	,kanyusya_nm")
        strQuery.AppendLine("	,furikae_account1")
        strQuery.AppendLine("	,furikae_account2")
        strQuery.AppendLine("	,furikae_account3")
        strQuery.AppendLine("	,sogo_account1")
        strQuery.AppendLine("	,sogo_account2")
        strQuery.AppendLine("	,sogo_account3")
        strQuery.AppendLine("	,matome_use")
        strQuery.AppendLine("	,matome_tax_kbn")
        strQuery.AppendLine("	,matome_tax_calc_kbn")
        strQuery.AppendLine("	,hasso_kbn")
        strQuery.AppendLine("	,unchin_print_kbn")
        strQuery.AppendLine("	,nouhin_kbn")
        strQuery.AppendLine("	,another_shop_kbn")
        strQuery.AppendLine("	,another_shop_nm")
        strQuery.AppendLine("	,del_kbn")
        strQuery.AppendLine("	,toroku_ymd")
        strQuery.AppendLine("	,koshin_ymd")
        strQuery.AppendLine("	,koshin_login_group_id")
        strQuery.AppendLine("	,koshin_login_user_id")
        strQuery.AppendLine("	,tax_rate_kbn")
        strQuery.AppendLine(") VALUES (")
        strQuery.AppendLine("	:com_member_id")
        strQuery.AppendLine("	,:com_pc_id")
        strQuery.AppendLine("	,:login_group_id")
        strQuery.AppendLine("	,:login_user_id")
        strQuery.AppendLine("	,:tax_calc_kbn")
        strQuery.AppendLine("	,:daibiki_sokin_kbn")
        strQuery.AppendLine("	,:kanyusya_nm")
        strQuery.AppendLine("	,:furikae_account1")
        strQuery.AppendLine("	,:furikae_account2")
        strQuery.AppendLine("	,:furikae_account3")
        strQuery.AppendLine("	,:sogo_account1")
        strQuery.AppendLine("	,:sogo_account2")
        strQuery.AppendLine("	,:sogo_account3")
        strQuery.AppendLine("	,:matome_use")
        strQuery.AppendLine("	,:matome_tax_kbn")
        strQuery.AppendLine("	,:matome_tax_calc_kbn")
        strQuery.AppendLine("	,:hasso_kbn")
        strQuery.AppendLine("	,:unchin_print_kbn")
        strQuery.AppendLine("	,:nouhin_kbn")
        strQuery.AppendLine("	,:another_shop_kbn")
        strQuery.AppendLine("	,:another_shop_nm")
        ' Every new row starts with del_kbn '0'; DeleteData is what later sets it to '1'.
        strQuery.AppendLine("	,'0'")
        ' toroku_ymd and koshin_ymd both receive the text from SqlHelper.ConvertSqlDate, placed
        ' directly in the statement instead of bound, so both stamps come from the same statement.
        strQuery.AppendLine("	," & SqlHelper.ConvertSqlDate())
        strQuery.AppendLine("	," & SqlHelper.ConvertSqlDate())
        strQuery.AppendLine("	,:koshin_login_group_id")
        strQuery.AppendLine("	,:koshin_login_user_id")
        ' tax_rate_kbn is the code_no of row 0 of the list GetCodeListSort returns for 消費税率区分,
        ' passed through Core.ReplaceNullValueAsString with an empty fallback and trimmed. It is
        ' then inlined, so a first code_no of ' 2 ' appends ',2'. This runs while the string is
        ' built, before the Try, so an empty code list makes Rows(0) throw without reaching the
        ' rollback.
        strQuery.AppendLine("	," & Core.ReplaceNullValueAsString(T070CodMst.GetCodeListSort("消費税率区分").Rows(0)("code_no"), "").Trim)
        strQuery.AppendLine(")")
        Try
            pQuery = dataAcc.CreatePreparedQuery(strQuery.ToString)
            pQuery.SetString("com_member_id", argMemberId)
            pQuery.SetString("com_pc_id", argPcId)
            pQuery.SetString("login_group_id", argLoginGroupId)
            pQuery.SetString("login_user_id", argLoginUserId)

            ' Defaults for a new row: tax_calc_kbn, daibiki_sokin_kbn, matome_use,
            ' matome_tax_calc_kbn, unchin_print_kbn and nouhin_kbn are '0', matome_tax_kbn is '1',
            ' and the name and account columns are empty strings. Only hasso_kbn and the two
            ' another_shop values come from the caller.
            pQuery.SetString("tax_calc_kbn", "0")
            pQuery.SetString("daibiki_sokin_kbn", "0")
            pQuery.SetString("kanyusya_nm", "")
            pQuery.SetString("furikae_account1", "")
            pQuery.SetString("furikae_account2", "")
            pQuery.SetString("furikae_account3", "")
            pQuery.SetString("sogo_account1", "")
            pQuery.SetString("sogo_account2", "")
            pQuery.SetString("sogo_account3", "")
            pQuery.SetString("matome_use", "0")
            pQuery.SetString("matome_tax_kbn", "1")
            pQuery.SetString("matome_tax_calc_kbn", "0")
            pQuery.SetString("hasso_kbn", argHassoKbn)
            pQuery.SetString("unchin_print_kbn", "0")
            pQuery.SetString("nouhin_kbn", "0")
            strQuery.AppendLine("	,:another_shop_kbn")
            strQuery.AppendLine("	,:another_shop_nm")
            pQuery.SetString("another_shop_kbn", argAnotherShopKbn)
            pQuery.SetString("another_shop_nm", argAnotherShopNm)
            ' The koshin audit columns take the current SystemContext login. login_group_id and
            ' login_user_id take the arguments, so the row's owner and the user who wrote it can
            ' differ.
            pQuery.SetString("koshin_login_group_id", SystemContext.LoginGroupID)
            pQuery.SetString("koshin_login_user_id", SystemContext.LoginUserID)

            pQuery.ExecuteNoQuery()

        Catch ex As Exception
            ' Rollback acts on whatever the shared instance has open, not only this insert, and
            ' the exception is then rethrown to the caller.
            dataAcc.Rollback()
            Throw ex
        Finally
            If pQuery IsNot Nothing Then
                pQuery.Dispose()
            End If
        End Try
    End Sub
#End Region

#Region "Update Operation"
    ''' <summary>
    ''' T070PodStgテーブルを更新する
    ''' </summary>
    Public Sub UpdateData(ByVal argMemberId As String, _
                               ByVal argPcId As String, _
                               ByVal argLoginGroupId As String, _
                               ByVal argLoginUserId As String, _
                               ByVal argHassoKbn As String, _
                               ByVal argAnotherShopKbn As String, _
                               ByVal argAnotherShopNm As String, _
                               ByVal dAccess As DataAccess)
        Dim strQuery As New StringBuilder
        Dim pQuery As PreparedQuery = Nothing

        ' Only hasso_kbn, another_shop_kbn and another_shop_nm change here; the defaults
        ' InsertDefaultData wrote, such as the tax and account columns, are left as they are.
        strQuery.AppendLine("UPDATE T070PodStg ")
        strQuery.AppendLine("SET ")
        strQuery.AppendLine(" hasso_kbn    =:hasso_kbn")
        strQuery.AppendLine(" ,another_shop_kbn    =:another_shop_kbn")
        strQuery.AppendLine(" ,another_shop_nm    =:another_shop_nm")

        ''共通項目の更新
        ' 更新日時
        strQuery.AppendLine(" ,koshin_ymd = " & SqlHelper.ConvertSqlDate())
        ' As in the insert, the audit user comes from SystemContext rather than from the
        ' arguments.
        strQuery.AppendLine(" ,koshin_login_group_id = :koshin_login_group_id")
        strQuery.AppendLine(" ,koshin_login_user_id = :koshin_login_user_id")

        'where句生成
        strQuery.AppendLine(" WHERE 1 = 1             ")
        ' The key matches GetPodStg's, so a row that can be read by these arguments is the one
        ' updated.
        strQuery.AppendLine(" AND com_member_id = :com_member_id")
        strQuery.AppendLine(" AND com_pc_id = :com_pc_id")
        strQuery.AppendLine(" AND RTRIM(login_user_id) = :login_user_id")

        Try
            ' Runs on the caller's DataAccess, and this method never rolls back, so on an
            ' exception the caller must roll back its own transaction.
            pQuery = dAccess.CreatePreparedQuery(strQuery.ToString())
            pQuery.SetString("hasso_kbn", argHassoKbn)
            pQuery.SetString("another_shop_kbn", argAnotherShopKbn)
            pQuery.SetString("another_shop_nm", argAnotherShopNm)
            pQuery.SetString("koshin_login_group_id", SystemContext.LoginGroupID)
            pQuery.SetString("koshin_login_user_id", SystemContext.LoginUserID)
            pQuery.SetString("com_member_id", argMemberId)
            pQuery.SetString("com_pc_id", argPcId)
            pQuery.SetString("login_user_id", argLoginUserId)

            ' The affected row count is not checked, so a key that matches no row finishes without
            ' error and nothing changes.
            pQuery.ExecuteNoQuery()
        Catch ex As Exception
            Throw ex
        Finally
            If pQuery IsNot Nothing Then
                pQuery.Dispose()
            End If
        End Try

    End Sub
#End Region

#Region "Delete Operation"
    ''' <summary>
    ''' 削除区分を更新
    ''' </summary>
    Public Sub DeleteData(ByVal strComMemberID As String _
                               , ByVal strComPcID As String _
                               , ByVal strLoginUserID As String _
                               , ByVal dAccess As DataAccess)
        Dim strQuery As New StringBuilder
        Dim pQuery As PreparedQuery = Nothing

        ' Logical delete: the row stays in the table with del_kbn '1' and fresh audit stamps, and
        ' GetPodStg can still read it.
        strQuery.AppendLine(" UPDATE T070PodStg ")
        strQuery.AppendLine(" SET del_kbn = '1' ")
        strQuery.AppendLine(" ,koshin_ymd = " & SqlHelper.ConvertSqlDate())
        strQuery.AppendLine(" ,koshin_login_group_id = :koshin_login_group_id")
        strQuery.AppendLine(" ,koshin_login_user_id = :koshin_login_user_id")
        strQuery.AppendLine(" WHERE 1=1 ")
        strQuery.AppendLine(" AND com_member_id = :com_member_id")
        strQuery.AppendLine(" AND com_pc_id = :com_pc_id")
        ' The same RTRIM comparison as the select and update, so trailing spaces in the stored
        ' login_user_id do not stop the match.
        strQuery.AppendLine(" AND RTRIM(login_user_id)= :login_user_id")

        Try
            ' Uses the caller's DataAccess, so the flag commits or rolls back with the caller's
            ' transaction.
            pQuery = dAccess.CreatePreparedQuery(strQuery.ToString())
            pQuery.SetString("koshin_login_group_id", SystemContext.LoginGroupID)
            pQuery.SetString("koshin_login_user_id", SystemContext.LoginUserID)
            pQuery.SetString("com_member_id", strComMemberID)
            pQuery.SetString("com_pc_id", strComPcID)
            pQuery.SetString("login_user_id", strLoginUserID)

            ' As in UpdateData, no affected count is checked, so deleting a missing key is silent.
            pQuery.ExecuteNoQuery()

        Catch ex As Exception
            Throw ex
        Finally
            ' The prepared query is released even when the update throws, and the rethrown
            ' exception still reaches the caller.
            If pQuery IsNot Nothing Then
                pQuery.Dispose()
            End If
        End Try
    End Sub

#End Region
#End Region
End Class
