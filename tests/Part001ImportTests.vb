Imports System.IO
Imports System.Text
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Configuration
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Forms
Imports jp.pelrora.LabelPrintClient.Z01T01V02
Imports Xunit

''' <summary>Part 001: import of delimited-text and fixed-length files (DataImportExportForm, job X1), per data type.</summary>
<Collection("db")>
Public Class Part001ImportTests

    ''' <summary>
    ''' xUnit builds a new instance of the class for each test, so this login runs before every test
    ''' method.
    ''' </summary>
    Public Sub New()
        Context.Login()
    End Sub

    ''' <summary>
    ''' Imports <paramref name="lines"/> written in <paramref name="encoding"/> through the import screen with the seeded filter,
    ''' and returns the counts the result dialog was given.
    ''' </summary>
    Private Shared Function Import(ByVal dataPtn As String, ByVal filter As String, ByVal encoding As Encoding, ParamArray lines() As String) As Hashtable
        ' A GUID in the name keeps each temporary file unique, so no test finds an earlier file.
        ' The extension is always .csv, whatever the filter reads.
        Dim path As String = IO.Path.Combine(IO.Path.GetTempPath(), "p001_" & Guid.NewGuid().ToString("N") & ".csv")
        ' Lines are joined with CRLF and a final CRLF is added, so the last record ends like the
        ' others. The caller picks the encoding, for example Shift_JIS or UTF-8.
        File.WriteAllText(path, String.Join(vbCrLf, lines) & vbCrLf, encoding)
        Return Run(dataPtn, filter, path)
    End Function

    ''' <summary>Imports tests/data/<paramref name="file"/> with the seeded filter.</summary>
    Private Shared Function ImportFile(ByVal dataPtn As String, ByVal filter As String, ByVal file As String,
                                       Optional ByVal setUp As Action(Of DataImportExportForm) = Nothing) As Hashtable
        ' The copy keeps the source file's own extension (.csv, .tsv, .txt) under a GUID name, so
        ' File.Copy never meets an existing target.
        Dim path As String = IO.Path.Combine(IO.Path.GetTempPath(), "p001_" & Guid.NewGuid().ToString("N") & IO.Path.GetExtension(file))
        ' The source is resolved from the test binary folder, two levels up and then into data.
        IO.File.Copy(IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "..", "..", "data", file), path)
        Return Run(dataPtn, filter, path, setUp)
    End Function

    ''' <summary>
    ''' Runs an import on the screen for the data type dataPtn and returns the private counts table
    ''' of the result dialog. The keys read elsewhere are SYORI_NO, IMPORT_COUNT and
    ''' NOT_IMPORT_COUNT.
    ''' </summary>
    Private Shared Function Run(ByVal dataPtn As String, ByVal filter As String, ByVal path As String,
                                Optional ByVal setUp As Action(Of DataImportExportForm) = Nothing) As Hashtable
        ' Stays Nothing unless the result dialog opens. The assertion below uses this to fail with
        ' the captured messages.
        Dim counts As Hashtable = Nothing
        Using driver As New FormDriver, form = FormDriver.Open(New DataImportExportForm("1", dataPtn, "420107Z01T01V02"))
            ' Selects the filter by its exact display text. If no item matches, FindStringExact
            ' returns -1, and setting that index clears the selection.
            form.cmbFilter.SelectedIndex = form.cmbFilter.FindStringExact(filter)
            form.txtPath.Text = path
            ' The callback runs after the filter and the path are set. It can override them or
            ' read them, as LastFilterAndPathAreRemembered does with txtPath.
            If setUp IsNot Nothing Then setUp(form)
            ' The handler has to be registered before the OK click that brings up the result
            ' dialog.
            driver.OnDialog(Of ImportResultForm)(Sub(f)
                                                      ' The counts are read through reflection from the
                                                      ' private field m_hashRecord. Closing the dialog
                                                      ' then lets the click handler return.
                                                      counts = CType(f.GetType().GetField("m_hashRecord", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).GetValue(f), Hashtable)
                                                      f.Close()
                                                  End Sub)
            ' Calls the form's private OK handler by name, just as a button click would.
            FormDriver.Invoke(form, "btnOk_Click", form.btnOk, EventArgs.Empty)
            ' On failure, the message lists every message box text the driver caught, joined by "
            ' / ".
            Assert.True(counts IsNot Nothing, String.Join(" / ", driver.Messages))
        End Using
        File.Delete(path)
        Return counts
    End Function

    ''' <summary>The error codes of a record of the import's error list, in order ("" when none).</summary>
    Private Shared Function Errors(ByVal counts As Hashtable, ByVal recNo As Integer) As String
        ' string_agg joins one record's error codes in renban order, for example "01" or
        ' "...,47,AF". A record with no errors gives null, which becomes "". SYORI_NO ties the
        ' list to this import run.
        Return CStr(If(Context.Sql("select string_agg(err_naiyo, ',' order by renban) from t070implistbody where syori_no = :no and rec_no = :rec",
                                   "no", counts("SYORI_NO"), "rec", recNo), ""))
    End Function

    ''' <summary>
    ''' Deletes every shipment whose customer management number starts with keyPrefix. For example,
    ''' "S1" matches S101 to S103. The child tables are cleared first because their subquery finds
    ''' kanri_no through the header rows, which are deleted last.
    ''' </summary>
    Private Shared Sub DeleteShipments(ByVal keyPrefix As String)
        For Each table As String In {"t070dpcplntrxher_2", "t070dpcplntrxher_3", "t070dpcplntrxbdw"}
            Context.Sql("delete from " & table & " where kanri_no in (select kanri_no from t070dpcplntrxher_1 where okyakusama_kanri_no like :k)", "k", keyPrefix & "%")
        Next
        Context.Sql("delete from t070dpcplntrxher_1 where okyakusama_kanri_no like :k", "k", keyPrefix & "%")
    End Sub

    ''' <summary>
    ''' column is pasted into the SQL as it stands, so callers may pass a concatenated expression.
    ''' The inner joins on kanri_no, meisai_no and meisai_eda_no need rows in all three header
    ''' tables. A refused shipment therefore returns Nothing.
    ''' </summary>
    Private Shared Function Shipment(ByVal column As String, ByVal key As String) As Object
        Return Context.Sql("select " & column & " from t070dpcplntrxher_1 h1 join t070dpcplntrxher_2 h2 using (kanri_no, meisai_no, meisai_eda_no)" &
                           " join t070dpcplntrxher_3 h3 using (kanri_no, meisai_no, meisai_eda_no) where h1.okyakusama_kanri_no = :k", "k", key)
    End Function

    <Fact>
    Public Sub ShipmentPlans()
        DeleteShipments("S1")
        ' Records of the data file are numbered from 1. Records 2 and 3 are expected to be
        ' refused.
        Dim counts = ImportFile("1", "発送予定CSV", "p001_shipments.csv")
        ' 種別 "P" converted to yubin_sbt "0"; zip, JIS code and sorting number from the address dictionary; detail row
        Assert.Equal("山田太郎|0|1000001|13101000000|1", Shipment("todoke_kokyaku1_nm || '|' || yubin_sbt || '|' || todoke_kokyaku_zip || '|' || todoke_kokyaku_jis || '|' || input_kbn", "S101"))
        ' The sorting number must have been filled in, whatever its value.
        Assert.NotEqual("", CStr(Shipment("h3.shiwake_no", "S101")))
        ' Finds the detail row by its quantity 2 and checks its product name.
        Assert.Equal("りんご", Context.Sql("select b.shohin_nm from t070dpcplntrxbdw b join t070dpcplntrxher_1 h using (kanri_no) where h.okyakusama_kanri_no = 'S101' and b.shohin_suryo = 2"))
        ' One record stored and two refused. Record 2's first error code is 01, and record 3's
        ' codes start with AK.
        Assert.Equal(1L, CLng(counts("IMPORT_COUNT")))
        Assert.Equal(2L, CLng(counts("NOT_IMPORT_COUNT")))
        Assert.Equal("01", Errors(counts, 2).Split(","c)(0))
        Assert.StartsWith("AK", Errors(counts, 3))
        Assert.Null(Shipment("kanri_no", "S102"))
        Assert.Null(Shipment("kanri_no", "S103"))
    End Sub

    ''' <summary>A negative amount refuses the row, also when a later check only warns.</summary>
    <Fact>
    Public Sub ShipmentWithNegativeAmountIsRefusedAlsoWithAnEarlyDeliveryDate()
        ' Shipments with the N1 prefix are cleared so the null check at the end is not met by an
        ' earlier run.
        DeleteShipments("N1")
        ' Temporarily remaps two fields of the seeded filter. The weight field becomes the
        ' delivery date (type 1, size 10), and the unit price becomes the cash-on-delivery amount.
        ' As a result, "20261201" and "-100" land in those fields.
        Context.Sql("update t070mststginpoupbdw set field_nm = 'haitatsushitei_ymd', field_type = '1', field_size_sys = 10 where data_nm = '発送予定CSV' and field_nm = 'shohin_jyuryo'")
        Context.Sql("update t070mststginpoupbdw set field_nm = 'daibiki_shinadai_kingaku' where data_nm = '発送予定CSV' and field_nm = 'shohin_tanka'")
        ' Declared outside Try so that the asserts after Finally can read the result.
        Dim counts As Hashtable
        Try
            ' The first line "x" does not count as a record, so the N101 row's errors are read as
            ' record 1.
            counts = Import("1", "発送予定CSV", Encoding.GetEncoding("Shift_JIS"), "x",
                            """N101"",""20261220"",""100-0001"",""東京都千代田区千代田1-1"",""山田太郎"",""03-1111-2222"",""りんご"",""1"",""P"","""",""20261201"",""-100""")
        Finally
            ' Finally puts back the seeded definition (type 2, size 6) even when the import
            ' throws, so other tests keep the original filter.
            Context.Sql("update t070mststginpoupbdw set field_nm = 'shohin_jyuryo', field_type = '2', field_size_sys = 6 where data_nm = '発送予定CSV' and field_nm = 'haitatsushitei_ymd'")
            Context.Sql("update t070mststginpoupbdw set field_nm = 'shohin_tanka' where data_nm = '発送予定CSV' and field_nm = 'daibiki_shinadai_kingaku'")
        End Try
        ' The error list must end with 47 followed by AF, and the row must not be stored.
        Assert.EndsWith("47,AF", Errors(counts, 1))
        Assert.Null(Shipment("kanri_no", "N101"))
    End Sub

    <Fact>
    Public Sub ShipmentBatchDefaults()
        DeleteShipments("B1")
        Dim lines = {"x", """B101"",""20261220"",""100-0001"",""東京都千代田区千代田1-1"",""山田太郎"",""03-1111-2222"",""りんご"",""1"",""P"","""","""",""""",
                     """B102"",""20261220"",""100-0001"",""東京都千代田区千代田1-2"",""山田次郎"",""03-1111-2223"",""りんご"",""1"",""P"","""","""","""""}
        ' Run is called directly because Import cannot pass a set-up callback.
        Dim path As String = IO.Path.Combine(IO.Path.GetTempPath(), "p001_" & Guid.NewGuid().ToString("N") & ".csv")
        ' WriteAllLines ends every line, the last one included, with a newline.
        File.WriteAllLines(path, lines, Encoding.GetEncoding("Shift_JIS"))
        Run("1", "発送予定CSV", path, Sub(f)
                                           ' Index 1 of a date selector is the fixed-date choice,
                                           ' whose date comes from the text box next to it.
                                           f.cmbHasoBi.SelectedIndex = 1
                                           f.txtHasoBi.Text = "2026/12/24"
                                           f.cmbTochakuBi.SelectedIndex = 1
                                           f.txtTochakuBi.Text = "2026/12/26"
                                       End Sub)
        ' The fixed dates are stored as yyyyMMdd. The ship deadline is left unset, so coalesce
        ' turns it into an empty part: "20261224||20261226".
        Assert.Equal("20261224||20261226", Shipment("haisoyoteidd_ymd || '|' || coalesce(syukka_kigen_ymd, '') || '|' || tochaku_kigen_ymd", "B101"))
        ' Each line becomes its own shipment, with its own kanri_no.
        Assert.NotEqual(Shipment("kanri_no", "B101"), Shipment("kanri_no", "B102"))
    End Sub

    <Fact>
    Public Sub ShipmentHistory()
        DeleteShipments("H2")
        ' Data type 2 reads the tab-separated history file.
        Dim counts = ImportFile("2", "発送履歴TSV", "p001_history.tsv")
        Assert.Equal("佐藤一郎|1", Shipment("todoke_kokyaku1_nm || '|' || yubin_sbt", "H201"))
        ' postal fare from the weight (ゆうメール 30 g: the 150 g step)
        Assert.True(CDec(Shipment("h3.unchin_amn", "H201")) > 0)
        ' A 30 g parcel is stored with the 150 g weight step.
        Assert.Equal(150D, CDec(Shipment("h2.shikii_jyuryo", "H201")))
        ' Record 2 is refused with first code 01, so H202 has no rows.
        Assert.Equal("01", Errors(counts, 2).Split(","c)(0))
        Assert.Null(Shipment("kanri_no", "H202"))
    End Sub

    <Fact>
    Public Sub ShipmentsInRepeatedBlocksAndHeaderDetailLayouts()
        DeleteShipments("R1")
        DeleteShipments("L1")
        Dim sjis = Encoding.GetEncoding("Shift_JIS")
        ' layout 2 is read in the system's default encoding, whatever the filter's charset (COM_FILE_CONVERT.DataRead.vb)
        Import("1", "発送予定明細繰返し", Encoding.Default, "R101,100-0001,東京都千代田区千代田1-1,山田太郎,りんご,2,みかん,3", "R102,,,鈴木花子,なし,1,,")
        ' "H" lines start a shipment, and each "D" line after one adds a detail to it.
        Import("1", "発送予定ヘッダ明細", sjis, "H,L101,100-0001,東京都千代田区千代田1-1,山田太郎", "D,りんご,2", "D,みかん,3",
               "H,L102,104-0061,東京都中央区銀座1-1,鈴木花子", "D,なし,1")
        ' one shipment per line (layout 2) or per header line (layout 3), one detail row per block or detail line
        For Each expected In {"R101:りんご2,みかん3", "L101:りんご2,みかん3", "L102:なし1"}
            ' The customer management number is the part before the colon.
            Dim key As String = expected.Split(":"c)(0)
            ' Joins name and quantity per detail in meisai_no order, for example "りんご2,みかん3".
            Assert.Equal(expected, key & ":" & CStr(Context.Sql("select string_agg(b.shohin_nm || b.shohin_suryo, ',' order by b.meisai_no) from t070dpcplntrxbdw b" &
                                                                " join t070dpcplntrxher_1 h using (kanri_no) where h.okyakusama_kanri_no = :k", "k", key)))
        Next
        ' R102, whose zip and address are empty, is not stored.
        Assert.Null(Shipment("kanri_no", "R102"))
    End Sub

    ''' <summary>In a fixed-length header-detail file, a short field of a later detail is reported for that detail.</summary>
    <Fact>
    Public Sub ShortFieldOfALaterFixedLengthDetailIsReported()
        ' Shipments with the F1 prefix are cleared before the fixed-length import.
        DeleteShipments("F1")
        ' the seeded header-detail filter read as fixed length: line kind in byte 1, then the fields at these byte positions
        Const Layout As String = "(values ('okyakusama_kanri_no', 2, 2, 4), ('todoke_kokyaku_zip', 3, 6, 8), ('todoke_kokyaku_adr1', 4, 14, 30)," &
                                 " ('todoke_kokyaku1_nm', 5, 44, 10), ('shohin_nm', 2, 2, 10), ('shohin_suryo', 3, 12, 3)) v(f, column_no, pos, len)"
        Const Filter As String = " where data_nm = '発送予定ヘッダ明細'"
        ' data_form 3 switches the filter to fixed length, and rech_size 1 is the one-byte line
        ' kind named in the comment above.
        Context.Sql("update t070mststginpoupher set data_form = '3', rech_size = 1" & Filter)
        ' UPDATE ... FROM joins each field to its row of the values list by name and sets its byte
        ' position and length.
        Context.Sql("update t070mststginpoupbdw set item_pos = v.pos, item_len = v.len from " & Layout & Filter & " and field_nm = v.f")
        Dim counts As Hashtable
        Try
            ' Worked bytes in Shift_JIS: "H" is byte 1, the key is bytes 2 to 5 and the zip is
            ' bytes 6 to 13. The address is 13 characters padded to 20, which makes 20 + 3 + 7 =
            ' 30 bytes at 14 to 43. The name is 8 bytes plus 2 spaces, giving 10 bytes at 44.
            Dim header = Function(key As String) "H" & key & "100-0001" & "東京都千代田区千代田1-1".PadRight(20) & "山田太郎  "
            ' "Dりんご      2" has the name in bytes 2 to 11 and "  2" in bytes 12 to 14. "Dなし" ends
            ' after byte 5, short of the name field.
            counts = Import("1", "発送予定ヘッダ明細", Encoding.GetEncoding("Shift_JIS"),
                            header("F101"), "Dりんご      2", "Dなし", "Dみかん      3", header("F102"), "Dりんご      1")
        Finally
            ' Restores the delimited layout even when the import throws.
            Context.Sql("update t070mststginpoupher set data_form = '1', rech_size = null" & Filter)
            ' item_pos goes back to the column number, for example zip to 3, and item_len is
            ' cleared.
            Context.Sql("update t070mststginpoupbdw set item_pos = v.column_no, item_len = null from " & Layout & Filter & " and field_nm = v.f")
        End Try
        ' the name of the second detail is too short (53), and only there
        Assert.Equal("なし:53", CStr(If(Context.Sql("select string_agg(field_value || ':' || err_naiyo, ',') from t070implistbody where syori_no = :no and field_nm = '品名'",
                                                  "no", counts("SYORI_NO")), "")))
    End Sub

    <Fact>
    Public Sub ShipmentUpdatesProductMaster()
        ' Seeds an existing product M901 registered on 2020-01-01, so the import has one row to
        ' update. M902 has no row, so it is inserted.
        Context.Sql("delete from t070pdtmst where shohin_cd like 'M9%'")
        Context.Sql("insert into t070pdtmst (com_member_id, com_pc_id, login_group_id, login_user_id, shohin_cd, shohin_nm, del_kbn, toroku_ymd)" &
                    " values ('0000000001', '01', ' ', '1', 'M901', '旧名', '0', '2020-01-01')")
        DeleteShipments("M1")
        ' shohin_upd_kbn 1 makes this import write products into the product master. Finally sets
        ' the filter back to 4.
        Context.Sql("update t070mststginpoupher set shohin_upd_kbn = '1' where data_nm = '発送予定CSV'")
        Try
            Import("1", "発送予定CSV", Encoding.GetEncoding("Shift_JIS"), "x",
                   """M101"",""20261220"",""100-0001"",""東京都千代田区千代田1-1"",""山田太郎"",""03-1111-2222"",""新名"",""1"",""P"",""M901"",""100"",""500""",
                   """M102"",""20261220"",""100-0001"",""東京都千代田区千代田1-1"",""山田太郎"",""03-1111-2222"",""追加"",""1"",""P"",""M902"",""200"",""800""")
        Finally
            Context.Sql("update t070mststginpoupher set shohin_upd_kbn = '4' where data_nm = '発送予定CSV'")
        End Try
        ' an update keeps the registration date and sets the update date; an insert sets the registration date
        Assert.Equal("新名|2020-01-01|1", Context.Sql("select shohin_nm || '|' || to_char(toroku_ymd, 'YYYY-MM-DD') || '|' || (koshin_ymd is not null)::int from t070pdtmst where shohin_cd = 'M901'"))
        Assert.Equal("追加|1|0", Context.Sql("select shohin_nm || '|' || (toroku_ymd is not null)::int || '|' || (koshin_ymd is not null)::int from t070pdtmst where shohin_cd = 'M902'"))
    End Sub

    <Fact>
    Public Sub CustomersFromUtf8Csv()
        ' Customers with C3 codes are cleared so the counts start from an empty range.
        Context.Sql("delete from t070climst where kokyaku_key_cd like 'C3%'")
        ' Data type 3 reads the customer file through the 顧客CSV filter.
        Dim counts = ImportFile("3", "顧客CSV", "p001_customers.csv")
        Assert.Equal("山田商店|1000001|1", Context.Sql("select kokyaku1_nm || '|' || kokyaku_zip || '|' || kokyaku_otodoke_sbt from t070climst where kokyaku_key_cd = 'C301'"))
        Assert.Equal(1L, CLng(counts("IMPORT_COUNT")))
        ' a missing name (required) and a code already registered are refused
        Assert.Equal("01", Errors(counts, 2))
        ' Record 3's codes end with 02, and only one C3 customer remains in the table.
        Assert.EndsWith("02", Errors(counts, 3))
        Assert.Equal(1L, CLng(Context.Sql("select count(*) from t070climst where kokyaku_key_cd like 'C3%'")))
    End Sub

    <Fact>
    Public Sub ProductsFromSemicolonText()
        Context.Sql("delete from t070pdtmst where shohin_cd like 'P1%'")
        ' Fields are separated by semicolons and quoted with single quotes. The first line is not
        ' a record, so the P102 row with the empty name is record 2.
        Dim counts = Import("4", "商品CSV", Encoding.GetEncoding("Shift_JIS"), "'cd';'nm';'w';'price'", "'P101';'りんご';'300';'150'", "'P102';'';'1';'2'")
        Assert.Equal("りんご", Context.Sql("select shohin_nm from t070pdtmst where shohin_cd = 'P101'"))
        ' One record is stored and one refused. Record 2 carries error 01.
        Assert.Equal(1L, CLng(counts("IMPORT_COUNT")))
        Assert.Equal(1L, CLng(counts("NOT_IMPORT_COUNT")))
        Assert.Equal("01", Errors(counts, 2))
    End Sub

    <Fact>
    Public Sub ProductsFromFixedLength()
        Context.Sql("delete from t070pdtmst where shohin_cd like 'F4%'")
        ' Data type 4 with the fixed-length product filter.
        Dim counts = ImportFile("4", "商品固定長", "p001_products_fixed.txt")
        Assert.Equal("みかん|120", Context.Sql("select shohin_nm || '|' || shohin_tanka from t070pdtmst where shohin_cd = 'F401'"))
        Assert.Equal("01", Errors(counts, 2))
        ' a price that is not a number is cleared with a warning
        Assert.Equal("03", Errors(counts, 3))
        ' Record 3 is still stored, but its non-numeric price is saved as null, shown here as an
        ' empty part.
        Assert.Equal("ぶどう|", Context.Sql("select shohin_nm || '|' || coalesce(shohin_tanka::text, '') from t070pdtmst where shohin_cd = 'F403'"))
    End Sub

    <Fact>
    Public Sub ArticlesFromCustomSeparator()
        Context.Sql("delete from t070atcmst where kiji_cd like 'K5%'")
        ' The articles file uses the filter's own separator. The two stored names come back in
        ' code order.
        Dim counts = ImportFile("5", "記事CSV", "p001_articles.txt")
        Assert.Equal("お中元|お歳暮", Context.Sql("select string_agg(kiji_nm, '|' order by kiji_cd) from t070atcmst where kiji_cd like 'K5%'"))
        ' Record 2 is refused with error 01.
        Assert.Equal("01", Errors(counts, 2))
    End Sub

    <Fact>
    Public Sub GroupDestinations()
        ' The customer C601 is seeded first, so the group row can refer to it by kokyaku_long_cd.
        Context.Sql("delete from t070grpdlivryplcmst where todoke_group_cd like 'G6%'")
        Context.Sql("delete from t070climst where kokyaku_key_cd = 'C601'")
        Context.Sql("insert into t070climst (com_member_id, com_pc_id, login_group_id, login_user_id, kokyaku_key_cd, del_kbn) values ('0000000001', '01', ' ', '1', 'C601', '0')")
        Dim counts = ImportFile("6", "届け先グループCSV", "p001_groups.csv")
        Assert.Equal("関東|C601", Context.Sql("select todoke_group_nm || '|' || kokyaku_long_cd from t070grpdlivryplcmst where todoke_group_cd = 'G601'"))
        Assert.Equal("01", Errors(counts, 2))
    End Sub

    <Fact>
    Public Sub ErrorListsOfOtherUsersStay()
        ' Seeds an error list for another user (p001x) under syori_no -1. The import by the
        ' logged-in user must leave it in place.
        Context.Sql("insert into t070implistheader (com_member_id, com_pc_id, login_group_id, login_user_id, syori_no, rec_no) values ('0000000001', '01', '1', 'p001x', -1, 1)")
        Context.Sql("insert into t070implistbody (syori_no, rec_no, renban, err_naiyo) values (-1, 1, 1, '01')")
        Try
            ' The one record is pipe-separated and written as UTF-8.
            Import("5", "記事CSV", Encoding.UTF8, "K599|別ユーザ")
            Assert.Equal(1L, CLng(Context.Sql("select count(*) from t070implistbody where syori_no = -1")))
        Finally
            ' Finally removes the seeded list and the imported article even when the assert fails.
            Context.Sql("delete from t070implistbody where syori_no = -1")
            Context.Sql("delete from t070implistheader where syori_no = -1")
            Context.Sql("delete from t070atcmst where kiji_cd = 'K599'")
        End Try
    End Sub

    <Fact>
    Public Sub DateButtonsFillTheFixedDates()
        ' Opens the screen without Run, because no import happens here.
        Using driver As New FormDriver, form = FormDriver.Open(New DataImportExportForm("1", "1", "420107Z01T01V02"))
            ' Each tuple holds a selector, its text box, its date button and the name of the
            ' button's click handler.
            For Each pair In {Tuple.Create(form.cmbHasoBi, form.txtHasoBi, form.btnHasoBi, "btnHasoBi_Click"),
                              Tuple.Create(form.ShipDeadlineDropDown, form.txtSyukaBi, form.btnSyukaBi, "btnSyukaBi_Click"),
                              Tuple.Create(form.cmbTochakuBi, form.txtTochakuBi, form.btnTochakuBi, "btnTochakuBi_Click")}
                ' 固定値, then focus moves from the selector to its date button
                pair.Item1.Focus()
                pair.Item1.SelectedIndex = 1
                pair.Item3.Focus()
                ' DoEvents lets the queued focus messages run before the handler is called.
                Application.DoEvents()
                driver.OnDialog(Of SubDateForm)(Sub(f)
                                                    ' Clicks the visible "24" button on the date dialog.
                                                    ' The expected value below is day 24 of the current
                                                    ' month, so the dialog has to open on today's month.
                                                    f.Controls.OfType(Of Button)().First(Function(b) b.Visible AndAlso b.Text = "24").PerformClick()
                                                End Sub)
                FormDriver.Invoke(form, pair.Item4, pair.Item3, EventArgs.Empty)
                Dim picked As String = New Date(Date.Today.Year, Date.Today.Month, 24).ToString("yyyy/MM/dd")
                Assert.Equal(picked, pair.Item2.Text)
                ' cancel keeps the date
                driver.OnDialog(Of SubDateForm)(Sub(f) f.DialogResult = DialogResult.Cancel)
                FormDriver.Invoke(form, pair.Item4, pair.Item3, EventArgs.Empty)
                Assert.Equal(picked, pair.Item2.Text)
            Next
            ' None of the three round trips may raise a message box.
            Assert.Empty(driver.Messages)
        End Using
    End Sub

    <Fact>
    Public Sub FixedDateIsRequiredOnImport()
        Using driver As New FormDriver, form = FormDriver.Open(New DataImportExportForm("1", "1", "420107Z01T01V02"))
            form.txtPath.Text = IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "..", "..", "data", "p001_shipments.csv")
            ' The arrival selector is set to fixed while its date box stays empty.
            form.cmbTochakuBi.SelectedIndex = 1
            FormDriver.Invoke(form, "btnOk_Click", form.btnOk, EventArgs.Empty)
            ' The arrival-deadline prompt must be the only message, so the import never starts.
            Assert.Equal({"到着期限日を入力してください。"}, driver.Messages)
        End Using
    End Sub

    <Fact>
    Public Sub AnotherUsersLockRefusesAndStays()
        ' Seeds a lock held by another machine and user, with the program id used here.
        Context.Sql("delete from t070xclctl where program_id = '420107Z01T01V025'")
        Context.Sql("insert into t070xclctl (program_id, lock_kbn, machine_id, login_user_id, lock_time) values ('420107Z01T01V025', '1', 'other-pc', '9', now())")
        ' SQLType is 1 only for this test. Finally sets it back to 0 for the rest of the
        ' collection.
        SystemContext.SysInfo.SQLType = 1
        Try
            Using driver As New FormDriver, form = FormDriver.Open(New DataImportExportForm("1", "5", "420107Z01T01V02"))
                form.cmbFilter.SelectedIndex = form.cmbFilter.FindStringExact("記事CSV")
                form.txtPath.Text = IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "..", "..", "data", "p001_articles.txt")
                FormDriver.Invoke(form, "btnOk_Click", form.btnOk, EventArgs.Empty)
                ' The import is refused with the message that another operator is using it.
                Assert.Contains(driver.Messages, Function(m) m.StartsWith("他の操作者が使用中です"))
            End Using
            ' The refusal must not remove the other user's lock row.
            Assert.Equal(1L, CLng(Context.Sql("select count(*) from t070xclctl where program_id = '420107Z01T01V025'")))
        Finally
            SystemContext.SysInfo.SQLType = 0
            Context.Sql("delete from t070xclctl where program_id = '420107Z01T01V025'")
        End Try
    End Sub

    <Fact>
    Public Sub LastFilterAndPathAreRemembered()
        ' The folder under the startup path is created when missing. It is deleted afterwards only
        ' if this test created it.
        Dim folder As String = IO.Path.Combine(Application.StartupPath, "Configuration")
        Dim created As Boolean = Not Directory.Exists(folder)
        Directory.CreateDirectory(folder)
        Try
            Dim used As String = Nothing
            ' The callback captures the path that the import actually used.
            ImportFile("4", "商品固定長", "p001_products_fixed.txt", Sub(f) used = f.txtPath.Text)
            ' A fresh screen for the same data type must show that filter and that path again.
            Using driver As New FormDriver, form = FormDriver.Open(New DataImportExportForm("1", "4", "420107Z01T01V02"))
                Assert.Equal("商品固定長", form.cmbFilter.Text)
                Assert.Equal(used, form.txtPath.Text)
            End Using
        Finally
            If created Then Directory.Delete(folder, True)
        End Try
    End Sub

End Class
