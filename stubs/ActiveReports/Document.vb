' Stand-in for DataDynamics.ActiveReports.Document: the document a report run produces, here its pages as text
' lines, and Print(), which hands them to an installed printer through System.Drawing.Printing or, when no printer
' is installed, writes them to the text file named by the environment variable REPORT_PRINT_FILE (default:
' report_print.txt in the temp folder).
Imports System.Drawing.Printing

Namespace DataDynamics.ActiveReports.Document

    Public Enum PageOrientation
        Portrait
        Landscape
    End Enum

    Public Class Printer
        ''' <summary>The printer to use; "" is the default printer.</summary>
        Public Property PrinterName As String = ""
    End Class

    Public Class Document
        ''' <summary>Each page's text lines, filled by ActiveReport.Run.</summary>
        Public ReadOnly Property Pages As New List(Of List(Of String))
        Public ReadOnly Property Printer As New Printer
        Friend Landscape As Boolean

        ''' <summary>All pages' lines (CRLF); each page after the first starts with a form feed.</summary>
        Public ReadOnly Property Text As String
            Get
                Return String.Join(vbCrLf & vbFormFeed, Pages.Select(Function(p) String.Join(vbCrLf, p)))
            End Get
        End Property

        Public Sub Print()
            If PrinterSettings.InstalledPrinters.Count = 0 Then
                Dim path = Environment.GetEnvironmentVariable("REPORT_PRINT_FILE")
                If String.IsNullOrEmpty(path) Then path = IO.Path.Combine(IO.Path.GetTempPath(), "report_print.txt")
                IO.File.WriteAllText(path, Text & vbCrLf)
                Return
            End If
            Using pd As New PrintDocument(), f As New Font(FontFamily.GenericMonospace, 8)
                If Printer.PrinterName <> "" Then pd.PrinterSettings.PrinterName = Printer.PrinterName
                pd.DefaultPageSettings.Landscape = Landscape
                Dim i = 0
                AddHandler pd.PrintPage,
                    Sub(sender, e)
                        e.Graphics.DrawString(String.Join(vbCrLf, Pages(i)), f, Brushes.Black, e.MarginBounds.Location)
                        i += 1
                        e.HasMorePages = i < Pages.Count
                    End Sub
                pd.Print()
            End Using
        End Sub

        Public Sub Dispose()
            Pages.Clear()
        End Sub
    End Class

End Namespace
