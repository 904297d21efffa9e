' Handles the buttons and drop-downs of the import/export dialog. The OK handler checks the chosen
' file or folder, the logged-in member's shop settings and the filter's format. It then stores
' m_Filter and m_Path and opens a modal waitingForm that receives this form. Choosing a filter
' fills the path and, based on the filter's format_sbt from T070MstStgInpOupHer, sets defaults and
' enables or disables the option drop-downs; those drop-downs in turn switch their companion "R"
' drop-downs and date pickers. m_InOutType picks the branch throughout: "1" for import and "2" for
' export, going by the messages shown.
Imports System.IO

Imports Byd.Connection
Imports jp.pelrora.LabelPrintClient.Z01I01V01
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Configuration
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Entity
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Forms
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Utility
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Controls

Partial Public Class DataImportExportForm
    Inherits BaseSubForm

#Region "手動追加"
#Region "Formオーバーライド"

    ''' <summary>
    ''' OKボタン押下時イベント
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub btnOk_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnOk.Click
        ' CheckGroup runs first, so no file, master or Excel check is done when the screen input
        ' is rejected; False simply ends the click.
        If Not CheckGroup() Then
            Return
        End If
        Try
            ' "1" takes the import branch, where the file must already exist, and "2" the export
            ' branch, where only its folder must exist; any other value skips both and goes
            ' straight to the filter-name checks.
            Select Case m_InOutType
                Case "1"
                    ' For an import the path must name an existing file; a folder or an empty box
                    ' fails here with message E0742019020.
                    If Not File.Exists(txtPath.Text) Then
                        MessageBox.Show(MessageManger.GetMessage("E0742019020"), "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        Return
                    End If

                    '↓↓↓_______START(要望_201602_01 2016/07/07）
                    '宛先管理が「なし」かつ出店者である場合、出店者の顧客情報がマスタに存在しないと処理ができない
                    '画面で設定されている出店者の顧客コードがマスタに存在するかチェック
                    Dim branch_kokyaku_key_cd As String = String.Empty
                    Dim branchshop_kbn As String = String.Empty
                    Dim strLoginUserId As String = SystemContext.LoginUserID
                    Dim strLoginGroupId As String = SystemContext.LoginGroupID
                    Dim dtUserLinMst As DataTable = Nothing   '現在ログインしているユーザとグループで、今使える顧客コードを取得する
                    Dim dr() As DataRow
                    ' The user-link master is read in full and filtered in memory by login user
                    ' id; the first matching row supplies the shop key and branchshop_kbn, so at
                    ' least one row must match, otherwise dr(0) throws and the Catch below passes
                    ' it on.
                    dtUserLinMst = T070UsrLinMst.GetUserLinMstData()
                    dr = dtUserLinMst.Select("login_user_id = '" + strLoginUserId + "'")
                    branch_kokyaku_key_cd = dr(0)("branch_kokyaku_key_cd").ToString.Trim
                    branchshop_kbn = dr(0)("branchshop_kbn").ToString.Trim
                    Dim dtKokyakuReplace As DataTable = T070CliMst.GetBranchKokyakuByID(branch_kokyaku_key_cd, strLoginUserId, strLoginGroupId, "1", Nothing)
                    ' Only a shop user is stopped: for example, kbn "1" with zero customer rows
                    ' ends the import here, while kbn "0" with zero rows carries on.
                    If branchshop_kbn = "1" AndAlso dtKokyakuReplace.Rows.Count = 0 Then
                        ' 画面で設定されている出店者の顧客コードがマスタに存在しない場合、処理を終了する。
                        MessageBox.Show(MessageManger.GetMessage("E0742019210", {"出店者情報に登録されている顧客コード"}), "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        Return
                    End If
                    '↑↑↑_______END(要望_201602_01 2016/07/07）

                    If m_DataType = "1" OrElse m_DataType = "2" Then
                        ' Not applies to StartMode = 2 alone, so this reads "StartMode is not 2
                        ' and mlt_add_mode_kbn is 1"; And evaluates both sides without
                        ' short-circuiting.
                        If Not StartMode = 2 And SystemContext.MemberDic.mlt_add_mode_kbn = "1" Then
                            Dim dtfilter As DataTable = CType(cmbFilter.DataSource, DataTable)
                            ' cmbFilter is bound to a DataTable, so the selected index addresses
                            ' the matching row; a null format_sbt becomes an empty string and so
                            ' matches neither format checked below.
                            Dim formatSbt As String = Core.ReplaceNullValueAsString(dtfilter.Rows(cmbFilter.SelectedIndex)("format_sbt"), String.Empty)

                            '↓↓↓_______START(要望_13602対応 Phase3 2016/07/28）
                            ' FilterがRAKUTEN_TSUJOの場合は、コンビニ受取サービス対応用フィルタの利用を促すメッセージを表示する。
                            If formatSbt = "RAKUTEN_TSUJO" Then
                                Dim message As String = String.Empty
                                message += "コンビニ受取サービスをご利用になられるお客様へ" + vbCrLf
                                message += vbCrLf
                                message += "現在ご利用のフィルタではコンビニ受取サービスをご利用になれません。" + vbCrLf
                                message += "コンビニ受取サービスをご利用になる場合は、コンビニ受取サービス対応用の取込フィルタにてデータ取込してください。" + vbCrLf
                                message += vbCrLf
                                message += "このまま取込処理を続行する場合は「はい」をクリックしてください。" + vbCrLf
                                message += "※コンビニ受取サービスの設定方法など、ご不明な点がございましたら、弊社サポートセンターまでお問い合わせください。"
                                ' Only an explicit Yes continues; No or closing the box ends the
                                ' click before GetFormSelectedValue and the wait form.
                                If MessageBox.Show(message,
                                    "ご注意ください！",
                                    MessageBoxButtons.YesNo, MessageBoxIcon.Information) <> DialogResult.Yes Then
                                    Return
                                End If
                            End If
                            '↑↑↑_______END(要望_13602対応 Phase3 2016/07/28）

                            '↓↓↓_______START(要望_13602対応 Phase2 2016/07/20）
                            ' FilterがRAKUTEN_CONVENIENCEの場合は、ご依頼主の設定を促すメッセージを表示する。
                            If formatSbt = "RAKUTEN_CONVENIENCE" Then
                                'ご依頼主のデータ取込(固定値)設定確認
                                Dim dtMst As DataTable = T070MstStgInpOupBDw.GetDataByFilter(cmbFilter.Text, "1")
                                ' The field rows fetched just above and the header rows fetched
                                ' here are filtered in memory: drsMst keeps definitions whose
                                ' field_nm is goirai_kokyaku_key_cd, drsHer keeps header rows
                                ' whose goirainushi_upd_kbn is "3".
                                Dim dtHer As DataTable = T070MstStgInpOupHer.GetMstStgInpOupHerDataByKey(cmbFilter.Text)
                                Dim drsMst() As DataRow = dtMst.Select("field_nm = 'goirai_kokyaku_key_cd'")
                                Dim drsHer() As DataRow = dtHer.Select("goirainushi_upd_kbn = '3'")
                                Dim strItemFix As String = String.Empty
                                Dim member_kbn As String = String.Empty
                                ' member_kbn stays empty when no user-link row is found, and an
                                ' empty value keeps the blocking message below from appearing.
                                Dim drUsrLin As DataRow = T070UsrLinMst.FindByPrimaryKey()
                                If Not drUsrLin Is Nothing Then
                                    member_kbn = Core.ReplaceNullValueAsString(drUsrLin.Item("branchshop_kbn"), String.Empty)
                                End If
                                ' If several definitions match, the loop leaves the item_fix of
                                ' the last one; with none, strItemFix stays empty.
                                If drsMst.Length > 0 Then
                                    For Each drMst As DataRow In drsMst
                                        strItemFix = Core.ReplaceNullValueAsString(drMst("item_fix"), String.Empty)
                                    Next
                                End If

                                Dim dbaCli As DataAccess = Byd.Connection.DataAccess.GetInstance
                                ' Any one failed condition triggers the check: no fixed requester
                                ' key, no header row with kbn "3", or no customer for that key. Or
                                ' does not short-circuit, so GetKokyakuData is called even for an
                                ' empty key; an empty item_fix alone already makes the whole test
                                ' true.
                                If strItemFix = String.Empty Or drsHer.Length = 0 Or T070CliMst.GetKokyakuData(strItemFix, "1", dbaCli).Rows.Count = 0 Then
                                    '1.ご依頼主の取込設定によるマスタ存在チェック
                                    '2.データ取込「ご依頼主」の見出し設定の存在チェック
                                    '3.依頼主の顧客情報がマスタで存在するかを判定
                                    If member_kbn = "0" Then
                                        Dim message As String = String.Empty
                                        message += "現在のフィルタ設定に出店者情報の設定がされていないため、取" + vbCrLf
                                        message += "込処理を中断します。" + vbCrLf
                                        message += vbCrLf
                                        message += "ご依頼主欄を出店者情報にするには、「コンビニ受取ゆうパック" + vbCrLf
                                        message += "ご利用マニュアル」に記載の『ご依頼主を固定値で取り込む設定" + vbCrLf
                                        message += "方法』を参照の上、設定を行ってください。" + vbCrLf
                                        message += vbCrLf
                                        message += "設定が終わりましたら、発送データ取込を再度実施してください。" + vbCrLf
                                        ' The box offers only an OK button, so its result never
                                        ' equals Yes and the click ends here whenever member_kbn
                                        ' is "0"; any other member_kbn passes on without a
                                        ' message.
                                        If MessageBox.Show(message,
                                            "ご注意ください！",
                                            MessageBoxButtons.OK, MessageBoxIcon.Information) <> DialogResult.Yes Then
                                            Return
                                        End If
                                    End If
                                End If
                            End If
                            '↑↑↑_______END(要望_13602対応 Phase2 2016/07/20）
                        End If
                    End If
                    ' Reached only on the import path once every check above has passed; the
                    ' export path does not call it.
                    GetFormSelectedValue()
                Case "2"
                    ' The folder part runs up to and including the last backslash, e.g.
                    ' "C:\out\data.csv" gives "C:\out\"; a path with no backslash gives an empty
                    ' string, which Directory.Exists rejects, so E0742019021 is shown.
                    If Not Directory.Exists(txtPath.Text.Substring(0, txtPath.Text.LastIndexOf("\") + 1)) Then
                        MessageBox.Show(MessageManger.GetMessage("E0742019021"), "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        Return
                    End If
            End Select

            'フィルタ名称チェック
            m_Filter = cmbFilter.Text
            ' Without Excel, a filter whose DATA_FORM is "2" is refused in either direction, and
            ' only the message differs; a missing header row or a null DATA_FORM lets processing
            ' continue.
            If Not IsExcelInstall Then
                Dim mstDt As DataTable = T070MstStgInpOupHer.GetMstStgInpOupHerDataByKey(m_Filter)
                If mstDt.Rows.Count > 0 AndAlso Core.ReplaceNullValueAsString(mstDt.Rows(0)("DATA_FORM"), String.Empty).Equals("2") Then
                    If m_InOutType.Equals("1") Then
                        MessageBox.Show("Excelがインストールされていないので、取込できません。", "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        Return
                    Else
                        MessageBox.Show("Excelがインストールされていないので、出力できません。", "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        Return
                    End If
                End If
            End If

            ' The shared DataAccess instance is closed before the modal wait form is opened.
            Dim dba As DataAccess = DataAccess.GetInstance
            dba.Close()

            'ステータスバー表示
            m_Path = txtPath.Text

            'フォーム表示
            m_status_Bar = New waitingForm(Me)
            ' ShowDialog blocks until the wait form closes; it is given this form, and m_Filter
            ' and m_Path are assigned just before, so they hold the values from this click while
            ' it runs.
            m_status_Bar.ShowDialog()
        Catch ex As Exception
            ' Any exception from the checks or the wait form goes to the caller instead of being
            ' shown here, unlike the browse handler.
            Throw ex
        End Try

    End Sub

    ''' <summary>
    ''' キャンセルボタン押下時イベント
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub btnCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        ' Closing raises FormClosing, so the handler at the end of this class saves control state
        ' even on cancel.
        Me.Close()
    End Sub

    ''' <summary>
    ''' 参照ボタン押下時イベント
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub btnPath_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnPath.Click
        Try
            ' Import uses the open dialog and export the save dialog; both seed the start folder
            ' and file name from txtPath by the same rules.
            If m_InOutType = "1" Then
                ' Without a file filter the dialog starts blank. With one, the current path
                ' decides: an existing file opens in its folder with its name preselected
                ' ("C:\in\a.csv" gives folder "C:\in" and name "a.csv"), an existing folder opens
                ' as is, and a blank or unknown path starts blank.
                If Not m_file_filter.Equals(String.Empty) Then
                    OpenFileDialog1.Filter = m_file_filter
                    If Core.IsNullOrWhiteSpace(txtPath.Text) Then
                        OpenFileDialog1.InitialDirectory = String.Empty
                        OpenFileDialog1.FileName = String.Empty
                    ElseIf File.Exists(txtPath.Text) Then
                        OpenFileDialog1.InitialDirectory = Path.GetDirectoryName(txtPath.Text)
                        OpenFileDialog1.FileName = Path.GetFileName(txtPath.Text)
                    ElseIf Directory.Exists(txtPath.Text) Then
                        OpenFileDialog1.InitialDirectory = txtPath.Text
                        OpenFileDialog1.FileName = String.Empty
                    Else
                        OpenFileDialog1.InitialDirectory = String.Empty
                        OpenFileDialog1.FileName = String.Empty
                    End If
                Else
                    OpenFileDialog1.InitialDirectory = String.Empty
                    OpenFileDialog1.FileName = String.Empty
                End If
                If OpenFileDialog1.ShowDialog() = DialogResult.OK Then
                    ' Only a confirmed choice replaces the path; cancelling leaves txtPath
                    ' unchanged.
                    txtPath.Text = OpenFileDialog1.FileName
                    Return
                End If
            Else
                ' Same seeding rules as the import branch; a new file name in an existing folder
                ' is neither an existing file nor a folder, so it is not carried over and the
                ' dialog starts blank.
                If Not m_file_filter.Equals(String.Empty) Then
                    SaveFileDialog1.Filter = m_file_filter
                    If Core.IsNullOrWhiteSpace(txtPath.Text) Then
                        SaveFileDialog1.InitialDirectory = String.Empty
                        SaveFileDialog1.FileName = String.Empty
                    ElseIf File.Exists(txtPath.Text) Then
                        SaveFileDialog1.InitialDirectory = Path.GetDirectoryName(txtPath.Text)
                        SaveFileDialog1.FileName = Path.GetFileName(txtPath.Text)
                    ElseIf Directory.Exists(txtPath.Text) Then
                        SaveFileDialog1.InitialDirectory = txtPath.Text
                        SaveFileDialog1.FileName = String.Empty
                    Else
                        SaveFileDialog1.InitialDirectory = String.Empty
                        SaveFileDialog1.FileName = String.Empty
                    End If
                Else
                    SaveFileDialog1.InitialDirectory = String.Empty
                    SaveFileDialog1.FileName = String.Empty
                End If
                If SaveFileDialog1.ShowDialog() = DialogResult.OK Then
                    txtPath.Text = SaveFileDialog1.FileName
                End If
            End If
        Catch ex As Exception
            ' Errors here are logged and reported without leaving the form, in contrast to the OK
            ' handler, which rethrows.
            WriteErrLog.WriteErrLog(ex, False)
            MessageBox.Show("ファイル参照に失敗しました。", "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' 波動開始日付ボタン押下時イベント
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub btnHasoBi_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnHasoBi.Click
        ' The three date buttons share SearchDate, each passing its own date box to receive the
        ' picked date.
        SearchDate(txtHasoBi)
    End Sub

    ''' <summary>
    ''' 出荷日開始日付ボタン押下時イベント
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub btnSyukaBi_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnSyukaBi.Click
        SearchDate(txtSyukaBi)
    End Sub

    ''' <summary>
    ''' 到着日開始日付ボタン押下時イベント
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub btnTochakuBi_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnTochakuBi.Click
        SearchDate(txtTochakuBi)
    End Sub

    ''' <summary>
    ''' フィルタ名称変更時イベント
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub cmbFold_SelectedIndexChanged(sender As Object, e As System.EventArgs) Handles cmbFilter.SelectedIndexChanged
        If cmbFilter.SelectedIndex >= 0 Then
            ' The filter combo's value is the path remembered for that filter; if it is empty,
            ' GetBefFilePath supplies an earlier path when it returns True, otherwise the box
            ' stays empty.
            txtPath.Text = cmbFilter.SelectedValue.ToString
            If txtPath.Text = String.Empty Then
                Dim strPath = String.Empty
                If GetBefFilePath(cmbFilter.Text, strPath) Then txtPath.Text = strPath
            End If
            ' Rows(0) is read without a count check, so each selectable filter needs a header row;
            ' its format_sbt drives the three blocks below, and data_form picks the dialog file
            ' filter.
            Dim mstDt As DataTable = T070MstStgInpOupHer.GetMstStgInpOupHerDataByKey(cmbFilter.Text)
            '↓↓↓_______START_要望_13602対応 2016/05/20
            If mstDt.Rows(0).Item("format_sbt").ToString() = "RAKUTEN_CONVENIENCE" Or mstDt.Rows(0).Item("format_sbt").ToString() = "YUPA_STANDARD" Then
                'コンビニ受取データ取込の場合
                cmbSakiMember.SelectedIndex = 0
                cmbHasoBi.SelectedIndex = 0
                ShipDeadlineDropDown.SelectedIndex = 0
                cmbTochakuBi.SelectedIndex = 0
                cmbYubinKbn.SelectedIndex = 1
                cmbHoreiKbn.SelectedIndex = 1
                cmbMotochakuKbn.SelectedIndex = 1
                cmbKakitome.SelectedIndex = 1
                cmbOkuriKbn.SelectedIndex = 1
                Label1.Enabled = False
                Label2.Enabled = False
                Label3.Enabled = False
                Label4.Enabled = False
                Label5.Enabled = False
                Label6.Enabled = False
                Label7.Enabled = False
                Label8.Enabled = False
                cmbHasoBi.Enabled = False
                ShipDeadlineDropDown.Enabled = False
                cmbTochakuBi.Enabled = False
                cmbYubinKbn.Enabled = False
                cmbHoreiKbn.Enabled = False
                cmbMotochakuKbn.Enabled = False
                cmbKakitome.Enabled = False
                cmbOkuriKbn.Enabled = False
                txtHasoBi.Enabled = False
                txtSyukaBi.Enabled = False
                txtTochakuBi.Enabled = False
                cmbYubinKbnR.Enabled = False
                cmbHoreiKbnR.Enabled = False
                cmbMotochakuKbnR.Enabled = False
                cmbKakitomeR.Enabled = False
                cmbOkuriKbnR.Enabled = False
                btnHasoBi.Enabled = False
                btnSyukaBi.Enabled = False
                btnTochakuBi.Enabled = False
            Else
                ' Other formats re-enable the labels and main combos only; the date boxes, R
                ' combos and date buttons keep whatever state they already had.
                Label1.Enabled = True
                Label2.Enabled = True
                Label3.Enabled = True
                Label4.Enabled = True
                Label5.Enabled = True
                Label6.Enabled = True
                Label7.Enabled = True
                Label8.Enabled = True
                cmbHasoBi.Enabled = True
                ShipDeadlineDropDown.Enabled = True
                cmbTochakuBi.Enabled = True
                cmbYubinKbn.Enabled = True
                cmbHoreiKbn.Enabled = True
                cmbMotochakuKbn.Enabled = True
                cmbKakitome.Enabled = True
                cmbOkuriKbn.Enabled = True
            End If
            '↑↑↑_______END_要望_13602対応 2016/05/20

            '↓↓↓_____START_要望_13602対応（全国配布）2016/08/30
            If mstDt.Rows(0).Item("format_sbt").ToString() <> "RAKUTEN_CONVENIENCE" And Not mstDt.Rows(0).Item("format_sbt").ToString() = "YUPA_STANDARD" Then
                ' With StartMode 2 and Zenkokuflg, non-convenience filters get fixed option values
                ' and only the three date drop-downs stay editable; this runs after the block
                ' above, so it overrides the enabling done there.
                If StartMode = 2 And Zenkokuflg Then
                    Label1.Enabled = True
                    Label2.Enabled = True
                    Label3.Enabled = True
                    Label4.Enabled = False
                    Label5.Enabled = False
                    Label6.Enabled = False
                    Label7.Enabled = False
                    Label8.Enabled = False
                    '郵便区分
                    cmbYubinKbn.SelectedIndex = 3
                    '法令区分
                    cmbHoreiKbn.SelectedIndex = 3
                    '元着区分
                    cmbMotochakuKbn.SelectedIndex = 3
                    '元着区分(R)
                    cmbMotochakuKbnR.SelectedIndex = 1
                    '書留種別
                    cmbKakitome.SelectedIndex = 2
                    '配送日
                    cmbHasoBi.Enabled = True
                    '出荷日
                    ShipDeadlineDropDown.Enabled = True
                    '到着日
                    cmbTochakuBi.Enabled = True
                    '郵便区分
                    cmbYubinKbn.Enabled = False
                    '法令区分
                    cmbHoreiKbn.Enabled = False
                    '元着区分
                    cmbMotochakuKbn.Enabled = False
                    '書留種別
                    cmbKakitome.Enabled = False
                    cmbOkuriKbn.Enabled = False
                    txtHasoBi.Enabled = False
                    txtSyukaBi.Enabled = False
                    txtTochakuBi.Enabled = False
                    cmbYubinKbnR.Enabled = False
                    cmbHoreiKbnR.Enabled = False
                    cmbMotochakuKbnR.Enabled = False
                    cmbKakitomeR.Enabled = False
                    btnHasoBi.Enabled = False
                    btnSyukaBi.Enabled = False
                    btnTochakuBi.Enabled = False
                End If
            End If
            '↑↑↑_____END_要望_13602対応（全国配布）2016/08/30

            '↓↓↓_____START_要望_13602対応（全国配布）2017/01/04
            If mstDt.Rows(0).Item("format_sbt").ToString() <> "RAKUTEN_CONVENIENCE" And Not mstDt.Rows(0).Item("format_sbt").ToString() = "YUPA_STANDARD" Then
                ' With StartMode 2 and Chyokuflg, Label7 and the delivery-type combo are locked;
                ' when both flags are set this runs last, after the Zenkokuflg block.
                If StartMode = 2 And Chyokuflg Then
                    Label7.Enabled = False
                    cmbOkuriKbn.Enabled = False
                End If
            End If
            '↑↑↑_____END_要望_13602対応（全国配布）2017/01/04

            SetOpenFileFilter(mstDt.Rows(0).Item("data_form").ToString())

        End If
    End Sub

    ''' <summary>
    ''' Choosing "取込データ値" takes the date from the imported data, so the typed date is cleared and
    ''' its box and picker button are disabled; any other choice re-enables both.
    ''' </summary>
    Private Sub cmbHasoBi_SelectedIndexChanged(sender As Object, e As System.EventArgs)
        If cmbHasoBi.Text.Equals("取込データ値") Then
            btnHasoBi.Enabled = False
            txtHasoBi.Text = ""
            txtHasoBi.Enabled = False
        Else
            txtHasoBi.Enabled = True
            btnHasoBi.Enabled = True
        End If
    End Sub
    ''' <summary>
    ''' Same rule for the ship-deadline drop-down, which controls the shipping-date box and its
    ''' button.
    ''' </summary>
    Private Sub cmbSyukaBi_SelectedIndexChanged(sender As Object, e As System.EventArgs)
        If ShipDeadlineDropDown.Text.Equals("取込データ値") Then
            btnSyukaBi.Enabled = False
            txtSyukaBi.Text = ""
            txtSyukaBi.Enabled = False
        Else
            txtSyukaBi.Enabled = True
            btnSyukaBi.Enabled = True
        End If
    End Sub
    Private Sub cmbTochakuBi_SelectedIndexChanged(sender As Object, e As System.EventArgs)
        If cmbTochakuBi.Text.Equals("取込データ値") Then
            btnTochakuBi.Enabled = False
            txtTochakuBi.Text = ""
            txtTochakuBi.Enabled = False
        Else
            txtTochakuBi.Enabled = True
            btnTochakuBi.Enabled = True
        End If
    End Sub
    ''' <summary>
    ''' The R combo is usable only for a concrete choice; "未設定", "設定に従う" or "届け先マスタ優先" disable it
    ''' and reset it to its first entry, so no stale R value remains. The Horei and Motochaku
    ''' handlers below follow the same rule.
    ''' </summary>
    Private Sub cmbYubinKbn_SelectedIndexChanged(sender As Object, e As System.EventArgs)
        If Not cmbYubinKbn.Text.Equals("未設定") AndAlso
                Not cmbYubinKbn.Text.Equals("設定に従う") AndAlso
                 Not cmbYubinKbn.Text.Equals("届け先マスタ優先") Then
            cmbYubinKbnR.Enabled = True
        Else
            cmbYubinKbnR.Enabled = False
            cmbYubinKbnR.SelectedIndex = 0
        End If
    End Sub
    Private Sub cmbHoreiKbn_SelectedIndexChanged(sender As Object, e As System.EventArgs)
        If Not cmbHoreiKbn.Text.Equals("未設定") AndAlso
                Not cmbHoreiKbn.Text.Equals("設定に従う") AndAlso
                Not cmbHoreiKbn.Text.Equals("届け先マスタ優先") Then
            cmbHoreiKbnR.Enabled = True
        Else
            cmbHoreiKbnR.Enabled = False
            cmbHoreiKbnR.SelectedIndex = 0
        End If
    End Sub
    Private Sub cmbMotochakuKbn_SelectedIndexChanged(sender As Object, e As System.EventArgs)
        If Not cmbMotochakuKbn.Text.Equals("未設定") AndAlso
                Not cmbMotochakuKbn.Text.Equals("設定に従う") AndAlso
                Not cmbMotochakuKbn.Text.Equals("届け先マスタ優先") Then
            cmbMotochakuKbnR.Enabled = True
        Else
            cmbMotochakuKbnR.Enabled = False
            cmbMotochakuKbnR.SelectedIndex = 0
        End If
    End Sub
    ''' <summary>
    ''' Kakitome, Okuri and SakiMember treat only the first two texts as the off state, so
    ''' "届け先マスタ優先" would enable their R combos.
    ''' </summary>
    Private Sub cmbKakitome_SelectedIndexChanged(sender As Object, e As System.EventArgs)
        If cmbKakitome.Text.Equals("未設定") OrElse cmbKakitome.Text.Equals("設定に従う") Then
            cmbKakitomeR.Enabled = False
            cmbKakitomeR.SelectedIndex = 0
        Else
            cmbKakitomeR.Enabled = True
        End If
    End Sub
    Private Sub cmbOkuriKbn_SelectedIndexChanged(sender As Object, e As System.EventArgs)
        If cmbOkuriKbn.Text.Equals("未設定") OrElse cmbOkuriKbn.Text.Equals("設定に従う") Then
            cmbOkuriKbnR.Enabled = False
            cmbOkuriKbnR.SelectedIndex = 0
        Else
            cmbOkuriKbnR.Enabled = True
        End If
    End Sub
    Private Sub cmbSakiMember_SelectedIndexChanged(sender As Object, e As System.EventArgs)
        If cmbSakiMember.Text.Equals("未設定") OrElse cmbSakiMember.Text.Equals("設定に従う") Then
            cmbSakiMemberR.Enabled = False
            cmbSakiMemberR.SelectedIndex = 0

        Else
            cmbSakiMemberR.Enabled = True
        End If
    End Sub
    ''' <summary>
    ''' Does nothing unless the member combo is enabled and StartMode is 1. The selected value is
    ''' split on a comma and both parts go to GetFrzUtlPbyFlg, e.g. "A,B" queries with "A" and "B";
    ''' an empty selection falls back to the logged-in member's FrzUtlPbyFlg being "1".
    ''' </summary>
    Private Sub cmbSakiMemberR_SelectedIndexChanged(sender As Object, e As System.EventArgs)
        If Not cmbSakiMember.Enabled Then
            Return
        End If

        If StartMode <> 1 Then
            Return
        End If

        Dim isFlg As Boolean = False
        If StartMode = 1 Then
            Dim selectValue As String = DBHelper.GetString(cmbSakiMemberR.SelectedValue)
            If selectValue = String.Empty Then
                isFlg = SystemContext.MemberDic.FrzUtlPbyFlg.Equals("1")
            Else
                isFlg = T070MemberDic.GetFrzUtlPbyFlg(selectValue.Split(","c)(0), selectValue.Split(","c)(1))
            End If
        Else
            isFlg = SystemContext.MemberDic.FrzUtlPbyFlg.Equals("1")
        End If
        ' When the flag is False, the HoreiKbnR items are reloaded with an extra condition that
        ' drops code_no "2"; when True, the full list is reloaded.
        If Not isFlg Then
            cmbHoreiKbnR.SetItems("and code_no <> '2'")
        Else
            cmbHoreiKbnR.SetItems()
        End If

    End Sub

    ''' <summary>
    ''' Opens the date picker modally; only OK writes the chosen date into the control, and the "/"
    ''' in the yyyy/MM/dd pattern becomes the current culture's date separator.
    ''' </summary>
    Private Sub SearchDate(ByVal argControl As EditDate)
        Dim frm As New SubDateForm
        Dim result = frm.ShowDialog

        Dim strDate As String
        If (result = Windows.Forms.DialogResult.OK) Then
            strDate = frm.SelectDate.ToString("yyyy/MM/dd")
            argControl.Text = strDate
        End If
        ' The picker is disposed whether or not OK was pressed, since a form shown with ShowDialog
        ' is not disposed when it closes.
        frm.Dispose()
    End Sub
    Private Sub btnOkuriKbn_NM_Click(sender As Object, e As System.EventArgs)

    End Sub
#End Region

    ''' <summary>
    ''' 画面を閉じる際のイベントを追加します。
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub Frm420107Z01T01V02_F01_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Control state is saved on every close, by OK or by cancel; _piImportCnt takes the normal
        ' count from the last import only when _fileImport has been created.
        SaveFormStatus() 'コントロールの状態をSettingに保持
        If _fileImport IsNot Nothing Then _piImportCnt = _fileImport.piNormalCnt
    End Sub

#End Region
End Class
