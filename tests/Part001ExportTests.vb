Imports System.IO
Imports System.Text
Imports jp.pelrora.LabelPrintClient.Z01T01V02
Imports NPOI.HSSF.UserModel
Imports Xunit

''' <summary>Part 001: export of the records whose keys the caller put in the work table (DataImportExportForm, job X3).</summary>
<Collection("db")>
Public Class Part001ExportTests

    ''' <summary>
    ''' xUnit builds a new instance for each test, so every test starts from the seeded login (PC
    ''' "01", user "1", group "1").
    ''' </summary>
    Public Sub New()
        Context.Login()
    End Sub

    ''' <summary>A path in the temp folder written with backslashes, as the screen checks its folder part.</summary>
    Friend Shared Function TempPath(ByVal ext As String) As String
        ' GetTempPath already ends with a separator, so the name is appended directly; for example
        ' "/tmp/" gives "\tmp\p001_<guid>.csv", and Export turns the slashes back before the file
        ' is read.
        Return (Path.GetTempPath() & "p001_" & Guid.NewGuid().ToString("N") & ext).Replace("/", "\")
    End Function

    ''' <summary>Puts the keys in the work table under the program id, exports through the screen with the filter, returns the file path.</summary>
    Private Shared Function Export(ByVal dataPtn As String, ByVal filter As String, ByVal ext As String, ParamArray keys() As String) As String
        ' The shorter overload always exports in start mode 0.
        Return Export(0, dataPtn, filter, ext, keys)
    End Function

    Private Shared Function Export(ByVal startMode As Integer, ByVal dataPtn As String, ByVal filter As String, ByVal ext As String, ByVal keys() As String) As String
        ' Each data pattern gets its own process id, e.g. "P001X1" for pattern "1". The same id
        ' goes to the form, so the export sees exactly the keys stored here.
        Dim program As String = "P001X" & dataPtn
        ' Removes keys left by an earlier run of the same pattern, so only this call's keys are
        ' exported.
        Context.Sql("delete from T070WrkTblFwdDat where process_id = :p", "p", program)
        For i As Integer = 0 To keys.Length - 1
            ' Context.Sql binds every value with SetString, so sort_seq needs the CAST. It stores
            ' the key's position, and the expected files follow the order the keys were given in,
            ' not their sorted order.
            Context.Sql("insert into T070WrkTblFwdDat (process_id, sort_seq, value01) values (:p, CAST(:s AS integer), :v)", "p", program, "s", i, "v", keys(i))
        Next
        Dim file As String = TempPath(ext)
        Using driver As New FormDriver, form = FormDriver.Open(New DataImportExportForm("2", dataPtn, program) With {.StartMode = startMode})
            form.cmbFilter.SelectedIndex = form.cmbFilter.FindStringExact(filter)
            form.txtPath.Text = file
            FormDriver.Invoke(form, "btnOk_Click", form.btnOk, EventArgs.Empty)
            ' Exactly one message box is expected, and it must be the completion notice. An error
            ' message, or any extra message, fails here, and the assertion shows all the texts
            ' joined.
            Assert.True(driver.Messages.Count = 1, String.Join(" / ", driver.Messages))
            Assert.Contains("ファイル出力", driver.Messages(0))
        End Using
        ' Undoes the backslash form from TempPath so the test can open the file on this system.
        Return file.Replace("\", "/")
    End Function

    ''' <summary>A shipment (three header parts) with one detail.</summary>
    Friend Shared Sub AddShipment(ByVal kanri As String, ByVal kanriNo As String, ByVal name As String, ByVal item As String, ByVal qty As Integer)
        ' Every row of the shipment has the seeded member, PC, group and user and detail number
        ' "1"; only kanri_no changes between shipments.
        Const keys As String = "com_member_id, com_pc_id, login_group_id, login_user_id, kanri_no, meisai_no"
        Const vals As String = "'0000000001', '01', '1', '1', :k, '1'"
        ' Clears earlier rows of this key in all four tables, so a rerun again leaves one row per
        ' table.
        For Each t As String In {"Her_1", "Her_2", "Her_3", "BDw"}
            Context.Sql("delete from T070DpcPlnTrx" & t & " where kanri_no = :k", "k", kanri)
        Next
        Context.Sql("insert into T070DpcPlnTrxHer_1 (" & keys & ", meisai_eda_no, okyakusama_kanri_no, todoke_kokyaku1_nm) values (" & vals & ", '1', :o, :n)", "k", kanri, "o", kanriNo, "n", name)
        Context.Sql("insert into T070DpcPlnTrxHer_2 (" & keys & ", meisai_eda_no) values (" & vals & ", '1')", "k", kanri)
        Context.Sql("insert into T070DpcPlnTrxHer_3 (" & keys & ", meisai_eda_no, del_kbn) values (" & vals & ", '1', '0')", "k", kanri)
        ' The quantity is cast to numeric because Sql binds it as a string.
        Context.Sql("insert into T070DpcPlnTrxBDw (" & keys & ", shohin_nm, shohin_suryo) values (" & vals & ", :i, CAST(:q AS numeric))", "k", kanri, "i", item, "q", qty)
    End Sub

    <Fact>
    Public Sub ShipmentsAsCsvWithCodeMasterHeaderAndComputedTag()
        ' Added in the reverse of key order, and the keys are passed as P001K2 then P001K1. The
        ' expected file keeps that order.
        AddShipment("P001K2", "O-2", "佐藤", "みかん", 3)
        AddShipment("P001K1", "O-1", "山田", "りんご", 2)
        Dim file = Export("1", "発送予定CSV出力", ".csv", "P001K2", "P001K1")
        ' The file is Shift_JIS with CRLF endings. Text fields are quoted and the quantity is not.
        ' The last column, 発行種別, is "通常発行" even though no inserted column holds that text.
        Assert.Equal("お客様管理番号,お届け先名,品名,数量,発行種別" & vbCrLf &
                     """O-2"",""佐藤"",""みかん"",3,""通常発行""" & vbCrLf &
                     """O-1"",""山田"",""りんご"",2,""通常発行""" & vbCrLf, IO.File.ReadAllText(file, Encoding.GetEncoding("Shift_JIS")))
        IO.File.Delete(file)
    End Sub

    <Fact>
    Public Sub CustomersAsFixedLengthText()
        Context.Sql("delete from T070CliMst where kokyaku_key_cd like 'P001C%'")
        ' Each entry is an array of code, name and phone; the parentheses keep each array as one
        ' element.
        For Each c In {({"P001C1", "山田商店", "03-1111"}), ({"P001C2", "ABC", "06-2222"})}
            Context.Sql("insert into T070CliMst (com_member_id, com_pc_id, login_group_id, login_user_id, kokyaku_key_cd, kokyaku1_nm, kokyaku_tel, del_kbn) " &
                        "values ('0000000001', '01', ' ', '1', :c, :n, :t, '0')", "c", c(0), "n", c(1), "t", c(2))
        Next
        Dim file = Export("3", "顧客固定長出力", ".txt", "P001C2", "P001C1")
        ' Widths are counted in Shift_JIS bytes: code 10, name 20 and phone 13. ABC (3 bytes) is
        ' followed by 17 spaces, and 山田商店 (8 bytes) by 12, so both fill 20.
        Assert.Equal("P001C2    ABC                 06-2222      " & vbCrLf &
                     "P001C1    山田商店            03-1111      " & vbCrLf, IO.File.ReadAllText(file, Encoding.GetEncoding("Shift_JIS")))
        IO.File.Delete(file)
    End Sub

    <Fact>
    Public Sub ProductsAsXlsWithLayoutHeader()
        Context.Sql("delete from T070PdtMst where shohin_cd like 'P001P%'")
        For Each p In {({"P001P1", "りんご", "150"}), ({"P001P2", "みかん", "80"})}
            ' The price goes in as a string and is cast to numeric, because Sql binds every value
            ' with SetString.
            Context.Sql("insert into T070PdtMst (com_member_id, com_pc_id, login_group_id, login_user_id, shohin_cd, shohin_nm, shohin_tanka, del_kbn) " &
                        "values ('0000000001', '01', ' ', '1', :c, :n, CAST(:t AS numeric), '0')", "c", p(0), "n", p(1), "t", p(2))
        Next
        Dim file = Export("4", "商品Excel出力", ".xls", "P001P2", "P001P1")
        Using fs As New FileStream(file, FileMode.Open)
            ' The sheet is named 商品 by the export layout. The file is read back with NPOI's HSSF,
            ' so it must be a real .xls file.
            Dim sheet = New HSSFWorkbook(fs).GetSheet("商品")
            ' Each of the first three rows is joined with "|" using NPOI's cell text. Row 0 is the
            ' layout header, and rows 1 and 2 follow the order of the given keys.
            Dim rows = Enumerable.Range(0, 3).Select(Function(r) String.Join("|", sheet.GetRow(r).Cells.Select(Function(c) c.ToString()))).ToArray()
            Assert.Equal({"商品コード|商品名|単価", "P001P2|みかん|80", "P001P1|りんご|150"}, rows)
        End Using
        IO.File.Delete(file)
    End Sub

    ''' <summary>
    ''' Start mode 1 (set by part 002 on the screen, job X6) exports the printed shipments this member sent to a linked member,
    ''' with the receiver's name looked up from the receiver's columns.
    ''' </summary>
    <Fact>
    Public Sub ReceiverModeExportsSentShipmentsWithReceiverName()
        ' Removes the link rows of member 0000000901. It runs before the export and again after
        ' it, so these links do not reach other tests.
        Dim unlink = Sub()
                         Context.Sql("delete from T070MemberLinDic where com_member_id = '0000000901'")
                         Context.Sql("delete from T070MemberHndlngPlcLnkageDic where syu_com_member_id = '0000000901'")
                     End Sub
        unlink()
        ' The validity range from 20000101 to 99991231 covers any run date; login_user_nm is the
        ' name expected in the 出荷先 column.
        Context.Sql("insert into T070MemberLinDic (com_member_id, com_pc_id, login_user_id, apl_stt_ymd, apl_tmt_ymd, login_user_nm) values ('0000000901', '01', '1', 20000101, 99991231, '相手先ユーザー')")
        ' Links the seeded member, PC and user to member 0000000901 as a destination.
        Context.Sql("insert into T070MemberHndlngPlcLnkageDic (com_member_id, com_pc_id, login_user_id, syu_com_member_id, syu_com_pc_id, syu_login_user_id, apl_stt_ymd, apl_tmt_ymd, scrlstdspordnum) " &
                    "values ('0000000001', '01', '1', '0000000901', '01', '1', 20000101, 99991231, 1)")
        ' Both shipments get the seeded member as sender. Only P001K9 gets the receiver's columns
        ' and a send date, so P001K8 is left out of the file.
        AddShipment("P001K9", "O-9", "鈴木", "なし", 1)
        AddShipment("P001K8", "O-8", "未送信", "なし", 1)
        Context.Sql("update T070DpcPlnTrxHer_1 set moto_commember_id = '0000000001', moto_pc_id = '01', moto_login_user_id = '1' where kanri_no in ('P001K9', 'P001K8')")
        Context.Sql("update T070DpcPlnTrxHer_2 set saki_com_member_id = '0000000901', saki_com_pc_id = '01', saki_login_user_id = '1' where kanri_no = 'P001K9'")
        Context.Sql("update T070DpcPlnTrxHer_3 set saki_renkeisoshin_ymd = now() where kanri_no = 'P001K9'")
        ' Uses the full overload to pass start mode 1 with data pattern "2".
        Dim file = Export(1, "2", "発送履歴CSV出力", ".csv", {"P001K9", "P001K8"})
        unlink()
        ' Only O-9 is exported, with 相手先ユーザー taken from the link dictionary. Every field,
        ' including the header, is quoted, and the file is read without naming an encoding.
        Assert.Equal("""お客様管理番号"",""お届け先名1"",""出荷先""" & vbCrLf & """O-9"",""鈴木"",""相手先ユーザー""" & vbCrLf, IO.File.ReadAllText(file))
        IO.File.Delete(file)
    End Sub

    ''' <summary>Keys without a record give a file with the header only, as the format is not listed in the filter master (code 64).</summary>
    <Fact>
    Public Sub KeysWithoutDataGiveAHeaderOnlyFile()
        ' With no article P001A0 in the master, the key matches nothing, and only the header line
        ' is written.
        Context.Sql("delete from T070AtcMst where kiji_cd = 'P001A0'")
        Dim file = Export("5", "記事TSV出力", ".csv", "P001A0")
        Assert.Equal("記事コード" & vbTab & "記事名" & vbCrLf, IO.File.ReadAllText(file))
        IO.File.Delete(file)
    End Sub

    <Fact>
    Public Sub ArticlesAsTsvWithoutTrailingSeparatorInHeader()
        Context.Sql("delete from T070AtcMst where kiji_cd = 'P001A1'")
        Context.Sql("insert into T070AtcMst (com_member_id, com_pc_id, login_group_id, login_user_id, kiji_cd, kiji_nm, del_kbn) values ('0000000001', '01', ' ', '1', 'P001A1', '割れ物注意', '0')")
        Dim file = Export("5", "記事TSV出力", ".csv", "P001A1")
        ' The header ends right after 記事名 with no tab before CRLF, in the same form as the data
        ' line.
        Assert.Equal("記事コード" & vbTab & "記事名" & vbCrLf & "P001A1" & vbTab & "割れ物注意" & vbCrLf, IO.File.ReadAllText(file))
        IO.File.Delete(file)
    End Sub

End Class
