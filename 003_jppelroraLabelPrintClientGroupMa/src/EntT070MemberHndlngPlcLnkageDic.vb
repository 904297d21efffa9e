' Queries T070MemberHndlngPlcLnkageDic in two ways: it fetches the linkage rows owned by one
' member, PC and login user, and it counts the rows that point at a given member, PC and user
' through the syu_ columns. Both methods build SQL text by concatenation and take the date from
' SqlHelper.ConvertSqlDataToLng as the reference for the inclusive apl_stt_ymd to apl_tmt_ymd
' validity window. They run the text through a PreparedQuery from the shared DataAccess instance
' and dispose it in Finally.
Imports System.Text
Imports Byd.Connection
Imports jp.pelrora.LabelPrintClient.Z01I01V01
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Configuration
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Utility
Public Class EntT070MemberHndlngPlcLnkageDic
    Inherits Entity.T070MemberHndlngPlcLnkageDic
    ''' <summary>
    ''' Get Member Handling Place Linkage Data
    ''' </summary>
    Public Function GetMemberHndlngPlcLnkageData(ByVal strComMemberID As String, ByVal strComPcID As String, ByVal strLoginUserID As String) As DataTable
        Dim dtMemberHndlngPlcLnkage As New DataTable
        Dim DR As DataRow = Nothing
        Dim pQuery As PreparedQuery = Nothing
        Dim sql As New StringBuilder
        ' One reference value feeds all four window checks. The bounds are inclusive, so a row
        ' with apl_stt_ymd 10 and apl_tmt_ymd 20 matches a reference of 10, 15 or 20 but not 21.
        Dim strDate As String = SqlHelper.ConvertSqlDataToLng
        sql.Append(" SELECT                                                  ")
        sql.Append("T070MemberHndlngPlcLnkageDic.com_member_id  ")
        sql.Append(",T070MemberHndlngPlcLnkageDic.com_pc_id  ")
        sql.Append(",T070MemberHndlngPlcLnkageDic.login_user_id  ")
        sql.Append(",T070MemberHndlngPlcLnkageDic.syu_com_member_id  ")
        sql.Append(",T070MemberHndlngPlcLnkageDic.syu_com_pc_id  ")
        sql.Append(",T070MemberHndlngPlcLnkageDic.syu_login_user_id  ")
        sql.Append(",T070MemberHndlngPlcLnkageDic.apl_stt_ymd  ")
        sql.Append(",T070MemberHndlngPlcLnkageDic.apl_tmt_ymd  ")
        sql.Append(",T070MemberHndlngPlcLnkageDic.toroku_ymd  ")
        sql.Append(",T070MemberHndlngPlcLnkageDic.koshin_ymd  ")
        sql.Append(",T070MemberHndlngPlcLnkageDic.koshin_login_group_id  ")
        sql.Append(",T070MemberHndlngPlcLnkageDic.koshin_login_user_id  ")
        sql.Append(" FROM T070MemberHndlngPlcLnkageDic                                        ")
        ' The inner join returns linkage rows only when the owner also exists in T070MemberLinDic.
        ' RTRIM on both sides lets trailing blanks differ between the two login_user_id columns.
        sql.Append(" INNER JOIN T070MemberLinDic                                        ")
        sql.Append(" ON RTRIM(T070MemberHndlngPlcLnkageDic.login_user_id) =RTRIM(T070MemberLinDic.login_user_id) ")
        sql.Append(" AND T070MemberHndlngPlcLnkageDic.com_member_id =T070MemberLinDic.com_member_id ")
        sql.Append(" AND T070MemberHndlngPlcLnkageDic.com_pc_id =T070MemberLinDic.com_pc_id ")
        sql.Append(" WHERE 1=1                                               ")
        sql.Append(" AND T070MemberHndlngPlcLnkageDic.apl_stt_ymd <=" & strDate & "")
        sql.Append(" AND T070MemberHndlngPlcLnkageDic.apl_tmt_ymd >=" & strDate & "")
        ' Both tables are filtered on member and PC, and both validity windows are checked. A
        ' linkage row therefore comes back only while its owning T070MemberLinDic row is also in
        ' effect.
        sql.Append(" AND T070MemberLinDic.com_member_id = " & SqlHelper.GetSqlCharForString(strComMemberID))
        sql.Append(" AND T070MemberLinDic.com_pc_id = " & SqlHelper.GetSqlCharForString(strComPcID))
        sql.Append(" AND T070MemberHndlngPlcLnkageDic.com_member_id = " & SqlHelper.GetSqlCharForString(strComMemberID))
        sql.Append(" AND T070MemberHndlngPlcLnkageDic.com_pc_id = " & SqlHelper.GetSqlCharForString(strComPcID))
        ' Only the stored column is trimmed, so a strLoginUserID with trailing blanks matches no
        ' row.
        sql.Append(" AND RTRIM(T070MemberHndlngPlcLnkageDic.login_user_id) = " & SqlHelper.GetSqlCharForString(strLoginUserID))
        sql.Append(" AND T070MemberLinDic.apl_stt_ymd <=" & strDate & "")
        sql.Append(" AND T070MemberLinDic.apl_tmt_ymd >=" & strDate & "")
        ' When nothing matches, the result is an empty DataTable, not Nothing.
        sql.Append(" ORDER BY T070MemberHndlngPlcLnkageDic.ScrLstDspOrdNum ")
        Try
            pQuery = DataAccess.GetInstance.CreatePreparedQuery(sql.ToString)
            pQuery.Fill(dtMemberHndlngPlcLnkage)
        Catch ex As Exception
            Throw (ex)
        Finally
            ' The Nothing check matters when CreatePreparedQuery itself throws and pQuery was
            ' never assigned.
            If pQuery IsNot Nothing Then pQuery.Dispose()
        End Try
        Return dtMemberHndlngPlcLnkage
    End Function

    ''' <summary>
    ''' Check Saki User
    ''' </summary>
    Public Function CheckSakiUser(ByVal strComMemberID As String, ByVal strComPcID As String, ByVal strLoginUserID As String) As Boolean
        Dim bolExisted As Boolean = False
        Dim pQuery As PreparedQuery = Nothing
        Dim sql As New StringBuilder
        Try
            Dim dtUser As New DataTable
            Dim strDate As String = SqlHelper.ConvertSqlDataToLng
            ' COUNT without GROUP BY yields exactly one row, which is read back as column ct.
            sql.Append(" SELECT COUNT(1) AS ct FROM T070MemberHndlngPlcLnkageDic")
            sql.Append(" WHERE 1=1 ")
            sql.Append(" AND apl_stt_ymd <=" & strDate & "")
            sql.Append(" AND apl_tmt_ymd >=" & strDate & "")
            ' The match is on the syu_ columns, so this asks whether the user is the target of
            ' some in-window linkage row, not its owner. Unlike the fetch above, syu_login_user_id
            ' is compared without RTRIM.
            sql.Append(" AND syu_com_member_id = " & SqlHelper.GetSqlCharForString(strComMemberID))
            sql.Append(" AND syu_com_pc_id = " & SqlHelper.GetSqlCharForString(strComPcID))
            sql.Append(" AND syu_login_user_id = " & SqlHelper.GetSqlCharForString(strLoginUserID))
            pQuery = DataAccess.GetInstance.CreatePreparedQuery(sql.ToString)
            pQuery.Fill(dtUser)
            ' A missing row, or a null count with its fallback of 0, gives False. A count of 0
            ' gives False and a count of 2 gives True.
            If dtUser.Rows.Count > 0 Then
                If Core.ReplaceNullValueAsInteger(dtUser.Rows(0)("ct"), 0) > 0 Then
                    bolExisted = True
                End If
            End If
        Catch ex As Exception
            Throw (ex)
        Finally
            If pQuery IsNot Nothing Then pQuery.Dispose()
        End Try
        Return bolExisted
    End Function
End Class
