' Stand-in for DataDynamics.ActiveReports.ActiveReport, the base class of the error-list reports, and its
' PageSettings. Run() lays the DataSource table out as a banded report (page header, group headers on a key
' change, a detail per row, group footers, page footer, pages by the sections' heights) and keeps the text of
' every section pass in Document; it draws no graphics.
Imports System.ComponentModel

Namespace DataDynamics.ActiveReports

    Public Class ActiveReport
        Implements ISupportInitialize

        ''' <summary>The rows to print: a DataTable (set in ReportStart by the reports).</summary>
        Public Property DataSource As Object
        Public Property MasterReport As Boolean
        Public Property PrintWidth As Single
        Public ReadOnly Property PageSettings As New PageSettings
        Public ReadOnly Property Sections As New List(Of Section)
        Public ReadOnly Property StyleSheet As New List(Of DDCssLib.StyleSheetRule)
        ''' <summary>The current row's values by column name (case-insensitive).</summary>
        Public ReadOnly Property Fields As New Hashtable(StringComparer.OrdinalIgnoreCase)
        Public ReadOnly Property Document As New Global.DataDynamics.ActiveReports.Document.Document

        Public Event ReportStart As EventHandler

        Private m_Page As List(Of String), m_Used As Single, m_Room As Single

        ''' <summary>Raises ReportStart, then formats every section pass of the DataSource rows into Document.Pages.</summary>
        Public Sub Run()
            Document.Pages.Clear()
            Fields.Clear()
            m_Page = Nothing
            RaiseEvent ReportStart(Me, EventArgs.Empty)

            Dim ps = PageSettings, landscape = ps.Orientation = Global.DataDynamics.ActiveReports.Document.PageOrientation.Landscape
            Document.Landscape = landscape
            m_Room = If(landscape, ps.PaperWidth, ps.PaperHeight) - ps.Margins.Top - ps.Margins.Bottom -
                Sections.OfType(Of PageFooter)().Sum(Function(s) s.Height)

            Dim table = TryCast(DataSource, DataTable)
            Dim rows = If(table Is Nothing, New List(Of DataRow), table.Rows.Cast(Of DataRow)().ToList())
            Dim headers = Sections.OfType(Of GroupHeader)().ToList()
            Dim footers = Sections.OfType(Of GroupFooter)().Reverse().ToList() ' footers(k) closes headers(k)
            For i = 0 To rows.Count - 1
                For Each col As DataColumn In table.Columns
                    Fields(col.ColumnName) = rows(i)(col)
                Next
                For k = If(i = 0, 0, BreakLevel(headers, rows(i - 1), rows(i))) To headers.Count - 1
                    Pass(headers(k))
                Next
                For Each d In Sections.OfType(Of Detail)()
                    Pass(d)
                Next
                For k = footers.Count - 1 To If(i = rows.Count - 1, 0, BreakLevel(headers, rows(i), rows(i + 1))) Step -1
                    Pass(footers(k))
                Next
            Next
            If m_Page Is Nothing Then NewPage()
            EndPage()

            Dim total = CStr(Document.Pages.Count)
            For Each p In Document.Pages
                For j = 0 To p.Count - 1
                    p(j) = p(j).Replace(Section.PageTotalMark, total)
                Next
            Next
        End Sub

        ''' <summary>The first group level whose key differs between two rows (headers.Count when none does).</summary>
        Private Shared Function BreakLevel(ByVal headers As List(Of GroupHeader), ByVal a As DataRow, ByVal b As DataRow) As Integer
            Dim k = 0
            While k < headers.Count AndAlso Equals(Value(a, headers(k).DataField), Value(b, headers(k).DataField))
                k += 1
            End While
            Return k
        End Function

        Private Shared Function Value(ByVal row As DataRow, ByVal field As String) As Object
            Return If(Not String.IsNullOrEmpty(field) AndAlso row.Table.Columns.Contains(field), row(field), Nothing)
        End Function

        ''' <summary>Formats a section, starting a new page first when it does not fit on this one.</summary>
        Private Sub Pass(ByVal s As Section)
            If m_Page Is Nothing Then
                NewPage()
            ElseIf m_Used + s.Height > m_Room Then
                EndPage()
                NewPage()
            End If
            Emit(s)
        End Sub

        Private Sub NewPage()
            m_Page = New List(Of String)
            Document.Pages.Add(m_Page)
            m_Used = 0
            For Each s In Sections.OfType(Of PageHeader)()
                Emit(s)
            Next
        End Sub

        Private Sub EndPage()
            For Each s In Sections.OfType(Of PageFooter)()
                Emit(s)
            Next
        End Sub

        Private Sub Emit(ByVal s As Section)
            m_Page.AddRange(s.Layout(Fields, Document.Pages.Count))
            m_Used += s.Height
        End Sub

        Public Sub Dispose()
            Document.Dispose()
        End Sub

        Private Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Private Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class

    ''' <summary>Paper and margins in inches; Landscape turns the paper (its height is then PaperWidth).</summary>
    Public Class PageSettings
        Public Property DefaultPaperSize As Boolean
        Public ReadOnly Property Margins As New Margins
        Public Property Orientation As Global.DataDynamics.ActiveReports.Document.PageOrientation
        Public Property PaperKind As System.Drawing.Printing.PaperKind
        Public Property PaperWidth As Single = 8.267716!
        Public Property PaperHeight As Single = 11.69291!
    End Class

    Public Class Margins
        Public Property Top As Single
        Public Property Bottom As Single
        Public Property Left As Single
        Public Property Right As Single
    End Class

End Namespace
