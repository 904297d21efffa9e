Imports System.Text

Namespace Z01I01V01.Utility

    ''' <summary>
    ''' バイト単位で扱う文字列。長さと位置は符号化のバイト数で数える。ただし Encoding.Unicode のときは
    ''' Shift_JIS と同じ幅 (半角 1、全角 2) で数える
    ''' </summary>
    Public MustInherit Class LpcBase

        ''' <summary>
        ''' Never Nothing: the constructor stores Nothing as an empty string.
        ''' </summary>
        Private ReadOnly _text As String
        Private ReadOnly _encoding As Encoding

        Protected Sub New(ByVal text As String, ByVal encoding As Encoding)
            _text = If(text, String.Empty)
            ' Nothing is allowed; Width treats it like Encoding.Unicode.
            _encoding = encoding
        End Sub

        Public ReadOnly Property Text As String
            Get
                Return _text
            End Get
        End Property

        ''' <summary>バイト数</summary>
        Public ReadOnly Property LpcLength As Integer
            Get
                ' Sum of per-character widths. Example: in UTF-8, "Aあ" is 1 + 3 = 4.
                Return _text.Sum(Function(c) Width(c))
            End Get
        End Property

        ''' <summary>start バイト目 (0 から) 以降</summary>
        Public Function substringB(ByVal start As Integer) As String
            ' The length is chosen so that start + length cannot exceed Integer.MaxValue. A
            ' negative start is clamped to 0 for this calculation.
            Return substringB(start, Integer.MaxValue - Math.Max(start, 0))
        End Function

        ''' <summary>start バイト目 (0 から) から length バイトに収まる文字 (境界にかかる文字は含めない)</summary>
        Public Function substringB(ByVal start As Integer, ByVal length As Integer) As String
            Dim result As New StringBuilder
            Dim position As Integer = 0
            For Each c As Char In _text
                Dim w As Integer = Width(c)
                ' A character is kept only if it lies wholly inside [start, start + length).
                ' Example: in UTF-8, substringB(0, 2) on "Aあ" gives "A", because あ spans bytes
                ' 1–3.
                If position >= start AndAlso position + w <= start + length Then result.Append(c)
                position += w
                ' Once the end is reached, no later character can fit, so the loop stops.
                If position >= start + length Then Exit For
            Next
            Return result.ToString()
        End Function

        Private Function Width(ByVal c As Char) As Integer
            ' Is compares references, so only the Encoding.Unicode instance (or Nothing) uses
            ' Validator's widths. Every other encoding counts its own bytes.
            If _encoding Is Nothing OrElse _encoding Is Encoding.Unicode Then Return Validator.GetFullLength(c.ToString())
            Return _encoding.GetByteCount(c.ToString())
        End Function

        ''' <summary>
        ''' Returning the text lets an instance be displayed or concatenated as its string.
        ''' </summary>
        Public Overrides Function ToString() As String
            Return _text
        End Function

    End Class

End Namespace
