Imports jp.pelrora.LabelPrintClient.Z01I01V01
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Utility
Imports Byd.Connection

Partial Public Class COM_FILE_CONVERT
#Region "データ更新処理(フィックス用)"
    '---------------------------------------------------------------------------
    '　機能：データ更新処理(フィックス用)のメイン処理
    '　引数：なし
    ' 戻値：True  : 処理終了
    ' 　　　False : 処理エラー
    '---------------------------------------------------------------------------
    Private Function FixDataUpdata() As Boolean

        ' Cuts each line of DataArrayList into fields by the master's ITEM_POS and ITEM_LEN
        ' (1-based byte positions), records a byte-length code in RET_INF, and passes the values
        ' to CheckTable. m_argData_Type picks the layout: "1" is one record per line, "2" is a
        ' line holding m_argKotei_Reccnt repeated blocks, and "3" is header lines followed by
        ' their detail lines. Lines of any other type are skipped.
        Dim intLupCount As Integer              'ループカウンタ
        ' Holds the raw input line for the current pass; every cut in the three layouts is taken
        ' from this line or from lines saved from it in earlier passes.
        Dim strNowData As String                'ファイルデータ　1レコード分
        ' Taken from ITEM_LEN of the current master row, with a null value read as 0; it is both
        ' the cut length and the expected byte count for the length check.
        Dim intItemLen As Integer               '項目長
        ' Taken from ITEM_POS as a 1-based byte position. Zero or null skips the field entirely,
        ' and a negative value is cut as it stands with no length check.
        Dim intItemPos As Integer               '項目位置
        ' Used only in the conversion-record layout, where it holds the field position shifted by
        ' the earlier repeats so the length check measures the right prefix.
        Dim intChkPos As Integer                '項目チェック位置
        ' Index into the master rows; the order of the rows fixes the order of the values handed
        ' to CheckTable.
        Dim intWk_ToUp As Integer               '外部上ループカウンタ
        ' Declared without an initializer, so it starts at 0; this method never assigns it and
        ' only hands it to each CheckTable call.
        Dim intMeisaiCnt As Integer             '明細カウント
        ' Counts the detail lines collected since the last header in the header-and-detail layout;
        ' it sets how many records the next group emission produces and is reset to 0 after each
        ' group.
        Dim intNowOdrRECCNT As Integer          '明細データ行数

        Dim intBandTrailerItemOutLine As Integer        '帯トレイラ項目長不足行(NNNN行目)
        ' Passed to every CheckTable call; this method changes it only after the loop, when the
        ' weight update fails.
        Dim intHeadItemOutLine As Integer               'ヘッダー項目長不足行(NNNN行目)
        ' Starts False and is set True by the first header or by any detail line; it is never set
        ' back to False, so only the first header of the file takes the store-only path.
        Dim blnodorifile_flg As Boolean = False         '入力項目判定フラグ
        ' Holds at most one line, the latest header, because it is only filled when empty or just
        ' after being replaced with a new list.
        Dim arrDataArrayList_Head As New ArrayList      '帯項目用配列
        ' Collects the detail lines of the current group in input order; index intNowRECCNT in the
        ' emission loops reads them back one by one.
        Dim arrDataArrayList_Data As New ArrayList      '明細データ用配列
        ' Rebuilt for every record so values from the previous record never mix in; its entries
        ' line up with the master rows that produced a value.
        Dim arrDataArrayList As New ArrayList           '登録値用配列
        ' The empty table made here is replaced by the result of SelectInOutBTbl before any use.
        Dim tblInOutBTbl As New DataTable               '入出力帯マスタのレコード設定情報

        '項目設定情報を取得
        tblInOutBTbl = SelectInOutBTbl("")

        '得意先宛名1・2,依頼主宛名1・2,顧客名1・2 按分項目件数
        todokeNameProrateList = AutoProrateItemCount(tblInOutBTbl, "todoke_kokyaku1_nm", "todoke_kokyaku2_nm")
        '得意先住所1・2,依頼主住所1・2,顧客住所1・2 按分項目件数
        todokeAddressProrateList = AutoProrateItemCount(tblInOutBTbl, "todoke_kokyaku_adr1", "todoke_kokyaku_adr2", "todoke_kokyaku_adr3")
        ' Same counts for the goirai and kokyaku pairs: names span two master fields and addresses
        ' three.
        goiraiNameProrateList = AutoProrateItemCount(tblInOutBTbl, "goirai_kokyaku1_nm", "goirai_kokyaku2_nm")
        goiraiAddressProrateList = AutoProrateItemCount(tblInOutBTbl, "goirai_kokyaku_adr1", "goirai_kokyaku_adr2", "goirai_kokyaku_adr3")
        kokyakuNameProrateList = AutoProrateItemCount(tblInOutBTbl, "kokyaku1_nm", "kokyaku2_nm")
        kokyakuAddressProrateList = AutoProrateItemCount(tblInOutBTbl, "kokyaku_adr1", "kokyaku_adr2", "kokyaku_adr3")
        ' The address flags are reset on every call, so values from an earlier import don't carry
        ' over.
        todokeAddressProrateListF = False
        goiraiAddressProrateListF = False
        kokyakuAddressProrateListF = False

        Dim RtnCode As Boolean = False          'リターンコード
        ' Sequence number within one input line, raised before each log entry and also passed to
        ' CheckTable; with two failing repeats of one line the entries get 1 and 2.
        Dim intTorikomi_Err_Flg As Integer = 0  '取込時エラーフラグ
        ' Set by a failed field cut so that the following CheckTable step is skipped for that
        ' record, and cleared after that step in both its normal and error paths.
        Dim blnErrer As Boolean = False         'エラーフラグ
        ' Header row index handed to CheckTable for a group that is emitted when the next header
        ' arrives.
        Dim intRec_Cnt As Long = 0                      '明細行位置（代表行）
        ' Row index of the latest header line, so the final group at end of file is checked
        ' against it.
        Dim intHead_Rec_Cnt As Long = 0                 '帯用明細行番号
        ' Counts groups of the header-and-detail layout that reached their last detail; at the
        ' last input line it replaces m_Data_Cnt.
        Dim intODRErrReccnt As Integer = 0              '明細ループ回数
        ' Accumulates field name plus table name for each field whose length code has been
        ' written; it is never cleared in this method, so it grows across all lines of the run.
        Dim strErrFlgTest As String = String.Empty      'エラーフラグ　項目値チェック
        ' Value cut for the current field, reused across fields and records; it is overwritten
        ' before each use.
        Dim strData As String = String.Empty            '登録値
        ' Field name of the master row, used with the table name as the key searched in
        ' strErrFlgTest.
        Dim strFieldNm As String = String.Empty         'フィールド名
        Dim strTableNm As String = String.Empty         'テーブル名
        ' Length check code written to RET_INF: 0 for a full cut, 1 when the bytes before the
        ' field are short, 2 when the bytes up to its end are short, 3 when both are.
        Dim intRet_Inf As Integer = 0                   '返還フラグ（帯項目用)
        ' Source line of the previous length check, compared with the current line to decide
        ' whether RET_INF is written again or set to 0.
        Dim strItem_val As String = String.Empty        '項目値(比較用)

        ' Missing master settings return False before any transaction is begun.
        If tblInOutBTbl Is Nothing Then
            'エラーメッセージ"は存在しません。" &
            m_message = Utility.MessageManger.GetMessage("E0742019210", "入出力マスタ設定情報")
            Return False
        End If

        ' Starts at 0 and reaches each CheckTable call unchanged, since the only later assignment
        ' runs after the loop.
        intHeadItemOutLine = 0                                                       '不足行加算

        ' After this BeginTransaction the connection is closed if it is open, and the transaction
        ' the loop works in is begun again just below.
        m_DataAccess.BeginTransaction()

        ' ADDSTART 2014.08.04 前回トランザクション残り対応
        If Not m_DataAccess Is Nothing Then
            If m_DataAccess.IsOpening = True Then
                m_DataAccess.Close()
            End If
        End If
        ' ADDEND 2014.08.04 前回トランザクション残り対応

        m_DataAccess.BeginTransaction()

        ' Everything from the progress setup to InsertEmkSyorino runs inside this Try, so an
        ' exception that is not caught inside the loop ends the whole import in the handler at the
        ' bottom.
        Try
            ' 進捗ダイアログ 2回目　處理
            ' 処理進捗度　取得
            Dim del As DialogAction = New DialogAction(AddressOf ReadAction)
            ' Progress is stepped every MaxValue rows. Example: 2,500 rows give 25. With fewer
            ' than 100 rows the quotient is 0, and the step becomes 100 divided by the count, so
            ' 40 rows give 2.
            Dim MaxValue = CInt(Math.Truncate(New Decimal(DataArrayList.Count / 100)))
            ' The Count > 0 test leaves an empty file at MaxValue 0; the loop below then runs zero
            ' times, so the Mod by MaxValue is never evaluated. With 150 rows the quotient
            ' truncates to 1 and every row updates the dialog.
            If MaxValue <= 0 AndAlso DataArrayList.Count > 0 Then
                MaxValue = CInt(Math.Truncate(New Decimal(100 / DataArrayList.Count)))
            End If
            ' Progress value sent to ReadAction; it starts at 0 and rises by one per dialog
            ' update.
            Dim State_cnt As Integer = 0
            ' FullAction is a second delegate bound to the same owner form, used once before the
            ' loop.
            Dim Del2 As DialogAction = New DialogAction(AddressOf FullAction)
            ' FullAction runs once with 100 before the loop; State_cnt below is capped at 100.
            m_Form_Status.m_OwnerForm.Invoke(Del2, 100)

            ' One pass per input line; in the header-and-detail layout a single pass may emit a
            ' whole group of earlier detail lines.
            For intLupCount = 0 To DataArrayList.Count - 1
                ' 進捗ダイアログ 2回目　更新
                m_input_hojo_kbn = "0"
                ' Restarts at 0 for each input line, so it numbers the errors logged within one
                ' line.
                intTorikomi_Err_Flg = 0
                ' With MaxValue 25, rows 0, 25, 50 and so on update the dialog, and each update
                ' sends State_cnt before it is raised, so the first value shown is 0.
                If intLupCount Mod MaxValue = 0 Then
                    ' Invoke runs ReadAction on the owner form's thread and waits for it before
                    ' the import continues.
                    m_Form_Status.m_OwnerForm.Invoke(del, State_cnt)
                    ' Keeps the value sent to the dialog at 100 or less however many rows the file
                    ' has.
                    If State_cnt < 100 Then
                        State_cnt += 1
                    End If
                End If

                '現在データ退避
                strNowData = DataArrayList(intLupCount).ToString()

                'レコード区分の判定 ()
                Select Case m_argData_Type
                    ' Data records: each input line becomes exactly one record for CheckTable.
                    Case "1"   'データレコード
                        Try
                            ' A fresh list per line, so a field skipped in this line cannot leave
                            ' a value from the previous line in its slot.
                            arrDataArrayList = New ArrayList()

                            '明細行項目を設定
                            For intWk_ToUp = 0 To tblInOutBTbl.Rows.Count - 1
                                '項目位置判定
                                If Math.Abs(Core.ReplaceNullValueAsLong( _
                                                tblInOutBTbl.Rows(intWk_ToUp)("ITEM_POS"), 0)) _
                                                > 0 Then
                                    ' Reached only for a non-zero ITEM_POS. Rows with zero or null
                                    ' add no entry, so arrDataArrayList holds one entry per
                                    ' remaining master row, in table order. A negative ITEM_POS
                                    ' skips the length check and is cut at ITEM_POS-1 as it
                                    ' stands.
                                    Dim CurrentLpcString As Utility.LpcString = _
                                        New Utility.LpcString(strNowData)

                                    '指定項目を抜く
                                    intItemPos = Convert.ToInt32(Core.ReplaceNullValueAsLong( _
                                        tblInOutBTbl.Rows(intWk_ToUp)("ITEM_POS"), 0))
                                    ' A null ITEM_LEN becomes 0, which cuts an empty value unless
                                    ' the invoice-count rule below replaces it with the whole
                                    ' line.
                                    intItemLen = Convert.ToInt32(Core.ReplaceNullValueAsLong( _
                                        tblInOutBTbl.Rows(intWk_ToUp)("ITEM_LEN"), 0))
                                    '項目位置
                                    If intItemPos > 0 Then
                                        ' Example: ITEM_POS 11 and ITEM_LEN 8 cut bytes 11 to 18,
                                        ' at offset 10.
                                        strData = CurrentLpcString.substringB(intItemPos - 1, intItemLen)
                                        'intRet_Inf(帯項目用)
                                        '===============================================================
                                        '   バイト制限による文字列検査
                                        '   Err.Number = 1 で文字溢れ NG
                                        '   Err.Number = 2 で文字不足 NG
                                        '===============================================================
                                        intRet_Inf = 0
                                        '１文字目より抜く
                                        If intItemPos - 1 = 0 Then
                                            ' 文字不足　チェック
                                            Dim DataString As Utility.LpcString = _
                                                New Utility.LpcString(strData)
                                            ' The field starts at the first byte, so only its own
                                            ' length is checked and codes 1 and 3 cannot occur.
                                            If DataString.LpcLength < intItemLen Then
                                                ' Here code 2 means the cut came back with fewer
                                                ' than ITEM_LEN bytes, as when the line ends inside
                                                ' the field.
                                                intRet_Inf = 2
                                            End If
                                        Else
                                            ' Prefix of ITEM_POS-1 bytes, measured to see whether
                                            ' the line even reaches the field start.
                                            Dim SubDataString1 As Utility.LpcString = _
                                                New Utility.LpcString(CurrentLpcString.substringB(0, intItemPos - 1))
                                            ' Prefix up to the last byte of the field, measured to
                                            ' see whether the line reaches the field end.
                                            Dim SubDataString2 As Utility.LpcString = _
                                                New Utility.LpcString(CurrentLpcString.substringB(0, intItemPos - 1 + intItemLen))
                                            ' The bytes before the field and the bytes up to its
                                            ' end are measured separately. The code is 1 when the
                                            ' part before the field comes back short, 2 when the
                                            ' part up to its end does, and 3 when both do.
                                            ' Example: ITEM_POS 11 and ITEM_LEN 8 expect 10 and 18
                                            ' bytes.
                                            If (SubDataString1.LpcLength < intItemPos - 1) _
                                                And _
                                                 (SubDataString2.LpcLength < intItemPos - 1 + intItemLen) _
                                                  Then
                                                ' Both prefixes are short: the line ends before the
                                                ' field begins. Example: a 7-byte line with ITEM_POS
                                                ' 11 and ITEM_LEN 8 fails both the 10-byte and the
                                                ' 18-byte test.
                                                intRet_Inf = 3
                                            ElseIf SubDataString1.LpcLength < intItemPos - 1 Then
                                                ' Only the part before the field is short; the code
                                                ' checks this before code 2, so it wins when only
                                                ' the first prefix falls short.
                                                intRet_Inf = 1
                                            ElseIf SubDataString2.LpcLength < intItemPos - 1 + intItemLen Then
                                                ' The line reaches the field start but ends inside
                                                ' it. Example: a 15-byte line with ITEM_POS 11 and
                                                ' ITEM_LEN 8 has its 10-byte prefix but not its
                                                ' 18-byte one.
                                                intRet_Inf = 2
                                            End If
                                        End If

                                        ' RET_INF is kept on the master row itself, so it travels
                                        ' with tblInOutBTbl into CheckTable. Rows with a negative
                                        ' ITEM_POS keep the last value written.
                                        tblInOutBTbl.Rows(intWk_ToUp)("RET_INF") = intRet_Inf
                                        ' 送り状枚数(計算重量)対応時は、増やしたデータを削除する対応
                                        If (m_argData_Form.Trim.Equals("3") AndAlso intItemLen = 0) And Convert.ToInt32(Core.ReplaceNullValueAsLong(tblInOutBTbl.Rows(intWk_ToUp)("BS_ITEM_POS"), 0)) = 1 Then
                                            ' Applies only when the data form is "3", ITEM_LEN is
                                            ' 0 and BS_ITEM_POS is 1; the value becomes the whole
                                            ' input line rather than the empty cut.
                                            strData = strNowData
                                        End If

                                        ' Added after the RET_INF write, so the value and its
                                        ' length code always describe the same cut.
                                        arrDataArrayList.Add(strData)
                                    Else
                                        '項目位置が負なら、項目位置を無視した位置から文字ぬき
                                        arrDataArrayList.Add( _
                                            CurrentLpcString.substringB(intItemPos - 1, intItemLen))
                                    End If

                                End If

                            Next intWk_ToUp

                        Catch ext As Exception
                            ' Any exception while cutting fields skips CheckTable for this record
                            ' and logs error 32 with no message text.
                            blnErrer = True         '異常終了
                            ' Raised before logging, so the first error of a line is logged with
                            ' sequence 1.
                            intTorikomi_Err_Flg += 1
                            ' Logs code 32 with the 1-based input line number; for intLupCount 4
                            ' the text is "5 行目", and the entry is written at the log line counter
                            ' plus one.
                            InsertTorikomiRecord( _
                                    intBandTrailerItemOutLine + 1, _
                                    intTorikomi_Err_Flg, _
                                    (intLupCount + 1).ToString() & " 行目", "32", String.Empty, "", "3")
                            ' Advances the log line so the next entry does not reuse this number.
                            intBandTrailerItemOutLine += 1
                            ' Leaves the handler with blnErrer still True, which makes the next
                            ' Try skip CheckTable for this record.
                            Exit Try
                        End Try

                        ' Runs whether or not the cut above failed, so the counting in Finally
                        ' below happens for every data record.
                        Try
                            ' Only a record whose every field was cut reaches CheckTable.
                            If Not (blnErrer) Then
                                '項目チェックOK時は、追加処理を行う
                                If Not CheckTable(tblInOutBTbl, _
                                                    arrDataArrayList, _
                                                    intBandTrailerItemOutLine, _
                                                    intMeisaiCnt, _
                                                    intTorikomi_Err_Flg, intLupCount, intHeadItemOutLine) Then
                                    ' A False from CheckTable ends the import at once; records
                                    ' committed before this one stay written.
                                    Return False
                                End If

                                ' In this path the log line advances once per successful record or
                                ' error 32. An error 33 is logged at the next number without
                                ' advancing, so the next entry written uses the same number.
                                intBandTrailerItemOutLine = intBandTrailerItemOutLine + 1
                            End If


                            '異常終了
                            blnErrer = False        'エラーフラグ初期化

                        Catch ext As Exception
                            ' Cleared here as well, so an exception from CheckTable does not make
                            ' the next record skip its check.
                            blnErrer = False        '異常終了/エラーフラグ初期化
                            ' Same per-line sequence as error 32, so a line that fails both steps
                            ' logs sequences 1 and 2.
                            intTorikomi_Err_Flg += 1

                            '項目チェックWAR時は、警告ログ出力
                            Dim w_Err_Message As New LpcString(ext.Message.ToString(), System.Text.Encoding.Unicode)
                            ' Logs code 33 with the exception text; the message is cut with
                            ' substringB(0, 255), measured in the Unicode encoding given to
                            ' LpcString.
                            InsertTorikomiRecord( _
                                    intBandTrailerItemOutLine + 1, _
                                    intTorikomi_Err_Flg, _
                                    (intLupCount + 1).ToString() & " 行目", "33", String.Empty, w_Err_Message.substringB(0, 255), "3")

                            ' Leaves the handler so the Finally block still runs and the loop
                            ' moves to the commit step.
                            Exit Try
                        Finally
                            ' meisaiBreak is not set in this branch, so the value left by an
                            ' earlier record decides whether this record is counted. The count
                            ' rises even when extraction or CheckTable failed.
                            If meisaiBreak = False Then
                                ' Counts records while meisaiBreak is False; only the
                                ' header-and-detail layout changes that flag.
                                m_Data_Cnt = m_Data_Cnt + 1
                            End If
                        End Try

                        ' 帯トレイラー対応
                        Dim tran As DataAccess = Byd.Connection.DataAccess.GetInstance()
                        ' Commits only when the instance holds a transaction; with none, this step
                        ' neither commits nor begins one.
                        If Not tran.Transaction Is Nothing Then
                            ' Commits the rows of this record before the next line is read.
                            tran.Commit()
                            ' Begins a fresh transaction so the next record's rows are also
                            ' committed on their own.
                            tran.BeginTransaction()
                        End If

                    ' Conversion records: one input line holds m_argKotei_Reccnt repeated blocks,
                    ' and each block becomes its own record.
                    Case "2"
                        ' Outer Try: an exception outside the inner handlers, such as one in the
                        ' trim to m_argRec_Len, abandons the remaining repeats of this line and
                        ' logs error 32 below.
                        Try
                            'データ変換レコード(キーブレイク処理と繰返し処理を行う）
                            'キーブレイクチェック用の初期値を設定
                            m_HeaderBreak_Item = "DUMMY"
                            ' The value includes the input row index, so it differs for every
                            ' input line.
                            m_HeaderBreak_Value = "DUMMY" & intLupCount.ToString()


                            '--キーブレイクチェック--
                            '-----------------------
                            '繰返し項目値の判定
                            For intNowRECCNT As Long = 0 To m_argKotei_Reccnt - 1
                                ' m_MeisaiFuku is False only for the first repeat of a line.
                                If intNowRECCNT = 0 Then                '初回レコードは、通常処理
                                    m_MeisaiFuku = False                '明細復活処理フラグをオフ
                                Else
                                    m_MeisaiFuku = True                 '明細復活処理フラグをオン
                                End If


                                '現在データを余分を落として退避
                                Dim CurrentLpcString As Utility.LpcString = _
                                    New Utility.LpcString(strNowData)
                                ' Every cut below is taken from the record trimmed to m_argRec_Len
                                ' bytes; bytes past that length are not read.
                                Dim intMeisaiTrim As String = _
                                    CurrentLpcString.substringB(0, CInt(m_argRec_Len))

                                '繰り返し項目開始位置＋長さ
                                Dim intKoteiPos As Long = m_argKotei_Pos
                                ' Despite its name, this is the end position of the whole repeated
                                ' block, not a length.
                                Dim intKoteiLen As Long = m_argKotei_Pos + (m_argKotei_Len * m_argKotei_Reccnt)

                                ' New list per repeat; fields outside the repeated block are cut
                                ' again for every repeat, so each record carries them.
                                arrDataArrayList = New ArrayList()

                                '繰返し件数分の配列分明細行項目を設定
                                Try
                                    ' The master rows are walked once per repeat, giving
                                    ' m_argKotei_Reccnt value lists for one input line.
                                    For intWk_ToUp = 0 To tblInOutBTbl.Rows.Count - 1

                                        'オーダファイル項目のとき処理
                                        'オーダファイルの時は 'O'　帯項目のときは'H'　その他は''
                                        strFieldNm = Core.ReplaceNullValueAsString(tblInOutBTbl.Rows(intWk_ToUp)("FIELD_NM"), String.Empty)
                                        ' Table name joins the field name as the key kept in
                                        ' strErrFlgTest.
                                        strTableNm = Core.ReplaceNullValueAsString(tblInOutBTbl.Rows(intWk_ToUp)("TABLE_NM"), String.Empty)
                                        ' Read before the position test, so the shift and the
                                        ' bounds test below both use the raw 1-based position.
                                        intItemPos = Convert.ToInt32(Core.ReplaceNullValueAsLong( _
                                                         tblInOutBTbl.Rows(intWk_ToUp)("ITEM_POS"), 0))
                                        ' ITEM_LEN of the row, null read as 0; used for the cut
                                        ' and the expected byte count.
                                        intItemLen = Convert.ToInt32(Core.ReplaceNullValueAsLong( _
                                                         tblInOutBTbl.Rows(intWk_ToUp)("ITEM_LEN"), 0))
                                        ' Rows with zero or null ITEM_POS add no entry for any
                                        ' repeat.
                                        If Math.Abs(intItemPos) > 0 Then

                                            '位置が指定されている場合
                                            If intItemPos > 0 Then
                                                '繰り返し指定項目の前後であれば処理　指定されていなければその他と同じ処理
                                                If intItemPos > intKoteiPos AndAlso intItemPos < intKoteiLen Then
                                                    '指定項目を抜く
                                                    Dim SubMeisaiData As Utility.LpcString = _
                                                                    New Utility.LpcString(intMeisaiTrim)
                                                    ' The repeated block is shifted by the repeat
                                                    ' number. Example: m_argKotei_Pos 20, m_argKotei_Len
                                                    ' 10, three repeats give an end of 50; a field at
                                                    ' ITEM_POS 25 lies inside, and for repeat 2 the cut
                                                    ' starts at offset 44.
                                                    strData = SubMeisaiData.substringB((intNowRECCNT * m_argKotei_Len) + intItemPos - 1, intItemLen)

                                                    'intRet_Inf(帯項目用)
                                                    '===============================================================
                                                    '   バイト制限による文字列検査
                                                    '   Err.Number = 1 で文字溢れ NG
                                                    '   Err.Number = 2 で文字不足 NG
                                                    '===============================================================
                                                    intRet_Inf = 0
                                                    ' Length checks use the shifted position, so the
                                                    ' bytes before the field include the earlier
                                                    ' repetitions.
                                                    intChkPos = (intNowRECCNT * m_argKotei_Len) + intItemPos
                                                    '１文字目より抜く
                                                    If intChkPos - 1 = 0 Then
                                                        ' 文字不足　チェック
                                                        Dim DataString As Utility.LpcString = _
                                                            New Utility.LpcString(strData)
                                                        ' Reached only when the shifted position is 1, which
                                                        ' needs repeat 0 and ITEM_POS 1.
                                                        If DataString.LpcLength < intItemLen Then
                                                            ' Code 2: the cut returned fewer than ITEM_LEN
                                                            ' bytes.
                                                            intRet_Inf = 2
                                                        End If
                                                    Else
                                                        ' Prefix before the shifted field. Example: repeat
                                                        ' 1, m_argKotei_Len 10, ITEM_POS 25 gives intChkPos
                                                        ' 35, so 34 bytes are expected here.
                                                        Dim SubDataString1 As Utility.LpcString = _
                                                            New Utility.LpcString(SubMeisaiData.substringB(0, intChkPos - 1))
                                                        ' Prefix up to the shifted field end; with intChkPos
                                                        ' 35 and ITEM_LEN 4 it must reach 38 bytes.
                                                        Dim SubDataString2 As Utility.LpcString = _
                                                            New Utility.LpcString(SubMeisaiData.substringB(0, intChkPos - 1 + intItemLen))
                                                        ' Both prefixes are measured from the trimmed
                                                        ' record, so a record cut short by m_argRec_Len also
                                                        ' shows as short here.
                                                        If (SubDataString1.LpcLength < intChkPos - 1) _
                                                            And _
                                                         (SubDataString2.LpcLength < intChkPos - 1 + intItemLen) _
                                                          Then
                                                            ' The trimmed record ends before the shifted field
                                                            ' begins.
                                                            intRet_Inf = 3
                                                        ElseIf SubDataString1.LpcLength < intChkPos - 1 Then
                                                            ' Only the part before the shifted field is short.
                                                            intRet_Inf = 1
                                                        ElseIf SubDataString2.LpcLength < intChkPos - 1 + intItemLen Then
                                                            ' The trimmed record reaches the shifted field start
                                                            ' but ends inside it.
                                                            intRet_Inf = 2
                                                        End If
                                                    End If
                                                Else
                                                    '指定項目を抜く
                                                    Dim SubMeisaiData As Utility.LpcString = _
                                                        New Utility.LpcString(intMeisaiTrim)
                                                    ' Positions outside the repeated block are not
                                                    ' shifted, so every repeat of the line gets the same
                                                    ' value for this field.
                                                    strData = SubMeisaiData.substringB(intItemPos - 1, intItemLen)

                                                    ' Fresh code for the unshifted field; the checks
                                                    ' below use ITEM_POS as it stands.
                                                    intRet_Inf = 0
                                                    '１文字目より抜く
                                                    If intItemPos - 1 = 0 Then
                                                        ' 文字不足　チェック
                                                        Dim DataString As Utility.LpcString = _
                                                            New Utility.LpcString(strData)
                                                        ' Reached when the field starts at byte 1, so only
                                                        ' the cut length is compared with ITEM_LEN.
                                                        If DataString.LpcLength < intItemLen Then
                                                            ' Code 2: the cut is shorter than ITEM_LEN.
                                                            intRet_Inf = 2
                                                        End If
                                                    Else
                                                        ' Prefix before the unshifted field, measured
                                                        ' against ITEM_POS-1 bytes.
                                                        Dim SubDataString1 As Utility.LpcString = _
                                                            New Utility.LpcString(SubMeisaiData.substringB(0, intItemPos - 1))
                                                        ' Prefix up to the unshifted field end, measured
                                                        ' against ITEM_POS-1+ITEM_LEN bytes.
                                                        Dim SubDataString2 As Utility.LpcString = _
                                                            New Utility.LpcString(SubMeisaiData.substringB(0, intItemPos - 1 + intItemLen))
                                                        ' The order of tests makes 3 win over 1 and 1 win
                                                        ' over 2.
                                                        If (SubDataString1.LpcLength < intItemPos - 1) _
                                                            And _
                                                         (SubDataString2.LpcLength < intItemPos - 1 + intItemLen) _
                                                          Then
                                                            ' The trimmed record ends before this field begins.
                                                            intRet_Inf = 3
                                                        ElseIf SubDataString1.LpcLength < intItemPos - 1 Then
                                                            ' Only the bytes before the field are short.
                                                            intRet_Inf = 1
                                                        ElseIf SubDataString2.LpcLength < intItemPos - 1 + intItemLen Then
                                                            ' The trimmed record ends inside this field.
                                                            intRet_Inf = 2
                                                        End If
                                                    End If
                                                End If

                                                ' 送り状枚数(計算重量)対応時は、増やしたデータを削除する対応
                                                If (m_argData_Form.Trim.Equals("3") AndAlso intItemLen = 0) And Convert.ToInt32(Core.ReplaceNullValueAsLong(tblInOutBTbl.Rows(intWk_ToUp)("BS_ITEM_POS"), 0)) = 1 Then
                                                    ' Under the invoice-count rule, the value becomes
                                                    ' the whole trimmed record instead of the empty cut.
                                                    strData = intMeisaiTrim
                                                End If

                                                ' Added before RET_INF is decided, so the value goes
                                                ' to CheckTable even when its length code is set to
                                                ' 0 below.
                                                arrDataArrayList.Add(strData)

                                                '返還項目設定
                                                '前行と同データか確認
                                                If (intMeisaiTrim) <> strItem_val Then
                                                    ' The line differs from the one checked last, so the
                                                    ' real code is written. strItem_val is set to the
                                                    ' same line after every field, so within one line
                                                    ' only the first positive-position field takes this
                                                    ' branch.
                                                    tblInOutBTbl.Rows(intWk_ToUp)("RET_INF") = intRet_Inf
                                                    ' Recording the key here makes later fields with the
                                                    ' same name and table on the same line fall through
                                                    ' to the 0 branch.
                                                    strErrFlgTest += strFieldNm & strTableNm
                                                ElseIf strErrFlgTest.IndexOf(strFieldNm & strTableNm) < 0 Then
                                                    '値は同じだがエラーは出力されていない。
                                                    tblInOutBTbl.Rows(intWk_ToUp)("RET_INF") = intRet_Inf
                                                    ' First time this field key is seen on an unchanged
                                                    ' line: the real code is written and the key
                                                    ' recorded.
                                                    strErrFlgTest += strFieldNm & strTableNm
                                                Else
                                                    '既にエラーメッセージは出力されているのでエラーは出力しない。
                                                    tblInOutBTbl.Rows(intWk_ToUp)("RET_INF") = 0
                                                End If

                                                ' Later fields of this line, and all later repeats
                                                ' of it, see the same value and take the branches
                                                ' below instead of the first one.
                                                strItem_val = intMeisaiTrim

                                            ElseIf intItemPos > intKoteiPos AndAlso intItemPos < intKoteiLen Then
                                                '指定項目を抜く
                                                Dim SubMeisaiData As Utility.LpcString = _
                                                    New Utility.LpcString(intMeisaiTrim)
                                                ' Same shifted cut as for a positive position inside
                                                ' the block, but with no length check and no RET_INF
                                                ' write.
                                                arrDataArrayList.Add(SubMeisaiData.substringB((intNowRECCNT * m_argKotei_Len) + intItemPos - 1, intItemLen))
                                            Else
                                                '指定項目を抜く
                                                Dim SubMeisaiData As Utility.LpcString = _
                                                    New Utility.LpcString(intMeisaiTrim)
                                                ' Cut at ITEM_POS-1 as it stands, with no shift,
                                                ' length check or RET_INF write.
                                                arrDataArrayList.Add(SubMeisaiData.substringB(intItemPos - 1, intItemLen))
                                            End If

                                        End If
                                    Next intWk_ToUp
                                Catch ext As Exception
                                    ' Marks only the current repeat; the next repeat starts again
                                    ' with the cut.
                                    blnErrer = True         '異常終了
                                    ' Per-line sequence, so the error entries of several repeats
                                    ' of one line number 1, 2 and so on.
                                    intTorikomi_Err_Flg += 1
                                    ' Logs error 32 against the input line; the repeat number is
                                    ' not part of the text, so all repeats of a line share "N 行目".
                                    InsertTorikomiRecord( _
                                            intBandTrailerItemOutLine + 1, _
                                            intTorikomi_Err_Flg, _
                                            (intLupCount + 1).ToString() & " 行目", "32", String.Empty, "", "3")
                                    ' Advances the log line so the next entry gets a new number.
                                    intBandTrailerItemOutLine += 1
                                    ' blnErrer stays True, so CheckTable is skipped for this
                                    ' repeat only.
                                    Exit Try
                                End Try

                                '-- 修正START　2012/09/03
                                Try
                                    ' Only a repeat whose fields were all cut reaches CheckTable.
                                    If Not (blnErrer) Then
                                        '項目チェックOK時は、追加処理を行う
                                        If Not CheckTable(tblInOutBTbl, _
                                                            arrDataArrayList, _
                                                            intBandTrailerItemOutLine, _
                                                            intMeisaiCnt, _
                                                            intTorikomi_Err_Flg, intLupCount, intHeadItemOutLine) Then
                                            ' Ends the whole import; repeats committed earlier
                                            ' stay written and the rest of this line is not
                                            ' processed.
                                            Return False
                                        End If
                                        ' One log line per checked repeat.
                                        intBandTrailerItemOutLine = intBandTrailerItemOutLine + 1
                                    End If

                                    '異常終了
                                    blnErrer = False        'エラーフラグ初期化

                                Catch ext As Exception
                                    ' Cleared so the next repeat is checked normally.
                                    blnErrer = False        '異常終了  'エラーフラグ初期化
                                    ' Raised before the warning entry so it has its own sequence.
                                    intTorikomi_Err_Flg += 1

                                    '項目チェックWAR時は、警告ログ出力
                                    Dim w_Err_Message As New LpcString(ext.Message.ToString(), System.Text.Encoding.Unicode)
                                    ' Logs code 33 with the exception text cut by substringB(0,
                                    ' 255); unlike error 32 here, the log line is not advanced
                                    ' after it.
                                    InsertTorikomiRecord( _
                                        intBandTrailerItemOutLine + 1, _
                                        intTorikomi_Err_Flg, _
                                        (intLupCount + 1).ToString() & " 行目", "33", String.Empty, w_Err_Message.substringB(0, 255), "3")

                                    ' Leaves the handler so Finally still counts the repeat.
                                    Exit Try
                                Finally
                                    ' meisaiBreak is not set in this layout, so every repeat
                                    ' counts only while the value left by earlier code is False.
                                    If meisaiBreak = False Then
                                        ' One count per repeat, so a line with three repeats can
                                        ' add three.
                                        m_Data_Cnt = m_Data_Cnt + 1
                                    End If
                                End Try
                                '-- 修正END　2012/09/03

                                Dim tran As DataAccess = Byd.Connection.DataAccess.GetInstance()
                                ' Commit per repeat, so each repeated block is its own unit.
                                If Not tran.Transaction Is Nothing Then
                                    ' The block's rows are written before the next repeat is cut.
                                    tran.Commit()
                                    ' A new transaction for the next repeat or line.
                                    tran.BeginTransaction()
                                End If
                            Next intNowRECCNT

                        Catch ext As Exception
                            ' Counts this failure in the line's sequence.
                            intTorikomi_Err_Flg += 1
                            ' Logs error 32 for a failure that left the repeat loop; no further
                            ' repeats of this line are processed.
                            InsertTorikomiRecord( _
                                    intBandTrailerItemOutLine + 1, _
                                    intTorikomi_Err_Flg, _
                                    (intLupCount + 1).ToString() & " 行目", "32", String.Empty, "", "3")
                            ' Advances the log line after this entry.
                            intBandTrailerItemOutLine += 1
                        End Try

                    ' Header-and-detail records: a line whose kind field equals m_argRech_Kbn is a
                    ' header, every other line is a detail of the group that the next header
                    ' closes.
                    Case "3"    '範囲　ブレイク
                        '抽出レコード区分'9'キーブレイクした中の最後のみ登録

                        '文字の切り出し
                        Dim CurrentLpcString As Utility.LpcString = _
                            New Utility.LpcString(strNowData)

                        'レコード区分で最後の行か否か判断
                        If CurrentLpcString.substringB(m_argRec_Pos, m_argRec_Kblen) = m_argRech_Kbn Then
                            ' エラーチェック回避用 2010.08.31
                            intRec_Cnt = intHead_Rec_Cnt
                            ' The row index of the previous header is saved first, because the
                            ' details emitted below belong to that header. Example: with a header
                            ' at row 0, details at rows 1 to 3 and a header at row 4, rows 1 to 3
                            ' are checked with intRec_Cnt 0, and intHead_Rec_Cnt becomes 4 for the
                            ' next group.
                            intHead_Rec_Cnt = intLupCount

                            '区分最終行
                            '累計計算　行
                            If Not blnodorifile_flg Then

                                'レコード区分'9'前の行
                                arrDataArrayList_Head.Add(strNowData)

                                '送り状枚数・集配個数のオーダファイルの
                                'レコード区分が9のレコードの時も入力項目判定をする。
                                'その判定を行うためのフラグを設定する。
                                blnodorifile_flg = True
                            Else
                                'キーブレイクチェック用の初期値を設定
                                m_HeaderBreak_Item = "DUMMY"
                                ' The line index makes the break value unique per emission.
                                m_HeaderBreak_Value = "DUMMY" & intLupCount.ToString()

                                '--キーブレイクチェック--
                                '-----------------------
                                '繰返し項目値の判定
                                For intNowRECCNT As Integer = 0 To intNowOdrRECCNT - 1

                                    '繰返し明細で取込データ不足時
                                    Try
                                        ' meisaiBreak is False for the first detail of a group and
                                        ' True for the rest. The same flag gates the m_Data_Cnt
                                        ' increment in the data-record and conversion-record
                                        ' paths, which don't set it themselves.
                                        If intNowRECCNT = 0 Then        '初回レコードは、通常処理
                                            meisaiBreak = False         '明細ブレイクフラグをオフ
                                        Else
                                            meisaiBreak = True          '明細ブレイクフラグをオン
                                        End If

                                        ' New list per detail, so each detail yields its own
                                        ' record for CheckTable.
                                        arrDataArrayList = New ArrayList()

                                        ' For each detail the master rows are walked in order,
                                        ' mixing header fields and detail fields in one list.
                                        For intWk_ToUp = 0 To tblInOutBTbl.Rows.Count - 1
                                            'オーダファイル項目のとき処理
                                            'オーダファイルの時は 'O'　帯項目のときは'H'　その他は''
                                            strFieldNm = Core.ReplaceNullValueAsString(tblInOutBTbl.Rows(intWk_ToUp)("FIELD_NM"), String.Empty)

                                            ' With the field name it forms the key searched in
                                            ' strErrFlgTest below.
                                            strTableNm = Core.ReplaceNullValueAsString(tblInOutBTbl.Rows(intWk_ToUp)("TABLE_NM"), String.Empty)

                                            ' "H" fields come from the group's header line and all
                                            ' others from the current detail line. A non-"H" field
                                            ' with a negative ITEM_POS adds no entry.
                                            If Core.ReplaceNullValueAsString( _
                                                tblInOutBTbl.Rows(intWk_ToUp)("HB_KBN"), String.Empty) = "H" Then

                                                '項目位置
                                                If Math.Abs(Core.ReplaceNullValueAsLong( _
                                                    tblInOutBTbl.Rows(intWk_ToUp)("ITEM_POS"), 0)) _
                                                    > 0 Then

                                                    ' Header fields always come from the first and only
                                                    ' entry of the header list. When detail lines come
                                                    ' before any header, this list is still empty at the
                                                    ' first header, the read throws, and the detail is
                                                    ' logged as error 32.
                                                    Dim CurrentOdrLpcString As Utility.LpcString = _
                                                        New Utility.LpcString(arrDataArrayList_Head(0).ToString)
                                                    ' Re-tests the sign: only a positive position gets
                                                    ' the length check and a RET_INF write.
                                                    If Core.ReplaceNullValueAsLong( _
                                                        tblInOutBTbl.Rows(intWk_ToUp)("ITEM_POS"), 0) > 0 Then

                                                        '項目位置が指定されている場合
                                                        strData = CurrentOdrLpcString.substringB((Core.ReplaceNullValueAsLong( _
                                                        tblInOutBTbl.Rows(intWk_ToUp)("ITEM_POS"), 0) - 1), Core.ReplaceNullValueAsLong( _
                                                        tblInOutBTbl.Rows(intWk_ToUp)("ITEM_LEN"), 0))

                                                        'intRet_Inf(帯項目用)
                                                        '===============================================================
                                                        '   バイト制限による文字列検査
                                                        '   Err.Number = 1 で文字溢れ NG
                                                        '   Err.Number = 2 で文字不足 NG
                                                        '===============================================================
                                                        intRet_Inf = 0
                                                        ' Re-read after the cut so the length checks use the
                                                        ' same position as the cut.
                                                        intItemPos = Core.ReplaceNullValueAsLong( _
                                                            tblInOutBTbl.Rows(intWk_ToUp)("ITEM_POS"), 0)
                                                        ' ITEM_LEN, null read as 0, used as the expected
                                                        ' byte count.
                                                        intItemLen = Core.ReplaceNullValueAsLong( _
                                                            tblInOutBTbl.Rows(intWk_ToUp)("ITEM_LEN"), 0)
                                                        '１文字目より抜く
                                                        If intItemPos - 1 = 0 Then
                                                            ' 文字不足　チェック
                                                            Dim DataString As Utility.LpcString = _
                                                                New Utility.LpcString(strData)
                                                            ' Field at byte 1: only the cut length is compared.
                                                            If DataString.LpcLength < intItemLen Then
                                                                ' Code 2: the header cut is shorter than ITEM_LEN.
                                                                intRet_Inf = 2
                                                            End If
                                                        Else
                                                            ' Prefix of the header line before the field.
                                                            Dim SubDataString1 As Utility.LpcString = _
                                                                New Utility.LpcString(CurrentOdrLpcString.substringB(0, intItemPos - 1))
                                                            ' Prefix of the header line up to the field end.
                                                            Dim SubDataString2 As Utility.LpcString = _
                                                                New Utility.LpcString(CurrentOdrLpcString.substringB(0, intItemPos - 1 + intItemLen))
                                                            ' Both prefixes short means the header line ends
                                                            ' before the field.
                                                            If (SubDataString1.LpcLength < intItemPos - 1) _
                                                                And _
                                                               (SubDataString2.LpcLength < intItemPos - 1 + intItemLen) _
                                                                Then
                                                                ' Code 3: nothing of the field is present in the
                                                                ' header line.
                                                                intRet_Inf = 3
                                                            ElseIf SubDataString1.LpcLength < intItemPos - 1 Then
                                                                ' Code 1: only the part before the field is short.
                                                                intRet_Inf = 1
                                                            ElseIf SubDataString2.LpcLength < intItemPos - 1 + intItemLen Then
                                                                ' Code 2: the header line ends inside the field.
                                                                intRet_Inf = 2
                                                            End If
                                                        End If

                                                        ' 送り状枚数(計算重量)対応時は、増やしたデータを削除する対応
                                                        If (m_argData_Form.Trim.Equals("3") AndAlso intItemLen = 0) And Convert.ToInt32(Core.ReplaceNullValueAsLong(tblInOutBTbl.Rows(intWk_ToUp)("BS_ITEM_POS"), 0)) = 1 Then
                                                            ' Under the invoice-count rule, a header field takes
                                                            ' the whole header line.
                                                            strData = arrDataArrayList_Head(0).ToString()
                                                        End If

                                                        ' Added before RET_INF is decided, like the detail
                                                        ' fields.
                                                        arrDataArrayList.Add(strData)


                                                        '返還項目設定
                                                        '前行と同データか確認
                                                        If Not arrDataArrayList_Head(0).ToString() = strItem_val Then
                                                            ' Header fields are compared by the header line,
                                                            ' which stays the same for every detail of a group;
                                                            ' after the first write the key is in strErrFlgTest
                                                            ' and later details get 0.
                                                            tblInOutBTbl.Rows(intWk_ToUp)("RET_INF") = intRet_Inf
                                                            ' Records the key so the same header field is not
                                                            ' reported again for the same header line.
                                                            strErrFlgTest += strFieldNm & strTableNm
                                                        ElseIf strErrFlgTest.IndexOf(strFieldNm & strTableNm) < 0 Then
                                                            '値は同じだがエラーは出力されていない。
                                                            tblInOutBTbl.Rows(intWk_ToUp)("RET_INF") = intRet_Inf
                                                            strErrFlgTest += strFieldNm & strTableNm
                                                        Else
                                                            '既にエラーメッセージは出力されているのでエラーは出力しない。
                                                            tblInOutBTbl.Rows(intWk_ToUp)("RET_INF") = 0
                                                        End If
                                                        ' Kept as the header line, so the next header field
                                                        ' of this detail compares equal and only the key
                                                        ' test decides.
                                                        strItem_val = arrDataArrayList_Head(0).ToString()

                                                    Else
                                                        '項目位置が負なら、項目位置を無視した位置から文字ぬき
                                                        arrDataArrayList.Add( _
                                                            CurrentOdrLpcString.substringB((Core.ReplaceNullValueAsLong( _
                                                            tblInOutBTbl.Rows(intWk_ToUp)("ITEM_POS"), 0) - 1), Core.ReplaceNullValueAsLong( _
                                                            tblInOutBTbl.Rows(intWk_ToUp)("ITEM_LEN"), 0)))
                                                    End If

                                                End If
                                            Else
                                                '項目位置
                                                If Core.ReplaceNullValueAsLong( _
                                                    tblInOutBTbl.Rows(intWk_ToUp)("ITEM_POS"), 0) > 0 Then

                                                    ' The detail line for this repeat; index
                                                    ' intNowRECCNT runs over the details collected for
                                                    ' this group.
                                                    Dim CurrentOdrLpcString As Utility.LpcString = _
                                                        New Utility.LpcString(arrDataArrayList_Data(intNowRECCNT).ToString)

                                                    ' Cut from the detail line, using ITEM_POS-1 and
                                                    ' ITEM_LEN as stored.
                                                    strData = CurrentOdrLpcString.substringB((Core.ReplaceNullValueAsLong( _
                                                        tblInOutBTbl.Rows(intWk_ToUp)("ITEM_POS"), 0) - 1), Core.ReplaceNullValueAsLong( _
                                                        tblInOutBTbl.Rows(intWk_ToUp)("ITEM_LEN"), 0))

                                                    'intRet_Inf(帯項目用)
                                                    '===============================================================
                                                    '   バイト制限による文字列検査
                                                    '   Err.Number = 1 で文字溢れ NG
                                                    '   Err.Number = 2 で文字不足 NG
                                                    '===============================================================
                                                    intRet_Inf = 0
                                                    ' Re-read after the cut so the checks use the same
                                                    ' position.
                                                    intItemPos = Core.ReplaceNullValueAsLong( _
                                                        tblInOutBTbl.Rows(intWk_ToUp)("ITEM_POS"), 0)
                                                    ' ITEM_LEN, null read as 0, as the expected byte
                                                    ' count.
                                                    intItemLen = Core.ReplaceNullValueAsLong( _
                                                        tblInOutBTbl.Rows(intWk_ToUp)("ITEM_LEN"), 0)
                                                    '１文字目より抜く
                                                    If intItemPos - 1 = 0 Then
                                                        ' 文字不足　チェック
                                                        Dim DataString As Utility.LpcString = _
                                                            New Utility.LpcString(strData)
                                                        ' Field at byte 1: only the cut length is compared.
                                                        If DataString.LpcLength < intItemLen Then
                                                            ' Code 2: the detail cut is shorter than ITEM_LEN.
                                                            intRet_Inf = 2
                                                        End If
                                                    Else
                                                        ' Prefix of the detail line before the field.
                                                        Dim SubDataString1 As Utility.LpcString = _
                                                            New Utility.LpcString(CurrentOdrLpcString.substringB(0, intItemPos - 1))
                                                        ' Prefix of the detail line up to the field end.
                                                        Dim SubDataString2 As Utility.LpcString = _
                                                            New Utility.LpcString(CurrentOdrLpcString.substringB(0, intItemPos - 1 + intItemLen))
                                                        ' The order makes 3 win over 1, and 1 win over 2.
                                                        If (SubDataString1.LpcLength < intItemPos - 1) _
                                                                            And _
                                                                         (SubDataString2.LpcLength < intItemPos - 1 + intItemLen) _
                                                                          Then
                                                            ' Code 3: the detail line ends before the field
                                                            ' begins.
                                                            intRet_Inf = 3
                                                        ElseIf SubDataString1.LpcLength < intItemPos - 1 Then
                                                            ' Code 1: only the bytes before the field are short.
                                                            intRet_Inf = 1
                                                        ElseIf SubDataString2.LpcLength < intItemPos - 1 + intItemLen Then
                                                            ' Code 2: the detail line ends inside the field.
                                                            intRet_Inf = 2
                                                        End If
                                                    End If

                                                    ' 送り状枚数(計算重量)対応時は、増やしたデータを削除する対応
                                                    If (m_argData_Form.Trim.Equals("3") AndAlso intItemLen = 0) And Convert.ToInt32(Core.ReplaceNullValueAsLong(tblInOutBTbl.Rows(intWk_ToUp)("BS_ITEM_POS"), 0)) = 1 Then
                                                        ' Under the invoice-count rule, a detail field takes
                                                        ' the whole detail line.
                                                        strData = arrDataArrayList_Data(intNowRECCNT).ToString()
                                                    End If

                                                    ' Detail values come after or between header values
                                                    ' in master-row order.
                                                    arrDataArrayList.Add(strData)

                                                    '返還項目設定
                                                    '前行と同データか確認
                                                    ' A detail field is compared by its own line, so each detail of
                                                    ' the group reports its own length result.
                                                    If Not arrDataArrayList_Data(intNowRECCNT).ToString() = strItem_val Then
                                                        ' strItem_val holds the header line here, which
                                                        ' differs from a detail line, so a detail field
                                                        ' writes its real code each time.
                                                        tblInOutBTbl.Rows(intWk_ToUp)("RET_INF") = intRet_Inf
                                                        ' The key is still recorded, so a header field with
                                                        ' the same name and table is later treated as
                                                        ' already reported.
                                                        strErrFlgTest += strFieldNm & strTableNm
                                                    ElseIf strErrFlgTest.IndexOf(strFieldNm & strTableNm) < 0 Then
                                                        '値は同じだがエラーは出力されていない。
                                                        tblInOutBTbl.Rows(intWk_ToUp)("RET_INF") = intRet_Inf
                                                        ' Reached only when the detail line equals the
                                                        ' header line text and the key is new.
                                                        strErrFlgTest += strFieldNm & strTableNm
                                                    Else
                                                        '既にエラーメッセージは出力されているのでエラーは出力しない。
                                                        tblInOutBTbl.Rows(intWk_ToUp)("RET_INF") = 0
                                                    End If
                                                    ' The header line stays the value to compare with, as the header
                                                    ' fields of the next detail are read from it.
                                                    strItem_val = arrDataArrayList_Head(0).ToString()

                                                End If


                                            End If
                                        Next intWk_ToUp
                                    Catch ext As Exception
                                        ' Marks only this detail; the next detail starts with a
                                        ' new cut.
                                        blnErrer = True         '異常終了
                                        ' Per-line sequence; all errors of one group share the
                                        ' header line's count.
                                        intTorikomi_Err_Flg += 1
                                        ' Logged against the header line that closed the group,
                                        ' since intLupCount is that header's index.
                                        InsertTorikomiRecord( _
                                                intBandTrailerItemOutLine + 1, _
                                                intTorikomi_Err_Flg, _
                                                (intLupCount + 1).ToString() & " 行目", "32", String.Empty, "", "3")
                                        ' Advances the log line after error 32.
                                        intBandTrailerItemOutLine += 1
                                        ' blnErrer stays True, so CheckTable is skipped for this
                                        ' detail only.
                                        Exit Try
                                    End Try

                                    ' Runs even after a failed cut, so the group count below is
                                    ' not lost.
                                    Try
                                        ' Counted at the last detail of a group before CheckTable
                                        ' runs, so a group counts even when its check throws.
                                        If intNowRECCNT = intNowOdrRECCNT - 1 Then
                                            'データファイルでエラーレコードの時に明細行非表示に対応するためループ回数を加算する。
                                            intODRErrReccnt = intODRErrReccnt + 1
                                        End If

                                        ' Only a detail whose fields were all cut reaches
                                        ' CheckTable.
                                        If Not (blnErrer) Then

                                            '項目チェックOK時は、追加処理を行う
                                            If Not CheckTable(tblInOutBTbl, _
                                                                arrDataArrayList, _
                                                                intBandTrailerItemOutLine, _
                                                                intMeisaiCnt, _
                                                                intTorikomi_Err_Flg, intRec_Cnt, intHeadItemOutLine) Then
                                                ' Ends the import; groups and details committed
                                                ' earlier stay written.
                                                Return False
                                            End If
                                        End If
                                        '異常終了
                                        blnErrer = False        'エラーフラグ初期化

                                    Catch ext As Exception
                                        ' Cleared so the next detail is checked normally.
                                        blnErrer = False        '異常終了
                                        ' Raised before the warning entry.
                                        intTorikomi_Err_Flg += 1

                                        '項目チェックWAR時は、警告ログ出力
                                        Dim w_Err_Message As New LpcString(ext.Message.ToString(), System.Text.Encoding.Unicode)
                                        ' Logs code 33 with the exception text cut by
                                        ' substringB(0, 255), against the header line that closed
                                        ' the group.
                                        InsertTorikomiRecord( _
                                                intBandTrailerItemOutLine + 1, _
                                                intTorikomi_Err_Flg, _
                                                (intLupCount + 1).ToString() & " 行目", "33", String.Empty, w_Err_Message.substringB(0, 255), "3")
                                        ' Unlike the data-record path, error 33 here advances the
                                        ' log line.
                                        intBandTrailerItemOutLine += 1
                                        ' Leaves the handler; the unconditional advance and the
                                        ' commit below still run.
                                        Exit Try
                                    End Try

                                    ' Every detail advances the log line once here. An error 32 or
                                    ' 33 above has already advanced it, so a failed detail uses
                                    ' two line numbers.
                                    intBandTrailerItemOutLine += 1

                                    ' Commit per detail, so each detail record is its own unit.
                                    Dim tran As DataAccess = Byd.Connection.DataAccess.GetInstance()
                                    ' Commit and new transaction only when the instance holds a
                                    ' transaction.
                                    If Not tran.Transaction Is Nothing Then
                                        ' Writes this detail's rows before the next detail is
                                        ' built.
                                        tran.Commit()
                                        ' Fresh transaction for the next detail.
                                        tran.BeginTransaction()
                                    End If
                                Next intNowRECCNT

                                ' The current header line starts the next group, with an empty
                                ' detail list and a zero count.
                                arrDataArrayList_Head = New ArrayList
                                ' The header that closed the previous group becomes the header of
                                ' the new one.
                                arrDataArrayList_Head.Add(strNowData)                  'レコード区分'3'行目
                                ' Detail list cleared so the next group starts empty.
                                arrDataArrayList_Data = New ArrayList
                                ' With this at 0, an emission that follows at once runs zero
                                ' times.
                                intNowOdrRECCNT = 0


                            End If

                        Else
                            ' A non-header line is stored for its group and emitted only when a
                            ' later header or the end of file arrives.
                            arrDataArrayList_Data.Add(strNowData)
                            ' Kept equal to the number of lines in arrDataArrayList_Data.
                            intNowOdrRECCNT = intNowOdrRECCNT + 1
                            ' Setting the flag here makes the next header line emit the collected
                            ' details instead of being stored as the first header.
                            blnodorifile_flg = True
                        End If

                        ' The last input line always closes the final group, whatever its kind. If
                        ' that line is itself a header, the previous group was already emitted and
                        ' the detail list was just cleared. This loop then runs zero times, and
                        ' the last header produces no rows.
                        If intLupCount = DataArrayList.Count - 1 Then
                            'キーブレイクチェック用の初期値を設定
                            m_HeaderBreak_Item = "DUMMY"
                            ' Unique break value for the final group's emission.
                            m_HeaderBreak_Value = "DUMMY" & intLupCount.ToString()

                            '--キーブレイクチェック--
                            '-----------------------
                            '繰返し項目値の判定
                            For intNowRECCNT As Integer = 0 To intNowOdrRECCNT - 1
                                '繰返し明細で取込データ不足時
                                Try
                                    ' meisaiBreak is False for the first detail of the final group
                                    ' and True for the rest.
                                    If intNowRECCNT = 0 Then        '初回レコードは、通常処理
                                        ' First detail of the group.
                                        meisaiBreak = False         '明細ブレイクフラグをオフ
                                    Else
                                        ' Later details of the group.
                                        meisaiBreak = True          '明細ブレイクフラグをオン
                                    End If

                                    ' New list per detail of the final group.
                                    arrDataArrayList = New ArrayList()
                                    ' Unlike the group emission above, fields here are cut without
                                    ' the byte-length check, so RET_INF keeps whatever value was
                                    ' last written to each master row.
                                    For intWk_ToUp = 0 To tblInOutBTbl.Rows.Count - 1

                                        '項目位置
                                        If Core.ReplaceNullValueAsString( _
                                            tblInOutBTbl.Rows(intWk_ToUp)("HB_KBN"), String.Empty) = "H" Then

                                            ' Header rows with zero or null ITEM_POS add nothing.
                                            If Math.Abs(Core.ReplaceNullValueAsLong( _
                                                 tblInOutBTbl.Rows(intWk_ToUp)("ITEM_POS"), 0)) _
                                                 > 0 Then

                                                ' Header fields again come from the single header
                                                ' line; the same empty-list case applies if no
                                                ' header was ever read.
                                                Dim CurrentOdrLpcString As Utility.LpcString = _
                                                    New Utility.LpcString(arrDataArrayList_Head(0).ToString)
                                                ' Both sign branches cut at ITEM_POS-1 the same way
                                                ' here; neither writes RET_INF.
                                                If Core.ReplaceNullValueAsLong( _
                                                    tblInOutBTbl.Rows(intWk_ToUp)("ITEM_POS"), 0) > 0 Then

                                                    '項目位置が指定されている場合
                                                    arrDataArrayList.Add(CurrentOdrLpcString.substringB((Core.ReplaceNullValueAsLong( _
                                                    tblInOutBTbl.Rows(intWk_ToUp)("ITEM_POS"), 0) - 1), Core.ReplaceNullValueAsLong( _
                                                    tblInOutBTbl.Rows(intWk_ToUp)("ITEM_LEN"), 0)))

                                                Else
                                                    '項目位置が負なら、項目位置を無視した位置から文字ぬき
                                                    arrDataArrayList.Add(CurrentOdrLpcString.substringB((Core.ReplaceNullValueAsLong( _
                                                    tblInOutBTbl.Rows(intWk_ToUp)("ITEM_POS"), 0) - 1), Core.ReplaceNullValueAsLong( _
                                                    tblInOutBTbl.Rows(intWk_ToUp)("ITEM_LEN"), 0)))

                                                End If

                                            End If
                                        Else
                                            '項目位置
                                            If Core.ReplaceNullValueAsLong( _
                                                tblInOutBTbl.Rows(intWk_ToUp)("ITEM_POS"), 0) > 0 Then

                                                ' The detail line for this repeat of the final
                                                ' group.
                                                Dim CurrentOdrLpcString As Utility.LpcString = _
                                                    New Utility.LpcString(arrDataArrayList_Data(intNowRECCNT).ToString)
                                                ' Cut at ITEM_POS-1 with ITEM_LEN; detail rows with
                                                ' zero, null or negative positions add nothing.
                                                arrDataArrayList.Add(CurrentOdrLpcString.substringB((Core.ReplaceNullValueAsLong( _
                                                        tblInOutBTbl.Rows(intWk_ToUp)("ITEM_POS"), 0) - 1), Core.ReplaceNullValueAsLong( _
                                                        tblInOutBTbl.Rows(intWk_ToUp)("ITEM_LEN"), 0)))

                                            End If

                                        End If

                                    Next intWk_ToUp

                                Catch ext As Exception
                                    ' Marks only this detail of the final group.
                                    blnErrer = True         '異常終了
                                    ' Per-line sequence for the last input line.
                                    intTorikomi_Err_Flg += 1
                                    ' Logged against the last input line, since intLupCount is
                                    ' that line's index.
                                    InsertTorikomiRecord( _
                                            intBandTrailerItemOutLine + 1, _
                                            intTorikomi_Err_Flg, _
                                            (intLupCount + 1).ToString() & " 行目", "32", String.Empty, "", "3")
                                    ' Advances the log line after error 32.
                                    intBandTrailerItemOutLine += 1
                                    ' blnErrer stays True, so CheckTable is skipped for this
                                    ' detail.
                                    Exit Try
                                End Try


                                ' Runs even after a failed cut, so the final group is still
                                ' counted.
                                Try

                                    ' Counted at the last detail, so a final group with at least
                                    ' one detail adds one.
                                    If intNowRECCNT = intNowOdrRECCNT - 1 Then
                                        'オーダーファイルでエラーレコードの時に明細行非表示に対応するためループ回数を加算する。
                                        intODRErrReccnt = intODRErrReccnt + 1
                                    End If


                                    ' The final group belongs to the latest header, so CheckTable
                                    ' gets intHead_Rec_Cnt instead of intRec_Cnt.
                                    If Not (blnErrer) Then

                                        '項目チェックOK時は、追加処理を行う
                                        If Not CheckTable(tblInOutBTbl, _
                                                            arrDataArrayList, _
                                                            intBandTrailerItemOutLine, _
                                                            intMeisaiCnt, _
                                                            intTorikomi_Err_Flg, intHead_Rec_Cnt, intHeadItemOutLine) Then
                                            Return False
                                        End If
                                    End If
                                    ' Cleared so the next detail of the final group is checked
                                    ' normally.
                                    blnErrer = False        'エラーフラグ初期化

                                Catch ext As Exception
                                    ' Cleared after an exception from CheckTable as well.
                                    blnErrer = False        '異常終了
                                    ' Raised before the warning entry.
                                    intTorikomi_Err_Flg += 1

                                    '項目チェックWAR時は、警告ログ出力
                                    Dim w_Err_Message As New LpcString(ext.Message.ToString(), System.Text.Encoding.Unicode)
                                    ' Logs code 33 with the exception text cut by substringB(0,
                                    ' 255).
                                    InsertTorikomiRecord( _
                                            intBandTrailerItemOutLine + 1, _
                                            intTorikomi_Err_Flg, _
                                            (intLupCount + 1).ToString() & " 行目", "33", String.Empty, w_Err_Message.substringB(0, 255), "3")

                                    ' Error 33 advances the log line, and the step below advances
                                    ' it again.
                                    intBandTrailerItemOutLine += 1
                                    ' Leaves the handler; the advance and commit below still run.
                                    Exit Try
                                End Try

                                ' Each detail of the final group uses one log line here in
                                ' addition to any error line.
                                intBandTrailerItemOutLine += 1

                                ' Commit per detail of the final group, as in the group emission
                                ' above.
                                Dim tran As DataAccess = Byd.Connection.DataAccess.GetInstance()
                                ' Commit and new transaction only when a transaction is held.
                                If Not tran.Transaction Is Nothing Then
                                    ' Writes this detail's rows.
                                    tran.Commit()
                                    ' Fresh transaction for the next detail or for the steps after
                                    ' the loop.
                                    tran.BeginTransaction()
                                End If
                            Next intNowRECCNT
                            ' In this mode m_Data_Cnt is replaced by the number of completed
                            ' groups instead of being counted per record.
                            m_Data_Cnt = intODRErrReccnt         '20101006
                        End If
                    ' Other data types still advance the progress dialog but cut, check and commit
                    ' nothing.
                    Case Else

                End Select
            Next intLupCount

            '2012/11/14 Add Start
            If m_keisanjuryo_sum_flg Then
                ' Passed to UpdateokurijyoHeadTable and written to the detail log if that call
                ' returns False.
                Dim strError As String = ""
                ' The running weights are zeroed before UpdateokurijyoHeadTable runs.
                m_keisanjuryo_now = 0
                ' Zeroed with m_keisanjuryo_now before the update runs.
                m_koku_keisanjuryo_now = 0
                ' Runs only when the weight-sum flag is set, after every line has been processed.
                If Not UpdateokurijyoHeadTable(strError) Then
                    ' Continues the sequence of the last input line, so the weight error follows
                    ' any errors logged for it.
                    intTorikomi_Err_Flg += 1
                    ' Logged with m_keisanjuryo_sum as it stood before the assignment below.
                    InsertTorikomiMeisai(intBandTrailerItemOutLine + 1, _
                                            intTorikomi_Err_Flg, _
                                            "計算重量", strError, "", m_keisanjuryo_sum.ToString(), "2")
                    ' intHeadItemOutLine becomes 2 only when the weight update fails.
                    intHeadItemOutLine = 2
                End If
            End If
            ' Runs whether or not the weight flag is set.
            m_keisanjuryo_sum = m_keisanjuryo_now
            '2012/11/14 Add End

            m_DataAccess.Commit()
            ' The loop's work is committed above and a new transaction is begun here.
            ' InsertEmkSyorino runs inside it, and this method does not commit it.
            m_DataAccess.BeginTransaction()

            '-----------------------------------
            ' 取込明細用ファイルデータの登録処理
            Dim strErrCD As String = String.Empty

            ' Registers the import details under m_argSyoriNo and m_argFilter in the transaction
            ' just begun; the loop's work is already committed.
            If Not InsertEmkSyorino(m_argSyoriNo, strErrCD, m_argFilter) Then
                ' A False here is passed to the caller; the loop's committed rows are not undone.
                Return False
            End If

        Catch ext As Exception
            ' Any exception that escapes the loop is shown in a message box, the uncommitted work
            ' is discarded by closing the connection, and the method returns False.
            MsgBox(ext.Message.ToString(), MsgBoxStyle.Critical, "警告")
            ' Closing the connection, not Rollback, is what leaves the open transaction's
            ' uncommitted work unsaved.
            If m_DataAccess.IsOpening = True Then
                ' Closed only if it is open, so a connection already closed is left as it is.
                m_DataAccess.Close()
            End If
            ' Every exception that reaches this handler, including one from InsertEmkSyorino or
            ' the weight update, gives False.
            Return False
        End Try

        ' Reached only when the loop, the weight step and InsertEmkSyorino all finish; errors
        ' logged per line do not change this result.
        Return True

    End Function

#End Region

End Class
