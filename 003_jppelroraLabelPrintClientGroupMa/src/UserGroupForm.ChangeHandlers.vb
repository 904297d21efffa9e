' Event handlers for a partial form class that keep dependent controls in step with the user's
' choices. When the issuer combo changes, the issuer's records are fetched through
' T070MemberFarPdtDic and BizCommon.GetDaibikiKbnStandardUser. Postal item types 1 to 5 are tried
' until one matches, and the result either fills the customer, acceptance and sender-office labels
' or clears them. Each branch ends with SetNouhinKbnChangeState so the other-shop name box follows
' its checkbox. The user and group combo handlers share the EventKilled flag, so mirroring one
' selection into the other cannot set off the opposite handler. Other handlers gate the migration
' checkbox, the fourth tab and the auto line-break group.
Imports jp.pelrora.LabelPrintClient.Z01I01V01
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Controls
Imports jp.pelrora.LabelPrintClient.M25P01V01.Logic
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Entity
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Logic
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Utility
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Configuration
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Biz

Partial Public Class UserGroupForm
    Inherits Z01I01V01.Forms.BaseSubForm

    '呼び出し元を指定するキー

    '親フォームから引き継いだGroupID

    '営業所Entity

#Region "Local Variable"

#End Region

#Region "Local Method"

    '閉じるボタンが押された時
    Private Sub Frm420107M27P01V01_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' A close with no result set, such as from the title bar, is reported as Cancel in install
        ' mode 1, so the caller never gets None.
        If gInstallMode = 1 And Me.DialogResult = Windows.Forms.DialogResult.None Then
            Me.DialogResult = Windows.Forms.DialogResult.Cancel
        End If
    End Sub

    '発行者
    Private Sub cmbForMotCd_SelectedValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ForMotCodeCombo.SelectedValueChanged
        ' An empty issuer clears every dependent label and unticks the other-shop checkbox before
        ' SetNouhinKbnChangeState, so the shop name box also ends up disabled and empty.
        If Me.ForMotCodeCombo.Value = String.Empty Then
            Me.GroupBox12.Enabled = False
            Me.lblCustomerName.Text = String.Empty
            Me.lblCustomerAddr.Text = String.Empty
            Me.lblCustomerNo.Text = String.Empty
            Me.lblAcceptNo.Text = String.Empty
            Me.lblAcceptName.Text = String.Empty
            Me.lblSashidashiten.Text = String.Empty
            Me.chkAnotherShopKbn.Value = False
            Call SetNouhinKbnChangeState()
        Else
            '初回件数取得時に取得したレコードを設定
            Dim selectRow As DataRow = Nothing

            '処理概要(エラー時表示用)を格納する変数
            Dim gyoumuNaiyou As String = String.Empty

            'コントロールの値取得
            Dim forDosJisCd As String = ControlComGetter(Me.ForMotCodeCombo)

            ' Becomes True only when one of the five postal item types matches; if it stays False,
            ' the clearing block after the loop runs.
            Dim result As Boolean = False


            Dim dtHyoujiTaishou As New DataTable
            ' The request header carries member, PC, login group and the selected login user; a
            ' null user selection becomes an empty string.
            Dim tmpT070DpcPlnTrxHer As New T070DpcPlnTrxHer.T070DpcPlnTrxData

            With tmpT070DpcPlnTrxHer.Head
                .com_member_id = SystemContext.ComMemberID
                .com_pc_id = SystemContext.ComPcID
                .login_group_id = gLoginGroupId
                .login_user_id = Utility.Core.ReplaceNullValueAsString(Me.cmbLoginUserNM.SelectedValue, String.Empty)
            End With

            Dim memberFarPdtDic As New T070MemberFarPdtDic
            ' The first lookup takes the header values, with empty-string fallbacks, plus the
            ' issuer code. Its first row supplies the company and office codes for the
            ' sender-office label.
            dtHyoujiTaishou = memberFarPdtDic.GetMemberFarPdtDicDataFar( _
                Utility.Core.ReplaceNullValueAsString(tmpT070DpcPlnTrxHer.Head.com_member_id, ""), _
                Utility.Core.ReplaceNullValueAsString(tmpT070DpcPlnTrxHer.Head.com_pc_id, ""), _
                Utility.Core.ReplaceNullValueAsString(tmpT070DpcPlnTrxHer.Head.login_user_id, ""), _
                forDosJisCd, _
                "" _
                )


            ' The sender label is set only when both this query and the T021 lookup return rows.
            ' Otherwise lblSashidashiten keeps its earlier text, because this branch never clears
            ' it.
            If dtHyoujiTaishou.Rows.Count > 0 Then
                Dim officeEntity As New T021Office
                Dim dtT021Office As DataTable = officeEntity.GetT021OfficeData(dtHyoujiTaishou.Rows(0)("fd_LbrCorCod").ToString, dtHyoujiTaishou.Rows(0)("fd_LbrOBsCod").ToString)
                If dtT021Office.Rows.Count > 0 Then
                    Me.lblSashidashiten.Text = Utility.Core.ReplaceNullValueAsString(dtT021Office.Rows(0)("OBsNme"), String.Empty)
                End If
            End If

            '--------------------------------
            '宛先情報
            '--------------------------------
            dtHyoujiTaishou = New DataTable

            'クリア
            tmpT070DpcPlnTrxHer.Head.daibiki_sbt = "1"


            '宛先分(1～5)
            result = False
            ' Each pass sets yubin_sbt to "1" through "5" in turn, with daibiki_sbt fixed at "1".
            ' The first type for which GetDaibikiKbnStandardUser returns True wins, and Exit For
            ' skips the rest. The code then reads Rows(0), so it relies on the table holding a row
            ' whenever True is returned.
            For counter As Integer = 1 To 5
                '郵便物種別区分
                tmpT070DpcPlnTrxHer.Head.yubin_sbt = counter.ToString
                '出力パターン判定処理
                If BizCommon.GetDaibikiKbnStandardUser(tmpT070DpcPlnTrxHer, forDosJisCd, selectRow, dtHyoujiTaishou, gyoumuNaiyou, BizCommon.GETKIND.Normal) Then

                    'T070のFAR発行者情報デフォルト郵便物種別が承認(2)であったら[T030]を参照する

                    '発行者情報のデフォルト出力設定(0:なし 1:料金後納 2:承認 3:別納 9:料金計器別納)
                    Dim fpd_LblPrtMemberPytMtdCodStr As String = dtHyoujiTaishou.Rows(0)("fpd_LblPrtMemberPytMtdCod").ToString
                    'T070のFAR発行者営業所コード等(由来は[T021])
                    Dim fpd_entCodStr As String = dtHyoujiTaishou.Rows(0)("fpd_ent_cod").ToString
                    ' These four codes feed the office-name lookup, the T030 lookup and the
                    ' hyphenated customer number below.
                    Dim fpd_besCodStr As String = dtHyoujiTaishou.Rows(0)("fpd_bes_cod").ToString
                    Dim fpd_dep001CodStr As String = dtHyoujiTaishou.Rows(0)("fpd_dep001_cod").ToString
                    Dim fpd_dep002CodStr As String = dtHyoujiTaishou.Rows(0)("fpd_dep002_cod").ToString
                    Dim fd_ShopCopCodStr As String = dtHyoujiTaishou.Rows(0)("fd_shop_cop_cd").ToString
                    Dim fd_ShopCodStr As String = dtHyoujiTaishou.Rows(0)("fd_shop_cd").ToString
                    '宛先情報に設定
                    '--------------------------------
                    'お客様情報
                    '--------------------------------
                    Me.lblCustomerName.Text = String.Empty
                    Me.lblCustomerAddr.Text = String.Empty
                    Dim dtOffice As DataTable
                    ' When the four codes joined together equal the all-zeros string, the office
                    ' lookup is skipped and the name and address labels stay empty.
                    If (fpd_entCodStr + fpd_besCodStr + fpd_dep001CodStr + fpd_dep002CodStr).Equals("00000000000000000000000000000000") = False Then
                        dtOffice = fnc.GetOfficeName(fpd_entCodStr, fpd_besCodStr, fpd_dep001CodStr, fpd_dep002CodStr)
                        If dtOffice.Rows.Count > 0 Then
                            ' The name is built from the trimmed enterprise and branch names, two
                            ' spaces, then the two department names; nulls count as empty. For
                            ' example, "A","B","C","D" gives "AB  CD".
                            Dim Tmp As String = String.Empty
                            Tmp += Utility.Core.ReplaceNullValueAsString(dtOffice.Rows(0)("EntNme"), String.Empty).Trim()
                            Tmp += Utility.Core.ReplaceNullValueAsString(dtOffice.Rows(0)("BEsNme"), String.Empty).Trim()
                            Tmp += Space(2)
                            Tmp += Utility.Core.ReplaceNullValueAsString(dtOffice.Rows(0)("Dep001Nme"), String.Empty).Trim()
                            Tmp += Utility.Core.ReplaceNullValueAsString(dtOffice.Rows(0)("Dep002Nme"), String.Empty).Trim()
                            Me.lblCustomerName.Text = Tmp

                            Tmp = String.Empty
                            ' The address is the department address string followed directly by
                            ' the lot and building name, with no separator.
                            Tmp += Utility.Core.ReplaceNullValueAsString(dtOffice.Rows(0)("Dep002AdrString"), String.Empty).Trim()
                            Tmp += Utility.Core.ReplaceNullValueAsString(dtOffice.Rows(0)("Dep002AdrBanchiBldNme"), String.Empty).Trim()
                            Me.lblCustomerAddr.Text = Tmp
                        End If
                    End If

                    'デフォルト出力設定が承認(2)であったら[T030]を参照する
                    If fpd_LblPrtMemberPytMtdCodStr = "2" Then

                        ' Both acceptance values stay empty unless the T030 lookup and the T021
                        ' lookup it leads to both return rows.
                        Dim acceptNo As String = String.Empty
                        Dim acceptName As String = String.Empty

                        'T030共通後納利用者マスタから受付番号と受付名の取得⇒受付有の場合、T021営業所マスタから営業所名を取得
                        If Me.office Is Nothing Then
                            ' The T021 helper is created on first use and kept in the field for
                            ' later issuer changes.
                            Me.office = New T021Office
                        End If
                        ' The T030 row is found by the enterprise and branch codes. Its ApvCorCod
                        ' and ApvOBsCod then select the T021 office whose name becomes the
                        ' acceptance name, and DPyApvNum becomes the acceptance number.
                        Dim dtT030 As DataTable = T030CmnSpayCstmerMst.FindByPrimaryKeyK(fpd_entCodStr, fpd_besCodStr)
                        If Not dtT030 Is Nothing AndAlso dtT030.Rows.Count > 0 Then
                            Dim dtT021 As DataTable = Me.office.GetT021OfficeData(Utility.Core.ReplaceNullValueAsString(dtT030.Rows(0)("ApvCorCod"), String.Empty), Utility.Core.ReplaceNullValueAsString(dtT030.Rows(0)("ApvOBsCod"), String.Empty))
                            If Not dtT021 Is Nothing AndAlso dtT021.Rows.Count > 0 Then
                                acceptNo = Utility.Core.ReplaceNullValueAsString(dtT030.Rows(0)("DPyApvNum"), String.Empty)
                                acceptName = Utility.Core.ReplaceNullValueAsString(dtT021.Rows(0)("OBsNme"), String.Empty)
                            End If
                        End If
                        Me.GroupBox12.Enabled = True
                        ' The customer number joins the four codes with hyphens, so codes
                        ' "E","B","1","2" show as "E-B-1-2".
                        Me.lblCustomerNo.Text = String.Format("{0}-{1}-{2}-{3}", fpd_entCodStr, fpd_besCodStr, fpd_dep001CodStr, fpd_dep002CodStr)
                        Me.lblAcceptNo.Text = acceptNo
                        Me.lblAcceptName.Text = acceptName
                        Call SetNouhinKbnChangeState()
                    Else
                        ' Any other default output setting still enables the group and shows the
                        ' customer number, but clears both acceptance fields.
                        Me.GroupBox12.Enabled = True
                        Me.lblCustomerNo.Text = String.Format("{0}-{1}-{2}-{3}", fpd_entCodStr, fpd_besCodStr, fpd_dep001CodStr, fpd_dep002CodStr)
                        Me.lblAcceptNo.Text = String.Empty
                        Me.lblAcceptName.Text = String.Empty
                        Call SetNouhinKbnChangeState()
                    End If

                    result = True
                    Exit For
                End If
            Next

            ' No postal type matched: the same reset as for an empty issuer is applied, except
            ' that lblSashidashiten keeps whatever the first lookup set.
            If Not result Then
                Me.GroupBox12.Enabled = False
                Me.lblCustomerName.Text = String.Empty
                Me.lblCustomerAddr.Text = String.Empty
                Me.lblCustomerNo.Text = String.Empty
                Me.lblAcceptNo.Text = String.Empty
                Me.lblAcceptName.Text = String.Empty
                Me.chkAnotherShopKbn.Value = False
                Call SetNouhinKbnChangeState()
            End If

        End If
    End Sub

    '別店舗納品印刷
    Private Sub chkAnotherShopKbn_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkAnotherShopKbn.CheckedChanged
        ' Re-applies the enabled state, colour and text of the shop name box each time the
        ' checkbox flips.
        Call SetNouhinKbnChangeState()
    End Sub

    '納品区分
    Private Sub SetNouhinKbnChangeState()

        ' Unchecking clears the text so a stale shop name is not kept. The form's background
        ' colour then shows the box as inactive.
        If Me.chkAnotherShopKbn.Checked Then
            Me.txtAnotherShopNm.Enabled = True
            Me.txtAnotherShopNm.BackColor = Color.White
        Else
            Me.txtAnotherShopNm.Enabled = False
            Me.txtAnotherShopNm.BackColor = Me.BackColor
            Me.txtAnotherShopNm.Text = String.Empty
        End If
    End Sub

    '移行用初期設定
    Private Sub CheckBoxEx1_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CheckBoxEx1.CheckedChanged

        ' Acts only in install mode 1. Ticking locks the user name with fixed text, and unticking
        ' re-enables it but empties it, so anything typed before is lost.
        If gInstallMode = 1 Then
            If CheckBoxEx1.Checked = True Then
                Me.txtLoginUserNM.Enabled = False
                Me.txtLoginUserNM.Text = "移行用初期設定"
            Else
                Me.txtLoginUserNM.Enabled = True
                Me.txtLoginUserNM.Text = ""
            End If
        End If
    End Sub

    '処理中のタブ移動なし
    Private Sub tabMain_Selecting(ByVal sender As Object, ByVal e As System.Windows.Forms.TabControlCancelEventArgs) Handles tabMain.Selecting
        ' Moving to the fourth tab (index 3) is refused with an error while panelGroupTop is
        ' enabled. Setting Cancel keeps the current tab.
        If e.TabPageIndex = 3 Then
            If Me.panelGroupTop.Enabled Then
                MessageBox.Show(MessageManger.GetMessage("E0742019062"), "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                e.Cancel = True
            End If
        End If
    End Sub

    'ユーザー変更
    '最初のタブ所属ユーザー②のコンボボックス
    Private Sub UserChanged1(ByVal sender As Object, ByVal e As EventArgs)
        ' EventKilled is a guard shared by the three combo handlers. Setting the partner combo's
        ' index raises its change event, and this flag makes that nested call return at once
        ' instead of bouncing back.
        If EventKilled Then
            Return
        End If
        EventKilled = True
        ' Keeps both user combos on the same index before the item check runs on the combo the
        ' user changed.
        cmbLoginUserNM2.SelectedIndex = cmbLoginUserNM.SelectedIndex
        CheckItem(cmbLoginUserNM)
        EventKilled = False
    End Sub

    'ユーザー変更
    '2つめのタブ所属ユーザー①のコンボボックス
    Private Sub UserChanged2(ByVal sender As Object, ByVal e As EventArgs)
        If EventKilled Then
            Return
        End If
        EventKilled = True
        cmbLoginUserNM.SelectedIndex = cmbLoginUserNM2.SelectedIndex
        CheckItem(cmbLoginUserNM2)
        EventKilled = False
    End Sub

    'ユーザー変更
    '2つめのタブ所属グループ①のコンボボックスの処理
    Private Sub GroupChanged(ByVal sender As Object, ByVal e As EventArgs)
        ' No mirroring is done here; the flag only stops the user handlers from reacting while
        ' CheckItem runs on the group combo.
        If EventKilled Then
            Return
        End If
        EventKilled = True
        CheckItem(cmbGroupNM)
        EventKilled = False
    End Sub
#End Region


    '２．４	(2)追跡番号取込区分が「1：取り込む」時は[4自動改行の設定]を選択不可にする
    Private Sub TsuisekiNoTorikomiChanged(ByVal sender As Object, ByVal e As EventArgs)
        ' When ShiteiWaku_Flg is set, GroupBox14 is always disabled, whatever the tracking-number
        ' combo holds.
        If ShiteiWaku_Flg Then
            Me.GroupBox14.Enabled = False
            Return
        End If

        ' For value "1", rdoLine02 is selected before the group is disabled, so the locked group
        ' keeps that option. A null selection counts as "" and leaves the group enabled.
        If Utility.Core.ReplaceNullValueAsString(Me.cmbTsuisekiNoTorikomi.SelectedValue, "") = "1" Then
            Me.rdoLine02.Checked = True
            Me.GroupBox14.Enabled = False
        Else
            Me.GroupBox14.Enabled = True
        End If
    End Sub
End Class
