' Reissues a shipment under a new parcel count, computes postal charges with caching, and builds
' and runs parameterized UPDATE statements. ChangeYusoKosu reads three header queries for one
' management number and merges them on primary_key. Inside one transaction it marks the existing
' rows deleted, then inserts a header set and copied body rows for every parcel, rolling
' everything back on any exception. Shared hashtables cache postal-code classifications and charge
' results across calls. UpdateTable depends on UpdateTableSql naming placeholders prm_ and cnd_
' plus each key, which setQueryParameter then binds by runtime type.
Option Strict On
Option Explicit On

Imports jp.pelrora.LabelPrintClient.Z01I01V01
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Configuration
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Utility
Imports Byd.Connection

Partial Public Class DpcPlanTrxEntity
    Inherits Z01I01V01.Entity.DpcPlanTrxHeader

    ''' <summary>
    ''' Builds a YubinUnchinParameter from one header row plus the session in SystemContext, and
    ''' calls UnchinCalculator only when no identical parameter set has been computed before.
    ''' </summary>
    Private Shared Function CalculateYubinUnchin(ByVal head As DataRow) As YubinUnchinResult
        Dim yubinParam As YubinUnchinParameter
        Dim kekka As YubinUnchinResult
        kekka = Nothing
        ' Lazy initialisation: the code list "65" is loaded into m_Atsusa only when the result
        ' cache is still Nothing, so both are set up together on the first call.
        If m_hUnchinParamYubin Is Nothing Then
            m_Atsusa = Z01I01V01.Entity.T070SigStgMst.GetCodeList("65")
            m_hUnchinParamYubin = New Hashtable
        End If
        yubinParam = New YubinUnchinParameter()
        ' Null columns are replaced by defaults before trimming: yubin_sbt becomes "2", the option
        ' kinds become "0", and the date and weekday kind become empty.
        yubinParam.hassou_ymd = Core.ReplaceNullValueAsString(head.Item("haisoyoteidd_ymd"), String.Empty).Trim
        yubinParam.com_member_id = SystemContext.ComMemberID
        yubinParam.com_pc_id = SystemContext.ComPcID
        ' An empty or whitespace-only login group is sent as 30 "Z" characters, so the parameter
        ' and its cache key always carry a non-empty group.
        If String.IsNullOrEmpty(SystemContext.LoginGroupID.Trim) Then
            yubinParam.login_group_id = String.Empty.PadRight(30, "Z"c)
        Else
            yubinParam.login_group_id = SystemContext.LoginGroupID
        End If
        yubinParam.login_user_id = SystemContext.LoginUserID
        yubinParam.yubin_sbt = Core.ReplaceNullValueAsString(head.Item("yubin_sbt"), "2").Trim
        yubinParam.yumail_spsiyo_kbn = "0"
        yubinParam.kakitome_security_sbt = Core.ReplaceNullValueAsString(head.Item("kakitome_security_sbt"), "0").Trim
        yubinParam.haitatsushitei_sbt = Core.ReplaceNullValueAsString(head.Item("haitatsushitei_sbt"), "0").Trim
        yubinParam.daibiki_sbt = Core.ReplaceNullValueAsString(head.Item("daibiki_sbt"), "0").Trim
        yubinParam.haiten_area = "0"
        yubinParam.haitatsushitei_yobi_sbt = Core.ReplaceNullValueAsString(head.Item("haitatsushitei_yobi_sbt"), String.Empty).Trim
        Dim todokezip As String
        todokezip = Core.ReplaceNullValueAsString(head.Item("todoke_kokyaku_zip"), String.Empty).Trim
        ' m_JigyoshoShishobakoKbn caches the classification per zip, and a Hashtable returns
        ' Nothing for a missing key. On a miss the postal-code list is queried. If that returns no
        ' rows, the field stays unset and nothing is cached, so the next call with that zip
        ' queries again. A cached empty string counts as a hit.
        If m_JigyoshoShishobakoKbn.Item(todokezip) Is Nothing Then
            Dim dtSitiho As DataTable
            dtSitiho = Z01I01V01.Entity.T021PostalCodeList.SelectDataFromPostalCode(todokezip)
            If dtSitiho.Rows.Count > 0 Then
                yubinParam.jigyoshoshishobako_kbn = Core.ReplaceNullValueAsString(dtSitiho.Rows(0).Item("BEsPrvMilBoxDiv"), String.Empty).Trim
                m_JigyoshoShishobakoKbn.Add(todokezip, yubinParam.jigyoshoshishobako_kbn)
            End If
        Else
            yubinParam.jigyoshoshishobako_kbn = Core.ReplaceNullValueAsString(m_JigyoshoShishobakoKbn.Item(todokezip), String.Empty).Trim
        End If
        yubinParam.songaiyosyo_amn = Core.ReplaceNullValueAsInteger(head.Item("songaiyosyo_amn"), 0)
        Dim shohinjyuryo As Integer
        shohinjyuryo = Core.ReplaceNullValueAsInteger(head.Item("shohin_jyuryo_amn"), 0)
        ' Weight rule: when field_yobi03 is "1", yubin_sbt "1" sends weight 0 and anything else
        ' sends the real weight. Otherwise yubin_sbt "1", "3" or "8" sends 0 only above 1000, so
        ' 1200 gives 0 and 1000 gives 1000. All other kinds send the real weight.
        If Core.ReplaceNullValueAsString(head.Item("field_yobi03"), "0").Trim = "1" Then
            If Core.ReplaceNullValueAsString(head.Item("yubin_sbt"), String.Empty).Trim = "1" Then
                yubinParam.shohin_jyuryo_amn = 0
            Else
                yubinParam.shohin_jyuryo_amn = shohinjyuryo
            End If
        ElseIf Core.ReplaceNullValueAsString(head.Item("yubin_sbt"), String.Empty).Trim = "1" Or Core.ReplaceNullValueAsString(head.Item("yubin_sbt"), String.Empty).Trim = "3" Or Core.ReplaceNullValueAsString(head.Item("yubin_sbt"), String.Empty).Trim = "8" Then
            If shohinjyuryo > 1000 Then
                yubinParam.shohin_jyuryo_amn = 0
            Else
                yubinParam.shohin_jyuryo_amn = shohinjyuryo
            End If
        Else
            yubinParam.shohin_jyuryo_amn = shohinjyuryo
        End If
        yubinParam.daibiki_shinadai_kingaku = Core.ReplaceNullValueAsInteger(head.Item("daibiki_shinadai_kingaku"), 0)
        ' Only yubin_sbt "9" gets a thickness kind. size_kbn is matched against CODE_NO in
        ' m_Atsusa, CONSTANT01 of the first match is used, and no match leaves the kind empty.
        If Core.ReplaceNullValueAsString(head.Item("yubin_sbt"), String.Empty).Trim = "9" Then
            Dim size_kbn As String
            size_kbn = Core.ReplaceNullValueAsString(head.Item("size_kbn"), String.Empty).Trim
            Dim results As DataRow() = m_Atsusa.Select(String.Format("CODE_NO = '{0}'", size_kbn))
            Dim atsusa_sbt As String
            atsusa_sbt = String.Empty
            If results.Length > 0 Then
                atsusa_sbt = DBHelper.GetString(results(0).Item("CONSTANT01")).Trim
            End If
            yubinParam.atsusa_sbt = atsusa_sbt
        Else
            yubinParam.atsusa_sbt = String.Empty
        End If
        ' Here field_yobi03 defaults to empty, while the weight rule above defaulted it to "0";
        ' both only test or pass the trimmed text.
        yubinParam.teikeigaikikakugai_flg = Core.ReplaceNullValueAsString(head.Item("field_yobi03"), String.Empty).Trim
        ' The key is rebuilt from all fields, so any difference in date, session, options, zip
        ' classification, weight or amount forces a new calculation, whose result is stored under
        ' that key.
        If m_hUnchinParamYubin.Item(YubinUnchinParameterToString(yubinParam)) Is Nothing Then
            kekka = UnchinCalculator.CalculateYubinUnchin(yubinParam)
            m_hUnchinParamYubin.Add(YubinUnchinParameterToString(yubinParam), kekka)
        Else
            kekka = CType(m_hUnchinParamYubin.Item(YubinUnchinParameterToString(yubinParam)), YubinUnchinResult)
        End If
        Return kekka
    End Function

    ''' <summary>
    ''' Joins the 18 parameter fields in a fixed order, each prefixed by "|", so a key looks like
    ''' "|date|member|pc|group|user|kind|..." with numbers written via ToString.
    ''' </summary>
    Private Shared Function YubinUnchinParameterToString(ByVal param As YubinUnchinParameter) As String
        Dim key As String
        key = String.Empty
        With param
            key = key & "|" & .hassou_ymd
            key = key & "|" & .com_member_id
            key = key & "|" & .com_pc_id
            key = key & "|" & .login_group_id
            key = key & "|" & .login_user_id
            key = key & "|" & .yubin_sbt
            key = key & "|" & .yumail_spsiyo_kbn
            key = key & "|" & .kakitome_security_sbt
            key = key & "|" & .haitatsushitei_sbt
            key = key & "|" & .daibiki_sbt
            key = key & "|" & .haiten_area
            key = key & "|" & .haitatsushitei_yobi_sbt
            key = key & "|" & .jigyoshoshishobako_kbn
            key = key & "|" & .songaiyosyo_amn.ToString
            key = key & "|" & .shohin_jyuryo_amn.ToString
            key = key & "|" & .daibiki_shinadai_kingaku.ToString
            key = key & "|" & .atsusa_sbt
            key = key & "|" & .teikeigaikikakugai_flg
        End With
        Return key
    End Function

    ''' <summary>
    ''' Builds the statement with UpdateTableSql, binds every value as prm_&lt;key&gt; and every
    ''' condition as cnd_&lt;key&gt;, and executes it. It returns True only when execution finishes;
    ''' exceptions are rethrown and the prepared query is closed in Finally either way.
    ''' </summary>
    Private Shared Function UpdateTable(ByVal accessor As DataAccess, _
        ByVal tableName As String, _
        ByVal values As Dictionary(Of String, Object), _
        ByVal conditions As Dictionary(Of String, Object) _
    ) As Boolean
        Dim ret As Boolean
        ret = False

        Dim sql As String
        sql = UpdateTableSql(tableName, values, conditions)

        Using prep As PreparedQuery = accessor.CreatePreparedQuery(sql)
            Try
                ' Iterating over ToArray copies gives the same key set that UpdateTableSql used to
                ' name the placeholders, so every placeholder gets bound.
                For Each v As KeyValuePair(Of String, Object) In values.ToArray()
                    setQueryParameter(prep, String.Format("prm_{0}", v.Key), v.Value)
                Next
                For Each c As KeyValuePair(Of String, Object) In conditions.ToArray()
                    setQueryParameter(prep, String.Format("cnd_{0}", c.Key), c.Value)
                Next
                prep.ExecuteNoQuery()
                ret = True
            Catch ex As System.Exception
                Throw ex
            Finally
                prep.Close()
            End Try
        End Using

        Return ret
    End Function

    ''' <summary>
    ''' Example: table T, values {a: 1, b: "x"}, conditions {id: 5} gives "update T set a = :prm_a,
    ''' b = :prm_b where id = :cnd_id". Values needs at least one entry to form the SET list.
    ''' </summary>
    Private Shared Function UpdateTableSql(ByVal tableName As String, ByVal values As Dictionary(Of String, Object), ByVal conditions As Dictionary(Of String, Object)) As String
        Dim expr As IEnumerable(Of String)
        expr = From v As KeyValuePair(Of String, Object) In values Select String.Format("{0} = :prm_{0}", v.Key)

        Dim sql As New System.Text.StringBuilder
        sql.AppendFormat("update {0} set ", tableName)
        sql.Append(String.Join(", ", expr.ToArray))

        ' With no conditions, no WHERE clause is added and the update applies to every row of the
        ' table.
        If conditions.Count > 0 Then
            Dim w As IEnumerable(Of String)
            w = From c As KeyValuePair(Of String, Object) In conditions Select String.Format("{0} = :cnd_{0}", c.Key)
            sql.Append(" where ")
            sql.Append(String.Join(" and ", w.ToArray))
        End If

        Return sql.ToString
    End Function

    ''' <summary>
    ''' Chooses the typed setter from the value's runtime type, and a Single is widened to Double.
    ''' Nothing, Boolean, Short, DBNull and every other type raise ArgumentException, whose message
    ''' names the key and shows "null" when the value is Nothing.
    ''' </summary>
    Private Shared Sub setQueryParameter(ByRef statement As PreparedQuery, ByVal key As String, ByVal value As Object)
        If TypeOf value Is Integer Then
            statement.SetInt(key, CType(value, Integer))
        ElseIf TypeOf value Is Long Then
            statement.SetLong(key, CType(value, Long))
        ElseIf TypeOf value Is Decimal Then
            statement.SetDecimal(key, CType(value, Decimal))
        ElseIf TypeOf value Is Double OrElse TypeOf value Is Single Then
            statement.SetDouble(key, CType(value, Double))
        ElseIf TypeOf value Is String Then
            statement.SetString(key, CType(value, String))
        ElseIf TypeOf value Is Date Then
            statement.SetDate(key, CType(value, Date))
        Else
            Dim msg As String = String.Format("{0}の値に誤りがあります。 設定値 : {1}", key, IIf(value Is Nothing, "null", value))
            Throw New ArgumentException(msg)
        End If
    End Sub

    ''' <summary>
    ''' 輸送個数を変更してデータを再登録する
    ''' </summary>
    Public Function ChangeYusoKosu(ByVal argKanriNo As String, _
                                   ByVal argHaisoyoteiddYmd As String, _
                                   ByVal argHAISOYOTEITIME_KBN As String, _
                                   ByVal argYusoKosu As Integer, _
                                   ByVal argStartMode As Integer, _
                                   ByVal argYumailMatomeMode As Boolean _
                                   ) As Boolean

        ' Stays False unless the commit below is reached, which also covers the case where no
        ' header rows are found.
        Dim ret As Boolean = False
        Dim bizCommon = New Biz.BizCommonEx

        Dim select_qry As New Text.StringBuilder

        '管理№ は必須となります
        Dim l_kanri_no As String = argKanriNo
        ' The fragment starts with " AND", so the three header queries append it to their own
        ' WHERE clause to select the one management number.
        select_qry.AppendLine(" AND T070DpcPlnTrxHer_1.kanri_no = " + SqlHelper.GetSqlCharForString(l_kanri_no))

        Using cmn As DataAccess = DataAccess.GetInstance()
            Dim dataHead As DataTable
            Dim dataBody1 As DataTable
            Dim dataBody2 As DataTable
            Dim dataBody3 As DataTable
            Dim data_set As DataTable

            Try
                dataBody1 = New DataTable()
                dataBody2 = New DataTable()
                dataBody3 = New DataTable()
                data_set = New DataTable()

                '既存データを取得 ヘッダー部
                dataBody1 = Entity.DpcPlanTrxHeader.GetT070DpcPlnTrxHerData1(cmn, select_qry.ToString, String.Empty, String.Empty, String.Empty)
                dataBody2 = Entity.DpcPlanTrxHeader.GetT070DpcPlnTrxHerData2(cmn, select_qry.ToString, String.Empty, String.Empty, String.Empty)
                dataBody3 = Entity.DpcPlanTrxHeader.GetT070DpcPlnTrxHerData3(cmn, select_qry.ToString, String.Empty, String.Empty, String.Empty)

                ' With no rows in the first result nothing is changed, no transaction is opened,
                ' and the method returns False.
                If dataBody1.Rows.Count > 0 Then
                    'PrimaryKey=区分の併合対応
                    dataBody1.PrimaryKey = New DataColumn() {dataBody1.Columns("primary_key")}
                    dataBody1.AcceptChanges()
                    ' All three tables are keyed on primary_key, so Merge fills columns from the
                    ' second and third queries into the matching rows of dataBody1 instead of
                    ' adding new rows.
                    dataBody2.PrimaryKey = New DataColumn() {dataBody2.Columns("primary_key")}
                    dataBody2.AcceptChanges()
                    dataBody3.PrimaryKey = New DataColumn() {dataBody3.Columns("primary_key")}
                    dataBody3.AcceptChanges()

                    '同じPrimaryKey同士はマージされる
                    '例）1レコードの中の同一項目が１、Ａ列の場合
                    dataBody1.Merge(dataBody2)
                    dataBody1.AcceptChanges()
                    dataBody1.Merge(dataBody3)
                    dataBody1.AcceptChanges()

                    ' The transaction starts only after all reads, so the delete marking, the
                    ' later checks and all inserts commit or roll back together.
                    cmn.BeginTransaction()

                    '既存データを削除
                    Entity.DpcPlanTrxHeader.UpdateDelKbn(cmn, dataBody1)

                    '既存データマージ
                    Dim data As DpcPlanTrxEntity.T070DpcPlnTrxData = Entity.DpcPlanTrxHeader.CreateTransactionStructure(dataBody1.Rows(0))

                    '輸送個数については、リセットする
                    data.Head.yuso_kosu = String.Empty
                    '再印字区分（1：元項目から複写しない、2：元項目から再印字するを元項目から複写しない）
                    '入力区分（1：コンビニＰＣ窓口、3：変更イメージ(再印字)、5：変更イメージ(再出力)）
                    If data.Head.input_kbn.Equals("1") Then
                        ' Counter input "1" is remapped to "3", so it takes the standard branch of
                        ' the Select Case below; other values are kept.
                        data.Head.input_kbn = "3"
                    Else
                    End If

                    Dim daibikikbn_hantei_flg As Boolean
                    Dim motoDaibikibArea As DataRow
                    Dim table2 As DataTable
                    Dim hikikaekin_syuyaku_kbn As String
                    ' The head flag starts at "0" and the local collection kind at "1". The checks
                    ' after the Select read the local value, which stays "1" unless the called
                    ' method changes it.
                    data.Head.hikikaekin_syuyaku_kbn = "0"
                    daibikikbn_hantei_flg = False
                    motoDaibikibArea = Nothing
                    table2 = New DataTable
                    hikikaekin_syuyaku_kbn = "1"
                    ' Input "3", input "5", and input "7" with syuka_renkei_kbn "1" or "2" each
                    ' pick a check. Any other combination leaves the flag False.
                    Select Case data.Head.input_kbn
                        Case "3"
                            daibikikbn_hantei_flg = bizCommon.GetDaibikiKbnStandard(data, motoDaibikibArea, table2, hikikaekin_syuyaku_kbn, Biz.BizCommonEx.GETKIND.NOTREPRINT)
                        Case "5"
                            daibikikbn_hantei_flg = bizCommon.GetDaibikiKbnSyukka(data, motoDaibikibArea, table2, hikikaekin_syuyaku_kbn, Biz.BizCommonEx.GETKIND.NOTREPRINT)
                        Case "7"
                            Dim drNijyuBarai As DataTable = New DataTable()
                            Select Case data.Head.syuka_renkei_kbn
                                Case "1"
                                    daibikikbn_hantei_flg = bizCommon.GetDaibikiKbnShitenCyokusetsu(data, motoDaibikibArea, table2, drNijyuBarai, hikikaekin_syuyaku_kbn, Biz.BizCommonEx.GETKIND.NOTREPRINT)
                                Case "2"
                                    Dim drSyuTouchaku As New DataTable
                                    daibikikbn_hantei_flg = bizCommon.GetDaibikiKbnZenkoku(data, motoDaibikibArea, table2, drNijyuBarai, drSyuTouchaku, hikikaekin_syuyaku_kbn, Biz.BizCommonEx.GETKIND.NOTREPRINT)
                            End Select
                    End Select

                    If daibikikbn_hantei_flg Then
                        ' When the local kind is "2" and a print number exists, a label
                        ' configuration row for that number with yobi9_kbn "1" turns the local
                        ' kind back to "1", which aborts at the check further down.
                        If hikikaekin_syuyaku_kbn.Equals("2") AndAlso data.Head.print_no.Equals(String.Empty) = False Then
                            Dim print_least As DataTable
                            print_least = Entity.T070PrtLblCnfMst.GetPrintNoData(data, String.Empty)
                            Dim select_reprint As DataRow()
                            select_reprint = print_least.Select("comprint_no = '" + data.Head.print_no + "'")
                            If select_reprint.Length > 0 AndAlso Core.ReplaceNullValueAsString(select_reprint(0).Item("yobi9_kbn"), String.Empty).Trim.Equals("1") Then
                                hikikaekin_syuyaku_kbn = "1"
                            Else
                            End If
                        Else
                        End If
                        ' The head flag becomes "1" only for local kind "2" with motochaku_sbt "0"
                        ' and daibiki_sbt "1"; every other case stores "0".
                        If hikikaekin_syuyaku_kbn <> "2" Then
                            data.Head.hikikaekin_syuyaku_kbn = ("0")
                        Else
                            If data.Head.motochaku_sbt = "0" And data.Head.daibiki_sbt = "1" Then
                                data.Head.hikikaekin_syuyaku_kbn = "1"
                            Else
                                data.Head.hikikaekin_syuyaku_kbn = "0"
                            End If
                        End If
                        data.Head.daibiki_sokin_kbn = bizCommon.daibiki_sokin_kbn

                    Else
                        ' A failed check forces the local kind to "1", so the check below always
                        ' throws in this case.
                        data.Head.hikikaekin_syuyaku_kbn = ("0")
                        data.Head.daibiki_sokin_kbn = bizCommon.daibiki_sokin_kbn
                        hikikaekin_syuyaku_kbn = "1"
                    End If
                    ' Both checks throw after UpdateDelKbn has already run, so the catch's
                    ' rollback also undoes the delete marking.
                    If argYumailMatomeMode Then
                        Throw New Exception(MessageManger.GetMessage("E0742019098")) '変更した項目をコミットせず、終了する
                    End If
                    ' Reaching the inserts requires a successful check and a local kind other than
                    ' "1".
                    If hikikaekin_syuyaku_kbn = "1" Then
                        Throw New Exception(MessageManger.GetMessage("E0742019097")) '変更した項目をコミットせず、終了する
                    End If

                    '管理№
                    Dim kanri_no As String = String.Empty

                    ' 輸送個数は引数により設定する
                    data.Head.yuso_kosu = argYusoKosu.ToString()

                    '管理№ と 輸送証明番号 と 輸送個数№ は一意にならなければなりません
                    Dim input_kbn As String
                    ' The original input_kbn is read from the merged row, not from data.Head,
                    ' where "1" may already have become "3".
                    input_kbn = Core.ReplaceNullValueAsString(dataBody1.Rows(0).Item("input_kbn"), String.Empty).Trim
                    If input_kbn.Equals("5") Then  'ペーパレス変更データのみ
                        ' For original input "5" the group number is the member ID, the PC ID
                        ' padded to 8, and sequence "008" zero-padded to 8 digits, so 42 becomes
                        ' "00000042". Other inputs pad the member ID to 16 instead.
                        kanri_no = SystemContext.ComMemberID + SystemContext.ComPcID.PadRight(8, CChar(" ")) + DBHelper.GetString(Entity.T070Numbering.GetNo("008")).PadLeft(8, "0"c)
                    Else
                        kanri_no = SystemContext.ComMemberID.PadRight(16, CChar(" ")) + DBHelper.GetString(Entity.T070Numbering.GetNo("008")).PadLeft(8, "0"c)
                    End If
                    ' Every parcel inserted in the loop shares this group number, and
                    ' yuso_kosu_eda_no tells them apart.
                    data.Head.yuso_kosu_syuyaku_no = kanri_no


                    '数量分ループ処理を回す
                    Dim count As Integer
                    ' With a count of 3, branch numbers "1", "2" and "3" are written. A count of 0
                    ' or less inserts nothing, yet the delete marking is still committed.
                    For count = 0 To argYusoKosu - 1 Step 1

                        '連番を積算 輸送個数№
                        data.Head.yuso_kosu_eda_no = (count + 1).ToString()

                        '代引商品額設定 
                        If data.Head.daibiki_sbt = "1" And data.Head.hikikaekin_syuyaku_kbn = "1" And count > 0 Then
                            '代引対象 かつ 引換券収集区分=1:収集 の場合
                            'かつ 輸送項目２つ目の場合金額にゼロをセットする

                            '代引商品額
                            data.Head.daibiki_shinadai_kingaku = "0"
                            '代引消費税額 
                            data.Head.daibiki_shinashohizei_kingaku = "0"
                            '代引類計額
                            data.Head.daibiki_shinakazei_kingaku = "0"
                            '代引印紙額
                            data.Head.daibiki_shinainshizei_kingaku = "0"
                            '代引送金手数料の額
                            data.Head.daibiki_shinasokin_amn = "0"
                            '代引送金手数料対象額
                            data.Head.daibiki_shinasokin_kingaku = "0"
                        End If

                        '個人情報なしの場合
                        If data.Head.input_kbn.Equals("5") Then
                            ' Each parcel gets a fresh management number from sequence "001"
                            ' padded to 12 digits, so 7 becomes "000000000007". This branch tests
                            ' the possibly remapped data.Head.input_kbn.
                            data.Head.kanri_no = SystemContext.ComMemberID + SystemContext.ComPcID + DBHelper.GetString(Entity.T070Numbering.GetNo("001")).PadLeft(12, "0"c)
                        Else
                            data.Head.kanri_no = SystemContext.ComMemberID + "0000" + DBHelper.GetString(Entity.T070Numbering.GetNo("001")).PadLeft(12, "0"c)
                        End If

                        data.Head.koshin_login_group_id = SystemContext.LoginGroupID
                        data.Head.koshin_login_user_id = SystemContext.LoginUserID

                        ''配送予定日時関連の書き込み
                        data.Head.haisoyoteidd_ymd = argHaisoyoteiddYmd                'ユーザー入力 argHaisoyoteiddYmd
                        data.Head.haisoyoteitime_kbn = argHAISOYOTEITIME_KBN    'ユーザー入力 argHAISOYOTEITIME_KBN

                        ' The new rows are active, while the originals stay marked by
                        ' UpdateDelKbn.
                        data.Head.del_kbn = "0"

                        ' Both stamps are the current date as a long date string in the current
                        ' culture, with no time part.
                        data.Head.toroku_ymd = (Date.Now.ToLongDateString())
                        data.Head.koshin_ymd = (Date.Now.ToLongDateString())

                        Dim dataBody As DataTable
                        dataBody = New DataTable
                        ' The body rows are re-read on every pass using the original number
                        ' l_kanri_no inside the open transaction. Each row is copied with the
                        ' current parcel's new number, so every parcel gets a full copy.
                        dataBody = Entity.DpcPlanTrxBodyEntity.GetT070DpcPlnTrxBDwData(cmn, " and kanri_no = " + SqlHelper.GetSqlCharForString(l_kanri_no), String.Empty)
                        If dataBody.Rows.Count > 0 Then
                            'BODY部を新しい管理№で複写する
                            Dim newDataRow As Entity.DpcPlanTrxBodyEntity.DetailRow
                            For Each bodyRow As DataRow In dataBody.Rows
                                newDataRow = SetBodyData(bodyRow)
                                '管理№を新しい値に置き換える
                                newDataRow.kanri_no = data.Head.kanri_no
                                Dim dac As New Entity.DpcPlanTrxBodyEntity
                                dac.InsertDetailData(cmn, newDataRow)
                            Next
                        Else
                        End If

                        'ヘッダー追加
                        InsertHeadData_1(cmn, data.Head)
                        ' The three insert calls write the header parts that the three reads above
                        ' returned, all from the same data.Head.
                        InsertHeadData_2(cmn, data.Head)
                        InsertHeadData_3(cmn, data.Head)
                    Next

                    ' Commit happens only after every parcel is inserted. Any exception before
                    ' this point leaves nothing written, including the delete marking.
                    cmn.Commit()

                    ret = True

                End If

            Catch ex As Exception
                ' Rollback runs before the message is shown. ret is still False here, because
                ' it is only set to True after Commit.
                cmn.Rollback()
                ' The error is shown to the user instead of being rethrown, so the caller only
                ' sees a False result.
                Windows.Forms.MessageBox.Show(ex.Message, "エラー", System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Error)
            End Try
        End Using
        Return ret
    End Function

End Class
