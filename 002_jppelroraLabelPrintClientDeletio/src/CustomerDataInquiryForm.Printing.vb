' Print validates the rows ticked in frgGrid and locks the range of their kanri_no values. It then
' either opens the management-report dialog, or builds a copy of the selected rows with a seq_no
' column and adds the unselected rows that share their aggregation keys. Next it runs master-data
' and per-row checks and writes the print order to a work table. It checks the send data for the
' current m_startMode, may query the center version service and show a waiting form, and passes
' the rows to the preview/tracking-number form before center linkage and a fresh Search.
' SubKanshiMsgForm.ExecuteExists works as a re-entry guard; once it is set, the outer Finally
' clears it and calls UnLockRec on every exit path. The flags isUpdate, isPrint, PrintFlg and
' PrintFlg1 are raised only around the CheckGroup and CheckGridRow calls.
Imports System.Text
Imports Byd.Connection
Imports jp.pelrora.LabelPrintClient.Z01I01V01
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Configuration
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Entity
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Utility
Imports jp.pelrora.LabelPrintClient.P01P01V02
Imports jp.pelrora.LabelPrintClient.CenterInterface
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Forms

Partial Public Class CustomerDataInquiryForm
    Inherits BaseForm

#Region "PrivateMethod"

#Region "印刷ボタン押下時処理"
    ''' <summary>
    ''' 印刷処理
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub Print()
        ' Lowest and highest trimmed kanri_no among the ticked rows; both stay empty when nothing
        ' is ticked, and that skips the lock.
        Dim Kanri_no_start As String
        Dim Kanri_no_end As String
        ' Filled by LockRec with the text to show when the lock cannot be taken.
        Dim LockItem As String        'ロックアイテム

        '処理実行中チェック
        If SubKanshiMsgForm.ExecuteExists = True Then
            ' This return happens before the Try, so the outer Finally does not run and the guard
            ' flag, which belongs to the run already in progress, stays set.
            MessageBox.Show(MessageManger.GetMessage("E0742019093"), "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return
        End If
        ' The flag is set just before the Try, so from here on the Finally clears it and releases
        ' the lock on every exit, including the Exit Sub and Return statements further down.
        SubKanshiMsgForm.ExecuteExists = True

        Try
            '管理№FROM・TOを取得する
            Kanri_no_start = ""
            Kanri_no_end = ""
            ' The scan starts at grid row 1, the same offset used later when dt positions are
            ' turned into grid row numbers. Bounds are compared as strings: ticked values A0003,
            ' A0001 and A0007 give start A0001 and end A0007.
            For I As Integer = 1 To frgGrid.Rows.Count - 1
                If frgGrid.Item(I, "選択") = True Then
                    ' The first ticked row seeds both bounds; each later ticked row can only widen
                    ' them.
                    If Kanri_no_start = "" And Kanri_no_end = "" Then
                        Kanri_no_start = frgGrid.Item(I, "kanri_no").ToString.Trim
                        Kanri_no_end = frgGrid.Item(I, "kanri_no").ToString.Trim
                    Else
                        If frgGrid.Item(I, "kanri_no").ToString.Trim > Kanri_no_end Then
                            Kanri_no_end = frgGrid.Item(I, "kanri_no").ToString.Trim
                        End If
                        If frgGrid.Item(I, "kanri_no").ToString.Trim < Kanri_no_start Then
                            Kanri_no_start = frgGrid.Item(I, "kanri_no").ToString.Trim
                        End If
                    End If
                End If
            Next
            ' When nothing is ticked, no lock is requested and the method goes on; the
            ' empty-selection checks below report it.
            If Kanri_no_start <> "" And Kanri_no_end <> "" Then
                'ロック対応
                LockItem = String.Empty
                ' A failed lock shows the message returned in LockItem and stops; the outer
                ' Finally still clears the guard and calls UnLockRec.
                If T070XclCtl.LockRec("420107M01P01V01", "7", "2", Kanri_no_start, Kanri_no_end, LockItem) = False Then
                    MessageBox.Show(LockItem, "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Exit Sub
                End If
            End If

            ' Starts False, so if the Try below throws, the error is logged and shown, and the
            ' check after the block ends the method.
            Dim isGroupValid As Boolean
            Try
                '更新中の状態を設定
                isUpdate = True

                isPrint = True

                PrintFlg = True

                ' m_DaibikiMatome is refreshed for the current m_startMode before CheckGroup runs,
                ' while the update and print flags are raised.
                m_DaibikiMatome = ShipmentSearchFunctions.GetDaibikiMatome(m_startMode)

                '「グルーピング情報」または「個装単位」の単位が内部データより変化した際
                isGroupValid = Me.CheckGroup
            Catch ex As Exception
                WriteErrLog.WriteErrLog(ex, False)
                MessageBox.Show(MessageManger.GetMessage("E0742019013", FORM_NM_0), "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Finally
                '更新中の状態を解除
                isUpdate = False

                isPrint = False

                ' The flags are lowered in Finally, so they are never left set after CheckGroup,
                ' whether it returns or throws.
                PrintFlg = False
            End Try

            If isGroupValid = False Then
                Exit Sub
            End If

            ' An invoice type must be chosen before either print branch can run.
            If String.IsNullOrEmpty(selectedComPrintNo) Then
                MessageBox.Show(MessageManger.GetMessage("E0742019009", "送り状種類"), "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Sub
            End If

            ' The code "0000000" takes the management-report path: it collects the kanri_no of
            ' every ticked grid row in grid order and opens the report form modally. None of the
            ' validation, send checks or center linkage below runs on this path.
            If selectedComPrintNo = "0000000" Then
                '管理帳票の場合

                Dim LTKanriNo As New List(Of String)
                For I As Integer = 1 To frgGrid.Rows.Count - 1
                    If frgGrid.Item(I, "選択") Then
                        LTKanriNo.Add(CStr(frgGrid.Item(I, "kanri_no")))
                    End If
                Next

                If LTKanriNo.Count > 0 Then
                    Dim frmDisp As New l01P01V01.Frm420107l01P01V01(LTKanriNo, "420107M01P01V01")
                    frmDisp.ShowDialog()
                Else
                    ' Reached when no row is ticked; the lock step was skipped in that case too.
                    MessageBox.Show("管理帳票印刷対象データを選択してください。", "エラー")
                End If
            Else

                Try
                    Dim bln_Kariho As Boolean = False

                    ' The copy and the row-number mapping below need a DataTable behind the grid;
                    ' any other source ends the method with an error.
                    If frgGrid.DataSource Is Nothing OrElse Not TypeOf frgGrid.DataSource Is DataTable Then
                        Dim dataTableMsg As String = MessageManger.GetMessage("E0742019009", "印刷対象データ")
                        MessageBox.Show(dataTableMsg, "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        Return
                    End If

                    'データセットコピー生成
                    Dim dt As DataTable = CType(frgGrid.DataSource, DataTable).DefaultView.ToTable

                    ' The table is a copy of the rows the grid view shows, in view order. A
                    ' position in dt plus 1 therefore matches the frgGrid row number, because the
                    ' loops above start at grid row 1. 選択 holds the text "True" on ticked rows.
                    If dt.AsEnumerable().Count(Function(selRow) selRow("選択").ToString() = "True") = 0 Then
                        Dim dataTableMsg As String = MessageManger.GetMessage("E0742019009", "印刷対象データ")
                        MessageBox.Show(dataTableMsg, "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        Return
                    End If

                    ' The same schema plus a trailing seq_no column. It collects the rows to
                    ' print, and seq_no keeps each row's grid row number so that print order can
                    ' be restored after group members are appended.
                    Dim dsAddSeq As DataTable = dt.Clone '連番初期化
                    dsAddSeq.Columns.Add("seq_no", GetType(Integer))
                    dsAddSeq.AcceptChanges()

                    Dim strKanriNo As String
                    Dim strBranchShopKbn As String

                    Dim strComprintno As String = selectedComPrintNo

                    Dim DrPrt As DataRow = Nothing
                    '帳票IDから商品データIDを取得
                    DrPrt = Entity.T070PrtLblCnfMst.GetPrtLblCnfConvenienceList(strComprintno)

                    ' For report types whose ittai_paid_kbn is "1", the logged-in user's
                    ' haraikomi_ent_cd must be set. If the user is missing from the list, this
                    ' check passes.
                    If Core.ReplaceNullValueAsString(DrPrt.Item("ittai_paid_kbn"), String.Empty).Trim.Equals("1") Then
                        Dim strLoginUserID As String = SystemContext.LoginUserID
                        Dim dtUserLinMstData As DataTable = Nothing
                        dtUserLinMstData = Entity.T070UsrLinMst.GetUserLinMstData()

                        Dim drsUser As DataRow() = dtUserLinMstData.Select("login_user_id = '" & strLoginUserID & "'")
                        If drsUser.Length > 0 AndAlso drsUser(0)("haraikomi_ent_cd").ToString() = String.Empty Then
                            ' エラーメッセージ『ユーザーデータ編集から商品データ消費税設定を行ってください。』を表示して処理を終了する。
                            MessageBox.Show(MessageManger.GetMessage("E0742019105", "ユーザーデータ編集から商品データ消費税設定"), "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                            Exit Sub

                        End If
                    End If

                    '口座設定が行われていない場合のエラー処理
                    Dim intDaibikiPrintNo As String = selectedComPrintNo
                    Dim dtDaibikiPrintMasterNo As DataTable = Nothing '取得データセット領域
                    Dim drDaibikiPrintMasterNo As DataRow() 'データセット抽出用データロー
                    ' Code list "75" holds report numbers that need cash-on-delivery settings.
                    ' Only the part of selectedComPrintNo before the first '#' is matched; for
                    ' example, "1234567#2" is looked up as "1234567".
                    dtDaibikiPrintMasterNo = Entity.T070SigStgMst.GetCodeList("75")

                    drDaibikiPrintMasterNo = dtDaibikiPrintMasterNo.Select("CONSTANT01 = '" & intDaibikiPrintNo.Trim.Split("#"c)(0) & "'")
                    If drDaibikiPrintMasterNo.Length > 0 Then
                        '代引関連設定が行われていない場合、エラーを表示して処理を終了する
                        Dim strLoginUserID As String = SystemContext.LoginUserID
                        Dim dtPodStg As DataTable = Nothing
                        dtPodStg = Entity.T070PodStg.GetPodStgList()

                        Dim drsUser As DataRow() = dtPodStg.Select("login_user_id = '" & strLoginUserID & "'")
                        If drsUser.Length > 0 Then
                            ' When both remittance kinds are "0", no account check is made.
                            ' Otherwise at least one of kanyusha_kn1 or kanyusha_kn2 must be set,
                            ' and if both are empty the method stops.
                            If drsUser(0)("sokin_kbn").ToString() = "0" And drsUser(0)("daibiki_sokin_kbn").ToString() = "0" Then
                                '送金指定なしの場合は口座情報をチェックしない
                            Else
                                If drsUser(0)("kanyusha_kn1").ToString() = String.Empty And drsUser(0)("kanyusha_kn2").ToString() = String.Empty Then
                                    MessageBox.Show(MessageManger.GetMessage("E0742019065", "代引関連設定マスタから口座情報"), "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                                    Exit Sub
                                End If
                            End If
                        End If
                    End If

                    '出店者データ
                    strKanriNo = String.Empty
                    strBranchShopKbn = String.Empty
                    'ユーザー連絡関連マスタ取得
                    Dim strLoginUserID1A As String = SystemContext.LoginUserID
                    Dim strLoginGroupID1A As String = SystemContext.LoginGroupID
                    Dim dtUserLinMstData1A As DataTable = Nothing
                    Dim drsUser1A As DataRow()
                    dtUserLinMstData1A = Entity.T070UsrLinMst.GetUserLinMstData()
                    drsUser1A = dtUserLinMstData1A.Select("login_user_id = '" & strLoginUserID1A & "'")
                    'DB検索キー設定
                    If drsUser1A.Length > 0 Then
                        ' Both keys stay empty when the user has no row; GetBranchKokyakuByID is
                        ' still called, with an empty key.
                        strKanriNo = drsUser1A(0)("branch_kokyaku_key_cd").ToString().Trim()
                        strBranchShopKbn = drsUser1A(0)("branchshop_kbn").ToString().Trim()
                    End If

                    Dim dt_user1A As DataTable = Entity.T070CliMst.GetBranchKokyakuByID(strKanriNo, strLoginUserID1A, strLoginGroupID1A, "1", Nothing)
                    '出店者情報に登録されている場合
                    '顧客基本情報から出店者の顧客情報を取得できなければエラーとする
                    If strBranchShopKbn = "1" AndAlso dt_user1A.Rows.Count = 0 Then
                        ' Only users with branchshop_kbn "1" must resolve to a customer row; other
                        ' users pass whatever the lookup returns.
                        MessageBox.Show(MessageManger.GetMessage("E0742019210", "出店者情報に登録されている顧客コード"), "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        Exit Sub
                    End If

                    ' A reused buffer: each appended row is the source ItemArray plus seq_no, in
                    ' the same column order that Clone and the added seq_no column produce.
                    Dim values As New List(Of Object)(dsAddSeq.Columns.Count)
                    ' Makes sure the weight confirmation below is asked at most once per run,
                    ' however many rows qualify.
                    Dim flgOver1000 As Boolean = False

                    '選択されている行を取出す
                    For Each row As DataRow In dt.Select("[選択] = 'True'")
                        ' Converts the dt position into the grid row number. For example, the row
                        ' at index 2 in dt is grid row 3, which is also the row used for focus on
                        ' error.
                        Dim intRowSeqNo As Integer = dt.Rows.IndexOf(row) + 1

                        'お届け先郵便番号が未入力の場合
                        Dim strTodoke_kokyaku_zip As String = Core.ReplaceNullValueAsString(row("todoke_kokyaku_zip"), String.Empty)
                        ' An empty or null delivery postcode stops the run and moves the grid
                        ' cursor to that row's postcode cell.
                        If strTodoke_kokyaku_zip.Equals(String.Empty) Then

                            MessageBox.Show("お届け先郵便番号が未設定です。" & vbCrLf & "お届け先郵便番号を入力してください。", "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)

                            frgGrid.Row = intRowSeqNo
                            frgGrid.Col = frgGrid.Cols.Item("todoke_kokyaku_zip").Index
                            frgGrid.SetFocus()
                            Exit Sub
                        End If

                        '一覧の値を変更しないようにコピーしたリストを使う
                        values.Clear()
                        ' The row is copied into dsAddSeq, so the later changes to motochaku_sbt
                        ' and daibiki_sbt do not touch the grid's data.
                        values.AddRange(row.ItemArray)
                        values.Add(intRowSeqNo)
                        dsAddSeq.Rows.Add(values.ToArray)

                        ' A null weight counts as 0, so it never trips the weight limits.
                        Dim shohinOmomiAmn As Long = Core.ReplaceNullValueAsLong(row.Item("shohin_jyuryo_amn"), 0)

                        ' The update date and the fixed base date are both formatted as yyyyMMdd,
                        ' so comparing the strings orders them the same way as the dates.
                        Dim sTodayDate As String = DBHelper.GetDateTime(row.Item("koshin_ymd")).ToString("yyyyMMdd")
                        Dim strBaseDate As String = DateAdd(DateInterval.Day, 0, Date.ParseExact("20180831", "yyyyMMdd", Nothing)).ToString("yyyyMMdd")

                        ' For yubin_sbt "1" on rows updated after the base date: a weight of 1200
                        ' raises E0742019116, while a weight of 800 with field_yobi03 "1" raises
                        ' E0742019117. Rows updated on or before the base date skip both checks.
                        If Core.ReplaceNullValueAsString(row("yubin_sbt"), String.Empty) = "1" Then
                            '重量が1kgを超える場合はエラー
                            If sTodayDate > strBaseDate AndAlso shohinOmomiAmn > 1000 Then
                                MessageBox.Show(MessageManger.GetMessage("E0742019116"), "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                                Exit Sub
                            End If

                            ' Because the weight is an integer, less than 1001 is the same as at
                            ' most 1000, the complement of the check above.
                            If sTodayDate > strBaseDate AndAlso shohinOmomiAmn < 1001 AndAlso Core.ReplaceNullValueAsString(row("field_yobi03"), String.Empty) = "1" Then
                                MessageBox.Show(MessageManger.GetMessage("E0742019117"), "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                                Exit Sub

                            End If
                        End If

                        '重量が1kgを超え4kg以下の場合は確認メッセージを表示する
                        If flgOver1000 = False AndAlso (Core.ReplaceNullValueAsString(row("yubin_sbt"), String.Empty) = "3" Or Core.ReplaceNullValueAsString(row("yubin_sbt"), String.Empty) = "8") _
                            AndAlso Core.ReplaceNullValueAsString(row("field_yobi03"), String.Empty) = "0" _
                            AndAlso shohinOmomiAmn > 1000 AndAlso shohinOmomiAmn < 4001 Then

                            ' Applies to yubin_sbt "3" or "8" with field_yobi03 "0" and a weight
                            ' from 1001 to 4000 inclusive. For example, 2500 asks the question and
                            ' 4001 does not. Any answer other than Yes ends the run.
                            If MessageBox.Show(MessageManger.GetMessage("I0742010049"), "情報", MessageBoxButtons.YesNo, MessageBoxIcon.Information) <> Windows.Forms.DialogResult.Yes Then
                                Exit Sub

                            End If
                            ' Once confirmed, later rows in this loop are not asked again.
                            flgOver1000 = True


                        End If

                        ' Rejects rows with field_yobi05 "1" when either kakitome_security_sbt or
                        ' horei_sbt is not "0". A null value becomes an empty string, which is not
                        ' "0", so it is rejected as well.
                        If Core.ReplaceNullValueAsString(row("field_yobi05"), String.Empty) = "1" AndAlso _
                       (Not Core.ReplaceNullValueAsString(row("kakitome_security_sbt"), String.Empty) = "0" _
                        Or Not Core.ReplaceNullValueAsString(row("horei_sbt"), String.Empty) = "0") Then

                            MessageBox.Show(MessageManger.GetMessage("E0742019115"), "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                            Exit Sub

                        End If

                    Next

                    flgOver1000 = False
                    ' True until the first unselected group member is found, so the confirmation
                    ' prompt appears once across both group passes.
                    Dim chk As Boolean = True
                    '集約の中代表のみチェックされている場合の対応
                    Dim blnFlg As Boolean = False
                    Dim strAddKanri As String

                    ' Looks at selected rows with a syuyaku_kanri_no; ToTable(True, ...) gives
                    ' each distinct key once. If a selected row has key S1 and two unticked grid
                    ' rows share S1, both are appended with their own grid row numbers.
                    Dim viewEnt As DataView = New DataView(dsAddSeq, "not syuyaku_kanri_no is null", "kanri_no", DataViewRowState.CurrentRows)

                    For Each ent1 As DataRow In viewEnt.ToTable(True, "syuyaku_kanri_no").Rows

                        ' A key that is blank after trimming is skipped, because it links nothing.
                        strAddKanri = Core.ReplaceNullValueAsString(ent1("syuyaku_kanri_no"), String.Empty).Trim()

                        If strAddKanri.Equals(String.Empty) Then
                            '連結存在しない場合
                        Else
                            '連結存在する場合
                            For Each row1 As DataRow In dt.Select("[選択] <> 'True' and syuyaku_kanri_no = '" & strAddKanri & "'")
                                Dim intRowSeqNo As Integer = dt.Rows.IndexOf(row1) + 1
                                '集約分印刷の選択をチェックしていなかった時に表示
                                If chk Then
                                    ' Start mode 0 asks the label/collection-slip question and
                                    ' other modes ask the send question; answering No ends the run
                                    ' before anything is sent.
                                    If m_startMode = 0 Then
                                        '宛先ラベル発行または集荷依頼票発行を開始します。よろしいですか？
                                        If MessageBox.Show(MessageManger.GetMessage("I0742010035"), "警告", MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation) = Windows.Forms.DialogResult.No Then
                                            Exit Sub
                                        End If
                                    Else
                                        'データの送信を開始します。よろしいですか？
                                        If MessageBox.Show(MessageManger.GetMessage("I0742010047"), "警告", MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation) = Windows.Forms.DialogResult.No Then
                                            Exit Sub
                                        End If
                                    End If
                                    chk = False
                                End If

                                ' The flags are raised only for the duration of CheckGridRow and
                                ' lowered on both outcomes. A failing row gets focus and the run
                                ' ends.
                                PrintFlg = True
                                PrintFlg1 = True
                                If Not Me.CheckGridRow(frgGrid, intRowSeqNo) Then
                                    PrintFlg = False
                                    PrintFlg1 = False
                                    frgGrid.Row = intRowSeqNo
                                    frgGrid.SetFocus()
                                    Exit Sub
                                End If
                                PrintFlg = False
                                PrintFlg1 = False

                                values.Clear()
                                values.AddRange(row1.ItemArray)
                                values.Add(intRowSeqNo)
                                ' Group members are appended after all the selected rows; their
                                ' seq_no is used to put them back in grid order.
                                dsAddSeq.Rows.Add(values.ToArray)
                                blnFlg = True
                            Next
                        End If
                    Next

                    '連結されている場合に選択されていない代引を追加する
                    viewEnt = New DataView(dsAddSeq, "syuyaku_kanri_no is null and not yuso_kosu_syuyaku_no is null", "kanri_no", DataViewRowState.CurrentRows)

                    ' This second pass groups by yuso_kosu_syuyaku_no, but only for rows without a
                    ' syuyaku_kanri_no. Rows appended in the first pass all have a
                    ' syuyaku_kanri_no, so they are excluded here.
                    For Each ent As DataRow In viewEnt.ToTable(True, "yuso_kosu_syuyaku_no").Rows

                        strAddKanri = Core.ReplaceNullValueAsString(ent("yuso_kosu_syuyaku_no"), String.Empty).Trim()

                        If strAddKanri.Equals(String.Empty) Then
                            '連結存在しない場合
                        Else
                            '連結存在する場合
                            For Each row1 As DataRow In dt.Select("[選択] <> 'True' and yuso_kosu_syuyaku_no = '" & strAddKanri & "'")
                                Dim intRowSeqNo As Integer = dt.Rows.IndexOf(row1) + 1
                                '集約分印刷の選択をチェックしていなかった時に表示
                                If chk Then
                                    If m_startMode = 0 Then
                                        '宛先ラベル発行または集荷依頼票発行を開始します。よろしいですか？
                                        If MessageBox.Show(MessageManger.GetMessage("I0742010035"), "警告", MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation) = Windows.Forms.DialogResult.No Then
                                            Exit Sub
                                        End If
                                    Else
                                        'データの送信を開始します。よろしいですか？
                                        If MessageBox.Show(MessageManger.GetMessage("I0742010047"), "警告", MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation) = Windows.Forms.DialogResult.No Then
                                            Exit Sub
                                        End If
                                    End If
                                    chk = False
                                End If

                                PrintFlg = True
                                PrintFlg1 = True
                                If Not Me.CheckGridRow(frgGrid, intRowSeqNo) Then
                                    PrintFlg = False
                                    PrintFlg1 = False
                                    frgGrid.Row = intRowSeqNo
                                    frgGrid.SetFocus()
                                    Exit Sub
                                End If
                                PrintFlg = False
                                PrintFlg1 = False

                                values.Clear()
                                values.AddRange(row1.ItemArray)
                                values.Add(intRowSeqNo)
                                dsAddSeq.Rows.Add(values.ToArray)
                                blnFlg = True
                            Next
                        End If
                    Next

                    '集約分が追加された場合
                    If blnFlg = True Then
                        'データセットを印刷順にソート
                        Dim dv As New DataView(dsAddSeq, String.Empty, "seq_no", DataViewRowState.CurrentRows)
                        ' Runs only when group members were added. For example, ticked grid rows 2
                        ' and 5 plus an unticked member at row 3 print in the order 2, 3, 5.
                        dsAddSeq = dv.ToTable
                    End If
                    dsAddSeq.AcceptChanges()

                    ' Every selected row was added above, so this catches a table that ends up
                    ' empty anyway.
                    If dsAddSeq.Rows.Count <= 0 Then
                        Dim dataTableMsg As String = MessageManger.GetMessage("E0742019009", "印刷対象データ")
                        MessageBox.Show(dataTableMsg, "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        Return
                    End If

                    ' Turns the combined motochaku code into two flags: "0" gives 0/0, "1" gives
                    ' 1/0 and "2" gives 0/1 (motochaku/daibiki). Any other value leaves both
                    ' columns as they are.
                    For i As Integer = 0 To dsAddSeq.Rows.Count - 1

                        Dim tmpMotochakuSbt As String = Core.ReplaceNullValueAsString(dsAddSeq.Rows(i).Item("motochaku_sbt"), String.Empty).Trim()
                        '元着区分の反映
                        Select Case tmpMotochakuSbt
                            Case "0"
                                dsAddSeq.Rows(i).Item("motochaku_sbt") = "0"
                                dsAddSeq.Rows(i).Item("daibiki_sbt") = "0"
                            Case "1"
                                dsAddSeq.Rows(i).Item("motochaku_sbt") = "1"
                                dsAddSeq.Rows(i).Item("daibiki_sbt") = "0"
                            Case "2"
                                dsAddSeq.Rows(i).Item("motochaku_sbt") = "0"
                                dsAddSeq.Rows(i).Item("daibiki_sbt") = "1"
                        End Select
                    Next

                    dsAddSeq.AcceptChanges()

                    ' Member info is read once; ReservOptUtlPbyFlg and env_kbn decide the send
                    ' checks and the center calls below.
                    Dim MemberDataRow As DataRow = Entity.T070MemberDic.GetCurrentComMemberInfo()

                    ' ソート順定義用データセット
                    dt = New DataTable
                    Dim dtsort As DataRow
                    Dim sort_seq As Integer = 0
                    ' dt is reused as a two-column list of the zero-based print position and
                    ' kanri_no, in dsAddSeq order. It is stored under FormID before the send data
                    ' is fetched with the same FormID.
                    dt.Columns.Add("sort_seq")
                    dt.Columns.Add("value01")
                    For Each dtsort In dsAddSeq.Rows
                        dt.Rows.Add(sort_seq, DBHelper.GetString(dtsort("kanri_no")))
                        sort_seq = sort_seq + 1

                    Next

                    Service.UpdateT070WrkTblFwdDat(dt, FormID)
                    Dim MiSosin As New Entity.DpcPlanTrxHeader

                    '送信対象データ取得
                    Dim dtSosin As New DataTable
                    Dim DENFD As New DENFDReq
                    Dim errorList As New Hashtable
                    ' Starts True; any CheckDENFD call that fails sets it False and fills
                    ' errorList with ReturnCD and either ColumnNm or ErrorInfo.
                    Dim result As Boolean = True

                    Select Case m_startMode
                        ' Mode 0 checks send data only when ReservOptUtlPbyFlg is "1". It runs the
                        ' reserve check, then, with option fix on, a real-send check on rows that
                        ' are not aggregated, and finally the index check.
                        Case 0
                            'データ送信（予約）
                            If Core.ReplaceNullValueAsString(MemberDataRow("ReservOptUtlPbyFlg"), String.Empty).Equals("1") Then
                                dtSosin = MiSosin.GetSosinData(DataAccess.GetInstance, SendKind.ReserveSend.ToString("D"), Me.FormID, True)

                                'DENFDテーブルの存在チェック
                                If result = True And dtSosin.Rows.Count > 0 Then
                                    result = DENFD.CheckDENFD(SendKind.ReserveSend, dtSosin, errorList)

                                    Dim option_fix_flg As Boolean = False
                                    Dim dtMemberFar As DataTable = Entity.T070MemberFarDic.SelectMemberFarDicData(SystemContext.ComMemberID, SystemContext.ComPcID, SystemContext.LoginUserID)
                                    If dtMemberFar IsNot Nothing AndAlso dtMemberFar.Rows.Count > 0 Then
                                        option_fix_flg = Core.ReplaceNullValueAsString(dtMemberFar.Rows(0)("opt_fix_dat_kbn"), "0").Equals("1")
                                    End If

                                    '実績送信
                                    If result Then
                                        'オプション後付の場合は差分をチェックする
                                        If option_fix_flg Then
                                            If dtSosin.Rows.Count > 0 Then
                                                Dim wherestr_syuyakuprint_no As String = String.Empty
                                                Dim wherestr_syuyakuprint_no_kanma As String = String.Empty

                                                ' Builds a quoted, comma-separated list such as
                                                ' 'A','B' for the NOT IN filter below.
                                                For Each row As DataRow In m_YuMailMatomePrintNo.Rows
                                                    wherestr_syuyakuprint_no = wherestr_syuyakuprint_no & wherestr_syuyakuprint_no_kanma & "'" & DBHelper.GetString(row.Item("CONSTANT01")).Trim() & "'"
                                                    wherestr_syuyakuprint_no_kanma = ","
                                                Next

                                                '集約分以外の送信データのみ取得する
                                                Dim dvDenfd As New DataView(dtSosin, "print_no not in (" & wherestr_syuyakuprint_no & ") ", "kanri_no", DataViewRowState.CurrentRows)
                                                dtSosin = dvDenfd.ToTable
                                                dtSosin.AcceptChanges()
                                            End If

                                            If dtSosin.Rows.Count > 0 Then
                                                result = DENFD.CheckDENFD(SendKind.RealSend, dtSosin, errorList)
                                            End If
                                        End If
                                    End If

                                End If

                                'DENFDテーブルの存在チェック　インデックス情報
                                dtSosin = MiSosin.GetSosinData(DataAccess.GetInstance, SendKind.DpcPlnTrxHerIndex.ToString("D"), Me.FormID, True)
                                If result = True And dtSosin.Rows.Count > 0 Then
                                    result = DENFD.CheckDENFD(SendKind.DpcPlnTrxHerIndex, dtSosin, errorList)
                                End If

                            End If

                        ' Mode 1 makes no send-data check, so result stays True.
                        Case 1
                        Case 2
                            ' Mode 2 checks the collection send rows. Each syuka_ymd must be
                            ' present and, with slashes removed, must fall between today and today
                            ' plus 100 days inclusive; if today is day D, then D+101 is rejected.
                            dtSosin = MiSosin.GetSosinData(DataAccess.GetInstance, SendKind.CollectionSend.ToString("D"), Me.FormID, True)

                            '送信対象がある場合のみ
                            If result = True And dtSosin.Rows.Count > 0 Then
                                Dim strSyukakibouymd As String
                                Dim dtSystemDate As Date

                                For Each row As DataRow In dtSosin.Rows
                                    '集荷希望日チェック
                                    strSyukakibouymd = Core.ReplaceNullValueAsString(row("syuka_ymd"), String.Empty)

                                    '集荷希望日が未入力の場合、エラーとして処理を終了する。
                                    If String.IsNullOrEmpty(strSyukakibouymd) Then

                                        ' エラーメッセージ『集荷希望日を入力してください。』を表示して処理を終了する。
                                        MessageBox.Show(MessageManger.GetMessage("E0742019001", "集荷希望日"), "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                                        Exit Sub
                                    End If

                                    '集荷希望日が本日より前である場合、エラーとして処理を終了する。
                                    dtSystemDate = SqlHelper.GetNowDate()
                                    If strSyukakibouymd.Trim().Replace("/", "") < dtSystemDate.ToString("yyyyMMdd") Then
                                        MessageBox.Show(MessageManger.GetMessage("E0742019205", "集荷希望日", "本日"), "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                                        Exit Sub
                                    End If

                                    '集荷希望日が未来100日よりも大きい場合、エラーとして処理を終了する。
                                    If strSyukakibouymd.Trim().Replace("/", "") > dtSystemDate.AddDays(100).ToString("yyyyMMdd") Then
                                        MessageBox.Show(MessageManger.GetMessage("E0742019206", "集荷希望日", "未来100日"), "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                                        Exit Sub
                                    End If

                                Next
                                ' The DENFD check runs only after every row has passed the date
                                ' checks.
                                result = DENFD.CheckDENFD(SendKind.CollectionSend, dtSosin, errorList)
                            End If
                    End Select

                    'エラーが無ければ次に進む
                    If result = False Then

                        Dim mess As String = String.Empty

                        ' ReturnCD "0" means fields are missing and their names are listed; any
                        ' other code shows ErrorInfo as it is.
                        If errorList("ReturnCD").ToString = "0" Then
                            mess = "下記の項目が正しく設定されていません。" & vbCrLf & errorList("ColumnNm").ToString
                        Else
                            mess = errorList("ErrorInfo").ToString
                        End If

                        MessageBox.Show(mess, "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        Exit Sub
                    End If

                    'センター連携用バージョンマスタ取得
                    Dim isIfError As Boolean = False
                    Dim IfErrorMsg As String = String.Empty

                    ' The version request is made only when env_kbn is "0". A reply code other
                    ' than "0000" shows the error, then uses marker files in the application
                    ' folder to decide whether to go on with isIfError set or to stop.
                    If MemberDataRow IsNot Nothing AndAlso Core.ReplaceNullValueAsString(MemberDataRow("env_kbn"), String.Empty).Equals("0") Then

                        Dim VerInfoIF As New VersionInfoNewReq
                        Dim VerInfo As New DataTable
                        Dim ZipVer As String = String.Empty

                        result = VerInfoIF.Request(VerInfo, Nothing, ZipVer, errorList)

                        If errorList("ReturnCD") <> "0000" Then
                            Dim mess As String = String.Empty

                            mess = errorList("ErrorInfo").ToString
                            'エラー時、「センター通信エラー」のメッセージを表示する。
                            MessageBox.Show(mess, "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)

                            Dim ReturnCD As String = String.Empty
                            If errorList("ErrorInfo").ToString.IndexOf("詳細コード:") <> -1 Then
                                ' Takes the single character after the six-character marker
                                ' "詳細コード:"; for example, "...詳細コード:9..." gives "9".
                                ReturnCD = errorList("ErrorInfo").ToString.Substring(errorList("ErrorInfo").ToString.IndexOf("詳細コード:") + 6, 1)
                            End If

                            Dim dirReState As System.IO.DirectoryInfo
                            dirReState = New System.IO.DirectoryInfo(My.Application.Info.DirectoryPath)
                            Dim fileInfos As System.IO.FileInfo
                            Dim sr As System.IO.StreamReader
                            Dim strTimeOut As String = String.Empty

                            'タイムアウト
                            For Each fileInfos In dirReState.GetFiles("IF_TIMEOUT_*.dat")
                                ' Only the first line of the first matching file is read. A
                                ' matching IF_ERROR_03 file below overwrites this value.
                                sr = New System.IO.StreamReader(fileInfos.FullName)
                                strTimeOut = sr.ReadLine
                                sr.Close()
                                sr.Dispose()
                                Exit For
                            Next

                            'エラー「03」
                            For Each fileInfos In dirReState.GetFiles("IF_ERROR_03_*.dat")
                                sr = New System.IO.StreamReader(fileInfos.FullName)
                                strTimeOut = sr.ReadLine
                                sr.Close()
                                sr.Dispose()
                                Exit For
                            Next

                            ' ReadLine returns Nothing for an empty file, so the value is set to
                            ' empty before Trim is called.
                            If strTimeOut Is Nothing Then
                                strTimeOut = String.Empty
                            End If

                            'エラー01を含む場合
                            If dirReState.GetFiles("IF_ERROR_01_*.dat").Length > 0 Then
                                ' Checked in order: an ERROR_01 file, then a TIMEOUT file whose
                                ' stored line reads "timeout" in any case, then an ERROR_03 file,
                                ' then detail code "9". Each of these sets isIfError; when none
                                ' matches, the method ends.
                                isIfError = True
                                'エラーメッセージ
                                IfErrorMsg = MessageManger.GetMessage("E0742019075")

                            ElseIf dirReState.GetFiles("IF_TIMEOUT_*.dat").Length > 0 AndAlso strTimeOut.Trim().ToUpper() = "TIMEOUT" Then
                                isIfError = True
                                'エラーメッセージ
                                IfErrorMsg = MessageManger.GetMessage("E0742019073")

                            ElseIf dirReState.GetFiles("IF_ERROR_03_*.dat").Length > 0 Then
                                isIfError = True
                                'エラーメッセージ
                                IfErrorMsg = MessageManger.GetMessage("E0742019075")

                            ElseIf ReturnCD = "9" Then
                                isIfError = True

                            Else

                                Exit Sub
                            End If

                        End If

                    End If


                    Dim libFlg As Boolean = False
                    ' The waiting form runs only in environment "0" when no center error was
                    ' found; libFlg records whether it closed with OK.
                    If MemberDataRow IsNot Nothing AndAlso Core.ReplaceNullValueAsString(MemberDataRow("env_kbn"), String.Empty).Equals("0") AndAlso isIfError = False Then

                        Dim WaitForm As New WaitingForm(CType(Me, BaseControl))
                        WaitForm.Name = "MiSosinData"

                        If WaitForm.ShowDialog() = Windows.Forms.DialogResult.OK Then
                            '処理が正常に終了した場合
                            libFlg = True
                        End If

                    End If

                    Dim intPrintNo As String = String.Empty

                    ' Mode 0 shows the preview, and its retResult decides linkage. Modes 1 and 2
                    ' only update tracking numbers, stop when that fails and otherwise ask for
                    ' linkage. Any other mode asks for linkage directly.
                    If m_startMode = 0 Then
                        'プレビュー、センタ連携
                        Dim PreviewFrm As New P01P01V02.Frm420107P01P01V02
                        PreviewFrm.ComPrintNo = selectedComPrintNo
                        PreviewFrm.ReportName = selectedComPrintName
                        PreviewFrm.PrintData = dsAddSeq
                        PreviewFrm.IfError = isIfError
                        PreviewFrm.ShowDialog()

                        intPrintNo = PreviewFrm.retResult

                        PreviewFrm = Nothing

                    ElseIf m_startMode = 1 Then

                        Dim NoPreviewfrm As New P01P01V02.Frm420107P01P01V02
                        NoPreviewfrm.ComPrintNo = selectedComPrintNo
                        NoPreviewfrm.PrintData = dsAddSeq
                        NoPreviewfrm.IfError = isIfError

                        If NoPreviewfrm.UpdateTsuisekiNo = False Then
                            NoPreviewfrm = Nothing
                            Exit Sub
                        End If

                        NoPreviewfrm = Nothing

                        intPrintNo = "IF"

                    ElseIf m_startMode = 2 Then

                        'NOプレビューの場合は追跡番号の反映を行う

                        Dim NoPreviewfrm As New P01P01V02.Frm420107P01P01V02
                        NoPreviewfrm.ComPrintNo = selectedComPrintNo
                        NoPreviewfrm.PrintData = dsAddSeq
                        NoPreviewfrm.IfError = isIfError

                        If NoPreviewfrm.UpdateTsuisekiNo = False Then

                            NoPreviewfrm = Nothing
                            Exit Sub
                        End If
                        NoPreviewfrm = Nothing

                        intPrintNo = "IF"

                    Else
                        intPrintNo = "IF"
                    End If

                    'センター通信エラー時はセンター連携を行わない
                    If isIfError Then
                        ' After a center error, linkage is skipped whatever the preview returned.
                        intPrintNo = String.Empty
                    End If

                    ' Only the value "IF" starts linkage. On failure, the message filled in by
                    ' ExecuteCenterLinkageAction is shown first, followed by a general warning.
                    If intPrintNo = "IF" Then

                        Dim CenterMessage As String = String.Empty

                        'センター連携処理を実行する
                        If ExecuteCenterLinkageAction(CenterMessage) = True Then
                            If m_startMode = 0 Then
                                '処理が正常に終了しました。
                                CenterMessage = MessageManger.GetMessage("I0742010205", "印刷処理")
                                MessageBox.Show(CenterMessage, "情報", MessageBoxButtons.OK, MessageBoxIcon.Information)
                            Else
                                CenterMessage = MessageManger.GetMessage("I0742010205", "送信処理")
                                MessageBox.Show(CenterMessage, "情報", MessageBoxButtons.OK, MessageBoxIcon.Information)
                            End If
                        Else
                            MessageBox.Show(CenterMessage, "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                            CenterMessage = MessageManger.GetMessage("E0742019033", "センター連携処理")
                            '処理が正常に終了しなかった旨のメッセージ
                            MessageBox.Show(CenterMessage, "警告", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                        End If

                    End If
                    ' The list is refreshed after linkage, or when linkage is skipped, but not
                    ' after any of the earlier Exit Sub paths.
                    Search(False)

                Catch ex As Exception
                    ' Exceptions from the print branch are logged and not passed on. Exceptions
                    ' from the earlier stages reach the outer Catch and are thrown again.
                    WriteErrLog.WriteErrLog(ex)
                End Try
            End If
        Catch ex As Exception
            ' もしもエラーが出たら上位に投げる！
            Throw ex
        Finally
            'ロック解除
            SubKanshiMsgForm.ExecuteExists = False

            Dim strErrMsg As String = String.Empty
            ' Runs after the guard is cleared, whether or not LockRec was called or succeeded; a
            ' failure shows the message it returns.
            If Entity.T070XclCtl.UnLockRec("420107M01P01V01", "7", strErrMsg) = False Then
                MessageBox.Show(strErrMsg, "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If

        End Try

    End Sub

#End Region

#End Region

End Class
