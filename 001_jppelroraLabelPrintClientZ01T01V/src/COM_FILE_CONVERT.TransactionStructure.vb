' Builds one transaction record of type T070DpcPlnTrxHer.T070DpcPlnTrxData from a DataTable, as a
' private helper inside the partial class COM_FILE_CONVERT. Four identity fields of the record's
' Head come from the current SystemContext. All other Head fields are copied from the table, one
' GetFieldValue call per column. Each call passes the table together with a column-name string
' that matches the property it fills, so the table's column names act as the mapping between the
' two. The method keeps no state between calls, and each call returns a new object.
Imports System.Data.SqlClient
Imports jp.pelrora.LabelPrintClient.Z01I01V01
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Configuration
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Entity
Imports System.io
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Utility

Partial Public Class COM_FILE_CONVERT

    Private Shared Function CreateTransactionStructure(ByVal ItemNewDataTable As DataTable) As T070DpcPlnTrxHer.T070DpcPlnTrxData
        ' A fresh instance is made on every call, so two records built from different tables never
        ' share a Head. Changing one returned record cannot affect another.
        Dim TransStructureTmp As New T070DpcPlnTrxHer.T070DpcPlnTrxData

        ' Every assignment inside this With block targets TransStructureTmp.Head. No assignment
        ' uses the value set by an earlier one: each reads either SystemContext or
        ' ItemNewDataTable directly. Apart from any effects inside GetFieldValue itself, the order
        ' of the lines therefore does not change the result. The Japanese comment above each line
        ' names the business meaning of that field. The property name and the column-name string
        ' must be kept spelled the same, because the string alone decides which column is read.
        With TransStructureTmp.Head
            ' The member ID is stamped from the running session in SystemContext, not read from
            ' ItemNewDataTable. As a result, any com_member_id column the table holds is ignored
            ' by this method. The table's own origin values are kept separately in the moto_*
            ' fields filled below, for example moto_commember_id.
            .com_member_id = SystemContext.ComMemberID
            ' The PC ID also comes from the current SystemContext at the moment of the call. The
            ' table's origin PC value is carried separately in moto_pc_id, and the table's
            ' processing-destination value in saki_com_pc_id.
            .com_pc_id = SystemContext.ComPcID
            ' The login group is taken from the current session. By contrast, the updater group
            ' koshin_login_group_id further down is read from the table rather than from
            ' SystemContext. After this method runs, the two can therefore hold different values.
            .login_group_id = SystemContext.LoginGroupID
            ' This is the last field set from SystemContext; from the next assignment on,
            ' everything comes from ItemNewDataTable. The updater user koshin_login_user_id is
            ' likewise read from the table and is not replaced with this session user ID.
            .login_user_id = SystemContext.LoginUserID

            '管理No
            .kanri_no = GetFieldValue("kanri_no", ItemNewDataTable)
            '明細No
            .meisai_no = GetFieldValue("meisai_no", ItemNewDataTable)
            '明細枝番号
            .meisai_eda_no = GetFieldValue("meisai_eda_no", ItemNewDataTable)
            '集約管理No
            .syuyaku_kanri_no = GetFieldValue("syuyaku_kanri_no", ItemNewDataTable)
            '元COM会員ID
            .moto_commember_id = GetFieldValue("moto_commember_id", ItemNewDataTable)
            '元PC固有番号
            .moto_pc_id = GetFieldValue("moto_pc_id", ItemNewDataTable)
            '元ログイングループID
            .moto_login_group_id = GetFieldValue("moto_login_group_id", ItemNewDataTable)
            '元ログインユーザーID
            .moto_login_user_id = GetFieldValue("moto_login_user_id", ItemNewDataTable)
            '元ログイングループ名
            .moto_login_group_nm = GetFieldValue("moto_login_group_nm", ItemNewDataTable)
            '元ログインユーザー名
            .moto_login_user_nm = GetFieldValue("moto_login_user_nm", ItemNewDataTable)
            '元郵便番号
            .moto_zip = GetFieldValue("moto_zip", ItemNewDataTable)
            '元電話番号
            .moto_tel = GetFieldValue("moto_tel", ItemNewDataTable)
            '元ＪＩＳコード
            .moto_jis = GetFieldValue("moto_jis", ItemNewDataTable)
            '元住所（番地）
            .moto_adr_banchi = GetFieldValue("moto_adr_banchi", ItemNewDataTable)
            '元住所（号）
            .moto_adr_gou = GetFieldValue("moto_adr_gou", ItemNewDataTable)
            '元住所（ビル名）
            .moto_adr_biru = GetFieldValue("moto_adr_biru", ItemNewDataTable)
            '設定テンプレート管理No
            .template_no = GetFieldValue("template_no", ItemNewDataTable)
            '届け先グループコード
            .todoke_group_cd = GetFieldValue("todoke_group_cd", ItemNewDataTable)
            '届け先グループ内連番
            .todoke_group_bat_no = GetFieldValue("todoke_group_bat_no", ItemNewDataTable)
            '処理通番
            .syori_no = GetFieldValue("syori_no", ItemNewDataTable)
            'お客様管理番号
            .okyakusama_kanri_no = GetFieldValue("okyakusama_kanri_no", ItemNewDataTable)
            '追跡番号
            .tsuiseki_no = GetFieldValue("tsuiseki_no", ItemNewDataTable)
            '代表追跡番号
            .daihyo_tsuiseki_no = GetFieldValue("daihyo_tsuiseki_no", ItemNewDataTable)
            '受付年月日
            .uketsuke_ymd = GetFieldValue("uketsuke_ymd", ItemNewDataTable)
            '配送予定日時（年月日）
            .haisoyoteidd_ymd = GetFieldValue("haisoyoteidd_ymd", ItemNewDataTable)
            '配送予定日時（時間区分）
            .haisoyoteitime_kbn = GetFieldValue("haisoyoteitime_kbn", ItemNewDataTable)
            '発送年月日
            .hassou_ymd = GetFieldValue("hassou_ymd", ItemNewDataTable)
            '出荷期限年月日
            .syukka_kigen_ymd = GetFieldValue("syukka_kigen_ymd", ItemNewDataTable)
            '到着期限年月日
            .tochaku_kigen_ymd = GetFieldValue("tochaku_kigen_ymd", ItemNewDataTable)
            '郵便種別
            .yubin_sbt = GetFieldValue("yubin_sbt", ItemNewDataTable)
            '便種類
            .horei_sbt = GetFieldValue("horei_sbt", ItemNewDataTable)
            '元着区分
            .motochaku_sbt = GetFieldValue("motochaku_sbt", ItemNewDataTable)
            '代引種別
            .daibiki_sbt = GetFieldValue("daibiki_sbt", ItemNewDataTable)
            '書留等セキュリティ種別
            .kakitome_security_sbt = GetFieldValue("kakitome_security_sbt", ItemNewDataTable)
            '配達日指定郵便
            .haitatsu_zon_shiteiyubin_sbt = GetFieldValue("haitatsu_zon_shiteiyubin_sbt", ItemNewDataTable)
            '印刷管理No
            .print_no = GetFieldValue("print_no", ItemNewDataTable)
            'お届け先顧客キー
            .todoke_kokyaku_key_cd = GetFieldValue("todoke_kokyaku_key_cd", ItemNewDataTable)
            'お届け先郵便番号
            .todoke_kokyaku_zip = GetFieldValue("todoke_kokyaku_zip", ItemNewDataTable)
            'お届け先住所１
            .todoke_kokyaku_adr1 = GetFieldValue("todoke_kokyaku_adr1", ItemNewDataTable)
            'お届け先住所２
            .todoke_kokyaku_adr2 = GetFieldValue("todoke_kokyaku_adr2", ItemNewDataTable)
            'お届け先住所３
            .todoke_kokyaku_adr3 = GetFieldValue("todoke_kokyaku_adr3", ItemNewDataTable)
            'お届け先名１
            .todoke_kokyaku1_nm = GetFieldValue("todoke_kokyaku1_nm", ItemNewDataTable)
            'お届け先名２
            .todoke_kokyaku2_nm = GetFieldValue("todoke_kokyaku2_nm", ItemNewDataTable)
            'お届け先名カナ１
            .todoke_kokyakukana1_kn = GetFieldValue("todoke_kokyakukana1_kn", ItemNewDataTable)
            'お届け先名カナ２
            .todoke_kokyakukana2_kn = GetFieldValue("todoke_kokyakukana2_kn", ItemNewDataTable)
            'お届け先敬称区分
            .todoke_keisho_kbn = GetFieldValue("todoke_keisho_kbn", ItemNewDataTable)
            'お届け先電話番号
            .todoke_kokyaku_tel = GetFieldValue("todoke_kokyaku_tel", ItemNewDataTable)
            'お届け先メールアドレス１
            .todoke_mail1_adr = GetFieldValue("todoke_mail1_adr", ItemNewDataTable)
            'お届け先メールアドレス１種別
            .todoke_mail1_sbt = GetFieldValue("todoke_mail1_sbt", ItemNewDataTable)
            'お届け先メールアドレス２
            .todoke_mail2_adr = GetFieldValue("todoke_mail2_adr", ItemNewDataTable)
            'お届け先メールアドレス２種別
            .todoke_mail2_sbt = GetFieldValue("todoke_mail2_sbt", ItemNewDataTable)
            '持出区分
            .todoke_kyokudome_kbn = GetFieldValue("todoke_kyokudome_kbn", ItemNewDataTable)
            'お届け先郵便局郵便番号
            .todoke_kyokudome_zip = GetFieldValue("todoke_kyokudome_zip", ItemNewDataTable)
            'お届け先郵便局支店名
            .todoke_kyokudome_shiten_nm = GetFieldValue("todoke_kyokudome_shiten_nm", ItemNewDataTable)
            'お届け先郵便局住所
            .todoke_kyokudome_adr = GetFieldValue("todoke_kyokudome_adr", ItemNewDataTable)
            '郵便局留めメール区分
            .todoke_kyokudomemail_kbn = GetFieldValue("todoke_kyokudomemail_kbn", ItemNewDataTable)
            'お届け先配達メール区分
            .todoke_haitatsumail_kbn = GetFieldValue("todoke_haitatsumail_kbn", ItemNewDataTable)
            '再配達メール区分
            .todoke_saihaitatsumail_kbn = GetFieldValue("todoke_saihaitatsumail_kbn", ItemNewDataTable)
            'お届け先ＪＩＳ
            .todoke_kokyaku_jis = GetFieldValue("todoke_kokyaku_jis", ItemNewDataTable)
            'お届け先カスタマーバーコード
            .todoke_customerbar_cd = GetFieldValue("todoke_customerbar_cd", ItemNewDataTable)
            '依頼主顧客キー
            .goirai_kokyaku_key_cd = GetFieldValue("goirai_kokyaku_key_cd", ItemNewDataTable)
            'ご利用者様=依頼主フラグ
            .goirai_riyo_doitsu_kbn = GetFieldValue("goirai_riyo_doitsu_kbn", ItemNewDataTable)
            '差出人同一区分
            .goirai_syuka_doitsu_kbn = GetFieldValue("goirai_syuka_doitsu_kbn", ItemNewDataTable)
            '依頼主郵便番号
            .goirai_kokyaku_zip = GetFieldValue("goirai_kokyaku_zip", ItemNewDataTable)
            '依頼主住所１
            .goirai_kokyaku_adr1 = GetFieldValue("goirai_kokyaku_adr1", ItemNewDataTable)
            '依頼主住所２
            .goirai_kokyaku_adr2 = GetFieldValue("goirai_kokyaku_adr2", ItemNewDataTable)
            '依頼主住所３
            .goirai_kokyaku_adr3 = GetFieldValue("goirai_kokyaku_adr3", ItemNewDataTable)
            '依頼主名１
            .goirai_kokyaku1_nm = GetFieldValue("goirai_kokyaku1_nm", ItemNewDataTable)
            '依頼主名２
            .goirai_kokyaku2_nm = GetFieldValue("goirai_kokyaku2_nm", ItemNewDataTable)
            '依頼主名カナ１
            .goirai_kokyakukana1_kn = GetFieldValue("goirai_kokyakukana1_kn", ItemNewDataTable)
            '依頼主名カナ２
            .goirai_kokyakukana2_kn = GetFieldValue("goirai_kokyakukana2_kn", ItemNewDataTable)
            '依頼主敬称区分
            .goirai_keisho_kbn = GetFieldValue("goirai_keisho_kbn", ItemNewDataTable)
            '依頼主電話番号
            .goirai_kokyaku_tel = GetFieldValue("goirai_kokyaku_tel", ItemNewDataTable)
            '依頼主メールアドレス１
            .goirai_mail1_adr = GetFieldValue("goirai_mail1_adr", ItemNewDataTable)
            '依頼主メールアドレス１種別
            .goirai_mail1_sbt = GetFieldValue("goirai_mail1_sbt", ItemNewDataTable)
            '依頼主メールアドレス２
            .goirai_mail2_adr = GetFieldValue("goirai_mail2_adr", ItemNewDataTable)
            '依頼主メールアドレス２種別
            .goirai_mail2_sbt = GetFieldValue("goirai_mail2_sbt", ItemNewDataTable)
            '荷送り人指示区分
            .goirai_niokurishiji_kbn = GetFieldValue("goirai_niokurishiji_kbn", ItemNewDataTable)
            '依頼主お届けメール区分
            .goirai_todokemail_kbn = GetFieldValue("goirai_todokemail_kbn", ItemNewDataTable)
            '依頼主お届け葉書区分
            .goirai_todokehagaki_kbn = GetFieldValue("goirai_todokehagaki_kbn", ItemNewDataTable)
            '依頼主ＪＩＳ
            .goirai_kokyaku_jis = GetFieldValue("goirai_kokyaku_jis", ItemNewDataTable)
            '依頼主カスタマーバーコード
            .goirai_customerbar_cd = GetFieldValue("goirai_customerbar_cd", ItemNewDataTable)
            '受取人メール利用区分（使用停止中）
            .goirai_mailriyo_kbn = GetFieldValue("goirai_mailriyo_kbn", ItemNewDataTable)
            '出荷元顧客キー
            .syuka_kokyaku_key_cd = GetFieldValue("syuka_kokyaku_key_cd", ItemNewDataTable)
            '出荷連携区分
            .syuka_renkei_kbn = GetFieldValue("syuka_renkei_kbn", ItemNewDataTable)
            'リンクシェアコープコード
            .lin_shop_cop_cd = GetFieldValue("lin_shop_cop_cd", ItemNewDataTable)
            '出荷依頼先店所コード
            .syuka_iraisaki_tensho_cd = GetFieldValue("syuka_iraisaki_tensho_cd", ItemNewDataTable)
            'リンクシェアショップ名
            .lin_shop_nm = GetFieldValue("lin_shop_nm", ItemNewDataTable)
            '出荷元顧客郵便番号
            .syuka_kokyaku_zip = GetFieldValue("syuka_kokyaku_zip", ItemNewDataTable)
            '出荷元顧客住所１
            .syuka_kokyaku_adr1 = GetFieldValue("syuka_kokyaku_adr1", ItemNewDataTable)
            '出荷元顧客住所２
            .syuka_kokyaku_adr2 = GetFieldValue("syuka_kokyaku_adr2", ItemNewDataTable)
            '出荷元顧客住所３
            .syuka_kokyaku_adr3 = GetFieldValue("syuka_kokyaku_adr3", ItemNewDataTable)
            '出荷元顧客名１
            .syuka_kokyaku1_nm = GetFieldValue("syuka_kokyaku1_nm", ItemNewDataTable)
            '出荷元顧客名２
            .syuka_kokyaku2_nm = GetFieldValue("syuka_kokyaku2_nm", ItemNewDataTable)
            '出荷元顧客名カナ１
            .syuka_kokyakukana1_kn = GetFieldValue("syuka_kokyakukana1_kn", ItemNewDataTable)
            '出荷元顧客名カナ２
            .syuka_kokyakukana2_kn = GetFieldValue("syuka_kokyakukana2_kn", ItemNewDataTable)
            '出荷元顧客敬称区分
            .syuka_keisho_kbn = GetFieldValue("syuka_keisho_kbn", ItemNewDataTable)
            '出荷元顧客電話番号
            .syuka_kokyaku_tel = GetFieldValue("syuka_kokyaku_tel", ItemNewDataTable)
            '出荷元顧客ＪＩＳコード
            .syuka_kokyaku_jis = GetFieldValue("syuka_kokyaku_jis", ItemNewDataTable)
            '受注番号
            .jyuchu_no = GetFieldValue("jyuchu_no", ItemNewDataTable)
            '割れ物区分
            .waremono_kbn = GetFieldValue("waremono_kbn", ItemNewDataTable)
            '生もの区分
            .namamono_kbn = GetFieldValue("namamono_kbn", ItemNewDataTable)
            '天地無用区分
            .binrui_kbn = GetFieldValue("binrui_kbn", ItemNewDataTable)
            '逆さまＮＧ区分
            .sakasama_ng_kbn = GetFieldValue("sakasama_ng_kbn", ItemNewDataTable)
            '下積みＮＧ区分
            .shitadumi_ng_kbn = GetFieldValue("shitadumi_ng_kbn", ItemNewDataTable)
            'サイズ区分
            .size_kbn = GetFieldValue("size_kbn", ItemNewDataTable)
            '商品重量
            .shohin_jyuryo_amn = GetFieldValue("shohin_jyuryo_amn", ItemNewDataTable)
            '資材重量
            .shikii_jyuryo = GetFieldValue("shikii_jyuryo", ItemNewDataTable)
            '25kg超かばん区分
            .over_25kg_kbn = GetFieldValue("over_25kg_kbn", ItemNewDataTable)
            '荷物金額
            .nimotsu_amn = GetFieldValue("nimotsu_amn", ItemNewDataTable)
            '送り状用金額
            .songaiyosyo_amn = GetFieldValue("songaiyosyo_amn", ItemNewDataTable)
            '配達希望種別
            .haitatsushitei_sbt = GetFieldValue("haitatsushitei_sbt", ItemNewDataTable)
            '配達希望年月日
            .haitatsushitei_ymd = GetFieldValue("haitatsushitei_ymd", ItemNewDataTable)
            '配達希望曜日指定種別
            .haitatsushitei_yobi_sbt = GetFieldValue("haitatsushitei_yobi_sbt", ItemNewDataTable)
            '配達希望存置区分
            .haitatsushitei_zon_kbn = GetFieldValue("haitatsushitei_zon_kbn", ItemNewDataTable)
            '差出人指示区分
            .sashidashi_kbn = GetFieldValue("sashidashi_kbn", ItemNewDataTable)
            'ゆうパック往復割区分
            .yupack_oufukuwari_kbn = GetFieldValue("yupack_oufukuwari_kbn", ItemNewDataTable)
            'ゆうパック数量割区分
            .yupack_suryowari_kbn = GetFieldValue("yupack_suryowari_kbn", ItemNewDataTable)
            'ゆうパック複数口割区分
            .yupack_fukusuwari_kbn = GetFieldValue("yupack_fukusuwari_kbn", ItemNewDataTable)
            'ゆうパック同一割区分
            .yupack_doitsuwari_kbn = GetFieldValue("yupack_doitsuwari_kbn", ItemNewDataTable)
            'ゆうパック精算割区分
            .yupack_seisakuwari_kbn = GetFieldValue("yupack_seisakuwari_kbn", ItemNewDataTable)
            'セット商品コード
            .setshohin_cd = GetFieldValue("setshohin_cd", ItemNewDataTable)
            'セット商品区分
            .setshohin_kbn = GetFieldValue("setshohin_kbn", ItemNewDataTable)
            '総個数
            .sou_kosu = GetFieldValue("sou_kosu", ItemNewDataTable)
            '輸送個数
            .yuso_kosu = GetFieldValue("yuso_kosu", ItemNewDataTable)
            '輸送個数枝番号
            .yuso_kosu_eda_no = GetFieldValue("yuso_kosu_eda_no", ItemNewDataTable)
            '輸送個数集約番号
            .yuso_kosu_syuyaku_no = GetFieldValue("yuso_kosu_syuyaku_no", ItemNewDataTable)
            '記事１
            .kiji1_nm = GetFieldValue("kiji1_nm", ItemNewDataTable)
            '記事２
            .kiji2_nm = GetFieldValue("kiji2_nm", ItemNewDataTable)
            'フリー備考０１
            .free_biko01 = GetFieldValue("free_biko01", ItemNewDataTable)
            'フリー備考０２
            .free_biko02 = GetFieldValue("free_biko02", ItemNewDataTable)
            'フリー備考０３
            .free_biko03 = GetFieldValue("free_biko03", ItemNewDataTable)
            'フリー備考０４
            .free_biko04 = GetFieldValue("free_biko04", ItemNewDataTable)
            'フリー備考０５
            .free_biko05 = GetFieldValue("free_biko05", ItemNewDataTable)
            'フリー備考０６
            .free_biko06 = GetFieldValue("free_biko06", ItemNewDataTable)
            'フリー備考０７
            .free_biko07 = GetFieldValue("free_biko07", ItemNewDataTable)
            'フリー備考０８
            .free_biko08 = GetFieldValue("free_biko08", ItemNewDataTable)
            'フリー備考０９
            .free_biko09 = GetFieldValue("free_biko09", ItemNewDataTable)
            'フリー備考１０
            .free_biko10 = GetFieldValue("free_biko10", ItemNewDataTable)
            '空港利用区分
            .kukoriyo_kbn = GetFieldValue("kukoriyo_kbn", ItemNewDataTable)
            '受取配送日付情報ＩＤ
            .kuko_delvrydaynumutlmapIds = GetFieldValue("kuko_delvrydaynumutlmapIds", ItemNewDataTable)
            '空港連番
            .kuko_delvrydaynumpslnum = GetFieldValue("kuko_delvrydaynumpslnum", ItemNewDataTable)
            '空港名称
            .kuko_delvrydaynumobscod = GetFieldValue("kuko_delvrydaynumobscod", ItemNewDataTable)
            '国際寄託者略称
            .kokusya_nm = GetFieldValue("kokusya_nm", ItemNewDataTable)
            '利用便略称
            .riyobin_nm = GetFieldValue("riyobin_nm", ItemNewDataTable)
            '行楽品区分
            .leisure_kbn = GetFieldValue("leisure_kbn", ItemNewDataTable)
            'プレイ年月日
            .play_ymd = GetFieldValue("play_ymd", ItemNewDataTable)
            'プレイ時刻
            .play_hh = GetFieldValue("play_hh", ItemNewDataTable)
            'クラブ本数
            .club_honsu = GetFieldValue("club_honsu", ItemNewDataTable)
            '冬物出荷年月日
            .fukurosyuka_ymd = GetFieldValue("fukurosyuka_ymd", ItemNewDataTable)
            '集置き場所区分
            .okurijyo_place_kbn = GetFieldValue("okurijyo_place_kbn", ItemNewDataTable)
            '送り状連携加工先顧客キー
            .saki_com_member_id = GetFieldValue("saki_com_member_id", ItemNewDataTable)
            '加工先PC固有番号
            .saki_com_pc_id = GetFieldValue("saki_com_pc_id", ItemNewDataTable)
            '加工先ログイングループID
            .saki_login_group_id = GetFieldValue("saki_login_group_id", ItemNewDataTable)
            '加工先ログインユーザーID
            .saki_login_user_id = GetFieldValue("saki_login_user_id", ItemNewDataTable)
            '加工先ログイングループ名
            .saki_login_group_nm = GetFieldValue("saki_login_group_nm", ItemNewDataTable)
            '加工先ログインユーザー名
            .saki_login_user_nm = GetFieldValue("saki_login_user_nm", ItemNewDataTable)
            '加工先郵便番号
            .saki_zip = GetFieldValue("saki_zip", ItemNewDataTable)
            '加工先電話番号
            .saki_tel = GetFieldValue("saki_tel", ItemNewDataTable)
            '加工先ＪＩＳコード
            .saki_jis = GetFieldValue("saki_jis", ItemNewDataTable)
            '加工先住所（番地）
            .saki_adr_banchi = GetFieldValue("saki_adr_banchi", ItemNewDataTable)
            '加工先住所（号）
            .saki_adr_gou = GetFieldValue("saki_adr_gou", ItemNewDataTable)
            '加工先住所（ビル名）
            .saki_adr_biru = GetFieldValue("saki_adr_biru", ItemNewDataTable)
            '送り状連携加工先お知らせ区分
            .saki_okuri_inf_kbn = GetFieldValue("saki_okuri_inf_kbn", ItemNewDataTable)
            '加工先お知らせメールアドレス
            .saki_okuri_inf_mail_adr = GetFieldValue("saki_okuri_inf_mail_adr", ItemNewDataTable)
            '出荷希望区分
            .syuka_kibou_kbn = GetFieldValue("syuka_kibou_kbn", ItemNewDataTable)
            '集荷作業日（年月日）
            .syuka_ymd = GetFieldValue("syuka_ymd", ItemNewDataTable)
            '集荷作業時間（時分）
            .syuka_zon_kbn = GetFieldValue("syuka_zon_kbn", ItemNewDataTable)
            '支店連携区分
            .shiten_renkei_kbn = GetFieldValue("shiten_renkei_kbn", ItemNewDataTable)
            '代引先進代金額
            .daibiki_shinadai_kingaku = GetFieldValue("daibiki_shinadai_kingaku", ItemNewDataTable)
            '代引先進消費税額
            .daibiki_shinashohizei_kingaku = GetFieldValue("daibiki_shinashohizei_kingaku", ItemNewDataTable)
            '代引先進課税額
            .daibiki_shinakazei_kingaku = GetFieldValue("daibiki_shinakazei_kingaku", ItemNewDataTable)
            '代引先進内消費税額
            .daibiki_shinainshizei_kingaku = GetFieldValue("daibiki_shinainshizei_kingaku", ItemNewDataTable)
            '代引先進送金額
            .daibiki_shinasokin_amn = GetFieldValue("daibiki_shinasokin_amn", ItemNewDataTable)
            '代引先進送金額金額
            .daibiki_shinasokin_kingaku = GetFieldValue("daibiki_shinasokin_kingaku", ItemNewDataTable)
            '代引先進対象合計区分
            .daibiki_matome_kbn = GetFieldValue("daibiki_matome_kbn", ItemNewDataTable)
            '発生時代引先進送金額代引付随区分
            .hikikaekin_syuyaku_kbn = GetFieldValue("hikikaekin_syuyaku_kbn", ItemNewDataTable)
            '代引先進単票送金フラグ
            .daibiki_sokin_kbn = GetFieldValue("daibiki_sokin_kbn", ItemNewDataTable)
            '運賃額
            .unchin_amn = GetFieldValue("unchin_amn", ItemNewDataTable)
            '付通運賃額
            .fukurounchin_amn = GetFieldValue("fukurounchin_amn", ItemNewDataTable)
            '基本料金額
            .kihonryokin_amn = GetFieldValue("kihonryokin_amn", ItemNewDataTable)
            '割増額
            .warimashi_amn = GetFieldValue("warimashi_amn", ItemNewDataTable)
            '速達指定額
            .sokutatsushitei_amn = GetFieldValue("sokutatsushitei_amn", ItemNewDataTable)
            '保冷額
            .horei_amn = GetFieldValue("horei_amn", ItemNewDataTable)
            '割引額
            .waribiki_amn = GetFieldValue("waribiki_amn", ItemNewDataTable)
            '郵便証慶額
            .yuubinsyokei_amn = GetFieldValue("yuubinsyokei_amn", ItemNewDataTable)
            '書留額
            .kakitome_amn = GetFieldValue("kakitome_amn", ItemNewDataTable)
            '資材額
            .shizai_amn = GetFieldValue("shizai_amn", ItemNewDataTable)
            '発生時代引送金額代引付随額
            .daibiki_hikikae_amn = GetFieldValue("daibiki_hikikae_amn", ItemNewDataTable)
            '調整額
            .chosei_amn = GetFieldValue("chosei_amn", ItemNewDataTable)
            'その他額
            .sonota_amn = GetFieldValue("sonota_amn", ItemNewDataTable)
            '運賃消費税額
            .unchinshohizei_amn = GetFieldValue("unchinshohizei_amn", ItemNewDataTable)
            '領収額
            .ryosyu_amn = GetFieldValue("ryosyu_amn", ItemNewDataTable)
            '留置期間
            .tomeoki_kikan = GetFieldValue("tomeoki_kikan", ItemNewDataTable)
            '（入力郵便番号）エラー区分
            .zip_error_kbn = GetFieldValue("zip_error_kbn", ItemNewDataTable)
            'COM業種区分
            .comgyoshu_kbn = GetFieldValue("comgyoshu_kbn", ItemNewDataTable)
            '仮設商品コード
            .kamotsushohin_cd = GetFieldValue("kamotsushohin_cd", ItemNewDataTable)
            '特殊輸送区分
            .tokushuyuso_kbn = GetFieldValue("tokushuyuso_kbn", ItemNewDataTable)
            '仕分けＮｏ
            .shiwake_no = GetFieldValue("shiwake_no", ItemNewDataTable)
            '配店コード
            .haiten_cd = GetFieldValue("haiten_cd", ItemNewDataTable)
            '事業所私書箱区分
            .jigyoshoshishobako_kbn = GetFieldValue("jigyoshoshishobako_kbn", ItemNewDataTable)
            '着払運賃コード
            .chakuunchin_cd = GetFieldValue("chakuunchin_cd", ItemNewDataTable)
            '支払区分
            .shiharai_kbn = GetFieldValue("shiharai_kbn", ItemNewDataTable)
            '特殊料金種別
            .tokuryokin_sbt = GetFieldValue("tokuryokin_sbt", ItemNewDataTable)
            '料金体系区分
            .ryokin_taikei_kbn = GetFieldValue("ryokin_taikei_kbn", ItemNewDataTable)
            '料金サイズ／重量
            .ryokin_sizeorjyuryo = GetFieldValue("ryokin_sizeorjyuryo", ItemNewDataTable)
            '料金計算区分
            .ryokin_calc_kbn = GetFieldValue("ryokin_calc_kbn", ItemNewDataTable)
            '料金計算エラー区分
            .ryokin_calc_error_kbn = GetFieldValue("ryokin_calc_error_kbn", ItemNewDataTable)
            '消費税内含区分
            .shohizei_bear_kbn = GetFieldValue("shohizei_bear_kbn", ItemNewDataTable)
            '消費税額計算区分
            .shohizei_calc_kbn = GetFieldValue("shohizei_calc_kbn", ItemNewDataTable)
            '代引加算料金計算種別
            .hikikaekin_calc_sbt = GetFieldValue("hikikaekin_calc_sbt", ItemNewDataTable)
            '差出人連携郵便番号
            .sashidashi_zip = GetFieldValue("sashidashi_zip", ItemNewDataTable)
            '差出人連携県コード
            .sashidashi_ken_jis = GetFieldValue("sashidashi_ken_jis", ItemNewDataTable)
            '差出人連携市区郡コード
            .sashidashi_shiku_jis = GetFieldValue("sashidashi_shiku_jis", ItemNewDataTable)
            '航空職員区分
            .chitai_kbn = GetFieldValue("chitai_kbn", ItemNewDataTable)
            '交付種別
            .kofu_sbt = GetFieldValue("kofu_sbt", ItemNewDataTable)
            '加入者名
            .kanyusya_nm = GetFieldValue("kanyusya_nm", ItemNewDataTable)
            '振替先口座名
            .furikae_account = GetFieldValue("furikae_account", ItemNewDataTable)
            '総合口座名
            .sogo_account = GetFieldValue("sogo_account", ItemNewDataTable)
            'まとめ送金額
            .matome_sokin_amn = GetFieldValue("matome_sokin_amn", ItemNewDataTable)
            'まとめ送金額金額
            .matome_sokin_kingaku = GetFieldValue("matome_sokin_kingaku", ItemNewDataTable)
            'まとめ書き込み年月日
            .matome_kakikomi_ymd = GetFieldValue("matome_kakikomi_ymd", ItemNewDataTable)
            'まとめ入金年月日
            .matome_nyukin_ymd = GetFieldValue("matome_nyukin_ymd", ItemNewDataTable)
            'まとめ計理年月日
            .matome_keiri_ymd = GetFieldValue("matome_keiri_ymd", ItemNewDataTable)
            'まとめ決済種別
            .matome_kessai_sbt = GetFieldValue("matome_kessai_sbt", ItemNewDataTable)
            '取込年月日
            .torikomi_ymd = GetFieldValue("torikomi_ymd", ItemNewDataTable)
            '加工先連携受信年月日
            .saki_renkeijushin_ymd = GetFieldValue("saki_renkeijushin_ymd", ItemNewDataTable)
            '集約作業年月日
            .syuyaku_ymd = GetFieldValue("syuyaku_ymd", ItemNewDataTable)
            '加工先連携送信年月日
            .saki_renkeisoshin_ymd = GetFieldValue("saki_renkeisoshin_ymd", ItemNewDataTable)
            '送りﾌﾟﾘﾝﾄ年月日
            .okuriprint_ymd = GetFieldValue("okuriprint_ymd", ItemNewDataTable)
            '控え印刷年月日
            .hikaeprint_ymd = GetFieldValue("hikaeprint_ymd", ItemNewDataTable)
            '予約作成年月日
            .yoyakumake_ymd = GetFieldValue("yoyakumake_ymd", ItemNewDataTable)
            '集荷作成年月日
            .khikiukemake_ymd = GetFieldValue("khikiukemake_ymd", ItemNewDataTable)
            '追跡番号年月日
            .tsuiseki_no_ymd = GetFieldValue("tsuiseki_no_ymd", ItemNewDataTable)
            '運賃計算年月日
            .unchincalc_ymd = GetFieldValue("unchincalc_ymd", ItemNewDataTable)
            'お届け先メール作成年月日
            .todoke_mailmake_ymd = GetFieldValue("todoke_mailmake_ymd", ItemNewDataTable)
            '依頼主メール送信年月日
            .goirai_mailsoshin_ymd = GetFieldValue("goirai_mailsoshin_ymd", ItemNewDataTable)
            '差出人印刷年月日
            .sashidashiprint_ymd = GetFieldValue("sashidashiprint_ymd", ItemNewDataTable)
            '受領証印刷年月日
            .juryosyoprint_ymd = GetFieldValue("juryosyoprint_ymd", ItemNewDataTable)
            '受領証ＩＤ
            .juryosyo_id = GetFieldValue("juryosyo_id", ItemNewDataTable)
            'おぐちｆｄ作成年月日
            .oguchifdmake_ymd = GetFieldValue("oguchifdmake_ymd", ItemNewDataTable)
            '送りプレプリント年月日
            .okuripreprint_ymd = GetFieldValue("okuripreprint_ymd", ItemNewDataTable)
            '集荷作業年月日
            .khikiuke_sagyo_ymd = GetFieldValue("khikiuke_sagyo_ymd", ItemNewDataTable)
            '配完受作業年月日
            .haikan_sagyo_ymd = GetFieldValue("haikan_sagyo_ymd", ItemNewDataTable)
            '事故作業年月日
            .jiko_sagyo_ymd = GetFieldValue("jiko_sagyo_ymd", ItemNewDataTable)
            '代引送金作業年月日
            .daibikisokin_sagyo_ymd = GetFieldValue("daibikisokin_sagyo_ymd", ItemNewDataTable)
            'ﾊﾝﾃﾞｨ集約ｽﾃｰﾀｽコード
            .hai_statussyuyaku_cd = GetFieldValue("hai_statussyuyaku_cd", ItemNewDataTable)
            'ﾊﾝﾃﾞｨ明細ｽﾃｰﾀｽコード
            .hai_statusmeisai_cd = GetFieldValue("hai_statusmeisai_cd", ItemNewDataTable)
            '出荷元先区分
            .syukkamotosaki_kbn = GetFieldValue("syukkamotosaki_kbn", ItemNewDataTable)
            '入力区分
            .input_kbn = GetFieldValue("input_kbn", ItemNewDataTable)
            '入力補助区分
            .input_hojo_kbn = GetFieldValue("input_hojo_kbn", ItemNewDataTable)
            '運賃使用区分
            .unchin_siyo_kbn = GetFieldValue("unchin_siyo_kbn", ItemNewDataTable)
            'YUMAILSPーITEM使用区分
            .yumail_spsiyo_kbn = GetFieldValue("yumail_spsiyo_kbn", ItemNewDataTable)
            '輸送総個数（数量）
            .trans_sokosu_suryo = GetFieldValue("trans_sokosu_suryo", ItemNewDataTable)
            '輸送複数個（数量）
            .trans_fukusuko_suryo = GetFieldValue("trans_fukusuko_suryo", ItemNewDataTable)
            '輸送代引先進代金額
            .trans_daibiki_shinadai_kingaku = GetFieldValue("trans_daibiki_shinadai_kingaku", ItemNewDataTable)
            '輸送代引先進消費税額
            .trans_daibiki_shinashohizei_kingaku = GetFieldValue("trans_daibiki_shinashohizei_kingaku", ItemNewDataTable)
            '輸送荷物金額
            .trans_kamotsu_amn = GetFieldValue("trans_kamotsu_amn", ItemNewDataTable)
            '輸送商品重量
            .trans_shohin_jyuryo = GetFieldValue("trans_shohin_jyuryo", ItemNewDataTable)
            '輸送資材重量
            .trans_shikii_jyuryo = GetFieldValue("trans_shikii_jyuryo", ItemNewDataTable)
            '輸送送り状用金額
            .trans_songaiyosyo_amn = GetFieldValue("trans_songaiyosyo_amn", ItemNewDataTable)
            '削除区分
            .del_kbn = GetFieldValue("del_kbn", ItemNewDataTable)
            '登録年月日
            .toroku_ymd = GetFieldValue("toroku_ymd", ItemNewDataTable)
            '更新年月日
            .koshin_ymd = GetFieldValue("koshin_ymd", ItemNewDataTable)
            '更新者ログイングループID
            .koshin_login_group_id = GetFieldValue("koshin_login_group_id", ItemNewDataTable)
            '更新者ログインユーザーID
            .koshin_login_user_id = GetFieldValue("koshin_login_user_id", ItemNewDataTable)
            '予約識別コード
            .yoyaku_shikibetsu_cd = GetFieldValue("yoyaku_shikibetsu_cd", ItemNewDataTable)
            'ｺﾝﾋﾞﾆ判別コード
            .cvs_hanbetsu_cd = GetFieldValue("cvs_hanbetsu_cd", ItemNewDataTable)
            'コンビニ業者コード
            .cvs_gyosya_cd = GetFieldValue("cvs_gyosya_cd", ItemNewDataTable)
            'コンビニコード
            .cvs_cvs_cd = GetFieldValue("cvs_cvs_cd", ItemNewDataTable)
            'コンビニ名称
            .cvs_cvs_nm = GetFieldValue("cvs_cvs_nm", ItemNewDataTable)
            '店舗コード
            .cvs_tenpo_cd = GetFieldValue("cvs_tenpo_cd", ItemNewDataTable)
            '店舗名称
            .cvs_tenpo_nm = GetFieldValue("cvs_tenpo_nm", ItemNewDataTable)
            '認証No
            .cvs_ninsho_no = GetFieldValue("cvs_ninsho_no", ItemNewDataTable)
            'ﾏﾄﾒ品名:課税代引金額
            .matome_shinadai_kingaku = GetFieldValue("matome_shinadai_kingaku", ItemNewDataTable)
            'ﾏﾄﾒ品名消費税額内書:課税代引金額
            .matome_shinashohizei_kingaku = GetFieldValue("matome_shinashohizei_kingaku", ItemNewDataTable)
            'ﾏﾄﾒ品名消費税内書:内消費税額
            .matome_shinainshizei_kingaku = GetFieldValue("matome_shinainshizei_kingaku", ItemNewDataTable)
            'まとめ品名課税額内書:課税代引金額
            .matome_shinakazei_kingaku = GetFieldValue("matome_shinakazei_kingaku", ItemNewDataTable)
            'フリー項目０１
            .field_yobi01 = GetFieldValue("field_yobi01", ItemNewDataTable)
            'フリー項目０２
            .field_yobi02 = GetFieldValue("field_yobi02", ItemNewDataTable)
            'フリー項目０３
            .field_yobi03 = GetFieldValue("field_yobi03", ItemNewDataTable)
            'フリー項目０４
            .field_yobi04 = GetFieldValue("field_yobi04", ItemNewDataTable)
            'フリー項目０５
            .field_yobi05 = GetFieldValue("field_yobi05", ItemNewDataTable)
            'フリー項目０６
            .field_yobi06 = GetFieldValue("field_yobi06", ItemNewDataTable)
            'フリー項目０７
            .field_yobi07 = GetFieldValue("field_yobi07", ItemNewDataTable)
            'フリー項目０８
            .field_yobi08 = GetFieldValue("field_yobi08", ItemNewDataTable)
            'フリー項目０９
            .field_yobi09 = GetFieldValue("field_yobi09", ItemNewDataTable)
            'フリー項目１０
            .field_yobi10 = GetFieldValue("field_yobi10", ItemNewDataTable)
        End With
        ' The returned object has its Head filled in as described above. Any other parts of
        ' T070DpcPlnTrxData are left as its constructor set them, because nothing else on
        ' TransStructureTmp is assigned in this method.
        Return TransStructureTmp
    End Function

End Class
