' Extends the base tracking-number entity with one query that reads the current member's and PC's
' rows that are still in range, not past their date and not deleted, limited to fixed category
' codes.
Imports Byd
Imports Byd.Connection

Public Class EntT070TsuisekiNo
    Inherits Z01I01V01.Entity.T070TsuisekiNo
    ''' <summary>
    ''' Member and PC ids go into the SQL text as literals via the helper, while the date is bound
    ''' as a parameter; an empty table comes back when nothing matches.
    ''' </summary>
    Public Function GetShiteiWaku() As DataTable
        Dim dtTemp As New DataTable()
        Dim sql As New Text.StringBuilder()
        Dim preparedQuery As PreparedQuery = Nothing
        sql.AppendLine(" SELECT              ")
        sql.AppendLine(" *                   ")
        sql.AppendLine(" FROM                ")
        sql.AppendLine(" T070TsuisekiNo      ")
        sql.AppendLine(" WHERE 1 = 1         ")
        sql.AppendLine(" AND com_member_id = " + jp.pelrora.LabelPrintClient.Z01I01V01.Utility.SqlHelper.GetSqlCharForString(jp.pelrora.LabelPrintClient.Z01I01V01.Configuration.SystemContext.ComMemberID))
        sql.AppendLine(" AND com_pc_id =" + jp.pelrora.LabelPrintClient.Z01I01V01.Utility.SqlHelper.GetSqlCharForString(jp.pelrora.LabelPrintClient.Z01I01V01.Configuration.SystemContext.ComPcID))
        sql.AppendLine(" AND tsuisekino_sbt = '0' ")
        ' Keeps a row while its current number has not passed the upper bound: with an upper bound
        ' of 50, current 50 is kept and 51 is dropped.
        sql.AppendLine(" AND tsuiseki_no_now <= TsuisekiNoTo ")
        sql.AppendLine(" AND conp_ymd >= :conp_ymd ")
        sql.AppendLine(" AND canter_delete_flg = '0' ")
        sql.AppendLine(" AND TsuisekiNoShikibetsuCD = '2' ")
        sql.AppendLine(" AND KamotsuShohinCD IN ('101','103','106','107','401','403','406','407') ")
        Try
            Try
                preparedQuery = DataAccess.GetInstance().CreatePreparedQuery(sql.ToString())
                ' The yyyyMMdd text sorts in date order, so the comparison keeps rows dated today
                ' or later.
                preparedQuery.SetString("conp_ymd", Now.ToString("yyyyMMdd"))
                preparedQuery.Fill(dtTemp)
                Return dtTemp
            Catch ex As Exception
                Throw ex
            End Try
        Finally
            ' The query is still Nothing if creation threw, so it is disposed only when it was
            ' actually created.
            If preparedQuery IsNot Nothing Then
                preparedQuery.Dispose()
            End If
        End Try
    End Function
End Class
