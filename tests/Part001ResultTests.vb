Imports System.IO
Imports System.Text
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Forms
Imports jp.pelrora.LabelPrintClient.Z01T01V02
Imports Xunit

''' <summary>Part 001: the import result dialog and its error list (ImportResultForm, ErrorList*, job X2).</summary>
<Collection("db")>
Public Class Part001ResultTests

    ''' <summary>
    ''' Imports the lines through the screen; on the result dialog reads the four counts, then previews the error list
    ''' and returns the report text the preview shows.
    ''' </summary>
    Private Shared Function ImportAndPreview(ByVal dataPtn As String, ByVal filter As String, ByRef counts As String, ParamArray lines() As String) As String
        ' The temporary file is written in Shift_JIS, with CRLF after every line including the
        ' last, under a unique name.
        Dim file As String = Path.Combine(Path.GetTempPath(), "p001_" & Guid.NewGuid().ToString("N") & ".csv")
        IO.File.WriteAllText(file, String.Join(vbCrLf, lines) & vbCrLf, Encoding.GetEncoding("Shift_JIS"))
        Dim text As String = Nothing, shown As String = Nothing
        Using driver As New FormDriver, form = FormDriver.Open(New DataImportExportForm("1", dataPtn, "420107Z01T01V02"))
            form.cmbFilter.SelectedIndex = form.cmbFilter.FindStringExact(filter)
            form.txtPath.Text = file
            ' Inside the result dialog's handler, a preview handler is registered before the
            ' preview click. The preview's first text box gives the report text.
            driver.OnDialog(Of ImportResultForm)(
                Sub(f)
                    ' The record, imported, not-imported and error labels are read in that order,
                    ' trimmed of parentheses and spaces and joined by spaces, for example "2 1 1
                    ' 0".
                    shown = String.Join(" ", {f.lblRecordCount, f.lblImportCount, f.lblNotImportCount, f.lblErrorCount}.Select(Function(l) l.Text.Trim("("c, ")"c, " "c)))
                    driver.OnDialog(Of PrintPreviewForm)(Sub(p)
                                                              text = p.Controls.OfType(Of TextBox)().First().Text
                                                              p.Close()
                                                          End Sub)
                    FormDriver.Invoke(f, "btnPreview_Click", f.btnPreview, EventArgs.Empty)
                    f.Close()
                End Sub)
            FormDriver.Invoke(form, "btnOk_Click", form.btnOk, EventArgs.Empty)
            ' text stays Nothing when the preview never appeared, and the failure then shows the
            ' captured messages.
            Assert.True(text IsNot Nothing, String.Join(" / ", driver.Messages))
        End Using
        IO.File.Delete(file)
        ' The counts reach the caller through the ByRef parameter.
        counts = shown
        Return text
    End Function

    <Fact>
    Public Sub ProductWithoutNameIsListedAsNotImported()
        Context.Login()
        Context.Sql("delete from t070pdtmst where shohin_cd like 'P001R%'")
        Dim counts As String = Nothing
        ' The header line is not counted: two records, P001R2 with an empty name.
        Dim text = ImportAndPreview("4", "商品CSV", counts, "'cd';'nm';'w';'price'", "'P001R1';'りんご';'300';'150'", "'P001R2';'';'1';'2'")
        Assert.Equal("2 1 1 0", counts)
        Assert.Contains("商品一覧 エラーリスト", text)
        Assert.Contains("P001R2", text)
        Assert.Contains("商品名", text)
        Assert.Contains("必須項目未入力", text)
        Assert.Contains("このレコードは取り込めませんでした。", text)
    End Sub


    <Fact>
    Public Sub ShipmentWithoutNameIsListedOnTheShipmentErrorList()
        Context.Login()
        Context.Sql("delete from T070DpcPlnTrxHer_1 where okyakusama_kanri_no like 'R1%'")
        Dim counts As String = Nothing
        Dim text = ImportAndPreview("1", "発送予定CSV", counts, "x",
                                    """R101"",""20261220"",""100-0001"",""東京都千代田区千代田1-1"",""山田太郎"",""03-1111-2222"",""本"",""1"",""P"",""M901"",""100"",""500""",
                                    """R102"",""20261220"",""100-0001"",""東京都千代田区千代田1-1"","""",""03-1111-2222"",""本"",""1"",""P"",""M901"",""100"",""500""")
        ' Two records, one imported and one not. The fourth count is 1 here, while it is 0 in the
        ' product case.
        Assert.Equal("2 1 1 1", counts)
        Assert.Contains("発送予定 エラーリスト", text)
        Assert.Contains("R102", text)
        Assert.Contains("必須項目未入力", text)
    End Sub

    <Fact>
    Public Sub CustomerErrorListNamesEachReason()
        Context.Login()
        Context.Sql("delete from t070climst where kokyaku_key_cd like 'C001R%'")
        Dim counts As String = Nothing
        ' The third line repeats code C001R1, so it meets the already-registered check. The second
        ' line has no name.
        Dim text = ImportAndPreview("3", "顧客CSV", counts, "code,name,zip,adr,tel", "C001R1,A,100-0001,B,03-1111-2222",
                                    "C001R2,,100-0001,B,03-1111-2222", "C001R1,C,100-0001,B,03-1111-2222")
        ' Only the first three counts are checked: three records, one imported, two refused.
        Assert.StartsWith("3 1 2", counts)
        Assert.Contains("必須項目未入力", text)
        Assert.Contains("既に登録済み", text)
        ' Neither refused row may be reported for exceeding a field length.
        Assert.DoesNotContain("桁数超過", text)
    End Sub

End Class
