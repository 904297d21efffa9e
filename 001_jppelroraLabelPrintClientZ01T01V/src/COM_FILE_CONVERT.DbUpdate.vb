' Writes imported label data into the T070DpcPlnTrx work tables and then maintains those tables.
' InsertT070DpcPlnTrx turns one input item table into up to four INSERT statements. It fills
' header columns from the input, or else from defaults cached per input kind, and it assigns the
' management number and detail row number held in shared fields. UpdateCautionData flags existing
' header-3 rows for the key rows that IsCautionTarget picks. DeleteErrorData removes the rows that
' IsDeleteTarget picks from the tables belonging to the current data pattern. Each method rolls
' back m_DataAccess when it fails and then rethrows.
#Region "Imports"
Imports Microsoft.Office.Interop
Imports System.Text
Imports System.Data.OleDb
Imports jp.pelrora.LabelPrintClient.Z01I01V01
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Entity
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Configuration
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Utility
Imports Byd.Connection
Imports System.Collections.Generic

#End Region

Partial Public Class COM_FILE_CONVERT

#Region "Public Constant"
    '荷物管理番号

#End Region

#Region "変数定義部"
    '採番アクセサ

    ''DB接続用変数

    '明細毎に分割

    '配送管理番号

    '配送明細行番号

    '起動方法
    'T070DpcPlnTrxHerテーブルの挿すパラメータ(データパターン別にデータを取得)


#End Region

#Region "DB更新処理"

    ''' <summary>
    ''' キー存在チェック処理
    ''' </summary>
    ''' <remarks>
    ''' キー存在有りの場合、ワーニングにする。
    ''' </remarks>
    Friend Sub UpdateCautionData()
        '正常処理終了フラグ
        Dim IsSuccess As Boolean = True

        Try

            ' Only data patterns 1 and 2 get caution handling; any other pattern leaves the method
            ' without touching the database.
            If m_argData_Ptn = "1" OrElse m_argData_Ptn = "2" Then
                Dim q = _
                 From row In keyTable _
                 Where IsCautionTarget(row) _
                 Select row

                ' The where-dictionary is created on first use and cleared for each row, so it
                ' holds only the current row's keys; Dictionary.Add would throw on a key left over
                ' from the previous row.
                Dim updateWhere As Dictionary(Of String, Object) = Nothing
                Dim m_keysUpdAry As New Dictionary(Of String, Object)

                For Each dr As DataRow In q
                    If updateWhere Is Nothing Then
                        updateWhere = New Dictionary(Of String, Object)
                    End If
                    updateWhere.Clear()
                    ' The update is limited to the current member, PC, login group and user plus
                    ' kanri_no, so rows of other sessions with the same kanri_no are not touched.
                    updateWhere.Add("com_member_id", Configuration.SystemContext.ComMemberID)
                    updateWhere.Add("com_pc_id", Configuration.SystemContext.ComPcID)
                    updateWhere.Add("login_group_id", Configuration.SystemContext.LoginGroupID)
                    updateWhere.Add("login_user_id", Configuration.SystemContext.LoginUserID)

                    ' A DBNull kanri_no becomes an empty string, and the value is trimmed before
                    ' it is used in both the lookup and the update.
                    Dim kanriNo As String = Utility.Core.ReplaceNullValueAsString(dr("kanri_no"), String.Empty).Trim
                    updateWhere.Add("kanri_no", kanriNo)

                    Dim whereText As String = String.Empty
                    Dim updateColumn(), whereColumn() As String
                    'データテーブルの列名配列作成

                    Dim updatetable As DataTable
                    ' Single quotes are doubled so that a kanri_no containing one stays a single
                    ' SQL literal; for example AB'C becomes 'AB''C'. Only rows still at
                    ' input_hojo_kbn 0 are counted as existing.
                    whereText = " kanri_no ='" & kanriNo.Replace("'", "''") & "' and input_hojo_kbn = '0'"

                    '入力テーブル
                    updateColumn = New String() {"kanri_no", "meisai_no", "meisai_eda_no"}
                    whereColumn = New String() {"kanri_no", "meisai_no", "meisai_eda_no", "input_hojo_kbn"}

                    updatetable = Nothing
                    ' Find serves as an existence test: only its Boolean result decides whether
                    ' the update runs, and the table it fills is not read here.
                    If _entityService.Find("T070DpcPlnTrxHer_3", _
                        whereColumn, _
                        Nothing, _
                        updateColumn, _
                        updatetable, _
                        whereText) Then

                        ' The update sets input_hojo_kbn to 1 on every row matching updateWhere;
                        ' updateWhere has no input_hojo_kbn key, so all rows for that kanri_no in
                        ' this session are written.
                        m_keysUpdAry.Clear()
                        m_keysUpdAry.Add("input_hojo_kbn", "1")

                        _entityService.UpdateTable(m_DataAccess, "T070DpcPlnTrxHer_3", m_keysUpdAry, updateWhere)

                    End If
                Next
            End If

        Catch ex As Exception
            ' The error is logged and rethrown to the caller. The Finally block
            ' rolls back the transaction.
            IsSuccess = False
            WriteErrLog.WriteErrLog(ex, False)
            Throw
        Finally
            '正常終了でない場合、ロールバック
            If IsSuccess = False Then
                m_DataAccess.Rollback()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' エラー存在テーブルデータ削除処理
    ''' </summary>
    Friend Sub DeleteErrorData()
        '正常処理終了フラグ
        Dim IsSuccess As Boolean = True

        Try
            Dim delete_tables As New List(Of String)
            ' Patterns 1 and 2 clear all four plan tables for a kanri_no, and patterns 3 to 6 each
            ' map to one master table. Any other value leaves the list empty, so no delete runs.
            Select Case m_argData_Ptn
                Case "1", "2"
                    delete_tables.Add("T070DpcPlnTrxHer_1")
                    delete_tables.Add("T070DpcPlnTrxHer_2")
                    delete_tables.Add("T070DpcPlnTrxHer_3")
                    delete_tables.Add("T070DpcPlnTrxBDw")
                Case "3"
                    delete_tables.Add("T070CliMst")
                Case "4"
                    delete_tables.Add("T070PdtMst")
                Case "5"
                    delete_tables.Add("T070AtcMst")
                Case "6"
                    delete_tables.Add("T070GrpDlivryPlcMst")
            End Select

            ' The query is evaluated lazily as the loop walks it, so IsDeleteTarget is called once
            ' per keyTable row during the loop.
            Dim q = _
                From row In keyTable _
                Where IsDeleteTarget(row) _
                Select row

            Dim keydt As Dictionary(Of String, Object) = Nothing
            For Each dr As DataRow In q
                If keydt Is Nothing Then
                    keydt = New Dictionary(Of String, Object)
                End If
                keydt.Clear()
                ' Every delete is limited to the current member, PC, login group and user,
                ' whatever the pattern.
                keydt.Add("com_member_id", Configuration.SystemContext.ComMemberID)
                keydt.Add("com_pc_id", Configuration.SystemContext.ComPcID)
                keydt.Add("login_group_id", Configuration.SystemContext.LoginGroupID)
                keydt.Add("login_user_id", Configuration.SystemContext.LoginUserID)
                If m_argData_Ptn = "1" OrElse m_argData_Ptn = "2" Then
                    Dim kanriNo As String = Utility.Core.ReplaceNullValueAsString(dr("kanri_no"), String.Empty).Trim
                    keydt.Add("kanri_no", kanriNo)
                Else
                    ' Master rows are keyed on every keyTable column except the status (has_*)
                    ' and numbering columns, which are not table columns.
                    For Each col As DataColumn In keyTable.Columns
                        Dim colnm As String = col.ColumnName
                        If Not colnm.StartsWith("has_") _
                            AndAlso Not colnm.Equals("tmp_syuyaku_no") AndAlso Not colnm.Equals("record_no") _
                            AndAlso Not colnm.Equals("renban") Then
                            ' keyTable must not have a column named like one of the four context
                            ' keys, because Dictionary.Add throws on a duplicate key.
                            keydt.Add(colnm, dr.Item(colnm))
                        End If
                    Next col
                End If
                For Each tbln As String In delete_tables
                    ' For patterns 4 and 5 no DeleteTableData call is made, so their master tables
                    ' keep the rows even though keydt has been built.
                    If Not m_argData_Ptn = "4" And Not m_argData_Ptn = "5" Then
                        _entityService.DeleteTableData(m_DataAccess, tbln, keydt)
                    End If
                Next
            Next
        Catch ex As Exception
            IsSuccess = False
            WriteErrLog.WriteErrLog(ex, False)
            Throw
        Finally
            '正常終了でない場合、ロールバック
            If IsSuccess = False Then
                m_DataAccess.Rollback()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Builds and runs the INSERTs for one input record held in ItemNewDataTable. When meisaiBreak
    ''' is True no new number is drawn and the current hasouKanriNo is reused; when it is False a
    ''' fresh management number is taken.
    ''' </summary>
    Private Sub InsertT070DpcPlnTrx(ByVal ItemNewDataTable As DataTable, ByVal meisaiBreak As Boolean)

        ' Index order matters: cnt 0 to 2 are the header tables and 3 is the detail table,
        ' matching the order in which the column and value lists are added below.
        Dim ptableName() As String = New String() {"T070DpcPlnTrxHer_1", "T070DpcPlnTrxHer_2", "T070DpcPlnTrxHer_3", "T070DpcPlnTrxBDw"}
        Dim columnListAry As New List(Of String)
        Dim valueListAry As New List(Of String)
        Dim columnList1 As New StringBuilder
        Dim columnList2 As New StringBuilder
        Dim columnList3 As New StringBuilder
        Dim columnList4 As New StringBuilder
        Dim valueList1 As New StringBuilder
        Dim valueList2 As New StringBuilder
        Dim valueList3 As New StringBuilder
        Dim valueList4 As New StringBuilder
        Dim sql As StringBuilder = Nothing
        Dim IsNotInsert As Boolean

        ' input_kbn selects which set of default header rows applies. Defaults are cached per
        ' value, so each kind is fetched from the database only once for the cached lifetime of
        ' these tables.
        Dim ImportData_type1 As String = GetFieldValue("input_kbn", ItemNewDataTable)
        Dim dt1 As New DataTable
        Dim dt2 As New DataTable
        Dim dt3 As New DataTable

        'T070DpcPlnTrxHerのデータが事前に取得済かチェック
        If m_hDpcPlnTrxHerData1(ImportData_type1) Is Nothing Then
            dt1 = _entityService.GetT070DpcPlnTrxHerData1(ImportData_type1)
            m_hDpcPlnTrxHerData1.Add(ImportData_type1, dt1)
        Else
            dt1 = CType(m_hDpcPlnTrxHerData1(ImportData_type1), DataTable)
        End If

        If m_hDpcPlnTrxHerData2(ImportData_type1) Is Nothing Then
            dt2 = _entityService.GetT070DpcPlnTrxHerData2(ImportData_type1)
            m_hDpcPlnTrxHerData2.Add(ImportData_type1, dt2)
        Else
            dt2 = CType(m_hDpcPlnTrxHerData2(ImportData_type1), DataTable)
        End If

        If m_hDpcPlnTrxHerData3(ImportData_type1) Is Nothing Then
            dt3 = _entityService.GetT070DpcPlnTrxHerData3(ImportData_type1)
            m_hDpcPlnTrxHerData3.Add(ImportData_type1, dt3)
        Else
            dt3 = CType(m_hDpcPlnTrxHerData3(ImportData_type1), DataTable)
        End If

        Dim herColumns1 As List(Of String) = T070DpcPlnTrxHer.PlnTrxHerPart1
        Dim nameFilter As FieldNameFilter = Nothing
        ' For each header-1 column, the first default row supplies the value when the input has
        ' none; otherwise the first input row matched by the filter supplies it. If neither source
        ' yields a row, the column is left out of the INSERT.
        For i As Integer = 0 To herColumns1.Count - 1
            nameFilter = New FieldNameFilter(nameFilter)
            nameFilter.FieldName = herColumns1(i)
            Dim kn As String = nameFilter.FieldName
            Dim column_value As String = String.Empty
            If IsNullField(kn, ItemNewDataTable) Then
                Dim syorikbn As String = String.Empty

                If dt1.Rows.Count > 0 Then
                    ' dt1 must contain a column named kn, or Item throws.
                    column_value = Byd.Connection.DBHelper.GetString(dt1.Rows(0).Item(kn))
                    ' Column and value fragments are added in the same branch, each with a leading
                    ' comma, so both lists keep the same length and order and slot in after the
                    ' fixed key columns.
                    columnList1.AppendLine("," & kn)
                    valueList1.AppendLine("," & SqlHelper.GetSqlCharForString(column_value, False, True))
                End If
            Else

                ' Count enumerates the query, and q1(0) takes the value from the first matching
                ' row; later matches are ignored.
                Dim q1 = From r In ItemNewDataTable Where nameFilter.MatchesFieldNameLower(r) Select GetHerPart1Value(r)

                If q1.Count > 0 Then
                    column_value = Utility.Core.ReplaceNullValueAsString(q1(0), String.Empty)
                    columnList1.AppendLine("," & kn)
                    valueList1.AppendLine("," & SqlHelper.GetSqlCharForString(column_value, False, True))
                End If
            End If

        Next

        Dim herColumns2 As List(Of String) = T070DpcPlnTrxHer.PlnTrxHerPart2
        Dim searchFilter As FieldNameSearchFilter = Nothing
        For i As Integer = 0 To herColumns2.Count - 1
            searchFilter = New FieldNameSearchFilter(searchFilter)
            searchFilter.FieldNameValue = herColumns2(i)
            Dim kn As String = searchFilter.FieldNameValue
            Dim column_value As String = String.Empty
            If IsNullField(kn, ItemNewDataTable) Then
                ' These three columns get no default: when the input lacks them they are omitted
                ' from the INSERT, and the database decides their value.
                Select Case kn
                    Case "yuso_kosu_eda_no"
                    Case "yuso_kosu_syuyaku_no"
                    Case "counter_cd"
                    Case Else
                        Dim syorikbn As String = String.Empty

                        If dt2.Rows.Count > 0 Then
                            column_value = Byd.Connection.DBHelper.GetString(dt2.Rows(0).Item(kn))
                            columnList2.AppendLine("," & kn)
                            valueList2.AppendLine("," & SqlHelper.GetSqlCharForString(column_value, False, True))
                        End If
                End Select
            Else
                Dim q2 = From r In ItemNewDataTable Where searchFilter.SearchesFieldName(r) Select GetHerPart2Value(r)

                If q2.Count > 0 Then
                    column_value = Utility.Core.ReplaceNullValueAsString(q2(0), String.Empty)
                    columnList2.AppendLine("," & kn)
                    valueList2.AppendLine("," & SqlHelper.GetSqlCharForString(column_value, False, True))
                End If
            End If
        Next

        Dim herColumns3 As List(Of String) = T070DpcPlnTrxHer.PlnTrxHerPart3
        Dim lookupFilter As FieldNameLookupFilter = Nothing
        For i As Integer = 0 To herColumns3.Count - 1
            lookupFilter = New FieldNameLookupFilter(lookupFilter)
            lookupFilter.FieldNameText = herColumns3(i)
            Dim kn As String = lookupFilter.FieldNameText
            Dim column_value As String = String.Empty
            If IsNullField(kn, ItemNewDataTable) Then
                ' The columns listed here get no default from dt3: when the input lacks them they
                ' are omitted from the INSERT. Only the Case Else branch falls back to the first
                ' default row.
                Select Case kn
                    Case "tsuiseki_no_ymd"
                    Case "juryosyo_id"
                    Case "label_yuukou_ymd"
                    Case "yoyaku_shikibetsu_cd" '予約識別ｺｰﾄﾞ（固定）
                    Case "cvs_hanbetsu_cd"
                    Case "cvs_gyosya_cd"
                    Case "cvs_cvs_cd"
                    Case "cvs_cvs_nm"
                    Case "cvs_tenpo_cd"
                    Case "cvs_tenpo_nm"
                    Case "cvs_ninsho_no"
                    Case "matome_shinadai_kingaku"
                    Case "matome_shinashohizei_kingaku"
                    Case "matome_shinainshizei_kingaku"
                    Case "matome_shinakazei_kingaku"
                    Case "field_yobi01"
                    Case "field_yobi02"
                    Case "field_yobi03"
                    Case "field_yobi04"
                    Case "field_yobi05"
                    Case "field_yobi06"
                    Case "field_yobi07"
                    Case "field_yobi08"
                    Case "field_yobi09"
                    Case "field_yobi10"
                    Case Else
                        Dim syorikbn As String = String.Empty

                        If dt3.Rows.Count > 0 Then
                            column_value = Byd.Connection.DBHelper.GetString(dt3.Rows(0).Item(kn))
                            columnList3.AppendLine("," & kn)
                            valueList3.AppendLine("," & SqlHelper.GetSqlCharForString(column_value, False, True))
                        End If
                End Select
            Else

                Dim q3 = From r In ItemNewDataTable Where lookupFilter.LooksUpFieldName(r) Select GetHerPart3Value(r)

                If q3.Count > 0 Then
                    column_value = Utility.Core.ReplaceNullValueAsString(q3(0), String.Empty)
                    columnList3.AppendLine("," & kn)
                    valueList3.AppendLine("," & SqlHelper.GetSqlCharForString(column_value, False, True))
                End If
            End If
        Next

        IsNotInsert = True
        ' Detail columns take input values only, with no defaults. IsNotInsert stays True until a
        ' non-empty value is found, and it later decides whether the detail row is written.
        Dim bdwColumns As List(Of String) = T070DpcPlnTrxBDw.PlnTrxBDwColumns
        Dim selectFilter As FieldNameSelectFilter = Nothing
        For i As Integer = 0 To bdwColumns.Count - 1
            selectFilter = New FieldNameSelectFilter(selectFilter)
            selectFilter.FieldNameLabel = bdwColumns(i)
            Dim kn As String = selectFilter.FieldNameLabel

            Dim value4 As String = String.Empty
            If IsNullField(kn, ItemNewDataTable) Then
                Continue For
            Else

                Dim q4 = From r In ItemNewDataTable Where selectFilter.SelectsFieldName(r) Select GetBDwValue(r)

                If q4.Count > 0 Then
                    ' A column present with an empty value is still listed in the INSERT, but it
                    ' does not clear IsNotInsert.
                    value4 = Utility.Core.ReplaceNullValueAsString(q4(0), String.Empty)
                    columnList4.AppendLine("," & kn)
                    valueList4.AppendLine("," & SqlHelper.GetSqlCharForString(value4, False, True))
                End If
            End If
            '一度でもデータがあればフラグを折る
            If Not value4 = String.Empty Then
                IsNotInsert = False
            End If
        Next

        Dim convNumberingFlg As Boolean = False

        '行単位での分割処理である場合
        If meisaiBreak Then
            '前レコードがT070DpcPlnTrxHerでのEXISTSエラーの時は処理をスキップする
            If Not keyrow Is Nothing Then
                ' With keyrow set, the current hasouKanriNo is kept and the detail row number
                ' advances, for example from 2 to 3. convNumberingFlg stays False, so only the
                ' detail insert runs.
                hasouMeisaiRowNo += 1
            Else
                ' Without keyrow, the existing hasouKanriNo gets header rows written again and
                ' detail numbering restarts at 1.
                convNumberingFlg = True
                hasouMeisaiRowNo = 1
            End If
        Else
            '採番
            Dim kanriNoNum As Long = LabelPrintQueries.GetNumberingData(Me.NumberingAccessor, TRAN_DATA_TYPE_YUPACK_YOYAKU)
            '管理番号連番をＳＥＬＥＣＴする
            '2017/03/13 採番処理の修正
            If m_startMode = 1 Then     '郵便専用
                ' The member ID is left-aligned in 8 characters, the PC ID in 4, and the sequence
                ' is zero-padded to 12 digits. For example, member AB12, PC 01 and 345 give "AB12
                ' 01  000000000345". Longer IDs are not truncated.
                hasouKanriNo = String.Format("{0,-8}{1,-4}{2:D12}", Configuration.SystemContext.ComMemberID, Configuration.SystemContext.ComPcID, kanriNoNum)
            Else
                ' Outside mode 1 the PC part is fixed to 0000, so the number does not carry the PC
                ' ID.
                hasouKanriNo = String.Format("{0,-8}{1,-4}{2:D12}", Configuration.SystemContext.ComMemberID, "0000", kanriNoNum)
            End If
            hasouMeisaiRowNo = 1
            convNumberingFlg = True
        End If

        '管理番号項目追加
        If IsNullField("kanri_no", ItemNewDataTable) Then
            ' The kanri_no field is created if missing and then set, so the item table carries the
            ' same number used in these INSERTs.
            AddField("kanri_no", "管理番号", ItemNewDataTable)
        End If
        SetField("kanri_no", hasouKanriNo, ItemNewDataTable)

        '項目追加
        columnListAry.Add(columnList1.ToString)
        columnListAry.Add(columnList2.ToString)
        columnListAry.Add(columnList3.ToString)
        columnListAry.Add(columnList4.ToString)

        valueListAry.Add(valueList1.ToString)
        valueListAry.Add(valueList2.ToString)
        valueListAry.Add(valueList3.ToString)
        valueListAry.Add(valueList4.ToString)

        Try
            ' Each pass builds one INSERT: cnt 0 to 2 write the header tables and cnt 3 writes the
            ' detail table.
            For cnt As Integer = 0 To 3
                'クエリー生成
                If cnt = 3 AndAlso IsNotInsert Then
                    '登録すべき値が一切なかった場合は
                    '採番が飛んでこないようにロールバックする
                    hasouMeisaiRowNo -= 1
                    ' The decrement undoes the increment or the reset to 1 above, so the next
                    ' record reuses this row number; for example, 3 goes back to 2. No detail row
                    ' is written in this case.
                    Continue For
                End If

                ' Header tables are written only when a new numbering was set up; a continued
                ' record writes just the detail row.
                If Not convNumberingFlg AndAlso Not cnt >= 3 Then Continue For

                sql = New StringBuilder()
                sql.AppendLine("INSERT INTO " & ptableName(cnt) & "(")
                sql.AppendLine("com_member_id")
                sql.AppendLine(",com_pc_id")
                sql.AppendLine(",login_group_id")
                sql.AppendLine(",login_user_id")
                sql.AppendLine(",kanri_no")
                sql.AppendLine(",meisai_no")

                ' meisai_eda_no exists only in the header tables, and every header row gets
                ' meisai_no 1 and meisai_eda_no 1.
                If cnt < 3 Then
                    sql.AppendLine(",meisai_eda_no")
                End If

                sql.AppendLine(columnListAry(cnt))

                ' Header 3 and the detail table both get audit columns. The last column is del_kbn
                ' for header 3 and torikomi_syori_kbn for the detail table.
                If cnt = 2 OrElse cnt = 3 Then
                    sql.AppendLine(",toroku_ymd")
                    sql.AppendLine(",koshin_ymd")
                    sql.AppendLine(",koshin_login_group_id")
                    sql.AppendLine(",koshin_login_user_id")
                    If cnt = 3 Then
                        sql.AppendLine(",torikomi_syori_kbn")
                    Else
                        sql.AppendLine(",del_kbn")
                    End If
                End If
                sql.AppendLine(") VALUES (")
                sql.AppendLine(SqlHelper.GetSqlCharForString(Configuration.SystemContext.ComMemberID))
                sql.AppendLine("," & SqlHelper.GetSqlCharForString(Configuration.SystemContext.ComPcID))
                sql.AppendLine("," & SqlHelper.GetSqlCharForString(Configuration.SystemContext.LoginGroupID))
                sql.AppendLine("," & SqlHelper.GetSqlCharForString(Configuration.SystemContext.LoginUserID))
                sql.AppendLine("," & SqlHelper.GetSqlCharForString(hasouKanriNo))
                If cnt < 3 Then
                    sql.AppendLine(",'1'")
                    sql.AppendLine(",'1'")
                Else
                    ' Detail rows under one kanri_no are told apart by hasouMeisaiRowNo, which is
                    ' stored as meisai_no.
                    sql.AppendLine("," & SqlHelper.GetSqlCharForString(hasouMeisaiRowNo.ToString))
                End If
                sql.AppendLine(valueListAry(cnt))
                If cnt = 2 OrElse cnt = 3 Then
                    ' The registration and update dates both come from the same date expression,
                    ' so a new row starts with equal values.
                    sql.AppendLine("," & SqlHelper.ConvertSqlDate())
                    sql.AppendLine("," & SqlHelper.ConvertSqlDate())
                    sql.AppendLine("," & SqlHelper.GetSqlCharForString(Configuration.SystemContext.LoginGroupID))
                    sql.AppendLine("," & SqlHelper.GetSqlCharForString(Configuration.SystemContext.LoginUserID))
                    If cnt = 3 Then
                        sql.AppendLine(",'0'")
                    Else
                        sql.AppendLine(",'0'")
                    End If
                End If
                sql.AppendLine(")")
                'クエリ実行
                Using query = m_DataAccess.CreatePreparedQuery(sql.ToString)
                    query.ExecuteNoQuery()
                End Using
            Next
        Catch ex As Exception
            ' Any failure shows message ERR2000052 to the user, rolls back m_DataAccess and
            ' rethrows, so the caller still sees the exception.
            Dim msgid As String = "ERR2000052"
            MsgBox(MessageManger.GetMessage(msgid, New String() {""}), MsgBoxStyle.Critical, "警告")
            m_DataAccess.Rollback()
            Throw ex
        End Try

    End Sub
#End Region

End Class
