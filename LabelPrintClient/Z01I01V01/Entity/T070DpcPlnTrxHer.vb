Imports jp.pelrora.LabelPrintClient.Z01I01V01.Configuration
Namespace Z01I01V01.Entity

    ''' <summary>
    ''' 発送予定データ (ヘッダ T070DpcPlnTrxHer_1/_2/_3)
    ''' </summary>
    Public Class T070DpcPlnTrxHer

        ''' <summary>発送予定データ 1件のヘッダ項目</summary>
        Public Structure HeadRow
            ''' <summary>
            ''' Field names must equal the header column names, since CreateTransactionStructure and
            ''' InsertFields pair fields and columns by name through reflection; a field with no
            ''' column is left empty on read and skipped on insert. All fields are strings whatever
            ''' the column type, and the first seven are the key shared by the three header tables.
            ''' </summary>
            Public com_member_id, com_pc_id, login_group_id, login_user_id, kanri_no, meisai_no, meisai_eda_no, syuyaku_kanri_no As String
            Public moto_commember_id, moto_pc_id, moto_login_group_id, moto_login_user_id, moto_login_group_nm, moto_login_user_nm As String
            Public moto_zip, moto_tel, moto_jis, moto_adr_banchi, moto_adr_gou, moto_adr_biru, template_no, todoke_group_cd As String
            Public todoke_group_bat_no, syori_no, okyakusama_kanri_no, tsuiseki_no, daihyo_tsuiseki_no, uketsuke_ymd, haisoyoteidd_ymd As String
            Public haisoyoteitime_kbn, hassou_ymd, syukka_kigen_ymd, tochaku_kigen_ymd, yubin_sbt, horei_sbt, motochaku_sbt As String
            Public daibiki_sbt, kakitome_security_sbt, haitatsu_zon_shiteiyubin_sbt, print_no, todoke_kokyaku_key_cd, todoke_kokyaku_zip As String
            Public todoke_kokyaku_adr1, todoke_kokyaku_adr2, todoke_kokyaku_adr3, todoke_kokyaku1_nm, todoke_kokyaku2_nm As String
            Public todoke_kokyakukana1_kn, todoke_kokyakukana2_kn, todoke_keisho_kbn, todoke_kokyaku_tel, todoke_mail1_adr As String
            Public todoke_mail1_sbt, todoke_mail2_adr, todoke_mail2_sbt, todoke_kyokudome_kbn, todoke_kyokudome_zip, todoke_kyokudome_shiten_nm As String
            Public todoke_kyokudome_adr, todoke_kyokudomemail_kbn, todoke_haitatsumail_kbn, todoke_saihaitatsumail_kbn, todoke_kokyaku_jis As String
            Public todoke_customerbar_cd, goirai_kokyaku_key_cd, goirai_riyo_doitsu_kbn, goirai_syuka_doitsu_kbn, goirai_kokyaku_zip As String
            Public goirai_kokyaku_adr1, goirai_kokyaku_adr2, goirai_kokyaku_adr3, goirai_kokyaku1_nm, goirai_kokyaku2_nm As String
            Public goirai_kokyakukana1_kn, goirai_kokyakukana2_kn, goirai_keisho_kbn, goirai_kokyaku_tel, goirai_mail1_adr As String
            Public goirai_mail1_sbt, goirai_mail2_adr, goirai_mail2_sbt, goirai_niokurishiji_kbn, goirai_todokemail_kbn, goirai_todokehagaki_kbn As String
            Public goirai_kokyaku_jis, goirai_customerbar_cd, goirai_mailriyo_kbn, syuka_kokyaku_key_cd, syuka_renkei_kbn As String
            Public lin_shop_cop_cd, syuka_iraisaki_tensho_cd, lin_shop_nm, syuka_kokyaku_zip, syuka_kokyaku_adr1, syuka_kokyaku_adr2 As String
            Public syuka_kokyaku_adr3, syuka_kokyaku1_nm, syuka_kokyaku2_nm, syuka_kokyakukana1_kn, syuka_kokyakukana2_kn As String
            Public syuka_keisho_kbn, syuka_kokyaku_tel, syuka_kokyaku_jis, jyuchu_no, waremono_kbn, namamono_kbn, binrui_kbn As String
            Public sakasama_ng_kbn, shitadumi_ng_kbn, size_kbn, shohin_jyuryo_amn, shikii_jyuryo, over_25kg_kbn, nimotsu_amn As String
            Public songaiyosyo_amn, haitatsushitei_sbt, haitatsushitei_ymd, haitatsushitei_yobi_sbt, haitatsushitei_zon_kbn As String
            Public sashidashi_kbn, yupack_oufukuwari_kbn, yupack_suryowari_kbn, yupack_fukusuwari_kbn, yupack_doitsuwari_kbn As String
            Public yupack_seisakuwari_kbn, setshohin_cd, setshohin_kbn, sou_kosu, yuso_kosu, yuso_kosu_eda_no, yuso_kosu_syuyaku_no As String
            Public kiji1_nm, kiji2_nm, free_biko01, free_biko02, free_biko03, free_biko04, free_biko05, free_biko06, free_biko07 As String
            Public free_biko08, free_biko09, free_biko10, kukoriyo_kbn, kuko_delvrydaynumutlmapIds, kuko_delvrydaynumpslnum As String
            Public kuko_delvrydaynumobscod, kokusya_nm, riyobin_nm, leisure_kbn, play_ymd, play_hh, club_honsu, fukurosyuka_ymd As String
            Public okurijyo_place_kbn, saki_com_member_id, saki_com_pc_id, saki_login_group_id, saki_login_user_id, saki_login_group_nm As String
            Public saki_login_user_nm, saki_zip, saki_tel, saki_jis, saki_adr_banchi, saki_adr_gou, saki_adr_biru, saki_okuri_inf_kbn As String
            ''' <summary>
            ''' syuka_kibou_kbn = '1' is what GetSosinData's kind "3" selects, and syuka_ymd is one
            ''' of the columns it returns.
            ''' </summary>
            Public saki_okuri_inf_mail_adr, syuka_kibou_kbn, syuka_ymd, syuka_zon_kbn, shiten_renkei_kbn, daibiki_shinadai_kingaku As String
            Public daibiki_shinashohizei_kingaku, daibiki_shinakazei_kingaku, daibiki_shinainshizei_kingaku, daibiki_shinasokin_amn As String
            Public daibiki_shinasokin_kingaku, daibiki_matome_kbn, hikikaekin_syuyaku_kbn, daibiki_sokin_kbn, unchin_amn As String
            Public fukurounchin_amn, kihonryokin_amn, warimashi_amn, sokutatsushitei_amn, horei_amn, waribiki_amn, yuubinsyokei_amn As String
            Public kakitome_amn, shizai_amn, daibiki_hikikae_amn, chosei_amn, sonota_amn, unchinshohizei_amn, ryosyu_amn As String
            Public tomeoki_kikan, zip_error_kbn, comgyoshu_kbn, kamotsushohin_cd, tokushuyuso_kbn, shiwake_no, haiten_cd As String
            Public jigyoshoshishobako_kbn, chakuunchin_cd, shiharai_kbn, tokuryokin_sbt, ryokin_taikei_kbn, ryokin_sizeorjyuryo As String
            Public ryokin_calc_kbn, ryokin_calc_error_kbn, shohizei_bear_kbn, shohizei_calc_kbn, hikikaekin_calc_sbt, sashidashi_zip As String
            Public sashidashi_ken_jis, sashidashi_shiku_jis, chitai_kbn, kofu_sbt, kanyusya_nm, furikae_account, sogo_account As String
            Public matome_sokin_amn, matome_sokin_kingaku, matome_kakikomi_ymd, matome_nyukin_ymd, matome_keiri_ymd, matome_kessai_sbt As String
            Public torikomi_ymd, saki_renkeijushin_ymd, syuyaku_ymd, saki_renkeisoshin_ymd, okuriprint_ymd, hikaeprint_ymd As String
            ''' <summary>
            ''' yoyakumake_ymd being NULL in _3 is the test GetSosinData uses for kind "0".
            ''' </summary>
            Public yoyakumake_ymd, khikiukemake_ymd, tsuiseki_no_ymd, unchincalc_ymd, todoke_mailmake_ymd, goirai_mailsoshin_ymd As String
            Public sashidashiprint_ymd, juryosyoprint_ymd, juryosyo_id, oguchifdmake_ymd, okuripreprint_ymd, khikiuke_sagyo_ymd As String
            Public haikan_sagyo_ymd, jiko_sagyo_ymd, daibikisokin_sagyo_ymd, hai_statussyuyaku_cd, hai_statusmeisai_cd, syukkamotosaki_kbn As String
            Public input_kbn, input_hojo_kbn, unchin_siyo_kbn, yumail_spsiyo_kbn, trans_sokosu_suryo, trans_fukusuko_suryo As String
            Public trans_daibiki_shinadai_kingaku, trans_daibiki_shinashohizei_kingaku, trans_kamotsu_amn, trans_shohin_jyuryo As String
            ''' <summary>
            ''' del_kbn, toroku_ymd and the koshin_ columns are in KeyColumns, so they are left out
            ''' of the PlnTrxHerPart lists, yet they stay here and InsertFields writes them when a
            ''' table has them; del_kbn '1' is the logical delete set by UpdateDelKbn.
            ''' </summary>
            Public trans_shikii_jyuryo, trans_songaiyosyo_amn, del_kbn, toroku_ymd, koshin_ymd, koshin_login_group_id, koshin_login_user_id As String
            Public yoyaku_shikibetsu_cd, cvs_hanbetsu_cd, cvs_gyosya_cd, cvs_cvs_cd, cvs_cvs_nm, cvs_tenpo_cd, cvs_tenpo_nm As String
            Public cvs_ninsho_no, matome_shinadai_kingaku, matome_shinashohizei_kingaku, matome_shinainshizei_kingaku, matome_shinakazei_kingaku As String
            Public field_yobi01, field_yobi02, field_yobi03, field_yobi04, field_yobi05, field_yobi06, field_yobi07, field_yobi08 As String
            Public field_yobi09, field_yobi10 As String
        End Structure

        ''' <summary>発送予定データ 1件</summary>
        Public Structure T070DpcPlnTrxData
            ''' <summary>
            ''' Head is the only member; CreateTransactionStructure fills it from one joined row.
            ''' </summary>
            Public Head As HeadRow
        End Structure


        ''' <summary>キーと取込で付ける列 (項目の一覧に入れない)</summary>
        Friend Shared ReadOnly KeyColumns As String() = {"com_member_id", "com_pc_id", "login_group_id", "login_user_id", "kanri_no", "meisai_no",
                                                         "meisai_eda_no", "toroku_ymd", "koshin_ymd", "koshin_login_group_id", "koshin_login_user_id",
                                                         "del_kbn", "torikomi_syori_kbn"}

        ''' <summary>表の、キーと取込で付ける列を除いた列名</summary>
        Friend Shared Function ColumnsOf(ByVal table As String) As List(Of String)
            ' WHERE 1 = 0 fetches only the schema; names keep the table's column order, and
            ' KeyColumns.Contains compares exactly, case included, e.g. a table with kanri_no,
            ' print_no and del_kbn yields just print_no.
            Return Fill("SELECT * FROM " & table & " WHERE 1 = 0").Columns.Cast(Of DataColumn)().Select(Function(c) c.ColumnName).
                   Where(Function(c) Not KeyColumns.Contains(c)).ToList()
        End Function

        ''' <summary>
        ''' Each list is read from the database on first access and cached for the life of the
        ''' process, so later schema changes are not seen until restart.
        ''' </summary>
        Private Shared _part1, _part2, _part3 As List(Of String)

        ''' <summary>ヘッダ 1 の項目の列名</summary>
        Public Shared ReadOnly Property PlnTrxHerPart1 As List(Of String)
            Get
                ' The first access runs a schema query on the default DataAccess, so it needs a
                ' working connection even though it returns only names.
                If _part1 Is Nothing Then _part1 = ColumnsOf("T070DpcPlnTrxHer_1")
                Return _part1
            End Get
        End Property

        ''' <summary>ヘッダ 2 の項目の列名</summary>
        Public Shared ReadOnly Property PlnTrxHerPart2 As List(Of String)
            Get
                If _part2 Is Nothing Then _part2 = ColumnsOf("T070DpcPlnTrxHer_2")
                Return _part2
            End Get
        End Property

        ''' <summary>ヘッダ 3 の項目の列名</summary>
        Public Shared ReadOnly Property PlnTrxHerPart3 As List(Of String)
            Get
                If _part3 Is Nothing Then _part3 = ColumnsOf("T070DpcPlnTrxHer_3")
                Return _part3
            End Get
        End Property

        ''' <summary>ヘッダ n の行 (ログイン中の会員・PC。where は "AND ..." の条件で、ヘッダ 1～3 を表名で使える。from は ",表" の追加)。空の primary_key 列つき (出力が行の組のキーを入れる)</summary>
        Private Shared Function GetHer(ByVal n As Integer, ByVal dba As Byd.Connection.DataAccess, ByVal where As String, ByVal from As String) As DataTable
            ' Template for joining {0} to {1} on all seven keys; it is formatted twice below, once
            ' for _2 and once for _3.
            Dim keys As String = " AND {0}.com_member_id = {1}.com_member_id AND {0}.com_pc_id = {1}.com_pc_id AND {0}.login_group_id = {1}.login_group_id" &
                                 " AND {0}.login_user_id = {1}.login_user_id AND {0}.kanri_no = {1}.kanri_no AND {0}.meisai_no = {1}.meisai_no" &
                                 " AND {0}.meisai_eda_no = {1}.meisai_eda_no"
            ' The comma join plus the WHERE keys behaves as an inner join, so a key missing from
            ' any table drops out. from follows the table list and must start with a comma; where
            ' must start with AND and may name all three tables. Rows are sorted by _1's kanri_no,
            ' meisai_no and meisai_eda_no.
            Return FillWith(dba, "SELECT T070DpcPlnTrxHer_" & n & ".*, '' AS primary_key FROM T070DpcPlnTrxHer_1, T070DpcPlnTrxHer_2, T070DpcPlnTrxHer_3 " & from &
                            " WHERE T070DpcPlnTrxHer_1.com_member_id = :member AND T070DpcPlnTrxHer_1.com_pc_id = :pc" &
                            String.Format(keys, "T070DpcPlnTrxHer_2", "T070DpcPlnTrxHer_1") & String.Format(keys, "T070DpcPlnTrxHer_3", "T070DpcPlnTrxHer_1") &
                            " " & where & " ORDER BY T070DpcPlnTrxHer_1.kanri_no, T070DpcPlnTrxHer_1.meisai_no, T070DpcPlnTrxHer_1.meisai_eda_no",
                            "member", SystemContext.ComMemberID, "pc", SystemContext.ComPcID)
        End Function

        Public Shared Function GetT070DpcPlnTrxHerData1(ByVal dba As Byd.Connection.DataAccess, ByVal where As String, ByVal from As String) As DataTable
            ' The three readers differ only in n; passing the same where and from to each yields
            ' rows for the same headers.
            Return GetHer(1, dba, where, from)
        End Function

        Public Shared Function GetT070DpcPlnTrxHerData2(ByVal dba As Byd.Connection.DataAccess, ByVal where As String, ByVal from As String) As DataTable
            Return GetHer(2, dba, where, from)
        End Function

        Public Shared Function GetT070DpcPlnTrxHerData3(ByVal dba As Byd.Connection.DataAccess, ByVal where As String, ByVal from As String) As DataTable
            Return GetHer(3, dba, where, from)
        End Function

        ''' <summary>行の発送予定 (管理番号) の列を更新する (where は追加の条件 " AND ...")</summary>
        Friend Shared Sub UpdateHead(ByVal dba As Byd.Connection.DataAccess, ByVal table As String, ByVal setClause As String, ByVal where As String, ByVal row As DataRow, ParamArray values() As Object)
            ' values holds the caller's own name, value pairs for the SET clause, e.g. "amn",
            ' amount.
            Dim parameters As New List(Of Object)(values)
            ' The key pairs are appended after the caller's pairs; the row must hold
            ' com_member_id, com_pc_id, login_group_id, login_user_id and kanri_no, and the
            ' caller's parameter names need to differ from member, pc, grp, usr and kanri.
            parameters.AddRange({"member", row("com_member_id"), "pc", row("com_pc_id"), "grp", row("login_group_id"), "usr", row("login_user_id"), "kanri", row("kanri_no")})
            ' Without extra where text every row of that kanri_no, whatever its meisai_no and
            ' meisai_eda_no, is updated; T070DpcPlnTrxBDw adds AND meisai_no = :meisai to target
            ' one line.
            Execute(dba, "UPDATE " & table & " SET " & setClause & " WHERE com_member_id = :member AND com_pc_id = :pc AND login_group_id = :grp" &
                    " AND login_user_id = :usr AND kanri_no = :kanri" & where, parameters.ToArray())
        End Sub

        ''' <summary>荷物の金額 (明細の金額の合計)</summary>
        Public Shared Sub UpdateHeadData_2_nimotsuamn(ByVal dba As Byd.Connection.DataAccess, ByVal amount As Decimal, ByVal row As DataRow)
            ' amount is bound as its ToString text and CAST back to numeric; every _2 row of the
            ' row's kanri_no gets the same value.
            UpdateHead(dba, "T070DpcPlnTrxHer_2", "nimotsu_amn = CAST(:amn AS numeric)", "", row, "amn", amount)
        End Sub

        ''' <summary>資材の金額 (請求の消費税額)</summary>
        Public Shared Sub UpdateHeadData_3_shizaiamt(ByVal dba As Byd.Connection.DataAccess, ByVal amount As Decimal, ByVal row As DataRow)
            ' Same pattern on _3's shizai_amn, again for every row of the kanri_no.
            UpdateHead(dba, "T070DpcPlnTrxHer_3", "shizai_amn = CAST(:amn AS numeric)", "", row, "amn", amount)
        End Sub

        ''' <summary>出店者 (支店) の顧客をご依頼主にする</summary>
        Public Shared Sub UpdateHeadData_1_branch(ByVal dba As Byd.Connection.DataAccess, ByVal kokyaku As DataTable, ByVal kanriNo As String)
            ' Only the first customer row is used, so kokyaku must hold at least one row or
            ' Rows(0) throws.
            Dim k As DataRow = kokyaku.Rows(0)
            ' The header is found by the logged-in member, PC, group and user plus kanriNo, not by
            ' the customer row's keys; every meisai row of that kanri_no gets the requester
            ' fields, and other requester columns such as kana and mail stay unchanged.
            Execute(dba, "UPDATE T070DpcPlnTrxHer_1 SET goirai_kokyaku_key_cd = :cd, goirai_kokyaku_zip = :zip, goirai_kokyaku_adr1 = :adr1," &
                    " goirai_kokyaku_adr2 = :adr2, goirai_kokyaku_adr3 = :adr3, goirai_kokyaku1_nm = :nm1, goirai_kokyaku2_nm = :nm2, goirai_kokyaku_tel = :tel" &
                    " WHERE com_member_id = :member AND com_pc_id = :pc AND login_group_id = :grp AND login_user_id = :usr AND kanri_no = :kanri",
                    "cd", k("kokyaku_key_cd"), "zip", k("kokyaku_zip"), "adr1", k("kokyaku_adr1"), "adr2", k("kokyaku_adr2"), "adr3", k("kokyaku_adr3"),
                    "nm1", k("kokyaku1_nm"), "nm2", k("kokyaku2_nm"), "tel", k("kokyaku_tel"), "member", SystemContext.ComMemberID,
                    "pc", SystemContext.ComPcID, "grp", SystemContext.LoginGroupID, "usr", SystemContext.LoginUserID, "kanri", kanriNo)
        End Sub

    End Class

End Namespace
