Imports System.IO
Imports jp.pelrora.LabelPrintClient.Deletion
Imports jp.pelrora.LabelPrintClient.Z01I01V01
Imports Xunit

''' <summary>Part 002: the shipping-plan list (CustomerDataInquiryForm), jobs D1-D6 and D20-D24.</summary>
<Collection("db")>
Public Class Part002ListTests

    Public Sub New()
        ' xUnit creates a new instance per test, so each test logs in afresh. The "db" collection
        ' keeps these tests from running in parallel with the action tests.
        Context.Login()
    End Sub

    ''' <summary>Adds a shipment of the seeded user (header tables _1/_2/_3 and one body row) and returns its kanri_no.</summary>
    Friend Shared Function AddShipment(ByVal kanri As String, ByVal name As String, Optional ByVal printNo As String = "1100510",
                                       Optional ByVal yubin As String = "0", Optional ByVal delKbn As String = "0") As String
        ' Fixed key values for the seeded member, PC, group and user, with meisai numbers 1 and 1.
        ' Only kanri_no is bound as a parameter.
        Dim keys As String = "'0000000001', '01', '1', '1', :kanri, '1', '1'"
        ' Deleting by kanri_no first makes the helper rerunnable: rows left by an earlier run are
        ' replaced instead of duplicated.
        Context.Sql("DELETE FROM T070DpcPlnTrxHer_1 WHERE kanri_no = :kanri", "kanri", kanri)
        Context.Sql("DELETE FROM T070DpcPlnTrxHer_2 WHERE kanri_no = :kanri", "kanri", kanri)
        Context.Sql("DELETE FROM T070DpcPlnTrxHer_3 WHERE kanri_no = :kanri", "kanri", kanri)
        Context.Sql("DELETE FROM T070DpcPlnTrxBDw WHERE kanri_no = :kanri", "kanri", kanri)
        ' The fixed plan date and the Tokyo address are what the D2 date search and the D24
        ' address lookup rely on. The sbt columns other than yubin_sbt start at "0".
        Context.Sql("INSERT INTO T070DpcPlnTrxHer_1 (com_member_id, com_pc_id, login_group_id, login_user_id, kanri_no, meisai_no, meisai_eda_no," &
                    " print_no, haisoyoteidd_ymd, yubin_sbt, horei_sbt, motochaku_sbt, daibiki_sbt, kakitome_security_sbt, todoke_kokyaku1_nm," &
                    " todoke_kokyaku_zip, todoke_kokyaku_adr1, todoke_kokyaku_tel) VALUES (" & keys & ", :print, '20240510', :yubin, '0', '0', '0', '0'," &
                    " :name, '1000001', '東京都千代田区千代田1-1', '0311112222')", "kanri", kanri, "print", printNo, "yubin", yubin, "name", name)
        ' Size "60" and weight 500 are the inputs the D18 fare checks depend on.
        Context.Sql("INSERT INTO T070DpcPlnTrxHer_2 (com_member_id, com_pc_id, login_group_id, login_user_id, kanri_no, meisai_no, meisai_eda_no," &
                    " size_kbn, shohin_jyuryo_amn) VALUES (" & keys & ", '60', 500)", "kanri", kanri)
        ' del_kbn comes from the caller, so "1" seeds a shipment straight into the trash, as D5
        ' and D8 do.
        Context.Sql("INSERT INTO T070DpcPlnTrxHer_3 (com_member_id, com_pc_id, login_group_id, login_user_id, kanri_no, meisai_no, meisai_eda_no," &
                    " input_kbn, input_hojo_kbn, del_kbn, toroku_ymd, koshin_ymd) VALUES (" & keys & ", '1', '0', :del, now(), now())", "kanri", kanri, "del", delKbn)
        ' One body row per shipment, which the copy and multi-parcel tests count against.
        Context.Sql("INSERT INTO T070DpcPlnTrxBDw (com_member_id, com_pc_id, login_group_id, login_user_id, kanri_no, meisai_no, shohin_cd, shohin_nm," &
                    " shohin_suryo) VALUES ('0000000001', '01', '1', '1', :kanri, '1', 'S1', 'りんご', 2)", "kanri", kanri)
        Return kanri
    End Function

    ''' <summary>kanri_no of the rows the grid shows.</summary>
    Friend Shared Function Shown(ByVal form As CustomerDataInquiryForm) As List(Of String)
        Dim rows As New List(Of String)
        ' The loop starts at grid row 1, so row 0 is never read. An empty grid yields an empty
        ' list.
        For row As Integer = 1 To form.frgGrid.Rows.Count - 1
            rows.Add(form.frgGrid(row, "kanri_no").ToString())
        Next
        Return rows
    End Function

    <Theory>
    <InlineData("0", "420107M01P01V01", "発送予定データ一覧")>
    <InlineData("1", "420107M01P01V01_1", "発送予定データ一覧（出荷先発行）")>
    <InlineData("2", "420107M01P01V01_2", "発送予定データ一覧（R-PS連携）")>
    Public Sub D1_OpensInEachStartModeAndSearches(mode As String, formId As String, title As String)
        AddShipment("D1-OWN", "開く 一郎")
        AddShipment("D1-LINKED", "連携 次郎")
        Context.Sql("UPDATE T070DpcPlnTrxHer_2 SET saki_com_member_id = '0000000009', saki_com_pc_id = '01', saki_login_user_id = '5' WHERE kanri_no = 'D1-LINKED'")
        Using driver As New FormDriver, form = FormDriver.Open(New CustomerDataInquiryForm(mode))
            ' Each start mode must carry its own form ID and title, which D22 uses to store state
            ' per mode.
            Assert.Equal(formId, form.FormID)
            Assert.Equal(title, form.Text)
            Assert.Contains("発送予定日", form.cmbHIDUKE_KBN.Text)
            Assert.NotNull(form.frgGrid.Cols("print_no").DataMap)
            ' mode 1 lists only rows linked to a destination, modes 0 and 2 only unlinked rows
            Assert.Equal(mode = "1", Shown(form).Contains("D1-LINKED"))
            Assert.Equal(mode <> "1", Shown(form).Contains("D1-OWN"))
            ' Mode "0" prints; both other modes send.
            Assert.Equal(If(mode = "0", "印刷", "送信"), form.OkurijyoPrint.cmdOkurijyo.Text)
        End Using
    End Sub

    <Fact>
    Public Sub D1_OpensWhenALayoutHasTwoBranchNumbers()
        ' Duplicates each layout row of comprint_no '1100510' with comprint_eda_no 2. The row
        ' becomes JSON, the branch number is overwritten, and jsonb_populate_record rebuilds a row
        ' of the table's type. The form must still open and map the code once.
        Context.Sql("INSERT INTO T070PrtLblCnfMst SELECT (jsonb_populate_record(CAST(NULL AS T070PrtLblCnfMst), to_jsonb(p) || jsonb_build_object('comprint_eda_no', 2))).*" &
                    " FROM T070PrtLblCnfMst p WHERE comprint_no = '1100510'")
        Try
            Using driver As New FormDriver, form = FormDriver.Open(New CustomerDataInquiryForm("0"))
                Assert.True(CType(form.frgGrid.Cols("print_no").DataMap, IDictionary).Contains("1100510"))
            End Using
        Finally
            ' Deletes only the added branch-2 rows, leaving the originals.
            Context.Sql("DELETE FROM T070PrtLblCnfMst WHERE comprint_no = '1100510' AND comprint_eda_no = 2")
        End Try
    End Sub

    <Fact>
    Public Sub D2_SearchFindsShipmentByPartOfTheName()
        AddShipment("D2-A", "検索山田 太郎")
        AddShipment("D2-B", "検索鈴木 花子")
        Using driver As New FormDriver, form = FormDriver.Open(New CustomerDataInquiryForm("0"))
            form.txtKOKYAKU_NM.Text = "山田"
            form.btnSearch.PerformClick()
            Assert.Contains("D2-A", Shown(form))
            Assert.DoesNotContain("D2-B", Shown(form))
            ' The count label must match the rows actually shown.
            Assert.Equal("表示件数：" & Shown(form).Count, form.lblRowCnt.Text)
        End Using
    End Sub

    <Fact>
    Public Sub D2_SearchByPostalGroupKeepsOnlyThatKind()
        AddShipment("D2-YUPACK", "種別 一")
        AddShipment("D2-MAIL", "種別 二", "2100110", "1")
        Using driver As New FormDriver, form = FormDriver.Open(New CustomerDataInquiryForm("0"))
            ' The first postal-kind box must keep D2-MAIL, seeded with yubin "1", and drop the
            ' default kind.
            form.chkYUBIN_SBT1.Checked = True
            form.btnSearch.PerformClick()
            Assert.Contains("D2-MAIL", Shown(form))
            Assert.DoesNotContain("D2-YUPACK", Shown(form))
            ' the grid names the kind as the check box does
            Assert.Equal(form.chkYUBIN_SBT1.Text, form.frgGrid.Cols("yubin_sbt").DataMap(form.frgGrid(Shown(form).IndexOf("D2-MAIL") + 1, "yubin_sbt")))
        End Using
    End Sub

    <Fact>
    Public Sub D2_SearchByDateRangeIsInclusiveAndNoHitSaysSo()
        AddShipment("D2-DATE", "日付 三郎")
        Using driver As New FormDriver, form = FormDriver.Open(New CustomerDataInquiryForm("0"))
            ' From and To are the same day as the seeded plan date, so a hit proves both ends are
            ' inclusive.
            form.txtYMD_FR.Text = "2024/05/10"
            form.txtYMD_TO.Text = "2024/05/10"
            form.btnSearch.PerformClick()
            Assert.Contains("D2-DATE", Shown(form))
            ' A far-future start with an open end finds nothing and must say so.
            form.txtYMD_FR.Text = "2030/01/01"
            form.txtYMD_TO.Text = ""
            form.btnSearch.PerformClick()
            Assert.Empty(Shown(form))
            Assert.Contains("該当するデータがありません。", driver.Messages)
        End Using
    End Sub

    <Fact>
    Public Sub D3_ClearResetsTheConditionsToTheirDefaults()
        Using driver As New FormDriver, form = FormDriver.Open(New CustomerDataInquiryForm("0"))
            form.txtKOKYAKU_NM.Text = "山田"
            form.chkYUBIN_SBT3.Checked = True
            form.cmbHIDUKE_KBN.Text = "出荷期限日"
            form.cmbLOGIN_USER_ID.SelectedIndex = 0
            form.btnClear.PerformClick()
            Assert.Equal("", form.txtKOKYAKU_NM.Text)
            Assert.False(form.chkYUBIN_SBT3.Checked)
            Assert.Equal("発送予定日", form.cmbHIDUKE_KBN.Text)
            ' Clearing must restore the logged-in user "1" even after another entry was chosen.
            Assert.Equal("1", form.cmbLOGIN_USER_ID.Value)
        End Using
    End Sub

    <Fact>
    Public Sub D4_LabelTypeFiltersTheList()
        AddShipment("D4-PACK", "種類 一")
        AddShipment("D4-MAIL", "種類 二", "2100110", "1")
        Using driver As New FormDriver, form = FormDriver.Open(New CustomerDataInquiryForm("0"))
            ' Picking a label type filters the list without a search, and the empty value shows
            ' every type again.
            form.OkurijyoPrint.cmbOkurijyo.SelectedValue = "2100110"
            Assert.Contains("D4-MAIL", Shown(form))
            Assert.DoesNotContain("D4-PACK", Shown(form))
            form.OkurijyoPrint.cmbOkurijyo.SelectedValue = ""
            Assert.Contains("D4-PACK", Shown(form))
        End Using
    End Sub

    <Fact>
    Public Sub D5_TrashViewShowsOnlyTrashedRows()
        AddShipment("D5-LIVE", "ゴミ 一")
        AddShipment("D5-TRASH", "ゴミ 二", delKbn:="1")
        Using driver As New FormDriver, form = FormDriver.Open(New CustomerDataInquiryForm("0"))
            Assert.DoesNotContain("D5-TRASH", Shown(form))
            ' Switching to the trash view also disables printing and relabels the delete button as
            ' a permanent delete.
            FormDriver.Invoke(form.chkGomi, "OnClick", EventArgs.Empty)
            form.btnSearch.PerformClick()
            Assert.Contains("D5-TRASH", Shown(form))
            Assert.DoesNotContain("D5-LIVE", Shown(form))
            Assert.False(form.OkurijyoPrint.Enabled)
            Assert.Equal("削除", form.Controls.Find("fncDelete", True)(0).Text)
            FormDriver.Invoke(form.chkGomi, "OnClick", EventArgs.Empty)
            form.btnSearch.PerformClick()
            Assert.Contains("D5-LIVE", Shown(form))
            Assert.Equal("ゴミ箱へ", form.Controls.Find("fncDelete", True)(0).Text)
        End Using
    End Sub

    <Fact>
    Public Sub D6_TickingRowsCountsThemAndCtrlASelectsAll()
        AddShipment("D6-A", "選択 一")
        AddShipment("D6-B", "選択 二")
        Using driver As New FormDriver, form = FormDriver.Open(New CustomerDataInquiryForm("0"))
            Dim modify As Control = form.Controls.Find("fncModify", True)(0)
            Assert.False(modify.Enabled)
            Dim col As Integer = form.frgGrid.Cols("選択").Index
            ' The list index already equals grid row minus one, which is the row offset the click
            ' handler expects.
            FormDriver.Invoke(form.frgGrid, "OnCellContentClick", New DataGridViewCellEventArgs(col - 1, Shown(form).IndexOf("D6-A")))
            Assert.Equal("選択件数：1", form.lblSelectedCnt.Text)
            Assert.True(modify.Enabled)
            ' The ticked row's update_kbn becomes "1".
            Assert.Equal("1", form.frgGrid(Shown(form).IndexOf("D6-A") + 1, "update_kbn"))
            ' Ctrl+A is sent through the form's KeyDown handler and must tick every shown row.
            FormDriver.Invoke(form, "Frm420107M03P01V01_KeyDown", form, New KeyEventArgs(Keys.Control Or Keys.A))
            Assert.True(form.chkAll.Checked)
            Assert.Equal(Shown(form).Count, form.frgGrid.GetSelectCount())
            Assert.Equal(String.Format("選択件数：{0:#,##0}", Shown(form).Count), form.lblSelectedCnt.Text)
        End Using
    End Sub

    <Fact>
    Public Sub D20_ColumnLayoutIsSavedAndApplied()
        ' Where the saved layout for start mode "0" is written. It is deleted in Finally so later
        ' tests open with the default columns.
        Dim file As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Configuration", "Column", "420107M01P01V01_0.xml")
        Try
            Using driver As New FormDriver, form = FormDriver.Open(New CustomerDataInquiryForm("0"))
                Assert.True(form.frgGrid.Cols("tsuiseki_no").Visible)
                ' The handler unticks the tracking-number column and returns OK, as a user
                ' accepting the dialog would.
                driver.OnDialog(Of SubDispColumnChange)(Sub(dialog)
                                                            Dim list = dialog.Controls.OfType(Of CheckedListBox)().First()
                                                            list.SetItemChecked(list.Items.IndexOf("追跡番号"), False)
                                                            dialog.DialogResult = DialogResult.OK
                                                        End Sub)
                form.DisplayColumnChange()
                Assert.False(form.frgGrid.Cols("tsuiseki_no").Visible)
            End Using
            ' A second form must read the saved layout: the unticked column stays hidden and the
            ' others stay shown.
            Using driver As New FormDriver, form = FormDriver.Open(New CustomerDataInquiryForm("0"))
                Assert.False(form.frgGrid.Cols("tsuiseki_no").Visible)
                Assert.True(form.frgGrid.Cols("print_no").Visible)
            End Using
        Finally
            IO.File.Delete(file)
        End Try
    End Sub

    <Fact>
    Public Sub D21_NavigationHandsBackTheScreenAndMode()
        Using driver As New FormDriver, form = FormDriver.Open(New CustomerDataInquiryForm("2"))
            form.Controls.Find("fncGotoKiji", True)(0).PerformClickOn()
            ' retResult carries the target screen ID and the start mode, joined by a comma, and
            ' the list hides itself.
            Assert.Equal("420107M04P01V01,2", form.retResult)
            Assert.False(form.Visible)
        End Using
    End Sub

    <Fact>
    Public Sub D22_CollapsedStateIsRememberedPerUser()
        Using driver As New FormDriver
            Using form = FormDriver.Open(New CustomerDataInquiryForm("1"))
                ' Collapsing and closing must store "0" for this mode's form ID. Expanding and
                ' closing must then store "1".
                form.grpDetail.Minimize()
                form.Close()
            End Using
            Assert.Equal("0", Context.Sql("SELECT toggle_state FROM T070WrkToggleState WHERE form_id = '420107M01P01V01_1' AND control_id = 'grpDetail'"))
            Using form = FormDriver.Open(New CustomerDataInquiryForm("1"))
                Assert.True(form.grpDetail.collapseBox.IsPlus)
                form.grpDetail.Maxmize()
                form.Close()
            End Using
            Assert.Equal("1", Context.Sql("SELECT toggle_state FROM T070WrkToggleState WHERE form_id = '420107M01P01V01_1' AND control_id = 'grpDetail'"))
        End Using
    End Sub

    <Fact>
    Public Sub D23_DeliveryGroupCodeShowsItsNameOrRefusesAnUnknownCode()
        ' Clears any G23 left from a previous run before inserting it again.
        Context.Sql("DELETE FROM T070GrpDlivryPlcMst WHERE todoke_group_cd = 'G23'")
        Context.Sql("INSERT INTO T070GrpDlivryPlcMst (com_member_id, com_pc_id, login_group_id, login_user_id, todoke_group_cd, todoke_group_nm, del_kbn)" &
                    " VALUES ('0000000001', '01', '1', '1', 'G23', '得意先グループ', '0')")
        Using driver As New FormDriver, form = FormDriver.Open(New CustomerDataInquiryForm("0"))
            form.txtTODOKE_GROUP_CD.Text = "G23"
            ' CheckItem is private and is run through reflection. It returns True for a known code
            ' and fills in its name.
            Assert.True(CBool(FormDriver.Invoke(form, "CheckItem", form.txtTODOKE_GROUP_CD)))
            Assert.Equal("得意先グループ", form.lblTODOKE_GROUP_NM.Text)
            form.txtTODOKE_GROUP_CD.Text = "NONE"
            ' An unknown code must be refused, its name blanked, and an error message shown.
            Assert.False(CBool(FormDriver.Invoke(form, "CheckItem", form.txtTODOKE_GROUP_CD)))
            Assert.Equal("", form.lblTODOKE_GROUP_NM.Text)
            Assert.Contains("お届け先グループコードが存在しません。", driver.Messages)
        End Using
    End Sub

    <Fact>
    Public Sub D24_CloseStopsTheAddressEngine()
        Using driver As New FormDriver
            ' Not in a Using block because the test closes the form itself and checks the state
            ' afterwards.
            Dim form = FormDriver.Open(New CustomerDataInquiryForm("0"))
            Dim jis As String = ""
            ' While the form is open, the lookup returns 0 and a code. After Close, Timer1 is off
            ' and the same call returns -1.
            Assert.Equal(0L, SearchJisBridge.ShrJIS_GetJis("", "東京都千代田区千代田1-1", "", "", jis))
            Assert.Equal("13101000000", jis)
            form.Close()
            Assert.False(form.Timer1.Enabled)
            Assert.Equal(-1L, SearchJisBridge.ShrJIS_GetJis("", "東京都千代田区千代田1-1", "", "", jis))
        End Using
    End Sub

End Class

''' <summary>
''' Needed because Control.Find returns Control, which has no PerformClick. A control that is not a
''' Button throws on the cast.
''' </summary>
Friend Module ControlClick
    ''' <summary>Clicks a button found by name (Control.Find gives Control).</summary>
    <Runtime.CompilerServices.Extension>
    Friend Sub PerformClickOn(ByVal control As Control)
        CType(control, Button).PerformClick()
    End Sub
End Module
