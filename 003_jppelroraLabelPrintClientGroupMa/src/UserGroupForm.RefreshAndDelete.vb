' Resets the user and group tabs of the form and deletes the selected login user or login group.
' RefreshUserPage and RefreshGrpPage reload their combo boxes from the service, put a blank row at
' the top, and return the inputs, panels and buttons to a starting state. btnDelete_Click_1
' chooses the user or group path by which tab can take focus. It stops if the service reports
' blocking data, then asks for confirmation and calls the service delete. When env_kbn is "0", a
' delete that succeeds is followed by a two-step RequestUser exchange, and the matching refresh
' runs only after success.
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Configuration
Imports jp.pelrora.LabelPrintClient.CenterInterface
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Utility
Partial Public Class UserGroupForm
    Inherits jp.pelrora.LabelPrintClient.Z01I01V01.Forms.BaseSubForm
    ''グローバル変数

    '' サービスコンポーネント

#Region "                            U S E R                            "
    ''' <summary>
    ''' Refresh form 27-1
    ''' </summary>
    Private Sub RefreshUserPage()
        ' drNew becomes an empty row at index 0, so the combo offers a blank choice above every
        ' user returned by the service.
        Dim drNew As DataRow

        ' The value and display columns are set before DataSource is assigned, so the binding uses
        ' them from the start.
        cmbLoginUserNM.ValueMember = "login_user_id"
        cmbLoginUserNM.DisplayMember = "login_user_name"
        Dim userList As DataTable = service.GetUsrLinMst(SystemContext.ComMemberID, SystemContext.ComPcID, "", "", "User")

        drNew = userList.NewRow
        drNew("login_user_id") = String.Empty
        drNew("login_user_name") = String.Empty
        userList.Rows.InsertAt(drNew, 0)
        cmbLoginUserNM.DataSource = userList

        ' cmbLoginUserNM2 gets the same DataTable instance, blank first row included, so both user
        ' combos list the same rows.
        cmbLoginUserNM2.ValueMember = "login_user_id"
        cmbLoginUserNM2.DisplayMember = "login_user_name"
        cmbLoginUserNM2.DataSource = userList

        ForMotCodeCombo.SelectedValue = ""
        cmbLoginUserNM.Value = ""
        txtLoginUserNM.Text = ""
        txtMail.Text = String.Empty
        cmbSynPrintKahiKen.SelectedValue = "0"
        cmbSitenRenKahiKen.SelectedValue = "0"
        ' gLoginGroupId is cleared together with the inputs, so no group value from an earlier
        ' selection is kept.
        gLoginGroupId = String.Empty

        ' Checking one radio button unchecks the others in its container, so each group goes back
        ' to its default choice.
        rdoSouSin02.Checked = True
        rdoSouSin04.Checked = True
        rdoSouSin06.Checked = True
        rdoSouSin08.Checked = True

        rdoRyouKin02.Checked = True
        rdoRyouKin04.Checked = True

        rdoInsatu02.Checked = True
        rdoInsatu04.Checked = True
        rdoLine01.Checked = True
        PanalMain.Enabled = True
        PanelShow.Enabled = False

        txtWebUserId.Text = ""
        txtWebPassword.Text = ""
        txtKoKyakuData.Text = ""
        lblKoKyakuData1.Text = ""
        lblKoKyakuData2.Text = ""
        PanalMain2.Enabled = True
        PanelShow2.Enabled = False

        ' All three action buttons start disabled after a refresh.
        btnLogin.Enabled = False
        btnRecover.Enabled = False
        btnDelete.Enabled = False

        InitializeMBLSDGrid("")
        InitializeMHPLDGrid("")

        cmbLoginUserNM.SetFocus()
        cmbLoginUserNM2.SetFocus()

        ' The labels copy the combo text right after the combos were set to "0", so they show that
        ' default in place of the combos hidden below.
        lblSitenRenKahiKenValue.Text = cmbSitenRenKahiKen.Text
        lblSynPrintKahiKenValue.Text = cmbSynPrintKahiKen.Text

        cmbSitenRenKahiKen.Visible = 0
        cmbSynPrintKahiKen.Visible = 0

        lblSitenRenKahiKenValue.Visible = 1
        lblSynPrintKahiKenValue.Visible = 1

        rdoHassoKbn1.Checked = True

        lblCustomerName.Text = String.Empty
        lblCustomerAddr.Text = String.Empty
        lblCustomerNo.Text = String.Empty
        lblAcceptNo.Text = String.Empty
        lblAcceptName.Text = String.Empty
        chkAnotherShopKbn.Checked = False
        txtAnotherShopNm.Text = String.Empty

        '会員ステーション.数量指定ユーザバーコード利用区分が[1:利用する]の場合
        If SystemContext.MemberDic.NumWthYuhMalUtlPbyFlg.Equals("1") Then
            ' Both branches select "0". The member flag only decides whether the user may change
            ' it: "1" enables the combo, and any other value locks it.
            cmbTsuisekiNoTorikomi.SelectedValue = "0"
            cmbTsuisekiNoTorikomi.Enabled = True
        Else
            cmbTsuisekiNoTorikomi.SelectedValue = "0"
            cmbTsuisekiNoTorikomi.Enabled = False
        End If
    End Sub

#End Region

#Region "                            G R O U P                            "
    ''' <summary>
    ''' Refresh form 27-2
    ''' </summary>
    Private Sub RefreshGrpPage()
        ' This is the same blank-row pattern as the user page, here for the group combo.
        Dim drNew As DataRow

        cmbGroupNM.ValueMember = "login_group_id"
        cmbGroupNM.DisplayMember = "login_group_nm"
        Dim grpList As DataTable = service.GetGrpData(SystemContext.ComMemberID, SystemContext.ComPcID, "", "")

        drNew = grpList.NewRow
        drNew("login_group_id") = String.Empty
        drNew("login_group_nm") = String.Empty
        grpList.Rows.InsertAt(drNew, 0)
        cmbGroupNM.DataSource = grpList

        InitializeCmb_GoodsCustomerReport("")
        InitializeUserGrid()
        txtGroupNM.Text = ""

        InitializeGrpLinMst()

        ' The top selection panel is enabled and the bottom editing panel is locked until a group
        ' is worked on again.
        panelGroupBottom.Enabled = False
        panelGroupTop.Enabled = True

        btnDelete.Enabled = False
        btnLogin.Enabled = False
        btnRecover.Enabled = False

        ' The password status goes back to "0", and all three password boxes are emptied.
        PasswordStatusCombo.SelectedValue = "0"
        lblGrpId.Text = ""
        txtPswNew.Text = ""
        txtPswConfirm.Text = ""
        txtPswBefore.Text = ""

        ' This runs after the blank row is inserted, so the combo lands on the current login group
        ' and not on the blank entry.
        cmbGroupNM.SelectedValue = SystemContext.LoginGroupID
        cmbGroupNM.SetFocus()
    End Sub

#End Region

    Private Sub btnDelete_Click_1(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnDelete.Click
        ' Or evaluates both CanFocus calls, and either user tab leads to the user path. The group
        ' path runs only when neither user tab can take focus.
        If TabUser.CanFocus Or TabUser2.CanFocus Then
            ' The user ID is passed in the fourth argument with an empty group ID. Any row
            ' returned blocks the delete.
            If service.GetDpcPlnTrxHerData(SystemContext.ComMemberID, SystemContext.ComPcID, "", ControlComGetter(cmbLoginUserNM)).Rows.Count > 0 Then
                Dim infKey As String = "E0742019012"
                Dim args(0) As String
                args(0) = "ログインユーザー"
                MessageBox.Show(MessageManger.GetMessage(infKey, args), "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Sub
            End If

            ' Check1OnlyUser takes no arguments here. A True result stops the delete before any
            ' confirmation is shown.
            If service.Check1OnlyUser Then
                Dim infKey As String = "E0742019052"
                Dim args(0) As String
                args(0) = "ログインユーザー"
                MessageBox.Show(MessageManger.GetMessage(infKey, args), "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Sub
            End If

            Dim infocheck As String = "I0742010008"
            Dim args2(0) As String
            args2(0) = "該当ログインユーザー"
            ' Button2 is Cancel, so pressing Enter on this dialog cancels the delete.
            Dim dlgResult As DialogResult = MessageBox.Show(MessageManger.GetMessage(infocheck, args2), "情報", MessageBoxButtons.OKCancel, MessageBoxIcon.Information, MessageBoxDefaultButton.Button2)
            If (dlgResult <> dlgResult.OK) Then
                Exit Sub
            End If

            Dim ret As Boolean = False
            ' The ID is read from cmbLoginUserNM, not cmbLoginUserNM2, even when the delete starts
            ' from the second user tab.
            ret = service.DeleteTabUser(SystemContext.ComMemberID, SystemContext.ComPcID, ControlComGetter(cmbLoginUserNM))
            '会員ステーション.環境区分が[0]の場合、会員ステーション更新
            If ret AndAlso SystemContext.MemberDic.env_kbn.Equals("0") Then
                ' AndAlso makes the station exchange run only after a successful delete with
                ' env_kbn "0". The second RequestUser call, with False, is made only when the
                ' first call returned "0000".
                Dim softMemberReq As New SoftMemberReq
                Dim session_id As String = String.Empty
                Dim hash As New Hashtable
                '会員ステーション情報更新要求処理開始
                softMemberReq.RequestUser(True, session_id, hash)
                '動作結果がエラーの場合
                If hash("ReturnCD") <> "0000" Then
                    '警告メッセージ表示
                    MessageBox.Show(hash("ErrorInfo").ToString, "エラー", MessageBoxButtons.OK)
                Else
                    'もう一度通信
                    softMemberReq.RequestUser(False, session_id, hash)
                    ' Failures in either call only show ErrorInfo and leave ret unchanged, so the
                    ' success message below still appears.
                    If hash("ReturnCD") <> "0000" Then
                        MessageBox.Show(hash("ErrorInfo").ToString, "エラー", MessageBoxButtons.OK)
                    End If
                End If
            End If

            'もし削除成功するなら
            If ret Then
                Dim infocheck2 As String = "I0742010013"
                Dim args3(0) As String
                args3(0) = "ユーザー管理マスタ"
                MessageBox.Show(MessageManger.GetMessage(infocheck2, args3), "情報", MessageBoxButtons.OK, MessageBoxIcon.Information)
                ' Both dictionaries are cleared on success and on failure. Only success reloads
                ' the page through RefreshUserPage.
                _dicValues.Clear()
                dicUserInfo.Clear()
                RefreshUserPage()
            Else
                Dim infocheck2 As String = "E0742019013"
                Dim args3(0) As String
                args3(0) = "ユーザー管理マスタ"
                MessageBox.Show(MessageManger.GetMessage(infocheck2, args3), "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                _dicValues.Clear()
                dicUserInfo.Clear()
                Exit Sub
            End If
        ElseIf TabGroup.CanFocus Then
            ' This is the same related-data check, with the group ID in the third argument and the
            ' user ID left empty.
            If service.GetDpcPlnTrxHerData(SystemContext.ComMemberID, SystemContext.ComPcID, ControlComGetter(cmbGroupNM), "").Rows.Count > 0 Then
                Dim infKey As String = "E0742019012"
                Dim args(0) As String
                args(0) = "ログイングループID"
                MessageBox.Show(MessageManger.GetMessage(infKey, args), "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Sub
            End If

            ' The combo value is compared with the trimmed LoginGroupID, which blocks deleting the
            ' group that is currently logged in.
            If ControlComGetter(cmbGroupNM) = SystemContext.LoginGroupID.Trim Then
                Dim infKey As String = "E0742019053"
                Dim args(0) As String
                args(0) = "ログイングループID"
                MessageBox.Show(MessageManger.GetMessage(infKey, args), "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Sub
            End If

            Dim infocheck As String = "I0742010008"
            Dim args2(0) As String
            args2(0) = "該当ログイングループ"
            Dim dlgResult As DialogResult = MessageBox.Show(MessageManger.GetMessage(infocheck, args2), "情報", MessageBoxButtons.OKCancel, MessageBoxIcon.Information, MessageBoxDefaultButton.Button2)
            If (dlgResult <> dlgResult.OK) Then
                Exit Sub
            End If

            Dim delret As Boolean = False
            ' Convert.ToInt32 needs the group combo value to be numeric text and throws
            ' FormatException otherwise. The customer, record and goods combo values are passed as
            ' strings.
            delret = service.DeleteTabGrp(SystemContext.ComMemberID, SystemContext.ComPcID, Convert.ToInt32(ControlComGetter(cmbGroupNM)), ControlComGetter(cmbCustomer), ControlComGetter(cmbRecord), ControlComGetter(cmbGoods))
            '会員ステーション.環境区分が[0]の場合、会員ステーション更新
            If delret AndAlso SystemContext.MemberDic.env_kbn.Equals("0") Then
                Dim softMemberReq As New SoftMemberReq
                Dim session_id As String = String.Empty
                Dim hash As New Hashtable
                '会員ステーション情報更新要求処理開始
                softMemberReq.RequestUser(True, session_id, hash)
                '動作結果がエラーの場合
                If hash("ReturnCD") <> "0000" Then
                    '警告メッセージ表示
                    MessageBox.Show(hash("ErrorInfo").ToString, "エラー", MessageBoxButtons.OK)
                Else
                    'もう一度通信
                    softMemberReq.RequestUser(False, session_id, hash)
                    If hash("ReturnCD") <> "0000" Then
                        MessageBox.Show(hash("ErrorInfo").ToString, "エラー", MessageBoxButtons.OK)
                    End If
                End If
            End If

            'もし削除成功するなら
            If delret Then
                Dim infocheck2 As String = "I0742010013"
                Dim args3(0) As String
                args3(0) = "ユーザー管理マスタ"
                MessageBox.Show(MessageManger.GetMessage(infocheck2, args3), "情報", MessageBoxButtons.OK, MessageBoxIcon.Information)
                _dicValues.Clear()
                dicUserInfo.Clear()
                ' RefreshGrpPage reloads the group list, so the deleted group drops out of
                ' cmbGroupNM.
                RefreshGrpPage()
            Else
                Dim infocheck2 As String = "E0742019013"
                Dim args3(0) As String
                args3(0) = "ユーザー管理マスタ"
                MessageBox.Show(MessageManger.GetMessage(infocheck2, args3), "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                _dicValues.Clear()
                dicUserInfo.Clear()
                Exit Sub
            End If
        End If
    End Sub
End Class
