Imports System.Text

Namespace Z01I01V01.Utility

    ''' <summary>
    ''' バイト単位で扱う文字列 (符号化の既定は DefaultEncoding)
    ''' </summary>
    Public Class LpcString
        Inherits LpcBase

        ''' <summary>符号化を指定しないときの符号化 (Encoding.Unicode は Shift_JIS と同じ幅で数える)</summary>
        Public Shared Property DefaultEncoding As Encoding = Encoding.Unicode

        Public Sub New(ByVal text As String)
            ' DefaultEncoding is read at construction, so changing it later affects only new
            ' instances.
            MyBase.New(text, DefaultEncoding)
        End Sub

        ''' <summary>
        ''' Passing Nothing here counts widths the same way as Encoding.Unicode.
        ''' </summary>
        Public Sub New(ByVal text As String, ByVal encoding As Encoding)
            MyBase.New(text, encoding)
        End Sub

    End Class

End Namespace
