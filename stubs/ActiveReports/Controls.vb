' Stand-in for the report controls of DataDynamics.ActiveReports (TextBox, Label, Line and their base ARControl):
' plain objects holding what the report designers set. Positions and sizes are in inches.
Imports System.ComponentModel

Namespace DataDynamics.ActiveReports

    Public Enum SummaryType
        None
        PageCount
    End Enum

    Public Enum SummaryFunc
        Count
    End Enum

    Public Enum SummaryRunning
        None
        All
    End Enum

    Public MustInherit Class ARControl
        Implements ISupportInitialize

        Public Property Name As String
        Public Property Left As Single
        Public Property Top As Single
        Public Property Width As Single
        Public Property Height As Single

        Private Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Private Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class

    ''' <summary>A control that shows text; with a DataField, Run sets Text from that field of the current row.</summary>
    Public MustInherit Class TextControl
        Inherits ARControl

        Public Property Text As String
        Public Property DataField As String
        Public Property Style As String
        Public Property MultiLine As Boolean
        Public Property Font As Font
        Public Property HyperLink As String
    End Class

    Public Class Label
        Inherits TextControl
    End Class

    ''' <summary>A text box; with SummaryType PageCount it shows the page number (SummaryRunning All) or the page total.</summary>
    Public Class TextBox
        Inherits TextControl

        Public Property CanShrink As Boolean
        Public Property SummaryType As SummaryType
        Public Property SummaryFunc As SummaryFunc
        Public Property SummaryRunning As SummaryRunning
    End Class

    Public Class Line
        Inherits ARControl

        Public Property LineWeight As Single
        Public Property X1 As Single
        Public Property X2 As Single
        Public Property Y1 As Single
        Public Property Y2 As Single
    End Class

End Namespace
