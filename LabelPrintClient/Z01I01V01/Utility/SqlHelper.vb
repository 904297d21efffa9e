Imports Byd.Connection
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Configuration

Namespace Z01I01V01.Utility

    ''' <summary>
    ''' SQL 文字列の組み立て補助 (SystemContext.SysInfo.SQLType の方言で出力する)
    ''' </summary>
    Public Class SqlHelper

        Private Shared ReadOnly Property IsAccess As Boolean
            Get
                ' With no SysInfo or SQLType 0, the Access syntax is used; any other SQLType gets
                ' ISNULL/GETDATE.
                Return SystemContext.SysInfo Is Nothing OrElse SystemContext.SysInfo.SQLType = 0
            End Get
        End Property

        Public Shared Function ConvertSingleQuot(ByVal value As String) As String
            ' Doubles single quotes (O'Neil becomes O''Neil). Nothing becomes an empty string.
            Return Core.ReplaceNullValueAsString(value, String.Empty).Replace("'", "''")
        End Function

        ''' <summary>文字列リテラル (Nothing / DBNull は NULL)</summary>
        Public Shared Function GetSqlCharForString(ByVal value As Object) As String
            Return GetSqlCharForString(value, False, False)
        End Function

        ''' <summary>文字列リテラル</summary>
        ''' <param name="trimValue">前後の空白を除く</param>
        ''' <param name="emptyAsNull">空文字を NULL にする</param>
        Public Shared Function GetSqlCharForString(ByVal value As Object, ByVal trimValue As Boolean, ByVal emptyAsNull As Boolean) As String
            ' Nothing and DBNull give the bare keyword NULL, with no quotes.
            If value Is Nothing OrElse IsDBNull(value) Then Return "NULL"
            Dim text As String = value.ToString()
            If trimValue Then text = text.Trim()
            ' Checked after trimming, so "  " becomes NULL when both flags are set.
            If emptyAsNull AndAlso text.Length = 0 Then Return "NULL"
            ' Example: it's becomes 'it''s'.
            Return "'" & ConvertSingleQuot(text) & "'"
        End Function

        ''' <summary>数値リテラル (空・数値でない値は NULL)</summary>
        Public Shared Function GetSqlCharForNumber(ByVal value As Object) As String
            Dim number As Decimal
            ' Trims and parses in the current culture, then writes in invariant culture so the
            ' decimal point is always ".". Example: "12.50" becomes 12.50.
            If value Is Nothing OrElse IsDBNull(value) OrElse Not Decimal.TryParse(value.ToString().Trim(), number) Then Return "NULL"
            Return number.ToString(Globalization.CultureInfo.InvariantCulture)
        End Function

        ''' <summary>NULL のとき既定値にする式</summary>
        Public Shared Function NvlFunction(ByVal expression As String, ByVal defaultValue As String) As String
            ' For expression x and default 0, Access gets IIF(ISNULL(x),0,x) and other databases
            ' get ISNULL(x,0).
            If IsAccess Then Return "IIF(ISNULL(" & expression & ")," & defaultValue & "," & expression & ")"
            Return "ISNULL(" & expression & "," & defaultValue & ")"
        End Function

        ''' <summary>現在日時の式</summary>
        Public Shared Function ConvertSqlDate() As String
            Return If(IsAccess, "Now()", "GETDATE()")
        End Function

        ''' <summary>本日 (yyyyMMdd の数値)</summary>
        Public Shared Function ConvertSqlDataToLng() As String
            ' The date comes from the database, not the local clock, and each call is a database
            ' round trip. The result is eight digits with no quotes.
            Return GetNowDate().ToString("yyyyMMdd")
        End Function

        ''' <summary>前日 (yyyyMMdd の数値)</summary>
        Public Shared Function ConvertSqlPreDataToLng() As String
            ' Subtracts a day from the database date, so month and year boundaries roll over
            ' correctly.
            Return GetNowDate().AddDays(-1).ToString("yyyyMMdd")
        End Function

        ''' <summary>値が from～to (両端を含む) にある条件 (" BETWEEN from AND to")</summary>
        Public Shared Function ConvertSqlBetween(ByVal fromExpression As String, ByVal toExpression As String) As String
            ' Has spaces on both sides so it can be appended directly after a column expression.
            Return " BETWEEN " & fromExpression & " AND " & toExpression & " "
        End Function

        ''' <summary>データベースの現在日時</summary>
        Public Shared Function GetNowDateTime() As Date
            ' Runs on the shared DataAccess instance; Using disposes the prepared query after the
            ' scalar is read.
            Using query As PreparedQuery = DataAccess.GetInstance().CreatePreparedQuery("SELECT " & ConvertSqlDate())
                Return CDate(query.ExecuteScalar())
            End Using
        End Function

        ''' <summary>データベースの現在日付</summary>
        Public Shared Function GetNowDate() As Date
            ' Drops the time part of the database's current time.
            Return GetNowDateTime().Date
        End Function

    End Class

End Namespace
