' Post-processes the imported shipment rows in keyTable. UpdateSyuyakuInformation first marks
' every row that shares a tmp_syuyaku_no with an errored row as an error. It then recalculates
' postal charges for the error-free rows in batches, gives each error-free group of two or more
' rows a shared yuso_kosu_syuyaku_no, and finally numbers the labels inside each such group and
' merges their tracking and COD fields. A copy of keyTable carries the assigned numbers from the
' numbering pass into the label pass, and every UpdateTable call is keyed by the SystemContext
' member, PC, group and user IDs plus the row keys. UpdateWarningData resets the import status of
' rows flagged with warnings, but only for m_argData_Ptn "1" or "2", and rolls back m_DataAccess
' if an update throws.
Option Strict Off
Option Explicit On
Imports Microsoft
Imports Byd
Imports Byd.Connection
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Configuration
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Utility
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Cipher

Partial Public Class COM_FILE_CONVERT

#Region "フィールド定義"

#End Region

#Region "Privateメソッド"

    ''' <summary>
    ''' 送り状枚数／集約番号更新
    ''' </summary>
    ''' <remarks></remarks>
    Friend Sub UpdateSyuyakuInformation()
        ' 同一住所を特定
        Dim dtKey = keyTable.Copy()
        ' The copy gains a column for the aggregation number assigned below; keyTable itself never
        ' receives it, and the later lookup by aggregation number reads this copy.
        dtKey.Columns.Add("yuso_kosu_syuyaku_no", GetType(String))
        dtKey.AcceptChanges()

        ' 対象Noの取得
        Dim kosu = From row In dtKey
                   Let no = CInt(row("tmp_syuyaku_no"))
                   Where no > 0
                   Order By no
                   Select no

        ' エラーを含むNoの取得
        Dim q = From row In dtKey
                Let has_error = CBool(row("has_error"))
                Where has_error
                Select row
        ' Error numbers are taken without the above-zero filter, so an errored row numbered 0 puts
        ' 0 into this set and the loop below flags every row numbered 0. Like kosu, this query is
        ' deferred and re-runs over dtKey each time it is enumerated.
        Dim ki = From row In q
                 Let err_no = CInt(row("tmp_syuyaku_no"))
                 Order By err_no
                 Select err_no

        ' エラーデータ更新（同一Noのデータは全て対象）
        Dim q2 = From row In keyTable
                 Let no = CInt(row("tmp_syuyaku_no"))
                 Where ki.Contains(no)
                 Select row
        ' The flag goes onto keyTable, not dtKey, so the copy keeps its original has_error values;
        ' AcceptChanges on each row keeps the change from showing as a pending edit.
        For Each Err_row In q2
            Err_row("has_error") = True
            Err_row.AcceptChanges()
        Next

        ' No単位で処理
        Dim err = kosu.Except(ki).Distinct
        ' Reused later: its kanri_no entry is overwritten per row in the numbering pass, then it
        ' is cleared and refilled with only yuso_kosu_syuyaku_no for the label-count pass.
        Dim whereParams As New Dictionary(Of String, Object)
        '抽出条件
        whereParams.Add("com_member_id", SystemContext.ComMemberID)
        whereParams.Add("com_pc_id", SystemContext.ComPcID)
        whereParams.Add("login_group_id", SystemContext.LoginGroupID)

        ' ログインユーザーID
        whereParams.Add("login_user_id", SystemContext.LoginUserID)

        'キー項目
        whereParams.Add("kanri_no", Nothing)

        Dim yuso_kosu_syuyaku_no As List(Of String) = New List(Of String)

        '送り状附番用件数
        Dim fugo As Integer = 0
        ' Counts groups finished so far; together with total_ope it detects the last row of the
        ' last group, where a partly filled batch must still be flushed.
        Dim row_ope As Integer = 0
        ' err is evaluated here only to count groups; with 3 numbers, total_ope is 3 and the last
        ' group runs while row_ope is 2.
        Dim total_ope As Integer = err.Count
        '更新一度の最大数を超えない値
        Dim kosuMax As Integer = 50
        ' Holds the IN clause being built; it spans group boundaries, so one batch can mix rows
        ' from several consolidation numbers.
        Dim baseStr As String = String.Empty

        For Each i As Integer In err

            ' Rows of one consolidation number, ordered by kanri_no; the query is deferred, so
            ' query.Count and both For Each loops below each re-run it over dtKey.
            Dim query = From row In dtKey
                        Let kanri_no = row("kanri_no").ToString()
                        Let no = CInt(row("tmp_syuyaku_no"))
                        Where no = i
                        Order By kanri_no
                        Select row

            Dim max = query.Count
            Dim cnt As Integer = 0
            For Each q3 In query
                ' While fewer than kosuMax - 1 keys are held, the key is appended and the loop
                ' continues; the key that reaches kosuMax is appended in the Else branch and
                ' forces a flush. With kosuMax 50, keys 1 to 49 accumulate and key 50 flushes, so
                ' each query carries at most 50 kanri_no values.
                If fugo < kosuMax - 1 Then

                    If fugo = 0 Then
                        baseStr = " kanri_no in ("
                    Else
                        baseStr &= ","
                    End If

                    Dim strkey As String = q3("kanri_no").ToString()

                    ' Each key is passed through SqlHelper.GetSqlCharForString before it is
                    ' concatenated into the condition string handed to Find.
                    baseStr &= SqlHelper.GetSqlCharForString(strkey)

                    ' Falls through to the flush only on the last row of the last group; with 3
                    ' groups of 2 rows, that is cnt 1 while row_ope is 2, so the final partial
                    ' batch is still queried.
                    If Not (cnt = max - 1 And row_ope = total_ope - 1) Then
                        fugo = fugo + 1
                        cnt = cnt + 1

                        Continue For
                    End If

                Else
                    ' Reached when 49 keys are already held; the 50th key is added without the
                    ' opening check, and the batch is flushed right after.
                    baseStr &= ","
                    Dim strkey As String = q3("kanri_no").ToString()
                    baseStr &= SqlHelper.GetSqlCharForString(strkey)
                    cnt = cnt + 1

                End If

                ' Closing the list and resetting fugo makes the next row start a fresh " kanri_no
                ' in (" string.
                baseStr &= ")"
                fugo = 0

                'T070送り先情報トラン
                '(送り状枚数)
                Dim dbkey = {"kanri_no", "meisai_no", "meisai_eda_no", "yubin_sbt", "daibiki_sbt",
                           "kakitome_security_sbt", "haisoyoteidd_ymd"}

                Dim whereparam = {"kanri_no", "meisai_no", "meisai_eda_no"}

                Dim dtm0 As DataTable = Nothing

                ' The _1 columns for the batched keys are read first; the weight (_2) and postal
                ' (_3) columns are fetched only when that read returns rows.
                If _entityService.Find("T070DpcPlnTrxHer_1", _
                            dbkey, Nothing, _
                            whereparam, dtm0, baseStr) AndAlso 0 < dtm0.Rows.Count Then

                    '(重量)
                    Dim dhkey = {"kanri_no", "meisai_no", "meisai_eda_no",
                                 "haitatsushitei_sbt", "haitatsushitei_yobi_sbt", "songaiyosyo_amn",
                                 "shohin_jyuryo_amn", "size_kbn"}

                    '(郵便通運)
                    Dim yukey = {"kanri_no", "meisai_no", "meisai_eda_no",
                                 "jigyoshoshishobako_kbn", "daibiki_shinadai_kingaku", "field_yobi03"}

                    Dim dtm1, dtm2 As DataTable
                    dtm1 = Nothing
                    dtm2 = Nothing

                    ' 重量、郵便通運の順番でデータを取得
                    _entityService.Find("T070DpcPlnTrxHer_2", dhkey, Nothing, whereparam, dtm1, baseStr)
                    ' These results are not checked; the loop below indexes dtm1 and dtm2 with the
                    ' same i2 as dtm0, so it relies on all three reads returning the same rows in
                    ' the same order.
                    _entityService.Find("T070DpcPlnTrxHer_3", yukey, Nothing, whereparam, dtm2, baseStr)

                    For i2 As Integer = 0 To dtm0.Rows.Count - 1

                        Dim whereParams1 As New Dictionary(Of String, Object)
                        '抽出条件()
                        whereParams1.Add("com_member_id", SystemContext.ComMemberID)
                        whereParams1.Add("com_pc_id", SystemContext.ComPcID)
                        whereParams1.Add("login_group_id", SystemContext.LoginGroupID)

                        ' ログインユーザーID
                        whereParams1.Add("login_user_id", SystemContext.LoginUserID)

                        'キー項目
                        whereParams1.Add("kanri_no", dtm0.Rows(i2)("kanri_no").ToString())
                        whereParams1.Add("meisai_no", dtm0.Rows(i2)("meisai_no").ToString())
                        whereParams1.Add("meisai_eda_no", dtm0.Rows(i2)("meisai_eda_no").ToString())

                        'キー情報（送り状種別）
                        Dim yubin_sbt As String = Core.ReplaceNullValueAsString(dtm0.Rows(i2)("yubin_sbt"), String.Empty)

                        '送り状種別が"0"の場合は対象外
                        If yubin_sbt = "0" Then
                            ' Rows whose yubin_sbt is "0" get neither charges nor threshold weight
                            ' written.
                            Continue For
                        End If

                        Dim w_part1 As Dictionary(Of String, Object) = New Dictionary(Of String, Object)
                        Dim w_part3 As Dictionary(Of String, Object) = New Dictionary(Of String, Object)
                        Dim shohinjiryo As Long
                        ' Commas are stripped first, so a stored "1,200" is passed on as "1200".
                        shohinjiryo = Core.ReplaceNullValueAsLong(dtm1.Rows(i2)("shohin_jyuryo_amn").ToString().Replace(",", String.Empty), 0)

                        ' Charges are calculated only for a positive weight or yubin_sbt "9"; any
                        ' other row has all ten amounts and the threshold weight written as zero,
                        ' so earlier values do not survive.
                        If shohinjiryo > 0 OrElse yubin_sbt = "9" Then
                            '郵便通運料金計算処理（見積）
                            Dim y1 As YubinUnchinResult = CalculateYubinUnchin(dtm0.Rows(i2), dtm1.Rows(i2), dtm2.Rows(i2))

                            '見積データ
                            w_part3.Add("daibiki_hikikae_amn", y1.daibiki_hikikae_amn)
                            w_part3.Add("kakitome_amn", y1.kakitome_amn)
                            w_part3.Add("kihonryokin_amn", y1.kihonryokin_amn)
                            w_part3.Add("ryosyu_amn", y1.ryosyu_amn)
                            w_part3.Add("sokutatsushitei_amn", y1.sokutatsushitei_amn)
                            w_part3.Add("sonota_amn", y1.sonota_amn)
                            w_part3.Add("unchin_amn", y1.unchin_amn)
                            w_part3.Add("waribiki_amn", y1.waribiki_amn)
                            w_part3.Add("warimashi_amn", y1.warimashi_amn)
                            w_part3.Add("yuubinsyokei_amn", y1.yuubinsyokei_amn)

                            'L1 重量データ

                            w_part1.Add("shikii_jyuryo", y1.sikichi_jyuryo_amn)

                        Else
                            '見積データ
                            w_part3.Add("daibiki_hikikae_amn", 0)
                            w_part3.Add("kakitome_amn", 0)
                            w_part3.Add("kihonryokin_amn", 0)
                            w_part3.Add("ryosyu_amn", 0)
                            w_part3.Add("sokutatsushitei_amn", 0)
                            w_part3.Add("sonota_amn", 0)
                            w_part3.Add("unchin_amn", 0)
                            w_part3.Add("waribiki_amn", 0)
                            w_part3.Add("warimashi_amn", 0)
                            w_part3.Add("yuubinsyokei_amn", 0)

                            'L1 重量データ

                            w_part1.Add("shikii_jyuryo", 0)

                        End If

                        '重量データをUPDATE
                        _entityService.UpdateTable(DataAccess.GetInstance, "T070DpcPlnTrxHer_2", w_part1, whereParams1)
                        ' Both updates use the context IDs plus the kanri_no, meisai_no and
                        ' meisai_eda_no of the dtm0 row.
                        _entityService.UpdateTable(DataAccess.GetInstance, "T070DpcPlnTrxHer_3", w_part3, whereParams1)
                    Next
                End If
            Next
            ' Must run after the row loop, because the flush test above compares row_ope with
            ' total_ope - 1 while the current group is still in progress.
            row_ope = row_ope + 1
            '同一No単位で送り状枚数集約番号の附番を行う
            If query.Count > 1 Then
                '送り状枚数集約番号
                Dim no As Integer = LabelPrintQueries.GetNumberingData(Me.NumberingAccessor, "008")
                ' Only groups with two or more rows get a number from sequence "008". The member
                ' ID is left-aligned in 8 characters and the number zero-padded to 16 digits, so
                ' member "AB" with number 42 gives "AB      0000000000000042"; a member ID longer
                ' than 8 characters is not cut.
                Dim sendkosu_syuyaku_no As String = String.Format("{0,-8}{1:D16}", SystemContext.ComMemberID, no)
                ' Collected for the label-count pass below, in the order the groups were
                ' processed.
                yuso_kosu_syuyaku_no.Add(sendkosu_syuyaku_no)

                ' Each row of the group is stamped both in the database and in dtKey; the later
                ' lookup of daibiki_matome_kbn by aggregation number depends on the dtKey stamp.
                For Each maxrow In query
                    'キー項目
                    Dim kanri_no As String = maxrow("kanri_no").ToString()
                    '抽出条件()
                    whereParams("kanri_no") = kanri_no

                    Dim dbkey1 = {"meisai_no", "meisai_eda_no"}
                    Dim whereparam1 = {"meisai_no", "meisai_eda_no"}

                    Dim dtm0 As DataTable = Nothing

                    ' Reads the _2 detail rows of one kanri_no through whereParams, so every
                    ' stored detail row of that kanri_no receives the shared number.
                    If _entityService.Find("T070DpcPlnTrxHer_2", _
                                dbkey1, whereParams, _
                                whereparam1, dtm0, "") Then

                        For r As Integer = 0 To dtm0.Rows.Count - 1


                            Dim w As DataRow = dtm0.Rows(r)

                            Dim wparam As New Dictionary(Of String, Object)
                            wparam.Add("yuso_kosu_syuyaku_no", sendkosu_syuyaku_no)

                            Dim whereParams1 As New Dictionary(Of String, Object)
                            '抽出条件()
                            whereParams1.Add("com_member_id", SystemContext.ComMemberID)
                            whereParams1.Add("com_pc_id", SystemContext.ComPcID)
                            whereParams1.Add("login_group_id", SystemContext.LoginGroupID)

                            ' ログインユーザーID
                            whereParams1.Add("login_user_id", SystemContext.LoginUserID)

                            whereParams1.Add("kanri_no", kanri_no)
                            whereParams1.Add("meisai_no", w("meisai_no").ToString())
                            whereParams1.Add("meisai_eda_no", w("meisai_eda_no").ToString())

                            '出荷指示データをUPDATE
                            _entityService.UpdateTable(DataAccess.GetInstance, "T070DpcPlnTrxHer_2", wparam, whereParams1)

                        Next
                    End If

                    '送り状枚数集約番号も同時に設定
                    maxrow("yuso_kosu_syuyaku_no") = sendkosu_syuyaku_no
                Next
            End If

        Next

        ' Commits the stamped yuso_kosu_syuyaku_no values in the copy before DataTable.Select
        ' filters on them below.
        dtKey.AcceptChanges()

        '同一お届け先内でお客様管理NOを同一のものとする
        'データ数分のお客様管理NO取得
        Dim key = {"trn1.kanri_no", "trn1.meisai_no", "trn1.meisai_eda_no", "trn1.tsuiseki_no"}

        Dim whereparam2 = {"trn1.kanri_no", "trn1.meisai_no", "trn1.meisai_eda_no"}
        '条件
        whereParams.Clear()
        ' whereParams now filters only by aggregation number; the context IDs are passed
        ' separately to SelectTransactionData.
        whereParams.Add("yuso_kosu_syuyaku_no", Nothing)

        '更新項目（送り状枚数）
        Dim w_whereparam As Dictionary(Of String, Object) = New Dictionary(Of String, Object)(2)
        ' Reused for every update in the loop below; both values are overwritten before each
        ' UpdateTable call.
        w_whereparam.Add("yuso_kosu", Nothing)
        w_whereparam.Add("yuso_kosu_eda_no", Nothing)

        ' Only groups that received a number are visited, so single-row groups are not touched by
        ' this pass.
        For Each row As String In yuso_kosu_syuyaku_no

            whereParams("yuso_kosu_syuyaku_no") = row

            Dim dt As DataTable = Nothing
            ' Fetches every detail row carrying this aggregation number, with its tracking number;
            ' the returned order decides which row becomes the representative.
            dt = FileOutEntity.SelectTransactionData(SystemContext.ComMemberID, _
                                                    SystemContext.ComPcID, _
                                                    SystemContext.LoginGroupID, _
                                                    SystemContext.LoginUserID, _
                                                    key, _
                                                    whereParams, _
                                                    whereparam2)

            If dt IsNot Nothing AndAlso 0 < dt.Rows.Count Then

                '代引合算区分で分岐（代引合算区分が2:完全合算する分岐）
                Dim daibiki_matome_kbn As String = "0"

                '集約番号に一致する取込データから代引合算区分を取得
                Dim before_rows As DataRow() = dtKey.Select("yuso_kosu_syuyaku_no = '" & row & "'")
                ' The first dtKey row with this number supplies daibiki_matome_kbn; without a
                ' match the value stays "0" and no COD amounts are rewritten.
                If before_rows.Length > 0 Then
                    daibiki_matome_kbn = Core.ReplaceNullValueAsString(before_rows(0)("daibiki_matome_kbn"), "0").Trim
                End If

                If daibiki_matome_kbn.Equals("2") Then

                    '取得項目
                    Dim w_before_trancat_key As String() = {"trn1.kanri_no", "trn3.daibiki_shinadai_kingaku"}

                    '検索条件（送り状枚数集約番号と一致するデータのみ抽出）
                    Dim w_trancat_whereParams As New Dictionary(Of String, Object)
                    w_trancat_whereParams.Add("trn2.yuso_kosu_syuyaku_no", row)

                    Dim w_dtFromTran As DataTable = Nothing
                    w_dtFromTran = FileOutEntity.SelectTransactionData(SystemContext.ComMemberID, _
                                                                            SystemContext.ComPcID, _
                                                                            SystemContext.LoginGroupID, _
                                                                            SystemContext.LoginUserID, _
                                                                            w_before_trancat_key, _
                                                                            w_trancat_whereParams, _
                                                                            Nothing)

                End If

                ' Holds the first row's tsuiseki_no, which is later written to every row of the
                ' group as daihyo_tsuiseki_no.
                Dim moto_kanrino As String = String.Empty

                For idx As Integer = 0 To dt.Rows.Count - 1

                    Dim wrow As DataRow = dt.Rows(idx)

                    Dim tsuiseki_No As String = Core.ReplaceNullValueAsString(wrow("tsuiseki_no"), String.Empty)

                    ' The first row's tracking number is kept, and every later row has its own
                    ' tsuiseki_no cleared, so one tracking number remains for the group.
                    If idx = 0 Then
                        moto_kanrino = tsuiseki_No
                    End If

                    If idx > 0 Then
                        tsuiseki_No = String.Empty
                    End If

                    Dim kanri_no As String = wrow("kanri_no").ToString()

                    Dim meisai_no As String = wrow("meisai_no").ToString()

                    Dim meisai_eda_no As String = wrow("meisai_eda_no").ToString()

                    ' Every row gets the group size and its 1-based position; a group of 3 rows is
                    ' written as 3-1, 3-2 and 3-3.
                    w_whereparam("yuso_kosu") = dt.Rows.Count
                    w_whereparam("yuso_kosu_eda_no") = idx + 1

                    Dim whereParams1 As New Dictionary(Of String, Object)
                    '抽出条件()
                    whereParams1.Add("com_member_id", SystemContext.ComMemberID)
                    whereParams1.Add("com_pc_id", SystemContext.ComPcID)
                    whereParams1.Add("login_group_id", SystemContext.LoginGroupID)

                    ' ログインユーザーID
                    whereParams1.Add("login_user_id", SystemContext.LoginUserID)

                    whereParams1.Add("kanri_no", kanri_no)
                    whereParams1.Add("meisai_no", meisai_no)
                    whereParams1.Add("meisai_eda_no", meisai_eda_no)

                    _entityService.UpdateTable(DataAccess.GetInstance, "T070DpcPlnTrxHer_2", w_whereparam, whereParams1)

                    Dim param2 As New Dictionary(Of String, Object)
                    param2.Add("tsuiseki_no", tsuiseki_No)
                    param2.Add("daihyo_tsuiseki_no", moto_kanrino)
                    ' Written to the _1 table with the same key as the _2 update above.
                    _entityService.UpdateTable(DataAccess.GetInstance, "T070DpcPlnTrxHer_1", param2, whereParams1)

                    '代引合算区分が2の場合に代引商品代金、商品税額に値をセットする
                    If daibiki_matome_kbn.Equals("2") Then

                        '代引商品代金
                        Dim daibiki_goukei_kingaku As String
                        '代引商品税額
                        Dim daibiki_goukei_shohizei As String
                        '代引引替金相殺区分
                        Dim sousai_kbn As String

                        Dim kanri_no_moto As String = Core.ReplaceNullValueAsString(wrow("kanri_no"), String.Empty)

                        Dim daibiki_key As String() = {"trn1.kanri_no", "trn3.daibiki_shinadai_kingaku", _
                              "trn3.daibiki_shinashohizei_kingaku", "trn3.hikikaekin_syuyaku_kbn"}

                        Dim daibiki_whereParams As New Dictionary(Of String, Object)
                        ' Each row's own COD amount, tax and offset flag are read back by its
                        ' kanri_no; nothing is summed across the group.
                        daibiki_whereParams.Add("trn1.kanri_no", kanri_no_moto)

                        Dim dt_daibiki As DataTable = Nothing
                        dt_daibiki = FileOutEntity.SelectTransactionData(SystemContext.ComMemberID, _
                                                    SystemContext.ComPcID, _
                                                    SystemContext.LoginGroupID, _
                                                    SystemContext.LoginUserID, _
                                                    daibiki_key, _
                                                    daibiki_whereParams, _
                                                    Nothing)

                        If dt_daibiki IsNot Nothing Then

                            ' Only the first returned row is read.
                            With dt_daibiki.Rows(0)
                                daibiki_goukei_kingaku = Core.ReplaceNullValueAsString(.Item("daibiki_shinadai_kingaku"), String.Empty)
                                daibiki_goukei_shohizei = Core.ReplaceNullValueAsString(.Item("daibiki_shinashohizei_kingaku"), String.Empty)
                                sousai_kbn = Core.ReplaceNullValueAsString(.Item("hikikaekin_syuyaku_kbn"), String.Empty)

                                ' #21968 修正※正規の対応ではありません
                                sousai_kbn = "1"

                                ' The first row keeps its stored amount and tax, and later rows
                                ' are set to "0", so the group's COD charge stays on the
                                ' representative row alone.
                                If idx > 0 Then
                                    daibiki_goukei_kingaku = "0"
                                    daibiki_goukei_shohizei = "0"
                                End If

                            End With

                            Dim w_dic_param As Dictionary(Of String, Object) = New Dictionary(Of String, Object)
                            w_dic_param.Add("daibiki_shinadai_kingaku", daibiki_goukei_kingaku)
                            w_dic_param.Add("daibiki_shinashohizei_kingaku", daibiki_goukei_shohizei)
                            w_dic_param.Add("hikikaekin_syuyaku_kbn", sousai_kbn)

                            ' Keyed like the other updates, by the context IDs plus the row's
                            ' kanri_no, meisai_no and meisai_eda_no.
                            _entityService.UpdateTable(DataAccess.GetInstance, "T070DpcPlnTrxHer_3", w_dic_param, whereParams1)

                        End If

                    End If

                Next

            End If

        Next
    End Sub
    ''' <summary>
    ''' 警告データ処理
    ''' </summary>
    ''' <remarks></remarks>
    Friend Sub UpdateWarningData()
        ' Stays True unless the Catch runs; the Finally block uses it to roll back only on
        ' failure, and on success nothing is committed or rolled back here.
        Dim norollback As Boolean = True

        Try
            ' For any other m_argData_Ptn the method makes no changes.
            If m_argData_Ptn = "1" OrElse m_argData_Ptn = "2" Then
                Dim q = From row In keyTable
                        Where CBool(row("has_warning"))
                        Select row

                ' 対象データの数だけ処理
                Dim whereParams As Dictionary(Of String, Object) = Nothing
                Dim setParams As New Dictionary(Of String, Object)
                Dim kanri_no As String
                For Each row In q
                    ' Created once and cleared for each row, so each update gets only the context
                    ' IDs plus that row's kanri_no.
                    If whereParams Is Nothing Then
                        whereParams = New Dictionary(Of String, Object)
                    End If

                    whereParams.Clear()
                    whereParams.Add("com_member_id", SystemContext.ComMemberID)
                    whereParams.Add("com_pc_id", SystemContext.ComPcID)
                    whereParams.Add("login_group_id", SystemContext.LoginGroupID)

                    ' ログインユーザーID
                    whereParams.Add("login_user_id", SystemContext.LoginUserID)

                    ' Trimmed before being used as the update key.
                    kanri_no = Core.ReplaceNullValueAsString(row("kanri_no"), String.Empty).Trim
                    whereParams.Add("kanri_no", kanri_no)

                    '--T070送り先情報トラン
                    'データ取り込み対象の取込状況をクリアする
                    setParams.Clear()
                    ' Only the import status column is reset, and only for rows with
                    ' has_warning set.
                    setParams.Add("input_hojo_kbn", "2")

                    ' Goes through m_DataAccess, the same object the Finally block rolls back.
                    _entityService.UpdateTable(m_DataAccess, "T070DpcPlnTrxHer_3", setParams, whereParams)

                Next

            End If

        Catch ex As Exception
            '例外内容をログ出力
            norollback = False
            ' The exception is logged and rethrown, so the caller sees the failure.
            WriteErrLog.WriteErrLog(ex, False)
            Throw

        Finally
            ' Finally runs before the rethrown exception leaves the method, so the rollback
            ' happens before the caller sees the failure.
            If norollback = False Then
                'トランザクション中のデータがあればロールバック
                m_DataAccess.Rollback()
            End If
        End Try

    End Sub

#End Region

End Class
