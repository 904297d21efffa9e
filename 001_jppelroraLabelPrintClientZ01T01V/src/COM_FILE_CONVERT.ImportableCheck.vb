Option Strict Off
Option Explicit On

Imports Byd.Connection
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Configuration
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Entity
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Utility

Partial Public Class COM_FILE_CONVERT

    ''' <summary>
    ''' インポート可能かをチェックする
    ''' </summary>
    ''' <param name="ItemNewDataTable">データテーブル</param>
    ''' <param name="LoopCount">ループ回数</param>
    ''' <param name="renban">連番</param>
    ''' <param name="tranDataType">トランデータタイプ</param>
    ''' <param name="hasShohinData">商品データを持つか</param>
    ''' <returns>インポート可能</returns>
    ''' <remarks></remarks>
    Friend Function IsImportableData(ByVal ItemNewDataTable As DataTable, _
                                     ByVal LoopCount As Integer, _
                                     ByRef renban As Integer, _
                                     ByRef tranDataType As String, _
                                     ByRef hasShohinData As Boolean) As String

        Dim PrintNo As String
        Dim printKbn As Boolean
        Dim printtype As String
        ' result and printtype are normally set together to the same level, and later checks
        ' compare printtype against "3" and "2" before raising result, so the order of these
        ' levels matters throughout the function.
        Dim result As String
        Dim torikomiNO As String
        Dim pre_torikomiNO As String
        Dim yubinsbt As String
        Dim chkYubinsbt As String
        Dim LoopYubinsbt As String
        Dim RenkeiSaki As Boolean
        Dim ShohinInfo As Boolean
        Dim tempCvsBizCode As String
        Dim matome_daibiki_kbn As String
        Dim YubinBunruiCd As String
        Dim horei As String
        Dim kakitome_security_sbt As String
        Dim GoiraiShopName As String
        Dim shohin As String
        Dim daibiki_sbt As String
        Dim daibikimatomekbn As String
        Dim yuso_kosu As Integer
        Dim sime_Akirame As String
        Dim shouhinHyouji As String
        Dim cvsGyosyaCd As String
        Dim cvsHanbetsuCd As String
        Dim chk_nimotsu_juryo_amn As String
        Dim field_yobi05 As String
        Dim TumoriHyoujiFlg As Boolean
        Dim IsConvenienceUketori As Boolean
        Dim LabelDrs() As DataRow
        Dim findedLabelDat As Boolean

        'メール通知区分
        Dim todoke_haitatsumail_kbn As String
        Dim goirai_haitatsumail_kbn As String
        Dim todoke_saihaitatsumail_kbn As String
        Dim todoke_kyokudome_kbn As String
        Dim todoke_kyokudomemail_kbn As String

        'コンビニ関連
        Dim cvsCvsCd As String
        Dim cvsCvsNm As String
        Dim TenName As String
        Dim TenMei As String
        Dim kjn_no As String
        Dim yushutsu_mark As String
        Dim cvsgyosya As String
        Dim sime_AkirameSizeKbn As String
        Dim RakutenNO As String
        Dim ErrChk01 As Boolean
        Dim rec_FoundT As Boolean
        Dim RakutenCount As Integer
        Dim k As Integer
        Dim daibiki_shinadai_kingaku As String
        Dim iDaibiki_shinadai_kingaku As Integer
        Dim Decimal_daibiki_shinashohizeikingaku As Decimal
        Dim hasUpperLimitAmount As Boolean
        Dim CompareKey As String
        Dim MAX_Value As String
        Dim KingaKubun As String
        Dim CompareValue As Object
        Dim Decimal_daibiki_shinadaikinagku As Decimal
        Dim strMaxKingaku As String
        Dim iMaxKingaku As Decimal
        Dim RakutenQyaku As String
        Dim rakuten_check As LpcString
        Dim kinshi_moji As String
        Dim SateiGyosyaSearch() As DataRow
        Dim cvstype As String
        Dim cvsTencd As String
        Dim Shiteibasyo_chk As Boolean
        Dim Chk_Shiteibasyo_cd() As DataRow
        Dim Chk_ShiteibasyoChime_cd() As DataRow

        Dim cvs_tenpo_cd As String
        Dim motochaku_sbt As String
        Dim haitatsushitei_zon_kbn As String
        Dim horei_sbt As String
        Dim kukoriyo_kbn As String
        Dim leisure_kbn As String
        Dim IsBeginnerFlg As Boolean

        '追跡番号関連
        Dim tsuiseki_no As String
        Dim okuriPrintYmd As String
        Dim yoho_flg As Integer
        Dim yoyaku_kbn As String
        Dim Code_Figure As Decimal
        Dim isNormalTsuisekiCheck As Boolean
        Dim isFutureTsuisekiCheck As Boolean
        Dim isTsuisekiCvsGyosyaCode As Boolean
        Dim kbn As String
        Dim CheckCvsGyosyaCode As String

        '依頼主・お届け先
        Dim okyakusama_kanri_no As String
        Dim goirainush_code As String
        Dim GoiraiShopName2 As String
        Dim GoiraiShopTel As String
        Dim GoiraiShopPostCode As String
        Dim GoiraiShopAddrese1 As String
        Dim GoiraiShopAddrese2 As String
        Dim SakiteShopName As String
        Dim SakiteShopName2 As String
        Dim SakiteTel As String
        Dim SakiteZipcode As String
        Dim SakiteAddrese1 As String
        Dim SakiteAddrese2 As String

        '代引関連
        Dim daibiki_tukau_goukei As String
        Dim iDaibiki_tukau_goukei As Integer
        Dim daibikiShohizei As Decimal
        Dim iDaiShiKazeigaku As Decimal
        Dim iDaiShiInshizeigaku As Decimal
        Dim iDaiKawaseKingaku As Decimal
        Dim decids As Decimal
        Dim DaibikiKawaseHouhoStr As String
        Dim sokin_kbn_str As String
        Dim sokin_kbn As DataTable
        Dim mousizou_kbn As String
        Dim songaiiyosyoamn As String
        Dim irairaimi_kazu As Integer

        '重量関連
        Dim field_yobi03 As String
        Dim nimotsu_juryo2 As Long
        Dim shohin_juryou As Long
        Dim shouhin_jyuryou As String
        Dim sZyryou As String
        Dim zyuryouHantei As Boolean

        Dim isTodokeHaitatsuMail As Boolean
        Dim isTodokeSaihaitatsuMail As Boolean
        Dim isTodokeKyokudomeMail As Boolean
        Dim isGoiraiHaitatsuMail As Boolean
        Dim todoke_mail1_adr As String
        Dim goirai_mail1_adr As String
        Dim play_ymd As String
        Dim syuka_ymd As String
        Dim NowDate As Date
        Dim syuka_kokyaku1_nm As String
        Dim syuka_kokyaku2_nm As String
        Dim syuka_kokyaku_tel As String
        Dim syuka_kokyaku_zip As String
        Dim syuka_kokyaku_adr1 As String
        Dim syuka_kokyaku_adr2 As String
        Dim syuka_kokyaku_adr3 As String

        '上限額関連
        Dim daibiki_madoi As String
        Dim DaibikiHantei As Boolean
        Dim CheckPattern As String
        Dim CheckPattern2 As String
        Dim MaxKingakuValue As Object
        Dim MaxSongaiValue As Object
        Dim strKingaku As String
        Dim strSongai As String
        Dim daibikiKingaku As Decimal
        Dim maxKingaku As Decimal
        Dim maxKingakuKosu As Decimal
        Dim yusoKosu As Decimal
        Dim songaiKingaku As Decimal
        Dim maxSongai As Decimal
        Dim daibiki_shinashohizei_kingaku As String
        Dim yuso_kosu_str As String
        Dim Decimal_songai As Decimal
        Dim Decimal_yuso_kosu As Decimal

        '日付関連
        Dim haisoyotei_ymd As String
        Dim haitatsushitei_ymd As String
        Dim errTorikomiNO As String
        Dim strYmd As String
        Dim syukaDate As Date
        Dim haitatsuDate As Date
        Dim isOutOfRange As Boolean
        Dim haitatsushitei_sbt As String
        Dim haisoDate As Date
        Dim shiteiDate As Date
        Dim size_kbn As String
        Dim haitatsushiteiYmdChk As String
        Dim haitatsushiteiZonChk As String

        ' An empty return value means no check flagged the row; every rule below either returns a
        ' code at once or stores one here for the final return.
        IsImportableData = String.Empty

        '商品情報有無
        ShohinInfo = True
        ' printKbn is passed to every InsertTorikomiMeisaiPrint call, so clearing it further down
        ' affects every detail record this row produces.
        printKbn = True
        printtype = String.Empty
        result = String.Empty
        torikomiNO = String.Empty
        ' "A7" is the error code used for most missing mandatory fields below; it is kept in a
        ' variable so all of those records share it.
        pre_torikomiNO = "A7"

        'プリントNO取得
        PrintNo = GetFieldValue("print_no", ItemNewDataTable)
        ' The print number and the four state variables are handed to GetImportableDataResultCode
        ' before any check runs, so whatever they hold afterwards is the starting point for the
        ' rules below.
        Call GetImportableDataResultCode(PrintNo, printKbn, printtype, result, torikomiNO)

        '郵便種別
        yubinsbt = GetFieldValue("yubin_sbt", ItemNewDataTable)

        ' Branch linkage decides whether many of the yubin_sbt "0" checks below apply, including
        ' okyakusama_kanri_no, telephone numbers, shohin_nm and syuka_ymd.
        RenkeiSaki = m_IsShitenRenkei

        '購入者名が未設定な場合、ブランクを設定する
        If IsNullField("lin_shop_nm", ItemNewDataTable) Then
            ' When IsNullField reports the column as null, AddField supplies a blank so that later
            ' GetFieldValue and SetField calls on it have a value to work with.
            Call AddField("lin_shop_nm", "", ItemNewDataTable)
        End If

        '購入者店舗コードが未設定な場合、ブランクを設定する
        If IsNullField("lin_shop_cop_cd", ItemNewDataTable) Then
            Call AddField("lin_shop_cop_cd", "", ItemNewDataTable)
        End If

        '送り先営業所コードが未設定な場合、ブランクを設定する
        If IsNullField("syuka_iraisaki_tensho_cd", ItemNewDataTable) Then
            Call AddField("syuka_iraisaki_tensho_cd", "", ItemNewDataTable)
        End If

        '集荷連携区分が未設定な場合、0を設定する
        If IsNullField("syuka_renkei_kbn", ItemNewDataTable) Then
            ' The linkage flag defaults to "0" rather than blank, unlike the three columns above.
            Call AddField("syuka_renkei_kbn", "0", ItemNewDataTable)
        End If

        'トランデータタイプを決定
        If yubinsbt.Equals("0") Then
            If RenkeiSaki Then
                tranDataType = TRAN_DATA_TYPE_YUPACK_CIFOR
            ElseIf m_KakuteiUnyou Then
                tranDataType = TRAN_DATA_TYPE_YUPACK_KAKUTEI
            Else
                tranDataType = TRAN_DATA_TYPE_YUPACK_YOYAKU
            End If
        Else
            tranDataType = TRAN_DATA_TYPE_YUBIN_OHGUCHI
        End If

        ' All three start empty and are passed to canGetBiz32Code; matome_daibiki_kbn is later
        ' compared with "0", "1" and "2" and is written back to daibiki_matome_kbn.
        tempCvsBizCode = String.Empty
        matome_daibiki_kbn = String.Empty
        YubinBunruiCd = String.Empty

        '明細の扱いによっては印刷対象外とする
        If m_argData_Type.Equals("2") And m_MeisaiFuku Or m_argData_Type.Equals("3") And meisaiBreak Then
            printKbn = False
        End If

        If yubinsbt.Equals("0") Then
            '引受種別
            horei = GetFieldValue("horei_sbt", ItemNewDataTable).Trim()
            '書留セキュリティ種別
            kakitome_security_sbt = GetFieldValue("kakitome_security_sbt", ItemNewDataTable).Trim()

            ' Only the pairing of horei_sbt "2" with kakitome_security_sbt "2" is rejected here;
            ' Exit Function returns the "3" just stored in IsImportableData.
            If horei.Equals("2") AndAlso Not kakitome_security_sbt.Equals(String.Empty) AndAlso kakitome_security_sbt.Equals("2") Then
                Call InsertTorikomiMeisaiPrint(LoopCount, "kakitome_security_sbt", "BM", "04", String.Empty, "3", printKbn, renban)
                IsImportableData = "3"
                Exit Function
            End If

            '商品情報必須
            If Not canGetBiz32Code(ItemNewDataTable, tempCvsBizCode, matome_daibiki_kbn, YubinBunruiCd) Then
                GoiraiShopName = GetFieldValue("lin_shop_nm", ItemNewDataTable)
                If Not (m_ShitenRenkei IsNot Nothing AndAlso GoiraiShopName.Equals(String.Empty)) Then
                    Call InsertTorikomiMeisaiPrint(LoopCount, "貨物商品", "AL", "04", String.Empty, "3", printKbn, renban)
                    IsImportableData = "3"
                    Exit Function
                End If
            End If

            '代引区分
            daibiki_sbt = GetFieldValue("daibiki_sbt", ItemNewDataTable)
            ' A daibiki_sbt of "0" forces no grouping. A linked row with daibiki_sbt "1" and no
            ' group "2" becomes group "2" only when lin_shop_nm is blank and no group was set; a
            ' non-blank name is rejected with AY.
            If daibiki_sbt.Equals("0") Then
                matome_daibiki_kbn = "0"
            ElseIf RenkeiSaki AndAlso daibiki_sbt.Equals("1") AndAlso Not matome_daibiki_kbn.Equals("2") Then

                ' shohin is reused here to hold lin_shop_nm, not the product name read later from
                ' shohin_nm.
                shohin = GetFieldValue("lin_shop_nm", ItemNewDataTable)

                If shohin.Equals(String.Empty) Then
                    If matome_daibiki_kbn.Equals(String.Empty) Then
                        matome_daibiki_kbn = "2"
                    End If
                Else
                    '購入者名がセットされている場合はエラーを出力
                    Call InsertTorikomiMeisaiPrint(LoopCount, "daibiki_sbt", "AY", "04", String.Empty, "3", printKbn, renban)
                    IsImportableData = "3"
                    Exit Function
                End If
            ElseIf matome_daibiki_kbn.Equals("1") Then

                ' For group "1", yuso_kosu is checked only when the column is present. A blank
                ' value counts as one piece, a non-integer is rejected with BJ, and more than one
                ' piece is rejected with AM. For example, "2" fails, while "" and "1" pass.
                If Not IsNullField("yuso_kosu", ItemNewDataTable) Then

                    ' One is the default so that a present but blank yuso_kosu passes the
                    ' greater-than-one test below.
                    yuso_kosu = 1
                    If Not GetFieldValue("yuso_kosu", ItemNewDataTable).Equals(String.Empty) Then
                        If Not Integer.TryParse(GetFieldValue("yuso_kosu", ItemNewDataTable), yuso_kosu) Then
                            Call InsertTorikomiMeisaiPrint(LoopCount, "yuso_kosu", "BJ", "04", GetFieldValue("yuso_kosu", ItemNewDataTable), "3", printKbn, renban)
                            IsImportableData = "3"
                            Exit Function
                        End If
                    End If

                    If yuso_kosu > 1 Then
                        Call InsertTorikomiMeisaiPrint(LoopCount, "yuso_kosu", "AM", "04", yuso_kosu.ToString, "3", printKbn, renban)
                        IsImportableData = "3"
                        Exit Function
                    End If
                End If

            End If

        Else
            '商品情報必須
            If Not canGetBiz32Code(ItemNewDataTable, tempCvsBizCode, matome_daibiki_kbn, YubinBunruiCd) Then
                ' Outside yubin_sbt "0" there is no exemption: a missing product code always
                ' rejects the row.
                Call InsertTorikomiMeisaiPrint(LoopCount, "貨物商品", "AL", "04", String.Empty, "3", printKbn, renban)
                IsImportableData = "3"
                Exit Function
            End If

            ' For these mail types the grouping code simply mirrors daibiki_sbt: "1" stays "1" and
            ' any other value becomes "0".
            daibikimatomekbn = GetFieldValue("daibiki_sbt", ItemNewDataTable)
            If daibikimatomekbn.Equals("1") Then
                matome_daibiki_kbn = "1"
            Else
                matome_daibiki_kbn = "0"
            End If

            ' yubin_sbt "5" is rejected after the product-code check, so a row failing both
            ' reports AL rather than BO.
            If yubinsbt.Equals("5") Then
                Call InsertTorikomiMeisaiPrint(LoopCount, "yubin_sbt", "BO", "04", yubinsbt, "3", printKbn, renban)
                IsImportableData = "3"
                Exit Function
            End If
        End If

        ' The grouping code worked out above is written back into the row so that later steps and
        ' the caller read the same value.
        If IsNullField("daibiki_matome_kbn", ItemNewDataTable) Then
            Call AddField("daibiki_matome_kbn", "", ItemNewDataTable)
        End If
        Call SetField("daibiki_matome_kbn", matome_daibiki_kbn, ItemNewDataTable)

        '資材数が未設定な場合、ブランクを設定する
        If IsNullField("shizai_amn", ItemNewDataTable) Then
            Call AddField("shizai_amn", "", ItemNewDataTable)
        End If

        '荷物個数が未設定な場合、ブランクを設定する
        If IsNullField("nimotsu_amn", ItemNewDataTable) Then
            Call AddField("nimotsu_amn", "", ItemNewDataTable)
        End If

        '予約連携対応
        sime_Akirame = SystemContext.MemberDic.ReservLnkageUtlPbyFlg
        shouhinHyouji = SystemContext.MemberDic.FixLnkageUtlPbyFlg

        If sime_Akirame.Equals("1") Or shouhinHyouji.Equals("1") Then
            Call SetField("shizai_amn", "", ItemNewDataTable)
            Call SetField("nimotsu_amn", "", ItemNewDataTable)
        End If

        '集約代引き
        '品代
        If IsNullField("matome_shinadai_kingaku", ItemNewDataTable) Then
            Call AddField("matome_shinadai_kingaku", "", ItemNewDataTable)
        End If
        Call SetField("matome_shinadai_kingaku", "", ItemNewDataTable)

        '消費税
        If IsNullField("matome_shinashohizei_kingaku", ItemNewDataTable) Then
            Call AddField("matome_shinashohizei_kingaku", "", ItemNewDataTable)
        End If
        Call SetField("matome_shinashohizei_kingaku", "", ItemNewDataTable)

        '印紙税
        If IsNullField("matome_shinainshizei_kingaku", ItemNewDataTable) Then
            Call AddField("matome_shinainshizei_kingaku", "", ItemNewDataTable)
        End If
        Call SetField("matome_shinainshizei_kingaku", "", ItemNewDataTable)

        '課税額
        If IsNullField("matome_shinakazei_kingaku", ItemNewDataTable) Then
            Call AddField("matome_shinakazei_kingaku", "", ItemNewDataTable)
        End If
        Call SetField("matome_shinakazei_kingaku", "", ItemNewDataTable)

        '入金日
        If IsNullField("matome_nyukin_ymd", ItemNewDataTable) Then
            Call AddField("matome_nyukin_ymd", "", ItemNewDataTable)
        End If
        Call SetField("matome_nyukin_ymd", "", ItemNewDataTable)

        '経理日付
        If IsNullField("matome_keiri_ymd", ItemNewDataTable) Then
            Call AddField("matome_keiri_ymd", "", ItemNewDataTable)
        End If
        Call SetField("matome_keiri_ymd", "", ItemNewDataTable)

        '決済種別
        If IsNullField("matome_kessai_sbt", ItemNewDataTable) Then
            Call AddField("matome_kessai_sbt", "", ItemNewDataTable)
        End If
        Call SetField("matome_kessai_sbt", "", ItemNewDataTable)

        '送金金額
        If IsNullField("matome_sokin_kingaku", ItemNewDataTable) Then
            Call AddField("matome_sokin_kingaku", "", ItemNewDataTable)
        End If
        Call SetField("matome_sokin_kingaku", "", ItemNewDataTable)

        '書込日付
        If IsNullField("matome_kakikomi_ymd", ItemNewDataTable) Then
            Call AddField("matome_kakikomi_ymd", "", ItemNewDataTable)
        End If
        Call SetField("matome_kakikomi_ymd", "", ItemNewDataTable)

        ' These are read before the reset below, so a row that arrives with cvs_hanbetsu_cd "6"
        ' keeps its operator, store and shop codes.
        cvsGyosyaCd = GetFieldValue("cvs_gyosya_cd", ItemNewDataTable).Trim()
        cvsHanbetsuCd = GetFieldValue("cvs_hanbetsu_cd", ItemNewDataTable).Trim()

        'コンビニ関連項目の初期化
        If m_ConveniNullFlg = False Then
            'cvs_hanbetsu_cd
            If IsNullField("cvs_hanbetsu_cd", ItemNewDataTable) Then
                Call AddField("cvs_hanbetsu_cd", "", ItemNewDataTable)
            End If
            ' Unless the incoming code was "6", the code is forced to "0". With m_ConveniNullFlg
            ' False, the value re-read further down can therefore only be "0" or "6", and the
            ' convenience-store branch is reached only when the flag is True.
            If (cvsHanbetsuCd <> "6") Then
                Call SetField("cvs_hanbetsu_cd", "0", ItemNewDataTable)
            End If
            'cvs_gyosya_cd
            If IsNullField("cvs_gyosya_cd", ItemNewDataTable) Then
                Call AddField("cvs_gyosya_cd", "", ItemNewDataTable)
            End If
            If (cvsHanbetsuCd <> "6") Then
                Call SetField("cvs_gyosya_cd", "", ItemNewDataTable)
            End If
            'cvs_cvs_cd
            If IsNullField("cvs_cvs_cd", ItemNewDataTable) Then
                Call AddField("cvs_cvs_cd", "", ItemNewDataTable)
            End If
            If (cvsHanbetsuCd <> "6") Then
                Call SetField("cvs_cvs_cd", "", ItemNewDataTable)
            End If
            'cvs_cvs_nm
            If IsNullField("cvs_cvs_nm", ItemNewDataTable) Then
                Call AddField("cvs_cvs_nm", "", ItemNewDataTable)
            End If
            ' Names and the authentication number are cleared even for code "6"; only the three
            ' code columns are spared.
            Call SetField("cvs_cvs_nm", "", ItemNewDataTable)
            'cvs_tenpo_cd
            If IsNullField("cvs_tenpo_cd", ItemNewDataTable) Then
                Call AddField("cvs_tenpo_cd", "", ItemNewDataTable)
            End If
            If (cvsHanbetsuCd <> "6") Then
                Call SetField("cvs_tenpo_cd", "", ItemNewDataTable)
            End If
            'cvs_tenpo_nm
            If IsNullField("cvs_tenpo_nm", ItemNewDataTable) Then
                Call AddField("cvs_tenpo_nm", "", ItemNewDataTable)
            End If
            Call SetField("cvs_tenpo_nm", "", ItemNewDataTable)
            'cvs_ninsho_no
            If IsNullField("cvs_ninsho_no", ItemNewDataTable) Then
                Call AddField("cvs_ninsho_no", "", ItemNewDataTable)
            End If
            Call SetField("cvs_ninsho_no", "", ItemNewDataTable)
        End If

        'yoyaku_shikibetsu_cd
        If Not m_YupaSandardFlg And Not m_YupaSandardFlg2 Then
            ' The reservation identifier survives only when m_YupaSandardFlg or m_YupaSandardFlg2
            ' is set.
            If IsNullField("yoyaku_shikibetsu_cd", ItemNewDataTable) Then
                Call AddField("yoyaku_shikibetsu_cd", "", ItemNewDataTable)
            End If
            Call SetField("yoyaku_shikibetsu_cd", "", ItemNewDataTable)
        End If

        ' field_yobi01 and field_yobi02 survive only under m_YupaSandardFlg2.
        If Not m_YupaSandardFlg2 Then
            'field_yobi01
            If IsNullField("field_yobi01", ItemNewDataTable) Then
                Call AddField("field_yobi01", "", ItemNewDataTable)
            End If
            Call SetField("field_yobi01", "", ItemNewDataTable)
            'field_yobi02
            If IsNullField("field_yobi02", ItemNewDataTable) Then
                Call AddField("field_yobi02", "", ItemNewDataTable)
            End If
            Call SetField("field_yobi02", "", ItemNewDataTable)
        End If

        'field_yobi03
        chk_nimotsu_juryo_amn = "0"
        If yubinsbt.Equals("1") Or yubinsbt.Equals("3") Or yubinsbt.Equals("8") Then
            chk_nimotsu_juryo_amn = GetFieldValue("field_yobi03", ItemNewDataTable)
        Else
            chk_nimotsu_juryo_amn = "0"
        End If
        If chk_nimotsu_juryo_amn = String.Empty Then
            chk_nimotsu_juryo_amn = "0"
        End If
        If IsNullField("field_yobi03", ItemNewDataTable) Then
            Call AddField("field_yobi03", "", ItemNewDataTable)
        End If
        Call SetField("field_yobi03", chk_nimotsu_juryo_amn, ItemNewDataTable)

        'field_yobi04, field_yobi06
        If Not m_RakutenTsujoFlg And Not m_RakutenFlg Then
            ' Unless either m_RakutenTsujoFlg or m_RakutenFlg is set, field_yobi04 and
            ' field_yobi06 are discarded.
            If IsNullField("field_yobi04", ItemNewDataTable) Then
                Call AddField("field_yobi04", "", ItemNewDataTable)
            End If
            Call SetField("field_yobi04", "", ItemNewDataTable)
            If IsNullField("field_yobi06", ItemNewDataTable) Then
                Call AddField("field_yobi06", "", ItemNewDataTable)
            End If
            Call SetField("field_yobi06", "", ItemNewDataTable)
        End If

        'field_yobi05
        field_yobi05 = "0"
        ' A blank field_yobi05 becomes "0" and is written back, so the weight-type checks below
        ' never see a blank.
        field_yobi05 = GetFieldValue("field_yobi05", ItemNewDataTable)
        If field_yobi05 = String.Empty Then
            field_yobi05 = "0"
        End If
        If IsNullField("field_yobi05", ItemNewDataTable) Then
            Call AddField("field_yobi05", "", ItemNewDataTable)
        End If
        Call SetField("field_yobi05", field_yobi05, ItemNewDataTable)

        ' These defaults apply when no label row matches. Note that bIttaiPick and bIttaiPaid are
        ' class members, so their reset here replaces any value left from a previous row.
        TumoriHyoujiFlg = True
        IsConvenienceUketori = False
        bIttaiPick = False
        bIttaiPaid = False
        LabelDrs = Nothing
        findedLabelDat = False

        If m_LabelData IsNot Nothing Then
            ' 存在チェック
            LabelDrs = m_LabelData.Select("comprint_no = '" & PrintNo.Replace("'", "''") & "'")
            If LabelDrs IsNot Nothing AndAlso LabelDrs.Length > 0 Then
                '追跡サービスチェック
                TumoriHyoujiFlg = Not LabelDrs(0)("yobi6_kbn").Equals("0")
                findedLabelDat = True

                IsConvenienceUketori = LabelDrs(0)("convenience_uketori_kbn").Equals("1")
                bIttaiPick = LabelDrs(0)("ittai_picking_kbn").Equals("1")
                bIttaiPaid = LabelDrs(0)("ittai_paid_kbn").Equals("1")
            End If
        End If

        ' A non-blank print number that has no label row is rejected with B8. A blank print number
        ' skips this check and is dealt with in the convenience-store and tracking sections.
        If Not PrintNo.Trim.Equals(String.Empty) AndAlso Not findedLabelDat Then
            ' 存在しない
            result = "3"
            printtype = "3"
            torikomiNO = "04"
            ' The detail record is written only when TsuisekiNoIsNull is False, but the "3" is
            ' returned either way; the same guard repeats for most early returns below.
            If Not TsuisekiNoIsNull Then
                Call InsertTorikomiMeisaiPrint(LoopCount, "送り状種別", "B8", torikomiNO, PrintNo, printtype, printKbn, renban)
            End If
            Return result
        End If

        '郵便種別と書留・引受種別を取得
        chkYubinsbt = GetFieldValue("yubin_sbt", ItemNewDataTable).Trim()
        kakitome_security_sbt = GetFieldValue("kakitome_security_sbt", ItemNewDataTable).Trim()
        horei = GetFieldValue("horei_sbt", ItemNewDataTable).Trim()

        ' field_yobi05 must be "0" for every type other than yupack. For yupack, "1" is allowed
        ' only with kakitome_security_sbt and horei_sbt both "0"; other values are rejected with
        ' BJ. For example, yubin_sbt "0", field_yobi05 "1" and kakitome "2" returns "1" with
        ' printtype "2" and code BR.
        If chkYubinsbt <> "0" Then

            If field_yobi05 <> "0" Then
                result = "3"
                printtype = "3"
                torikomiNO = "04"
                If Not TsuisekiNoIsNull Then
                    Call InsertTorikomiMeisaiPrint(LoopCount, "重量ゆうパック区分", "BQ", torikomiNO, field_yobi05, printtype, printKbn, renban)
                End If
                Return result
            End If

        ElseIf field_yobi05 = "1" Then
            '重量ゆうパック区分が1の場合、書留・引受との組み合わせは不正
            If Not kakitome_security_sbt = "0" Or Not horei = "0" Then
                result = "1"
                printtype = "2"
                torikomiNO = "13"
                If Not TsuisekiNoIsNull Then
                    Call InsertTorikomiMeisaiPrint(LoopCount, "重量ゆうパック区分", "BR", torikomiNO, "", printtype, printKbn, renban)
                End If
                Return result
            End If

        ElseIf field_yobi05 <> "0" Then
            result = "3"
            printtype = "3"
            torikomiNO = "04"
            If Not TsuisekiNoIsNull Then
                Call InsertTorikomiMeisaiPrint(LoopCount, "重量ゆうパック区分", "BJ", torikomiNO, field_yobi05, printtype, printKbn, renban)
            End If
            Return result
        End If

        'コンビニ判別コード
        cvsHanbetsuCd = GetFieldValue("cvs_hanbetsu_cd", ItemNewDataTable).Trim()
        ' A blank code fails here, which can only happen when m_ConveniNullFlg is True, because
        ' the reset above writes "0" or keeps "6".
        If (cvsHanbetsuCd = String.Empty) Then
            result = "3"
            printtype = "3"
            torikomiNO = "04"
            If Not TsuisekiNoIsNull Then
                Call InsertTorikomiMeisaiPrint(LoopCount, "コンビニ等判別コード", "BJ", torikomiNO, cvsHanbetsuCd, printtype, printKbn, renban)
            End If
            Return result
        End If

        If cvsHanbetsuCd = "1" Then
            result = "3"
            printtype = "3"
            torikomiNO = "04"
            If Not TsuisekiNoIsNull Then
                Call InsertTorikomiMeisaiPrint(LoopCount, "コンビニ等判別コード", "BW", torikomiNO, cvsHanbetsuCd, printtype, printKbn, renban)
            End If
            Return result
        End If

        'メール通知区分
        If (m_YupaSandardFlg Or m_YupaSandardFlg2) AndAlso _
           ((cvsHanbetsuCd = "0") Or (cvsHanbetsuCd = "6")) Then

            ' Notification flags are validated only under either standard flag and only for codes
            ' "0" and "6". The requester flag comes from goirai_todokemail_kbn, not from a column
            ' named goirai_haitatsumail_kbn.
            todoke_haitatsumail_kbn = GetFieldValue("todoke_haitatsumail_kbn", ItemNewDataTable).Trim()
            goirai_haitatsumail_kbn = GetFieldValue("goirai_todokemail_kbn", ItemNewDataTable).Trim()
            todoke_saihaitatsumail_kbn = GetFieldValue("todoke_saihaitatsumail_kbn", ItemNewDataTable).Trim()

            ' Blank, "0" and "1" are the only accepted values; anything else returns "3" with BJ,
            ' and the next two checks follow the same rule.
            If (todoke_haitatsumail_kbn = String.Empty) _
                Or (todoke_haitatsumail_kbn = "0") _
                Or (todoke_haitatsumail_kbn = "1") Then
                'OK
            Else
                result = "3"
                printtype = "3"
                torikomiNO = "04"
                If Not TsuisekiNoIsNull Then
                    Call InsertTorikomiMeisaiPrint(LoopCount, "todoke_haitatsumail_kbn", "BJ", torikomiNO, todoke_haitatsumail_kbn, printtype, printKbn, renban)
                End If
                Return result
            End If

            If (goirai_haitatsumail_kbn = String.Empty) _
                Or (goirai_haitatsumail_kbn = "0") _
                Or (goirai_haitatsumail_kbn = "1") Then
                'OK
            Else
                result = "3"
                printtype = "3"
                torikomiNO = "04"
                If Not TsuisekiNoIsNull Then
                    Call InsertTorikomiMeisaiPrint(LoopCount, "goirai_todokemail_kbn", "BJ", torikomiNO, goirai_haitatsumail_kbn, printtype, printKbn, renban)
                End If
                Return result
            End If

            If (todoke_saihaitatsumail_kbn = String.Empty) _
                Or (todoke_saihaitatsumail_kbn = "0") _
                Or (todoke_saihaitatsumail_kbn = "1") Then
                'OK
            Else
                result = "3"
                printtype = "3"
                torikomiNO = "04"
                If Not TsuisekiNoIsNull Then
                    Call InsertTorikomiMeisaiPrint(LoopCount, "todoke_saihaitatsumail_kbn", "BJ", torikomiNO, todoke_saihaitatsumail_kbn, printtype, printKbn, renban)
                End If
                Return result
            End If

        End If

        '局留め区分
        If m_YupaSandardFlg2 AndAlso _
           ((cvsHanbetsuCd = "0") Or (cvsHanbetsuCd = "6")) Then

            ' Post-office holding flags are checked only under m_YupaSandardFlg2, with the same
            ' blank/"0"/"1" rule as the mail flags.
            todoke_kyokudome_kbn = GetFieldValue("todoke_kyokudome_kbn", ItemNewDataTable).Trim()
            todoke_kyokudomemail_kbn = GetFieldValue("todoke_kyokudomemail_kbn", ItemNewDataTable).Trim()

            If (todoke_kyokudome_kbn = String.Empty) _
                Or (todoke_kyokudome_kbn = "0") _
                Or (todoke_kyokudome_kbn = "1") Then
                'OK
            Else
                result = "3"
                printtype = "3"
                torikomiNO = "04"
                If Not TsuisekiNoIsNull Then
                    Call InsertTorikomiMeisaiPrint(LoopCount, "お届け先 局留め区分", "BJ", torikomiNO, todoke_kyokudome_kbn, printtype, printKbn, renban)
                End If
                Return result
            End If

            If (todoke_kyokudomemail_kbn = String.Empty) _
                Or (todoke_kyokudomemail_kbn = "0") _
                Or (todoke_kyokudomemail_kbn = "1") Then
                'OK
            Else
                result = "3"
                printtype = "3"
                torikomiNO = "04"
                If Not TsuisekiNoIsNull Then
                    Call InsertTorikomiMeisaiPrint(LoopCount, "todoke_kyokudomemail_kbn", "BJ", torikomiNO, todoke_kyokudomemail_kbn, printtype, printKbn, renban)
                End If
                Return result
            End If

        End If

        'コンビニ
        If cvsHanbetsuCd <> String.Empty AndAlso cvsHanbetsuCd <> "0" AndAlso cvsHanbetsuCd <> "6" Then
            'CVSコード
            cvsCvsCd = GetFieldValue("cvs_cvs_cd", ItemNewDataTable).Trim()
            'CVS名
            cvsCvsNm = GetFieldValue("cvs_cvs_nm", ItemNewDataTable).Trim()
            'CVS店番
            TenName = GetFieldValue("cvs_tenpo_cd", ItemNewDataTable).Trim()
            'CVS店名
            TenMei = GetFieldValue("cvs_tenpo_nm", ItemNewDataTable).Trim()
            '個人認証番号
            kjn_no = GetFieldValue("cvs_ninsho_no", ItemNewDataTable).Trim()

            ' yushutsu_mark is read from the third address line but is not used by any check
            ' below.
            yushutsu_mark = GetFieldValue("todoke_kokyaku_adr3", ItemNewDataTable).Trim()

            ' ErrChk01 is shared by every convenience-store check below and is not reset between
            ' them. rec_FoundT starts True and becomes False only when the store name matches a
            ' prefix entry.
            ErrChk01 = False
            rec_FoundT = True

            'CVS業者コード
            cvsgyosya = GetFieldValue("cvs_gyosya_cd", ItemNewDataTable).Trim()

            'サイズ区分
            sime_AkirameSizeKbn = GetFieldValue("size_kbn", ItemNewDataTable).Trim()

            ' The order-number format applies only under m_RakutenFlg, and a blank free_biko01
            ' passes this particular check.
            If m_RakutenFlg Then
                '受注番号チェック
                RakutenNO = GetFieldValue("free_biko01", ItemNewDataTable).Trim()

                If RakutenNO <> String.Empty Then
                    ' A number shorter than 23 or longer than 26 characters fails at once;
                    ' otherwise it must contain exactly two "-" characters. For example, a
                    ' 24-character value with two hyphens passes, while the same length with three
                    ' fails.
                    If (RakutenNO.Length < 23) Or (RakutenNO.Length > 26) Then
                        ErrChk01 = True
                    Else
                        RakutenCount = 0
                        ' Mid is 1-based, so k runs from 1 to the full length to visit every
                        ' character.
                        For k = 1 To Len(RakutenNO)
                            '半角のハイフン固定
                            If Mid(RakutenNO, k, 1) = "-" Then
                                RakutenCount = RakutenCount + 1
                            End If
                        Next
                        If RakutenCount <> 2 Then
                            ErrChk01 = True
                        End If
                    End If
                End If

                If ErrChk01 Then
                    result = "3"
                    printtype = "3"
                    torikomiNO = "04"
                    If Not TsuisekiNoIsNull Then
                        Call InsertTorikomiMeisaiPrint(LoopCount, "受注番号", "BI", torikomiNO, RakutenNO, printtype, printKbn, renban)
                    End If
                    Return result
                End If

            End If

            '配達指定日がある場合はエラー
            Dim HaitatsuShiteiYMD As String = GetFieldValue("haitatsushitei_ymd", ItemNewDataTable).Trim()
            ' Convenience-store delivery rejects any delivery date (BK).
            If (HaitatsuShiteiYMD <> String.Empty) Then
                result = "3"
                printtype = "3"
                torikomiNO = "04"
                If Not TsuisekiNoIsNull Then
                    Call InsertTorikomiMeisaiPrint(LoopCount, "配達希望日", "BK", torikomiNO, HaitatsuShiteiYMD, printtype, printKbn, renban)
                End If
                Return result
            End If

            '「時間指定ナシ=00」の場合はエラーにしない
            Dim HaitatsuShiteiZonKbn As String = GetFieldValue("haitatsushitei_zon_kbn", ItemNewDataTable).Trim()
            ' Only a blank zone or "00" is accepted; any other time zone code is rejected with BL.
            If HaitatsuShiteiZonKbn <> String.Empty AndAlso HaitatsuShiteiZonKbn <> "00" Then
                result = "3"
                printtype = "3"
                torikomiNO = "04"
                If Not TsuisekiNoIsNull Then
                    Call InsertTorikomiMeisaiPrint(LoopCount, "配達希望時間帯", "BL", torikomiNO, HaitatsuShiteiZonKbn, printtype, printKbn, renban)
                End If
                Return result
            End If

            ' The tax check runs only when the goods amount parses as an integer; a non-numeric
            ' amount skips it entirely.
            If cvsHanbetsuCd = "1" Or cvsHanbetsuCd = "3" Then
                daibiki_shinadai_kingaku = GetFieldValue("daibiki_shinadai_kingaku", ItemNewDataTable).Trim()

                iDaibiki_shinadai_kingaku = 0
                Decimal_daibiki_shinashohizeikingaku = 0
                If Integer.TryParse(daibiki_shinadai_kingaku, System.Globalization.NumberStyles.Any, _
                                    System.Globalization.CultureInfo.CurrentCulture, iDaibiki_shinadai_kingaku) Then

                    daibiki_shinadai_kingaku = GetFieldValue("daibiki_shinashohizei_kingaku", ItemNewDataTable)
                    ' A tax amount that is blank or not numeric is computed by CalcluateTax from
                    ' the goods amount and written back, so the comparison below always has a
                    ' number to use.
                    If Not Decimal.TryParse(daibiki_shinadai_kingaku, System.Globalization.NumberStyles.Any, _
                                            System.Globalization.CultureInfo.CurrentCulture, Decimal_daibiki_shinashohizeikingaku) Then

                        Call CalcluateTax(iDaibiki_shinadai_kingaku, Decimal_daibiki_shinashohizeikingaku)

                        If IsNullField("daibiki_shinashohizei_kingaku", ItemNewDataTable) Then
                            Call AddField("daibiki_shinashohizei_kingaku", "代引消費税金額", ItemNewDataTable)
                        End If
                        ' The computed tax is stored in the row, so the later COD calculation
                        ' reads it as already present and does not compute it again.
                        Call SetField("daibiki_shinashohizei_kingaku", Decimal_daibiki_shinashohizeikingaku.ToString, _
                                      ItemNewDataTable)

                    End If

                    ' 代引消費税金額が商品金額よりも大きい
                    If iDaibiki_shinadai_kingaku < Decimal_daibiki_shinashohizeikingaku Then
                        ' Tax larger than the goods amount is an error. For example, goods 1000
                        ' with tax 1100 is rejected with BA.
                        ErrChk01 = True
                    End If
                End If

                If ErrChk01 Then
                    result = "3"
                    printtype = "3"
                    torikomiNO = "04"
                    If Not TsuisekiNoIsNull Then
                        Call InsertTorikomiMeisaiPrint(LoopCount, "代引消費税金額", "BA", torikomiNO, Decimal_daibiki_shinashohizeikingaku.ToString, printtype, printKbn, renban)
                    End If
                    Return result
                End If

                '代引上限額を超える代引品代がある場合エラーとする。
                kakitome_security_sbt = GetFieldValue("kakitome_security_sbt", ItemNewDataTable).Trim()
                ' Only kakitome_security_sbt "0" selects an upper-limit key ("6"). Any other value
                ' leaves CompareKey empty, and the whole limit check is skipped.
                hasUpperLimitAmount = True
                CompareKey = String.Empty
                MAX_Value = String.Empty
                KingaKubun = String.Empty
                Decimal_daibiki_shinadaikinagku = 0

                If kakitome_security_sbt.Equals("0") Then
                    hasUpperLimitAmount = False
                    CompareKey = "6"
                End If

                If Not String.IsNullOrEmpty(CompareKey) Then

                    ' m_hMaxKingaku maps a pattern key to a comma-separated entry; a missing key
                    ' skips the check.
                    CompareValue = m_hMaxKingaku.Item(CompareKey)
                    If (CompareValue IsNot Nothing) Then

                        strMaxKingaku = String.Empty
                        strMaxKingaku = GetFieldValue("daibiki_shinadai_kingaku", ItemNewDataTable).Trim()

                        '品代が数値形式ではない場合は無効値とする
                        If Not Decimal.TryParse(strMaxKingaku, System.Globalization.NumberStyles.Any, _
                                                System.Globalization.CultureInfo.CurrentCulture, Decimal_daibiki_shinadaikinagku) Then
                            Decimal_daibiki_shinadaikinagku = 0
                        End If

                        ' The limit is the second comma-separated part of the entry. An entry with
                        ' no comma would make the index out of range, so the master must hold at
                        ' least two parts.
                        strMaxKingaku = Core.ReplaceNullValueAsString(CompareValue, String.Empty).Split(","c)(1)

                        'マスタ値を数値型へ変換する
                        iMaxKingaku = 0
                        If Not Decimal.TryParse(strMaxKingaku, System.Globalization.NumberStyles.Any, _
                                                System.Globalization.CultureInfo.CurrentCulture, iMaxKingaku) Then
                            'マスタ値が数値形式ではない場合は無効値とする
                            iMaxKingaku = 0
                        End If

                        ' With the "6" pattern, a zero or unparseable goods amount gives AA;
                        ' otherwise an amount above the limit gives A9. For example, a limit of
                        ' 30000 rejects 30001 and accepts 30000.
                        If Not hasUpperLimitAmount AndAlso Decimal_daibiki_shinadaikinagku = 0 Then
                            ErrChk01 = True
                            KingaKubun = "AA"
                        ElseIf Decimal_daibiki_shinadaikinagku > iMaxKingaku Then
                            ErrChk01 = True
                            KingaKubun = "A9"
                        End If
                    End If
                End If

                If ErrChk01 Then
                    result = "3"
                    printtype = "3"
                    torikomiNO = "04"
                    If Not TsuisekiNoIsNull Then
                        Call InsertTorikomiMeisaiPrint(LoopCount, "代引金額", KingaKubun, torikomiNO, Decimal_daibiki_shinadaikinagku.ToString, printtype, printKbn, renban)
                    End If
                    Return result
                End If
            End If

            'コンビニ送り状種別
            If PrintNo.Trim.Equals(String.Empty) Then
                ' A blank print number is treated as an invalid convenience invoice type and is
                ' rejected with A4 below.
                ErrChk01 = True
            Else
                Dim dr() As DataRow = Nothing

                ' Only the part of the print number before the first "#" is matched against
                ' CONSTANT02, together with the hanbetsu code in CONSTANT01. For example, P1#2 is
                ' looked up as P1.
                dr = m_CvsHanbetsuMst.Select("CONSTANT01 = '" & cvsHanbetsuCd.Replace("'", "''") & "' and CONSTANT02 = '" & PrintNo.Trim.Split("#"c)(0).Replace("'", "''") & "'")
                If dr.Length > 0 Then
                    ' DataTable filters compare strings case-insensitively by default, so this
                    ' exact Equals comparison rejects a match that differs only in letter case.
                    If Not dr(0)("CONSTANT02").Equals(PrintNo.Trim.Split("#"c)(0)) Then
                        ErrChk01 = True
                    End If
                Else
                    ErrChk01 = True
                End If

            End If

            If ErrChk01 Then
                result = "3"
                printtype = "3"
                torikomiNO = "04"
                If Not TsuisekiNoIsNull Then
                    Call InsertTorikomiMeisaiPrint(LoopCount, "送り状種別", "A4", torikomiNO, PrintNo, printtype, printKbn, renban)
                End If
                Return result
            End If

            '受注番号
            RakutenQyaku = GetFieldValue("free_biko01", ItemNewDataTable).Trim()
            ' The length limit uses LpcString under Unicode encoding, not String.Length. Blank,
            ' longer than 30, or containing characters that IsDigitOrLetterOrSymbol rejects gives
            ' BI.
            rakuten_check = New LpcString(DBHelper.GetString(GetFieldValue("free_biko01", ItemNewDataTable).Trim()), _
                                                System.Text.Encoding.Unicode)

            '受注番号がNULLの場合エラー
            If RakutenQyaku = String.Empty Then
                ErrChk01 = True
            ElseIf rakuten_check.LpcLength > 30 Or Not Validator.IsDigitOrLetterOrSymbol(RakutenQyaku) Then
                ErrChk01 = True
            End If

            If ErrChk01 Then
                result = "3"
                printtype = "3"
                torikomiNO = "04"
                If Not TsuisekiNoIsNull Then
                    Call InsertTorikomiMeisaiPrint(LoopCount, "受注番号", "BI", torikomiNO, RakutenQyaku, printtype, printKbn, renban)
                End If
                Return result
            End If

            'CVS業者コード(6桁)
            If Not cvsgyosya.Length = 6 Or Not Validator.IsDigit(cvsgyosya) Then
                ErrChk01 = True
            End If
            If ErrChk01 Then
                result = "3"
                printtype = "3"
                torikomiNO = "04"
                If Not TsuisekiNoIsNull Then
                    Call InsertTorikomiMeisaiPrint(LoopCount, "cvs_gyosya_cd", "BH", torikomiNO, cvsgyosya.ToString, printtype, printKbn, renban)
                End If
                Return result
            End If

            'CVSコード(4桁)
            If Not (cvsCvsCd.Length = 4) Or Not Validator.IsDigit(cvsCvsCd) Then
                ErrChk01 = True
            End If
            If ErrChk01 Then
                result = "3"
                printtype = "3"
                torikomiNO = "04"
                If Not TsuisekiNoIsNull Then
                    Call InsertTorikomiMeisaiPrint(LoopCount, "cvs_cvs_cd", "BC", torikomiNO, cvsCvsCd.ToString, printtype, printKbn, renban)
                End If
                Return result
            End If

            'コンビニ名チェック
            If cvsHanbetsuCd = "1" Or cvsHanbetsuCd = "2" Then

                ' The name must begin with one of the CONSTANT01 entries in m_ConveniCorp, and the
                ' first match ends the search. An empty entry would match every name, because
                ' IndexOf of an empty string returns 0.
                For Each dc_code As DataRow In m_ConveniCorp.Rows
                    kinshi_moji = Core.ReplaceNullValueAsString(dc_code("CONSTANT01"), String.Empty)
                    If cvsCvsNm.IndexOf(kinshi_moji) = 0 Then
                        rec_FoundT = False
                        Exit For
                    End If
                Next

                ' ErrChk01 takes rec_FoundT directly, so the error fires only when no entry
                ' matched.
                ErrChk01 = rec_FoundT
                If ErrChk01 Then
                    result = "3"
                    printtype = "3"
                    torikomiNO = "04"
                    If Not TsuisekiNoIsNull Then
                        Call InsertTorikomiMeisaiPrint(LoopCount, "コンビニ名", "BB", torikomiNO, cvsCvsNm, printtype, printKbn, renban)
                    End If
                    Return result
                End If
            End If

            '店番
            If cvsHanbetsuCd = "1" Or cvsHanbetsuCd = "2" Or cvsHanbetsuCd = "5" Then

                ' For codes "1", "2" and "5", the shop number must be exactly six accepted
                ' characters. For "3" and "4" it is optional, but if present it must pass the same
                ' character check.
                If Not (TenName.Length = 6) Or Not Validator.IsDigitOrLetterOrSymbolOrHalfSpace(TenName) Then
                    ErrChk01 = True
                End If

            ElseIf cvsHanbetsuCd = "3" Or cvsHanbetsuCd = "4" Then

                '店番は任意
                If Not TenName = String.Empty AndAlso Not Validator.IsDigitOrLetterOrSymbolOrHalfSpace(TenName) Then
                    ErrChk01 = True
                End If

            End If

            If ErrChk01 Then
                result = "3"
                printtype = "3"
                torikomiNO = "04"
                If Not TsuisekiNoIsNull Then
                    Call InsertTorikomiMeisaiPrint(LoopCount, "cvs_tenpo_cd", "BC", torikomiNO, TenName.ToString, printtype, printKbn, renban)
                End If
                Return result
            End If

            '店名
            If TenMei = String.Empty Then
                ' A blank shop name is rejected with BF.
                ErrChk01 = True
            End If
            If ErrChk01 Then
                result = "3"
                printtype = "3"
                torikomiNO = "04"
                If Not TsuisekiNoIsNull Then
                    Call InsertTorikomiMeisaiPrint(LoopCount, "店舗名", "BF", torikomiNO, TenMei, printtype, printKbn, renban)
                End If
                Return result
            End If

            '認証番号
            If kjn_no = String.Empty Or Not Validator.IsDigit(kjn_no) Then
                ' The authentication number must be non-blank and pass IsDigit, and its LpcString
                ' length under the default encoding must not exceed 11.
                ErrChk01 = True
            Else
                '認証番号桁数チェック 最大11バイト
                rakuten_check = New LpcString(DBHelper.GetString(kjn_no))
                If rakuten_check.LpcLength > 11 Then
                    ErrChk01 = True
                End If
            End If
            If ErrChk01 Then
                result = "3"
                printtype = "3"
                torikomiNO = "04"
                If Not TsuisekiNoIsNull Then
                    Call InsertTorikomiMeisaiPrint(LoopCount, "認証番号", "BG", torikomiNO, kjn_no, printtype, printKbn, renban)
                End If
                Return result
            End If

            ' In start mode 1, every row that passes all the convenience checks is still rejected
            ' with BS. Unlike the checks above, this record is written without the
            ' TsuisekiNoIsNull guard.
            If m_startMode = 1 Then
                result = "3"
                printtype = "3"
                torikomiNO = "04"
                Call InsertTorikomiMeisaiPrint(LoopCount, "コンビニ等判別コード", "BS", torikomiNO, cvsHanbetsuCd, printtype, printKbn, renban)
                Return result
            End If

        Else
            'ラベルデータがコンビニ引取の場合
            If IsConvenienceUketori Then
                ' A label whose convenience_uketori_kbn is "1" requires a convenience code other
                ' than "0" or "6", so such a row is rejected with A4.
                result = "3"
                printtype = "3"
                torikomiNO = "04"
                If Not TsuisekiNoIsNull Then
                    Call InsertTorikomiMeisaiPrint(LoopCount, "送り状種別", "A4", torikomiNO, PrintNo, printtype, printKbn, renban)
                End If
                Return result
            End If

            ' Code "6" uses a different layout: a two-digit operator code, an optional two-digit
            ' CVS code, and a one-character shop flag, each looked up in its own table.
            If cvsHanbetsuCd = "6" Then
                cvsgyosya = GetFieldValue("cvs_gyosya_cd", ItemNewDataTable).Trim()

                SateiGyosyaSearch = Nothing
                If m_RakutenTsujoFlg Or m_RakutenFlg Then
                    ' Under either flag named for that site, the incoming operator code is
                    ' translated through m_RakutenShiteibasyo_Exchange_cd when a mapping exists,
                    ' and the CVS code is cleared. The checks below therefore see the translated
                    ' code.
                    SateiGyosyaSearch = m_RakutenShiteibasyo_Exchange_cd.Select("CONSTANT01 = '" & cvsgyosya.Replace("'", "''") & "'")
                    If SateiGyosyaSearch.Length > 0 Then
                        Call SetField("cvs_gyosya_cd", SateiGyosyaSearch(0)("CONSTANT02").ToString.Trim, ItemNewDataTable)
                    End If
                    Call SetField("cvs_cvs_cd", "", ItemNewDataTable)
                End If

                'CVS業者
                cvstype = GetFieldValue("cvs_gyosya_cd", ItemNewDataTable).Trim()
                'CVSコード
                cvsTencd = GetFieldValue("cvs_cvs_cd", ItemNewDataTable).Trim()
                'CVS店番
                TenName = GetFieldValue("cvs_tenpo_cd", ItemNewDataTable).Trim()

                Shiteibasyo_chk = False

                ' A blank operator code is reported with code "01" rather than BH.
                If cvstype = String.Empty Then
                    result = "3"
                    printtype = "3"
                    torikomiNO = "04"
                    If Not TsuisekiNoIsNull Then
                        Call InsertTorikomiMeisaiPrint(LoopCount, "cvs_gyosya_cd", "01", torikomiNO, cvstype.ToString, printtype, printKbn, renban)
                    End If
                    Return result
                End If

                ' The operator code must be exactly two characters and pass IsDigit before it is
                ' looked up in m_Shiteibasyo_cd.
                If Not (cvstype.Length = 2) Or Not Validator.IsDigit(cvstype) Then
                    result = "3"
                    printtype = "3"
                    torikomiNO = "04"
                    If Not TsuisekiNoIsNull Then
                        Call InsertTorikomiMeisaiPrint(LoopCount, "cvs_gyosya_cd", "BH", torikomiNO, cvstype.ToString, printtype, printKbn, renban)
                    End If
                    Return result
                End If

                If Not cvstype = String.Empty Then

                    ' Unlike the lookups above, this value is placed in the filter without
                    ' doubling quotes; the code_no must exist in m_Shiteibasyo_cd, otherwise BJ is
                    ' reported.
                    Chk_Shiteibasyo_cd = m_Shiteibasyo_cd.Select("code_no = '" & cvstype & "'")

                    If Chk_Shiteibasyo_cd.Length = 0 Then
                        result = "3"
                        printtype = "3"
                        torikomiNO = "04"
                        If Not TsuisekiNoIsNull Then
                            Call InsertTorikomiMeisaiPrint(LoopCount, "cvs_gyosya_cd", "BJ", torikomiNO, cvstype.ToString, printtype, printKbn, renban)
                        End If
                        Return result
                    End If

                End If

                'CVSコードチェック
                If Not cvsTencd = String.Empty Then

                    ' A non-blank CVS code goes through the same two-character digit rule and the
                    ' same m_Shiteibasyo_cd lookup as the operator code.
                    If Not (cvsTencd.Length = 2) Or Not Validator.IsDigit(cvsTencd) Then
                        result = "3"
                        printtype = "3"
                        torikomiNO = "04"
                        If Not TsuisekiNoIsNull Then
                            Call InsertTorikomiMeisaiPrint(LoopCount, "cvs_cvs_cd", "BC", torikomiNO, cvsTencd.ToString, printtype, printKbn, renban)
                        End If
                        Return result
                    End If

                    If Not cvsTencd = String.Empty Then

                        Chk_Shiteibasyo_cd = m_Shiteibasyo_cd.Select("code_no = '" & cvsTencd & "'")

                        If Chk_Shiteibasyo_cd.Length = 0 Then
                            result = "3"
                            printtype = "3"
                            torikomiNO = "04"
                            If Not TsuisekiNoIsNull Then
                                Call InsertTorikomiMeisaiPrint(LoopCount, "cvs_cvs_cd", "BJ", torikomiNO, cvsTencd.ToString, printtype, printKbn, renban)
                            End If
                            Return result
                        End If

                    End If
                End If

                'CVS店番チェック
                If TenName = String.Empty Then
                    ' A blank shop flag is treated as "0" only in this local variable; the row
                    ' itself is set to "0" later, for code "6".
                    TenName = "0"
                Else
                    ' A non-blank shop flag must be a single accepted character, must be "0" or
                    ' "1", and must exist in m_ShiteibasyoChime_cd; each failure returns "3".
                    If Not TenName.Length = 1 Or Not Validator.IsDigitOrLetterOrSymbolOrHalfSpace(TenName) Then
                        result = "3"
                        printtype = "3"
                        torikomiNO = "04"
                        If Not TsuisekiNoIsNull Then
                            Call InsertTorikomiMeisaiPrint(LoopCount, "cvs_tenpo_cd", "BC", torikomiNO, TenName.ToString, printtype, printKbn, renban)
                        End If
                        Return result
                    End If

                    If Not TenName = "0" And Not TenName = "1" Then
                        result = "3"
                        printtype = "3"
                        torikomiNO = "04"
                        If Not TsuisekiNoIsNull Then
                            Call InsertTorikomiMeisaiPrint(LoopCount, "cvs_tenpo_cd", "BC", torikomiNO, TenName.ToString, printtype, printKbn, renban)
                        End If
                        Return result
                    End If

                    Chk_ShiteibasyoChime_cd = m_ShiteibasyoChime_cd.Select("code_no = '" & TenName & "'")

                    If Chk_ShiteibasyoChime_cd.Length = 0 Then
                        result = "3"
                        printtype = "3"
                        torikomiNO = "04"
                        If Not TsuisekiNoIsNull Then
                            Call InsertTorikomiMeisaiPrint(LoopCount, "cvs_tenpo_cd", "BJ", torikomiNO, TenName.ToString, printtype, printKbn, renban)
                        End If
                        Return result
                    End If
                End If

            End If
        End If

        ' Operator and CVS codes are re-read because the code "6" branch may have translated or
        ' cleared them in the row.
        cvstype = GetFieldValue("cvs_gyosya_cd", ItemNewDataTable).Trim()
        cvsTencd = GetFieldValue("cvs_cvs_cd", ItemNewDataTable).Trim()
        sime_AkirameSizeKbn = GetFieldValue("size_kbn", ItemNewDataTable).Trim()
        Select Case yubinsbt

            Case "0"
                ' For yupack with code "6", an empty operator code is rejected with A7.
                If cvsHanbetsuCd = "6" And cvstype = String.Empty Then
                    result = "3"
                    printtype = "3"
                    torikomiNO = "04"
                    If Not TsuisekiNoIsNull Then
                        Call InsertTorikomiMeisaiPrint(LoopCount, "cvs_gyosya_cd", "A7", torikomiNO, cvstype, printtype, printKbn, renban)
                    End If
                    Return result
                End If

            Case "9"
                ' For yubin_sbt "9", code "6" with no operator code and size_kbn "99" is rejected.
                If cvsHanbetsuCd = "6" And cvstype = String.Empty And sime_AkirameSizeKbn = "99" Then
                    result = "3"
                    printtype = "3"
                    torikomiNO = "04"
                    If Not TsuisekiNoIsNull Then
                        Call InsertTorikomiMeisaiPrint(LoopCount, "cvs_gyosya_cd", "A7", torikomiNO, cvsHanbetsuCd, printtype, printKbn, renban)
                    End If
                    Return result
                ElseIf cvsHanbetsuCd = "6" And (Not cvstype = "04" And Not sime_AkirameSizeKbn = "99") Then
                    Call SetItemValue("cvs_gyosya_cd", ItemNewDataTable, "04")
                    Call SetItemValue("cvs_cvs_cd", ItemNewDataTable, cvstype)
                    result = "1"
                    printtype = "1"
                    torikomiNO = String.Empty
                    If Not TsuisekiNoIsNull Then
                        Call InsertTorikomiMeisaiPrint(LoopCount, "cvs_gyosya_cd", "BV", torikomiNO, cvstype, printtype, printKbn, renban)
                    End If
                    Return result
                ElseIf Not (cvsHanbetsuCd = "6") And sime_AkirameSizeKbn = "99" Then
                    result = "3"
                    printtype = "3"
                    torikomiNO = "04"
                    If Not TsuisekiNoIsNull Then
                        Call InsertTorikomiMeisaiPrint(LoopCount, "size_kbn", "BJ", torikomiNO, sime_AkirameSizeKbn, printtype, printKbn, renban)
                    End If
                    Return result
                End If

        End Select

        'コンビニ手配店番
        cvs_tenpo_cd = GetFieldValue("cvs_tenpo_cd", ItemNewDataTable)
        '元着区分
        motochaku_sbt = GetFieldValue("motochaku_sbt", ItemNewDataTable)
        '代引区分
        daibiki_sbt = GetFieldValue("daibiki_sbt", ItemNewDataTable)
        '配達指定時間帯区分
        haitatsushitei_zon_kbn = GetFieldValue("haitatsushitei_zon_kbn", ItemNewDataTable)
        '書留種別
        kakitome_security_sbt = GetFieldValue("kakitome_security_sbt", ItemNewDataTable)
        '引受種別
        horei_sbt = GetFieldValue("horei_sbt", ItemNewDataTable)
        '局留め区分
        todoke_kyokudome_kbn = GetFieldValue("todoke_kyokudome_kbn", ItemNewDataTable)
        '空港利用区分
        kukoriyo_kbn = GetFieldValue("kukoriyo_kbn", ItemNewDataTable)
        'レジャー予約区分
        leisure_kbn = GetFieldValue("leisure_kbn", ItemNewDataTable)

        '単品判定用フラグ
        IsBeginnerFlg = False
        ' IsBeginnerFlg is True only for yupack that is sender-paid ("0") and not COD; for every
        ' other yubin_sbt it stays False.
        If yubinsbt = "0" Then
            If motochaku_sbt = "0" And Not daibiki_sbt = "1" Then
                IsBeginnerFlg = True
            Else
                IsBeginnerFlg = False
            End If
        End If

        ' cvsHanbetsuCd keeps the "6" read earlier even when the row's column is reset to "0"
        ' below, so the tracking-number check further down still sees "6".
        If cvsHanbetsuCd = "6" Then
            If cvs_tenpo_cd = String.Empty Then
                Call SetItemValue("cvs_tenpo_cd", ItemNewDataTable, "0")
            End If

            ' Unless the row is the single-item yupack case or yubin_sbt "9", code "6" is dropped:
            ' hanbetsu becomes "0" and the three code columns are cleared.
            If Not IsBeginnerFlg And Not yubinsbt = "9" Then
                Call SetItemValue("cvs_hanbetsu_cd", ItemNewDataTable, "0") 'CVS判別コード

                Call SetItemValue("cvs_gyosya_cd", ItemNewDataTable, String.Empty)
                Call SetItemValue("cvs_cvs_cd", ItemNewDataTable, String.Empty)
                Call SetItemValue("cvs_tenpo_cd", ItemNewDataTable, String.Empty)
            End If

            ' For code "6", the time zone, registered-mail, acceptance, holding, airport and
            ' leisure columns are cleared in the row. Later checks that re-read
            ' kakitome_security_sbt therefore see blank.
            If haitatsushitei_zon_kbn <> String.Empty Then
                Call SetItemValue("haitatsushitei_zon_kbn", ItemNewDataTable, String.Empty)
            End If

            If kakitome_security_sbt <> String.Empty Then
                Call SetItemValue("kakitome_security_sbt", ItemNewDataTable, String.Empty)
            End If

            If horei_sbt <> String.Empty Then
                Call SetItemValue("horei_sbt", ItemNewDataTable, String.Empty)
            End If

            If todoke_kyokudome_kbn <> String.Empty Then
                Call SetItemValue("todoke_kyokudome_kbn", ItemNewDataTable, String.Empty)
            End If

            If kukoriyo_kbn <> String.Empty Then
                Call SetItemValue("kukoriyo_kbn", ItemNewDataTable, String.Empty)
            End If

            If leisure_kbn <> String.Empty Then
                Call SetItemValue("leisure_kbn", ItemNewDataTable, String.Empty)
            End If

        End If

        ' In start mode 1, a label marked as integrated picking or paid returns "2" with A4,
        ' clears print_no, and commits the row with AcceptChanges before returning.
        If bIttaiPick Or bIttaiPaid Then
            If m_startMode = 1 Then
                result = "2"
                printtype = "2"
                torikomiNO = "07"
                If Not TsuisekiNoIsNull Then
                    Call InsertTorikomiMeisaiPrint(LoopCount, "送り状種別", "A4", torikomiNO, PrintNo, printtype, printKbn, renban)
                End If
                SetField("print_no", String.Empty, ItemNewDataTable)
                ItemNewDataTable.AcceptChanges()
                Return result
            End If
        End If

        '追跡番号
        tsuiseki_no = GetFieldValue("tsuiseki_no", ItemNewDataTable)
        ' okuriPrintYmd matters only in the branch where tracking numbers are not imported but
        ' TumoriHyoujiFlg is on.
        okuriPrintYmd = GetFieldValue("okuriprint_ymd", ItemNewDataTable)

        ' When tracking import is enabled and tsuiseki_no_torikomi_flg is "1", the checks below
        ' record errors but do not return, so several findings can be written for one row.
        If CanImportTsuisekiNo = True Then

            If tsuiseki_no_torikomi_flg.Equals("1") Then

                ' A missing number gives code "01", and a number on a label with tracking display
                ' off (TumoriHyoujiFlg False) gives AD; only the first of these two is guarded by
                ' TsuisekiNoIsNull.
                If String.IsNullOrEmpty(tsuiseki_no) Then
                    result = "3"
                    printtype = "3"
                    torikomiNO = "04"
                    If Not TsuisekiNoIsNull Then
                        Call InsertTorikomiMeisaiPrint(LoopCount, "お問い合わせ番号", "01", torikomiNO, tsuiseki_no, printtype, printKbn, renban)
                    End If
                    IsImportableData = result

                ElseIf TumoriHyoujiFlg = False Then
                    result = "3"
                    printtype = "3"
                    torikomiNO = "04"
                    Call InsertTorikomiMeisaiPrint(LoopCount, "お問い合わせ番号", "AD", torikomiNO, tsuiseki_no, printtype, printKbn, renban)
                    IsImportableData = result
                End If

                ' For yubin_sbt "1", a tracking number is accepted only with COD or registered
                ' mail; both being "0" is rejected with BP.
                If yubinsbt.Equals("1") Then
                    daibiki_sbt = GetFieldValue("daibiki_sbt", ItemNewDataTable)
                    kakitome_security_sbt = GetFieldValue("kakitome_security_sbt", ItemNewDataTable)
                    If daibiki_sbt.Equals("0") And kakitome_security_sbt.Equals("0") Then
                        result = "3"
                        printtype = "3"
                        torikomiNO = "04"
                        Call InsertTorikomiMeisaiPrint(LoopCount, "yubin_sbt", "BP", torikomiNO, yubinsbt, printtype, printKbn, renban)
                        IsImportableData = result
                    End If
                End If

                ' These defaults are what IsEnableCheckDigit receives when no label row was found.
                yoho_flg = 0
                yoyaku_kbn = String.Empty
                Code_Figure = 0

                'チェックデジット情報取得
                If (LabelDrs IsNot Nothing) AndAlso LabelDrs.Length > 0 Then
                    ' yobi3_kbn and yobi4_kbn of the matched label row select how
                    ' IsEnableCheckDigit validates the number.
                    yoho_flg = Core.ReplaceNullValueAsInteger(LabelDrs(0)("yobi3_kbn"), 0)
                    yoyaku_kbn = Core.ReplaceNullValueAsString(LabelDrs(0)("yobi4_kbn"), String.Empty).Trim()
                End If

                isNormalTsuisekiCheck = False
                isFutureTsuisekiCheck = False
                kbn = String.Empty

                'コンビニ判別コードチェック
                If cvsHanbetsuCd = "1" Or cvsHanbetsuCd = "2" Then
                    ' Rows with convenience code "1" or "2" must use a number from the prefix
                    ' group below, and all other rows must not.
                    isNormalTsuisekiCheck = True
                End If

                If Not String.IsNullOrEmpty(tsuiseki_no) Then
                    ' A number whose first three characters are 148, 348 or 448 belongs to that
                    ' prefix group; shorter numbers just yield a shorter prefix.
                    kbn = Left(tsuiseki_no, 3)
                    If kbn = "148" Or kbn = "348" Or kbn = "448" Then
                        isFutureTsuisekiCheck = True
                    End If
                End If

                '郵便分類コード
                isTsuisekiCvsGyosyaCode = False
                ' The classification code derived from the number must equal the one obtained from
                ' the product. The only exception is a derived code of "104" when the product
                ' gives "105". For example, a derived 104 against a product 105 passes, while 104
                ' against 106 fails.
                CheckCvsGyosyaCode = T070ConvrnPslClaCgoPdt.GetYubinBunruiCD(tsuiseki_no, YubinBunruiCd)
                If YubinBunruiCd <> CheckCvsGyosyaCode Then
                    isTsuisekiCvsGyosyaCode = True

                    If CheckCvsGyosyaCode = "104" Then
                        If YubinBunruiCd <> "105" Then
                            isTsuisekiCvsGyosyaCode = True
                        Else
                            isTsuisekiCvsGyosyaCode = False
                        End If
                    End If
                End If

                '追跡番号あり/送り状種別なし
                If Not String.IsNullOrEmpty(tsuiseki_no) AndAlso String.IsNullOrEmpty(PrintNo) Then

                    ' Only the first failing condition in this ElseIf chain is recorded. A number
                    ' without a print number gives AH, a prefix mismatch in either direction or a
                    ' classification mismatch gives AJ, a non-numeric number gives AU, and a
                    ' failed check digit gives AV.
                    result = "3"
                    printtype = "3"
                    torikomiNO = "04"
                    Call InsertTorikomiMeisaiPrint(LoopCount, "tsuiseki_no", "AH", torikomiNO, tsuiseki_no, printtype, printKbn, renban)
                    IsImportableData = result

                ElseIf (Not String.IsNullOrEmpty(tsuiseki_no) And Not isNormalTsuisekiCheck) AndAlso isFutureTsuisekiCheck Then

                    result = "3"
                    printtype = "3"
                    torikomiNO = "04"
                    Call InsertTorikomiMeisaiPrint(LoopCount, "tsuiseki_no", "AJ", torikomiNO, tsuiseki_no, printtype, printKbn, renban)
                    IsImportableData = result

                ElseIf (Not String.IsNullOrEmpty(tsuiseki_no) And isNormalTsuisekiCheck) AndAlso Not isFutureTsuisekiCheck Then

                    result = "3"
                    printtype = "3"
                    torikomiNO = "04"
                    Call InsertTorikomiMeisaiPrint(LoopCount, "tsuiseki_no", "AJ", torikomiNO, tsuiseki_no, printtype, printKbn, renban)
                    IsImportableData = result

                ElseIf (Not String.IsNullOrEmpty(tsuiseki_no)) AndAlso isTsuisekiCvsGyosyaCode Then

                    result = "3"
                    printtype = "3"
                    torikomiNO = "04"
                    Call InsertTorikomiMeisaiPrint(LoopCount, "tsuiseki_no", "AJ", torikomiNO, tsuiseki_no, printtype, printKbn, renban)
                    IsImportableData = result

                    '追跡番号が数値でない
                ElseIf (Not String.IsNullOrEmpty(tsuiseki_no)) AndAlso Not Decimal.TryParse(tsuiseki_no, System.Globalization.NumberStyles.Any, _
                                            System.Globalization.CultureInfo.CurrentCulture, Code_Figure) Then

                    ' The TryParse in this condition also fills Code_Figure, so the check-digit
                    ' branch below can run only after it has parsed successfully; reordering these
                    ' branches would pass zero to IsEnableCheckDigit.
                    result = "3"
                    printtype = "3"
                    torikomiNO = "04"
                    Call InsertTorikomiMeisaiPrint(LoopCount, "tsuiseki_no", "AU", torikomiNO, tsuiseki_no, printtype, printKbn, renban)
                    IsImportableData = result

                    'チェックデジット不正
                ElseIf (Not String.IsNullOrEmpty(tsuiseki_no)) AndAlso Not LabelPrintQueries.IsEnableCheckDigit(Code_Figure, yoyaku_kbn, yoho_flg) Then

                    result = "3"
                    printtype = "3"
                    torikomiNO = "04"
                    Call InsertTorikomiMeisaiPrint(LoopCount, "tsuiseki_no", "AV", torikomiNO, tsuiseki_no, printtype, printKbn, renban)
                    IsImportableData = result
                End If

            ElseIf Not String.IsNullOrEmpty(tsuiseki_no) Then
                ' When tracking import is enabled but its flag is not "1", any supplied number is
                ' dropped from the row and committed.
                tsuiseki_no = String.Empty
                Call SetField("tsuiseki_no", tsuiseki_no, ItemNewDataTable)
                ItemNewDataTable.AcceptChanges()

            ElseIf TumoriHyoujiFlg AndAlso Not String.IsNullOrEmpty(okuriPrintYmd) Then

                ' With tracking display on and a send print date present, an AC record is written,
                ' and the level is raised to "1" only when nothing stronger is pending.
                If printtype <> "3" AndAlso printtype <> "2" Then
                    result = "1"
                    printtype = "1"
                End If
                Call InsertTorikomiMeisaiPrint(LoopCount, "お問い合わせ番号", "AC", torikomiNO, okuriPrintYmd, printtype, printKbn, renban)
                IsImportableData = result

            End If

        ElseIf Not String.IsNullOrEmpty(tsuiseki_no) Then
            ' With tracking import disabled, a supplied number is reported as AI at the current
            ' printtype without changing result.
            Call InsertTorikomiMeisaiPrint(LoopCount, "tsuiseki_no", "AI", torikomiNO, tsuiseki_no, printtype, printKbn, renban)
            IsImportableData = result

        End If

        'お客様管理番号
        okyakusama_kanri_no = GetFieldValue("okyakusama_kanri_no", ItemNewDataTable)
        If Not String.IsNullOrEmpty(okyakusama_kanri_no) Then
            ' In Shift_JIS, single-byte characters encode to one byte and full-width characters to
            ' two, so equal character and byte counts mean the value is entirely single-byte. For
            ' example, AB12 passes, while one full-width letter makes the byte count exceed the
            ' length.
            If okyakusama_kanri_no.Length <> System.Text.Encoding.GetEncoding("Shift_JIS").GetByteCount(okyakusama_kanri_no) Then
                result = "3"
                printtype = "3"
                torikomiNO = "04"
                Call InsertTorikomiMeisaiPrint(LoopCount, "okyakusama_kanri_no", "AS", torikomiNO, okyakusama_kanri_no, printtype, printKbn, renban)
                IsImportableData = result
            ElseIf Not Validator.IsDigitOrLetterOrSymbolOrHalfSpace(okyakusama_kanri_no) Then
                ' A single-byte value with characters that IsDigitOrLetterOrSymbolOrHalfSpace
                ' rejects also gives AS; a valid value is stored trimmed.
                result = "3"
                printtype = "3"
                torikomiNO = "04"
                Call InsertTorikomiMeisaiPrint(LoopCount, "okyakusama_kanri_no", "AS", torikomiNO, okyakusama_kanri_no, printtype, printKbn, renban)
                IsImportableData = result
            Else
                'スペースを削除
                Call SetField("okyakusama_kanri_no", okyakusama_kanri_no.Trim(), ItemNewDataTable)
            End If
        End If

        'お客様管理番号(連携時必須)
        If yubinsbt.Equals("0") Then
            ' For linked yupack, okyakusama_kanri_no is mandatory. It is re-read here so that the
            ' trimmed value stored just above is the one checked.
            If RenkeiSaki Then
                goirainush_code = GetFieldValue("okyakusama_kanri_no", ItemNewDataTable)
                If String.IsNullOrEmpty(goirainush_code) Then
                    ' This pattern recurs for every missing mandatory field below: the level rises
                    ' to "2" unless "3" is already pending, and the record uses the shared A7 code
                    ' with the current torikomiNO.
                    If printtype <> "3" Then
                        result = "2"
                        printtype = "2"
                    End If
                    Call InsertTorikomiMeisaiPrint(LoopCount, "okyakusama_kanri_no", pre_torikomiNO, torikomiNO, goirainush_code, printtype, printKbn, renban)
                    IsImportableData = result
                End If
            End If
        End If

        '依頼主氏名
        If yubinsbt.Equals("0") Then
            GoiraiShopName = GetFieldValue("goirai_kokyaku1_nm", ItemNewDataTable)
            GoiraiShopName2 = GetFieldValue("goirai_kokyaku2_nm", ItemNewDataTable)
            ' The requester name is missing only when both name lines are empty, because the two
            ' are concatenated before the test; one record is written for each line.
            If String.IsNullOrEmpty(GoiraiShopName & GoiraiShopName2) Then
                If printtype <> "3" Then
                    result = "2"
                    printtype = "2"
                End If
                Call InsertTorikomiMeisaiPrint(LoopCount, "goirai_kokyaku1_nm", pre_torikomiNO, torikomiNO, GoiraiShopName, printtype, printKbn, renban)
                Call InsertTorikomiMeisaiPrint(LoopCount, "goirai_kokyaku2_nm", pre_torikomiNO, torikomiNO, GoiraiShopName2, printtype, printKbn, renban)
                IsImportableData = result
            End If
        End If

        '依頼主電話番号(連携時必須)
        If yubinsbt.Equals("0") Then
            If RenkeiSaki Then
                ' The requester telephone is mandatory only for linked yupack.
                GoiraiShopTel = GetFieldValue("goirai_kokyaku_tel", ItemNewDataTable)
                If String.IsNullOrEmpty(GoiraiShopTel) Then
                    If printtype <> "3" Then
                        result = "2"
                        printtype = "2"
                    End If
                    Call InsertTorikomiMeisaiPrint(LoopCount, "goirai_kokyaku_tel", pre_torikomiNO, torikomiNO, GoiraiShopTel, printtype, printKbn, renban)
                    IsImportableData = result
                End If
            End If
        End If

        '依頼主住所
        If yubinsbt.Equals("0") Then
            GoiraiShopPostCode = GetFieldValue("goirai_kokyaku_adr1", ItemNewDataTable)
            GoiraiShopAddrese1 = GetFieldValue("goirai_kokyaku_adr2", ItemNewDataTable)
            GoiraiShopAddrese2 = GetFieldValue("goirai_kokyaku_adr3", ItemNewDataTable)
            ' The three requester address parts are tested together, so any one non-empty part
            ' satisfies the rule.
            If String.IsNullOrEmpty(GoiraiShopPostCode & GoiraiShopAddrese1 & GoiraiShopAddrese2) Then
                If printtype <> "3" Then
                    result = "2"
                    printtype = "2"
                End If
                Call InsertTorikomiMeisaiPrint(LoopCount, "goirai_kokyaku_adr1", pre_torikomiNO, torikomiNO, GoiraiShopPostCode, printtype, printKbn, renban)
                Call InsertTorikomiMeisaiPrint(LoopCount, "goirai_kokyaku_adr2", pre_torikomiNO, torikomiNO, GoiraiShopAddrese1, printtype, printKbn, renban)
                Call InsertTorikomiMeisaiPrint(LoopCount, "goirai_kokyaku_adr3", pre_torikomiNO, torikomiNO, GoiraiShopAddrese2, printtype, printKbn, renban)
                IsImportableData = result
            End If
        End If

        'お届け先氏名
        If yubinsbt.Equals("0") Then
            SakiteShopName = GetFieldValue("todoke_kokyaku1_nm", ItemNewDataTable)
            SakiteShopName2 = GetFieldValue("todoke_kokyaku2_nm", ItemNewDataTable)
            ' The recipient name follows the same rule as the requester name: both lines empty
            ' gives two A7 records.
            If String.IsNullOrEmpty(SakiteShopName & SakiteShopName2) Then
                If printtype <> "3" Then
                    result = "2"
                    printtype = "2"
                End If
                Call InsertTorikomiMeisaiPrint(LoopCount, "todoke_kokyaku1_nm", pre_torikomiNO, torikomiNO, SakiteShopName, printtype, printKbn, renban)
                Call InsertTorikomiMeisaiPrint(LoopCount, "todoke_kokyaku2_nm", pre_torikomiNO, torikomiNO, SakiteShopName2, printtype, printKbn, renban)
                IsImportableData = result
            End If
        End If

        'お届け先電話番号(連携時必須)
        If yubinsbt.Equals("0") Then
            If RenkeiSaki Then
                ' The recipient telephone is mandatory only for linked yupack.
                SakiteTel = GetFieldValue("todoke_kokyaku_tel", ItemNewDataTable)
                If String.IsNullOrEmpty(SakiteTel) Then
                    If printtype <> "3" Then
                        result = "2"
                        printtype = "2"
                    End If
                    Call InsertTorikomiMeisaiPrint(LoopCount, "todoke_kokyaku_tel", pre_torikomiNO, torikomiNO, SakiteTel, printtype, printKbn, renban)
                    IsImportableData = result
                End If
            End If
        End If

        'お届け先住所
        If yubinsbt.Equals("0") Then
            SakiteZipcode = GetFieldValue("todoke_kokyaku_adr1", ItemNewDataTable)
            SakiteAddrese1 = GetFieldValue("todoke_kokyaku_adr2", ItemNewDataTable)
            SakiteAddrese2 = GetFieldValue("todoke_kokyaku_adr3", ItemNewDataTable)

            ' Any non-empty recipient address part satisfies the rule; all three empty gives three
            ' A7 records.
            If String.IsNullOrEmpty(SakiteZipcode & SakiteAddrese1 & SakiteAddrese2) Then
                If printtype <> "3" Then
                    result = "2"
                    printtype = "2"
                End If
                Call InsertTorikomiMeisaiPrint(LoopCount, "todoke_kokyaku_adr1", pre_torikomiNO, torikomiNO, SakiteZipcode, printtype, printKbn, renban)
                Call InsertTorikomiMeisaiPrint(LoopCount, "todoke_kokyaku_adr2", pre_torikomiNO, torikomiNO, SakiteAddrese1, printtype, printKbn, renban)
                Call InsertTorikomiMeisaiPrint(LoopCount, "todoke_kokyaku_adr3", pre_torikomiNO, torikomiNO, SakiteAddrese2, printtype, printKbn, renban)
                IsImportableData = result
            End If
        End If

        '代引の場合、金額を算出する
        If GetFieldValue("daibiki_sbt", ItemNewDataTable).Equals("1") Then
            ' The derived COD amounts are computed only when daibiki_sbt is "1" and the goods
            ' amount parses as an integer; otherwise none of the derived columns below are
            ' written.
            daibiki_tukau_goukei = GetFieldValue("daibiki_shinadai_kingaku", ItemNewDataTable)

            '品代が数字かチェック
            iDaibiki_tukau_goukei = 0
            If Integer.TryParse(daibiki_tukau_goukei, System.Globalization.NumberStyles.Any, _
                                System.Globalization.CultureInfo.CurrentCulture, iDaibiki_tukau_goukei) Then

                daibiki_tukau_goukei = GetFieldValue("daibiki_shinashohizei_kingaku", ItemNewDataTable)
                daibikiShohizei = 0
                ' A missing or non-numeric tax is computed by CalcluateTax and stored, as in the
                ' convenience-store branch, which may already have filled it.
                If Not Decimal.TryParse(daibiki_tukau_goukei, System.Globalization.NumberStyles.Any, _
                                        System.Globalization.CultureInfo.CurrentCulture, daibikiShohizei) Then
                    '消費税金額
                    Call CalcluateTax(iDaibiki_tukau_goukei, daibikiShohizei)
                    If IsNullField("daibiki_shinashohizei_kingaku", ItemNewDataTable) Then
                        Call AddField("daibiki_shinashohizei_kingaku", "代引消費税金額", ItemNewDataTable)
                    End If
                    Call SetField("daibiki_shinashohizei_kingaku", daibikiShohizei.ToString, ItemNewDataTable)
                End If

                ' Here an excess tax is only a "2", unlike the "3" in the convenience branch, and
                ' IsImportableData keeps a pending "3".
                If iDaibiki_tukau_goukei < daibikiShohizei Then
                    If printtype <> "3" Then
                        result = "2"
                        printtype = "2"
                    End If
                    Call InsertTorikomiMeisaiPrint(LoopCount, "daibiki_shinashohizei_kingaku", "BA", "", daibikiShohizei.ToString, "2", printKbn, renban)
                    If IsImportableData <> "3" Then
                        IsImportableData = "2"
                    End If
                End If

                '課税対象額
                iDaiShiKazeigaku = iDaibiki_tukau_goukei - daibikiShohizei
                If IsNullField("daibiki_shinakazei_kingaku", ItemNewDataTable) Then
                    Call AddField("daibiki_shinakazei_kingaku", "代引課税対象額", ItemNewDataTable)
                End If
                ' The taxable amount is goods minus tax. For example, 11000 - 1000 stores 10000.
                Call SetField("daibiki_shinakazei_kingaku", iDaiShiKazeigaku.ToString, ItemNewDataTable)

                '印紙税
                iDaiShiInshizeigaku = GetKingaku(m_hShinainshizeiKingaku, iDaiShiKazeigaku)
                ' The stamp duty is looked up by GetKingaku from m_hShinainshizeiKingaku using the
                ' taxable amount.
                If IsNullField("daibiki_shinainshizei_kingaku", ItemNewDataTable) Then
                    Call AddField("daibiki_shinainshizei_kingaku", "印紙税", ItemNewDataTable)
                End If
                Call SetField("daibiki_shinainshizei_kingaku", iDaiShiInshizeigaku.ToString, ItemNewDataTable)

                '代引送金方法区分
                DaibikiKawaseHouhoStr = "0"
                If IsNullField("daibiki_sokin_kbn", ItemNewDataTable) Then
                    Call AddField("daibiki_sokin_kbn", "代引送金方法区分", ItemNewDataTable)
                End If

                ' The row's own transfer method wins; a blank value falls back to the first row of
                ' m_dtPodStg, and stays blank if that table is empty.
                DaibikiKawaseHouhoStr = GetFieldValue("daibiki_sokin_kbn", ItemNewDataTable)
                If DaibikiKawaseHouhoStr = String.Empty Then
                    sokin_kbn = m_dtPodStg
                    If sokin_kbn.Rows.Count > 0 Then
                        DaibikiKawaseHouhoStr = DBHelper.GetString(sokin_kbn(0)("daibiki_sokin_kbn"))
                    End If
                End If

                Call SetField("daibiki_sokin_kbn", DaibikiKawaseHouhoStr, ItemNewDataTable)

                '代引一括の場合は送金金額、送金手数料の計算はしない
                If Not matome_daibiki_kbn.Equals("2") Then

                    '送金金額は代引金額 - 印紙税金額
                    iDaiKawaseKingaku = iDaibiki_tukau_goukei - iDaiShiInshizeigaku

                    ' The transfer amount is the COD total minus stamp duty; it is skipped for
                    ' group "2". For example, 11000 with a duty of 200 stores 10800.
                    If IsNullField("daibiki_shinasokin_kingaku", ItemNewDataTable) Then
                        Call AddField("daibiki_shinasokin_kingaku", "送金金額", ItemNewDataTable)
                    End If
                    Call SetField("daibiki_shinasokin_kingaku", iDaiKawaseKingaku.ToString, ItemNewDataTable)

                    decids = 0
                    sokin_kbn_str = "0"
                    If m_dtPodStg.Rows.Count > 0 Then
                        ' The fee is looked up from m_hShinasokinAmn using the transfer amount and
                        ' sokin_kbn from m_dtPodStg, which defaults to "0" when that table is
                        ' empty.
                        sokin_kbn_str = DBHelper.GetString(m_dtPodStg(0)("sokin_kbn"))
                    End If
                    decids = GetKingaku_Shinasokin_amn(m_hShinasokinAmn, iDaiKawaseKingaku, sokin_kbn_str)

                    If IsNullField("daibiki_shinasokin_amn", ItemNewDataTable) Then
                        Call AddField("daibiki_shinasokin_amn", "送金手数料", ItemNewDataTable)
                    End If
                    Call SetField("daibiki_shinasokin_amn", decids.ToString, ItemNewDataTable)
                End If

            End If
        End If

        '商品名
        If yubinsbt.Equals("0") Then
            If RenkeiSaki Then
                shohin = GetFieldValue("shohin_nm", ItemNewDataTable)
                If String.IsNullOrEmpty(shohin) Then
                    ' A missing product name does not reject the row; it only sets hasShohinData
                    ' to False at the end for linked yupack.
                    ShohinInfo = False
                End If
            End If
        End If

        '書留の場合、損害要償額をチェック
        If yubinsbt.Equals("0") Then
            mousizou_kbn = GetFieldValue("kakitome_security_sbt", ItemNewDataTable)
            ' For registered yupack (any kakitome value other than blank or "0"), the damage
            ' compensation amount must parse as an integer and be nonzero; both failures give A7
            ' at level "2".
            If Not String.IsNullOrEmpty(mousizou_kbn) AndAlso Not mousizou_kbn.Equals("0") Then
                songaiiyosyoamn = GetFieldValue("songaiyosyo_amn", ItemNewDataTable)
                irairaimi_kazu = 0
                If Not Integer.TryParse(songaiiyosyoamn, System.Globalization.NumberStyles.Any, _
                                        System.Globalization.CultureInfo.CurrentCulture, irairaimi_kazu) Then

                    If printtype <> "3" Then
                        result = "2"
                        printtype = "2"
                    End If
                    Call InsertTorikomiMeisaiPrint(LoopCount, "songaiyosyo_amn", pre_torikomiNO, torikomiNO, songaiiyosyoamn, printtype, printKbn, renban)
                    IsImportableData = result

                ElseIf irairaimi_kazu = 0 Then

                    If printtype <> "3" Then
                        result = "2"
                        printtype = "2"
                    End If
                    Call InsertTorikomiMeisaiPrint(LoopCount, "songaiyosyo_amn", pre_torikomiNO, torikomiNO, songaiiyosyoamn, printtype, printKbn, renban)
                    IsImportableData = result
                End If
            End If
        End If

        '重量区分は0,1のみ
        If yubinsbt.Equals("1") Or yubinsbt.Equals("3") Or yubinsbt.Equals("8") Then
            ' Only "0" and "1" are valid here; because the normalization above forces "0" for
            ' other mail types, this can fail only for "1", "3" and "8".
            field_yobi03 = GetFieldValue("field_yobi03", ItemNewDataTable)
            If field_yobi03 <> "0" AndAlso field_yobi03 <> "1" Then
                Call InsertTorikomiMeisaiPrint(LoopCount, "field_yobi03", "BJ", "04", String.Empty, "3", printKbn, renban)
                IsImportableData = "3"
                Return IsImportableData
            End If
        End If

        ' shohin_juryou stays zero and is passed to IsAvailableJuryo as is; only nimotsu_juryo2
        ' carries the parsed weight.
        shohin_juryou = 0L
        nimotsu_juryo2 = 0L

        ' The weight checks run only when shohin_jyuryo_amn is present. IsAvailableJuryo decides
        ' validity, and zyuryouHantei, as it stands after that call, drives the outcomes below.
        If Not IsNullField("shohin_jyuryo_amn", ItemNewDataTable) Then

            zyuryouHantei = False
            field_yobi03 = GetFieldValue("field_yobi03", ItemNewDataTable)
            '重量の取得
            nimotsu_juryo2 = Core.ReplaceNullValueAsLong(GetFieldValue("shohin_jyuryo_amn", ItemNewDataTable), 0L)
            shouhin_jyuryou = GetFieldValue("shohin_jyuryo_amn", ItemNewDataTable).ToString

            If Not IsAvailableJuryo(yubinsbt, nimotsu_juryo2, shohin_juryou, field_yobi03, zyuryouHantei) Then
                If yubinsbt.Equals("1") Then
                    ' An invalid weight for yubin_sbt "1" shows the value under code "15"; other
                    ' types use "04" with no value. Both return "3".
                    Call InsertTorikomiMeisaiPrint(LoopCount, "shohin_jyuryo_amn", "AN", "15", shouhin_jyuryou, "3", printKbn, renban)
                    IsImportableData = "3"
                    Return IsImportableData
                End If
                Call InsertTorikomiMeisaiPrint(LoopCount, "shohin_jyuryo_amn", "AN", "04", String.Empty, "3", printKbn, renban)
                IsImportableData = "3"
                Return IsImportableData
            End If

            ' For yubin_sbt "1", field_yobi03 "1" returns "2" (BT, code 16), ahead of the
            ' zyuryouHantei test.
            If yubinsbt.Equals("1") AndAlso field_yobi03 = "1" Then
                Call InsertTorikomiMeisaiPrint(LoopCount, "field_yobi03", "BT", "16", field_yobi03, "2", printKbn, renban)
                IsImportableData = "2"
                Return IsImportableData
            End If

            If yubinsbt.Equals("1") Then
                ' For yubin_sbt "1" the weight finding gives "2" with code 14, while other types
                ' reach the branch below and give "1".
                If zyuryouHantei = True Then
                    Call InsertTorikomiMeisaiPrint(LoopCount, "shohin_jyuryo_amn", "AN", "14", shouhin_jyuryou, "2", printKbn, renban)
                    IsImportableData = "2"
                    Return IsImportableData
                End If
            End If

            '重量判定
            If zyuryouHantei = True Then
                ' For the remaining types, the finding returns "1" with code 12 and writes
                ' field_yobi03 back unchanged.
                sZyryou = GetFieldValue("shohin_jyuryo_amn", ItemNewDataTable).ToString

                Call InsertTorikomiMeisaiPrint(LoopCount, "shohin_jyuryo_amn", "AN", "12", sZyryou, "1", printKbn, renban)
                Call SetField("field_yobi03", field_yobi03, ItemNewDataTable)
                IsImportableData = "1"
                Return IsImportableData
            End If

        End If

        'お届け先メールアドレス
        If yubinsbt.Equals("0") Then
            ' A flag counts as on only when it is exactly "1".
            isTodokeHaitatsuMail = GetFieldValue("todoke_haitatsumail_kbn", ItemNewDataTable).Equals("1")
            isTodokeSaihaitatsuMail = GetFieldValue("todoke_saihaitatsumail_kbn", ItemNewDataTable).Equals("1")
            isTodokeKyokudomeMail = GetFieldValue("todoke_kyokudomemail_kbn", ItemNewDataTable).Equals("1")

            todoke_mail1_adr = GetFieldValue("todoke_mail1_adr", ItemNewDataTable)

            'お知らせメールを通知するのにメールアドレスが空白
            If String.IsNullOrEmpty(todoke_mail1_adr) Then
                If isTodokeHaitatsuMail OrElse isTodokeSaihaitatsuMail OrElse isTodokeKyokudomeMail Then
                    If printtype <> "3" Then
                        result = "2"
                        printtype = "2"
                    End If
                    Call InsertTorikomiMeisaiPrint(LoopCount, "todoke_mail1_adr", pre_torikomiNO, torikomiNO, todoke_mail1_adr, printtype, printKbn, renban)
                    IsImportableData = result
                End If
            End If
        End If

        '依頼主メールアドレス
        isGoiraiHaitatsuMail = GetFieldValue("goirai_todokemail_kbn", ItemNewDataTable).Equals("1")
        ' Unlike the recipient check, this requester mail check applies to every yubin_sbt.
        goirai_mail1_adr = GetFieldValue("goirai_mail1_adr", ItemNewDataTable)

        If String.IsNullOrEmpty(goirai_mail1_adr) Then
            If isGoiraiHaitatsuMail Then
                If printtype <> "3" Then
                    result = "2"
                    printtype = "2"
                End If
                Call InsertTorikomiMeisaiPrint(LoopCount, "goirai_mail1_adr", pre_torikomiNO, torikomiNO, goirai_mail1_adr, printtype, printKbn, renban)
                IsImportableData = result
            End If
        End If

        '空港利用・レジャー予約の場合、プレー日必須
        If yubinsbt.Equals("0") Then
            kukoriyo_kbn = GetFieldValue("kukoriyo_kbn", ItemNewDataTable)
            leisure_kbn = GetFieldValue("leisure_kbn", ItemNewDataTable)

            ' Airport use "1", or leisure "1" or "2", requires play_ymd.
            If kukoriyo_kbn.Equals("1") Or leisure_kbn.Equals("1") Or leisure_kbn.Equals("2") Then
                play_ymd = GetFieldValue("play_ymd", ItemNewDataTable)
                If String.IsNullOrEmpty(play_ymd) Then
                    If printtype <> "3" Then
                        result = "2"
                        printtype = "2"
                    End If
                    Call InsertTorikomiMeisaiPrint(LoopCount, "play_ymd", pre_torikomiNO, torikomiNO, play_ymd, printtype, printKbn, renban)
                    IsImportableData = result
                End If
            End If
        End If

        '出荷日
        If yubinsbt.Equals("0") Then
            If RenkeiSaki Then
                ' For linked yupack, a blank shipping date gives A7 at level "2" and sets
                ' torikomiNO to "04" when the level is raised.
                syuka_ymd = GetFieldValue("syuka_ymd", ItemNewDataTable)
                If String.IsNullOrEmpty(syuka_ymd) Then
                    If printtype <> "3" Then
                        result = "2"
                        printtype = "2"
                        torikomiNO = "04"
                    End If
                    Call InsertTorikomiMeisaiPrint(LoopCount, "syuka_ymd", pre_torikomiNO, torikomiNO, syuka_ymd, printtype, printKbn, renban)
                    IsImportableData = result
                Else
                    NowDate = m_NowDate
                    '過去日付
                    If syuka_ymd.Trim().Replace("/", "") < NowDate.ToString("yyyyMMdd") Then
                        Call InsertTorikomiMeisaiPrint(LoopCount, "syuka_ymd", "AZ", "04", syuka_ymd, printtype, printKbn, renban)
                        IsImportableData = "3"
                        Return IsImportableData
                    End If
                    '100日より先の日付
                    If syuka_ymd.Trim().Replace("/", "") > NowDate.AddDays(100).ToString("yyyyMMdd") Then
                        Call InsertTorikomiMeisaiPrint(LoopCount, "syuka_ymd", "AZ", "04", syuka_ymd, printtype, printKbn, renban)
                        IsImportableData = "3"
                        Return IsImportableData
                    End If
                End If
            End If
        End If

        '出荷元顧客名
        If (yubinsbt.Equals("0") AndAlso RenkeiSaki) And m_RpsSitenrenkei_kbn = "1" Then
            ' With m_RpsSitenrenkei_kbn "1", missing shipper details are warnings at level "2";
            ' with "2", the same gaps return "3" at once. The telephone, postal code and address
            ' checks below follow this split.
            syuka_kokyaku1_nm = GetFieldValue("syuka_kokyaku1_nm", ItemNewDataTable)
            syuka_kokyaku2_nm = GetFieldValue("syuka_kokyaku2_nm", ItemNewDataTable)

            If String.IsNullOrEmpty(syuka_kokyaku1_nm & syuka_kokyaku2_nm) Then
                If printtype <> "3" Then
                    result = "2"
                    printtype = "2"
                    torikomiNO = "04"
                End If
                Call InsertTorikomiMeisaiPrint(LoopCount, "syuka_kokyaku1_nm", pre_torikomiNO, torikomiNO, syuka_kokyaku1_nm, printtype, printKbn, renban)
                Call InsertTorikomiMeisaiPrint(LoopCount, "syuka_kokyaku2_nm", pre_torikomiNO, torikomiNO, syuka_kokyaku2_nm, printtype, printKbn, renban)
                IsImportableData = result
            End If
        ElseIf (yubinsbt.Equals("0") AndAlso RenkeiSaki) And m_RpsSitenrenkei_kbn = "2" Then
            ' Under m_RpsSitenrenkei_kbn "2", printtype is forced to "3" regardless of its
            ' previous value and the function returns immediately.
            syuka_kokyaku1_nm = GetFieldValue("syuka_kokyaku1_nm", ItemNewDataTable)
            syuka_kokyaku2_nm = GetFieldValue("syuka_kokyaku2_nm", ItemNewDataTable)
            If String.IsNullOrEmpty(syuka_kokyaku1_nm & syuka_kokyaku2_nm) Then
                printtype = "3"
                result = "3"
                torikomiNO = "04"
                Call InsertTorikomiMeisaiPrint(LoopCount, "syuka_kokyaku1_nm", pre_torikomiNO, torikomiNO, syuka_kokyaku1_nm, printtype, printKbn, renban)
                Call InsertTorikomiMeisaiPrint(LoopCount, "syuka_kokyaku2_nm", pre_torikomiNO, torikomiNO, syuka_kokyaku2_nm, printtype, printKbn, renban)
                Return result
            End If
        End If

        '出荷元電話番号
        If (yubinsbt.Equals("0") AndAlso RenkeiSaki) And m_RpsSitenrenkei_kbn = "1" Then
            ' The shipper telephone follows the same "1"-warns, "2"-rejects split.
            syuka_kokyaku_tel = GetFieldValue("syuka_kokyaku_tel", ItemNewDataTable)

            If String.IsNullOrEmpty(syuka_kokyaku_tel) Then
                If printtype <> "3" Then
                    result = "2"
                    printtype = "2"
                    torikomiNO = "04"
                End If
                Call InsertTorikomiMeisaiPrint(LoopCount, "syuka_kokyaku_tel", pre_torikomiNO, torikomiNO, syuka_kokyaku_tel, printtype, printKbn, renban)
                IsImportableData = result
            End If
        ElseIf (yubinsbt.Equals("0") AndAlso RenkeiSaki) And m_RpsSitenrenkei_kbn = "2" Then
            ' Under "2", a blank shipper telephone returns "3" at once.
            syuka_kokyaku_tel = GetFieldValue("syuka_kokyaku_tel", ItemNewDataTable)

            If String.IsNullOrEmpty(syuka_kokyaku_tel) Then
                printtype = "3"
                result = "3"
                torikomiNO = "04"
                Call InsertTorikomiMeisaiPrint(LoopCount, "syuka_kokyaku_tel", pre_torikomiNO, torikomiNO, syuka_kokyaku_tel, printtype, printKbn, renban)
                Return result
            End If
        End If

        '出荷元郵便番号
        If (yubinsbt.Equals("0") AndAlso RenkeiSaki) And m_RpsSitenrenkei_kbn = "1" Then
            ' The shipper postal code follows the same split.
            syuka_kokyaku_zip = GetFieldValue("syuka_kokyaku_zip", ItemNewDataTable)

            If String.IsNullOrEmpty(syuka_kokyaku_zip) Then
                If printtype <> "3" Then
                    result = "2"
                    printtype = "2"
                    torikomiNO = "04"
                End If
                Call InsertTorikomiMeisaiPrint(LoopCount, "syuka_kokyaku_zip", pre_torikomiNO, torikomiNO, syuka_kokyaku_zip, printtype, printKbn, renban)
                IsImportableData = result
            End If
        ElseIf (yubinsbt.Equals("0") AndAlso RenkeiSaki) And m_RpsSitenrenkei_kbn = "2" Then
            ' Under "2", a blank shipper postal code returns "3" at once.
            syuka_kokyaku_zip = GetFieldValue("syuka_kokyaku_zip", ItemNewDataTable)

            If String.IsNullOrEmpty(syuka_kokyaku_zip) Then
                printtype = "3"
                result = "3"
                torikomiNO = "04"
                Call InsertTorikomiMeisaiPrint(LoopCount, "syuka_kokyaku_zip", pre_torikomiNO, torikomiNO, syuka_kokyaku_zip, printtype, printKbn, renban)
                Return result
            End If
        End If

        '出荷元住所
        If (yubinsbt.Equals("0") AndAlso RenkeiSaki) And m_RpsSitenrenkei_kbn = "1" Then
            ' Any non-empty shipper address part satisfies the rule.
            syuka_kokyaku_adr1 = GetFieldValue("syuka_kokyaku_adr1", ItemNewDataTable)
            syuka_kokyaku_adr2 = GetFieldValue("syuka_kokyaku_adr2", ItemNewDataTable)
            syuka_kokyaku_adr3 = GetFieldValue("syuka_kokyaku_adr3", ItemNewDataTable)
            If String.IsNullOrEmpty(syuka_kokyaku_adr1 & syuka_kokyaku_adr2 & syuka_kokyaku_adr3) Then
                If printtype <> "3" Then
                    result = "2"
                    printtype = "2"
                    torikomiNO = "04"
                End If
                Call InsertTorikomiMeisaiPrint(LoopCount, "syuka_kokyaku_adr1", pre_torikomiNO, torikomiNO, syuka_kokyaku_adr1, printtype, printKbn, renban)
                Call InsertTorikomiMeisaiPrint(LoopCount, "syuka_kokyaku_adr2", pre_torikomiNO, torikomiNO, syuka_kokyaku_adr2, printtype, printKbn, renban)
                Call InsertTorikomiMeisaiPrint(LoopCount, "syuka_kokyaku_adr3", pre_torikomiNO, torikomiNO, syuka_kokyaku_adr3, printtype, printKbn, renban)
                IsImportableData = result
            End If
        ElseIf (yubinsbt.Equals("0") AndAlso RenkeiSaki) And m_RpsSitenrenkei_kbn = "2" Then
            ' Under "2", all three shipper address parts empty returns "3" at once.
            syuka_kokyaku_adr1 = GetFieldValue("syuka_kokyaku_adr1", ItemNewDataTable)
            syuka_kokyaku_adr2 = GetFieldValue("syuka_kokyaku_adr2", ItemNewDataTable)
            syuka_kokyaku_adr3 = GetFieldValue("syuka_kokyaku_adr3", ItemNewDataTable)

            If String.IsNullOrEmpty(syuka_kokyaku_adr1 & syuka_kokyaku_adr2 & syuka_kokyaku_adr3) Then
                printtype = "3"
                result = "3"
                torikomiNO = "04"
                Call InsertTorikomiMeisaiPrint(LoopCount, "syuka_kokyaku_adr1", pre_torikomiNO, torikomiNO, syuka_kokyaku_adr1, printtype, printKbn, renban)
                Call InsertTorikomiMeisaiPrint(LoopCount, "syuka_kokyaku_adr2", pre_torikomiNO, torikomiNO, syuka_kokyaku_adr2, printtype, printKbn, renban)
                Call InsertTorikomiMeisaiPrint(LoopCount, "syuka_kokyaku_adr3", pre_torikomiNO, torikomiNO, syuka_kokyaku_adr3, printtype, printKbn, renban)
                Return result
            End If
        End If

        '代引・書留の上限額チェック用パターン
        kakitome_security_sbt = GetFieldValue("kakitome_security_sbt", ItemNewDataTable)
        ' kakitome_security_sbt is re-read above this line, so a value cleared for convenience
        ' code "6" takes part here as blank and selects no pattern.
        daibiki_madoi = GetFieldValue("daibiki_sbt", ItemNewDataTable)
        DaibikiHantei = True
        CheckPattern = String.Empty
        CheckPattern2 = String.Empty

        ' CheckPattern keys the COD goods limit and CheckPattern2 keys the damage-compensation
        ' limit, both in m_hMaxKingaku. For example, yupack with group "1", COD "1" and kakitome
        ' "0" gives patterns "6" and "11".
        Select Case yubinsbt
            Case "0"
                ' For yupack, a COD pattern is chosen only for groups "2" and "1" combined with
                ' kakitome "0" or "2"; other combinations leave CheckPattern empty.
                If matome_daibiki_kbn.Equals("2") Then
                    If daibiki_madoi.Equals("1") And kakitome_security_sbt.Equals("0") Then
                        DaibikiHantei = False
                        CheckPattern = "3"
                    ElseIf daibiki_madoi.Equals("1") And kakitome_security_sbt.Equals("2") Then
                        DaibikiHantei = False
                        CheckPattern = "4"
                    End If
                ElseIf matome_daibiki_kbn.Equals("1") Then
                    If daibiki_madoi.Equals("1") And kakitome_security_sbt.Equals("0") Then
                        DaibikiHantei = False
                        CheckPattern = "6"
                    ElseIf daibiki_madoi.Equals("1") And kakitome_security_sbt.Equals("2") Then
                        DaibikiHantei = False
                        CheckPattern = "7"
                    End If
                End If

                ' For yupack, kakitome "0" maps to compensation pattern "11" and "2" maps to "1".
                If kakitome_security_sbt.Equals("0") Then
                    CheckPattern2 = "11"
                ElseIf kakitome_security_sbt.Equals("2") Then
                    CheckPattern2 = "1"
                End If

            ' For all other mail types, COD with kakitome "0", "1" or "2" gives patterns "8", "9"
            ' and "10".
            Case "1", "2", "3", "4", "5", "6", "7", "8", "9"
                If daibiki_madoi.Equals("1") And kakitome_security_sbt.Equals("0") Then
                    DaibikiHantei = False
                    CheckPattern = "8"
                ElseIf daibiki_madoi.Equals("1") And kakitome_security_sbt.Equals("1") Then
                    DaibikiHantei = False
                    CheckPattern = "9"
                ElseIf daibiki_madoi.Equals("1") And kakitome_security_sbt.Equals("2") Then
                    DaibikiHantei = False
                    CheckPattern = "10"
                End If

                ' For non-yupack, kakitome "1" maps to "12" and "2" maps to "2"; "0" sets no
                ' compensation pattern.
                If kakitome_security_sbt.Equals("1") Then
                    CheckPattern2 = "12"
                ElseIf kakitome_security_sbt.Equals("2") Then
                    CheckPattern2 = "2"
                End If
        End Select

        '代引品代の上限額チェック
        If Not String.IsNullOrEmpty(CheckPattern) Then
            ' A missing master entry skips the goods-amount limit entirely.
            MaxKingakuValue = m_hMaxKingaku.Item(CheckPattern)
            If MaxKingakuValue IsNot Nothing Then
                strKingaku = String.Empty
                strKingaku = GetFieldValue("daibiki_shinadai_kingaku", ItemNewDataTable)
                daibikiKingaku = 0
                If Not Decimal.TryParse(strKingaku, System.Globalization.NumberStyles.Any, _
                                        System.Globalization.CultureInfo.CurrentCulture, daibikiKingaku) Then
                    daibikiKingaku = 0
                End If

                ' As above, the limit is the second comma-separated part of the entry, and
                ' unparseable values are treated as zero.
                strKingaku = Core.ReplaceNullValueAsString(MaxKingakuValue, String.Empty).Split(","c)(1)
                maxKingaku = 0
                If Not Decimal.TryParse(strKingaku, System.Globalization.NumberStyles.Any, _
                                        System.Globalization.CultureInfo.CurrentCulture, maxKingaku) Then
                    maxKingaku = 0
                End If
                maxKingakuKosu = maxKingaku

                '複数個口の場合
                If CheckPattern = "3" Or CheckPattern = "4" Then
                    ' For patterns "3" and "4", yuso_kosu defaults to 1 when blank or non-numeric;
                    ' when it is above 1, maxKingakuKosu is parsed again from the same entry.
                    strKingaku = GetFieldValue("yuso_kosu", ItemNewDataTable)
                    yusoKosu = 1
                    If Not Decimal.TryParse(strKingaku, System.Globalization.NumberStyles.Any, _
                                            System.Globalization.CultureInfo.CurrentCulture, yusoKosu) Then
                        yusoKosu = 1
                    End If
                    ' For all other patterns, maxKingakuKosu keeps the value of maxKingaku.
                    If yusoKosu > 1 AndAlso MaxKingakuValue IsNot Nothing Then
                        strKingaku = Core.ReplaceNullValueAsString(MaxKingakuValue, String.Empty).Split(","c)(1)
                        If Not Decimal.TryParse(strKingaku, System.Globalization.NumberStyles.Any, _
                                                System.Globalization.CultureInfo.CurrentCulture, maxKingakuKosu) Then
                            maxKingakuKosu = 0
                        End If
                    End If
                End If

                ' Every COD pattern sets DaibikiHantei False, so a zero goods amount gives AA
                ' whenever a pattern was found. The record is written with printtype "2", and
                ' IsImportableData keeps a pending "3".
                If Not DaibikiHantei AndAlso daibikiKingaku = 0 Then
                    If printtype <> "3" Then
                        result = "2"
                        printtype = "2"
                    End If
                    Call InsertTorikomiMeisaiPrint(LoopCount, "daibiki_shinadai_kingaku", "AA", "", daibikiKingaku.ToString, "2", printKbn, renban)
                    If IsImportableData <> "3" Then
                        IsImportableData = "2"
                    End If
                ElseIf daibikiKingaku > maxKingaku Then
                    ' An amount above the limit gives A9 at level "2". IsImportableData is set to
                    ' result without the "3" guard, but result is still "3" when printtype is "3".
                    If printtype <> "3" Then
                        result = "2"
                        printtype = "2"
                    End If
                    Call InsertTorikomiMeisaiPrint(LoopCount, "daibiki_shinadai_kingaku", "A9", torikomiNO, daibikiKingaku.ToString, printtype, printKbn, renban)
                    IsImportableData = result
                ElseIf daibikiKingaku > maxKingakuKosu Then
                    If printtype <> "3" Then
                        result = "2"
                        printtype = "2"
                    End If
                    Call InsertTorikomiMeisaiPrint(LoopCount, "daibiki_shinadai_kingaku", "A9", torikomiNO, daibikiKingaku.ToString, printtype, printKbn, renban)
                    IsImportableData = result
                End If
            End If
        End If

        '負の金額チェック
        daibiki_shinadai_kingaku = GetFieldValue("daibiki_shinadai_kingaku", ItemNewDataTable)
        ' Unparseable amounts count as zero, so only values that parse to below zero are flagged.
        ' NumberStyles.Any also accepts forms such as "(100)" for -100.
        Decimal_daibiki_shinadaikinagku = 0
        If Not Decimal.TryParse(daibiki_shinadai_kingaku, System.Globalization.NumberStyles.Any, _
                                System.Globalization.CultureInfo.CurrentCulture, Decimal_daibiki_shinadaikinagku) Then
            Decimal_daibiki_shinadaikinagku = 0
        End If
        ' A negative goods amount is code "47" at level "3". These four sign checks do not return,
        ' so all applicable ones are recorded.
        If Decimal_daibiki_shinadaikinagku < 0 Then
            Call InsertTorikomiMeisaiPrint(LoopCount, "daibiki_shinadai_kingaku", "47", "04", Decimal_daibiki_shinadaikinagku.ToString, "3", printKbn, renban)
            IsImportableData = "3"
        End If

        daibiki_shinashohizei_kingaku = GetFieldValue("daibiki_shinashohizei_kingaku", ItemNewDataTable)
        Decimal_daibiki_shinashohizeikingaku = 0
        If Not Decimal.TryParse(daibiki_shinashohizei_kingaku, System.Globalization.NumberStyles.Any, _
                                System.Globalization.CultureInfo.CurrentCulture, Decimal_daibiki_shinashohizeikingaku) Then
            Decimal_daibiki_shinashohizeikingaku = 0
        End If
        ' A negative tax is flagged the same way, including a tax computed earlier in this
        ' function.
        If Decimal_daibiki_shinashohizeikingaku < 0 Then
            Call InsertTorikomiMeisaiPrint(LoopCount, "daibiki_shinashohizei_kingaku", "47", "04", Decimal_daibiki_shinashohizeikingaku.ToString, "3", printKbn, renban)
            IsImportableData = "3"
        End If

        songaiiyosyoamn = GetFieldValue("songaiyosyo_amn", ItemNewDataTable)
        Decimal_songai = 0
        If Not Decimal.TryParse(songaiiyosyoamn, System.Globalization.NumberStyles.Any, _
                                System.Globalization.CultureInfo.CurrentCulture, Decimal_songai) Then
            Decimal_songai = 0
        End If
        ' A negative compensation amount is code "47" at level "3".
        If Decimal_songai < 0 Then
            Call InsertTorikomiMeisaiPrint(LoopCount, "songaiyosyo_amn", "47", "04", Decimal_songai.ToString, "3", printKbn, renban)
            IsImportableData = "3"
        End If

        yuso_kosu_str = GetFieldValue("yuso_kosu", ItemNewDataTable)
        Decimal_yuso_kosu = 0
        If Not Decimal.TryParse(yuso_kosu_str, System.Globalization.NumberStyles.Any, _
                                System.Globalization.CultureInfo.CurrentCulture, Decimal_yuso_kosu) Then
            Decimal_yuso_kosu = 0
        End If
        ' A negative piece count uses code BN instead of "47".
        If Decimal_yuso_kosu < 0 Then
            Call InsertTorikomiMeisaiPrint(LoopCount, "yuso_kosu", "BN", "04", Decimal_yuso_kosu.ToString, "3", printKbn, renban)
            IsImportableData = "3"
        End If

        '損害要償額の上限額チェック
        If Not String.IsNullOrEmpty(CheckPattern2) Then
            ' The compensation amount is compared with the second part of the CheckPattern2 entry;
            ' exceeding it gives A9 at level "2" and keeps a pending "3".
            MaxSongaiValue = m_hMaxKingaku.Item(CheckPattern2)
            If MaxSongaiValue IsNot Nothing Then
                strSongai = String.Empty
                strSongai = GetFieldValue("songaiyosyo_amn", ItemNewDataTable)
                songaiKingaku = 0
                If Not Decimal.TryParse(strSongai, System.Globalization.NumberStyles.Any, _
                                        System.Globalization.CultureInfo.CurrentCulture, songaiKingaku) Then
                    songaiKingaku = 0
                End If

                strSongai = Core.ReplaceNullValueAsString(MaxSongaiValue, String.Empty).Split(","c)(1)
                maxSongai = 0
                If Not Decimal.TryParse(strSongai, System.Globalization.NumberStyles.Any, _
                                        System.Globalization.CultureInfo.CurrentCulture, maxSongai) Then
                    maxSongai = 0
                End If

                If songaiKingaku > maxSongai Then
                    If printtype <> "3" Then
                        result = "2"
                        printtype = "2"
                    End If
                    Call InsertTorikomiMeisaiPrint(LoopCount, "songaiyosyo_amn", "A9", torikomiNO, songaiKingaku.ToString, printtype, printKbn, renban)
                    If IsImportableData <> "3" Then
                        IsImportableData = result
                    End If
                End If
            End If
        End If

        '配達指定日チェック
        haisoyotei_ymd = GetFieldValue("haisoyoteidd_ymd", ItemNewDataTable)
        ' A blank planned dispatch date defaults to today as yyyyMMdd, and the play-date and
        ' yubin_sbt "9" checks below use it as well.
        haitatsushitei_ymd = String.Empty
        If String.IsNullOrEmpty(haisoyotei_ymd) Then
            haisoyotei_ymd = m_NowDate.ToString("yyyyMMdd")
        End If

        haitatsushitei_ymd = GetFieldValue("haitatsushitei_ymd", ItemNewDataTable)
        If Not String.IsNullOrEmpty(haitatsushitei_ymd) Then
            '発送予定日より前の配達指定日
            If haitatsushitei_ymd.Replace("/", "") < haisoyotei_ymd.Replace("/", "") Then
                ' A delivery date before dispatch is removed from the row and reported as AF. The
                ' level rises to "1" with code "07" only when nothing stronger is pending;
                ' otherwise the current torikomiNO is reused.
                errTorikomiNO = torikomiNO
                If printtype <> "3" AndAlso printtype <> "2" Then
                    result = "1"
                    printtype = "1"
                    errTorikomiNO = "07"
                End If
                Call SetField("haitatsushitei_ymd", "", ItemNewDataTable)
                Call InsertTorikomiMeisaiPrint(LoopCount, "haitatsushitei_ymd", "AF", errTorikomiNO, "", printtype, printKbn, renban)
                If IsImportableData <> "3" Then
                    IsImportableData = result
                End If
            End If

            ' For linked rows, the delivery date must fall within shipping day D through D+14. For
            ' example, D+15 or D-1 clears the date and records B0.
            If RenkeiSaki Then
                strYmd = GetFieldValue("syuka_ymd", ItemNewDataTable)
                If strYmd.Contains("/") Then
                    syukaDate = DBHelper.GetDateTime(strYmd)
                Else
                    ' Dates without "/" are converted to an integer and formatted with
                    ' "####/##/##", turning an eight-digit yyyyMMdd value into yyyy/MM/dd before
                    ' parsing.
                    syukaDate = DBHelper.GetDateTime(DBHelper.GetInt(strYmd).ToString("####/##/##"))
                End If

                strYmd = GetFieldValue("haitatsushitei_ymd", ItemNewDataTable)
                If strYmd.Contains("/") Then
                    haitatsuDate = DBHelper.GetDateTime(strYmd)
                Else
                    haitatsuDate = DBHelper.GetDateTime(DBHelper.GetInt(strYmd).ToString("####/##/##"))
                End If

                '出荷日から14日以内
                isOutOfRange = False
                If haitatsuDate < syukaDate Then
                    isOutOfRange = True
                End If
                If haitatsuDate > syukaDate.AddDays(14) Then
                    isOutOfRange = True
                End If

                If isOutOfRange Then
                    errTorikomiNO = torikomiNO
                    If printtype <> "3" AndAlso printtype <> "2" Then
                        result = "1"
                        printtype = "1"
                        errTorikomiNO = "07"
                    End If
                    Call SetField("haitatsushitei_ymd", "", ItemNewDataTable)
                    Call InsertTorikomiMeisaiPrint(LoopCount, "haitatsushitei_ymd", "B0", errTorikomiNO, haitatsuDate.ToString("yyyyMMdd"), printtype, printKbn, renban)
                    If IsImportableData <> "3" Then
                        IsImportableData = result
                    End If
                End If
            End If
        End If

        ' The delivery-type rules below apply only when the trimmed yubin_sbt is "9".
        LoopYubinsbt = GetFieldValue("yubin_sbt", ItemNewDataTable).Trim()
        If LoopYubinsbt = "9" Then
            '配達指定種別
            haitatsushitei_sbt = GetFieldValue("haitatsushitei_sbt", ItemNewDataTable).Trim()
            ' An unknown delivery type is rejected with B5 and cleared both locally and in the
            ' row, so the "6" test below no longer matches.
            If m_AddServiceKbnList(haitatsushitei_sbt) Is Nothing Then
                Call InsertTorikomiMeisaiPrint(LoopCount, "haitatsushitei_sbt", "B5", "04", haitatsushitei_sbt, "3", printKbn, renban)
                IsImportableData = "3"
                haitatsushitei_sbt = ""
                Call SetField("haitatsushitei_sbt", haitatsushitei_sbt, ItemNewDataTable)
            End If

            ' haitatsushitei_ymd still holds the value read before any clearing above, so this
            ' check sees the original date. Type "6" requires a date within dispatch D+2 through
            ' D+11; for example, D+1 and D+12 both give B3.
            If haitatsushitei_sbt = "6" Then
                If String.IsNullOrEmpty(haitatsushitei_ymd) Then
                    Call SetField("haitatsushitei_ymd", "", ItemNewDataTable)
                    Call InsertTorikomiMeisaiPrint(LoopCount, "haitatsushitei_ymd", "B2", "04", "", "3", printKbn, renban)
                    IsImportableData = "3"
                Else
                    If haisoyotei_ymd.Contains("/") Then
                        haisoDate = DBHelper.GetDateTime(haisoyotei_ymd)
                    Else
                        haisoDate = DBHelper.GetDateTime(DBHelper.GetInt(haisoyotei_ymd).ToString("####/##/##"))
                    End If
                    If haitatsushitei_ymd.Contains("/") Then
                        shiteiDate = DBHelper.GetDateTime(haitatsushitei_ymd)
                    Else
                        shiteiDate = DBHelper.GetDateTime(DBHelper.GetInt(haitatsushitei_ymd).ToString("####/##/##"))
                    End If

                    '発送予定日の2日後から11日後まで
                    If shiteiDate < haisoDate.AddDays(2) OrElse shiteiDate > haisoDate.AddDays(11) Then
                        ' An out-of-window date is removed from the row and recorded at level "3".
                        Call SetField("haitatsushitei_ymd", "", ItemNewDataTable)
                        Call InsertTorikomiMeisaiPrint(LoopCount, "haitatsushitei_ymd", "B3", "04", shiteiDate.ToString("yyyyMMdd"), "3", printKbn, renban)
                        IsImportableData = "3"
                    End If
                End If
            ElseIf Not String.IsNullOrEmpty(haitatsushitei_ymd) Then
                ' Any delivery type other than "6" must not carry a date; one that does is removed
                ' and reported as B4.
                Call SetField("haitatsushitei_ymd", "", ItemNewDataTable)
                Call InsertTorikomiMeisaiPrint(LoopCount, "haitatsushitei_ymd", "B4", "04", haitatsushitei_ymd, "3", printKbn, renban)
                IsImportableData = "3"
            End If

            size_kbn = GetFieldValue("size_kbn", ItemNewDataTable).Trim()
            ' Type "9" rows must have a size_kbn; a blank value gives B6 at level "3".
            If String.IsNullOrEmpty(size_kbn) Then
                Call SetField("size_kbn", "", ItemNewDataTable)
                Call InsertTorikomiMeisaiPrint(LoopCount, "size_kbn", "B6", "04", "", "3", printKbn, renban)
                IsImportableData = "3"
            End If
        End If

        '配達指定時間帯チェック
        If IsImportableData <> "3" Then
            ' The time-zone check runs only while no "3" is pending.
            haitatsushitei_zon_kbn = GetFieldValue("haitatsushitei_zon_kbn", ItemNewDataTable)
            If Not String.IsNullOrEmpty(haitatsushitei_zon_kbn) Then
                If LoopYubinsbt = "7" Or LoopYubinsbt = "8" Then
                    ' yubin_sbt "7" and "8" validate against m_hHaitatsushiteiZonKbnYList and
                    ' raise an unknown zone to "2". All other types use
                    ' m_hHaitatsushiteiZonKbnList and raise it only to "1". In both cases the zone
                    ' is cleared and code "41" is recorded.
                    If m_hHaitatsushiteiZonKbnYList(haitatsushitei_zon_kbn) Is Nothing Then
                        errTorikomiNO = torikomiNO
                        If printtype <> "3" Then
                            result = "2"
                            printtype = "2"
                            errTorikomiNO = "07"
                        End If
                        Call SetField("haitatsushitei_zon_kbn", "", ItemNewDataTable)
                        Call InsertTorikomiMeisaiPrint(LoopCount, "haitatsushitei_zon_kbn", "41", errTorikomiNO, "", printtype, printKbn, renban)
                        If IsImportableData <> "3" Then
                            IsImportableData = result
                        End If
                    End If
                ElseIf m_hHaitatsushiteiZonKbnList(haitatsushitei_zon_kbn) Is Nothing Then
                    errTorikomiNO = torikomiNO
                    If printtype <> "3" AndAlso printtype <> "2" Then
                        result = "1"
                        printtype = "1"
                        errTorikomiNO = "07"
                    End If
                    Call SetField("haitatsushitei_zon_kbn", "", ItemNewDataTable)
                    Call InsertTorikomiMeisaiPrint(LoopCount, "haitatsushitei_zon_kbn", "41", errTorikomiNO, "", printtype, printKbn, renban)
                    If IsImportableData <> "3" Then
                        IsImportableData = result
                    End If
                End If
            End If
        End If

        '配達指定日・時間帯必須
        If LoopYubinsbt = "7" Or LoopYubinsbt = "8" Then
            ' The values are re-read, so a date or zone cleared by the checks above now counts as
            ' missing.
            haitatsushiteiYmdChk = GetFieldValue("haitatsushitei_ymd", ItemNewDataTable)
            haitatsushiteiZonChk = GetFieldValue("haitatsushitei_zon_kbn", ItemNewDataTable)
            If String.IsNullOrEmpty(haitatsushiteiYmdChk) Then
                ' InsertTorikomiMeisai takes the sequence number as a plain argument, so renban is
                ' advanced here before each call to keep the caller's counter in step.
                renban += 1
                Call InsertTorikomiMeisai(LoopCount, renban, "配達指定日", "AW", "04", "", "3")
                IsImportableData = "3"
            End If
            If String.IsNullOrEmpty(haitatsushiteiZonChk) Then
                renban += 1
                Call InsertTorikomiMeisai(LoopCount, renban, "配達指定時間帯", "AX", "04", "", "3")
                IsImportableData = "3"
            End If
        End If

        'プレー日が発送予定日より前
        play_ymd = GetFieldValue("play_ymd", ItemNewDataTable)
        ' A play date earlier than the planned dispatch date, compared as slash-free strings,
        ' gives AG at level "2" unless "3" is pending.
        If Not String.IsNullOrEmpty(play_ymd) AndAlso play_ymd.Replace("/", "") < haisoyotei_ymd.Replace("/", "") Then
            If printtype <> "3" Then
                result = "2"
                printtype = "2"
            End If
            Call InsertTorikomiMeisaiPrint(LoopCount, "play_ymd", "AG", torikomiNO, "", printtype, printKbn, renban)
            If IsImportableData <> "3" Then
                IsImportableData = result
            End If
        End If

        '着払と代引の組み合わせは不可
        motochaku_sbt = GetFieldValue("motochaku_sbt", ItemNewDataTable)
        ' Cash on arrival ("1") combined with COD ("1") writes two AE records, one for each
        ' column, and sets "3".
        If motochaku_sbt.Equals("1") AndAlso daibiki_madoi.Equals("1") Then
            renban += 1
            Call InsertTorikomiMeisai(LoopCount, renban, "元／着払種別", "AE", "04", motochaku_sbt, "3")
            renban += 1
            Call InsertTorikomiMeisai(LoopCount, renban, "代引種別", "AE", "04", daibiki_madoi, "3")
            IsImportableData = "3"
        End If

        ' hasShohinData is assigned only on this final return, so every earlier Return or Exit
        ' Function leaves the caller's value unchanged.
        hasShohinData = ShohinInfo
        Return IsImportableData
    End Function

End Class
