Imports System.IO
Imports System.Text
Imports jp.pelrora.LabelPrintClient.Z01T01V02
Imports Xunit

''' <summary>Part 001: import of delimited-text and fixed-length files (DataImportExportForm, job X1).</summary>
<Collection("db")>
Public Class Part001ImportTests

    ''' <summary>
    ''' Imports <paramref name="lines"/> written in <paramref name="encoding"/> through the import screen with the seeded filter,
    ''' and returns the counts the result dialog was given.
    ''' </summary>
    Private Shared Function Import(ByVal dataPtn As String, ByVal filter As String, ByVal encoding As Encoding, ParamArray lines() As String) As Hashtable
        Dim path As String = IO.Path.Combine(IO.Path.GetTempPath(), "p001_" & Guid.NewGuid().ToString("N") & ".csv")
        File.WriteAllText(path, String.Join(vbCrLf, lines) & vbCrLf, encoding)
        Dim counts As Hashtable = Nothing
        Using driver As New FormDriver, form = FormDriver.Open(New DataImportExportForm("1", dataPtn, "420107Z01T01V02"))
            form.cmbFilter.SelectedIndex = form.cmbFilter.FindStringExact(filter)
            form.txtPath.Text = path
            driver.OnDialog(Of ImportResultForm)(Sub(f)
                                                      counts = CType(f.GetType().GetField("m_hashRecord", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).GetValue(f), Hashtable)
                                                      f.Close()
                                                  End Sub)
            FormDriver.Invoke(form, "btnOk_Click", form.btnOk, EventArgs.Empty)
            Assert.True(counts IsNot Nothing, String.Join(" / ", driver.Messages))
        End Using
        File.Delete(path)
        Return counts
    End Function

    <Fact>
    Public Sub ProductsFromSemicolonText()
        Context.Login()
        Context.Sql("delete from t070pdtmst where shohin_cd like 'P1%'")
        Dim counts = Import("4", "商品CSV", Encoding.GetEncoding("Shift_JIS"), "'cd';'nm';'w';'price'", "'P101';'りんご';'300';'150'", "'P102';'';'1';'2'")
        Assert.Equal("りんご", Context.Sql("select shohin_nm from t070pdtmst where shohin_cd = 'P101'"))
        Assert.Equal(1L, CLng(counts("IMPORT_COUNT")))
        Assert.Equal(1L, CLng(counts("NOT_IMPORT_COUNT")))
        Assert.Equal("01", Context.Sql("select b.err_naiyo from t070implistbody b where b.syori_no = :no and b.rec_no = 2", "no", counts("SYORI_NO")))
    End Sub

End Class
