' Builds the fare-calculation parameters for one shipment header row and returns a
' YuPackUnchinResult, reusing earlier results where it can. CalculateYuPackUnchin reads the header
' through CreateTransactionStructure and picks one of the _commonBiz GetDaibikiKbn lookups by
' input_kbn. It fills the sender codes from an office, shop or in-charge row, then adds the
' delivery and option fields straight from the header. YupackUnchinParameterToString turns the
' finished parameter into a pipe-joined string that, with the oblexpfree flag, keys the shared
' result cache m_hUnchinParamYupack. Office rows and print-number rows are kept in the shared
' tables m_OfficeData and m_PrintNoData, so repeated keys skip their lookups.
Imports jp.pelrora.framework.logging
Imports jp.pelrora.framework


Imports c1_Type = C1.Win.C1FlexGrid
Imports jp.pelrora.LabelPrintClient.Z01I01V01
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Entity
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Def
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Biz
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Utility

''' <summary>
''' 依頼確認のデータアクセスクラスです
''' </summary>
''' <remarks>依頼確認のデータアクセス行います</remarks>
Partial Public Class DpcPlanTrxEntity
    Inherits DpcPlanTrxHeader


#Region "変数"


#End Region

#Region "運賃計算"

    ''' <summary>
    ''' Returns the fare for the header row, calculated once per distinct parameter set and
    ''' calculator choice and served from m_hUnchinParamYupack after that. The header must carry
    ''' haisoyoteidd_ymd, fukurosyuka_ymd, motochaku_sbt, size_kbn, yuso_kosu and the other columns
    ''' read below, because head(...) is indexed by column name.
    ''' </summary>
    Private Shared Function CalculateYuPackUnchin(ByVal head As DataRow) As YuPackUnchinResult

        Dim unchinResult As YuPackUnchinResult = Nothing
        Dim unchinParam As YuPackUnchinParameter
        Dim kaitoDateFusoku As String
        Dim kamotsu As DataRow = Nothing
        Dim entInchrg As DataTable = New DataTable
        Dim entWrk As DataTable = Nothing
        Dim kamotsulist As DataTable = New DataTable
        Dim daibikiSbt As String = String.Empty
        Dim ret As Boolean = False
        Dim transactionData As DpcPlanTrxHeader.T070DpcPlnTrxData
        Dim oblexpfree As Boolean = False
        ' The result cache is created on the first call and shared by every later call for the
        ' life of the type; nothing here ever clears it.
        If m_hUnchinParamYupack Is Nothing Then
            m_hUnchinParamYupack = New Hashtable
        End If
        unchinParam = New YuPackUnchinParameter

        ' hassou_ymd is only trimmed and kept as text, not parsed, so it goes into the cache key
        ' exactly as stored.
        unchinParam.hassou_ymd = Core.ReplaceNullValueAsString(head("haisoyoteidd_ymd"), String.Empty).Trim()

        ' オブジェクト生成
        Dim findData As Object = Nothing
        Dim findOfficeData As T021Office = Nothing
        Dim dtOffice As DataTable = Nothing

        Dim findPrintNoData As Object = Nothing

        Dim print_no_data As DataTable

        Dim printLblCnfMstRow As DataRow = Nothing

        transactionData = DpcPlanTrxHeader.CreateTransactionStructure(head)
        oblexpfree = False
        ' field_yobi05 = "1" raises over_25kg_kbn to "2" on the transaction header before that
        ' header is passed to the daibiki lookups below. The fare parameter's own over_25kg_kbn is
        ' set separately further down.
        If Core.ReplaceNullValueAsString(transactionData.Head.field_yobi05, "").Trim() = "1" Then
            transactionData.Head.over_25kg_kbn = "2"
        End If
        ' The lookup fills kamotsu, entWrk and daibikiSbt, and for input_kbn 7 also kamotsulist or
        ' entInchrg. An input_kbn other than 1, 3, 5 or 7, or a syuka_renkei_kbn other than 1 or 2
        ' under 7, leaves ret False. That sends the code to the branch that blanks the source,
        ' sender and daibiki fields.
        Select Case transactionData.Head.input_kbn
            Case "1", "3"
                ret = _commonBiz.GetDaibikiKbnStandard(transactionData, kamotsu, entWrk, daibikiSbt, BizCommonEx.GETKIND.GET_ALL_DATA)

            Case "5"
                ret = _commonBiz.GetDaibikiKbnSyukka(transactionData, kamotsu, entWrk, daibikiSbt, BizCommonEx.GETKIND.GET_ALL_DATA)

            Case "7"
                Select Case transactionData.Head.syuka_renkei_kbn
                    Case "1"
                        ret = _commonBiz.GetDaibikiKbnShitenCyokusetsu(transactionData, kamotsu, entWrk, kamotsulist, daibikiSbt, BizCommonEx.GETKIND.GET_ALL_DATA)
                    Case "2"
                        ret = _commonBiz.GetDaibikiKbnZenkoku(transactionData, kamotsu, entWrk, kamotsulist, entInchrg, daibikiSbt, BizCommonEx.GETKIND.GET_ALL_DATA)

                End Select

        End Select

        If ret Then

            ' With ret True, entWrk is expected to hold at least one row. fpd_shinnsei098 = "1"
            ' selects CalculateYuPackUnchin over CalculateUnchinNG at the end, and the flag also
            ' becomes part of the cache key.
            If entWrk.Rows(0).Item("fpd_shinnsei098").ToString() = "1" Then

                oblexpfree = True
            End If

            ' For input_kbn 1, 3 and 5, the source codes come from entWrk and the sender
            ' prefecture and city come from the T021Office row for that company and office pair.
            If transactionData.Head.input_kbn <> "7" Then
                '品名コード
                unchinParam.kamotsushohin_cd = Core.ReplaceNullValueAsString(kamotsu("kamotsu_shohin_cd"), String.Empty)

                ''実績作成元企業CD 
                unchinParam.EntCod = Core.ReplaceNullValueAsString(entWrk.Rows(0).Item("fpd_ent_cod"), String.Empty)

                ''実績作成元事業所CD
                unchinParam.BEsCod = Core.ReplaceNullValueAsString(entWrk.Rows(0).Item("fpd_bes_cod"), String.Empty)

                ''実績作成元部門１CD
                unchinParam.Dep001Cod = Core.ReplaceNullValueAsString(entWrk.Rows(0).Item("fpd_dep001_cod"), String.Empty)

                ''実績作成元部門２CD
                unchinParam.Dep002Cod = Core.ReplaceNullValueAsString(entWrk.Rows(0).Item("fpd_dep002_cod"), String.Empty)

                '差出県
                '差出市区
                Dim NeedGetOfficeData As Boolean = False
                Dim OfficeCorKey As String = Core.ReplaceNullValueAsString(entWrk.Rows(0).Item("fd_LbrCorCod").ToString(), String.Empty)
                Dim OfficeCorOblKey As String = Core.ReplaceNullValueAsString(entWrk.Rows(0).Item("fd_LbrOBsCod").ToString(), String.Empty)


                ' m_OfficeData is keyed by company code, a pipe and office code; for example, A
                ' and B give "A|B". Only found rows are added, so a pair with no office row is
                ' queried again on every call and yields empty sender fields.
                findData = m_OfficeData.Item(OfficeCorKey & "|" & OfficeCorOblKey)

                If findData Is Nothing Then

                    findOfficeData = New T021Office()
                    dtOffice = findOfficeData.GetT021OfficeData(OfficeCorKey, OfficeCorOblKey)

                    If dtOffice.Rows.Count > 0 Then
                        unchinParam.sashidashi_ken_jis = Core.ReplaceNullValueAsString(dtOffice.Rows(0)("AllPfcCod"), String.Empty)
                        unchinParam.sashidashi_shiku_jis = Core.ReplaceNullValueAsString(dtOffice.Rows(0)("CtyDivWadTwnVlgCod"), String.Empty)
                        m_OfficeData.Add(OfficeCorKey & "|" & OfficeCorOblKey, dtOffice.Rows(0))
                    Else
                        unchinParam.sashidashi_ken_jis = String.Empty
                        unchinParam.sashidashi_shiku_jis = String.Empty
                    End If


                Else
                    Dim dr As DataRow = CType(findData, DataRow)
                    unchinParam.sashidashi_ken_jis = Core.ReplaceNullValueAsString(dr("AllPfcCod"), String.Empty)
                    unchinParam.sashidashi_shiku_jis = Core.ReplaceNullValueAsString(dr("CtyDivWadTwnVlgCod"), String.Empty)
                End If
            Else

                ' Under input_kbn 7, syuka_renkei_kbn 1 takes its codes from kamotsulist. Value 2
                ' takes the source codes from entWrk and the sender fields from the in-charge
                ' company and office codes in entInchrg.
                If transactionData.Head.syuka_renkei_kbn = "1" Then

                    ''品名コード
                    unchinParam.kamotsushohin_cd = Core.ReplaceNullValueAsString(kamotsu("kamotsu_shohin_cd"), String.Empty)

                    ' The source codes come from the first kamotsulist row, and its shop company and shop
                    ' codes are passed in the sender prefecture and city fields.
                    If kamotsulist.Rows.Count > 0 Then
                    ''実績作成元企業CD 
                    unchinParam.EntCod = Core.ReplaceNullValueAsString(kamotsulist.Rows(0).Item("ent_cod"), String.Empty)

                    ''実績作成元事業所CD
                    unchinParam.BEsCod = Core.ReplaceNullValueAsString(kamotsulist.Rows(0).Item("bes_cod"), String.Empty)

                    ''実績作成元部門１CD
                    unchinParam.Dep001Cod = Core.ReplaceNullValueAsString(kamotsulist.Rows(0).Item("dep001_cod"), String.Empty)

                    ''実績作成元部門２CD
                    unchinParam.Dep002Cod = Core.ReplaceNullValueAsString(kamotsulist.Rows(0).Item("dep002_cod"), String.Empty)

                        unchinParam.sashidashi_ken_jis = Core.ReplaceNullValueAsString(kamotsulist.Rows(0)("shop_cop_cd"), String.Empty)
                        unchinParam.sashidashi_shiku_jis = Core.ReplaceNullValueAsString(kamotsulist.Rows(0)("shop_cd"), String.Empty)
                    Else
                        unchinParam.sashidashi_ken_jis = String.Empty
                        unchinParam.sashidashi_shiku_jis = String.Empty
                    End If
                Else

                    unchinParam.kamotsushohin_cd = Core.ReplaceNullValueAsString(kamotsu("kamotsu_shohin_cd"), String.Empty)

                    ''実績作成元企業CD 
                    unchinParam.EntCod = Core.ReplaceNullValueAsString(entWrk.Rows(0).Item("fpd_ent_cod"), String.Empty)

                    ''実績作成元事業所CD
                    unchinParam.BEsCod = Core.ReplaceNullValueAsString(entWrk.Rows(0).Item("fpd_bes_cod"), String.Empty)

                    ''実績作成元部門１CD
                    unchinParam.Dep001Cod = Core.ReplaceNullValueAsString(entWrk.Rows(0).Item("fpd_dep001_cod"), String.Empty)

                    ''実績作成元部門２CD
                    unchinParam.Dep002Cod = Core.ReplaceNullValueAsString(entWrk.Rows(0).Item("fpd_dep002_cod"), String.Empty)

                    ' An empty entInchrg leaves both sender fields empty rather than failing.
                    If entInchrg.Rows.Count > 0 Then
                        unchinParam.sashidashi_ken_jis = Core.ReplaceNullValueAsString(entInchrg.Rows(0)("InChrgCorCod"), String.Empty)
                        unchinParam.sashidashi_shiku_jis = Core.ReplaceNullValueAsString(entInchrg.Rows(0)("InChrgOBsCod"), String.Empty)
                    Else
                        unchinParam.sashidashi_ken_jis = String.Empty
                        unchinParam.sashidashi_shiku_jis = String.Empty
                    End If
                End If

            End If
            '代引区分 
            '通誕代区分 
            If transactionData.Head.daibiki_sbt = "1" Then
                ' When the header asks for daibiki, the lookup result decides the pair. daibikiSbt
                ' 2 gives daibiki 1 and tudodai 0, unless the print-number configuration has
                ' yobi9_kbn 1, which swaps the pair to 0 and 1. daibikiSbt 1 gives 0 and 1. Any
                ' other value leaves both fields as the parameter object already had them.
                If daibikiSbt = "2" Then


                    unchinParam.daibiki_sbt = "1"
                    unchinParam.tudodai_sbt = "0"

                    ' An empty print_no skips the configuration lookup and keeps daibiki 1 and
                    ' tudodai 0.
                    If Not (transactionData.Head.print_no.Equals(String.Empty)) Then
                        findPrintNoData = m_PrintNoData.Item(transactionData.Head.print_no)

                        ' The first lookup for a print_no queries T070PrtLblCnfMst and caches its
                        ' first row. An empty result is not cached, so the query runs again next
                        ' time and the defaults stay.
                        If findPrintNoData Is Nothing Then
                            print_no_data = T070PrtLblCnfMst.GetPrintNoData(transactionData, transactionData.Head.print_no)

                            If print_no_data.Rows.Count > 0 Then
                                If Core.ReplaceNullValueAsString(print_no_data.Rows(0).Item("yobi9_kbn"), String.Empty).Trim.Equals("1") Then
                                    unchinParam.daibiki_sbt = "0"
                                    unchinParam.tudodai_sbt = "1"
                                End If

                                m_PrintNoData.Add(transactionData.Head.print_no, print_no_data.Rows(0))
                            End If
                        Else
                            ' A cached row is checked the same way as a fresh one, so the two
                            ' paths must be kept in step.
                            printLblCnfMstRow = CType(findPrintNoData, DataRow)

                            If Core.ReplaceNullValueAsString(printLblCnfMstRow.Item("yobi9_kbn"), String.Empty).Trim.Equals("1") Then
                                unchinParam.daibiki_sbt = "0"
                                unchinParam.tudodai_sbt = "1"
                            End If
                        End If
                    End If

                ElseIf daibikiSbt = "1" Then

                    unchinParam.daibiki_sbt = "0"
                    unchinParam.tudodai_sbt = "1"

                End If


            Else

                ' A header daibiki_sbt other than 1 means neither daibiki nor tudodai.
                unchinParam.daibiki_sbt = "0"
                unchinParam.tudodai_sbt = "0"

            End If
        Else
            ' A failed or unmatched lookup still produces a fare request, with the source, sender
            ' and daibiki fields empty. Such rows therefore share one cache entry for each
            ' combination of the remaining field values.
            unchinParam.kamotsushohin_cd = ""
            ''実績作成元企業CD 
            unchinParam.EntCod = ""
            ''実績作成元事業所CD
            unchinParam.BEsCod = ""
            ''実績作成元部門１CD
            unchinParam.Dep001Cod = ""
            ''実績作成元部門２CD
            unchinParam.Dep002Cod = ""
            '差出県
            unchinParam.sashidashi_ken_jis = String.Empty
            '差出市区
            unchinParam.sashidashi_shiku_jis = String.Empty
            '代引区分 
            unchinParam.daibiki_sbt = ""
            '通誕代区分 
            unchinParam.tudodai_sbt = ""
        End If
        '郵便番号-住所EDI
        Dim todoke_jis_cd As String = String.Empty
        SearchJisBridge.ShrJIS_GetJis(Core.ReplaceNullValueAsString(transactionData.Head.todoke_kokyaku_tel, ""), Core.ReplaceNullValueAsString(transactionData.Head.todoke_kokyaku_adr1, ""), Core.ReplaceNullValueAsString(transactionData.Head.todoke_kokyaku_adr2, ""), Core.ReplaceNullValueAsString(transactionData.Head.todoke_kokyaku_adr3, ""), todoke_jis_cd)

        ' Only an 11-character code that is not all zeros is used, cut to its first 8 characters;
        ' for example, 12345678901 becomes 12345678. Anything else, including a 10-character code,
        ' leaves the field empty.
        If Not (String.IsNullOrEmpty(todoke_jis_cd)) _
           AndAlso Not (todoke_jis_cd = "00000000000") _
           AndAlso todoke_jis_cd.Length = 11 Then

            unchinParam.todoke_jis_cd = todoke_jis_cd.Substring(0, 8)
        Else
            unchinParam.todoke_jis_cd = String.Empty
        End If

        '元着区分
        unchinParam.motochaku_sbt = Core.ReplaceNullValueAsString(head("motochaku_sbt"), String.Empty).Trim()


        '往復送付区分
        unchinParam.oufuku_sbt = "0"
        ' oufuku_sbt becomes 1 only when fukurosyuka_ymd parses as yyyyMMdd or yyyy/MM/dd under
        ' the current culture. An empty or other-format value keeps 0, and the parsed date itself
        ' is not used.
        kaitoDateFusoku = Core.ReplaceNullValueAsString(head("fukurosyuka_ymd"), String.Empty).Trim()
        Dim dt As DateTime = DateTime.Now
        If DateTime.TryParseExact(kaitoDateFusoku, New String() {"yyyyMMdd", "yyyy/MM/dd"}, Globalization.CultureInfo.CurrentCulture, Globalization.DateTimeStyles.AssumeLocal, dt) Then
            unchinParam.oufuku_sbt = "1"
        End If

        '保冷区分
        unchinParam.horei_sbt = Core.ReplaceNullValueAsString(head("horei_sbt"), "0").Trim()

        '空港利用区分
        unchinParam.kukoriyo_kbn = Core.ReplaceNullValueAsString(head("kukoriyo_kbn"), "0").Trim()

        'レジャー区分
        unchinParam.leisure_kbn = Core.ReplaceNullValueAsString(head("leisure_kbn"), "0").Trim()

        '書留ｾｷｭﾘﾃｨ
        unchinParam.kakitome_security_sbt = Core.ReplaceNullValueAsString(head("kakitome_security_sbt"), "0").Trim()

        '本人限定区分
        unchinParam.honnin_sbt = "0"

        '25Kg超過区分
        unchinParam.over_25kg_kbn = "0"

        '大きさ
        unchinParam.size_kbn = Core.ReplaceNullValueAsString(head("size_kbn"), String.Empty).Trim()

        '包数
        unchinParam.yuso_kosu = Core.ReplaceNullValueAsInteger(head("yuso_kosu"), 1)

        '代引商品金額
        unchinParam.daibiki_shinadai_kingaku = Core.ReplaceNullValueAsInteger(head("daibiki_shinadai_kingaku"), 0)

        '代引商品消費税額
        unchinParam.daibiki_shinashohizei_kingaku = Core.ReplaceNullValueAsInteger(head("daibiki_shinashohizei_kingaku"), 0)


        '差出区分
        unchinParam.sashidashi_kbn = Core.ReplaceNullValueAsString(head("sashidashi_kbn"), "0").Trim()

        '料金割区分
        unchinParam.yupack_oufukuwari_kbn = Core.ReplaceNullValueAsString(head("yupack_oufukuwari_kbn"), "0").Trim()
        ' Unlike the other discount flags, suryowari is fixed at 0 rather than read from the
        ' header, so it never varies the cache key.
        unchinParam.yupack_suryowari_kbn = "0"
        unchinParam.yupack_fukusuwari_kbn = Core.ReplaceNullValueAsString(head("yupack_fukusuwari_kbn"), "0").Trim()
        unchinParam.yupack_doitsuwari_kbn = Core.ReplaceNullValueAsString(head("yupack_doitsuwari_kbn"), "0").Trim()
        unchinParam.yupack_seisakuwari_kbn = Core.ReplaceNullValueAsString(head("yupack_seisakuwari_kbn"), "0").Trim()

        ' The cache key is the full parameter string plus the calculator flag, for example
        ' ...|True versus ...|False. Any field added to the parameter must also be added to
        ' YupackUnchinParameterToString, or requests that differ only in that field would share a
        ' result.
        If m_hUnchinParamYupack.Item(YupackUnchinParameterToString(unchinParam) & "|" & oblexpfree.ToString()) Is Nothing Then


            ' The key also records oblexpfree, so each calculator keeps its own cached
            ' results.
            If oblexpfree Then
                unchinResult = UnchinCalculator.CalculateYuPackUnchin(unchinParam)


            Else
                ' CalculateUnchinNG returns the IUnchinResult interface, which is cast to
                ' YuPackUnchinResult. The CType cast throws at run time if a different result type
                ' comes back.
                Dim ngUnchinResult As IUnchinResult = UnchinCalculator.CalculateUnchinNG(unchinParam)
                unchinResult = CType(ngUnchinResult, YuPackUnchinResult)

            End If

            ' The result is stored under the same key that was checked, so the next identical
            ' request takes the Else branch.
            m_hUnchinParamYupack.Add(YupackUnchinParameterToString(unchinParam) & "|" & oblexpfree.ToString(), unchinResult)


        Else
            unchinResult = CType(m_hUnchinParamYupack.Item(YupackUnchinParameterToString(unchinParam) & "|" & oblexpfree.ToString()), YuPackUnchinResult)
        End If

        Return unchinResult

    End Function


    ''' <summary>
    ''' Builds the cache key by appending every parameter field in a fixed order, each preceded by a
    ''' pipe. The string therefore begins with a pipe, and empty fields still add their pipe, so
    ''' later fields keep their positions. Integer fields are written with ToString; for example,
    ''' yuso_kosu 2 adds "|2".
    ''' </summary>
    Private Shared Function YupackUnchinParameterToString(ByVal param As YuPackUnchinParameter) As String
        Dim retParam As String = String.Empty

        With param
            retParam &= "|" & .hassou_ymd

            '実績作成元企業CD 
            retParam &= "|" & .EntCod

            '実績作成元事業所CD
            retParam &= "|" & .BEsCod

            '実績作成元部門１CD
            retParam &= "|" & .Dep001Cod

            '実績作成元部門２CD
            retParam &= "|" & .Dep002Cod

            '差出県
            retParam &= "|" & .sashidashi_ken_jis

            '差出市区
            retParam &= "|" & .sashidashi_shiku_jis

            '郵便番号-住所EDI
            retParam &= "|" & .todoke_jis_cd

            '品名コード
            retParam &= "|" & .kamotsushohin_cd

            '元着区分
            retParam &= "|" & .motochaku_sbt

            '要往復区分
            retParam &= "|" & .oufuku_sbt

            '代引区分 
            retParam &= "|" & .daibiki_sbt

            '通誕代区分 
            retParam &= "|" & .tudodai_sbt

            '保冷区分
            retParam &= "|" & .horei_sbt

            '空港利用区分
            retParam &= "|" & .kukoriyo_kbn

            'レジャー区分
            retParam &= "|" & .leisure_kbn

            '書留ｾｷｭﾘﾃｨ
            retParam &= "|" & .kakitome_security_sbt

            '本人限定区分
            retParam &= "|" & .honnin_sbt

            '25Kg超過区分
            retParam &= "|" & .over_25kg_kbn

            '大きさ
            retParam &= "|" & .size_kbn

            '包数
            retParam &= "|" & .yuso_kosu.ToString()

            '代引商品金額
            retParam &= "|" & .daibiki_shinadai_kingaku.ToString()

            '代引商品消費税額
            retParam &= "|" & .daibiki_shinashohizei_kingaku.ToString()

            '差出区分
            retParam &= "|" & .sashidashi_kbn

            '料金割区分
            retParam &= "|" & .yupack_oufukuwari_kbn

            '料金割区分(数量割引)
            retParam &= "|" & .yupack_suryowari_kbn

            '料金割区分(複数口割)
            retParam &= "|" & .yupack_fukusuwari_kbn

            '料金割区分(同一配達割)
            retParam &= "|" & .yupack_doitsuwari_kbn

            '料金割区分(制作割)
            retParam &= "|" & .yupack_seisakuwari_kbn
        End With


        Return retParam

    End Function


#End Region


End Class
