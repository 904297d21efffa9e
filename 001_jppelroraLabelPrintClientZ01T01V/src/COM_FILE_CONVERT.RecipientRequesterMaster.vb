Imports Byd
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Configuration
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Shared
Imports System.Runtime.InteropServices
Imports Excel = Microsoft.Office.Interop.Excel

Partial Public Class COM_FILE_CONVERT

#Region "データインポート時のマスタ参照処理"

    ''' <summary>
    ''' 届け先振分情報に顧客マスタを参照する処理
    ''' </summary>
    ''' <param name="checkConditionTable">処理区分条件テーブルのチェック条件（判断条件に使用）</param>
    ''' <param name="importDataList">取込対象データ群</param>
    ''' <remarks>顧客キー、届け先</remarks>
    Private Sub ApplyTorikomiConditionOtodoke(ByVal checkConditionTable As DataTable, _
                                              ByVal importDataList As ArrayList)
        'キーを取得
        Dim tmpKokyakuKeyCd As String = String.Empty
        If TryGetValue("todoke_kokyaku_key_cd", checkConditionTable, importDataList, tmpKokyakuKeyCd) = True Then

            Select Case todokeUpdateKubun

                ' Update-or-insert: the import values end up in the master either way, over
                ' matching recipient rows or as a new row.
                Case MasterReferenceType.OverwriteOrInsert

                    'キー項目に一致するレコードがあれば、一致するレコードを全て更新する
                    Dim conditions As New Dictionary(Of String, Object)
                    ' These seven conditions identify a recipient record. Example with CommonCust
                    ' False and key "K01": member, PC and user from SystemContext, login_group_id
                    ' " ", kokyaku_key_cd "K01", kokyaku_otodoke_sbt "1", del_kbn "0". The same
                    ' set is rebuilt in every case here and in the requester method, so a scoping
                    ' change must be made in all six places.
                    conditions.Add("com_member_id", SystemContext.ComMemberID)
                    conditions.Add("com_pc_id", SystemContext.ComPcID)
                    ' When CommonCust is False, a single space is stored and matched instead of
                    ' the login group, so those records are not split by group; when True they are
                    ' split by LoginGroupID. IIf evaluates both branches, so LoginGroupID is read
                    ' either way.
                    conditions.Add("login_group_id", IIf(SystemContext.CommonCust = False, " ", SystemContext.LoginGroupID))
                    conditions.Add("login_user_id", SystemContext.LoginUserID)
                    conditions.Add("kokyaku_key_cd", tmpKokyakuKeyCd)
                    ' Only rows already flagged as recipients match. A row with the same key
                    ' flagged only as requester is not updated here, so the Else branch inserts a
                    ' second row with this key flagged as recipient.
                    conditions.Add("kokyaku_otodoke_sbt", "1")
                    conditions.Add("del_kbn", "0")

                    ' The same dictionary serves as the SET list for UpdateTable and the column
                    ' list for InsertTable, so keys are added in layers. Dictionary.Add throws on
                    ' a duplicate key, so a column added here must not be added again in either
                    ' branch below.
                    Dim updateContents As New Dictionary(Of String, Object)
                    ' Setting the flag to "1" matches the condition, so an update leaves it as it
                    ' was. Because it is already present, the insert branch adds only the other
                    ' two role flags.
                    updateContents.Add("kokyaku_otodoke_sbt", "1")
                    ' Each GetValue maps a prefixed import item to the unprefixed master column of
                    ' the same meaning. The recipient list writes kyokudome_kbn, haitatsumail_kbn
                    ' and saihaitatsumail_kbn, which the requester method does not touch.
                    updateContents.Add("kokyaku_zip", GetValue("todoke_kokyaku_zip", checkConditionTable, importDataList))
                    updateContents.Add("kokyaku_adr1", GetValue("todoke_kokyaku_adr1", checkConditionTable, importDataList))
                    updateContents.Add("kokyaku_adr2", GetValue("todoke_kokyaku_adr2", checkConditionTable, importDataList))
                    updateContents.Add("kokyaku_adr3", GetValue("todoke_kokyaku_adr3", checkConditionTable, importDataList))
                    updateContents.Add("kokyaku1_nm", GetValue("todoke_kokyaku1_nm", checkConditionTable, importDataList))
                    updateContents.Add("kokyaku2_nm", GetValue("todoke_kokyaku2_nm", checkConditionTable, importDataList))
                    updateContents.Add("kokyakukana1_kn", GetValue("todoke_kokyakukana1_kn", checkConditionTable, importDataList))
                    updateContents.Add("kokyakukana2_kn", GetValue("todoke_kokyakukana2_kn", checkConditionTable, importDataList))
                    updateContents.Add("keisho_kbn", GetValue("todoke_keisho_kbn", checkConditionTable, importDataList))
                    updateContents.Add("kokyaku_tel", GetValue("todoke_kokyaku_tel", checkConditionTable, importDataList))
                    updateContents.Add("mail1_adr", GetValue("todoke_mail1_adr", checkConditionTable, importDataList))
                    updateContents.Add("mail1_sbt", GetValue("todoke_mail1_sbt", checkConditionTable, importDataList))
                    updateContents.Add("mail2_adr", GetValue("todoke_mail2_adr", checkConditionTable, importDataList))
                    updateContents.Add("mail2_sbt", GetValue("todoke_mail2_sbt", checkConditionTable, importDataList))
                    updateContents.Add("kyokudome_kbn", GetValue("todoke_kyokudome_kbn", checkConditionTable, importDataList))
                    updateContents.Add("haitatsumail_kbn", GetValue("todoke_haitatsumail_kbn", checkConditionTable, importDataList))
                    updateContents.Add("saihaitatsumail_kbn", GetValue("todoke_saihaitatsumail_kbn", checkConditionTable, importDataList))
                    updateContents.Add("kokyaku_jis", GetValue("todoke_kokyaku_jis", checkConditionTable, importDataList))

                    'UPDATE対象が存在するか？
                    If _entityService.IsExistsTableData(m_DataAccess, "T070CliMst", conditions) = True Then
                        'ある場合、最終更新日時＆ユーザー、ログイングループIDを更新する
                        updateContents.Add("koshin_login_group_id", SystemContext.LoginGroupID)
                        ' Audit columns are added only on the update path, so an inserted row
                        ' carries toroku_ymd instead. An existing match gets the 19 content
                        ' columns plus these 3, 22 in all.
                        updateContents.Add("koshin_login_user_id", SystemContext.LoginUserID)
                        ' DateTime.Now is read separately for each import row, so rows from one
                        ' import get slightly different timestamps.
                        updateContents.Add("koshin_ymd", DateTime.Now)
                        '更新処理実行
                        _entityService.UpdateTable(m_DataAccess, "T070CliMst", updateContents, conditions)
                    Else
                        'ない場合、INSERT処理を行う
                        updateContents.Add("com_member_id", SystemContext.ComMemberID)
                        ' The scoping columns mirror the conditions dictionary, so the next import
                        ' row with this key finds the new row with the same conditions.
                        updateContents.Add("com_pc_id", SystemContext.ComPcID)
                        updateContents.Add("login_group_id", IIf(SystemContext.CommonCust = False, " ", SystemContext.LoginGroupID))
                        updateContents.Add("login_user_id", SystemContext.LoginUserID)
                        ' A sequence number is taken only here, when a row is really inserted, so
                        ' the update and reference paths consume none.
                        updateContents.Add("kokyaku_long_seq", LabelPrintQueries.GetNumberingData(NumberingAccessor, TRAN_DATA_TYPE_YUPACK_KAKUTEI))
                        updateContents.Add("kokyaku_key_cd", tmpKokyakuKeyCd)
                        ' The new row is a recipient only: the requester and the other role flag
                        ' start at "0". Added to the 19 content columns, these 10 make 29 columns
                        ' for InsertTable.
                        updateContents.Add("kokyaku_goirai_sbt", "0")
                        updateContents.Add("kokyaku_syuka_sbt", "0")
                        updateContents.Add("del_kbn", "0")
                        updateContents.Add("toroku_ymd", DateTime.Now)
                        _entityService.InsertTable(m_DataAccess, "T070CliMst", updateContents)
                    End If

                ' Insert-only: an existing match is left untouched, so in this mode import values
                ' never overwrite the master.
                Case MasterReferenceType.Insert

                    'キー項目に一致するレコードがあるか？
                    Dim conditions As New Dictionary(Of String, Object)
                    ' Same seven conditions as the update-or-insert case, so both modes agree on
                    ' whether a recipient row already exists.
                    conditions.Add("com_member_id", SystemContext.ComMemberID)
                    conditions.Add("com_pc_id", SystemContext.ComPcID)
                    conditions.Add("login_group_id", IIf(SystemContext.CommonCust = False, " ", SystemContext.LoginGroupID))
                    conditions.Add("login_user_id", SystemContext.LoginUserID)
                    conditions.Add("kokyaku_key_cd", tmpKokyakuKeyCd)
                    conditions.Add("kokyaku_otodoke_sbt", "1")
                    conditions.Add("del_kbn", "0")
                    ' No audit columns are set in this mode, and when a match exists the method
                    ' ends without writing anything.
                    If _entityService.IsExistsTableData(m_DataAccess, "T070CliMst", conditions) = False Then
                        'ない場合、INSERT処理を行う
                        Dim updateContents As New Dictionary(Of String, Object)
                        updateContents.Add("com_member_id", SystemContext.ComMemberID)
                        updateContents.Add("com_pc_id", SystemContext.ComPcID)
                        updateContents.Add("login_group_id", IIf(SystemContext.CommonCust = False, " ", SystemContext.LoginGroupID))
                        updateContents.Add("login_user_id", SystemContext.LoginUserID)
                        updateContents.Add("kokyaku_long_seq", LabelPrintQueries.GetNumberingData(NumberingAccessor, TRAN_DATA_TYPE_YUPACK_KAKUTEI))
                        updateContents.Add("kokyaku_goirai_sbt", "0")
                        ' This dictionary is built from scratch, so all three role flags are added
                        ' here once each. It ends up with the same 29 columns as the insert in the
                        ' update-or-insert case.
                        updateContents.Add("kokyaku_otodoke_sbt", "1")
                        updateContents.Add("kokyaku_syuka_sbt", "0")
                        updateContents.Add("kokyaku_key_cd", tmpKokyakuKeyCd)
                        updateContents.Add("kokyaku_zip", GetValue("todoke_kokyaku_zip", checkConditionTable, importDataList))
                        updateContents.Add("kokyaku_adr1", GetValue("todoke_kokyaku_adr1", checkConditionTable, importDataList))
                        updateContents.Add("kokyaku_adr2", GetValue("todoke_kokyaku_adr2", checkConditionTable, importDataList))
                        updateContents.Add("kokyaku_adr3", GetValue("todoke_kokyaku_adr3", checkConditionTable, importDataList))
                        updateContents.Add("kokyaku1_nm", GetValue("todoke_kokyaku1_nm", checkConditionTable, importDataList))
                        updateContents.Add("kokyaku2_nm", GetValue("todoke_kokyaku2_nm", checkConditionTable, importDataList))
                        updateContents.Add("kokyakukana1_kn", GetValue("todoke_kokyakukana1_kn", checkConditionTable, importDataList))
                        updateContents.Add("kokyakukana2_kn", GetValue("todoke_kokyakukana2_kn", checkConditionTable, importDataList))
                        updateContents.Add("keisho_kbn", GetValue("todoke_keisho_kbn", checkConditionTable, importDataList))
                        updateContents.Add("kokyaku_tel", GetValue("todoke_kokyaku_tel", checkConditionTable, importDataList))
                        updateContents.Add("mail1_adr", GetValue("todoke_mail1_adr", checkConditionTable, importDataList))
                        updateContents.Add("mail1_sbt", GetValue("todoke_mail1_sbt", checkConditionTable, importDataList))
                        updateContents.Add("mail2_adr", GetValue("todoke_mail2_adr", checkConditionTable, importDataList))
                        updateContents.Add("mail2_sbt", GetValue("todoke_mail2_sbt", checkConditionTable, importDataList))
                        updateContents.Add("kyokudome_kbn", GetValue("todoke_kyokudome_kbn", checkConditionTable, importDataList))
                        updateContents.Add("haitatsumail_kbn", GetValue("todoke_haitatsumail_kbn", checkConditionTable, importDataList))
                        updateContents.Add("saihaitatsumail_kbn", GetValue("todoke_saihaitatsumail_kbn", checkConditionTable, importDataList))
                        updateContents.Add("kokyaku_jis", GetValue("todoke_kokyaku_jis", checkConditionTable, importDataList))
                        updateContents.Add("del_kbn", "0")
                        ' toroku_ymd is set on insert only; the row gets no koshin_ values until a
                        ' later update-or-insert import matches it.
                        updateContents.Add("toroku_ymd", DateTime.Now)
                        _entityService.InsertTable(m_DataAccess, "T070CliMst", updateContents)
                    End If

                ' Reference mode: the master is read, never written, and the recipient items of
                ' the import row are replaced with master values.
                Case MasterReferenceType.ReferencemMasterData

                    'キー項目に一致するレコードを顧客マスタから取得する
                    Dim conditions As New Dictionary(Of String, Object)
                    ' Identical scope to the write modes, so this reads the same rows that they
                    ' test for existence.
                    conditions.Add("com_member_id", SystemContext.ComMemberID)
                    conditions.Add("com_pc_id", SystemContext.ComPcID)
                    conditions.Add("login_group_id", IIf(SystemContext.CommonCust = False, " ", SystemContext.LoginGroupID))
                    conditions.Add("login_user_id", SystemContext.LoginUserID)
                    conditions.Add("kokyaku_key_cd", tmpKokyakuKeyCd)
                    conditions.Add("kokyaku_otodoke_sbt", "1")
                    conditions.Add("del_kbn", "0")
                    Dim resultDataTable As DataTable = Nothing
                    ' On True, only Rows(0) of resultDataTable is read. On False, the import
                    ' values stay as imported.
                    If _entityService.FindByPrimaryKey(m_DataAccess, "T070CliMst", conditions, resultDataTable) = True Then
                        '項目をマスタ値で上書き
                        SetItemValueToArrayList("todoke_kokyaku_key_cd", resultDataTable.Rows(0).Item("kokyaku_key_cd").ToString, checkConditionTable, importDataList)
                        SetItemValueToArrayList("todoke_kokyaku_zip", resultDataTable.Rows(0).Item("kokyaku_zip").ToString, checkConditionTable, importDataList)
                        SetItemValueToArrayList("todoke_kokyaku_adr1", resultDataTable.Rows(0).Item("kokyaku_adr1").ToString, checkConditionTable, importDataList)
                        SetItemValueToArrayList("todoke_kokyaku_adr2", resultDataTable.Rows(0).Item("kokyaku_adr2").ToString, checkConditionTable, importDataList)
                        SetItemValueToArrayList("todoke_kokyaku_adr3", resultDataTable.Rows(0).Item("kokyaku_adr3").ToString, checkConditionTable, importDataList)
                        SetItemValueToArrayList("todoke_kokyaku1_nm", resultDataTable.Rows(0).Item("kokyaku1_nm").ToString, checkConditionTable, importDataList)
                        SetItemValueToArrayList("todoke_kokyaku2_nm", resultDataTable.Rows(0).Item("kokyaku2_nm").ToString, checkConditionTable, importDataList)
                        SetItemValueToArrayList("todoke_kokyakukana1_kn", resultDataTable.Rows(0).Item("kokyakukana1_kn").ToString, checkConditionTable, importDataList)
                        SetItemValueToArrayList("todoke_kokyakukana2_kn", resultDataTable.Rows(0).Item("kokyakukana2_kn").ToString, checkConditionTable, importDataList)
                        SetItemValueToArrayList("todoke_keisho_kbn", resultDataTable.Rows(0).Item("keisho_kbn").ToString, checkConditionTable, importDataList)
                        SetItemValueToArrayList("todoke_kokyaku_tel", resultDataTable.Rows(0).Item("kokyaku_tel").ToString, checkConditionTable, importDataList)
                        SetItemValueToArrayList("todoke_mail1_adr", resultDataTable.Rows(0).Item("mail1_adr").ToString, checkConditionTable, importDataList)
                        SetItemValueToArrayList("todoke_mail1_sbt", resultDataTable.Rows(0).Item("mail1_sbt").ToString, checkConditionTable, importDataList)
                        SetItemValueToArrayList("todoke_mail2_adr", resultDataTable.Rows(0).Item("mail2_adr").ToString, checkConditionTable, importDataList)
                        SetItemValueToArrayList("todoke_mail2_sbt", resultDataTable.Rows(0).Item("mail2_sbt").ToString, checkConditionTable, importDataList)
                        SetItemValueToArrayList("todoke_kyokudome_kbn", resultDataTable.Rows(0).Item("kyokudome_kbn").ToString, checkConditionTable, importDataList)
                        SetItemValueToArrayList("todoke_haitatsumail_kbn", resultDataTable.Rows(0).Item("haitatsumail_kbn").ToString, checkConditionTable, importDataList)
                        SetItemValueToArrayList("todoke_saihaitatsumail_kbn", resultDataTable.Rows(0).Item("saihaitatsumail_kbn").ToString, checkConditionTable, importDataList)
                        ' The nineteen items copied here are the same ones the write modes read,
                        ' so a column added to one mode should be added to the other two as well.
                        SetItemValueToArrayList("todoke_kokyaku_jis", resultDataTable.Rows(0).Item("kokyaku_jis").ToString, checkConditionTable, importDataList)
                    End If

            End Select

        End If
        '**************************************************************************************************************************************************************************

    End Sub

    ''' <summary>
    ''' 依頼人情報に顧客マスタを参照する処理
    ''' </summary>
    ''' <param name="checkConditionTable">処理区分条件テーブルのチェック条件（判断条件に使用）</param>
    ''' <param name="importDataList">取込対象データ群</param>
    ''' <remarks>顧客キー、依頼人</remarks>
    Private Sub ApplyTorikomiConditionGoirai(ByVal checkConditionTable As DataTable, _
                                             ByVal importDataList As ArrayList)
        'キーを取得
        Dim tmpKokyakuKeyCd As String = String.Empty
        ' Same flow as the recipient method, keyed by goirai_kokyaku_key_cd. A False result leaves
        ' both the master and the import row untouched.
        If TryGetValue("goirai_kokyaku_key_cd", checkConditionTable, importDataList, tmpKokyakuKeyCd) = True Then

            Select Case goiraiUpdateKubun

                ' Update-or-insert for requester rows; matching uses kokyaku_goirai_sbt in place
                ' of kokyaku_otodoke_sbt.
                Case MasterReferenceType.OverwriteOrInsert

                    'キー項目に一致するレコードがあれば、一致するレコードを全て更新する
                    Dim conditions As New Dictionary(Of String, Object)
                    conditions.Add("com_member_id", SystemContext.ComMemberID)
                    conditions.Add("com_pc_id", SystemContext.ComPcID)
                    conditions.Add("login_group_id", IIf(SystemContext.CommonCust = False, " ", SystemContext.LoginGroupID))
                    conditions.Add("login_user_id", SystemContext.LoginUserID)
                    conditions.Add("kokyaku_key_cd", tmpKokyakuKeyCd)
                    ' Only rows flagged as requester match. A recipient-only row with the same key
                    ' is left alone, and a separate requester row is inserted for it.
                    conditions.Add("kokyaku_goirai_sbt", "1")
                    conditions.Add("del_kbn", "0")

                    Dim updateContents As New Dictionary(Of String, Object)
                    ' As in the recipient method, this flag is set before the branch. That is why
                    ' the insert branch adds only the other two role flags; adding
                    ' kokyaku_goirai_sbt again would make Dictionary.Add throw.
                    updateContents.Add("kokyaku_goirai_sbt", "1")
                    updateContents.Add("kokyaku_zip", GetValue("goirai_kokyaku_zip", checkConditionTable, importDataList))
                    updateContents.Add("kokyaku_adr1", GetValue("goirai_kokyaku_adr1", checkConditionTable, importDataList))
                    updateContents.Add("kokyaku_adr2", GetValue("goirai_kokyaku_adr2", checkConditionTable, importDataList))
                    updateContents.Add("kokyaku_adr3", GetValue("goirai_kokyaku_adr3", checkConditionTable, importDataList))
                    updateContents.Add("kokyaku1_nm", GetValue("goirai_kokyaku1_nm", checkConditionTable, importDataList))
                    updateContents.Add("kokyaku2_nm", GetValue("goirai_kokyaku2_nm", checkConditionTable, importDataList))
                    updateContents.Add("kokyakukana1_kn", GetValue("goirai_kokyakukana1_kn", checkConditionTable, importDataList))
                    updateContents.Add("kokyakukana2_kn", GetValue("goirai_kokyakukana2_kn", checkConditionTable, importDataList))
                    updateContents.Add("keisho_kbn", GetValue("goirai_keisho_kbn", checkConditionTable, importDataList))
                    updateContents.Add("kokyaku_tel", GetValue("goirai_kokyaku_tel", checkConditionTable, importDataList))
                    updateContents.Add("mail1_adr", GetValue("goirai_mail1_adr", checkConditionTable, importDataList))
                    updateContents.Add("mail1_sbt", GetValue("goirai_mail1_sbt", checkConditionTable, importDataList))
                    updateContents.Add("mail2_adr", GetValue("goirai_mail2_adr", checkConditionTable, importDataList))
                    updateContents.Add("mail2_sbt", GetValue("goirai_mail2_sbt", checkConditionTable, importDataList))
                    ' These three requester-specific columns replace the recipient method's
                    ' kyokudome_kbn, haitatsumail_kbn and saihaitatsumail_kbn; the rest of the
                    ' column list is the same.
                    updateContents.Add("niokurishiji_kbn", GetValue("goirai_niokurishiji_kbn", checkConditionTable, importDataList))
                    updateContents.Add("todokemail_kbn", GetValue("goirai_todokemail_kbn", checkConditionTable, importDataList))
                    updateContents.Add("todokehagaki_kbn", GetValue("goirai_todokehagaki_kbn", checkConditionTable, importDataList))
                    updateContents.Add("kokyaku_jis", GetValue("goirai_kokyaku_jis", checkConditionTable, importDataList))

                    'UPDATE対象が存在するか？
                    If _entityService.IsExistsTableData(m_DataAccess, "T070CliMst", conditions) = True Then
                        'ある場合、最終更新日時＆ユーザー、ログイングループIDを更新する
                        updateContents.Add("koshin_login_group_id", SystemContext.LoginGroupID)
                        ' Audit columns are added on the update path only, so 19 content columns
                        ' plus these 3 are sent to UpdateTable.
                        updateContents.Add("koshin_login_user_id", SystemContext.LoginUserID)
                        updateContents.Add("koshin_ymd", DateTime.Now)
                        '更新処理実行
                        _entityService.UpdateTable(m_DataAccess, "T070CliMst", updateContents, conditions)
                    Else
                        'ない場合、INSERT処理を行う
                        updateContents.Add("kokyaku_otodoke_sbt", "0")
                        ' Together with kokyaku_otodoke_sbt just above, these mark the new row as
                        ' requester only. The insert adds 10 columns to the 19, for 29 in all.
                        updateContents.Add("kokyaku_syuka_sbt", "0")
                        updateContents.Add("com_member_id", SystemContext.ComMemberID)
                        updateContents.Add("com_pc_id", SystemContext.ComPcID)
                        updateContents.Add("login_group_id", IIf(SystemContext.CommonCust = False, " ", SystemContext.LoginGroupID))
                        updateContents.Add("login_user_id", SystemContext.LoginUserID)
                        ' A sequence number is consumed only when a new requester row is actually
                        ' inserted.
                        updateContents.Add("kokyaku_long_seq", LabelPrintQueries.GetNumberingData(NumberingAccessor, TRAN_DATA_TYPE_YUPACK_KAKUTEI))
                        updateContents.Add("kokyaku_key_cd", tmpKokyakuKeyCd)
                        updateContents.Add("del_kbn", "0")
                        updateContents.Add("toroku_ymd", DateTime.Now)
                        _entityService.InsertTable(m_DataAccess, "T070CliMst", updateContents)
                    End If

                ' Insert-only for requester rows: an existing match is never overwritten.
                Case MasterReferenceType.Insert

                    'キー項目に一致するレコードがあるか？
                    Dim conditions As New Dictionary(Of String, Object)
                    ' The same seven conditions as the other requester modes, added in a different
                    ' order; as dictionary keys, their order does not change which columns scope
                    ' the check.
                    conditions.Add("kokyaku_key_cd", tmpKokyakuKeyCd)
                    conditions.Add("com_member_id", SystemContext.ComMemberID)
                    conditions.Add("com_pc_id", SystemContext.ComPcID)
                    conditions.Add("login_group_id", IIf(SystemContext.CommonCust = False, " ", SystemContext.LoginGroupID))
                    conditions.Add("login_user_id", SystemContext.LoginUserID)
                    conditions.Add("kokyaku_goirai_sbt", "1")
                    conditions.Add("del_kbn", "0")
                    ' When a match exists, nothing is written and no sequence number is taken.
                    If _entityService.IsExistsTableData(m_DataAccess, "T070CliMst", conditions) = False Then
                        'ない場合、INSERT処理を行う
                        Dim updateContents As New Dictionary(Of String, Object)
                        updateContents.Add("com_member_id", SystemContext.ComMemberID)
                        updateContents.Add("com_pc_id", SystemContext.ComPcID)
                        updateContents.Add("login_group_id", IIf(SystemContext.CommonCust = False, " ", SystemContext.LoginGroupID))
                        updateContents.Add("login_user_id", SystemContext.LoginUserID)
                        updateContents.Add("kokyaku_long_seq", LabelPrintQueries.GetNumberingData(NumberingAccessor, TRAN_DATA_TYPE_YUPACK_KAKUTEI))
                        ' This dictionary is built from scratch, so all three role flags appear
                        ' once each, giving 29 columns as in the update-or-insert insert.
                        updateContents.Add("kokyaku_goirai_sbt", "1")
                        updateContents.Add("kokyaku_otodoke_sbt", "0")
                        updateContents.Add("kokyaku_syuka_sbt", "0")
                        updateContents.Add("kokyaku_key_cd", tmpKokyakuKeyCd)
                        updateContents.Add("kokyaku_zip", GetValue("goirai_kokyaku_zip", checkConditionTable, importDataList))
                        updateContents.Add("kokyaku_adr1", GetValue("goirai_kokyaku_adr1", checkConditionTable, importDataList))
                        updateContents.Add("kokyaku_adr2", GetValue("goirai_kokyaku_adr2", checkConditionTable, importDataList))
                        updateContents.Add("kokyaku_adr3", GetValue("goirai_kokyaku_adr3", checkConditionTable, importDataList))
                        updateContents.Add("kokyaku1_nm", GetValue("goirai_kokyaku1_nm", checkConditionTable, importDataList))
                        updateContents.Add("kokyaku2_nm", GetValue("goirai_kokyaku2_nm", checkConditionTable, importDataList))
                        updateContents.Add("kokyakukana1_kn", GetValue("goirai_kokyakukana1_kn", checkConditionTable, importDataList))
                        updateContents.Add("kokyakukana2_kn", GetValue("goirai_kokyakukana2_kn", checkConditionTable, importDataList))
                        updateContents.Add("keisho_kbn", GetValue("goirai_keisho_kbn", checkConditionTable, importDataList))
                        updateContents.Add("kokyaku_tel", GetValue("goirai_kokyaku_tel", checkConditionTable, importDataList))
                        updateContents.Add("mail1_adr", GetValue("goirai_mail1_adr", checkConditionTable, importDataList))
                        updateContents.Add("mail1_sbt", GetValue("goirai_mail1_sbt", checkConditionTable, importDataList))
                        updateContents.Add("mail2_adr", GetValue("goirai_mail2_adr", checkConditionTable, importDataList))
                        updateContents.Add("mail2_sbt", GetValue("goirai_mail2_sbt", checkConditionTable, importDataList))
                        updateContents.Add("niokurishiji_kbn", GetValue("goirai_niokurishiji_kbn", checkConditionTable, importDataList))
                        updateContents.Add("todokemail_kbn", GetValue("goirai_todokemail_kbn", checkConditionTable, importDataList))
                        updateContents.Add("todokehagaki_kbn", GetValue("goirai_todokehagaki_kbn", checkConditionTable, importDataList))
                        updateContents.Add("kokyaku_jis", GetValue("goirai_kokyaku_jis", checkConditionTable, importDataList))
                        updateContents.Add("del_kbn", "0")
                        updateContents.Add("toroku_ymd", DateTime.Now)
                        _entityService.InsertTable(m_DataAccess, "T070CliMst", updateContents)
                    End If

                ' Reference mode for requester items: the master is only read, and the goirai_
                ' items of the import row are overwritten.
                Case MasterReferenceType.ReferencemMasterData

                    'キー項目に一致するレコードを顧客マスタから取得する
                    Dim conditions As New Dictionary(Of String, Object)
                    conditions.Add("com_member_id", SystemContext.ComMemberID)
                    conditions.Add("com_pc_id", SystemContext.ComPcID)
                    conditions.Add("login_group_id", IIf(SystemContext.CommonCust = False, " ", SystemContext.LoginGroupID))
                    conditions.Add("login_user_id", SystemContext.LoginUserID)
                    conditions.Add("kokyaku_key_cd", tmpKokyakuKeyCd)
                    ' Only rows flagged as requester are looked up, so a recipient-only master row
                    ' with this key leaves the import row unchanged.
                    conditions.Add("kokyaku_goirai_sbt", "1")
                    conditions.Add("del_kbn", "0")
                    Dim resultDataTable As DataTable = Nothing
                    ' On True, only the first row of resultDataTable is used. On False, the import
                    ' values stay as they were.
                    If _entityService.FindByPrimaryKey(m_DataAccess, "T070CliMst", conditions, resultDataTable) = True Then
                        '項目をマスタ値で上書き
                        SetItemValueToArrayList("goirai_kokyaku_key_cd", resultDataTable.Rows(0).Item("kokyaku_key_cd").ToString, checkConditionTable, importDataList)
                        SetItemValueToArrayList("goirai_kokyaku_zip", resultDataTable.Rows(0).Item("kokyaku_zip").ToString, checkConditionTable, importDataList)
                        SetItemValueToArrayList("goirai_kokyaku_adr1", resultDataTable.Rows(0).Item("kokyaku_adr1").ToString, checkConditionTable, importDataList)
                        SetItemValueToArrayList("goirai_kokyaku_adr2", resultDataTable.Rows(0).Item("kokyaku_adr2").ToString, checkConditionTable, importDataList)
                        SetItemValueToArrayList("goirai_kokyaku_adr3", resultDataTable.Rows(0).Item("kokyaku_adr3").ToString, checkConditionTable, importDataList)
                        SetItemValueToArrayList("goirai_kokyaku1_nm", resultDataTable.Rows(0).Item("kokyaku1_nm").ToString, checkConditionTable, importDataList)
                        SetItemValueToArrayList("goirai_kokyaku2_nm", resultDataTable.Rows(0).Item("kokyaku2_nm").ToString, checkConditionTable, importDataList)
                        SetItemValueToArrayList("goirai_kokyakukana1_kn", resultDataTable.Rows(0).Item("kokyakukana1_kn").ToString, checkConditionTable, importDataList)
                        SetItemValueToArrayList("goirai_kokyakukana2_kn", resultDataTable.Rows(0).Item("kokyakukana2_kn").ToString, checkConditionTable, importDataList)
                        SetItemValueToArrayList("goirai_keisho_kbn", resultDataTable.Rows(0).Item("keisho_kbn").ToString, checkConditionTable, importDataList)
                        SetItemValueToArrayList("goirai_kokyaku_tel", resultDataTable.Rows(0).Item("kokyaku_tel").ToString, checkConditionTable, importDataList)
                        SetItemValueToArrayList("goirai_mail1_adr", resultDataTable.Rows(0).Item("mail1_adr").ToString, checkConditionTable, importDataList)
                        SetItemValueToArrayList("goirai_mail1_sbt", resultDataTable.Rows(0).Item("mail1_sbt").ToString, checkConditionTable, importDataList)
                        SetItemValueToArrayList("goirai_mail2_adr", resultDataTable.Rows(0).Item("mail2_adr").ToString, checkConditionTable, importDataList)
                        SetItemValueToArrayList("goirai_mail2_sbt", resultDataTable.Rows(0).Item("mail2_sbt").ToString, checkConditionTable, importDataList)
                        ' The requester-specific items come from their own master columns; the
                        ' recipient-specific master columns are not read here.
                        SetItemValueToArrayList("goirai_niokurishiji_kbn", resultDataTable.Rows(0).Item("niokurishiji_kbn").ToString, checkConditionTable, importDataList)
                        SetItemValueToArrayList("goirai_todokemail_kbn", resultDataTable.Rows(0).Item("todokemail_kbn").ToString, checkConditionTable, importDataList)
                        SetItemValueToArrayList("goirai_todokehagaki_kbn", resultDataTable.Rows(0).Item("todokehagaki_kbn").ToString, checkConditionTable, importDataList)
                        SetItemValueToArrayList("goirai_kokyaku_jis", resultDataTable.Rows(0).Item("kokyaku_jis").ToString, checkConditionTable, importDataList)
                    End If

            End Select

        End If
        '**************************************************************************************************************************************************************************

    End Sub

#End Region

End Class
