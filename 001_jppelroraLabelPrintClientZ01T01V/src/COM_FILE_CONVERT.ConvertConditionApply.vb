Imports System.Data.OleDb
Imports System.Data.SqlClient
Imports jp.pelrora.LabelPrintClient.Z01I01V01
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Utility
Imports jp.pelrora.LabelPrintClient.Z01I01V01.VB
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Configuration
Imports jp.pelrora.LabelPrintClient.Z01T01V02Entities

Imports Microsoft.Office.Interop

Partial Public Class COM_FILE_CONVERT
    ''' <summary>
    '''Apply ConvertCondition
    ''' </summary>

    Private Function ApplyConvertCondition(ByRef checkConditionTable As DataTable, ByRef importDataList As ArrayList, LoopCount As Integer, ByRef intRenban As Integer, ByRef Syuuseikbn As String) As Boolean

        ' Steps run in a fixed order and later writes win: code conversion, master overrides,
        ' payment mapping, dates, selected codes, start-mode sender data, size padding,
        ' delivery defaults, then bundled-mail clearing.
        Dim strHaisoyoteiYMD As String = String.Empty
        Dim strSyukkaYMD As String = String.Empty
        Dim strTocyakuYMD As String = String.Empty

        ' Every path shown returns True, so failures reach the caller as exceptions.
        ApplyConvertCondition = True
        ' Reset for every record. It is set True only by the Case Else branch below.
        motochakudaibiki_flg = False

        Select Case Me.yubinShubetsuTransKubun
            Case YubinShubetsuTransmissionType.OneForOne

                ConvertCode(ExchangeType.YubinSyubetsu, m_argFilter, checkConditionTable, "yubin_sbt", importDataList,
                LoopCount, intRenban, Syuuseikbn)

                ConvertCode(ExchangeType.HoreiSyubetsu, m_argFilter, checkConditionTable, "horei_sbt", importDataList,
                LoopCount, intRenban, Syuuseikbn)
                'Motochaku_Daibiki flg
                ConvertCodeMotoChakuDaibiki(ExchangeType.MotoChakuSyubetsu, m_argFilter, checkConditionTable, "motochaku_sbt", importDataList)

                ConvertCode(ExchangeType.KakitomeSecuritySyubetsu, m_argFilter, checkConditionTable, "kakitome_security_sbt", importDataList,
                LoopCount, intRenban, Syuuseikbn)

                ConvertCode(ExchangeType.PrintNo, m_argFilter, checkConditionTable, "print_no", importDataList,
                LoopCount, intRenban, Syuuseikbn)

            Case YubinShubetsuTransmissionType.OneForMany


                Dim strUserHaisoShubetsu As String = Nothing
                Dim strUserHaisoShubetsuConverted As String = String.Empty
                Dim intshohinjyu As Integer
                Dim strshohinjyuryo As String = Nothing
                Dim intsoukosu As Integer
                Dim strsoukosu As String = Nothing
                Dim columnDataDic As Dictionary(Of String, String) = Nothing


                ' If user_haiso_sbt is not mapped, an empty string is passed to the
                ' conversion.
                If Me.TryGetValue("user_haiso_sbt", checkConditionTable, importDataList, strUserHaisoShubetsu) Then
                    strUserHaisoShubetsuConverted = strUserHaisoShubetsu
                End If

                strshohinjyuryo = Nothing
                intshohinjyu = 0

                ' OrElse means parsing is tried only after the lookup succeeds. A missing or
                ' unparsable weight falls back to 999999. NumberStyles.Any accepts grouping
                ' and currency symbols under the current culture, so "1,200" gives 1200 where
                ' comma is the group separator. A value with a non-zero fraction such as "1.5"
                ' fails and takes the fallback.
                If Not TryGetValue("shohin_jyuryo_amn", checkConditionTable, importDataList, strshohinjyuryo) OrElse Not Integer.TryParse(strshohinjyuryo.ToString, Globalization.NumberStyles.Any, System.Globalization.CultureInfo.CurrentCulture, intshohinjyu) Then
                    intshohinjyu = 999999
                End If

                strsoukosu = Nothing
                intsoukosu = 0

                ' A missing or unparsable count falls back to 999, under the same parsing
                ' rules as the weight.
                If Not TryGetValue("sou_kosu", checkConditionTable, importDataList, strsoukosu) OrElse Not Integer.TryParse(strsoukosu.ToString, Globalization.NumberStyles.Any, System.Globalization.CultureInfo.CurrentCulture, intsoukosu) Then
                    intsoukosu = 999
                End If

                columnDataDic = Nothing
                ' When the conversion returns False nothing is written, and the six columns
                ' keep their imported values. When it returns True, columnDataDic must contain
                ' all six keys.
                If Not Me.ConvertUserHaisoShubetsu(strUserHaisoShubetsuConverted, intshohinjyu, weightUnit, intsoukosu, columnDataDic) Then
                Else
                    SetItemValueToArrayList("yubin_sbt", columnDataDic("yubin_sbt"), checkConditionTable, importDataList)
                    SetItemValueToArrayList("horei_sbt", columnDataDic("horei_sbt"), checkConditionTable, importDataList)
                    SetItemValueToArrayList("motochaku_sbt", columnDataDic("motochaku_sbt"), checkConditionTable, importDataList)
                    SetItemValueToArrayList("daibiki_sbt", columnDataDic("daibiki_sbt"), checkConditionTable, importDataList)
                    SetItemValueToArrayList("kakitome_security_sbt", columnDataDic("kakitome_security_sbt"), checkConditionTable, importDataList)
                    SetItemValueToArrayList("print_no", columnDataDic("print_no"), checkConditionTable, importDataList)
                End If
            ' Neither one-to-one nor one-to-many: only the payment code is mapped here. The
            ' flag stops the same mapping from running again after the master overrides.
            Case Else
                'Motochaku_Daibiki flg
                Dim moto = Me.GetValue("motochaku_sbt", checkConditionTable, importDataList).Trim
                Select Case moto
                    Case "0", String.Empty
                        SetItemValueToArrayList("motochaku_sbt", "0", checkConditionTable, importDataList)
                        SetItemValueToArrayList("daibiki_sbt", "0", checkConditionTable, importDataList)
                    Case "1"
                        SetItemValueToArrayList("motochaku_sbt", "1", checkConditionTable, importDataList)
                        SetItemValueToArrayList("daibiki_sbt", "0", checkConditionTable, importDataList)
                    Case "2"
                        SetItemValueToArrayList("motochaku_sbt", "0", checkConditionTable, importDataList)
                        SetItemValueToArrayList("daibiki_sbt", "1", checkConditionTable, importDataList)
                End Select
                'Motochaku_Daibiki flg
                motochakudaibiki_flg = True
        End Select

        ConvertCode(ExchangeType.LoginUserID, m_argFilter, checkConditionTable, "login_user_id", importDataList,
        LoopCount, intRenban, Syuuseikbn)

        ' moto_login_user_id is always replaced further down. saki_login_user_id keeps this
        ' converted value only when m_startMode is 1 and the saki member selection is not
        ' Fixed.
        ConvertCode(ExchangeType.LoginUserID, m_argFilter, checkConditionTable, "moto_login_user_id", importDataList,
        LoopCount, intRenban, Syuuseikbn)

        ConvertCode(ExchangeType.LoginUserID, m_argFilter, checkConditionTable, "saki_login_user_id", importDataList,
        LoopCount, intRenban, Syuuseikbn)

        ConvertCode(ExchangeType.HaitatsushiteiZonKubun, m_argFilter, checkConditionTable, "haitatsushitei_zon_kbn", importDataList,
        LoopCount, intRenban, Syuuseikbn)

        ConvertCode(ExchangeType.SizeKubun, m_argFilter, checkConditionTable, "size_kbn", importDataList,
        LoopCount, intRenban, Syuuseikbn)

        ConvertCode(ExchangeType.KeishoKubun, m_argFilter, checkConditionTable, "todoke_keisho_kbn", importDataList,
        LoopCount, intRenban, Syuuseikbn)

        ConvertCode(ExchangeType.KeishoKubun, m_argFilter, checkConditionTable, "goirai_keisho_kbn", importDataList,
        LoopCount, intRenban, Syuuseikbn)

        ConvertCode(ExchangeType.KeishoKubun, m_argFilter, checkConditionTable, "syuka_keisho_kbn", importDataList,
        LoopCount, intRenban, Syuuseikbn)

        ConvertCodeFlg(checkConditionTable, "waremono_kbn", importDataList, LoopCount, intRenban, Syuuseikbn)
        ConvertCodeFlg(checkConditionTable, "namamono_kbn", importDataList, LoopCount, intRenban, Syuuseikbn)
        ConvertCodeFlg(checkConditionTable, "binrui_kbn", importDataList, LoopCount, intRenban, Syuuseikbn)
        ConvertCodeFlg(checkConditionTable, "sakasama_ng_kbn", importDataList, LoopCount, intRenban, Syuuseikbn)
        ConvertCodeFlg(checkConditionTable, "shitadumi_ng_kbn", importDataList, LoopCount, intRenban, Syuuseikbn)

        If todokeUpdateKubun <> MasterReferenceType.UseImportData Then
            ApplyTorikomiConditionOtodoke(checkConditionTable, importDataList)
        End If
        If goiraiUpdateKubun <> MasterReferenceType.UseImportData Then
            ApplyTorikomiConditionGoirai(checkConditionTable, importDataList)
        End If
        If syukaUpdateKubun <> MasterReferenceType.UseImportData Then
            ApplyTorikomiConditionSyuka(checkConditionTable, importDataList)
        End If
        If hinmeiUpdateKubun <> MasterReferenceType.UseImportData Then
            ApplyTorikomiConditionShohin(checkConditionTable, importDataList)
        End If

        'Motochaku_Daibiki flg
        If motochakudaibiki_flg = False Then
            ' Runs only when the Case Else branch has not already mapped the payment code. It
            ' runs after the master overrides above because they can replace motochaku_sbt.
            ' "2" becomes motochaku_sbt "0" and daibiki_sbt "1". Any value other than blank,
            ' "0", "1" or "2" leaves both columns as they are.
            Dim moto = Me.GetValue("motochaku_sbt", checkConditionTable, importDataList).Trim
            Select Case moto
                Case "0", String.Empty
                    SetItemValueToArrayList("motochaku_sbt", "0", checkConditionTable, importDataList)
                    SetItemValueToArrayList("daibiki_sbt", "0", checkConditionTable, importDataList)
                Case "1"
                    SetItemValueToArrayList("motochaku_sbt", "1", checkConditionTable, importDataList)
                    SetItemValueToArrayList("daibiki_sbt", "0", checkConditionTable, importDataList)
                Case "2"
                    SetItemValueToArrayList("motochaku_sbt", "0", checkConditionTable, importDataList)
                    SetItemValueToArrayList("daibiki_sbt", "1", checkConditionTable, importDataList)
            End Select
        End If

        'Carry-over period
        strHaisoyoteiYMD = String.Empty
        strSyukkaYMD = String.Empty
        strTocyakuYMD = String.Empty
        ' The date result is always written back. With selection 0, 2 or an unknown value, an
        ' imported date in the column is cleared.
        strHaisoyoteiYMD = ApplyTorikomiConditionDate(m_Hassou_sel, m_argHassouYMD, checkConditionTable, "haisoyoteidd_ymd", importDataList)
        SetItemValueToArrayList("haisoyoteidd_ymd", strHaisoyoteiYMD, checkConditionTable, importDataList)
        'Dispatch date
        strSyukkaYMD = ApplyTorikomiConditionDate(m_Syukka_sel, m_argSyukkaYMD, checkConditionTable, "syukka_kigen_ymd", importDataList)
        SetItemValueToArrayList("syukka_kigen_ymd", strSyukkaYMD, checkConditionTable, importDataList)
        'Arrival date
        strTocyakuYMD = ApplyTorikomiConditionDate(m_Toutyaku_sel, m_argToutyakuYMD, checkConditionTable, "tochaku_kigen_ymd", importDataList)
        SetItemValueToArrayList("tochaku_kigen_ymd", strTocyakuYMD, checkConditionTable, importDataList)

        ' This runs after the code conversions and master overrides, so selections 0 and 3
        ' replace their values with the literal.
        ApplyTorikomiConditionShubetsuKubun(m_Yubin_sel, checkConditionTable, "yubin_sbt", m_argYubinCd, importDataList)
        ApplyTorikomiConditionShubetsuKubun(m_Horei_sel, checkConditionTable, "horei_sbt", m_argHoreiCd, importDataList)

        ApplyTorikomiConditionShubetsuKubun(m_Motochaku_sel, checkConditionTable, "moto_chaku_daibiki", String.Empty, importDataList)
        ApplyTorikomiConditionShubetsuKubun(m_Kakitome_sel, checkConditionTable, "kakitome_security_sbt", m_argKakitomeCd, importDataList)

        ApplyTorikomiConditionShubetsuKubun(m_argHaisouKbn, checkConditionTable, "print_no", m_argHaisou, importDataList)

        'when print button press in registration screen
        If m_startMode = 1 Then
            SetItemValueToArrayList("moto_commember_id", SystemContext.ComMemberID, checkConditionTable, importDataList)
            SetItemValueToArrayList("moto_pc_id", SystemContext.ComPcID, checkConditionTable, importDataList)
            SetItemValueToArrayList("moto_login_user_id", SystemContext.LoginUserID, checkConditionTable, importDataList)
            SetItemValueToArrayList("syuka_kibou_kbn", String.Empty, checkConditionTable, importDataList)
            SetItemValueToArrayList("syuka_ymd", String.Empty, checkConditionTable, importDataList)
            SetItemValueToArrayList("syuka_zon_kbn", String.Empty, checkConditionTable, importDataList)
            If m_argSakiMember_sel = DataConvertType.Fixed Then
                ' m_argSakiMemberCd must hold at least three comma-separated parts (member,
                ' PC, user). Otherwise the index throws.
                SetItemValueToArrayList("saki_com_member_id", m_argSakiMemberCd.Split(",")(0), checkConditionTable, importDataList)
                SetItemValueToArrayList("saki_com_pc_id", m_argSakiMemberCd.Split(",")(1), checkConditionTable, importDataList)
                SetItemValueToArrayList("saki_login_user_id", m_argSakiMemberCd.Split(",")(2), checkConditionTable, importDataList)
            End If

        Else
            SetItemValueToArrayList("moto_commember_id", String.Empty, checkConditionTable, importDataList)
            SetItemValueToArrayList("moto_pc_id", String.Empty, checkConditionTable, importDataList)
            SetItemValueToArrayList("moto_login_user_id", String.Empty, checkConditionTable, importDataList)
            SetItemValueToArrayList("saki_com_member_id", String.Empty, checkConditionTable, importDataList)
            SetItemValueToArrayList("saki_com_pc_id", String.Empty, checkConditionTable, importDataList)
            SetItemValueToArrayList("saki_login_user_id", String.Empty, checkConditionTable, importDataList)
        End If

        ' Because m_startMode 2 takes the Else branch above, sender and receiver IDs are
        ' already blank here.
        If m_startMode = 2 Then
            'Fixed
            If m_argSakiMember_sel = DataConvertType.Fixed Then
                SetItemValueToArrayList("lin_shop_cop_cd", Utility.Core.ReplaceNullValueAsString(m_ShitenRenkei.Item("lin_shop_cop_cd"), String.Empty), checkConditionTable, importDataList)
                SetItemValueToArrayList("lin_shop_nm", Utility.Core.ReplaceNullValueAsString(m_ShitenRenkei.Item("lin_shop_nm"), String.Empty), checkConditionTable, importDataList)
                SetItemValueToArrayList("syuka_kokyaku_zip", Utility.Core.ReplaceNullValueAsString(m_ShitenRenkei.Item("saki_zip"), String.Empty), checkConditionTable, importDataList)
                SetItemValueToArrayList("syuka_kokyaku_adr1", Utility.Core.ReplaceNullValueAsString(m_ShitenRenkei.Item("saki_adr1"), String.Empty), checkConditionTable, importDataList)
                SetItemValueToArrayList("syuka_kokyaku_adr2", Utility.Core.ReplaceNullValueAsString(m_ShitenRenkei.Item("saki_adr2"), String.Empty), checkConditionTable, importDataList)
                SetItemValueToArrayList("syuka_kokyaku_adr3", Utility.Core.ReplaceNullValueAsString(m_ShitenRenkei.Item("saki_adr3"), String.Empty), checkConditionTable, importDataList)
                SetItemValueToArrayList("syuka_kokyaku1_nm", Utility.Core.ReplaceNullValueAsString(m_ShitenRenkei.Item("saki_nm1"), String.Empty), checkConditionTable, importDataList)
                SetItemValueToArrayList("syuka_kokyaku2_nm", Utility.Core.ReplaceNullValueAsString(m_ShitenRenkei.Item("saki_nm2"), String.Empty), checkConditionTable, importDataList)
                ' This overwrites the KeishoKubun conversion made earlier with the unconverted
                ' value from m_ShitenRenkei.
                SetItemValueToArrayList("syuka_keisho_kbn", Utility.Core.ReplaceNullValueAsString(m_ShitenRenkei.Item("saki_keisho_kbn"), String.Empty), checkConditionTable, importDataList)
                SetItemValueToArrayList("syuka_kokyaku_tel", Utility.Core.ReplaceNullValueAsString(m_ShitenRenkei.Item("saki_tel"), String.Empty), checkConditionTable, importDataList)
                SetItemValueToArrayList("syuka_iraisaki_tensho_cd", Utility.Core.ReplaceNullValueAsString(m_ShitenRenkei.Item("syuka_iraisaki_tensho_cd"), String.Empty), checkConditionTable, importDataList)
                SetItemValueToArrayList("syuka_renkei_kbn", Utility.Core.ReplaceNullValueAsString(m_ShitenRenkei.Item("syuka_renkei_kbn"), String.Empty), checkConditionTable, importDataList)
                ' Both branches force print_no, overriding any conversion or literal set
                ' above. The bundled-mail check below then looks up this value.
                SetItemValueToArrayList("print_no", "SHITENRENKEI", checkConditionTable, importDataList)
            Else
                SetItemValueToArrayList("lin_shop_cop_cd", Utility.Core.ReplaceNullValueAsString(m_ShitenRenkei.Item("lin_shop_cop_cd"), String.Empty), checkConditionTable, importDataList)
                SetItemValueToArrayList("lin_shop_nm", Utility.Core.ReplaceNullValueAsString(m_ShitenRenkei.Item("lin_shop_nm"), String.Empty), checkConditionTable, importDataList)
                SetItemValueToArrayList("syuka_iraisaki_tensho_cd", Utility.Core.ReplaceNullValueAsString(m_ShitenRenkei.Item("syuka_iraisaki_tensho_cd"), String.Empty), checkConditionTable, importDataList)
                SetItemValueToArrayList("syuka_renkei_kbn", Utility.Core.ReplaceNullValueAsString(m_ShitenRenkei.Item("syuka_renkei_kbn"), String.Empty), checkConditionTable, importDataList)
                SetItemValueToArrayList("print_no", "SHITENRENKEI", checkConditionTable, importDataList)
            End If

        End If

        ' A blank size is skipped so it is not padded. Its width is 2 when the final yubin_sbt
        ' is "9" and 3 otherwise.
        Dim strSizeKbn As String = Me.GetValue("size_kbn", checkConditionTable, importDataList).Trim
        If strSizeKbn.Equals(String.Empty) = False Then
            Dim val As String = strSizeKbn
            If Me.GetValue("yubin_sbt", checkConditionTable, importDataList).Trim = "9" Then
                FormatInputData("size_kbn", strSizeKbn, String.Empty, InnerConvertType.Fiil0_Start, 2, val)
            Else
                FormatInputData("size_kbn", strSizeKbn, String.Empty, InnerConvertType.Fiil0_Start, 3, val)
            End If
            SetItemValueToArrayList("size_kbn", val, checkConditionTable, importDataList)
        End If

        ' Types "7" and "8" always force the delivery-time fields. Type "9" fills
        ' haitatsushitei_sbt with "0" only when it is blank.
        Select Case Me.GetValue("yubin_sbt", checkConditionTable, importDataList).Trim
            Case "7", "8"
                SetItemValueToArrayList("haitatsu_zon_shiteiyubin_sbt", "1", checkConditionTable, importDataList)
                SetItemValueToArrayList("haitatsushitei_sbt", "3", checkConditionTable, importDataList)
            Case "9"
                Dim Haitatsushitei_sbt As String = Me.GetValue("haitatsushitei_sbt", checkConditionTable, importDataList).Trim
                If String.IsNullOrEmpty(Haitatsushitei_sbt) Then
                    SetItemValueToArrayList("haitatsushitei_sbt", "0", checkConditionTable, importDataList)
                End If
        End Select

        'Yu Mail Matome
        m_YuMailMatomeFlg = False
        ' print_no is read only after every other write to it, including the "SHITENRENKEI"
        ' override, so branch-link records are matched on that word.
        Dim CONSTANT01 As String = Me.GetValue("print_no", checkConditionTable, importDataList).Trim
        If m_YuMailMatomePrintNo.Rows.Count > 0 AndAlso CONSTANT01.Equals(String.Empty) = False Then
            ' Only the part before the first "#" is compared, so "A#2" matches a row with
            ' CONSTANT01 = 'A'. Single quotes are doubled so the value cannot break the Select
            ' filter expression.
            If m_YuMailMatomePrintNo.Select("CONSTANT01 = '" & CONSTANT01.Trim().Split("#")(0).Replace("'", "''") & "'").Length > 0 Then
                m_YuMailMatomeFlg = True
            End If
        End If

        ' This block runs after every master, literal and branch-link write, so bundled mail
        ' always leaves with these options cleared and yuso_kosu set to "1", whatever earlier
        ' steps set.
        If m_YuMailMatomeFlg Then
            SetItemValueToArrayList("horei_sbt", "0", checkConditionTable, importDataList)
            SetItemValueToArrayList("todoke_haitatsumail_kbn", "0", checkConditionTable, importDataList)
            SetItemValueToArrayList("todoke_saihaitatsumail_kbn", "0", checkConditionTable, importDataList)
            SetItemValueToArrayList("goirai_todokehagaki_kbn", "0", checkConditionTable, importDataList)
            SetItemValueToArrayList("waremono_kbn", "0", checkConditionTable, importDataList)
            SetItemValueToArrayList("namamono_kbn", "0", checkConditionTable, importDataList)
            SetItemValueToArrayList("binrui_kbn", "0", checkConditionTable, importDataList)
            SetItemValueToArrayList("sakasama_ng_kbn", "0", checkConditionTable, importDataList)
            SetItemValueToArrayList("shitadumi_ng_kbn", "0", checkConditionTable, importDataList)
            SetItemValueToArrayList("size_kbn", String.Empty, checkConditionTable, importDataList)
            SetItemValueToArrayList("over_25kg_kbn", "0", checkConditionTable, importDataList)
            SetItemValueToArrayList("haitatsushitei_ymd", String.Empty, checkConditionTable, importDataList)
            SetItemValueToArrayList("haitatsushitei_zon_kbn", String.Empty, checkConditionTable, importDataList)
            SetItemValueToArrayList("yupack_fukusuwari_kbn", "0", checkConditionTable, importDataList)
            SetItemValueToArrayList("yupack_doitsuwari_kbn", "0", checkConditionTable, importDataList)
            SetItemValueToArrayList("yuso_kosu", "1", checkConditionTable, importDataList)
            SetItemValueToArrayList("tomeoki_kikan", String.Empty, checkConditionTable, importDataList)
            SetItemValueToArrayList("kukoriyo_kbn", "0", checkConditionTable, importDataList)
            SetItemValueToArrayList("kokusya_nm", String.Empty, checkConditionTable, importDataList)
            SetItemValueToArrayList("riyobin_nm", String.Empty, checkConditionTable, importDataList)
            SetItemValueToArrayList("leisure_kbn", "0", checkConditionTable, importDataList)
            SetItemValueToArrayList("play_ymd", String.Empty, checkConditionTable, importDataList)
            SetItemValueToArrayList("play_hh", String.Empty, checkConditionTable, importDataList)
            SetItemValueToArrayList("club_honsu", String.Empty, checkConditionTable, importDataList)
            SetItemValueToArrayList("fukurosyuka_ymd", String.Empty, checkConditionTable, importDataList)
        End If


        ' Rows still unchecked ("0") that carry a default or a conversion are marked "-1".
        ' checkConditionTable is passed ByRef and keeps this state, so these rows no longer
        ' match any CHECK_S = "0" filter. That includes the customer-master lookup in
        ' ApplyTorikomiConditionShubetsuKubun.
        For Each r As System.Data.DataRow In From r1 As DataRow In checkConditionTable Where r1("CHECK_S").Equals("0") AndAlso (Not r1("DEF_VALUE").Equals(String.Empty) OrElse Not r1("CONVERT_S").Equals(String.Empty)) Select r1

            r("CHECK_S") = "-1"

        Next

        ' Commits the CHECK_S changes so every row reads as Unchanged. A later GetChanges on
        ' this table will not report them.
        checkConditionTable.AcceptChanges()

        Return True

    End Function

    ''' <summary>
    ''' Carry-over period
    ''' </summary>
    ''' <param name="sel">Select Method</param>
    ''' <param name="leteral">Set Value</param>
    ''' <returns>converted Value</returns>
    ''' <remarks></remarks>
    Private Shared Function ApplyTorikomiConditionDate(ByVal sel As Integer, ByVal leteral As String, ByVal ItemNewDataTable As DataTable, ByVal columnName As String, ByVal importDataList As ArrayList) As String
        ' Returns the value to store: empty for selection 0, 2 or anything unknown. Selection
        ' 1 returns the mapped column unchanged. Selection 3 returns the literal passed
        ' through RemoveTargetString with "/" and "-".
        ApplyTorikomiConditionDate = String.Empty

        Select Case sel
            Case 0 'None set
                ApplyTorikomiConditionDate = String.Empty
            Case 1 'Map column name
                Dim Value As String = GetValue(columnName, ItemNewDataTable, importDataList)
                ApplyTorikomiConditionDate = Utility.Core.ReplaceNullValueAsString(Value, String.Empty)

            Case 2 'Carry-over period
                ApplyTorikomiConditionDate = String.Empty

            Case 3 'Specified value and set
                ApplyTorikomiConditionDate = COM_FILE_CONVERT.RemoveTargetString(leteral, "/", "-")

            Case Else
                ApplyTorikomiConditionDate = String.Empty
        End Select

    End Function

    ''' <summary>
    ''' ApplyTorikomiConditionShubetsuKubun
    ''' </summary>
    ''' <param name="sel">Select Method</param>
    ''' <param name="leteral">Set Value</param>
    ''' <remarks></remarks>
    Private Sub ApplyTorikomiConditionShubetsuKubun(ByVal sel As Integer, ByVal checkConditionTable As DataTable, _
    ByVal columnName As String, ByVal leteral As String, ByVal importDataList As ArrayList)

        ' Selection 1 keeps the mapped value. Selection 2 reads the first customer-master row.
        ' Selections 0 and 3 write the literal. "moto_chaku_daibiki" is not a real column: it
        ' splits into motochaku_sbt and daibiki_sbt.
        Dim columnValue As System.Object = Nothing

        ' Lower-cased so the name matches the comparisons below and the customer-master column
        ' lookup.
        columnName = columnName.ToLower

        Select Case sel
            Case 1 'Map column name

            Case 2 'Formula set

                ' Only the first matching row is used. Its CHECK_S value serves as the
                ' position of the customer key in importDataList.
                Dim filterKokyaku = From r1 As DataRow In checkConditionTable Where r1("CHECK_S").Equals("0") AndAlso r1("DEF_VALUE").Equals(String.Empty) AndAlso Not CStr(r1("CONVERT_S")).StartsWith("0") Select r1
                If filterKokyaku.Count > 0 Then

                    Dim indexKokyaku As Integer = Utility.Core.ReplaceNullValueAsInteger(filterKokyaku(0).Item("CHECK_S"), -1)
                    Dim KokyakuCode As String = importDataList(indexKokyaku).ToString
                    Dim ht As Dictionary(Of String, Object) = New System.Collections.Generic.Dictionary(Of String, Object)
                    ht.Add("com_member_id", SystemContext.ComMemberID)
                    ht.Add("com_pc_id", SystemContext.ComPcID)
                    ' When SystemContext.CommonCust is False, the key uses a single space, so
                    ' stored rows must hold that same value. IIf evaluates both arguments.
                    ht.Add("login_group_id", IIf(SystemContext.CommonCust = False, " ", SystemContext.LoginGroupID))
                    ht.Add("login_user_id", SystemContext.LoginUserID)
                    ht.Add("kokyaku_key_cd", KokyakuCode)
                    ht.Add("kokyaku_otodoke_sbt", "1")
                    ht.Add("del_kbn", "0")

                    Dim dt As DataTable = Nothing

                    ' When no customer row is found nothing is written, and the column keeps
                    ' its current value.
                    If _entityService.FindByPrimaryKey(m_DataAccess, "T070CliMst", ht, dt) Then
                        If columnName.Equals("moto_chaku_daibiki") = True Then
                            Dim strColumnValue As String = String.Empty
                            strColumnValue = Utility.Core.ReplaceNullValueAsString(dt.Rows(0).Item("motochaku_sbt"), String.Empty)
                            SetItemValueToArrayList("motochaku_sbt", strColumnValue, checkConditionTable, importDataList)
                            strColumnValue = Utility.Core.ReplaceNullValueAsString(dt.Rows(0).Item("daibiki_sbt"), String.Empty)
                            SetItemValueToArrayList("daibiki_sbt", strColumnValue, checkConditionTable, importDataList)

                        Else
                            Dim strColumnValue As String = Utility.Core.ReplaceNullValueAsString(dt.Rows(0).Item(columnName), String.Empty)
                            SetItemValueToArrayList(columnName, strColumnValue, checkConditionTable, importDataList)

                        End If
                    End If
                End If

            ' Selection 0 behaves like 3: the literal is written, and for moto_chaku_daibiki
            ' the mapping follows m_argMotochakuCd. An unrecognised m_argMotochakuCd sets both
            ' flags to "0".
            Case 0, 3 'None set or Specified value and set

                If columnName.Equals("moto_chaku_daibiki") = True Then

                    Select Case m_argMotochakuCd
                        Case MotoChakuDaibikiType.Motobarai
                            SetItemValueToArrayList("motochaku_sbt", "0", checkConditionTable, importDataList)
                            SetItemValueToArrayList("daibiki_sbt", "0", checkConditionTable, importDataList)
                        Case MotoChakuDaibikiType.Chakubarai
                            SetItemValueToArrayList("motochaku_sbt", "1", checkConditionTable, importDataList)
                            SetItemValueToArrayList("daibiki_sbt", "0", checkConditionTable, importDataList)
                        Case MotoChakuDaibikiType.Daibiki
                            SetItemValueToArrayList("motochaku_sbt", "0", checkConditionTable, importDataList)
                            SetItemValueToArrayList("daibiki_sbt", "1", checkConditionTable, importDataList)
                        Case Else
                            SetItemValueToArrayList("motochaku_sbt", "0", checkConditionTable, importDataList)
                            SetItemValueToArrayList("daibiki_sbt", "0", checkConditionTable, importDataList)
                    End Select
                Else
                    SetItemValueToArrayList(columnName, leteral, checkConditionTable, importDataList)

                End If


        End Select

    End Sub


End Class
