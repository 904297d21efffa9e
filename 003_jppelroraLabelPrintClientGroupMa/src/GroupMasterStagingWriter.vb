' Keeps the T070GrpMstStg staging rows for one login group. Each group has three rows, told apart
' by master_type '1', '2' and '3'. Those rows hold the customer, goods and record classification
' in use_kbn. InsertGrpMstStg creates the three rows with del_kbn '0'. updateGrpMstStg rewrites
' use_kbn on each of them. deleteGrpMstStg flags all three with del_kbn 1 instead of removing
' them. Every method runs its three statements one after another on the DataAccess the caller
' passes in, and takes the updater's group and user ids from SystemContext. If a later statement
' throws, the earlier ones of that call have already executed.
Imports System.Text
Imports Byd.Connection
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Utility
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Configuration

Public Class GroupMasterStagingWriter
    Inherits Z01I01V01.Entity.T070GrpMstStg

    '***************************************
    ' 機能：テーブルのデータを登録する
    '***************************************
    Public Sub InsertGrpMstStg(ByVal strComMemberID As String _
                            , ByVal strComPcID As String _
                            , ByVal strLoginGroupID As String _
                            , ByVal strCustomKbn As String _
                            , ByVal strGoodsKbn As String _
                            , ByVal strRecordKbn As String _
                            , ByVal dAccess As DataAccess)

        ' Each of the three statements gets a fresh builder, so text from one INSERT never carries
        ' into the next.
        Dim strSql As New StringBuilder()

        ' One variable holds the query currently in use; the Finally block disposes only whatever
        ' is still assigned to it.
        Dim preGrpHDR As PreparedQuery = Nothing
        Try
            '顧客区分
            strSql = New StringBuilder()
            strSql.AppendLine(" INSERT INTO T070GrpMstStg ")
            strSql.AppendLine(" (                            ")
            strSql.AppendLine(" com_member_id                   ") '  共通会員ID
            strSql.AppendLine(",com_pc_id                   ") '  共通ＰＣＩＤ
            strSql.AppendLine(",login_group_id                   ") '  ログイングループID
            strSql.AppendLine(",master_type")  '  マスターデータ区分
            strSql.AppendLine(",use_kbn")  '  利用区分
            strSql.AppendLine(",del_kbn")  '  削除区分
            strSql.AppendLine(",toroku_ymd")  '  登録年月日
            strSql.AppendLine(",koshin_ymd")  '  更新年月日
            strSql.AppendLine(",koshin_login_group_id")  '  更新グループID
            strSql.AppendLine(",koshin_login_user_id")  '  更新者ID

            strSql.AppendLine(" ) VALUES (                   ")
            ' Column values follow the column list above in the same order. Moving a column in one
            ' list without the other would shift every later value.
            strSql.AppendLine(SqlHelper.GetSqlCharForString(strComMemberID))
            strSql.AppendLine("," & SqlHelper.GetSqlCharForString(strComPcID))
            ' On insert the group id goes through the number formatter. updateGrpMstStg and
            ' deleteGrpMstStg instead match it with RTRIM against the string-formatted value.
            strSql.AppendLine("," & SqlHelper.GetSqlCharForNumber(strLoginGroupID))
            ' A fixed master_type of '1' pairs this row with strCustomKbn. The later updates and
            ' deletes find it by that same literal.
            strSql.AppendLine(", '1'")
            strSql.AppendLine("," & SqlHelper.GetSqlCharForString(strCustomKbn))
            ' New rows start with del_kbn '0'; only deleteGrpMstStg changes this value.
            strSql.AppendLine(", '0' ")
            ' The registration date and the update date both take the current date at creation
            ' time.
            strSql.AppendLine(", " & SqlHelper.ConvertSqlDate())
            strSql.AppendLine(", " & SqlHelper.ConvertSqlDate())
            ' The updater is the logged-in group and user from SystemContext, not the group being
            ' written.
            strSql.AppendLine("," & SqlHelper.GetSqlCharForString(SystemContext.LoginGroupID))
            strSql.AppendLine("," & SqlHelper.GetSqlCharForString(SystemContext.LoginUserID))
            strSql.AppendLine(" )                          ")

            preGrpHDR = dAccess.CreatePreparedQuery(strSql.ToString)
            preGrpHDR.ExecuteNoQuery()
            ' The query is disposed right away and the variable cleared, so the Finally block does
            ' not dispose it a second time.
            preGrpHDR.Dispose()
            preGrpHDR = Nothing

            '商品区分
            strSql = New StringBuilder()
            strSql.AppendLine(" INSERT INTO T070GrpMstStg ")
            strSql.AppendLine(" (                            ")
            strSql.AppendLine(" com_member_id                   ") '  共通会員ID
            strSql.AppendLine(",com_pc_id                   ") '  共通ＰＣＩＤ
            strSql.AppendLine(",login_group_id                   ") '  ログイングループID
            strSql.AppendLine(",master_type")  '  マスターデータ区分
            strSql.AppendLine(",use_kbn")  '  利用区分
            strSql.AppendLine(",del_kbn")  '  削除区分
            strSql.AppendLine(",toroku_ymd")  '  登録年月日
            strSql.AppendLine(",koshin_ymd")  '  更新年月日
            strSql.AppendLine(",koshin_login_group_id")  '  更新グループID
            strSql.AppendLine(",koshin_login_user_id")  '  更新者ID

            strSql.AppendLine(" ) VALUES (                   ")
            strSql.AppendLine(SqlHelper.GetSqlCharForString(strComMemberID))
            strSql.AppendLine("," & SqlHelper.GetSqlCharForString(strComPcID))
            strSql.AppendLine("," & SqlHelper.GetSqlCharForNumber(strLoginGroupID))
            ' master_type '2' ties this row to strGoodsKbn. The update and delete statements for
            ' goods select on this literal.
            strSql.AppendLine(", '2'")
            strSql.AppendLine("," & SqlHelper.GetSqlCharForString(strGoodsKbn))
            strSql.AppendLine(", '0' ")
            strSql.AppendLine(", " & SqlHelper.ConvertSqlDate())
            strSql.AppendLine(", " & SqlHelper.ConvertSqlDate())
            strSql.AppendLine("," & SqlHelper.GetSqlCharForString(SystemContext.LoginGroupID))
            strSql.AppendLine("," & SqlHelper.GetSqlCharForString(SystemContext.LoginUserID))
            strSql.AppendLine(" )                        ")

            preGrpHDR = dAccess.CreatePreparedQuery(strSql.ToString)
            preGrpHDR.ExecuteNoQuery()
            preGrpHDR.Dispose()
            preGrpHDR = Nothing

            'レコード区分
            strSql = New StringBuilder()
            strSql.AppendLine(" INSERT INTO T070GrpMstStg ")
            strSql.AppendLine(" (                            ")
            strSql.AppendLine(" com_member_id                   ") '  共通会員ID
            strSql.AppendLine(",com_pc_id                   ") '  共通ＰＣＩＤ
            strSql.AppendLine(",login_group_id                   ") '  ログイングループID
            strSql.AppendLine(",master_type")  '  マスターデータ区分
            strSql.AppendLine(",use_kbn")  '  利用区分
            strSql.AppendLine(",del_kbn")  '  削除区分
            strSql.AppendLine(",toroku_ymd")  '  登録年月日
            strSql.AppendLine(",koshin_ymd")  '  更新年月日
            strSql.AppendLine(",koshin_login_group_id")  '  更新グループID
            strSql.AppendLine(",koshin_login_user_id")  '  更新者ID

            strSql.AppendLine(" ) VALUES (                   ")
            strSql.AppendLine(SqlHelper.GetSqlCharForString(strComMemberID))
            strSql.AppendLine("," & SqlHelper.GetSqlCharForString(strComPcID))
            strSql.AppendLine("," & SqlHelper.GetSqlCharForNumber(strLoginGroupID))
            ' master_type '3' ties this row to strRecordKbn, the last of the three rows per group.
            strSql.AppendLine(", '3'")
            strSql.AppendLine("," & SqlHelper.GetSqlCharForString(strRecordKbn))
            strSql.AppendLine(", '0' ")
            strSql.AppendLine(", " & SqlHelper.ConvertSqlDate())
            strSql.AppendLine(", " & SqlHelper.ConvertSqlDate())
            strSql.AppendLine("," & SqlHelper.GetSqlCharForString(SystemContext.LoginGroupID))
            strSql.AppendLine("," & SqlHelper.GetSqlCharForString(SystemContext.LoginUserID))
            strSql.AppendLine(" )                  ")

            preGrpHDR = dAccess.CreatePreparedQuery(strSql.ToString)
            ' This last query is not disposed inline; the Finally block disposes it after success
            ' or failure.
            preGrpHDR.ExecuteNoQuery()

        Catch ex As Exception
            Throw ex
        Finally
            ' The reference is not Nothing only for the last query or for one that was being run
            ' when an exception occurred.
            If Not preGrpHDR Is Nothing Then
                preGrpHDR.Dispose()
            End If
        End Try

    End Sub
    '***************************************
    ' 機能：テーブルのデータを更新する
    '***************************************
    Public Sub updateGrpMstStg(ByVal strComMemberID As String _
                            , ByVal strComPcID As String _
                            , ByVal strLoginGroupID As String _
                            , ByVal strCustomKbn As String _
                            , ByVal strGoodsKbn As String _
                            , ByVal strRecordKbn As String _
                            , ByVal dAccess As DataAccess)
        Dim strSql As New StringBuilder()
        ' As in the insert, the shared variable is cleared after each inline dispose so that
        ' Finally touches only the final or failing query.
        Dim pgquery As PreparedQuery = Nothing
        Try

            ' Each UPDATE changes only the row of one master_type. When the group has no such row,
            ' the statement matches zero rows and nothing here checks the count.
            strSql.AppendLine(" UPDATE T070GrpMstStg ")
            ' Only use_kbn and the update audit columns change; del_kbn is neither read nor reset,
            ' so rows already flagged as deleted are updated too.
            strSql.AppendLine(" SET use_kbn =  " & SqlHelper.GetSqlCharForString(strCustomKbn))
            strSql.AppendLine(" ,koshin_ymd = " & SqlHelper.ConvertSqlDate())
            strSql.AppendLine(" ,koshin_login_group_id = " & SqlHelper.GetSqlCharForString(SystemContext.LoginGroupID))
            strSql.AppendLine(" ,koshin_login_user_id = " & SqlHelper.GetSqlCharForString(SystemContext.LoginUserID))
            strSql.AppendLine(" WHERE 1=1 ")
            strSql.AppendLine(" AND com_member_id = " & SqlHelper.GetSqlCharForString(strComMemberID))
            strSql.AppendLine(" AND com_pc_id = " & SqlHelper.GetSqlCharForString(strComPcID))
            ' The stored group id is right-trimmed before comparison, so padding in the column
            ' still matches the argument.
            strSql.AppendLine(" AND RTRIM(login_group_id)= " & SqlHelper.GetSqlCharForString(strLoginGroupID))
            ' Must stay in step with the '1' written by InsertGrpMstStg, or the customer value
            ' would land on no row.
            strSql.AppendLine(" AND master_type = '1'")

            pgquery = dAccess.CreatePreparedQuery(strSql.ToString)
            pgquery.ExecuteNoQuery()
            pgquery.Dispose()
            pgquery = Nothing
            ' A new builder is required here; appending to the old one would send both UPDATE
            ' statements as a single text.
            strSql = New StringBuilder()
            strSql.AppendLine(" UPDATE T070GrpMstStg ")
            strSql.AppendLine(" SET use_kbn =  " & SqlHelper.GetSqlCharForString(strGoodsKbn))
            strSql.AppendLine(" ,koshin_ymd = " & SqlHelper.ConvertSqlDate())
            strSql.AppendLine(" ,koshin_login_group_id = " & SqlHelper.GetSqlCharForString(SystemContext.LoginGroupID))
            strSql.AppendLine(" ,koshin_login_user_id = " & SqlHelper.GetSqlCharForString(SystemContext.LoginUserID))
            strSql.AppendLine(" WHERE 1=1 ")
            strSql.AppendLine(" AND com_member_id = " & SqlHelper.GetSqlCharForString(strComMemberID))
            strSql.AppendLine(" AND com_pc_id = " & SqlHelper.GetSqlCharForString(strComPcID))
            strSql.AppendLine(" AND RTRIM(login_group_id)= " & SqlHelper.GetSqlCharForString(strLoginGroupID))
            strSql.AppendLine(" AND master_type = '2'")

            pgquery = dAccess.CreatePreparedQuery(strSql.ToString)
            pgquery.ExecuteNoQuery()
            pgquery.Dispose()
            pgquery = Nothing

            strSql = New StringBuilder()
            strSql.AppendLine(" UPDATE T070GrpMstStg ")
            ' The record classification goes to the master_type '3' row, the same pairing the
            ' insert uses.
            strSql.AppendLine(" SET use_kbn =  " & SqlHelper.GetSqlCharForString(strRecordKbn))
            strSql.AppendLine(" ,koshin_ymd = " & SqlHelper.ConvertSqlDate())
            strSql.AppendLine(" ,koshin_login_group_id = " & SqlHelper.GetSqlCharForString(SystemContext.LoginGroupID))
            strSql.AppendLine(" ,koshin_login_user_id = " & SqlHelper.GetSqlCharForString(SystemContext.LoginUserID))
            strSql.AppendLine(" WHERE 1=1 ")
            strSql.AppendLine(" AND com_member_id = " & SqlHelper.GetSqlCharForString(strComMemberID))
            strSql.AppendLine(" AND com_pc_id = " & SqlHelper.GetSqlCharForString(strComPcID))
            strSql.AppendLine(" AND RTRIM(login_group_id)= " & SqlHelper.GetSqlCharForString(strLoginGroupID))
            strSql.AppendLine(" AND master_type = '3'")

            pgquery = dAccess.CreatePreparedQuery(strSql.ToString)
            ' The final query is left for the Finally block to dispose.
            pgquery.ExecuteNoQuery()

        Catch ex As Exception
            Throw ex
        Finally
            If Not pgquery Is Nothing Then
                pgquery.Dispose()
            End If
        End Try
    End Sub
    '***************************************
    ' 機能：テーブルのデータを削除区分1に更新する
    '***************************************
    Public Function deleteGrpMstStg(ByVal strComMemberID As String _
                            , ByVal strComPcID As String _
                            , ByVal strLoginGroupID As Integer _
                            , ByVal strCustomKbn As String _
                            , ByVal strGoodsKbn As String _
                            , ByVal strRecordKbn As String _
                            , ByVal dAccess As DataAccess) As Boolean
        ' Starts False and becomes True only after all three statements run. A failure surfaces as
        ' the rethrown exception, not as a False return.
        Dim bolRet As Boolean = False
        Dim strSql As New StringBuilder()
        Dim pgquery As PreparedQuery = Nothing
        Try

            strSql.AppendLine(" UPDATE T070GrpMstStg ")
            ' This is a logical delete: the rows stay in the table with del_kbn set to 1, and only
            ' the audit columns change alongside it.
            strSql.AppendLine(" SET del_kbn = 1 ")
            strSql.AppendLine(" ,koshin_ymd = " & SqlHelper.ConvertSqlDate())
            strSql.AppendLine(" ,koshin_login_group_id = " & SqlHelper.GetSqlCharForString(SystemContext.LoginGroupID))
            strSql.AppendLine(" ,koshin_login_user_id = " & SqlHelper.GetSqlCharForString(SystemContext.LoginUserID))
            strSql.AppendLine(" WHERE 1=1 ")
            strSql.AppendLine(" AND com_member_id = " & SqlHelper.GetSqlCharForString(strComMemberID))
            strSql.AppendLine(" AND com_pc_id = " & SqlHelper.GetSqlCharForString(strComPcID))
            ' The Integer group id is formatted with the string helper here, and matched against
            ' the right-trimmed stored value as in updateGrpMstStg.
            strSql.AppendLine(" AND RTRIM(login_group_id)= " & SqlHelper.GetSqlCharForString(strLoginGroupID))
            strSql.AppendLine(" AND master_type = '1'")

            pgquery = dAccess.CreatePreparedQuery(strSql.ToString)
            pgquery.ExecuteNoQuery()
            pgquery.Dispose()
            pgquery = Nothing

            strSql = New StringBuilder()
            strSql.AppendLine(" UPDATE T070GrpMstStg ")
            strSql.AppendLine(" SET del_kbn = 1 ")
            strSql.AppendLine(" ,koshin_ymd = " & SqlHelper.ConvertSqlDate())
            strSql.AppendLine(" ,koshin_login_group_id = " & SqlHelper.GetSqlCharForString(SystemContext.LoginGroupID))
            strSql.AppendLine(" ,koshin_login_user_id = " & SqlHelper.GetSqlCharForString(SystemContext.LoginUserID))
            strSql.AppendLine(" WHERE 1=1 ")
            strSql.AppendLine(" AND com_member_id = " & SqlHelper.GetSqlCharForString(strComMemberID))
            strSql.AppendLine(" AND com_pc_id = " & SqlHelper.GetSqlCharForString(strComPcID))
            strSql.AppendLine(" AND RTRIM(login_group_id)= " & SqlHelper.GetSqlCharForString(strLoginGroupID))
            ' The same flag is applied in turn to the goods row and then the record row; the
            ' classification arguments play no part in these statements.
            strSql.AppendLine(" AND master_type = '2'")

            pgquery = dAccess.CreatePreparedQuery(strSql.ToString)
            pgquery.ExecuteNoQuery()
            pgquery.Dispose()
            pgquery = Nothing

            strSql = New StringBuilder()
            strSql.AppendLine(" UPDATE T070GrpMstStg ")
            strSql.AppendLine(" SET del_kbn = 1 ")
            strSql.AppendLine(" ,koshin_ymd = " & SqlHelper.ConvertSqlDate())
            strSql.AppendLine(" ,koshin_login_group_id = " & SqlHelper.GetSqlCharForString(SystemContext.LoginGroupID))
            strSql.AppendLine(" ,koshin_login_user_id = " & SqlHelper.GetSqlCharForString(SystemContext.LoginUserID))
            strSql.AppendLine(" WHERE 1=1 ")
            strSql.AppendLine(" AND com_member_id = " & SqlHelper.GetSqlCharForString(strComMemberID))
            strSql.AppendLine(" AND com_pc_id = " & SqlHelper.GetSqlCharForString(strComPcID))
            strSql.AppendLine(" AND RTRIM(login_group_id)= " & SqlHelper.GetSqlCharForString(strLoginGroupID))
            strSql.AppendLine(" AND master_type = '3'")

            pgquery = dAccess.CreatePreparedQuery(strSql.ToString)
            pgquery.ExecuteNoQuery()

            ' Reached only when none of the three statements threw.
            bolRet = True
        Catch ex As Exception
            Throw ex
        Finally
            If Not pgquery Is Nothing Then
                pgquery.Dispose()
            End If
        End Try
        ' Callers see True on success; on failure the exception propagates after Finally disposes
        ' any remaining query.
        Return bolRet
    End Function
End Class
