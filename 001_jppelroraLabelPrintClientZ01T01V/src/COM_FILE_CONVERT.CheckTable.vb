' Turns one input record into import values, checks it and stores it. A first pass walks the
' format rows of ItemDataTable_M, takes each field's value from ItemArrayList_M or from fixed
' values, splits and trims it, adds it to dt and writes its dt index into CHECK_S of a fresh
' check-table copy. A second pass formats and checks each value, then record-level checks run on
' the table built by CreatNewTable. Problems go to InsertTorikomiMeisai with the ByRef intRenban
' counter and raise strErrorFlag, and level 3 stores only the key row and header. The break code
' passes to mae_break_value for the next record.
Imports Byd.Connection
Imports jp.pelrora.LabelPrintClient.Z01I01V01
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Utility
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Utility.Core
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Entity
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Configuration
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Configuration.SystemContext

Partial Public Class COM_FILE_CONVERT

#Region "CheckTable"
    ''' <summary>
    ''' 設定データチェック
    ''' </summary>
    ''' <param name="ItemDataTable_M">ItemDataTable_M</param>
    ''' <param name="ItemArrayList_M">ItemArrayList_M</param>
    ''' <param name="LoopCount">LoopCount</param>
    ''' <param name="Toroku_Cnt">Toroku_Cnt</param>
    ''' <param name="intRenban">intRenban</param>
    ''' <param name="cnt_i">cnt_i</param>
    ''' <returns>Boolean：</returns>
    ''' <remarks></remarks>
    Private Function CheckTable(ByVal ItemDataTable_M As DataTable, ByVal ItemArrayList_M As ArrayList, _
                                      ByVal LoopCount As Integer, ByVal Toroku_Cnt As Integer, ByRef intRenban As Integer, ByVal cnt_i As Long, Optional ByRef interror As Integer = 0) As Boolean

        '変数定義
        Dim strstrItem As String = String.Empty
        Dim strFIELD_JANM As String = String.Empty
        ' strErrorFlag holds the record's worst error level as a string: empty for none, then "1",
        ' "2" and "3". Most checks set "1" only when the flag is not already "2" or "3". A flag of
        ' "3" makes the second pass skip all remaining items and sends the record down the path
        ' that stores only the key row and header.
        Dim strErrorFlag As String = String.Empty
        ' blnOutput is never reassigned, so every path that does not throw returns True, including
        ' the two early returns for filtered rows.
        Dim blnOutput As Boolean = True
        Dim strToFldNM_1 As String = String.Empty
        Dim strTABLE_NM As String = String.Empty
        Dim tmpstrItem As String = String.Empty
        ' arrstrItem holds one entry per auxiliary mapping part when a field is built from several
        ' parts. It stays Nothing for plain fields, and the split step uses that to tell the two
        ' cases apart.
        Dim arrstrItem() As String = Nothing
        Dim loopnum As Integer = 0
        ' dt is this record's value list, with one entry per stored field in the order the fields
        ' finish. CHECK_S in the check table holds an index into it, and the later checks read and
        ' write values through that index.
        Dim dt As New ArrayList
        Dim dtWork As New DataTable
        ' inttable is the offset between the format-row index arrItem and the input column index.
        ' It grows by one for each fixed value that uses no input column, so the column read for a
        ' row is arrItem - inttable, plus the part counter inside a multi-part field.
        Dim inttable As Integer = 0
        ' kokusanm keeps the kokusya_nm value taken out of dt by the pattern 1/2 checks. It is
        ' passed to AddLeteralValue just before the data is stored.
        Dim kokusanm As String = String.Empty
        '初期化
        m_keisanjuryo_now = 0
        ' These two weight accumulators are class-level state and are reset to zero at the start
        ' of every record.
        m_koku_keisanjuryo_now = 0
        Dim m_AuxItemDataTable_Table As DataTable = m_AuxItemDataTable
        ' The check table is rebuilt from the original on every call. The CHECK_S positions and
        ' the CHECK_NOT_NULL/CHECK_REPEAT edits made below therefore apply to this record only,
        ' and the original table stays as it was for the next call.
        ItemDataTable_checktable = ItemDataTable_checktable_org.Copy()
        ' intloopCnt counts the values that were given a check-table position. It is increased
        ' only when a matching check-table row is found for the value just added to dt.
        Dim intloopCnt As Integer = 0

        Try
            ' The loop index is also moved forward inside the body at the intSkipCount step, so a
            ' field built from several auxiliary parts uses up all of its format rows in one
            ' iteration.
            For arrItem As Integer = 0 To ItemDataTable_M.Rows.Count - 1
                '利用している項目情報のJANM、項目論理名、テーブル名
                strFIELD_JANM = ReplaceNullValueAsString(ItemDataTable_M.Rows(arrItem)("FIELD_JANM"), String.Empty)
                strToFldNM_1 = ReplaceNullValueAsString(ItemDataTable_M.Rows(arrItem)("FIELD_NM"), String.Empty)
                strTABLE_NM = ReplaceNullValueAsString(ItemDataTable_M.Rows(arrItem)("TABLE_NM"), String.Empty)

                '取得した項目値（初期化）
                tmpstrItem = String.Empty
                arrstrItem = Nothing

                '書式マスタのHEADER_BREAKが1の場合の項目名を退避
                If ReplaceNullValueAsString(ItemDataTable_M.Rows(arrItem)("HEADER_BREAK"), String.Empty) = "1" Then
                    ' The field whose format row has HEADER_BREAK 1 becomes m_HeaderBreak_Item.
                    ' While a break item is set, most error records below are suppressed when this
                    ' record's accumulated break code equals m_HeaderBreak_Value.
                    m_HeaderBreak_Item = ReplaceNullValueAsString(ItemDataTable_M.Rows(arrItem)("FIELD_NM"), String.Empty)
                End If

                '初期化変数
                Dim SplitStart As Integer = 0
                Dim SplitLength As Integer = 0
                Dim inti As Integer = 0
                Dim bln_Tamtan_Flg As Integer = 0
                Dim RetInf As Integer = 0
                ' intSkipCount is the number of format rows this iteration uses. It stays 1 unless
                ' the auxiliary table supplies several parts for the field.
                Dim intSkipCount As Integer = 1

                Try

                    ' Selects the auxiliary rows that map this field to an input position or to a
                    ' fixed value, in renban order. The same filter runs twice: first to test that
                    ' no rows exist, then to fetch them.
                    Dim strFilter As String = String.Format("(BS_ITEM_POS is not null or bs_item_fix is not null) and field_nm = '{0}'", strToFldNM_1)
                    ' A field with no auxiliary mapping but an ITEM_FIX value takes that fixed
                    ' text with trailing spaces removed and reads no input column, so inttable
                    ' grows by one. When ITEM_POS is also set, the increment is undone so the
                    ' following columns stay aligned. Exit Try leaves arrstrItem as Nothing, which
                    ' marks the field as plain.
                    If m_AuxItemDataTable_Table.Select(strFilter, "renban").Length = 0 AndAlso _
                        ReplaceNullValueAsString(ItemDataTable_M.Rows(arrItem)("ITEM_FIX"), String.Empty) <> String.Empty Then
                        tmpstrItem = ReplaceNullValueAsString(ItemDataTable_M.Rows(arrItem)("ITEM_FIX"), String.Empty).TrimEnd
                        inttable += 1
                        If ReplaceNullValueAsString(ItemDataTable_M.Rows(arrItem)("ITEM_POS"), String.Empty) <> String.Empty Then
                            inttable -= 1
                        End If
                        Exit Try
                    End If

                    Dim itemRow() As DataRow = m_AuxItemDataTable_Table.Select(strFilter, "renban")

                    If itemRow.Length > 0 Then

                        ' There is one slot per auxiliary part. Each slot later gets its own split
                        ' and boundary check against the format row at arrItem plus the part
                        ' index.
                        ReDim arrstrItem(itemRow.Length - 1)

                        Dim itemCounter As Integer = 0
                        ' This is True when the field is one of the date-format items.
                        ' SetFieldData receives it together with the text assembled so far
                        ' (zumi_str), the part index and the part count, and its return value is
                        ' what gets appended.
                        Dim uketsukebangouarray As Boolean = LabelPrintQueries._DateFormatItemList.Any(Function(item) item.Item1 = strToFldNM_1)
                        ' arraysequence counts the input columns already used by this field's
                        ' parts, so successive non-fixed parts read successive columns starting at
                        ' arrItem - inttable.
                        Dim arraysequence As Integer = 0
                        Dim zumi_str As String = String.Empty

                        For renbancnt As Integer = 0 To itemRow.Length - 1
                            Dim tmpbspos As Integer = Convert.ToInt32(ReplaceNullValueAsLong(itemRow(renbancnt).Item("BS_ITEM_POS"), 0))
                            Dim tmpfix As String = ReplaceNullValueAsString(itemRow(renbancnt).Item("bs_item_fix"), String.Empty).Trim

                            ' A part with neither a positive BS_ITEM_POS nor fixed text stays
                            ' Nothing in arrstrItem and adds nothing to the assembled value.
                            If tmpbspos > 0 OrElse Not String.IsNullOrEmpty(tmpfix) Then

                                arrstrItem(renbancnt) = String.Empty
                                '手動入力の場合は何もしない
                                If m_argData_Form = "" Then
                                    tmpstrItem = "NULL"
                                    Continue For
                                End If
                                '固定項目がある場合は、固定項目をセット
                                If Not String.IsNullOrEmpty(tmpfix) Then
                                    Dim tmpfixstr As String = tmpfix

                                    '和暦西暦対応
                                    tmpfixstr = SetFieldData(zumi_str, tmpfixstr, uketsukebangouarray, renbancnt, itemRow.Length)

                                    ' Fixed parts are counted in itemCounter because they use no
                                    ' input column. The count is added to inttable after the loop
                                    ' so the columns of later fields stay aligned.
                                    zumi_str += tmpfixstr
                                    arrstrItem(renbancnt) = tmpfixstr
                                    '固定項目数をカウント
                                    itemCounter += 1
                                Else
                                    ' The column index is checked against the input list, so a
                                    ' record with fewer columns leaves the part empty instead of
                                    ' throwing. Example: arrItem 5, inttable 1, parts [input,
                                    ' fixed, input] read columns 4 and 5, itemCounter becomes 1,
                                    ' and inttable ends at 2.
                                    If arrItem - inttable + arraysequence < ItemArrayList_M.Count Then
                                        Dim tmpstr As String = ReplaceNullValueAsString(ItemArrayList_M(arrItem - inttable + arraysequence), String.Empty)
                                        '和暦西暦対応
                                        tmpstr = SetFieldData(zumi_str, tmpstr, uketsukebangouarray, renbancnt, itemRow.Length)

                                        zumi_str += tmpstr
                                        arrstrItem(renbancnt) = tmpstr
                                        arraysequence += 1
                                    End If
                                End If
                            End If
                        Next

                        '固定項目数を加算
                        inttable += itemCounter

                        tmpstrItem = zumi_str
                        ' Continuing the example, intSkipCount 3 moves arrItem from 5 to 7 before
                        ' the loop step. The next iteration is therefore row 8, and it reads
                        ' column 8 - 2 = 6, directly after the two columns this field used.
                        intSkipCount = itemRow.Length

                    Else
                        ' A plain field reads column arrItem - inttable. Past the end of the input
                        ' list the value is empty, so short records do not fail here.
                        If ItemArrayList_M.Count > arrItem - inttable Then
                            tmpstrItem = ReplaceNullValueAsString(ItemArrayList_M(arrItem - inttable), String.Empty)
                        Else
                            tmpstrItem = String.Empty
                        End If
                    End If
                Catch ex As Exception
                    Throw New Exception
                End Try

                '取得した項目値の成形
                '分割ｽﾀｰﾄ
                SplitStart = CInt(ReplaceNullValueAsLong(ItemDataTable_M.Rows(arrItem)("SPLIT_SRT"), 0))
                '分割長
                SplitLength = CInt(ReplaceNullValueAsLong(ItemDataTable_M.Rows(arrItem)("SPLIT_LEN"), 0))

                '不一致
                RetInf = CInt(ReplaceNullValueAsLong(ItemDataTable_M.Rows(arrItem)("RET_INF"), 0))

                'テーブル該当条件
                Dim sbstr As New Text.StringBuilder

                ' The following conditions select format rows that share RENBAN 1, this row's
                ' split start and split length, and its ITEM_POS. A zero split start is matched as
                ' NULL. The pair cases below count such rows within two related field names to
                ' learn whether both fields come from the same source position.
                sbstr.Append(" RENBAN = 1")
                If SplitStart = 0 Then
                    sbstr.Append(" AND SPLIT_SRT IS NULL ")
                Else
                    sbstr.Append(" AND SPLIT_SRT = " & SplitStart.ToString)
                End If

                ' Whether split length is matched as NULL depends on SplitStart, not on
                ' SplitLength, so a row with start 0 requires both split columns to be NULL.
                If SplitStart = 0 Then
                    sbstr.Append(" AND SPLIT_LEN IS NULL ")
                Else
                    sbstr.Append(" AND SPLIT_LEN = " & SplitLength.ToString)
                End If

                sbstr.Append(" AND ITEM_POS = " & CInt(ReplaceNullValueAsLong(ItemDataTable_M.Rows(arrItem)("ITEM_POS"), 0)).ToString)

                Dim strFieldNM As String = strToFldNM_1.Trim()

                Select Case strFieldNM
                    ' For a name pair, when at most one row of the pair matches, the class-level
                    ' prorate list for that pair is set to Nothing.
                    Case "todoke_kokyaku1_nm", "todoke_kokyaku2_nm"
                        sbstr.Append(" AND FIELD_NM in ('todoke_kokyaku1_nm', 'todoke_kokyaku2_nm') ")
                        If ItemDataTable_M.Select(sbstr.ToString()).Length <= 1 Then
                            todokeNameProrateList = Nothing
                        End If
                    ' For address fields, more than one matching row means two address lines come
                    ' from the same source position, and that sets the class-level prorate flag
                    ' for the address group. The first line is tested only with the second line,
                    ' and the third only with the second.
                    Case "todoke_kokyaku_adr1"
                        sbstr.Append(" AND FIELD_NM in ('todoke_kokyaku_adr1', 'todoke_kokyaku_adr2') ")
                        If ItemDataTable_M.Select(sbstr.ToString()).Length > 1 Then
                            todokeAddressProrateListF = True
                        End If

                    ' The middle line is tested with the first line first. Only if that pair does
                    ' not match is it tested with the third line, and either match sets the flag.
                    Case "todoke_kokyaku_adr2"
                        Dim stradd As String = " AND FIELD_NM in ('todoke_kokyaku_adr1', 'todoke_kokyaku_adr2') "
                        If ItemDataTable_M.Select(sbstr.ToString & stradd).Length > 1 Then
                            todokeAddressProrateListF = True
                        Else
                            stradd = " AND FIELD_NM in ('todoke_kokyaku_adr2', 'todoke_kokyaku_adr3') "
                            If ItemDataTable_M.Select(sbstr.ToString & stradd).Length > 1 Then
                                todokeAddressProrateListF = True
                            End If
                        End If

                    Case "todoke_kokyaku_adr3"
                        sbstr.Append(" AND FIELD_NM in ('todoke_kokyaku_adr2', 'todoke_kokyaku_adr3') ")
                        If ItemDataTable_M.Select(sbstr.ToString()).Length > 1 Then
                            todokeAddressProrateListF = True
                        End If

                    Case "goirai_kokyaku1_nm", "goirai_kokyaku2_nm"
                        sbstr.Append(" AND FIELD_NM in ('goirai_kokyaku1_nm', 'goirai_kokyaku2_nm') ")
                        If ItemDataTable_M.Select(sbstr.ToString()).Length <= 1 Then
                            goiraiNameProrateList = Nothing
                        End If
                    Case "goirai_kokyaku_adr1"
                        sbstr.Append(" AND FIELD_NM in ('goirai_kokyaku_adr1', 'goirai_kokyaku_adr2') ")
                        If ItemDataTable_M.Select(sbstr.ToString()).Length > 1 Then
                            goiraiAddressProrateListF = True
                        End If

                    Case "goirai_kokyaku_adr2"
                        Dim stradd As String = " AND FIELD_NM in ('goirai_kokyaku_adr1', 'goirai_kokyaku_adr2') "
                        If ItemDataTable_M.Select(sbstr.ToString & stradd).Length > 1 Then
                            goiraiAddressProrateListF = True
                        Else
                            stradd = " AND FIELD_NM in ('goirai_kokyaku_adr2', 'goirai_kokyaku_adr3') "
                            If ItemDataTable_M.Select(sbstr.ToString & stradd).Length > 1 Then
                                goiraiAddressProrateListF = True
                            End If
                        End If

                    Case "goirai_kokyaku_adr3"
                        sbstr.Append(" AND FIELD_NM in ('goirai_kokyaku_adr2', 'goirai_kokyaku_adr3') ")

                        If ItemDataTable_M.Select(sbstr.ToString()).Length > 1 Then
                            goiraiAddressProrateListF = True
                        End If

                    ' The kokyaku name and address fields follow the same pair rules again, with
                    ' their own list and flag.
                    Case "kokyaku1_nm", "kokyaku2_nm"
                        sbstr.Append(" AND FIELD_NM in ('kokyaku1_nm', 'kokyaku2_nm') ")
                        If ItemDataTable_M.Select(sbstr.ToString()).Length <= 1 Then
                            kokyakuNameProrateList = Nothing
                        End If

                    Case "kokyaku_adr1"
                        sbstr.Append(" AND FIELD_NM in ('kokyaku_adr1', 'kokyaku_adr2') ")
                        If ItemDataTable_M.Select(sbstr.ToString()).Length > 1 Then
                            kokyakuAddressProrateListF = True
                        End If

                    Case "kokyaku_adr2"
                        Dim stradd As String = " AND FIELD_NM in ('kokyaku_adr1', 'kokyaku_adr2') "
                        If ItemDataTable_M.Select(sbstr.ToString & stradd).Length > 1 Then
                            kokyakuAddressProrateListF = True
                        Else
                            stradd = " AND FIELD_NM in ('kokyaku_adr2', 'kokyaku_adr3') "
                            If ItemDataTable_M.Select(sbstr.ToString & stradd).Length > 1 Then
                                kokyakuAddressProrateListF = True
                            End If
                        End If

                    Case "kokyaku_adr3"
                        sbstr.Append(" AND FIELD_NM in ('kokyaku_adr2', 'kokyaku_adr3') ")
                        If ItemDataTable_M.Select(sbstr.ToString()).Length > 1 Then
                            kokyakuAddressProrateListF = True
                        End If

                End Select

                '分割指定があるか、取込項目が格納された配列の中に取込対象が複数存在するか
                If SplitStart <> 0 AndAlso SplitLength <> 0 Or arrstrItem IsNot Nothing AndAlso arrstrItem.Length > 1 Then
                    Dim _strItem_new As String = String.Empty
                    If arrstrItem Is Nothing Then arrstrItem = New String() {tmpstrItem}
                    For cnt As Integer = 0 To arrstrItem.Length - 1
                        tmpstrItem = arrstrItem(cnt)
                        ' Each part reads its split settings and RET_INF from its own format row,
                        ' arrItem + cnt. The parts' format rows must therefore follow one another
                        ' in the same order as the auxiliary rows.
                        SplitStart = CInt(ReplaceNullValueAsLong(ItemDataTable_M.Rows(arrItem + cnt)("SPLIT_SRT"), 0))
                        SplitLength = CInt(ReplaceNullValueAsLong(ItemDataTable_M.Rows(arrItem + cnt)("SPLIT_LEN"), 0))
                        RetInf = CInt(ReplaceNullValueAsLong(ItemDataTable_M.Rows(arrItem + cnt)("RET_INF"), 0))
                        Dim lspLpcHachu As New Utility.LpcString(tmpstrItem)
                        ' Split positions are 1-based and measured with LpcString. A start of 0 or
                        ' less with length 0 leaves the part unchanged. If the value reaches past
                        ' the end of the window, the window is cut out; if it reaches only past
                        ' the start, the tail from the start is taken; otherwise the part becomes
                        ' empty.
                        If SplitStart <= 0 And SplitLength = 0 Then
                        ElseIf lspLpcHachu.LpcLength > (SplitStart + SplitLength - 1) Then
                            tmpstrItem = lspLpcHachu.substringB((SplitStart - 1), SplitLength)
                            ' When the window starts at the first position, only the end boundary
                            ' is checked, by comparing the cut part itself with SplitLength.
                            If SplitStart - 1 = 0 Then
                                Dim lspLpcHachu2 As New Utility.LpcString(tmpstrItem)
                                If lspLpcHachu2.LpcLength < SplitLength Then
                                    RetInf = 2
                                End If
                            Else
                                Dim lspLpcAfter1 As New Utility.LpcString(lspLpcHachu.substringB(0, SplitStart - 1))
                                Dim lspLpcAfter2 As New Utility.LpcString(lspLpcHachu.substringB(0, SplitStart - 1 + SplitLength))
                                If lspLpcAfter1.LpcLength < SplitStart - 1 And lspLpcAfter2.LpcLength < SplitStart - 1 + SplitLength Then
                                    RetInf = 3
                                ElseIf lspLpcAfter1.LpcLength < SplitStart - 1 Then
                                    RetInf = 1
                                ElseIf lspLpcAfter2.LpcLength < SplitStart - 1 + SplitLength Then
                                    RetInf = 2
                                End If
                            End If
                        ElseIf lspLpcHachu.LpcLength > (SplitStart - 1) Then
                            ' Only the start boundary can fall short here, because the tail is
                            ' taken all the way to the end of the value.
                            tmpstrItem = lspLpcHachu.substringB(SplitStart - 1)
                            If SplitStart - 1 = 0 Then
                            Else
                                Dim lspLpcAfter1 As New Utility.LpcString(lspLpcHachu.substringB(0, SplitStart - 1))
                                If lspLpcAfter1.LpcLength < SplitStart - 1 Then
                                    RetInf = 1
                                End If
                            End If
                        Else
                            tmpstrItem = String.Empty
                        End If
                        '■エラー出力
                        If m_HeaderBreak_Item = String.Empty OrElse (m_HeaderBreak_Item <> String.Empty AndAlso _
                                                                        ReplaceNullValueAsString(m_HeaderBreak_Value, String.Empty) <> m_break_cd) Then
                            ' RetInf 1, 2 and 3 map to detail codes 52, 53 and 54. Each increments
                            ' intRenban before the insert and raises the flag to 1 only when it is
                            ' not already 2 or 3. This branch passes the current flag to the
                            ' insert, while the unsplit branch below always passes "1".
                            Select Case RetInf
                                Case 0

                                Case 1
                                    intRenban += 1
                                    If strErrorFlag <> "3" AndAlso strErrorFlag <> "2" Then
                                        strErrorFlag = "1"
                                    End If
                                    InsertTorikomiMeisai(LoopCount + 1, intRenban, strFIELD_JANM, "52", "10", tmpstrItem, strErrorFlag)
                                Case 2
                                    intRenban += 1
                                    If strErrorFlag <> "3" AndAlso strErrorFlag <> "2" Then
                                        strErrorFlag = "1"
                                    End If
                                    InsertTorikomiMeisai(LoopCount + 1, intRenban, strFIELD_JANM, "53", "10", tmpstrItem, strErrorFlag)
                                Case 3
                                    intRenban += 1
                                    If strErrorFlag <> "3" AndAlso strErrorFlag <> "2" Then
                                        strErrorFlag = "1"
                                    End If
                                    InsertTorikomiMeisai(LoopCount + 1, intRenban, strFIELD_JANM, "54", "10", tmpstrItem, strErrorFlag)
                            End Select
                        End If
                        ' The parts are joined after splitting, so the stored value is the
                        ' concatenation of each part's cut window.
                        _strItem_new += tmpstrItem
                    Next
                    '分割後の値を連結して格納
                    tmpstrItem = _strItem_new

                Else
                    ' Without splitting or multiple parts, only the RET_INF value from the format
                    ' row can produce these records. The integer is treated as true when it is
                    ' nonzero.
                    If RetInf Then
                        If m_HeaderBreak_Item = String.Empty OrElse (m_HeaderBreak_Item <> String.Empty AndAlso _
                                                                        ReplaceNullValueAsString(m_HeaderBreak_Value, String.Empty) <> m_break_cd) Then
                            Select Case RetInf
                                Case 0

                                Case 1
                                    intRenban += 1
                                    If strErrorFlag <> "3" AndAlso strErrorFlag <> "2" Then
                                        strErrorFlag = "1"
                                    End If
                                    InsertTorikomiMeisai(LoopCount + 1, intRenban, strFIELD_JANM, "52", "10", tmpstrItem, "1")
                                Case 2
                                    intRenban += 1
                                    If strErrorFlag <> "3" AndAlso strErrorFlag <> "2" Then
                                        strErrorFlag = "1"
                                    End If
                                    InsertTorikomiMeisai(LoopCount + 1, intRenban, strFIELD_JANM, "53", "10", tmpstrItem, "1")
                                Case 3
                                    intRenban += 1
                                    If strErrorFlag <> "3" AndAlso strErrorFlag <> "2" Then
                                        strErrorFlag = "1"
                                    End If
                                    InsertTorikomiMeisai(LoopCount + 1, intRenban, strFIELD_JANM, "54", "10", tmpstrItem, "1")

                            End Select
                        End If
                    End If
                End If

                '空白削除
                Try
                    ' Half-width and full-width spaces are trimmed separately. TRIM_KBN 1 to 3 act
                    ' on the half-width space, 4 to 6 on the full-width space, and 7 to 9 on both
                    ' characters together.
                    Dim strTrimHantei(1) As Char
                    strTrimHantei(0) = " "c
                    strTrimHantei(1) = "　"c

                    Select Case CLng(ReplaceNullValueAsLong(ItemDataTable_M.Rows(arrItem)("TRIM_KBN").ToString.Trim, 0))
                        Case 0
                            '行わない
                        Case 1
                            '前空白のみ
                            tmpstrItem = tmpstrItem.TrimStart(" ")
                        Case 2
                            '後空白のみ
                            tmpstrItem = tmpstrItem.TrimEnd(" ")
                        Case 3
                            '空白両方
                            tmpstrItem = tmpstrItem.Trim(" ")
                        Case 4
                            '前空白のみ
                            tmpstrItem = tmpstrItem.TrimStart("　")
                        Case 5
                            '後空白のみ
                            tmpstrItem = tmpstrItem.TrimEnd("　")
                        Case 6
                            '空白両方
                            tmpstrItem = tmpstrItem.Trim("　")
                        Case 7
                            '前空白のみ
                            tmpstrItem = tmpstrItem.TrimStart(strTrimHantei)
                        Case 8
                            '後空白のみ
                            tmpstrItem = tmpstrItem.TrimEnd(strTrimHantei)
                        Case 9
                            '空白両方
                            tmpstrItem = tmpstrItem.Trim(strTrimHantei)
                    End Select

                Catch ex As Exception
                    Throw New Exception("空白削除設定実行時にｴﾗｰが発生しました。", ex)
                End Try

                strstrItem = tmpstrItem                                             'インポート用項目に退避

                ' FIELD_TYPE is left-padded to two digits, so "2" and "02" both select numeric
                ' handling. That handling trims the value and removes backslash and dollar
                ' characters before the later numeric checks.
                Select Case ReplaceNullValueAsString(ItemDataTable_M.Rows(arrItem)("FIELD_TYPE"), String.Empty).PadLeft(2, "0")
                    Case "02"
                        strstrItem = Trim(strstrItem)
                        strstrItem = strstrItem.Replace("\", "").Replace("$", "")
                End Select

                '項目読込分の進め
                arrItem = arrItem + (intSkipCount - 1)

                ' The value is stored only on the last format row of a field, meaning the next row
                ' has a different FIELD_NM or this is the final row. Consecutive rows with the
                ' same name therefore keep only the last row's value.
                If arrItem < ItemDataTable_M.Rows.Count - 1 Then
                    If strToFldNM_1 <> ReplaceNullValueAsString(ItemDataTable_M.Rows(arrItem + 1)("FIELD_NM"), String.Empty) Then
                        bln_Tamtan_Flg = 1
                    End If
                ElseIf arrItem = ItemDataTable_M.Rows.Count - 1 Then
                    bln_Tamtan_Flg = 1
                End If

                ' Values of header-break rows are appended to m_break_cd. At the end of the call
                ' the code moves to mae_break_value, and the next record compares its own code
                ' against it to set meisaiBreak.
                If ReplaceNullValueAsString(ItemDataTable_M.Rows(arrItem)("HEADER_BREAK"), String.Empty) = "1" Then
                    Try
                        m_break_cd = m_break_cd + strstrItem
                    Catch ex As Exception
                        ex.ToString()
                        Throw New Exception
                    End Try
                End If

                '項目の終端で値を格納し、チェックテーブルに格納位置を設定
                Try
                    ' Adds the value to dt and writes its index into CHECK_S of the first
                    ' check-table row with the same field name, compared trimmed and
                    ' case-insensitively. Check-table rows with no matching input keep the CHECK_S
                    ' they had in the original table, and the later filters treat -1 as absent.
                    If bln_Tamtan_Flg = 1 Then
                        m_tofldnm_mae = strToFldNM_1

                        dt.Add(strstrItem)
                        For inti = 0 To ItemDataTable_checktable.Rows.Count - 1

                            Dim strchktbl_nm As String = ItemDataTable_checktable.Rows(inti)("FIELD_NM").ToString().Trim().ToLower()
                            If strchktbl_nm.Equals(strToFldNM_1.Trim().ToLower()) Then
                                ItemDataTable_checktable.Rows(inti)("CHECK_S") = intloopCnt
                                intloopCnt = intloopCnt + 1
                                Exit For
                            End If
                        Next
                    End If

                Catch ex As Exception
                    Throw New Exception
                End Try

                m_tofldnm_mae = strToFldNM_1

            Next

        Catch ex As Exception
            Throw New Exception("設定データへの変換時にｴﾗｰが発生しました。", ex)
        End Try

        ' 物販連携の場合、重量を自動按分
        AutoProratePreset(ItemDataTable_checktable, dt, LoopCount, intRenban, strErrorFlag)

        '必須チェック
        If m_argData_Ptn.Equals("1") OrElse m_argData_Ptn.Equals("2") Then
            ' For patterns 1 and 2, a False result from ApplyConvertCondition hands the record to
            ' RemoveNoImportData, which can end processing here. These returns come before the Try
            ' whose Finally clears m_break_cd, so for such rows the break code is not passed to
            ' mae_break_value.
            If ApplyConvertCondition(ItemDataTable_checktable, dt, LoopCount, intRenban, strErrorFlag) = False Then
                Dim importKind As ImportType = ImportType.None
                Dim item As String = String.Empty

                ' OutputFile and Disposal rows end here, returning True with no error record.
                ' OutputFile rows also keep their file line under the item key; for example, 1
                ' header line plus line index cnt_i 4 gives 5. Other kinds go on through the checks.
                importKind = RemoveNoImportData(m_argFilter, ItemDataTable_checktable, dt, item)

                If importKind = ImportType.OutputFile Then

                    ' A new list is created the first time an item key appears, and later rows
                    ' with the same key append their line numbers to it.
                    If exceptionItems.ContainsKey(item) Then
                        Dim list As List(Of Integer) = exceptionItems(item)
                        list.Add(m_argColheader_Line_Cnt + cnt_i)
                    Else
                        Dim list As New List(Of Integer)()
                        list.Add(m_argColheader_Line_Cnt + cnt_i)
                        exceptionItems.Add(item, list)
                    End If
                    Return True

                ElseIf importKind = ImportType.Disposal Then
                    Return True
                End If
            End If
        End If

        If m_argData_Ptn.Equals("4") Then
            ' Pattern 4 needs a shohin_cd value from the input. When its check-table row still has
            ' CHECK_S -1, no value was mapped and a level-3 A7 record is written. Otherwise that
            ' row is marked as required and repeat-checked for the second pass.
            Dim chkrows As DataRow() = ItemDataTable_checktable.Select("FIELD_NM = 'shohin_cd' AND CHECK_S = '-1'")
            If chkrows.Length > 0 Then
                '商品コードが取れない場合の処理
                Dim janm As String = DBHelper.GetString(chkrows(0)("FIELD_JANM"))
                strErrorFlag = "3"
                intRenban += 1
                InsertTorikomiMeisai(LoopCount + 1, intRenban, janm, "A7", "04", String.Empty, "3")
            Else
                '商品コード列が存在していれば
                For Each Row As DataRow In ItemDataTable_checktable.Rows
                    If DBHelper.GetString(Row("FIELD_NM")).Trim.Equals("shohin_cd") Then
                        Row("CHECK_NOT_NULL") = "1"
                        Row("CHECK_REPEAT") = "1"
                    End If
                Next
                ItemDataTable_checktable.AcceptChanges()
            End If
        End If

        If m_argData_Ptn.Equals("1") OrElse m_argData_Ptn.Equals("2") Then
            ' The delivery-pattern check is skipped for detail-add records (type 2 with
            ' m_MeisaiFuku) and for detail-break records (type 3 with meisaiBreak). AndAlso stops
            ' evaluation once the left side is false, so IsAvailableHaisoPattern runs only when
            ' neither case applies.
            Dim invalidItemName As IEnumerable(Of jp.pelrora.LabelPrintClient.Z01I01V01.Utility.ValueSet(Of String, String)) = Nothing
            ' 配送パターンチェック
            If Not (m_argData_Type.Equals("2") AndAlso m_MeisaiFuku = True) _
              And Not (m_argData_Type.Equals("3") AndAlso meisaiBreak = True) _
              AndAlso Not IsAvailableHaisoPattern(ItemDataTable_checktable, dt, invalidItemName) Then
                ' Each invalid item carries its label in Item1 and its raw value in Item2, and the
                ' value is turned into a display name from the matching lookup, falling back to
                ' the raw value. For the 送り状種別 item an A4 record is written: level 2 when
                ' tsuiseki_no_torikomi_flg is "0" and the record is not already fatal, otherwise
                ' level 3.
                For Each item In invalidItemName
                    Dim name As String = item.Item2

                    If item.Item1 = "ご依頼主 お届け通知はがき使用区分" Then
                        name = ReplaceNullValueAsString(m_hTodokeHagakiKbnList(item.Item2), item.Item2)
                    ElseIf item.Item1 = "お届け完了メール利用区分" Then
                        'お届け完了メール利用区分の表示
                        name = ReplaceNullValueAsString(m_hTodokeMailKbnList(item.Item2), item.Item2)
                    ElseIf item.Item1 = "元／着払／代引" Then
                        ' 元／着払／代引
                        name = ReplaceNullValueAsString(m_hMotochakuSbtList(item.Item2), item.Item2)
                    ElseIf item.Item1 = "送り状種別" Then
                        Dim reportTypeTable As DataTable = T070DefLdgShtMst.FindByPrimaryKey(item.Item2)
                        If Not reportTypeTable Is Nothing AndAlso reportTypeTable.Rows.Count > 0 Then
                            name = DBHelper.GetString(reportTypeTable.Rows(0)("report_type_nm"))
                        End If
                        intRenban += 1

                        If tsuiseki_no_torikomi_flg.Equals("0") Then
                            If strErrorFlag.Equals("3") = False Then

                                InsertTorikomiMeisai(LoopCount + 1, intRenban, item.Item1, "A4", "07", name, "2")
                                strErrorFlag = "2"
                            Else

                                InsertTorikomiMeisai(LoopCount + 1, intRenban, item.Item1, "A4", String.Empty, name, "3")
                                strErrorFlag = "3"
                            End If
                        Else
                            InsertTorikomiMeisai(LoopCount + 1, intRenban, item.Item1, "A4", String.Empty, name, "3")
                            strErrorFlag = "3"
                        End If
                    Else
                        ' Other items take their display name from T070CodMst by label and value
                        ' when such a row exists.
                        Dim drRow As DataRow = T070CodMst.FindByPrimaryKey(item.Item1, item.Item2)
                        If Not drRow Is Nothing Then
                            name = DBHelper.GetString(drRow("code_nm"))
                        End If
                    End If
                Next

            Else
                '明細追加または明細分割の場合、入力区分をセット
                If m_argData_Type.Equals("2") AndAlso m_MeisaiFuku = True _
                  OrElse m_argData_Type.Equals("3") AndAlso meisaiBreak = True Then

                    ' For detail-add and detail-break records, the input_kbn value comes from
                    ' m_MeisaiInputKbn through GetHaisoPatternItem and is written back into dt.
                    Dim drRow As jp.pelrora.LabelPrintClient.Z01I01V01.Utility.ValueSet(Of String, String) = Nothing
                    Dim dicTran As New Dictionary(Of String, jp.pelrora.LabelPrintClient.Z01I01V01.Utility.ValueSet(Of String, String))

                    drRow = GetHaisoPatternItem("input_kbn", m_MeisaiInputKbn, ItemDataTable_checktable, dt)
                    dicTran.Add("input_kbn", drRow)

                    For Each tran In dicTran
                        SetItemValueToArrayList(tran.Key, tran.Value.Item2, ItemDataTable_checktable, dt)
                    Next

                End If
            End If

            '国社名を取得
            Dim strKokusaNM As String = String.Empty
            ' kokusya_nm is taken out of dt. Its value is kept in kokusanm, the dt entry is
            ' cleared, and kokusanm is later passed to AddLeteralValue.
            If TryGetValue("kokusya_nm", ItemDataTable_checktable, dt, strKokusaNM) Then
                kokusanm = strKokusaNM
                SetItemValueToArrayList("kokusya_nm", String.Empty, ItemDataTable_checktable, dt)
            End If

            ' With m_startMode 1, the three saki_ ids are checked in the order member id, PC id,
            ' login user id. The first empty one ends the chain, and row still holds that item, so
            ' the B7 record names the field that was found empty.
            If m_startMode = 1 Then
                Dim isInvalidSakiCom As Boolean = False
                Dim row As ValueSet(Of String, String) = GetHaisoPatternItem("saki_com_member_id", String.Empty, ItemDataTable_checktable, dt)
                isInvalidSakiCom = row.Item2.Equals(String.Empty)

                If Not isInvalidSakiCom Then
                    row = GetHaisoPatternItem("saki_com_pc_id", String.Empty, ItemDataTable_checktable, dt)
                    isInvalidSakiCom = row.Item2.Equals(String.Empty)
                End If


                If Not isInvalidSakiCom Then
                    row = GetHaisoPatternItem("saki_login_user_id", String.Empty, ItemDataTable_checktable, dt)
                    isInvalidSakiCom = row.Item2.Equals(String.Empty)
                End If

                If isInvalidSakiCom Then
                    intRenban += 1
                    InsertTorikomiMeisai(LoopCount + 1, intRenban, row.Item1, "B7", "04", String.Empty, "3")
                    strErrorFlag = "3"
                End If
            End If
        End If


        ' The horei_sbt check runs for patterns 1 to 4 on records that are not fatal, unless
        ' m_FrzUtlPbyFlg is set. A missing value defaults to "0", and only "2" is rejected with a
        ' level-3 AR record.
        If (m_argData_Ptn.Equals("1") Or
            m_argData_Ptn.Equals("2") Or
            m_argData_Ptn.Equals("3") Or
            m_argData_Ptn.Equals("4")) AndAlso
            strErrorFlag <> "3" AndAlso Not m_FrzUtlPbyFlg Then
            Dim itemRow As ValueSet(Of String, String) = GetHaisoPatternItem("horei_sbt", "0", ItemDataTable_checktable, dt)

            If itemRow.Item2 = "2" Then
                intRenban += 1
                InsertTorikomiMeisai(LoopCount + 1, intRenban, itemRow.Item1, "AR", "04", itemRow.Item2, "3")
                strErrorFlag = "3"
            End If
        End If

        ' Pattern 1 only: each invalid item reported by IsAvailableKyokudomeDataPattern gets its
        ' own record with the code returned in strStnItm0, and the record becomes fatal.
        If m_argData_Ptn.Equals("1") Then
            '局留めの値が無効値の場合は異常で終了
            Dim invalidItemName As IEnumerable(Of jp.pelrora.LabelPrintClient.Z01I01V01.Utility.ValueSet(Of String, String)) = Nothing
            Dim strStnItm0 As String = String.Empty
            If IsAvailableKyokudomeDataPattern(ItemDataTable_checktable, dt, strStnItm0, invalidItemName) = False Then
                For Each item In invalidItemName
                    intRenban += 1
                    InsertTorikomiMeisai(LoopCount + 1, intRenban, item.Item1, strStnItm0, String.Empty, item.Item2, "3")
                Next
                strErrorFlag = "3"
            End If
        End If

        If m_argData_Ptn.Equals("1") OrElse m_argData_Ptn.Equals("2") Then
            ' m_IsShitenRenkei is class state and is recomputed for every pattern 1/2 record.
            m_IsShitenRenkei = IsShitenRenkeiData(ItemDataTable_checktable, dt)
        End If
        '--------------------------------------------------------------------------------------
        '取込データ内の対象外行を削除
        '--------------------------------------------------------------------------------------
        Dim resultList As IEnumerable(Of DataRow) = From item As DataRow In ItemDataTable_checktable _
                                           Where item.Item("CHECK_S") <> -1 _
                                           Order By CInt(item.Item("CHECK_S")) _
                                           Select item
        ' The check table is rebuilt into a clone of the original schema from the rows that
        ' received a dt position, sorted by CHECK_S, so the second pass visits fields in dt order.
        ' When no row has a position, the table is left as it was.
        If resultList.Count > 0 Then
            Dim dtNew As DataTable = ItemDataTable_checktable_org.Clone
            For Each chkrow As DataRow In resultList
                dtNew.Rows.Add(chkrow.ItemArray)
            Next
            dtNew.AcceptChanges()
            ItemDataTable_checktable.Dispose()
            ItemDataTable_checktable = dtNew
        End If

        ' meisaiBreak decides whether this record continues the previous shipment. Type 3 keeps
        ' its current value, and m_MeisaiFuku forces continuation. Otherwise the record continues
        ' only when its break code equals the previous record's non-empty code. A new shipment
        ' clears hasouKanriNo and keyrow so that a fresh key row is made later.
        If m_argData_Type.Equals("3") Then
            If meisaiBreak = False Then
                hasouKanriNo = String.Empty
                keyrow = Nothing
            End If
        ElseIf m_MeisaiFuku = True Then
            meisaiBreak = True
        Else
            If m_break_cd = mae_break_value AndAlso Not String.IsNullOrEmpty(mae_break_value) Then
                meisaiBreak = True
            Else
                meisaiBreak = False
                hasouKanriNo = String.Empty
                keyrow = Nothing
            End If
        End If

        ' TsuisekiNoIsNull is reset for every record and is set again only by the required check
        ' on tsuiseki_no.
        TsuisekiNoIsNull = False
        Toroku_Cnt = 1

        '処理開始
        Try
            ' Second pass: the check-table rows are processed in order, but once the flag is 3 all
            ' remaining rows are skipped, formatting included.
            For inti As Integer = 0 To ItemDataTable_checktable.Rows.Count - 1
                'エラーが異常の場合、次の項目はチェックしない
                If strErrorFlag = "3" Then
                    Continue For
                End If

                strFIELD_JANM = ReplaceNullValueAsString(ItemDataTable_checktable.Rows(inti)("FIELD_JANM"), String.Empty)
                strToFldNM_1 = ReplaceNullValueAsString(ItemDataTable_checktable.Rows(inti)("FIELD_NM"), String.Empty)
                strTABLE_NM = ReplaceNullValueAsString(ItemDataTable_checktable.Rows(inti)("TABLE_NM"), String.Empty)

                Dim intChkssbg As Integer = -1

                ' CHECK_S is the row's index into dt. A value that does not parse as an integer
                ' makes the record fatal and leaves the value empty.
                If Integer.TryParse(ItemDataTable_checktable.Rows(inti)("CHECK_S").ToString, _
                                            System.Globalization.NumberStyles.Any, _
                                            System.Globalization.CultureInfo.CurrentCulture, _
                                            intChkssbg) Then

                    strstrItem = ReplaceNullValueAsString(dt(intChkssbg), String.Empty)

                Else
                    strstrItem = String.Empty
                    strErrorFlag = "3"
                    intChkssbg = -1

                End If

                '書式設定
                Try
                    Dim convertedValue As String = String.Empty
                    ' FORMAT_KBN selects the conversion type, and field_size_sys gives the size
                    ' passed to FormatInputData, with 1 used when it is not a number. The
                    ' converted value replaces the original only when FormatInputData reports
                    ' success.
                    Dim formatKbn As String = ReplaceNullValueAsString(ItemDataTable_checktable.Rows(inti)("FORMAT_KBN"), String.Empty).Trim()
                    Dim convertType As InnerConvertType = GetInnerConvertType(formatKbn)
                    Dim fldPutSize As Integer = 0

                    If Not Integer.TryParse(ItemDataTable_checktable.Rows(inti)("field_size_sys").ToString(), _
                                            System.Globalization.NumberStyles.Any, _
                                            System.Globalization.CultureInfo.CurrentCulture, _
                                            fldPutSize) Then

                        fldPutSize = 1

                    End If

                    If FormatInputData(strToFldNM_1.Trim().ToLower(), strstrItem, m_argData_Ptn, convertType, fldPutSize, convertedValue) Then
                        strstrItem = convertedValue
                    End If

                    Dim isDateItem As Func(Of ValueSet(Of String, String, String), Boolean) = Function(item) item.Item1 = strToFldNM_1

                    ' Items listed in _DateFormatItemList are normalised with GetDateConvert and
                    ' parsed against _dateFormatArray. The list entry's format code 01 or 02
                    ' rewrites the date as yyyyMMdd, and 03 as yyyy/MM/dd. Text that does not
                    ' parse stays as GetDateConvert returned it.
                    If LabelPrintQueries._DateFormatItemList.Any(isDateItem) Then

                        Dim dateFormatItem As jp.pelrora.LabelPrintClient.Z01I01V01.Utility.ValueSet(Of String, String, String) = LabelPrintQueries._DateFormatItemList.First(isDateItem)

                        strstrItem = GetDateConvert(strstrItem)

                        Dim date_value As DateTime = DateTime.Now

                        If DateTime.TryParseExact(strstrItem, _dateFormatArray.ToArray, System.Globalization.CultureInfo.CurrentCulture, Globalization.DateTimeStyles.AssumeLocal, date_value) Then
                            Select Case dateFormatItem.Item2
                                Case "01", "02" 'yyyyMMdd
                                    strstrItem = date_value.ToString("yyyyMMdd")
                                Case "03" 'yyyy/MM/dd
                                    strstrItem = date_value.ToString("yyyy/MM/dd")
                            End Select

                        End If

                    End If

                    '変換した値をセット
                    dt(intChkssbg) = strstrItem

                Catch ex As Exception
                    Throw New Exception("書式設定適用時にｴﾗｰが発生しました。", ex)
                End Try

                ''値チェック
                '必須入力の時（CHECK_NOT_NULL＝１）
                Try
                    ' A required field (CHECK_NOT_NULL "1") that is empty after formatting
                    ' produces a level-3 code 01 record, subject to the header-break suppression.
                    ' For tsuiseki_no the order code is 04 and TsuisekiNoIsNull is set; other
                    ' fields pass an empty order code.
                    If ReplaceNullValueAsString(ItemDataTable_checktable.Rows(inti)("CHECK_NOT_NULL"), String.Empty) = "1" AndAlso strstrItem = String.Empty Then
                        If m_HeaderBreak_Item = String.Empty OrElse (m_HeaderBreak_Item <> String.Empty AndAlso _
                                ReplaceNullValueAsString(m_HeaderBreak_Value, String.Empty) <> m_break_cd) Then

                            Dim order As String = String.Empty

                            If strToFldNM_1.Trim.Equals("tsuiseki_no") Then
                                TsuisekiNoIsNull = True
                                order = "04"
                            End If


                            intRenban += 1
                            InsertTorikomiMeisai(LoopCount + 1, intRenban, strFIELD_JANM, "01", order, strstrItem, "3")
                            strErrorFlag = "3"
                        End If
                    End If
                Catch ex As Exception
                    Throw New Exception("必須チェック時にｴﾗｰが発生しました。", ex)
                End Try

                'データ型
                Try
                    ' FIELD_TYPE 02 is numeric. An empty value becomes "0" only in the local
                    ' variable, and dt keeps the empty string. A numeric value has its commas
                    ' removed and written back before the digit checks.
                    Select Case ReplaceNullValueAsString(ItemDataTable_checktable.Rows(inti)("FIELD_TYPE"), String.Empty).PadLeft(2, "0")
                        Case "02"
                            If strstrItem = String.Empty Then
                                strstrItem = "0"
                            Else
                                If Utility.Validator.IsNumber(strstrItem) Then

                                    strstrItem = strstrItem.Replace(",", String.Empty)
                                    dt(intChkssbg) = strstrItem

                                    '整数部と小数部の桁数をチェック
                                    Dim intteisu As Integer = Convert.ToInt32(ReplaceNullValueAsLong(ItemDataTable_checktable.Rows(inti)("FIELD_SIZE_SYS"), 0))
                                    Dim intshosu As Integer = Convert.ToInt32(ReplaceNullValueAsLong(ItemDataTable_checktable.Rows(inti)("FIELD_SIZE_DECI"), 0))
                                    ' The value is split at the decimal point. More than two parts
                                    ' is a type error (03/07) and the field is cleared. Otherwise
                                    ' the integer part is compared with FIELD_SIZE_SYS and the
                                    ' fraction, after dropping trailing zeros, with
                                    ' FIELD_SIZE_DECI. Example: "1234.500" with sizes 4 and 1
                                    ' gives lengths 4 and 1 and passes, while "12345" fails.
                                    Dim strarray() As String = strstrItem.Split(CChar("."))
                                    Dim lspflag As Boolean = True

                                    If strarray.Length > 2 Then
                                        If m_HeaderBreak_Item = String.Empty OrElse ( _
                                            m_HeaderBreak_Item <> String.Empty AndAlso ReplaceNullValueAsString(m_HeaderBreak_Value, String.Empty) <> m_break_cd) Then

                                            intRenban += 1
                                            InsertTorikomiMeisai(LoopCount + 1, intRenban, strFIELD_JANM, "03", "07", strstrItem, "1")

                                            If strErrorFlag <> "3" AndAlso strErrorFlag <> "2" Then
                                                strErrorFlag = "1"
                                            End If
                                        End If
                                        '小数点が複数ある場合は型エラー
                                        SetItemValueToArrayList(strToFldNM_1, String.Empty, ItemDataTable_checktable, dt)

                                    ElseIf strarray.Length = 2 Then
                                        Dim lspLpcHachu As New Utility.LpcString(strarray(0).Trim)
                                        Dim lspLpcHachu1 As New Utility.LpcString(strarray(1).TrimEnd("0"c))
                                        If lspLpcHachu.LpcLength > intteisu OrElse lspLpcHachu1.LpcLength > intshosu Then
                                            lspflag = False
                                        End If
                                    Else
                                        Dim lspLpcHachu As New Utility.LpcString(strarray(0).Trim)
                                        If lspLpcHachu.LpcLength > intteisu Then
                                            lspflag = False
                                        End If
                                    End If

                                    ' An oversize number is replaced by "0" in dt and reported as
                                    ' 04/01 at level 1.
                                    If lspflag = False Then
                                        dt(intChkssbg) = "0"

                                        If m_HeaderBreak_Item = String.Empty OrElse (m_HeaderBreak_Item <> String.Empty AndAlso _
                                            ReplaceNullValueAsString(m_HeaderBreak_Value, String.Empty) <> m_break_cd) Then
                                            intRenban += 1
                                            InsertTorikomiMeisai(LoopCount + 1, intRenban, strFIELD_JANM, "04", "01", strstrItem, "1")
                                            If strErrorFlag <> "3" AndAlso strErrorFlag <> "2" Then
                                                strErrorFlag = "1"
                                            End If
                                        End If
                                    End If
                                Else
                                    '数値型に数値でない場合
                                    If m_HeaderBreak_Item = String.Empty Or Not m_HeaderBreak_Item = String.Empty And _
                                                                                    Not ReplaceNullValueAsString(m_HeaderBreak_Value, String.Empty) = m_break_cd Then
                                        ' A value that fails Validator.IsNumber is reported as
                                        ' 03/07 and cleared. Here the clearing happens only when
                                        ' the header-break condition lets the record through.
                                        intRenban += 1
                                        InsertTorikomiMeisai(LoopCount + 1, intRenban, strFIELD_JANM, "03", "07", strstrItem, "1")
                                        If strErrorFlag <> "3" AndAlso strErrorFlag <> "2" Then
                                            strErrorFlag = "1"
                                        End If
                                        SetItemValueToArrayList(strToFldNM_1, String.Empty, ItemDataTable_checktable, dt)
                                    End If
                                End If
                            End If

                        Case "03"
                            ' FIELD_TYPE 03 is a date. Blank values pass. A text that does not
                            ' parse against _dateFormatArray is reported as 05/07 and cleared, and
                            ' a parsed date later than the fixed limit in the Case is handled the
                            ' same way. These date records are not subject to the header-break
                            ' suppression.
                            strstrItem = GetDateConvert(strstrItem)
                            Dim datlDateTime As DateTime = DateTime.Now
                            If Utility.Core.IsNullOrWhiteSpace(strstrItem) Then

                            Else
                                If Not DateTime.TryParseExact(strstrItem, _dateFormatArray.ToArray, System.Globalization.CultureInfo.CurrentCulture, Globalization.DateTimeStyles.AssumeLocal, datlDateTime) Then
                                    '日付型に日付でない場合
                                    intRenban += 1
                                    InsertTorikomiMeisai(LoopCount + 1, intRenban, strFIELD_JANM, "05", "07", strstrItem, "1")
                                    If strErrorFlag <> "3" AndAlso strErrorFlag <> "2" Then
                                        strErrorFlag = "1"
                                    End If
                                    SetItemValueToArrayList(strToFldNM_1, String.Empty, ItemDataTable_checktable, dt)
                                Else
                                    Select Case datlDateTime
                                        Case Is > #6/6/2079#
                                            intRenban += 1
                                            InsertTorikomiMeisai(LoopCount + 1, intRenban, strFIELD_JANM, "05", "07", strstrItem, "1")
                                            If strErrorFlag <> "3" AndAlso strErrorFlag <> "2" Then
                                                strErrorFlag = "1"
                                            End If
                                            SetItemValueToArrayList(strToFldNM_1, String.Empty, ItemDataTable_checktable, dt)
                                    End Select
                                End If
                            End If

                        ' FIELD_TYPE 01 is text, and empty values skip all the checks below.
                        Case "01"
                            'データ型が文字型のもの
                            If strstrItem <> String.Empty Then

                                Dim isDateTextItem As Func(Of ValueSet(Of String, String, String), Boolean) = Function(item) item.Item1 = strToFldNM_1

                                ' For date-format text items, the trimmed value is first stored in
                                ' dt and then validated as a date with FormatInputData. On failure
                                ' the value is reported as 05/07, the field is cleared and the
                                ' Select is left, so the length check below does not run.
                                If LabelPrintQueries._DateFormatItemList.Any(isDateTextItem) Then

                                    '保存後、日付変換
                                    SetItemValueToArrayList(strToFldNM_1, strstrItem.Trim, ItemDataTable_checktable, dt)

                                    If strstrItem.Trim() <> String.Empty Then
                                        ''-----------------------------------------------
                                        '' 日付が存在するかのチェック実行を行う。
                                        ''-----------------------------------------------
                                        Dim sizeSys As Integer = ReplaceNullValueAsInteger(ItemDataTable_checktable.Rows(inti)("FIELD_SIZE_SYS"), 0)
                                        Dim convertedValue As String = String.Empty

                                        If FormatInputData(strToFldNM_1, strstrItem, m_argData_Ptn, InnerConvertType.Date, sizeSys, convertedValue) Then
                                            strstrItem = convertedValue
                                        Else
                                            intRenban += 1
                                            If strErrorFlag <> "3" AndAlso strErrorFlag <> "2" Then
                                                strErrorFlag = "1"
                                            End If
                                            InsertTorikomiMeisai(LoopCount + 1, intRenban, strFIELD_JANM, "05", "07", strstrItem, "1")
                                            SetItemValueToArrayList(strToFldNM_1, String.Empty, ItemDataTable_checktable, dt)
                                            Exit Select
                                        End If
                                    End If
                                End If

                                ' Length is measured with LpcString against FIELD_SIZE_SYS, but
                                ' cvs_gyosya_cd uses 30 when either of the two flags tested below
                                ' is set. An overlong value is cut with substringB and stored, and
                                ' the record logs the original value as 04/02. The flag rises to 1
                                ' even when the header-break rule suppresses the record.
                                Dim lspLpcHachu As New Utility.LpcString(strstrItem)
                                '項目定義長が超えた時
                                Dim Hacchu3 As Integer = Convert.ToInt32(ReplaceNullValueAsLong(ItemDataTable_checktable.Rows(inti)("FIELD_SIZE_SYS"), 0))

                                If strToFldNM_1.Trim.ToLower() = "cvs_gyosya_cd" Then

                                    If m_RakutenTsujoFlg Or m_RakutenFlg Then
                                        Hacchu3 = 30
                                    End If

                                End If

                                If lspLpcHachu.LpcLength > Hacchu3 Then
                                    dt(intChkssbg) = lspLpcHachu.substringB(0, Hacchu3)

                                    If m_HeaderBreak_Item = String.Empty OrElse (m_HeaderBreak_Item <> String.Empty AndAlso _
                                            ReplaceNullValueAsString(m_HeaderBreak_Value, String.Empty) <> m_break_cd) Then
                                        intRenban = intRenban + 1
                                        InsertTorikomiMeisai(LoopCount + 1, intRenban, strFIELD_JANM, "04", "02", strstrItem, "1")
                                    End If
                                    strstrItem = dt(intChkssbg).ToString
                                    If strErrorFlag <> "3" AndAlso strErrorFlag <> "2" Then
                                        strErrorFlag = "1"
                                    End If
                                End If
                            End If

                    End Select
                Catch ex As Exception
                    Throw New Exception("型・サイズチェック時にｴﾗｰが発生しました。", ex)
                End Try

                '重複チェック

                Try
                    Dim checkrepeat As String = ReplaceNullValueAsString(ItemDataTable_checktable.Rows(inti)("check_repeat"), String.Empty)

                Catch ex As Exception
                    Throw New Exception("重複チェック中にｴﾗｰが発生しました。", ex)
                End Try

            Next inti

            Dim nitemData As New DataTable
            ' CreatNewTable combines the check table and dt into nitemData. The record-level
            ' checks and the storage steps below read and change values in it through
            ' GetFieldValue, SetField and its INPUT_VALUE column.
            nitemData = CreatNewTable(ItemDataTable_checktable, dt)

            'サービス種別を元にデータをチェック
            Dim bln_KokyakuKanri As Boolean = False
            Dim results As List(Of jp.pelrora.LabelPrintClient.Z01I01V01.Utility.ValueSet(Of String, DataRow)) = Nothing
            ' Each failed pattern result pairs a detail code (Item1) with the offending row, whose
            ' FIELD_JANM and INPUT_VALUE are logged. Any failure makes the record fatal.
            If IsAvailableDataSpecialPattern(m_argData_Ptn, nitemData, results) = False Then
                For Each item In results
                    intRenban += 1
                    Dim FIELD_JANM As String = SqlHelperExtension.GetValue(Of String)(item.Item2, "FIELD_JANM")
                    Dim INPUT_VALUE As String = SqlHelperExtension.GetValue(Of String)(item.Item2, "INPUT_VALUE")
                    InsertTorikomiMeisai(LoopCount + 1, intRenban, FIELD_JANM, item.Item1, "04", INPUT_VALUE, "3")
                Next
                strErrorFlag = "3"
            End If
            '重複レコードのチェック
            If meisaiBreak = False Then
                ' Duplicate detection runs only for the first record of a shipment. Rows with a
                ' position are ordered by the INPUT_NM_RENBAN column, and when isDuplicateRecord
                ' reports a duplicate, every such row gets an A3 record and the record becomes
                ' fatal.
                Dim result As IEnumerable(Of DataRow) = From item As DataRow In nitemData _
                                                    Where item.Item("CHECK_S") <> -1 _
                                                    Order By ReplaceNullValueAsString(item.Item(INPUT_NM_RENBAN), String.Empty) _
                                                    Select item
                If result.Count > 0 Then
                    If LabelPrintQueries.isDuplicateRecord(result, m_argData_Ptn) Then
                        For Each row As DataRow In result
                            intRenban += 1
                            Dim key As String = ReplaceNullValueAsString(row("FIELD_JANM"), String.Empty).ToString().Trim()
                            Dim value As String = ReplaceNullValueAsString(row("INPUT_VALUE"), String.Empty).ToString().Trim()
                            InsertTorikomiMeisai(LoopCount + 1, intRenban, key, "A3", String.Empty, value, "3")
                        Next
                        strErrorFlag = "3"
                    End If
                End If
            End If

            If m_argData_Ptn.Equals("1") OrElse m_argData_Ptn.Equals("2") Then
                ' For patterns 1 and 2, a yubin_sbt value with no input_kbn is fatal (A8).
                Dim stryubinsbt As String = GetFieldValue("yubin_sbt", nitemData)
                Dim strinput_kbn As String = GetFieldValue("input_kbn", nitemData)
                If Not stryubinsbt.Equals(String.Empty) AndAlso strinput_kbn.Equals(String.Empty) Then
                    strErrorFlag = "3"
                    intRenban += 1
                    InsertTorikomiMeisai(LoopCount + 1, intRenban, String.Empty, "A8", "04", String.Empty, "3")
                End If
            End If

            'ゆうパック専用
            Dim tmpZipJis As Hashtable
            ' AddZipJis returns a Hashtable. Its first key is used as the item name, and its first
            ' value is a comma-separated list: element 0 selects the case handled further below,
            ' element 1 is the logged value, and element 2 is also used in case 4.
            tmpZipJis = AddZipJis(nitemData)

            'サイズ区分のチェック
            If m_argData_Ptn.Equals("1") OrElse m_argData_Ptn.Equals("2") Then
                ' size_kbn is checked against a lookup chosen by yubin_sbt and horei_sbt. Type 0
                ' uses the child, reito or default size list for horei_sbt 1, 2 or any other
                ' value; type 9 uses m_hAtsusaKbnList; any other type rejects the value. A
                ' rejected size is cleared in nitemData and logged through
                ' InsertTorikomiMeisaiPrint.
                Dim strSize_Kbn As String = Me.GetFieldValue("size_kbn", nitemData)
                If Not String.IsNullOrEmpty(strSize_Kbn) Then
                    Dim strSize_Sbt As String = Me.GetFieldValue("yubin_sbt", nitemData)

                    If strSize_Sbt = "0" Then

                        '宅配便マスタ取得：マスタにデータがないのは異常
                        Dim strHorei_sbt As String = GetFieldValue("horei_sbt", nitemData)
                        If strHorei_sbt = "1" Then
                            If m_hSizeKbnList_child(strSize_Kbn) Is Nothing Then
                                SetField("size_kbn", String.Empty, nitemData)
                                nitemData.AcceptChanges()

                                Dim strErrKbn As String = String.Empty

                                ' Unless the record is already fatal, the flag becomes 2 when
                                ' m_KakuteiUnyou is set, and otherwise 1 if it is not already 2.
                                ' The order code 07 is passed only in this non-fatal case, so a
                                ' fatal record logs the size with an empty order code. The same
                                ' rule repeats in the size branches below.
                                If strErrorFlag <> "3" Then
                                    If m_KakuteiUnyou Then
                                        strErrorFlag = "2"
                                    ElseIf strErrorFlag <> "2" Then
                                        strErrorFlag = "1"
                                    End If

                                    strErrKbn = "07"
                                End If

                                InsertTorikomiMeisaiPrint(LoopCount + 1, "size_kbn", "40", strErrKbn, strSize_Kbn, strErrorFlag, True, intRenban)
                            End If
                        ElseIf strHorei_sbt = "2" Then
                            If m_hSizeKbnList_reito(strSize_Kbn) Is Nothing Then
                                SetField("size_kbn", String.Empty, nitemData)
                                nitemData.AcceptChanges()

                                Dim strErrKbn As String = String.Empty

                                If strErrorFlag <> "3" Then
                                    If m_KakuteiUnyou Then
                                        strErrorFlag = "2"
                                    ElseIf strErrorFlag <> "2" Then
                                        strErrorFlag = "1"
                                    End If

                                    strErrKbn = "07"
                                End If

                                InsertTorikomiMeisaiPrint(LoopCount + 1, "size_kbn", "40", strErrKbn, strSize_Kbn, strErrorFlag, True, intRenban)
                            End If

                        Else
                            If m_hSizeKbnList(strSize_Kbn) Is Nothing Then
                                SetField("size_kbn", String.Empty, nitemData)
                                nitemData.AcceptChanges()

                                Dim strErrKbn As String = String.Empty

                                If strErrorFlag <> "3" Then
                                    If m_KakuteiUnyou Then
                                        strErrorFlag = "2"
                                    ElseIf strErrorFlag <> "2" Then
                                        strErrorFlag = "1"
                                    End If

                                    strErrKbn = "07"
                                End If

                                InsertTorikomiMeisaiPrint(LoopCount + 1, "size_kbn", "40", strErrKbn, strSize_Kbn, strErrorFlag, True, intRenban)

                            ElseIf m_YupaSandardFlg Or m_YupaSandardFlg2 Then
                                ' CVS商品の場合はサイズ上限をチェック
                                Dim strCVS_flg As String = GetFieldValue("cvs_hanbetsu_cd", nitemData).Trim
                                If (strCVS_flg = "1" Or strCVS_flg = "2" Or strCVS_flg = "5") AndAlso CInt(ReplaceNullValueAsLong(strSize_Kbn, 0)) > 100 Then
                                    SetField("size_kbn", String.Empty, nitemData)
                                    nitemData.AcceptChanges()

                                    Dim strErrKbn As String = String.Empty

                                    If strErrorFlag <> "3" Then
                                        If m_KakuteiUnyou Then
                                            strErrorFlag = "2"
                                        ElseIf strErrorFlag <> "2" Then
                                            strErrorFlag = "1"
                                        End If

                                        strErrKbn = "07"
                                    End If

                                    InsertTorikomiMeisaiPrint(LoopCount + 1, "size_kbn", "40", strErrKbn, strSize_Kbn, strErrorFlag, True, intRenban)
                                End If
                            End If
                        End If
                    ElseIf strSize_Sbt = "9" Then
                        ' A type 9 rejection sets the flag to 2 unless the record is already
                        ' fatal, and it logs code B1.
                        If m_hAtsusaKbnList(strSize_Kbn) Is Nothing Then
                            SetField("size_kbn", String.Empty, nitemData)
                            nitemData.AcceptChanges()

                            Dim strErrKbn As String = String.Empty

                            If strErrorFlag <> "3" Then
                                strErrorFlag = "2"
                                strErrKbn = "07"
                            End If

                            InsertTorikomiMeisaiPrint(LoopCount + 1, "size_kbn", "B1", strErrKbn, strSize_Kbn, strErrorFlag, True, intRenban)
                        End If
                    Else
                        ' Any other yubin_sbt with a size value is rejected, and it raises the
                        ' flag to 1 only when the flag is not already 2 or 3.
                        SetField("size_kbn", String.Empty, nitemData)
                        nitemData.AcceptChanges()

                        Dim strErrKbn As String = String.Empty
                        If strErrorFlag <> "3" AndAlso strErrorFlag <> "2" Then
                            strErrorFlag = "1"
                            strErrKbn = "07"
                        End If

                        InsertTorikomiMeisaiPrint(LoopCount + 1, "size_kbn", "40", strErrKbn, strSize_Kbn, strErrorFlag, True, intRenban)
                    End If
                End If
            ElseIf m_argData_Ptn.Equals("4") Then
                ' Pattern 4 accepts a size found in either list. Otherwise the size is cleared and
                ' the flag is set to 2 unless the record is already fatal.
                Dim strSize_Kbn As String = Me.GetFieldValue("size_kbn", nitemData)
                If Not String.IsNullOrEmpty(strSize_Kbn) _
                    AndAlso m_hSizeKbnList(strSize_Kbn) Is Nothing _
                    AndAlso m_hAtsusaKbnList(strSize_Kbn) Is Nothing Then
                    SetField("size_kbn", String.Empty, nitemData)
                    nitemData.AcceptChanges()

                    Dim strErrKbn As String = String.Empty

                    If strErrorFlag <> "3" Then
                        strErrorFlag = "2"
                        strErrKbn = "07"
                    End If

                    InsertTorikomiMeisaiPrint(LoopCount + 1, "size_kbn", "40", strErrKbn, strSize_Kbn, strErrorFlag, True, intRenban)
                End If
            End If

            Dim strIsImportableMessage As String = String.Empty
            Dim blnConverted As Boolean = False


            If m_argData_Ptn.Equals("1") OrElse m_argData_Ptn.Equals("2") Then
                ' IsImportableData returns its own level. That level is adopted when no flag is
                ' set yet and replaces a current 1 or 2, but never a 3. The other patterns use the
                ' master-data message and no conversion.
                Dim ret As String = IsImportableData(nitemData, LoopCount + 1, intRenban, strIsImportableMessage, blnConverted)
                If String.IsNullOrEmpty(strErrorFlag) AndAlso Not String.IsNullOrEmpty(ret) Then
                    strErrorFlag = ret
                ElseIf Not String.IsNullOrEmpty(strErrorFlag) AndAlso Not String.IsNullOrEmpty(ret) Then
                    If (strErrorFlag = "2" Or strErrorFlag = "1") Then
                        strErrorFlag = ret
                    End If
                End If
            Else
                strIsImportableMessage = TRAN_DATA_TYPE_MASTER_DATA
                blnConverted = False
            End If

            '明細追加or明細分割・貼付の場合は処理をスキップ
            If (m_argData_Type.Equals("2") And m_MeisaiFuku) _
                Or (m_argData_Type.Equals("3") And meisaiBreak) Then

            Else
                ' The AddZipJis result is handled unless the record is a detail add or detail
                ' break. Cases 1 and 3 become fatal when m_startMode is 2 and m_RpsSitenrenkei_kbn
                ' is "2", and level 2 otherwise. Cases 2 and 5 set 2, and case 4 sets 1 and logs
                ' the old and new values joined by ⇒. A record that is already fatal skips all
                ' cases.
                If tmpZipJis.Count > 0 Then
                    Dim srvcd As String = ReplaceNullValueAsString(tmpZipJis.Keys(0), String.Empty)
                    Dim ld_sbt As String = ReplaceNullValueAsString(tmpZipJis.Values(0), String.Empty)
                    ' ld_sbt is split again wherever an element is needed. Case 4 reads three
                    ' elements and case 1 reads two, so those values must carry that many commas.
                    Select Case ld_sbt.Split(",")(0)
                        Case "1"
                            If strErrorFlag <> "3" Then
                                If m_startMode = 2 AndAlso m_RpsSitenrenkei_kbn = "2" Then
                                    strErrorFlag = "3"
                                Else
                                    strErrorFlag = "2"
                                End If

                                intRenban += 1

                                If m_startMode = 2 AndAlso m_RpsSitenrenkei_kbn = "2" Then
                                    Call InsertTorikomiMeisai(LoopCount + 1, intRenban, srvcd, "AP", "04", ld_sbt.Split(",")(1), strErrorFlag)
                                Else
                                    Call InsertTorikomiMeisai(LoopCount + 1, intRenban, srvcd, "AP", "07", ld_sbt.Split(",")(1), strErrorFlag)
                                End If

                            End If
                        Case "2"
                            If strErrorFlag <> "3" Then
                                strErrorFlag = "2"
                                intRenban += 1
                                Call InsertTorikomiMeisai(LoopCount + 1, intRenban, srvcd, "AO", String.Empty, String.Empty, strErrorFlag)
                            End If
                        Case "3"
                            If strErrorFlag <> "3" Then
                                If m_startMode = 2 AndAlso m_RpsSitenrenkei_kbn = "2" Then
                                    strErrorFlag = "3"
                                Else
                                    strErrorFlag = "2"
                                End If

                                intRenban += 1
                                Call InsertTorikomiMeisai(LoopCount + 1, intRenban, srvcd, "AQ", String.Empty, String.Empty, strErrorFlag)
                            End If
                        Case "4"
                            If strErrorFlag <> "3" Then
                                strErrorFlag = "1"
                                intRenban += 1
                                Call InsertTorikomiMeisai(LoopCount + 1, intRenban, srvcd, "AP", "11", ld_sbt.Split(",")(2) & "⇒" & ld_sbt.Split(",")(1), strErrorFlag)
                            End If
                        Case "5"
                            If strErrorFlag <> "3" Then
                                strErrorFlag = "2"
                                intRenban += 1
                                Call InsertTorikomiMeisai(LoopCount + 1, intRenban, srvcd, "A7", String.Empty, String.Empty, strErrorFlag)
                            End If
                    End Select
                End If
            End If

            ' エラーが異常の場合はエラーだけ書く
            If strErrorFlag = "3" Then
                ' Fatal path: only the key row and header are written. When there is no break
                ' item, or the record's break field differs from m_HeaderBreak_Value, interror is
                ' reset and the new break value becomes the reference that suppresses errors for
                ' later records repeating it.
                Dim headerBreakValue As String = ReplaceNullValueAsString(m_HeaderBreak_Value, String.Empty)
                Dim headerBreakItemValue As String = ReplaceNullValueAsString(GetValue(m_HeaderBreak_Item.ToUpper(), nitemData), String.Empty)

                If String.IsNullOrEmpty(m_HeaderBreak_Item) OrElse (Not String.IsNullOrEmpty(m_HeaderBreak_Item) AndAlso
                                                                      headerBreakValue <> headerBreakItemValue) Then
                    interror = 0
                    m_HeaderBreak_Value = ReplaceNullValueAsString(GetValue(m_HeaderBreak_Item.ToUpper(), nitemData), String.Empty)
                End If

                ' _isSyuyaku is cleared for a new shipment. keyrow is cleared for a new shipment
                ' or when _isSyuyaku is set, so in those cases a new key row is created below.
                If Not meisaiBreak Then
                    _isSyuyaku = False
                End If

                If Not meisaiBreak OrElse _isSyuyaku Then
                    keyrow = Nothing
                End If

                If keyrow Is Nothing Then
                    If Me.m_argData_Ptn = "1" OrElse Me.m_argData_Ptn = "2" Then
                        'ゆうパック専用項目
                        Dim unyou As Long = LabelPrintQueries.GetNumberingData(NumberingAccessor, TRAN_DATA_TYPE_YUPACK_YOYAKU)
                        ' The management number joins the member id, left-aligned in 8 characters,
                        ' the PC id in 4 (or "0000" unless m_startMode is 1), and the sequence
                        ' from GetNumberingData zero-padded to 12 digits. For example, ids AB12
                        ' and 01 with sequence 345 give "AB12    01  000000000345". Alignment pads
                        ' but does not cut longer ids.
                        If m_startMode = 1 Then
                            hasouKanriNo = String.Format("{0,-8}{1,-4}{2:D12}", ComMemberID, ComPcID, unyou)
                        Else
                            hasouKanriNo = String.Format("{0,-8}{1,-4}{2:D12}", ComMemberID, "0000", unyou)
                        End If


                        ' kanri_no is added to nitemData when it is absent and then set, so the
                        ' table passed to SetPrimaryKeyTableData carries the new number.
                        If IsNullField("kanri_no", nitemData) Then
                            AddField("kanri_no", "管理番号", nitemData)
                        End If
                        SetField("kanri_no", hasouKanriNo, nitemData)
                    End If

                    keyrow = SetPrimaryKeyTableData(m_argData_Ptn, keyTable, nitemData,
                                                     False, True,
                                                     LoopCount + 1, intRenban,
                                                     strIsImportableMessage)
                End If

                ' _tmpSyuyakuNo advances once per new shipment. It is written into the key row
                ' only when that row's tmp_syuyaku_no is blank, so records joining an existing key
                ' row keep its number.
                If Not meisaiBreak Then
                    _tmpSyuyakuNo = _tmpSyuyakuNo + 1
                End If

                If String.IsNullOrEmpty(keyrow("tmp_syuyaku_no").ToString.Trim()) Then
                    keyrow("tmp_syuyaku_no") = _tmpSyuyakuNo
                End If


                InsertTorikomiHead(ComMemberID, ComPcID, LoginGroupID, LoginUserID, LoopCount + 1, nitemData)

                '処理終了

            Else

                Dim chk_error As Boolean = True

                ' Non-fatal path: after AddLeteralValue, the key fields are normalised for each
                ' m_argData_Ptn_field value. An empty key becomes a single space, and the value is
                ' kept in the matching pk_ field. The fields listed first in the Select take no
                ' action in this loop.
                AddLeteralValue(m_argData_Ptn, kokusanm, nitemData)
                For inti As Integer = 0 To nitemData.Rows.Count - 1
                    strstrItem = ReplaceNullValueAsString(nitemData.Rows(inti)("INPUT_VALUE"), String.Empty)
                    strFIELD_JANM = ReplaceNullValueAsString(nitemData.Rows(inti)("FIELD_JANM"), String.Empty)
                    Select Case ReplaceNullValueAsString(nitemData.Rows(inti)("FIELD_NM"), String.Empty).ToUpper().Trim
                        Case "UKETSUKE_YMD"
                            Continue For
                        Case "HASSOU_YMD"
                            Continue For
                        Case "SYUKKA_KIGEN_YMD"
                            Continue For
                        Case "TOCHAKU_KIGEN_YMD"
                            Continue For
                        Case "COMHAISO_NO"
                            Continue For
                        Case "TODOKE_ZIP"
                            Continue For
                        Case "TODOKEADR1_KNJ"
                            Continue For
                        Case "TODOKEADR2_KNJ"
                            Continue For
                        Case "TODOKEADR3_KNJ"
                            Continue For
                        Case "TODOKE_TEL"
                            Continue For
                        Case "hokenkingk".ToUpper()
                            Continue For
                        Case "shina_amn".ToUpper()
                            Continue For
                        Case "kamotugk".ToUpper()
                            Continue For
                        Case "okurijo_no".ToUpper()
                            Continue For
                        Case "sou_kosu".ToUpper()
                            Continue For
                        Case "nihuda_maisu".ToUpper()
                            Continue For
                        Case "sou_juryo".ToUpper()
                            Continue For
                        Case "sou_youseki".ToUpper()
                            Continue For
                        Case "calc_yuryo".ToUpper()
                            Continue For
                        Case "kokyaku_key_cd".ToUpper()
                            If m_argData_Ptn_field = "3" Then
                                If ReplaceNullValueAsString(nitemData.Rows(inti)("INPUT_VALUE"), String.Empty) = String.Empty Then
                                    nitemData.Rows(inti)("INPUT_VALUE") = Space(1)
                                    pk_kokyaku_key_cd = Space(1)
                                Else
                                    pk_kokyaku_key_cd = ReplaceNullValueAsString(nitemData.Rows(inti)("INPUT_VALUE"), String.Empty)
                                End If
                            End If
                        Case "shohin_cd".ToUpper()
                            If m_argData_Ptn_field = "4" Then
                                If ReplaceNullValueAsString(nitemData.Rows(inti)("INPUT_VALUE"), String.Empty) = String.Empty Then
                                    nitemData.Rows(inti)("INPUT_VALUE") = Space(1)
                                    ' An empty shohin_cd for pattern field 4 clears chk_error, so
                                    ' no data or master row is inserted below, although the header
                                    ' is still written.
                                    chk_error = False
                                End If
                                pk_shohin_cd = ReplaceNullValueAsString(nitemData.Rows(inti)("INPUT_VALUE"), String.Empty)
                            End If
                        Case "kiji_cd".ToUpper()
                            If m_argData_Ptn_field = "5" Then
                                If ReplaceNullValueAsString(nitemData.Rows(inti)("INPUT_VALUE"), String.Empty) = String.Empty Then
                                    nitemData.Rows(inti)("INPUT_VALUE") = Space(1)
                                End If
                                pk_kiji_cd = ReplaceNullValueAsString(nitemData.Rows(inti)("INPUT_VALUE"), String.Empty)
                            End If
                        Case "kiji_nm".ToUpper()
                            If m_argData_Ptn_field = "5" Then
                                If ReplaceNullValueAsString(nitemData.Rows(inti)("INPUT_VALUE"), String.Empty) = String.Empty Then
                                    nitemData.Rows(inti)("INPUT_VALUE") = Space(1)
                                End If
                                pk_kiji_nm = ReplaceNullValueAsString(nitemData.Rows(inti)("INPUT_VALUE"), String.Empty)
                            End If
                        Case "kokyaku_long_cd".ToUpper()
                            If m_argData_Ptn_field = "6" Then
                                If ReplaceNullValueAsString(nitemData.Rows(inti)("INPUT_VALUE"), String.Empty) = String.Empty Then
                                    ' A kokyaku_long_cd that is not found in T070CliMst is also
                                    ' replaced by a single space.
                                    nitemData.Rows(inti)("INPUT_VALUE") = Space(1)
                                ElseIf T070CliMst.FindByPrimaryKey(ReplaceNullValueAsString(nitemData.Rows(inti)("INPUT_VALUE"), String.Empty)) Is Nothing Then
                                    nitemData.Rows(inti)("INPUT_VALUE") = Space(1)
                                End If
                                pk_kokyaku_long_cd = ReplaceNullValueAsString(nitemData.Rows(inti)("INPUT_VALUE"), String.Empty)
                            End If
                        Case "todoke_group_cd".ToUpper()
                            If m_argData_Ptn_field = "6" Then
                                If ReplaceNullValueAsString(nitemData.Rows(inti)("INPUT_VALUE"), String.Empty) = String.Empty Then
                                    nitemData.Rows(inti)("INPUT_VALUE") = Space(1)
                                End If
                                pk_todoke_group_cd = ReplaceNullValueAsString(nitemData.Rows(inti)("INPUT_VALUE"), String.Empty)
                            End If

                        Case "tax_rate_kbn".ToUpper()

                            Dim taxRateKbnValue As String = ReplaceNullValueAsString(nitemData.Rows(inti)("INPUT_VALUE"), String.Empty).Trim()

                            ' tax_rate_kbn is checked only when there is both a value and an
                            ' m_TaxRateKbnList. An unknown rate is cleared and logged as BJ/07 at
                            ' level 1.
                            If taxRateKbnValue <> String.Empty AndAlso m_TaxRateKbnList IsNot Nothing AndAlso Not m_TaxRateKbnList.Contains(taxRateKbnValue) Then

                                SetField("tax_rate_kbn", String.Empty, nitemData)

                                intRenban += 1
                                InsertTorikomiMeisai(LoopCount + 1, intRenban,
                                                     strFIELD_JANM, "BJ",
                                                     "07", taxRateKbnValue, "1")

                                If strErrorFlag <> "3" AndAlso strErrorFlag <> "2" Then
                                    strErrorFlag = "1"
                                End If
                            End If

                    End Select
                Next

                SetItemValue("INPUTKBN", nitemData, "0")

                If chk_error Then
                    ' The table name is read from the second row of nitemData, so this step needs
                    ' nitemData to have at least two rows.
                    Dim strTableName As String = ReplaceNullValueAsString(nitemData.Rows(1)("TABLE_NM"), String.Empty)

                    ' m_argDataType 1 and 2 store transaction data, passing whether the flag is 1
                    ' or 2 together with the shipment-continuation state. Other types are master
                    ' data, and their primary keys are checked for existing rows first.
                    If m_argDataType = "1" OrElse
                        m_argDataType = "2" Then
                        If loopnum <> 1 Then
                            InsertTransactionData(nitemData, _
                                                  strErrorFlag = "1" Or strErrorFlag = "2", _
                                                  meisaiBreak, _
                                                  LoopCount + 1, _
                                                  intRenban, _
                                                  strIsImportableMessage, blnConverted)
                        End If
                    Else
                        Dim memberKokyakuInfo As New Dictionary(Of String, String)
                        ' When CheckTorikomiPkExist reports existing keys, each key field present
                        ' in nitemData gets a level-3 02/04 record with the value from
                        ' memberKokyakuInfo, and nothing is inserted.
                        bln_KokyakuKanri = CheckTorikomiPkExist(memberKokyakuInfo)

                        If bln_KokyakuKanri Then
                            For Each item In memberKokyakuInfo
                                Dim chkField As String = item.Key.Trim.ToLower
                                Dim isChkField As Func(Of DataRow, Boolean) = Function(x) x.Item("FIELD_NM").ToString.Trim.ToLower = chkField

                                If nitemData.AsEnumerable().Any(isChkField) Then
                                    Dim rw As DataRow = nitemData.AsEnumerable().First(isChkField)

                                    intRenban += 1
                                    InsertTorikomiMeisai(LoopCount + 1, intRenban, rw.Item("FIELD_JANM").ToString.Trim(), "02", "04", item.Value, "3")
                                End If

                            Next
                            strErrorFlag = "3"
                        Else
                            'データをDBへ保存
                            InsertTable(nitemData, strTableName)

                            ' A master record without a key row gets a new one with the next
                            ' _tmpSyuyakuNo, and m_Normal_Cnt counts it when has_error is False.
                            If keyrow Is Nothing Then
                                _tmpSyuyakuNo = _tmpSyuyakuNo + 1
                                keyrow = SetPrimaryKeyTableData(m_argData_Ptn, keyTable, nitemData,
                                                 strErrorFlag = "1" Or strErrorFlag = "2", False,
                                                 LoopCount + 1, intRenban,
                                                 strIsImportableMessage)
                                keyrow("tmp_syuyaku_no") = _tmpSyuyakuNo
                                If keyrow("has_error").Equals(False) Then
                                    m_Normal_Cnt = m_Normal_Cnt + 1
                                End If
                            End If
                        End If
                    End If
                End If

                'ヘッダはすべて保存
                InsertTorikomiHead(ComMemberID, ComPcID,
                                   LoginGroupID, LoginUserID,
                                   LoopCount + 1, nitemData)

                '明細金額・税額の再計算
                If MemberDic.FixLnkageUtlPbyFlg.Equals("1") AndAlso (bIttaiPaid Or bIttaiPick) Then
                    ' Amounts are recalculated when MemberDic.FixLnkageUtlPbyFlg is "1" and either
                    ' bIttaiPaid or bIttaiPick is set. The detail rows for mt_KanriNo are loaded,
                    ' with single quotes in the number doubled before it goes into the where text.
                    Dim cn As DataAccess = Nothing
                    cn = DataAccess.GetInstance()

                    Dim dtDpcTran As DataTable = Nothing
                    Dim strWhere As String = "and kanri_no = '" + Replace(mt_KanriNo, "'", "''") + "'"
                    Dim dblDtlSeikyuAmn As Decimal = 0
                    Dim dblNimotsuamn As Decimal = 0
                    Dim dblSeikyuAmn As Decimal = 0
                    Dim dblDtlSeikyuAmn8 As Decimal = 0
                    Dim dblDtlSeikyuAmn10 As Decimal = 0
                    Dim dblSeikyuTaxAmn8 As Decimal = 0
                    Dim dblSeikyuTaxAmn10 As Decimal = 0
                    dtDpcTran = T070DpcPlnTrxBDw.GetT070DpcPlnTrxBDwData(cn, strWhere, "")

                    ' Each detail amount is quantity times unit price when both are nonzero (for
                    ' example 3 × 200 = 600, written back to the row), and 0 otherwise. Every
                    ' amount adds to the parcel total. It also goes into the 8 or 10 bucket by
                    ' tax_rate_kbn, with a blank rate counted as 10 and any other rate left out of
                    ' both buckets.
                    For Each drDpc As DataRow In dtDpcTran.Rows
                        dblDtlSeikyuAmn = 0

                        If Not ReplaceNullValueAsLong(drDpc("shohin_suryo"), 0) = 0 _
                            And Not ReplaceNullValueAsLong(drDpc("shohin_tanka"), 0) = 0 Then

                            dblDtlSeikyuAmn = Decimal.Multiply(Convert.ToDecimal(drDpc("shohin_suryo")), Convert.ToDecimal(drDpc("shohin_tanka")))
                            T070DpcPlnTrxBDw.UpdateDetailData_Kingaku(cn, dblDtlSeikyuAmn, drDpc)
                        End If

                        dblNimotsuamn = Decimal.Add(dblNimotsuamn, dblDtlSeikyuAmn)

                        If ReplaceNullValueAsString(drDpc("tax_rate_kbn"), "").Trim = "8" Then
                            dblDtlSeikyuAmn8 = Decimal.Add(dblDtlSeikyuAmn8, dblDtlSeikyuAmn)

                        ElseIf ReplaceNullValueAsString(drDpc("tax_rate_kbn"), "").Trim = "10" Then
                            dblDtlSeikyuAmn10 = Decimal.Add(dblDtlSeikyuAmn10, dblDtlSeikyuAmn)

                        ElseIf ReplaceNullValueAsString(drDpc("tax_rate_kbn"), "").Trim = "" Then
                            dblDtlSeikyuAmn10 = Decimal.Add(dblDtlSeikyuAmn10, dblDtlSeikyuAmn)
                        End If

                    Next

                    ' For each rate present in m_TaxRateKbnList, the list value and the bucket are
                    ' passed to In_Tax_Calc along with the calculation mode from m_drUsrLinMst.
                    ' The two results are summed, and the head is updated through the first detail
                    ' row. A rate missing from the list contributes 0.
                    If dtDpcTran.Rows.Count > 0 Then
                        Dim dblSeikyuAmn8 As Decimal
                        Dim dblSeikyuAmn10 As Decimal

                        If Not m_TaxRateKbnList("8") Is Nothing Then
                            dblSeikyuAmn8 = CType(ReplaceNullValueAsLong(m_TaxRateKbnList("8"), 0), Decimal)
                            dblSeikyuTaxAmn8 = In_Tax_Calc(dblDtlSeikyuAmn8, dblSeikyuAmn8, ReplaceNullValueAsString(m_drUsrLinMst("reduced_tax_calc_kbn"), ""))
                        End If

                        If Not m_TaxRateKbnList("10") Is Nothing Then
                            dblSeikyuAmn10 = CType(ReplaceNullValueAsLong(m_TaxRateKbnList("10"), 0), Decimal)
                            dblSeikyuTaxAmn10 = In_Tax_Calc(dblDtlSeikyuAmn10, dblSeikyuAmn10, ReplaceNullValueAsString(m_drUsrLinMst("seikyu_tax_calc_kbn"), ""))
                        End If

                        dblSeikyuAmn = Decimal.Add(dblSeikyuTaxAmn8, dblSeikyuTaxAmn10)

                        T070DpcPlnTrxHer.UpdateHeadData_2_nimotsuamn(cn, dblNimotsuamn, dtDpcTran(0))
                        T070DpcPlnTrxHer.UpdateHeadData_3_shizaiamt(cn, dblSeikyuAmn, dtDpcTran(0))

                    End If

                End If

                'CVS販別コードが設定されている場合、支店情報を更新
                Dim strCvsHanbetsu As String = GetFieldValue("cvs_hanbetsu_cd", nitemData).Trim
                ' Branch data is updated only when cvs_hanbetsu_cd is not empty, 0 or 6,
                ' m_drUsrLinMst exists, branchshop is "1", and the customer table has rows.
                If (strCvsHanbetsu <> String.Empty) AndAlso
                    (strCvsHanbetsu <> "0") AndAlso
                    (strCvsHanbetsu <> "6") Then
                    Dim cn As DataAccess = Nothing
                    cn = DataAccess.GetInstance()
                    Dim dtKokyaku As DataTable = m_dtCliMstKokyaku
                    If Not m_drUsrLinMst Is Nothing AndAlso branchshop = "1" AndAlso dtKokyaku.Rows.Count > 0 Then
                        T070DpcPlnTrxHer.UpdateHeadData_1_branch(cn, dtKokyaku, mt_KanriNo)
                    End If
                End If

                nitemData.Dispose()
            End If

        Catch ex As Exception
            Throw ex
        Finally
            ' The Finally passes the break code to mae_break_value and clears m_break_cd, so the
            ' next call starts a fresh code and compares it with this one. It also runs when the
            ' second stage throws.
            dt = Nothing
            dtWork.Dispose()
            mae_break_value = m_break_cd
            m_break_cd = String.Empty
        End Try

        Return blnOutput
    End Function

#End Region

End Class
