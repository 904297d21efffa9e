Imports System.IO
Imports System.Text
Imports jp.pelrora.LabelPrintClient.Z01T01V02
Imports NPOI.SS.UserModel
Imports NPOI.XSSF.UserModel
Imports Xunit

''' <summary>Part 001: import from Excel (job X1) and the screen opened as a dialog by part 002 (job X6).</summary>
<Collection("db")>
Public Class Part001ExcelImportTests

    Public Sub New()
        Context.Login()
        Context.Sql("delete from t070pdtmst where shohin_cd like 'P001E%'")
    End Sub

    ''' <summary>Chooses the filter and the file on the open screen and runs the import; returns the counts the result dialog got.</summary>
    Private Shared Function Import(ByVal driver As FormDriver, ByVal form As DataImportExportForm, ByVal filter As String, ByVal file As String) As Hashtable
        Dim counts As Hashtable = Nothing
        form.cmbFilter.SelectedIndex = form.cmbFilter.FindStringExact(filter)
        form.txtPath.Text = file
        driver.OnDialog(Of ImportResultForm)(Sub(f)
                                                  counts = CType(f.GetType().GetField("m_hashRecord", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).GetValue(f), Hashtable)
                                                  f.Close()
                                              End Sub)
        FormDriver.Invoke(form, "btnOk_Click", form.btnOk, EventArgs.Empty)
        Assert.True(counts IsNot Nothing, String.Join(" / ", driver.Messages))
        Return counts
    End Function

    ''' <summary>Writes the rows (code, name, price) under a header line to a new .xlsx file.</summary>
    Private Shared Function WriteBook(ParamArray rows()() As Object) As String
        Dim file As String = Path.Combine(Path.GetTempPath(), "p001_" & Guid.NewGuid().ToString("N") & ".xlsx")
        Dim book As New XSSFWorkbook()
        Dim sheet As ISheet = book.CreateSheet("Sheet1")
        For r As Integer = 0 To rows.Length
            Dim values = If(r = 0, New Object() {"コード", "名称", "単価"}, rows(r - 1))
            Dim row As IRow = sheet.CreateRow(r)
            For c As Integer = 0 To 2
                If TypeOf values(c) Is Double Then row.CreateCell(c).SetCellValue(CDbl(values(c))) Else row.CreateCell(c).SetCellValue(CStr(values(c)))
            Next
        Next
        Using fs As New FileStream(file, FileMode.Create)
            book.Write(fs)
        End Using
        Return file
    End Function

    <Fact>
    Public Sub ProductsFromXlsx()
        Dim file = WriteBook({"P001E1", "りんご", 150.0}, {"P001E2", "", 80.0})
        Dim counts As Hashtable
        Using driver As New FormDriver, form = FormDriver.Open(New DataImportExportForm("1", "4", "420107Z01T01V02"))
            counts = Import(driver, form, "商品Excel", file)
        End Using
        Assert.Equal("りんご", Context.Sql("select shohin_nm from t070pdtmst where shohin_cd = 'P001E1'"))
        Assert.Equal(150D, Context.Sql("select shohin_tanka from t070pdtmst where shohin_cd = 'P001E1'"))
        Assert.Equal(1L, CLng(counts("IMPORT_COUNT")))
        Assert.Equal(1L, CLng(counts("NOT_IMPORT_COUNT")))
        IO.File.Delete(file)
    End Sub

    ''' <summary>Part 002 opens the screen as a dialog with its start mode and reads the import count once it has closed.</summary>
    <Fact>
    Public Sub OpenedAsDialogHandsBackTheImportCount()
        Dim file = WriteBook({"P001E3", "みかん", 80.0}, {"P001E4", "ぶどう", 300.0})
        Using driver As New FormDriver, form As New DataImportExportForm("1", "4", "420107M01P01V01")
            form.StartMode = 0
            driver.OnDialog(Of DataImportExportForm)(Sub(f) Import(driver, f, "商品Excel", file))
            form.ShowDialog()
            Assert.Equal(2, form.piImportCnt)
        End Using
        IO.File.Delete(file)
    End Sub

End Class
