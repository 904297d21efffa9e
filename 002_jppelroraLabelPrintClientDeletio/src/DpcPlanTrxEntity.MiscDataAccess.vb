' Reads and writes the label-print client's database records: the login user list, the server
' date, print-number choices for drop-downs, grouped ("syuyaku") shipment rows with their count
' and branch numbers, a per-machine work table, default templates and a postal-code check. Each
' method builds SQL text in a StringBuilder and embeds SystemContext values (member ID, PC ID,
' machine ID, login group and user) through SqlHelper.GetSqlCharForString. It runs the SQL through
' a PreparedQuery from DataAccess.GetInstance or from a DataAccess passed in by the caller, and
' disposes the query afterwards. UpdateT070WrkTblFwdDat runs its private delete and insert in one
' transaction. UpdateSyuyakuData and ExistTsuisekiNo both rely on GetSyuyakuData to find the rows
' of a group. SelectPrintNoDropDownItemsForGrid reshapes the list from SelectPrintItemsForGrid.
Imports System.Text
Imports Byd.Connection
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Utility
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Configuration
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Entity
Imports System.Data.SqlClient
Imports System.Collections.Generic
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Common
Imports C1.Win.C1FlexGrid
Imports System.Windows.Forms

Partial Public Class DpcPlanTrxEntity
    Inherits DpcPlanTrxHeader

#Region "ログインユーザーデータ取得"
    ''' <summary>
    ''' データベースからの、ログインユーザーデータ取得
    ''' </summary>
    Public Function GetUserList() As Dictionary(Of String, String)
        Dim sql As New StringBuilder
        Dim ps As PreparedQuery = Nothing
        Dim dt As New DataTable

        ' The result maps login user ID (trimmed) to login user name for users registered under
        ' the current member and PC; a null ID or name becomes an empty string.
        Dim cmb As New Dictionary(Of String, String)

        sql.AppendLine("SELECT DISTINCT login_user_id,login_user_name")
        sql.AppendLine("FROM T070UsrLinMst")
        ' "1=1" lets every following condition start with AND.
        sql.AppendLine("WHERE 1=1 ")
        sql.AppendLine("AND com_member_id = " & SqlHelper.GetSqlCharForString(SystemContext.ComMemberID))
        sql.AppendLine("AND com_pc_id = " & SqlHelper.GetSqlCharForString(SystemContext.ComPcID))

        Try
            ps = DataAccess.GetInstance.CreatePreparedQuery(sql.ToString)
            ps.Fill(dt)
            For i As Integer = 0 To dt.Rows.Count - 1
                ' Dictionary.Add raises an exception on a repeated key, and DISTINCT applies to
                ' the ID/name pair. One ID stored with two names, or two IDs that are equal after
                ' Trim, makes this loop throw, and the Catch rethrows it.
                cmb.Add(Core.ReplaceNullValueAsString(dt.Rows(i)("login_user_id"), String.Empty).Trim, Core.ReplaceNullValueAsString(dt.Rows(i)("login_user_name"), String.Empty))
            Next
        Catch ex As System.Exception
            Throw ex
        Finally
            If ps IsNot Nothing Then
                ps.Dispose()
            End If
        End Try

        Return cmb
    End Function
#End Region

#Region "日付データ取得"
    ''' <summary>
    ''' データベースからの、日付データ取得
    ''' </summary>
    Public Function GetDBDate() As String
        Dim sql As New StringBuilder
        Dim ps As PreparedQuery = Nothing

        Dim sysDate As String = ""

        ' The date comes from the database server through the expression SqlHelper.ConvertSqlDate
        ' supplies, not from the local clock.
        sql.AppendLine("SELECT " & SqlHelper.ConvertSqlDate)

        Try
            ps = DataAccess.GetInstance.CreatePreparedQuery(sql.ToString)
            ' Only the first column of the first row is read; it is converted by
            ' DBHelper.GetDateTime and returned as an eight-digit year-month-day string.
            sysDate = DBHelper.GetDateTime(ps.GetFirstRow()(0)).ToString("yyyyMMdd")
        Catch ex As System.Exception
            Throw ex
        Finally
            If ps IsNot Nothing Then
                ps.Dispose()
            End If
        End Try

        Return sysDate
    End Function
#End Region


#Region "T070_ワークテーブル中継データ操作"
    ''' <summary>
    ''' Removes every work-table row for this machine and the given process. It takes the caller's
    ''' DataAccess so the delete joins the caller's open transaction.
    ''' </summary>
    Private Sub DeleteT070WrkTblFwdDat(ByVal dAccess As DataAccess, ByVal argPROCESS_ID As String)
        Dim sql As New StringBuilder
        Dim ps As PreparedQuery = Nothing

        sql.AppendLine("DELETE FROM T070WrkTblFwdDat")
        sql.AppendLine("WHERE machine_id = " & SqlHelper.GetSqlCharForString(jp.pelrora.LabelPrintClient.Z01I01V01.Configuration.SystemContext.MachineId))
        sql.AppendLine("AND process_id = " & SqlHelper.GetSqlCharForString(argPROCESS_ID))

        Try
            ps = dAccess.CreatePreparedQuery(sql.ToString)
            ps.ExecuteNoQuery()
        Catch ex As System.Exception
            Throw ex
        Finally
            If ps IsNot Nothing Then
                ps.Dispose()
            End If
        End Try
    End Sub

    Private Sub InsertT070WrkTblFwdDat(ByVal dAccess As DataAccess, ByVal argData As DataTable, ByVal argPROCESS_ID As String)
        Dim sql As New StringBuilder
        Dim ps As PreparedQuery = Nothing

        ' A copy is used so that adding the two key columns does not change the caller's table.
        Dim data As DataTable = argData.Copy
        ' The parameter names bound below match the column names of the copied table. The caller's
        ' table must therefore already hold sort_seq and value01 columns, and these two columns
        ' are added and filled on every row.
        data.Columns.Add("machine_id")
        data.Columns.Add("process_id")
        For Each row As DataRow In data.Rows
            row("machine_id") = jp.pelrora.LabelPrintClient.Z01I01V01.Configuration.SystemContext.MachineId
            row("process_id") = argPROCESS_ID
        Next

        ' クエリー構築(INSERT)
        sql.AppendLine("INSERT INTO T070WrkTblFwdDat(")
        sql.AppendLine("    machine_id")
        sql.AppendLine("    ,process_id")
        sql.AppendLine("    ,sort_seq")
        sql.AppendLine("    ,value01")
        sql.AppendLine(") VALUES (")
        ' Values are supplied through colon-prefixed named parameters rather than concatenated
        ' text.
        sql.AppendLine("    :machine_id")
        sql.AppendLine("    ,:process_id")
        sql.AppendLine("    ,:sort_seq")
        sql.AppendLine("    ,:value01")
        sql.AppendLine(")")

        Try
            ps = dAccess.CreatePreparedQuery(sql.ToString)
            ps.SetString("machine_id")
            ps.SetString("process_id")
            ps.SetInt("sort_seq")
            ps.SetString("value01")
            ' One insert is run against the whole copied table, so its row count decides how many
            ' work rows are written; an empty table writes none.
            ps.Insert(data)
        Catch ex As System.Exception
            Throw ex
        Finally
            If ps IsNot Nothing Then
                ps.Dispose()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Replaces this machine's rows for a process with the given data. It returns True on success;
    ''' on any failure it rolls back and rethrows instead of returning False.
    ''' </summary>
    Public Function UpdateT070WrkTblFwdDat(ByVal argData As DataTable, ByVal argPROCESS_ID As String) As Boolean
        ' トランザクション開始
        Dim dac As DataAccess = DataAccess.GetInstance
        ' The transaction is opened before the Try, so a failure to begin it reaches the caller
        ' without a Rollback call.
        dac.BeginTransaction()

        Try
            ' The delete runs first so that rows left from an earlier run of the same process do
            ' not remain beside the new ones; both steps share dac and so commit or roll back
            ' together.
            Call DeleteT070WrkTblFwdDat(dac, argPROCESS_ID)
            Call InsertT070WrkTblFwdDat(dac, argData, argPROCESS_ID)
            dac.Commit()
            Return True
        Catch ex As Exception
            dac.Rollback()
            Throw ex
        End Try
    End Function
#End Region

#Region "T070_自分の会員ID・局コード連携データ作成"
    Public Function GetT070MemberBchShpLnkageDicData() As DataTable
        Dim data As New T070MemberBchShpLnkageDic
        ' Delegates to a new T070MemberBchShpLnkageDic instance and returns its table unchanged.
        Return data.GetT070MemberBchShpLnkageDicData()
    End Function
#End Region

#Region "ラベル決定リスト用データ取得処理"
    ''' <summary>
    ''' PrintType毎のレイアウト出力対象（ラベル決定）について、
    ''' Dictionary形式の出力リストを返します。
    ''' </summary>
    ''' <returns>Dictionary</returns>
    ''' <remarks>
    ''' 区分（argStartMode）
    ''' 0:通常発送、　1:集荷発送　、２：支店連携処理
    ''' </remarks>
    Public Function SelectPrintNoDropDownItems(ByVal argStartMode As Integer) As Z01I01V01.Controls.DropDownItems
        Dim result As Z01I01V01.Controls.DropDownItems = Nothing

        Try
            Dim dt As DataTable = Nothing
            ' Only modes 0, 1 and 2 load a table. Any other value leaves dt as Nothing, so dt.Rows
            ' below throws; that exception is logged and rethrown.
            Select Case argStartMode
                Case 0
                    dt = T070PrtLblCnfMst.SelectPrintNoDropDownItemsConvenience()
                Case 1
                    dt = T070PrtLblCnfMst.SelectPrintNoDropDownItemsShuka()
                Case 2
                    dt = T070PrtLblCnfMst.SelectPrintNoDropDownItemsShitenRenkei()
            End Select

            result = New Z01I01V01.Controls.DropDownItems
            ' A blank entry and the "undecided label" entry always come first, each with the same
            ' key and text, ahead of the database rows.
            result.Add(String.Empty, String.Empty)
            result.Add("ラベル未決定", "ラベル未決定")
            For Each dr As DataRow In dt.Rows
                Dim val As String
                ' The key keeps comprint_no exactly as read, while the display text is trimmed.
                Dim key As String = dr.Item("comprint_no").ToString()
                val = dr.Item("report_type_nm").ToString().Trim
                result.Add(key, val)
            Next
            dt.Dispose()
        Catch ex As System.Exception
            ' This is the only method here that writes the error log before rethrowing.
            WriteErrLog.WriteErrLog(ex)
            Throw ex
        End Try

        Return result
    End Function

    Public Function SelectPrintItemsForGrid(ByVal argStartMode As Integer) As Z01I01V01.Controls.DropDownItems
        Dim result As New Z01I01V01.Controls.DropDownItems
        Dim sql As New StringBuilder

        Try
            ' Lists print numbers whose validity range covers today's date, paired with their
            ' report names.
            sql.Append("select ")
            sql.Append("  rtrim(label.comprint_no) as comprint_no")
            sql.Append(", label.comprint_eda_no")
            ' The name is cut to 1000 characters, and the same expression is repeated in GROUP BY
            ' so grouping works on the cut value.
            sql.Append(", left(rep.report_type_nm,1000) as report_type_nm ")
            sql.Append(" from ")
            sql.Append(" T070PrtLblCnfMst label ")
            ' The left join keeps label rows with no report entry; their null name becomes an
            ' empty string when ToString is called below.
            sql.Append(" left join T070DefLdgShtMst rep on (label.comprint_no = rep.comprint_no)")
            sql.Append(" where ")

            ' SQLType 1 uses a literal BETWEEN with today's date on the left; other database types
            ' get the range test from SqlHelper.ConvertSqlBetween. Today is taken from the local
            ' clock here, unlike GetDBDate.
            If SystemContext.SysInfo.SQLType = 1 Then
                sql.AppendLine(SqlHelper.GetSqlCharForString(DateTime.Now.ToString("yyyyMMdd")) & " between label.RcdAplSttYmd and label.RcdAplTmtYmd ")
            Else
                sql.Append(SqlHelper.GetSqlCharForString(DateTime.Now.ToString("yyyyMMdd")) & SqlHelper.ConvertSqlBetween("label.RcdAplSttYmd", "label.RcdAplTmtYmd"))
            End If

            ' Mode 2 is restricted to the single fixed print number 'SHITENRENKEI'; every other
            ' mode takes rows with use_kbn '1'.
            If (argStartMode = 2) Then
                sql.Append(" and label.comprint_no = 'SHITENRENKEI'")
            Else
                sql.Append(" and label.use_kbn = '1'")
            End If

            ' Grouping includes comprint_eda_no, so one comprint_no can yield several rows and
            ' thus repeated keys in the result.
            sql.Append(" group by ")
            sql.Append("  label.comprint_no")
            sql.Append(", label.comprint_eda_no")
            sql.Append(",  left(rep.report_type_nm,1000) ")
            sql.Append(" order by ")
            sql.Append("label.comprint_no")
            sql.Append(", label.comprint_eda_no")

            Dim dTable As New DataTable
            Dim command As PreparedQuery = DataAccess.GetInstance.CreatePreparedQuery(sql.ToString)
            Try
                ' Fill returns the row count; zero leaves the list empty. The command is disposed
                ' even if reading fails.
                If command.Fill(dTable) > 0 Then
                    For Each dr As DataRow In dTable.Rows
                        Dim key As String = dr.Item("comprint_no").ToString()
                        Dim val As String = dr.Item("report_type_nm").ToString().Trim
                        result.Add(key, val)
                    Next
                End If
            Finally
                If command IsNot Nothing Then
                    command.Dispose()
                End If
            End Try
        Catch ex As System.Exception
            Throw ex
        End Try
        Return result
    End Function

    ''' <summary>
    ''' PrintType毎のレイアウト出力対象（ラベル決定）について、
    ''' Dictionary形式の出力リストを返します。
    ''' </summary>
    ''' <returns>Dictionary</returns>
    ''' <remarks>
    ''' 区分（argStartMode）
    ''' 0:通常発送、　1:集荷発送　、２：支店連携処理
    ''' </remarks>
    Public Function SelectPrintNoDropDownItemsForGrid(ByVal argStartMode As Integer) As Dictionary(Of String, String)
        Dim cmbData As jp.pelrora.LabelPrintClient.Z01I01V01.Controls.DropDownItems = SelectPrintItemsForGrid(argStartMode)
        Dim cmbRet As New Dictionary(Of String, String)
        For Each item As Z01I01V01.Controls.DropDownItem In cmbData.GetCollection()
            ' Items that share the same Value are kept once.
            cmbRet(item.Value) = item.Text
        Next
        Return cmbRet
    End Function
#End Region


    ''' <summary>
    ''' Numbers each row of one group. For del_kbn "0" and then "1" separately, it sets yuso_kosu to
    ''' the group size and yuso_kosu_eda_no to the row's 1-based position. The group is found by
    ''' argSyuyaku when that is non-empty, otherwise by argSyuyaku1.
    ''' </summary>
    Public Sub UpdateSyuyakuData(argSyuyaku As String, argSyuyaku1 As String, argStartMode As Integer)
        For i As Integer = 0 To 1
            Dim strFlag As String = i.ToString()
            Dim dt As DataTable = Nothing
            ' The two keys are exclusive: exactly one is passed to GetSyuyakuData, and the other
            ' is sent as empty so its filter is skipped.
            If argSyuyaku.Equals(String.Empty) Then
                dt = GetSyuyakuData("", argSyuyaku1, strFlag, argStartMode)
            Else
                dt = GetSyuyakuData(argSyuyaku, "", strFlag, argStartMode)
            End If
            ' Positions follow the kanri_no order that GetSyuyakuData returns, so the same group
            ' gets the same branch numbers on every run.
            For j As Integer = 0 To dt.Rows.Count - 1
                Dim KanriNo As String = DBHelper.GetString(dt.Rows(j)("kanri_no"))
                Dim sql As New StringBuilder
                Dim ps As Byd.Connection.PreparedQuery = Nothing

                sql.Append(" update T070DpcPlnTrxHer_2 set ")
                ' A lone active row (flag "0") is not numbered and gets NULLs. Three active rows
                ' get 3/1, 3/2 and 3/3. A lone row with flag "1" still gets 1/1.
                If i = 0 AndAlso dt.Rows.Count = 1 Then
                    sql.Append("  yuso_kosu        = NULL")
                    sql.Append(" ,yuso_kosu_eda_no = NULL")
                Else
                    sql.Append("  yuso_kosu        = " & dt.Rows.Count.ToString)
                    sql.Append(" ,yuso_kosu_eda_no = " & (j + 1).ToString)
                End If
                sql.Append(" where com_member_id = " & SqlHelper.GetSqlCharForString(SystemContext.ComMemberID))
                sql.Append(" and com_pc_id = " & SqlHelper.GetSqlCharForString(SystemContext.ComPcID))
                ' The update is keyed only on member, PC and kanri_no, so it touches every
                ' T070DpcPlnTrxHer_2 row carrying that kanri_no.
                sql.Append(" and kanri_no = " & SqlHelper.GetSqlCharForString(KanriNo))

                Try
                    ps = Byd.Connection.DataAccess.GetInstance().CreatePreparedQuery(sql.ToString())
                    ps.ExecuteNoQuery()
                Catch ex As System.Exception
                    Throw ex
                Finally
                    If ps IsNot Nothing Then
                        ps.Dispose()
                    End If
                End Try
            Next
        Next
    End Sub


    Public Function GetSyuyakuData(syuyaku_kanri_no As String, yuso_kosu_syuyaku_no As String, del_kbn As String, argStartMode As Integer) As DataTable
        ' Shortcut that always applies the shipping-status filter for the given mode.
        Return GetSyuyakuData(syuyaku_kanri_no, yuso_kosu_syuyaku_no, del_kbn, argStartMode, False)
    End Function

    ''' <summary>
    ''' Returns kanri_no and tsuiseki_no from the three header tables joined on their full
    ''' seven-column key, limited to the current member and PC and ordered by kanri_no.
    ''' </summary>
    Public Function GetSyuyakuData(syuyaku_kanri_no As String, yuso_kosu_syuyaku_no As String, del_kbn As String, argStartMode As Integer, TNoF As Boolean) As DataTable
        Dim dt As New DataTable
        Dim sql As New Text.StringBuilder
        Dim ps As PreparedQuery = Nothing

        sql.Append(" select ")
        sql.Append(" h1.kanri_no ")
        sql.Append(" ,h1.tsuiseki_no ")

        sql.Append(" from (T070DpcPlnTrxHer_1 as h1 ")
        sql.Append("  inner join T070DpcPlnTrxHer_2 as h2 ")
        sql.Append("  on (h1.com_member_id  = h2.com_member_id ")
        sql.Append("  and h1.com_pc_id      = h2.com_pc_id ")
        sql.Append("  and h1.login_group_id = h2.login_group_id ")
        sql.Append("  and h1.login_user_id  = h2.login_user_id ")
        sql.Append("  and h1.kanri_no       = h2.kanri_no ")
        sql.Append("  and h1.meisai_no      = h2.meisai_no ")
        sql.Append("  and h1.meisai_eda_no  = h2.meisai_eda_no ")
        sql.Append("  ) ")
        sql.Append("  ) inner join T070DpcPlnTrxHer_3 as h3 ")
        sql.Append("  on (h1.com_member_id  = h3.com_member_id ")
        sql.Append("  and h1.com_pc_id      = h3.com_pc_id ")
        sql.Append("  and h1.login_group_id = h3.login_group_id ")
        sql.Append("  and h1.login_user_id  = h3.login_user_id ")
        sql.Append("  and h1.kanri_no       = h3.kanri_no ")
        sql.Append("  and h1.meisai_no      = h3.meisai_no ")
        sql.Append("  and h1.meisai_eda_no  = h3.meisai_eda_no ")
        sql.Append("  ) ")

        sql.Append(" where h1.com_member_id = " & SqlHelper.GetSqlCharForString(SystemContext.ComMemberID))
        sql.Append(" and h1.com_pc_id = " & SqlHelper.GetSqlCharForString(SystemContext.ComPcID))

        ' An empty key skips its condition; with both keys empty every row of this member and PC
        ' with the given del_kbn is returned.
        If Not syuyaku_kanri_no.Equals(String.Empty) Then
            sql.Append(" and h1.syuyaku_kanri_no = " & SqlHelper.GetSqlCharForString(syuyaku_kanri_no))
        End If
        If Not yuso_kosu_syuyaku_no.Equals(String.Empty) Then
            sql.Append(" and h2.yuso_kosu_syuyaku_no = " & SqlHelper.GetSqlCharForString(yuso_kosu_syuyaku_no))
        End If
        ' del_kbn is always filtered, and only an exact match is returned.
        sql.Append(" and h3.del_kbn = " & SqlHelper.GetSqlCharForString(del_kbn))

        ' TNoF True drops the status filter. Mode 0 keeps rows not yet printed, mode 1 keeps rows
        ' neither sent nor received, and mode 2 keeps rows not yet sent; any other mode adds no
        ' status condition.
        If Not TNoF Then
            '発送実績の状態
            Select Case argStartMode
                Case 0  '通常処理
                    sql.Append(" AND h3.okuriprint_ymd IS NULL ")
                Case 1
                    sql.Append(" AND h3.saki_renkeisoshin_ymd IS NULL ")
                    sql.Append(" AND h3.saki_renkeijushin_ymd IS NULL ")
                Case 2  '支店処理
                    sql.Append(" AND h3.saki_renkeisoshin_ymd IS NULL ")
            End Select
        End If

        '集約管理番号の並び順を固定する処理
        sql.Append(" order by h1.kanri_no ")

        Try
            ps = Byd.Connection.DataAccess.GetInstance().CreatePreparedQuery(sql.ToString())
            ps.Fill(dt)
        Catch ex As System.Exception
            Throw ex
        Finally
            If ps IsNot Nothing Then
                ps.Dispose()
            End If
        End Try

        Return dt
    End Function

    ''' <summary>
    ''' Returns True when another row under the same member and login group, with del_kbn '0',
    ''' already uses the tracking number. Rows are matched on member and login group, not on PC, so
    ''' rows from any PC of the group are checked.
    ''' </summary>
    Public Function ExistTsuisekiNo(ByVal kanri_no As String, ByVal tsuiseki_no As String, ByVal dAccess As DataAccess, ByVal argSyuyaku As String, ByVal argStartMode As Integer) As Boolean
        Dim sql As New StringBuilder
        Dim ps As PreparedQuery = Nothing

        sql.AppendLine(" select count(1) as ct ")
        sql.AppendLine(" from (T070DpcPlnTrxHer_1 as h1 ")
        sql.AppendLine("  inner join T070DpcPlnTrxHer_2 as h2 ")
        sql.AppendLine("  on (h1.com_member_id  = h2.com_member_id ")
        sql.AppendLine("  and h1.com_pc_id      = h2.com_pc_id ")
        sql.AppendLine("  and h1.login_group_id = h2.login_group_id ")
        sql.AppendLine("  and h1.login_user_id  = h2.login_user_id ")
        sql.AppendLine("  and h1.kanri_no       = h2.kanri_no ")
        sql.AppendLine("  and h1.meisai_no      = h2.meisai_no ")
        sql.AppendLine("  and h1.meisai_eda_no  = h2.meisai_eda_no ")
        sql.AppendLine("  ) ")
        sql.AppendLine("  ) inner join T070DpcPlnTrxHer_3 as h3 ")
        sql.AppendLine("  on (h1.com_member_id  = h3.com_member_id ")
        sql.AppendLine("  and h1.com_pc_id      = h3.com_pc_id ")
        sql.AppendLine("  and h1.login_group_id = h3.login_group_id ")
        sql.AppendLine("  and h1.login_user_id  = h3.login_user_id ")
        sql.AppendLine("  and h1.kanri_no       = h3.kanri_no ")
        sql.AppendLine("  and h1.meisai_no      = h3.meisai_no ")
        sql.AppendLine("  and h1.meisai_eda_no  = h3.meisai_eda_no ")
        sql.AppendLine("  ) ")

        sql.AppendLine(" WHERE 1=1 ")
        sql.AppendLine(" AND h1.com_member_id = " & SqlHelper.GetSqlCharForString(SystemContext.ComMemberID))
        sql.AppendLine(" AND h1.login_group_id = " & SqlHelper.GetSqlCharForString(SystemContext.LoginGroupID))

        sql.AppendLine(" AND del_kbn = '0' ")

        '集約番号の指定がない場合、同一の追跡番号が無いかをチェックする
        If argSyuyaku.Trim.Equals(String.Empty) Then
            ' Without a group, the row being checked is excluded by its own kanri_no and only an
            ' exact tracking-number match is counted.
            sql.AppendLine(" AND h1.kanri_no <> " & SqlHelper.GetSqlCharForString(kanri_no))
            sql.AppendLine(" AND h1.tsuiseki_no = " & SqlHelper.GetSqlCharForString(tsuiseki_no))
        Else
            '集約番号が指定されている場合、同一の管理番号が無いかをチェックする
            Dim syuyakudt As DataTable = GetSyuyakuData("", argSyuyaku, "1", argStartMode, True)
            If syuyakudt.Rows.Count > 0 Then
                Dim s1 As String = String.Empty
                Dim s2 As String = String.Empty
                Dim comma As String = String.Empty
                For i As Integer = 0 To syuyakudt.Rows.Count - 1
                    s1 = s1 & comma & SqlHelper.GetSqlCharForString(DBHelper.GetString(syuyakudt.Rows(i)("kanri_no")))
                    s2 = s2 & comma & SqlHelper.GetSqlCharForString(DBHelper.GetString(syuyakudt.Rows(i)("tsuiseki_no")))
                    comma = ","
                Next
                ' Every group member is excluded, and any of their tracking numbers counts. For
                ' example, rows (K1,T1) and (K2,T2) give kanri_no not in ('K1','K2') and
                ' tsuiseki_no in ('T1','T2').
                sql.AppendLine(" and h1.kanri_no not in (" & s1 & ")")
                sql.AppendLine(" and h1.tsuiseki_no in (" & s2 & ")")
            Else
                ' An empty group falls back to the single-row check used when no group is given.
                sql.AppendLine(" and h1.kanri_no <> " & SqlHelper.GetSqlCharForString(kanri_no))
                sql.AppendLine(" and h1.tsuiseki_no = " & SqlHelper.GetSqlCharForString(tsuiseki_no))
            End If
        End If

        Try
            ps = dAccess.CreatePreparedQuery(sql.ToString)
            Dim dRow As DataRow = ps.GetFirstRow()
            ' A missing result row counts as no duplicate.
            If dRow Is Nothing Then
                Return False
            End If
            If DBHelper.GetInt(dRow("ct")) > 0 Then
                Return True
            End If
            Return False

        Catch ex As System.Exception
            Throw ex
        Finally
            If ps IsNot Nothing Then
                ps.Dispose()
            End If
        End Try
    End Function


    ''' <summary>
    ''' For each listed entry type the current user has no template setting for, it finds a template
    ''' whose input_kbn is 'B' and records that template as the user's setting. Every insert runs in
    ''' one transaction.
    ''' </summary>
    Public Sub SetDefTemplate()
        Dim dAccess As DataAccess = DataAccess.GetInstance
        dAccess.BeginTransaction()

        Dim ent70DTplCnf As New T070DTplCnf
        Dim entryTypeList As String() = {"01",
                                         "02",
                                         "03",
                                         "04",
                                         "05",
                                         "07"}
        Try
            For i As Integer = 0 To entryTypeList.Length - 1
                ' The existing setting is looked up by member, PC, user and entry type; the login
                ' group is not part of this lookup, though it is written on insert.
                Dim dt As DataTable = T070DTplCnf.FindByPrimaryKey(SystemContext.ComMemberID, _
                                                    SystemContext.ComPcID, _
                                                    SystemContext.LoginUserID, _
                                                    entryTypeList(i))
                If dt.Rows.Count = 0 Then
                    Dim sbSql As New StringBuilder
                    sbSql.Append(" AND T070DTplpcPlnTrxHer_1.entry_type = " + _
                                     SqlHelper.GetSqlCharForString(entryTypeList(i)))
                    sbSql.Append(" AND T070DTplpcPlnTrxHer_3.input_kbn = 'B'")
                    Dim dtData As DataTable = T070DTplpcPlnTrxHer.GetT070DTplpcPlnTrxHer1(DataAccess.GetInstance, sbSql.ToString, "")
                    If dtData.Rows.Count > 0 Then
                        Dim cnf As New T070DTplCnf.TplCnf
                        cnf.com_member_id = SystemContext.ComMemberID
                        cnf.com_pc_id = SystemContext.ComPcID
                        cnf.login_group_id = SystemContext.LoginGroupID
                        cnf.login_user_id = SystemContext.LoginUserID
                        cnf.entry_type = entryTypeList(i)
                        ' When several templates match, only the first returned row's tpl_id is
                        ' used.
                        cnf.template_no = DBHelper.GetString(dtData.Rows(0).Item("tpl_id"))
                        ent70DTplCnf.InsertData(dAccess, cnf)
                    End If
                End If
            Next
            dAccess.Commit()
        Catch ex As Exception
            ' A failure rolls back every insert made in this call and is not rethrown, so the
            ' caller sees no error.
            dAccess.Rollback()
        End Try
    End Sub


    ''' <summary>
    ''' 都道府県・郵便番号が一致しているかチェックをする
    ''' </summary>
    ''' <param name="prefcode">都道府県コード</param>
    ''' <param name="postalcode">郵便番号</param>
    ''' <returns>都道府県・郵便番号が一致している場合True、それ以外の場合Flase</returns>
    Friend Shared Function IsSameTodofukenData(ByVal prefcode As String, ByVal postalcode As String) As Boolean
        ' Returns True when at least one postal-code row has exactly this postal code and a
        ' local-body code beginning with prefcode.
        Dim result As Boolean = False
        Dim sql As String = IsSameTodofukenDataSql(prefcode, postalcode)
        Using query As PreparedQuery = DataAccess.GetInstance.CreatePreparedQuery(sql)
            Try
                Dim cntobj As Object = query.ExecuteScalar()
                ' A Nothing or DBNull result (DBNull is not a value type) leaves the result False.
                If cntobj IsNot Nothing AndAlso TypeOf cntobj Is ValueType Then
                    Dim ct As Long = Core.ReplaceNullValueAsLong(cntobj, 0)
                    result = (ct > 0)
                End If
            Finally
                ' The query is closed in Finally and then disposed by Using, so both happen even
                ' when the scalar read throws.
                query.Close()
            End Try
        End Using

        Return result
    End Function

    ''' <summary>
    ''' 都道府県・郵便番号が一致しているかチェックをする
    ''' </summary>
    ''' <param name="prefcode">都道府県コード</param>
    ''' <param name="postalcode">郵便番号</param>
    Private Shared Function IsSameTodofukenDataSql(ByVal prefcode As String, ByVal postalcode As String) As String
        Dim sql As New StringBuilder
        sql.Append("select")
        sql.Append("  count(1) as cnt")
        sql.Append(" from ")
        sql.Append("  T021PostalCodeList as pcl")
        sql.Append(" where ")
        sql.Append(" pcl.PslNum = " & SqlHelper.GetSqlCharForString(postalcode))
        ' Matching is a LIKE prefix test; for example prefcode "13" matches any code starting with
        ' "13", and an empty prefcode matches every code for that postal code.
        sql.Append(" and pcl.LclPbcBdyCod like " & SqlHelper.GetSqlCharForString(prefcode & "%"))
        Return sql.ToString
    End Function

End Class
