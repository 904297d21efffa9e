' Lets the user choose which columns of the inquiry grid frgGrid are shown, through the
' SubDispColumnChange dialog. DisplayColumnChange first builds a list of column names to be
' treated as hidden. That list is a fixed set used in every start mode, plus a set chosen by
' m_startMode and, in mode 0, by whether the user is a SyukaSakiUser. The layout ID given to the
' dialog joins a fixed prefix, the start mode and, for SyukaSakiUser users, a "_1" suffix. Only
' when the dialog closes with OK is the grid's sort information reset through frgGrid.SortByTable
' under that same ID.
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Forms
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Controls

Partial Public Class CustomerDataInquiryForm
    Inherits jp.pelrora.LabelPrintClient.Z01I01V01.Forms.BaseForm

    ' 起動モード

    ''' <summary>
    ''' 列項目を設定します
    ''' </summary>
    Public Sub DisplayColumnChange()

        ' 列設定初期化
        Dim columnChangeDialog As jp.pelrora.LabelPrintClient.Z01I01V01.SubDispColumnChange = Nothing

        ' 非表示列（フォームに設定されている列項目以外)
        Dim unVisibleColumnItems As New List(Of String)

        ' ファイルID
        Dim column_xml_id As String = "420107M01P01V01_" & m_startMode.ToString()

        ' モード
        If SyukaSakiUser Then
            ' Destination users keep their own layout, under the same ID that InitializeGrid loads:
            ' "420107M01P01V01_<mode>_1".
            column_xml_id += "_1"
        End If


        ' 画面構成によって表示・非表示を設定する

        ' 必須カラム
        unVisibleColumnItems.Add("com_member_id")
        ' Every entry from here down to yupack_suryowari_kbn is added in every start mode and for
        ' every user type. The Select Case below only appends and nothing removes entries, so a
        ' column listed here stays hidden whatever the mode.
        unVisibleColumnItems.Add("com_pc_id")
        unVisibleColumnItems.Add("login_group_id")
        unVisibleColumnItems.Add("kanri_no")
        unVisibleColumnItems.Add("meisai_no")
        unVisibleColumnItems.Add("meisai_eda_no")
        unVisibleColumnItems.Add("daibiki_sbt")
        unVisibleColumnItems.Add("todoke_kokyakukana1_kn")
        unVisibleColumnItems.Add("todoke_kokyakukana2_kn")
        unVisibleColumnItems.Add("todoke_mail1_sbt")
        unVisibleColumnItems.Add("todoke_mail2_adr")
        unVisibleColumnItems.Add("todoke_mail2_sbt")
        unVisibleColumnItems.Add("todoke_kokyaku_jis")
        unVisibleColumnItems.Add("todoke_customerbar_cd")
        ' These saki_ entries are hidden in all modes. By contrast, saki_login_user_nm, saki_zip,
        ' saki_tel, the address parts and the saki_okuri_inf columns are added only by the mode
        ' branches below.
        unVisibleColumnItems.Add("saki_com_member_id")
        unVisibleColumnItems.Add("saki_com_pc_id")
        unVisibleColumnItems.Add("saki_login_group_id")
        unVisibleColumnItems.Add("saki_login_user_id")
        unVisibleColumnItems.Add("saki_login_group_nm")
        unVisibleColumnItems.Add("saki_jis")
        unVisibleColumnItems.Add("syuka_kokyakukana1_kn")
        unVisibleColumnItems.Add("syuka_kokyakukana2_kn")
        unVisibleColumnItems.Add("syuka_kokyaku_jis")
        unVisibleColumnItems.Add("goirai_kokyakukana1_kn")
        unVisibleColumnItems.Add("goirai_kokyakukana2_kn")
        unVisibleColumnItems.Add("goirai_mail1_sbt")
        unVisibleColumnItems.Add("goirai_mail2_adr")
        unVisibleColumnItems.Add("goirai_mail2_sbt")
        unVisibleColumnItems.Add("goirai_niokurishiji_kbn")
        unVisibleColumnItems.Add("goirai_kokyaku_jis")
        unVisibleColumnItems.Add("goirai_customerbar_cd")
        ' As with the saki_ group, only these moto_ entries are fixed. The return side's user
        ' name, postcode, phone and address parts depend on the mode branch.
        unVisibleColumnItems.Add("moto_commember_id")
        unVisibleColumnItems.Add("moto_pc_id")
        unVisibleColumnItems.Add("moto_login_group_id")
        unVisibleColumnItems.Add("moto_login_user_id")
        unVisibleColumnItems.Add("moto_login_group_nm")
        unVisibleColumnItems.Add("moto_jis")
        unVisibleColumnItems.Add("shikii_jyuryo")
        unVisibleColumnItems.Add("haitatsushitei_yobi_sbt")
        unVisibleColumnItems.Add("yupack_seisakuwari_kbn")
        unVisibleColumnItems.Add("sou_kosu")
        unVisibleColumnItems.Add("daibiki_shinakazei_kingaku")
        unVisibleColumnItems.Add("daibiki_shinasokin_amn")
        unVisibleColumnItems.Add("horei_amn")
        unVisibleColumnItems.Add("shizai_amn")
        unVisibleColumnItems.Add("chosei_amn")
        unVisibleColumnItems.Add("todoke_group_cd")
        unVisibleColumnItems.Add("saki_renkeisoshin_ymd")
        unVisibleColumnItems.Add("daibikisokin_sagyo_ymd")
        unVisibleColumnItems.Add("hai_status")
        unVisibleColumnItems.Add("syori_no")
        unVisibleColumnItems.Add("nimotsu_amn")
        unVisibleColumnItems.Add("shiten_renkei_kbn")
        unVisibleColumnItems.Add("zip_error_kbn")
        unVisibleColumnItems.Add("comgyoshu_kbn")
        unVisibleColumnItems.Add("kamotsushohin_cd")
        unVisibleColumnItems.Add("tokushuyuso_kbn")
        unVisibleColumnItems.Add("jigyoshoshishobako_kbn")
        unVisibleColumnItems.Add("chakuunchin_cd")
        unVisibleColumnItems.Add("shiharai_kbn")
        unVisibleColumnItems.Add("tokuryokin_sbt")
        unVisibleColumnItems.Add("ryokin_taikei_kbn")
        unVisibleColumnItems.Add("ryokin_sizeorjyuryo")
        unVisibleColumnItems.Add("ryokin_calc_kbn")
        unVisibleColumnItems.Add("ryokin_calc_error_kbn")
        unVisibleColumnItems.Add("shohizei_bear_kbn")
        unVisibleColumnItems.Add("shohizei_calc_kbn")
        unVisibleColumnItems.Add("hikikaekin_calc_sbt")
        unVisibleColumnItems.Add("sashidashi_zip")
        unVisibleColumnItems.Add("sashidashi_ken_jis")
        unVisibleColumnItems.Add("sashidashi_shiku_jis")
        unVisibleColumnItems.Add("chitai_kbn")
        unVisibleColumnItems.Add("kofu_sbt")
        unVisibleColumnItems.Add("matome_sokin_amn")
        unVisibleColumnItems.Add("matome_sokin_kingaku")
        unVisibleColumnItems.Add("matome_kakikomi_ymd")
        unVisibleColumnItems.Add("matome_nyukin_ymd")
        unVisibleColumnItems.Add("matome_keiri_ymd")
        unVisibleColumnItems.Add("matome_kessai_sbt")
        unVisibleColumnItems.Add("syuyaku_ymd")
        unVisibleColumnItems.Add("hikaeprint_ymd")
        unVisibleColumnItems.Add("yoyakumake_ymd")
        unVisibleColumnItems.Add("khikiukemake_ymd")
        unVisibleColumnItems.Add("tsuiseki_no_ymd")
        unVisibleColumnItems.Add("unchincalc_ymd")
        unVisibleColumnItems.Add("todoke_mailmake_ymd")
        unVisibleColumnItems.Add("goirai_mailsoshin_ymd")
        unVisibleColumnItems.Add("sashidashiprint_ymd")
        unVisibleColumnItems.Add("juryosyoprint_ymd")
        unVisibleColumnItems.Add("juryosyo_id")
        unVisibleColumnItems.Add("oguchifdmake_ymd")
        unVisibleColumnItems.Add("okuripreprint_ymd")
        unVisibleColumnItems.Add("khikiuke_sagyo_ymd")
        unVisibleColumnItems.Add("jiko_sagyo_ymd")
        unVisibleColumnItems.Add("hai_statussyuyaku_cd")
        unVisibleColumnItems.Add("hai_statusmeisai_cd")
        unVisibleColumnItems.Add("syukkamotosaki_kbn")
        unVisibleColumnItems.Add("input_kbn")
        unVisibleColumnItems.Add("input_hojo_kbn")
        unVisibleColumnItems.Add("unchin_siyo_kbn")
        unVisibleColumnItems.Add("yumail_spsiyo_kbn")
        unVisibleColumnItems.Add("trans_sokosu_suryo")
        unVisibleColumnItems.Add("trans_fukusuko_suryo")
        unVisibleColumnItems.Add("trans_daibiki_shinadai_kingaku")
        unVisibleColumnItems.Add("trans_daibiki_shinashohizei_kingaku")
        unVisibleColumnItems.Add("trans_kamotsu_amn")
        unVisibleColumnItems.Add("trans_shohin_jyuryo")
        unVisibleColumnItems.Add("trans_shikii_jyuryo")
        unVisibleColumnItems.Add("trans_songaiyosyo_amn")
        unVisibleColumnItems.Add("del_kbn")
        unVisibleColumnItems.Add("update_kbn")
        ' 頒布時削除項目
        unVisibleColumnItems.Add("over_25kg_kbn")
        unVisibleColumnItems.Add("goirai_todokehagaki_kbn")
        unVisibleColumnItems.Add("yupack_suryowari_kbn")

        ' Modes other than 0, 1 and 2 match no Case and keep only the fixed list above. For
        ' example, m_startMode = 1 adds just the twelve pickup-request, haikan_sagyo_ymd and
        ' shohin_suryo entries, so every per-mode saki_ and moto_ column stays out of the hidden
        ' list.
        Select Case m_startMode
            Case 0 ' 全て表示（基本）

                ' okurijyo_place_kbn is hidden only in mode 0; no other branch adds it.
                unVisibleColumnItems.Add("okurijyo_place_kbn")

                'ユーザーが出荷先ではない場合は非表示
                If Not SyukaSakiUser Then
                    ' saki_login_user_nm is left out of the hidden list only for SyukaSakiUser
                    ' users in mode 0; mode 2 hides it for everyone.
                    unVisibleColumnItems.Add("saki_login_user_nm")
                End If
                ' Mode 0 hides the union of what modes 1 and 2 hide. The exceptions are
                ' field_yobi07 and, for SyukaSakiUser users, the two login user name columns.
                unVisibleColumnItems.Add("saki_zip")
                unVisibleColumnItems.Add("saki_tel")
                unVisibleColumnItems.Add("saki_adr_banchi")
                unVisibleColumnItems.Add("saki_adr_gou")
                unVisibleColumnItems.Add("saki_adr_biru")
                unVisibleColumnItems.Add("saki_okuri_inf_kbn")
                unVisibleColumnItems.Add("saki_okuri_inf_mail_adr")
                unVisibleColumnItems.Add("syuka_iraisaki_tensho_cd")
                unVisibleColumnItems.Add("lin_shop_nm")
                unVisibleColumnItems.Add("syuka_kokyaku_zip")
                unVisibleColumnItems.Add("syuka_kokyaku_adr1")
                unVisibleColumnItems.Add("syuka_kokyaku_adr2")
                unVisibleColumnItems.Add("syuka_kokyaku_adr3")
                unVisibleColumnItems.Add("syuka_kokyaku1_nm")
                unVisibleColumnItems.Add("syuka_kokyaku2_nm")
                unVisibleColumnItems.Add("syuka_keisho_kbn")
                unVisibleColumnItems.Add("syuka_kokyaku_tel")
                ' ユーザーが出荷先ではない場合は非表示
                If Not SyukaSakiUser Then
                    ' Same rule as for saki_login_user_nm: in mode 0 only SyukaSakiUser users keep
                    ' the return side's user name visible.
                    unVisibleColumnItems.Add("moto_login_user_nm")
                End If
                unVisibleColumnItems.Add("moto_zip")
                unVisibleColumnItems.Add("moto_tel")
                unVisibleColumnItems.Add("moto_adr_banchi")
                unVisibleColumnItems.Add("moto_adr_gou")
                unVisibleColumnItems.Add("moto_adr_biru")
                unVisibleColumnItems.Add("haikan_sagyo_ymd")
                unVisibleColumnItems.Add("shohin_suryo")
            Case 1 ' 集荷依頼先

                unVisibleColumnItems.Add("syuka_iraisaki_tensho_cd")
                unVisibleColumnItems.Add("lin_shop_nm")
                unVisibleColumnItems.Add("syuka_kokyaku_zip")
                unVisibleColumnItems.Add("syuka_kokyaku_adr1")
                unVisibleColumnItems.Add("syuka_kokyaku_adr2")
                unVisibleColumnItems.Add("syuka_kokyaku_adr3")
                unVisibleColumnItems.Add("syuka_kokyaku1_nm")
                unVisibleColumnItems.Add("syuka_kokyaku2_nm")
                unVisibleColumnItems.Add("syuka_keisho_kbn")
                unVisibleColumnItems.Add("syuka_kokyaku_tel")
                unVisibleColumnItems.Add("haikan_sagyo_ymd")
                ' shohin_suryo is hidden in modes 0 and 1 but not in mode 2.
                unVisibleColumnItems.Add("shohin_suryo")

            Case 2 ' 出荷先・戻り先

                ' Mode 2 hides the whole saki_ and moto_ detail set without checking
                ' SyukaSakiUser. The pickup-request syuka_ columns and shohin_suryo stay out of
                ' the list in this mode.
                unVisibleColumnItems.Add("saki_login_user_nm")
                unVisibleColumnItems.Add("saki_zip")
                unVisibleColumnItems.Add("saki_tel")
                unVisibleColumnItems.Add("saki_adr_banchi")
                unVisibleColumnItems.Add("saki_adr_gou")
                unVisibleColumnItems.Add("saki_adr_biru")
                unVisibleColumnItems.Add("saki_okuri_inf_kbn")
                unVisibleColumnItems.Add("saki_okuri_inf_mail_adr")
                unVisibleColumnItems.Add("moto_login_user_nm")
                unVisibleColumnItems.Add("moto_zip")
                unVisibleColumnItems.Add("moto_tel")
                unVisibleColumnItems.Add("moto_adr_banchi")
                unVisibleColumnItems.Add("moto_adr_gou")
                unVisibleColumnItems.Add("moto_adr_biru")
                ' haikan_sagyo_ymd is added in each of the three branches, but only there, so an
                ' unmatched mode leaves it visible.
                unVisibleColumnItems.Add("haikan_sagyo_ymd")
                ' field_yobi07 is hidden only in mode 2.
                unVisibleColumnItems.Add("field_yobi07")

        End Select

        ' The dialog receives the same column_xml_id that SortByTable uses below, so the layout
        ' and the sort reset share one key. For example, mode 2 for a SyukaSakiUser user gives
        ' "420107M01P01V01_2_1".
        columnChangeDialog = New jp.pelrora.LabelPrintClient.Z01I01V01.SubDispColumnChange(column_xml_id, frgGrid, unVisibleColumnItems)

        ' Any result other than OK, such as a cancelled dialog, leaves the current sort
        ' information as it is.
        If (columnChangeDialog.ShowDialog() = Windows.Forms.DialogResult.OK) Then
            ' 列項目変更を実施した場合、列のソート情報を初期化する
            frgGrid.SortByTable(column_xml_id, frgGrid.Name)
        End If
        ' A form shown with ShowDialog is not disposed when it closes, so the dialog is released
        ' here, after its result has been read.
        columnChangeDialog.Dispose()

    End Sub

End Class
