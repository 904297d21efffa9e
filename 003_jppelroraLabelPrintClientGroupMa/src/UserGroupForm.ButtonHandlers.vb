Imports jp.pelrora.LabelPrintClient.S07P01V01
Imports jp.pelrora.LabelPrintClient.M25P01V01
Imports jp.pelrora.LabelPrintClient.CenterInterface
Imports jp.pelrora.LabelPrintClient.Z01I01V01
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Utility
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Controls
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Entity
Partial Public Class UserGroupForm
    Inherits jp.pelrora.LabelPrintClient.Z01I01V01.Forms.BaseSubForm


#Region "ボタン操作"

    ''' <summary>
    ''' 登録ボタン押す
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub btnLogin_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnLogin.Click

        '1-ユーザー管理の場合
        If Me.TabUser.CanFocus Or Me.TabUser2.CanFocus Then
            ' CheckGroup decides whether the save goes ahead, and a False result leaves the
            ' handler before anything is read or written; the group and password branches below
            ' start the same way.
            If Not CheckGroup() Then
                Return
            End If

            ' Any exception from lookup, numbering or saving ends up in the catch below, which
            ' shows the same save-failure message as a False result, so the user never sees the
            ' exception itself.
            Try

                '1-1 ユーザー管理マスタ(T034UsrLinMst)を登録する
                Dim isAdd As Boolean = False
                ' An empty value from the user combo means a new user is being entered, so a fresh
                ' ID is numbered below and isAdd becomes True; a non-empty value is the ID of an
                ' existing user.
                Dim LoginUserNM As String = ControlComGetter(cmbLoginUserNM)
                If LoginUserNM = String.Empty Then
                    Dim dt As DataTable
                    dt = service.GetUsrLinMst(Configuration.SystemContext.ComMemberID, Configuration.SystemContext.ComPcID, "", "", "User")
                    ' The check adds one for the user about to be created. With 98 existing users,
                    ' 98 + 1 = 99 is not above 99 and the save goes on; with 99 users, 100 exceeds
                    ' 99 and the save is refused.
                    If dt.Rows.Count + 1 > 99 Then
                        MessageBox.Show(MessageManger.GetMessage("E0742019082"), "エラー", MessageBoxButtons.OK)
                        Return
                    End If
                    isAdd = True
                    ' The new ID comes from the numbering call with kind "004"; the group branch
                    ' uses kind "005" for group IDs.
                    LoginUserNM = T070Numbering.GetNo("004").ToString
                End If
                Dim strHantei As DataTable
                ' Whether to insert or update depends only on whether a row exists for this ID. A
                ' combo value with no stored row is therefore inserted, with isAdd still False.
                strHantei = service.GetUsrLinMst(Configuration.SystemContext.ComMemberID, Configuration.SystemContext.ComPcID, "", LoginUserNM, "User")
                If strHantei.Rows.Count = 0 Then
                    Dim result As Boolean = False
                    ' isAdd tells the insert whether the ID was freshly numbered here, as opposed
                    ' to taken from the combo.
                    result = service.InsertTabUser(Configuration.SystemContext.ComMemberID, Configuration.SystemContext.ComPcID, LoginUserNM, txtLoginUserNM.Text, ControlComGetter(ForMotCodeCombo), ControlComGetter(cmbSitenRenKahiKen), ControlComGetter(cmbSynPrintKahiKen), isAdd)
                    '★MOD 2013/11/27 ↓↓↓
                    If result AndAlso Configuration.SystemContext.MemberDic.env_kbn.Equals("0") Then
                        ' The member-server requests run only after a successful insert and only
                        ' when env_kbn is "0". The sync call (False) is made only if the
                        ' initialisation call (True) returned "0000".
                        Dim req As New SoftMemberReq
                        Dim strFileUUID As String = String.Empty
                        Dim dicRes As New Hashtable
                        '会員サーバ初期化
                        req.RequestUser(True, strFileUUID, dicRes)
                        ' A failing member-server request only shows its ErrorInfo text. It does
                        ' not undo the database insert, and the success message below still
                        ' follows because result stays True.
                        If dicRes.Item("ReturnCD") <> "0000" Then
                            MessageBox.Show(dicRes.Item("ErrorInfo").ToString(), "エラー", MessageBoxButtons.OK)
                        Else
                            '会員サーバ同期
                            req.RequestUser(False, strFileUUID, dicRes)
                            If dicRes.Item("ReturnCD") <> "0000" Then
                                MessageBox.Show(dicRes.Item("ErrorInfo").ToString(), "エラー", MessageBoxButtons.OK)
                            End If
                        End If
                    End If
                    '★MOD 2013/11/27 ↑↑↑
                    If result Then
                        MessageBox.Show(MessageManger.GetMessage("I0742010013", "ユーザー管理マスタ"), "情報", MessageBoxButtons.OK, MessageBoxIcon.Information)
                        ' In install mode 1 the form acts as a picker and hands back "ID,name".
                        ' For example, ID 5 with the name "Sales" gives "5,Sales", and the dialog
                        ' closes with OK; in other modes the user page is reloaded instead.
                        If gInstallMode = 1 Then
                            Me.retResult = LoginUserNM & "," & txtLoginUserNM.Text
                            Me.DialogResult = DialogResult.OK
                            Me.Close()
                        Else
                            RefreshUserPage()
                        End If
                    Else
                        MessageBox.Show(MessageManger.GetMessage("E0742019013", "ユーザー管理マスタ"), "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        Return
                    End If
                ElseIf strHantei.Rows.Count > 0 Then
                    Dim result As Boolean = False
                    ' The update takes the ID straight from the combo, not from LoginUserNM, and
                    ' passes no isAdd flag.
                    result = service.UpdateTabUser(Configuration.SystemContext.ComMemberID, Configuration.SystemContext.ComPcID, ControlComGetter(cmbLoginUserNM), txtLoginUserNM.Text, ControlComGetter(ForMotCodeCombo), ControlComGetter(cmbSitenRenKahiKen), ControlComGetter(cmbSynPrintKahiKen))
                    '★MOD 2013/11/27 ↓↓↓
                    If result AndAlso Configuration.SystemContext.MemberDic.env_kbn.Equals("0") Then
                        ' This is the same member-server initialise-then-sync sequence as after an
                        ' insert, with the same rule that its errors only produce messages.
                        Dim req As New SoftMemberReq
                        Dim strFileUUID As String = String.Empty
                        Dim dicRes As New Hashtable
                        '会員サーバ初期化
                        req.RequestUser(True, strFileUUID, dicRes)
                        If dicRes.Item("ReturnCD") <> "0000" Then
                            MessageBox.Show(dicRes.Item("ErrorInfo").ToString(), "エラー", MessageBoxButtons.OK)
                        Else
                            '会員サーバ同期
                            req.RequestUser(False, strFileUUID, dicRes)
                            If dicRes.Item("ReturnCD") <> "0000" Then
                                MessageBox.Show(dicRes.Item("ErrorInfo").ToString(), "エラー", MessageBoxButtons.OK)
                            End If
                        End If
                    End If
                    '★MOD 2013/11/27 ↑↑↑
                    If result Then
                        ' After an update the page is always reloaded, even in install mode 1;
                        ' only an insert closes the dialog and returns a value.
                        MessageBox.Show(MessageManger.GetMessage("I0742010013", "ユーザー管理マスタ"), "情報", MessageBoxButtons.OK, MessageBoxIcon.Information)
                        RefreshUserPage()
                    Else
                        MessageBox.Show(MessageManger.GetMessage("E0742019013", "ユーザー管理マスタ"), "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        Return
                    End If
                End If

            Catch ex As Exception
                ' The message names the user master table whichever step failed.
                MessageBox.Show(MessageManger.GetMessage("E0742019013", "ユーザー管理マスタ"), "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End Try
        ElseIf Me.TabGroup.CanFocus Then
            If Not CheckGroup() Then
                Return
            End If

            Try
                ' An empty group combo means a new group, and its ID is numbered with kind "005".
                Dim GroupID As String = ControlComGetter(cmbGroupNM)
                If GroupID = "" Then
                    GroupID = T070Numbering.GetNo("005").ToString
                End If
                Dim strHantei As DataTable
                ' As on the user tabs, zero rows for this ID means insert and any row means
                ' update.
                strHantei = service.GetGrpData(Configuration.SystemContext.ComMemberID, Configuration.SystemContext.ComPcID, GroupID, "")
                If strHantei.Rows.Count = 0 Then
                    Dim result As Boolean = False
                    ' Besides the three combo values, the insert takes _dicValues and dicUserInfo,
                    ' which hold the group's pending extra settings and user assignments.
                    result = service.InsertTabGrp(Configuration.SystemContext.ComMemberID, Configuration.SystemContext.ComPcID, GroupID.ToString(), txtGroupNM.Value.ToString(), "0", "", ControlComGetter(cmbCustomer), ControlComGetter(cmbGoods), ControlComGetter(cmbRecord), _dicValues, dicUserInfo)
                    If result Then
                        MessageBox.Show(MessageManger.GetMessage("I0742010013", "ログイングループ管理マスタ"), "情報", MessageBoxButtons.OK, MessageBoxIcon.Information)
                        ' Both collections are cleared only after a successful save, so the next
                        ' group starts empty. On failure they are kept, so the user can retry
                        ' without entering them again.
                        _dicValues.Clear()
                        dicUserInfo.Clear()
                        RefreshGrpPage()
                    Else
                        MessageBox.Show(MessageManger.GetMessage("E0742019013", "ログイングループ管理マスタ"), "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        Return
                    End If
                Else
                    Dim result As Boolean = False
                    ' The update reads the group ID from the combo again rather than from GroupID.
                    result = service.UpdateTabGrp(Configuration.SystemContext.ComMemberID, Configuration.SystemContext.ComPcID, ControlComGetter(cmbGroupNM), txtGroupNM.Value.ToString(), ControlComGetter(cmbCustomer), ControlComGetter(cmbGoods), ControlComGetter(cmbRecord), _dicValues, dicUserInfo)
                    If result Then
                        MessageBox.Show(MessageManger.GetMessage("I0742010013", "ログイングループ管理マスタ"), "情報", MessageBoxButtons.OK, MessageBoxIcon.Information)
                        _dicValues.Clear()
                        dicUserInfo.Clear()
                        RefreshGrpPage()
                    Else
                        MessageBox.Show(MessageManger.GetMessage("E0742019013", "ログイングループ管理マスタ"), "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        Return
                    End If

                End If
            Catch ex As Exception
                MessageBox.Show(MessageManger.GetMessage("E0742019013", "ログイングループ管理マスタ"), "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End Try
        Else
            'パスワード管理の場合
            If Not CheckGroup() Then
                ' On the password tab nothing at all happens when no group is selected; no message
                ' is shown.
                Return
            End If
            If cmbGroupNM.Value.ToString.Length > 0 Then
                ' Status "1" sets or changes the group password. Any other status saves status "0"
                ' with an empty password, which removes it.
                If ControlComGetter(PasswordStatusCombo) = "1" Then
                    Dim dr As DataRow
                    Dim dt As DataTable
                    dt = service.GetGrpData(Configuration.SystemContext.ComMemberID, Configuration.SystemContext.ComPcID, ControlComGetter(cmbGroupNM), "")
                    ' This takes the first row without checking the count, so the selected group
                    ' must have a stored row.
                    dr = dt.Rows(0)
                    ' The old password is checked only when the group already has one. The psmd5
                    ' digest of the typed old password is compared with the trimmed stored
                    ' password column.
                    If service.IsGroupPassExist(ControlComGetter(cmbGroupNM)) AndAlso Core.psmd5(txtPswBefore.Text.ToString()) <> dr.Item("password").ToString.Trim Then
                        MessageBox.Show(MessageManger.GetMessage("E0742019204", "パスワード管理"), "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        txtPswBefore.Value = ""
                        txtPswBefore.SetFocus()
                        Return
                    End If
                    ' The new password and its confirmation must match exactly. On a mismatch only
                    ' the confirmation box is cleared and focused.
                    If txtPswConfirm.Value.ToString <> txtPswNew.Value.ToString Then
                        MessageBox.Show(MessageManger.GetMessage("E0742019203", "パスワード管理"), "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        txtPswConfirm.Value = ""
                        txtPswConfirm.SetFocus()
                        Return
                    End If
                    ' Only the psmd5 digest of the new password is stored, together with status
                    ' "1". On success the three password boxes keep their contents.
                    If service.UpdateGrpPsw_xstAndPsw(Configuration.SystemContext.ComMemberID, Configuration.SystemContext.ComPcID, ControlComGetter(cmbGroupNM), "1", Core.psmd5(txtPswNew.Value.ToString())) Then
                        MessageBox.Show(MessageManger.GetMessage("I0742010013", "パスワード管理"), "情報", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Else
                        MessageBox.Show(MessageManger.GetMessage("E0742019013", "パスワード管理"), "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    End If
                Else
                    ' Removing the password also hides the password panel and empties all three
                    ' boxes, so no old input is left for the next change.
                    If service.UpdateGrpPsw_xstAndPsw(Configuration.SystemContext.ComMemberID, Configuration.SystemContext.ComPcID, ControlComGetter(cmbGroupNM), "0", "") Then
                        MessageBox.Show(MessageManger.GetMessage("I0742010013", "パスワード管理"), "情報", MessageBoxButtons.OK, MessageBoxIcon.Information)
                        PanelPsw.Visible = False
                        txtPswBefore.Text = ""
                        txtPswConfirm.Text = ""
                        txtPswNew.Text = ""
                    Else
                        'エラー処理
                        MessageBox.Show(MessageManger.GetMessage("E0742019013", "ログインユーザー"), "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    End If
                End If
            End If
        End If

    End Sub


    ''' <summary>
    ''' 閉じるボタンを押す
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub btnClose_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        ' In install mode 1 the caller reads DialogResult, so Cancel tells it that no user was
        ' chosen; in other modes the form simply closes.
        If Me.gInstallMode = 1 Then
            Me.DialogResult = DialogResult.Cancel
        End If
        Me.Close()
    End Sub

    ''' <summary>
    ''' 追加新規ボタンを押す
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub btnInsert_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnInsert.Click
        ' This puts the user tabs into new-entry state and enables Recover so the user can back
        ' out.
        Me.btnRecover.Enabled = True
        ' Emptying the combo text is what makes the save handler treat the next save as adding a
        ' user.
        Me.cmbLoginUserNM.Text = ""
        Me.gLoginGroupId = " "
        ' Disabling PanalMain locks user selection while PanelShow holds the editable fields. The
        ' tab handler reads this panel state to decide which buttons are usable; the second user
        ' tab is set up the same way below.
        Me.PanalMain.Enabled = False
        Me.PanelShow.Enabled = True

        Me.cmbLoginUserNM2.Text = ""
        Me.PanalMain2.Enabled = False
        Me.PanelShow2.Enabled = True

        Me.btnLogin.Enabled = True
        Me.txtLoginUserNM.Enabled = True
        Me.ForMotCodeCombo.Enabled = True
        ' For a new user the two link-flag combos are hidden and their value labels are shown
        ' instead, so these flags cannot be edited from here.
        Me.cmbSitenRenKahiKen.Visible = False
        Me.cmbSynPrintKahiKen.Visible = False
        Me.lblSitenRenKahiKenValue.Visible = True
        Me.lblSynPrintKahiKenValue.Visible = True

        Me.txtLoginUserNM.SetFocus()
    End Sub

    ''' <summary>
    ''' Tabchanged
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub tabMain_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tabMain.SelectedIndexChanged
        ' The four tabs share one set of buttons, so each tab switch recomputes which buttons are
        ' visible and enabled from that tab's panel state.
        Select Case Me.tabMain.SelectedIndex
            Case 0
                Me.btnRecover.Visible = True
                Me.btnDelete.Visible = True
                ' A disabled PanalMain means a user is being edited, so saving is allowed. Delete
                ' also needs a selected user and IsDeleteUser, which is set when that user's link
                ' settings are loaded.
                If PanalMain.Enabled = False Then
                    Me.btnLogin.Enabled = True
                    If CType(ControlComGetter(cmbLoginUserNM), String) = String.Empty Then
                        Me.btnDelete.Enabled = False
                    Else
                        Me.btnDelete.Enabled = IsDeleteUser
                    End If
                Else
                    Me.btnLogin.Enabled = False
                    Me.btnDelete.Enabled = False
                End If
                ' While selection is open, focus goes to the user combo and Recover is off. In
                ' install mode 1, Recover stays off in every case.
                If PanalMain.Enabled Then
                    Me.cmbLoginUserNM.SetFocus()
                    Me.btnRecover.Enabled = False
                Else
                    Me.btnRecover.Enabled = True
                    If Me.gInstallMode = 1 Then
                        Me.btnRecover.Enabled = False
                    End If
                End If
            Case 1
                Me.btnRecover.Visible = True
                Me.btnDelete.Visible = True
                ' This applies the same rules to the second user tab, using its own panel and
                ' combo.
                If PanalMain2.Enabled = False Then
                    Me.btnLogin.Enabled = True
                    If CType(ControlComGetter(cmbLoginUserNM2), String) = String.Empty Then
                        Me.btnDelete.Enabled = False
                    Else
                        Me.btnDelete.Enabled = IsDeleteUser
                    End If
                Else
                    Me.btnLogin.Enabled = False
                    Me.btnDelete.Enabled = False
                End If
                If PanalMain2.Enabled Then
                    Me.cmbLoginUserNM2.SetFocus()
                    Me.btnRecover.Enabled = False
                Else
                    Me.btnRecover.Enabled = True
                    If Me.gInstallMode = 1 Then
                        Me.btnRecover.Enabled = False
                    End If
                End If
            Case 2
                Me.btnRecover.Visible = True
                Me.btnDelete.Visible = True
                ' On the group tab, Delete needs only a selected group; IsDeleteUser and the
                ' install mode are not consulted.
                If panelGroupTop.Enabled = False Then
                    Me.btnLogin.Enabled = True
                    If CType(ControlComGetter(cmbGroupNM), String) = String.Empty Then
                        Me.btnDelete.Enabled = False
                    Else
                        Me.btnDelete.Enabled = True
                    End If
                Else
                    Me.btnLogin.Enabled = False
                    Me.btnDelete.Enabled = False
                End If
                If panelGroupTop.Enabled Then
                    Me.cmbGroupNM.SetFocus()
                    Me.btnRecover.Enabled = False
                Else
                    Me.btnRecover.Enabled = True
                End If
            Case 3
                Me.PasswordStatusCombo.SetFocus()
                Me.btnRecover.Visible = False
                Me.btnDelete.Visible = False
                Me.btnRecover.Enabled = False
                ' Saving a password depends on the group tab's top panel, so it is possible only
                ' after a group has been opened there and selection is locked.
                If panelGroupTop.Enabled = False Then
                    Me.btnLogin.Enabled = True
                Else
                    Me.btnLogin.Enabled = False
                End If
                Me.btnDelete.Enabled = False
        End Select

    End Sub

    ''' <summary>
    ''' combobox変更
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub cmbPsw_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PasswordStatusCombo.SelectedIndexChanged
        ' Index 1 is the status that needs the old, new and confirmation boxes; every other index
        ' hides them.
        If Me.PasswordStatusCombo.SelectedIndex = 1 Then
            Me.PanelPsw.Visible = True
        Else
            Me.PanelPsw.Visible = False
        End If
    End Sub
#End Region

#Region "TabPage"

    ''' <summary>
    ''' Every caption is drawn on each DrawItem call. Each caption is offset by one tab width: with
    ''' a width of 150, the x positions are 5, 155, 305 and 455.
    ''' </summary>
    Private Sub tabMain_DrawItem(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DrawItemEventArgs) Handles tabMain.DrawItem
        Dim g As Graphics = e.Graphics
        Dim font As New Font("MS UI Gothic", 13)
        g.DrawString("ユーザー管理①", font, System.Drawing.Brushes.Black, 5, 7)
        g.DrawString("ユーザー管理②", font, System.Drawing.Brushes.Black, 5 + Me.tabMain.ItemSize.Width, 7)
        ' The group and password captions are drawn only in install mode 0, so in other modes
        ' those tabs show no text.
        If gInstallMode = 0 Then
            g.DrawString("グループ管理", font, System.Drawing.Brushes.Black, 5 + Me.tabMain.ItemSize.Width * 2, 7)
            g.DrawString("パスワード管理", font, System.Drawing.Brushes.Black, 5 + Me.tabMain.ItemSize.Width * 3, 7)
        End If
        ' gInitFlg makes the initial focus setting happen only once, on the first draw. In install
        ' mode 1 focus ends on the name box, ready for a new user.
        If gInitFlg Then
            Me.cmbLoginUserNM.SetFocus()
            Me.cmbLoginUserNM2.SetFocus()
            If Me.gInstallMode = 1 Then
                Me.txtLoginUserNM.SetFocus()
            End If
            gInitFlg = False
        End If
    End Sub

#End Region

#Region "New"


    Private Sub btnTodokesakiMukouMailSet_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnTodokesakiMukouMailSet.Click
        Dim btn As FunctionButton = DirectCast(sender, FunctionButton)
        ' A user must be selected first, or message E0742019019 is shown. This form is hidden
        ' while the modal sub-form is open and shown again when it closes.
        Dim selectedvalues As String = Core.ReplaceNullValueAsString(Me.cmbLoginUserNM.SelectedValue, String.Empty)
        If selectedvalues = String.Empty Then
            MessageBox.Show(MessageManger.GetMessage("E0742019019"), "エラー")
            Return
        End If
        Me.Hide()

        ' The sub-form gets the loaded user's group ID, the selected user ID, the trimmed name and
        ' the member and PC IDs.
        Dim frm As New S07P01V01.Frm420107S07P01V01(gLoginGroupId, selectedvalues, Me.txtLoginUserNM.Text.Trim, Configuration.SystemContext.ComMemberID, Configuration.SystemContext.ComPcID)
        frm.ShowDialog()

        Me.Show()

    End Sub

    Private Sub btnDaihikikanrenSet_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnDaihikikanrenSet.Click
        Dim btn As FunctionButton = DirectCast(sender, FunctionButton)
        ' This uses the same selection check and the same hide, show-modal, show sequence as the
        ' handler above, opening a different sub-form.
        Dim selectedvalues As String = Core.ReplaceNullValueAsString(Me.cmbLoginUserNM.SelectedValue, String.Empty)
        If selectedvalues = String.Empty Then
            MessageBox.Show(MessageManger.GetMessage("E0742019019"), "エラー")
            Return
        End If
        Me.Hide()

        Dim frm As New Frm420107M25P01V01(gLoginGroupId, selectedvalues, Me.txtLoginUserNM.Text.Trim, Configuration.SystemContext.ComMemberID, Configuration.SystemContext.ComPcID)
        frm.ShowDialog()

        Me.Show()
    End Sub

#End Region

#Region "ユーザー管理"

    Private Sub btnInsert2_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnInsert2.Click
        ' This reuses the first tab's new-entry setup and then switches to that tab. Focus is set
        ' again after the switch, because the tab handler does not focus anything while editing.
        btnInsert_Click_1(sender, e)
        Me.tabMain.SelectedIndex = 0
        Me.txtLoginUserNM.SetFocus()
    End Sub

    ''' <summary>
    ''' 顧客データ参照押下
    ''' </summary>
    ''' <param name="sender">ボタン</param>
    ''' <param name="e">イベント</param>
    ''' <remarks>サブ画面(75-01)を表示する
    ''' </remarks>
    Private Sub btnKoKyakuDataRef2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnKoKyakuDataRef.Click
        ShowSubCliMstForm("3") 'プロジェクトIDは3で決め打ち
    End Sub

    ''' <summary>
    ''' サブ画面(75-01)を表示する
    ''' </summary>
    ''' <param name="projectId">プロジェクトID</param>
    ''' <remarks>
    ''' </remarks>
    Private Sub ShowSubCliMstForm(ByVal projectId As String)

        '各パラメータ設定
        Dim form As New SubCliMstForm(projectId)
        '引継データ
        Dim dr As New Entity.CustomerMaster.ProductRow
        '本体作成が完了()
        If form.showSubDialog(dr) <> DialogResult.OK Then Return
        ' The customer fields change only when the dialog returns OK. An empty key returned with
        ' OK clears the key and both name labels.
        Dim kokyaku_key_cd As String = Core.ReplaceNullValueAsString(dr.kokyaku_key_cd, "").Trim
        If kokyaku_key_cd <> String.Empty Then
            Me.txtKoKyakuData.Text = Core.ReplaceNullValueAsString(dr.kokyaku_key_cd, "").Trim
            Me.lblKoKyakuData1.Text = Core.ReplaceNullValueAsString(dr.kokyaku1_nm, "").Trim
            Me.lblKoKyakuData2.Text = Core.ReplaceNullValueAsString(dr.kokyaku2_nm, "").Trim
        Else
            Me.txtKoKyakuData.Text = String.Empty
            Me.lblKoKyakuData1.Text = String.Empty
            Me.lblKoKyakuData2.Text = String.Empty
        End If
    End Sub


    ''' <summary>
    ''' 料金ボタン押下
    ''' </summary>
    ''' <param name="sender">ボタン</param>
    ''' <param name="e">イベント</param>
    ''' <remarks>料金設定機能を呼び出す
    ''' </remarks>
    Private Sub btnRyoKinSet_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRyoKinSet.Click

        ' As with the other sub-form buttons, a selected user is required, and this form stays
        ' hidden until the fee sub-form closes.
        Dim selectedvalues As String = Core.ReplaceNullValueAsString(Me.cmbLoginUserNM.SelectedValue, String.Empty)
        If selectedvalues = String.Empty Then
            MessageBox.Show(MessageManger.GetMessage("E0742019019"), "エラー")
            Return
        End If
        Me.Hide()

        ' The fee form takes the same five values as the other sub-forms, in the same order.
        Dim frm As New M25P01V01.Frm420107M25P01V02(gLoginGroupId, selectedvalues, Me.txtLoginUserNM.Text.Trim, Configuration.SystemContext.ComMemberID, Configuration.SystemContext.ComPcID)
        frm.ShowDialog()

        Me.Show()
    End Sub
#End Region
End Class
