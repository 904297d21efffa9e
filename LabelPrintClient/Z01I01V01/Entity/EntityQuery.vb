Imports Byd.Connection

Namespace Z01I01V01.Entity

    ''' <summary>
    ''' エンティティ共通の問い合わせ (パラメータは「名前, 値」の組で渡す)
    ''' </summary>
    Friend Module EntityQuery

        ''' <summary>
        ''' Parameters come in name, value pairs; the loop stops at Length - 2, so an odd trailing
        ''' name is ignored, e.g. {"a", 1, "b"} binds only a.
        ''' </summary>
        Private Function Prepare(ByVal dba As DataAccess, ByVal sql As String, ByVal parameters() As Object) As PreparedQuery
            ' A null dba falls back to DataAccess.GetInstance().
            Dim query As PreparedQuery = If(dba, DataAccess.GetInstance()).CreatePreparedQuery(sql)
            For i As Integer = 0 To parameters.Length - 2 Step 2
                ' Every value is bound as text through ToString, so numbers need a CAST in the
                ' SQL; Nothing stays Nothing.
                query.SetString(CStr(parameters(i)), If(parameters(i + 1) Is Nothing, Nothing, parameters(i + 1).ToString()))
            Next
            Return query
        End Function

        Friend Function Fill(ByVal sql As String, ByVal ParamArray parameters() As Object) As DataTable
            Return FillWith(Nothing, sql, parameters)
        End Function

        Friend Function FillWith(ByVal dba As DataAccess, ByVal sql As String, ByVal ParamArray parameters() As Object) As DataTable
            Dim table As New DataTable
            ' The Using block disposes the query once the table is filled; the DataTable itself
            ' outlives it.
            Using query As PreparedQuery = Prepare(dba, sql, parameters)
                query.Fill(table)
            End Using
            Return table
        End Function

        Friend Function FirstRow(ByVal sql As String, ByVal ParamArray parameters() As Object) As DataRow
            Dim table As DataTable = FillWith(Nothing, sql, parameters)
            ' Returns Nothing rather than throwing when no row matches.
            Return If(table.Rows.Count > 0, table.Rows(0), Nothing)
        End Function

        Friend Function Execute(ByVal dba As DataAccess, ByVal sql As String, ByVal ParamArray parameters() As Object) As Integer
            Using query As PreparedQuery = Prepare(dba, sql, parameters)
                Return query.ExecuteNoQuery()
            End Using
        End Function

        Friend Function Scalar(ByVal dba As DataAccess, ByVal sql As String, ByVal ParamArray parameters() As Object) As Object
            Using query As PreparedQuery = Prepare(dba, sql, parameters)
                Return query.ExecuteScalar()
            End Using
        End Function

        ''' <summary>本日 (yyyyMMdd)</summary>
        Friend Function Today() As String
            ' Eight-digit yyyyMMdd text, the form the validity-period queries compare against.
            Return Date.Today.ToString("yyyyMMdd")
        End Function

    End Module

End Namespace
