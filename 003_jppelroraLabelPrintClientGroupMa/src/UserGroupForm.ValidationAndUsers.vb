' Validates fields on the user-group form as focus leaves them, and manages the users of a group.
' CheckItem receives the control losing focus and returns False after showing an error, often
' after switching tabs and refocusing the field. Choosing a group or a login user in its combo
' also enables or disables panels, may ask for a group password, and loads that user's grids. The
' add and delete buttons edit the DataTable bound to flexUser and record pending changes, keyed by
' login user id, in _dicValues ("Add"/"Del") and dicUserInfo. btnRecover_Click_1 clears those
' changes and resets the group tab.
Imports Byd
Imports Byd.Connection
Imports Byd.Frame
Imports Byd.Utility
Imports jp.pelrora.LabelPrintClient.M25P01V01
Imports jp.pelrora.LabelPrintClient.S07P01V01
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Configuration
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Controls
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Entity
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Forms
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Utility

Partial Public Class UserGroupForm
    Inherits BaseSubForm

#Region "Methods"

    ''' <summary>
    ''' 項目からフォーカスが離れた時の処理をチェックする
    ''' 食い違いが存在した場合(falseを返す)、メッセージを表示する
    ''' </summary>
    ''' <param name="argControl">離れた項目</param>
    ''' <returns>True:問題なし False:食い違いが存在</returns>
    ''' <remarks></remarks>
    Protected Overrides Function CheckItem(ByVal argControl As jp.pelrora.LabelPrintClient.Z01I01V01.Controls.IControlEx) As Boolean

        ' Dispatch on the Id of the control that lost focus; a control not listed falls through to
        ' the final Return True. Each branch first checks whether its tab can take focus, and when
        ' it cannot, the empty If branch skips the check and the method returns True.
        Select Case argControl.Id
            ' Both user tabs are tested because focus moves across them in sequence; the check
            ' runs if either TabUser or TabUser2 can focus. An empty ControlComGetter value means
            ' nothing is selected in the combo.
            Case cmbSitenRenKahiKen.Id
                'タブが連続して異動するため、2つのタブの内容を判定する
                If Not TabUser.CanFocus And Not TabUser2.CanFocus Then
                Else
                    'R-PS連携可否区分が入力されているか判定する
                    If ControlComGetter(cmbSitenRenKahiKen) = String.Empty Then
                        '入力されていない場合、エラー
                        Dim id As String = "E0742019001"
                        ' The label in args is passed with the id to GetMessage to build the text;
                        ' every required-field check in this method reuses the same id and changes
                        ' only the label.
                        Dim args() As String = New String() {"R-PS連携可否区分"}
                        MessageBox.Show(jp.pelrora.LabelPrintClient.Z01I01V01.Utility.MessageManger.GetMessage(id, args), "エラー", _
                                        MessageBoxButtons.OK, MessageBoxIcon.Error)
                        ' Tab 0 is selected before SetFocus so the field sits on the visible page
                        ' when focus is moved back to it.
                        tabMain.SelectedIndex = 0
                        cmbSitenRenKahiKen.SetFocus()
                        Return False
                    End If

                End If

            ' Same required-selection pattern as the branch above, applied to the
            ' shipping-destination permission combo.
            Case cmbSynPrintKahiKen.Id
                'タブが連続して異動するため、2つのタブの内容を判定する
                If Not TabUser.CanFocus And Not TabUser2.CanFocus Then
                Else
                    '出荷先発行可否区分が入力されているか判定する
                    If ControlComGetter(cmbSynPrintKahiKen) = String.Empty Then
                        '入力されていない場合、エラー
                        Dim id As String = "E0742019001"
                        Dim args() As String = New String() {"出荷先発行可否区分"}
                        MessageBox.Show(jp.pelrora.LabelPrintClient.Z01I01V01.Utility.MessageManger.GetMessage(id, args), "エラー", _
                                        MessageBoxButtons.OK, MessageBoxIcon.Error)
                        tabMain.SelectedIndex = 0
                        cmbSynPrintKahiKen.SetFocus()
                        Return False
                    End If

                End If

            ' Trim is applied first, so a name of only spaces counts as empty and fails.
            Case txtLoginUserNM.Id
                'タブが連続して異動するため、2つのタブの内容を判定する
                If Not TabUser.CanFocus And Not TabUser2.CanFocus Then
                Else
                    'ログインユーザ名が入力の場合
                    If txtLoginUserNM.Text.Trim() = String.Empty Then
                        'ログインユーザ名が入力されていない場合、エラー
                        Dim id As String = "E0742019001"
                        Dim args() As String = New String() {"ログインユーザ名"}
                        MessageBox.Show(jp.pelrora.LabelPrintClient.Z01I01V01.Utility.MessageManger.GetMessage(id, args), "エラー", _
                                        MessageBoxButtons.OK, MessageBoxIcon.Error)
                        tabMain.SelectedIndex = 0
                        txtLoginUserNM.SetFocus()
                        Return False
                    End If

                End If
            ' An empty customer-data field is allowed and returns True at once without touching
            ' the name labels. Otherwise the trimmed text is looked up with the current login user
            ' and group ids; zero rows is an error.
            Case txtKoKyakuData.Id
                'タブが連続して異動するため、2つのタブの内容を判定する
                If Not TabUser.CanFocus And Not TabUser2.CanFocus Then
                Else
                    'Ｗｅｂ集荷顧客データが未入力の場合
                    If txtKoKyakuData.Text.Trim() = String.Empty Then
                        Return True
                    End If
                    'Ｗｅｂ集荷顧客データが入力の場合、存在チェックを行う
                    Dim cliDt As DataTable = Z01I01V01.Entity.CustomerMaster.GetKokyakuDataByID(txtKoKyakuData.Text.Trim, SystemContext.LoginUserID, SystemContext.LoginGroupID, "3", Nothing)
                    ' On a failed lookup the error shows, both name labels are cleared and False
                    ' is returned.
                    If cliDt.Rows.Count = 0 Then
                        Dim id As String = "E0742019004"
                        Dim args() As String = New String() {"Ｗｅｂ集荷の情報"}
                        MessageBox.Show(jp.pelrora.LabelPrintClient.Z01I01V01.Utility.MessageManger.GetMessage(id, args), "エラー", _
                                        MessageBoxButtons.OK, MessageBoxIcon.Error)
                        ' Tab 1 is selected and focus moved only when another tab is showing; if
                        ' tab 1 is already selected, focus is left where it was.
                        If tabMain.SelectedIndex <> 1 Then
                            tabMain.SelectedIndex = 1
                            '会員データタブに移動する
                            txtKoKyakuData.SetFocus()
                        End If
                        ' Clearing both labels keeps the names of a previously found customer from
                        ' staying on screen after a failed lookup.
                        lblKoKyakuData1.Text = ""
                        lblKoKyakuData2.Text = ""
                        Return False
                    Else
                        ' Only the first row is used; a null kokyaku1_nm or kokyaku2_nm becomes an
                        ' empty string before Trim.
                        lblKoKyakuData1.Text = Core.ReplaceNullValueAsString(cliDt.Rows(0).Item("kokyaku1_nm"), "").Trim
                        lblKoKyakuData2.Text = Core.ReplaceNullValueAsString(cliDt.Rows(0).Item("kokyaku2_nm"), "").Trim
                    End If
                End If
            ' Group-tab checks depend only on TabGroup. Unlike the user-tab branches they neither
            ' switch tabs nor refocus on failure; they only show the message and return False.
            Case txtGroupNM.Id
                '初期化、クリア       （グループタブのGroup入力欄）
                'タブの内容を判定する
                If Not TabGroup.CanFocus Then
                Else
                    'グループ名が入力の場合
                    If txtGroupNM.Text.Trim() = String.Empty Then
                        'グループ名が入力されていない場合、エラー
                        Dim id As String = "E0742019001"
                        Dim args() As String = New String() {"ログイングループ名"}
                        MessageBox.Show(jp.pelrora.LabelPrintClient.Z01I01V01.Utility.MessageManger.GetMessage(id, args), "エラー", _
                                        MessageBoxButtons.OK, MessageBoxIcon.Error)
                        Return False
                    End If
                End If
            ' Required selection of the customer master combo on the group tab, same pattern as
            ' the group name.
            Case cmbCustomer.Id
                'タブの内容を判定する
                If Not TabGroup.CanFocus Then
                Else
                    '顧客マスタが入力されているか判定する
                    If ControlComGetter(cmbCustomer) = String.Empty Then
                        '顧客マスタが入力されていない場合、エラー
                        Dim id As String = "E0742019001"
                        Dim args() As String = New String() {"顧客マスタ"}
                        MessageBox.Show(jp.pelrora.LabelPrintClient.Z01I01V01.Utility.MessageManger.GetMessage(id, args), "エラー", _
                                        MessageBoxButtons.OK, MessageBoxIcon.Error)
                        Return False

                    End If
                End If
            ' Required selection of the goods master combo on the group tab.
            Case cmbGoods.Id
                'タブの内容を判定する
                If Not TabGroup.CanFocus Then
                Else
                    '商品マスタが入力されているか判定する
                    If ControlComGetter(cmbGoods) = String.Empty Then
                        '商品マスタが入力されていない場合、エラー
                        Dim id As String = "E0742019001"
                        Dim args() As String = New String() {"商品マスタ"}
                        MessageBox.Show(jp.pelrora.LabelPrintClient.Z01I01V01.Utility.MessageManger.GetMessage(id, args), "エラー", _
                                        MessageBoxButtons.OK, MessageBoxIcon.Error)
                        Return False

                    End If
                End If
            ' Required selection of the record master combo on the group tab.
            Case cmbRecord.Id
                'タブの内容を判定する
                If Not TabGroup.CanFocus Then
                Else
                    '記事マスタが入力されているか判定する
                    If ControlComGetter(cmbRecord) = String.Empty Then
                        '記事マスタが入力されていない場合、エラー
                        Dim id As String = "E0742019001"
                        Dim args() As String = New String() {"記事マスタ"}
                        MessageBox.Show(jp.pelrora.LabelPrintClient.Z01I01V01.Utility.MessageManger.GetMessage(id, args), "エラー", _
                                        MessageBoxButtons.OK, MessageBoxIcon.Error)
                        Return False

                    End If
                End If
            ' Required fare code, tested whenever either user tab can focus; on failure it returns
            ' to tab 0 and refocuses the combo.
            Case ForMotCodeCombo.Id
                'タブが連続して異動するため、2つのタブの内容を判定する
                If Not TabUser.CanFocus And Not TabUser2.CanFocus Then
                Else
                    '申請運賃コードが入力の場合
                    If ControlComGetter(ForMotCodeCombo) = String.Empty Then
                        '申請運賃コードが入力されていない場合、エラー
                        Dim id As String = "E0742019001"
                        Dim args() As String = New String() {"申請運賃コード"}
                        MessageBox.Show(jp.pelrora.LabelPrintClient.Z01I01V01.Utility.MessageManger.GetMessage(id, args), "エラー", _
                                        MessageBoxButtons.OK, MessageBoxIcon.Error)
                        tabMain.SelectedIndex = 0
                        ForMotCodeCombo.SetFocus()
                        Return False
                    End If

                End If
            ' Runs only while TabGroup can focus and panelGroupTop is enabled. A non-empty
            ' selection enables recover and locks panelGroupBottom. It clears the password status,
            ' the group name and the goods/customer/report combos, then loads the group according
            ' to whether it has a password.
            Case cmbGroupNM.Id '「グループ名」を選択しました時
                If Not TabGroup.CanFocus Then '初期化とグループタブのグループ名称でした場合、次の処理をしません
                Else

                    ' btnRecover_Click_1 re-enables panelGroupTop; until then, leaving this combo
                    ' does nothing.
                    If Not panelGroupTop.Enabled Then '初期化グループタブ　のpanelTop内容をクリアーまで、この処理に入りません
                    Else

                        '初期化グループタブ　のpanelTop内容をクリアしました、次の処理を行います。
                        If cmbGroupNM.Value.ToString.Length > 0 Then
                            'あるグループを選択しました時
                            btnRecover.Enabled = True '再初期化(元に戻す)ボタンを選択可
                            panelGroupBottom.Enabled = False '　グループ管理機能（初期化の機能）のpanelGroupBottomを選択不可
                            PasswordStatusCombo.Value = ""
                            txtGroupNM.Text = ""
                            Me.InitializeCmb_GoodsCustomerReport("")
                            Me.txtGroupNM.Text = ""

                            ' A group with a password asks for it only when it differs from the
                            ' logged-in group and its id is not yet in _dicPasswordSet. The
                            ' logged-in group is never prompted.
                            If Me.service.IsGroupPassExist(ControlComGetter(cmbGroupNM)) Then 'パスワードありときこのループ
                                'パスワードがあります

                                If SystemContext.LoginGroupID.Trim <> ControlComGetter(cmbGroupNM).Trim Then
                                    ' _dicPasswordSet holds the ids of groups whose password was
                                    ' accepted; a present key skips the dialog. The same
                                    ' dictionary is passed to FrmAddUser.
                                    If _dicPasswordSet.ContainsKey(ControlComGetter(cmbGroupNM)) Then

                                    Else
                                        'パスワード照合
                                        Using psw As New FrmPassword(SystemContext.ComMemberID, SystemContext.ComPcID, ControlComGetter(cmbGroupNM))
                                        ' The prompt text is set before the dialog opens.
                                        psw.SetPasswordLabel("選択したグループのパスワードを入力してください。")
                                        ' OK adds the group to the cache. Any other result returns
                                        ' True at once and skips initialGrpAfterPsw, leaving the
                                        ' fields cleared and panelGroupBottom disabled. Using
                                        ' disposes the dialog on both paths.
                                        If psw.ShowDialog() = Windows.Forms.DialogResult.OK Then
                                            'パスワード照合が成功した
                                            _dicPasswordSet.Add(ControlComGetter(cmbGroupNM), True)
                                        Else
                                            Return True
                                        End If
                                        End Using
                                    End If

                                End If

                                '初期化グループタブ　のpanelTop内容をクリアしました
                                initialGrpAfterPsw()

                                ' The password branch sets status "1" and shows PanelPsw, which
                                ' turns on the txtPsw* checks below; the no-password branch sets
                                ' "0" and hides the panel.
                                PasswordStatusCombo.SelectedValue = "1"
                                PanelPsw.Visible = True

                            Else
                                'パスワードなし
                                'パスワードが使用しない値"0"をセットする。
                                '初期化グループタブ　のpanelTop内容をクリアしました
                                initialGrpAfterPsw()

                                PasswordStatusCombo.SelectedValue = "0"
                                PanelPsw.Visible = False

                            End If

                            ' lblGrpId takes the raw combo Value; the new and confirm password
                            ' checks skip while it is empty.
                            Me.lblGrpId.Text = cmbGroupNM.Value.ToString

                        Else
                            'グループ名は空白を選択しました時
                            panelGroupBottom.Enabled = False '　グループ管理機能（初期化の機能）のpanelGroupBottomを選択不可
                            ' When the blank entry is chosen, lblGrpId becomes empty, the password
                            ' panel is hidden, and delete and login are disabled.
                            Me.lblGrpId.Text = cmbGroupNM.Value.ToString
                            PanelPsw.Visible = False
                            PasswordStatusCombo.SelectedValue = ""
                            txtGroupNM.Text = ""
                            btnDelete.Enabled = False
                            btnLogin.Enabled = False
                        End If

                    End If
                End If
            ' Runs only while TabUser can focus and PanalMain is enabled. Loading a user disables
            ' PanalMain, so the branch does not run again until it is re-enabled.
            Case cmbLoginUserNM.Id
                '初期化ログインユーザタブでコンポート「ユーザの」を選択しました時
                If Not Me.TabUser.CanFocus Then
                ElseIf Not Me.PanalMain.Enabled Then
                Else
                    ' For a non-empty selection recover is enabled, except when gInstallMode is 1.
                    ' The selection panels on both user tabs are disabled and the detail panels
                    ' enabled, locking the chosen user on both tabs.
                    If Me.cmbLoginUserNM.Value.ToString.Length > 0 Then
                        btnRecover.Enabled = True
                        If gInstallMode = 1 Then
                            btnRecover.Enabled = False
                        End If

                        Me.PanelShow.Enabled = True
                        Me.PanalMain.Enabled = False

                        Me.PanelShow2.Enabled = True
                        Me.PanalMain2.Enabled = False

                        Me.btnDelete.Enabled = True
                        Me.btnLogin.Enabled = True

                        ' The combo's display text is copied into the login user name field, which
                        ' the txtLoginUserNM check then validates.
                        Me.txtLoginUserNM.Text = Me.cmbLoginUserNM.Text

                        '申請運賃コード
                        Dim dtMemberfar As DataTable = Me.service.GetMemberFarDicDataByLoginUserID(SystemContext.ComMemberID, SystemContext.ComPcID, ControlComGetter(cmbLoginUserNM))

                        ' The first row's far_mot_cd selects the fare code; with no rows the
                        ' selection is cleared to "".
                        If dtMemberfar.Rows.Count > 0 Then
                            Dim row As DataRow = dtMemberfar.Rows(0)
                            ForMotCodeCombo.SelectedValue = row("far_mot_cd").ToString

                        Else

                            ForMotCodeCombo.SelectedValue = ""

                        End If
                        '初期ログインユーザタブ　ユーザヘッダの一覧みを表示する
                        InitializeMBLSDGrid(ControlComGetter(cmbLoginUserNM))

                        '初期ログインユーザタブ　ユーザヘッダ2の一覧みを表示する
                        InitializeMHPLDGrid(ControlComGetter(cmbLoginUserNM))

                        '初期ログインユーザタブ　ユーザY・M文字列の一覧みを表示する
                        InitializeMemberLinDic(ControlComGetter(cmbLoginUserNM))

                        ' VB's And does not short-circuit, so each condition calls both grid
                        ' initializers again. Their Boolean results decide visibility. Both True
                        ' hides grpHead; only MBLSD True hides the MBLSD title and grid; only
                        ' MHPLD True hides the MHPLD title and grid; both False changes nothing.
                        If InitializeMBLSDGrid(ControlComGetter(cmbLoginUserNM)) And InitializeMHPLDGrid(ControlComGetter(cmbLoginUserNM)) Then
                            '初期ログインユーザタブ　ユーザヘッダとユーザヘッダの２つ一覧表示が表示している場合
                            'ユーザヘッダが下の明細だけ表示し
                            Me.grpHead.Visible = False

                        ElseIf InitializeMBLSDGrid(ControlComGetter(cmbLoginUserNM)) And Not InitializeMHPLDGrid(ControlComGetter(cmbLoginUserNM)) Then
                            '初期ログインユーザタブ　ユーザヘッダが表示している、
                            '初期ログインユーザタブ　ユーザヘッダ2一覧が表示に必要なデーターでない場合
                            '初期ログインユーザタブ　ユーザヘッダ2一覧は下の明細だけ表示し
                            Me.lblMBLSDTitle.Visible = False '初期ログインユーザタブ　ユーザヘッダのタイトル
                            Me.frgMBLSD.Visible = False '初期ログインユーザタブ　ユーザヘッダの一覧

                        ElseIf Not InitializeMBLSDGrid(ControlComGetter(cmbLoginUserNM)) And InitializeMHPLDGrid(ControlComGetter(cmbLoginUserNM)) Then
                            '初期ログインユーザタブ　ユーザヘッダ2が表示している、
                            '初期ログインユーザタブ　ユーザヘッダ　一覧が表示に必要なデーターでない場合
                            '初期ログインユーザタブ　ユーザヘッダ　一覧は下の明細だけ表示し
                            Me.lblMHPLDTitle.Visible = False '初期ログインユーザタブ　ユーザヘッダ2のタイトル
                            Me.frgMHPLD.Visible = False '初期ログインユーザタブ　ユーザヘッダ2の一覧
                        End If

                    End If
                End If
            ' Guarded by TabUser2 and PanalMain2. Only the length test reads cmbLoginUserNM2; the
            ' rest of the body does exactly what the cmbLoginUserNM branch does, reading
            ' cmbLoginUserNM.
            Case cmbLoginUserNM2.Id
                '初期化ログインユーザタブでコンポート「ユーザの」を選択しました時
                If Not Me.TabUser2.CanFocus Then
                ElseIf Not Me.PanalMain2.Enabled Then
                Else
                    If Me.cmbLoginUserNM2.Value.ToString.Length > 0 Then
                        btnRecover.Enabled = True
                        If gInstallMode = 1 Then
                            btnRecover.Enabled = False
                        End If

                        Me.PanelShow.Enabled = True
                        Me.PanalMain.Enabled = False

                        Me.PanelShow2.Enabled = True
                        Me.PanalMain2.Enabled = False

                        Me.btnDelete.Enabled = True
                        Me.btnLogin.Enabled = True

                        Me.txtLoginUserNM.Text = Me.cmbLoginUserNM.Text

                        '申請運賃コード
                        Dim dtMemberfar As DataTable = Me.service.GetMemberFarDicDataByLoginUserID(SystemContext.ComMemberID, SystemContext.ComPcID, ControlComGetter(cmbLoginUserNM))

                        If dtMemberfar.Rows.Count > 0 Then
                            Dim row As DataRow = dtMemberfar.Rows(0)
                            ForMotCodeCombo.SelectedValue = row("far_mot_cd").ToString

                        Else

                            ForMotCodeCombo.SelectedValue = ""

                        End If
                        '初期ログインユーザタブ　ユーザヘッダの一覧みを表示する
                        InitializeMBLSDGrid(ControlComGetter(cmbLoginUserNM))

                        '初期ログインユーザタブ　ユーザヘッダ2の一覧みを表示する
                        InitializeMHPLDGrid(ControlComGetter(cmbLoginUserNM))

                        '初期ログインユーザタブ　ユーザY・M文字列の一覧みを表示する
                        InitializeMemberLinDic(ControlComGetter(cmbLoginUserNM))

                        If InitializeMBLSDGrid(ControlComGetter(cmbLoginUserNM)) And InitializeMHPLDGrid(ControlComGetter(cmbLoginUserNM)) Then
                            '初期ログインユーザタブ　ユーザヘッダとユーザヘッダの２つ一覧表示が表示している場合
                            'ユーザヘッダが下の明細だけ表示し
                            Me.grpHead.Visible = False

                        ElseIf InitializeMBLSDGrid(ControlComGetter(cmbLoginUserNM)) And Not InitializeMHPLDGrid(ControlComGetter(cmbLoginUserNM)) Then
                            '初期ログインユーザタブ　ユーザヘッダが表示している、
                            '初期ログインユーザタブ　ユーザヘッダ2一覧が表示に必要なデーターでない場合
                            '初期ログインユーザタブ　ユーザヘッダ2一覧は下の明細だけ表示し
                            Me.lblMBLSDTitle.Visible = False '初期ログインユーザタブ　ユーザヘッダのタイトル
                            Me.frgMBLSD.Visible = False '初期ログインユーザタブ　ユーザヘッダの一覧

                        ElseIf Not InitializeMBLSDGrid(ControlComGetter(cmbLoginUserNM)) And InitializeMHPLDGrid(ControlComGetter(cmbLoginUserNM)) Then
                            '初期ログインユーザタブ　ユーザヘッダ2が表示している、
                            '初期ログインユーザタブ　ユーザヘッダ　一覧が表示に必要なデーターでない場合
                            '初期ログインユーザタブ　ユーザヘッダ　一覧は下の明細だけ表示し
                            Me.lblMHPLDTitle.Visible = False '初期ログインユーザタブ　ユーザヘッダ2のタイトル
                            Me.frgMHPLD.Visible = False '初期ログインユーザタブ　ユーザヘッダ2の一覧

                        End If
                    End If
                End If
            ' Runs only while TabPassword can focus and PanelPsw is visible. The group is asked
            ' again whether it has a password; with none, the method returns True. No Trim is
            ' applied, so spaces count as input, unlike the name fields.
            Case txtPswBefore.Id 'パスワード(変更前）
                'タブが連続して異動するため、パスワードのタブに入るとき、パスワードの値が有効か検査
                If Not TabPassword.CanFocus Then
                Else
                    'タブパスワードを選択しました時
                    If Not PanelPsw.Visible Then 'panelPasswordは非表示の時この処理を行わない
                    Else
                        'panelPasswordは表示の時この処理を実行
                        If Me.service.IsGroupPassExist(ControlComGetter(cmbGroupNM)) Then
                            If txtPswBefore.Text = String.Empty Then
                                Dim id As String = "E0742019001"
                                Dim args() As String = New String() {"パスワード(変更前)"}
                                MessageBox.Show(jp.pelrora.LabelPrintClient.Z01I01V01.Utility.MessageManger.GetMessage(id, args), "エラー", _
                                        MessageBoxButtons.OK, MessageBoxIcon.Error)
                                Return False
                            End If
                        Else
                            Return True
                        End If
                    End If
                End If
            ' The new password is required only when PanelPsw is visible and a group id is shown
            ' in lblGrpId; no Trim is applied.
            Case txtPswNew.Id 'パスワード(新規変更)
                'タブが連続して異動するため、パスワードのタブに入るとき、パスワードの値が有効か検査
                If Not TabPassword.CanFocus Then
                Else
                    If Not PanelPsw.Visible Then
                    ElseIf Me.lblGrpId.Text = String.Empty Then
                    ElseIf txtPswNew.Text = String.Empty Then
                        Dim id As String = "E0742019001"
                        Dim args() As String = New String() {"パスワード(新規変更)"}
                        MessageBox.Show(jp.pelrora.LabelPrintClient.Z01I01V01.Utility.MessageManger.GetMessage(id, args), "エラー", _
                                MessageBoxButtons.OK, MessageBoxIcon.Error)
                        Return False
                    End If
                End If
            ' Same rule as the new password, applied to the confirmation field.
            Case txtPswConfirm.Id 'パスワード(確認用)
                'タブが連続して異動するため、パスワードのタブに入るとき、パスワードの値が有効か検査
                If Not TabPassword.CanFocus Then
                Else
                    If Not PanelPsw.Visible Then
                    ElseIf Me.lblGrpId.Text = String.Empty Then
                    ElseIf txtPswConfirm.Text = String.Empty Then
                        Dim id As String = "E0742019001"
                        Dim args() As String = New String() {"パスワード(確認用)"}
                        MessageBox.Show(jp.pelrora.LabelPrintClient.Z01I01V01.Utility.MessageManger.GetMessage(id, args), "エラー", _
                                MessageBoxButtons.OK, MessageBoxIcon.Error)
                        Return False
                    End If
                End If
        End Select


        ' Reached when the field passed its check, its tab could not focus, or its Id is not
        ' handled above.
        Return True
    End Function

    ''' <summary>
    ''' Opens FrmAddUser with the member and PC ids and the password cache. On OK with a non-Nothing
    ''' LOGIN_USER_ID, a row is added to flexUser's table unless that id is already listed, and the
    ''' user is recorded as "Add".
    ''' </summary>
    Private Sub btnUserADD_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnUserADD.Click
        'ユーザー追加
        Dim f As New FrmAddUser(SystemContext.ComMemberID, SystemContext.ComPcID, _dicPasswordSet)
        Dim UserDt As DataTable = flexUser.DataSource
        f.ShowDialog()
        If f.DialogResult = Windows.Forms.DialogResult.OK Then
            Dim user As FrmAddUser.USER_DATA = f.UserData
            If Not user.LOGIN_USER_ID Is Nothing Then
                'flexUserに追加する
                Dim dr As DataRow = UserDt.NewRow
                ' Single quotes are doubled so the id stays a valid Select literal, e.g. ab'c
                ' becomes 'ab''c'. The new row is created before the test but added only when no
                ' row matches.
                If UserDt.Select("login_user_id = '" & user.LOGIN_USER_ID.Replace("'", "''") & "'").Length = 0 Then '登録されていないデータで、
                    dr("com_member_id") = user.COM_MEMBER_ID
                    dr("com_pc_id") = user.COM_PC_ID
                    dr("login_group_id") = user.LOGIN_GROUP_ID
                    dr("login_user_id") = user.LOGIN_USER_ID
                    dr("login_user_name") = user.LOGIN_USER_NAME
                    dr("unchin_block_id") = user.UNCHIN_BLOCK_ID
                    dr("login_group_id") = user.LOGIN_GROUP_ID
                    dr("del_kbn") = user.DEL_KBN
                    dr("toroku_ymd") = user.TOROKU_YMD
                    dr("koshin_ymd") = user.KOSHIN_YMD
                    dr("koshin_login_group_id") = user.KOSHIN_LOGIN_GROUP_ID
                    dr("koshin_login_user_id") = user.KOSHIN_LOGIN_USER_ID
                    UserDt.Rows.Add(dr)
                End If
                ' The pending change is recorded even when the row was already in the grid. The
                ' last action wins: deleting and then re-adding an id leaves "Add" with the new
                ' data.
                If _dicValues.ContainsKey(user.LOGIN_USER_ID) Then
                    _dicValues(user.LOGIN_USER_ID) = "Add"
                    dicUserInfo(user.LOGIN_USER_ID) = user
                Else
                    _dicValues.Add(user.LOGIN_USER_ID, "Add")
                    dicUserInfo.Add(user.LOGIN_USER_ID, user)

                End If
            End If
        End If

    End Sub

    ''' <summary>
    ''' Walks rows from the last down to 1 so removing a row does not shift the indexes still to be
    ''' visited; index 0 is not visited.
    ''' </summary>
    Private Sub btnUserDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnUserDelete.Click
        'flexUserの選択した行を削除したい
        Dim UserDt As DataTable = flexUser.DataSource

        Dim dr As DataRow = Nothing
        For intRow As Integer = flexUser.Rows.Count - 1 To 1 Step -1
            'flexUser内の削除にチェックしている
            If CType(flexUser(intRow, "削除"), Boolean) Then
                'UserDtから削除する
                dr = CType(flexUser.Rows(intRow).DataSource, System.Data.DataRowView).Row
                ' Each checked row is marked "Del" and a USER_DATA snapshot is stored. The
                ' snapshot is taken before Remove, while the row can still be read.
                If _dicValues.ContainsKey(dr("login_user_id").ToString) Then
                    _dicValues(dr("login_user_id").ToString) = "Del"
                    dicUserInfo(dr("login_user_id").ToString) = GetUserInfo(dr)
                Else
                    _dicValues.Add(dr("login_user_id").ToString, "Del")
                    dicUserInfo.Add(dr("login_user_id").ToString, GetUserInfo(dr))
                End If
                UserDt.Rows.Remove(dr)
            End If
        Next
    End Sub

    ''' <summary>
    ''' Copies the row into a USER_DATA through DBHelper: GetString for ids, names and flags, and
    ''' GetDateTime for the two date columns. It mirrors the fields set in btnUserADD_Click, so
    ''' deleted users are stored in the same form as added ones.
    ''' </summary>
    Private Function GetUserInfo(ByVal dr As DataRow) As FrmAddUser.USER_DATA
        Dim user As New FrmAddUser.USER_DATA
        user.COM_MEMBER_ID = DBHelper.GetString(dr("com_member_id"))
        user.COM_PC_ID = DBHelper.GetString(dr("com_pc_id"))
        user.LOGIN_USER_ID = DBHelper.GetString(dr("login_user_id"))
        user.LOGIN_USER_NAME = DBHelper.GetString(dr("login_user_name"))
        user.UNCHIN_BLOCK_ID = DBHelper.GetString(dr("unchin_block_id"))
        user.LOGIN_GROUP_ID = DBHelper.GetString(dr("login_group_id"))
        user.DEL_KBN = DBHelper.GetString(dr("del_kbn"))
        user.TOROKU_YMD = DBHelper.GetDateTime(dr("toroku_ymd"))
        user.KOSHIN_YMD = DBHelper.GetDateTime(dr("koshin_ymd"))
        user.KOSHIN_LOGIN_GROUP_ID = DBHelper.GetString(dr("koshin_login_group_id"))
        user.KOSHIN_LOGIN_USER_ID = DBHelper.GetString(dr("koshin_login_user_id"))
        Return user
    End Function

    ''' <summary>
    ''' Requires a user selected in cmbLoginUserNM; a null SelectedValue becomes empty and shows an
    ''' error. Otherwise FrmConvenience opens modally for that user in gLoginGroupId, and this form
    ''' is shown again after it closes.
    ''' </summary>
    Private Sub btnConvenience_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnConvenience.Click
        Dim clickedFunctionButton As FunctionButton = sender

        Dim ymlId As String = Core.ReplaceNullValueAsString(cmbLoginUserNM.SelectedValue, String.Empty)

        If ymlId = String.Empty Then
            '会員ログインユーザー番号を指定してください。
            MessageBox.Show(MessageManger.GetMessage("E0742019019"), "エラー")
            Return
        End If

        Dim f As FrmConvenience = New FrmConvenience(SystemContext.ComMemberID, SystemContext.ComPcID, gLoginGroupId, ymlId)
        f.ShowDialog()
        Me.Show()
    End Sub

    ''' <summary>
    ''' Same rule as the convenience button: a user must be selected in cmbLoginUserNM, then
    ''' FrmIttaigata opens modally for that user.
    ''' </summary>
    Private Sub btnIttaigata_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnIttaigata.Click
        Dim clickedFunctionButton As FunctionButton = sender

        Dim ymlId As String = Core.ReplaceNullValueAsString(cmbLoginUserNM.SelectedValue, String.Empty)

        If ymlId = String.Empty Then
            '会員ログインユーザー番号を指定してください。
            MessageBox.Show(MessageManger.GetMessage("E0742019019"), "エラー")
            Return
        End If

        Dim frmIttaigata As FrmIttaigata = New FrmIttaigata(SystemContext.ComMemberID, SystemContext.ComPcID, gLoginGroupId, ymlId)
        frmIttaigata.ShowDialog()
        Me.Show()
    End Sub


#End Region

    ''' <summary>
    ''' When a user tab can focus, the user page is refreshed. When the group tab can focus, pending
    ''' user changes are discarded and the group tab is reset. Either way recover ends disabled.
    ''' </summary>
    Private Sub btnRecover_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRecover.Click

        If TabUser.CanFocus Or TabUser2.CanFocus Then

            RefreshUserPage()

        ElseIf TabGroup.CanFocus Then
            '1元に戻す　（グループタブのレコヘッダのみ）
            '2flexGrid内容を初期化する
            _dicValues.Clear()
            ' Clearing both dictionaries drops every unsaved "Add"/"Del" entry along with its user
            ' data.
            dicUserInfo.Clear()
            panelGroupBottom.Enabled = False
            ' Re-enabling panelGroupTop lets the cmbGroupNM check in CheckItem run again.
            panelGroupTop.Enabled = True
            Me.InitializeCmb_GoodsCustomerReport("")

            '3flexGrid　default
            InitializeUserGrid() 'User

            '4grpidの値は初期化gループコンポートcmbGroupNMの値に含みない時、cmbGroupNMsのドロップダウンリストのdfualtグループへセット
            EventKilled = True
            ' The combo goes back to the logged-in group while EventKilled is True, and the flag
            ' is reset right after the assignment.
            cmbGroupNM.SelectedValue = SystemContext.LoginGroupID
            EventKilled = False
            cmbGroupNM.SetFocus()
            txtGroupNM.Text = ""

            btnLogin.Enabled = False
            btnDelete.Enabled = False
            lblGrpId.Text = ""
            PanelPsw.Visible = False
            ' Status "0" matches the hidden password panel, as in the no-password branch of
            ' CheckItem.
            PasswordStatusCombo.SelectedValue = "0"

            ' All three password fields are emptied so no text carries over to the next group.
            txtPswBefore.Value = ""
            txtPswConfirm.Value = ""
            txtPswNew.Value = ""

        End If
        ' Recover is disabled on every path, including when no tab can focus.
        btnRecover.Enabled = False
    End Sub

End Class
