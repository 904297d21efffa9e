' Supplies printing with the drop-down print items and the postal fare, and avoids repeat lookups
' by remembering earlier inputs in shared class-level fields. SelectPrintNoDropDownItems holds a
' one-entry cache: m_PrintDataParam stores the head values of the last query and m_PrintData its
' result table. InitPrintDataParam sets that key to known non-null values, and
' SelectPrintNoDropDownItems needs it set, because it calls Equals on every stored field.
' CalculateYubinUnchin builds a fare parameter from three header rows and keeps every result in
' the m_hUnchinParamYubin Hashtable, keyed by the string that YubinUnchinParameterToString joins.
Option Strict Off
Option Explicit On

Imports ActiveReports6
Imports jp.pelrora.LabelPrintClient.Z01I01V01
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Utility
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Configuration

Partial Public Class COM_FILE_CONVERT

#Region "システム共通コード定数テーブル"

#End Region

    ''' <summary>
    ''' Compares the 26 head fields of argData with the key stored from the previous query, and
    ''' queries the print items again only when at least one differs; otherwise it returns the table
    ''' already held.
    ''' </summary>
    Private Shared Function SelectPrintNoDropDownItems(ByVal argData As Entity.T070DpcPlnTrxHer.T070DpcPlnTrxData) As DataTable

        ' Starts False and is only ever set to True, so a single mismatch anywhere among the
        ' checks forces the reread, whatever the other fields hold.
        Dim isRereadFlg As Boolean = False

        ' Null head values are turned into empty strings before comparing, so a null field matches
        ' a stored empty string. String.Equals compares ordinally and is case-sensitive, so "a"
        ' and "A" count as a change.
        If Not m_PrintDataParam.com_member_id.Equals(Utility.Core.ReplaceNullValueAsString(argData.Head.com_member_id, String.Empty)) Then
            isRereadFlg = True
        End If

        If Not m_PrintDataParam.com_pc_id.Equals(Utility.Core.ReplaceNullValueAsString(argData.Head.com_pc_id, String.Empty)) Then
            isRereadFlg = True
        End If

        If Not m_PrintDataParam.login_user_id.Equals(Utility.Core.ReplaceNullValueAsString(argData.Head.login_user_id, String.Empty)) Then
            isRereadFlg = True
        End If

        If Not m_PrintDataParam.yubin_sbt.Equals(Utility.Core.ReplaceNullValueAsString(argData.Head.yubin_sbt, String.Empty)) Then
            isRereadFlg = True
        End If

        If Not m_PrintDataParam.horei_sbt.Equals(Utility.Core.ReplaceNullValueAsString(argData.Head.horei_sbt, String.Empty)) Then
            isRereadFlg = True
        End If

        If Not m_PrintDataParam.motochaku_sbt.Equals(Utility.Core.ReplaceNullValueAsString(argData.Head.motochaku_sbt, String.Empty)) Then
            isRereadFlg = True
        End If

        If Not m_PrintDataParam.daibiki_sbt.Equals(Utility.Core.ReplaceNullValueAsString(argData.Head.daibiki_sbt, String.Empty)) Then
            isRereadFlg = True
        End If

        If Not m_PrintDataParam.kakitome_security_sbt.Equals(Utility.Core.ReplaceNullValueAsString(argData.Head.kakitome_security_sbt, String.Empty)) Then
            isRereadFlg = True
        End If

        If Not m_PrintDataParam.haitatsu_zon_shiteiyubin_sbt.Equals(Utility.Core.ReplaceNullValueAsString(argData.Head.haitatsu_zon_shiteiyubin_sbt, String.Empty)) Then
            isRereadFlg = True
        End If

        If Not m_PrintDataParam.print_no.Equals(Utility.Core.ReplaceNullValueAsString(argData.Head.print_no, String.Empty)) Then
            isRereadFlg = True
        End If

        If Not m_PrintDataParam.goirai_todokehagaki_kbn.Equals(Utility.Core.ReplaceNullValueAsString(argData.Head.goirai_todokehagaki_kbn, String.Empty)) Then
            isRereadFlg = True
        End If

        If Not m_PrintDataParam.lin_shop_nm.Equals(Utility.Core.ReplaceNullValueAsString(argData.Head.lin_shop_nm, String.Empty)) Then
            isRereadFlg = True
        End If

        If Not m_PrintDataParam.syuka_kokyaku_zip.Equals(Utility.Core.ReplaceNullValueAsString(argData.Head.syuka_kokyaku_zip, String.Empty)) Then
            isRereadFlg = True
        End If

        If Not m_PrintDataParam.over_25kg_kbn.Equals(Utility.Core.ReplaceNullValueAsString(argData.Head.over_25kg_kbn, String.Empty)) Then
            isRereadFlg = True
        End If

        If Not m_PrintDataParam.haitatsushitei_sbt.Equals(Utility.Core.ReplaceNullValueAsString(argData.Head.haitatsushitei_sbt, String.Empty)) Then
            isRereadFlg = True
        End If

        If Not m_PrintDataParam.haitatsushitei_yobi_sbt.Equals(Utility.Core.ReplaceNullValueAsString(argData.Head.haitatsushitei_yobi_sbt, String.Empty)) Then
            isRereadFlg = True
        End If

        If Not m_PrintDataParam.kukoriyo_kbn.Equals(Utility.Core.ReplaceNullValueAsString(argData.Head.kukoriyo_kbn, String.Empty)) Then
            isRereadFlg = True
        End If

        If Not m_PrintDataParam.leisure_kbn.Equals(Utility.Core.ReplaceNullValueAsString(argData.Head.leisure_kbn, String.Empty)) Then
            isRereadFlg = True
        End If

        If Not m_PrintDataParam.fukurosyuka_ymd.Equals(Utility.Core.ReplaceNullValueAsString(argData.Head.fukurosyuka_ymd, String.Empty)) Then
            isRereadFlg = True
        End If

        If Not m_PrintDataParam.saki_com_member_id.Equals(Utility.Core.ReplaceNullValueAsString(argData.Head.saki_com_member_id, String.Empty)) Then
            isRereadFlg = True
        End If

        If Not m_PrintDataParam.saki_com_pc_id.Equals(Utility.Core.ReplaceNullValueAsString(argData.Head.saki_com_pc_id, String.Empty)) Then
            isRereadFlg = True
        End If

        If Not m_PrintDataParam.saki_login_user_id.Equals(Utility.Core.ReplaceNullValueAsString(argData.Head.saki_login_user_id, String.Empty)) Then
            isRereadFlg = True
        End If

        If Not m_PrintDataParam.jigyoshoshishobako_kbn.Equals(Utility.Core.ReplaceNullValueAsString(argData.Head.jigyoshoshishobako_kbn, String.Empty)) Then
            isRereadFlg = True
        End If

        If Not m_PrintDataParam.input_kbn.Equals(Utility.Core.ReplaceNullValueAsString(argData.Head.input_kbn, String.Empty)) Then
            isRereadFlg = True
        End If

        If Not m_PrintDataParam.yumail_spsiyo_kbn.Equals(Utility.Core.ReplaceNullValueAsString(argData.Head.yumail_spsiyo_kbn, String.Empty)) Then
            isRereadFlg = True
        End If

        If Not m_PrintDataParam.cvs_hanbetsu_cd.Equals(Utility.Core.ReplaceNullValueAsString(argData.Head.cvs_hanbetsu_cd, String.Empty)) Then
            isRereadFlg = True
        End If


        ' When nothing changed, no query runs and the same DataTable reference as last time is
        ' returned, so callers share one instance.
        If isRereadFlg = True Then
            '送り状等印字項目を取得
            m_PrintData = Entity.T070PrtLblCnfMst.SelectPrintNoDropDownItems(argData)

            '前回取得パラメータ保持
            m_PrintDataParam.com_member_id = Utility.Core.ReplaceNullValueAsString(argData.Head.com_member_id, String.Empty)
            ' The key is saved only after the query returns. If the query throws, the old key
            ' stays in place, so the next call with the same head compares as changed and queries
            ' again.
            m_PrintDataParam.com_pc_id = Utility.Core.ReplaceNullValueAsString(argData.Head.com_pc_id, String.Empty)
            m_PrintDataParam.login_user_id = Utility.Core.ReplaceNullValueAsString(argData.Head.login_user_id, String.Empty)
            m_PrintDataParam.yubin_sbt = Utility.Core.ReplaceNullValueAsString(argData.Head.yubin_sbt, String.Empty)
            m_PrintDataParam.horei_sbt = Utility.Core.ReplaceNullValueAsString(argData.Head.horei_sbt, String.Empty)
            m_PrintDataParam.motochaku_sbt = Utility.Core.ReplaceNullValueAsString(argData.Head.motochaku_sbt, String.Empty)
            m_PrintDataParam.daibiki_sbt = Utility.Core.ReplaceNullValueAsString(argData.Head.daibiki_sbt, String.Empty)
            m_PrintDataParam.kakitome_security_sbt = Utility.Core.ReplaceNullValueAsString(argData.Head.kakitome_security_sbt, String.Empty)
            m_PrintDataParam.haitatsu_zon_shiteiyubin_sbt = Utility.Core.ReplaceNullValueAsString(argData.Head.haitatsu_zon_shiteiyubin_sbt, String.Empty)
            m_PrintDataParam.print_no = Utility.Core.ReplaceNullValueAsString(argData.Head.print_no, String.Empty)
            m_PrintDataParam.goirai_todokehagaki_kbn = Utility.Core.ReplaceNullValueAsString(argData.Head.goirai_todokehagaki_kbn, String.Empty)
            m_PrintDataParam.lin_shop_nm = Utility.Core.ReplaceNullValueAsString(argData.Head.lin_shop_nm, String.Empty)
            m_PrintDataParam.syuka_kokyaku_zip = Utility.Core.ReplaceNullValueAsString(argData.Head.syuka_kokyaku_zip, String.Empty)
            m_PrintDataParam.over_25kg_kbn = Utility.Core.ReplaceNullValueAsString(argData.Head.over_25kg_kbn, String.Empty)
            m_PrintDataParam.haitatsushitei_sbt = Utility.Core.ReplaceNullValueAsString(argData.Head.haitatsushitei_sbt, String.Empty)
            m_PrintDataParam.haitatsushitei_yobi_sbt = Utility.Core.ReplaceNullValueAsString(argData.Head.haitatsushitei_yobi_sbt, String.Empty)
            m_PrintDataParam.kukoriyo_kbn = Utility.Core.ReplaceNullValueAsString(argData.Head.kukoriyo_kbn, String.Empty)
            m_PrintDataParam.leisure_kbn = Utility.Core.ReplaceNullValueAsString(argData.Head.leisure_kbn, String.Empty)
            m_PrintDataParam.fukurosyuka_ymd = Utility.Core.ReplaceNullValueAsString(argData.Head.fukurosyuka_ymd, String.Empty)
            m_PrintDataParam.saki_com_member_id = Utility.Core.ReplaceNullValueAsString(argData.Head.saki_com_member_id, String.Empty)
            m_PrintDataParam.saki_com_pc_id = Utility.Core.ReplaceNullValueAsString(argData.Head.saki_com_pc_id, String.Empty)
            m_PrintDataParam.saki_login_user_id = Utility.Core.ReplaceNullValueAsString(argData.Head.saki_login_user_id, String.Empty)
            m_PrintDataParam.jigyoshoshishobako_kbn = Utility.Core.ReplaceNullValueAsString(argData.Head.jigyoshoshishobako_kbn, String.Empty)
            m_PrintDataParam.input_kbn = Utility.Core.ReplaceNullValueAsString(argData.Head.input_kbn, String.Empty)
            m_PrintDataParam.yumail_spsiyo_kbn = Utility.Core.ReplaceNullValueAsString(argData.Head.yumail_spsiyo_kbn, String.Empty)
            m_PrintDataParam.cvs_hanbetsu_cd = Utility.Core.ReplaceNullValueAsString(argData.Head.cvs_hanbetsu_cd, String.Empty)

        End If

        ' This is the freshly queried table when the key changed, and the cached one otherwise.
        Return m_PrintData

    End Function

    ''' <summary>
    ''' 印字データパラメータ初期化
    ''' </summary>
    ''' <remarks></remarks>
    Private Shared Sub InitPrintDataParam()
        ' Replaces the whole key object, so the next SelectPrintNoDropDownItems call compares
        ' against these reset values rather than any earlier query's values.
        m_PrintDataParam = New Entity.T070DpcPlnTrxHer.HeadRow
        ' Every field is set to a non-null value here, so the Equals calls in
        ' SelectPrintNoDropDownItems have an instance to call on.
        m_PrintDataParam.com_member_id = String.Empty
        m_PrintDataParam.com_pc_id = String.Empty
        m_PrintDataParam.login_user_id = String.Empty
        ' Normalized head values are never null, so "*" differs from every head yubin_sbt except a
        ' literal "*". A first call after reset therefore rereads unless the head holds exactly
        ' that value.
        m_PrintDataParam.yubin_sbt = "*"
        m_PrintDataParam.horei_sbt = String.Empty
        m_PrintDataParam.motochaku_sbt = String.Empty
        m_PrintDataParam.daibiki_sbt = String.Empty
        m_PrintDataParam.kakitome_security_sbt = String.Empty
        m_PrintDataParam.haitatsu_zon_shiteiyubin_sbt = String.Empty
        m_PrintDataParam.print_no = String.Empty
        m_PrintDataParam.goirai_todokehagaki_kbn = String.Empty
        m_PrintDataParam.lin_shop_nm = String.Empty
        m_PrintDataParam.syuka_kokyaku_zip = String.Empty
        m_PrintDataParam.over_25kg_kbn = String.Empty
        m_PrintDataParam.haitatsushitei_sbt = String.Empty
        m_PrintDataParam.haitatsushitei_yobi_sbt = String.Empty
        m_PrintDataParam.kukoriyo_kbn = String.Empty
        m_PrintDataParam.leisure_kbn = String.Empty
        m_PrintDataParam.fukurosyuka_ymd = String.Empty
        m_PrintDataParam.saki_com_member_id = String.Empty
        m_PrintDataParam.saki_com_pc_id = String.Empty
        m_PrintDataParam.saki_login_user_id = String.Empty
        m_PrintDataParam.jigyoshoshishobako_kbn = String.Empty
        m_PrintDataParam.input_kbn = String.Empty
        m_PrintDataParam.yumail_spsiyo_kbn = String.Empty
        m_PrintDataParam.cvs_hanbetsu_cd = String.Empty
    End Sub

    ''' <summary>
    ''' 郵便 運賃料金計算
    ''' </summary>
    ''' <param name="h1">送状ヘッダ1</param>
    ''' <param name="h2">送状ヘッダ2</param>
    ''' <param name="h3">送状ヘッダ3</param>
    ''' <returns>運賃情報</returns>
    ''' <remarks></remarks>
    Private Shared Function CalculateYubinUnchin(ByVal h1 As DataRow, ByVal h2 As DataRow, ByVal h3 As DataRow) As Utility.YubinUnchinResult


        ' A fresh parameter object is built on every call. Reuse happens only through the string
        ' key, not through the object.
        Dim paramYubin As YubinUnchinParameter
        Dim resultKyufuYubin As Utility.YubinUnchinResult = Nothing

        ' The fare cache is created lazily on the first call and kept for later calls. Nothing in
        ' this method removes entries from it.
        If m_hUnchinParamYubin Is Nothing Then
            m_hUnchinParamYubin = New Hashtable
        End If

        paramYubin = New YubinUnchinParameter
        ' Each string taken from a header row is null-replaced and then trimmed, so "  1 " and "1"
        ' give the same parameter and the same cache key.
        paramYubin.hassou_ymd = Utility.Core.ReplaceNullValueAsString(h1("haisoyoteidd_ymd"), String.Empty).Trim
        ' The company, PC and user come from SystemContext rather than from the header rows.
        paramYubin.com_member_id = SystemContext.ComMemberID
        paramYubin.com_pc_id = SystemContext.ComPcID
        ' A blank or whitespace-only login group becomes 30 "Z" characters, so an empty group
        ' still gives a fixed, non-empty value in the fare parameter and the key. A non-blank
        ' group is passed untrimmed.
        If String.IsNullOrEmpty(SystemContext.LoginGroupID.Trim) Then
            paramYubin.login_group_id = String.Empty.PadRight(30, "Z"c)
        Else
            paramYubin.login_group_id = SystemContext.LoginGroupID
        End If
        paramYubin.login_user_id = SystemContext.LoginUserID
        paramYubin.yubin_sbt = Utility.Core.ReplaceNullValueAsString(h1("yubin_sbt"), String.Empty).Trim
        ' Fixed at "0" for every row, as is haiten_area below, so neither one varies the cache
        ' key.
        paramYubin.yumail_spsiyo_kbn = "0"
        paramYubin.kakitome_security_sbt = Utility.Core.ReplaceNullValueAsString(h1("kakitome_security_sbt"), String.Empty).Trim
        paramYubin.haitatsushitei_sbt = Utility.Core.ReplaceNullValueAsString(h2("haitatsushitei_sbt"), String.Empty).Trim
        paramYubin.daibiki_sbt = Utility.Core.ReplaceNullValueAsString(h1("daibiki_sbt"), String.Empty).Trim
        paramYubin.haiten_area = "0"
        paramYubin.haitatsushitei_yobi_sbt = Utility.Core.ReplaceNullValueAsString(h2("haitatsushitei_yobi_sbt"), String.Empty).Trim
        paramYubin.jigyoshoshishobako_kbn = Utility.Core.ReplaceNullValueAsString(h3("jigyoshoshishobako_kbn"), String.Empty).Trim
        ' Null amounts become 0, so a missing insurance amount and an explicit 0 produce identical
        ' parameters and share a cache entry.
        paramYubin.songaiyosyo_amn = Utility.Core.ReplaceNullValueAsInteger(h2("songaiyosyo_amn"), 0)
        paramYubin.shohin_jyuryo_amn = Utility.Core.ReplaceNullValueAsInteger(h2("shohin_jyuryo_amn"), 0)
        paramYubin.daibiki_shinadai_kingaku = Utility.Core.ReplaceNullValueAsInteger(h3("daibiki_shinadai_kingaku"), 0)
        '郵便のみ
        If Utility.Core.ReplaceNullValueAsString(h1("yubin_sbt"), String.Empty).Trim = "9" Then
            Dim strTempCode As String = ""
            Dim strTempValue As String = Utility.Core.ReplaceNullValueAsString(h2("size_kbn"), String.Empty).Trim
            Dim rows As DataRow()
            strTempCode = ""
            ' The size code is matched against CODE_NO in m_Atsusa. Single quotes are doubled so
            ' that a quote inside the value stays part of the DataTable.Select string literal
            ' instead of ending it.
            rows = m_Atsusa.Select("CODE_NO = '" & strTempValue.Replace("'", "''") & "'")
            ' Only the first matching row is used. With no match, atsusa_sbt stays empty rather
            ' than raising an error.
            If (rows.Length > 0) Then
                strTempCode = Byd.Connection.DBHelper.GetString(rows(0)("CONSTANT01")).Trim
            End If
            paramYubin.atsusa_sbt = strTempCode
        Else
            paramYubin.atsusa_sbt = ""
        End If
        ' A null field_yobi03 defaults to "0" rather than empty, unlike the other string fields.
        paramYubin.teikeigaikikakugai_flg = Utility.Core.ReplaceNullValueAsString(h3("field_yobi03"), "0").Trim
        '郵便運賃を取得する（取得済みの条件はキャッシュから取得）
        If m_hUnchinParamYubin.Item(YubinUnchinParameterToString(paramYubin)) Is Nothing Then
            resultKyufuYubin = UnchinCalculator.CalculateYubinUnchin(paramYubin)
            m_hUnchinParamYubin.Add(YubinUnchinParameterToString(paramYubin), resultKyufuYubin)
        Else
            resultKyufuYubin = CType(m_hUnchinParamYubin.Item(YubinUnchinParameterToString(paramYubin)), YubinUnchinResult)
        End If

        Return resultKyufuYubin

    End Function
    ''' <summary>
    ''' CalculateYubinUnchinに使用しているパラメータをつなぎ文字列化
    ''' </summary>
    '''<remarks></remarks>
    Private Shared Function YubinUnchinParameterToString(ByVal param As YubinUnchinParameter) As String
        ' Each field is appended with a leading "|", so the key always starts with "|" and has 18
        ' segments. For example, insurance 0, weight 150 and cash-on-delivery 0 appear in the key
        ' as "|0|150|0".
        Dim ret As String = String.Empty
        With param
            ' The fields are in a fixed order, so two parameters give the same key exactly when
            ' every field's string form matches. Any field that should change the fare must also
            ' be appended here, or different parameters would share a cached result.
            ret &= "|" & .hassou_ymd                           '発送年月日
            ret &= "|" & .com_member_id                        '会社コード
            ret &= "|" & .com_pc_id                            'PCID
            ret &= "|" & .login_group_id                       'ログイングループID
            ret &= "|" & .login_user_id                        'ログインユーザID
            ret &= "|" & .yubin_sbt                            '郵便種別
            ret &= "|" & .yumail_spsiyo_kbn                    '(郵便)ゆうメール使用区分
            ret &= "|" & .kakitome_security_sbt                '書留・セキュリティ種別
            ret &= "|" & .haitatsushitei_sbt                   '配達指定
            ret &= "|" & .daibiki_sbt                          '代引
            ret &= "|" & .haiten_area                          '配達エリア
            ret &= "|" & .haitatsushitei_yobi_sbt              '配達指定曜日
            ret &= "|" & .jigyoshoshishobako_kbn               '(郵便)事業所私書箱区分
            ret &= "|" & .songaiyosyo_amn.ToString             '2008/08/18追加
            ret &= "|" & .shohin_jyuryo_amn.ToString           '2008/08/19追加
            ret &= "|" & .daibiki_shinadai_kingaku.ToString    '2008/08/19追加
            ret &= "|" & .atsusa_sbt                           '2008/09/10追加
            ret &= "|" & .teikeigaikikakugai_flg               '2008/10/13追加
        End With
        ' The result is compared only as a whole string by the Hashtable in CalculateYubinUnchin.
        Return ret
    End Function

End Class
