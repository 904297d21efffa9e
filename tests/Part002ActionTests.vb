Imports jp.pelrora.LabelPrintClient
Imports jp.pelrora.LabelPrintClient.Deletion
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Configuration
Imports jp.pelrora.LabelPrintClient.Z02I01V01
Imports Xunit

''' <summary>Part 002: the list's actions (CustomerDataInquiryForm), jobs D7-D19, D25 and D26.</summary>
<Collection("db")>
Public Class Part002ActionTests

    ''' <summary>
    ''' xUnit builds a new instance of the class for every fact, so each test starts from its own
    ''' login. The shared "db" collection keeps these tests from running in parallel with the other
    ''' database tests in that collection.
    ''' </summary>
    Public Sub New()
        Context.Login()
    End Sub

    ''' <summary>
    ''' Delegates to the list tests' helper so both classes seed shipments the same way. It first
    ''' deletes any rows under the same kanri_no, then inserts three header rows and one body row,
    ''' and returns the kanri_no unchanged.
    ''' </summary>
    Private Shared Function AddShipment(ByVal kanri As String, ByVal name As String, Optional ByVal printNo As String = "1100510",
                                        Optional ByVal yubin As String = "0", Optional ByVal delKbn As String = "0") As String
        Return Part002ListTests.AddShipment(kanri, name, printNo, yubin, delKbn)
    End Function

    ''' <summary>
    ''' Gives the kanri_no of each grid row in display order, skipping grid row 0, so list position
    ''' i is grid row i + 1.
    ''' </summary>
    Private Shared Function Shown(ByVal form As CustomerDataInquiryForm) As List(Of String)
        Return Part002ListTests.Shown(form)
    End Function

    ''' <summary>Moves to the row and ticks its 選択 box, as a click on the box does.</summary>
    Private Shared Sub Tick(ByVal form As CustomerDataInquiryForm, ByVal kanri As String)
        ' IndexOf gives -1 for a shipment that is not listed, which makes row 0. The assertion
        ' below then fails with the kanri_no in the message instead of failing later on a bad
        ' index.
        Dim row As Integer = Shown(form).IndexOf(kanri) + 1
        Assert.True(row > 0, kanri & " is not listed")
        ' Moving the current row first matters because the click handler below is only told cell
        ' indexes. Setting Row keeps the grid's own current row in step with them.
        form.frgGrid.Row = row
        ' Both indexes are passed one lower than the grid's own Cols and Row numbering, the same
        ' shift the D6 list test uses. For example, the first listed shipment is grid row 1 and
        ' arrives in the handler as row 0.
        FormDriver.Invoke(form.frgGrid, "OnCellContentClick", New DataGridViewCellEventArgs(form.frgGrid.Cols("選択").Index - 1, row - 1))
    End Sub

    Private Shared Sub Click(ByVal form As Form, ByVal name As String)
        ' Find searches nested containers because of True, and the first match is taken. An
        ' unknown name throws on the index rather than failing an assertion.
        Dim button As Button = CType(form.Controls.Find(name, True)(0), Button)
        ' A disabled button ignores PerformClick, so checking Enabled first makes the test fail
        ' here with the button's name instead of silently doing nothing.
        Assert.True(button.Enabled, name & " is disabled")
        button.PerformClick()
    End Sub

    Private Shared Function Value(ByVal sql As String, ByVal kanri As String) As String
        ' Binds the single :kanri parameter and returns the result as text. A Nothing result
        ' becomes an empty string, so absent values compare equal to "".
        Return If(Context.Sql(sql, "kanri", kanri), String.Empty).ToString()
    End Function

    <Fact>
    Public Sub D7_DeleteMovesToTrashAndASecondDeleteRemovesTheRows()
        ' The first delete must move the ticked shipment to the trash (del_kbn "1") and hide it. A
        ' second delete from the trash view must remove its rows from every header and body table.
        AddShipment("D7-A", "削除 一")
        Using driver As New FormDriver, form = FormDriver.Open(New CustomerDataInquiryForm("0"))
            Tick(form, "D7-A")
            Click(form, "fncDelete")
            Assert.Equal("1", Value("SELECT del_kbn FROM T070DpcPlnTrxHer_3 WHERE kanri_no = :kanri", "D7-A"))
            Assert.DoesNotContain("D7-A", Shown(form))
            ' Invoking OnClick toggles the trash view as a user click would. The search after it
            ' reloads the grid so the trashed row can be ticked again.
            FormDriver.Invoke(form.chkGomi, "OnClick", EventArgs.Empty)
            form.btnSearch.PerformClick()
            Tick(form, "D7-A")
            Click(form, "fncDelete")
            ' Counting each table separately means a leftover row points straight at the table
            ' that kept it.
            For Each table As String In {"T070DpcPlnTrxHer_1", "T070DpcPlnTrxHer_2", "T070DpcPlnTrxHer_3", "T070DpcPlnTrxBDw"}
                Assert.Equal("0", Value("SELECT COUNT(*) FROM " & table & " WHERE kanri_no = :kanri", "D7-A"))
            Next
            ' Both deletes have finished here, so any row left in T070XclCtl by either one fails
            ' the test.
            Assert.Equal("0", Context.Sql("SELECT COUNT(*) FROM T070XclCtl").ToString())
        End Using
    End Sub

    <Fact>
    Public Sub D7_DeleteIsRefusedWhileAnotherMachineLocksTheRange()
        AddShipment("D7-L", "ロック 一")
        ' The key range 'D7-A' to 'D7-Z' covers 'D7-L' in string order. The delete therefore meets
        ' a range held by another machine, OTHER with user 9, whose names must appear in the
        ' refusal message.
        Context.Sql("INSERT INTO T070XclCtl (program_id, lock_kbn, key_from, key_to, machine_id, login_user_id) VALUES ('420107M01P01V01', '7', 'D7-A', 'D7-Z', 'OTHER', '9')")
        Try
            Using driver As New FormDriver, form = FormDriver.Open(New CustomerDataInquiryForm("0"))
                Tick(form, "D7-L")
                Click(form, "fncDelete")
                ' The refused delete must leave the shipment live, with del_kbn still "0", and
                ' show that single message.
                Assert.Equal("0", Value("SELECT del_kbn FROM T070DpcPlnTrxHer_3 WHERE kanri_no = :kanri", "D7-L"))
                Assert.Equal({"他の端末 (OTHER ユーザー 9) が処理中のデータです。しばらくしてから再度実行してください。"}, driver.Messages)
            End Using
        Finally
            ' Removed in Finally so a failed assertion cannot leave a foreign lock that blocks
            ' later delete tests.
            Context.Sql("DELETE FROM T070XclCtl WHERE machine_id = 'OTHER'")
        End Try
    End Sub

    <Fact>
    Public Sub D8_ModifyHandsTheSelectedShipmentToTheInputScreen()
        AddShipment("D8-M", "修正 一")
        Using driver As New FormDriver, form = FormDriver.Open(New CustomerDataInquiryForm("0"))
            Dim handed As New List(Of String)
            ' The handler is registered before the click. It receives the input screen when that
            ' screen opens, records the kanri_no of every record handed to it, and closes it so
            ' the click can return.
            driver.OnDialog(Of H02P01V01.MainForm)(Sub(f)
                                                       handed.AddRange(f.Records.Rows.Cast(Of DataRow).Select(Function(r) r("kanri_no").ToString()))
                                                       f.Close()
                                                   End Sub)
            Tick(form, "D8-M")
            Click(form, "fncModify")
            ' Exactly one record must be handed over: the ticked one.
            Assert.Equal({"D8-M"}, handed)
        End Using
    End Sub

    <Fact>
    Public Sub D8_RecoverIsRefusedWhileAnotherShipmentHasTheTrackingNumber()
        ' D8-R starts in the trash and D8-LIVE is live.
        AddShipment("D8-R", "復元 一", delKbn:="1")
        AddShipment("D8-LIVE", "復元 二")
        ' Giving both the same tsuiseki_no makes restoring D8-R a duplicate of a live shipment.
        Context.Sql("UPDATE T070DpcPlnTrxHer_1 SET tsuiseki_no = '888800000001' WHERE kanri_no IN ('D8-R', 'D8-LIVE')")
        Using driver As New FormDriver, form = FormDriver.Open(New CustomerDataInquiryForm("0"))
            ' In the trash view, fncModify acts as recovery, as the assertions below show: del_kbn
            ' stays "1" on refusal and becomes "0" on success.
            FormDriver.Invoke(form.chkGomi, "OnClick", EventArgs.Empty)
            form.btnSearch.PerformClick()
            Tick(form, "D8-R")
            Click(form, "fncModify")
            Assert.Equal("1", Value("SELECT del_kbn FROM T070DpcPlnTrxHer_3 WHERE kanri_no = :kanri", "D8-R"))
            Assert.Equal({"同一のお問い合わせ番号のデータが存在するので元に戻すことはできません。"}, driver.Messages)
            ' Giving the live shipment a different number removes the conflict. The search reloads
            ' the grid before the row is ticked again.
            Context.Sql("UPDATE T070DpcPlnTrxHer_1 SET tsuiseki_no = '888800000002' WHERE kanri_no = 'D8-LIVE'")
            form.btnSearch.PerformClick()
            Tick(form, "D8-R")
            Click(form, "fncModify")
            Assert.Equal("0", Value("SELECT del_kbn FROM T070DpcPlnTrxHer_3 WHERE kanri_no = :kanri", "D8-R"))
        End Using
    End Sub

    <Fact>
    Public Sub D9_NewYuPackAndYubinOpenTheInputScreenWithTheirEntryTypeTemplates()
        Using driver As New FormDriver, form = FormDriver.Open(New CustomerDataInquiryForm("0"))
            ' Each new-entry button is paired with the entry-type text its input screen title must
            ' contain.
            For Each pair In {Tuple.Create("fncNewYuPack", "入力方法 01"), Tuple.Create("fncNewYubin", "入力方法 02")}
                ' Both values are reset on each pass with markers. If a button opens no screen,
                ' the assertions fail instead of seeing the previous pass's values.
                Dim title As String = Nothing
                Dim templates As Integer = -1
                driver.OnDialog(Of H02P01V01.MainForm)(Sub(f)
                                                           title = f.Text
                                                           templates = f.Records.Rows.Count
                                                           f.Close()
                                                       End Sub)
                Click(form, pair.Item1)
                Assert.Contains(pair.Item2, title)
                ' The input screen must be handed exactly one template record.
                Assert.Equal(1, templates)
            Next
        End Using
    End Sub

    <Fact>
    Public Sub D9_NewYuPackInBranchModeNeedsABranchLink()
        ' In start mode "2", the button must refuse with only the missing-link message and never
        ' open the input screen.
        Using driver As New FormDriver, form = FormDriver.Open(New CustomerDataInquiryForm("2"))
            Dim opened As Boolean = False
            driver.OnDialog(Of H02P01V01.MainForm)(Sub(f)
                                                       opened = True
                                                       f.Close()
                                                   End Sub)
            Click(form, "fncNewYuPack")
            Assert.False(opened)
            Assert.Equal({"出店者の連携情報が登録されていません。"}, driver.Messages)
        End Using
    End Sub

    <Fact>
    Public Sub D10_CopyMakesNewShipmentsWithNewNumbers()
        AddShipment("D10-A", "複写 元一")
        ' The source carries a tracking number so the test can check that copies do not inherit
        ' it.
        Context.Sql("UPDATE T070DpcPlnTrxHer_1 SET tsuiseki_no = '777700000001' WHERE kanri_no = 'D10-A'")
        Using driver As New FormDriver, form = FormDriver.Open(New CustomerDataInquiryForm("0"))
            ' The copy dialog is answered with a count of 2 and confirmed, so two copies are
            ' expected.
            driver.OnDialog(Of Sub420107M01P01V01_1)(Sub(d)
                                                         d.cmbCopyCount.Value = "2"
                                                         d.btnCopy.PerformClick()
                                                     End Sub)
            Tick(form, "D10-A")
            Click(form, "fncCopy")
        End Using
        ' Copies are found by the source's recipient name with the source kanri_no excluded. There
        ' must be two, each live and without a tsuiseki_no.
        Assert.Equal("2", Context.Sql("SELECT COUNT(*) FROM T070DpcPlnTrxHer_1 h1 JOIN T070DpcPlnTrxHer_3 h3 ON h3.kanri_no = h1.kanri_no" &
                                      " WHERE h1.todoke_kokyaku1_nm = '複写 元一' AND h1.kanri_no <> 'D10-A' AND h1.tsuiseki_no IS NULL AND h3.del_kbn = '0'").ToString())
        ' AddShipment gives the source exactly one body row, so two matching body rows means one
        ' copied body row per copy.
        Assert.Equal("2", Context.Sql("SELECT COUNT(*) FROM T070DpcPlnTrxBDw b JOIN T070DpcPlnTrxHer_1 h1 ON h1.kanri_no = b.kanri_no" &
                                      " WHERE h1.todoke_kokyaku1_nm = '複写 元一' AND h1.kanri_no <> 'D10-A'").ToString())
    End Sub

    <Fact>
    Public Sub D11_MultiParcelReplacesTheShipmentWithNumberedParcels()
        AddShipment("D11-A", "複数 一")
        Using driver As New FormDriver, form = FormDriver.Open(New CustomerDataInquiryForm("0"))
            ' Asks for three parcels and confirms.
            driver.OnDialog(Of Sub420107M01P01V01_3)(Sub(d)
                                                         d.cmbYusoKosu.SelectedValue = "3"
                                                         d.btnCreate.PerformClick()
                                                     End Sub)
            Tick(form, "D11-A")
            Click(form, "fncChangeYusoKosu")
        End Using
        ' The original is moved to the trash rather than changed in place.
        Assert.Equal("1", Value("SELECT del_kbn FROM T070DpcPlnTrxHer_3 WHERE kanri_no = :kanri", "D11-A"))
        ' Shared FROM/WHERE for the new parcels: same recipient name, source excluded, joined to
        ' _2 where the parcel fields are kept.
        Dim parcels As String = "FROM T070DpcPlnTrxHer_1 h1 JOIN T070DpcPlnTrxHer_2 h2 ON h2.kanri_no = h1.kanri_no WHERE h1.todoke_kokyaku1_nm = '複数 一' AND h1.kanri_no <> 'D11-A'"
        Assert.Equal("3", Context.Sql("SELECT COUNT(DISTINCT h1.kanri_no) " & parcels).ToString())
        ' All parcels that record a count of 3 must share a single group number.
        Assert.Equal("1", Context.Sql("SELECT COUNT(DISTINCT h2.yuso_kosu_syuyaku_no) " & parcels & " AND h2.yuso_kosu = 3").ToString())
        ' Branch numbers 1, 2 and 3 add up to 6 in any row order. A repeated number such as 1, 1,
        ' 3 would give 5 and fail.
        Assert.Equal("6", Context.Sql("SELECT SUM(h2.yuso_kosu_eda_no) " & parcels).ToString())
        ' Each of the three parcels must have received its own body row.
        Assert.Equal("3", Context.Sql("SELECT COUNT(*) FROM T070DpcPlnTrxBDw b WHERE b.kanri_no IN (SELECT h1.kanri_no " & parcels & ")").ToString())
    End Sub

    <Fact>
    Public Sub D12_ChangeRequestingBranchCopiesTheBranchAddress()
        AddShipment("D12-A", "依頼先 一")
        ' Starting from input_hojo_kbn "1" makes the change to "3", checked below, observable.
        Context.Sql("UPDATE T070DpcPlnTrxHer_3 SET input_hojo_kbn = '1' WHERE kanri_no = 'D12-A'")
        ' The link row for the logged-in member, PC and user, valid over a wide date range,
        ' carries the name, postal code, address and phone the change should copy.
        Context.Sql("INSERT INTO T070MemberBchShpLnkageDic (com_member_id, com_pc_id, login_user_id, lin_shop_seq, lin_shop_cop_cd, lin_shop_cd," &
                    " apl_stt_ymd, apl_tmt_ymd, lin_shop_nm, saki_zip, saki_adr1, saki_nm1, saki_keisho_kbn, saki_tel)" &
                    " VALUES ('0000000001', '01', '1', '12', 'C12', 'S12', 20000101, 99991231, '横浜支店', '2310000', '神奈川県横浜市中区', '横浜支店', '1', '0451112222')")
        Try
            Using driver As New FormDriver, form = FormDriver.Open(New CustomerDataInquiryForm("0"))
                ' The dialog is confirmed without choosing, so the assertions below need the
                ' inserted branch to be the preselected one.
                driver.OnDialog(Of Sub420107M01P01V01_2)(Sub(d) d.btnUpdate.PerformClick())
                Tick(form, "D12-A")
                Click(form, "fncChangeIraisaki")
            End Using
            ' The branch name and address must land in _2, and input_hojo_kbn must become "3".
            Assert.Equal("横浜支店", Value("SELECT lin_shop_nm FROM T070DpcPlnTrxHer_2 WHERE kanri_no = :kanri", "D12-A"))
            Assert.Equal("神奈川県横浜市中区", Value("SELECT syuka_kokyaku_adr1 FROM T070DpcPlnTrxHer_2 WHERE kanri_no = :kanri", "D12-A"))
            Assert.Equal("3", Value("SELECT input_hojo_kbn FROM T070DpcPlnTrxHer_3 WHERE kanri_no = :kanri", "D12-A"))
        Finally
            ' Removed by lin_shop_seq in Finally so other tests see only their own link rows.
            Context.Sql("DELETE FROM T070MemberBchShpLnkageDic WHERE lin_shop_seq = '12'")
        End Try
    End Sub

    <Fact>
    Public Sub D25_RequestingBranchDialogSavesNothingWhenTheUserSaysNo()
        AddShipment("D25-A", "依頼先 二")
        ' Only the name and validity dates are given, which is enough for the dialog to list the
        ' branch.
        Context.Sql("INSERT INTO T070MemberBchShpLnkageDic (com_member_id, com_pc_id, login_user_id, lin_shop_seq, lin_shop_nm, apl_stt_ymd, apl_tmt_ymd)" &
                    " VALUES ('0000000001', '01', '1', '25', '静岡支店', 20000101, 99991231)")
        Try
            Using driver As New FormDriver, form = FormDriver.Open(New CustomerDataInquiryForm("0"))
                Dim stayedOpen As Boolean
                Dim shop As String = Nothing
                driver.OnDialog(Of Sub420107M01P01V01_2)(Sub(d)
                                                             ' Reads the preselected entry so the test can check
                                                             ' that the inserted branch reached the dialog.
                                                             shop = d.cmbLin_shop_cop_cd.Text
                                                             ' Setting driver.Answer to No before Update makes
                                                             ' the confirmation prompt answer No. The dialog must
                                                             ' then stay visible with DialogResult None, and
                                                             ' Cancel closes it.
                                                             driver.Answer = DialogResult.No
                                                             d.btnUpdate.PerformClick()
                                                             stayedOpen = d.Visible AndAlso d.DialogResult = DialogResult.None
                                                             d.btnCancel.PerformClick()
                                                         End Sub)
                Tick(form, "D25-A")
                Click(form, "fncChangeIraisaki")
                Assert.True(stayedOpen)
                Assert.Equal("静岡支店", shop)
            End Using
            ' Nothing was saved: lin_shop_nm is still empty.
            Assert.Equal("", Value("SELECT lin_shop_nm FROM T070DpcPlnTrxHer_2 WHERE kanri_no = :kanri", "D25-A"))
        Finally
            Context.Sql("DELETE FROM T070MemberBchShpLnkageDic WHERE lin_shop_seq = '25'")
        End Try
    End Sub

    <Fact>
    Public Sub D13_BulkChangeHandsOverTheSelectionAndTheirGroupOnce()
        For Each kanri As String In {"D13-A", "D13-B", "D13-C"}
            AddShipment(kanri, "一括 " & kanri)
        Next
        ' All three share group 'G13', but only two are ticked below. The bulk change screen must
        ' still receive the third.
        Context.Sql("UPDATE T070DpcPlnTrxHer_2 SET yuso_kosu_syuyaku_no = 'G13' WHERE kanri_no IN ('D13-A', 'D13-B', 'D13-C')")
        Using driver As New FormDriver, form = FormDriver.Open(New CustomerDataInquiryForm("0"))
            Dim handed As New List(Of String)
            driver.OnDialog(Of H02P01V02.Frm420107H02P01V02)(Sub(f)
                                                                 handed.AddRange(f.Records.Rows.Cast(Of DataRow).Select(Function(r) r("kanri_no").ToString()))
                                                                 f.Close()
                                                             End Sub)
            Tick(form, "D13-A")
            Tick(form, "D13-B")
            Click(form, "fncPackageUpdate")
            ' Sorting removes any dependence on hand-over order. A shipment handed over twice
            ' would make the sequence longer than three and fail.
            Assert.Equal({"D13-A", "D13-B", "D13-C"}, handed.OrderBy(Function(k) k))
        End Using
    End Sub

    <Fact>
    Public Sub D14_AggregationHandsOverTheSelectionAndTheirGroupOnce()
        For Each kanri As String In {"D14-A", "D14-B", "D14-C"}
            AddShipment(kanri, "集約 " & kanri)
        Next
        ' Same check as D13, but the group is syuyaku_kanri_no 'S14' in _1, and the aggregation
        ' screen must receive all three.
        Context.Sql("UPDATE T070DpcPlnTrxHer_1 SET syuyaku_kanri_no = 'S14' WHERE kanri_no IN ('D14-A', 'D14-B', 'D14-C')")
        Using driver As New FormDriver, form = FormDriver.Open(New CustomerDataInquiryForm("0"))
            Dim handed As New List(Of String)
            driver.OnDialog(Of H06P01V01.Frm420107H06P01V01)(Sub(f)
                                                                 handed.AddRange(f.Records.Rows.Cast(Of DataRow).Select(Function(r) r("kanri_no").ToString()))
                                                                 f.Close()
                                                             End Sub)
            Tick(form, "D14-A")
            Tick(form, "D14-B")
            Click(form, "fncSyuyakuSyori")
            Assert.Equal({"D14-A", "D14-B", "D14-C"}, handed.OrderBy(Function(k) k))
        End Using
    End Sub

    <Fact>
    Public Sub D15_FileImportThroughPart001ShowsTheImportedShipment()
        ' Rows are cleared from the other tables while _1 still identifies them through
        ' okyakusama_kanri_no. Deleting from _1 first would leave rows the subquery can no longer
        ' reach.
        For Each table As String In {"T070DpcPlnTrxHer_2", "T070DpcPlnTrxHer_3", "T070DpcPlnTrxBDw"}
            Context.Sql("DELETE FROM " & table & " WHERE kanri_no IN (SELECT kanri_no FROM T070DpcPlnTrxHer_1 WHERE okyakusama_kanri_no LIKE 'S1%')")
        Next
        Context.Sql("DELETE FROM T070DpcPlnTrxHer_1 WHERE okyakusama_kanri_no LIKE 'S1%'")
        ' A uniquely named temp copy is used, so each run imports a fresh file and the fixture
        ' itself is never touched.
        Dim file As String = IO.Path.Combine(IO.Path.GetTempPath(), "p002_" & Guid.NewGuid().ToString("N") & ".csv")
        ' The fixture sits in a data folder two levels above the test binaries.
        IO.File.Copy(IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "..", "..", "data", "p001_shipments.csv"), file)
        Try
            Using driver As New FormDriver, form = FormDriver.Open(New CustomerDataInquiryForm("0"))
                Dim mode As Integer = -1
                ' The handler records StartMode, chooses the CSV filter and path, and runs
                ' btnOk_Click through reflection. It closes the dialog only if the import has not
                ' already disposed it.
                driver.OnDialog(Of Z01T01V02.DataImportExportForm)(Sub(f)
                                                                      mode = f.StartMode
                                                                      ' Registered inside the first handler so it is ready
                                                                      ' before btnOk_Click opens the result window, which
                                                                      ' it then closes so the import can return.
                                                                      driver.OnDialog(Of Z01T01V02.ImportResultForm)(Sub(r) r.Close())
                                                                      f.cmbFilter.SelectedIndex = f.cmbFilter.FindStringExact("発送予定CSV")
                                                                      f.txtPath.Text = file
                                                                      FormDriver.Invoke(f, "btnOk_Click", f.btnOk, EventArgs.Empty)
                                                                      If Not f.IsDisposed Then f.Close()
                                                                  End Sub)
                Click(form, "fncFileInput")
                Assert.Equal(0, mode)
                ' The imported S101 shipment's kanri_no is read back from the database, and it
                ' must be in the grid, which shows the list refreshed after the import.
                Assert.Contains(Context.Sql("SELECT kanri_no FROM T070DpcPlnTrxHer_1 WHERE okyakusama_kanri_no = 'S101'").ToString(), Shown(form))
            End Using
        Finally
            IO.File.Delete(file)
        End Try
    End Sub

    <Fact>
    Public Sub D16_FileExportThroughPart001WritesTheSelectedShipment()
        AddShipment("D16-A", "出力 一")
        AddShipment("D16-B", "出力 二")
        ' part 001 exports in branch mode (2) only the branch-linked shipments
        Context.Sql("UPDATE T070DpcPlnTrxHer_2 SET syuka_renkei_kbn = '1' WHERE kanri_no IN ('D16-A', 'D16-B')")
        Dim file As String = Part001ExportTests.TempPath(".csv")
        Using driver As New FormDriver, form = FormDriver.Open(New CustomerDataInquiryForm("2"))
            Dim mode As Integer = -1
            driver.OnDialog(Of Z01T01V02.DataImportExportForm)(Sub(f)
                                                                  mode = f.StartMode
                                                                  f.cmbFilter.SelectedIndex = f.cmbFilter.FindStringExact("発送予定CSV出力")
                                                                  f.txtPath.Text = file
                                                                  FormDriver.Invoke(f, "btnOk_Click", f.btnOk, EventArgs.Empty)
                                                                  If Not f.IsDisposed Then f.Close()
                                                              End Sub)
            Tick(form, "D16-A")
            Click(form, "fncFileOutput")
            Assert.Equal(2, mode)
            ' The driver's messages form the failure text, so an export error shows up in the test
            ' result.
            Assert.True(IO.File.Exists(file.Replace("\", "/")), String.Join(" / ", driver.Messages))
        End Using
        ' The export is read as Shift_JIS so the Japanese names can be matched.
        Dim text As String = IO.File.ReadAllText(file.Replace("\", "/"), System.Text.Encoding.GetEncoding("Shift_JIS"))
        IO.File.Delete(file.Replace("\", "/"))
        Assert.Contains("出力 一", text)
        Assert.DoesNotContain("出力 二", text)
    End Sub

    <Fact>
    Public Sub D17_PrintGivesTrackingNumbersAndMarksThePrintedShipment()
        AddShipment("D17-A", "印刷 一")
        Using driver As New FormDriver, form = FormDriver.Open(New CustomerDataInquiryForm("0"))
            ' The preview handler presses its button labelled 印刷 instead of closing, so printing
            ' goes ahead.
            driver.OnDialog(Of P01P01V02.Frm420107P01P01V02)(Sub(f) f.Controls.OfType(Of Button)().First(Function(b) b.Text = "印刷").PerformClick())
            ' The label type is chosen before ticking. D4 shows that choosing a type filters the
            ' list, and the default print_no keeps D17-A listed.
            form.OkurijyoPrint.cmbOkurijyo.SelectedValue = "1100510"
            Tick(form, "D17-A")
            form.OkurijyoPrint.cmdOkurijyo.PerformClick()
            Assert.DoesNotContain("D17-A", Shown(form))
        End Using
        ' The tracking number must be twelve digits beginning 12345.
        Assert.Matches("^12345\d{7}$", Value("SELECT tsuiseki_no FROM T070DpcPlnTrxHer_1 WHERE kanri_no = :kanri", "D17-A"))
        Assert.NotEqual("", Value("SELECT okuriprint_ymd FROM T070DpcPlnTrxHer_3 WHERE kanri_no = :kanri", "D17-A"))
        ' Printing must leave no entry behind in T070XclCtl.
        Assert.Equal("0", Context.Sql("SELECT COUNT(*) FROM T070XclCtl").ToString())
    End Sub

    <Fact>
    Public Sub D17_PrintOfPartOfAMultiParcelGroupPrintsTheWholeGroup()
        AddShipment("D17-G1", "個口 一")
        AddShipment("D17-G2", "個口 二")
        ' Both shipments are put in group 'G17' with a parcel count of 2, and only G1 is ticked
        ' below.
        Context.Sql("UPDATE T070DpcPlnTrxHer_2 SET yuso_kosu_syuyaku_no = 'G17', yuso_kosu = 2 WHERE kanri_no IN ('D17-G1', 'D17-G2')")
        Using driver As New FormDriver, form = FormDriver.Open(New CustomerDataInquiryForm("0"))
            driver.OnDialog(Of P01P01V02.Frm420107P01P01V02)(Sub(f) f.Controls.OfType(Of Button)().First(Function(b) b.Text = "印刷").PerformClick())
            form.OkurijyoPrint.cmbOkurijyo.SelectedValue = "1100510"
            Tick(form, "D17-G1")
            form.OkurijyoPrint.cmdOkurijyo.PerformClick()
            ' Only the first message is checked, the start confirmation, because the whole group's
            ' output may add more.
            Assert.Equal("宛先ラベル発行または集荷依頼票発行を開始します。よろしいですか？", driver.Messages(0))
        End Using
        ' Both members of the group must have tracking numbers, so the unticked parcel was printed
        ' too.
        For Each kanri As String In {"D17-G1", "D17-G2"}
            Assert.Matches("^12345\d{7}$", Value("SELECT tsuiseki_no FROM T070DpcPlnTrxHer_1 WHERE kanri_no = :kanri", kanri))
        Next
    End Sub

    <Fact>
    Public Sub D17_SendInDestinationModeGoesThroughTheCenter()
        AddShipment("D17-S", "送信 一")
        ' Linking D17-S to another member's PC and user makes it visible in start mode "1", which
        ' lists only linked rows.
        Context.Sql("UPDATE T070DpcPlnTrxHer_2 SET saki_com_member_id = '0000000009', saki_com_pc_id = '01', saki_login_user_id = '5' WHERE kanri_no = 'D17-S'")
        ' env_kbn is set to "0" for the send and restored to "1" in Finally so other tests keep
        ' the seeded value.
        Context.Sql("UPDATE T070MemberDic SET env_kbn = '0' WHERE com_member_id = '0000000001'")
        Try
            Using driver As New FormDriver, form = FormDriver.Open(New CustomerDataInquiryForm("1"))
                form.OkurijyoPrint.cmbOkurijyo.SelectedValue = "1100510"
                Tick(form, "D17-S")
                form.OkurijyoPrint.cmdOkurijyo.PerformClick()
                Assert.DoesNotContain("D17-S", Shown(form))
                ' The send must leave the list and report exactly one success message.
                Assert.Equal({"送信処理が正常に終了しました。"}, driver.Messages)
            End Using
        Finally
            Context.Sql("UPDATE T070MemberDic SET env_kbn = '1' WHERE com_member_id = '0000000001'")
        End Try
        ' A tracking number, yoyakumake_ymd and saki_renkeisoshin_ymd must all be filled after the
        ' send.
        Assert.NotEqual("", Value("SELECT tsuiseki_no FROM T070DpcPlnTrxHer_1 WHERE kanri_no = :kanri", "D17-S"))
        Assert.NotEqual("", Value("SELECT yoyakumake_ymd FROM T070DpcPlnTrxHer_3 WHERE kanri_no = :kanri", "D17-S"))
        Assert.NotEqual("", Value("SELECT saki_renkeisoshin_ymd FROM T070DpcPlnTrxHer_3 WHERE kanri_no = :kanri", "D17-S"))
    End Sub

    <Fact>
    Public Sub D17_PrintNeedsALabelTypeAndATickedRow()
        AddShipment("D17-N", "印刷 二")
        Using driver As New FormDriver, form = FormDriver.Open(New CustomerDataInquiryForm("0"))
            ' Counts preview openings, which must stay zero because both presses below are
            ' refused.
            Dim previews As Integer = 0
            driver.OnDialog(Of P01P01V02.Frm420107P01P01V02)(Sub(f)
                                                                 previews += 1
                                                                 f.Close()
                                                             End Sub)
            form.OkurijyoPrint.cmbOkurijyo.SelectedValue = "1100510"
            ' The first press has no ticked row and gets the no-data message. The second has a
            ' ticked row but no label type. The messages must appear in that order.
            form.OkurijyoPrint.cmdOkurijyo.PerformClick()
            form.OkurijyoPrint.cmbOkurijyo.SelectedValue = ""
            Tick(form, "D17-N")
            form.OkurijyoPrint.cmdOkurijyo.PerformClick()
            Assert.Equal({"印刷対象データがありません。", "送り状種類がありません。"}, driver.Messages)
            Assert.Equal(0, previews)
        End Using
        ' Neither refused press may assign a tracking number.
        Assert.Equal("", Value("SELECT tsuiseki_no FROM T070DpcPlnTrxHer_1 WHERE kanri_no = :kanri", "D17-N"))
    End Sub

    <Fact>
    Public Sub D18_BulkFareWritesTheAmountsAndCountsThem()
        AddShipment("D18-P", "運賃 一")
        ' D18-M uses the other print_no and yubin pair, so one fare of each kind is computed.
        AddShipment("D18-M", "運賃 二", "2100110", "1")
        Using driver As New FormDriver, form = FormDriver.Open(New CustomerDataInquiryForm("0"))
            Tick(form, "D18-P")
            Tick(form, "D18-M")
            Click(form, "fncUnchinUpdate")
            ' The private counter m_UnchinSuccess is read through reflection and must count both
            ' shipments.
            Assert.Equal(2, CInt(GetType(CustomerDataInquiryForm).GetField("m_UnchinSuccess", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(form)))
        End Using
        ' ゆうパック 60 size, same prefecture (810), minus the counter drop-off discount (120)
        Assert.Equal("690", Value("SELECT unchin_amn FROM T070DpcPlnTrxHer_3 WHERE kanri_no = :kanri", "D18-P"))
        ' ゆうメール 500 g
        Assert.Equal("310", Value("SELECT ryosyu_amn FROM T070DpcPlnTrxHer_3 WHERE kanri_no = :kanri", "D18-M"))
        ' The weight stored for D18-M equals the 500 that AddShipment seeds into
        ' shohin_jyuryo_amn.
        Assert.Equal("500", Value("SELECT shikii_jyuryo FROM T070DpcPlnTrxHer_2 WHERE kanri_no = :kanri", "D18-M"))
    End Sub

    <Fact>
    Public Sub D19_SendReceiveTakesInTheShipmentsSentToThisUser()
        ' another member sends a shipment to this member, PC and user through the center stand-in
        Dim keys As String = "'0000000007', '01', '1', '7', 'D19-A', '1', '1'"
        ' The shipment belongs to member 0000000007, user 7, and its _2 row names member
        ' 0000000001, PC 01, user 1 as the destination.
        Context.Sql("INSERT INTO T070DpcPlnTrxHer_1 (com_member_id, com_pc_id, login_group_id, login_user_id, kanri_no, meisai_no, meisai_eda_no, todoke_kokyaku1_nm)" &
                    " VALUES (" & keys & ", '受信 一')")
        Context.Sql("INSERT INTO T070DpcPlnTrxHer_2 (com_member_id, com_pc_id, login_group_id, login_user_id, kanri_no, meisai_no, meisai_eda_no," &
                    " saki_com_member_id, saki_com_pc_id, saki_login_user_id) VALUES (" & keys & ", '0000000001', '01', '1')")
        Context.Sql("INSERT INTO T070DpcPlnTrxHer_3 (com_member_id, com_pc_id, login_group_id, login_user_id, kanri_no, meisai_no, meisai_eda_no, del_kbn)" &
                    " VALUES (" & keys & ", '0')")
        Try
            ' Sending runs as member 0000000007. Any error text is returned in message and used as
            ' the failure text.
            SystemContext.ComMemberID = "0000000007"
            Dim message As String = Nothing
            Assert.True(CenterServiceAction.ExecuteCenterLinkageAction(New CenterServiceAction.ExecuteFlg With {.SYUKKASAKI_RENKEI_MOTO_SEND = True}, "7", "", message), message)
            ' The context is switched back to the receiving member, with env_kbn "0", before the
            ' list is opened.
            SystemContext.ComMemberID = "0000000001"
            Context.Sql("UPDATE T070MemberDic SET env_kbn = '0' WHERE com_member_id = '0000000001'")
            Using driver As New FormDriver, form = FormDriver.Open(New CustomerDataInquiryForm("0"))
                form.SakiDataRecv()
                ' At least one row must be received, since other data may arrive along with D19-A.
                Assert.True(CenterServiceAction.SyukaDataRcvCnt >= 1)
                Assert.Equal({"出荷先データの送受信を開始します。よろしいですか？", "出荷先データを受信しました。"}, driver.Messages)
            End Using
            ' The received copy exists under member 0000000001 with the same kanri_no and name,
            ' and moto_commember_id records the sender.
            Assert.Equal("受信 一", Context.Sql("SELECT todoke_kokyaku1_nm FROM T070DpcPlnTrxHer_1 WHERE com_member_id = '0000000001' AND kanri_no = 'D19-A'"))
            Assert.Equal("0000000007", Context.Sql("SELECT moto_commember_id FROM T070DpcPlnTrxHer_1 WHERE com_member_id = '0000000001' AND kanri_no = 'D19-A'"))
        Finally
            ' Finally restores the member and env_kbn. It deletes D19-A by kanri_no alone, which
            ' removes both the sent and the received rows.
            SystemContext.ComMemberID = "0000000001"
            Context.Sql("UPDATE T070MemberDic SET env_kbn = '1' WHERE com_member_id = '0000000001'")
            For Each table As String In {"T070DpcPlnTrxHer_1", "T070DpcPlnTrxHer_2", "T070DpcPlnTrxHer_3"}
                Context.Sql("DELETE FROM " & table & " WHERE kanri_no = 'D19-A'")
            Next
        End Try
    End Sub

    <Fact>
    Public Sub D26_MultiParcelDialogNeedsADate()
        AddShipment("D26-A", "複数 二")
        Using driver As New FormDriver, form = FormDriver.Open(New CustomerDataInquiryForm("0"))
            driver.OnDialog(Of Sub420107M01P01V01_3)(Sub(d)
                                                         ' With the date cleared, Create must be refused with
                                                         ' the date message. Cancel then closes the dialog so
                                                         ' the click returns.
                                                         d.txtHAISOYOTEIDD_YMD.Text = ""
                                                         d.btnCreate.PerformClick()
                                                         d.btnCancel.PerformClick()
                                                     End Sub)
            Tick(form, "D26-A")
            Click(form, "fncChangeYusoKosu")
            Assert.Equal({"発送予定日時を入力してください。"}, driver.Messages)
        End Using
        ' The refused split must leave the original live.
        Assert.Equal("0", Value("SELECT del_kbn FROM T070DpcPlnTrxHer_3 WHERE kanri_no = :kanri", "D26-A"))
    End Sub

End Class
