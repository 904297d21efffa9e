''' <summary>
''' Copies template rows into three numbered tables, T070DTplpcPlnTrxHer_1 to _3, where a template
''' row is one whose com_member_id and com_pc_id are both '0'. GetDTplpcPlnTrxHerById reads the
''' template rows of one table. SetDTplpcPlnTrxHerById fetches all three tables first. It then uses
''' each table's column list to build an INSERT ... SELECT that copies the template rows and
''' replaces the member, PC, timestamp and updater columns with current values. All statements use
''' the DataAccess passed in by the caller.
''' </summary>
Public Class TplpcPlanTrxHistoryEntity
    Inherits jp.pelrora.LabelPrintClient.Z01I01V01.Entity.T070DTplpcPlnTrxHer

    Public Function GetDTplpcPlnTrxHerById(ByVal dAccess As Byd.Connection.DataAccess, ByVal Pos As Integer) As DataTable

        Dim drTarget As DataRow = Nothing
        'SQLを格納するStringBuilderのインスタンスを生成
        Dim sql As New Text.StringBuilder
        Dim query As Byd.Connection.PreparedQuery = Nothing
        Dim dt As New DataTable
        ' Positions outside 1 to 3 return Nothing rather than an empty table; for example, Pos = 4
        ' or 0.
        If (Pos < 1 Or Pos > 3) Then
            Return Nothing
        End If

        sql.AppendLine(" SELECT  *")
        ' The table name is built from Pos, so Pos = 2 reads T070DTplpcPlnTrxHer_2. The range
        ' check above keeps this to the three tables.
        sql.AppendLine(" FROM T070DTplpcPlnTrxHer_" + Pos.ToString())
        sql.AppendLine(" WHERE 1=1  ")
        sql.AppendLine(" AND com_member_id = '0'")
        sql.AppendLine(" AND com_pc_id = '0'")

        Try

            query = dAccess.CreatePreparedQuery(sql.ToString())
            query.Fill(dt)

        Catch ex As Exception
            Throw ex
        Finally
            If query IsNot Nothing Then
                query.Dispose()
            End If
        End Try

        GetDTplpcPlnTrxHerById = dt
    End Function

    Public Sub SetDTplpcPlnTrxHerById(ByVal argUserId As String, ByVal dAccess As Byd.Connection.DataAccess)
        Dim dtT070DpcPlnTrxHer As New System.Data.DataTable()
        Dim drTarget As DataRow = Nothing
        'SQLを格納するStringBuilderのインスタンスを生成
        Dim sql As New Text.StringBuilder
        Dim query As Byd.Connection.PreparedQuery = Nothing
        Dim dtSampleList As DataTable()
        ' ReDim with 2 gives indices 0 to 2, matching positions 1 to 3.
        ReDim dtSampleList(2)
        dtSampleList(0) = GetDTplpcPlnTrxHerById(dAccess, 1)
        dtSampleList(1) = GetDTplpcPlnTrxHerById(dAccess, 2)
        dtSampleList(2) = GetDTplpcPlnTrxHerById(dAccess, 3)
        For i As Integer = 0 To 2
            ' Exit Sub ends the whole method, so a table with no template rows stops the copying
            ' for every table after it. Inserts already run for earlier tables are not undone
            ' here.
            If dtSampleList(i).Rows.Count = 0 Then
                Exit Sub
            End If

            Try
                sql = New Text.StringBuilder()
                'INSERT文を生成
                sql.AppendLine(" INSERT INTO T070DTplpcPlnTrxHer_" + (i + 1).ToString())
                sql.AppendLine("  (")

                Dim sqlDellim As String = String.Empty
                ' The column names come from the SELECT * result, so the insert column list and
                ' the select list below follow the same order.
                For Each Column As DataColumn In dtSampleList(i).Columns
                    sql.AppendLine("  " & sqlDellim & Column.ColumnName)
                    sqlDellim = ","
                Next

                sql.AppendLine("  ) SELECT ")

                ' The delimiter is reset so the first select item gets no leading comma.
                sqlDellim = String.Empty
                For Each Column As DataColumn In dtSampleList(i).Columns
                    ' Columns named here take values from the current context or argUserId instead
                    ' of the template. For example, koshin_login_user_id gets argUserId, while
                    ' koshin_login_group_id gets SystemContext.LoginGroupID.
                    Select Case Column.ColumnName
                        Case "com_member_id"
                            '共通会員IDをセットする
                            sql.AppendLine("  " & sqlDellim & Z01I01V01.Utility.SqlHelper.GetSqlCharForString(Z01I01V01.Configuration.SystemContext.ComMemberID))
                        Case "com_pc_id"
                            '共通端末IDをセットする
                            sql.AppendLine("  " & sqlDellim & Z01I01V01.Utility.SqlHelper.GetSqlCharForString(Z01I01V01.Configuration.SystemContext.ComPcID))
                        Case "toroku_ymd"
                            '登録日時をセットする
                            sql.AppendLine("  " & sqlDellim & Z01I01V01.Utility.SqlHelper.ConvertSqlDate())
                        Case "koshin_ymd"
                            '更新日時をセットする
                            sql.AppendLine("  " & sqlDellim & Z01I01V01.Utility.SqlHelper.ConvertSqlDate())
                        Case "koshin_login_group_id"
                            '更新ログイングループIDをセットする
                            sql.AppendLine("  " & sqlDellim & Z01I01V01.Utility.SqlHelper.GetSqlCharForString(Z01I01V01.Configuration.SystemContext.LoginGroupID))
                        Case "koshin_login_user_id"
                            '更新ログインユーザIDをセットする
                            sql.AppendLine("  " & sqlDellim & Z01I01V01.Utility.SqlHelper.GetSqlCharForString(argUserId))
                        ' Any other column is copied unchanged from the template row.
                        Case Else
                            sql.AppendLine("  " & sqlDellim & Column.ColumnName)
                    End Select
                    sqlDellim = ","
                Next
                ' The SELECT reads the same table's template rows, so each template row yields one
                ' new row. For example, two template rows insert two rows carrying the current
                ' member and PC IDs.
                sql.AppendLine(" FROM T070DTplpcPlnTrxHer_" + (i + 1).ToString())
                sql.AppendLine(" WHERE 1=1  ")
                sql.AppendLine(" AND com_member_id = '0'")
                sql.AppendLine(" AND com_pc_id = '0'")
                query = dAccess.CreatePreparedQuery(sql.ToString())


                query.ExecuteNoQuery()

            Catch ex As Exception
                Throw ex
            Finally
                ' query is reassigned on each pass, so each table's statement is disposed at the
                ' end of its own iteration.
                If query IsNot Nothing Then
                    query.Dispose()
                End If
            End Try

        Next
    End Sub


End Class
