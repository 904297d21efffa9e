' Offers two lookups scoped to a member and PC, each limited to rows whose validity window covers
' today's date. GetMemberFarDicDataByLoginUserID reads the far_mot_cd stored on the user's login
' record in T070MemberLinDic. GetMemberFarDicData lists every in-force T070MemberFarDic row and
' adds a display column. Both methods build SQL text, fill a new DataTable through the shared
' DataAccess instance, and dispose the query in Finally.
Imports System.Text
Imports Byd.Connection
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Utility

Public Class EntT070MemberFarDic
    Inherits Z01I01V01.Entity.T070MemberFarDic

    ' *****************************************************************
    ' * 機能：ユーザIDで発局コードを取得
    ' * 返却値：対象データ
    ' * 機能説明：ユーザIDで発局コードを取得
    ' * *****************************************************************
    Public Function GetMemberFarDicDataByLoginUserID(ByVal strComMemberID As String _
                                , ByVal strComPcID As String _
                                , ByVal strLoginUserID As String) As DataTable

        Dim dataDR As DataRow = Nothing
        Dim dataTable As New DataTable()

        Dim strSysDate As String

        Dim preDHDR As PreparedQuery = Nothing
        Dim strSql As New StringBuilder()

        ' The date value is appended unquoted to both window tests, so each row is compared with
        ' this one value on both ends.
        strSysDate = SqlHelper.ConvertSqlDataToLng()


        strSql.Append(" SELECT                                                  ")
        ' Only the code column is selected, and from the login table rather than T070MemberFarDic.
        ' A valid user normally yields at most the rows its login record has, and zero rows when
        ' no login record is in force.
        strSql.Append("T070MemberLinDic.far_mot_cd  ")
        strSql.Append(" from T070MemberLinDic")
        strSql.Append(" WHERE 1=1  ")
        strSql.Append(" AND T070MemberLinDic.com_member_id = " & SqlHelper.GetSqlCharForString(strComMemberID))
        strSql.Append(" AND T070MemberLinDic.com_pc_id = " & SqlHelper.GetSqlCharForString(strComPcID))
        ' The stored login id is right-trimmed before comparison, so trailing-space padding in the
        ' column does not prevent a match.
        strSql.Append(" AND RTRIM(T070MemberLinDic.login_user_id) = " & SqlHelper.GetSqlCharForString(strLoginUserID))
        ' Both bounds are inclusive, so a login record starting or ending today is still returned.
        strSql.Append(" AND T070MemberLinDic.apl_stt_ymd <= " & strSysDate & "")
        strSql.Append(" AND T070MemberLinDic.apl_tmt_ymd >=  " & strSysDate & "")

        Try
            preDHDR = DataAccess.GetInstance.CreatePreparedQuery(strSql.ToString)

            ' Fill loads into the table created above. No match gives an empty table, never
            ' Nothing.
            preDHDR.Fill(dataTable)

        Catch ex As Exception
            Throw ex
        Finally
            ' The query is disposed even when Fill throws; the null test covers a failure inside
            ' CreatePreparedQuery.
            If Not preDHDR Is Nothing Then
                preDHDR.Dispose()
            End If

        End Try

        Return dataTable
    End Function
    ' *****************************************************************
    ' * 機能：発局コード一覧を取得
    ' * 返却値：発局コード一覧
    ' * 機能説明：発局コード一覧を取得する
    ' * *****************************************************************
    Public Function GetMemberFarDicData(ByVal strComMemberID As String _
                                , ByVal strComPcID As String) As DataTable

        Dim dataDR As DataRow = Nothing
        Dim dataTable As New DataTable()

        Dim strSysDate As String

        Dim preDHDR As PreparedQuery = Nothing
        Dim strSql As New StringBuilder()

        ' The same date value is used for the start and end tests, so "in force" means start on or
        ' before it and end on or after it.
        strSysDate = SqlHelper.ConvertSqlDataToLng()

        strSql.Append(" SELECT                                                  ")
        strSql.Append("T070MemberFarDic.com_member_id  ")
        strSql.Append(",T070MemberFarDic.com_pc_id  ")
        strSql.Append(",T070MemberFarDic.far_mot_cd  ")
        strSql.Append(",T070MemberFarDic.apl_stt_ymd  ")
        strSql.Append(",T070MemberFarDic.apl_tmt_ymd  ")
        strSql.Append(",T070MemberFarDic.mot_far_nm  ")
        ' The code, one space and the name are joined into far_nm. For example, code "A1" and name
        ' "X" give "A1 X", a single column that can serve as display text in a list.
        strSql.Append(",T070MemberFarDic.far_mot_cd +' '+T070MemberFarDic.mot_far_nm as [far_nm]  ")
        strSql.Append(" FROM T070MemberFarDic")
        strSql.Append(" WHERE 1=1  ")
        strSql.Append(" AND T070MemberFarDic.com_member_id = " & SqlHelper.GetSqlCharForString(strComMemberID))
        strSql.Append(" AND T070MemberFarDic.com_pc_id = " & SqlHelper.GetSqlCharForString(strComPcID))
        ' Only rows in force today are listed. A member/PC with none yields an empty table.
        strSql.Append(" AND T070MemberFarDic.apl_stt_ymd <=  " & strSysDate & "")
        strSql.Append(" AND T070MemberFarDic.apl_tmt_ymd >= " & strSysDate & "")

        Try
            preDHDR = DataAccess.GetInstance.CreatePreparedQuery(strSql.ToString)

            preDHDR.Fill(dataTable)

        Catch ex As Exception
            Throw ex
        Finally
            If Not preDHDR Is Nothing Then
                preDHDR.Dispose()
            End If

        End Try

        ' The caller receives every matching row. No ordering is applied, so row order is whatever
        ' the database returns.
        Return dataTable
    End Function

End Class
