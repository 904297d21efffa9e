Namespace Z01I01V01.Entity

    ''' <summary>
    ''' 発送予定データ (ヘッダ T070DpcPlnTrxHer_1/_2/_3)
    ''' </summary>
    Public Class T070DpcPlnTrxHer

        ''' <summary>発送予定データ 1件のヘッダ項目</summary>
        Public Structure HeadRow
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
            Public yoyakumake_ymd, khikiukemake_ymd, tsuiseki_no_ymd, unchincalc_ymd, todoke_mailmake_ymd, goirai_mailsoshin_ymd As String
            Public sashidashiprint_ymd, juryosyoprint_ymd, juryosyo_id, oguchifdmake_ymd, okuripreprint_ymd, khikiuke_sagyo_ymd As String
            Public haikan_sagyo_ymd, jiko_sagyo_ymd, daibikisokin_sagyo_ymd, hai_statussyuyaku_cd, hai_statusmeisai_cd, syukkamotosaki_kbn As String
            Public input_kbn, input_hojo_kbn, unchin_siyo_kbn, yumail_spsiyo_kbn, trans_sokosu_suryo, trans_fukusuko_suryo As String
            Public trans_daibiki_shinadai_kingaku, trans_daibiki_shinashohizei_kingaku, trans_kamotsu_amn, trans_shohin_jyuryo As String
            Public trans_shikii_jyuryo, trans_songaiyosyo_amn, del_kbn, toroku_ymd, koshin_ymd, koshin_login_group_id, koshin_login_user_id As String
            Public yoyaku_shikibetsu_cd, cvs_hanbetsu_cd, cvs_gyosya_cd, cvs_cvs_cd, cvs_cvs_nm, cvs_tenpo_cd, cvs_tenpo_nm As String
            Public cvs_ninsho_no, matome_shinadai_kingaku, matome_shinashohizei_kingaku, matome_shinainshizei_kingaku, matome_shinakazei_kingaku As String
            Public field_yobi01, field_yobi02, field_yobi03, field_yobi04, field_yobi05, field_yobi06, field_yobi07, field_yobi08 As String
            Public field_yobi09, field_yobi10 As String
        End Structure

        ''' <summary>発送予定データ 1件</summary>
        Public Structure T070DpcPlnTrxData
            Public Head As HeadRow
        End Structure

    End Class

End Namespace
