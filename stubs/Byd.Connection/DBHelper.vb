' Stands in for the data-access library's DBHelper: column values to .NET values, Nothing / DBNull safe.

''' <summary>列の値の変換。Nothing / DBNull は空文字・0・Date.MinValue になる。</summary>
Public NotInheritable Class DBHelper

    Private Shared Function IsNull(ByVal value As Object) As Boolean
        Return value Is Nothing OrElse TypeOf value Is DBNull
    End Function

    Public Shared Function GetString(ByVal value As Object) As String
        Return If(IsNull(value), String.Empty, value.ToString())
    End Function

    Public Shared Function GetInt(ByVal value As Object) As Integer
        Return If(IsNull(value), 0, CInt(value))
    End Function

    Public Shared Function GetDecimal(ByVal value As Object) As Decimal
        Return If(IsNull(value), 0D, CDec(value))
    End Function

    Public Shared Function GetDateTime(ByVal value As Object) As Date
        Return If(IsNull(value), Date.MinValue, CDate(value))
    End Function

End Class
