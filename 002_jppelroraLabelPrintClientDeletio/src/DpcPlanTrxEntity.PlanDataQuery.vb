' Fetches shipment-plan header rows for a search, filtered by the first row of a condition table,
' and returns them combined with their shared-code, label and item-name data.
' GetT070DpcPlnTrxHerData builds one WHERE fragment in which every clause starts with AND, and
' groups related columns into parenthesised OR blocks. Each clause is written in one of two SQL
' syntaxes, chosen by SystemContext.SysInfo.SQLType. The same fragment feeds three header queries
' and one body query on a single DataAccess instance. The results are then merged by primary_key
' and normalised row by row. QuoteInListItems prepares the list values used in the IN filters.
Imports Byd.Connection
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Utility
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Utility.SqlHelper
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Configuration
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Entity
Imports System.Text

Partial Public Class DpcPlanTrxEntity
    Inherits DpcPlanTrxHeader


    ''' <summary>
    ''' 発送予定データの取得
    ''' </summary>
    ''' <param name="condition">検索条件</param>
    ''' <returns>発送予定データテーブル</returns>
    Private Shared Function QuoteInListItems(ByVal value As String) As String
        ' Splits on the three-character separator ',' so that a list such as A','B yields the
        ' items A and B. Each item goes through ConvertSingleQuot and the items are rejoined with
        ' the same separator. Callers wrap the result in IN ('...'), which gives IN ('A','B').
        ' Input without the separator is treated as a single item.
        Dim items As String() = value.Split(New String() {"','"}, StringSplitOptions.None)
        For i As Integer = 0 To items.Length - 1
            items(i) = SQLHelper.ConvertSingleQuot(items(i))
        Next
        Return String.Join("','", items)
    End Function

    ''' <summary>
    ''' Builds the filter, runs the queries and returns the merged header table for the search
    ''' screen. Every condition column read below is accessed by name, so the condition table must
    ''' carry all of them. argStartMode chooses one of three fixed filter sets near the end (0, 1 or
    ''' 2); any other value adds none of them.
    ''' </summary>
    Public Function GetT070DpcPlnTrxHerData(ByVal condition As DataTable, ByVal argStartMode As Integer) As DataTable
        Dim conditionDr As DataRow = Nothing

        Dim strWhere As New StringBuilder()
        Dim strDaibikiMatome As String

        ' Fetched up front but only read in the row loop, where the value "2" stops print_no
        ' 1100570 from being cleared.
        strDaibikiMatome = ShipmentSearchFunctions.GetDaibikiMatome(argStartMode)

        'Whereセクション定義取得
        If condition.Rows.Count > 0 Then
            ' Only row 0 of condition is read; any further rows are ignored.
            conditionDr = condition(0)
        End If

        ' Every search is limited to the current member and login group taken from SystemContext,
        ' whatever the condition row holds.
        strWhere.Append(" AND T070DpcPlnTrxHer_1.com_member_id = " + GetSqlCharForString(SystemContext.ComMemberID))
        strWhere.Append(" AND T070DpcPlnTrxHer_1.login_group_id = " + GetSqlCharForString(SystemContext.LoginGroupID))

        If (Not String.IsNullOrEmpty(conditionDr.Item("login_user_id").ToString)) Then
            strWhere.AppendLine(" AND T070DpcPlnTrxHer_1.login_user_id = " + GetSqlCharForString(conditionDr.Item("login_user_id")))
        End If

        ' The text ラベル未決定 is not compared literally; it selects rows whose print_no is null or
        ' blank.
        If (Not String.IsNullOrEmpty(conditionDr.Item("print_no").ToString.Trim)) Then
            If conditionDr.Item("print_no").ToString.Trim = "ラベル未決定" Then
                strWhere.AppendLine(" AND (print_no IS NULL OR RTRIM(print_no) = '')")
            Else
                strWhere.AppendLine(" AND print_no = " + GetSqlCharForString(conditionDr.Item("print_no")))
            End If
        End If

        ' Range filters apply each bound only when it is supplied, so an empty from or to value
        ' leaves that side of the range open.
        If (Not String.IsNullOrEmpty(conditionDr.Item("haisoyoteidd_ymd_fr").ToString)) Then
            strWhere.AppendLine(" AND haisoyoteidd_ymd >= " + GetSqlCharForString(conditionDr.Item("haisoyoteidd_ymd_fr")))
        End If

        If (Not String.IsNullOrEmpty(conditionDr.Item("haisoyoteidd_ymd_to").ToString)) Then
            strWhere.AppendLine(" AND haisoyoteidd_ymd <= " + GetSqlCharForString(conditionDr.Item("haisoyoteidd_ymd_to")))
        End If

        If (Not String.IsNullOrEmpty(conditionDr.Item("syukka_kigen_ymd_fr").ToString)) Then
            strWhere.AppendLine(" AND syukka_kigen_ymd >= " + GetSqlCharForString(conditionDr.Item("syukka_kigen_ymd_fr")))
        End If

        If (Not String.IsNullOrEmpty(conditionDr.Item("syukka_kigen_ymd_to").ToString)) Then
            strWhere.AppendLine(" AND syukka_kigen_ymd <= " + GetSqlCharForString(conditionDr.Item("syukka_kigen_ymd_to")))
        End If

        If (Not String.IsNullOrEmpty(conditionDr.Item("tochaku_kigen_ymd_fr").ToString)) Then
            strWhere.AppendLine(" AND tochaku_kigen_ymd >= " + GetSqlCharForString(conditionDr.Item("tochaku_kigen_ymd_fr")))
        End If

        If (Not String.IsNullOrEmpty(conditionDr.Item("tochaku_kigen_ymd_to").ToString)) Then
            strWhere.AppendLine(" AND tochaku_kigen_ymd <= " + GetSqlCharForString(conditionDr.Item("tochaku_kigen_ymd_to")))
        End If

        If (Not String.IsNullOrEmpty(conditionDr.Item("toroku_ymd_fr").ToString)) Then
            ' With SQLType 0 the stored timestamp is formatted as yyyy/mm/dd text and compared as
            ' a string, so the condition value must use that same layout.
            If (SystemContext.SysInfo.SQLType = 0) Then
                strWhere.AppendLine(" AND format(T070DpcPlnTrxHer_3.toroku_ymd,'yyyy/mm/dd') >= " + GetSqlCharForString(conditionDr.Item("toroku_ymd_fr").ToString))
            Else
                strWhere.AppendLine(" AND T070DpcPlnTrxHer_3.toroku_ymd >= " + GetSqlCharForString(conditionDr.Item("toroku_ymd_fr").ToString))
            End If
        End If

        If (Not String.IsNullOrEmpty(conditionDr.Item("toroku_ymd_to").ToString)) Then
            If (SystemContext.SysInfo.SQLType = 0) Then
                strWhere.AppendLine(" AND format(T070DpcPlnTrxHer_3.toroku_ymd,'yyyy/mm/dd') <= " + GetSqlCharForString(conditionDr.Item("toroku_ymd_to").ToString))
            Else
                ' For the other SQL type the raw column is compared, so the upper bound gets
                ' 23:59:59 appended to take in the whole final day.
                strWhere.AppendLine(" AND T070DpcPlnTrxHer_3.toroku_ymd <= " + GetSqlCharForString(conditionDr.Item("toroku_ymd_to").ToString + " 23:59:59"))
            End If
        End If

        If (Not String.IsNullOrEmpty(conditionDr.Item("okyakusama_kanri_no").ToString)) Then
            strWhere.AppendLine(" AND okyakusama_kanri_no = " + GetSqlCharForString(conditionDr.Item("okyakusama_kanri_no")))
        End If

        ' The product-name search uses a correlated EXISTS on the body table. It matches the five
        ' key columns shared with the header alias T070DpcPlnTrxHer_1 and does a contains-match on
        ' shohin_nm.
        If (Not String.IsNullOrEmpty(conditionDr.Item("shohin_nm").ToString)) Then
            strWhere.AppendLine(" AND EXISTS ( ")
            strWhere.AppendLine(" SELECT '1' FROM T070DpcPlnTrxBDw ")
            strWhere.AppendLine(" WHERE 1=1 ")
            strWhere.AppendLine(" AND T070DpcPlnTrxHer_1.com_member_id = com_member_id ")
            strWhere.AppendLine(" AND T070DpcPlnTrxHer_1.com_pc_id = com_pc_id ")
            strWhere.AppendLine(" AND T070DpcPlnTrxHer_1.login_group_id = login_group_id ")
            strWhere.AppendLine(" AND T070DpcPlnTrxHer_1.login_user_id = login_user_id ")
            strWhere.AppendLine(" AND T070DpcPlnTrxHer_1.kanri_no = kanri_no ")
            strWhere.AppendLine(" AND shohin_nm LIKE " + "'%" + SQLHelper.ConvertSingleQuot(conditionDr.Item("shohin_nm").ToString()) + "%'")
            strWhere.AppendLine(" ) ")
        End If

        If (Not String.IsNullOrEmpty(conditionDr.Item("syuka_kokyaku_tel").ToString)) Then
            ' SQLType 0 uses the IIF(ISNULL(x),'',x) form and SQLType 1 uses the two-argument
            ' ISNULL(x,''). Both turn a null column into an empty string so that LIKE can match
            ' it.
            If SystemContext.SysInfo.SQLType = 0 Then
                strWhere.AppendLine(" AND ( IIF(ISNULL(syuka_kokyaku_tel),'', syuka_kokyaku_tel) LIKE " + GetSqlCharForString("%" + conditionDr.Item("syuka_kokyaku_tel") + "%"))
            ElseIf SystemContext.SysInfo.SQLType = 1 Then
                strWhere.AppendLine(" AND ( ISNULL(syuka_kokyaku_tel,'') LIKE " + GetSqlCharForString("%" + conditionDr.Item("syuka_kokyaku_tel") + "%"))
            End If
        End If

        If (Not String.IsNullOrEmpty(conditionDr.Item("goirai_kokyaku_tel").ToString)) Then
            ' Opens the block only when the earlier member was empty; otherwise this member
            ' continues the block with OR.
            If (String.IsNullOrEmpty(conditionDr.Item("syuka_kokyaku_tel").ToString)) Then
                strWhere.Append(" AND (")
            Else
                strWhere.Append(" OR ")
            End If
            If SystemContext.SysInfo.SQLType = 0 Then
                strWhere.AppendLine(" IIF(ISNULL(goirai_kokyaku_tel),'', goirai_kokyaku_tel) LIKE " + GetSqlCharForString("%" + conditionDr.Item("goirai_kokyaku_tel") + "%"))
            ElseIf SystemContext.SysInfo.SQLType = 1 Then
                strWhere.AppendLine(" ISNULL(goirai_kokyaku_tel,'') LIKE " + GetSqlCharForString("%" + conditionDr.Item("goirai_kokyaku_tel") + "%"))
            End If
        End If

        If (Not String.IsNullOrEmpty(conditionDr.Item("todoke_kokyaku_tel").ToString)) Then
            ' Joining the two earlier values gives an empty string only when both are empty, which
            ' is the test for whether this member opens the block.
            If (String.IsNullOrEmpty(conditionDr.Item("syuka_kokyaku_tel").ToString + conditionDr.Item("goirai_kokyaku_tel").ToString)) Then
                strWhere.Append(" AND (")
            Else
                strWhere.Append(" OR ")
            End If
            If SystemContext.SysInfo.SQLType = 0 Then
                strWhere.AppendLine(" IIF(ISNULL(todoke_kokyaku_tel),'', todoke_kokyaku_tel) LIKE " + GetSqlCharForString("%" + conditionDr.Item("todoke_kokyaku_tel") + "%"))
            ElseIf SystemContext.SysInfo.SQLType = 1 Then
                strWhere.AppendLine(" ISNULL(todoke_kokyaku_tel,'') LIKE " + GetSqlCharForString("%" + conditionDr.Item("todoke_kokyaku_tel") + "%"))
            End If
        End If

        ' Closes the block when any of the three members was supplied, which pairs it with exactly
        ' one of the openings above.
        If (Not String.IsNullOrEmpty(conditionDr.Item("syuka_kokyaku_tel").ToString + conditionDr.Item("goirai_kokyaku_tel").ToString + conditionDr.Item("todoke_kokyaku_tel").ToString)) Then
            strWhere.Append(" ) ")
        End If

        If (Not String.IsNullOrEmpty(conditionDr.Item("syuka_kokyaku_nm").ToString)) Then
            If (SystemContext.SysInfo.SQLType = 1) Then
                ' The name parts are joined after null replacement, so the search text can match
                ' across the boundary between the first and second name columns.
                strWhere.AppendLine(" AND (isnull(syuka_kokyaku1_nm,'') + isnull(syuka_kokyaku2_nm,'') LIKE " + "'%" + SQLHelper.ConvertSingleQuot(conditionDr.Item("syuka_kokyaku_nm").ToString()) + "%'")
            Else
                strWhere.AppendLine(" AND (IIf(syuka_kokyaku1_nm Is Null,'',syuka_kokyaku1_nm) + IIf(syuka_kokyaku2_nm Is Null,'',syuka_kokyaku2_nm) LIKE " + "'%" + SQLHelper.ConvertSingleQuot(conditionDr.Item("syuka_kokyaku_nm").ToString()) + "%'")
            End If
        End If

        If (Not String.IsNullOrEmpty(conditionDr.Item("goirai_kokyaku_nm").ToString)) Then
            If (String.IsNullOrEmpty(conditionDr.Item("syuka_kokyaku_nm").ToString)) Then
                strWhere.Append(" AND (")
            Else
                strWhere.Append(" OR ")
            End If
            If (SystemContext.SysInfo.SQLType = 1) Then
                strWhere.AppendLine(" isnull(goirai_kokyaku1_nm,'') + isnull(goirai_kokyaku2_nm,'') LIKE " + "'%" + SQLHelper.ConvertSingleQuot(conditionDr.Item("goirai_kokyaku_nm").ToString()) + "%'")
            Else
                strWhere.AppendLine(" IIf(goirai_kokyaku1_nm Is Null,'',goirai_kokyaku1_nm) + IIf(goirai_kokyaku2_nm Is Null,'',goirai_kokyaku2_nm) LIKE " + "'%" + SQLHelper.ConvertSingleQuot(conditionDr.Item("goirai_kokyaku_nm").ToString()) + "%'")
            End If
        End If

        If (Not String.IsNullOrEmpty(conditionDr.Item("todoke_kokyaku_nm").ToString)) Then
            If (String.IsNullOrEmpty(conditionDr.Item("syuka_kokyaku_nm").ToString + conditionDr.Item("goirai_kokyaku_nm").ToString)) Then
                strWhere.Append(" AND (")
            Else
                strWhere.Append(" OR ")
            End If
            If (SystemContext.SysInfo.SQLType = 1) Then
                strWhere.AppendLine(" isnull(todoke_kokyaku1_nm,'') + isnull(todoke_kokyaku2_nm,'') LIKE " + "'%" + SQLHelper.ConvertSingleQuot(conditionDr.Item("todoke_kokyaku_nm").ToString()) + "%'")
            Else
                strWhere.AppendLine(" IIf(todoke_kokyaku1_nm Is Null,'',todoke_kokyaku1_nm) + IIf(todoke_kokyaku2_nm Is Null,'',todoke_kokyaku2_nm) LIKE " + "'%" + SQLHelper.ConvertSingleQuot(conditionDr.Item("todoke_kokyaku_nm").ToString()) + "%'")
            End If
        End If

        If (Not String.IsNullOrEmpty(conditionDr.Item("syuka_kokyaku_nm").ToString + conditionDr.Item("goirai_kokyaku_nm").ToString + conditionDr.Item("todoke_kokyaku_nm").ToString)) Then
            strWhere.Append(" ) ")
        End If

        If (Not String.IsNullOrEmpty(conditionDr.Item("del_kbn").ToString)) Then
            strWhere.AppendLine(" AND del_kbn = " + GetSqlCharForString(conditionDr.Item("del_kbn")))
        End If

        If (Not String.IsNullOrEmpty(conditionDr.Item("syuka_kokyaku_adr").ToString)) Then
            If (SystemContext.SysInfo.SQLType = 1) Then
                ' Same pattern as the names, over three address parts joined in order.
                strWhere.AppendLine(" AND (isnull(syuka_kokyaku_adr1,'') + isnull(syuka_kokyaku_adr2,'') + isnull(syuka_kokyaku_adr3,'') LIKE " + "'%" + SQLHelper.ConvertSingleQuot(conditionDr.Item("syuka_kokyaku_adr").ToString()) + "%'")
            Else
                strWhere.AppendLine(" AND (IIf(syuka_kokyaku_adr1 Is Null,'',syuka_kokyaku_adr1) + IIf(syuka_kokyaku_adr2 Is Null,'',syuka_kokyaku_adr2) + IIf(syuka_kokyaku_adr3 Is Null,'',syuka_kokyaku_adr3) LIKE " + "'%" + SQLHelper.ConvertSingleQuot(conditionDr.Item("syuka_kokyaku_adr").ToString()) + "%'")
            End If
        End If

        If (Not String.IsNullOrEmpty(conditionDr.Item("goirai_kokyaku_adr").ToString)) Then
            If (String.IsNullOrEmpty(conditionDr.Item("syuka_kokyaku_adr").ToString)) Then
                strWhere.Append(" AND (")
            Else
                strWhere.Append(" OR ")
            End If
            If (SystemContext.SysInfo.SQLType = 1) Then
                strWhere.AppendLine(" isnull(goirai_kokyaku_adr1,'') + isnull(goirai_kokyaku_adr2,'') + isnull(goirai_kokyaku_adr3,'') LIKE " + "'%" + SQLHelper.ConvertSingleQuot(conditionDr.Item("goirai_kokyaku_adr").ToString()) + "%'")
            Else
                strWhere.AppendLine(" IIf(goirai_kokyaku_adr1 Is Null,'',goirai_kokyaku_adr1) + IIf(goirai_kokyaku_adr2 Is Null,'',goirai_kokyaku_adr2) + IIf(goirai_kokyaku_adr3 Is Null,'',goirai_kokyaku_adr3) LIKE " + "'%" + SQLHelper.ConvertSingleQuot(conditionDr.Item("goirai_kokyaku_adr").ToString()) + "%'")
            End If
        End If

        If (Not String.IsNullOrEmpty(conditionDr.Item("todoke_kokyaku_adr").ToString)) Then
            If (String.IsNullOrEmpty(conditionDr.Item("syuka_kokyaku_adr").ToString + conditionDr.Item("goirai_kokyaku_adr").ToString)) Then
                strWhere.Append(" AND (")
            Else
                strWhere.Append(" OR ")
            End If
            If (SystemContext.SysInfo.SQLType = 1) Then
                strWhere.AppendLine(" isnull(todoke_kokyaku_adr1,'') + isnull(todoke_kokyaku_adr2,'') + isnull(todoke_kokyaku_adr3,'') LIKE " + "'%" + SQLHelper.ConvertSingleQuot(conditionDr.Item("todoke_kokyaku_adr").ToString()) + "%'")
            Else
                strWhere.AppendLine(" IIf(todoke_kokyaku_adr1 Is Null,'',todoke_kokyaku_adr1) + IIf(todoke_kokyaku_adr2 Is Null,'',todoke_kokyaku_adr2) + IIf(todoke_kokyaku_adr3 Is Null,'',todoke_kokyaku_adr3) LIKE " + "'%" + SQLHelper.ConvertSingleQuot(conditionDr.Item("todoke_kokyaku_adr").ToString()) + "%'")
            End If
        End If

        If (Not String.IsNullOrEmpty(conditionDr.Item("syuka_kokyaku_adr").ToString + conditionDr.Item("goirai_kokyaku_adr").ToString + conditionDr.Item("todoke_kokyaku_adr").ToString)) Then
            strWhere.Append(" ) ")
        End If

        If (Not String.IsNullOrEmpty(conditionDr.Item("syuka_kokyaku_zip").ToString)) Then
            ' Postal codes use a prefix match, with % only after the value, instead of a
            ' contains-match.
            strWhere.AppendLine(" AND (syuka_kokyaku_zip LIKE " + "'" + SQLHelper.ConvertSingleQuot(conditionDr.Item("syuka_kokyaku_zip").ToString()) + "%'")
        End If

        If (Not String.IsNullOrEmpty(conditionDr.Item("goirai_kokyaku_zip").ToString)) Then
            If (String.IsNullOrEmpty(conditionDr.Item("syuka_kokyaku_zip").ToString)) Then
                strWhere.Append(" AND (")
            Else
                strWhere.Append(" OR ")
            End If
            strWhere.AppendLine("goirai_kokyaku_zip LIKE " + "'" + SQLHelper.ConvertSingleQuot(conditionDr.Item("goirai_kokyaku_zip").ToString()) + "%'")
        End If

        If (Not String.IsNullOrEmpty(conditionDr.Item("todoke_kokyaku_zip").ToString)) Then
            If (String.IsNullOrEmpty(conditionDr.Item("syuka_kokyaku_zip").ToString + conditionDr.Item("goirai_kokyaku_zip").ToString)) Then
                strWhere.Append(" AND (")
            Else
                strWhere.Append(" OR ")
            End If
            strWhere.AppendLine("todoke_kokyaku_zip LIKE " + "'" + SQLHelper.ConvertSingleQuot(conditionDr.Item("todoke_kokyaku_zip").ToString()) + "%'")
        End If

        If (Not String.IsNullOrEmpty(conditionDr.Item("syuka_kokyaku_zip").ToString + conditionDr.Item("goirai_kokyaku_zip").ToString + conditionDr.Item("todoke_kokyaku_zip").ToString)) Then
            strWhere.Append(" ) ")
        End If

        ' The mail block has two members; the closing check further down tests both of them.
        If (Not String.IsNullOrEmpty(conditionDr.Item("goirai_mail_adr").ToString)) Then
            If (SystemContext.SysInfo.SQLType = 1) Then
                strWhere.AppendLine(" AND (isnull(goirai_mail1_adr,'') + isnull(goirai_mail2_adr,'') LIKE " + "'%" + SQLHelper.ConvertSingleQuot(conditionDr.Item("goirai_mail_adr").ToString()) + "%'")
            Else
                strWhere.AppendLine(" AND (IIf(goirai_mail1_adr Is Null,'',goirai_mail1_adr) + IIf(goirai_mail2_adr Is Null,'',goirai_mail2_adr) LIKE " + "'%" + SQLHelper.ConvertSingleQuot(conditionDr.Item("goirai_mail_adr").ToString()) + "%'")
            End If
        End If

        If (Not String.IsNullOrEmpty(conditionDr.Item("todoke_mail_adr").ToString)) Then
            If (String.IsNullOrEmpty(conditionDr.Item("goirai_mail_adr").ToString)) Then
                strWhere.Append(" AND (")
            Else
                strWhere.Append(" OR ")
            End If
            If (SystemContext.SysInfo.SQLType = 1) Then
                strWhere.AppendLine(" isnull(todoke_mail1_adr,'') + isnull(todoke_mail2_adr,'') LIKE " + "'%" + SQLHelper.ConvertSingleQuot(conditionDr.Item("todoke_mail_adr").ToString()) + "%'")
            Else
                strWhere.AppendLine(" IIf(todoke_mail1_adr Is Null,'',todoke_mail1_adr) + IIf(todoke_mail2_adr Is Null,'',todoke_mail2_adr) LIKE " + "'%" + SQLHelper.ConvertSingleQuot(conditionDr.Item("todoke_mail_adr").ToString()) + "%'")
            End If
        End If

        ' Closes the mail block when either mail condition was supplied.
        If (Not String.IsNullOrEmpty(conditionDr.Item("goirai_mail_adr").ToString + conditionDr.Item("todoke_mail_adr").ToString)) Then
            strWhere.Append(" ) ")
        End If

        If (Not String.IsNullOrEmpty(conditionDr.Item("jyuchu_no").ToString)) Then
            strWhere.AppendLine(" AND jyuchu_no = " + GetSqlCharForString(conditionDr.Item("jyuchu_no")))
        End If

        '郵便物種別
        Dim strwhere_yubin_sbt0 As New StringBuilder()
        ' The mail-type filters go into two sets. strwhere_yubin_sbt0 holds the conditions for
        ' rows whose yubin_sbt is '0'. Each list column already holds items joined with ','.
        If Not String.IsNullOrEmpty(conditionDr.Item("yubin_sbt_0").ToString) Then
            strwhere_yubin_sbt0.AppendLine(" AND yubin_sbt IN ('" & QuoteInListItems(conditionDr.Item("yubin_sbt_0").ToString) & "')")
        End If

        '発受取種別
        If Not String.IsNullOrEmpty(conditionDr.Item("motochaku_sbt").ToString) Then
            Dim strMotodaibikisbt As String = String.Empty
            ' Each comma-separated code becomes one AND pair on motochaku_sbt and daibiki_sbt, and
            ' the pairs are joined with OR. AND binds tighter than OR, so "0,2" gives
            ' (motochaku_sbt='0' AND daibiki_sbt='0' OR motochaku_sbt='0' AND daibiki_sbt='1').
            For Each drCurItem As String In conditionDr.Item("motochaku_sbt").ToString.Split(","c)
                If Not strMotodaibikisbt.Equals(String.Empty) Then
                    strMotodaibikisbt &= " OR "
                End If
                Select Case drCurItem
                    Case "0"     'A:通常
                        strMotodaibikisbt &= "motochaku_sbt = '0' AND daibiki_sbt = '0'"
                    Case "1"     'B:直接配達
                        strMotodaibikisbt &= "motochaku_sbt = '1' AND daibiki_sbt = '0'"
                    Case "2"     'C:代引き
                        strMotodaibikisbt &= "motochaku_sbt = '0' AND daibiki_sbt = '1'"
                End Select
            Next
            strwhere_yubin_sbt0.AppendLine(" AND (" & strMotodaibikisbt & ")")
        End If

        '書留種別
        If Not String.IsNullOrEmpty(conditionDr.Item("kakitome_security_sbt2_0").ToString) Then
            strwhere_yubin_sbt0.AppendLine(" AND kakitome_security_sbt IN ('" & QuoteInListItems(conditionDr.Item("kakitome_security_sbt2_0").ToString) & "')")
        End If

        '保冷種別
        If Not String.IsNullOrEmpty(conditionDr.Item("horei_sbt").ToString) Then
            strwhere_yubin_sbt0.AppendLine(" AND horei_sbt IN ('" & QuoteInListItems(conditionDr.Item("horei_sbt").ToString) & "')")
        End If

        '配達希望年月日
        If Not String.IsNullOrEmpty(conditionDr.Item("haitatsushitei_ymd1").ToString) Then
            strwhere_yubin_sbt0.AppendLine(" AND haitatsushitei_ymd = " & GetSqlCharForString(conditionDr.Item("haitatsushitei_ymd1")))
        End If
        '配達時間帯区分
        If Not String.IsNullOrEmpty(conditionDr.Item("haitatsushitei_zon_kbn1").ToString) Then
            strwhere_yubin_sbt0.AppendLine(" AND haitatsushitei_zon_kbn = " & GetSqlCharForString(conditionDr.Item("haitatsushitei_zon_kbn1")))
        End If

        'レコード番号
        If Not String.IsNullOrEmpty(conditionDr.Item("shiwake_no_fr").ToString) Then
            strwhere_yubin_sbt0.AppendLine(" AND shiwake_no >= " & GetSqlCharForString(conditionDr.Item("shiwake_no_fr")))
        End If
        If Not String.IsNullOrEmpty(conditionDr.Item("shiwake_no_to").ToString) Then
            strwhere_yubin_sbt0.AppendLine(" AND shiwake_no <= " & GetSqlCharForString(conditionDr.Item("shiwake_no_to")))
        End If

        ' Holds the conditions for rows whose yubin_sbt is not '0'.
        Dim strWhere_yubin_sbt1 As New StringBuilder()
        '郵便物種別
        If Not String.IsNullOrEmpty(conditionDr.Item("yubin_sbt").ToString) Then
            strWhere_yubin_sbt1.AppendLine(" AND yubin_sbt IN ('" & QuoteInListItems(conditionDr.Item("yubin_sbt").ToString) & "')")
        End If
        '代引取種別
        If Not String.IsNullOrEmpty(conditionDr.Item("daibiki_sbt").ToString) Then
            strWhere_yubin_sbt1.AppendLine(" AND daibiki_sbt IN ('" & QuoteInListItems(conditionDr.Item("daibiki_sbt").ToString) & "')")
        End If
        '書留セキュリティ種別
        If Not String.IsNullOrEmpty(conditionDr.Item("kakitome_security_sbt").ToString) Then
            strWhere_yubin_sbt1.AppendLine(" AND kakitome_security_sbt IN ('" & QuoteInListItems(conditionDr.Item("kakitome_security_sbt").ToString) & "')")
        End If
        '配達指定種別
        If Not String.IsNullOrEmpty(conditionDr.Item("haitatsushitei_sbt").ToString) Then
            strWhere_yubin_sbt1.AppendLine(" AND haitatsushitei_sbt IN ('" & QuoteInListItems(conditionDr.Item("haitatsushitei_sbt").ToString) & "')")
        End If

        ' When either set has conditions, they are combined as AND ( (yubin_sbt='0' ...) OR
        ' (yubin_sbt<>'0' ...) ). If only one set is present, every row on the other side of
        ' yubin_sbt '0' is left out; for example, a horei_sbt filter on its own returns only rows
        ' with yubin_sbt '0'.
        If Not String.IsNullOrEmpty(strwhere_yubin_sbt0.ToString) Or Not String.IsNullOrEmpty(strWhere_yubin_sbt1.ToString) Then
            strWhere.AppendLine(" AND ( ")
            If Not String.IsNullOrEmpty(strwhere_yubin_sbt0.ToString) Then
                strWhere.AppendLine("(" & "yubin_sbt = '0' ")
                strWhere.AppendLine(strwhere_yubin_sbt0.ToString)
                strWhere.AppendLine(")")
            End If
            If Not String.IsNullOrEmpty(strWhere_yubin_sbt1.ToString) Then
                If Not String.IsNullOrEmpty(strwhere_yubin_sbt0.ToString) Then
                    strWhere.AppendLine(" OR ")
                End If
                strWhere.AppendLine("(" & "yubin_sbt <> '0' ")
                strWhere.AppendLine(strWhere_yubin_sbt1.ToString)
                strWhere.AppendLine(")")
            End If
            strWhere.AppendLine(" ) ")
        End If

        '届け先代表区分
        If (Not String.IsNullOrEmpty(conditionDr.Item("todoke_group_cd").ToString)) Then
            strWhere.AppendLine(" AND todoke_group_cd = " + GetSqlCharForString(conditionDr.Item("todoke_group_cd")))
        End If

        '更新年月日
        If Not String.IsNullOrEmpty(conditionDr.Item("koshin_ymd").ToString) Then
            strWhere.AppendLine(" AND koshin_ymd = " & GetSqlCharForString(conditionDr.Item("koshin_ymd")))
        End If

        '連携元ドットコム会員ID
        If (Not String.IsNullOrEmpty(conditionDr.Item("moto_commember_id").ToString)) Then
            ' The three moto_ columns are filtered together. Only moto_commember_id is tested for
            ' being empty; the pc and user values are used as they are given.
            strWhere.AppendLine(" AND moto_commember_id = " + GetSqlCharForString(conditionDr.Item("moto_commember_id")))
            strWhere.AppendLine(" AND moto_pc_id = " + GetSqlCharForString(conditionDr.Item("moto_pc_id")))
            strWhere.AppendLine(" AND moto_login_user_id = " + GetSqlCharForString(conditionDr.Item("moto_login_user_id")))
        End If

        '連携先ドットコム会員ID
        If (Not String.IsNullOrEmpty(conditionDr.Item("saki_com_member_id").ToString)) Then
            strWhere.AppendLine(" AND saki_com_member_id = " + GetSqlCharForString(conditionDr.Item("saki_com_member_id")))
            strWhere.AppendLine(" AND saki_com_pc_id = " + GetSqlCharForString(conditionDr.Item("saki_com_pc_id")))
            strWhere.AppendLine(" AND saki_login_user_id = " + GetSqlCharForString(conditionDr.Item("saki_login_user_id")))
        End If

        Dim strSqlWhere As String

        ' Mode 0 keeps rows with no saki member, or rows linked to the current member and PC. It
        ' excludes syuka_renkei_kbn 1 and 2, with null treated as 0, and requires okuriprint_ymd
        ' to be null.
        Select Case argStartMode
            Case 0
                strWhere.AppendLine("AND (saki_com_member_id IS NULL ")
                strWhere.AppendLine("  OR (saki_com_member_id = " + GetSqlCharForString(SystemContext.ComMemberID))
                strWhere.AppendLine("  AND saki_com_pc_id = " + GetSqlCharForString(SystemContext.ComPcID))
                strWhere.AppendLine(" )) ")
                ' 郵便局様システム連携区分 <> 、'2'：発送側システム連携
                If SystemContext.SysInfo.SQLType = 0 Then
                    strWhere.AppendLine("AND IIF(syuka_renkei_kbn IS NULL, '0', syuka_renkei_kbn) NOT IN ('1','2')")
                Else
                    strWhere.AppendLine("AND ISNULL(syuka_renkei_kbn, '0') NOT IN ('1','2')")
                End If
                ' 郵便おくり状印刷区分＝'0'：未印刷検索
                strWhere.Append(" AND T070DpcPlnTrxHer_3.okuriprint_ymd IS NULL ")
            ' Mode 1 keeps only rows that have a saki member, applies the same syuka_renkei_kbn
            ' exclusion, and requires both the saki send date and the saki receive date to be
            ' unset.
            Case 1
                ' ステータスは「対象外」、配達側検索
                strWhere.AppendLine("AND saki_com_member_id IS NOT NULL")
                ' 郵便局様システム連携区分 <> 、'2'：発送側システム連携
                If SystemContext.SysInfo.SQLType = 0 Then
                    strWhere.AppendLine("AND IIF(syuka_renkei_kbn IS NULL, '0', syuka_renkei_kbn) NOT IN ('1','2')")
                Else
                    strWhere.AppendLine("AND ISNULL(syuka_renkei_kbn, '0') NOT IN ('1','2')")
                End If

                strWhere.Append(" AND T070DpcPlnTrxHer_3.saki_renkeisoshin_ymd IS NULL ")
                strWhere.Append(" AND T070DpcPlnTrxHer_3.saki_renkeijushin_ymd IS NULL ")

            ' Mode 2 keeps rows with no saki member and no saki_renkeisoshin_ymd. Its
            ' syuka_renkei_kbn filter depends on the member link setting that is read next.
            Case 2
                ' ステータスは「対象外」、HER
                ' 郵便おくり状連携区分 ⇒ 「０」
                strWhere.AppendLine("AND saki_com_member_id IS NULL")

                ' 支店連携可否区分確認

                m_RpsSitenrenkei = T070MemberLinDic.GetMemberLinDic(SystemContext.ComMemberID, SystemContext.ComPcID, SystemContext.LoginUserID)

                ' A siten_ren_kahi_kbn of 1 limits rows to syuka_renkei_kbn 1, and 2 limits them
                ' to 2; any other value adds no renkei filter. The lookup result is also kept in
                ' the instance fields m_RpsSitenrenkei and m_RpsSitenrenkei_kbn.
                m_RpsSitenrenkei_kbn = m_RpsSitenrenkei("siten_ren_kahi_kbn").ToString

                If SystemContext.SysInfo.SQLType = 0 Then
                    If (m_RpsSitenrenkei_kbn = "1") Then
                        ' 郵便局様システム連携区分 ＝ '1'：HER連携
                        strWhere.AppendLine("AND IIF(syuka_renkei_kbn IS NULL, '0', syuka_renkei_kbn) IN ('1')")
                    ElseIf (m_RpsSitenrenkei_kbn = "2") Then
                        ' 郵便局様システム連携区分 ＝ '2'：発送側システム連携
                        strWhere.AppendLine("AND IIF(syuka_renkei_kbn IS NULL, '0', syuka_renkei_kbn) IN ('2')")
                    End If
                Else
                    If (m_RpsSitenrenkei_kbn = "1") Then
                        ' 郵便局様システム連携区分 ＝ '1'：HER連携
                        strWhere.AppendLine("AND ISNULL(syuka_renkei_kbn, '0') IN ('1')")
                    ElseIf (m_RpsSitenrenkei_kbn = "2") Then
                        ' 郵便局様システム連携区分 ＝ '2'：発送側システム連携
                        strWhere.AppendLine("AND ISNULL(syuka_renkei_kbn, '0') IN ('2')")
                    End If
                End If
                strWhere.Append(" AND T070DpcPlnTrxHer_3.saki_renkeisoshin_ymd IS NULL ")
        End Select

        ' error_kbn 0 matches input_hojo_kbn null, '0' or '3'; 1 and 2 match exactly; any other
        ' value adds nothing.
        If Not String.IsNullOrEmpty(conditionDr.Item("error_kbn").ToString()) Then
            If (conditionDr.Item("error_kbn").ToString().Equals("0") = True) Then
                strWhere.Append(" AND (T070DpcPlnTrxHer_3.input_hojo_kbn IS NULL")
                strWhere.Append(" OR T070DpcPlnTrxHer_3.input_hojo_kbn = '0' ")
                strWhere.Append(" OR T070DpcPlnTrxHer_3.input_hojo_kbn = '3')")
            ElseIf (conditionDr.Item("error_kbn").ToString().Equals("1") = True) Then
                strWhere.Append(" AND T070DpcPlnTrxHer_3.input_hojo_kbn = '1'")
            ElseIf (conditionDr.Item("error_kbn").ToString().Equals("2") = True) Then
                strWhere.Append(" AND T070DpcPlnTrxHer_3.input_hojo_kbn = '2'")
            End If
        End If

        ' Captured before ORDER BY is appended, so the body query gets the bare WHERE text while
        ' the three header queries get it ordered by kanri_no.
        strSqlWhere = strWhere.ToString()                       'Entity用Whereセクション

        strWhere.AppendLine(" ORDER BY T070DpcPlnTrxHer_1.kanri_no")

        'Viewデータ取得
        Dim dtOutputHer As New DataTable
        Dim dtOutputSharedCD As New DataTable
        Dim dtOutputLabel As New DataTable

        Dim dtOutputBDw As New DataTable
        ' All four queries run on one DataAccess instance, which Using releases before the tables
        ' are combined.
        Using db As DataAccess = DataAccess.GetInstance

            '出力対象一覧からレコードの取得
            dtOutputHer = DpcPlanTrxHeader.GetT070DpcPlnTrxHerData1(db, strWhere.ToString(), String.Empty)
            dtOutputSharedCD = DpcPlanTrxHeader.GetT070DpcPlnTrxHerData2(db, strWhere.ToString(), String.Empty)
            dtOutputLabel = DpcPlanTrxHeader.GetT070DpcPlnTrxHerData3(db, strWhere.ToString(), String.Empty)

            '品名に関する一覧からレコードの取得
            dtOutputBDw = DpcPlanTrxBodyEntity.GetT070DpcPlnTrxBDwData_Disp(db, strSqlWhere)

        End Using

        ' 選択、更新区分を追加
        '  出力一覧
        If dtOutputHer.Rows.Count > 0 Then
            ' The tables are combined only when the main header query returns rows. Otherwise the
            ' header table is returned as queried, without the extra columns or a primary key.
            Dim newDataColumn As DataColumn

            ' These columns are added to the label table after it is filled, so its existing rows
            ' take the default values. The merge below carries those values onto header rows with
            ' the same primary_key.
            newDataColumn = New DataColumn("選択")
            newDataColumn.DefaultValue = "0"
            dtOutputLabel.Columns.Add(newDataColumn)

            newDataColumn = New DataColumn("update_kbn")
            newDataColumn.DefaultValue = "0"
            dtOutputLabel.Columns.Add(newDataColumn)

            newDataColumn = New DataColumn("hai_status")
            newDataColumn.DefaultValue = String.Empty
            dtOutputLabel.Columns.Add(newDataColumn)

            ' A primary key on primary_key in every table lets each Merge match rows by that
            ' column and add the other table's columns to them, instead of appending new rows.
            dtOutputHer.PrimaryKey = {dtOutputHer.Columns("primary_key")}
            dtOutputHer.AcceptChanges()

            dtOutputSharedCD.PrimaryKey = {dtOutputSharedCD.Columns("primary_key")}
            dtOutputSharedCD.AcceptChanges()

            dtOutputLabel.PrimaryKey = {dtOutputLabel.Columns("primary_key")}
            dtOutputLabel.AcceptChanges()

            dtOutputBDw.PrimaryKey = {dtOutputBDw.Columns("primary_key")}
            dtOutputBDw.AcceptChanges()

            ' ２．「Ｈ」と「Ｃ」をマージ
            dtOutputHer.Merge(dtOutputSharedCD)
            ' Calling AcceptChanges after each merge leaves all rows unchanged. The only pending
            ' edits in the returned table are therefore the ones the loop below makes, since no
            ' AcceptChanges follows it.
            dtOutputHer.AcceptChanges()

            ' ３．「Ｈ」と「Ｌ」をマージ
            dtOutputHer.Merge(dtOutputLabel)
            dtOutputHer.AcceptChanges()

            '４．「ＨＣＬ」と「Ｂ」をマージ
            dtOutputHer.Merge(dtOutputBDw)
            dtOutputHer.AcceptChanges()

            'テーブルクリア
            dtOutputSharedCD.Clear()
            ' Merge has copied the values into dtOutputHer, so the intermediate tables can be
            ' cleared and disposed.
            dtOutputSharedCD.Dispose()

            dtOutputLabel.Clear()
            dtOutputLabel.Dispose()

            dtOutputBDw.Clear()
            dtOutputBDw.Dispose()

            ' Normalises each merged row in place. print_no, motochaku_sbt, size_kbn and
            ' login_user_id are passed through Core.ReplaceNullValueAsString with an empty default
            ' and then trimmed, and the link display columns are filled.
            For iCtr As Integer = 0 To dtOutputHer.Rows.Count - 1
                Dim drcurrent As DataRow = dtOutputHer.Rows(iCtr)
                Dim printNo As String '帳票種類
                Dim mododaibikisbt As String = String.Empty '元代引種別
                Dim strDaibikinsbt As String = String.Empty
                Dim strSizeKbn As String '発送-サイズ区分


                printNo = Core.ReplaceNullValueAsString(drcurrent("print_no"), String.Empty).Trim()
                dtOutputHer.Rows(iCtr)("print_no") = printNo

                mododaibikisbt = Core.ReplaceNullValueAsString(drcurrent("motochaku_sbt"), String.Empty).Trim()

                strDaibikinsbt = Core.ReplaceNullValueAsString(drcurrent("daibiki_sbt"), String.Empty).Trim()
                ' Rows with daibiki_sbt 1 get motochaku_sbt "2" whatever value they stored,
                ' matching filter code 2 above. For example, motochaku_sbt 0 with daibiki_sbt 1
                ' becomes 2, while a row with daibiki_sbt 0 keeps its trimmed stored value.
                If strDaibikinsbt.Equals("1") Then '代引き
                    mododaibikisbt = "2" '代引き（国内用）
                End If

                '元代引種別を再設定する
                dtOutputHer.Rows(iCtr)("motochaku_sbt") = mododaibikisbt

                '帳票種類が「1100570」の場合、帳票種類を再設定する
                If (printNo.Equals("1100570") = True _
                AndAlso strDaibikinsbt.Equals("1") = True _
                AndAlso argStartMode = 0 _
                AndAlso strDaibikiMatome.Equals("2") = False) Then

                    ' print_no 1100570 is cleared only when daibiki_sbt is 1, the mode is 0 and
                    ' GetDaibikiMatome did not return "2".
                    dtOutputHer.Rows(iCtr)("print_no") = String.Empty
                End If

                strSizeKbn = Core.ReplaceNullValueAsString(drcurrent("size_kbn"), String.Empty).Trim()

                '発送-サイズ区分を再設定する
                dtOutputHer.Rows(iCtr)("size_kbn") = strSizeKbn

                'ログインユーザーID
                dtOutputHer.Rows(iCtr)("login_user_id") = Core.ReplaceNullValueAsString(drcurrent("login_user_id"), String.Empty).Trim()

                ' 連携元ユーザー名
                If Not Core.ReplaceNullValueAsString(drcurrent("moto_commember_id"), String.Empty).Trim().Equals(String.Empty) Then
                    ' Both display columns receive the same six values joined by commas: the moto
                    ' member, pc and user, then the saki member, pc and user. For example, moto
                    ' values A, B and C with no saki link give A,B,C,,, . Each column is set only
                    ' when its own member id is non-empty.
                    dtOutputHer.Rows(iCtr).Item("moto_login_user_nm") = Core.ReplaceNullValueAsString(drcurrent("moto_commember_id"), String.Empty).Trim() + "," + Core.ReplaceNullValueAsString(drcurrent("moto_pc_id"), String.Empty).Trim() + "," + Core.ReplaceNullValueAsString(drcurrent("moto_login_user_id"), String.Empty).Trim() + "," + Core.ReplaceNullValueAsString(drcurrent("saki_com_member_id"), String.Empty).Trim() + "," + Core.ReplaceNullValueAsString(drcurrent("saki_com_pc_id"), String.Empty).Trim() + "," + Core.ReplaceNullValueAsString(drcurrent("saki_login_user_id"), String.Empty).Trim()
                End If

                ' 連携先ユーザー名
                If Not Core.ReplaceNullValueAsString(drcurrent("saki_com_member_id"), String.Empty).Trim().Equals(String.Empty) Then
                    dtOutputHer.Rows(iCtr).Item("saki_login_user_nm") = Core.ReplaceNullValueAsString(drcurrent("moto_commember_id"), String.Empty).Trim() + "," + Core.ReplaceNullValueAsString(drcurrent("moto_pc_id"), String.Empty).Trim() + "," + Core.ReplaceNullValueAsString(drcurrent("moto_login_user_id"), String.Empty).Trim() + "," + Core.ReplaceNullValueAsString(drcurrent("saki_com_member_id"), String.Empty).Trim() + "," + Core.ReplaceNullValueAsString(drcurrent("saki_com_pc_id"), String.Empty).Trim() + "," + Core.ReplaceNullValueAsString(drcurrent("saki_login_user_id"), String.Empty).Trim()
                End If

            Next
        End If

        Return dtOutputHer

    End Function

End Class
