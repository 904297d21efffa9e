' Stands in for the data-access library's PreparedQuery: one SQL statement with :name parameters, run through
' DataAccess. [name] identifiers (Access / SQL Server) become "name" in lower case for PostgreSQL.
Imports System.Text.RegularExpressions
Imports Npgsql
Imports NpgsqlTypes

''' <summary>
''' :名前 のパラメータを持つ SQL 文。SetString の値は型を決めずに送り、PostgreSQL が文脈から型を決める
''' （数値の列と比べてもよい）。Nothing / DBNull は NULL になる。
''' </summary>
Public Class PreparedQuery
    Implements IDisposable

    Private ReadOnly _access As DataAccess
    Private ReadOnly _command As NpgsqlCommand
    Private ReadOnly _rowColumns As New List(Of String)

    Friend Sub New(ByVal access As DataAccess, ByVal sql As String)
        _access = access
        ' 文字列リテラルは飛ばし、[名前] だけを "名前" にする
        _command = New NpgsqlCommand(Regex.Replace(sql, "'(?:[^']|'')*'|\[([^\]]*)\]",
            Function(m) If(m.Groups(1).Success, """" & m.Groups(1).Value.ToLowerInvariant() & """", m.Value)))
    End Sub

    ''' <summary>:name に値を割り当てる。文字列・Nothing・DBNull は型を決めずに送る。</summary>
    Public Sub Bind(ByVal name As String, ByVal value As Object)
        If Not _command.Parameters.Contains(name) Then _command.Parameters.Add(New NpgsqlParameter With {.ParameterName = name})
        Dim p As NpgsqlParameter = _command.Parameters(name)
        p.ResetDbType()
        If value Is Nothing OrElse TypeOf value Is String OrElse TypeOf value Is DBNull Then p.NpgsqlDbType = NpgsqlDbType.Unknown
        p.Value = If(value, DBNull.Value)
    End Sub

    Public Sub SetString(ByVal name As String, ByVal value As String)
        Bind(name, value)
    End Sub

    Public Sub SetInt(ByVal name As String, ByVal value As Integer)
        Bind(name, value)
    End Sub

    Public Sub SetLong(ByVal name As String, ByVal value As Long)
        Bind(name, value)
    End Sub

    Public Sub SetDecimal(ByVal name As String, ByVal value As Decimal)
        Bind(name, value)
    End Sub

    Public Sub SetDouble(ByVal name As String, ByVal value As Double)
        Bind(name, value)
    End Sub

    Public Sub SetDate(ByVal name As String, ByVal value As Date)
        Bind(name, value)
    End Sub

    ''' <summary>Insert で各行の同名の列から値を取るパラメータ :name を宣言する</summary>
    Public Sub SetString(ByVal name As String)
        _rowColumns.Add(name)
    End Sub

    ''' <summary>Insert で各行の同名の列から値を取るパラメータ :name を宣言する</summary>
    Public Sub SetInt(ByVal name As String)
        _rowColumns.Add(name)
    End Sub

    ''' <summary>表の行ごとに、宣言したパラメータへ同名の列の値を入れて文を実行する</summary>
    Public Sub Insert(ByVal table As DataTable)
        For Each row As DataRow In table.Rows
            For Each name As String In _rowColumns
                Bind(name, row(name))
            Next
            ExecuteNoQuery()
        Next
    End Sub

    ''' <summary>結果を表に読み込み、読んだ行数を返す</summary>
    Public Function Fill(ByVal table As DataTable) As Integer
        Return _access.Run(_command, Function(c) New NpgsqlDataAdapter(c).Fill(table))
    End Function

    ''' <summary>結果の最初の行（無ければ Nothing）</summary>
    Public Function GetFirstRow() As DataRow
        Dim table As New DataTable
        Fill(table)
        Return If(table.Rows.Count = 0, Nothing, table.Rows(0))
    End Function

    ''' <summary>文を実行し、影響を受けた行数を返す</summary>
    Public Function ExecuteNoQuery() As Integer
        Return _access.Run(_command, Function(c) c.ExecuteNonQuery())
    End Function

    ''' <summary>結果の最初の行の最初の列（行が無ければ Nothing、NULL は DBNull）</summary>
    Public Function ExecuteScalar() As Object
        Return _access.Run(_command, Function(c) c.ExecuteScalar())
    End Function

    Public Sub Close()
        _command.Dispose()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Close()
    End Sub

End Class
