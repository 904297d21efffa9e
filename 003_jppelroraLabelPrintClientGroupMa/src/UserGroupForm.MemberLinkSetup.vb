' Loads one login user's linkage settings into this form's controls and decides whether that user
' may be deleted. It also fills the customer, goods and record usage combos for a login group and
' switches the form between adding a new group and editing an existing one. InitializeMemberLinDic
' sets the form-level IsDeleteUser and gLoginGroupId, and later steps in the same method read
' gLoginGroupId back. The three usage combos are bound to the master list before
' InitializeCmb_GoodsCustomerReport picks their values, so SelectedValue can match an item in the
' list.
Imports System.Text
Imports jp.pelrora.LabelPrintClient.Z01I01V01
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Configuration
Imports jp.pelrora.LabelPrintClient.S07P01V01
Imports C1.Win.C1FlexGrid
Imports jp.pelrora.LabelPrintClient.M25P01V01
Imports Byd.Connection

Partial Public Class UserGroupForm
    Inherits Z01I01V01.Forms.BaseSubForm


    '170118 初期取得したMail情報が削除可能な状態にあるかを示すフラグ　ADD START
    '170118 初期取得したMail情報が削除可能な状態にあるかを示すフラグ　ADD END

    Private Sub InitializeMemberLinDic(ByVal strLoginUserID As String)
        Dim dtbMemberLinDic As New DataTable
        Dim strValueGet As String = String.Empty
        ' The record is looked up by company member, PC and login user. Every control below is set
        ' either from the first row or, when no row comes back, from fixed defaults.
        dtbMemberLinDic = service.GetMemberLinDic(SystemContext.ComMemberID, SystemContext.ComPcID, strLoginUserID)

        ' 初期状態としては削除可能な状態とする。
        IsDeleteUser = True


        '表示データ
        If dtbMemberLinDic.Rows.Count > 0 Then
            ' Only the first row is read; any further rows are ignored.
            Dim drLinMemberDic = dtbMemberLinDic.Rows(0)

            'Ｅメール
            txtMail.Text = Utility.Core.ReplaceNullValueAsString(drLinMemberDic.Item("e_mail"), String.Empty)

            '枝番連携可否区分
            cmbSitenRenKahiKen.SelectedValue = Utility.Core.ReplaceNullValueAsString(drLinMemberDic.Item("siten_ren_kahi_kbn"), String.Empty)

            '小出力可否区分
            cmbSynPrintKahiKen.SelectedValue = Utility.Core.ReplaceNullValueAsString(drLinMemberDic.Item("syu_print_kahi_kbn"), String.Empty)

            ' These labels copy the combos' display text, so they must come after the two
            ' SelectedValue assignments above; otherwise they would show the previous selection.
            lblSitenRenKahiKenValue.Text = cmbSitenRenKahiKen.Text
            lblSynPrintKahiKenValue.Text = cmbSynPrintKahiKen.Text

            '170118 削除可能かを判定する機能　ADD START
            Dim modelM25P01V01 As New EntT070MemberHndlngPlcLnkageDic
            ' The result is combined with the record's own flags below; either one alone is enough
            ' to lock the user.
            Dim isSakiUser As Boolean = modelM25P01V01.CheckSakiUser(SystemContext.ComMemberID, SystemContext.ComPcID, strLoginUserID)
            '枝番連携可否区分とコンビニ連携区分がゼロでない場合、もしくは他データ連携が登録されている場合削除はできない。
            If (Utility.Core.ReplaceNullValueAsString(drLinMemberDic.Item("siten_ren_kahi_kbn"), String.Empty).Equals("1") OrElse _
                Utility.Core.ReplaceNullValueAsString(drLinMemberDic.Item("siten_ren_kahi_kbn"), String.Empty).Equals("2") OrElse _
                Utility.Core.ReplaceNullValueAsString(drLinMemberDic.Item("syu_print_kahi_kbn"), String.Empty).Equals("1")) _
                OrElse isSakiUser Then

                ' Locked path. For example, siten_ren_kahi_kbn "2" locks the name, the combo and
                ' Delete even when isSakiUser is False. Only "0" or empty for both flags, with
                ' isSakiUser False, leaves them enabled.
                txtLoginUserNM.Enabled = False
                ForMotCodeCombo.Enabled = False
                btnDelete.Enabled = False
                ' Other code on this form reads IsDeleteUser, so it must always agree with
                ' btnDelete.Enabled.
                IsDeleteUser = False
            Else
                txtLoginUserNM.Enabled = True
                ForMotCodeCombo.Enabled = True
                btnDelete.Enabled = True
                IsDeleteUser = True
            End If
            '170118 削除可能かを判定する機能　ADD END
            'グループ必須
            gLoginGroupId = Utility.Core.ReplaceNullValueAsString(drLinMemberDic.Item("login_group_id"), "")
            '配達通知メール
            strValueGet = Utility.Core.ReplaceNullValueAsString(drLinMemberDic.Item("haitatsumail_kbn"), "0")
            ' A null column becomes "0", so only an exact "1" selects the first radio of each
            ' pair. Null, "0" or any other code selects the second. The pairs below follow the
            ' same rule.
            If strValueGet = "1" Then
                rdoSouSin01.Checked = True
            Else
                rdoSouSin02.Checked = True
            End If
            '再配達通知メール
            strValueGet = Utility.Core.ReplaceNullValueAsString(drLinMemberDic.Item("saihaitatsumail_kbn"), "0")
            If strValueGet = "1" Then
                rdoSouSin03.Checked = True
            Else
                rdoSouSin04.Checked = True
            End If
            '配達完了通知メール
            strValueGet = Utility.Core.ReplaceNullValueAsString(drLinMemberDic.Item("haitatsukanryo_mail_kbn"), "0")
            If strValueGet = "1" Then
                rdoSouSin05.Checked = True
            Else
                rdoSouSin06.Checked = True
            End If
            '局留通知メール
            strValueGet = Utility.Core.ReplaceNullValueAsString(drLinMemberDic.Item("kyokudome_mail_kbn"), "0")
            If strValueGet = "1" Then
                rdoSouSin07.Checked = True
            Else
                rdoSouSin08.Checked = True
            End If
            ''ゆうパック料金計算区分
            strValueGet = Utility.Core.ReplaceNullValueAsString(drLinMemberDic.Item("yupack_unchin_calc_kbn"), "0")
            If strValueGet = "1" Then
                rdoRyouKin01.Checked = True
            Else
                rdoRyouKin02.Checked = True
            End If
            ''郵便物料金計算区分
            strValueGet = Utility.Core.ReplaceNullValueAsString(drLinMemberDic.Item("yubin_unchin_calc_kbn"), "0")
            If strValueGet = "1" Then
                rdoRyouKin03.Checked = True
            Else
                rdoRyouKin04.Checked = True
            End If
            ''coインスト管理情報
            '「構内差出票」プリント区分
            strValueGet = Utility.Core.ReplaceNullValueAsString(drLinMemberDic.Item("kounou_sashidashihyo_prt_kbn"), "0")
            If strValueGet = "1" Then
                rdoInsatu01.Checked = True
            Else
                rdoInsatu02.Checked = True
            End If
            '「別納」差出票プリント区分
            strValueGet = Utility.Core.ReplaceNullValueAsString(drLinMemberDic.Item("betsunou_sashidashihyo_prt_kbn"), "0")
            If strValueGet = "1" Then
                rdoInsatu03.Checked = True
            Else
                rdoInsatu04.Checked = True
            End If
            ''WEB認証情報 
            rdoInsatu04.Checked = True
            'WebUser Id
            strValueGet = Utility.Core.ReplaceNullValueAsString(drLinMemberDic.Item("web_user_id"), "").Trim

            ' The Trim above strips padding from fixed-width columns before the value reaches the
            ' text box.
            txtWebUserId.Text = strValueGet
            'Webパスワード
            strValueGet = Utility.Core.ReplaceNullValueAsString(drLinMemberDic.Item("web_password"), "").Trim
            txtWebPassword.Text = strValueGet

            strValueGet = Utility.Core.ReplaceNullValueAsString(drLinMemberDic.Item("WebSyuka_kokyaku_key_cd"), "").Trim
            ' When the key is empty, no lookup runs, and txtKoKyakuData and both name labels keep
            ' whatever they showed before.
            If Not strValueGet = String.Empty Then
                Dim tDT As DataTable = Nothing
                tDT = Entity.CustomerMaster.GetKokyakuDataByID(strValueGet, strLoginUserID, gLoginGroupId, "1", Nothing)
                ' This lookup, keyed by the signed-in user and group from SystemContext, supplies
                ' the table whose first row fills the two name labels.
                tDT = Entity.CustomerMaster.GetKokyakuDataByID(strValueGet, SystemContext.LoginUserID, SystemContext.LoginGroupID, "3", Nothing)
                txtKoKyakuData.Text = strValueGet
                ' When no customer row is found, the key is still shown but the name labels are
                ' left unchanged.
                If tDT.Rows.Count > 0 Then
                    lblKoKyakuData1.Text = Utility.Core.ReplaceNullValueAsString(tDT.Rows(0).Item("kokyaku1_nm"), "")
                    lblKoKyakuData2.Text = Utility.Core.ReplaceNullValueAsString(tDT.Rows(0).Item("kokyaku2_nm"), "")
                End If
            End If

            Dim tDTbReturn As New DataTable
            ' Setting keyed by the group read above. When it returns no rows, the ship-type
            ' radios, the checkbox and the shop name keep their earlier state.
            tDTbReturn = service.GetPodStg(SystemContext.ComMemberID, SystemContext.ComPcID, gLoginGroupId, strLoginUserID)
            Dim kbn As String = ""
            Dim shop_kbn As String = ""
            If tDTbReturn.Rows.Count > 0 Then
                kbn = DBHelper.GetString(tDTbReturn.Rows(0).Item("hasso_kbn"))
                shop_kbn = DBHelper.GetString(tDTbReturn.Rows(0).Item("another_shop_kbn"))
                If kbn = "1" Then
                    rdoHassoKbn1.Checked = True
                Else
                    rdoHassoKbn2.Checked = True
                End If

                If shop_kbn = "1" Then
                    chkAnotherShopKbn.Checked = True
                Else
                    chkAnotherShopKbn.Checked = False
                End If

                ' The shop name is filled only while the checkbox is ticked; when it is unticked,
                ' txtAnotherShopNm is not cleared here.
                If chkAnotherShopKbn.Checked = True Then
                    txtAnotherShopNm.Text = DBHelper.GetString(tDTbReturn.Rows(0).Item("another_shop_nm"))
                End If

            End If

            '追跡番号取込可否区分
            If SystemContext.MemberDic.NumWthYuhMalUtlPbyFlg.Equals("1") Then 'MST_MBRのnum_wth_yuh_mal_utl_pby_flg　99.使用しないの場合、画面上非表示とする。
                ' Only when the member-level flag is "1" is the stored value shown and the combo
                ' left editable. Otherwise it is forced to "0" and disabled.
                cmbTsuisekiNoTorikomi.SelectedValue = Utility.Core.ReplaceNullValueAsString(drLinMemberDic.Item("tsuiseki_no_torikomi_flg"), "").Trim
                cmbTsuisekiNoTorikomi.Enabled = True ' ADD 20170816
            Else
                cmbTsuisekiNoTorikomi.SelectedValue = "0"
                cmbTsuisekiNoTorikomi.Enabled = False ' ADD 20170816
            End If

            '2019.10.30  追跡番号を指定枠として取込 
            If ShiteiWaku_Flg Then
                ' In this mode the LINE radios still reflect the record (null counts as "1"), but
                ' the group box is always locked.
                strValueGet = Utility.Core.ReplaceNullValueAsString(drLinMemberDic.Item("LINE_information_kbn"), "1")
                ''データList参照区分
                If strValueGet = "1" Then
                    rdoLine01.Checked = True
                Else
                    rdoLine02.Checked = True
                End If

                GroupBox14.Enabled = False
            Else
                ' This reads the value just set on cmbTsuisekiNoTorikomi, so it must stay after
                ' that block. A "1" there forces rdoLine02 and locks the group box.
                If Utility.Core.ReplaceNullValueAsString(cmbTsuisekiNoTorikomi.SelectedValue, "").Equals("1") Then
                    rdoLine02.Checked = True
                    GroupBox14.Enabled = False
                Else
                    GroupBox14.Enabled = True
                    ''LINE情報出力区分を追加する。
                    strValueGet = Utility.Core.ReplaceNullValueAsString(drLinMemberDic.Item("LINE_information_kbn"), "1")
                    ''データList参照区分
                    If strValueGet = "1" Then
                        rdoLine01.Checked = True
                    Else
                        rdoLine02.Checked = True
                    End If
                End If
            End If
            ''IF（Ａメールアドレス)にれコードがない場合デフォルト表示する。
        Else
            ' No record: every control gets its default. IsDeleteUser stays True, and neither the
            ' lock controls nor gLoginGroupId are touched in this branch.
            txtMail.Text = String.Empty
            cmbSitenRenKahiKen.SelectedValue = "0"
            cmbSynPrintKahiKen.SelectedValue = "0"

            '配達通知メール(T070_cli_mst)
            rdoSouSin02.Checked = True
            '再配達通知メール
            rdoSouSin04.Checked = True
            '配達完了通知メール
            rdoSouSin06.Checked = True
            '局留通知メール
            rdoSouSin08.Checked = True
            'ゆうパック料金計算区分
            rdoRyouKin02.Checked = True
            '郵便物料金計算区分
            rdoRyouKin04.Checked = True

            'with coインスト管理情報
            '「構内差出票」プリント区分
            rdoInsatu02.Checked = True
            '「別納」差出票プリント区分
            rdoInsatu04.Checked = True

            'LINE情報出力区分を追加する。
            rdoLine01.Checked = True

            'with WEB認証情報

            ' WebUser Id
            txtWebUserId.Text = String.Empty
            'Webパスワード
            txtWebPassword.Text = String.Empty
            'WEB出荷用顧客データ
            txtKoKyakuData.Text = String.Empty

            ' Defaults here are the first ship-type radio and no other-shop entry.
            rdoHassoKbn1.Checked = True

            chkAnotherShopKbn.Checked = False
            txtAnotherShopNm.Text = String.Empty

            '追跡番号取込可否区分
            If SystemContext.MemberDic.NumWthYuhMalUtlPbyFlg.Equals("1") Then 'MST_MBRのnum_wth_yuh_mal_utl_pby_flg　99.使用しないの場合、画面上非表示とする。
                cmbTsuisekiNoTorikomi.SelectedValue = "0"
                cmbTsuisekiNoTorikomi.Enabled = True ' ADD 20170816
            Else
                cmbTsuisekiNoTorikomi.SelectedValue = "0"
                cmbTsuisekiNoTorikomi.Enabled = False ' ADD 20170816
            End If
        End If

        Return
    End Sub
    ''' <summary>
    ''' Sets the three usage combos from use_kbn, reading a separate record for each kind code: "1"
    ''' customer, "2" goods, "3" record. Each returned row is read directly, so a row must exist for
    ''' every kind. The Length check means Nothing is not accepted.
    ''' </summary>
    Private Sub InitializeCmb_GoodsCustomerReport(ByVal strLoginGroupID As String)
        Dim tDR_customer As DataRow = Nothing
        Dim tDR_goods As DataRow = Nothing
        Dim tDR_record As DataRow = Nothing
        If strLoginGroupID.Length > 0 Then
            'origin
            tDR_customer = service.FindByPrimaryKey(SystemContext.ComMemberID, SystemContext.ComPcID, strLoginGroupID, "1")
            ' The combos must already be bound to their lists (see initialCustomGoodsRecord) for
            ' these values to select an item.
            cmbCustomer.SelectedValue = Utility.Core.ReplaceNullValueAsString(tDR_customer.Item("use_kbn"), String.Empty)
            tDR_goods = service.FindByPrimaryKey(SystemContext.ComMemberID, SystemContext.ComPcID, strLoginGroupID, "2")
            cmbGoods.SelectedValue = Utility.Core.ReplaceNullValueAsString(tDR_goods.Item("use_kbn"), String.Empty)
            tDR_record = service.FindByPrimaryKey(SystemContext.ComMemberID, SystemContext.ComPcID, strLoginGroupID, "3")
            cmbRecord.SelectedValue = Utility.Core.ReplaceNullValueAsString(tDR_record.Item("use_kbn"), String.Empty)

        Else
            'reset
            cmbCustomer.SelectedValue = ""
            ' An empty group id clears the selection of all three combos.
            cmbGoods.SelectedValue = ""
            cmbRecord.SelectedValue = ""
        End If
    End Sub
    ''' <summary>
    ''' Reads a control's value as a string by exact runtime type. Because GetType.Equals is used, a
    ''' subclass of these types matches no branch and yields String.Empty.
    ''' </summary>
    Private Function ControlComGetter(ByVal control As Z01I01V01.Controls.IControlEx) As String
        If control.GetType.Equals(GetType(Z01I01V01.Controls.EditText)) Then
            Return CType(control, Z01I01V01.Controls.EditText).Text
        ElseIf control.GetType.Equals(GetType(Z01I01V01.Controls.EditNumber)) Then
            Return CType(control, Z01I01V01.Controls.EditNumber).Text
        ElseIf control.GetType.Equals(GetType(Z01I01V01.Controls.EditDate)) Then
            Return CType(control, Z01I01V01.Controls.EditDate).Text
        ElseIf control.GetType.Equals(GetType(Z01I01V01.Controls.DropDown)) Then
            ' A DropDown with nothing selected gives "" instead of throwing on ToString.
            If CType(control, Z01I01V01.Controls.DropDown).SelectedValue Is Nothing Then
                Return ""
            End If
            Return CType(control, Z01I01V01.Controls.DropDown).SelectedValue.ToString()
        ElseIf control.GetType.Equals(GetType(Z01I01V01.Controls.CheckBoxEx)) Then
            ' Check boxes map to the "1"/"0" codes used elsewhere for flags.
            If CType(control, Z01I01V01.Controls.CheckBoxEx).Checked = True Then
                Return "1"
            Else
                Return "0"
            End If
        End If
        Return String.Empty
    End Function
    ''' <summary>
    ''' 新規を追加GRPを実行する。
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    ''' <history >
    ''' 2014/08/05 他データ連携機能追加対応
    ''' </history >
    Private Sub btnInsertGroup_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnInsertGroup.Click
        ' Enters new-group mode: group selection is locked, the edit panel opens, and the linkage,
        ' usage combos and user grid are reset before the blank name is entered.
        Dim tDTbReturn_prefectures As DataTable = Nothing
        Dim tDTbReturn_reports As DataTable = Nothing
        btnRecover.Enabled = True
        panelGroupTop.Enabled = False
        panelGroupBottom.Enabled = True
        txtGroupNM.SetFocus()
        InitializeGrpLinMst()
        ' Passing "" takes the reset branch, clearing all three usage combos.
        InitializeCmb_GoodsCustomerReport("")
        InitializeUserGrid()

        cmbGroupNM.Value = ""
        txtGroupNM.Text = ""
        btnLogin.Enabled = True
        btnRecover.Enabled = True
        ' Each combo gets its own table from service.getSigStgMst("7"), with code_no as value and
        ' constant01 as text.
        cmbCustomer.ValueMember = "code_no"
        cmbCustomer.DisplayMember = "constant01"
        tDTbReturn_prefectures = service.getSigStgMst("7")
        cmbCustomer.DataSource = tDTbReturn_prefectures
        cmbRecord.ValueMember = "code_no"
        cmbRecord.DisplayMember = "constant01"
        tDTbReturn_reports = service.getSigStgMst("7")
        cmbRecord.DataSource = tDTbReturn_reports
        cmbGoods.ValueMember = "code_no"
        cmbGoods.DisplayMember = "constant01"
        Dim tDTbReturn_goods As DataTable = Nothing
        tDTbReturn_goods = service.getSigStgMst("7")
        cmbGoods.DataSource = tDTbReturn_goods
    End Sub
    ''' <summary>
    ''' Binds the three usage combos to master kind "7" without changing any other control; callers
    ''' then set the selections.
    ''' </summary>
    Private Sub initialCustomGoodsRecord()
        Dim tDTbReturn_prefectures As DataTable = Nothing
        Dim tDTbReturn_reports As DataTable = Nothing
        cmbCustomer.ValueMember = "code_no"
        cmbCustomer.DisplayMember = "constant01"
        tDTbReturn_prefectures = service.getSigStgMst("7")
        cmbCustomer.DataSource = tDTbReturn_prefectures
        cmbRecord.ValueMember = "code_no"
        cmbRecord.DisplayMember = "constant01"
        tDTbReturn_reports = service.getSigStgMst("7")
        cmbRecord.DataSource = tDTbReturn_reports
        cmbGoods.ValueMember = "code_no"
        cmbGoods.DisplayMember = "constant01"
        Dim tDTbReturn_goods As DataTable = Nothing
        tDTbReturn_goods = service.getSigStgMst("7")
        cmbGoods.DataSource = tDTbReturn_goods
    End Sub
    ''' <summary>
    ''' Enters edit mode for the group picked in cmbGroupNM. The group's key comes from
    ''' ControlComGetter, so if cmbGroupNM matches none of its types, the key is "" and the usage
    ''' combos are reset.
    ''' </summary>
    Private Sub initialGrpAfterPsw()
        panelGroupBottom.Enabled = True
        panelGroupTop.Enabled = False
        txtGroupNM.Text = cmbGroupNM.Text

        ' Loads the user grid for the selected group; the empty argument and "Group" are passed
        ' through as given.
        flexUser.DataSource = service.GetUsrLinMst(SystemContext.ComMemberID, SystemContext.ComPcID, ControlComGetter(cmbGroupNM), "", "Group")

        btnDelete.Enabled = True
        btnLogin.Enabled = True
        ' Binding must run before the next call; otherwise the values it sets have no items to
        ' match.
        initialCustomGoodsRecord()
        InitializeCmb_GoodsCustomerReport(ControlComGetter(cmbGroupNM))
    End Sub

End Class
