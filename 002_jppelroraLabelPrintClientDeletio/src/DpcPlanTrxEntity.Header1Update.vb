' Overwrites one record of table T070DpcPlnTrxHer_1 with the values in the first row of a
' DataTable. The row supplies every SET value plus the com_pc_id, kanri_no, meisai_no and
' meisai_eda_no keys, while the member and login-group keys come from SystemContext. The statement
' is built as text in a StringBuilder and passed to the DataAccess as a prepared query. The query
' is then executed and disposed. Any failure reaches the caller as an exception, so the method
' returns True whenever it returns at all.
Imports Byd.Connection
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Utility
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Configuration

Partial Public Class DpcPlanTrxEntity
    Inherits Z01I01V01.Entity.DpcPlanTrxHeader

    '配達採用情報テーブルから一意性キー指定にて該当データを更新する。
    Public Function UpdateData1(ByVal dAccess As DataAccess, ByVal dt As DataTable) As Boolean

        Dim sb As New System.Text.StringBuilder
        ' Declared outside the Try so that the Finally block can dispose it; it stays Nothing if
        ' CreatePreparedQuery throws.
        Dim query As PreparedQuery = Nothing
        ' Set to True only after execution succeeds, and every failure is rethrown, so the False
        ' initial value is never actually returned.
        Dim retFlg As Boolean = False
        ' Only the first row is read and any further rows are ignored; a Nothing table throws
        ' NullReferenceException and an empty table throws IndexOutOfRangeException here, before
        ' any SQL is built.
        Dim dr As DataRow = dt.Rows(0)

        ' Each clause goes on its own line through AppendLine, so the finished statement is one
        ' multi-line string.
        sb.AppendLine("UPDATE T070DpcPlnTrxHer_1 ")
        sb.AppendLine("SET ")
        ' Every SET value is read from dr by column name, so each of these columns must exist in
        ' the DataTable, or the DataRow indexer throws ArgumentException before anything reaches
        ' the database. Text columns all go through GetSqlCharForString with the same False, True
        ' arguments.
        sb.AppendLine("syuyaku_kanri_no = " & SqlHelper.GetSqlCharForString(dr("syuyaku_kanri_no"), False, True))
        sb.AppendLine(",moto_commember_id = " & SqlHelper.GetSqlCharForString(dr("moto_commember_id"), False, True))
        sb.AppendLine(",moto_pc_id = " & SqlHelper.GetSqlCharForString(dr("moto_pc_id"), False, True))
        sb.AppendLine(",moto_login_group_id = " & SqlHelper.GetSqlCharForString(dr("moto_login_group_id"), False, True))
        sb.AppendLine(",moto_login_user_id = " & SqlHelper.GetSqlCharForString(dr("moto_login_user_id"), False, True))
        sb.AppendLine(",moto_login_group_nm = " & SqlHelper.GetSqlCharForString(dr("moto_login_group_nm"), False, True))
        sb.AppendLine(",moto_login_user_nm = " & SqlHelper.GetSqlCharForString(dr("moto_login_user_nm"), False, True))
        sb.AppendLine(",moto_zip = " & SqlHelper.GetSqlCharForString(dr("moto_zip"), False, True))
        sb.AppendLine(",moto_tel = " & SqlHelper.GetSqlCharForString(dr("moto_tel"), False, True))
        sb.AppendLine(",moto_jis = " & SqlHelper.GetSqlCharForString(dr("moto_jis"), False, True))
        sb.AppendLine(",moto_adr_banchi = " & SqlHelper.GetSqlCharForString(dr("moto_adr_banchi"), False, True))
        sb.AppendLine(",moto_adr_gou = " & SqlHelper.GetSqlCharForString(dr("moto_adr_gou"), False, True))
        sb.AppendLine(",moto_adr_biru = " & SqlHelper.GetSqlCharForString(dr("moto_adr_biru"), False, True))
        sb.AppendLine(",todoke_group_cd = " & SqlHelper.GetSqlCharForString(dr("todoke_group_cd"), False, True))
        ' syori_no is the only SET column rendered through GetSqlCharForNumber instead of the
        ' string helper; a column added with a numeric type should follow this line rather than
        ' its neighbours.
        sb.AppendLine(",syori_no = " & SqlHelper.GetSqlCharForNumber(dr("syori_no")))
        sb.AppendLine(",okyakusama_kanri_no = " & SqlHelper.GetSqlCharForString(dr("okyakusama_kanri_no"), False, True))
        sb.AppendLine(",tsuiseki_no = " & SqlHelper.GetSqlCharForString(dr("tsuiseki_no"), False, True))
        sb.AppendLine(",daihyo_tsuiseki_no = " & SqlHelper.GetSqlCharForString(dr("daihyo_tsuiseki_no"), False, True))
        sb.AppendLine(",uketsuke_ymd = " & SqlHelper.GetSqlCharForString(dr("uketsuke_ymd"), False, True))
        sb.AppendLine(",haisoyoteidd_ymd = " & SqlHelper.GetSqlCharForString(dr("haisoyoteidd_ymd"), False, True))
        sb.AppendLine(",haisoyoteitime_kbn = " & SqlHelper.GetSqlCharForString(dr("haisoyoteitime_kbn"), False, True))
        sb.AppendLine(",hassou_ymd = " & SqlHelper.GetSqlCharForString(dr("hassou_ymd"), False, True))
        sb.AppendLine(",syukka_kigen_ymd = " & SqlHelper.GetSqlCharForString(dr("syukka_kigen_ymd"), False, True))
        sb.AppendLine(",tochaku_kigen_ymd = " & SqlHelper.GetSqlCharForString(dr("tochaku_kigen_ymd"), False, True))
        sb.AppendLine(",yubin_sbt = " & SqlHelper.GetSqlCharForString(dr("yubin_sbt"), False, True))
        sb.AppendLine(",horei_sbt = " & SqlHelper.GetSqlCharForString(dr("horei_sbt"), False, True))
        sb.AppendLine(",motochaku_sbt = " & SqlHelper.GetSqlCharForString(dr("motochaku_sbt"), False, True))
        sb.AppendLine(",daibiki_sbt = " & SqlHelper.GetSqlCharForString(dr("daibiki_sbt"), False, True))
        sb.AppendLine(",kakitome_security_sbt = " & SqlHelper.GetSqlCharForString(dr("kakitome_security_sbt"), False, True))
        sb.AppendLine(",print_no = " & SqlHelper.GetSqlCharForString(dr("print_no"), False, True))
        sb.AppendLine(",todoke_kokyaku_key_cd = " & SqlHelper.GetSqlCharForString(dr("todoke_kokyaku_key_cd"), False, True))
        sb.AppendLine(",todoke_kokyaku_zip = " & SqlHelper.GetSqlCharForString(dr("todoke_kokyaku_zip"), False, True))
        sb.AppendLine(",todoke_kokyaku_adr1 = " & SqlHelper.GetSqlCharForString(dr("todoke_kokyaku_adr1"), False, True))
        sb.AppendLine(",todoke_kokyaku_adr2 = " & SqlHelper.GetSqlCharForString(dr("todoke_kokyaku_adr2"), False, True))
        sb.AppendLine(",todoke_kokyaku_adr3 = " & SqlHelper.GetSqlCharForString(dr("todoke_kokyaku_adr3"), False, True))
        sb.AppendLine(",todoke_kokyaku1_nm = " & SqlHelper.GetSqlCharForString(dr("todoke_kokyaku1_nm"), False, True))
        sb.AppendLine(",todoke_kokyaku2_nm = " & SqlHelper.GetSqlCharForString(dr("todoke_kokyaku2_nm"), False, True))
        sb.AppendLine(",todoke_kokyakukana1_kn = " & SqlHelper.GetSqlCharForString(dr("todoke_kokyakukana1_kn"), False, True))
        sb.AppendLine(",todoke_kokyakukana2_kn = " & SqlHelper.GetSqlCharForString(dr("todoke_kokyakukana2_kn"), False, True))
        sb.AppendLine(",todoke_keisho_kbn = " & SqlHelper.GetSqlCharForString(dr("todoke_keisho_kbn"), False, True))
        sb.AppendLine(",todoke_kokyaku_tel = " & SqlHelper.GetSqlCharForString(dr("todoke_kokyaku_tel"), False, True))
        sb.AppendLine(",todoke_mail1_adr = " & SqlHelper.GetSqlCharForString(dr("todoke_mail1_adr"), False, True))
        sb.AppendLine(",todoke_mail1_sbt = " & SqlHelper.GetSqlCharForString(dr("todoke_mail1_sbt"), False, True))
        sb.AppendLine(",todoke_mail2_adr = " & SqlHelper.GetSqlCharForString(dr("todoke_mail2_adr"), False, True))
        sb.AppendLine(",todoke_mail2_sbt = " & SqlHelper.GetSqlCharForString(dr("todoke_mail2_sbt"), False, True))
        sb.AppendLine(",todoke_kyokudome_kbn = " & SqlHelper.GetSqlCharForString(dr("todoke_kyokudome_kbn"), False, True))
        sb.AppendLine(",todoke_kyokudome_zip = " & SqlHelper.GetSqlCharForString(dr("todoke_kyokudome_zip"), False, True))
        sb.AppendLine(",todoke_kyokudomemail_kbn = " & SqlHelper.GetSqlCharForString(dr("todoke_kyokudomemail_kbn"), False, True))
        sb.AppendLine(",todoke_haitatsumail_kbn = " & SqlHelper.GetSqlCharForString(dr("todoke_haitatsumail_kbn"), False, True))
        sb.AppendLine(",todoke_saihaitatsumail_kbn = " & SqlHelper.GetSqlCharForString(dr("todoke_saihaitatsumail_kbn"), False, True))
        sb.AppendLine(",todoke_kokyaku_jis = " & SqlHelper.GetSqlCharForString(dr("todoke_kokyaku_jis"), False, True))
        sb.AppendLine(",todoke_customerbar_cd = " & SqlHelper.GetSqlCharForString(dr("todoke_customerbar_cd"), False, True))
        sb.AppendLine(",goirai_kokyaku_key_cd = " & SqlHelper.GetSqlCharForString(dr("goirai_kokyaku_key_cd"), False, True))
        sb.AppendLine(",goirai_riyo_doitsu_kbn = " & SqlHelper.GetSqlCharForString(dr("goirai_riyo_doitsu_kbn"), False, True))
        sb.AppendLine(",goirai_kokyaku_zip = " & SqlHelper.GetSqlCharForString(dr("goirai_kokyaku_zip"), False, True))
        sb.AppendLine(",goirai_kokyaku_adr1 = " & SqlHelper.GetSqlCharForString(dr("goirai_kokyaku_adr1"), False, True))
        sb.AppendLine(",goirai_kokyaku_adr2 = " & SqlHelper.GetSqlCharForString(dr("goirai_kokyaku_adr2"), False, True))
        sb.AppendLine(",goirai_kokyaku_adr3 = " & SqlHelper.GetSqlCharForString(dr("goirai_kokyaku_adr3"), False, True))
        sb.AppendLine(",goirai_kokyaku1_nm = " & SqlHelper.GetSqlCharForString(dr("goirai_kokyaku1_nm"), False, True))
        sb.AppendLine(",goirai_kokyaku2_nm = " & SqlHelper.GetSqlCharForString(dr("goirai_kokyaku2_nm"), False, True))
        sb.AppendLine(",goirai_kokyakukana1_kn = " & SqlHelper.GetSqlCharForString(dr("goirai_kokyakukana1_kn"), False, True))
        sb.AppendLine(",goirai_kokyakukana2_kn = " & SqlHelper.GetSqlCharForString(dr("goirai_kokyakukana2_kn"), False, True))
        sb.AppendLine(",goirai_keisho_kbn = " & SqlHelper.GetSqlCharForString(dr("goirai_keisho_kbn"), False, True))
        sb.AppendLine(",goirai_kokyaku_tel = " & SqlHelper.GetSqlCharForString(dr("goirai_kokyaku_tel"), False, True))
        sb.AppendLine(",goirai_mail1_adr = " & SqlHelper.GetSqlCharForString(dr("goirai_mail1_adr"), False, True))
        sb.AppendLine(",goirai_mail1_sbt = " & SqlHelper.GetSqlCharForString(dr("goirai_mail1_sbt"), False, True))
        sb.AppendLine(",goirai_mail2_adr = " & SqlHelper.GetSqlCharForString(dr("goirai_mail2_adr"), False, True))
        sb.AppendLine(",goirai_mail2_sbt = " & SqlHelper.GetSqlCharForString(dr("goirai_mail2_sbt"), False, True))
        sb.AppendLine(",goirai_niokurishiji_kbn = " & SqlHelper.GetSqlCharForString(dr("goirai_niokurishiji_kbn"), False, True))
        sb.AppendLine(",goirai_todokemail_kbn = " & SqlHelper.GetSqlCharForString(dr("goirai_todokemail_kbn"), False, True))
        sb.AppendLine(",goirai_todokehagaki_kbn = " & SqlHelper.GetSqlCharForString(dr("goirai_todokehagaki_kbn"), False, True))
        sb.AppendLine(",goirai_kokyaku_jis = " & SqlHelper.GetSqlCharForString(dr("goirai_kokyaku_jis"), False, True))
        sb.AppendLine(",goirai_customerbar_cd = " & SqlHelper.GetSqlCharForString(dr("goirai_customerbar_cd"), False, True))
        ' The last SET item carries no trailing comma, and every item after the first begins with
        ' one, so a new column must be added with its own leading comma.
        sb.AppendLine(",goirai_mailriyo_kbn = " & SqlHelper.GetSqlCharForString(dr("goirai_mailriyo_kbn"), False, True))
        ' The constant condition lets each real key condition below start uniformly with AND, so
        ' conditions can be added or removed without special-casing the first one.
        sb.AppendLine("WHERE 1 = 1")
        ' The member and login-group keys are taken from SystemContext rather than from dr, so
        ' only records of the current context can be changed, whatever values the row holds for
        ' those columns. The WHERE values use the single-argument form of the helper, unlike the
        ' SET values.
        sb.AppendLine(" AND com_member_id = " & SqlHelper.GetSqlCharForString(SystemContext.ComMemberID))
        ' com_pc_id, by contrast, comes from the row, so the caller chooses which PC's record is
        ' targeted.
        sb.AppendLine(" AND com_pc_id = " & SqlHelper.GetSqlCharForString(dr("com_pc_id")))
        sb.AppendLine(" AND login_group_id = " & SqlHelper.GetSqlCharForString(SystemContext.LoginGroupID))
        ' This line and the two below have no leading space, but the line break written by the
        ' previous AppendLine already separates them from the preceding text.
        sb.AppendLine("AND kanri_no = " & SqlHelper.GetSqlCharForString(dr("kanri_no")))
        ' The key columns are absent from the SET list, so the record's identity never changes.
        ' For example, a row with kanri_no A1, meisai_no 3 and meisai_eda_no 0 updates only the
        ' record holding those three values plus the context and PC keys.
        sb.AppendLine("AND meisai_no = " & SqlHelper.GetSqlCharForNumber(dr("meisai_no")))
        sb.AppendLine("AND meisai_eda_no = " & SqlHelper.GetSqlCharForNumber(dr("meisai_eda_no")))

        Try
            ' The statement is complete text with all values already embedded, and no parameters
            ' are bound afterwards.
            query = dAccess.CreatePreparedQuery(sb.ToString())
            ' The affected-row count is not inspected, so a key that matches no record still leads
            ' to True.
            query.ExecuteNoQuery()
            retFlg = True
        Catch ex As System.Exception
            ' The caught exception is passed straight to the caller, which therefore sees failures
            ' as exceptions rather than as a False result.
            Throw ex
        Finally
            ' Guards against the case where CreatePreparedQuery failed and query was never
            ' assigned.
            If query IsNot Nothing Then
                ' Runs on both success and failure, so the prepared query is released before the
                ' exception or result leaves the method.
                query.Dispose()
            End If
        End Try

        ' Reached only on success, so the value is True whenever the method returns normally.
        Return retFlg

    End Function

End Class
