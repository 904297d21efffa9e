' Collects the inquiry form's search inputs into a single-row DataTable of string columns, and
' handles the form's close, key and grid events. SetCondition reads each filter control in turn
' and writes only the columns whose controls hold a value or are ticked. It calls ControlComGetter
' for the delete flag. The grid handlers share state: chkGomi decides whether rows are recoloured
' after a sort. The selection column (column 1) drives which toolbar buttons are enabled after an
' edit. Rows that already carry an aggregation number are blocked from editing in every editable
' column except the selection column.
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Controls
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Entities
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Forms
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Utility
Imports C1.Win.C1FlexGrid
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Interfaces

Partial Public Class CustomerDataInquiryForm
    Inherits BaseForm

#Region "メッソド"

    ''' <summary>
    ''' 検索項目の設定
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function SetCondition() As DataTable
        ' The result always has exactly one row. Any column that no branch below writes stays
        ' DBNull, so readers of this table must treat DBNull as "no condition".
        Dim dt As New DataTable
        Dim row As DataRow = Nothing
        Dim chkNull As Boolean
        ' True only when none of the three party checkboxes (delivery, requester, shipper) is
        ' ticked. In that case the phone, name and address filters are copied into all three
        ' parties' columns instead of none.
        chkNull = (chkTodokeKbn.Checked = False And chklIraiKbn.Checked = False And chkSyukasakiKbn.Checked = False)

        ' The column set is fixed here, and every value below is stored as a string, including
        ' dates and codes.
        dt.Columns.Add("print_no", GetType(String))
        dt.Columns.Add("haisoyoteidd_ymd_fr", GetType(String))
        dt.Columns.Add("haisoyoteidd_ymd_to", GetType(String))
        dt.Columns.Add("syukka_kigen_ymd_fr", GetType(String))
        dt.Columns.Add("syukka_kigen_ymd_to", GetType(String))
        dt.Columns.Add("tochaku_kigen_ymd_fr", GetType(String))
        dt.Columns.Add("tochaku_kigen_ymd_to", GetType(String))
        dt.Columns.Add("toroku_ymd_fr", GetType(String))
        dt.Columns.Add("toroku_ymd_to", GetType(String))
        dt.Columns.Add("login_user_id", GetType(String))
        dt.Columns.Add("okyakusama_kanri_no", GetType(String))
        dt.Columns.Add("shohin_nm", GetType(String))
        dt.Columns.Add("syuka_kokyaku_tel", GetType(String))
        dt.Columns.Add("syuka_kokyaku_nm", GetType(String))
        dt.Columns.Add("goirai_kokyaku_tel", GetType(String))
        dt.Columns.Add("goirai_kokyaku_nm", GetType(String))
        dt.Columns.Add("todoke_kokyaku_tel", GetType(String))
        dt.Columns.Add("todoke_kokyaku_nm", GetType(String))
        dt.Columns.Add("del_kbn", GetType(String))
        dt.Columns.Add("todoke_kokyaku_adr", GetType(String))
        dt.Columns.Add("goirai_kokyaku_adr", GetType(String))
        dt.Columns.Add("syuka_kokyaku_adr", GetType(String))
        dt.Columns.Add("todoke_kokyaku_zip", GetType(String))
        dt.Columns.Add("goirai_kokyaku_zip", GetType(String))
        dt.Columns.Add("syuka_kokyaku_zip", GetType(String))
        dt.Columns.Add("todoke_mail_adr", GetType(String))
        dt.Columns.Add("goirai_mail_adr", GetType(String))
        dt.Columns.Add("jyuchu_no", GetType(String))
        dt.Columns.Add("motochaku_sbt", GetType(String))
        dt.Columns.Add("horei_sbt", GetType(String))
        dt.Columns.Add("haitatsushitei_ymd1", GetType(String))
        dt.Columns.Add("haitatsushitei_zon_kbn1", GetType(String))
        dt.Columns.Add("shiwake_no_fr", GetType(String))
        dt.Columns.Add("shiwake_no_to", GetType(String))
        dt.Columns.Add("yubin_sbt_0", GetType(String))
        dt.Columns.Add("yubin_sbt", GetType(String))
        dt.Columns.Add("daibiki_sbt", GetType(String))
        dt.Columns.Add("kakitome_security_sbt", GetType(String))
        dt.Columns.Add("kakitome_security_sbt2_0", GetType(String))
        dt.Columns.Add("haitatsushitei_sbt", GetType(String))
        dt.Columns.Add("haitatsushitei_ymd2", GetType(String))
        dt.Columns.Add("haitatsushitei_zon_kbn2", GetType(String))
        dt.Columns.Add("todoke_group_cd", GetType(String))
        dt.Columns.Add("koshin_ymd", GetType(String))
        dt.Columns.Add("moto_commember_id", GetType(String))
        dt.Columns.Add("moto_pc_id", GetType(String))
        dt.Columns.Add("moto_login_user_id", GetType(String))
        dt.Columns.Add("moto_login_user_nm", GetType(String))
        dt.Columns.Add("saki_com_member_id", GetType(String))
        dt.Columns.Add("saki_com_pc_id", GetType(String))
        dt.Columns.Add("saki_login_user_id", GetType(String))
        dt.Columns.Add("saki_login_user_nm", GetType(String))
        dt.Columns.Add("error_kbn", GetType(String))


        ' The row is created after all columns exist, so every Item name used below must match a
        ' name added above or the assignment throws.
        row = dt.NewRow()
        '送り状NO
        row.Item("print_no") = cmbPRINT_NO.Value
        '日付区分
        If cmbHIDUKE_KBN.Text = "発送予定日" Then
            ' Slashes are stripped, so an entry of "2024/05/01" becomes "20240501". Only the
            ' from/to pair matching the date-kind combo text is filled; the other three pairs stay
            ' DBNull.
            row.Item("haisoyoteidd_ymd_fr") = (txtYMD_FR.Text).Replace("/", String.Empty)
            row.Item("haisoyoteidd_ymd_to") = (txtYMD_TO.Text).Replace("/", String.Empty)
        ElseIf cmbHIDUKE_KBN.Text = "取込処理日付" Then
            ' Unlike the other three date kinds, the import-date range is copied as typed, with
            ' slashes kept.
            row.Item("toroku_ymd_fr") = txtYMD_FR.Text
            row.Item("toroku_ymd_to") = txtYMD_TO.Text
        ElseIf cmbHIDUKE_KBN.Text = "出荷期限日" Then
            row.Item("syukka_kigen_ymd_fr") = (txtYMD_FR.Text).Replace("/", String.Empty)
            row.Item("syukka_kigen_ymd_to") = (txtYMD_TO.Text).Replace("/", String.Empty)
        ElseIf cmbHIDUKE_KBN.Text = "到着期限日" Then
            row.Item("tochaku_kigen_ymd_fr") = (txtYMD_FR.Text).Replace("/", String.Empty)
            row.Item("tochaku_kigen_ymd_to") = (txtYMD_TO.Text).Replace("/", String.Empty)
        End If
        '操作者
        row.Item("login_user_id") = cmbLOGIN_USER_ID.Value
        'お客様管理NO
        row.Item("okyakusama_kanri_no") = txtOKYAKUSAMA_KANRI_NO.Text
        '品名
        row.Item("shohin_nm") = txtSHOHIN_NM.Text
        '電話番号
        If chkSyukasakiKbn.Checked Or chkNull Then
            '出荷先
            row.Item("syuka_kokyaku_tel") = txtTel.Text
        End If
        ' Each party's checkbox is tested separately, so ticking requester and delivery copies the
        ' same phone text into both of those columns and leaves the shipper column DBNull.
        If chklIraiKbn.Checked Or chkNull Then
            '依頼先
            row.Item("goirai_kokyaku_tel") = txtTel.Text
        End If
        If chkTodokeKbn.Checked Or chkNull Then
            'お届け先
            row.Item("todoke_kokyaku_tel") = txtTel.Text
        End If
        '削除区分
        row.Item("del_kbn") = ControlComGetter(chkGomi)
        '顧客名
        If chkSyukasakiKbn.Checked Or chkNull Then
            '出荷先
            row.Item("syuka_kokyaku_nm") = txtKOKYAKU_NM.Text
        End If
        ' Same selection rule as the phone filter: the name text goes to every ticked party, or to
        ' all three when none is ticked.
        If chklIraiKbn.Checked Or chkNull Then
            '依頼先
            row.Item("goirai_kokyaku_nm") = txtKOKYAKU_NM.Text
        End If
        If chkTodokeKbn.Checked Or chkNull Then
            'お届け先
            row.Item("todoke_kokyaku_nm") = txtKOKYAKU_NM.Text
        End If
        '住所
        If chkSyukasakiKbn.Checked Or chkNull Then
            '出荷先
            row.Item("syuka_kokyaku_adr") = txtKOKYAKU_ADR.Text
            ' Underscores are removed first, then only the text before the first hyphen is kept.
            ' For example, "123-4567" gives "123" and "123-____" gives "123-", which also gives
            ' "123". Text with no hyphen is kept whole.
            row.Item("syuka_kokyaku_zip") = ((txtKOKYAKU_ZIP.Text).Replace("_", String.Empty)).Split("-"c).FirstOrDefault
        End If
        If chklIraiKbn.Checked Or chkNull Then
            '依頼先
            row.Item("goirai_kokyaku_adr") = txtKOKYAKU_ADR.Text
            row.Item("goirai_kokyaku_zip") = ((txtKOKYAKU_ZIP.Text).Replace("_", String.Empty)).Split("-"c).FirstOrDefault
            ' The mail address is only written for the requester and delivery parties; the shipper
            ' party has no mail column.
            row.Item("goirai_mail_adr") = txtMAIL_ADR.Text
        End If
        ' Address, postcode and mail for the delivery party follow the same ticked-or-none rule as
        ' the other two parties.
        If chkTodokeKbn.Checked Or chkNull Then
            'お届け先
            row.Item("todoke_kokyaku_adr") = txtKOKYAKU_ADR.Text
            row.Item("todoke_kokyaku_zip") = ((txtKOKYAKU_ZIP.Text).Replace("_", String.Empty)).Split("-"c).FirstOrDefault
            row.Item("todoke_mail_adr") = txtMAIL_ADR.Text
        End If
        '受注No
        row.Item("jyuchu_no") = txtJYUCHU_NO.Text
        '差出区分
        If chkMOTOCHAKU_SBT0.Checked Then
            ' "0" is written first, so later ticked boxes append to it. With boxes 0 and 2 ticked,
            ' the value becomes "0,2". Codes here are joined with a plain comma.
            row.Item("motochaku_sbt") = "0"  'なし
        End If
        If chkMOTOCHAKU_SBT1.Checked Then
            '一般
            row.Item("motochaku_sbt") = IIf(String.IsNullOrEmpty(row.Item("motochaku_sbt").ToString), "1", row.Item("motochaku_sbt").ToString & ",1")
        End If
        If chkMOTOCHAKU_SBT2.Checked Then
            'コレクト
            row.Item("motochaku_sbt") = IIf(String.IsNullOrEmpty(row.Item("motochaku_sbt").ToString), "2", row.Item("motochaku_sbt").ToString & ",2")
        End If
        '保冷
        If chkHOREI_SBT0.Checked Then
            ' Cold-storage codes are joined with the three-character separator "','" rather than a
            ' comma. With boxes 1 and 2 ticked, the value becomes "1','2".
            row.Item("horei_sbt") = "0"  'なし
        End If
        If chkHOREI_SBT1.Checked Then
            'クール冷蔵
            row.Item("horei_sbt") = IIf(String.IsNullOrEmpty(row.Item("horei_sbt").ToString), "1", row.Item("horei_sbt").ToString & "','1")
        End If
        If chkHOREI_SBT2.Checked Then
            'クール冷凍
            row.Item("horei_sbt") = IIf(String.IsNullOrEmpty(row.Item("horei_sbt").ToString), "2", row.Item("horei_sbt").ToString & "','2")
        End If
        '配達指定１日付
        If Not String.IsNullOrEmpty(txtHAITATSUSHITEI_YMD1.Text.Trim) Then
            ' Only written when the field holds more than whitespace; the stored value has its
            ' slashes removed, like the shipping-date range.
            row.Item("haitatsushitei_ymd1") = (txtHAITATSUSHITEI_YMD1.Text).Replace("/", String.Empty)
        End If
        '配達指定１時間帯区分
        If Not String.IsNullOrEmpty(cmbHAITATSUSHITEI_ZON_KBN1.Text) Then
            ' The Text check decides whether to filter, but the stored value is the combo's Value,
            ' not its display text.
            row.Item("haitatsushitei_zon_kbn1") = cmbHAITATSUSHITEI_ZON_KBN1.Value
        End If
        '仕分け番号(前)
        If Not String.IsNullOrEmpty(txtSHIWAKE_NO_FR.Text.Trim) Then
            row.Item("shiwake_no_fr") = txtSHIWAKE_NO_FR.Text
        End If
        '仕分け番号(後)
        If Not String.IsNullOrEmpty(txtSHIWAKE_NO_TO.Text.Trim) Then
            row.Item("shiwake_no_to") = txtSHIWAKE_NO_TO.Text
        End If
        '郵便区分
        If chkYUBIN_SBT0.Checked Then
            ' The "none" option writes to its own column, yubin_sbt_0, so yubin_sbt only ever
            ' holds codes 1 to 9.
            row.Item("yubin_sbt_0") = "0"  'なし
        End If
        If chkYUBIN_SBT1.Checked Then
            '書留郵便物
            row.Item("yubin_sbt") = IIf(String.IsNullOrEmpty(row.Item("yubin_sbt").ToString), "1", row.Item("yubin_sbt").ToString & "','1")
        End If
        If chkYUBIN_SBT2.Checked Then
            '特定記録郵便物
            row.Item("yubin_sbt") = IIf(String.IsNullOrEmpty(row.Item("yubin_sbt").ToString), "2", row.Item("yubin_sbt").ToString & "','2")
        End If
        If chkYUBIN_SBT3.Checked Then
            '簡易書留
            row.Item("yubin_sbt") = IIf(String.IsNullOrEmpty(row.Item("yubin_sbt").ToString), "3", row.Item("yubin_sbt").ToString & "','3")
        End If
        If chkYUBIN_SBT4.Checked Then
            '特定記録
            row.Item("yubin_sbt") = IIf(String.IsNullOrEmpty(row.Item("yubin_sbt").ToString), "4", row.Item("yubin_sbt").ToString & "','4")
        End If
        If chkYUBIN_SBT5.Checked Then
            '土曜配達
            row.Item("yubin_sbt") = IIf(String.IsNullOrEmpty(row.Item("yubin_sbt").ToString), "5", row.Item("yubin_sbt").ToString & "','5")
        End If
        If chkYUBIN_SBT6.Checked Then
            '翌日配達
            row.Item("yubin_sbt") = IIf(String.IsNullOrEmpty(row.Item("yubin_sbt").ToString), "6", row.Item("yubin_sbt").ToString & "','6")
        End If
        If chkYUBIN_SBT7.Checked Then
            '当日配達
            row.Item("yubin_sbt") = IIf(String.IsNullOrEmpty(row.Item("yubin_sbt").ToString), "7", row.Item("yubin_sbt").ToString & "','7")
        End If
        If chkYUBIN_SBT8.Checked Then
            '速達
            row.Item("yubin_sbt") = IIf(String.IsNullOrEmpty(row.Item("yubin_sbt").ToString), "8", row.Item("yubin_sbt").ToString & "','8")
        End If
        If chkYUBIN_SBT9.Checked Then
            '配達キット
            row.Item("yubin_sbt") = IIf(String.IsNullOrEmpty(row.Item("yubin_sbt").ToString), "9", row.Item("yubin_sbt").ToString & "','9")
        End If
        '代引区分
        If chkDAIBIKI_SBT0.Checked Then
            ' "0" followed by a ticked box 1 gives "0','1".
            row.Item("daibiki_sbt") = "0"  'なし
        End If
        If chkDAIBIKI_SBT1.Checked Then
            '代引取扱
            row.Item("daibiki_sbt") = IIf(String.IsNullOrEmpty(row.Item("daibiki_sbt").ToString), "1", row.Item("daibiki_sbt").ToString & "','1")
        End If
        '署名又は捺印
        If chkKAKITOME_SECURITY_SBT0.Checked Then
            ' Codes 0 to 3 accumulate here in the same way as the other multi-checkbox filters.
            row.Item("kakitome_security_sbt") = "0"  'なし
        End If
        If chkKAKITOME_SECURITY_SBT1.Checked Then
            '書留電話緘要
            row.Item("kakitome_security_sbt") = IIf(String.IsNullOrEmpty(row.Item("kakitome_security_sbt").ToString), "1", row.Item("kakitome_security_sbt").ToString & "','1")
        End If
        If chkKAKITOME_SECURITY_SBT2.Checked Then
            '書留電話緘
            row.Item("kakitome_security_sbt") = IIf(String.IsNullOrEmpty(row.Item("kakitome_security_sbt").ToString), "2", row.Item("kakitome_security_sbt").ToString & "','2")
        End If
        If chkKAKITOME_SECURITY_SBT3.Checked Then
            '書留電話あて
            row.Item("kakitome_security_sbt") = IIf(String.IsNullOrEmpty(row.Item("kakitome_security_sbt").ToString), "3", row.Item("kakitome_security_sbt").ToString & "','3")
        End If
        '本人限定受取・代理受取条件
        If chkKAKITOME_SECURITY_SBT2_0.Checked Then
            ' The "none" box writes "0" and the second box writes code "2"; both go to the same
            ' column, so ticking both gives "0','2".
            row.Item("kakitome_security_sbt2_0") = "0"  'なし
        End If
        If chkKAKITOME_SECURITY_SBT2_1.Checked Then
            '代理受取
            row.Item("kakitome_security_sbt2_0") = IIf(String.IsNullOrEmpty(row.Item("kakitome_security_sbt2_0").ToString), "2", row.Item("kakitome_security_sbt2_0").ToString & "','2")
        End If
        '配達指定方法
        If chkHAITATSUSHITEI_SBT0.Checked Then
            ' Checkboxes map to codes that are not their suffixes: box 1 gives "1", box 2 gives
            ' "6", box 3 gives "7" and box 4 gives "8".
            row.Item("haitatsushitei_sbt") = "0"  'なし
        End If
        If chkHAITATSUSHITEI_SBT1.Checked Then
            'データ
            row.Item("haitatsushitei_sbt") = IIf(String.IsNullOrEmpty(row.Item("haitatsushitei_sbt").ToString), "1", row.Item("haitatsushitei_sbt").ToString & "','1")
        End If
        If chkHAITATSUSHITEI_SBT2.Checked Then
            '携帯メール
            row.Item("haitatsushitei_sbt") = IIf(String.IsNullOrEmpty(row.Item("haitatsushitei_sbt").ToString), "6", row.Item("haitatsushitei_sbt").ToString & "','6")
        End If
        If chkHAITATSUSHITEI_SBT3.Checked Then
            'パソコンメール
            row.Item("haitatsushitei_sbt") = IIf(String.IsNullOrEmpty(row.Item("haitatsushitei_sbt").ToString), "7", row.Item("haitatsushitei_sbt").ToString & "','7")
        End If
        If chkHAITATSUSHITEI_SBT4.Checked Then
            '伝言サービス
            row.Item("haitatsushitei_sbt") = IIf(String.IsNullOrEmpty(row.Item("haitatsushitei_sbt").ToString), "8", row.Item("haitatsushitei_sbt").ToString & "','8")
        End If
        'お届け先グループ
        If Not String.IsNullOrEmpty(txtTODOKE_GROUP_CD.Text.Trim) Then
            ' The group code and update date are copied untrimmed, even though the emptiness test
            ' uses the trimmed text.
            row.Item("todoke_group_cd") = txtTODOKE_GROUP_CD.Text
        End If
        '更新日時
        If Not String.IsNullOrEmpty(txtKOSHIN_YMD.Text.Trim) Then
            ' Stored exactly as typed; no slash removal is applied to this date.
            row.Item("koshin_ymd") = txtKOSHIN_YMD.Text
        End If
        '依頼者

        If Not String.IsNullOrEmpty(cmbMoto_commember_id.Text) Then
            ' SelectedValue must be a comma-separated string with at least three parts. Part 0 is
            ' the member id, part 1 the PC id and part 2 the login user id. Fewer parts throw
            ' IndexOutOfRangeException, and a null SelectedValue throws NullReferenceException.
            Dim arrId() As String = cmbMoto_commember_id.SelectedValue.ToString.Split(","c)
            row.Item("moto_commember_id") = arrId(0)
            row.Item("moto_pc_id") = arrId(1)
            row.Item("moto_login_user_id") = arrId(2)

        End If
        'ご依頼主
        If Not String.IsNullOrEmpty(cmbSaki_com_member_id.Text) Then
            ' The destination member combo uses the same three-part comma layout as the source
            ' combo above.
            Dim arrId() As String = cmbSaki_com_member_id.SelectedValue.ToString.Split(","c)
            row.Item("saki_com_member_id") = arrId(0)
            row.Item("saki_com_pc_id") = arrId(1)
            row.Item("saki_login_user_id") = arrId(2)

        End If
        'エラー区分
        If cmbErrorKbn.SelectedValue.ToString = "" Then
            ' Only "", "0", "1" and "2" are copied. Any other selected value leaves error_kbn as
            ' DBNull, and a null SelectedValue throws before any branch runs.
            row.Item("error_kbn") = ""
        ElseIf cmbErrorKbn.SelectedValue.ToString = "0" Then
            row.Item("error_kbn") = "0"
        ElseIf cmbErrorKbn.SelectedValue.ToString = "1" Then
            row.Item("error_kbn") = "1"
        ElseIf cmbErrorKbn.SelectedValue.ToString = "2" Then
            row.Item("error_kbn") = "2"
        End If

        ' The row must be added to the table before it is returned; otherwise callers would see an
        ' empty table.
        dt.Rows.Add(row)

        Return dt
    End Function

    ''' <summary>
    ''' コントロールの値を取得する
    ''' </summary>
    ''' <param name="control"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function ControlComGetter(ByVal control As IControlEx) As String

        ' The match uses exact runtime type equality, not TypeOf. A control whose class derives
        ' from one of these types falls through to the final empty string.
        If control.GetType.Equals(GetType(EditText)) Then
            Return CType(control, EditText).Text
        ElseIf control.GetType.Equals(GetType(EditNumber)) Then
            Return CType(control, EditNumber).Text
        ElseIf control.GetType.Equals(GetType(EditDate)) Then
            Return CType(control, EditDate).Text
        ElseIf control.GetType.Equals(GetType(DropDown)) Then
            ' A dropdown with nothing selected yields "" rather than throwing on ToString.
            If CType(control, DropDown).SelectedValue Is Nothing Then
                Return ""
            End If
            Return CType(control, DropDown).SelectedValue.ToString
        ElseIf control.GetType.Equals(GetType(CheckBoxEx)) Then
            If CType(control, CheckBoxEx).Checked Then
                ' A checkbox is reported as "1" when ticked and "0" otherwise, so a checkbox never
                ' yields an empty string.
                Return "1"
            End If
            Return "0"
        End If
        ' Reached for any control type not listed above.
        Return ""

    End Function

    ''' <summary>
    ''' フォームがクローズされた時の処理
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub Frm420107M01P01V01_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        '郵便番号DB接続を解放する
        Z01I01V01.SearchJisBridge.ShrJIS_FinZip()
        '地区コードDB接続を解放する
        Z01I01V01.SearchJisBridge.ShrJIS_FinJis()
        '郵便番号DBの終了処理をする
        Z01I01V01.SearchJisBridge.ShrJIS_EndZip()
        'タイマーを停止する
        Timer1.Enabled = False

    End Sub
#End Region


    ''' <summary>
    ''' Ctrl+A only ticks the select-all checkbox; any bulk selection of rows follows from whatever
    ''' handles that checkbox's change.
    ''' </summary>
    Private Sub Frm420107M03P01V01_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        'Ctrl + A が押されたのならば
        If (e.KeyCode = Keys.A) AndAlso ((e.KeyData And Keys.Control) = Keys.Control) Then
            '一括選択
            chkAll.Checked = True
        End If
    End Sub

    Private Sub frgGrid_AfterSort(sender As Object, e As SortColEventArgs) Handles frgGrid.AfterSort
        ' Row colours are re-applied after sorting only in the normal view. In the recycle-bin
        ' view (chkGomi ticked), the grid is left as sorted.
        If chkGomi.Checked = False Then
            SetGridRowColor(False)
        End If
    End Sub

    Private Sub frgGrid_BeforeEdit(sender As System.Object, e As C1.Win.C1FlexGrid.RowColEventArgs) Handles frgGrid.BeforeEdit
        '輸送個数集約NO

        If Z01I01V01.Utility.Core.ReplaceNullValueAsString(frgGrid(e.Row, "yuso_kosu_syuyaku_no"), String.Empty) _
            .Equals(String.Empty) = False AndAlso frgGrid.Cols(e.Col).AllowEditing = True _
            AndAlso frgGrid.Cols(e.Col).Caption.Equals("選択") = False Then

            e.Cancel = True
        End If

        '集約管理NO
        If Z01I01V01.Utility.Core.ReplaceNullValueAsString(frgGrid(e.Row, "syuyaku_kanri_no"), String.Empty) _
            .Equals(String.Empty) = False AndAlso frgGrid.Cols(e.Col).AllowEditing = True _
            AndAlso frgGrid.Cols(e.Col).Caption.Equals("選択") = False Then

            e.Cancel = True
        End If
    End Sub

    ''' <summary>
    ''' Runs after any committed cell edit and always marks the row as changed through update_kbn.
    ''' </summary>
    Private Sub frgGrid_AfterEdit(sender As Object, e As C1.Win.C1FlexGrid.RowColEventArgs) Handles frgGrid.AfterEdit

        '更新区分
        frgGrid(e.Row, "update_kbn") = "1"
        Dim chkNull As Boolean
        chkNull = (chkGomi.Checked = False)

        ' Only edits in column 1 refresh the count and the button states; edits in other columns
        ' just set the update flag.
        If e.Col = 1 Then
            '選択件数表示
            Dim Count As Integer
            ' The "#,##0" format groups thousands, so 1234 is shown as "1,234".
            Count = frgGrid.GetSelectCount()
            lblSelectedCnt.Text = String.Format("選択件数：{0}", Count.ToString("#,##0"))

            '各種ボタン制御
            If Count > 0 Then
                SetButtonEnable("修正", True)
                SetButtonEnable("ゴミ箱へ", True)
                SetButtonEnable("ファイル出力", True)

                ' Copy is disabled while the tracking-number import flag is "1", even when rows
                ' are selected.
                If tsuiseki_no_torikomi_flg.Equals("1") = True Then
                    SetButtonEnable("複写", False)
                Else
                    SetButtonEnable("複写", True)
                End If

                ' Bulk change needs both a non-shipper user and the grid's alternate row colour
                ' equal to the configured normal colour.
                If SyukaSakiUser = False AndAlso
                    frgGrid.Styles.Alternate.BackColor = System.Drawing.Color.FromName(Z01I01V01.Configuration.SystemContext.SysInfo.NormalColor) Then
                    SetButtonEnable("一括変更", True)
                Else
                    SetButtonEnable("一括変更", False)
                End If
                ' The requester-change button is only touched in shipping mode, and there it takes
                ' m_IraisakiEnabled rather than a fixed True.
                If m_startMode = ComDefine.STARTMODE.ShukaMode Then
                    SetButtonEnable("依頼先変更", m_IraisakiEnabled)
                End If
                If m_UnchinKahi = True Then
                    SetButtonEnable("運賃一括計算", True)
                Else
                    SetButtonEnable("運賃一括計算", False)
                End If
                ' Multiple-piece creation follows the same import-flag rule as Copy.
                If tsuiseki_no_torikomi_flg.Equals("1") = True Then
                    SetButtonEnable("複数個作成", False)
                Else
                    SetButtonEnable("複数個作成", True)
                End If
            Else
                ' With no rows selected, every selection-dependent button is disabled, including
                ' Copy regardless of the import flag.
                SetButtonEnable("修正", False)
                SetButtonEnable("ゴミ箱へ", False)
                SetButtonEnable("ファイル出力", False)
                SetButtonEnable("複写", False)
                SetButtonEnable("一括変更", False)
                If m_startMode = ComDefine.STARTMODE.ShukaMode Then
                    SetButtonEnable("依頼先変更", False)
                End If
                SetButtonEnable("運賃一括計算", False)
                SetButtonEnable("複数個作成", False)

            End If

            ' This block runs after both branches above, so for a shipper user these buttons end
            ' up disabled whatever the selection count decided.
            If SyukaSakiUser = True Then
                SetButtonEnable("お届け先グループ一覧", False)
                SetButtonEnable("更新", False)
                SetButtonEnable("ゆうパック@1新規", False)
                SetButtonEnable("郵便商品@1新規", False)
                SetButtonEnable("修正", False)
                SetButtonEnable("ゴミ箱へ", False)
                SetButtonEnable("複写", False)
                SetButtonEnable("ファイル取り込み", False)
                SetButtonEnable("一括変更", False)
                SetButtonEnable("運賃一括計算", False)
            End If

        End If

    End Sub

End Class
