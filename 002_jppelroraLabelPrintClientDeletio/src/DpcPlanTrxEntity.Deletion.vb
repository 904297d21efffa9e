' Soft-deletes, restores and hard-deletes plan transaction rows identified by kanri_no in the
' T070DpcPlnTrxHer tables, scoped to the current member and login group. LogicDelete issues one
' UPDATE on the _3 table that flips del_kbn, and Recover reuses it with the recover flag set.
' PhysicalDelete first checks with CheckDeleteData, in start mode 0, whether deletion is allowed.
' It then resolves one kanri_no or the list from GetSyuyakuData into a single SQL IN-list and
' hands it to a private overload once per table. Every statement is built as text with
' SqlHelper.GetSqlCharForString, run through a PreparedQuery that is disposed in Finally, and any
' exception is rethrown.
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Entity
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Utility
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Configuration

Partial Public Class DpcPlanTrxEntity
    Inherits DpcPlanTrxHeader

    '==========================
    '論理削除-T070_3
    '==========================
    Public Sub LogicDelete(ByVal kanri_no As String _
                         , ByVal dAccess As Byd.Connection.DataAccess _
                         , ByVal argStartMode As Integer _
                         , Optional ByVal argSyuyaku As String = "" _
                         , Optional ByVal argRecover As Boolean = False)
        Dim sb As New System.Text.StringBuilder
        Dim query As Byd.Connection.PreparedQuery = Nothing
        sb.AppendLine(" UPDATE T070DpcPlnTrxHer_3 ")
        If argRecover Then
            '最後に遵守したデータを起動した場合必ず最後の一件になっているため系列連携送信ＹＭＤ項目はクリアしない。
            sb.AppendLine(" SET del_kbn = '0' ")
        Else
            ' Deletion sets del_kbn to '1'; only start mode 0 also nulls saki_renkeisoshin_ymd,
            ' which later stops CheckDeleteData's receiver branch from matching that row.
            sb.AppendLine(" SET del_kbn = '1' ")

            If argStartMode = 0 Then
                '製品起動の場合、系列連携送信ＹＭＤ項目をクリアする。
                sb.AppendLine(" ,saki_renkeisoshin_ymd = NULL ")
            End If

        End If
        ' WHERE 1=1 lets every following condition be appended uniformly with a leading AND.
        sb.AppendLine(" WHERE 1=1 ")
        sb.AppendLine(" AND com_member_id = " & SqlHelper.GetSqlCharForString(SystemContext.ComMemberID))
        sb.AppendLine(" AND login_group_id = " & SqlHelper.GetSqlCharForString(SystemContext.LoginGroupID))

        ' A blank or whitespace-only argSyuyaku targets just the given kanri_no.
        If argSyuyaku.Trim.Equals(String.Empty) Then
            '修約無の場合
            sb.AppendLine(" AND kanri_no = " & SqlHelper.GetSqlCharForString(kanri_no))
        Else
            '修約有の場合
            Dim sakujoFlg As String
            ' The flag handed to GetSyuyakuData follows the operation: "1" when recovering, "0"
            ' when deleting.
            If argRecover Then
                sakujoFlg = "1"
            Else
                sakujoFlg = "0"
            End If
            Dim dt As System.Data.DataTable = GetSyuyakuData("", argSyuyaku, sakujoFlg, argStartMode)
            If dt.Rows.Count > 0 Then
                Dim kanri_nos As String = String.Empty
                Dim Kanma As String = String.Empty
                ' Builds a comma-separated list of formatted values; Kanma is empty before the
                ' first item, so rows v1, v2, v3 give "v1,v2,v3" with no leading comma.
                For index As Integer = 0 To dt.Rows.Count - 1
                    kanri_nos &= Kanma & _
                                 SqlHelper.GetSqlCharForString(Byd.Connection.DBHelper.GetString(dt.Rows(index)("kanri_no")))
                    Kanma = ","
                Next
                sb.AppendLine(" AND kanri_no in (" & kanri_nos & ")")
            Else
                ' When GetSyuyakuData returns no rows, the update falls back to the single
                ' kanri_no passed in.
                sb.AppendLine(" AND kanri_no = " & SqlHelper.GetSqlCharForString(kanri_no))
            End If
        End If

        ' Only a recover in start mode 0 adds this guard: a _3 row is restored only if a _2 row
        ' matches it on all seven key columns and that _2 row's saki_com_member_id is null or
        ' differs from the current member.
        If argRecover AndAlso argStartMode = 0 Then
            '復元処理の場合データ復元処理を行う前に最後に遵守したデータを削除していると再度この処理まで来る場合があるため
            '_2存在チェックを行う
            sb.AppendLine(" AND EXISTS(SELECT T070DpcPlnTrxHer_2.kanri_no FROM T070DpcPlnTrxHer_2 ")
            sb.AppendLine(" WHERE T070DpcPlnTrxHer_2.com_member_id  = T070DpcPlnTrxHer_3.com_member_id ")
            sb.AppendLine(" AND   T070DpcPlnTrxHer_2.com_pc_id      = T070DpcPlnTrxHer_3.com_pc_id ")
            sb.AppendLine(" AND   T070DpcPlnTrxHer_2.login_group_id = T070DpcPlnTrxHer_3.login_group_id ")
            sb.AppendLine(" AND   T070DpcPlnTrxHer_2.login_user_id  = T070DpcPlnTrxHer_3.login_user_id  ")
            sb.AppendLine(" AND   T070DpcPlnTrxHer_2.kanri_no       = T070DpcPlnTrxHer_3.kanri_no       ")
            sb.AppendLine(" AND   T070DpcPlnTrxHer_2.meisai_no      = T070DpcPlnTrxHer_3.meisai_no      ")
            sb.AppendLine(" AND   T070DpcPlnTrxHer_2.meisai_eda_no  = T070DpcPlnTrxHer_3.meisai_eda_no  ")
            '送り元の場合
            sb.AppendLine(" AND  (T070DpcPlnTrxHer_2.saki_com_member_id IS NULL ")
            '送り先の場合
            '送り先の場合は予定を削除しても良い場合のみ処理実行
            '◎ 最後に遵守したデータのチェック ◎
            sb.AppendLine(" OR    T070DpcPlnTrxHer_2.saki_com_member_id <> " & SqlHelper.GetSqlCharForString(SystemContext.ComMemberID) & ")) ")
        End If

        Try
            query = dAccess.CreatePreparedQuery(sb.ToString)
            query.ExecuteNoQuery()

        Catch ex As Exception
            Throw ex
        Finally
            ' query starts as Nothing, so Dispose is skipped if CreatePreparedQuery itself threw,
            ' and it still runs when execution fails.
            If Not query Is Nothing Then
                query.Dispose()
            End If
        End Try

    End Sub

    '==================================
    '復元
    '==================================
    Public Sub Recover(ByVal kanri_no As String _
                     , ByVal dAccess As Byd.Connection.DataAccess _
                     , ByVal argStartMode As Integer _
                     , Optional ByVal argSyuyaku As String = "")
        ' Restoring is the same UPDATE as LogicDelete with argRecover True, which writes del_kbn
        ' '0' and adds the _2 existence guard in mode 0.
        LogicDelete(kanri_no, dAccess, argStartMode, argSyuyaku, True)
    End Sub

    '==================================
    '物理削除
    '==================================
    Public Sub PhysicalDelete(ByVal kanri_no As String _
                            , ByVal dAccess As Byd.Connection.DataAccess _
                            , ByVal argStartMode As Integer _
                            , Optional ByVal argSyuyaku As String = "")

        ' Only start mode 0 runs the check; when CheckDeleteData finds no qualifying row, nothing
        ' is deleted from any table.
        If argStartMode = 0 AndAlso CheckDeleteData(kanri_no, dAccess) = False Then
            '最後に遵守したデータではあるが遵守削除をキャンセルされた場合
            Exit Sub
        End If

        ' By default the IN-list holds just this one formatted kanri_no.
        Dim sqlINKanri_no As String = SqlHelper.GetSqlCharForString(kanri_no)

        If Not argSyuyaku.Trim.Equals(String.Empty) Then
            '修約有の場合
            Dim dt As System.Data.DataTable = GetSyuyakuData("", argSyuyaku, "1", argStartMode)
            If dt.Rows.Count > 0 Then
                Dim kanri_nos As String = String.Empty
                Dim Kanma As String = String.Empty
                For index As Integer = 0 To dt.Rows.Count - 1
                    kanri_nos &= Kanma & _
                                 SqlHelper.GetSqlCharForString(Byd.Connection.DBHelper.GetString(dt.Rows(index)("kanri_no")))
                    Kanma = ","
                Next

                ' Replaces the single value only when rows were found; otherwise the original
                ' kanri_no stays.
                sqlINKanri_no = kanri_nos
            End If
        End If

        ' Each table gets its own DELETE in this order, _1, _2, _3, then BDw; an exception in a
        ' later call propagates after the earlier DELETEs have already been issued.
        PhysicalDelete("T070DpcPlnTrxHer_1", sqlINKanri_no, dAccess)
        PhysicalDelete("T070DpcPlnTrxHer_2", sqlINKanri_no, dAccess)
        PhysicalDelete("T070DpcPlnTrxHer_3", sqlINKanri_no, dAccess)

        '削除
        PhysicalDelete("T070DpcPlnTrxBDw", sqlINKanri_no, dAccess)

    End Sub

    '送り元の場合削除してもよい場合は送り元、送り先の場合削除してもよいのは最後に遵守した場合のみ
    Private Function CheckDeleteData(ByVal kanri_no As String _
                                   , ByVal dAccess As Byd.Connection.DataAccess) As Boolean
        Dim sb As New System.Text.StringBuilder
        Dim query As Byd.Connection.PreparedQuery = Nothing
        Dim result As Boolean = False
        ' Counts the joined _2/_3 rows that qualify; any count above zero allows the physical
        ' delete.
        sb.AppendLine(" SELECT COUNT(1) ")
        sb.AppendLine(" FROM (T070DpcPlnTrxHer_2")
        sb.AppendLine("   INNER JOIN T070DpcPlnTrxHer_3 ON( ")
        sb.AppendLine("       T070DpcPlnTrxHer_2.com_member_id  = T070DpcPlnTrxHer_3.com_member_id  ")
        sb.AppendLine("   AND T070DpcPlnTrxHer_2.com_pc_id      = T070DpcPlnTrxHer_3.com_pc_id      ")
        sb.AppendLine("   AND T070DpcPlnTrxHer_2.login_group_id = T070DpcPlnTrxHer_3.login_group_id ")
        sb.AppendLine("   AND T070DpcPlnTrxHer_2.login_user_id  = T070DpcPlnTrxHer_3.login_user_id  ")
        sb.AppendLine("   AND T070DpcPlnTrxHer_2.kanri_no       = T070DpcPlnTrxHer_3.kanri_no       ")
        sb.AppendLine("   AND T070DpcPlnTrxHer_2.meisai_no      = T070DpcPlnTrxHer_3.meisai_no      ")
        sb.AppendLine("   AND T070DpcPlnTrxHer_2.meisai_eda_no  = T070DpcPlnTrxHer_3.meisai_eda_no  ")
        sb.AppendLine("   )) ")
        ' Rows are matched on kanri_no alone, with _2 and _3 paired across the seven key columns.
        sb.AppendLine(" WHERE T070DpcPlnTrxHer_2.kanri_no = " & SqlHelper.GetSqlCharForString(kanri_no))
        '送り元の場合削除してもよい場合は送り元、送り先の場合削除してもよいのは最後に遵守した場合のみ
        '送り先の場合は予定を削除しても良い場合のみ処理実行
        '◎ 最後に遵守したデータのチェック ◎
        sb.AppendLine(" AND  (T070DpcPlnTrxHer_2.saki_com_member_id IS NULL ")
        ' A receiver row counts only while _3.saki_renkeisoshin_ymd is still set. If LogicDelete
        ' in mode 0 has nulled it and every _2 row names the current member, the count is 0 and
        ' the result is False.
        sb.AppendLine(" OR    (T070DpcPlnTrxHer_2.saki_com_member_id = " & SqlHelper.GetSqlCharForString(SystemContext.ComMemberID))
        sb.AppendLine("   AND  T070DpcPlnTrxHer_3.saki_renkeisoshin_ymd IS NOT NULL)) ")

        Try
            query = dAccess.CreatePreparedQuery(sb.ToString)

            Dim datarow As DataRow = query.GetFirstRow
            ' The first column of the single row is the count; result stays False unless it is at
            ' least 1.
            If datarow(0) > 0 Then
                result = True
            End If

        Catch ex As Exception
            Throw ex
        Finally
            If Not query Is Nothing Then
                query.Dispose()
            End If
        End Try

        Return result

    End Function

    '専用物理削除処理
    Private Sub PhysicalDelete(ByVal table_nm As String _
                             , ByVal kanri_no As String _
                             , ByVal dAccess As Byd.Connection.DataAccess)
        Dim sb As New System.Text.StringBuilder
        Dim query As Byd.Connection.PreparedQuery = Nothing
        ' kanri_no arrives as an already formatted SQL list, so callers must pass values produced
        ' by GetSqlCharForString, joined by commas.
        sb.AppendLine(" DELETE FROM " & table_nm)
        sb.AppendLine(" WHERE 1=1 ")
        sb.AppendLine(" AND com_member_id = " & SqlHelper.GetSqlCharForString(SystemContext.ComMemberID))
        sb.AppendLine(" AND login_group_id = " & SqlHelper.GetSqlCharForString(SystemContext.LoginGroupID))
        sb.AppendLine(" AND kanri_no in (" & kanri_no & ")")

        Try
            query = dAccess.CreatePreparedQuery(sb.ToString)
            query.ExecuteNoQuery()

        Catch ex As Exception
            Throw ex
        Finally
            If Not query Is Nothing Then
                query.Dispose()
            End If
        End Try


    End Sub

End Class
