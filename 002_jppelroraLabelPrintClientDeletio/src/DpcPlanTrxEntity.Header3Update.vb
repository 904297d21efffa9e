' Writes one DataTable row back to the T070DpcPlnTrxHer_3 table and builds a user pick list for
' the current login group. UpdateData3 reads each column value from the first row of the table it
' is given. It joins them into one UPDATE statement and runs it through the caller's DataAccess.
' GetUserDropDownItems reads T070UsrLinMst through DataAccess.GetInstance() and turns the rows
' into DropDownItems. Both methods filter by SystemContext.LoginGroupID, and both dispose their
' PreparedQuery in Finally whether or not the query succeeds.
Imports C1.Win.C1FlexGrid
Imports Byd.Connection
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Utility
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Configuration
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Controls

Partial Public Class DpcPlanTrxEntity
    Inherits jp.pelrora.LabelPrintClient.Z01I01V01.Entity.DpcPlanTrxHeader

#Region "メソッド"

    ''' <summary>
    ''' データを更新する処理
    ''' </summary>
    ''' <param name="dAccess"></param>
    ''' <param name="dt"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function UpdateData3(ByVal dAccess As DataAccess, ByVal dt As DataTable) As Boolean

        ' The statement is built as plain text, with each value turned into SQL text by SqlHelper
        ' and joined in. The DataTable must therefore have a column for every name read below, or
        ' dr.Item throws before any SQL runs.
        Dim stb As New Text.StringBuilder()
        Dim preQuery As PreparedQuery = Nothing
        Dim dr As DataRow
        Dim result As Boolean = False

        ' Only the first row is used and any further rows are ignored. An empty table makes
        ' Rows(0) throw, so nothing is sent to the database.
        dr = dt.Rows(0)

        stb.AppendLine("UPDATE T070DpcPlnTrxHer_3 ")
        stb.AppendLine("SET ")
        ' Code, flag and date columns go through GetSqlCharForString with the arguments False,
        ' True. Amounts, counts and weights go through GetSqlCharForNumber. A new column should
        ' use the helper that matches its type, in the same way.
        stb.AppendLine("shiten_renkei_kbn = " & SqlHelper.GetSqlCharForString(dr.Item("shiten_renkei_kbn"), False, True))
        stb.AppendLine(",daibiki_shinadai_kingaku = " & SqlHelper.GetSqlCharForNumber(dr.Item("daibiki_shinadai_kingaku")))
        stb.AppendLine(",daibiki_shinashohizei_kingaku = " & SqlHelper.GetSqlCharForNumber(dr.Item("daibiki_shinashohizei_kingaku")))
        stb.AppendLine(",daibiki_shinakazei_kingaku = " & SqlHelper.GetSqlCharForNumber(dr.Item("daibiki_shinakazei_kingaku")))
        stb.AppendLine(",daibiki_shinainshizei_kingaku = " & SqlHelper.GetSqlCharForNumber(dr.Item("daibiki_shinainshizei_kingaku")))
        stb.AppendLine(",daibiki_shinasokin_amn = " & SqlHelper.GetSqlCharForNumber(dr.Item("daibiki_shinasokin_amn")))
        stb.AppendLine(",daibiki_shinasokin_kingaku = " & SqlHelper.GetSqlCharForNumber(dr.Item("daibiki_shinasokin_kingaku")))
        stb.AppendLine(",daibiki_sokin_kbn = " & SqlHelper.GetSqlCharForString(dr.Item("daibiki_sokin_kbn"), False, True))
        stb.AppendLine(",unchin_amn = " & SqlHelper.GetSqlCharForNumber(dr.Item("unchin_amn")))
        stb.AppendLine(",fukurounchin_amn = " & SqlHelper.GetSqlCharForNumber(dr.Item("fukurounchin_amn")))
        stb.AppendLine(",kihonryokin_amn = " & SqlHelper.GetSqlCharForNumber(dr.Item("kihonryokin_amn")))
        stb.AppendLine(",warimashi_amn = " & SqlHelper.GetSqlCharForNumber(dr.Item("warimashi_amn")))
        stb.AppendLine(",sokutatsushitei_amn = " & SqlHelper.GetSqlCharForNumber(dr.Item("sokutatsushitei_amn")))
        stb.AppendLine(",horei_amn = " & SqlHelper.GetSqlCharForNumber(dr.Item("horei_amn")))
        stb.AppendLine(",waribiki_amn = " & SqlHelper.GetSqlCharForNumber(dr.Item("waribiki_amn")))
        stb.AppendLine(",yuubinsyokei_amn = " & SqlHelper.GetSqlCharForNumber(dr.Item("yuubinsyokei_amn")))
        stb.AppendLine(",kakitome_amn = " & SqlHelper.GetSqlCharForNumber(dr.Item("kakitome_amn")))
        stb.AppendLine(",shizai_amn = " & SqlHelper.GetSqlCharForNumber(dr.Item("shizai_amn")))
        stb.AppendLine(",daibiki_hikikae_amn = " & SqlHelper.GetSqlCharForNumber(dr.Item("daibiki_hikikae_amn")))
        stb.AppendLine(",chosei_amn = " & SqlHelper.GetSqlCharForNumber(dr.Item("chosei_amn")))
        stb.AppendLine(",sonota_amn = " & SqlHelper.GetSqlCharForNumber(dr.Item("sonota_amn")))
        stb.AppendLine(",unchinshohizei_amn = " & SqlHelper.GetSqlCharForNumber(dr.Item("unchinshohizei_amn")))
        stb.AppendLine(",ryosyu_amn = " & SqlHelper.GetSqlCharForNumber(dr.Item("ryosyu_amn")))
        stb.AppendLine(",tomeoki_kikan = " & SqlHelper.GetSqlCharForNumber(dr.Item("tomeoki_kikan")))
        stb.AppendLine(",zip_error_kbn = " & SqlHelper.GetSqlCharForString(dr.Item("zip_error_kbn"), False, True))
        stb.AppendLine(",comgyoshu_kbn = " & SqlHelper.GetSqlCharForString(dr.Item("comgyoshu_kbn"), False, True))
        stb.AppendLine(",kamotsushohin_cd = " & SqlHelper.GetSqlCharForString(dr.Item("kamotsushohin_cd"), False, True))
        stb.AppendLine(",tokushuyuso_kbn = " & SqlHelper.GetSqlCharForString(dr.Item("tokushuyuso_kbn"), False, True))
        stb.AppendLine(",shiwake_no = " & SqlHelper.GetSqlCharForString(dr.Item("shiwake_no"), False, True))
        stb.AppendLine(",haiten_cd = " & SqlHelper.GetSqlCharForString(dr.Item("haiten_cd"), False, True))
        stb.AppendLine(",chakuunchin_cd = " & SqlHelper.GetSqlCharForString(dr.Item("chakuunchin_cd"), False, True))
        stb.AppendLine(",shiharai_kbn = " & SqlHelper.GetSqlCharForString(dr.Item("shiharai_kbn"), False, True))
        stb.AppendLine(",tokuryokin_sbt = " & SqlHelper.GetSqlCharForString(dr.Item("tokuryokin_sbt"), False, True))
        stb.AppendLine(",ryokin_taikei_kbn = " & SqlHelper.GetSqlCharForString(dr.Item("ryokin_taikei_kbn"), False, True))
        stb.AppendLine(",ryokin_sizeorjyuryo = " & SqlHelper.GetSqlCharForNumber(dr.Item("ryokin_sizeorjyuryo")))
        stb.AppendLine(",ryokin_calc_kbn = " & SqlHelper.GetSqlCharForString(dr.Item("ryokin_calc_kbn"), False, True))
        stb.AppendLine(",ryokin_calc_error_kbn = " & SqlHelper.GetSqlCharForString(dr.Item("ryokin_calc_error_kbn"), False, True))
        stb.AppendLine(",shohizei_bear_kbn = " & SqlHelper.GetSqlCharForString(dr.Item("shohizei_bear_kbn"), False, True))
        stb.AppendLine(",shohizei_calc_kbn = " & SqlHelper.GetSqlCharForString(dr.Item("shohizei_calc_kbn"), False, True))
        stb.AppendLine(",hikikaekin_calc_sbt = " & SqlHelper.GetSqlCharForString(dr.Item("hikikaekin_calc_sbt"), False, True))
        stb.AppendLine(",sashidashi_zip = " & SqlHelper.GetSqlCharForString(dr.Item("sashidashi_zip"), False, True))
        stb.AppendLine(",sashidashi_ken_jis = " & SqlHelper.GetSqlCharForString(dr.Item("sashidashi_ken_jis"), False, True))
        stb.AppendLine(",sashidashi_shiku_jis = " & SqlHelper.GetSqlCharForString(dr.Item("sashidashi_shiku_jis"), False, True))
        stb.AppendLine(",chitai_kbn = " & SqlHelper.GetSqlCharForString(dr.Item("chitai_kbn"), False, True))
        stb.AppendLine(",kofu_sbt = " & SqlHelper.GetSqlCharForString(dr.Item("kofu_sbt"), False, True))
        stb.AppendLine(",kanyusya_nm = " & SqlHelper.GetSqlCharForString(dr.Item("kanyusya_nm"), False, True))
        stb.AppendLine(",furikae_account = " & SqlHelper.GetSqlCharForString(dr.Item("furikae_account"), False, True))
        stb.AppendLine(",sogo_account = " & SqlHelper.GetSqlCharForString(dr.Item("sogo_account"), False, True))
        stb.AppendLine(",matome_sokin_amn = " & SqlHelper.GetSqlCharForNumber(dr.Item("matome_sokin_amn")))
        stb.AppendLine(",matome_sokin_kingaku = " & SqlHelper.GetSqlCharForNumber(dr.Item("matome_sokin_kingaku")))
        stb.AppendLine(",matome_kakikomi_ymd = " & SqlHelper.GetSqlCharForString(dr.Item("matome_kakikomi_ymd"), False, True))
        stb.AppendLine(",matome_nyukin_ymd = " & SqlHelper.GetSqlCharForString(dr.Item("matome_nyukin_ymd"), False, True))
        stb.AppendLine(",matome_keiri_ymd = " & SqlHelper.GetSqlCharForString(dr.Item("matome_keiri_ymd"), False, True))
        stb.AppendLine(",matome_kessai_sbt = " & SqlHelper.GetSqlCharForString(dr.Item("matome_kessai_sbt"), False, True))
        stb.AppendLine(",torikomi_ymd = " & SqlHelper.GetSqlCharForString(dr.Item("torikomi_ymd"), False, True))
        stb.AppendLine(",saki_renkeijushin_ymd = " & SqlHelper.GetSqlCharForString(dr.Item("saki_renkeijushin_ymd"), False, True))
        stb.AppendLine(",syuyaku_ymd = " & SqlHelper.GetSqlCharForString(dr.Item("syuyaku_ymd"), False, True))
        stb.AppendLine(",saki_renkeisoshin_ymd = " & SqlHelper.GetSqlCharForString(dr.Item("saki_renkeisoshin_ymd"), False, True))
        stb.AppendLine(",okuriprint_ymd = " & SqlHelper.GetSqlCharForString(dr.Item("okuriprint_ymd"), False, True))
        stb.AppendLine(",hikaeprint_ymd = " & SqlHelper.GetSqlCharForString(dr.Item("hikaeprint_ymd"), False, True))
        stb.AppendLine(",yoyakumake_ymd = " & SqlHelper.GetSqlCharForString(dr.Item("yoyakumake_ymd"), False, True))
        stb.AppendLine(",khikiukemake_ymd = " & SqlHelper.GetSqlCharForString(dr.Item("khikiukemake_ymd"), False, True))
        stb.AppendLine(",unchincalc_ymd = " & SqlHelper.GetSqlCharForString(dr.Item("unchincalc_ymd"), False, True))
        stb.AppendLine(",todoke_mailmake_ymd = " & SqlHelper.GetSqlCharForString(dr.Item("todoke_mailmake_ymd"), False, True))
        stb.AppendLine(",goirai_mailsoshin_ymd = " & SqlHelper.GetSqlCharForString(dr.Item("goirai_mailsoshin_ymd"), False, True))
        stb.AppendLine(",sashidashiprint_ymd = " & SqlHelper.GetSqlCharForString(dr.Item("sashidashiprint_ymd"), False, True))
        stb.AppendLine(",juryosyoprint_ymd = " & SqlHelper.GetSqlCharForString(dr.Item("juryosyoprint_ymd"), False, True))
        stb.AppendLine(",oguchifdmake_ymd = " & SqlHelper.GetSqlCharForString(dr.Item("oguchifdmake_ymd"), False, True))
        stb.AppendLine(",okuripreprint_ymd = " & SqlHelper.GetSqlCharForString(dr.Item("okuripreprint_ymd"), False, True))
        stb.AppendLine(",khikiuke_sagyo_ymd = " & SqlHelper.GetSqlCharForString(dr.Item("khikiuke_sagyo_ymd"), False, True))
        stb.AppendLine(",haikan_sagyo_ymd = " & SqlHelper.GetSqlCharForString(dr.Item("haikan_sagyo_ymd"), False, True))
        stb.AppendLine(",jiko_sagyo_ymd = " & SqlHelper.GetSqlCharForString(dr.Item("jiko_sagyo_ymd"), False, True))
        stb.AppendLine(",daibikisokin_sagyo_ymd = " & SqlHelper.GetSqlCharForString(dr.Item("daibikisokin_sagyo_ymd"), False, True))
        stb.AppendLine(",hai_statussyuyaku_cd = " & SqlHelper.GetSqlCharForString(dr.Item("hai_statussyuyaku_cd"), False, True))
        stb.AppendLine(",hai_statusmeisai_cd = " & SqlHelper.GetSqlCharForString(dr.Item("hai_statusmeisai_cd"), False, True))
        stb.AppendLine(",syukkamotosaki_kbn = " & SqlHelper.GetSqlCharForString(dr.Item("syukkamotosaki_kbn"), False, True))
        stb.AppendLine(",input_kbn = " & SqlHelper.GetSqlCharForString(dr.Item("input_kbn"), False, True))
        stb.AppendLine(",input_hojo_kbn = " & SqlHelper.GetSqlCharForString(dr.Item("input_hojo_kbn"), False, True))
        stb.AppendLine(",unchin_siyo_kbn = " & SqlHelper.GetSqlCharForString(dr.Item("unchin_siyo_kbn"), False, True))
        stb.AppendLine(",yumail_spsiyo_kbn = " & SqlHelper.GetSqlCharForString(dr.Item("yumail_spsiyo_kbn"), False, True))
        stb.AppendLine(",trans_sokosu_suryo = " & SqlHelper.GetSqlCharForNumber(dr.Item("trans_sokosu_suryo")))
        stb.AppendLine(",trans_fukusuko_suryo = " & SqlHelper.GetSqlCharForNumber(dr.Item("trans_fukusuko_suryo")))
        stb.AppendLine(",trans_daibiki_shinadai_kingaku = " & SqlHelper.GetSqlCharForNumber(dr.Item("trans_daibiki_shinadai_kingaku")))
        stb.AppendLine(",trans_daibiki_shinashohizei_kingaku = " & SqlHelper.GetSqlCharForNumber(dr.Item("trans_daibiki_shinashohizei_kingaku")))
        stb.AppendLine(",trans_kamotsu_amn = " & SqlHelper.GetSqlCharForNumber(dr.Item("trans_kamotsu_amn")))
        stb.AppendLine(",trans_shohin_jyuryo = " & SqlHelper.GetSqlCharForNumber(dr.Item("trans_shohin_jyuryo")))
        stb.AppendLine(",trans_shikii_jyuryo = " & SqlHelper.GetSqlCharForNumber(dr.Item("trans_shikii_jyuryo")))
        stb.AppendLine(",trans_songaiyosyo_amn = " & SqlHelper.GetSqlCharForNumber(dr.Item("trans_songaiyosyo_amn")))
        ' del_kbn is copied from the row like every other field, so this update can also change
        ' that flag.
        stb.AppendLine(",del_kbn = " & SqlHelper.GetSqlCharForString(dr.Item("del_kbn"), False, True))
        '更新日時
        stb.AppendLine(",koshin_ymd = " & SqlHelper.ConvertSqlDate)

        'WHERE条件
        stb.AppendLine("WHERE 1 = 1")
        ' The member and login group keys come from SystemContext rather than the row, so a row
        ' for another member or group matches nothing. The pc id, kanri_no, meisai_no and
        ' meisai_eda_no keys are the row's own values.
        stb.AppendLine(" AND com_member_id = " & SqlHelper.GetSqlCharForString(SystemContext.ComMemberID))
        stb.AppendLine(" AND com_pc_id = " & SqlHelper.GetSqlCharForString(dr.Item("com_pc_id")))
        stb.AppendLine(" AND login_group_id = " & SqlHelper.GetSqlCharForString(SystemContext.LoginGroupID))
        stb.AppendLine("AND kanri_no = " & SqlHelper.GetSqlCharForString(dr.Item("kanri_no")))
        stb.AppendLine("AND meisai_no = " & SqlHelper.GetSqlCharForNumber(dr.Item("meisai_no")))
        stb.AppendLine("AND meisai_eda_no = " & SqlHelper.GetSqlCharForNumber(dr.Item("meisai_eda_no")))

        Try
            ' This runs on the DataAccess passed in by the caller, not on the instance from
            ' DataAccess.GetInstance() that GetUserDropDownItems uses.
            preQuery = dAccess.CreatePreparedQuery(stb.ToString())

            preQuery.ExecuteNoQuery()

            ' This line is reached only when ExecuteNoQuery returns without throwing. The number
            ' of affected rows is not checked, so a WHERE clause that matches no row still ends
            ' here.
            result = True

        Catch ex As Exception
            Throw ex
        Finally
            ' preQuery is still Nothing if CreatePreparedQuery itself fails, which is why it is
            ' checked before Dispose.
            If preQuery IsNot Nothing Then
                preQuery.Dispose()
            End If
        End Try

        ' Any failure is rethrown before this line, so callers get either True or an exception and
        ' never False.
        Return result

    End Function

    ''' <summary>
    ''' ユーザIDリストのドロップダウンリストを取得する
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function GetUserDropDownItems() As DropDownItems

        Dim stb As New Text.StringBuilder()
        Dim preQuery As PreparedQuery = Nothing
        ' The table starts empty and is filled by preQuery.Fill. Its rows come back in no set
        ' order, because the query has no ORDER BY.
        Dim dt As New DataTable
        Dim items As New DropDownItems()

        ' DISTINCT applies to the id and name pair together, so one id stored with two different
        ' names still gives two rows.
        stb.AppendLine("SELECT DISTINCT login_user_id,login_user_name")
        stb.AppendLine("FROM T070UsrLinMst")
        ' Only rows whose del_kbn is '0' are listed, and only those for the current login group.
        stb.AppendLine("WHERE del_kbn = '0'")
        stb.AppendLine("AND login_group_id = " & SqlHelper.GetSqlCharForString(SystemContext.LoginGroupID))

        Try

            ' This method takes no DataAccess argument and runs on the instance returned by
            ' DataAccess.GetInstance().
            preQuery = DataAccess.GetInstance().CreatePreparedQuery(stb.ToString())

            preQuery.Fill(dt)

            '１行目先頭ブランク行を作る
            items.Add(String.Empty, String.Empty)

            ' Each id and name is trimmed before it is added. For example, two matching users give
            ' three entries: the blank entry first, then the two users in the order Fill returned
            ' them.
            For Each row As DataRow In dt.Rows
                '情報セット
                items.Add(row.Item("login_user_id").ToString().Trim(), row.Item("login_user_name").ToString().Trim())
            Next

            ' Returning from inside Try still runs Finally, so the query is disposed before the
            ' caller gets the list. When no user matches, the list holds only the blank entry.
            Return items

        Catch ex As Exception
            ' Errors from the query or from DropDownItems.Add reach the caller, and no partial
            ' list is returned.
            Throw ex
        Finally
            If preQuery IsNot Nothing Then
                preQuery.Dispose()
            End If
        End Try
    End Function

#End Region

End Class
