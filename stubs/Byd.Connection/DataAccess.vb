' Stands in for the data-access library's DataAccess: one shared PostgreSQL connection (Npgsql) and its
' transaction. The connection opens when first needed.
Imports Npgsql

''' <summary>
''' データベース接続とトランザクション。GetInstance はプログラム全体で一つのインスタンスを返す。
''' BeginTransaction はトランザクション中なら何もせず、そのトランザクションを続ける。
''' Commit / Rollback はトランザクションが無ければ何もしない。Close / Dispose は未確定の更新を取り消して接続を閉じ、
''' 次に使うときに開き直す。トランザクション中に失敗した文は、その文だけが取り消される（Access / SQL Server と同じ）。
''' </summary>
Public Class DataAccess
    Implements IDisposable

    Private Shared ReadOnly _instance As New DataAccess

    Private _connection As NpgsqlConnection
    Private _transaction As NpgsqlTransaction

    ''' <summary>接続文字列（Npgsql の形式）。最初に使う前に設定する。</summary>
    Public Shared Property ConnectionString As String

    ''' <summary>共有のインスタンス</summary>
    Public Shared Function GetInstance() As DataAccess
        Return _instance
    End Function

    ''' <summary>接続が開いていれば True</summary>
    Public ReadOnly Property IsOpening As Boolean
        Get
            Return _connection IsNot Nothing AndAlso _connection.State = ConnectionState.Open
        End Get
    End Property

    ''' <summary>実行中のトランザクション（無ければ Nothing）</summary>
    Public ReadOnly Property Transaction As IDbTransaction
        Get
            Return _transaction
        End Get
    End Property

    ''' <summary>接続を開く（開いていれば何もしない）</summary>
    Public Sub Connect()
        If _connection IsNot Nothing AndAlso Not IsOpening Then Close()
        If _connection Is Nothing Then
            _connection = New NpgsqlConnection(New NpgsqlConnectionStringBuilder(ConnectionString) With {.Pooling = False}.ToString())
            _connection.Open()
        End If
    End Sub

    Public Sub BeginTransaction()
        Connect()
        If _transaction Is Nothing Then _transaction = _connection.BeginTransaction()
    End Sub

    Public Sub Commit()
        If _transaction Is Nothing Then Return
        Try
            _transaction.Commit()
        Finally
            _transaction = Nothing
        End Try
    End Sub

    Public Sub Rollback()
        If _transaction Is Nothing Then Return
        Try
            _transaction.Rollback()
        Finally
            _transaction = Nothing
        End Try
    End Sub

    ''' <summary>未確定の更新を取り消して接続を閉じる</summary>
    Public Sub Close()
        _transaction = Nothing
        If _connection IsNot Nothing Then _connection.Dispose()
        _connection = Nothing
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Close()
    End Sub

    ''' <summary>SQL 文（:名前 のパラメータ付き）のクエリを作る</summary>
    Public Function CreatePreparedQuery(ByVal sql As String) As PreparedQuery
        Return New PreparedQuery(Me, sql)
    End Function

    ''' <summary>コマンドをこの接続で実行する。トランザクション中はセーブポイントで囲み、失敗した文だけを取り消す。</summary>
    Friend Function Run(Of T)(ByVal command As NpgsqlCommand, ByVal work As Func(Of NpgsqlCommand, T)) As T
        Connect()
        command.Connection = _connection
        If _transaction Is Nothing Then Return work(command)
        _transaction.Save("q")
        Try
            Run = work(command)
        Catch
            _transaction.Rollback("q")
            Throw
        End Try
        _transaction.Release("q")
    End Function

End Class
