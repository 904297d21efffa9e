''' <summary>
''' Reads the rows of table T070DpcPlnTrxHer_3 for one member ID and PC ID, keeping only rows whose
''' del_kbn is '0', and returns them as a DataTable. The group and user filters are added only when
''' their arguments are non-empty. Every argument is passed through SqlHelper.GetSqlCharForString
''' before it is joined into the SQL text. The query runs on the shared DataAccess instance and is
''' disposed afterwards.
''' </summary>
Public Class DpcPlanTrxHistoryEntity
    Inherits jp.pelrora.LabelPrintClient.Z01I01V01.Entity.T070DpcPlnTrxHer
    'strcom_pc_id = ログオンしたPCID 
    Public Function GetDpcPlnTrxHerData _
                    (ByVal strComMemberID As String _
                    , ByVal strComPcID As String _
                    , ByVal strLoginGroupID As String _
                    , ByVal strLoginUserID As String) As DataTable

        Dim drTarget As DataRow = Nothing
        Dim dt As New DataTable()
        'SQLを格納するStringBuilderのインスタンスを生成
        Dim sql As New Text.StringBuilder
        Dim query As Byd.Connection.PreparedQuery = Nothing


        sql.AppendLine(" SELECT                                                  ")
        sql.AppendLine("com_member_id  ")
        sql.AppendLine(",com_pc_id")
        sql.AppendLine(",RTRIM(T070DpcPlnTrxHer_3.login_group_id) as login_group_id ")
        sql.AppendLine(",RTRIM(T070DpcPlnTrxHer_3.login_user_id) as login_user_id ")
        sql.AppendLine(" FROM T070DpcPlnTrxHer_3                                   ")
        ' WHERE 1=1 lets every following condition begin with AND, whichever optional filters are
        ' added.
        sql.AppendLine(" WHERE 1=1                                               ")

        sql.AppendLine(" AND com_pc_id = " & Z01I01V01.Utility.SqlHelper.GetSqlCharForString(strComPcID))
        sql.AppendLine(" AND com_member_id = " & Z01I01V01.Utility.SqlHelper.GetSqlCharForString(strComMemberID))

        ' An empty string skips this filter. The argument must not be Nothing, because .Length
        ' would then throw.
        If strLoginGroupID.Length > 0 Then
            sql.Append("AND RTRIM(login_group_id) = " & Z01I01V01.Utility.SqlHelper.GetSqlCharForString(strLoginGroupID))
        End If

        If strLoginUserID.Length > 0 Then
            ' The previous condition is added with Append and no line break, so this leading space
            ' keeps the two conditions apart.
            sql.Append(" AND RTRIM(login_user_id) = " & Z01I01V01.Utility.SqlHelper.GetSqlCharForString(strLoginUserID))
        End If

        sql.AppendLine(" AND del_kbn = '0'")

        Try

            query = Byd.Connection.DataAccess.GetInstance.CreatePreparedQuery(sql.ToString())
            query.Fill(dt)

        Catch ex As Exception
            Throw ex
        Finally
            ' This runs whether Fill succeeded or threw, so the prepared query is released in both
            ' cases.
            If query IsNot Nothing Then
                query.Dispose()
            End If
        End Try

        GetDpcPlnTrxHerData = dt
    End Function

End Class
