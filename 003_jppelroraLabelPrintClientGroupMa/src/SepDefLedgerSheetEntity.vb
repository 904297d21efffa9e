' Copies and re-keys rows of the T070SepDefLdgShtMstBDw definition table, building every SELECT,
' INSERT and DELETE as SQL text with values from SqlHelper.GetSqlCharForString.
' GetSepDefLdgShtMstBDwById reads the rows whose four key columns are all '0', and
' SetSepDefLdgShtMstBDwById inserts a copy of each under the current SystemContext member and PC
' for a given user. GetSepDefLdgShtMstBDw reads one user's rows under one login group, and
' SetSepDefLdgShtMstBDw rewrites them under a new group in a fixed order: select, delete all of
' that user's rows, then re-insert. Each method gets its DataAccess from the caller and disposes
' each PreparedQuery it creates.
Imports Byd.Connection
Imports System.Text
Imports JBaseEntity=jp.pelrora.LabelPrintClient.Z01I01V01.Entity
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Utility
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Configuration

''' <summary>
''' Adds the query and copy methods to the inherited record type; the class itself declares no
''' fields, so every method works only from its arguments, SystemContext and the database.
''' </summary>
Public Class SepDefLedgerSheetEntity
    Inherits JBaseEntity.SepDefLedgerSheetRecord

#Region "SepDefLedgerSheetEntity"
    ''' <summary>
    ''' Returns the rows whose member, PC, group and user columns all equal '0', with all 28 columns
    ''' in the same order that the INSERT statements below list them.
    ''' </summary>
    Public Function GetSepDefLdgShtMstBDwById(ByVal dAccess As DataAccess) As DataTable
        Dim dt As DataTable = New DataTable
        Dim dr As DataRow = Nothing
        Dim sb As StringBuilder = New StringBuilder
        Dim pq As PreparedQuery = Nothing

        sb.AppendLine(" SELECT                         ")
        sb.AppendLine("    T070SepDefLdgShtMstBDw.com_member_id  ")
        sb.AppendLine("   ,T070SepDefLdgShtMstBDw.com_pc_id  ")
        sb.AppendLine("   ,T070SepDefLdgShtMstBDw.login_group_id  ")
        sb.AppendLine("   ,T070SepDefLdgShtMstBDw.login_user_id  ")
        sb.AppendLine("   ,T070SepDefLdgShtMstBDw.comreport_no  ")
        sb.AppendLine("   ,T070SepDefLdgShtMstBDw.comprint_eda_no  ")
        sb.AppendLine("   ,T070SepDefLdgShtMstBDw.group_no  ")
        sb.AppendLine("   ,T070SepDefLdgShtMstBDw.group_eda_no  ")
        sb.AppendLine("   ,T070SepDefLdgShtMstBDw.edit_kbn  ")
        sb.AppendLine("   ,T070SepDefLdgShtMstBDw.datafield  ")
        sb.AppendLine("   ,T070SepDefLdgShtMstBDw.item_map_nm01  ")
        sb.AppendLine("   ,T070SepDefLdgShtMstBDw.item_leteral01  ")
        sb.AppendLine("   ,T070SepDefLdgShtMstBDw.break_kbn01  ")
        sb.AppendLine("   ,T070SepDefLdgShtMstBDw.item_map_nm02  ")
        sb.AppendLine("   ,T070SepDefLdgShtMstBDw.item_leteral02  ")
        sb.AppendLine("   ,T070SepDefLdgShtMstBDw.break_kbn02  ")
        sb.AppendLine("   ,T070SepDefLdgShtMstBDw.item_map_nm03  ")
        sb.AppendLine("   ,T070SepDefLdgShtMstBDw.item_leteral03  ")
        sb.AppendLine("   ,T070SepDefLdgShtMstBDw.break_kbn03  ")
        sb.AppendLine("   ,T070SepDefLdgShtMstBDw.item_map_nm04  ")
        sb.AppendLine("   ,T070SepDefLdgShtMstBDw.item_leteral04  ")
        sb.AppendLine("   ,T070SepDefLdgShtMstBDw.font_nm  ")
        sb.AppendLine("   ,T070SepDefLdgShtMstBDw.font_size  ")
        sb.AppendLine("   ,T070SepDefLdgShtMstBDw.bold_kbn  ")
        sb.AppendLine("   ,T070SepDefLdgShtMstBDw.underline_kbn  ")
        sb.AppendLine("   ,T070SepDefLdgShtMstBDw.italic_kbn  ")
        sb.AppendLine("   ,T070SepDefLdgShtMstBDw.ins_ymd  ")
        sb.AppendLine("   ,T070SepDefLdgShtMstBDw.upd_ymd  ")
        sb.AppendLine(" FROM T070SepDefLdgShtMstBDw")
        ' WHERE 1=1 lets every real condition after it start with AND.
        sb.AppendLine(" WHERE 1=1  ")
        ' These four conditions are fixed literals, not parameters, so the result is the same for
        ' every caller and every user.
        sb.AppendLine(" AND T070SepDefLdgShtMstBDw.com_member_id = '0'")
        sb.AppendLine(" AND T070SepDefLdgShtMstBDw.com_pc_id = '0'")
        sb.AppendLine(" AND T070SepDefLdgShtMstBDw.login_group_id = '0'")
        sb.AppendLine(" AND T070SepDefLdgShtMstBDw.login_user_id = '0'")

        Try
            ' The query is built once and filled into dt; when no row matches, the table still has
            ' its columns and no rows, which callers test with Rows.Count.
            pq = dAccess.CreatePreparedQuery(sb.ToString)
            pq.Fill(dt)
        Catch ex As Exception
            Throw ex
        Finally
            ' pq is Nothing if CreatePreparedQuery itself threw, so the check keeps the Finally
            ' block from failing on a null reference.
            If Not pq Is Nothing Then
                pq.Dispose()
            End If
        End Try

        Return dt
    End Function

    ''' <summary>
    ''' Copies each '0'-keyed row into a new row for argUserId under the current SystemContext
    ''' member and PC. Unlike SetSepDefLdgShtMstBDw, no rows are deleted first.
    ''' </summary>
    Public Sub SetSepDefLdgShtMstBDwById(ByVal argUserId As String, ByVal dAccess As DataAccess)
        Dim dt As DataTable = New DataTable
        Dim dr As DataRow = Nothing
        Dim dtTemp As DataTable = Nothing
        Dim sb As StringBuilder = New StringBuilder
        Dim pq As PreparedQuery = Nothing

        ' The source rows are read in full into memory before any insert runs.
        dtTemp = GetSepDefLdgShtMstBDwById(dAccess)

        ' With no source rows there is nothing to copy, so the method returns before opening any
        ' query.
        If dtTemp.Rows.Count = 0 Then
            Return
        End If

        Try
            ' One INSERT statement is built and executed per source row, so n source rows give n
            ' separate database calls.
            For Each dr In dtTemp.Rows
                ' A fresh builder per row keeps the previous row's statement text out of the next
                ' one.
                sb = New StringBuilder

                sb.AppendLine(" INSERT INTO T070SepDefLdgShtMstBDw                        ")
                sb.AppendLine("  (com_member_id  ")
                sb.AppendLine("  ,com_pc_id  ")
                sb.AppendLine("  ,login_group_id  ")
                sb.AppendLine("  ,login_user_id  ")
                sb.AppendLine("  ,comreport_no  ")
                sb.AppendLine("  ,comprint_eda_no  ")
                sb.AppendLine("  ,group_no  ")
                sb.AppendLine("  ,group_eda_no  ")
                sb.AppendLine("  ,edit_kbn  ")
                sb.AppendLine("  ,datafield  ")
                sb.AppendLine("  ,item_map_nm01  ")
                sb.AppendLine("  ,item_leteral01  ")
                sb.AppendLine("  ,break_kbn01  ")
                sb.AppendLine("  ,item_map_nm02  ")
                sb.AppendLine("  ,item_leteral02  ")
                sb.AppendLine("  ,break_kbn02  ")
                sb.AppendLine("  ,item_map_nm03  ")
                sb.AppendLine("  ,item_leteral03  ")
                sb.AppendLine("  ,break_kbn03  ")
                sb.AppendLine("  ,item_map_nm04  ")
                sb.AppendLine("  ,item_leteral04  ")
                sb.AppendLine("  ,font_nm  ")
                sb.AppendLine("  ,font_size  ")
                sb.AppendLine("  ,bold_kbn  ")
                sb.AppendLine("  ,underline_kbn  ")
                sb.AppendLine("  ,italic_kbn  ")
                sb.AppendLine("  ,ins_ymd  ")
                sb.AppendLine("  ,upd_ymd  ")
                sb.AppendLine("  )VALUES(   ")

                ' The member and PC keys come from SystemContext, not from the source row, so the
                ' copies land under whichever member and PC the running client is set to.
                sb.AppendLine(SqlHelper.GetSqlCharForString(SystemContext.ComMemberID))
                sb.AppendLine("," & SqlHelper.GetSqlCharForString(SystemContext.ComPcID))
                ' The group column of each copy is a single space, and a group match of this kind
                ' later reaches only these rows through the RTRIM comparison in
                ' GetSepDefLdgShtMstBDw.
                sb.AppendLine("," & SqlHelper.GetSqlCharForString(Space(1)))
                ' The user key is the only identity value supplied by the caller; everything from
                ' comreport_no onward is copied from the source row.
                sb.AppendLine("," & SqlHelper.GetSqlCharForString(argUserId))
                sb.AppendLine("," & SqlHelper.GetSqlCharForString(dr.Item("comreport_no")))
                ' comprint_eda_no, group_eda_no and font_size go through the two-flag overload of
                ' GetSqlCharForString, while every other copied column uses the one-argument form.
                sb.AppendLine("," & SqlHelper.GetSqlCharForString(dr.Item("comprint_eda_no"), True, True))
                sb.AppendLine("," & SqlHelper.GetSqlCharForString(dr.Item("group_no")))
                sb.AppendLine("," & SqlHelper.GetSqlCharForString(dr.Item("group_eda_no"), True, True))
                sb.AppendLine("," & SqlHelper.GetSqlCharForString(dr.Item("edit_kbn")))
                sb.AppendLine("," & SqlHelper.GetSqlCharForString(dr.Item("datafield")))
                sb.AppendLine("," & SqlHelper.GetSqlCharForString(dr.Item("item_map_nm01")))
                sb.AppendLine("," & SqlHelper.GetSqlCharForString(dr.Item("item_leteral01")))
                sb.AppendLine("," & SqlHelper.GetSqlCharForString(dr.Item("break_kbn01")))
                sb.AppendLine("," & SqlHelper.GetSqlCharForString(dr.Item("item_map_nm02")))
                sb.AppendLine("," & SqlHelper.GetSqlCharForString(dr.Item("item_leteral02")))
                sb.AppendLine("," & SqlHelper.GetSqlCharForString(dr.Item("break_kbn02")))
                sb.AppendLine("," & SqlHelper.GetSqlCharForString(dr.Item("item_map_nm03")))
                sb.AppendLine("," & SqlHelper.GetSqlCharForString(dr.Item("item_leteral03")))
                sb.AppendLine("," & SqlHelper.GetSqlCharForString(dr.Item("break_kbn03")))
                sb.AppendLine("," & SqlHelper.GetSqlCharForString(dr.Item("item_map_nm04")))
                sb.AppendLine("," & SqlHelper.GetSqlCharForString(dr.Item("item_leteral04")))
                sb.AppendLine("," & SqlHelper.GetSqlCharForString(dr.Item("font_nm")))
                sb.AppendLine("," & SqlHelper.GetSqlCharForString(dr.Item("font_size"), True, True))
                sb.AppendLine("," & SqlHelper.GetSqlCharForString(dr.Item("bold_kbn")))
                sb.AppendLine("," & SqlHelper.GetSqlCharForString(dr.Item("underline_kbn")))
                sb.AppendLine("," & SqlHelper.GetSqlCharForString(dr.Item("italic_kbn")))
                ' Both ins_ymd and upd_ymd are taken from SqlHelper.ConvertSqlDate rather than
                ' from the source row's values, so the copy gets its own timestamps.
                sb.AppendLine("," & SqlHelper.ConvertSqlDate)
                sb.AppendLine("," & SqlHelper.ConvertSqlDate)
                sb.AppendLine("  )   ")

                ' The statement text must match the 28 columns listed above in the same order;
                ' adding a column means adding it to the SELECT, the column list and the value
                ' list together.
                pq = dAccess.CreatePreparedQuery(sb.ToString)

                pq.ExecuteNoQuery()
                ' Disposing and clearing pq after each successful insert means the Finally block
                ' only ever disposes the query whose execution threw.
                pq.Dispose()
                pq = Nothing
            Next
        Catch ex As Exception
            Throw ex
        Finally
            ' If the loop failed partway, the rows inserted before the failure stay in place
            ' unless the caller's DataAccess rolls them back; no transaction is begun here.
            If Not pq Is Nothing Then

                pq.Dispose()
            End If
        End Try
    End Sub


    ''' <summary>
    ''' ログインユーザーIDを基に、（ユーザー毎）差出票定義情報を取得する（EXEC用）
    ''' </summary>
    ''' <param name="argMemberId">メンバーID</param>
    ''' <param name="argPcId">PCID</param>
    ''' <param name="dDataAccess">データアクセスオブジェクト</param>
    ''' <returns>データテーブル（差出票定義情報）</returns>
    Public Function GetSepDefLdgShtMstBDw(ByVal argMemberId As String, ByVal argPcId As String, _
                                          ByVal argLoginUserId As String, ByVal argLoginGroupId As String, _
                                          ByVal dDataAccess As DataAccess) As DataTable

        ' The member, PC and user must match exactly; the group is compared after trimming
        ' trailing spaces from the stored column.
        Dim dt As DataTable = New DataTable
        Dim dr As DataRow = Nothing
        Dim sb As StringBuilder = New StringBuilder
        Dim pq As PreparedQuery = Nothing

        sb.AppendLine(" SELECT                         ")
        sb.AppendLine("    T070SepDefLdgShtMstBDw.com_member_id  ")
        sb.AppendLine("   ,T070SepDefLdgShtMstBDw.com_pc_id  ")
        sb.AppendLine("   ,T070SepDefLdgShtMstBDw.login_group_id  ")
        sb.AppendLine("   ,T070SepDefLdgShtMstBDw.login_user_id  ")
        sb.AppendLine("   ,T070SepDefLdgShtMstBDw.comreport_no  ")
        sb.AppendLine("   ,T070SepDefLdgShtMstBDw.comprint_eda_no  ")
        sb.AppendLine("   ,T070SepDefLdgShtMstBDw.group_no  ")
        sb.AppendLine("   ,T070SepDefLdgShtMstBDw.group_eda_no  ")
        sb.AppendLine("   ,T070SepDefLdgShtMstBDw.edit_kbn  ")
        sb.AppendLine("   ,T070SepDefLdgShtMstBDw.datafield  ")
        sb.AppendLine("   ,T070SepDefLdgShtMstBDw.item_map_nm01  ")
        sb.AppendLine("   ,T070SepDefLdgShtMstBDw.item_leteral01  ")
        sb.AppendLine("   ,T070SepDefLdgShtMstBDw.break_kbn01  ")
        sb.AppendLine("   ,T070SepDefLdgShtMstBDw.item_map_nm02  ")
        sb.AppendLine("   ,T070SepDefLdgShtMstBDw.item_leteral02  ")
        sb.AppendLine("   ,T070SepDefLdgShtMstBDw.break_kbn02  ")
        sb.AppendLine("   ,T070SepDefLdgShtMstBDw.item_map_nm03  ")
        sb.AppendLine("   ,T070SepDefLdgShtMstBDw.item_leteral03  ")
        sb.AppendLine("   ,T070SepDefLdgShtMstBDw.break_kbn03  ")
        sb.AppendLine("   ,T070SepDefLdgShtMstBDw.item_map_nm04  ")
        sb.AppendLine("   ,T070SepDefLdgShtMstBDw.item_leteral04  ")
        sb.AppendLine("   ,T070SepDefLdgShtMstBDw.font_nm  ")
        sb.AppendLine("   ,T070SepDefLdgShtMstBDw.font_size  ")
        sb.AppendLine("   ,T070SepDefLdgShtMstBDw.bold_kbn  ")
        sb.AppendLine("   ,T070SepDefLdgShtMstBDw.underline_kbn  ")
        sb.AppendLine("   ,T070SepDefLdgShtMstBDw.italic_kbn  ")
        sb.AppendLine("   ,T070SepDefLdgShtMstBDw.ins_ymd  ")
        sb.AppendLine("   ,T070SepDefLdgShtMstBDw.upd_ymd  ")
        sb.AppendLine(" FROM T070SepDefLdgShtMstBDw ")
        sb.AppendLine(" WHERE 1=1  ")
        ' Each argument passes through GetSqlCharForString and its output is spliced straight into
        ' the SQL text.
        sb.AppendLine(" AND T070SepDefLdgShtMstBDw.com_member_id = " & SqlHelper.GetSqlCharForString(argMemberId))
        sb.AppendLine(" AND T070SepDefLdgShtMstBDw.com_pc_id = " & SqlHelper.GetSqlCharForString(argPcId))
        'ユーザー情報マスタに存在しないデータ、ログイングループID変更の場合を含め、出力するが
        '編集処理が入った場合は、変更されたグループIDのレコードに変更する
        'さらに、削除処理で不要なレコード（登録しなおしたレコード）を削除する
        sb.AppendLine(" AND RTRIM(T070SepDefLdgShtMstBDw.login_group_id) = " & SqlHelper.GetSqlCharForString(argLoginGroupId))
        ' Because only the stored login_group_id is trimmed, a stored group 'A ' matches an
        ' argument 'A', but an argument with trailing spaces is compared as given.
        sb.AppendLine(" AND T070SepDefLdgShtMstBDw.login_user_id = " & SqlHelper.GetSqlCharForString(argLoginUserId))

        Try
            pq = dDataAccess.CreatePreparedQuery(sb.ToString)
            ' Fill loads all matching rows before returning, so the caller holds a snapshot that
            ' later deletes do not change.
            pq.Fill(dt)
        Catch ex As Exception
            Throw ex
        Finally
            If Not pq Is Nothing Then

                pq.Dispose()
            End If
        End Try

        ' An empty table, not Nothing, is returned when no rows match.
        Return dt
    End Function

    ''' <summary>
    ''' ●上記SELECT登録（同一テーブル同一DB）前提
    ''' </summary>
    Public Sub SetSepDefLdgShtMstBDw(ByVal argMemberId As String, ByVal argPcId As String, _
                                     ByVal argLoginUserId As String, ByVal argLoginGroupId As String, _
                                     ByVal argUpdateLoginGroupId As String, _
                                     ByVal dDataAccess As DataAccess)

        Dim dt As DataTable = New DataTable
        Dim dr As DataRow = Nothing
        Dim sb As StringBuilder = New StringBuilder

        Dim pq As PreparedQuery = Nothing
        ' Selecting first is required: the rows are kept in dtTemp so they can be re-inserted
        ' after the delete below removes them from the table.
        Dim dtTemp As DataTable = GetSepDefLdgShtMstBDw(argMemberId, argPcId, argLoginUserId, argLoginGroupId, dDataAccess)

        ' Returning here also skips the delete, so a user with no rows under argLoginGroupId keeps
        ' all existing rows under other groups untouched.
        If dtTemp.Rows.Count = 0 Then
            Return
        End If

        '削除
        DeleteSepDefLdgShtMstBDw(argMemberId, argPcId, argLoginUserId, dDataAccess)

        ' The delete just above runs outside this Try and removes every row for the member, PC and
        ' user regardless of group; for example, if the user has rows under groups 'A' and 'C' and
        ' the call selects 'A' and re-keys it to 'B', then afterwards only the former 'A' rows
        ' remain, now under 'B'.
        Try
            'insert(select後insert）
            For Each dr In dtTemp.Rows
                ' Each row gets its own new builder so statements never accumulate across
                ' iterations.
                sb = New StringBuilder

                sb.AppendLine(" INSERT INTO T070SepDefLdgShtMstBDw                        ")
                sb.AppendLine("  (com_member_id  ")
                sb.AppendLine("  ,com_pc_id  ")
                sb.AppendLine("  ,login_group_id  ")
                sb.AppendLine("  ,login_user_id  ")
                sb.AppendLine("  ,comreport_no  ")
                sb.AppendLine("  ,comprint_eda_no  ")
                sb.AppendLine("  ,group_no  ")
                sb.AppendLine("  ,group_eda_no  ")
                sb.AppendLine("  ,edit_kbn  ")
                sb.AppendLine("  ,datafield  ")
                sb.AppendLine("  ,item_map_nm01  ")
                sb.AppendLine("  ,item_leteral01  ")
                sb.AppendLine("  ,break_kbn01  ")
                sb.AppendLine("  ,item_map_nm02  ")
                sb.AppendLine("  ,item_leteral02  ")
                sb.AppendLine("  ,break_kbn02  ")
                sb.AppendLine("  ,item_map_nm03  ")
                sb.AppendLine("  ,item_leteral03  ")
                sb.AppendLine("  ,break_kbn03  ")
                sb.AppendLine("  ,item_map_nm04  ")
                sb.AppendLine("  ,item_leteral04  ")
                sb.AppendLine("  ,font_nm  ")
                sb.AppendLine("  ,font_size  ")
                sb.AppendLine("  ,bold_kbn  ")
                sb.AppendLine("  ,underline_kbn  ")
                sb.AppendLine("  ,italic_kbn  ")
                sb.AppendLine("  ,ins_ymd  ")
                sb.AppendLine("  ,upd_ymd  ")
                sb.AppendLine("  )VALUES(   ")

                sb.AppendLine(SqlHelper.GetSqlCharForString(argMemberId))
                ' The member, PC and user keys are written from the arguments, and the group
                ' column takes argUpdateLoginGroupId instead of the selected group, which is what
                ' moves the rows to the new group.
                sb.AppendLine("," & SqlHelper.GetSqlCharForString(argPcId))
                'ログイングループ情報の処理
                sb.AppendLine("," & SqlHelper.GetSqlCharForString(argUpdateLoginGroupId))
                sb.AppendLine("," & SqlHelper.GetSqlCharForString(argLoginUserId))
                ' From here on every value is copied unchanged from the snapshot row, with the
                ' same two-flag overload used for the same three columns as in
                ' SetSepDefLdgShtMstBDwById.
                sb.AppendLine("," & SqlHelper.GetSqlCharForString(dr.Item("comreport_no")))
                sb.AppendLine("," & SqlHelper.GetSqlCharForString(dr.Item("comprint_eda_no"), True, True))
                sb.AppendLine("," & SqlHelper.GetSqlCharForString(dr.Item("group_no")))
                sb.AppendLine("," & SqlHelper.GetSqlCharForString(dr.Item("group_eda_no"), True, True))
                sb.AppendLine("," & SqlHelper.GetSqlCharForString(dr.Item("edit_kbn")))
                sb.AppendLine("," & SqlHelper.GetSqlCharForString(dr.Item("datafield")))
                sb.AppendLine("," & SqlHelper.GetSqlCharForString(dr.Item("item_map_nm01")))
                sb.AppendLine("," & SqlHelper.GetSqlCharForString(dr.Item("item_leteral01")))
                sb.AppendLine("," & SqlHelper.GetSqlCharForString(dr.Item("break_kbn01")))
                sb.AppendLine("," & SqlHelper.GetSqlCharForString(dr.Item("item_map_nm02")))
                sb.AppendLine("," & SqlHelper.GetSqlCharForString(dr.Item("item_leteral02")))
                sb.AppendLine("," & SqlHelper.GetSqlCharForString(dr.Item("break_kbn02")))
                sb.AppendLine("," & SqlHelper.GetSqlCharForString(dr.Item("item_map_nm03")))
                sb.AppendLine("," & SqlHelper.GetSqlCharForString(dr.Item("item_leteral03")))
                sb.AppendLine("," & SqlHelper.GetSqlCharForString(dr.Item("break_kbn03")))
                sb.AppendLine("," & SqlHelper.GetSqlCharForString(dr.Item("item_map_nm04")))
                sb.AppendLine("," & SqlHelper.GetSqlCharForString(dr.Item("item_leteral04")))
                sb.AppendLine("," & SqlHelper.GetSqlCharForString(dr.Item("font_nm")))
                sb.AppendLine("," & SqlHelper.GetSqlCharForString(dr.Item("font_size"), True, True))
                sb.AppendLine("," & SqlHelper.GetSqlCharForString(dr.Item("bold_kbn")))
                sb.AppendLine("," & SqlHelper.GetSqlCharForString(dr.Item("underline_kbn")))
                sb.AppendLine("," & SqlHelper.GetSqlCharForString(dr.Item("italic_kbn")))
                ' The timestamps are regenerated rather than preserved, so re-keyed rows lose
                ' their original ins_ymd.
                sb.AppendLine("," & SqlHelper.ConvertSqlDate)
                sb.AppendLine("," & SqlHelper.ConvertSqlDate)
                sb.AppendLine("  )   ")

                ' If an insert here fails, the rows already deleted are not restored by this
                ' method; only the caller's DataAccess could undo them.
                pq = dDataAccess.CreatePreparedQuery(sb.ToString)

                pq.ExecuteNoQuery()
                ' Each completed query is released before the next row, leaving pq Nothing unless
                ' the current execution threw.
                pq.Dispose()
                pq = Nothing
            Next

        Catch ex As Exception
            Throw ex
        Finally
            ' Only the query that failed is still referenced here, so it is the one disposed.
            If Not pq Is Nothing Then

                pq.Dispose()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' 既存レコード時、同一テーブルでの「参照し、削除し、更新する」操作を想定した機能
    ''' </summary>
    Private Sub DeleteSepDefLdgShtMstBDw(ByVal argMemberId As String, ByVal argPcId As String, _
          ByVal argLoginUserId As String, ByVal dDataAccess As DataAccess)

        ' Deletes by member, PC and user only; the login group is not part of the condition, so
        ' one call clears every group's rows for that user.
        Dim sb As StringBuilder = New StringBuilder
        Dim pq As PreparedQuery = Nothing

        ' Called only from SetSepDefLdgShtMstBDw, after that method has already loaded the rows it
        ' will re-insert.
        sb.AppendLine(" DELETE FROM T070SepDefLdgShtMstBDw  ")
        sb.AppendLine(" WHERE com_member_id = " & SqlHelper.GetSqlCharForString(argMemberId))
        sb.AppendLine(" AND com_pc_id = " & SqlHelper.GetSqlCharForString(argPcId))
        ' With no matching rows the DELETE simply affects nothing and raises no error of its own.
        sb.AppendLine(" AND login_user_id = " & SqlHelper.GetSqlCharForString(argLoginUserId))

        Try
            pq = dDataAccess.CreatePreparedQuery(sb.ToString)
            pq.ExecuteNoQuery()
        Catch ex As Exception
            Throw ex
        Finally
            ' The query is disposed whether the delete succeeded or threw, and any exception still
            ' reaches SetSepDefLdgShtMstBDw before its insert loop starts.
            If Not pq Is Nothing Then

                pq.Dispose()
            End If
        End Try
    End Sub
#End Region

End Class
