' Stand-in for DDCssLib.StyleSheetRule, the style sheet rule the report designers add to ActiveReport.StyleSheet.
' It only holds its text: nothing reads the styles, the stand-in renders no graphics.
Namespace DDCssLib

    Public Class StyleSheetRule
        Public ReadOnly Css As String, Name As String, Parent As String

        Public Sub New(ByVal css As String, ByVal name As String, Optional ByVal parent As String = Nothing)
            Me.Css = css
            Me.Name = name
            Me.Parent = parent
        End Sub
    End Class

End Namespace
