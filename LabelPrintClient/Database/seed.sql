-- Rows a first start needs: one member (PC 01 with user 1 in group 1, PC 02 without users), its dictionaries,
-- the settings and code lists the screens load, and the template rows (member 0 / PC 0) copied for new users.
-- Users and groups are numbered by T070Numbering.GetNo("004"/"005").ToString, so their ids are plain numbers.
-- The empty-password hash is the lower-case hex MD5 of "".

-- member, PCs, group, user
insert into t070memberdic values
  ('0000000001', '01', 'テスト会員', 20000101, 99991231, '1', '0', '0', '0', '0', '0', '0'),
  ('0000000001', '02', 'テスト会員', 20000101, 99991231, '1', '0', '0', '0', '0', '0', '0');

insert into t070grplinmst values
  ('0000000001', '01', '1', 'グループ1', '0', 'd41d8cd98f00b204e9800998ecf8427e', '0', now(), now(), '1', '1');
insert into t070grpmststg values
  ('0000000001', '01', '1', '1', '0', '0', now(), now(), '1', '1'),
  ('0000000001', '01', '1', '2', '0', '0', now(), now(), '1', '1'),
  ('0000000001', '01', '1', '3', '0', '0', now(), now(), '1', '1');

insert into t070usrlinmst (com_member_id, com_pc_id, login_user_id, login_user_name, login_group_id, del_kbn,
  haitatsumail_kbn, saihaitatsumail_kbn, haitatsukanryo_mail_kbn, kyokudome_mail_kbn, yupack_unchin_calc_kbn,
  yubin_unchin_calc_kbn, kounou_sashidashihyo_prt_kbn, betsunou_sashidashihyo_prt_kbn, tsuiseki_no_torikomi_flg,
  line_information_kbn, goirai_same_flg, branchshop_kbn, seikyu_tax_kbn, seikyu_tax_calc_kbn, reduced_tax_calc_kbn,
  shiharai_kigen_flg, toroku_ymd, koshin_ymd, koshin_login_group_id, koshin_login_user_id)
values ('0000000001', '01', '1', 'ユーザー1', '1', '0', '1', '1', '1', '1', '0', '0', '0', '0', '0', '1', '1', '0',
  '0', '0', '0', '0', now(), now(), '1', '1');

insert into t070memberlindic values
  ('0000000001', '01', '1', 20000101, 99991231, 'ユーザー1', '000001', '0', '0', '0', now(), now(), '1', '1');
insert into t070memberfardic values
  ('0000000001', '01', '000001', 20000101, 99991231, 'テスト差出事業所', '00000', '00000', '', '', '0', now(), now(), '1', '1');
insert into t070memberfarpdtdic values
  ('0000000001', '01', '000001', '00101', 20000101, 99991231, '00000000', '00000000', '00000000', '00000000', '0', '1',
   now(), now(), '1', '1'),
  ('0000000001', '01', '000001', '00103', 20000101, 99991231, '00000000', '00000000', '00000000', '00000000', '0', '1',
   now(), now(), '1', '1');
insert into t070convrnpslclacgopdt values
  ('0', '0', '0', '0', '0', '0', '0', '0', '0', '0', '00101', '101', '', ''),
  ('0', '0', '0', '1', '0', '0', '0', '0', '0', '0', '00103', '103', '', '');

insert into t070podstg values
  ('0000000001', '01', '1', '1', '0', '0', '', '', '', '', '', '', '', '0', '1', '0', '0', '0', '0', '0', '', '0',
   now(), now(), '1', '1', '10', '0', '', '');

-- numbering: 001 kanri_no, 002 kokyaku_long_seq, 004 user, 005 group, 006 syori_no, 008 集約番号
insert into t070numbering
  select '0000000001', p, k, case when p = '01' and k in ('004', '005') then 1 else 0 end
  from (values ('01'), ('02')) pc(p), (values ('001'), ('002'), ('004'), ('005'), ('006'), ('008')) kind(k);

-- settings: 7 = master sharing choices (code_no, constant01), 44 = re-search count after import, 70 = monitor interval
insert into t070sigstgmst (sys_code_id, code_no, code_nm, constant01) values
  ('7', '0', 'マスタ共有区分', '共通'),
  ('7', '1', 'マスタ共有区分', 'グループ別'),
  ('44', '0', '取込後再検索件数', '1000'),
  ('70', '0', '監視間隔', '0');

-- label settings (template rows and user 1's copy) and report names
insert into t070defldgshtmst values
  ('0000000', '管理帳票'), ('1100510', 'ゆうパック'), ('1100570', 'ゆうパック(代引)'), ('2100110', 'ゆうメール');
insert into t070prtlblcnfmst (com_member_id, com_pc_id, login_group_id, login_user_id, comprint_no, comprint_eda_no,
  use_kbn, yupac_shitei_kbn, yubin_mail_shitei_kbn, yupac_daibiki_shitei_kbn, rcdaplsttymd, rcdapltmtymd,
  toroku_ymd, koshin_ymd, koshin_login_group_id, koshin_login_user_id, yobi9_kbn, convenience_uketori_kbn,
  ittai_picking_kbn, ittai_paid_kbn)
select g.m, g.p, g.g, g.u, c.n, 1, '1', c.yp, c.ym, c.yd, 20000101, 99991231, now(), now(), g.g, g.u, '0', '0', '0', '0'
from (values ('0', '0', '0', '0'), ('0000000001', '01', '1', '1')) g(m, p, g, u),
     (values ('0000000', '0', '0', '0'), ('1100510', '1', '0', '0'), ('1100570', '1', '0', '1'),
             ('2100110', '0', '1', '0')) c(n, yp, ym, yd);

insert into t070sepdefldgshtmsther values
  ('0', '0', '0', '0', '0000000', 1, 1, '管理帳票', 'KanriReport', '0', 1, now(), now());
insert into t070sepdefldgshtmstbdw values
  ('0', '0', '0', '0', '0000000', 1, '01', 1, '0', 'kanri_no', '管理番号', '', '0', null, null, '0', null, null, '0',
   null, null, 'MS Gothic', 9, '0', '0', '0', now(), now());

-- shipment templates: one per entry type (01..07), input_kbn 'B' marks the default
insert into t070dtplpcplntrxher_1 (com_member_id, com_pc_id, login_group_id, login_user_id, kanri_no, meisai_no,
  meisai_eda_no, template_no, yubin_sbt, horei_sbt, motochaku_sbt, daibiki_sbt, kakitome_security_sbt,
  todoke_keisho_kbn, goirai_keisho_kbn, entry_type, tpl_id)
select '0', '0', '0', '0', 'TPL' || e, '1', '1', e, '0', '0', '0', '0', '0', '0', '0', e, e
from (values ('01'), ('02'), ('03'), ('04'), ('05'), ('06'), ('07')) t(e);
insert into t070dtplpcplntrxher_2 (com_member_id, com_pc_id, login_group_id, login_user_id, kanri_no, meisai_no,
  meisai_eda_no, syuka_keisho_kbn, waremono_kbn, namamono_kbn, binrui_kbn, sakasama_ng_kbn, shitadumi_ng_kbn,
  over_25kg_kbn, haitatsushitei_sbt, sashidashi_kbn, yupack_oufukuwari_kbn, yupack_fukusuwari_kbn,
  yupack_doitsuwari_kbn, yupack_seisakuwari_kbn, sou_kosu, yuso_kosu, kukoriyo_kbn, leisure_kbn)
select '0', '0', '0', '0', kanri_no, '1', '1', '0', '0', '0', '0', '0', '0', '0', '0', '0', '0', '0', '0', '0', 1, 1, '0', '0'
from t070dtplpcplntrxher_1;
insert into t070dtplpcplntrxher_3 (com_member_id, com_pc_id, login_group_id, login_user_id, kanri_no, meisai_no,
  meisai_eda_no, shiten_renkei_kbn, daibiki_matome_kbn, daibiki_sokin_kbn, input_kbn, input_hojo_kbn, del_kbn,
  toroku_ymd, koshin_ymd, koshin_login_group_id, koshin_login_user_id)
select '0', '0', '0', '0', kanri_no, '1', '1', '0', '0', '0', 'B', '0', '0', now(), now(), '0', '0'
from t070dtplpcplntrxher_1;
insert into t070tpldpcplntrxcnf_1
  select '0', '0', '0', '0', entry_type, tpl_id, '標準', now(), now(), '0', '0' from t070dtplpcplntrxher_1;
insert into t070tpldpcplntrxcnf_2
  select '0', '0', '0', '0', tpl_id, 'yubin_sbt', '0', now(), now(), '0', '0' from t070dtplpcplntrxher_1;
insert into t070tpldpcplntrxbdw (com_member_id, com_pc_id, login_group_id, login_user_id, tpl_id, meisai_no,
  shohin_suryo, tax_rate_kbn, toroku_ymd, koshin_ymd, koshin_login_group_id, koshin_login_user_id)
  select '0', '0', '0', '0', tpl_id, '1', 1, '10', now(), now(), '0', '0' from t070dtplpcplntrxher_1;

-- the member's copies, made as part 003 makes them for a new user: member and PC replaced (and, for the report
-- layouts, group and user as well), the other columns kept
do $$
declare t text;
begin
  foreach t in array array['t070dtplpcplntrxher_1', 't070dtplpcplntrxher_2', 't070dtplpcplntrxher_3',
    't070tpldpcplntrxcnf_1', 't070tpldpcplntrxcnf_2', 't070tpldpcplntrxbdw', 't070sepdefldgshtmsther',
    't070sepdefldgshtmstbdw'] loop
    execute 'create temp table c as select * from ' || t;
    update c set com_member_id = '0000000001', com_pc_id = '01';
    if t like 't070sepdef%' then
      update c set login_group_id = '1', login_user_id = '1';
    end if;
    execute 'insert into ' || t || ' select * from c';
    drop table c;
  end loop;
end $$;

-- code lists (T070CodMst): one line per code class, codes as code:name separated by |
insert into t070codmst (syscode1, code_no, code_nm, code_ryaku_nm, sort_no, apl_stt_ymd, apl_tmt_ymd)
select c, split_part(x, ':', 1), split_part(x, ':', 2), split_part(x, ':', 2), o, 20000101, 99991231
from (values
  ('郵便種別', '0:ゆうパック|1:ゆうメール|2:定形|3:定形外|4:配達時間帯指定|5:ポスパケット|6:宛名ラベル|7:定形配達時間帯指定|8:定形外配達時間帯指定|9:ゆうパケット'),
  ('保冷種別', '0:なし|1:冷蔵|2:冷凍'),
  ('元／着払い種別', '0:元払い|1:着払い|2:代引'),
  ('代引種別', '0:なし|1:代引'),
  ('書留／セキュリティ／特定記録種別', '0:なし|1:一般書留|2:簡易書留|3:特定記録|4:セキュリティ'),
  ('速達・配達日指定種別', '0:なし|1:速達|2:配達日指定|3:配達時間帯指定|6:休日配達'),
  ('配達時間帯区分', '0:指定なし|1:午前中|2:12時～14時|3:14時～16時|4:16時～18時|5:18時～20時|6:19時～21時'),
  ('配達時間帯区分（郵便）', '0:指定なし|1:午前中|2:午後'),
  ('発送予定時間区分', '0:指定なし|1:午前|2:午後'),
  ('支店連携可否区分', '0:連携しない|1:支店直接連携|2:全国連携'),
  ('出荷先発行可否区分', '0:発行しない|1:発行する'),
  ('支店連携区分', '0:なし|1:支店連携|2:全国連携'),
  ('入力区分', '1:ゆうパック|2:郵便|3:ゆうパケット|4:ゆうメール|5:ペーパレス|6:国際|7:コンビニ受取'),
  ('入力補助区分', '0:正常|1:警告あり|2:エラーあり|3:確認済み'),
  ('消費税率区分', '10:10%|8:8%(軽減)'),
  ('消費税計算区分', '0:切捨て|1:四捨五入|2:切上げ'),
  ('消費税課税負担者区分', '0:差出人|1:受取人'),
  ('商品サイズ区分', '60:60サイズ|80:80サイズ|100:100サイズ|120:120サイズ|140:140サイズ|160:160サイズ|170:170サイズ'),
  ('商品厚さ区分', '1:厚さ1cm|2:厚さ2cm|3:厚さ3cm'),
  ('重量ゆうパック区分', '0:通常|1:重量ゆうパック'),
  ('定形外郵便物規格設定区分', '0:規格内|1:規格外'),
  ('敬称区分', '0:様|1:御中|2:殿|3:なし'),
  ('メール１種別', '0:パソコン|1:携帯'),
  ('メール２種別', '0:パソコン|1:携帯'),
  ('局留め区分', '0:なし|1:郵便局留め'),
  ('郵便局留めメール利用区分', '0:利用しない|1:利用する'),
  ('お届け予定メール利用区分', '0:利用しない|1:利用する'),
  ('ご不在連絡メール利用区分', '0:利用しない|1:利用する'),
  ('お届け完了メール利用区分', '0:利用しない|1:利用する'),
  ('お届け通知はがき使用区分', '0:使用しない|1:使用する'),
  ('ご依頼主 利用者同一区分', '0:別|1:同一'),
  ('ご依頼主 メール利用区分', '0:利用しない|1:利用する'),
  ('荷送人指図区分', '0:なし|1:返送|2:放棄'),
  ('こわれもの区分', '0:なし|1:こわれもの'),
  ('なまもの区分', '0:なし|1:なまもの'),
  ('ビン類区分', '0:なし|1:ビン類'),
  ('逆さま厳禁区分', '0:なし|1:逆さま厳禁'),
  ('下積み厳禁区分', '0:なし|1:下積み厳禁'),
  ('差出方法区分', '0:窓口|1:集荷'),
  ('ゆうパック往復割引', '0:なし|1:あり'),
  ('ゆうパック複数個割引', '0:なし|1:あり'),
  ('ゆうパック同一割引', '0:なし|1:あり'),
  ('ゆうパック政策運賃割引', '0:なし|1:あり'),
  ('セット商品名ラベル印字区分', '0:印字しない|1:印字する'),
  ('空港利用区分', '0:なし|1:空港ゆうパック'),
  ('レジャー区分', '0:なし|1:ゴルフ|2:スキー'),
  ('送状発行場所区分', '0:自社|1:郵便局'),
  ('出荷先送状発行通知区分', '0:通知しない|1:通知する'),
  ('代引送金方法区分', '0:単票送金|1:まとめ送金'),
  ('代引まとめ区分', '0:まとめない|1:まとめる|2:完全合算'),
  ('代引まとめ決済種別', '0:なし|1:振替|2:総合口座'),
  ('引換金集約', '0:集約しない|1:集約する'),
  ('引換金計算種別', '0:通常|1:内税'),
  ('郵便番号エラー区分', '0:正常|1:エラー'),
  ('特殊輸送区分', '0:なし|1:あり'),
  ('支払方法区分', '0:現金|1:後納|2:別納'),
  ('適用特別料金種別', '0:なし|1:特別料金'),
  ('料金体系区分', '0:サイズ|1:重量'),
  ('料金印刷指示区分', '0:印刷する|1:印刷しない'),
  ('地帯区分', '0:通常|1:離島'),
  ('交付種別', '0:なし|1:交付'),
  ('出荷元先区分', '0:出荷元|1:出荷先'),
  ('運賃使用区分', '0:使用しない|1:使用する'),
  ('ゆうメール特別(承認)使用区分', '0:使用しない|1:使用する'),
  ('削除処理区分', '0:有効|1:削除'),
  ('事業所私書箱区分', '0:なし|1:事業所|2:私書箱'),
  ('コンビニ等判別コード', '1:ファミリーマート|2:セブン-イレブン|3:ローソン'),
  ('配達指定場所コード区分', '01:玄関前|02:宅配ボックス|03:メーターボックス|04:物置'),
  ('チャイム区分', '0:鳴らす|1:鳴らさない'),
  ('出力フィルタフォーマット種別', '1:ゆうパックプリント標準|2:楽天'),
  ('エラー内容種別', '01:必須項目未入力|02:既に登録済み|03:数値不正|04:桁数超過|05:日付不正|32:レコード読込異常|33:項目チェック異常|'
    '40:サイズ区分不正|41:配達指定時間帯不正|47:負の金額|52:分割開始位置不正|53:分割終了位置不正|54:分割開始・終了位置不正|A1:郵便番号に使えない文字|'
    'A2:電話番号に使えない文字|A3:重複データ|A4:コード不正|A5:局留め局なし|A6:局留め局が複数|A7:未入力|A8:取込対象外|'
    'A9:上限額超過|AA:代引品代が無効|AC:お問い合わせ番号なし|AD:追跡サービス対象外|AE:元着・代引の組合せ不正|'
    'AF:発送予定日より前の配達指定日|AG:プレー日が発送予定日より前|AH:追跡番号あり・送り状種別なし|AI:追跡番号取込不可|'
    'AJ:追跡番号がコンビニ判別コードと不一致|AK:コード変換不可|AL:商品情報なし|AM:代引まとめの個数不正|AN:重量不正|'
    'AO:郵便番号・JISコード取得不可|AP:郵便番号不正|AQ:地区外|AR:冷凍利用不可|AS:お客様管理番号不正|AU:追跡番号が数値でない|'
    'AV:チェックデジット不正|AW:配達指定日必須|AX:配達指定時間帯必須|AY:購入者名ありの代引不可|AZ:出荷日が範囲外|'
    'B0:配達指定日が出荷日から14日より後|B1:厚さ区分不正|B2:配達指定日なし|B3:配達指定日が発送予定日の2日後から11日後の範囲外|'
    'B4:配達指定日指定不可|B5:配達指定種別不正|B6:サイズ区分なし|B7:項目不足|B8:送り状種別が存在しない|B9:商品数量なし|'
    'BA:代引消費税金額が商品金額より大きい|BB:コンビニ名不正|BC:CVSコード・店番不正|BD:商品単価なし|BE:請求金額不正|'
    'BF:店名なし|BG:認証番号不正|BH:CVS業者コード不正|BI:受注番号不正|BJ:その他|BK:コンビニ受取の配達指定日不可|'
    'BL:コンビニ受取の配達時間帯不可|BM:冷凍とセキュリティの組合せ不可|BN:個数が負|BO:郵便種別取込不可|BP:追跡番号取込対象外|'
    'BQ:重量ゆうパック区分指定不可|BR:重量ゆうパックと書留・引受の組合せ不可|BS:コンビニ受取取込不可|BT:重量区分変更|BU:品名なし|'
    'BV:CVS業者コード変換|BW:コンビニ等判別コード取込不可'),
  ('対応内容種別', '01:初期値を設定|02:切り捨て|04:取込不可|07:値を補正|10:分割|11:変換|12:重量区分を設定|13:警告して取込|14:警告して取込(1kg超)|15:取込不可(3kg超)|16:警告して取込(重量区分)'),
  ('エラー修正区分', '1:修正済み|2:警告|3:エラー'),
  ('都道府県区分', '01:北海道|02:青森県|03:岩手県|04:宮城県|05:秋田県|06:山形県|07:福島県|08:茨城県|09:栃木県|10:群馬県|11:埼玉県|12:千葉県|13:東京都|14:神奈川県|15:新潟県|16:富山県|17:石川県|18:福井県|19:山梨県|20:長野県|21:岐阜県|22:静岡県|23:愛知県|24:三重県|25:滋賀県|26:京都府|27:大阪府|28:兵庫県|29:奈良県|30:和歌山県|31:鳥取県|32:島根県|33:岡山県|34:広島県|35:山口県|36:徳島県|37:香川県|38:愛媛県|39:高知県|40:福岡県|41:佐賀県|42:長崎県|43:熊本県|44:大分県|45:宮崎県|46:鹿児島県|47:沖縄県')
) v(c, l), unnest(string_to_array(l, '|')) with ordinality u(x, o);

-- part 003
-- PC 02's far code (the first user registered in install mode needs one), the post office of the far code, and the
-- postal COD product (yubin_sbt 1, daibiki 1) the far-code details show with its after-payment approval.
insert into t070memberfardic values
  ('0000000001', '02', '000001', 20000101, 99991231, 'テスト差出事業所', '00000', '00000', '', '', '0', now(), now(), '1', '1');
insert into t021office values ('00000', '00000', '銀座郵便局', '1000001', '銀座郵便局', '東京都千代田区千代田1-1', '13', '13101'),
  ('00001', '00001', '東京中央郵便局', '1000005', '東京中央郵便局', '東京都千代田区丸の内2-7-2', '13', '13101');
insert into t070convrnpslclacgopdt values
  ('1', '0', '0', '1', '0', '0', '0', '0', '0', '0', '00201', '201', '', '');
insert into t070memberfarpdtdic values
  ('0000000001', '01', '000001', '201', 20000101, 99991231, '12345678', '00000001', '00000000', '00000000', '2', '1',
   now(), now(), '1', '1');
insert into t030cmnspaycstmermst values ('12345678', '00000001', '00001', '00001', '第123号', '20000101', '99991231');

-- part 001
-- import filters (io_kbn 1) of member 0000000001 / PC 01, one per data pattern 1-6 as delimited text and one
-- fixed-length; layout rows: item_pos = column (text) or 1-based byte position (fixed, with item_len); field_type
-- 1 text (dates kept as text yyyyMMdd), 2 number, 3 date; item_fix = fixed value of a row not read from the file
insert into t070mststginpoupher (com_member_id, com_pc_id, data_nm, io_kbn, data_type, data_ptn, file_path, format_sbt,
  data_form, header_umu, colheader_line_cnt, rec_len, kugiri_kbn, custom_separator, kakomi_kbn, kaigyo_kbn, charset,
  todokesaki_upd_kbn, goirainushi_upd_kbn, syukasaki_upd_kbn, shohin_upd_kbn, yuubin_sbt_trs_kbn, weight_unit,
  torikomi_cnd_kbn, output_meisai, number_boxed_kbn) values
  ('0000000001', '01', '発送予定CSV', '1', '1', '1', '', '0', '1', '1', 1, null, '1', null, '1', '1', '1', '4', '4', '4', '4', '2', '2', '0', '0', '0'),
  ('0000000001', '01', '発送履歴TSV', '1', '1', '2', '', '0', '1', '1', 1, null, '2', null, '0', '1', '3', '4', '4', '4', '4', '2', '2', '0', '0', '0'),
  ('0000000001', '01', '顧客CSV', '1', '1', '3', '', '0', '1', '1', 1, null, '1', null, '1', '1', '3', '4', '4', '4', '4', '2', '2', '0', '0', '0'),
  ('0000000001', '01', '商品CSV', '1', '1', '4', '', '0', '1', '1', 1, null, '3', null, '2', '1', '1', '4', '4', '4', '4', '2', '2', '0', '0', '0'),
  ('0000000001', '01', '記事CSV', '1', '1', '5', '', '0', '1', '0', 0, null, '4', '|', '0', '1', '3', '4', '4', '4', '4', '2', '2', '0', '0', '0'),
  ('0000000001', '01', '届け先グループCSV', '1', '1', '6', '', '0', '1', '1', 1, null, '1', null, '1', '1', '3', '4', '4', '4', '4', '2', '2', '0', '0', '0'),
  ('0000000001', '01', '商品固定長', '1', '1', '4', '', '0', '3', '0', 0, 40, null, null, '0', '1', '1', '4', '4', '4', '4', '2', '2', '0', '0', '0');
insert into t070mststginpoupbdw (com_member_id, com_pc_id, data_nm, io_kbn, data_type, data_ptn, renban, order_no,
  field_nm, field_janm, table_nm, item_pos, item_len, field_type, field_size_sys, field_size_deci, check_not_null,
  check_repeat, trim_kbn, item_fix, check_s)
select '0000000001', '01', f, '1', '1', p, r, r, n, j, t, pos, len, ty, sz, 0, nn, rp, case when len is null then '1' else '9' end, d, case when pos is null then '-1' end
from (values
  ('発送予定CSV', '1', 1, 'okyakusama_kanri_no', 'お客様管理番号', '出荷予定トラン', 1, null, '1', 20, '1', '0', null),
  ('発送予定CSV', '1', 2, 'haisoyoteidd_ymd', '発送予定日', '出荷予定トラン', 2, null, '1', 10, '0', '0', null),
  ('発送予定CSV', '1', 3, 'todoke_kokyaku_zip', 'お届け先郵便番号', '出荷予定トラン', 3, null, '1', 8, '1', '0', null),
  ('発送予定CSV', '1', 4, 'todoke_kokyaku_adr1', 'お届け先住所1', '出荷予定トラン', 4, null, '1', 40, '1', '0', null),
  ('発送予定CSV', '1', 5, 'todoke_kokyaku1_nm', 'お届け先名1', '出荷予定トラン', 5, null, '1', 40, '1', '0', null),
  ('発送予定CSV', '1', 6, 'todoke_kokyaku_tel', 'お届け先電話番号', '出荷予定トラン', 6, null, '1', 13, '0', '0', null),
  ('発送予定CSV', '1', 7, 'shohin_nm', '品名', '出荷予定トラン', 7, null, '1', 50, '0', '0', null),
  ('発送予定CSV', '1', 8, 'shohin_suryo', '数量', '出荷予定トラン', 8, null, '2', 5, '0', '0', null),
  ('発送予定CSV', '1', 9, 'yubin_sbt', '郵便物種別', '出荷予定トラン', 9, null, '1', 1, '0', '0', null),
  ('発送予定CSV', '1', 10, 'shohin_cd', '商品コード', '出荷予定トラン', 10, null, '1', 20, '0', '0', null),
  ('発送予定CSV', '1', 11, 'shohin_jyuryo', '重量', '出荷予定トラン', 11, null, '2', 6, '0', '0', null),
  ('発送予定CSV', '1', 12, 'shohin_tanka', '単価', '出荷予定トラン', 12, null, '2', 8, '0', '0', null),
  ('発送予定CSV', '1', 13, 'input_kbn', '入力区分', '出荷予定トラン', null, null, '1', 1, '0', '0', null),
  ('発送予定CSV', '1', 14, 'syukka_kigen_ymd', '出荷期限日', '出荷予定トラン', null, null, '1', 10, '0', '0', null),
  ('発送予定CSV', '1', 15, 'tochaku_kigen_ymd', '到着期限日', '出荷予定トラン', null, null, '1', 10, '0', '0', null),
  ('発送履歴TSV', '2', 1, 'okyakusama_kanri_no', 'お客様管理番号', '出荷予定トラン', 1, null, '1', 20, '1', '0', null),
  ('発送履歴TSV', '2', 2, 'haisoyoteidd_ymd', '発送予定日', '出荷予定トラン', 2, null, '1', 10, '0', '0', null),
  ('発送履歴TSV', '2', 3, 'todoke_kokyaku_zip', 'お届け先郵便番号', '出荷予定トラン', 3, null, '1', 8, '1', '0', null),
  ('発送履歴TSV', '2', 4, 'todoke_kokyaku_adr1', 'お届け先住所1', '出荷予定トラン', 4, null, '1', 40, '1', '0', null),
  ('発送履歴TSV', '2', 5, 'todoke_kokyaku1_nm', 'お届け先名1', '出荷予定トラン', 5, null, '1', 40, '1', '0', null),
  ('発送履歴TSV', '2', 6, 'todoke_kokyaku_tel', 'お届け先電話番号', '出荷予定トラン', 6, null, '1', 13, '0', '0', null),
  ('発送履歴TSV', '2', 7, 'shohin_jyuryo_amn', '重量', '出荷予定トラン', 7, null, '2', 6, '0', '0', null),
  ('発送履歴TSV', '2', 8, 'yubin_sbt', '郵便物種別', '出荷予定トラン', null, null, '1', 1, '0', '0', '1'),
  ('発送履歴TSV', '2', 9, 'input_kbn', '入力区分', '出荷予定トラン', null, null, '1', 1, '0', '0', null),
  ('顧客CSV', '3', 1, 'kokyaku_key_cd', '顧客コード', 'T070CliMst', 1, null, '1', 20, '1', '1', null),
  ('顧客CSV', '3', 2, 'kokyaku1_nm', '顧客名1', 'T070CliMst', 2, null, '1', 40, '1', '0', null),
  ('顧客CSV', '3', 3, 'kokyaku_zip', '郵便番号', 'T070CliMst', 3, null, '1', 8, '1', '0', null),
  ('顧客CSV', '3', 4, 'kokyaku_adr1', '住所1', 'T070CliMst', 4, null, '1', 40, '1', '0', null),
  ('顧客CSV', '3', 5, 'kokyaku_tel', '電話番号', 'T070CliMst', 5, null, '1', 13, '0', '0', null),
  ('顧客CSV', '3', 6, 'kokyaku_otodoke_sbt', 'お届け先', 'T070CliMst', null, null, '1', 1, '0', '0', '1'),
  ('商品CSV', '4', 1, 'shohin_cd', '商品コード', 'T070PdtMst', 1, null, '1', 20, '1', '1', null),
  ('商品CSV', '4', 2, 'shohin_nm', '商品名', 'T070PdtMst', 2, null, '1', 50, '1', '0', null),
  ('商品CSV', '4', 3, 'shohin_jyuryo', '重量', 'T070PdtMst', 3, null, '2', 6, '0', '0', null),
  ('商品CSV', '4', 4, 'shohin_tanka', '単価', 'T070PdtMst', 4, null, '2', 8, '0', '0', null),
  ('記事CSV', '5', 1, 'kiji_cd', '記事コード', 'T070AtcMst', 1, null, '1', 10, '1', '1', null),
  ('記事CSV', '5', 2, 'kiji_nm', '記事名', 'T070AtcMst', 2, null, '1', 40, '1', '0', null),
  ('届け先グループCSV', '6', 1, 'todoke_group_cd', '届け先グループコード', 'T070GrpDlivryPlcMst', 1, null, '1', 10, '1', '0', null),
  ('届け先グループCSV', '6', 2, 'todoke_group_nm', '届け先グループ名', 'T070GrpDlivryPlcMst', 2, null, '1', 40, '0', '0', null),
  ('届け先グループCSV', '6', 3, 'kokyaku_long_cd', '顧客コード', 'T070GrpDlivryPlcMst', 3, null, '1', 20, '0', '0', null),
  ('商品固定長', '4', 1, 'shohin_cd', '商品コード', 'T070PdtMst', 1, 10, '1', 10, '1', '1', null),
  ('商品固定長', '4', 2, 'shohin_nm', '商品名', 'T070PdtMst', 11, 20, '1', 20, '1', '0', null),
  ('商品固定長', '4', 3, 'shohin_tanka', '単価', 'T070PdtMst', 31, 10, '2', 8, '0', '0', null)
) v(f, p, r, n, j, t, pos, len, ty, sz, nn, rp, d);
-- shipment filters in record layouts 2 (kotei_*: the line repeats 2 blocks of 2 items from column 5; the import reads
-- this layout in the system encoding, so no charset) and 3 (rech_*: the
-- line kind in column 1, H header and D detail; hb_kbn tells which line an item is read from)
insert into t070mststginpoupher (com_member_id, com_pc_id, data_nm, io_kbn, data_type, data_ptn, format_sbt, data_form,
  header_umu, colheader_line_cnt, kotei_pos, kotei_reccnt, kotei_itemcnt, rech_pos, rech_kbn, recb_kbn, kugiri_kbn,
  kakomi_kbn, kaigyo_kbn, charset, todokesaki_upd_kbn, goirainushi_upd_kbn, syukasaki_upd_kbn, shohin_upd_kbn,
  yuubin_sbt_trs_kbn, weight_unit, torikomi_cnd_kbn) values
  ('0000000001', '01', '発送予定明細繰返し', '1', '2', '1', '0', '1', '0', 0, 5, 2, 2, null, null, null, '1', '0', '1', null,
   '4', '4', '4', '4', '2', '2', '0'),
  ('0000000001', '01', '発送予定ヘッダ明細', '1', '3', '1', '0', '1', '0', 0, null, null, null, 1, 'H', 'D', '1', '0', '1', '1',
   '4', '4', '4', '4', '2', '2', '0');
insert into t070mststginpoupbdw (com_member_id, com_pc_id, data_nm, io_kbn, data_type, data_ptn, renban, order_no,
  field_nm, field_janm, table_nm, item_pos, hb_kbn, item_fix, field_type, field_size_sys, field_size_deci, check_not_null,
  check_repeat, trim_kbn, check_s)
select '0000000001', '01', f, '1', l, '1', r, r, n, j, '出荷予定トラン', case when l = '2' then pos2 else pos3 end, h, x, ty, 40, 0,
  nn, '0', '1', '-1'
from (values ('発送予定明細繰返し', '2'), ('発送予定ヘッダ明細', '3')) filter(f, l), (values
  (1, 'okyakusama_kanri_no', 'お客様管理番号', 1, 2, 'H', null, '1', '0'),
  (2, 'todoke_kokyaku_zip', 'お届け先郵便番号', 2, 3, 'H', null, '1', '1'),
  (3, 'todoke_kokyaku_adr1', 'お届け先住所1', 3, 4, 'H', null, '1', '1'),
  (4, 'todoke_kokyaku1_nm', 'お届け先名1', 4, 5, 'H', null, '1', '1'),
  (5, 'shohin_nm', '品名', 5, 2, 'D', null, '1', '0'),
  (6, 'shohin_suryo', '数量', 6, 3, 'D', null, '2', '0'),
  (7, 'yubin_sbt', '郵便物種別', null, null, 'H', '0', '1', '0'),
  (8, 'input_kbn', '入力区分', null, null, 'H', null, '1', '0')
) v(r, n, j, pos2, pos3, h, x, ty, nn);
-- code conversion (exchange_code_sbt 1 = yubin_sbt) and import conditions used by the shipment filter
insert into t070mstconvrncod values
  ('0000000001', '01', '発送予定CSV', '1', 'P', '0');
insert into t070mstcndcaptur values
  ('0000000001', '01', '発送予定CSV', 1, 1, 999999, 99999, '0', '');
-- settings the import reads: 56 = amount limits (entry 5: the cash-on-delivery summary limit in constant01)
insert into t070sigstgmst (sys_code_id, code_no, code_nm, constant01) values
  ('56', '5', '代引まとめ上限金額', '300000');

-- part 002
-- fare tariff (UnchinCalculator), the shipping products under the codes the fare and multi-parcel checks look up,
-- the sender office, and a tracking-number range for printing
insert into t070unchintariff (unchin_kbn, class_cd, max_value, kinrin_amn, unchin_amn) values
  ('0', '60', 0, 810, 1100), ('0', '80', 0, 1100, 1390), ('0', '100', 0, 1390, 1700), ('0', '120', 0, 1640, 1990),
  ('0', '140', 0, 1900, 2310), ('0', '160', 0, 2100, 2520), ('0', '170', 0, 2500, 2950),
  ('1', '2', 50, 110, 110), ('1', '3', 50, 140, 140), ('1', '3', 100, 180, 180), ('1', '3', 150, 270, 270),
  ('1', '3', 250, 320, 320), ('1', '3', 500, 510, 510), ('1', '3', 1000, 750, 750), ('1', '3K', 50, 260, 260),
  ('1', '3K', 100, 290, 290), ('1', '3K', 150, 390, 390), ('1', '3K', 250, 450, 450), ('1', '3K', 500, 660, 660),
  ('1', '3K', 1000, 920, 920), ('1', '3K', 2000, 1350, 1350), ('1', '3K', 4000, 1750, 1750), ('1', '1', 150, 180, 180),
  ('1', '1', 250, 215, 215), ('1', '1', 500, 310, 310), ('1', '1', 1000, 360, 360), ('1', '4', 6, 85, 85),
  ('1', '5', 4000, 430, 430), ('1', '6', 1000, 210, 210), ('1', '7', 250, 620, 620), ('1', '7', 1000, 1010, 1010),
  ('1', '8', 250, 580, 580), ('1', '8', 1000, 1010, 1010), ('1', '9', 1, 250, 250), ('1', '9', 2, 310, 310),
  ('1', '9', 3, 360, 360), ('2', 'horei1', 0, 330, 330), ('2', 'horei2', 0, 330, 330), ('2', 'daibiki', 0, 265, 265),
  ('2', 'kakitome1', 0, 480, 480), ('2', 'kakitome2', 0, 350, 350), ('2', 'kakitome3', 0, 210, 210),
  ('2', 'kakitome4', 0, 380, 380), ('2', 'sokutatsu', 0, 300, 300), ('2', 'mochikomi', 0, 120, 120),
  ('2', 'fukusu', 0, 60, 60), ('2', 'doitsu', 0, 60, 60);
insert into t070memberfarpdtdic values
  ('0000000001', '01', '000001', '101', 20000101, 99991231, '00000000', '00000000', '00000000', '00000000', '0', '1',
   now(), now(), '1', '1'),
  ('0000000001', '01', '000001', '103', 20000101, 99991231, '00000000', '00000000', '00000000', '00000000', '0', '1',
   now(), now(), '1', '1');
insert into t070tsuisekino values
  ('0000000001', '01', '0', '1', '101', 123450000000, 123459999999, '', '0');
-- the far code's product under the cargo code of postal mail without COD (ゆうパック and its COD are above)
insert into t070convrnpslclacgopdt values
  ('1', '0', '0', '0', '0', '0', '0', '0', '0', '0', '00202', '202', '', '');
insert into t070memberfarpdtdic values
  ('0000000001', '01', '000001', '202', 20000101, 99991231, '00000000', '00000000', '00000000', '00000000', '0', '1',
   now(), now(), '1', '1');
-- postal codes of the address dictionary (stubs/SHRJIS/SHRJIS.txt) with their local body codes and sorting numbers
insert into t021postalcodelist
  select z, j, '0' from (values ('0600000', '01101'), ('0600001', '01101'), ('9800000', '04101'), ('1000000', '13101'),
    ('1000001', '13101'), ('1000005', '13101'), ('1040061', '13102'), ('1050000', '13103'), ('1600000', '13104'),
    ('2310000', '14104'), ('4600000', '23106'), ('6040000', '26104'), ('5300000', '27127'), ('8120000', '40132'),
    ('9000000', '47201')) v(z, j);
insert into t021sortno select pslnum, '1', substr(pslnum, 1, 3), '0', '00001' from t021postalcodelist;

-- part 001 (excel/export)
-- an Excel import filter for products, and export filters (io_kbn 2) for data patterns 1-6: CSV / TSV, fixed-length
-- text (data_form 3, item_len = width) and .xls (data_form 2); the header comes from the layout's field_janm, or
-- for a format kind (format_sbt) from the code master 'フォーマット種別別見出し' (syscode2 = format kind, syscode3 = line)
insert into t070mststginpoupher (com_member_id, com_pc_id, data_nm, io_kbn, data_type, data_ptn, file_path, format_sbt,
  data_form, header_umu, colheader_line_cnt, sheet_nm, kugiri_kbn, kakomi_kbn, kaigyo_kbn, charset, todokesaki_upd_kbn,
  goirainushi_upd_kbn, syukasaki_upd_kbn, shohin_upd_kbn, yuubin_sbt_trs_kbn, weight_unit, torikomi_cnd_kbn,
  output_meisai, number_boxed_kbn)
select '0000000001', '01', n, io, '1', p, '', f, df, h, h::numeric, sh, k, q, '3', cs, '0', '0', '0', '0', '0', '2', '0', '0', '0'
from (values
  ('商品Excel', '1', '4', '', '2', '1', null, null, '0', '1'),
  ('発送予定CSV出力', '2', '1', 'O_YU-PRINT_SYUKKA', '1', '1', null, '1', '1', '1'),
  ('発送履歴CSV出力', '2', '2', '', '1', '1', null, '1', '1', '3'),
  ('顧客固定長出力', '2', '3', '', '3', '0', null, null, '0', '1'),
  ('商品Excel出力', '2', '4', '', '2', '1', '商品', null, '0', '1'),
  ('記事TSV出力', '2', '5', '', '1', '1', null, '2', '0', '3'),
  ('届け先グループCSV出力', '2', '6', '', '1', '0', null, '3', '1', '3')
) v(n, io, p, f, df, h, sh, k, q, cs);
insert into t070mststginpoupbdw (com_member_id, com_pc_id, data_nm, io_kbn, data_type, data_ptn, renban, order_no,
  field_nm, field_janm, table_nm, item_pos, item_len, field_type, field_size_sys, field_size_deci, check_not_null,
  check_repeat, trim_kbn, def_value, check_s, column_row_no, column_split_no)
select '0000000001', '01', f, io, '1', p, pos, pos, n, j,
  (array['出荷予定トラン', '出荷予定トラン', 'T070CliMst', 'T070PdtMst', 'T070AtcMst', 'T070GrpDlivryPlcMst'])[p::int],
  pos, len, ty, len, 0, nn, nn, '1', null, null, 1, 1
from (values
  ('商品Excel', '1', '4', 1, 'shohin_cd', '商品コード', 20, '1', '1'),
  ('商品Excel', '1', '4', 2, 'shohin_nm', '商品名', 50, '1', '1'),
  ('商品Excel', '1', '4', 3, 'shohin_tanka', '単価', 8, '2', '0'),
  ('発送予定CSV出力', '2', '1', 1, 'okyakusama_kanri_no', 'お客様管理番号', 20, '1', '0'),
  ('発送予定CSV出力', '2', '1', 2, 'todoke_kokyaku1_nm', 'お届け先名1', 40, '1', '0'),
  ('発送予定CSV出力', '2', '1', 3, 'shohin_nm#1', '品名1', 50, '1', '0'),
  ('発送予定CSV出力', '2', '1', 4, 'shohin_suryo#1', '数量1', 5, '2', '0'),
  ('発送履歴CSV出力', '2', '2', 1, 'okyakusama_kanri_no', 'お客様管理番号', 20, '1', '0'),
  ('発送履歴CSV出力', '2', '2', 2, 'todoke_kokyaku1_nm', 'お届け先名1', 40, '1', '0'),
  ('発送履歴CSV出力', '2', '2', 3, 'saki_login_user_nm', '出荷先', 40, '1', '0'),
  ('顧客固定長出力', '2', '3', 1, 'kokyaku_key_cd', '顧客コード', 10, '1', '0'),
  ('顧客固定長出力', '2', '3', 2, 'kokyaku1_nm', '顧客名1', 20, '1', '0'),
  ('顧客固定長出力', '2', '3', 3, 'kokyaku_tel', '電話番号', 13, '1', '0'),
  ('商品Excel出力', '2', '4', 1, 'shohin_cd', '商品コード', 20, '1', '0'),
  ('商品Excel出力', '2', '4', 2, 'shohin_nm', '商品名', 50, '1', '0'),
  ('商品Excel出力', '2', '4', 3, 'shohin_tanka', '単価', 8, '2', '0'),
  ('記事TSV出力', '2', '5', 1, 'kiji_cd', '記事コード', 10, '1', '0'),
  ('記事TSV出力', '2', '5', 2, 'kiji_nm', '記事名', 40, '1', '0'),
  ('届け先グループCSV出力', '2', '6', 1, 'todoke_group_cd', '届け先グループコード', 10, '1', '0'),
  ('届け先グループCSV出力', '2', '6', 2, 'kokyaku_long_cd', '顧客コード', 20, '1', '0')
) v(f, io, p, pos, n, j, len, ty, nn);
-- a computed column (@@_ tag, read only for data patterns 1/2 with a format kind) and its header line
insert into t070mststgauxinpoupbdw (com_member_id, com_pc_id, data_nm, io_kbn, renban, field_nm, item_fix, column_seq_no,
  column_len, column_row_no, column_split_no) values
  ('0000000001', '01', '発送予定CSV出力', '2', 5, '_itemfix', '@@_eb発行種別', 5, 0, 1, 1);
insert into t070codmst (syscode1, syscode2, syscode3, code_no, code_nm, code_ryaku_nm, sort_no, apl_stt_ymd, apl_tmt_ymd)
select 'フォーマット種別別見出し', 'O_YU-PRINT_SYUKKA', '01', o::text, x, x, o, 20000101, 99991231
from unnest(array['お客様管理番号', 'お届け先名', '品名', '数量', '発行種別']) with ordinality u(x, o);
