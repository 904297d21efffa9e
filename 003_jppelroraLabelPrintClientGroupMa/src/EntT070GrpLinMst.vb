' Reads and writes login-group rows in the T070GrpLinMst table, where each row is found by
' com_member_id, com_pc_id and a trimmed login_group_id. Two query methods fill a DataTable, and
' the write methods insert a group, change its password fields or name, or mark it deleted by
' setting del_kbn to '1' without removing the row. Each statement is built as text in a
' StringBuilder, and every value passes through SqlHelper before it is joined in. The reads and
' the password update use DataAccess.GetInstance(), while insert, delete and rename run on the
' DataAccess the caller passes in.
Imports Byd.Connection
Imports System.Text
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Utility
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Configuration

''' <summary>
''' Extends the base T070GrpLinMst entity with SQL for the group login table. Every write fills the
''' audit columns the same way: koshin_ymd comes from SqlHelper.ConvertSqlDate(), and the
''' koshin_login_* columns come from the current SystemContext login.
''' </summary>
Public Class EntT070GrpLinMst
    Inherits Z01I01V01.Entity.T070GrpLinMst
#Region "Public Method"
    ''' <summary>
    ''' Returns the groups for one member and PC that are not deleted, sorted by login_group_id.
    ''' Empty or null grpID and pass skip their filters, so passing both empty lists all live
    ''' groups. If both are given, the result is one row for a matching ID and password pair, or no
    ''' rows.
    ''' </summary>
    Public Function GetGrpData(ByVal strComMemberID As String _
                               , ByVal strComPcID As String _
                               , ByVal grpID As String _
                               , ByVal pass As String) As DataTable
        Dim dtbContainer As New DataTable
        Dim dbrContainer As DataRow = Nothing
        Dim ObjQuery As PreparedQuery = Nothing
        Dim strSqlBuffer As New StringBuilder

        strSqlBuffer.Append(" SELECT                                                  ")
        strSqlBuffer.Append(" com_member_id                                           ")
        strSqlBuffer.Append(",com_pc_id")
        ' The trimmed login_group_id is returned, so callers get for example "G01" instead of a
        ' space-padded "G01  ".
        strSqlBuffer.Append(",RTRIM(T070GrpLinMst.login_group_id) as login_group_id ")
        strSqlBuffer.Append(",login_group_nm")
        strSqlBuffer.Append(",password_xst")
        strSqlBuffer.Append(",[password]")
        strSqlBuffer.Append(",del_kbn")
        strSqlBuffer.Append(",toroku_ymd")
        strSqlBuffer.Append(",koshin_ymd")
        strSqlBuffer.Append(",koshin_login_group_id")
        strSqlBuffer.Append(",koshin_login_user_id")
        strSqlBuffer.Append(" FROM T070GrpLinMst                                      ")
        ' WHERE 1=1 lets every later condition, including the optional ones, start with AND.
        strSqlBuffer.Append(" WHERE 1=1                                               ")
        strSqlBuffer.Append(" AND com_member_id = " & SqlHelper.GetSqlCharForString(strComMemberID))
        strSqlBuffer.Append(" AND com_pc_id = " & SqlHelper.GetSqlCharForString(strComPcID))
        If Not String.IsNullOrEmpty(grpID) Then
            ' The stored ID is right-trimmed before comparison, so grpID "G01" matches a stored
            ' "G01  ".
            strSqlBuffer.Append(" AND RTRIM(login_group_id) = " & SqlHelper.GetSqlCharForString(grpID))
        End If
        If Not String.IsNullOrEmpty(pass) Then
            ' The password is compared exactly as given, with no trimming or hashing here, so
            ' callers must pass the value in the same form as the stored column.
            strSqlBuffer.Append(" AND [password] = " & SqlHelper.GetSqlCharForString(pass))
        End If
        ' del_kbn '0' keeps out rows that LogicDeleteGroup has marked with '1'.
        strSqlBuffer.Append(" AND del_kbn = '0'")
        strSqlBuffer.Append(" ORDER BY login_group_id")
        Try
            ' The query is disposed in Finally, so it is released whether Fill succeeds or throws.
            ' Any exception goes on to the caller.
            ObjQuery = DataAccess.GetInstance().CreatePreparedQuery(strSqlBuffer.ToString())
            ObjQuery.Fill(dtbContainer)
        Catch excp As Exception
            Throw excp
        Finally
            If ObjQuery IsNot Nothing Then
                ObjQuery.Dispose()
            End If
        End Try

        Return dtbContainer

    End Function
    ''' <summary>
    ''' Finds groups by display name within one member and PC. There is no del_kbn filter, so rows
    ''' already marked deleted are returned too, which lets a caller see a name held by a deleted
    ''' group.
    ''' </summary>
    Public Function GetGrpDataByGrpName(ByVal strComMemberID As String _
                                      , ByVal strComPcID As String _
                                      , ByVal grpNM As String) As DataTable
        Dim dtbContainer As New DataTable
        Dim dbrContainer As DataRow = Nothing
        Dim ObjQuery As PreparedQuery = Nothing
        Dim strSqlBuffer As New StringBuilder

        strSqlBuffer.Append(" SELECT                                                  ")
        strSqlBuffer.Append(" com_member_id                                           ")
        strSqlBuffer.Append(",com_pc_id")
        strSqlBuffer.Append(",RTRIM(T070GrpLinMst.login_group_id) as  login_group_id ")
        ' Both the name and the ID are returned right-trimmed.
        strSqlBuffer.Append(",RTRIM(T070GrpLinMst.login_group_nm) as login_group_nm ")
        strSqlBuffer.Append(",password_xst")
        strSqlBuffer.Append(",[password]")
        strSqlBuffer.Append(",del_kbn")
        strSqlBuffer.Append(",toroku_ymd")
        strSqlBuffer.Append(",koshin_ymd")
        strSqlBuffer.Append(",koshin_login_group_id")
        strSqlBuffer.Append(",koshin_login_user_id")
        strSqlBuffer.Append(" FROM T070GrpLinMst                                      ")
        strSqlBuffer.Append(" WHERE 1=1                                               ")
        strSqlBuffer.Append(" AND com_member_id = " & SqlHelper.GetSqlCharForString(strComMemberID))
        strSqlBuffer.Append(" AND com_pc_id = " & SqlHelper.GetSqlCharForString(strComPcID))
        ' Trailing spaces are ignored on the stored side only. "Sales" matches a stored "Sales
        ' ", but a grpNM with trailing spaces will not match.
        strSqlBuffer.Append(" AND RTRIM(login_group_nm) = " & SqlHelper.GetSqlCharForString(grpNM))
        strSqlBuffer.Append(" ORDER BY login_group_id")
        Try
            ObjQuery = DataAccess.GetInstance().CreatePreparedQuery(strSqlBuffer.ToString())
            ObjQuery.Fill(dtbContainer)
        Catch excp As Exception
            Throw excp
        Finally
            If ObjQuery IsNot Nothing Then
                ObjQuery.Dispose()
            End If
        End Try

        Return dtbContainer


    End Function
    ''' <summary>
    ''' Sets password_xst for one group, and sets the password only when strPsw is non-empty. The
    ''' function either returns True or throws, because the only path that leaves blnRet False
    ''' rethrows. The number of affected rows is not checked, so True also comes back when no row
    ''' matched.
    ''' </summary>
    Public Function UpdateGrpPsw_xstAndPsw(ByVal strComMemberID As String _
                                           , ByRef strComPcID As String _
                                           , ByVal strLoginGroupID As String _
                                           , ByVal strPswXst As String _
                                           , ByVal strPsw As String) As Boolean
        Dim dccess As DataAccess
        Dim strSqlBuffer As New StringBuilder
        Dim objQuery As PreparedQuery = Nothing
        Dim blnRet As Boolean = False

        dccess = DataAccess.GetInstance()
        strSqlBuffer.AppendLine("UPDATE T070GrpLinMst ")
        strSqlBuffer.AppendLine("SET ")
        strSqlBuffer.AppendLine(" password_xst = " & SqlHelper.GetSqlCharForString(strPswXst))
        ' An empty or null strPsw leaves the stored password as it is and changes only
        ' password_xst and the audit columns.
        If Not String.IsNullOrEmpty(strPsw) Then
            strSqlBuffer.AppendLine(" ,[password] =" & SqlHelper.GetSqlCharForString(strPsw))
        End If
        strSqlBuffer.AppendLine(" ,koshin_ymd = " & SqlHelper.ConvertSqlDate())
        strSqlBuffer.AppendLine(" ,koshin_login_group_id = " & SqlHelper.GetSqlCharForString(SystemContext.LoginGroupID))
        strSqlBuffer.AppendLine(" ,koshin_login_user_id = " & SqlHelper.GetSqlCharForString(SystemContext.LoginUserID))
        strSqlBuffer.AppendLine(" WHERE 1 = 1             ")
        strSqlBuffer.AppendLine(" AND com_member_id = " & SqlHelper.GetSqlCharForString(strComMemberID))
        strSqlBuffer.AppendLine(" AND com_pc_id = " & SqlHelper.GetSqlCharForString(strComPcID))
        ' The update targets the same trimmed-ID match used by GetGrpData.
        strSqlBuffer.AppendLine(" AND RTRIM(login_group_id) = " & SqlHelper.GetSqlCharForString(strLoginGroupID))
        Try
            objQuery = dccess.CreatePreparedQuery(strSqlBuffer.ToString())
            ' blnRet is set only after ExecuteNoQuery returns without an exception.
            objQuery.ExecuteNoQuery()
            blnRet = True
        Catch excp As Exception
            Throw excp
        Finally
            If objQuery IsNot Nothing Then
                objQuery.Dispose()
            End If
        End Try
        Return blnRet


    End Function
    ''' <summary>
    ''' Inserts a new live group (del_kbn '0') with toroku_ymd and koshin_ymd both set from
    ''' ConvertSqlDate(). The statement runs on the caller's DataAccess, so several writes can share
    ''' one instance.
    ''' </summary>
    Public Sub InsertGroupLinMst(ByVal strComMemberID As String _
                                 , ByVal strComPcID As String _
                                 , ByVal strLoginGroupID As String _
                                 , ByVal strLoginGroupNm As String _
                                 , ByVal strPassword_xst As String _
                                 , ByVal strPassword As String _
                                 , ByVal dAccess As DataAccess)
        Dim strSqlBuffer As New StringBuilder
        Dim objQuery As PreparedQuery = Nothing
        Try
            'SQL文章構成
            strSqlBuffer = New StringBuilder
            strSqlBuffer.AppendLine(" INSERT INTO T070GrpLinMst ")
            strSqlBuffer.AppendLine("( ")
            strSqlBuffer.AppendLine("com_member_id")
            strSqlBuffer.AppendLine(",com_pc_id")
            strSqlBuffer.AppendLine(",login_group_id")
            strSqlBuffer.AppendLine(",login_group_nm")
            strSqlBuffer.AppendLine(",password_xst")
            strSqlBuffer.AppendLine(",[password]")
            strSqlBuffer.AppendLine(",del_kbn")
            strSqlBuffer.AppendLine(",toroku_ymd")
            strSqlBuffer.AppendLine(",koshin_ymd")
            strSqlBuffer.AppendLine(",koshin_login_group_id")
            strSqlBuffer.AppendLine(",koshin_login_user_id")
            strSqlBuffer.AppendLine(") VALUES (")
            strSqlBuffer.AppendLine(SqlHelper.GetSqlCharForString(strComMemberID))
            strSqlBuffer.AppendLine("," & SqlHelper.GetSqlCharForString(strComPcID))
            strSqlBuffer.AppendLine("," & SqlHelper.GetSqlCharForString(strLoginGroupID))
            strSqlBuffer.AppendLine("," & SqlHelper.GetSqlCharForString(strLoginGroupNm))
            ' password_xst is written as '0' and the password column as Core.psmd5 of an empty
            ' string, whatever password arguments are passed.
            strSqlBuffer.AppendLine(",'0'")
            strSqlBuffer.AppendLine("," & SqlHelper.GetSqlCharForString(Core.psmd5("")))
            strSqlBuffer.AppendLine(",'0'")
            strSqlBuffer.AppendLine("," & SqlHelper.ConvertSqlDate())
            strSqlBuffer.AppendLine("," & SqlHelper.ConvertSqlDate())
            strSqlBuffer.AppendLine("," & SqlHelper.GetSqlCharForString(SystemContext.LoginGroupID))
            strSqlBuffer.AppendLine("," & SqlHelper.GetSqlCharForString(SystemContext.LoginUserID))
            strSqlBuffer.AppendLine(")")

            objQuery = dAccess.CreatePreparedQuery(strSqlBuffer.ToString())
            objQuery.ExecuteNoQuery()

        Catch excp As Exception
            ' The query is disposed in Finally and the exception goes on to the caller. A
            ' duplicate key or other database error surfaces here.
            Throw excp
        Finally
            If objQuery IsNot Nothing Then
                objQuery.Dispose()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Marks a group as deleted by setting del_kbn to '1' and stamping the audit columns, so
    ''' GetGrpData stops returning it. GetGrpDataByGrpName still finds it.
    ''' </summary>
    Public Sub LogicDeleteGroup(ByVal strComMemberID As String _
                                , ByVal strComPcID As String _
                                , ByVal strLoginGroupID As Integer _
                                , ByVal dAccess As DataAccess)
        Dim strSqlBuffer As New StringBuilder
        Dim objQuery As PreparedQuery = Nothing

        strSqlBuffer.AppendLine(" UPDATE T070GrpLinMst ")
        strSqlBuffer.AppendLine(" SET del_kbn = '1' ")
        strSqlBuffer.AppendLine(" ,koshin_ymd = " & SqlHelper.ConvertSqlDate())
        strSqlBuffer.AppendLine(" ,koshin_login_group_id = " & SqlHelper.GetSqlCharForString(SystemContext.LoginGroupID))
        strSqlBuffer.AppendLine(" ,koshin_login_user_id = " & SqlHelper.GetSqlCharForString(SystemContext.LoginUserID))
        strSqlBuffer.AppendLine(" WHERE 1=1 ")
        strSqlBuffer.AppendLine(" AND com_member_id = " & SqlHelper.GetSqlCharForString(strComMemberID))
        strSqlBuffer.AppendLine(" AND com_pc_id = " & SqlHelper.GetSqlCharForString(strComPcID))
        ' The Integer group ID goes through GetSqlCharForString and is compared against the
        ' trimmed stored ID.
        strSqlBuffer.AppendLine(" AND RTRIM(login_group_id)= " & SqlHelper.GetSqlCharForString(strLoginGroupID))
        Try
            objQuery = dAccess.CreatePreparedQuery(strSqlBuffer.ToString())
            objQuery.ExecuteNoQuery()

        Catch excp As Exception
            Throw excp
        Finally
            If objQuery IsNot Nothing Then
                objQuery.Dispose()
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Renames one group and stamps the audit columns. It does not check for duplicate names, so
    ''' callers that need unique names can check first with GetGrpDataByGrpName.
    ''' </summary>
    Public Sub updateGrpNM(ByVal strComMemberID As String _
                                , ByVal strComPcID As String _
                                , ByVal strGrpNM As String _
                                , ByVal strLoginGroupID As String _
                                , ByVal dAccess As DataAccess)

        Dim strSqlBuffer As New StringBuilder
        Dim objQuery As PreparedQuery = Nothing

        strSqlBuffer.AppendLine(" UPDATE T070GrpLinMst ")
        strSqlBuffer.AppendLine(" SET login_group_nm =  " & SqlHelper.GetSqlCharForString(strGrpNM))
        strSqlBuffer.AppendLine(" ,koshin_ymd = " & SqlHelper.ConvertSqlDate())
        strSqlBuffer.AppendLine(" ,koshin_login_group_id = " & SqlHelper.GetSqlCharForString(SystemContext.LoginGroupID))
        strSqlBuffer.AppendLine(" ,koshin_login_user_id = " & SqlHelper.GetSqlCharForString(SystemContext.LoginUserID))
        strSqlBuffer.AppendLine(" WHERE 1=1 ")
        strSqlBuffer.AppendLine(" AND com_member_id = " & SqlHelper.GetSqlCharForString(strComMemberID))
        strSqlBuffer.AppendLine(" AND com_pc_id = " & SqlHelper.GetSqlCharForString(strComPcID))
        ' Unlike the other methods, this matches login_group_id without RTRIM. The strLoginGroupID
        ' given must equal the stored value, including any trailing spaces the database does not
        ' ignore.
        strSqlBuffer.AppendLine(" AND login_group_id= " & SqlHelper.GetSqlCharForString(strLoginGroupID))

        Try


            ' The statement runs on the caller's DataAccess. The PreparedQuery is disposed in
            ' Finally whether or not ExecuteNoQuery throws.
            objQuery = dAccess.CreatePreparedQuery(strSqlBuffer.ToString())
            objQuery.ExecuteNoQuery()

        Catch excp As Exception
            Throw excp
        Finally
            If objQuery IsNot Nothing Then
                objQuery.Dispose()
            End If
        End Try
    End Sub
#End Region
End Class
