Imports jp.pelrora.LabelPrintClient.Z01I01V01


Partial Public Class CustomerDataInquiryForm
    Inherits Z01I01V01.Forms.BaseForm

#Region " Windows フォーム デザイナで触れるメソッド "
#Region " Initializeメソッド "
    '*********************************************************************************
    '関数名 : InitializeGrid
    '機能   : データグリッドを初期化する
    '引数   : なし
    '戻り値 : なし
    '***********************************************************************************
    Private Sub InitializeGrid()

        ' Hiding only affects display. Hidden columns keep their values, can still be read in
        ' code, and still receive a DataMap below. Each name here must match a column that exists
        ' in the grid.
        frgGrid.Cols("com_member_id").Visible = False
        ' Each Visible assignment touches one column on its own, so the order of these lines has
        ' no effect on the result. Columns this list does not name are not hidden by this method.
        ' Examples are yubin_sbt, horei_sbt, motochaku_sbt, print_no and haitatsushitei_zon_kbn,
        ' and all of them receive DataMaps further down.
        frgGrid.Cols("com_pc_id").Visible = False
        frgGrid.Cols("login_group_id").Visible = False
        ' login_user_id is hidden here, yet near the end it is mapped to service.GetUserList.
        ' Whether a column is shown and which map it carries are set separately.
        frgGrid.Cols("login_user_id").Visible = False
        frgGrid.Cols("kanri_no").Visible = False
        frgGrid.Cols("meisai_no").Visible = False
        frgGrid.Cols("meisai_eda_no").Visible = False
        frgGrid.Cols("uketsuke_ymd").Visible = False
        ' haisoyoteitime_kbn is hidden here, yet it is the first column given a DataMap below,
        ' taken from the 発送予定時間区分 code group.
        frgGrid.Cols("haisoyoteitime_kbn").Visible = False
        frgGrid.Cols("hassou_ymd").Visible = False
        frgGrid.Cols("okyakusama_kanri_no").Visible = False
        frgGrid.Cols("daihyo_tsuiseki_no").Visible = False
        ' This column and the next are hidden. The three other 種別 columns mapped next to them
        ' below (yubin_sbt, horei_sbt, motochaku_sbt) do not appear in this list.
        frgGrid.Cols("daibiki_sbt").Visible = False
        frgGrid.Cols("kakitome_security_sbt").Visible = False
        frgGrid.Cols("haitatsu_zon_shiteiyubin_sbt").Visible = False
        frgGrid.Cols("size_kbn").Visible = False
        frgGrid.Cols("todoke_kokyaku_key_cd").Visible = False
        frgGrid.Cols("todoke_kokyakukana1_kn").Visible = False
        frgGrid.Cols("todoke_kokyakukana2_kn").Visible = False
        frgGrid.Cols("todoke_keisho_kbn").Visible = False
        frgGrid.Cols("todoke_mail1_adr").Visible = False
        frgGrid.Cols("todoke_mail1_sbt").Visible = False
        frgGrid.Cols("todoke_mail2_adr").Visible = False
        frgGrid.Cols("todoke_mail2_sbt").Visible = False
        frgGrid.Cols("todoke_kyokudome_kbn").Visible = False
        frgGrid.Cols("todoke_kyokudome_zip").Visible = False
        frgGrid.Cols("todoke_kyokudomemail_kbn").Visible = False
        frgGrid.Cols("todoke_haitatsumail_kbn").Visible = False
        frgGrid.Cols("todoke_saihaitatsumail_kbn").Visible = False
        frgGrid.Cols("todoke_kokyaku_jis").Visible = False
        frgGrid.Cols("todoke_customerbar_cd").Visible = False
        frgGrid.Cols("okurijyo_place_kbn").Visible = False
        frgGrid.Cols("saki_com_member_id").Visible = False
        frgGrid.Cols("saki_com_pc_id").Visible = False
        frgGrid.Cols("saki_login_group_id").Visible = False
        frgGrid.Cols("saki_login_user_id").Visible = False
        frgGrid.Cols("saki_login_group_nm").Visible = False
        ' saki_login_user_nm is hidden, yet near the end of this method it receives sakiDict. That
        ' map's keys are trimmed VALUE_MEMBER values, so a label exists only for a cell value
        ' equal to one of those trimmed keys.
        frgGrid.Cols("saki_login_user_nm").Visible = False
        frgGrid.Cols("saki_zip").Visible = False
        frgGrid.Cols("saki_tel").Visible = False
        frgGrid.Cols("saki_jis").Visible = False
        frgGrid.Cols("saki_adr_banchi").Visible = False
        frgGrid.Cols("saki_adr_gou").Visible = False
        frgGrid.Cols("saki_adr_biru").Visible = False
        frgGrid.Cols("saki_okuri_inf_kbn").Visible = False
        frgGrid.Cols("saki_okuri_inf_mail_adr").Visible = False
        frgGrid.Cols("syuka_iraisaki_tensho_cd").Visible = False
        frgGrid.Cols("lin_shop_nm").Visible = False
        frgGrid.Cols("syuka_kokyaku_zip").Visible = False
        frgGrid.Cols("syuka_kokyaku_adr1").Visible = False
        frgGrid.Cols("syuka_kokyaku_adr2").Visible = False
        frgGrid.Cols("syuka_kokyaku_adr3").Visible = False
        frgGrid.Cols("syuka_kokyaku1_nm").Visible = False
        frgGrid.Cols("syuka_kokyaku2_nm").Visible = False
        frgGrid.Cols("syuka_kokyakukana1_kn").Visible = False
        frgGrid.Cols("syuka_kokyakukana2_kn").Visible = False
        frgGrid.Cols("syuka_keisho_kbn").Visible = False
        frgGrid.Cols("syuka_kokyaku_tel").Visible = False
        frgGrid.Cols("syuka_kokyaku_jis").Visible = False
        frgGrid.Cols("goirai_kokyaku_key_cd").Visible = False
        frgGrid.Cols("goirai_riyo_doitsu_kbn").Visible = False
        frgGrid.Cols("goirai_kokyaku_zip").Visible = False
        frgGrid.Cols("goirai_kokyaku_adr1").Visible = False
        frgGrid.Cols("goirai_kokyaku_adr2").Visible = False
        frgGrid.Cols("goirai_kokyaku_adr3").Visible = False
        frgGrid.Cols("goirai_kokyakukana1_kn").Visible = False
        frgGrid.Cols("goirai_kokyakukana2_kn").Visible = False
        frgGrid.Cols("goirai_keisho_kbn").Visible = False
        frgGrid.Cols("goirai_kokyaku_tel").Visible = False
        frgGrid.Cols("goirai_mail1_adr").Visible = False
        frgGrid.Cols("goirai_mail1_sbt").Visible = False
        frgGrid.Cols("goirai_mail2_adr").Visible = False
        frgGrid.Cols("goirai_mail2_sbt").Visible = False
        frgGrid.Cols("goirai_niokurishiji_kbn").Visible = False
        frgGrid.Cols("goirai_todokemail_kbn").Visible = False
        frgGrid.Cols("goirai_kokyaku_jis").Visible = False
        frgGrid.Cols("goirai_customerbar_cd").Visible = False
        frgGrid.Cols("goirai_mailriyo_kbn").Visible = False
        frgGrid.Cols("moto_commember_id").Visible = False
        frgGrid.Cols("moto_pc_id").Visible = False
        frgGrid.Cols("moto_login_group_id").Visible = False
        frgGrid.Cols("moto_login_user_id").Visible = False
        frgGrid.Cols("moto_login_group_nm").Visible = False
        ' moto_login_user_nm is likewise hidden and later receives Dict. The two *_login_user_nm
        ' columns thus get maps built from two different member-list calls.
        frgGrid.Cols("moto_login_user_nm").Visible = False
        frgGrid.Cols("moto_zip").Visible = False
        frgGrid.Cols("moto_tel").Visible = False
        frgGrid.Cols("moto_jis").Visible = False
        frgGrid.Cols("moto_adr_banchi").Visible = False
        frgGrid.Cols("moto_adr_gou").Visible = False
        frgGrid.Cols("moto_adr_biru").Visible = False
        frgGrid.Cols("jyuchu_no").Visible = False
        frgGrid.Cols("field_yobi07").Visible = False
        frgGrid.Cols("waremono_kbn").Visible = False
        frgGrid.Cols("namamono_kbn").Visible = False
        frgGrid.Cols("binrui_kbn").Visible = False
        frgGrid.Cols("sakasama_ng_kbn").Visible = False
        frgGrid.Cols("shitadumi_ng_kbn").Visible = False
        frgGrid.Cols("shohin_jyuryo_amn").Visible = False
        frgGrid.Cols("shikii_jyuryo").Visible = False
        frgGrid.Cols("field_yobi05").Visible = False
        frgGrid.Cols("songaiyosyo_amn").Visible = False
        frgGrid.Cols("syukka_kigen_ymd").Visible = False
        frgGrid.Cols("tochaku_kigen_ymd").Visible = False
        frgGrid.Cols("haitatsushitei_sbt").Visible = False
        frgGrid.Cols("haitatsushitei_yobi_sbt").Visible = False
        frgGrid.Cols("sashidashi_kbn").Visible = False
        frgGrid.Cols("yupack_oufukuwari_kbn").Visible = False
        frgGrid.Cols("yupack_fukusuwari_kbn").Visible = False
        frgGrid.Cols("yupack_doitsuwari_kbn").Visible = False
        frgGrid.Cols("yupack_seisakuwari_kbn").Visible = False
        frgGrid.Cols("setshohin_cd").Visible = False
        frgGrid.Cols("setshohin_kbn").Visible = False
        frgGrid.Cols("sou_kosu").Visible = False
        frgGrid.Cols("yuso_kosu").Visible = False
        frgGrid.Cols("yuso_kosu_eda_no").Visible = False
        frgGrid.Cols("yuso_kosu_syuyaku_no").Visible = False
        frgGrid.Cols("shohin_cd").Visible = False
        frgGrid.Cols("shohin_nm").Visible = False
        frgGrid.Cols("shohin_suryo").Visible = False
        ' tax_rate_kbn is hidden here, and below it receives the method's last DataMap, built by
        ' GetComboHash_4.
        frgGrid.Cols("tax_rate_kbn").Visible = False
        frgGrid.Cols("daibiki_shinakazei_kingaku").Visible = False
        frgGrid.Cols("daibiki_shinainshizei_kingaku").Visible = False
        frgGrid.Cols("daibiki_shinasokin_amn").Visible = False
        frgGrid.Cols("daibiki_shinasokin_kingaku").Visible = False
        frgGrid.Cols("daibiki_matome_kbn").Visible = False
        frgGrid.Cols("hikikaekin_syuyaku_kbn").Visible = False
        frgGrid.Cols("daibiki_sokin_kbn").Visible = False
        frgGrid.Cols("kiji1_nm").Visible = False
        frgGrid.Cols("kiji2_nm").Visible = False
        frgGrid.Cols("free_biko01").Visible = False
        frgGrid.Cols("free_biko02").Visible = False
        frgGrid.Cols("free_biko03").Visible = False
        frgGrid.Cols("free_biko04").Visible = False
        frgGrid.Cols("free_biko05").Visible = False
        frgGrid.Cols("free_biko06").Visible = False
        frgGrid.Cols("free_biko07").Visible = False
        frgGrid.Cols("free_biko08").Visible = False
        frgGrid.Cols("free_biko09").Visible = False
        frgGrid.Cols("free_biko10").Visible = False
        frgGrid.Cols("kukoriyo_kbn").Visible = False
        frgGrid.Cols("kokusya_nm").Visible = False
        frgGrid.Cols("riyobin_nm").Visible = False
        frgGrid.Cols("leisure_kbn").Visible = False
        frgGrid.Cols("play_ymd").Visible = False
        frgGrid.Cols("play_hh").Visible = False
        frgGrid.Cols("club_honsu").Visible = False
        frgGrid.Cols("fukurosyuka_ymd").Visible = False
        frgGrid.Cols("unchin_amn").Visible = False
        frgGrid.Cols("fukurounchin_amn").Visible = False
        frgGrid.Cols("kihonryokin_amn").Visible = False
        frgGrid.Cols("warimashi_amn").Visible = False
        frgGrid.Cols("sokutatsushitei_amn").Visible = False
        frgGrid.Cols("horei_amn").Visible = False
        frgGrid.Cols("waribiki_amn").Visible = False
        frgGrid.Cols("yuubinsyokei_amn").Visible = False
        frgGrid.Cols("kakitome_amn").Visible = False
        frgGrid.Cols("shizai_amn").Visible = False
        frgGrid.Cols("daibiki_hikikae_amn").Visible = False
        frgGrid.Cols("chosei_amn").Visible = False
        frgGrid.Cols("sonota_amn").Visible = False
        frgGrid.Cols("unchinshohizei_amn").Visible = False
        frgGrid.Cols("ryosyu_amn").Visible = False
        frgGrid.Cols("tomeoki_kikan").Visible = False
        frgGrid.Cols("shiwake_no").Visible = False
        frgGrid.Cols("haiten_cd").Visible = False
        frgGrid.Cols("kanyusya_nm").Visible = False
        frgGrid.Cols("furikae_account").Visible = False
        frgGrid.Cols("sogo_account").Visible = False
        frgGrid.Cols("syuyaku_kanri_no").Visible = False
        frgGrid.Cols("todoke_group_cd").Visible = False
        frgGrid.Cols("todoke_group_bat_no").Visible = False
        frgGrid.Cols("torikomi_ymd").Visible = False
        frgGrid.Cols("saki_renkeijushin_ymd").Visible = False
        frgGrid.Cols("saki_renkeisoshin_ymd").Visible = False
        frgGrid.Cols("okuriprint_ymd").Visible = False
        frgGrid.Cols("haikan_sagyo_ymd").Visible = False
        frgGrid.Cols("daibikisokin_sagyo_ymd").Visible = False
        ' hai_status is hidden and gets no DataMap in this method, so nothing here pairs its
        ' stored value with a label.
        frgGrid.Cols("hai_status").Visible = False
        frgGrid.Cols("toroku_ymd").Visible = False
        frgGrid.Cols("koshin_ymd").Visible = False
        frgGrid.Cols("syori_no").Visible = False
        frgGrid.Cols("nimotsu_amn").Visible = False
        frgGrid.Cols("shiten_renkei_kbn").Visible = False
        frgGrid.Cols("zip_error_kbn").Visible = False
        frgGrid.Cols("comgyoshu_kbn").Visible = False
        frgGrid.Cols("kamotsushohin_cd").Visible = False
        frgGrid.Cols("tokushuyuso_kbn").Visible = False
        frgGrid.Cols("jigyoshoshishobako_kbn").Visible = False
        frgGrid.Cols("chakuunchin_cd").Visible = False
        frgGrid.Cols("shiharai_kbn").Visible = False
        frgGrid.Cols("tokuryokin_sbt").Visible = False
        frgGrid.Cols("ryokin_taikei_kbn").Visible = False
        frgGrid.Cols("ryokin_sizeorjyuryo").Visible = False
        frgGrid.Cols("ryokin_calc_kbn").Visible = False
        frgGrid.Cols("ryokin_calc_error_kbn").Visible = False
        frgGrid.Cols("shohizei_bear_kbn").Visible = False
        frgGrid.Cols("shohizei_calc_kbn").Visible = False
        frgGrid.Cols("hikikaekin_calc_sbt").Visible = False
        frgGrid.Cols("sashidashi_zip").Visible = False
        frgGrid.Cols("sashidashi_ken_jis").Visible = False
        frgGrid.Cols("sashidashi_shiku_jis").Visible = False
        frgGrid.Cols("chitai_kbn").Visible = False
        frgGrid.Cols("kofu_sbt").Visible = False
        frgGrid.Cols("matome_sokin_amn").Visible = False
        frgGrid.Cols("matome_sokin_kingaku").Visible = False
        frgGrid.Cols("matome_kakikomi_ymd").Visible = False
        frgGrid.Cols("matome_nyukin_ymd").Visible = False
        frgGrid.Cols("matome_keiri_ymd").Visible = False
        frgGrid.Cols("matome_kessai_sbt").Visible = False
        frgGrid.Cols("syuyaku_ymd").Visible = False
        frgGrid.Cols("hikaeprint_ymd").Visible = False
        frgGrid.Cols("yoyakumake_ymd").Visible = False
        frgGrid.Cols("khikiukemake_ymd").Visible = False
        frgGrid.Cols("tsuiseki_no_ymd").Visible = False
        frgGrid.Cols("unchincalc_ymd").Visible = False
        frgGrid.Cols("todoke_mailmake_ymd").Visible = False
        frgGrid.Cols("goirai_mailsoshin_ymd").Visible = False
        frgGrid.Cols("sashidashiprint_ymd").Visible = False
        frgGrid.Cols("juryosyoprint_ymd").Visible = False
        frgGrid.Cols("juryosyo_id").Visible = False
        frgGrid.Cols("oguchifdmake_ymd").Visible = False
        frgGrid.Cols("okuripreprint_ymd").Visible = False
        frgGrid.Cols("khikiuke_sagyo_ymd").Visible = False
        frgGrid.Cols("jiko_sagyo_ymd").Visible = False
        frgGrid.Cols("hai_statussyuyaku_cd").Visible = False
        frgGrid.Cols("hai_statusmeisai_cd").Visible = False
        frgGrid.Cols("syukkamotosaki_kbn").Visible = False
        frgGrid.Cols("input_kbn").Visible = False
        frgGrid.Cols("input_hojo_kbn").Visible = False
        frgGrid.Cols("unchin_siyo_kbn").Visible = False
        frgGrid.Cols("yumail_spsiyo_kbn").Visible = False
        frgGrid.Cols("trans_sokosu_suryo").Visible = False
        frgGrid.Cols("trans_fukusuko_suryo").Visible = False
        frgGrid.Cols("trans_daibiki_shinadai_kingaku").Visible = False
        frgGrid.Cols("trans_daibiki_shinashohizei_kingaku").Visible = False
        frgGrid.Cols("trans_kamotsu_amn").Visible = False
        frgGrid.Cols("trans_shohin_jyuryo").Visible = False
        frgGrid.Cols("trans_shikii_jyuryo").Visible = False
        frgGrid.Cols("trans_songaiyosyo_amn").Visible = False
        ' del_kbn is hidden here but is still mapped below to the 削除処理区分 group.
        frgGrid.Cols("del_kbn").Visible = False
        frgGrid.Cols("update_kbn").Visible = False
        ' field_yobi03 receives its map below from the 定形外郵便物規格設定区分 group. That call is what ties
        ' this generically named column to a code group.
        frgGrid.Cols("field_yobi03").Visible = False
        'コンビニ等受取情報を全て不可視
        frgGrid.Cols("cvs_hanbetsu_cd").Visible = False
        ' Each cvs_ column hidden here, the two name columns included, receives its own code-group
        ' DataMap further down.
        frgGrid.Cols("cvs_gyosya_cd").Visible = False
        frgGrid.Cols("cvs_cvs_cd").Visible = False
        frgGrid.Cols("cvs_cvs_nm").Visible = False
        frgGrid.Cols("cvs_tenpo_cd").Visible = False
        frgGrid.Cols("cvs_tenpo_nm").Visible = False
        frgGrid.Cols("cvs_ninsho_no").Visible = False

        'グリッドの並び替え情報を設定
        If SyukaSakiUser Then
            ' The sort-table key is "420107M01P01V01_" plus m_startMode's text, with "_1" appended
            ' for recipient-side users. For a mode whose ToString is "2", the keys are
            ' "420107M01P01V01_2" and "420107M01P01V01_2_1". Recipient-side and other users thus
            ' keep separate column orders for each start mode. Changing this pattern points every
            ' user of the screen at a different key.
            Me.frgGrid.SortByTable("420107M01P01V01_" + m_startMode.ToString + "_1", Me.frgGrid.Name)
        Else
            ' No suffix here. This key must stay distinct from the "_1" key above so the two user
            ' kinds do not share one saved order.
            Me.frgGrid.SortByTable("420107M01P01V01_" + m_startMode.ToString, Me.frgGrid.Name)
        End If
        'データマップを設定
        Me.frgGrid.Cols("haisoyoteitime_kbn").DataMap = fnc.GetComboHash("発送予定時間区分")
        ' A DataMap shows the text mapped to each stored code, while the cell value itself stays
        ' the code. Code that reads these cells sees codes, not labels. Both visible and hidden
        ' columns are mapped here.
        Me.frgGrid.Cols("yubin_sbt").DataMap = fnc.GetComboHash("郵便種別")
        ' Unlike daibiki_sbt and kakitome_security_sbt, the columns yubin_sbt, horei_sbt and
        ' motochaku_sbt are not hidden by this method, so their mapped text is what users see for
        ' these codes.
        Me.frgGrid.Cols("horei_sbt").DataMap = fnc.GetComboHash("保冷種別")
        Me.frgGrid.Cols("motochaku_sbt").DataMap = fnc.GetComboHash("元／着払い種別")
        Me.frgGrid.Cols("daibiki_sbt").DataMap = fnc.GetComboHash("代引種別")
        Me.frgGrid.Cols("kakitome_security_sbt").DataMap = fnc.GetComboHash("書留／セキュリティ／特定記録種別")
        ' Unlike the fixed code lists, the print_no choices depend on the start mode. This is the
        ' same value that selects the saved column order above.
        Me.frgGrid.Cols("print_no").DataMap = service.SelectPrintNoDropDownItemsForGrid(m_startMode)
        ' The 敬称区分 group requested here is requested twice more, for goirai_keisho_kbn and
        ' syuka_keisho_kbn. Each column gets the result of its own call.
        Me.frgGrid.Cols("todoke_keisho_kbn").DataMap = fnc.GetComboHash("敬称区分")
        Me.frgGrid.Cols("todoke_mail1_sbt").DataMap = fnc.GetComboHash("メール１種別")
        Me.frgGrid.Cols("todoke_mail2_sbt").DataMap = fnc.GetComboHash("メール２種別")
        Me.frgGrid.Cols("todoke_kyokudome_kbn").DataMap = fnc.GetComboHash("局留め区分")
        Me.frgGrid.Cols("todoke_kyokudomemail_kbn").DataMap = fnc.GetComboHash("郵便局留めメール利用区分")
        Me.frgGrid.Cols("todoke_haitatsumail_kbn").DataMap = fnc.GetComboHash("お届け予定メール利用区分")
        Me.frgGrid.Cols("todoke_saihaitatsumail_kbn").DataMap = fnc.GetComboHash("ご不在連絡メール利用区分")
        Me.frgGrid.Cols("goirai_riyo_doitsu_kbn").DataMap = fnc.GetComboHash("ご依頼主 利用者同一区分")
        Me.frgGrid.Cols("goirai_keisho_kbn").DataMap = fnc.GetComboHash("敬称区分")
        Me.frgGrid.Cols("goirai_mail1_sbt").DataMap = fnc.GetComboHash("メール１種別")
        Me.frgGrid.Cols("goirai_mail2_sbt").DataMap = fnc.GetComboHash("メール２種別")
        Me.frgGrid.Cols("goirai_niokurishiji_kbn").DataMap = fnc.GetComboHash("荷送人指図区分")
        Me.frgGrid.Cols("goirai_todokemail_kbn").DataMap = fnc.GetComboHash("お届け完了メール利用区分")
        Me.frgGrid.Cols("goirai_mailriyo_kbn").DataMap = fnc.GetComboHash("ご依頼主 メール利用区分")
        Me.frgGrid.Cols("syuka_keisho_kbn").DataMap = fnc.GetComboHash("敬称区分")
        ' The five handling columns from here through shitadumi_ng_kbn are all hidden above, and
        ' each is mapped from its own code group.
        Me.frgGrid.Cols("waremono_kbn").DataMap = fnc.GetComboHash("こわれもの区分")
        Me.frgGrid.Cols("namamono_kbn").DataMap = fnc.GetComboHash("なまもの区分")
        Me.frgGrid.Cols("binrui_kbn").DataMap = fnc.GetComboHash("ビン類区分")
        Me.frgGrid.Cols("sakasama_ng_kbn").DataMap = fnc.GetComboHash("逆さま厳禁区分")
        Me.frgGrid.Cols("shitadumi_ng_kbn").DataMap = fnc.GetComboHash("下積み厳禁区分")
        ' This single column draws its choices from two code groups, size and thickness.
        Me.frgGrid.Cols("size_kbn").DataMap = fnc.GetComboHash_2("商品サイズ区分", "商品厚さ区分")
        ' This is the one column in the method mapped through GetComboHash_CodeNm rather than
        ' GetComboHash. A change to its code group has to be made on this call.
        Me.frgGrid.Cols("field_yobi05").DataMap = fnc.GetComboHash_CodeNm("重量ゆうパック区分")
        ' haitatsushitei_sbt is hidden above, whereas haitatsushitei_zon_kbn, mapped two lines
        ' down, is not in the hidden list. The two-group time-band map is therefore the one users
        ' see.
        Me.frgGrid.Cols("haitatsushitei_sbt").DataMap = fnc.GetComboHash("速達・配達日指定種別")
        ' This column's map is likewise built from two code groups, the general and the postal
        ' delivery time bands.
        Me.frgGrid.Cols("haitatsushitei_zon_kbn").DataMap = fnc.GetComboHash_3("配達時間帯区分", "配達時間帯区分（郵便）")
        Me.frgGrid.Cols("field_yobi03").DataMap = fnc.GetComboHash("定形外郵便物規格設定区分")
        ' The seven cvs_ maps run in the same order as the seven hidden cvs_ columns above, one
        ' code group per column.
        Me.frgGrid.Cols("cvs_hanbetsu_cd").DataMap = fnc.GetComboHash("コンビニ等判別コード")
        Me.frgGrid.Cols("cvs_gyosya_cd").DataMap = fnc.GetComboHash("コンビニ等受取 通販業者コード")
        Me.frgGrid.Cols("cvs_cvs_cd").DataMap = fnc.GetComboHash("コンビニ等受取 コンビニコード")
        Me.frgGrid.Cols("cvs_cvs_nm").DataMap = fnc.GetComboHash("コンビニ等受取 コンビニ名")
        Me.frgGrid.Cols("cvs_tenpo_cd").DataMap = fnc.GetComboHash("コンビニ等受取 店舗コード")
        Me.frgGrid.Cols("cvs_tenpo_nm").DataMap = fnc.GetComboHash("コンビニ等受取 店舗名")
        Me.frgGrid.Cols("cvs_ninsho_no").DataMap = fnc.GetComboHash("コンビニ等受取 認証番号")
        Me.frgGrid.Cols("sashidashi_kbn").DataMap = fnc.GetComboHash("差出方法区分")
        Me.frgGrid.Cols("yupack_oufukuwari_kbn").DataMap = fnc.GetComboHash("ゆうパック往復割引")
        Me.frgGrid.Cols("yupack_fukusuwari_kbn").DataMap = fnc.GetComboHash("ゆうパック複数個割引")
        Me.frgGrid.Cols("yupack_doitsuwari_kbn").DataMap = fnc.GetComboHash("ゆうパック同一割引")
        Me.frgGrid.Cols("yupack_seisakuwari_kbn").DataMap = fnc.GetComboHash("ゆうパック政策運賃割引")
        Me.frgGrid.Cols("setshohin_kbn").DataMap = fnc.GetComboHash("セット商品名ラベル印字区分")
        Me.frgGrid.Cols("kukoriyo_kbn").DataMap = fnc.GetComboHash("空港利用区分")
        Me.frgGrid.Cols("leisure_kbn").DataMap = fnc.GetComboHash("レジャー区分")
        Me.frgGrid.Cols("okurijyo_place_kbn").DataMap = fnc.GetComboHash("送状発行場所区分")
        Me.frgGrid.Cols("saki_okuri_inf_kbn").DataMap = fnc.GetComboHash("出荷先送状発行通知区分")
        Me.frgGrid.Cols("shiten_renkei_kbn").DataMap = fnc.GetComboHash("支店連携区分")
        Me.frgGrid.Cols("daibiki_sokin_kbn").DataMap = fnc.GetComboHash("代引送金方法区分")
        Me.frgGrid.Cols("zip_error_kbn").DataMap = fnc.GetComboHash("郵便番号エラー区分")
        Me.frgGrid.Cols("tokushuyuso_kbn").DataMap = fnc.GetComboHash("特殊輸送区分")
        Me.frgGrid.Cols("shiharai_kbn").DataMap = fnc.GetComboHash("支払方法区分")
        Me.frgGrid.Cols("tokuryokin_sbt").DataMap = fnc.GetComboHash("適用特別料金種別")
        Me.frgGrid.Cols("ryokin_taikei_kbn").DataMap = fnc.GetComboHash("料金体系区分")
        ' The column named ryokin_calc_error_kbn takes its labels from the 料金印刷指示区分 group. The
        ' group name passed here, not the column name, decides what the labels are.
        Me.frgGrid.Cols("ryokin_calc_error_kbn").DataMap = fnc.GetComboHash("料金印刷指示区分")
        Me.frgGrid.Cols("shohizei_bear_kbn").DataMap = fnc.GetComboHash("消費税課税負担者区分")
        Me.frgGrid.Cols("shohizei_calc_kbn").DataMap = fnc.GetComboHash("消費税計算区分")
        Me.frgGrid.Cols("hikikaekin_calc_sbt").DataMap = fnc.GetComboHash("引換金計算種別")
        Me.frgGrid.Cols("chitai_kbn").DataMap = fnc.GetComboHash("地帯区分")
        Me.frgGrid.Cols("kofu_sbt").DataMap = fnc.GetComboHash("交付種別")
        Me.frgGrid.Cols("matome_kessai_sbt").DataMap = fnc.GetComboHash("代引まとめ決済種別")
        Me.frgGrid.Cols("syukkamotosaki_kbn").DataMap = fnc.GetComboHash("出荷元先区分")
        Me.frgGrid.Cols("input_kbn").DataMap = fnc.GetComboHash("入力区分")
        Me.frgGrid.Cols("input_hojo_kbn").DataMap = fnc.GetComboHash("入力補助区分")
        Me.frgGrid.Cols("unchin_siyo_kbn").DataMap = fnc.GetComboHash("運賃使用区分")
        Me.frgGrid.Cols("yumail_spsiyo_kbn").DataMap = fnc.GetComboHash("ゆうメール特別(承認)使用区分")
        Me.frgGrid.Cols("del_kbn").DataMap = fnc.GetComboHash("削除処理区分")
        Me.frgGrid.Cols("daibiki_matome_kbn").DataMap = fnc.GetComboHash("代引まとめ区分")
        Me.frgGrid.Cols("hikikaekin_syuyaku_kbn").DataMap = fnc.GetComboHash("引換金集約")
        ' This is the last fnc code-group map before the user-list maps. From here on, the maps
        ' come from service and from Entity.T070MemberHndlngPlcLnkageDic.
        Me.frgGrid.Cols("jigyoshoshishobako_kbn").DataMap = fnc.GetComboHash("事業所私書箱区分")
        ' The user id column is resolved against the service's user list rather than against a
        ' code group.
        Me.frgGrid.Cols("login_user_id").DataMap = service.GetUserList
        ' The loop below reads VALUE_MEMBER and DISPLAY_MEMBER from each row by name. The DataRow
        ' indexer throws ArgumentException when a named column is absent, so the table must carry
        ' both columns.
        Dim oMotoMemberUserList As DataTable = Entity.T070MemberHndlngPlcLnkageDic.GetMotoMemberUserList(True)
        ' Whichever branch runs, the loop reads the table that GetBaseMemberUserList returns for
        ' the current SyukaSakiUser value.
        If SyukaSakiUser Then
            oMotoMemberUserList = Entity.T070MemberHndlngPlcLnkageDic.GetBaseMemberUserList(SyukaSakiUser)
        Else
            oMotoMemberUserList = Entity.T070MemberHndlngPlcLnkageDic.GetBaseMemberUserList(SyukaSakiUser)
        End If

        ' Dictionary(Of String, String) compares keys ordinally and case-sensitively. "abc" and
        ' "ABC" are therefore separate keys, while "abc" and " abc " collide once trimmed.
        Dim Dict As Dictionary(Of String, String) = New Dictionary(Of String, String)
        ' Rows.Count - 1 is the last row index. With three rows, loopCount takes the values 0, 1
        ' and 2, and each row adds one entry.
        For loopCount As Integer = 0 To oMotoMemberUserList.Rows.Count - 1
            ' Dictionary.Add throws ArgumentException on a repeated key. Two rows whose
            ' VALUE_MEMBER is null, empty or differs only by surrounding spaces therefore end grid
            ' initialization with an exception. Null values become empty strings here. Only the
            ' key is trimmed; the display name is kept as stored. An empty table simply yields an
            ' empty map.
            Dict.Add(Utility.Core.ReplaceNullValueAsString(oMotoMemberUserList.Rows(loopCount)("VALUE_MEMBER"), String.Empty).Trim, Utility.Core.ReplaceNullValueAsString(oMotoMemberUserList.Rows(loopCount)("DISPLAY_MEMBER"), String.Empty))
        Next

        'プルダウン値を設定
        Me.frgGrid.Cols("moto_login_user_nm").DataMap = Dict

        ' The same shape is required here: VALUE_MEMBER and DISPLAY_MEMBER are read by name from
        ' every row of this table.
        Dim osakiMemberUserList As DataTable = Entity.T070MemberHndlngPlcLnkageDic.GetSakiMemberUserList()
        ' Whichever branch runs, the loop reads the table that GetEntryMemberUserList returns for
        ' SyukaSakiUser. The recipient-side map therefore comes from a different call than the
        ' sender-side map built from GetBaseMemberUserList.
        If SyukaSakiUser Then
            osakiMemberUserList = Entity.T070MemberHndlngPlcLnkageDic.GetEntryMemberUserList(SyukaSakiUser)
        Else
            osakiMemberUserList = Entity.T070MemberHndlngPlcLnkageDic.GetEntryMemberUserList(SyukaSakiUser)
        End If

        ' sakiDict is a dictionary separate from Dict, so a user value may appear in both lists
        ' without conflict. The duplicate-key exception applies only to repeats within one list.
        Dim sakiDict As Dictionary(Of String, String) = New Dictionary(Of String, String)
        For loopCount As Integer = 0 To osakiMemberUserList.Rows.Count - 1
            ' Same rules as the sender-side map: a null VALUE_MEMBER becomes "", keys are trimmed
            ' before Add, and any repeat among the trimmed keys throws. Each user value must come
            ' back only once.
            sakiDict.Add(Utility.Core.ReplaceNullValueAsString(osakiMemberUserList.Rows(loopCount)("VALUE_MEMBER"), String.Empty).Trim, Utility.Core.ReplaceNullValueAsString(osakiMemberUserList.Rows(loopCount)("DISPLAY_MEMBER"), String.Empty))
        Next

        'プルダウン値を設定
        Me.frgGrid.Cols("saki_login_user_nm").DataMap = sakiDict

        ' tax_rate_kbn gets its map before the editing loop. Turning editing off below changes
        ' AllowEditing only and leaves this and every earlier DataMap in place.
        Me.frgGrid.Cols("tax_rate_kbn").DataMap = fnc.GetComboHash_4("消費税率区分", True, String.Empty)

        ' For recipient-side users every column except "選択" becomes read-only, so only that column
        ' stays editable for them. Other users keep whatever AllowEditing each column already had.
        ' Nothing here turns editing back on.
        If SyukaSakiUser Then
            ' The loop starts at index 1, so column 0 is left as it was.
            For i As Integer = 1 To Me.frgGrid.Cols.Count - 1
                ' The match is on the exact column name. If the selection column is renamed, it
                ' becomes read-only too.
                If Me.frgGrid.Cols(i).Name <> "選択" Then
                    ' Cols.Count includes hidden columns, so for these users the columns hidden at
                    ' the top of the method become read-only as well, not just the visible ones.
                    Me.frgGrid.Cols(i).AllowEditing = False
                End If
            Next
        End If

    End Sub


#End Region
#End Region

End Class
