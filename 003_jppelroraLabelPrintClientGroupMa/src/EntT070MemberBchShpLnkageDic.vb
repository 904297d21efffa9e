' Reads the branch-shop linkage rows for one member, PC and login user, but only those in force
' today and only while the matching login record in T070MemberLinDic is also in force. The method
' builds one SELECT as text, with the three key values and the current date spliced in. It runs
' the SELECT through the shared DataAccess instance and fills a new DataTable. The query object is
' disposed whether or not the fill succeeds.
Imports System.Text
Imports Byd.Connection
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Utility

Public Class EntT070MemberBchShpLnkageDic
    Inherits Z01I01V01.Entity.T070MemberBchShpLnkageDic

    ' *****************************************************************
    ' * 機能：上位バーチャル店舗コード一覧を取得
    ' * 返却値：上位バーチャル店舗コード一覧
    ' * 機能説明：上位バーチャル店舗コード一覧を取得する
    ' * *****************************************************************
    Public Function GetMemberBchShpLnkageData(ByVal strComMemberID As String _
                                , ByVal strComPcID As String _
                                , ByVal strLoginUserID As String) As DataTable

        Dim dataDR As DataRow = Nothing
        ' The table is created empty, so a query that matches nothing still returns a DataTable
        ' with zero rows rather than Nothing.
        Dim dataTable As New DataTable()

        Dim strSysDate As String

        Dim preDHDR As PreparedQuery = Nothing
        Dim strSql As New StringBuilder()

        ' One date value serves all four validity tests below, so both tables are checked against
        ' the same instant. It is appended unquoted, so the apl_stt_ymd and apl_tmt_ymd columns
        ' are compared with it as the value itself rather than as a quoted string.
        strSysDate = SqlHelper.ConvertSqlDataToLng()

        strSql.Append(" SELECT                                                  ")
        strSql.Append("T070MemberBchShpLnkageDic.com_member_id  ")
        strSql.Append(",T070MemberBchShpLnkageDic.com_pc_id")
        ' Trailing spaces are stripped from the returned user id, and the alias keeps the column
        ' name login_user_id for callers that read the result by name.
        strSql.Append(",RTRIM(T070MemberBchShpLnkageDic.login_user_id) as login_user_id ")
        strSql.Append(",T070MemberBchShpLnkageDic.lin_shop_cop_cd")
        strSql.Append(",T070MemberBchShpLnkageDic.lin_shop_cd")
        strSql.Append(",T070MemberBchShpLnkageDic.apl_stt_ymd")
        strSql.Append(",T070MemberBchShpLnkageDic.apl_tmt_ymd")
        strSql.Append(",T070MemberBchShpLnkageDic.lin_shop_print_xst")
        strSql.Append(",T070MemberBchShpLnkageDic.lin_shop_nm")
        strSql.Append(",T070MemberBchShpLnkageDic.biz32_a")
        strSql.Append(",T070MemberBchShpLnkageDic.biz32_b")
        strSql.Append(",T070MemberBchShpLnkageDic.biz32_c")
        strSql.Append(",T070MemberBchShpLnkageDic.biz32_d")
        strSql.Append(",T070MemberBchShpLnkageDic.biz32_e")
        strSql.Append(",T070MemberBchShpLnkageDic.saki_zip")
        strSql.Append(",T070MemberBchShpLnkageDic.saki_adr1")
        strSql.Append(",T070MemberBchShpLnkageDic.saki_adr2")
        strSql.Append(",T070MemberBchShpLnkageDic.saki_adr3")
        strSql.Append(",T070MemberBchShpLnkageDic.saki_nm1")
        strSql.Append(",T070MemberBchShpLnkageDic.saki_nm2")
        strSql.Append(",T070MemberBchShpLnkageDic.saki_keisho_kbn")
        strSql.Append(",T070MemberBchShpLnkageDic.saki_tel")
        strSql.Append(",T070MemberBchShpLnkageDic.toroku_ymd")
        strSql.Append(",T070MemberBchShpLnkageDic.koshin_ymd")
        strSql.Append(",T070MemberBchShpLnkageDic.koshin_login_group_id")
        strSql.Append(",T070MemberBchShpLnkageDic.koshin_login_user_id")
        strSql.Append(" FROM T070MemberBchShpLnkageDic                                    ")
        ' The join needs user, member and PC to match. A linkage row with no login record in
        ' T070MemberLinDic is therefore never returned, even if the linkage row itself is valid.
        strSql.Append(" INNER JOIN T070MemberLinDic on T070MemberLinDic.login_user_id = T070MemberBchShpLnkageDic.login_user_id")
        strSql.Append(" AND T070MemberBchShpLnkageDic.com_member_id =T070MemberLinDic.com_member_id ")
        strSql.Append(" AND T070MemberBchShpLnkageDic.com_pc_id =T070MemberLinDic.com_pc_id ")
        ' The always-true condition lets every following filter begin with AND, including the
        ' first one.
        strSql.Append(" WHERE 1=1                                               ")

        ' RTRIM is applied to the stored id before comparison, so a stored value padded with
        ' trailing spaces still equals the unpadded argument.
        strSql.Append("AND RTRIM(T070MemberLinDic.login_user_id) = " & SqlHelper.GetSqlCharForString(strLoginUserID))
        strSql.Append(" AND T070MemberLinDic.com_member_id = " & SqlHelper.GetSqlCharForString(strComMemberID))
        strSql.Append(" AND T070MemberLinDic.com_pc_id = " & SqlHelper.GetSqlCharForString(strComPcID))
        ' The window is inclusive at both ends. A login record whose start or end date equals
        ' today still qualifies.
        strSql.Append(" AND T070MemberLinDic.apl_stt_ymd <=" & strSysDate)
        strSql.Append(" AND T070MemberLinDic.APL_TMT_YMD >= " & strSysDate & "")
        ' These repeat the member and PC keys on the linkage table, which the join already equates
        ' to T070MemberLinDic.
        strSql.Append(" AND T070MemberBchShpLnkageDic.com_member_id = " & SqlHelper.GetSqlCharForString(strComMemberID))
        strSql.Append(" AND T070MemberBchShpLnkageDic.com_pc_id = " & SqlHelper.GetSqlCharForString(strComPcID))
        ' The linkage row needs its own validity window to cover today, independent of the login
        ' record's window.
        strSql.Append(" AND T070MemberBchShpLnkageDic.apl_stt_ymd <=" & strSysDate)
        strSql.Append(" AND T070MemberBchShpLnkageDic.APL_TMT_YMD >= " & strSysDate & "")

        Try
            ' Unlike the staging writer, this uses the shared DataAccess instance instead of one
            ' passed in by the caller.
            preDHDR = DataAccess.GetInstance.CreatePreparedQuery(strSql.ToString)
            preDHDR.Fill(dataTable)

        Catch ex As Exception
            Throw ex
        Finally
            ' The null test covers the case where CreatePreparedQuery throws before anything is
            ' assigned.
            If Not preDHDR Is Nothing Then
                preDHDR.Dispose()
            End If

        End Try
        Return dataTable
    End Function
End Class
