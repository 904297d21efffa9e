Namespace Z01I01V01.Utility

    ''' <summary>
    ''' 文字列の検査
    ''' </summary>
    Public Class Validator

        ''' <summary>Shift_JIS と同じ幅 (ASCII・半角カナは 1、ほかは 2)</summary>
        Public Shared Function GetFullLength(ByVal value As String) As Integer
            ' A null string counts as width 0 instead of throwing.
            If value Is Nothing Then Return 0
            ' Code units up to U+007E (ASCII, control characters included) and half-width katakana
            ' U+FF61–U+FF9F count 1, and every other UTF-16 unit counts 2, so a surrogate pair
            ' counts 4; for example "A" plus a half-width katakana gives 2, and "A" plus a
            ' hiragana gives 3.
            Return value.Sum(Function(c) If(AscW(c) <= &H7E OrElse (AscW(c) >= &HFF61 AndAlso AscW(c) <= &HFF9F), 1, 2))
        End Function

        ''' <summary>半角数字だけ</summary>
        Public Shared Function IsDigit(ByVal value As String) As Boolean
            ' Null or empty gives False, and only ASCII '0' to '9' pass, so full-width digits,
            ' signs and decimal points fail.
            Return Not String.IsNullOrEmpty(value) AndAlso value.All(Function(c) c >= "0"c AndAlso c <= "9"c)
        End Function

        ''' <summary>数値として読める</summary>
        Public Shared Function IsNumber(ByVal value As String) As Boolean
            Dim number As Decimal
            ' With invariant culture and NumberStyles.Number, a leading or trailing sign, a '.'
            ' decimal point, ',' group separators and surrounding white space are accepted, while
            ' exponents and currency symbols are not; "1,234.5" passes, "1e3" fails and null gives
            ' False.
            Return Decimal.TryParse(value, Globalization.NumberStyles.Number, Globalization.CultureInfo.InvariantCulture, number)
        End Function

        ''' <summary>半角の英数字・記号だけ (空白なし)</summary>
        Public Shared Function IsDigitOrLetterOrSymbol(ByVal value As String) As Boolean
            ' The range '!' (U+0021) to '~' (U+007E) leaves out the space and all control
            ' characters, and null or empty gives False.
            Return Not String.IsNullOrEmpty(value) AndAlso value.All(Function(c) c > " "c AndAlso c <= "~"c)
        End Function

        ''' <summary>半角の英数字・記号・空白だけ</summary>
        Public Shared Function IsDigitOrLetterOrSymbolOrHalfSpace(ByVal value As String) As Boolean
            ' The lower bound is the space (U+0020), so a string made only of spaces passes, but
            ' an empty string does not.
            Return Not String.IsNullOrEmpty(value) AndAlso value.All(Function(c) c >= " "c AndAlso c <= "~"c)
        End Function

    End Class

End Namespace
