' Stand-in for the report sections of DataDynamics.ActiveReports (PageHeader, GroupHeader, Detail, GroupFooter,
' PageFooter). A section holds its controls; each pass of it binds them, raises Format and BeforePrint and gives
' its text as lines.
Namespace DataDynamics.ActiveReports

    Public MustInherit Class Section
        ''' <summary>Text columns per inch and the row height (inches) used to lay controls out as text.</summary>
        Private Const ColsPerInch As Integer = 12, RowHeight As Single = 0.1574803!
        ''' <summary>Placeholder for the page total, replaced when the report has been run.</summary>
        Friend Const PageTotalMark As Char = ChrW(&HE000)

        Public Property Name As String
        Public Property Height As Single
        Public ReadOnly Property Controls As New List(Of ARControl)

        Public Event Format As EventHandler
        Public Event BeforePrint As EventHandler

        ''' <summary>One pass: binds the text controls to the fields, raises Format and BeforePrint, returns the text rows.</summary>
        Friend Function Layout(ByVal fields As Hashtable, ByVal pageNo As Integer) As IEnumerable(Of String)
            Dim boxes = Controls.OfType(Of TextControl)()
            For Each c In boxes
                If Not String.IsNullOrEmpty(c.DataField) Then
                    Dim v = fields(c.DataField)
                    c.Text = If(v Is Nothing OrElse IsDBNull(v), "", v.ToString())
                End If
                Dim t = TryCast(c, TextBox)
                If t IsNot Nothing AndAlso t.SummaryType = SummaryType.PageCount Then
                    t.Text = If(t.SummaryRunning = SummaryRunning.All, CStr(pageNo), PageTotalMark)
                End If
            Next
            RaiseEvent Format(Me, EventArgs.Empty)
            RaiseEvent BeforePrint(Me, EventArgs.Empty)

            ' Controls at about the same Top share a row; each starts at its Left column, at least one space apart.
            Dim rows As New SortedDictionary(Of Integer, String)
            For Each c In boxes.Where(Function(x) Not String.IsNullOrEmpty(x.Text)).OrderBy(Function(x) x.Left)
                Dim r = CInt(Math.Floor(c.Top / RowHeight + 0.3)), line As String = Nothing
                rows.TryGetValue(r, line)
                line = If(line, "")
                rows(r) = line & Space(Math.Max(If(line = "", 0, 1), CInt(c.Left * ColsPerInch) - Cols(line))) & c.Text
            Next
            Return rows.Values
        End Function

        ''' <summary>Width in text columns: full-width characters take two.</summary>
        Private Shared Function Cols(ByVal s As String) As Integer
            Return s.Sum(Function(ch) If(AscW(ch) > &HFF AndAlso (AscW(ch) < &HFF61 OrElse AscW(ch) > &HFF9F), 2, 1))
        End Function
    End Class

    Public Class PageHeader
        Inherits Section
    End Class

    Public Class PageFooter
        Inherits Section
    End Class

    ''' <summary>Printed before the first row and whenever the value of DataField changes.</summary>
    Public Class GroupHeader
        Inherits Section

        Public Property DataField As String
        Public Property KeepTogether As Boolean
    End Class

    ''' <summary>Printed after the last row of its group.</summary>
    Public Class GroupFooter
        Inherits Section
    End Class

    ''' <summary>Printed once per row.</summary>
    Public Class Detail
        Inherits Section

        Public Property ColumnSpacing As Single
        Public Property KeepTogether As Boolean
    End Class

End Namespace
