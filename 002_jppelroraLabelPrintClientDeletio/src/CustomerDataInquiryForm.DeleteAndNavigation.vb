' Deletes the shipment rows checked in frgGrid, sends the user to other screens, opens the
' label-entry dialogs and prepares multi-parcel aggregation. Delete sets the
' SubKanshiMsgForm.ExecuteExists flag and locks the range of checked kanri_no values. It then
' deletes every checked row in one dataAccess transaction, commits, runs the central linkage when
' it is enabled and refreshes with Search(False); its Finally always clears the flag and unlocks.
' The Goto methods store "screenId,m_startMode" in retResult and close the form. NewYuPack and
' NewYubin shut the address search engines down around the modal entry form and restart them
' afterwards. SyuyakuSyori writes kanri_no values to a work table before opening the aggregation
' form.
#Region "インポート"


Imports C1.Win.C1FlexGrid

Imports jp.pelrora.LabelPrintClient.Z01I01V01
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Utility
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Entity
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Configuration
Imports jp.pelrora.LabelPrintClient.Z02I01V01


Imports jp.pelrora.LabelPrintClient.Z01I01V01.Forms
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Controls
Imports jp.pelrora.LabelPrintClient.Z02I01V01.Common.JsonCommonResource

Imports jp.pelrora.LabelPrintClient.H06P01V01
Imports Byd.Connection
Imports System.Windows.Forms.Keys
#End Region
Partial Public Class CustomerDataInquiryForm
    Inherits BaseForm

#Region "変数"


#End Region
    ''' <summary>
    ''' 発送予定データ削除処理
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub Delete()

        ' One DataAccess instance serves the transaction, the rollback in the Catch and every
        ' service delete call below, so all of them share one transaction.
        Dim dataAccess As Byd.Connection.DataAccess = Byd.Connection.DataAccess.GetInstance()

        ' ExecuteExists blocks a second delete while one is running. This check sits before the
        ' Try, so an early exit here leaves the flag set and does not call UnLockRec.
        If SubKanshiMsgForm.ExecuteExists = True Then
            MessageBox.Show(MessageManger.GetMessage("E0742019093"), "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If

        ' The flag is set just before the Try, and the Finally clears it on every later path,
        ' including the Exit Sub statements inside the Try.
        SubKanshiMsgForm.ExecuteExists = True

        Try

            Dim RowIndex As Integer
            Dim SETID_MAX As String
            Dim SETID_MIN As String

            SETID_MIN = ""
            SETID_MAX = ""


            ' The scan starts at row 1, so row 0 is never read as data. It only finds the smallest
            ' and largest kanri_no among the checked rows, so that a single range lock covers all
            ' of them.
            For RowIndex = 1 To frgGrid.Rows.Count - 1

                If frgGrid.Item(RowIndex, "選択") = True Then

                    ' Both bounds are empty only before the first checked row. The values are
                    ' compared as strings, not numbers: the keys "00105", "00012" and "00300" give
                    ' MIN "00012" and MAX "00300", but "9" would count as greater than "10".
                    If SETID_MIN = "" And SETID_MAX = "" Then
                        '初回は最小・最大に同じ値を設定
                        SETID_MIN = frgGrid.Item(RowIndex, "kanri_no").ToString().Trim
                        SETID_MAX = frgGrid.Item(RowIndex, "kanri_no").ToString().Trim
                    Else
                        '最大取得用
                        If frgGrid.Item(RowIndex, "kanri_no").ToString().Trim > SETID_MAX Then
                            SETID_MAX = frgGrid.Item(RowIndex, "kanri_no").ToString().Trim
                        End If
                        '最小取得用
                        If frgGrid.Item(RowIndex, "kanri_no").ToString().Trim < SETID_MIN Then
                            SETID_MIN = frgGrid.Item(RowIndex, "kanri_no").ToString().Trim
                        End If
                    End If
                End If

            Next

            ' With nothing checked, both bounds stay empty and no lock is taken. Processing still
            ' continues to the confirmation, and the Finally still calls UnLockRec.
            If SETID_MIN <> "" And SETID_MAX <> "" Then

                Dim wkErrMsg As String = String.Empty

                'ロック処理開始
                Dim ret As Boolean = T070XclCtl.LockRec("420107M01P01V01", "3", "3", SETID_MIN, SETID_MAX, wkErrMsg)

                ' Exit Sub inside the Try still runs the Finally, so the flag is cleared and
                ' UnLockRec is called even though the lock failed.
                If ret = False Then
                    'ロック失敗の場合は終了
                    MessageBox.Show(wkErrMsg, "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Exit Sub
                End If

            End If


            ' gomiSerchFlg chooses the method: PhysicalDelete in this branch, or LogicDelete in
            ' the Else branch. Only the LogicDelete branch also calls UpdateSyuyakuData.
            If gomiSerchFlg = True Then
                '削除メッセージ表示
                If MessageBox.Show(MessageManger.GetMessage("I0742010001"), "情報", MessageBoxButtons.OKCancel, MessageBoxIcon.Information, MessageBoxDefaultButton.Button2) <> Windows.Forms.DialogResult.OK Then
                    ' Cancelling here happens before BeginTransaction, so there is nothing to roll
                    ' back.
                    Exit Sub
                End If


                ' All row deletes share this transaction. It is committed only after the loop
                ' ends, and any exception rolls it back in the Catch.
                dataAccess.BeginTransaction()

                ' isAsk makes the extra confirmation for aggregated collect-on-delivery groups
                ' appear at most once per Delete call, however many such rows are checked.
                Dim isAsk As Boolean = False
                Dim yuso_kosu_syuyaku_no As String
                Dim syuyaku_kanri_no As String
                Dim kanri_no As String
                For RowIndex = 1 To frgGrid.Rows.Count - 1

                    If CBool(frgGrid.Item(RowIndex, "選択")) = True Then

                        kanri_no = DBHelper.GetString(frgGrid.Item(RowIndex, "kanri_no"))
                        syuyaku_kanri_no = DBHelper.GetString(frgGrid.Item(RowIndex, "syuyaku_kanri_no"))
                        yuso_kosu_syuyaku_no = DBHelper.GetString(frgGrid.Item(RowIndex, "yuso_kosu_syuyaku_no"))
                        Dim hikikaekinKbn As String = DBHelper.GetString(frgGrid.Item(RowIndex, "hikikaekin_syuyaku_kbn"))

                        ' There are three cases. With neither aggregation number, the row is
                        ' deleted by kanri_no alone. When it is aggregated and
                        ' hikikaekin_syuyaku_kbn is not "1", it is also deleted by kanri_no alone.
                        ' When the value is "1", the group is checked first and
                        ' yuso_kosu_syuyaku_no is passed as the extra key.
                        If syuyaku_kanri_no.Trim.Equals(String.Empty) And yuso_kosu_syuyaku_no.Trim.Equals(String.Empty) Then
                            '集約されていない場合は、ただ単に削除
                            service.PhysicalDelete(CStr(frgGrid.Item(RowIndex, "kanri_no")), dataAccess, m_startMode, "")
                        ElseIf Not hikikaekinKbn.Equals("1") Then
                            '集約されていて引換変換以外は、同グループの集約された複数行は一度に削除
                            service.PhysicalDelete(CStr(frgGrid.Item(RowIndex, "kanri_no")), dataAccess, m_startMode, "")
                        Else
                            '引換金を集約していた場合は更に確認メッセージ
                            Dim dtTmp As DataTable = service.GetSyuyakuData("", yuso_kosu_syuyaku_no, "1", m_startMode)
                            ' When GetSyuyakuData returns no rows for this group, the checked row
                            ' is skipped and nothing is deleted for it.
                            If dtTmp.Rows.Count > 0 Then
                                If isAsk = False Then
                                    Dim msg As String = "引換金集約されている複数個口データが選択されています。同一の複数個口データを全て削除しますが、よろしいですか？"
                                    If MessageBox.Show(msg, "情報", MessageBoxButtons.OKCancel, MessageBoxIcon.Information, MessageBoxDefaultButton.Button2) <> DialogResult.OK Then
                                        ' Cancelling rolls back the deletes already made for
                                        ' earlier rows in this loop. The Finally still clears the
                                        ' flag and unlocks.
                                        dataAccess.Rollback()
                                        Exit Sub
                                    End If
                                    isAsk = True
                                End If
                                'HTTP送信対応によりクエリ条件を変更(Z_NO複数個口送り状番号+引換金集約後送り状番号→Z_NO複数個口送り状番号に変更)
                                service.PhysicalDelete(CStr(frgGrid.Item(RowIndex, "kanri_no")), dataAccess, m_startMode, yuso_kosu_syuyaku_no)
                            End If
                        End If

                    End If

                Next

            Else
                ' The logical-delete path uses a different confirmation message, with the screen
                ' name FORM_NM_0 as its argument.
                If MessageBox.Show(MessageManger.GetMessage("I0742010008", FORM_NM_0), "情報", MessageBoxButtons.OKCancel, MessageBoxIcon.Information, MessageBoxDefaultButton.Button2) <> Windows.Forms.DialogResult.OK Then
                    Exit Sub
                End If


                dataAccess.BeginTransaction()

                Dim isAsk As Boolean = False
                Dim yuso_kosu_syuyaku_no As String
                Dim syuyaku_kanri_no As String
                Dim kanri_no As String
                For RowIndex = 1 To frgGrid.Rows.Count - 1

                    If CBool(frgGrid.Item(RowIndex, "選択")) = True Then

                        kanri_no = DBHelper.GetString(frgGrid.Item(RowIndex, "kanri_no"))
                        syuyaku_kanri_no = DBHelper.GetString(frgGrid.Item(RowIndex, "syuyaku_kanri_no"))
                        yuso_kosu_syuyaku_no = DBHelper.GetString(frgGrid.Item(RowIndex, "yuso_kosu_syuyaku_no"))
                        Dim hikikaekinKbn As String = DBHelper.GetString(frgGrid.Item(RowIndex, "hikikaekin_syuyaku_kbn"))

                        If syuyaku_kanri_no.Trim.Equals(String.Empty) And yuso_kosu_syuyaku_no.Trim.Equals(String.Empty) Then
                            '集約されていない場合は、ただ単に削除
                            service.LogicDelete(CStr(frgGrid.Item(RowIndex, "kanri_no")), dataAccess, m_startMode, "", False)
                        ElseIf Not hikikaekinKbn.Equals("1") Then
                            '集約されていて引換変換以外は、同グループの集約された複数行は一度に削除
                            service.LogicDelete(CStr(frgGrid.Item(RowIndex, "kanri_no")), dataAccess, m_startMode, "", False)
                            ' After a logical delete of an aggregated row whose
                            ' hikikaekin_syuyaku_kbn is not "1", UpdateSyuyakuData is called with
                            ' both aggregation numbers. The physical branch has no such step.
                            service.UpdateSyuyakuData(syuyaku_kanri_no, yuso_kosu_syuyaku_no, m_startMode)
                        Else
                            '引換金を集約していた場合は更に確認メッセージ
                            Dim dtTmp As DataTable = service.GetSyuyakuData("", yuso_kosu_syuyaku_no, "0", m_startMode)
                            If dtTmp.Rows.Count > 0 Then
                                If isAsk = False Then
                                    Dim msg As String = "引換金集約されている複数個口データが選択されています。同一の複数個口データを全て削除しますが、よろしいですか？"
                                    If MessageBox.Show(msg, "情報", MessageBoxButtons.OKCancel, MessageBoxIcon.Information, MessageBoxDefaultButton.Button2) <> DialogResult.OK Then
                                        dataAccess.Rollback()
                                        Exit Sub
                                    End If
                                    isAsk = True
                                End If
                                'HTTP送信対応によりクエリ条件を変更(Z_NO複数個口送り状番号+引換金集約後送り状番号→Z_NO複数個口送り状番号に変更)
                                service.LogicDelete(CStr(frgGrid.Item(RowIndex, "kanri_no")), dataAccess, m_startMode, yuso_kosu_syuyaku_no, False)
                            End If
                        End If

                    End If

                Next
            End If

            ' The commit comes before the central linkage. A linkage failure below therefore
            ' leaves the deletes in place, and only the completion message and the refresh are
            ' skipped.
            dataAccess.Commit()

            '中央連携
            Dim comInfo As DataRow = T070MemberDic.GetCurrentComMemberInfo()

            '中央連携機能利用区分='0'（利用する）の場合のみ
            If comInfo IsNot Nothing AndAlso Utility.Core.ReplaceNullValueAsString(comInfo("env_kbn"), String.Empty).Equals("0") Then
                ' Only SyukaSakiUser turns on the two shipping-destination flags. Every other
                ' ExecuteFlg member keeps the value it got from New.
                Dim exeTyuoRenkeiSvr As New CenterServiceAction.ExecuteFlg
                Dim resultMsgTyuoRenkeiSvr As String = String.Empty

                '出荷先連携マスタ処理
                If SyukaSakiUser Then
                    exeTyuoRenkeiSvr.SYUKKASAKI_RENKEI_SAKI_SEND = True
                    exeTyuoRenkeiSvr.SYUKKASAKI_RENKEI_RECV = True
                End If

                '中央連携処理
                Dim blnSuceedTyuoRenkeiSvr As Boolean = CenterServiceAction.ExecuteCenterLinkageAction(exeTyuoRenkeiSvr, SystemContext.LoginUserID, String.Empty, resultMsgTyuoRenkeiSvr)

                ' On failure, the linkage's own message is shown and the method returns. The
                ' Finally still runs, but Search is not called.
                If blnSuceedTyuoRenkeiSvr = False Then
                    MessageBox.Show(resultMsgTyuoRenkeiSvr, "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Exit Sub
                End If
            End If


            ' The completion message is shown, and then Search(False) reloads the grid so that
            ' deleted rows disappear.
            MessageBox.Show(MessageManger.GetMessage("I0742010013", FORM_NM_0), "情報", MessageBoxButtons.OK, MessageBoxIcon.Information)

            '再表示
            Search(False)

        Catch ex As Exception

            ' This Catch covers the whole Try, including the linkage call and Search after Commit.
            ' Every exception therefore shows the same delete-failure message.
            dataAccess.Rollback()
            MessageBox.Show(MessageManger.GetMessage("E0742019013", FORM_NM_0), "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)

        Finally

            'フラグ解除
            SubKanshiMsgForm.ExecuteExists = False

            ' The same screen ID and "3" are passed as in LockRec. This runs on every path after
            ' the flag was set, even when no lock was taken.
            Dim wkErrMsg As String = String.Empty

            'ロック解除処理
            Dim ret As Boolean = T070XclCtl.UnLockRec("420107M01P01V01", "3", wkErrMsg)
            'データをロックできなくてもアナウンスだけにとどめ、処理は続行
            If ret = False Then
                ' A failed unlock is only reported, and no exception is raised from the Finally.
                MessageBox.Show(wkErrMsg, "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If
        End Try

    End Sub

#Region "発送履歴"

    ''' <summary>
    ''' 発送履歴画面へ遷移する
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub GotoHasouRireki()

        '画面遷移開始
        Me.retResult = "420107M01P02V01," + m_startMode.ToString()
        ' retResult is set before Close so the transition target is in place as the form closes.
        ' For example, with m_startMode 2 the value is "420107M01P02V01,2".
        Me.Close()

    End Sub

#End Region


#Region "顧客一覧"
    ''' <summary>
    ''' 顧客一覧画面へ遷移する
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub GotoKokyakuIchiran()

        '画面遷移開始
        Me.retResult = "420107M03P01V01," + m_startMode.ToString()
        ' The same pattern as the history screen, with this screen's ID and the current start
        ' mode.
        Me.Close()

    End Sub
#End Region

#Region "商品マスタ"
    ''' <summary>
    ''' 商品マスタ画面へ遷移する
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub GotoShohin()

        '画面遷移開始
        Me.retResult = "420107M02P01V01," + m_startMode.ToString()
        ' retResult is assigned before Close, in the same "screenId,mode" format.
        Me.Close()

    End Sub
#End Region

    ''' <summary>
    ''' 記事一覧画面へ遷移する
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub GotoKiji()

        '画面遷移開始
        Me.retResult = "420107M04P01V01," + m_startMode.ToString()
        ' The same transition pattern, with the article-list screen ID.
        Me.Close()

    End Sub

#Region "お届け先"
    ''' <summary>
    ''' お届け先画面へ遷移する
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub GotoOtodoke()

        '画面遷移開始
        Me.retResult = "420107M12P01V01," + m_startMode.ToString()
        ' The same transition pattern, with the delivery-destination screen ID.
        Me.Close()

    End Sub

#End Region
#Region "ゆうパック作成"

    ''' <summary>
    ''' ゆうパック送り状１枚目から作成
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub NewYuPack()

        ' entyType stays empty if m_startMode is not 0, 1 or 2, and the entry form is still
        ' opened.
        Dim entyType As String = String.Empty

        'ゆうパック作成
        Select Case m_startMode
            ' Mode 0 uses the configured entry type and falls back to "01" only when that setting
            ' is Nothing or empty.
            Case 0
                '新規作成モードの場合
                '入力方法=01(全て入力)
                If String.IsNullOrEmpty(SystemContext.SysInfo.EntryType_Yupack) Then
                    entyType = "01"
                Else
                    entyType = SystemContext.SysInfo.EntryType_Yupack
                End If
            Case 1
                '入力方法=05(HTTP商品)
                entyType = "05"
            Case 2
                '出荷先直送りの場合
                '入力方法=07(複数個口)
                entyType = "07"
                'データ件数が1件以上存在するか確認
                Dim dt As DataTable = service.GetT070MemberBchShpLnkageDicData()
                ' An empty result stops the method before the address engines are shut down, so
                ' they are left running.
                If dt.Rows.Count = 0 Then
                    MessageBox.Show(MessageManger.GetMessage("E0742019026"), "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Exit Sub
                End If
        End Select

        '住所空間セット
        SearchJisBridge.ShrJIS_FinZip()
        SearchJisBridge.ShrJIS_FinJis()

        SearchJisBridge.ShrJIS_EndZip()

        Dim ReservLnkageUtlPbyFlg As String = SystemContext.MemberDic.ReservLnkageUtlPbyFlg
        Dim FixLnkageUtlPbyFlg As String = SystemContext.MemberDic.FixLnkageUtlPbyFlg

        ' If either flag is "1", entry types "05" and "07" use MainForm and all others use
        ' MainForm_1. If neither flag is "1", MainForm is always used. For example, mode 0 with a
        ' flag set and an empty setting gives "01" and opens MainForm_1.
        If ReservLnkageUtlPbyFlg.Equals("1") Or FixLnkageUtlPbyFlg.Equals("1") Then
            '外部予約連携機能（郵便）利用区分が「利用する」（1:利用する場合

            If entyType = "05" Or entyType = "07" Then
                Dim form As New jp.pelrora.LabelPrintClient.H02P01V01.MainForm(1, entyType)
                form.ShowDialog()
            Else
                Dim form As New jp.pelrora.LabelPrintClient.H02P01V01.MainForm_1(1, entyType)
                form.ShowDialog()
            End If

        Else
            Dim form As New jp.pelrora.LabelPrintClient.H02P01V01.MainForm(1, entyType)
            form.ShowDialog()

        End If


        '住所空間セット
        If SearchJisBridge.ShrJIS_InitZip() = -1 Then
            ' Restarting returns -1 on failure. The method has no Catch, so the exception reaches
            ' the caller and Search is not run.
            Throw New ApplicationException("住所検索エンジン起動エラー")
        End If

        If SearchJisBridge.ShrJIS_InitJis() = -1 Then
            ' The JIS engine is checked separately, with the same message, after the zip engine
            ' has started.
            Throw New ApplicationException("住所検索エンジン起動エラー")
        End If

        '再表示
        Search(False)

    End Sub
#End Region

#Region "ゆうパケット作成"

    ''' <summary>
    ''' ゆうメール送り状１枚目から作成
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub NewYubin()

        Dim entyType As String = String.Empty

        Select Case m_startMode
            ' Mode 0 uses the configured mail entry type, falling back to "02" when that setting
            ' is Nothing or empty.
            Case 0
                '新規作成モードの場合
                '入力方法=02（TD1/TD2）
                If String.IsNullOrEmpty(SystemContext.SysInfo.EntryType_Yubian) Then
                    entyType = "02"
                Else
                    entyType = SystemContext.SysInfo.EntryType_Yubian
                End If
            Case 1
                '入力方法=06（HTTP商品）
                entyType = "06"
            ' Unlike NewYuPack, mode 2 here makes no data-count check before opening the form.
            Case 2
                '入力方法=02（TD1/TD2）
                entyType = "02"
        End Select


        '住所空間セット
        SearchJisBridge.ShrJIS_FinZip()
        SearchJisBridge.ShrJIS_FinJis()

        SearchJisBridge.ShrJIS_EndZip()

        '予約機能が利用できない送り状作成
        Dim form As New jp.pelrora.LabelPrintClient.H02P01V01.MainForm(1, entyType)
        ' The form used does not depend on the reservation linkage flags, which are not read in
        ' this method.
        form.ShowDialog()

        '住所空間セット
        If SearchJisBridge.ShrJIS_InitZip() = -1 Then
            ' The same restart check as in NewYuPack: a -1 result throws and skips the refresh.
            Throw New ApplicationException("住所検索エンジン起動エラー")
        End If

        If SearchJisBridge.ShrJIS_InitJis() = -1 Then
            Throw New ApplicationException("住所検索エンジン起動エラー")
        End If

        '再表示
        Search(False)

    End Sub
#End Region

#Region "集約処理"
    ''' <summary>
    ''' 選択行の状態をワークに登録して、複数個口集約画面へ遷移する
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub SyuyakuSyori()

        ' wk_dt gets two untyped columns. Each row holds a running sort number and a kanri_no, in
        ' the order the rows are found.
        Dim wk_dt As New DataTable
        Dim sub_dt As DataTable
        Dim wkSort As Integer = 0
        Dim SelectInputKbn As String = String.Empty

        wk_dt.Columns.Add("sort_seq")
        wk_dt.Columns.Add("value01")

        sub_dt = CType(frgGrid.DataSource, DataTable).Clone
        sub_dt.Columns.Add("seq_no", GetType(Integer))
        sub_dt.AcceptChanges()
        ' tmpRowData collects the aggregation keys of the selected rows. It may hold the same key
        ' more than once.
        Dim tmpRowData As New List(Of Object)(sub_dt.Columns.Count)
        tmpRowData.Clear()

        ' Only checked rows whose login_group_id matches the logged-in group are taken, with both
        ' sides trimmed.
        For i As Integer = 1 To frgGrid.Rows.Count - 1
            '選択行の入力区分を取得(グリッドの表示項目は内部コードに変更)
            If CBool(frgGrid.Item(i, "選択")) And CStr(frgGrid.Item(i, "login_group_id")).Trim() = SystemContext.LoginGroupID.Trim() Then
                If String.IsNullOrEmpty(SelectInputKbn) Then
                    SelectInputKbn = Utility.Core.ReplaceNullValueAsString(frgGrid.Item(i, "input_kbn"), String.Empty)
                End If
                wk_dt.Rows.Add(wkSort, CStr(frgGrid.Item(i, "kanri_no")))
                wkSort += 1

                ' The key is syuyaku_kanri_no, falling back to yuso_kosu_syuyaku_no. A row with
                ' neither key adds only its kanri_no.
                Dim strKsganricode As String = Utility.Core.ReplaceNullValueAsString(frgGrid.Item(i, "syuyaku_kanri_no"), String.Empty)
                If strKsganricode.Equals(String.Empty) Then
                    strKsganricode = Utility.Core.ReplaceNullValueAsString(frgGrid.Item(i, "yuso_kosu_syuyaku_no"), String.Empty)
                End If
                If Not strKsganricode.Equals(String.Empty) Then
                    tmpRowData.Add(strKsganricode)
                End If
            End If
        Next

        If tmpRowData.Count > 0 Then

            ' This pass starts at row 0 and adds the unchecked rows that share a key with a
            ' selected row, without a login group check. For example, checked A with key S1 and
            ' unchecked B and C with key S1 give sort 0 A, 1 B, 2 C.
            For intCnt As Integer = 0 To frgGrid.Rows.Count - 1

                Dim chkblnFlg As Boolean = frgGrid.Item(intCnt, "選択").ToString().Equals("True")

                If chkblnFlg = False Then
                    Dim strTmpKsganricode As String = Utility.Core.ReplaceNullValueAsString(frgGrid.Item(intCnt, "syuyaku_kanri_no"), String.Empty)
                    If strTmpKsganricode.Equals(String.Empty) Then
                        strTmpKsganricode = Utility.Core.ReplaceNullValueAsString(frgGrid.Item(intCnt, "yuso_kosu_syuyaku_no"), String.Empty)
                    End If
                    If Not strTmpKsganricode.Equals(String.Empty) Then
                        For check As Integer = 0 To tmpRowData.Count - 1
                            Dim checkTmp As String = tmpRowData.Item(check).ToString()
                            If strTmpKsganricode.Equals(checkTmp) Then
                                Dim strKanriNo As String = Utility.Core.ReplaceNullValueAsString(frgGrid.Item(intCnt, "kanri_no"), String.Empty)
                                wk_dt.Rows.Add(wkSort, strKanriNo)
                                wkSort += 1
                                ' Exit For makes each unchecked row add its kanri_no only once,
                                ' even when the key appears more than once in tmpRowData.
                                Exit For
                            End If
                        Next
                    End If
                End If
            Next
        End If

        ' If no row qualified, nothing is written and no form opens.
        If wk_dt.Rows.Count > 0 Then
            'ワーク格納処理
            service.UpdateT070WrkTblFwdDat(wk_dt, "420107H06P01V01")
            'ワーク格納後、遷移
            Dim form As New jp.pelrora.LabelPrintClient.H06P01V01.Frm420107H06P01V01("420107M01P01V01", m_startMode)
            form.ShowDialog()
            Me.Search(False)
        End If

    End Sub
#End Region
End Class
