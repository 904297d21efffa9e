' Excel（Microsoft.Office.Interop.Excel）の代わり。取込・出力が呼ぶメンバだけを持ち、
' ブックは NPOI で .xls（HSSF）と .xlsx（XSSF）を読み書きする。CreateObject("Excel.Application") は
' ProgId を持つ Application を作る（プログラムのフォルダにこの DLL があること）。
Imports System.IO
Imports System.Runtime.InteropServices
Imports NPOI.SS.UserModel
Imports NPOI.HSSF.UserModel
Imports NPOI.XSSF.UserModel

''' <summary>Excel アプリケーション</summary>
<ProgId("Excel.Application")>
Public Class Application
    ''' <summary>
    ''' Nothing in this stub reads DisplayAlerts, so SaveAs replaces an existing file without asking
    ''' whatever its value; Excel asks before replacing a file when it is True.
    ''' </summary>
    Public Property DisplayAlerts As Boolean = True
    Public Property Visible As Boolean
    ''' <summary>
    ''' Fixed at "16.0" in this stub, whereas Excel reports the version that is installed.
    ''' </summary>
    Public ReadOnly Property Version As String = "16.0"
    Public ReadOnly Property Workbooks As New Workbooks

    ''' <summary>ブックはファイルを開いたままにしないので、終了ですることはない</summary>
    Public Sub Quit()
    End Sub
End Class

Public Class ApplicationClass
    Inherits Application
End Class

Public Enum XlFileFormat
    xlExcel8 = 56
End Enum

Public Class Workbooks
    ''' <summary>ファイルを読み込む（.xls/.xlsx は中身で判別）</summary>
    Public Function Open(Filename As String, Optional UpdateLinks As Object = Nothing, Optional [ReadOnly] As Object = Nothing) As Workbook
        Dim book As New Workbook With {.Path = Filename}
        Using fs As New FileStream(Filename, FileMode.Open, FileAccess.Read)
            Dim wb As IWorkbook = WorkbookFactory.Create(fs)
            book.Xls = TypeOf wb Is HSSFWorkbook
            For i As Integer = 0 To wb.NumberOfSheets - 1
                Dim sh As ISheet = wb.GetSheetAt(i)
                Dim ws As New Worksheet(book.Worksheets) With {.Name = sh.SheetName}
                For Each row As IRow In sh
                    For Each c As ICell In row.Cells
                        Dim v As Object = ValueOf(c)
                        If v IsNot Nothing Then ws.Values((c.RowIndex + 1, c.ColumnIndex + 1)) = v
                    Next
                Next
            Next
        End Using
        Return book
    End Function

    ''' <summary>シート1枚の新しいブック</summary>
    Public Function Add() As Workbook
        Dim book As New Workbook
        Dim ws As New Worksheet(book.Worksheets) With {.Name = "Sheet1"}
        Return book
    End Function

    ''' <summary>
    ''' Does nothing in this stub, whereas Excel closes every open workbook.
    ''' </summary>
    Public Sub Close()
    End Sub

    ''' <summary>Excel の Value と同じ型（数値は Double、日付書式は Date、文字列、真偽）</summary>
    Private Shared Function ValueOf(c As ICell) As Object
        Select Case If(c.CellType = CellType.Formula, c.CachedFormulaResultType, c.CellType)
            Case CellType.String : Return c.StringCellValue
            Case CellType.Boolean : Return c.BooleanCellValue
            Case CellType.Numeric : Return If(DateUtil.IsCellDateFormatted(c), CObj(c.DateCellValue), c.NumericCellValue)
        End Select
        Return Nothing
    End Function
End Class

Public Class Workbook
    Friend Path As String
    Friend Xls As Boolean
    Public ReadOnly Property Worksheets As New Sheets

    ''' <summary>xlExcel8 か拡張子 .xls なら .xls、ほかは .xlsx で書く</summary>
    Public Sub SaveAs(Filename As String, Optional FileFormat As Object = Nothing)
        Xls = If(FileFormat Is Nothing, IO.Path.GetExtension(Filename).ToLower() = ".xls", CInt(FileFormat) = XlFileFormat.xlExcel8)
        Path = Filename
        Dim wb As IWorkbook = If(Xls, New HSSFWorkbook(), CType(New XSSFWorkbook(), IWorkbook))
        For Each ws As Worksheet In Worksheets
            Dim sh As ISheet = wb.CreateSheet(ws.Name)
            Dim style As ICellStyle = Nothing
            If ws.NumberFormat IsNot Nothing Then
                style = wb.CreateCellStyle()
                style.DataFormat = wb.CreateDataFormat().GetFormat(CStr(ws.NumberFormat))
            End If
            For Each kv In ws.Values
                Dim row As IRow = If(sh.GetRow(kv.Key.Item1 - 1), sh.CreateRow(kv.Key.Item1 - 1))
                Dim c As ICell = row.CreateCell(kv.Key.Item2 - 1)
                If style IsNot Nothing Then c.CellStyle = style
                Dim v As Object = kv.Value
                If TypeOf v Is String Then
                    c.SetCellValue(CStr(v))
                ElseIf TypeOf v Is Boolean Then
                    c.SetCellValue(CBool(v))
                Else
                    c.SetCellValue(If(TypeOf v Is Date, CDate(v).ToOADate(), CDbl(v)))
                End If
            Next
        Next
        Using fs As New FileStream(Filename, FileMode.Create)
            wb.Write(fs)
        End Using
    End Sub

    ''' <summary>SaveChanges が True なら元のファイルへ書いてから閉じる</summary>
    Public Sub Close(Optional SaveChanges As Object = Nothing)
        If SaveChanges IsNot Nothing AndAlso CBool(SaveChanges) AndAlso Path IsNot Nothing Then
            SaveAs(Path, If(Xls, CObj(XlFileFormat.xlExcel8), Nothing))
        End If
    End Sub
End Class

''' <summary>ブックのシート（1 から数える、またはシート名）</summary>
Public Class Sheets
    Implements IEnumerable
    Friend ReadOnly List As New List(Of Worksheet)

    Default Public ReadOnly Property Item(Index As Object) As Worksheet
        Get
            If TypeOf Index Is String Then
                ' An unknown sheet name makes First throw InvalidOperationException here, where
                ' Excel throws a COM exception.
                Return List.First(Function(s) String.Equals(s.Name, CStr(Index), StringComparison.OrdinalIgnoreCase))
            End If
            Return List(CInt(Index) - 1)
        End Get
    End Property

    Public ReadOnly Property Count As Integer
        Get
            Return List.Count
        End Get
    End Property

    ''' <summary>途中で Delete してもよいよう、その時点のシートを回す</summary>
    Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
        Return List.ToArray().GetEnumerator()
    End Function
End Class

Public Class Worksheet
    ''' <summary>(行, 列) ごとのセル値（1 から数える）</summary>
    Friend ReadOnly Values As New Dictionary(Of (Integer, Integer), Object)
    ''' <summary>シート全体の書式（Rows.NumberFormatLocal）</summary>
    Friend NumberFormat As Object
    Private ReadOnly _sheets As Sheets

    Friend Sub New(sheets As Sheets)
        _sheets = sheets
        sheets.List.Add(Me)
    End Sub

    Public Property Name As String

    Public ReadOnly Property Cells As Range
        Get
            Return New Range(Me, 0, 0)
        End Get
    End Property

    Public ReadOnly Property Rows As Range
        Get
            Return New Range(Me, 0, 0)
        End Get
    End Property

    Public Sub Delete()
        _sheets.List.Remove(Me)
    End Sub
End Class

''' <summary>シート全体（行・列 0）または 1 つのセル</summary>
Public Class Range
    Private ReadOnly _sheet As Worksheet
    Private ReadOnly _row As Integer
    Private ReadOnly _col As Integer

    Friend Sub New(sheet As Worksheet, row As Integer, col As Integer)
        _sheet = sheet
        _row = row
        _col = col
    End Sub

    ''' <summary>Cells(行, 列)。代入はそのセルの値になる</summary>
    Default Public Property Item(RowIndex As Object, Optional ColumnIndex As Object = Nothing) As Object
        Get
            Return New Range(_sheet, CInt(RowIndex), CInt(ColumnIndex))
        End Get
        Set(v As Object)
            CType(Item(RowIndex, ColumnIndex), Range).Value = v
        End Set
    End Property

    ''' <summary>空なら Nothing。先頭の ' は文字列の印として取り除く</summary>
    Public Property Value As Object
        Get
            Dim v As Object = Nothing
            _sheet.Values.TryGetValue((_row, _col), v)
            Return v
        End Get
        Set(v As Object)
            If TypeOf v Is String AndAlso CStr(v).StartsWith("'") Then v = CStr(v).Substring(1)
            If v Is Nothing Then
                _sheet.Values.Remove((_row, _col))
            Else
                _sheet.Values((_row, _col)) = v
            End If
        End Set
    End Property

    ''' <summary>Value と同じだが、日付はシリアル値（Double）</summary>
    Public Property Value2 As Object
        Get
            Dim v As Object = Value
            Return If(TypeOf v Is Date, CDate(v).ToOADate(), v)
        End Get
        Set(v As Object)
            Value = v
        End Set
    End Property

    ''' <summary>書式はシート単位で持つ（呼び出し側は Rows 全体にだけ設定する）</summary>
    Public Property NumberFormatLocal As Object
        Get
            Return _sheet.NumberFormat
        End Get
        Set(v As Object)
            _sheet.NumberFormat = v
        End Set
    End Property
End Class
