' Shared helpers that turn code-master, size and signature-setting rows into lookup tables,
' calculate consumption tax, check postal weight limits and join the parts of a date field. The
' Hashtable builders key each entry by the trimmed code_no, or VALUE for the size table, and
' return Nothing rather than an empty table when the source has no rows. CalcluateTax reads the
' class-level state m_dtPodStg, m_TaxRateKbnList and m_TaxRateKbn_Def. GetCodeList3 is the only
' method here that assigns m_TaxRateKbn_Def, so it must run before CalcluateTax for rows that
' carry no rate code. GetSigStgKingakuList builds the amount-band table that GetKingaku and
' GetKingaku_Shinasokin_amn search.
Imports System.Data.SqlClient
Imports Byd.Connection
Imports Byd.Windows.Forms
Imports jp.pelrora.LabelPrintClient.Z01I01V01
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Biz
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Biz.Common
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Common.Def
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Configuration
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Entity
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Entity.common_data_setDataSetTableAdapters
Imports Byd
Imports System.Text
Imports Microsoft.Office.Interop
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Utility
Imports ActiveReports
Imports System.Drawing.Printing

Partial Public Class COM_FILE_CONVERT

    ''' <summary>
    ''' 消費税計算
    ''' </summary>
    ''' <param name="Kingaku">元の金額</param>
    ''' <param name="TaxKingaku">消費税額</param>
    ''' <remarks></remarks>
    Private Shared Sub CalcluateTax(ByVal Kingaku As Decimal, ByRef TaxKingaku As Decimal)
        ' Stays 0 when m_dtPodStg has no rows or the rate lookup yields Nothing, so the caller
        ' then receives a tax of 0.
        Dim ZeiKingaku As Decimal = 0
        Dim drPod As DataRow = Nothing
        ' Only the first staging row is consulted; any later rows do not affect the tax.
        With m_dtPodStg
            If .Rows.Count > 0 Then
                ''消費税を計算する
                drPod = .Rows(0)
                ' Passed unchanged to Utility.Core.In_Tax_Calc, which decides how the tax is
                ' computed from the amount and rate.
                Dim TaxCalcKBN As String = DBHelper.GetString(drPod.Item("tax_calc_kbn"))
                Dim XTaxRateKbn As String = jp.pelrora.LabelPrintClient.Z01I01V01.Utility.Core.ReplaceNullValueAsString(drPod.Item("tax_rate_kbn"), "").Trim
                ' A null or blank tax_rate_kbn falls back to the default code that GetCodeList3
                ' takes from the first row of its sorted result.
                If XTaxRateKbn = "" Then
                    XTaxRateKbn = m_TaxRateKbn_Def
                End If
                ' When the lookup for this code yields Nothing, the calculation is skipped and the
                ' tax stays 0.
                If m_TaxRateKbnList(XTaxRateKbn) IsNot Nothing Then
                    ' The rate is read as a Long, matching how GetCodeList3 stores code_ryaku_nm
                    ' values as Longs.
                    Dim TaxRate As Decimal = jp.pelrora.LabelPrintClient.Z01I01V01.Utility.Core.ReplaceNullValueAsLong(m_TaxRateKbnList(XTaxRateKbn), 0)
                    ZeiKingaku = Utility.Core.In_Tax_Calc(Kingaku, TaxRate, TaxCalcKBN)
                End If
            End If
        End With
        ' The ByRef output is always written, including the 0 cases, so any value the caller
        ' passed in is overwritten.
        TaxKingaku = ZeiKingaku
    End Sub


    ''' <summary>
    ''' 重量制限チェック関数
    ''' </summary>
    ''' <param name="yubinSyubetsu">郵便物種別</param>
    ''' <param name="juryo">重量</param>
    ''' <returns>制限オーバーするかしないか？</returns>
    Private Shared Function IsAvailableJuryo(ByVal yubinSyubetsu As String, _
                                              ByVal juryo As Long, _
                                              ByRef LimitJuryo As Long, _
                                              ByRef TeikeigaiKikakugaiFlg As String, _
                                              ByRef KeikokuFlg As Boolean _
                                              ) As Boolean

        ' Starts as allowed; only the over-limit branches set False, and unknown types stay True.
        Dim ret As Boolean = True
        ' Becomes LimitJuryo. It stays 0 in branches that never set it, e.g. type "1" between 1001
        ' and 3000, or types "3"/"8" while the flag is "0".
        Dim yubinSyubetsuH As Long = 0

        ' Any other type passes with a reported limit of 0.
        Select Case (yubinSyubetsu)
            Case "1"
                ' Type "1" traced: 800 gives True with limit 1000; 2500 gives True, KeikokuFlg
                ' True and limit 0; 3500 gives False with limit 0.
                If juryo < 3001 And juryo > 1000 Then
                    ''1㎏超3㎏以下はOKだが注意
                    KeikokuFlg = True
                ElseIf juryo > 3000 Then
                    ret = False
                Else
                    yubinSyubetsuH = 1000
                End If
            ' Types "2" and "7" always report a limit of 50. For example, 50 passes and 60 returns
            ' False.
            Case "2", "7"
                yubinSyubetsuH = 50
                If juryo > 50 Then
                    yubinSyubetsuH = 50
                    ret = False
                End If
            Case "3", "8"
                ' With flag "0", 1001–4000 passes with a warning, over 4000 fails and the limit
                ' stays 0. Any other flag value reports 4000 as the limit.
                If TeikeigaiKikakugaiFlg = "0" Then
                    If juryo < 4001 And juryo > 1000 Then
                        ''1㎏超4㎏以下はOKだが注意
                        KeikokuFlg = True
                        ' The flag is ByRef, so the caller sees it switched to "1". A later call
                        ' with the same variable then takes the Else branch and gets the plain
                        ' 4000 limit.
                        TeikeigaiKikakugaiFlg = "1"
                    ElseIf juryo > 4000 Then
                        ret = False
                    End If
                Else
                    yubinSyubetsuH = 4000
                    If juryo > 4000 Then
                        ret = False
                    End If
                End If
            ' Type "5" has a hard 1000 limit. For example, 1000 passes and 1001 returns False.
            Case "5"
                yubinSyubetsuH = 1000
                If juryo > 1000 Then
                    ret = False
                End If
            Case Else
                ret = True
        End Select

        ' The limit is written even when the check passes, so callers can show it alongside the
        ' result.
        LimitJuryo = yubinSyubetsuH
        Return ret
    End Function


    ''' <summary>
    ''' パラメータより、コードリストを構成して取得を行う
    ''' </summary>
    ''' <param name="syscode1">syscode1</param>
    ''' <returns>Hashtable コードリスト</returns>
    Public Shared Function GetCodeList(ByVal syscode1 As String) As Hashtable
        ' Remains Nothing when the query returns no table or no rows, so callers must test for
        ' Nothing before using the result.
        Dim ht As Hashtable = Nothing

        ' データセットの生成とデータの取得
        Dim dt As DataTable = jp.pelrora.LabelPrintClient.Z01I01V01.Entity.T070CodMst.GetCodeList(syscode1)

        If Not dt Is Nothing Then

            If dt.Rows.Count > 0 Then

                ' ハッシュテーブルを生成してコード値(Key)とコード表示名(Value)をセットする
                ht = New Hashtable()

                For Each row As DataRow In dt.Rows
                    ' Hashtable.Add throws on a duplicate key. Because keys are trimmed, "01" and
                    ' "01 " collide, and a null code_no becomes the empty-string key.
                    ht.Add(Utility.Core.ReplaceNullValueAsString(row("code_no"), String.Empty).Trim, Utility.Core.ReplaceNullValueAsString(row("code_nm"), String.Empty))
                Next

            End If
        End If

        Return ht

    End Function

    ''' <summary>
    ''' パラメータより、コードリストを構成して取得を行う(有効期間内も有効化する)
    ''' </summary>
    ''' <param name="syscode1">syscode1</param>
    ''' <returns>Hashtable コードリスト</returns>
    Public Shared Function GetCodeList2(ByVal syscode1 As String) As Hashtable
        Dim ht As Hashtable = Nothing

        ' データセットの生成とデータの取得
        Dim dt As DataTable = jp.pelrora.LabelPrintClient.Z01I01V01.Entity.T070CodMst.GetCodeListAll(syscode1)

        If Not dt Is Nothing Then

            If dt.Rows.Count > 0 Then

                ' ハッシュテーブルを生成してコード値(Key)とコード表示名(Value)をセットする
                ht = New Hashtable()

                For Each row As DataRow In dt.Rows
                    ht.Add(Utility.Core.ReplaceNullValueAsString(row("code_no"), String.Empty).Trim, Utility.Core.ReplaceNullValueAsString(row("code_nm"), String.Empty))
                Next

            End If
        End If

        Return ht

    End Function

    ''' <summary>
    ''' パラメータより、コードリストを構成して取得を行う(codeno昇順でソートする)
    ''' </summary>
    ''' <param name="syscode1">syscode1</param>
    ''' <returns>Hashtable コードリスト</returns>
    ''' <remarks></remarks>
    Public Shared Function GetCodeList3(ByVal syscode1 As String) As Hashtable
        Dim ht As Hashtable = Nothing

        ' データセットの生成とデータの取得
        Dim dt As DataTable = jp.pelrora.LabelPrintClient.Z01I01V01.Entity.T070CodMst.GetCodeListSort(syscode1)

        If Not dt Is Nothing Then

            If dt.Rows.Count > 0 Then

                ' ハッシュテーブルを生成してコード値(Key)とコード表示名(Value)をセットする
                ht = New Hashtable()

                For Each row As DataRow In dt.Rows
                    ' Unlike the other lists, each value is the Long form of code_ryaku_nm, with
                    ' null read as 0, rather than a display name.
                    ht.Add(Utility.Core.ReplaceNullValueAsString(row("code_no"), String.Empty).Trim, Utility.Core.ReplaceNullValueAsLong(row("code_ryaku_nm"), 0))
                Next
                ' Side effect: the first sorted code becomes the fallback rate code in
                ' CalcluateTax. It is only assigned when rows exist, so an empty result keeps
                ' whatever default was set before.
                m_TaxRateKbn_Def = Utility.Core.ReplaceNullValueAsString(dt.Rows(0).Item("code_no"), "")
            End If
        End If

        Return ht

    End Function

    ''' <summary>
    ''' パラメータより、寸法コード表を構成して取得を行う
    ''' </summary>
    ''' <param name="rngcod">郵便区分</param>
    ''' <returns>Hashtable コードリスト</returns>
    Public Shared Function GetCodeList_Size(ByVal rngcod As String) As Hashtable
        Dim ht As Hashtable = Nothing

        ' データセットの生成とデータの取得
        Dim dt As DataTable = jp.pelrora.LabelPrintClient.Z01I01V01.T050YpkSiz.FindByPrimaryKey(rngcod)

        If Not dt Is Nothing Then

            If dt.Rows.Count > 0 Then

                ' ハッシュテーブルを生成してコード値(Key)とコード表示名(Value)をセットする
                ht = New Hashtable()

                For Each row As DataRow In dt.Rows
                    ht.Add(Utility.Core.ReplaceNullValueAsString(row("VALUE"), String.Empty).Trim, Utility.Core.ReplaceNullValueAsString(row("TEXT"), String.Empty))
                Next
            End If
        End If

        Return ht

    End Function

    ''' <summary>
    ''' パラメータより、追加サービスコードリストを構成して取得を行う
    ''' </summary>
    ''' <param name="syscode1">syscode1</param>
    ''' <returns>Hashtable コードリスト</returns>
    Public Shared Function GetCodeList_AddService(ByVal syscode1 As String) As Hashtable
        Dim ht As Hashtable = Nothing
        Dim TeigakuYuso As Boolean = False
        Dim AnalogFlg As Boolean

        Dim DrPodTransaction As DataRow
        Dim DtPodF_Out_Code As DataTable
        Dim DtPodF_Out_Kbn As DataTable
        Dim ReturnBl As Boolean

        ' TeigakuYuso becomes True only when this allotment record exists and its tsuiseki_no_kosu
        ' is positive.
        Dim dtTsuisekiWaku As DataTable = T070MemberTuisekiNoWaku.SelectRecord("2", "104")

        If Not dtTsuisekiWaku Is Nothing AndAlso dtTsuisekiWaku.Rows.Count > 0 Then
            If Utility.Core.ReplaceNullValueAsInteger(DBHelper.GetInt(dtTsuisekiWaku.Rows(0)("tsuiseki_no_kosu")), 0) > 0 Then
                TeigakuYuso = True
            End If
        End If

        AnalogFlg = False

        'DaibikiKbn 設定
        Dim strDaibikiKbn As String
        ' A request head is filled with the session's member, PC and user IDs plus fixed codes
        ' only to query GetDaibikiKbnStandard. Of that call's results, only the Boolean return is
        ' used below.
        Dim peddata As New jp.pelrora.LabelPrintClient.Z01I01V01.Entity.T070DpcPlnTrxHer.T070DpcPlnTrxData()
        peddata.Head.com_member_id = SystemContext.ComMemberID
        peddata.Head.com_pc_id = SystemContext.ComPcID
        peddata.Head.login_user_id = SystemContext.LoginUserID
        peddata.Head.yubin_sbt = "9"
        peddata.Head.daibiki_sbt = "0"
        '書留機密
        peddata.Head.kakitome_security_sbt = "0"

        peddata.Head.haitatsushitei_sbt = "6"

        peddata.Head.input_kbn = "4"

        ReturnBl = False
        DrPodTransaction = Nothing
        DtPodF_Out_Kbn = Nothing
        strDaibikiKbn = String.Empty
        ReturnBl = jp.pelrora.LabelPrintClient.Z01I01V01.Biz.BizCommon.GetDaibikiKbnStandard(peddata, DrPodTransaction, DtPodF_Out_Kbn, strDaibikiKbn, BizCommon.GETKIND.標準名称)

        ' AnalogFlg can become True only when GetDaibikiKbnStandard succeeds and the second
        ' allotment record has a positive count.
        If ReturnBl Then
            'アナログ転送用TsuisekiNo枠数取得(105)
            DtPodF_Out_Code = T070MemberTuisekiNoWaku.SelectRecord("2", "105")

            If Not DtPodF_Out_Code Is Nothing AndAlso DtPodF_Out_Code.Rows.Count > 0 Then
                If Utility.Core.ReplaceNullValueAsInteger(DBHelper.GetInt(DtPodF_Out_Code.Rows(0)("tsuiseki_no_kosu")), 0) > 0 Then
                    AnalogFlg = True
                End If
            End If

        End If

        'コードテーブル
        Dim dt As DataTable = jp.pelrora.LabelPrintClient.Z01I01V01.Entity.T070CodMst.GetCodeList(syscode1)

        If Not dt Is Nothing Then

            If dt.Rows.Count > 0 Then
                ' ハッシュテーブルを生成してコード値(Key)とコード表示名(Value)をセットする
                ht = New Hashtable()

                ' Filtering matrix: with neither flag only code "0" is added; with TeigakuYuso
                ' only, also just "0"; with AnalogFlg only, "6", "7" and "8"; with both, "0", "6",
                ' "7" and "8". For example, code "7" with only AnalogFlg fails neither inner test
                ' and is added.
                For Each dr As DataRow In dt.Rows
                    If (TeigakuYuso = False And AnalogFlg = False) Then
                        If Utility.Core.ReplaceNullValueAsString(dr("code_no"), String.Empty).Trim = "0" Then
                            ht.Add(Utility.Core.ReplaceNullValueAsString(dr("code_no"), String.Empty).Trim, Utility.Core.ReplaceNullValueAsString(dr("code_nm"), String.Empty))
                        End If

                    End If
                    ' The four flag combinations are mutually exclusive, so each row is added at
                    ' most once.
                    If (TeigakuYuso = True And AnalogFlg = False) Then
                        If Utility.Core.ReplaceNullValueAsString(dr("code_no"), String.Empty).Trim = "0" Then
                            ht.Add(Utility.Core.ReplaceNullValueAsString(dr("code_no"), String.Empty).Trim, Utility.Core.ReplaceNullValueAsString(dr("code_nm"), String.Empty))
                        End If

                    End If
                    If (TeigakuYuso = False And AnalogFlg = True) Then

                        If Utility.Core.ReplaceNullValueAsString(dr("code_no"), String.Empty).Trim <> "6" Then
                            If Utility.Core.ReplaceNullValueAsString(dr("code_no"), String.Empty).Trim <> "7" And Utility.Core.ReplaceNullValueAsString(dr("code_no"), String.Empty).Trim <> "8" Then
                                Continue For
                            End If
                        End If
                        ht.Add(Utility.Core.ReplaceNullValueAsString(dr("code_no"), String.Empty).Trim, Utility.Core.ReplaceNullValueAsString(dr("code_nm"), String.Empty))
                    End If
                    If (TeigakuYuso = True And AnalogFlg = True) Then

                        If Utility.Core.ReplaceNullValueAsString(dr("code_no"), String.Empty).Trim <> "0" Then
                            If Utility.Core.ReplaceNullValueAsString(dr("code_no"), String.Empty).Trim <> "6" And Utility.Core.ReplaceNullValueAsString(dr("code_no"), String.Empty).Trim <> "7" And Utility.Core.ReplaceNullValueAsString(dr("code_no"), String.Empty).Trim <> "8" Then
                                Continue For
                            End If
                        End If
                        ht.Add(Utility.Core.ReplaceNullValueAsString(dr("code_no"), String.Empty).Trim, Utility.Core.ReplaceNullValueAsString(dr("code_nm"), String.Empty))
                    End If

                Next

            End If
        End If
        ' Can be an empty Hashtable rather than Nothing when rows exist but none pass the filter.
        Return ht

    End Function

    ''' <summary>
    ''' パラメータより、署名リストを構成して取得を行う
    ''' </summary>
    ''' <param name="syscode">syscode</param>
    ''' <returns>Hashtable 署名リスト</returns>
    Public Shared Function GetSigStgList(ByVal syscode As String) As Hashtable
        Dim ht As Hashtable = Nothing

        ' データセットの生成とデータの取得
        Dim dt As DataTable = jp.pelrora.LabelPrintClient.Z01I01V01.Entity.T070SigStgMst.GetCodeList(syscode)

        If Not dt Is Nothing Then

            If dt.Rows.Count > 0 Then

                ' Syscodes "13" and "14" fall through with no action, so Nothing is returned for
                ' them even when rows exist.
                Select Case syscode
                    Case "13", "14"
                    Case Else

                        ' ハッシュテーブルを生成してコード値(Key)とコード表示名(Value)をセットする
                        ht = New Hashtable()

                        For Each row As DataRow In dt.Rows
                            Dim sLine As String = String.Empty
                            ' Each value starts with a comma. Fields A to J give
                            ' ",A,B,C,D,E,F,G,H,I,J", so splitting on commas yields an empty first
                            ' element followed by ten fields, and nulls leave empty fields.
                            sLine = sLine + "," + Utility.Core.ReplaceNullValueAsString(row("CONSTANT01"), String.Empty)
                            sLine = sLine + "," + Utility.Core.ReplaceNullValueAsString(row("CONSTANT02"), String.Empty)
                            sLine = sLine + "," + Utility.Core.ReplaceNullValueAsString(row("CONSTANT03"), String.Empty)
                            sLine = sLine + "," + Utility.Core.ReplaceNullValueAsString(row("CONSTANT04"), String.Empty)
                            sLine = sLine + "," + Utility.Core.ReplaceNullValueAsString(row("CONSTANT05"), String.Empty)
                            sLine = sLine + "," + Utility.Core.ReplaceNullValueAsString(row("CONSTANT06"), String.Empty)
                            sLine = sLine + "," + Utility.Core.ReplaceNullValueAsString(row("CONSTANT07"), String.Empty)
                            sLine = sLine + "," + Utility.Core.ReplaceNullValueAsString(row("CONSTANT08"), String.Empty)
                            sLine = sLine + "," + Utility.Core.ReplaceNullValueAsString(row("CONSTANT09"), String.Empty)
                            sLine = sLine + "," + Utility.Core.ReplaceNullValueAsString(row("CONSTANT10"), String.Empty)
                            ht.Add(Utility.Core.ReplaceNullValueAsString(row("code_no"), String.Empty).Trim, sLine)
                        Next
                End Select

            End If
        End If

        Return ht

    End Function


    ''' <summary>
    ''' パラメータより、署名リストの上下限金額をデータテーブルで取得する
    ''' </summary>
    ''' <param name="syscode"></param>
    ''' <returns>DataTable 上下限金額リスト</returns>
    ''' <remarks></remarks>
    Public Shared Function GetSigStgKingakuList(ByVal syscode As String) As DataTable
        ' Nothing when there are no source rows. A table with its columns but no rows is returned
        ' when no row falls inside the date window.
        Dim dtReturn As DataTable = Nothing
        Dim dtSel As DataTable

        dtSel = T070SigStgMst.GetCodeList(syscode)

        If Not dtSel Is Nothing Then

            If dtSel.Rows.Count > 0 Then
                dtReturn = New DataTable
                dtReturn.Columns.Add("OutKingaku", GetType(Decimal))
                dtReturn.Columns.Add("KingakuFrom", GetType(Decimal))
                dtReturn.Columns.Add("KingakuTo", GetType(Decimal))
                ' The SokinKbn column exists only for syscode "14". GetKingaku_Shinasokin_amn
                ' filters on it, so it needs a table built with "14".
                If syscode = "14" Then
                    dtReturn.Columns.Add("SokinKbn", GetType(String))
                End If

                ' Keeps rows where CONSTANT09 ≤ today's yyyyMMdd number ≤ CONSTANT10, with both
                ' ends inclusive. Both columns go through an Int32 conversion inside Select, so a
                ' non-numeric value there makes Select throw.
                Dim XDr() As DataRow = dtSel.Select("convert(CONSTANT09,'System.Int32') <= " & SqlHelper.GetNowDate().ToString("yyyyMMdd") _
                                                    & " and convert(CONSTANT10,'System.Int32') >= " & SqlHelper.GetNowDate().ToString("yyyyMMdd"))


                For Each drSel As DataRow In XDr
                    Dim dr As DataRow = dtReturn.NewRow()
                    ' Amounts are read as Longs, with null becoming 0, and stored in the Decimal
                    ' columns.
                    dr.Item("OutKingaku") = Utility.Core.ReplaceNullValueAsLong(drSel.Item("CONSTANT01"), 0)
                    dr.Item("KingakuFrom") = Utility.Core.ReplaceNullValueAsLong(drSel.Item("CONSTANT02"), 0)
                    dr.Item("KingakuTo") = Utility.Core.ReplaceNullValueAsLong(drSel.Item("CONSTANT03"), 0)
                    If syscode = "14" Then
                        dr.Item("SokinKbn") = Utility.Core.ReplaceNullValueAsString(drSel.Item("CONSTANT04"), String.Empty)
                    End If

                    dtReturn.Rows.Add(dr)
                Next

            End If

        End If

        Return dtReturn
    End Function


    ''' <summary>
    ''' パラメータ金額により、区分金額を返却する
    ''' </summary>
    ''' <returns>返却金額</returns>
    ''' <remarks></remarks>
    Public Shared Function GetKingaku(ByVal dt As DataTable, ByVal IKingaku As Decimal) As Decimal
        Dim OKingaku As Decimal = 0

        ' Bands are inclusive at both ends and the first matching row wins. With bands 1–100→84
        ' and 101–200→94, an amount of 100 gives 84, 150 gives 94 and 250 gives 0.
        Dim XDr() As DataRow = dt.Select("KingakuFrom <= " & IKingaku.ToString() & " and KingakuTo >= " & IKingaku.ToString())

        For Each dr As DataRow In XDr
            OKingaku = Utility.Core.ReplaceNullValueAsLong(dr.Item("OutKingaku"), 0)
            Exit For
        Next

        Return OKingaku
    End Function

    ''' <summary>
    ''' パラメータ金額により、信書料金区分を返却する
    ''' </summary>
    ''' <returns>返却金額</returns>
    ''' <remarks></remarks>
    Public Shared Function GetKingaku_Shinasokin_amn(ByVal dt As DataTable, ByVal IKingaku As Decimal, ByVal argsokin_kbn As String) As Decimal
        Dim OKingaku As Decimal = 0
        ' Adds an exact SokinKbn match. The argument is trimmed and any single quotes are doubled,
        ' so it is read as one string literal in the filter.
        Dim XDr() As DataRow = dt.Select("KingakuFrom <= " & IKingaku.ToString() & " and KingakuTo >= " & IKingaku.ToString() & " and SokinKbn = '" & argsokin_kbn.Trim().Replace("'", "''") & "'")
        For Each dr As DataRow In XDr
            OKingaku = Utility.Core.ReplaceNullValueAsLong(dr.Item("OutKingaku"), 0)
            Exit For
        Next

        Return OKingaku
    End Function

    ''' <summary>
    ''' 入力データをDBにセットできるデータに変換します。
    ''' </summary>
    ''' <param name="sumBuf"></param>
    ''' <param name="FieldBuf"></param>
    ''' <param name="isDate"></param>
    ''' <returns>変換済みのパラメータ</returns>
    ''' <remarks></remarks>
    Private Shared Function SetFieldData(ByVal sumBuf As String, ByVal FieldBuf As String, ByVal isDate As Boolean, _
                                ByVal index As Integer, ByVal indexMax As Integer) As String

        '日付項目名に"DATE"が含まれる場合
        If isDate = False Then
            ' Non-date fields are returned unchanged, and so are the cases tested below.
            Return FieldBuf
        Else
            ' A date made of a single part, or an empty part, needs no joining text.
            If indexMax = 1 Or FieldBuf.Equals(String.Empty) Then
                Return FieldBuf
            Else
                ' sumBuf is the text built so far, so the first non-empty part is returned as is.
                If sumBuf.Equals(String.Empty) Then
                    Return FieldBuf
                Else
                    '付与文字設定
                    If sumBuf.IndexOf("日") > 0 Then
                        Return FieldBuf
                    ElseIf sumBuf.IndexOf("月") > 0 Then
                        If FieldBuf.IndexOf("日") > 0 Then
                            Return FieldBuf
                        Else
                            Return FieldBuf + "日"
                        End If
                    ElseIf sumBuf.IndexOf("年") > 0 Then
                        If FieldBuf.IndexOf("月") > 0 Then
                            Return FieldBuf
                        Else
                            Return FieldBuf + "月"
                        End If
                    Else
                        ' When sumBuf has no marker but the part carries 月 after its first
                        ' character, 年 is placed in front: sumBuf "12" with FieldBuf "3月" gives
                        ' "年3月".
                        If FieldBuf.IndexOf("月") > 0 Then
                            Return "年" + FieldBuf
                        Else
                            Dim seps As String() = New String() {"-", ".", "/", "／"}
                            Dim sep As String = String.Empty

                            'セパレータ抽出
                            Dim i As Integer
                            ' The first separator found in either string wins, checked in the
                            ' order "-", ".", "/" and then the full-width slash.
                            For i = 0 To seps.Length - 1
                                If sumBuf.IndexOf(seps(i)) > 0 Or FieldBuf.IndexOf(seps(i)) > 0 Then
                                    sep = seps(i)
                                    Exit For
                                End If
                            Next

                            Dim workBuf As String
                            workBuf = FieldBuf

                            ' Zero-padding happens only when no separator is found. For example,
                            ' sumBuf "12" with FieldBuf "3" gives "03".
                            If sep.Equals(String.Empty) Then
                                If workBuf.Length = 1 Then
                                    workBuf = workBuf.PadLeft(2, CChar("0"))
                                End If
                            End If

                            '付与文字設定
                            If index > 0 Then
                                Return (sep + workBuf)
                            Else
                                Return workBuf
                            End If
                        End If


                    End If
                End If
            End If
        End If
    End Function

End Class
