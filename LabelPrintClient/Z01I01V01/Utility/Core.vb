Imports System.IO
Imports System.Security.Cryptography
Imports System.Text

Namespace Z01I01V01.Utility

    ''' <summary>
    ''' 共通関数 (NULL 値の置き換え、文字列・ファイル・税計算の補助)
    ''' </summary>
    Public Module Core

        ''' <summary>Nothing / DBNull を既定値に置き換えて文字列で返す</summary>
        Public Function ReplaceNullValueAsString(ByVal value As Object, ByVal defaultValue As String) As String
            ' Nothing and DBNull give defaultValue; anything else gives its ToString, so an empty
            ' string stays empty.
            If value Is Nothing OrElse IsDBNull(value) Then Return defaultValue
            Return value.ToString()
        End Function

        ''' <summary>Nothing / DBNull / 数値でない値を既定値に置き換えて Integer で返す</summary>
        Public Function ReplaceNullValueAsInteger(ByVal value As Object, ByVal defaultValue As Integer) As Integer
            Dim result As Decimal
            ' Trims, then parses as Decimal (current culture), so " 7 " and "12.0" both work. CInt
            ' rounds half to even (2.5 → 2, 3.5 → 4) and throws outside Integer range.
            If value Is Nothing OrElse IsDBNull(value) OrElse Not Decimal.TryParse(value.ToString().Trim(), result) Then Return defaultValue
            Return CInt(result)
        End Function

        ''' <summary>Nothing / DBNull / 数値でない値を既定値に置き換えて Long で返す</summary>
        Public Function ReplaceNullValueAsLong(ByVal value As Object, ByVal defaultValue As Long) As Long
            Dim result As Decimal
            ' Same as the Integer version, with CLng and the Long range.
            If value Is Nothing OrElse IsDBNull(value) OrElse Not Decimal.TryParse(value.ToString().Trim(), result) Then Return defaultValue
            Return CLng(result)
        End Function

        Public Function IsNullOrWhiteSpace(ByVal value As String) As Boolean
            Return String.IsNullOrWhiteSpace(value)
        End Function

        ''' <summary>
        ''' Whitespace counts as not empty: "  " returns True.
        ''' </summary>
        Public Function IsNotEmpty(ByVal value As String) As Boolean
            Return Not String.IsNullOrEmpty(value)
        End Function

        ''' <summary>パスワードのハッシュ (MD5 の16進小文字)</summary>
        Public Function psmd5(ByVal value As String) As String
            Using md5 As MD5 = MD5.Create()
                ' Nothing is hashed as an empty string. Text is hashed as UTF-8 bytes, and the
                ' result is 32 lowercase hex characters.
                Dim hash = md5.ComputeHash(Encoding.UTF8.GetBytes(ReplaceNullValueAsString(value, String.Empty)))
                Return String.Concat(hash.Select(Function(b) b.ToString("x2")))
            End Using
        End Function

        ''' <summary>
        ''' Vista 以降の文字 (Unicode の規格どおりの字形) を Shift_JIS (CP932) で表せる文字に置き換える
        ''' </summary>
        Public Function strVistaMojiOkikaeru(ByVal value As String) As String
            If value Is Nothing Then Return value
            ' Six fixed one-for-one character swaps, applied in order. The string length does not
            ' change, and Nothing is returned as is.
            Return value.Replace(ChrW(&H301C), ChrW(&HFF5E)).Replace(ChrW(&H2016), ChrW(&H2225)).Replace(ChrW(&H2212), ChrW(&HFF0D)) _
                        .Replace(ChrW(&HA2), ChrW(&HFFE0)).Replace(ChrW(&HA3), ChrW(&HFFE1)).Replace(ChrW(&HAC), ChrW(&HFFE2))
        End Function

        Public Sub DeleteFile(ByVal path As String)
            ' Does nothing for an empty path or a missing file. Errors from the delete itself
            ' still propagate.
            If Not String.IsNullOrEmpty(path) AndAlso File.Exists(path) Then File.Delete(path)
        End Sub

        ''' <summary>
        ''' 税込金額に含まれる消費税額 (計算区分 0: 切り捨て, 1: 切り上げ, 2: 四捨五入)
        ''' </summary>
        Public Function In_Tax_Calc(ByVal amount As Decimal, ByVal rate As Decimal, ByVal calcKbn As String) As Decimal
            ' rate is a percent; this gives the tax portion inside a tax-included amount. Example:
            ' 1100 at 10 gives 100. Example: 1000 at 10 gives 90.909…, so floor is 90, ceiling is
            ' 91, and round is 91.
            Dim tax As Decimal = amount * rate / (100D + rate)
            ' Nothing, blank or any unknown code falls through to truncation.
            Select Case ReplaceNullValueAsString(calcKbn, String.Empty).Trim()
                Case "1"
                    Return Math.Ceiling(tax)
                Case "2"
                    ' AwayFromZero makes .5 round up, unlike Math.Round's default of rounding to
                    ' even.
                    Return Math.Round(tax, MidpointRounding.AwayFromZero)
                Case Else
                    Return Math.Floor(tax)
            End Select
        End Function

    End Module

End Namespace
