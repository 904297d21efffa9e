Imports System.Runtime.CompilerServices

Namespace Z01I01V01.Utility

    ''' <summary>
    ''' DataRow・文字列の拡張
    ''' </summary>
    Public Module SqlHelperExtension

        ''' <summary>列の値 (行・列が無い、DBNull のときは既定値)</summary>
        <Extension()>
        Public Function GetValue(Of T)(ByVal row As DataRow, ByVal columnName As String) As T
            ' Returns Nothing, which is 0 or False for value types T. A missing row, a missing
            ' column and DBNull are all treated alike.
            If row Is Nothing OrElse Not row.Table.Columns.Contains(columnName) OrElse IsDBNull(row(columnName)) Then Return Nothing
            Return CType(row(columnName), T)
        End Function

        ''' <summary>
        ''' Because it is an extension, it can be called on a Nothing string: it returns True for
        ''' Nothing, an empty string or whitespace only.
        ''' </summary>
        <Extension()>
        Public Function IsNullOrWhiteSpace(ByVal value As String) As Boolean
            Return String.IsNullOrWhiteSpace(value)
        End Function

    End Module

End Namespace
