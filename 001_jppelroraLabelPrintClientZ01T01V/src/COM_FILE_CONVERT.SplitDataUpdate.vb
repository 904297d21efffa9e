' Maps each input record in DataArrayList onto the item list returned by SelectInOutBTbl, then
' passes each mapped item list to CheckTable. Failures for a single record are logged through
' InsertTorikomiRecord, and processing moves on to the next record. m_argData_Type picks the
' layout: one item list per record, several repeated groups inside one record, or header records
' paired with the detail records that follow them. Each finished item list is committed through
' DataAccess.GetInstance before the next one begins, and progress goes to the owner form through
' Invoke. After the loop, an optional weight update runs and InsertEmkSyorino records the
' processing number.
Imports System.Text
Imports Byd.Connection
Imports ActiveReports
Imports JIS_DLL.JISFUNC
Imports jp.pelrora.LabelPrintClient.Z01I01V01.DataDefine
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Utility
Imports Microsoft.VisualBasic.FileIO

Partial Public Class COM_FILE_CONVERT

#Region "共通関数"

    ''' <summary>
    ''' Returns True once every record has been mapped and checked and InsertEmkSyorino succeeds. It
    ''' returns False when the master table is Nothing, when CheckTable returns False for any item
    ''' list, when InsertEmkSyorino fails, or when an exception reaches the outer handler, which
    ''' also shows it in a message box. A failed UpdateokurijyoHeadTable does not make it return
    ''' False; it only adds a detail entry.
    ''' </summary>
    Private Function SplitDataUpdata() As Boolean
        ' Passed to every CheckTable call and never assigned in this method.
        Dim torikomi_meisai_no As Integer
        ' Counts the layout "3" groups whose last detail reached the check step; it becomes
        ' m_Data_Cnt after the final record.
        Dim mf_max As Integer
        ' Detail number within one input record: reset to 0 at the top of each record and raised
        ' by one before each error entry, so the first error logged for a record gets 1.
        Dim meisai_no As Integer
        Dim ug_fr_item_pos As Integer
        Dim mf_roop_cnt As Long
        Dim errorFlag As Boolean
        Dim FXjyuryo_err_cnt As Integer
        ' Running import data number. Entries are written with torikomi_data_no + 1, so the first
        ' entry is numbered 1, and it advances once per item list handled, whether that list
        ' passed or failed.
        Dim torikomi_data_no As Integer
        ' Number of detail records collected for the current header group in layout "3".
        Dim BreakLoopCnt_Max As Integer
        ' Row index of the header whose group is being flushed; it takes the previous endNo
        ' whenever a new header appears.
        Dim topNo As Long
        ' Row index of the most recent header record.
        Dim endNo As Long
        ' Holds the row index of the current group's header; a single element is used.
        Dim headerItems As ArrayList
        ' Row indexes of the detail records collected for the current header, in input order.
        Dim meisaiItems As ArrayList
        Dim dataItems As ArrayList
        ' False until the first header record is met, so that header opens a group instead of
        ' flushing one.
        Dim hedderBreak As Boolean = False

        headerItems = New ArrayList
        meisaiItems = New ArrayList
        dataItems = New ArrayList
        Dim dt As DataTable = New DataTable()
        errorFlag = False

        ' dt has one row per output item; its ITEM_POS, BS_ITEM_POS and HB_KBN columns drive every
        ' lookup below.
        dt = Me.SelectInOutBTbl("")

        ' Each call receives the column names that form one name or address group. The results go
        ' into fields rather than locals, so they remain after this method returns, and the three
        ' address flags are reset alongside them.
        Me.todokeNameProrateList = AutoProrateItemCount(dt, New String() {"todoke_kokyaku1_nm", "todoke_kokyaku2_nm"})
        Me.todokeAddressProrateList = AutoProrateItemCount(dt, New String() {"todoke_kokyaku_adr1", "todoke_kokyaku_adr2", "todoke_kokyaku_adr3"})
        Me.goiraiNameProrateList = AutoProrateItemCount(dt, New String() {"goirai_kokyaku1_nm", "goirai_kokyaku2_nm"})
        Me.goiraiAddressProrateList = AutoProrateItemCount(dt, New String() {"goirai_kokyaku_adr1", "goirai_kokyaku_adr2", "goirai_kokyaku_adr3"})
        Me.kokyakuNameProrateList = AutoProrateItemCount(dt, New String() {"kokyaku1_nm", "kokyaku2_nm"})
        Me.kokyakuAddressProrateList = AutoProrateItemCount(dt, New String() {"kokyaku_adr1", "kokyaku_adr2", "kokyaku_adr3"})

        Me.todokeAddressProrateListF = False
        Me.goiraiAddressProrateListF = False
        Me.kokyakuAddressProrateListF = False

        meisai_no = 0
        dataItems = New ArrayList
        topNo = 0
        endNo = 0
        mf_max = 0
        FXjyuryo_err_cnt = 0
        ' A transaction is begun here. If the access object then reports that it is open, it is
        ' closed and a transaction is begun again, so the record loop starts inside the
        ' transaction begun last.
        m_DataAccess.BeginTransaction()
        If Not (m_DataAccess Is Nothing) AndAlso m_DataAccess.IsOpening = True Then
            m_DataAccess.Close()
        End If
        m_DataAccess.BeginTransaction()

        ' Without the master table no item can be mapped, so the message naming the input/output
        ' master settings is stored in m_message and False is returned.
        If dt Is Nothing Then
            Me.m_message = MessageManger.GetMessage("E0742019210", _
                                                    New String() {"入出力マスタ設定情報"}) 'エラーメッセージID 
            Return False
        End If
        '取込データ明細№
        torikomi_data_no = 0
        ' m_Normal_Cnt is zeroed here and not changed again in this method.
        Me.m_Normal_Cnt = 0
        Try
            'メインファンクション呼び出し
            Dim RecAction As DialogAction = AddressOf ReadAction
            ' With 100 or more records, recCount is records per progress step: 250 records give
            ' 2.5, truncated to 2, so the bar moves on every second record. With 1 to 99 records
            ' the quotient truncates to 0, so 100 / count is used instead: 40 records give 2.5,
            ' truncated to 2.
            Dim Recroop As Decimal = DataArrayList.Count / 100
            Dim recCount As Integer = Decimal.Truncate(Recroop)
            If recCount <= 0 AndAlso DataArrayList.Count > 0 Then
                Recroop = 100 / DataArrayList.Count
                recCount = Decimal.Truncate(Recroop)
            End If
            Dim actionCnt As Integer = 0
            ' FullAction is invoked with 100 before the loop, and ReadAction with the step counter
            ' during it. Both go through the owner form's Invoke, so they run on that form's
            ' thread.
            Dim Dec As DialogAction = AddressOf FullAction
            m_Form_Status.m_OwnerForm.Invoke(Dec, _
                                             New Object() {100})


            '前処理（処理フラグ等の設定）===============================================================
            '通数分ループ
            For roop_cnt As Integer = 0 To DataArrayList.Count - 1

                ' Reset for every input record before its layout is handled.
                Me.m_input_hojo_kbn = "0"
                '明細№初期化
                meisai_no = 0
                'プレースバーのカウント
                If (roop_cnt Mod recCount) = 0 Then
                    ' actionCnt starts at 0 and stops rising at 100, matching the 100 given to
                    ' FullAction.
                    m_Form_Status.m_OwnerForm.Invoke(RecAction, _
                                                           New Object() {actionCnt})
                    If actionCnt < 100 Then
                        actionCnt = actionCnt + 1
                    End If

                End If

                ' Layout "1" maps one record to one item list, "2" splits one record into
                ' m_argKotei_Reccnt item lists, and "3" pairs detail records with their header.
                ' Any other value processes no record, though progress still advances.
                Select Case m_argData_Type
                    Case "1"

                        '配列クリア
                        dataItems.Clear()
                        Dim dataArray As ArrayList
                        Try
                            ' Only failures outside the per-item handler, such as reading the
                            ' record itself, reach the outer Catch. That Catch logs code 32 with a
                            ' 1-based row label such as "5 行目".
                            dataArray = DataArrayList(roop_cnt)

                            For Each dr As DataRow In dt.Rows
                                Try
                                    ' A positive ITEM_POS is a 1-based field number, so 3 reads
                                    ' dataArray(2). A negative ITEM_POS prefers a non-zero
                                    ' BS_ITEM_POS, so -3 with 5 reads dataArray(4), and otherwise
                                    ' uses its absolute value. An ITEM_POS of 0 uses BS_ITEM_POS
                                    ' when that is non-zero, and adds nothing when both are 0.
                                    Dim devideNo As Integer = Core.ReplaceNullValueAsLong(dr("ITEM_POS"), 0)
                                    Dim devideNoB As Integer = Core.ReplaceNullValueAsLong(dr("BS_ITEM_POS"), 0)
                                    If Math.Abs(devideNo) > 0 Then
                                        If devideNo > 0 Then
                                            dataItems.Add(dataArray(Math.Abs(devideNo) - 1))
                                            Continue For
                                        Else
                                            If devideNoB <> 0 Then
                                                dataItems.Add(dataArray(devideNoB - 1))
                                                Continue For
                                            Else
                                                dataItems.Add(dataArray(Math.Abs(devideNo) - 1))
                                                Continue For
                                            End If

                                        End If
                                    Else
                                        If devideNoB <> 0 Then
                                            dataItems.Add(dataArray(devideNoB - 1))
                                        End If


                                    End If
                                Catch ex As Exception
                                    ' A field that cannot be read, such as an index past the end
                                    ' of the record, becomes an empty string, so later items keep
                                    ' their order.
                                    dataItems.Add("")
                                End Try
                            Next
                        Catch errEx As Exception
                            ' errorFlag makes the check step skip this record and is cleared
                            ' there. torikomi_data_no is advanced here because the success branch
                            ' that would advance it is skipped.
                            errorFlag = True
                            meisai_no = meisai_no + 1
                            Me.InsertTorikomiRecord(torikomi_data_no + 1, meisai_no, (roop_cnt + 1).ToString & " 行目", "32", String.Empty, "", "3")
                            torikomi_data_no = torikomi_data_no + 1
                        End Try


                        Try
                            If errorFlag = False Then
                                ' CheckTable returning False ends the whole method at once with
                                ' False, leaving the current transaction uncommitted.
                                If CheckTable(dt, dataItems, torikomi_data_no, torikomi_meisai_no, meisai_no, roop_cnt, FXjyuryo_err_cnt) = False Then
                                    Return False
                                End If
                                torikomi_data_no = torikomi_data_no + 1
                            End If
                            ' Clearing the flag here keeps one bad record from suppressing the
                            ' check of the next.
                            errorFlag = False

                        Catch ex As Exception
                            errorFlag = False
                            meisai_no = meisai_no + 1

                            ' An exception from CheckTable becomes an entry with code 33 whose
                            ' value is the exception message, cut by LpcString.substringB(0, 255).
                            Dim Item_Value As New LpcString(ex.Message.ToString(), Encoding.Unicode)
                            Me.InsertTorikomiRecord(torikomi_data_no + 1, meisai_no, (roop_cnt + 1).ToString & " 行目",
                                                   "33", "", Item_Value.substringB(0, 255),
                                                   "3")
                            torikomi_data_no = torikomi_data_no + 1

                        Finally
                            ' m_Data_Cnt grows only while meisaiBreak is False; layout "1" never
                            ' sets that field itself, so its current value decides.
                            If meisaiBreak = False Then
                                m_Data_Cnt = m_Data_Cnt + 1
                            End If
                        End Try

                        ' Committing and beginning again after each record commits finished
                        ' records before the next one starts. Nothing is done when there is no
                        ' open transaction.
                        Dim dataAccess As DataAccess = DataAccess.GetInstance
                        If dataAccess.Transaction IsNot Nothing Then
                            dataAccess.Commit()
                            dataAccess.BeginTransaction()
                        End If

                    Case "2"
                        ' An empty or "DUMMY" break item is replaced with a per-record value, for
                        ' example "DUMMY7" for the eighth record, so each record gets a distinct
                        ' break value.
                        If m_HeaderBreak_Item = String.Empty Or m_HeaderBreak_Item = "DUMMY" Then
                            m_HeaderBreak_Item = "DUMMY"
                            m_HeaderBreak_Value = "DUMMY" & roop_cnt.ToString
                        End If

                        ug_fr_item_pos = 0
                        ' One pass per repeated group. m_MeisaiFuku is False on the first pass and
                        ' True afterwards, Meisai_AroKirikae is True only on the last pass, and
                        ' Meisaisu_AroKirikae holds the group count. A count of 0 or less runs no
                        ' pass, so the record yields nothing.
                        For mf_roop_cnt = 0 To m_argKotei_Reccnt - 1
                            If mf_roop_cnt = 0 Then
                                m_MeisaiFuku = False
                            Else
                                m_MeisaiFuku = True
                            End If
                            If mf_roop_cnt = m_argKotei_Reccnt - 1 Then
                                Me.Meisai_AroKirikae = True
                            Else
                                Me.Meisai_AroKirikae = False
                            End If
                            Me.Meisaisu_AroKirikae = m_argKotei_Reccnt

                            Try

                                '配列クリア
                                ug_fr_item_pos = 0
                                dataItems.Clear()
                                ' tmpPos is the 0-based last field index of the repeated block.
                                ' For example, m_argKotei_Pos 10, m_argKotei_Reccnt 3 and
                                ' m_argKotei_Itemcnt 4 give 9 + 12 = 21.
                                Dim tmpPos As Long = ((m_argKotei_Pos - 1) + (m_argKotei_Reccnt * m_argKotei_Itemcnt))
                                ' Every row of dt is visited, so the item list holds one entry per
                                ' row, except rows whose lookups add nothing.
                                For ug_fr_item_pos = 0 To dt.Rows.Count - 1
                                    Try
                                        ' For a positive ITEM_POS, a 0-based index below
                                        ' m_argKotei_Pos or above tmpPos is a fixed field, read
                                        ' unchanged on every pass; any other index shifts by
                                        ' m_argKotei_Itemcnt per pass. With the example above,
                                        ' ITEM_POS 5 reads field 4 on each pass, ITEM_POS 12 reads
                                        ' 11, 15 and 19, and ITEM_POS 25 reads 24 each time.
                                        If Math.Abs(Core.ReplaceNullValueAsLong(dt.Rows(ug_fr_item_pos)("ITEM_POS"), 0)) > 0 Then  'ITEM_POS>0 then 
                                            If Core.ReplaceNullValueAsLong(dt.Rows(ug_fr_item_pos)("ITEM_POS"), 0) > 0 Then
                                                '位置情報があれば、１件のみ取得
                                                If Math.Abs(Core.ReplaceNullValueAsLong(dt.Rows(ug_fr_item_pos)("ITEM_POS"), 0)) - 1 < m_argKotei_Pos _
                                                Or tmpPos < Math.Abs(Core.ReplaceNullValueAsLong(dt.Rows(ug_fr_item_pos)("ITEM_POS"), 0)) - 1 Then
                                                    '通数が取得可能かチェック
                                                    dataItems.Add(DataArrayList(roop_cnt)(Math.Abs(Core.ReplaceNullValueAsLong(dt.Rows(ug_fr_item_pos)("ITEM_POS"), 0)) - 1))
                                                Else
                                                    dataItems.Add(DataArrayList(roop_cnt)(Math.Abs(Core.ReplaceNullValueAsLong(dt.Rows(ug_fr_item_pos)("ITEM_POS"), 0)) - 1 + (m_argKotei_Itemcnt * mf_roop_cnt)))
                                                End If
                                            Else
                                                ' A negative ITEM_POS with a non-zero BS_ITEM_POS
                                                ' uses BS_ITEM_POS. Here only the lower bound
                                                ' m_argKotei_Pos decides whether the index is fixed
                                                ' or shifted per pass.
                                                If Core.ReplaceNullValueAsLong(dt.Rows(ug_fr_item_pos)("BS_ITEM_POS"), 0) <> 0 Then
                                                    '位置情報があれば、１件のみ取得
                                                    If Core.ReplaceNullValueAsLong(dt.Rows(ug_fr_item_pos)("BS_ITEM_POS"), 0) - 1 < m_argKotei_Pos Then '固定値を捜す
                                                        dataItems.Add(DataArrayList(roop_cnt)(Core.ReplaceNullValueAsLong(dt.Rows(ug_fr_item_pos)("BS_ITEM_POS"), 0) - 1))
                                                    Else
                                                        dataItems.Add(DataArrayList(roop_cnt)(Core.ReplaceNullValueAsLong(dt.Rows(ug_fr_item_pos)("BS_ITEM_POS"), 0) - 1 + (m_argKotei_Itemcnt * mf_roop_cnt))) '件数分増加
                                                    End If
                                                ElseIf Math.Abs(Core.ReplaceNullValueAsLong(dt.Rows(ug_fr_item_pos)("ITEM_POS"), 0)) - 1 < m_argKotei_Pos _
                                                Or tmpPos < Math.Abs(Core.ReplaceNullValueAsLong(dt.Rows(ug_fr_item_pos)("ITEM_POS"), 0)) - 1 Then
                                                    ' A negative ITEM_POS without BS_ITEM_POS uses its
                                                    ' absolute value under the same two-sided test as a
                                                    ' positive one.
                                                    dataItems.Add(DataArrayList(roop_cnt)(Math.Abs(Core.ReplaceNullValueAsLong(dt.Rows(ug_fr_item_pos)("ITEM_POS"), 0)) - 1))
                                                Else
                                                    dataItems.Add(DataArrayList(roop_cnt)(Math.Abs(Core.ReplaceNullValueAsLong(dt.Rows(ug_fr_item_pos)("ITEM_POS"), 0)) - 1 + (m_argKotei_Itemcnt * mf_roop_cnt)))  '件数分増加
                                                End If
                                            End If
                                        Else
                                            '位置情報がなければ、バイト開始位置のものを取得
                                            If Core.ReplaceNullValueAsLong(dt.Rows(ug_fr_item_pos)("BS_ITEM_POS"), 0) <> 0 Then
                                                ' An ITEM_POS of 0 falls back to BS_ITEM_POS under
                                                ' the lower-bound test only, and adds nothing when
                                                ' both are 0.
                                                If Core.ReplaceNullValueAsLong(dt.Rows(ug_fr_item_pos)("BS_ITEM_POS"), 0) - 1 < m_argKotei_Pos Then
                                                    dataItems.Add(DataArrayList(roop_cnt)(Core.ReplaceNullValueAsLong(dt.Rows(ug_fr_item_pos)("BS_ITEM_POS"), 0) - 1))
                                                Else
                                                    dataItems.Add(DataArrayList(roop_cnt)(Core.ReplaceNullValueAsLong(dt.Rows(ug_fr_item_pos)("BS_ITEM_POS"), 0) - 1 + (m_argKotei_Itemcnt * mf_roop_cnt)))  '件数分増加
                                                End If
                                            End If
                                        End If
                                    Catch ex As Exception
                                        ' As in layout "1", a failed lookup becomes an empty
                                        ' string.
                                        dataItems.Add("")
                                    End Try
                                Next

                            Catch errEx As Exception
                                errorFlag = True
                                meisai_no = meisai_no + 1
                                ' Unlike layout "1", torikomi_data_no is not advanced here; it
                                ' advances once per pass after the check step.
                                Me.InsertTorikomiRecord(torikomi_data_no + 1, meisai_no, (roop_cnt + 1).ToString & " 行目", "32", String.Empty, "", "3")
                            End Try

                            Try
                                If errorFlag = False Then
                                    If CheckTable(dt, dataItems, torikomi_data_no, torikomi_meisai_no, meisai_no, roop_cnt, FXjyuryo_err_cnt) = False Then
                                        Return False
                                    End If
                                End If
                                errorFlag = False

                            Catch ex As Exception
                                errorFlag = False
                                meisai_no = meisai_no + 1

                                Dim Item_Value As New LpcString(ex.Message.ToString(), Encoding.Unicode)
                                Me.InsertTorikomiRecord(torikomi_data_no + 1, meisai_no, (roop_cnt + 1).ToString & " 行目",
                                                       "33", String.Empty, Item_Value.substringB(0, 255),
                                                       "3")

                            Finally
                                If meisaiBreak = False Then
                                    m_Data_Cnt = m_Data_Cnt + 1
                                End If

                            End Try
                            ' Runs after every pass, passed or failed, so each repeated group uses
                            ' one import data number.
                            torikomi_data_no = torikomi_data_no + 1

                            ' Commits per group rather than per record, so a CheckTable failure on
                            ' a later group leaves the earlier groups of the same record
                            ' committed.
                            Dim dataAccess As DataAccess = DataAccess.GetInstance
                            If dataAccess.Transaction IsNot Nothing Then
                                dataAccess.Commit()
                                dataAccess.BeginTransaction()
                            End If
                        Next
                    Case "3"
                        'ヘッダーブレイク
                        If DataArrayList(roop_cnt)(m_argRec_Pos) = m_argRech_Kbn Then
                            ' A header record shifts the indexes: topNo takes the previous
                            ' header's index and endNo takes this one. For example, with headers
                            ' at rows 0 and 4 and details at rows 1 to 3, row 4 gives topNo 0 and
                            ' endNo 4.
                            topNo = endNo
                            endNo = roop_cnt
                            ' The first header only opens a group. Any detail records met before
                            ' it stay in meisaiItems and join this first group.
                            If hedderBreak = False Then
                                headerItems.Add(roop_cnt)
                                hedderBreak = True
                            Else
                                '明細有り
                                m_HeaderBreak_Item = "DUMMY"
                                ' Each flushed group gets a break value built from the row index
                                ' of the header that closes it.
                                m_HeaderBreak_Value = "DUMMY" & roop_cnt.ToString


                                ' One pass per collected detail; meisaiBreak is False for the
                                ' first detail and True for the rest.
                                For meisai_roop_cnt As Integer = 0 To BreakLoopCnt_Max - 1

                                    If meisai_roop_cnt = 0 Then
                                        meisaiBreak = False
                                    Else
                                        meisaiBreak = True
                                    End If

                                    Try
                                        dataItems.Clear()
                                        For m_item_roop As Integer = 0 To dt.Rows.Count - 1
                                            Try
                                                Dim checkArray As ArrayList = Nothing
                                                Dim Pos As Integer = -1

                                                ' Rows marked H read from the group's header record.
                                                ' A positive ITEM_POS wins, then a non-zero
                                                ' BS_ITEM_POS, then a negative ITEM_POS by its
                                                ' absolute value.
                                                If Core.ReplaceNullValueAsString(dt.Rows(m_item_roop)("HB_KBN"), String.Empty) = "H" Then
                                                    checkArray = DataArrayList(headerItems(0))
                                                    If Core.ReplaceNullValueAsLong(dt.Rows(m_item_roop)("ITEM_POS"), 0) > 0 Then
                                                        Pos = Math.Abs(Core.ReplaceNullValueAsInteger(dt.Rows(m_item_roop)("ITEM_POS"), 0)) - 1
                                                    ElseIf Core.ReplaceNullValueAsLong(dt.Rows(m_item_roop)("BS_ITEM_POS"), 0) <> 0 Then
                                                        Pos = Core.ReplaceNullValueAsInteger(dt.Rows(m_item_roop)("BS_ITEM_POS"), 0) - 1
                                                    ElseIf Core.ReplaceNullValueAsLong(dt.Rows(m_item_roop)("ITEM_POS"), 0) <> 0 Then
                                                        Pos = Math.Abs(Core.ReplaceNullValueAsInteger(dt.Rows(m_item_roop)("ITEM_POS"), 0)) - 1
                                                    End If

                                                Else
                                                    ' Other rows read from the current detail record. A
                                                    ' non-zero ITEM_POS, taken by its absolute value,
                                                    ' wins over a non-zero BS_ITEM_POS.
                                                    Dim meisaiNo As Integer = meisaiItems(meisai_roop_cnt)

                                                    checkArray = DataArrayList(meisaiNo)

                                                    If Math.Abs(Core.ReplaceNullValueAsLong(dt.Rows(m_item_roop)("ITEM_POS"), 0)) > 0 Then
                                                        Pos = Math.Abs(Core.ReplaceNullValueAsInteger(dt.Rows(m_item_roop)("ITEM_POS"), 0)) - 1
                                                    ElseIf Core.ReplaceNullValueAsLong(dt.Rows(m_item_roop)("BS_ITEM_POS"), 0) <> 0 Then
                                                        Pos = Core.ReplaceNullValueAsInteger(dt.Rows(m_item_roop)("BS_ITEM_POS"), 0) - 1
                                                    End If
                                                End If

                                                ' If neither column gives a position, Pos stays -1
                                                ' and the row adds no item.
                                                If Pos <> -1 Then
                                                    dataItems.Add(checkArray(Pos))
                                                End If
                                            Catch ex As Exception
                                                dataItems.Add("")
                                            End Try

                                        Next
                                    Catch errEx As Exception
                                        ' A failure outside the per-item handler marks this detail
                                        ' as failed, so its check is skipped.
                                        errorFlag = True
                                        meisai_no = meisai_no + 1
                                        Me.InsertTorikomiRecord(torikomi_data_no + 1, meisai_no, (roop_cnt + 1).ToString & " 行目", "32", String.Empty, "", "3")
                                    End Try

                                    Try
                                        ' mf_max grows once per group, on its last detail, before
                                        ' the check runs; a group without details adds nothing.
                                        If meisai_roop_cnt = BreakLoopCnt_Max - 1 Then
                                            mf_max = mf_max + 1
                                        End If
                                        If errorFlag = False Then
                                            ' The check gets topNo, the group's header row, in
                                            ' place of the current row index, while error entries
                                            ' still label the current row.
                                            If CheckTable(dt, dataItems, torikomi_data_no, torikomi_meisai_no, meisai_no, topNo, FXjyuryo_err_cnt) = False Then
                                                Return False
                                            End If
                                        End If
                                        errorFlag = False

                                    Catch ex As Exception
                                        errorFlag = False
                                        meisai_no = meisai_no + 1

                                        Dim Item_Value As New LpcString(ex.Message.ToString(), Encoding.Unicode)
                                        Me.InsertTorikomiRecord(torikomi_data_no + 1, meisai_no, (roop_cnt + 1).ToString & " 行目",
                                                               "33", "", Item_Value.substringB(0, 255),
                                                               "3")
                                    End Try

                                    ' Advanced once per detail, whatever the outcome.
                                    torikomi_data_no = torikomi_data_no + 1
                                    Dim dataAccess As DataAccess = DataAccess.GetInstance
                                    If dataAccess.Transaction IsNot Nothing Then
                                        dataAccess.Commit()
                                        dataAccess.BeginTransaction()
                                    End If
                                Next

                                ' After the flush, the new header starts the next group with empty
                                ' detail lists.
                                headerItems = New ArrayList
                                headerItems.Add(roop_cnt)
                                '取得結果を0にする。
                                meisaiItems = New ArrayList
                                BreakLoopCnt_Max = 0
                            End If
                        ElseIf DataArrayList(roop_cnt)(m_argRec_Pos) = m_argRecb_Kbn Then
                            ' Detail records are only collected here and are checked when the next
                            ' header arrives or at the last record. Records matching neither code
                            ' are skipped.
                            meisaiItems.Add(roop_cnt)
                            BreakLoopCnt_Max = BreakLoopCnt_Max + 1
                        End If
                        ' The last record flushes the pending group using endNo, the latest
                        ' header's index. If the last record is itself a header, its group was
                        ' flushed above and BreakLoopCnt_Max is 0, so no pass runs.
                        If roop_cnt = (DataArrayList.Count - 1) Then
                            m_HeaderBreak_Item = "DUMMY"
                            m_HeaderBreak_Value = "DUMMY" & roop_cnt.ToString
                            For tmmm_i As Integer = 0 To BreakLoopCnt_Max - 1

                                If tmmm_i = 0 Then
                                    meisaiBreak = False
                                Else
                                    meisaiBreak = True
                                End If

                                Try
                                    dataItems.Clear()
                                    For item_roop As Integer = 0 To dt.Rows.Count - 1
                                        Try
                                            Dim checkArray As ArrayList = Nothing
                                            Dim Pos As Integer = -1
                                            ' This flush uses narrower rules. Header items take a
                                            ' positive ITEM_POS, or else a negative one by its
                                            ' absolute value, and detail items need a non-zero
                                            ' ITEM_POS; BS_ITEM_POS is not read here.
                                            If Core.ReplaceNullValueAsString(dt.Rows(item_roop)("HB_KBN"), String.Empty) = "H" Then
                                                ' If no header record was ever met, headerItems is
                                                ' empty, so this lookup throws and the item becomes
                                                ' an empty string.
                                                checkArray = DataArrayList(headerItems(0))
                                                If Core.ReplaceNullValueAsLong(dt.Rows(item_roop)("ITEM_POS"), 0) > 0 Then
                                                    Pos = Core.ReplaceNullValueAsInteger(dt.Rows(item_roop)("ITEM_POS"), 0) - 1
                                                ElseIf Core.ReplaceNullValueAsLong(dt.Rows(item_roop)("ITEM_POS"), 0) <> 0 Then
                                                    Pos = Math.Abs(Core.ReplaceNullValueAsInteger(dt.Rows(item_roop)("ITEM_POS"), 0)) - 1
                                                End If
                                            Else
                                                If Math.Abs(Core.ReplaceNullValueAsLong(dt.Rows(item_roop)("ITEM_POS"), 0)) > 0 Then
                                                    ' checkArray is set only for detail items that have
                                                    ' an ITEM_POS; otherwise Pos stays -1 and nothing is
                                                    ' added.
                                                    checkArray = DataArrayList(meisaiItems(tmmm_i))
                                                    Pos = Math.Abs(Core.ReplaceNullValueAsInteger(dt.Rows(item_roop)("ITEM_POS"), 0)) - 1
                                                End If
                                            End If

                                            If Pos <> -1 Then
                                                dataItems.Add(checkArray(Pos))
                                            End If
                                        Catch ex As Exception
                                            dataItems.Add("")
                                        End Try

                                    Next
                                Catch errEx As Exception
                                    errorFlag = True
                                    meisai_no = meisai_no + 1
                                    Me.InsertTorikomiRecord(torikomi_data_no + 1, meisai_no, (roop_cnt + 1).ToString & " 行目", "32", String.Empty, "", "3")
                                End Try

                                Try
                                    If tmmm_i = BreakLoopCnt_Max - 1 Then
                                        mf_max = mf_max + 1
                                    End If
                                    If errorFlag = False Then
                                        If CheckTable(dt, dataItems, torikomi_data_no, torikomi_meisai_no, meisai_no, endNo, FXjyuryo_err_cnt) = False Then
                                            Return False
                                        End If
                                    End If
                                    errorFlag = False

                                Catch ex As Exception
                                    errorFlag = False
                                    meisai_no = meisai_no + 1

                                    Dim Item_Value As New LpcString(ex.Message.ToString(), Encoding.Unicode)
                                    Me.InsertTorikomiRecord(torikomi_data_no + 1, meisai_no, (roop_cnt + 1).ToString & " 行目",
                                                           "33", "", Item_Value.substringB(0, 255),
                                                           "3")
                                End Try

                                torikomi_data_no = torikomi_data_no + 1
                                Dim dataAccess As DataAccess = DataAccess.GetInstance
                                If dataAccess.Transaction IsNot Nothing Then
                                    dataAccess.Commit()
                                    dataAccess.BeginTransaction()
                                End If
                            Next

                            ' In layout "3", m_Data_Cnt is replaced by the number of groups that
                            ' had at least one detail.
                            m_Data_Cnt = mf_max
                        End If
                End Select
            Next
            '=========================================================================================
            If m_keisanjuryo_sum_flg Then
                ' With m_keisanjuryo_sum_flg set, the running weight values are zeroed before
                ' UpdateokurijyoHeadTable runs, and it receives an empty message string.
                Dim OnAfterReportOfreport As String = ""
                m_keisanjuryo_now = 0
                m_koku_keisanjuryo_now = 0
                If UpdateokurijyoHeadTable(OnAfterReportOfreport) = False Then
                    meisai_no = meisai_no + 1
                    ' A failed update is logged as a detail entry labelled 計算重量 with
                    ' m_keisanjuryo_sum and kind "2", and FXjyuryo_err_cnt is set to 2. Processing
                    ' continues afterwards.
                    InsertTorikomiMeisai(torikomi_data_no + 1, meisai_no, "計算重量", OnAfterReportOfreport, "", m_keisanjuryo_sum.ToString(), "2")
                    FXjyuryo_err_cnt = 2
                End If

            End If
            ' Runs whether or not the flag was set, so m_keisanjuryo_sum takes m_keisanjuryo_now
            ' here in every case.
            m_keisanjuryo_sum = m_keisanjuryo_now
            ' All record work is committed before the processing number is written in a
            ' transaction of its own.
            m_DataAccess.Commit()
            m_DataAccess.BeginTransaction()
            Dim name As String = String.Empty
            ' name starts empty and is passed with m_argSyoriNo and m_argFilter; a False result
            ' makes the method return False.
            If Me.InsertEmkSyorino(m_argSyoriNo, name, m_argFilter) = False Then
                Return False
            End If

        Catch ex As Exception
            ' Any exception not handled inside the loop is shown in a critical message box titled
            ' 警告, and the method returns False with no further commit.
            MsgBox(ex.Message.ToString, MsgBoxStyle.Critical, "警告")
            Return False
        Finally
        End Try
        Return True
    End Function

#End Region


End Class
