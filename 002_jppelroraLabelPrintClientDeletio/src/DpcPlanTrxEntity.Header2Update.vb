' Rewrites one existing record of table T070DpcPlnTrxHer_2 from the values in the first row of a
' DataTable. UpdateData2 builds a single UPDATE statement as text, turning each column value into
' an SQL literal through the SqlHelper functions. It locates the record by member and login group
' from SystemContext, plus the PC id, management number, line number and line branch number taken
' from the row. The statement runs through a PreparedQuery obtained from the caller's DataAccess,
' and that query is disposed whether or not execution succeeds.
Imports jp.pelrora.LabelPrintClient.Deletion
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Entity
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Utility
Imports Byd.Connection
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Configuration

Namespace Global.jp.pelrora.LabelPrintClient.Deletion
''' <summary>
''' データ更新用クラス
''' </summary>
''' <remarks></remarks>
Partial Public Class DpcPlanTrxEntity
    Inherits DpcPlanTrxHeader

#Region "V1.07 ●ID(27)荷物一覧用管理テーブル追加対応 start"
    ''' <summary>
    ''' Takes the open DataAccess and a DataTable whose first row carries every column named below.
    ''' The method either returns True or throws, because the failure path rethrows instead of
    ''' leaving result at False.
    ''' </summary>
    Public Function UpdateData2(ByVal dAccess As DataAccess, ByVal dt As DataTable) As Boolean

        Dim sql As New System.Text.StringBuilder
        ' Starts as Nothing so the Finally block can tell whether CreatePreparedQuery ever
        ' produced a query that needs disposing.
        Dim updateQuery As PreparedQuery = Nothing
        ' Becomes True only after ExecuteNoQuery returns without an exception.
        Dim result As Boolean = False

        ' Only row 0 is read, so a table with three rows updates just the record for its first row
        ' and ignores the other two. An empty table makes this indexer throw before any SQL is
        ' built.
        Dim updRow As DataRow = dt.Rows(0)

        ' 文字編集を自動で行ってくれるSqlHelperクラスのGetSqlCharForString、GetSqlCharForData、GetSqlCharForNumber関数を使用してください。
        sql.AppendLine("UPDATE T070DpcPlnTrxHer_2 ")
        ' Every SET item below reads a column by name from updRow, so a DataTable missing any of
        ' these columns throws at that line instead of producing a partial statement.
        sql.AppendLine("SET ")
        ' Text and code columns all go through GetSqlCharForString with the same False, True
        ' arguments, so any new text column should use the same call to keep the formatting
        ' consistent.
        sql.AppendLine("syuka_iraisaki_tensho_cd = " & SqlHelper.GetSqlCharForString(updRow("syuka_iraisaki_tensho_cd"), False, True))
        sql.AppendLine(",syuka_kokyaku_zip = " & SqlHelper.GetSqlCharForString(updRow("syuka_kokyaku_zip"), False, True))
        sql.AppendLine(",syuka_kokyaku_adr1 = " & SqlHelper.GetSqlCharForString(updRow("syuka_kokyaku_adr1"), False, True))
        sql.AppendLine(",syuka_kokyaku_adr2 = " & SqlHelper.GetSqlCharForString(updRow("syuka_kokyaku_adr2"), False, True))
        sql.AppendLine(",syuka_kokyaku_adr3 = " & SqlHelper.GetSqlCharForString(updRow("syuka_kokyaku_adr3"), False, True))
        sql.AppendLine(",syuka_kokyaku1_nm = " & SqlHelper.GetSqlCharForString(updRow("syuka_kokyaku1_nm"), False, True))
        sql.AppendLine(",syuka_kokyaku2_nm = " & SqlHelper.GetSqlCharForString(updRow("syuka_kokyaku2_nm"), False, True))
        sql.AppendLine(",syuka_kokyakukana1_kn = " & SqlHelper.GetSqlCharForString(updRow("syuka_kokyakukana1_kn"), False, True))
        sql.AppendLine(",syuka_kokyakukana2_kn = " & SqlHelper.GetSqlCharForString(updRow("syuka_kokyakukana2_kn"), False, True))
        sql.AppendLine(",syuka_keisho_kbn = " & SqlHelper.GetSqlCharForString(updRow("syuka_keisho_kbn"), False, True))
        sql.AppendLine(",syuka_kokyaku_tel = " & SqlHelper.GetSqlCharForString(updRow("syuka_kokyaku_tel"), False, True))
        sql.AppendLine(",syuka_kokyaku_jis = " & SqlHelper.GetSqlCharForString(updRow("syuka_kokyaku_jis"), False, True))

        ' The order, handling-flag, weight, delivery-instruction, remark and destination columns
        ' that follow are all written unconditionally. A value left unchanged in the row is
        ' therefore written back as it is, not skipped.
        sql.AppendLine(",jyuchu_no = " & SqlHelper.GetSqlCharForString(updRow("jyuchu_no"), False, True))
        sql.AppendLine(",waremono_kbn = " & SqlHelper.GetSqlCharForString(updRow("waremono_kbn"), False, True))
        sql.AppendLine(",namamono_kbn = " & SqlHelper.GetSqlCharForString(updRow("namamono_kbn"), False, True))
        sql.AppendLine(",binrui_kbn = " & SqlHelper.GetSqlCharForString(updRow("binrui_kbn"), False, True))
        sql.AppendLine(",sakasama_ng_kbn = " & SqlHelper.GetSqlCharForString(updRow("sakasama_ng_kbn"), False, True))
        sql.AppendLine(",shitadumi_ng_kbn = " & SqlHelper.GetSqlCharForString(updRow("shitadumi_ng_kbn"), False, True))
        sql.AppendLine(",size_kbn = " & SqlHelper.GetSqlCharForString(updRow("size_kbn"), False, True))
        ' Weight, amount and count columns (shohin_jyuryo_amn, shikii_jyuryo, nimotsu_amn,
        ' songaiyosyo_amn, sou_kosu, yuso_kosu) use GetSqlCharForNumber rather than the string
        ' helper. A column moved between the two groups would need its helper changed to match.
        sql.AppendLine(",shohin_jyuryo_amn = " & SqlHelper.GetSqlCharForNumber(updRow("shohin_jyuryo_amn")))
        sql.AppendLine(",shikii_jyuryo = " & SqlHelper.GetSqlCharForNumber(updRow("shikii_jyuryo")))
        sql.AppendLine(",over_25kg_kbn = " & SqlHelper.GetSqlCharForString(updRow("over_25kg_kbn"), False, True))
        sql.AppendLine(",nimotsu_amn = " & SqlHelper.GetSqlCharForNumber(updRow("nimotsu_amn")))
        sql.AppendLine(",songaiyosyo_amn = " & SqlHelper.GetSqlCharForNumber(updRow("songaiyosyo_amn")))
        sql.AppendLine(",haitatsushitei_sbt = " & SqlHelper.GetSqlCharForString(updRow("haitatsushitei_sbt"), False, True))
        sql.AppendLine(",haitatsushitei_ymd = " & SqlHelper.GetSqlCharForString(updRow("haitatsushitei_ymd"), False, True))
        sql.AppendLine(",haitatsushitei_yobi_sbt = " & SqlHelper.GetSqlCharForString(updRow("haitatsushitei_yobi_sbt"), False, True))
        sql.AppendLine(",haitatsushitei_zon_kbn = " & SqlHelper.GetSqlCharForString(updRow("haitatsushitei_zon_kbn"), False, True))
        sql.AppendLine(",sashidashi_kbn = " & SqlHelper.GetSqlCharForString(updRow("sashidashi_kbn"), False, True))
        sql.AppendLine(",yupack_oufukuwari_kbn = " & SqlHelper.GetSqlCharForString(updRow("yupack_oufukuwari_kbn"), False, True))
        sql.AppendLine(",yupack_suryowari_kbn = " & SqlHelper.GetSqlCharForString(updRow("yupack_suryowari_kbn"), False, True))
        sql.AppendLine(",yupack_fukusuwari_kbn = " & SqlHelper.GetSqlCharForString(updRow("yupack_fukusuwari_kbn"), False, True))
        sql.AppendLine(",yupack_doitsuwari_kbn = " & SqlHelper.GetSqlCharForString(updRow("yupack_doitsuwari_kbn"), False, True))
        sql.AppendLine(",yupack_seisakuwari_kbn = " & SqlHelper.GetSqlCharForString(updRow("yupack_seisakuwari_kbn"), False, True))
        sql.AppendLine(",setshohin_cd = " & SqlHelper.GetSqlCharForString(updRow("setshohin_cd"), False, True))
        sql.AppendLine(",setshohin_kbn = " & SqlHelper.GetSqlCharForString(updRow("setshohin_kbn"), False, True))
        sql.AppendLine(",sou_kosu = " & SqlHelper.GetSqlCharForNumber(updRow("sou_kosu")))
        sql.AppendLine(",yuso_kosu = " & SqlHelper.GetSqlCharForNumber(updRow("yuso_kosu")))
        sql.AppendLine(",kiji1_nm = " & SqlHelper.GetSqlCharForString(updRow("kiji1_nm"), False, True))
        sql.AppendLine(",kiji2_nm = " & SqlHelper.GetSqlCharForString(updRow("kiji2_nm"), False, True))
        sql.AppendLine(",free_biko01 = " & SqlHelper.GetSqlCharForString(updRow("free_biko01"), False, True))
        sql.AppendLine(",free_biko02 = " & SqlHelper.GetSqlCharForString(updRow("free_biko02"), False, True))
        sql.AppendLine(",free_biko03 = " & SqlHelper.GetSqlCharForString(updRow("free_biko03"), False, True))
        sql.AppendLine(",free_biko04 = " & SqlHelper.GetSqlCharForString(updRow("free_biko04"), False, True))
        sql.AppendLine(",free_biko05 = " & SqlHelper.GetSqlCharForString(updRow("free_biko05"), False, True))
        sql.AppendLine(",free_biko06 = " & SqlHelper.GetSqlCharForString(updRow("free_biko06"), False, True))
        sql.AppendLine(",free_biko07 = " & SqlHelper.GetSqlCharForString(updRow("free_biko07"), False, True))
        sql.AppendLine(",free_biko08 = " & SqlHelper.GetSqlCharForString(updRow("free_biko08"), False, True))
        sql.AppendLine(",free_biko09 = " & SqlHelper.GetSqlCharForString(updRow("free_biko09"), False, True))
        sql.AppendLine(",free_biko10 = " & SqlHelper.GetSqlCharForString(updRow("free_biko10"), False, True))
        sql.AppendLine(",kukoriyo_kbn = " & SqlHelper.GetSqlCharForString(updRow("kukoriyo_kbn"), False, True))
        sql.AppendLine(",kokusya_nm = " & SqlHelper.GetSqlCharForString(updRow("kokusya_nm"), False, True))
        sql.AppendLine(",riyobin_nm = " & SqlHelper.GetSqlCharForString(updRow("riyobin_nm"), False, True))
        sql.AppendLine(",leisure_kbn = " & SqlHelper.GetSqlCharForString(updRow("leisure_kbn"), False, True))
        sql.AppendLine(",play_ymd = " & SqlHelper.GetSqlCharForString(updRow("play_ymd"), False, True))
        sql.AppendLine(",play_hh = " & SqlHelper.GetSqlCharForString(updRow("play_hh"), False, True))
        sql.AppendLine(",club_honsu = " & SqlHelper.GetSqlCharForString(updRow("club_honsu"), False, True))
        sql.AppendLine(",fukurosyuka_ymd = " & SqlHelper.GetSqlCharForString(updRow("fukurosyuka_ymd"), False, True))
        sql.AppendLine(",okurijyo_place_kbn = " & SqlHelper.GetSqlCharForString(updRow("okurijyo_place_kbn"), False, True))
        sql.AppendLine(",saki_com_member_id = " & SqlHelper.GetSqlCharForString(updRow("saki_com_member_id"), False, True))
        sql.AppendLine(",saki_com_pc_id = " & SqlHelper.GetSqlCharForString(updRow("saki_com_pc_id"), False, True))
        sql.AppendLine(",saki_login_group_id = " & SqlHelper.GetSqlCharForString(updRow("saki_login_group_id"), False, True))
        sql.AppendLine(",saki_login_user_id = " & SqlHelper.GetSqlCharForString(updRow("saki_login_user_id"), False, True))
        sql.AppendLine(",saki_login_group_nm = " & SqlHelper.GetSqlCharForString(updRow("saki_login_group_nm"), False, True))
        sql.AppendLine(",saki_login_user_nm = " & SqlHelper.GetSqlCharForString(updRow("saki_login_user_nm"), False, True))
        sql.AppendLine(",saki_zip = " & SqlHelper.GetSqlCharForString(updRow("saki_zip"), False, True))
        sql.AppendLine(",saki_tel = " & SqlHelper.GetSqlCharForString(updRow("saki_tel"), False, True))
        sql.AppendLine(",saki_jis = " & SqlHelper.GetSqlCharForString(updRow("saki_jis"), False, True))
        sql.AppendLine(",saki_adr_banchi = " & SqlHelper.GetSqlCharForString(updRow("saki_adr_banchi"), False, True))
        sql.AppendLine(",saki_adr_gou = " & SqlHelper.GetSqlCharForString(updRow("saki_adr_gou"), False, True))
        sql.AppendLine(",saki_adr_biru = " & SqlHelper.GetSqlCharForString(updRow("saki_adr_biru"), False, True))
        sql.AppendLine(",saki_okuri_inf_kbn = " & SqlHelper.GetSqlCharForString(updRow("saki_okuri_inf_kbn"), False, True))
        sql.AppendLine(",saki_okuri_inf_mail_adr = " & SqlHelper.GetSqlCharForString(updRow("saki_okuri_inf_mail_adr"), False, True))
        ' The constant true condition lets each key condition below begin with AND, so conditions
        ' can be added or removed without special-casing the first one.
        sql.AppendLine("WHERE 1 = 1")

        ' The member id and login group id come from SystemContext, not from the row. Whatever
        ' com_member_id or login_group_id the DataTable holds, only records of the current
        ' context's member and group can match.
        sql.AppendLine(" AND com_member_id = " & SqlHelper.GetSqlCharForString(SystemContext.ComMemberID))
        ' Unlike the member and group, the PC id is taken from the row, so the caller must supply
        ' the com_pc_id of the record being updated.
        sql.AppendLine(" AND com_pc_id = " & SqlHelper.GetSqlCharForString(updRow("com_pc_id")))
        sql.AppendLine(" AND login_group_id = " & SqlHelper.GetSqlCharForString(SystemContext.LoginGroupID))
        ' AppendLine ends each piece with a line break, which keeps these conditions separated
        ' from the previous line even without a leading space.
        sql.AppendLine("AND kanri_no = " & SqlHelper.GetSqlCharForString(updRow("kanri_no")))
        ' meisai_no and meisai_eda_no are part of the key and are formatted as numbers, while
        ' kanri_no is formatted as a string.
        sql.AppendLine("AND meisai_no = " & SqlHelper.GetSqlCharForNumber(updRow("meisai_no")))
        sql.AppendLine("AND meisai_eda_no = " & SqlHelper.GetSqlCharForNumber(updRow("meisai_eda_no")))

        Try
            ' The statement text is complete at this point. The PreparedQuery is created and
            ' executed in one step, with no parameters bound.
            updateQuery = dAccess.CreatePreparedQuery(sql.ToString)
            updateQuery.ExecuteNoQuery()
            ' The count of affected rows is not examined, so a key that matches no record still
            ' returns True.
            result = True
        Catch ex As Exception
            ' Any exception from creating or executing the query goes back to the caller, and the
            ' Finally block still runs first.
            Throw ex
        Finally
            ' The query may still be Nothing if CreatePreparedQuery itself threw, so Dispose is
            ' called only on a query that was actually created.
            If Not updateQuery Is Nothing Then
                updateQuery.Dispose()
            End If
        End Try

        ' Reached only when no exception was thrown, so the value returned here is True.
        Return result
    End Function
#End Region

End Class
End Namespace
