-- Schema of the label client database (PostgreSQL stand-in for the Access/SQL Server database).
-- Loaded by stubs/db/start after compat.sql; identifiers are unquoted, so PostgreSQL folds them to lower case.
-- Types: codes, ids (also meisai_no, which the code binds as strings), *_kbn/*_sbt/flags and yyyymmdd work dates
-- are text; apl_stt_ymd/apl_tmt_ymd and T070PrtLblCnfMst.RcdApl* are numeric yyyymmdd (compared with unquoted
-- numbers); amounts, weights and counts are numeric; columns the code stamps with the current time (toroku_ymd,
-- koshin_ymd, ins_ymd, upd_ymd, *print_ymd, *_sagyo_ymd ...) are timestamp(0), which now(), format(x,'yyyy/mm/dd')
-- and date strings all accept. Exceptions, each from its use: T030*.RcdApl* are text (compared with
-- Format(now(),'yyyymmdd')), T070TsuisekiNo.conp_ymd is text (bound as a string), T070AdmShoriNo.shori_date is
-- text (read through Nvl(x,'')), T070MstCndCaptur.disp_order/cond_no are bigint (read as Field(Of Long)).

-- 会員辞書 (MemberDic)
create table t070memberdic (
  com_member_id text, com_pc_id text, com_member_nm text, apl_stt_ymd numeric, apl_tmt_ymd numeric, env_kbn text,
  mlt_add_mode_kbn text, numwthyuhmalutlpbyflg text, fixlnkageutlpbyflg text, frzutlpbyflg text,
  reservlnkageutlpbyflg text, reservoptutlpbyflg text
);

-- コードマスタ: syscode1 = コード区分名
create table t070codmst (
  syscode1 text, syscode2 text, syscode3 text, code_no text, code_nm text, code_ryaku_nm text, sort_no integer,
  apl_stt_ymd numeric, apl_tmt_ymd numeric
);

-- 採番
create table t070numbering (
  com_member_id text, com_pc_id text, numbering_kbn text, numbering_no numeric,
  primary key (com_member_id,com_pc_id,numbering_kbn)
);

-- 排他制御
create table t070xclctl (
  program_id text, lock_kbn text, key_from text, key_to text, machine_id text, login_user_id text,
  lock_time timestamp(0)
);

-- 画面の開閉状態
create table t070wrktogglestate (
  com_member_id text, com_pc_id text, login_user_id text, form_id text, control_id text, toggle_state text
);

-- 画面間の受渡しワーク
create table t070wrktblfwddat (
  machine_id text, process_id text, sort_seq integer, value01 text, value02 text, value03 text, value04 text,
  value05 text, value06 text, value07 text, value08 text, value09 text, value10 text
);

-- キー一覧ワーク (DpcPlanTrxHeader.InsWorkTable)
create table worktable (
  wk_key text, constant01 text
);

-- システム設定
create table t070sigstgmst (
  sys_code_id text, code_no text, code_nm text, constant01 text, constant02 text, constant03 text, constant04 text,
  constant05 text, constant06 text, constant07 text, constant08 text, constant09 text, constant10 text,
  primary key (sys_code_id,code_no)
);

-- 入力種別ごとの既定テンプレート
create table t070dtplcnf (
  com_member_id text, com_pc_id text, login_group_id text, login_user_id text, entry_type text, template_no text
);

create table t070grplinmst (
  com_member_id text, com_pc_id text, login_group_id text, login_group_nm text, password_xst text, password text,
  del_kbn text, toroku_ymd timestamp(0), koshin_ymd timestamp(0), koshin_login_group_id text,
  koshin_login_user_id text, primary key (com_member_id,com_pc_id,login_group_id)
);

create table t070grpmststg (
  com_member_id text, com_pc_id text, login_group_id text, master_type text, use_kbn text, del_kbn text,
  toroku_ymd timestamp(0), koshin_ymd timestamp(0), koshin_login_group_id text, koshin_login_user_id text
);

create table t070usrlinmst (
  com_member_id text, com_pc_id text, login_user_id text, login_user_name text, unchin_block_id text,
  login_group_id text, del_kbn text, haitatsumail_kbn text, saihaitatsumail_kbn text, haitatsukanryo_mail_kbn text,
  kyokudome_mail_kbn text, yupack_unchin_calc_kbn text, yubin_unchin_calc_kbn text,
  kounou_sashidashihyo_prt_kbn text, betsunou_sashidashihyo_prt_kbn text, e_mail text, websyuka_kokyaku_key_cd text,
  web_user_id text, web_password text, tsuiseki_no_torikomi_flg text, line_information_kbn text,
  goirai_same_flg text, branchshop_kbn text, branch_kokyaku_key_cd text, hassomoto1 text, hassomoto2 text,
  seikyu_tax_kbn text, seikyu_tax_calc_kbn text, reduced_tax_calc_kbn text, haraikomi_ent_cd text,
  haraikomi_kanri_cd text, shiharai_kigen text, shiharai_kigen_flg text, hyojisya_nm text, okyaku_tracking_tel text,
  toroku_ymd timestamp(0), koshin_ymd timestamp(0), koshin_login_group_id text, koshin_login_user_id text,
  primary key (com_member_id,com_pc_id,login_user_id)
);

create table t070memberlindic (
  com_member_id text, com_pc_id text, login_user_id text, apl_stt_ymd numeric, apl_tmt_ymd numeric,
  login_user_nm text, far_mot_cd text, siten_ren_kahi_kbn text, syu_print_kahi_kbn text, center_send_flg text,
  toroku_ymd timestamp(0), koshin_ymd timestamp(0), koshin_login_group_id text, koshin_login_user_id text
);

create table t070memberfardic (
  com_member_id text, com_pc_id text, far_mot_cd text, apl_stt_ymd numeric, apl_tmt_ymd numeric, mot_far_nm text,
  lbrcorcod text, lbrobscod text, shop_cop_cd text, shop_cd text, opt_fix_dat_kbn text, toroku_ymd timestamp(0), koshin_ymd timestamp(0),
  koshin_login_group_id text, koshin_login_user_id text
);

create table t070memberfarpdtdic (
  com_member_id text, com_pc_id text, far_mot_cd text, kamotsu_sho_cd text, apl_stt_ymd numeric, apl_tmt_ymd numeric,
  ent_cod text, bes_cod text, dep001_cod text, dep002_cod text, lblprtmemberpytmtdcod text, shinnsei098 text,
  toroku_ymd timestamp(0), koshin_ymd timestamp(0), koshin_login_group_id text, koshin_login_user_id text
);

create table t070memberbchshplnkagedic (
  com_member_id text, com_pc_id text, login_user_id text, lin_shop_seq text, lin_shop_cop_cd text, lin_shop_cd text,
  apl_stt_ymd numeric, apl_tmt_ymd numeric, lin_shop_print_xst text, lin_shop_nm text, biz32_a text, biz32_b text,
  biz32_c text, biz32_d text, biz32_e text, saki_zip text, saki_adr1 text, saki_adr2 text, saki_adr3 text,
  saki_nm1 text, saki_nm2 text, saki_keisho_kbn text, saki_tel text, toroku_ymd timestamp(0),
  koshin_ymd timestamp(0), koshin_login_group_id text, koshin_login_user_id text
);

create table t070memberhndlngplclnkagedic (
  com_member_id text, com_pc_id text, login_user_id text, syu_com_member_id text, syu_com_pc_id text,
  syu_login_user_id text, apl_stt_ymd numeric, apl_tmt_ymd numeric, scrlstdspordnum numeric, pytclnhndlngplcdiv text,
  toroku_ymd timestamp(0), koshin_ymd timestamp(0), koshin_login_group_id text, koshin_login_user_id text
);

create table t070membertuisekinowaku (
  com_member_id text, com_pc_id text, tsuisekinoshikibetsucd text, kamotsushohincd text, tsuiseki_no_kosu numeric
);

create table t070tsuisekino (
  com_member_id text, com_pc_id text, tsuisekino_sbt text, tsuisekinoshikibetsucd text, kamotsushohincd text,
  tsuiseki_no_now numeric, tsuisekinoto numeric, conp_ymd text, canter_delete_flg text
);

create table t070podstg (
  com_member_id text, com_pc_id text, login_group_id text, login_user_id text, tax_calc_kbn text,
  daibiki_sokin_kbn text, kanyusya_nm text, furikae_account1 text, furikae_account2 text, furikae_account3 text,
  sogo_account1 text, sogo_account2 text, sogo_account3 text, matome_use text, matome_tax_kbn text,
  matome_tax_calc_kbn text, hasso_kbn text, unchin_print_kbn text, nouhin_kbn text, another_shop_kbn text,
  another_shop_nm text, del_kbn text, toroku_ymd timestamp(0), koshin_ymd timestamp(0), koshin_login_group_id text,
  koshin_login_user_id text, tax_rate_kbn text, sokin_kbn text, kanyusha_kn1 text, kanyusha_kn2 text
);

-- 発送予定トラン ヘッダ1 (PlnTrxHerPart1 = columns after the 7 keys)
create table t070dpcplntrxher_1 (
  com_member_id text, com_pc_id text, login_group_id text, login_user_id text, kanri_no text, meisai_no text,
  meisai_eda_no text, syuyaku_kanri_no text, moto_commember_id text, moto_pc_id text, moto_login_group_id text,
  moto_login_user_id text, moto_login_group_nm text, moto_login_user_nm text, moto_zip text, moto_tel text,
  moto_jis text, moto_adr_banchi text, moto_adr_gou text, moto_adr_biru text, template_no text, todoke_group_cd text,
  todoke_group_bat_no text, syori_no numeric, okyakusama_kanri_no text, tsuiseki_no text, daihyo_tsuiseki_no text,
  uketsuke_ymd text, haisoyoteidd_ymd text, haisoyoteitime_kbn text, hassou_ymd text, syukka_kigen_ymd text,
  tochaku_kigen_ymd text, yubin_sbt text, horei_sbt text, motochaku_sbt text, daibiki_sbt text,
  kakitome_security_sbt text, haitatsu_zon_shiteiyubin_sbt text, print_no text, todoke_kokyaku_key_cd text,
  todoke_kokyaku_zip text, todoke_kokyaku_adr1 text, todoke_kokyaku_adr2 text, todoke_kokyaku_adr3 text,
  todoke_kokyaku1_nm text, todoke_kokyaku2_nm text, todoke_kokyakukana1_kn text, todoke_kokyakukana2_kn text,
  todoke_keisho_kbn text, todoke_kokyaku_tel text, todoke_mail1_adr text, todoke_mail1_sbt text,
  todoke_mail2_adr text, todoke_mail2_sbt text, todoke_kyokudome_kbn text, todoke_kyokudome_zip text,
  todoke_kyokudome_shiten_nm text, todoke_kyokudome_adr text, todoke_kyokudomemail_kbn text,
  todoke_haitatsumail_kbn text, todoke_saihaitatsumail_kbn text, todoke_kokyaku_jis text, todoke_customerbar_cd text,
  goirai_kokyaku_key_cd text, goirai_riyo_doitsu_kbn text, goirai_syuka_doitsu_kbn text, goirai_kokyaku_zip text,
  goirai_kokyaku_adr1 text, goirai_kokyaku_adr2 text, goirai_kokyaku_adr3 text, goirai_kokyaku1_nm text,
  goirai_kokyaku2_nm text, goirai_kokyakukana1_kn text, goirai_kokyakukana2_kn text, goirai_keisho_kbn text,
  goirai_kokyaku_tel text, goirai_mail1_adr text, goirai_mail1_sbt text, goirai_mail2_adr text,
  goirai_mail2_sbt text, goirai_niokurishiji_kbn text, goirai_todokemail_kbn text, goirai_todokehagaki_kbn text,
  goirai_kokyaku_jis text, goirai_customerbar_cd text, goirai_mailriyo_kbn text
);

-- ヘッダ2 (PlnTrxHerPart2)
create table t070dpcplntrxher_2 (
  com_member_id text, com_pc_id text, login_group_id text, login_user_id text, kanri_no text, meisai_no text,
  meisai_eda_no text, syuka_kokyaku_key_cd text, syuka_renkei_kbn text, lin_shop_cop_cd text,
  syuka_iraisaki_tensho_cd text, lin_shop_nm text, syuka_kokyaku_zip text, syuka_kokyaku_adr1 text,
  syuka_kokyaku_adr2 text, syuka_kokyaku_adr3 text, syuka_kokyaku1_nm text, syuka_kokyaku2_nm text,
  syuka_kokyakukana1_kn text, syuka_kokyakukana2_kn text, syuka_keisho_kbn text, syuka_kokyaku_tel text,
  syuka_kokyaku_jis text, jyuchu_no text, waremono_kbn text, namamono_kbn text, binrui_kbn text,
  sakasama_ng_kbn text, shitadumi_ng_kbn text, size_kbn text, shohin_jyuryo_amn numeric, shikii_jyuryo numeric,
  over_25kg_kbn text, nimotsu_amn numeric, songaiyosyo_amn numeric, haitatsushitei_sbt text, haitatsushitei_ymd text,
  haitatsushitei_yobi_sbt text, haitatsushitei_zon_kbn text, sashidashi_kbn text, yupack_oufukuwari_kbn text,
  yupack_suryowari_kbn text, yupack_fukusuwari_kbn text, yupack_doitsuwari_kbn text, yupack_seisakuwari_kbn text,
  setshohin_cd text, setshohin_kbn text, sou_kosu numeric, yuso_kosu numeric, yuso_kosu_eda_no numeric,
  yuso_kosu_syuyaku_no text, kiji1_nm text, kiji2_nm text, free_biko01 text, free_biko02 text, free_biko03 text,
  free_biko04 text, free_biko05 text, free_biko06 text, free_biko07 text, free_biko08 text, free_biko09 text,
  free_biko10 text, kukoriyo_kbn text, kuko_delvrydaynumutlmapids text, kuko_delvrydaynumpslnum text,
  kuko_delvrydaynumobscod text, kokusya_nm text, riyobin_nm text, leisure_kbn text, play_ymd text, play_hh text,
  club_honsu text, fukurosyuka_ymd text, okurijyo_place_kbn text, saki_com_member_id text, saki_com_pc_id text,
  saki_login_group_id text, saki_login_user_id text, saki_login_group_nm text, saki_login_user_nm text,
  saki_zip text, saki_tel text, saki_jis text, saki_adr_banchi text, saki_adr_gou text, saki_adr_biru text,
  saki_okuri_inf_kbn text, saki_okuri_inf_mail_adr text, syuka_kibou_kbn text, syuka_ymd text, syuka_zon_kbn text,
  counter_cd text
);

-- ヘッダ3 (PlnTrxHerPart3 = columns after the keys, without toroku_ymd..koshin_login_user_id and del_kbn)
create table t070dpcplntrxher_3 (
  com_member_id text, com_pc_id text, login_group_id text, login_user_id text, kanri_no text, meisai_no text,
  meisai_eda_no text, shiten_renkei_kbn text, daibiki_shinadai_kingaku numeric,
  daibiki_shinashohizei_kingaku numeric, daibiki_shinakazei_kingaku numeric, daibiki_shinainshizei_kingaku numeric,
  daibiki_shinasokin_amn numeric, daibiki_shinasokin_kingaku numeric, daibiki_matome_kbn text,
  hikikaekin_syuyaku_kbn text, daibiki_sokin_kbn text, unchin_amn numeric, fukurounchin_amn numeric,
  kihonryokin_amn numeric, warimashi_amn numeric, sokutatsushitei_amn numeric, horei_amn numeric,
  waribiki_amn numeric, yuubinsyokei_amn numeric, kakitome_amn numeric, shizai_amn numeric,
  daibiki_hikikae_amn numeric, chosei_amn numeric, sonota_amn numeric, unchinshohizei_amn numeric,
  ryosyu_amn numeric, tomeoki_kikan numeric, zip_error_kbn text, comgyoshu_kbn text, kamotsushohin_cd text,
  tokushuyuso_kbn text, shiwake_no text, haiten_cd text, jigyoshoshishobako_kbn text, chakuunchin_cd text,
  shiharai_kbn text, tokuryokin_sbt text, ryokin_taikei_kbn text, ryokin_sizeorjyuryo numeric, ryokin_calc_kbn text,
  ryokin_calc_error_kbn text, shohizei_bear_kbn text, shohizei_calc_kbn text, hikikaekin_calc_sbt text,
  sashidashi_zip text, sashidashi_ken_jis text, sashidashi_shiku_jis text, chitai_kbn text, kofu_sbt text,
  kanyusya_nm text, furikae_account text, sogo_account text, matome_sokin_amn numeric, matome_sokin_kingaku numeric,
  matome_kakikomi_ymd text, matome_nyukin_ymd text, matome_keiri_ymd text, matome_kessai_sbt text,
  torikomi_ymd timestamp(0), saki_renkeijushin_ymd timestamp(0), syuyaku_ymd timestamp(0),
  saki_renkeisoshin_ymd timestamp(0), okuriprint_ymd timestamp(0), hikaeprint_ymd timestamp(0),
  yoyakumake_ymd timestamp(0), khikiukemake_ymd timestamp(0), tsuiseki_no_ymd timestamp(0),
  unchincalc_ymd timestamp(0), todoke_mailmake_ymd timestamp(0), goirai_mailsoshin_ymd timestamp(0),
  sashidashiprint_ymd timestamp(0), juryosyoprint_ymd timestamp(0), juryosyo_id text, oguchifdmake_ymd timestamp(0),
  okuripreprint_ymd timestamp(0), khikiuke_sagyo_ymd timestamp(0), haikan_sagyo_ymd timestamp(0),
  jiko_sagyo_ymd timestamp(0), daibikisokin_sagyo_ymd timestamp(0), hai_statussyuyaku_cd text,
  hai_statusmeisai_cd text, syukkamotosaki_kbn text, input_kbn text, input_hojo_kbn text, unchin_siyo_kbn text,
  yumail_spsiyo_kbn text, trans_sokosu_suryo numeric, trans_fukusuko_suryo numeric,
  trans_daibiki_shinadai_kingaku numeric, trans_daibiki_shinashohizei_kingaku numeric, trans_kamotsu_amn numeric,
  trans_shohin_jyuryo numeric, trans_shikii_jyuryo numeric, trans_songaiyosyo_amn numeric, del_kbn text,
  toroku_ymd timestamp(0), koshin_ymd timestamp(0), koshin_login_group_id text, koshin_login_user_id text,
  yoyaku_shikibetsu_cd text, cvs_hanbetsu_cd text, cvs_gyosya_cd text, cvs_cvs_cd text, cvs_cvs_nm text,
  cvs_tenpo_cd text, cvs_tenpo_nm text, cvs_ninsho_no text, matome_shinadai_kingaku numeric,
  matome_shinashohizei_kingaku numeric, matome_shinainshizei_kingaku numeric, matome_shinakazei_kingaku numeric,
  field_yobi01 text, field_yobi02 text, field_yobi03 text, field_yobi04 text, field_yobi05 text, field_yobi06 text,
  field_yobi07 text, field_yobi08 text, field_yobi09 text, field_yobi10 text, label_yuukou_ymd text
);

-- 明細 (PlnTrxBDwColumns = syuyaku_kanri_no .. shohin_biko10)
create table t070dpcplntrxbdw (
  com_member_id text, com_pc_id text, login_group_id text, login_user_id text, kanri_no text, meisai_no text,
  syuyaku_kanri_no text, shohin_cd text, shohin_nm text, shohin_suryo numeric, shohin_jyuryo numeric,
  shohin_tanka numeric, tax_rate_kbn text, shohin_kingaku numeric, shohin_biko01 text, shohin_biko02 text,
  shohin_biko03 text, shohin_biko04 text, shohin_biko05 text, shohin_biko06 text, shohin_biko07 text,
  shohin_biko08 text, shohin_biko09 text, shohin_biko10 text, torikomi_syori_kbn text, toroku_ymd timestamp(0),
  koshin_ymd timestamp(0), koshin_login_group_id text, koshin_login_user_id text
);

-- テンプレート: ヘッダ1..3と同じ列 + entry_type, tpl_id
create table t070dtplpcplntrxher_1 (
  com_member_id text, com_pc_id text, login_group_id text, login_user_id text, kanri_no text, meisai_no text,
  meisai_eda_no text, syuyaku_kanri_no text, moto_commember_id text, moto_pc_id text, moto_login_group_id text,
  moto_login_user_id text, moto_login_group_nm text, moto_login_user_nm text, moto_zip text, moto_tel text,
  moto_jis text, moto_adr_banchi text, moto_adr_gou text, moto_adr_biru text, template_no text, todoke_group_cd text,
  todoke_group_bat_no text, syori_no numeric, okyakusama_kanri_no text, tsuiseki_no text, daihyo_tsuiseki_no text,
  uketsuke_ymd text, haisoyoteidd_ymd text, haisoyoteitime_kbn text, hassou_ymd text, syukka_kigen_ymd text,
  tochaku_kigen_ymd text, yubin_sbt text, horei_sbt text, motochaku_sbt text, daibiki_sbt text,
  kakitome_security_sbt text, haitatsu_zon_shiteiyubin_sbt text, print_no text, todoke_kokyaku_key_cd text,
  todoke_kokyaku_zip text, todoke_kokyaku_adr1 text, todoke_kokyaku_adr2 text, todoke_kokyaku_adr3 text,
  todoke_kokyaku1_nm text, todoke_kokyaku2_nm text, todoke_kokyakukana1_kn text, todoke_kokyakukana2_kn text,
  todoke_keisho_kbn text, todoke_kokyaku_tel text, todoke_mail1_adr text, todoke_mail1_sbt text,
  todoke_mail2_adr text, todoke_mail2_sbt text, todoke_kyokudome_kbn text, todoke_kyokudome_zip text,
  todoke_kyokudome_shiten_nm text, todoke_kyokudome_adr text, todoke_kyokudomemail_kbn text,
  todoke_haitatsumail_kbn text, todoke_saihaitatsumail_kbn text, todoke_kokyaku_jis text, todoke_customerbar_cd text,
  goirai_kokyaku_key_cd text, goirai_riyo_doitsu_kbn text, goirai_syuka_doitsu_kbn text, goirai_kokyaku_zip text,
  goirai_kokyaku_adr1 text, goirai_kokyaku_adr2 text, goirai_kokyaku_adr3 text, goirai_kokyaku1_nm text,
  goirai_kokyaku2_nm text, goirai_kokyakukana1_kn text, goirai_kokyakukana2_kn text, goirai_keisho_kbn text,
  goirai_kokyaku_tel text, goirai_mail1_adr text, goirai_mail1_sbt text, goirai_mail2_adr text,
  goirai_mail2_sbt text, goirai_niokurishiji_kbn text, goirai_todokemail_kbn text, goirai_todokehagaki_kbn text,
  goirai_kokyaku_jis text, goirai_customerbar_cd text, goirai_mailriyo_kbn text, entry_type text, tpl_id text
);

create table t070dtplpcplntrxher_2 (
  com_member_id text, com_pc_id text, login_group_id text, login_user_id text, kanri_no text, meisai_no text,
  meisai_eda_no text, syuka_kokyaku_key_cd text, syuka_renkei_kbn text, lin_shop_cop_cd text,
  syuka_iraisaki_tensho_cd text, lin_shop_nm text, syuka_kokyaku_zip text, syuka_kokyaku_adr1 text,
  syuka_kokyaku_adr2 text, syuka_kokyaku_adr3 text, syuka_kokyaku1_nm text, syuka_kokyaku2_nm text,
  syuka_kokyakukana1_kn text, syuka_kokyakukana2_kn text, syuka_keisho_kbn text, syuka_kokyaku_tel text,
  syuka_kokyaku_jis text, jyuchu_no text, waremono_kbn text, namamono_kbn text, binrui_kbn text,
  sakasama_ng_kbn text, shitadumi_ng_kbn text, size_kbn text, shohin_jyuryo_amn numeric, shikii_jyuryo numeric,
  over_25kg_kbn text, nimotsu_amn numeric, songaiyosyo_amn numeric, haitatsushitei_sbt text, haitatsushitei_ymd text,
  haitatsushitei_yobi_sbt text, haitatsushitei_zon_kbn text, sashidashi_kbn text, yupack_oufukuwari_kbn text,
  yupack_suryowari_kbn text, yupack_fukusuwari_kbn text, yupack_doitsuwari_kbn text, yupack_seisakuwari_kbn text,
  setshohin_cd text, setshohin_kbn text, sou_kosu numeric, yuso_kosu numeric, yuso_kosu_eda_no numeric,
  yuso_kosu_syuyaku_no text, kiji1_nm text, kiji2_nm text, free_biko01 text, free_biko02 text, free_biko03 text,
  free_biko04 text, free_biko05 text, free_biko06 text, free_biko07 text, free_biko08 text, free_biko09 text,
  free_biko10 text, kukoriyo_kbn text, kuko_delvrydaynumutlmapids text, kuko_delvrydaynumpslnum text,
  kuko_delvrydaynumobscod text, kokusya_nm text, riyobin_nm text, leisure_kbn text, play_ymd text, play_hh text,
  club_honsu text, fukurosyuka_ymd text, okurijyo_place_kbn text, saki_com_member_id text, saki_com_pc_id text,
  saki_login_group_id text, saki_login_user_id text, saki_login_group_nm text, saki_login_user_nm text,
  saki_zip text, saki_tel text, saki_jis text, saki_adr_banchi text, saki_adr_gou text, saki_adr_biru text,
  saki_okuri_inf_kbn text, saki_okuri_inf_mail_adr text, syuka_kibou_kbn text, syuka_ymd text, syuka_zon_kbn text,
  counter_cd text
);

create table t070dtplpcplntrxher_3 (
  com_member_id text, com_pc_id text, login_group_id text, login_user_id text, kanri_no text, meisai_no text,
  meisai_eda_no text, shiten_renkei_kbn text, daibiki_shinadai_kingaku numeric,
  daibiki_shinashohizei_kingaku numeric, daibiki_shinakazei_kingaku numeric, daibiki_shinainshizei_kingaku numeric,
  daibiki_shinasokin_amn numeric, daibiki_shinasokin_kingaku numeric, daibiki_matome_kbn text,
  hikikaekin_syuyaku_kbn text, daibiki_sokin_kbn text, unchin_amn numeric, fukurounchin_amn numeric,
  kihonryokin_amn numeric, warimashi_amn numeric, sokutatsushitei_amn numeric, horei_amn numeric,
  waribiki_amn numeric, yuubinsyokei_amn numeric, kakitome_amn numeric, shizai_amn numeric,
  daibiki_hikikae_amn numeric, chosei_amn numeric, sonota_amn numeric, unchinshohizei_amn numeric,
  ryosyu_amn numeric, tomeoki_kikan numeric, zip_error_kbn text, comgyoshu_kbn text, kamotsushohin_cd text,
  tokushuyuso_kbn text, shiwake_no text, haiten_cd text, jigyoshoshishobako_kbn text, chakuunchin_cd text,
  shiharai_kbn text, tokuryokin_sbt text, ryokin_taikei_kbn text, ryokin_sizeorjyuryo numeric, ryokin_calc_kbn text,
  ryokin_calc_error_kbn text, shohizei_bear_kbn text, shohizei_calc_kbn text, hikikaekin_calc_sbt text,
  sashidashi_zip text, sashidashi_ken_jis text, sashidashi_shiku_jis text, chitai_kbn text, kofu_sbt text,
  kanyusya_nm text, furikae_account text, sogo_account text, matome_sokin_amn numeric, matome_sokin_kingaku numeric,
  matome_kakikomi_ymd text, matome_nyukin_ymd text, matome_keiri_ymd text, matome_kessai_sbt text,
  torikomi_ymd timestamp(0), saki_renkeijushin_ymd timestamp(0), syuyaku_ymd timestamp(0),
  saki_renkeisoshin_ymd timestamp(0), okuriprint_ymd timestamp(0), hikaeprint_ymd timestamp(0),
  yoyakumake_ymd timestamp(0), khikiukemake_ymd timestamp(0), tsuiseki_no_ymd timestamp(0),
  unchincalc_ymd timestamp(0), todoke_mailmake_ymd timestamp(0), goirai_mailsoshin_ymd timestamp(0),
  sashidashiprint_ymd timestamp(0), juryosyoprint_ymd timestamp(0), juryosyo_id text, oguchifdmake_ymd timestamp(0),
  okuripreprint_ymd timestamp(0), khikiuke_sagyo_ymd timestamp(0), haikan_sagyo_ymd timestamp(0),
  jiko_sagyo_ymd timestamp(0), daibikisokin_sagyo_ymd timestamp(0), hai_statussyuyaku_cd text,
  hai_statusmeisai_cd text, syukkamotosaki_kbn text, input_kbn text, input_hojo_kbn text, unchin_siyo_kbn text,
  yumail_spsiyo_kbn text, trans_sokosu_suryo numeric, trans_fukusuko_suryo numeric,
  trans_daibiki_shinadai_kingaku numeric, trans_daibiki_shinashohizei_kingaku numeric, trans_kamotsu_amn numeric,
  trans_shohin_jyuryo numeric, trans_shikii_jyuryo numeric, trans_songaiyosyo_amn numeric, del_kbn text,
  toroku_ymd timestamp(0), koshin_ymd timestamp(0), koshin_login_group_id text, koshin_login_user_id text,
  yoyaku_shikibetsu_cd text, cvs_hanbetsu_cd text, cvs_gyosya_cd text, cvs_cvs_cd text, cvs_cvs_nm text,
  cvs_tenpo_cd text, cvs_tenpo_nm text, cvs_ninsho_no text, matome_shinadai_kingaku numeric,
  matome_shinashohizei_kingaku numeric, matome_shinainshizei_kingaku numeric, matome_shinakazei_kingaku numeric,
  field_yobi01 text, field_yobi02 text, field_yobi03 text, field_yobi04 text, field_yobi05 text, field_yobi06 text,
  field_yobi07 text, field_yobi08 text, field_yobi09 text, field_yobi10 text, label_yuukou_ymd text
);

create table t070tpldpcplntrxbdw (
  com_member_id text, com_pc_id text, login_group_id text, login_user_id text, tpl_id text, meisai_no text,
  shohin_cd text, shohin_nm text, shohin_suryo numeric, shohin_jyuryo numeric, shohin_tanka numeric,
  tax_rate_kbn text, shohin_kingaku numeric, toroku_ymd timestamp(0), koshin_ymd timestamp(0),
  koshin_login_group_id text, koshin_login_user_id text
);

create table t070tpldpcplntrxcnf_1 (
  com_member_id text, com_pc_id text, login_group_id text, login_user_id text, entry_type text, tpl_id text,
  tpl_nm text, toroku_ymd timestamp(0), koshin_ymd timestamp(0), koshin_login_group_id text,
  koshin_login_user_id text
);

create table t070tpldpcplntrxcnf_2 (
  com_member_id text, com_pc_id text, login_group_id text, login_user_id text, tpl_id text, field_nm text,
  fix_kbn text, toroku_ymd timestamp(0), koshin_ymd timestamp(0), koshin_login_group_id text,
  koshin_login_user_id text
);

-- 送り状(印刷)設定; rows of com_member_id 0 / com_pc_id 0 / group 0 / user 0 are the template
create table t070prtlblcnfmst (
  com_member_id text, com_pc_id text, login_group_id text, login_user_id text, comprint_no text,
  comprint_eda_no numeric, use_kbn text, yupac_shitei_kbn text, yubin_mail_shitei_kbn text,
  teikei_yubin_shitei_kbn text, teikeigai_yubin_shitei_kbn text, haitatsushitei_zon_shitei_kbn text,
  pospacket_shitei_kbn text, atena_label_shitei_kbn text, yupac_motobarai_shitei_kbn text,
  yupac_chakubarai_shitei_kbn text, yupac_daibiki_shitei_kbn text, yupac_security_shitei_kbn text,
  yupac_child_shitei_kbn text, yupac_reizo_shitei_kbn text, yupac_ofuku_shitei_kbn text, yupac_kuko_shitei_kbn text,
  yupac_golf_shitei_kbn text, yupac_ski_shitei_kbn text, yupac_hagaki_shitei_kbn text, yubin_daibiki_shitei_kbn text,
  yubin_kakitome_shitei_kbn text, yubin_kani_kakitome_shitei_kbn text, yubin_tkiroku_shitei_kbn text,
  uketen_hikae_shitei_kbn text, yobi1_kbn text, yobi2_kbn text, yobi3_kbn text, yobi4_kbn text, yobi5_kbn text,
  yobi6_kbn text, yobi7_kbn text, yobi8_kbn text, yobi9_kbn text, yobi10_kbn text, rcdaplsttymd numeric,
  rcdapltmtymd numeric, toroku_ymd timestamp(0), koshin_ymd timestamp(0), koshin_login_group_id text,
  koshin_login_user_id text, yupacket_shitei_kbn text, convenience_uketori_kbn text, ittai_picking_kbn text,
  ittai_paid_kbn text, fuka_service_kbn text, shiteibasyo_direct_kbn text
);

-- 帳票定義
create table t070defldgshtmst (
  comprint_no text, report_type_nm text, primary key (comprint_no)
);

create table t070sepdefldgshtmsther (
  com_member_id text, com_pc_id text, login_group_id text, login_user_id text, comprint_no text,
  comprint_eda_no numeric, copy_no numeric, report_nm text, report_file_nm text, edit_kbn text, item_cnt numeric,
  ins_ymd timestamp(0), upd_ymd timestamp(0)
);

create table t070sepdefldgshtmstbdw (
  com_member_id text, com_pc_id text, login_group_id text, login_user_id text, comreport_no text,
  comprint_eda_no numeric, group_no text, group_eda_no numeric, edit_kbn text, datafield text, item_map_nm01 text,
  item_leteral01 text, break_kbn01 text, item_map_nm02 text, item_leteral02 text, break_kbn02 text,
  item_map_nm03 text, item_leteral03 text, break_kbn03 text, item_map_nm04 text, item_leteral04 text, font_nm text,
  font_size numeric, bold_kbn text, underline_kbn text, italic_kbn text, ins_ymd timestamp(0), upd_ymd timestamp(0)
);

create table t070climst (
  com_member_id text, com_pc_id text, login_group_id text, login_user_id text, kokyaku_key_cd text,
  kokyaku_long_seq text, kokyaku_otodoke_sbt text, kokyaku_goirai_sbt text, kokyaku_syuka_sbt text,
  kokyaku_zip text, kokyaku_adr1 text, kokyaku_adr2 text, kokyaku_adr3 text, kokyaku1_nm text, kokyaku2_nm text,
  kokyakukana1_kn text, kokyakukana2_kn text, keisho_kbn text, kokyaku_tel text, mail1_adr text, mail1_sbt text,
  mail2_adr text, mail2_sbt text, kyokudome_kbn text, haitatsumail_kbn text, saihaitatsumail_kbn text,
  kokyaku_jis text, niokurishiji_kbn text, todokemail_kbn text, todokehagaki_kbn text, motochaku_sbt text,
  daibiki_sbt text, del_kbn text, toroku_ymd timestamp(0), koshin_ymd timestamp(0), koshin_login_group_id text,
  koshin_login_user_id text
);

create table t070pdtmst (
  com_member_id text, com_pc_id text, login_group_id text, login_user_id text, shohin_cd text, shohin_nm text,
  shohin_jyuryo numeric, shohin_tanka numeric, tax_rate_kbn text, shohin_biko01 text, shohin_biko02 text,
  shohin_biko03 text, shohin_biko04 text, shohin_biko05 text, shohin_biko06 text, shohin_biko07 text,
  shohin_biko08 text, shohin_biko09 text, shohin_biko10 text, trans_shohin_suryo numeric, trans_yuso_kosu numeric,
  del_kbn text, toroku_ymd timestamp(0), koshin_ymd timestamp(0), koshin_login_group_id text,
  koshin_login_user_id text
);

create table t070atcmst (
  com_member_id text, com_pc_id text, login_group_id text, login_user_id text, kiji_cd text, kiji_nm text,
  bunrui_kbn text, del_kbn text, toroku_ymd timestamp(0), koshin_ymd timestamp(0), koshin_login_group_id text,
  koshin_login_user_id text
);

create table t070grpdlivryplcmst (
  com_member_id text, com_pc_id text, login_group_id text, login_user_id text, todoke_group_cd text,
  todoke_group_nm text, kokyaku_long_cd text, del_kbn text, toroku_ymd timestamp(0), koshin_ymd timestamp(0),
  koshin_login_group_id text, koshin_login_user_id text
);

-- 入出力設定 ヘッダ (フィルタ = data_nm)
create table t070mststginpoupher (
  com_member_id text, com_pc_id text, data_nm text, io_kbn text, data_type text, data_ptn text, file_path text,
  format_sbt text, data_form text, header_umu text, colheader_line_cnt numeric, rec_len numeric, sheet_nm text,
  kotei_pos numeric, kotei_len numeric, kotei_reccnt numeric, kotei_itemcnt numeric, rech_pos numeric,
  rech_size numeric, rech_kbn text, recb_kbn text, kugiri_kbn text, custom_separator text, kakomi_kbn text,
  kaigyo_kbn text, charset text, todokesaki_upd_kbn text, goirainushi_upd_kbn text, syukasaki_upd_kbn text,
  shohin_upd_kbn text, yuubin_sbt_trs_kbn text, weight_unit text, torikomi_cnd_kbn text, output_meisai text,
  number_boxed_kbn text, syuyaku_no text
);

-- 入出力設定 明細 (field_nm names a column of table_nm)
create table t070mststginpoupbdw (
  com_member_id text, com_pc_id text, data_nm text, io_kbn text, data_type text, data_ptn text, renban numeric,
  order_no numeric, field_nm text, field_janm text, table_nm text, item_pos numeric, bs_item_pos numeric,
  item_len numeric, item_fix text, bs_item_fix text, split_srt numeric, split_len numeric, trim_kbn text,
  bs_trim_kbn text, format_kbn text, bs_format_kbn text, header_break text, hb_kbn text, field_type text,
  field_size_sys numeric, field_size_deci numeric, check_not_null text, check_repeat text, check_s text,
  ret_inf text, def_value text, convert_s text, input_value text, column_row_no numeric, column_split_no numeric,
  column_len numeric, column_seq_no numeric
);

create table t070mststgauxinpoupbdw (
  com_member_id text, com_pc_id text, data_nm text, io_kbn text, renban numeric, field_nm text, field_janm text,
  table_nm text, item_pos numeric, item_len numeric, item_fix text, split_srt numeric, split_len numeric,
  trim_kbn text, format_kbn text, field_type text, ret_inf text, column_row_no numeric, column_split_no numeric,
  column_len numeric, column_seq_no numeric
);

create table t070mstconvrncod (
  com_member_id text, com_pc_id text, data_nm text, exchange_code_sbt text, henkanmae_cd text, henkanato1_cd text
);

create table t070mstconvrndlvcla (
  com_member_id text, com_pc_id text, data_nm text, user_haiso_sbt text, dest_yubin_sbt text, dest_horei_sbt text,
  dest_moto_chaku_sbt text, dest_sec_sbt text, dest_comprint_no text
);

create table t070mstcndcaptur (
  com_member_id text, com_pc_id text, data_nm text, disp_order bigint, cond_no bigint, weight_limit numeric,
  cnt_limit numeric, imp_exception_sbt text, err_file_full_path text
);

create table t070implistheader (
  com_member_id text, com_pc_id text, login_group_id text, login_user_id text, syori_no numeric, rec_no numeric,
  data_nm text, data_ptn text, dempyo_no text, kanri_no text, uketsuke_ymd timestamp(0), hasou_ymd timestamp(0),
  shukkakigen_ymd timestamp(0), tochakukigen_ymd timestamp(0), comhaiso_no text, mst_cd text, mstnm1_knj text,
  mstnm2_knj text, mstadr1_knj text, mstadr2_knj text, mstadr3_knj text, mst_tel text, mst_zip text, siwake_no text,
  haiten_cd text, haiten_nm text, juryo numeric, youseki numeric, unchin_juryo numeric, tanka numeric,
  toroku_ymd timestamp(0), koshin_ymd timestamp(0)
);

create table t070implistbody (
  syori_no numeric, rec_no numeric, renban numeric, field_nm text, err_naiyo text, taio_naiyo text, field_value text,
  syusei_kbn text
);

create table t070admshorino (
  com_member_id text, com_pc_id text, login_group_id text, login_user_id text, shori_no numeric, shori_date text,
  shori_kbn text, data_nm text, status_kbn text, todoke_group_cd text, toroku_ymd timestamp(0),
  koshin_ymd timestamp(0), koshin_login_group_id text, koshin_login_user_id text
);

create table t070convrnpslclacgopdt (
  yubin_sbt text, horei_sbt text, motochaku_sbt text, daibiki_sbt text, kakitome_security_sbt text,
  yupack_oufuk_kbn text, kukoriyo_kbn text, leisure_kbn text, over_25kg_kbn text, daibiki_matome_kbn text,
  label_print_shohin_cd text, kamotsu_shohin_cd text, yuubin_bunrui_cd text, tyui_cd text
);

-- 運賃表 (UnchinCalculator): unchin_kbn '0' ゆうパック (class_cd = サイズ区分、kinrin_amn は差出と届け先が同じ都道府県、
-- unchin_amn はそれ以外)、'1' 郵便 (class_cd = 郵便種別、定形外の規格外は種別 + 'K'、max_value = 重量 g かゆうパケットの
-- 厚さ cm の上限)、'2' 加算・割引 (class_cd = 名前、額は unchin_amn)
create table t070unchintariff (
  unchin_kbn text, class_cd text, max_value numeric, kinrin_amn numeric, unchin_amn numeric
);

create table t021postalcodelist (
  pslnum text, lclpbcbdycod text, besprvmilboxdiv text
);

create table t021sortno (
  pslnum text, srtnumtmnnum text, srtnumdlvstonum text, srtnumdlvstosrt text, dlvobscod text
);

create table t021office (
  corcod text, obscod text, obsnme text, officezip text, officename text, officejyusho text, allpfccod text,
  ctydivwadtwnvlgcod text
);

create table t021airport (
  name text, value_member text
);

create table t021exciserate (
  csptaxrat numeric, apl_stt_ymd numeric, apl_tmt_ymd numeric
);

create table t050ypksiz (
  rngcod text, value text, text text
);

-- RcdApl*: yyyymmdd text, compared with Format(now(),'yyyymmdd')
create table t030cmncompnameaddrmst (
  entcod text, rcdaplsttymd text, rcdapltmtymd text
);

create table t030cmncstmnameaddrmst (
  entcod text, bescod text, docsntclinme1 text, besadrstring text, besadrbanchibldnme text, rcdaplsttymd text,
  rcdapltmtymd text
);

create table t030cmncstmsct1nmaddrmst (
  entcod text, bescod text, dep001cod text, dep001nme text, rcdaplsttymd text, rcdapltmtymd text
);

create table t030cmncstmsct2nmaddrmst (
  entcod text, bescod text, dep001cod text, dep002cod text, dep002nme text, rcdaplsttymd text, rcdapltmtymd text
);

create table t030cmnspaycstmermst (
  entcod text, bescod text, apvcorcod text, apvobscod text, dpyapvnum text, rcdaplsttymd text, rcdapltmtymd text
);
