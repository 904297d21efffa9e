' Implements the customer data inquiry form's linkage and update actions: center linkage with
' per-mode flags, filtering the grid by invoice type group, and several update jobs driven by the
' grid's selected rows. PackageUpdate, UnchinUpdate and SakiDataRecv share one pattern. Each
' refuses to start while SubKanshiMsgForm.ExecuteExists is set, then sets it and locks the record
' range spanned by the selected kanri_no values through T070XclCtl. After doing its work, each
' clears the flag in Finally and unlocks under the same caller id. SetupOkurijyoGroupList and
' OkurijyoGroupSelectChanged share the _SetupOkurijyoGroupList flag, so the filter is applied
' once, after the group list is rebuilt. Most paths end by calling Search to reload the grid.
Imports Byd.Connection
Imports jp.pelrora.LabelPrintClient.Z01I01V01
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Configuration
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Constants
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Controls
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Dto
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Entity
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Exceptions
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Forms
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Utility
Imports jp.pelrora.LabelPrintClient.Z02I01V01

Partial Public Class CustomerDataInquiryForm
    Inherits BaseForm

#Region "定数"
#End Region
#Region "メンバー変数"
    'データを保持するメンバー変数

    '要素

#End Region
#Region "プロパティ宣言"

#End Region

#Region "   個別ダイアログ等   "
    '未処理件数
#End Region

    ''' <summary>
    ''' 業務固有処理(センタ連携)
    ''' </summary>
    ''' <param name="msg">メッセージ</param>
    ''' <returns>業務処理結果</returns>
    ''' <remarks></remarks>
    Friend Function ExecuteCenterLinkageAction(ByRef msg As String) As Boolean
        '戻り値
        Dim ret As Boolean = True
        ' err receives the linkage error text. It stays empty, and ret stays True, when the member
        ' row is missing or env_kbn is not "0", so callers see success with no message.
        Dim err As String = String.Empty

        '出荷前チェック
        Dim rowComMember As DataRow = T070MemberDic.GetCurrentComMemberInfo()
        'システム利用環境区分（pi002_env_kbn）が"0"の場合のみ処理を行う
        If rowComMember IsNot Nothing AndAlso Utility.Core.ReplaceNullValueAsString(rowComMember("env_kbn"), String.Empty).Equals("0") Then
            ' Only the flags set below are requested, and m_startMode selects which. A mode
            ' outside 0 to 2 sets no flag here but still makes the call.
            Dim exFlg As New Z02I01V01.CenterServiceAction.ExecuteFlg
            '画面機能によって処理要素のリクエスト値の許可状態を切り替える
            Select Case m_startMode
                ' Mode 0 sends both order types and mail linkage. The destination send/receive
                ' pair is added only when SyukaSakiUser is True.
                Case 0
                    exFlg.YUPAC_YOYAKU = True     'ゆうパック発注送信
                    exFlg.YUBIN_YOYAKU = True     '郵便物発注送信
                    exFlg.MAIL_RENKEI = True      'メール連携
                    If SyukaSakiUser Then
                        exFlg.SYUKKASAKI_RENKEI_SAKI_SEND = True '出荷先連携送信（出荷先連携集配局）
                        exFlg.SYUKKASAKI_RENKEI_RECV = True      '出荷先連携受信
                    End If
                ' Mode 1 sends service data from the origin side and receives destination linkage,
                ' without the order sends of mode 0.
                Case 1
                    exFlg.SYUKKASAKI_RENKEI_MOTO_SEND = True 'サービスデータ送信（支店発のみ）
                    exFlg.SYUKKASAKI_RENKEI_RECV = True      '出荷先連携受信
                Case 2
                    exFlg.SHITEN_RENKEI = True            '支店連携
            End Select
            ' The center action's Boolean result becomes this method's result, and its error text
            ' is copied to msg below.
            ret = CenterServiceAction.ExecuteCenterLinkageAction(exFlg, SystemContext.LoginUserID, FormID, err)
        End If

        msg = err
        Return ret
    End Function

    ''' <summary>
    ''' 送り状種類グループデータ取得
    ''' </summary>
    Private Sub SetupOkurijyoGroupList()
        ' While this flag is True, OkurijyoGroupSelectChanged returns at once. A selection change
        ' raised while the list is rebuilt therefore does not filter the grid against a
        ' half-filled list.
        _SetupOkurijyoGroupList = True

        Dim print_nos As List(Of String) = New List(Of String)
        ' Works on a copy of the unfiltered data, so _OriginalData itself is not changed here.
        Dim OriginalData As DataTable = _OriginalData.Copy()

        For Each row As DataRow In OriginalData.Rows
            ' Blank or whitespace print_no values are skipped. Duplicates are kept, so the array
            ' may name the same print_no more than once.
            If Not String.IsNullOrEmpty(row("print_no").ToString().Trim()) Then
                print_nos.Add(row("print_no").ToString())
            End If
        Next

        Dim data As DataTable = fnc.getOkurijyoGroupList(print_nos.ToArray())
        ' The base form fills the invoice-type dropdown from data, using comprint_no as the value
        ' and report_type_nm as the shown text.
        MyBase.UpdateOkurijyoGroupList(data, "comprint_no", "report_type_nm")

        _SetupOkurijyoGroupList = False

        ' After the guard is cleared, the handler is run once by hand, so the grid and row count
        ' match whatever the rebuilt dropdown now shows.
        OkurijyoGroupSelectChanged(OkurijyoPrint.cmbOkurijyo, New EventArgs())

    End Sub

    ''' <summary>送り状種類選択が変更された時の処理</summary>
    Protected Overrides Sub OkurijyoGroupSelectChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' Guard set by SetupOkurijyoGroupList; returning here also skips the base handler.
        If _SetupOkurijyoGroupList Then Return

        MyBase.OkurijyoGroupSelectChanged(sender, e)

        ' Filtering only happens for DropDown senders once data is loaded; otherwise only the base
        ' handler runs.
        If TypeOf sender Is DropDown AndAlso Me._OriginalData IsNot Nothing Then
            Dim dd As DropDown = CType(sender, DropDown)
            ' An empty selection means all types: the full data set is bound and the count shows
            ' its total, e.g. 1234 rows shows as 1,234.
            If dd.SelectedValue Is Nothing OrElse String.IsNullOrEmpty(dd.SelectedValue.ToString.Trim) Then
                'すべて選択時
                selectedComPrintNo = String.Empty
                selectedComPrintName = String.Empty
                frgGrid.DataSource = _OriginalData
                lblRowCnt.Text = String.Format("表示件数：{0}", _OriginalData.Rows.Count.ToString("#,##0"))
                '色付け
                SetGridRowColor(False)
            Else
                ' For the value "0000000", the selection is recorded but the grid, count and row
                ' colors are left as they were.
                If dd.SelectedValue.ToString.Trim = "0000000" Then
                    selectedComPrintNo = dd.SelectedValue.ToString
                    selectedComPrintName = dd.Text
                    Return
                End If

                selectedComPrintNo = dd.SelectedValue.ToString
                selectedComPrintName = dd.Text

                Dim conditions As String = String.Empty
                ' The selected value is placed between quotes in the filter expression as is, so
                ' print_no must match it exactly; e.g. value ABC gives print_no = 'ABC'.
                conditions = String.Format("print_no = '{0}'", dd.SelectedValue.ToString)
                '指定された条件で行をフィルタし、現在の行の状態と一致する行を検索します
                Dim dw As DataView = New DataView(_OriginalData, conditions, String.Empty, DataViewRowState.CurrentRows)
                ' ToTable copies the filtered rows, so the grid is bound to a new table while
                ' _OriginalData still holds every row for the next change.
                frgGrid.DataSource = dw.ToTable
                lblRowCnt.Text = String.Format("表示件数：{0}", dw.ToTable.Rows.Count.ToString("#,##0"))
                '色付け
                SetGridRowColor(False)
            End If
        End If
    End Sub

    ''' <summary>
    ''' 依頼システムパッケージ更新
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub PackageUpdate()

        '選択した荷物管理番号の最大値、最小値
        Dim maxKanri_no As String = ""
        Dim minKanri_no As String = ""

        '出荷先システム以外、かつ交互行の背景色が通常色の場合
        If SyukaSakiUser = False AndAlso _
           frgGrid.Styles.Alternate.BackColor = Drawing.Color.FromName(SystemContext.SysInfo.NormalColor) Then
            ' The whole job runs only for non-destination users whose grid alternate row color
            ' equals the configured normal color. ExecuteExists is the busy flag shared by the
            ' update jobs, checked here and cleared in Finally.
            If SubKanshiMsgForm.ExecuteExists = True Then
                MessageBox.Show(MessageManger.GetMessage("E0742019093"), "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Sub
            End If

            SubKanshiMsgForm.ExecuteExists = True

            Try

                Dim i As Integer
                maxKanri_no = ""
                minKanri_no = ""

                ' The scan starts at row 1. kanri_no values are compared as strings, character by
                ' character, e.g. selected 0005, 0012 and 0009 give min 0005 and max 0012.
                For i = 1 To frgGrid.Rows.Count - 1
                    If frgGrid(i, "選択") = True Then
                        '最初の行にチェックが入っていれば
                        '管理番号、最大、最小を仮設定
                        If maxKanri_no = "" And minKanri_no = "" Then
                            minKanri_no = frgGrid(i, "kanri_no").ToString.Trim
                            maxKanri_no = frgGrid(i, "kanri_no").ToString.Trim
                        Else
                            If frgGrid(i, "kanri_no").ToString.Trim > maxKanri_no Then
                                maxKanri_no = frgGrid(i, "kanri_no").ToString.Trim
                            End If
                            If frgGrid(i, "kanri_no").ToString.Trim < minKanri_no Then
                                minKanri_no = frgGrid(i, "kanri_no").ToString.Trim
                            End If
                        End If
                    End If
                Next

                ' The lock covers every record from min to max under this caller id, and with no
                ' selection nothing is locked. A failed lock shows its message and leaves, with
                ' the Finally block still running.
                If Not maxKanri_no = "" And Not minKanri_no = "" Then
                    Dim msg1 As String = String.Empty
                    Dim rtn1 As Boolean = T070XclCtl.LockRec("420107H02P01V02", "2", "2", minKanri_no, maxKanri_no, msg1)
                    If rtn1 = False Then
                        MessageBox.Show(msg1, "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        Exit Sub
                    End If
                End If

                ' arrT070 is the list sent to the update service: sort_seq is the send order taken
                ' from cnt1, and value01 is a kanri_no.
                Dim arrT070 As New DataTable '送信用テーブル

                Dim cnt1 As Integer = 0

                Dim Main_data_kbn As String = String.Empty

                'We have to specify name for this column
                arrT070.Columns.Add("sort_seq")
                arrT070.Columns.Add("value01")

                Dim dataSource As DataTable = CType(frgGrid.DataSource, DataTable)

                Dim SortDt As DataTable = dataSource.Clone()

                '行番号を採番する為、一時保存は仮でint型で

                SortDt.Columns.Add("seq_no", GetType(Integer))
                SortDt.AcceptChanges()

                '選択した行に、出荷先連携処理済で登録されていた、まとめ連番をリストする。
                Dim matomeaterstr As New List(Of Object)(SortDt.Columns.Count)
                matomeaterstr.Clear()
                ' In the first pass, each selected row whose login_group_id matches the logged-in
                ' group is added in grid order. Selected rows of other groups are not sent, though
                ' they counted toward the lock range.
                For cnt As Integer = 1 To frgGrid.Rows.Count - 1
                    '選択がON、かつログイングループID=ログイン中ID
                    If CType(frgGrid(cnt, "選択"), Boolean) = True And _
                       CStr(frgGrid(cnt, "login_group_id")).Trim = SystemContext.LoginGroupID.Trim Then
                        '依頼SYS（出荷先処理）
                        If String.IsNullOrEmpty(Main_data_kbn) Then
                            '先頭データの入力区分を保持
                            Main_data_kbn = Utility.Core.ReplaceNullValueAsString(frgGrid(cnt, "input_kbn"), String.Empty)
                        End If
                        arrT070.Rows.Add(cnt1, CStr(frgGrid(cnt, "kanri_no")))
                        cnt1 = cnt1 + 1

                        'まとめ作成済でなかったとき、集約管理番号に変えに作る
                        Dim yusoMatomeKey As String = Utility.Core.ReplaceNullValueAsString(frgGrid(cnt, "syuyaku_kanri_no"), String.Empty)
                        If yusoMatomeKey.Equals(String.Empty) Then
                            yusoMatomeKey = Utility.Core.ReplaceNullValueAsString(frgGrid(cnt, "yuso_kosu_syuyaku_no"), String.Empty)
                        End If
                        If Not yusoMatomeKey.Equals(String.Empty) Then
                            matomeaterstr.Add(yusoMatomeKey)
                        End If

                    End If
                Next

                '登録行がある場合
                If matomeaterstr.Count > 0 Then

                    ' The second pass pulls in unselected rows that share a key with a sent row.
                    ' Example: selected A has key K1, unselected B has K1 and unselected C has K2,
                    ' so arrT070 becomes (0,A),(1,B).
                    For matomeaterstrrow As Integer = 0 To frgGrid.Rows.Count - 1
                        Dim blChkFLG As Boolean = frgGrid(matomeaterstrrow, "選択").ToString.Equals("True")
                        '未選択行の場合
                        If Not blChkFLG Then
                            'まとめ作成済でなかったとき、集約管理番号に変えに作る
                            Dim yusoMatomeKey As String = Utility.Core.ReplaceNullValueAsString(frgGrid(matomeaterstrrow, "syuyaku_kanri_no"), String.Empty)
                            If yusoMatomeKey.Equals(String.Empty) Then
                                yusoMatomeKey = Utility.Core.ReplaceNullValueAsString(frgGrid(matomeaterstrrow, "yuso_kosu_syuyaku_no"), String.Empty)
                            End If

                            If Not yusoMatomeKey.Equals(String.Empty) Then
                                '処理済のまとめ作成済管理キーがあった場合、以下の処理
                                For matomeIdx As Integer = 0 To matomeaterstr.Count - 1
                                    'まとめ済管理キーに該当するデータがある時は、まとめに入れる
                                    Dim targetMatomeKey As String = matomeaterstr(matomeIdx).ToString
                                    If yusoMatomeKey.Equals(targetMatomeKey) Then
                                        '管理番号
                                        Dim strKANRI As String = Utility.Core.ReplaceNullValueAsString(frgGrid(matomeaterstrrow, "kanri_no"), String.Empty)
                                        arrT070.Rows.Add(cnt1, strKANRI)
                                        cnt1 = cnt1 + 1
                                        ' Exit For stops at the first matching key, so an
                                        ' unselected row is added at most once even if several
                                        ' sent rows gave the same key.
                                        Exit For
                                    End If
                                Next
                            End If
                        End If
                    Next

                End If

                ' When no row qualified, nothing is sent and no dialog opens.
                If arrT070.Rows.Count > 0 Then
                    '呼出元識別ID
                    '更新処理の呼び出し
                    service.UpdateT070WrkTblFwdDat(arrT070, "420107H02P01V02")

                    '住所検索終了
                    SearchJisBridge.ShrJIS_FinZip()
                    ' The address search engine is shut down before the dialog opens and started
                    ' again after it closes. A start result of -1 throws, and Finally still clears
                    ' the flag and unlocks.
                    SearchJisBridge.ShrJIS_FinJis()
                    SearchJisBridge.ShrJIS_EndZip()

                    With New H02P01V02.Frm420107H02P01V02()
                        .ShowDialog()
                    End With

                    If SearchJisBridge.ShrJIS_InitZip() = -1 Then
                        Throw New ApplicationException("住所検索エンジン起動エラー")
                    End If

                    If SearchJisBridge.ShrJIS_InitJis() = -1 Then
                        Throw New ApplicationException("住所検索エンジン起動エラー")
                    End If

                    ' Set only when rows were sent and the dialog has closed.
                    PrintSelected = True

                    ' The current invoice type value is saved and put back after Search(False)
                    ' reloads the grid, so the same type stays chosen.
                    Dim selindex As String = OkurijyoPrint.cmbOkurijyo.SelectedValue.ToString

                    Search(False)
                    OkurijyoPrint.cmbOkurijyo.SelectedValue = selindex

                End If
            Catch ex As Exception
                ' Errors are passed on to the caller after Finally has cleared the flag and
                ' released the lock.
                Throw ex
            Finally
                '画面表示用制御用フラグ
                SubKanshiMsgForm.ExecuteExists = False

                'ロック解除処理
                Dim msg2 As String = String.Empty
                ' UnLockRec runs on every exit, including when no lock was taken, using the same
                ' caller id as LockRec.
                Dim rtn2 As Boolean = T070XclCtl.UnLockRec("420107H02P01V02", "2", msg2)
                If rtn2 = False Then
                    MessageBox.Show(msg2, "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                End If
            End Try

        End If

    End Sub

    ''' <summary>
    ''' Runs the fare update for the selected rows through a WaitingForm. It uses the same busy flag
    ''' and record-lock pattern as PackageUpdate, with caller id "Unchin".
    ''' </summary>
    Public Sub UnchinUpdate()
        If SubKanshiMsgForm.ExecuteExists = True Then
            MessageBox.Show(MessageManger.GetMessage("E0742019093"), "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If

        SubKanshiMsgForm.ExecuteExists = True

        Try
            Dim row As Integer
            '選択した荷物管理番号の最大値、最小値
            Dim maxKanri_no As String = ""
            Dim minKanri_no As String = ""

            '選択した行の管理番号の最大値・最小値を取得
            For row = 1 To frgGrid.Rows.Count - 1
                If frgGrid(row, "選択") = True Then
                    '最初の行にチェックが入っていれば
                    '管理番号、最大、最小を仮設定
                    If maxKanri_no = "" And minKanri_no = "" Then
                        minKanri_no = frgGrid(row, "kanri_no").ToString.Trim
                        maxKanri_no = frgGrid(row, "kanri_no").ToString.Trim
                    Else
                        If frgGrid(row, "kanri_no").ToString.Trim > maxKanri_no Then
                            maxKanri_no = frgGrid(row, "kanri_no").ToString.Trim
                        End If
                        If frgGrid(row, "kanri_no").ToString.Trim < minKanri_no Then
                            minKanri_no = frgGrid(row, "kanri_no").ToString.Trim
                        End If
                    End If
                End If
            Next

            If Not maxKanri_no = "" And Not minKanri_no = "" Then
                Dim msg1 As String = String.Empty
                ' The range lock uses the same min/max scan as above; a failed lock shows its
                ' message and leaves through Finally.
                Dim rtn1 As Boolean = T070XclCtl.LockRec("Unchin", "2", "2", minKanri_no, maxKanri_no, msg1)
                If rtn1 = False Then
                    MessageBox.Show(msg1, "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Exit Sub
                End If
            End If

            Dim msg As String
            Dim dlgResult As DialogResult
            msg = MessageManger.GetMessage("I0742010041")
            ' Cancelling the confirmation returns, but Finally still clears the flag and unlocks.
            dlgResult = MessageBox.Show(msg, "情報", MessageBoxButtons.OKCancel, MessageBoxIcon.Information)
            If dlgResult <> Windows.Forms.DialogResult.OK Then
                'OK以外の場合
                Return
            End If

            Dim da As DataAccess = DataAccess.GetInstance()
            ' The shared DataAccess instance is closed before the waiting dialog is shown.
            da.Close()

            Dim waitingForm As WaitingForm = New WaitingForm(Me)

            waitingForm.Name = "UnchinUpdate"
            ' The WaitingForm is named "UnchinUpdate" and shown modally, so this method waits
            ' until it closes.
            dlgResult = waitingForm.ShowDialog()

            If dlgResult = Windows.Forms.DialogResult.OK Then
                'OKの場合
                Dim message As String = MessageManger.GetMessage("I0742010042", m_UnchinCount.ToString, m_UnchinSuccess.ToString, m_UnchinError.ToString)
                MessageBox.Show(message, "情報", MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
                Search(False)
            End If
        Catch ex As Exception
            Throw ex
        Finally
            '画面表示用制御用フラグ
            SubKanshiMsgForm.ExecuteExists = False

            'ロック解除処理
            Dim msg2 As String = String.Empty
            Dim rtn2 As Boolean = T070XclCtl.UnLockRec("Unchin", "2", msg2)
            If rtn2 = False Then
                MessageBox.Show(msg2, "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If
        End Try

    End Sub

    ''' <summary>
    ''' 送り状種類選択変更時、出荷先発行データ送信ボタンの有効状態を切り替える
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub cmbOkurijyo_SelectedIndexChanged( _
        ByVal sender As System.Object, _
        ByVal e As System.EventArgs)
        '出荷先側システムの場合
        If m_startMode = 1 Then
            Dim okrselvalue As Object = OkurijyoPrint.cmbOkurijyo.SelectedValue
            ' Only mode 1 toggles the button. A blank or missing selection gives 0 and disables
            ' it, while choosing any type gives 1 and enables it.
            Dim okrselack As Integer = If(okrselvalue Is Nothing OrElse String.IsNullOrEmpty(okrselvalue.ToString.Trim), 0, 1)

            '送り状種類が選択されている場合のみ有効
            Dim hometaFlg As Boolean = okrselack = 1

            SetButtonEnable("出荷先発行データ送信", hometaFlg)
        End If

    End Sub

    ''' <summary>
    ''' 更新処理(依頼システム出荷先連携)
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub SakiDataRecv()
        ' Receives destination linkage data from the center after the user confirms, then reports
        ' whether any data came in.
        Dim row As Integer
        '選択した荷物管理番号の最大値、最小値
        Dim maxKanri_no As String = ""
        Dim minKanri_no As String = ""

        If SubKanshiMsgForm.ExecuteExists = True Then
            MessageBox.Show(MessageManger.GetMessage("E0742019093"), "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If

        SubKanshiMsgForm.ExecuteExists = True

        Try

            '選択した行の管理番号の最大値・最小値を取得
            For row = 1 To frgGrid.Rows.Count - 1
                If frgGrid(row, "選択") = True Then
                    '最初の行にチェックが入っていれば
                    '管理番号、最大、最小を仮設定
                    If maxKanri_no = "" And minKanri_no = "" Then
                        minKanri_no = frgGrid(row, "kanri_no").ToString.Trim
                        maxKanri_no = frgGrid(row, "kanri_no").ToString.Trim
                    Else
                        If frgGrid(row, "kanri_no").ToString.Trim > maxKanri_no Then
                            maxKanri_no = frgGrid(row, "kanri_no").ToString.Trim
                        End If
                        If frgGrid(row, "kanri_no").ToString.Trim < minKanri_no Then
                            minKanri_no = frgGrid(row, "kanri_no").ToString.Trim
                        End If
                    End If
                End If
            Next

            If Not maxKanri_no = "" And Not minKanri_no = "" Then
                Dim msg1 As String = String.Empty
                ' Locks the selected kanri_no range under this job's own caller id. It is released
                ' under the same id in Finally.
                Dim rtn1 As Boolean = T070XclCtl.LockRec("420107M01P01V01", "2", "2", minKanri_no, maxKanri_no, msg1)
                If rtn1 = False Then
                    MessageBox.Show(msg1, "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Exit Sub
                End If
            End If

            Dim dr As DataRow
            dr = T070MemberDic.GetCurrentComMemberInfo()
            'システム利用環境区分が"0"以外の場合、処理を行わない
            If dr Is Nothing OrElse Not Utility.Core.ReplaceNullValueAsString(dr("env_kbn"), String.Empty).Equals("0") Then
                ' No member row, or an env_kbn other than "0", ends the job without a message.
                ' Finally still clears the flag and unlocks.
                Return
            End If

            Dim message As String = MessageManger.GetMessage("I0742010036")
            Dim dlgResult As Windows.Forms.DialogResult
            dlgResult = MessageBox.Show(message, "情報", MessageBoxButtons.OKCancel, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
            If dlgResult <> Windows.Forms.DialogResult.OK Then
                'OK以外の場合
                Exit Sub
            End If

            ' Unlike ExecuteCenterLinkageAction above, these flags do not depend on m_startMode,
            ' and the form id passed is empty.
            Dim exFlg As New Z02I01V01.CenterServiceAction.ExecuteFlg
            exFlg.SYUKKASAKI_RENKEI_SAKI_SEND = True
            exFlg.SYUKKASAKI_RENKEI_RECV = True
            Dim err_msg As String = String.Empty
            Dim rtn As Boolean = Z02I01V01.CenterServiceAction.ExecuteCenterLinkageAction(exFlg, SystemContext.LoginUserID, String.Empty, err_msg)
            If rtn = False Then
                MessageBox.Show(err_msg, "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Sub
            End If

            ' SyukaDataRcvCnt, read from CenterServiceAction after the call, decides which message
            ' is shown. The grid is reloaded only when data was received.
            If CenterServiceAction.SyukaDataRcvCnt > 0 Then
                message = MessageManger.GetMessage("I0742010038")
                dlgResult = MessageBox.Show(message, "情報", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Search(False)
            Else
                message = MessageManger.GetMessage("I0742010037")
                dlgResult = MessageBox.Show(message, "情報", MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If

        Catch ex As Exception
            'エラー発生時の処理
            Dim errMessage As String = MessageManger.GetMessage("E0742019013", FORM_NM_0)
            ' Unlike PackageUpdate and UnchinUpdate, an error here is shown to the user and not
            ' passed on.
            MessageBox.Show(errMessage, "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        Finally
            '画面表示用制御用フラグ
            SubKanshiMsgForm.ExecuteExists = False

            'ロック解除処理
            Dim msg2 As String = String.Empty
            Dim rtn2 As Boolean = T070XclCtl.UnLockRec("420107M01P01V01", "2", msg2)
            If rtn2 = False Then
                MessageBox.Show(msg2, "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If
        End Try

    End Sub

    ''' <summary>
    ''' 出荷先変更処理
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub ChangeIraisaki()
        Dim row As Integer

        ' Collects every selected kanri_no; no lock or busy flag is used here.
        Dim SelectKanriNo As New List(Of String)

        '選択した行の管理番号を取得
        For row = 1 To frgGrid.Rows.Count - 1
            If CBool(frgGrid(row, "選択")) = True Then
                SelectKanriNo.Add(CStr(frgGrid(row, "kanri_no")))
            End If
        Next

        If SelectKanriNo.Count > 0 Then
            '単票編集画面へ遷移する
            With New Sub420107M01P01V01_2(SelectKanriNo)
                ' The grid is reloaded with Search(True) only when the edit dialog returns OK.
                ' With no selection, nothing opens.
                If .ShowDialog() = Windows.Forms.DialogResult.OK Then
                    Search(True)
                End If
            End With
        End If

    End Sub

End Class
