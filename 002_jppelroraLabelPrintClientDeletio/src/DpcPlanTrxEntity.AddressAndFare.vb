' Updates waybill header rows and prices their fares, working on the T070DpcPlnTrxHer_2 and _3
' tables for the member and PC held in SystemContext. UpdateIraisaki takes one row of the shop
' link dictionary, copies its fields onto the headers whose kanri_no values were passed in, and
' then resets input_hojo_kbn, with both updates in one transaction. CheckUnchinKahiAll picks one
' of two master-table queries by start mode and returns True only if the query finds a row whose
' validity range is current. UnchinUpdate reads the rows queued in T070WrkTblFwdDat under its
' process id and merges three reads of them by primary_key. It then prices each row with
' CalculateYuPackUnchin or CalculateYubinUnchin and writes either the amounts or zeros back. It
' also returns the row, success and error counts through ByRef arguments and reports progress in
' 10% steps.
Imports Byd.Connection
Imports jp.pelrora.LabelPrintClient.Z01I01V01
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Biz
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Configuration
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Entity
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Utility
Imports System.Text

Partial Public Class DpcPlanTrxEntity
    Inherits DpcPlanTrxHeader

#Region "宛先一括変更起動"
    ''' <summary>
    ''' 宛先一括変更起動
    ''' </summary>
    ''' <param name="argKANRI_NOList">処理対象管理Noリスト</param>
    ''' <param name="arglin_shop_seq">選択されたSEQ</param>
    ''' <remarks>宛先を更新する</remarks>
    Public Shared Sub UpdateIraisaki(ByVal argKANRI_NOList As List(Of String), ByVal arglin_shop_seq As String)

        ' BeginTransaction, Commit and Rollback are all called on this one object, and both
        ' updates are created through it so that they belong to that transaction.
        Dim lclsDA As DataAccess = DataAccess.GetInstance()
        Dim dpque As PreparedQuery
        Dim sbSql As StringBuilder = New StringBuilder
        ' dpque starts as Nothing so that the Finally block can tell whether a query object is
        ' still open.
        dpque = Nothing

        '１回値
        Dim WkKey As String = Entity.DpcPlanTrxHeader.InsWorkTable(argKANRI_NOList)

        ' WkKey links both updates to argKANRI_NOList: each update keeps only header rows for
        ' which WorkTable has a row with WK_KEY = WkKey and CONSTANT01 equal to that row's
        ' kanri_no.
        lclsDA.BeginTransaction()

        Try
            'Main
            Dim clsA271T070MemberBchShpLnkageDic As New Entity.T070MemberBchShpLnkageDic
            ' Loads the whole link dictionary into a DataTable and finds the chosen shop in
            ' memory, not with a separate query.
            Dim dt = clsA271T070MemberBchShpLnkageDic.GetT070MemberBchShpLnkageDicData
            Dim rowary As System.Data.DataRow()
            ' The SEQ is trimmed before matching. If no row matches, both updates are skipped but
            ' Commit still runs, so the call returns without error and changes nothing.
            rowary = dt.Select("lin_shop_seq = '" & arglin_shop_seq.Trim & "'")
            If rowary.Length > 0 Then

                '出荷時に取得した店舗データを取得
                sbSql.AppendLine(" update T070DpcPlnTrxHer_2 set ")
                ' Only the first matching row is used. Each null column becomes an empty string
                ' before GetSqlCharForString quotes it. The saki_* columns feed the
                ' syuka_kokyaku_* targets, and lin_shop_cd feeds syuka_iraisaki_tensho_cd.
                sbSql.AppendLine("  lin_shop_cop_cd          = " & SqlHelper.GetSqlCharForString(Core.ReplaceNullValueAsString(rowary(0).Item("lin_shop_cop_cd"), String.Empty)))
                sbSql.AppendLine(" ,lin_shop_nm              = " & SqlHelper.GetSqlCharForString(Core.ReplaceNullValueAsString(rowary(0).Item("lin_shop_nm"), String.Empty)))
                sbSql.AppendLine(" ,syuka_kokyaku_zip        = " & SqlHelper.GetSqlCharForString(Core.ReplaceNullValueAsString(rowary(0).Item("saki_zip"), String.Empty)))
                sbSql.AppendLine(" ,syuka_kokyaku_adr1       = " & SqlHelper.GetSqlCharForString(Core.ReplaceNullValueAsString(rowary(0).Item("saki_adr1"), String.Empty)))
                sbSql.AppendLine(" ,syuka_kokyaku_adr2       = " & SqlHelper.GetSqlCharForString(Core.ReplaceNullValueAsString(rowary(0).Item("saki_adr2"), String.Empty)))
                sbSql.AppendLine(" ,syuka_kokyaku_adr3       = " & SqlHelper.GetSqlCharForString(Core.ReplaceNullValueAsString(rowary(0).Item("saki_adr3"), String.Empty)))
                sbSql.AppendLine(" ,syuka_kokyaku1_nm        = " & SqlHelper.GetSqlCharForString(Core.ReplaceNullValueAsString(rowary(0).Item("saki_nm1"), String.Empty)))
                sbSql.AppendLine(" ,syuka_kokyaku2_nm        = " & SqlHelper.GetSqlCharForString(Core.ReplaceNullValueAsString(rowary(0).Item("saki_nm2"), String.Empty)))
                sbSql.AppendLine(" ,syuka_keisho_kbn         = " & SqlHelper.GetSqlCharForString(Core.ReplaceNullValueAsString(rowary(0).Item("saki_keisho_kbn"), String.Empty)))
                sbSql.AppendLine(" ,syuka_kokyaku_tel        = " & SqlHelper.GetSqlCharForString(Core.ReplaceNullValueAsString(rowary(0).Item("saki_tel"), String.Empty)))
                sbSql.AppendLine(" ,syuka_iraisaki_tensho_cd = " & SqlHelper.GetSqlCharForString(Core.ReplaceNullValueAsString(rowary(0).Item("lin_shop_cd"), String.Empty)))
                ' The constant true condition lets every real filter that follows begin with AND.
                sbSql.AppendLine(" where 1 = 1")
                ' Limits the update to the current member and PC, even when the work table lists
                ' kanri_no values that also belong to other members.
                sbSql.AppendLine(" AND com_member_id = " & SqlHelper.GetSqlCharForString(SystemContext.ComMemberID))
                sbSql.AppendLine(" AND com_pc_id     = " & SqlHelper.GetSqlCharForString(SystemContext.ComPcID))
                sbSql.AppendLine(" AND EXISTS (")
                sbSql.AppendLine(" SELECT '1'")
                sbSql.AppendLine(" FROM WorkTable ")
                sbSql.AppendLine(" WHERE WK_KEY = " & SqlHelper.GetSqlCharForString(WkKey))
                sbSql.AppendLine(" AND CONSTANT01 = kanri_no )")
                ' The first query is disposed and set to Nothing right after it runs, so the
                ' Finally block does not dispose it a second time.
                dpque = lclsDA.CreatePreparedQuery(sbSql.ToString)
                dpque.ExecuteNoQuery()
                dpque.Dispose()
                dpque = Nothing

                ' A new builder is needed here; if the old one were reused, the second UPDATE
                ' would be appended to the text of the first.
                sbSql = New StringBuilder
                sbSql.AppendLine(" update T070DpcPlnTrxHer_3 set ")
                ' Only rows whose input_hojo_kbn is '1' or '2' become '3'. Rows with any other
                ' value keep it.
                sbSql.AppendLine("  input_hojo_kbn          = '3'")
                sbSql.AppendLine(" where input_hojo_kbn in ('1','2') ")
                sbSql.AppendLine(" AND com_member_id = " & SqlHelper.GetSqlCharForString(SystemContext.ComMemberID))
                sbSql.AppendLine(" AND com_pc_id     = " & SqlHelper.GetSqlCharForString(SystemContext.ComPcID))
                sbSql.AppendLine(" AND EXISTS (")
                sbSql.AppendLine(" SELECT '1'")
                sbSql.AppendLine(" FROM WorkTable ")
                sbSql.AppendLine(" WHERE WK_KEY = " & SqlHelper.GetSqlCharForString(WkKey))
                sbSql.AppendLine(" AND CONSTANT01 = kanri_no )")
                dpque = lclsDA.CreatePreparedQuery(sbSql.ToString)
                ' This second query stays open until the Finally block disposes it, which happens
                ' after Commit or Rollback.
                dpque.ExecuteNoQuery()

            End If
            ' Commit also runs when no dictionary row matched and nothing was executed.
            lclsDA.Commit()
        Catch ex As Exception
            ' Rollback undoes both updates together. The exception is then logged and rethrown, so
            ' the caller sees the failure.
            lclsDA.Rollback()
            WriteErrLog.WriteErrLog(ex, False)
            Throw ex
        Finally
            If dpque IsNot Nothing Then dpque.Dispose()
        End Try

    End Sub
#End Region

#Region "運賃可否チェック（選択時）"
    ''' <summary>
    ''' 運賃可否チェック（選択時）
    ''' </summary>
    ''' <returns>True：可、False：不可（エラー）</returns>
    ''' <remarks>運賃計算処理カレント行可否チェック</remarks>
    Public Shared Function CheckUnchinKahiAll(ByVal argStartMode As Integer) As Boolean

        ' Result stays False for any argStartMode other than 0 or 1, because neither query runs in
        ' that case.
        Dim Result As Boolean = False
        Dim dpque As PreparedQuery
        Dim sbSql As StringBuilder = New StringBuilder
        dpque = Nothing

        Select Case argStartMode

            ' Mode 0 joins the link master to the paid-shipping product master on member, PC and
            ' far_mot_cd, and checks only the current member and PC.
            Case 0
                'Main
                sbSql.AppendLine(" select T070MemberLinDic.com_member_id  ")
                sbSql.AppendLine(" from T070MemberLinDic ")
                '有償発送商品管理マスタ
                sbSql.AppendLine(" inner join T070MemberFarPdtDic ")
                sbSql.AppendLine(" on T070MemberLinDic.com_member_id = T070MemberFarPdtDic.com_member_id ")
                sbSql.AppendLine(" and T070MemberLinDic.com_pc_id = T070MemberFarPdtDic.com_pc_id ")
                sbSql.AppendLine(" and T070MemberLinDic.far_mot_cd = T070MemberFarPdtDic.far_mot_cd ")
                sbSql.AppendLine(" where 1=1 ")
                '連携者マスタ
                sbSql.AppendLine(" and T070MemberLinDic.apl_stt_ymd <= " & SqlHelper.ConvertSqlDataToLng())
                sbSql.AppendLine(" and T070MemberLinDic.apl_tmt_ymd >= " & SqlHelper.ConvertSqlDataToLng())
                '有償発送商品管理マスタ
                sbSql.AppendLine(" and T070MemberFarPdtDic.apl_stt_ymd <= " & SqlHelper.ConvertSqlDataToLng())
                sbSql.AppendLine(" and T070MemberFarPdtDic.apl_tmt_ymd >= " & SqlHelper.ConvertSqlDataToLng())
                '共通条件
                sbSql.AppendLine(" and T070MemberLinDic.com_member_id = " & SqlHelper.GetSqlCharForString(SystemContext.ComMemberID))
                sbSql.AppendLine(" and T070MemberLinDic.com_pc_id = " & SqlHelper.GetSqlCharForString(SystemContext.ComPcID))
                ' Besides validity, the product master row must have shinnsei098 set to '1'.
                sbSql.AppendLine(" and T070MemberFarPdtDic.shinnsei098 = '1' ")

                Try
                    Dim dtb As New DataTable
                    dpque = DataAccess.GetInstance.CreatePreparedQuery(sbSql.ToString)
                    ' Only the number of rows matters: one row or more gives True, and the column
                    ' values are never read.
                    dpque.Fill(dtb)

                    If dtb.Rows.Count > 0 Then
                        Result = True
                    End If
                    ' On success the query is disposed here; on failure it is disposed in the
                    ' Catch block before the exception is rethrown.
                    dpque.Dispose()

                Catch ex As Exception
                    If dpque IsNot Nothing Then dpque.Dispose()
                    Throw ex
                End Try

            ' Mode 1 adds the handling-place link master, joined on its syu_* columns against the
            ' link master's member, PC and login_user_id. The parentheses nest the two joins.
            Case 1
                'Main
                sbSql.AppendLine(" select T070MemberLinDic.com_member_id  ")
                sbSql.AppendLine(" from ((T070MemberLinDic ")
                '有償発送商品管理マスタ
                sbSql.AppendLine(" inner join T070MemberFarPdtDic ")
                sbSql.AppendLine(" on (T070MemberLinDic.com_member_id = T070MemberFarPdtDic.com_member_id ")
                sbSql.AppendLine(" and T070MemberLinDic.com_pc_id = T070MemberFarPdtDic.com_pc_id ")
                sbSql.AppendLine(" and T070MemberLinDic.far_mot_cd = T070MemberFarPdtDic.far_mot_cd)) ")
                '発送場所連携者マスタ
                sbSql.AppendLine(" inner join T070MemberHndlngPlcLnkageDic ")
                sbSql.AppendLine(" on (T070MemberLinDic.com_member_id = T070MemberHndlngPlcLnkageDic.syu_com_member_id ")
                sbSql.AppendLine(" and T070MemberLinDic.com_pc_id = T070MemberHndlngPlcLnkageDic.syu_com_pc_id ")
                sbSql.AppendLine(" and T070MemberLinDic.login_user_id = T070MemberHndlngPlcLnkageDic.syu_login_user_id)) ")
                sbSql.AppendLine(" where 1=1 ")
                '連携者マスタ
                sbSql.AppendLine(" and T070MemberLinDic.apl_stt_ymd <= " & SqlHelper.ConvertSqlDataToLng())
                sbSql.AppendLine(" and T070MemberLinDic.apl_tmt_ymd >= " & SqlHelper.ConvertSqlDataToLng())
                '有償発送商品管理マスタ
                sbSql.AppendLine(" and T070MemberFarPdtDic.apl_stt_ymd <= " & SqlHelper.ConvertSqlDataToLng())
                sbSql.AppendLine(" and T070MemberFarPdtDic.apl_tmt_ymd >= " & SqlHelper.ConvertSqlDataToLng())
                '発送場所連携者マスタ
                sbSql.AppendLine(" and T070MemberHndlngPlcLnkageDic.apl_stt_ymd <= " & SqlHelper.ConvertSqlDataToLng())
                sbSql.AppendLine(" and T070MemberHndlngPlcLnkageDic.apl_tmt_ymd >= " & SqlHelper.ConvertSqlDataToLng())
                '共通条件
                sbSql.AppendLine(" and T070MemberHndlngPlcLnkageDic.com_member_id = " & SqlHelper.GetSqlCharForString(SystemContext.ComMemberID))
                sbSql.AppendLine(" and T070MemberHndlngPlcLnkageDic.com_pc_id = " & SqlHelper.GetSqlCharForString(SystemContext.ComPcID))
                sbSql.AppendLine(" and T070MemberHndlngPlcLnkageDic.login_user_id = " & SqlHelper.GetSqlCharForString(SystemContext.LoginUserID))
                sbSql.AppendLine(" and T070MemberFarPdtDic.shinnsei098 = '1' ")

                Try
                    Dim dtb As New DataTable
                    dpque = DataAccess.GetInstance.CreatePreparedQuery(sbSql.ToString)
                    dpque.Fill(dtb)

                    If dtb.Rows.Count > 0 Then
                        Result = True
                    End If
                    dpque.Dispose()

                Catch ex As Exception
                    If dpque IsNot Nothing Then dpque.Dispose()
                    Throw ex
                End Try
        End Select


        ' Result is True only when the selected query returned at least one row.
        Return Result
    End Function

#End Region

#Region "運賃計算処理（選択時）"
    ''' <summary>
    ''' 運賃計算処理（選択時）
    ''' </summary>
    ''' <param name="argWtingForm">進捗表示フォーム</param>
    ''' <param name="argCount">評価件数</param>
    ''' <param name="argSuccess">価格設定成功</param>
    ''' <param name="argError">価格設定エラー</param>
    ''' <remarks>運賃計算処理カレント行レコード取得</remarks>
    Public Shared Sub UnchinUpdate(ByVal argWtingForm As WaitingForm, ByRef argCount As Integer, ByRef argSuccess As Integer, ByRef argError As Integer)

        '変数定義
        Dim sbSql As StringBuilder = New StringBuilder
        ' dtbsyuka collects the merged rows. The other two tables are merged into it and then
        ' discarded.
        Dim dtbsyuka As New System.Data.DataTable

        Dim dtbyudaibu As New System.Data.DataTable
        Dim dtbyuyusyokei As New System.Data.DataTable
        ' sbSql is only a WHERE fragment that begins with AND. The three reads below append it, so
        ' they return only kanri_no values that the caller placed in T070WrkTblFwdDat for this
        ' machine under the process id literal.
        sbSql.AppendLine(" AND T070DpcPlnTrxHer_1.kanri_no IN ( ")
        sbSql.AppendLine("     SELECT value01 FROM T070WrkTblFwdDat ")
        sbSql.AppendLine("     WHERE machine_id = " & SqlHelper.GetSqlCharForString(SystemContext.MachineId))
        sbSql.AppendLine("     AND   process_id = " & SqlHelper.GetSqlCharForString("420107M01P01V01_Unchin"))
        sbSql.AppendLine(" ) ")
        'データ取得
        dtbsyuka = GetT070DpcPlnTrxHerData1(DataAccess.GetInstance, sbSql.ToString, String.Empty)
        dtbyudaibu = GetT070DpcPlnTrxHerData2(DataAccess.GetInstance, sbSql.ToString, String.Empty)
        dtbyuyusyokei = GetT070DpcPlnTrxHerData3(DataAccess.GetInstance, sbSql.ToString, String.Empty)

        '結合
        If dtbsyuka.Rows.Count > 0 Then
            ' Each table is given a primary key before Merge so that rows with equal primary_key
            ' combine into one row and gain the other table's columns, not appended as duplicates.
            ' A key found only in a later table is added as an extra row, and the loop processes
            ' it too.
            dtbsyuka.PrimaryKey = New System.Data.DataColumn() {dtbsyuka.Columns("primary_key")}
            dtbsyuka.AcceptChanges()
            dtbyudaibu.PrimaryKey = New System.Data.DataColumn() {dtbyudaibu.Columns("primary_key")}
            dtbyudaibu.AcceptChanges()
            dtbyuyusyokei.PrimaryKey = New System.Data.DataColumn() {dtbyuyusyokei.Columns("primary_key")}
            dtbyuyusyokei.AcceptChanges()
            dtbsyuka.Merge(dtbyudaibu)
            ' AcceptChanges after each Merge leaves every row Unchanged, so no row state is left
            ' pending for later use.
            dtbsyuka.AcceptChanges()
            dtbsyuka.Merge(dtbyuyusyokei)
            dtbsyuka.AcceptChanges()
        End If


        '評価件数カウント
        argCount = dtbsyuka.Rows.Count
        '成功件数初期化
        argSuccess = 0
        'エラー件数初期化
        argError = 0
        '郵便用パラメータ
        m_hUnchinParamYupack = Nothing
        ' These shared fields are reset on every call: both parameter fields are cleared, and a
        ' new BizCommonEx and three empty Hashtables are created before any row is priced, so
        ' nothing from an earlier run carries over.
        m_hUnchinParamYubin = Nothing
        '郵便BIZクラス
        _commonBiz = New BizCommonEx
        '郵便運賃計算
        m_OfficeData = New Hashtable
        '郵便運賃計算
        m_PrintNoData = New Hashtable
        '郵便運賃計算
        m_JigyoshoShishobakoKbn = New Hashtable
        ' percentBefore starts at -1, which makes the first row always post a progress message.
        Dim iUnchinRecCount As Integer = 0
        Dim percentBefore As Integer = -1

        '2次判定
        For Each row As System.Data.DataRow In dtbsyuka.Rows
            Try
                ' parms holds the row's identifying columns and is passed to every UpdateTable
                ' call for that row. parms2 and parms3 carry the amount columns written under
                ' those keys.
                Dim parms As New System.Collections.Generic.Dictionary(Of String, Object)
                Dim parms2 As New System.Collections.Generic.Dictionary(Of String, Object)
                Dim parms3 As New System.Collections.Generic.Dictionary(Of String, Object)

                parms.Add("com_member_id", Core.ReplaceNullValueAsString(row.Item("com_member_id"), ""))
                parms.Add("com_pc_id", Core.ReplaceNullValueAsString(row.Item("com_pc_id"), ""))
                parms.Add("login_group_id", Core.ReplaceNullValueAsString(row.Item("login_group_id"), ""))
                parms.Add("login_user_id", Core.ReplaceNullValueAsString(row.Item("login_user_id"), ""))
                parms.Add("kanri_no", Core.ReplaceNullValueAsString(row.Item("kanri_no"), ""))
                parms.Add("meisai_no", Core.ReplaceNullValueAsString(row.Item("meisai_no"), ""))
                parms.Add("meisai_eda_no", Core.ReplaceNullValueAsString(row.Item("meisai_eda_no"), ""))

                ' A yubin_sbt of "0" takes the YuPack path, which writes only to _3. Every other
                ' value, including an empty one, takes the postal path.
                Dim yubin_sbt As String = Core.ReplaceNullValueAsString(row.Item("yubin_sbt"), "")

                If yubin_sbt = "0" Then

                    Dim YuPackUnchinResult = CalculateYuPackUnchin(row)

                    ' On failure all twelve amount columns are set to 0, so no earlier amounts
                    ' remain, and the row counts as an error.
                    If YuPackUnchinResult.Result = True Then
                        parms2.Add("unchin_amn", YuPackUnchinResult.Unchin_amn)
                        parms2.Add("fukurounchin_amn", YuPackUnchinResult.fukurounchin_amn)
                        parms2.Add("kihonryokin_amn", YuPackUnchinResult.Kihonryokin_amn)
                        parms2.Add("warimashi_amn", YuPackUnchinResult.Warimashi_amn)
                        parms2.Add("horei_amn", YuPackUnchinResult.horei_amn)
                        parms2.Add("waribiki_amn", YuPackUnchinResult.Waribiki_amn)
                        parms2.Add("yuubinsyokei_amn", YuPackUnchinResult.Yuubinsyokei_amn)
                        parms2.Add("daibiki_hikikae_amn", YuPackUnchinResult.Daibiki_hikikae_amn)
                        parms2.Add("chosei_amn", YuPackUnchinResult.chosei_amn)
                        parms2.Add("sonota_amn", YuPackUnchinResult.Sonota_amn)
                        parms2.Add("unchinshohizei_amn", YuPackUnchinResult.unchinshohizei_amn)
                        parms2.Add("ryosyu_amn", YuPackUnchinResult.Ryosyu_amn)
                        UpdateTable(DataAccess.GetInstance, "T070DpcPlnTrxHer_3", parms2, parms)
                        argSuccess = argSuccess + 1
                    Else
                        parms2.Add("unchin_amn", 0)
                        parms2.Add("fukurounchin_amn", 0)
                        parms2.Add("kihonryokin_amn", 0)
                        parms2.Add("warimashi_amn", 0)
                        parms2.Add("horei_amn", 0)
                        parms2.Add("waribiki_amn", 0)
                        parms2.Add("yuubinsyokei_amn", 0)
                        parms2.Add("daibiki_hikikae_amn", 0)
                        parms2.Add("chosei_amn", 0)
                        parms2.Add("sonota_amn", 0)
                        parms2.Add("unchinshohizei_amn", 0)
                        parms2.Add("ryosyu_amn", 0)
                        UpdateTable(DataAccess.GetInstance, "T070DpcPlnTrxHer_3", parms2, parms)
                        argError = argError + 1
                    End If

                Else

                    ' Commas are removed before the weight is converted to a number, so "1,250" is
                    ' read as 1250.
                    Dim shohin_jyuryo_amn As Long = Core.ReplaceNullValueAsLong(row.Item("shohin_jyuryo_amn").ToString.Replace(",", ""), 0)

                    ' A postal row is priced only if it has a positive weight or yubin_sbt is "9".
                    ' Any other row gets the zero branch below.
                    If shohin_jyuryo_amn > 0 OrElse yubin_sbt = "9" Then

                        Dim YubinUnchinResult = CalculateYubinUnchin(row)

                        If YubinUnchinResult.Result = True Then
                            parms3.Add("daibiki_hikikae_amn", YubinUnchinResult.daibiki_hikikae_amn)
                            parms3.Add("kakitome_amn", YubinUnchinResult.kakitome_amn)
                            parms3.Add("kihonryokin_amn", YubinUnchinResult.kihonryokin_amn)
                            parms3.Add("ryosyu_amn", YubinUnchinResult.ryosyu_amn)
                            parms3.Add("sokutatsushitei_amn", YubinUnchinResult.sokutatsushitei_amn)
                            parms3.Add("sonota_amn", YubinUnchinResult.sonota_amn)
                            parms3.Add("unchin_amn", YubinUnchinResult.unchin_amn)
                            parms3.Add("waribiki_amn", YubinUnchinResult.waribiki_amn)
                            parms3.Add("warimashi_amn", YubinUnchinResult.warimashi_amn)
                            parms3.Add("yuubinsyokei_amn", YubinUnchinResult.yuubinsyokei_amn)
                            ' The threshold weight goes to _2 through parms2 and the fare amounts
                            ' go to _3 through parms3, so every postal row updates both tables.
                            parms2.Add("shikii_jyuryo", YubinUnchinResult.sikichi_jyuryo_amn)
                            UpdateTable(DataAccess.GetInstance, "T070DpcPlnTrxHer_2", parms2, parms)
                            UpdateTable(DataAccess.GetInstance, "T070DpcPlnTrxHer_3", parms3, parms)
                            argSuccess = argSuccess + 1
                        Else
                            parms3.Add("daibiki_hikikae_amn", 0)
                            parms3.Add("kakitome_amn", 0)
                            parms3.Add("kihonryokin_amn", 0)
                            parms3.Add("ryosyu_amn", 0)
                            parms3.Add("sokutatsushitei_amn", 0)
                            parms3.Add("sonota_amn", 0)
                            parms3.Add("unchin_amn", 0)
                            parms3.Add("waribiki_amn", 0)
                            parms3.Add("warimashi_amn", 0)
                            parms3.Add("yuubinsyokei_amn", 0)
                            parms2.Add("shikii_jyuryo", 0)
                            UpdateTable(DataAccess.GetInstance, "T070DpcPlnTrxHer_2", parms2, parms)
                            UpdateTable(DataAccess.GetInstance, "T070DpcPlnTrxHer_3", parms3, parms)
                            argError = argError + 1
                        End If

                    Else
                        ' A row that is not priced is still zeroed in both tables and counted as
                        ' an error, just like a failed calculation.
                        parms3.Add("daibiki_hikikae_amn", 0)
                        parms3.Add("kakitome_amn", 0)
                        parms3.Add("kihonryokin_amn", 0)
                        parms3.Add("ryosyu_amn", 0)
                        parms3.Add("sokutatsushitei_amn", 0)
                        parms3.Add("sonota_amn", 0)
                        parms3.Add("unchin_amn", 0)
                        parms3.Add("waribiki_amn", 0)
                        parms3.Add("warimashi_amn", 0)
                        parms3.Add("yuubinsyokei_amn", 0)
                        parms2.Add("shikii_jyuryo", 0)
                        UpdateTable(DataAccess.GetInstance, "T070DpcPlnTrxHer_2", parms2, parms)
                        UpdateTable(DataAccess.GetInstance, "T070DpcPlnTrxHer_3", parms3, parms)
                        argError = argError + 1
                    End If

                End If

            Catch ex As Exception
                ' Any exception from pricing or updating is logged and counted as an error, and
                ' the loop goes on. No transaction is begun in this method, so writes already made
                ' for that row are not undone here.
                WriteErrLog.WriteErrLog(ex, False)
                argError = argError + 1
            End Try
            ' Failed rows also advance the progress count, so the last row always reaches 100%.
            iUnchinRecCount += 1
            ' Integer division is used: row 3 of 7 gives 300 \ 7 = 42, so the tens step is 4 and
            ' the message shows "40%". The loop runs only when Rows.Count is above zero, so the
            ' division cannot be by zero.
            Dim percent As Integer = (iUnchinRecCount * 100) \ dtbsyuka.Rows.Count

            ' A message is sent only when the tens step changes, so a run posts at most eleven
            ' messages, from 0% to 100%, however many rows it has.
            If percent \ 10 <> percentBefore Then
                percentBefore = percent \ 10
                argWtingForm.SetMessage("運賃計算処理中．．．" & (percentBefore * 10).ToString & "%")
            End If

        Next

    End Sub

#End Region

End Class
