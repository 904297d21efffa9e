' Reads and copies rows of the T070PrtLblCnfMst table through a DataAccess passed in by the
' caller. Each SQL statement is built as text, with every value supplied by GetSqlCharForString or
' ConvertSqlDate. The three SELECT methods share one column list; they differ only in how the four
' key columns com_member_id, com_pc_id, login_group_id and login_user_id are filtered.
' SetPrtLblCnfMstDataById copies the rows keyed '0' under the current member, PC and a given user.
' SetPrtLblCnfMstData reads one key's rows, deletes them and reinserts them under a new
' login_group_id. Every command is created, run and disposed in turn, no method opens a
' transaction, and exceptions go back to the caller.
Imports System.Text

Imports Byd.Connection
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Utility.SqlHelper
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Configuration.SystemContext

''' <summary>
''' T070PrtLblCnfMst(印字設定マスタ)データアクセスクラス
''' </summary>
Public Class PrtLblCnfMstRecord
    Inherits jp.pelrora.LabelPrintClient.Z01I01V01.Entity.T070PrtLblCnfMst

    ''' <summary>
    ''' インスタンスを初期化します。
    ''' </summary>
    Public Sub New()
        ' Only chains to the T070PrtLblCnfMst entity base; no table access happens until a method
        ' is called with a DataAccess.
        MyBase.New()

    End Sub

    ''' <summary>
    ''' DBから最新のT070PrtLblCnfMst(印字設定マスタ)データを取得します。
    ''' </summary>
    ''' <returns>T070PrtLblCnfMst(印字設定マスタ)データの一覧が返却されます。</returns>
    Public Function GetPrtLblCnfMstDataById(ByVal dAccess As DataAccess) As DataTable
        ' Despite the Id in its name, this takes no key: the WHERE clause is fixed to '0' in all
        ' four key columns, so every call returns the same set of rows. The result is a new
        ' DataTable filled by PreparedQuery.Fill, with one column per name in the SELECT list, and
        ' it has zero rows when no such row exists. The key columns are not selected, because
        ' SetPrtLblCnfMstDataById supplies its own key values when it copies these rows.
        Dim lDt As DataTable
        Dim Dr As DataRow
        Dim cmd As PreparedQuery
        Dim Sql As StringBuilder

        lDt = New DataTable
        Dr = Nothing
        cmd = Nothing
        Sql = New StringBuilder

        With Sql
            ' This column list matches the other SELECT lists and the INSERT lists in this class.
            ' The INSERT builders read each of these names from the returned rows with Dr(name),
            ' so dropping a column here makes the DataRow indexer throw there.
            .AppendLine(" SELECT                         ")
            .AppendLine("  T070PrtLblCnfMst.comprint_no   ")
            .AppendLine(" ,T070PrtLblCnfMst.comprint_eda_no   ")
            .AppendLine(" ,T070PrtLblCnfMst.use_kbn   ")
            .AppendLine(" ,T070PrtLblCnfMst.yupac_shitei_kbn   ")
            .AppendLine(" ,T070PrtLblCnfMst.yubin_mail_shitei_kbn   ")
            .AppendLine(" ,T070PrtLblCnfMst.teikei_yubin_shitei_kbn   ")
            .AppendLine(" ,T070PrtLblCnfMst.teikeigai_yubin_shitei_kbn   ")
            .AppendLine(" ,T070PrtLblCnfMst.haitatsushitei_zon_shitei_kbn   ")
            .AppendLine(" ,T070PrtLblCnfMst.pospacket_shitei_kbn   ")
            .AppendLine(" ,T070PrtLblCnfMst.atena_label_shitei_kbn   ")
            .AppendLine(" ,T070PrtLblCnfMst.yupac_motobarai_shitei_kbn   ")
            .AppendLine(" ,T070PrtLblCnfMst.yupac_chakubarai_shitei_kbn   ")
            .AppendLine(" ,T070PrtLblCnfMst.yupac_daibiki_shitei_kbn   ")
            .AppendLine(" ,T070PrtLblCnfMst.yupac_security_shitei_kbn   ")
            .AppendLine(" ,T070PrtLblCnfMst.yupac_child_shitei_kbn   ")
            .AppendLine(" ,T070PrtLblCnfMst.yupac_reizo_shitei_kbn   ")
            .AppendLine(" ,T070PrtLblCnfMst.yupac_ofuku_shitei_kbn   ")
            .AppendLine(" ,T070PrtLblCnfMst.yupac_kuko_shitei_kbn   ")
            .AppendLine(" ,T070PrtLblCnfMst.yupac_golf_shitei_kbn   ")
            .AppendLine(" ,T070PrtLblCnfMst.yupac_ski_shitei_kbn   ")
            .AppendLine(" ,T070PrtLblCnfMst.yupac_hagaki_shitei_kbn   ")
            .AppendLine(" ,T070PrtLblCnfMst.yubin_daibiki_shitei_kbn   ")
            .AppendLine(" ,T070PrtLblCnfMst.yubin_kakitome_shitei_kbn   ")
            .AppendLine(" ,T070PrtLblCnfMst.yubin_kani_kakitome_shitei_kbn   ")
            .AppendLine(" ,T070PrtLblCnfMst.yubin_tkiroku_shitei_kbn   ")
            .AppendLine(" ,T070PrtLblCnfMst.uketen_hikae_shitei_kbn   ")
            .AppendLine(" ,T070PrtLblCnfMst.yobi1_kbn   ")
            .AppendLine(" ,T070PrtLblCnfMst.yobi2_kbn   ")
            .AppendLine(" ,T070PrtLblCnfMst.yobi3_kbn   ")
            .AppendLine(" ,T070PrtLblCnfMst.yobi4_kbn   ")
            .AppendLine(" ,T070PrtLblCnfMst.yobi5_kbn   ")
            .AppendLine(" ,T070PrtLblCnfMst.yobi6_kbn   ")
            .AppendLine(" ,T070PrtLblCnfMst.yobi7_kbn   ")
            .AppendLine(" ,T070PrtLblCnfMst.yobi8_kbn   ")
            .AppendLine(" ,T070PrtLblCnfMst.yobi9_kbn   ")
            .AppendLine(" ,T070PrtLblCnfMst.yobi10_kbn   ")
            .AppendLine(" ,T070PrtLblCnfMst.RcdAplSttYmd   ")
            .AppendLine(" ,T070PrtLblCnfMst.RcdAplTmtYmd   ")
            .AppendLine(" ,T070PrtLblCnfMst.toroku_ymd   ")
            .AppendLine(" ,T070PrtLblCnfMst.koshin_ymd   ")
            .AppendLine(" ,T070PrtLblCnfMst.koshin_login_group_id   ")
            .AppendLine(" ,T070PrtLblCnfMst.koshin_login_user_id   ")
            .AppendLine(" ,T070PrtLblCnfMst.yupacket_shitei_kbn   ")
            .AppendLine(" ,T070PrtLblCnfMst.convenience_uketori_kbn   ")
            .AppendLine(" ,T070PrtLblCnfMst.ittai_picking_kbn   ")
            .AppendLine(" ,T070PrtLblCnfMst.ittai_paid_kbn   ")
            .AppendLine(" ,T070PrtLblCnfMst.fuka_service_kbn   ")
            .AppendLine(" ,T070PrtLblCnfMst.shiteibasyo_direct_kbn   ")
            .AppendLine(" FROM T070PrtLblCnfMst")
            ' WHERE 1=1 lets every filter line start with AND, so any condition can be added or
            ' removed without special handling of the first one.
            .AppendLine(" WHERE 1=1  ")
            ' The four key values are fixed '0' string literals rather than values reached through
            ' SystemContext; this is the only difference from GetCurrentPrtLblCnfMstDataById.
            .AppendLine(" AND T070PrtLblCnfMst.com_member_id = '0'")
            .AppendLine(" AND T070PrtLblCnfMst.com_pc_id = '0'")
            .AppendLine(" AND T070PrtLblCnfMst.login_group_id = '0'")
            .AppendLine(" AND T070PrtLblCnfMst.login_user_id = '0'")
        End With

        Try
            ' The statement text is complete before CreatePreparedQuery is called; no parameters
            ' are bound, so every value is already inside the SQL string.
            cmd = dAccess.CreatePreparedQuery(Sql.ToString)
            cmd.Fill(lDt)
        Catch ex As Exception
            Throw ex
        Finally
            ' cmd stays Nothing if CreatePreparedQuery itself throws, so this check keeps Finally
            ' from raising a NullReferenceException that would replace the original error.
            If Not cmd Is Nothing Then
                cmd.Dispose()
            End If

        End Try

        Return lDt
    End Function

    ''' <summary>
    ''' DBから最新のT070PrtLblCnfMst(印字設定マスタ)データを取得します。
    ''' </summary>
    ''' <returns>T070PrtLblCnfMst(印字設定マスタ)データの一覧が返却されます。</returns>
    Public Function GetCurrentPrtLblCnfMstDataById(ByVal UseId As String, ByVal dAccess As DataAccess) As DataTable
        ' Returns the rows for the running context. Member and PC come from ComMemberID and
        ' ComPcID and the group from LoginGroupID, but the user comes from the UseId argument
        ' rather than LoginUserID, so a caller can look up another user under the same member, PC
        ' and group. Unlike GetPrtLblCnfMstData, login_group_id is compared as stored, without
        ' RTRIM. Zero matching rows give an empty DataTable, not Nothing.
        Dim lDt As DataTable
        Dim Dr As DataRow
        Dim cmd As PreparedQuery
        Dim Sql As StringBuilder

        lDt = New DataTable
        Dr = Nothing
        cmd = Nothing
        Sql = New StringBuilder

        With Sql

            .AppendLine(" SELECT                         ")
            .AppendLine("  T070PrtLblCnfMst.comprint_no   ")
            .AppendLine(" ,T070PrtLblCnfMst.comprint_eda_no   ")
            .AppendLine(" ,T070PrtLblCnfMst.use_kbn   ")
            .AppendLine(" ,T070PrtLblCnfMst.yupac_shitei_kbn   ")
            .AppendLine(" ,T070PrtLblCnfMst.yubin_mail_shitei_kbn   ")
            .AppendLine(" ,T070PrtLblCnfMst.teikei_yubin_shitei_kbn   ")
            .AppendLine(" ,T070PrtLblCnfMst.teikeigai_yubin_shitei_kbn   ")
            .AppendLine(" ,T070PrtLblCnfMst.haitatsushitei_zon_shitei_kbn   ")
            .AppendLine(" ,T070PrtLblCnfMst.pospacket_shitei_kbn   ")
            .AppendLine(" ,T070PrtLblCnfMst.atena_label_shitei_kbn   ")
            .AppendLine(" ,T070PrtLblCnfMst.yupac_motobarai_shitei_kbn   ")
            .AppendLine(" ,T070PrtLblCnfMst.yupac_chakubarai_shitei_kbn   ")
            .AppendLine(" ,T070PrtLblCnfMst.yupac_daibiki_shitei_kbn   ")
            .AppendLine(" ,T070PrtLblCnfMst.yupac_security_shitei_kbn   ")
            .AppendLine(" ,T070PrtLblCnfMst.yupac_child_shitei_kbn   ")
            .AppendLine(" ,T070PrtLblCnfMst.yupac_reizo_shitei_kbn   ")
            .AppendLine(" ,T070PrtLblCnfMst.yupac_ofuku_shitei_kbn   ")
            .AppendLine(" ,T070PrtLblCnfMst.yupac_kuko_shitei_kbn   ")
            .AppendLine(" ,T070PrtLblCnfMst.yupac_golf_shitei_kbn   ")
            .AppendLine(" ,T070PrtLblCnfMst.yupac_ski_shitei_kbn   ")
            .AppendLine(" ,T070PrtLblCnfMst.yupac_hagaki_shitei_kbn   ")
            .AppendLine(" ,T070PrtLblCnfMst.yubin_daibiki_shitei_kbn   ")
            .AppendLine(" ,T070PrtLblCnfMst.yubin_kakitome_shitei_kbn   ")
            .AppendLine(" ,T070PrtLblCnfMst.yubin_kani_kakitome_shitei_kbn   ")
            .AppendLine(" ,T070PrtLblCnfMst.yubin_tkiroku_shitei_kbn   ")
            .AppendLine(" ,T070PrtLblCnfMst.uketen_hikae_shitei_kbn   ")
            .AppendLine(" ,T070PrtLblCnfMst.yobi1_kbn   ")
            .AppendLine(" ,T070PrtLblCnfMst.yobi2_kbn   ")
            .AppendLine(" ,T070PrtLblCnfMst.yobi3_kbn   ")
            .AppendLine(" ,T070PrtLblCnfMst.yobi4_kbn   ")
            .AppendLine(" ,T070PrtLblCnfMst.yobi5_kbn   ")
            .AppendLine(" ,T070PrtLblCnfMst.yobi6_kbn   ")
            .AppendLine(" ,T070PrtLblCnfMst.yobi7_kbn   ")
            .AppendLine(" ,T070PrtLblCnfMst.yobi8_kbn   ")
            .AppendLine(" ,T070PrtLblCnfMst.yobi9_kbn   ")
            .AppendLine(" ,T070PrtLblCnfMst.yobi10_kbn   ")
            .AppendLine(" ,T070PrtLblCnfMst.RcdAplSttYmd   ")
            .AppendLine(" ,T070PrtLblCnfMst.RcdAplTmtYmd   ")
            .AppendLine(" ,T070PrtLblCnfMst.toroku_ymd   ")
            .AppendLine(" ,T070PrtLblCnfMst.koshin_ymd   ")
            .AppendLine(" ,T070PrtLblCnfMst.koshin_login_group_id   ")
            .AppendLine(" ,T070PrtLblCnfMst.koshin_login_user_id   ")
            .AppendLine(" ,T070PrtLblCnfMst.yupacket_shitei_kbn   ")
            .AppendLine(" ,T070PrtLblCnfMst.convenience_uketori_kbn   ")
            .AppendLine(" ,T070PrtLblCnfMst.ittai_picking_kbn   ")
            .AppendLine(" ,T070PrtLblCnfMst.ittai_paid_kbn   ")
            .AppendLine(" ,T070PrtLblCnfMst.fuka_service_kbn   ")
            .AppendLine(" ,T070PrtLblCnfMst.shiteibasyo_direct_kbn   ")
            .AppendLine(" FROM T070PrtLblCnfMst")
            .AppendLine(" WHERE 1=1  ")
            ' Each GetSqlCharForString result is appended right after '=', so it must yield a
            ' complete SQL literal; the same helper builds every filter and value in this class.
            .AppendLine(" AND T070PrtLblCnfMst.com_member_id = " + GetSqlCharForString(ComMemberID))
            .AppendLine(" AND T070PrtLblCnfMst.com_pc_id = " + GetSqlCharForString(ComPcID))
            .AppendLine(" AND T070PrtLblCnfMst.login_group_id = " + GetSqlCharForString(LoginGroupID))
            ' UseId alone fills the login_user_id filter; LoginUserID from SystemContext plays no
            ' part in this query.
            .AppendLine(" AND T070PrtLblCnfMst.login_user_id = " + GetSqlCharForString(UseId))
        End With

        Try
            cmd = dAccess.CreatePreparedQuery(Sql.ToString)
            ' Fill loads the matching rows into lDt; the command is disposed in Finally whether
            ' Fill succeeds or throws.
            cmd.Fill(lDt)
        Catch ex As Exception
            Throw ex
        Finally
            If Not cmd Is Nothing Then
                cmd.Dispose()
            End If

        End Try

        Return lDt
    End Function

    ''' <summary>
    ''' 指定したIDでDBからデータを取得し直します
    ''' </summary>
    ''' <param name="argUserId">ログインユーザーID</param>
    Public Sub SetPrtLblCnfMstDataById(ByVal argUserId As String, ByVal dAccess As DataAccess)
        ' Seeds rows for a user. Each row keyed '0' is inserted again with com_member_id =
        ' ComMemberID, com_pc_id = ComPcID, login_group_id = one space and login_user_id =
        ' argUserId. Example: if GetPrtLblCnfMstDataById returns 3 rows and argUserId is U1, three
        ' INSERTs run, each copying one row's settings under the key (ComMemberID, ComPcID, ' ',
        ' U1). Existing rows for that key are not deleted first. With no transaction here, a
        ' failure on the second INSERT leaves the first row in place.
        Dim lDt As DataTable
        Dim Dr As DataRow
        Dim cmd As PreparedQuery
        Dim Sql As StringBuilder

        lDt = New DataTable
        Dr = Nothing
        cmd = Nothing
        Sql = New StringBuilder

        ' The empty DataTable created above is replaced at once by the query result; only this
        ' result drives the loop.
        lDt = GetPrtLblCnfMstDataById(dAccess)
        ' With no rows keyed '0', the method returns before building any INSERT, so nothing is
        ' written and no error is raised.
        If lDt.Rows.Count = 0 Then
            Return
        End If

        Try
            For Each Dr In lDt.Rows
                ' A new StringBuilder per row is needed; reusing the previous one would append a
                ' second INSERT to the text of the first.
                Sql = New StringBuilder
                With Sql
                    .AppendLine(" INSERT INTO T070PrtLblCnfMst                        ")
                    ' The column order in this list must match the VALUES order below position for
                    ' position. The four key columns come first here but are absent from the
                    ' SELECT, so their values come from arguments and SystemContext instead of Dr.
                    .AppendLine(" (com_member_id  ")
                    .AppendLine(" ,com_pc_id  ")
                    .AppendLine(" ,login_group_id  ")
                    .AppendLine(" ,login_user_id  ")
                    .AppendLine(" ,comprint_no   ")
                    .AppendLine(" ,comprint_eda_no   ")
                    .AppendLine(" ,use_kbn   ")
                    .AppendLine(" ,yupac_shitei_kbn   ")
                    .AppendLine(" ,yubin_mail_shitei_kbn   ")
                    .AppendLine(" ,teikei_yubin_shitei_kbn   ")
                    .AppendLine(" ,teikeigai_yubin_shitei_kbn   ")
                    .AppendLine(" ,haitatsushitei_zon_shitei_kbn   ")
                    .AppendLine(" ,pospacket_shitei_kbn   ")
                    .AppendLine(" ,atena_label_shitei_kbn   ")
                    .AppendLine(" ,yupac_motobarai_shitei_kbn   ")
                    .AppendLine(" ,yupac_chakubarai_shitei_kbn   ")
                    .AppendLine(" ,yupac_daibiki_shitei_kbn   ")
                    .AppendLine(" ,yupac_security_shitei_kbn   ")
                    .AppendLine(" ,yupac_child_shitei_kbn   ")
                    .AppendLine(" ,yupac_reizo_shitei_kbn   ")
                    .AppendLine(" ,yupac_ofuku_shitei_kbn   ")
                    .AppendLine(" ,yupac_kuko_shitei_kbn   ")
                    .AppendLine(" ,yupac_golf_shitei_kbn   ")
                    .AppendLine(" ,yupac_ski_shitei_kbn   ")
                    .AppendLine(" ,yupac_hagaki_shitei_kbn   ")
                    .AppendLine(" ,yubin_daibiki_shitei_kbn   ")
                    .AppendLine(" ,yubin_kakitome_shitei_kbn   ")
                    .AppendLine(" ,yubin_kani_kakitome_shitei_kbn   ")
                    .AppendLine(" ,yubin_tkiroku_shitei_kbn   ")
                    .AppendLine(" ,uketen_hikae_shitei_kbn   ")
                    .AppendLine(" ,yobi1_kbn   ")
                    .AppendLine(" ,yobi2_kbn   ")
                    .AppendLine(" ,yobi3_kbn   ")
                    .AppendLine(" ,yobi4_kbn   ")
                    .AppendLine(" ,yobi5_kbn   ")
                    .AppendLine(" ,yobi6_kbn   ")
                    .AppendLine(" ,yobi7_kbn   ")
                    .AppendLine(" ,yobi8_kbn   ")
                    .AppendLine(" ,yobi9_kbn   ")
                    .AppendLine(" ,yobi10_kbn   ")
                    .AppendLine(" ,RcdAplSttYmd   ")
                    .AppendLine(" ,RcdAplTmtYmd   ")
                    .AppendLine(" ,toroku_ymd   ")
                    .AppendLine(" ,koshin_ymd   ")
                    .AppendLine(" ,koshin_login_group_id   ")
                    .AppendLine(" ,koshin_login_user_id   ")
                    .AppendLine(" ,yupacket_shitei_kbn   ")
                    .AppendLine(" ,convenience_uketori_kbn   ")
                    .AppendLine(" ,ittai_picking_kbn   ")
                    .AppendLine(" ,ittai_paid_kbn   ")
                    .AppendLine(" ,fuka_service_kbn   ")
                    .AppendLine(" ,shiteibasyo_direct_kbn   ")
                    .AppendLine("  )VALUES(   ")
                    ' No comma precedes the first value; every later value line starts with ',',
                    ' which keeps the list well-formed when a line is added or removed.
                    .AppendLine(GetSqlCharForString(ComMemberID))
                    .AppendLine("," + GetSqlCharForString(ComPcID))
                    ' login_group_id is always written as Space(1), a single space, and never as
                    ' LoginGroupID, so rows made here do not carry the caller's group.
                    ' GetPrtLblCnfMstData compares this column through RTRIM.
                    .AppendLine("," + GetSqlCharForString(Space(1)))
                    .AppendLine("," + GetSqlCharForString(argUserId))
                    ' Each Dr(...) value is an Object taken by column name and passed to
                    ' GetSqlCharForString, whatever its column type in the DataTable, so every
                    ' copied value goes into the SQL text through the same helper.
                    .AppendLine("," + GetSqlCharForString(Dr("comprint_no")))
                    .AppendLine("," + GetSqlCharForString(Dr("comprint_eda_no")))
                    .AppendLine("," + GetSqlCharForString(Dr("use_kbn")))
                    .AppendLine("," + GetSqlCharForString(Dr("yupac_shitei_kbn")))
                    .AppendLine("," + GetSqlCharForString(Dr("yubin_mail_shitei_kbn")))
                    .AppendLine("," + GetSqlCharForString(Dr("teikei_yubin_shitei_kbn")))
                    .AppendLine("," + GetSqlCharForString(Dr("teikeigai_yubin_shitei_kbn")))
                    .AppendLine("," + GetSqlCharForString(Dr("haitatsushitei_zon_shitei_kbn")))
                    .AppendLine("," + GetSqlCharForString(Dr("pospacket_shitei_kbn")))
                    .AppendLine("," + GetSqlCharForString(Dr("atena_label_shitei_kbn")))
                    .AppendLine("," + GetSqlCharForString(Dr("yupac_motobarai_shitei_kbn")))
                    .AppendLine("," + GetSqlCharForString(Dr("yupac_chakubarai_shitei_kbn")))
                    .AppendLine("," + GetSqlCharForString(Dr("yupac_daibiki_shitei_kbn")))
                    .AppendLine("," + GetSqlCharForString(Dr("yupac_security_shitei_kbn")))
                    .AppendLine("," + GetSqlCharForString(Dr("yupac_child_shitei_kbn")))
                    .AppendLine("," + GetSqlCharForString(Dr("yupac_reizo_shitei_kbn")))
                    .AppendLine("," + GetSqlCharForString(Dr("yupac_ofuku_shitei_kbn")))
                    .AppendLine("," + GetSqlCharForString(Dr("yupac_kuko_shitei_kbn")))
                    .AppendLine("," + GetSqlCharForString(Dr("yupac_golf_shitei_kbn")))
                    .AppendLine("," + GetSqlCharForString(Dr("yupac_ski_shitei_kbn")))
                    .AppendLine("," + GetSqlCharForString(Dr("yupac_hagaki_shitei_kbn")))
                    .AppendLine("," + GetSqlCharForString(Dr("yubin_daibiki_shitei_kbn")))
                    .AppendLine("," + GetSqlCharForString(Dr("yubin_kakitome_shitei_kbn")))
                    .AppendLine("," + GetSqlCharForString(Dr("yubin_kani_kakitome_shitei_kbn")))
                    .AppendLine("," + GetSqlCharForString(Dr("yubin_tkiroku_shitei_kbn")))
                    .AppendLine("," + GetSqlCharForString(Dr("uketen_hikae_shitei_kbn")))
                    .AppendLine("," + GetSqlCharForString(Dr("yobi1_kbn")))
                    .AppendLine("," + GetSqlCharForString(Dr("yobi2_kbn")))
                    .AppendLine("," + GetSqlCharForString(Dr("yobi3_kbn")))
                    .AppendLine("," + GetSqlCharForString(Dr("yobi4_kbn")))
                    .AppendLine("," + GetSqlCharForString(Dr("yobi5_kbn")))
                    .AppendLine("," + GetSqlCharForString(Dr("yobi6_kbn")))
                    .AppendLine("," + GetSqlCharForString(Dr("yobi7_kbn")))
                    .AppendLine("," + GetSqlCharForString(Dr("yobi8_kbn")))
                    .AppendLine("," + GetSqlCharForString(Dr("yobi9_kbn")))
                    .AppendLine("," + GetSqlCharForString(Dr("yobi10_kbn")))
                    ' RcdAplSttYmd and RcdAplTmtYmd are copied unchanged, so a seeded row keeps
                    ' the source row's values for both.
                    .AppendLine("," + GetSqlCharForString(Dr("RcdAplSttYmd")))
                    .AppendLine("," + GetSqlCharForString(Dr("RcdAplTmtYmd")))
                    ' toroku_ymd and koshin_ymd are not copied from Dr; both take the
                    ' ConvertSqlDate() expression, built anew for each row.
                    .AppendLine("," + ConvertSqlDate())
                    .AppendLine("," + ConvertSqlDate())
                    ' koshin_login_group_id and koshin_login_user_id take LoginGroupID and
                    ' LoginUserID, not argUserId, so they can differ from the row's own
                    ' login_user_id.
                    .AppendLine("," + GetSqlCharForString(LoginGroupID))
                    .AppendLine("," + GetSqlCharForString(LoginUserID))
                    ' These six columns follow the koshin columns in both the column list and the
                    ' VALUES list, the same position they hold in the SELECT.
                    .AppendLine("," + GetSqlCharForString(Dr("yupacket_shitei_kbn")))
                    .AppendLine("," + GetSqlCharForString(Dr("convenience_uketori_kbn")))
                    .AppendLine("," + GetSqlCharForString(Dr("ittai_picking_kbn")))
                    .AppendLine("," + GetSqlCharForString(Dr("ittai_paid_kbn")))
                    .AppendLine("," + GetSqlCharForString(Dr("fuka_service_kbn")))
                    .AppendLine("," + GetSqlCharForString(Dr("shiteibasyo_direct_kbn")))
                    .AppendLine("  )   ")
                End With

                cmd = dAccess.CreatePreparedQuery(Sql.ToString)
                ' Each row is written by its own statement; ExecuteNoQuery runs it immediately,
                ' before the next row's SQL is built.
                cmd.ExecuteNoQuery()
                ' Disposing and clearing cmd inside the loop means Finally only disposes a command
                ' whose execution threw, never one that was already disposed.
                cmd.Dispose()
                cmd = Nothing
            Next
        Catch ex As Exception
            Throw ex
        Finally
            If Not cmd Is Nothing Then
                cmd.Dispose()
            End If
        End Try

    End Sub

    ''' <summary>
    ''' T070PrtLblCnfMst(印字設定マスタ)データを取得します
    ''' </summary>
    ''' <param name="argMemberId">メンバーID</param>
    ''' <param name="argPcId">PCID</param>
    ''' <param name="argLoginUserId">ログインユーザーID</param>
    ''' <param name="argLoginGroupId">ログイングループID</param>
    ''' <param name="dDataAccess">データアクセスオブジェクト</param>
    Public Function GetPrtLblCnfMstData(ByVal argMemberId As String _
                                       , ByVal argPcId As String _
                                       , ByVal argLoginUserId As String _
                                       , ByVal argLoginGroupId As String _
                                       , ByVal dDataAccess As DataAccess) As DataTable
        ' Returns the rows for a key given entirely by arguments, without SystemContext. The
        ' argument order (member, PC, user, group) differs from the WHERE order (group before
        ' user), so swapping those two strings still compiles but filters on the wrong values.
        ' login_group_id is wrapped in RTRIM, so a stored 'G1   ' matches argLoginGroupId 'G1',
        ' while trailing spaces in the argument are kept. SetPrtLblCnfMstData uses this result
        ' both to decide whether anything exists and as the data to reinsert.
        Dim lDt As DataTable
        Dim Dr As DataRow
        Dim cmd As PreparedQuery
        Dim Sql As StringBuilder

        lDt = New DataTable
        Dr = Nothing
        cmd = Nothing
        Sql = New StringBuilder

        With Sql

            .AppendLine(" SELECT                         ")
            .AppendLine("  T070PrtLblCnfMst.comprint_no   ")
            .AppendLine(" ,T070PrtLblCnfMst.comprint_eda_no   ")
            .AppendLine(" ,T070PrtLblCnfMst.use_kbn   ")
            .AppendLine(" ,T070PrtLblCnfMst.yupac_shitei_kbn   ")
            .AppendLine(" ,T070PrtLblCnfMst.yubin_mail_shitei_kbn   ")
            .AppendLine(" ,T070PrtLblCnfMst.teikei_yubin_shitei_kbn   ")
            .AppendLine(" ,T070PrtLblCnfMst.teikeigai_yubin_shitei_kbn   ")
            .AppendLine(" ,T070PrtLblCnfMst.haitatsushitei_zon_shitei_kbn   ")
            .AppendLine(" ,T070PrtLblCnfMst.pospacket_shitei_kbn   ")
            .AppendLine(" ,T070PrtLblCnfMst.atena_label_shitei_kbn   ")
            .AppendLine(" ,T070PrtLblCnfMst.yupac_motobarai_shitei_kbn   ")
            .AppendLine(" ,T070PrtLblCnfMst.yupac_chakubarai_shitei_kbn   ")
            .AppendLine(" ,T070PrtLblCnfMst.yupac_daibiki_shitei_kbn   ")
            .AppendLine(" ,T070PrtLblCnfMst.yupac_security_shitei_kbn   ")
            .AppendLine(" ,T070PrtLblCnfMst.yupac_child_shitei_kbn   ")
            .AppendLine(" ,T070PrtLblCnfMst.yupac_reizo_shitei_kbn   ")
            .AppendLine(" ,T070PrtLblCnfMst.yupac_ofuku_shitei_kbn   ")
            .AppendLine(" ,T070PrtLblCnfMst.yupac_kuko_shitei_kbn   ")
            .AppendLine(" ,T070PrtLblCnfMst.yupac_golf_shitei_kbn   ")
            .AppendLine(" ,T070PrtLblCnfMst.yupac_ski_shitei_kbn   ")
            .AppendLine(" ,T070PrtLblCnfMst.yupac_hagaki_shitei_kbn   ")
            .AppendLine(" ,T070PrtLblCnfMst.yubin_daibiki_shitei_kbn   ")
            .AppendLine(" ,T070PrtLblCnfMst.yubin_kakitome_shitei_kbn   ")
            .AppendLine(" ,T070PrtLblCnfMst.yubin_kani_kakitome_shitei_kbn   ")
            .AppendLine(" ,T070PrtLblCnfMst.yubin_tkiroku_shitei_kbn   ")
            .AppendLine(" ,T070PrtLblCnfMst.uketen_hikae_shitei_kbn   ")
            .AppendLine(" ,T070PrtLblCnfMst.yobi1_kbn   ")
            .AppendLine(" ,T070PrtLblCnfMst.yobi2_kbn   ")
            .AppendLine(" ,T070PrtLblCnfMst.yobi3_kbn   ")
            .AppendLine(" ,T070PrtLblCnfMst.yobi4_kbn   ")
            .AppendLine(" ,T070PrtLblCnfMst.yobi5_kbn   ")
            .AppendLine(" ,T070PrtLblCnfMst.yobi6_kbn   ")
            .AppendLine(" ,T070PrtLblCnfMst.yobi7_kbn   ")
            .AppendLine(" ,T070PrtLblCnfMst.yobi8_kbn   ")
            .AppendLine(" ,T070PrtLblCnfMst.yobi9_kbn   ")
            .AppendLine(" ,T070PrtLblCnfMst.yobi10_kbn   ")
            .AppendLine(" ,T070PrtLblCnfMst.RcdAplSttYmd   ")
            .AppendLine(" ,T070PrtLblCnfMst.RcdAplTmtYmd   ")
            .AppendLine(" ,T070PrtLblCnfMst.toroku_ymd   ")
            .AppendLine(" ,T070PrtLblCnfMst.koshin_ymd   ")
            .AppendLine(" ,T070PrtLblCnfMst.koshin_login_group_id   ")
            .AppendLine(" ,T070PrtLblCnfMst.koshin_login_user_id   ")
            .AppendLine(" ,T070PrtLblCnfMst.yupacket_shitei_kbn   ")
            .AppendLine(" ,T070PrtLblCnfMst.convenience_uketori_kbn   ")
            .AppendLine(" ,T070PrtLblCnfMst.ittai_picking_kbn   ")
            .AppendLine(" ,T070PrtLblCnfMst.ittai_paid_kbn   ")
            .AppendLine(" ,T070PrtLblCnfMst.fuka_service_kbn   ")
            .AppendLine(" ,T070PrtLblCnfMst.shiteibasyo_direct_kbn   ")
            .AppendLine(" FROM T070PrtLblCnfMst")
            .AppendLine(" WHERE 1=1  ")
            .AppendLine(" AND T070PrtLblCnfMst.com_member_id = " + GetSqlCharForString(argMemberId))
            .AppendLine(" AND T070PrtLblCnfMst.com_pc_id = " + GetSqlCharForString(argPcId))
            ' Only this column is trimmed; com_member_id, com_pc_id and login_user_id are compared
            ' without RTRIM.
            .AppendLine(" AND RTRIM(T070PrtLblCnfMst.login_group_id) = " + GetSqlCharForString(argLoginGroupId))
            .AppendLine(" AND T070PrtLblCnfMst.login_user_id = " + GetSqlCharForString(argLoginUserId))
        End With

        Try
            cmd = dDataAccess.CreatePreparedQuery(Sql.ToString)
            cmd.Fill(lDt)
        Catch ex As Exception
            Throw ex
        Finally
            If Not cmd Is Nothing Then
                cmd.Dispose()
            End If

        End Try

        Return lDt
    End Function

    ''' <summary>
    ''' T070PrtLblCnfMst(印字設定マスタ)データを登録します
    ''' </summary>
    ''' <param name="argMemberId">メンバーID</param>
    ''' <param name="argPcId">PCID</param>
    ''' <param name="argLoginUserId">ログインユーザーID</param>
    ''' <param name="argLoginGroupId">ログイングループID</param>
    ''' <param name="argUpdateLoginGroupId">更新ログイングループID</param>
    ''' <param name="dDataAccess">データアクセスオブジェクト</param>
    Public Sub SetPrtLblCnfMstData(ByVal argMemberId As String _
                                   , ByVal argPcId As String _
                                   , ByVal argLoginUserId As String _
                                   , ByVal argLoginGroupId As String _
                                   , ByVal argUpdateLoginGroupId As String _
                                   , ByVal dDataAccess As DataAccess)
        ' Moves one key's rows to another login group. It reads the rows for (argMemberId,
        ' argPcId, argLoginGroupId, argLoginUserId), deletes by member, PC and user, then inserts
        ' each row it read with login_group_id = argUpdateLoginGroupId. Example: key (M1, P1, G1,
        ' U1) matches 2 rows and argUpdateLoginGroupId is G2. The result is 2 rows keyed (M1, P1,
        ' G2, U1) with the same settings but new toroku_ymd and koshin_ymd. If
        ' argUpdateLoginGroupId equals argLoginGroupId, the same rows are rewritten with fresh
        ' dates.
        Dim lDt As DataTable
        Dim Dr As DataRow
        Dim cmd As PreparedQuery
        Dim Sql As StringBuilder

        lDt = New DataTable
        Dr = Nothing
        cmd = Nothing
        Sql = New StringBuilder

        ' 該当データを取得
        lDt = GetPrtLblCnfMstData(argMemberId, argPcId, argLoginUserId, argLoginGroupId, dDataAccess)
        ' If the old key has no rows, the method returns before the delete, so the table is left
        ' untouched.
        If lDt.Rows.Count = 0 Then
            Return
        End If

        ' 該当データを削除
        ' ログイングループ項目がないため、以下の条件式でよし
        DeletePrtLblCnfMstData(argMemberId, argPcId, argLoginUserId, dDataAccess)

        ' 取得データを再登録
        Try
            ' The rows to insert come from lDt, which was read before the delete; reversing that
            ' order would leave nothing to reinsert. The delete sits outside this Try, so its
            ' failure propagates before any insert. Because no transaction is opened here, a
            ' failure among these inserts leaves the deleted rows gone and only some of them
            ' reinserted.
            For Each Dr In lDt.Rows
                Sql = New StringBuilder
                With Sql
                    .AppendLine(" INSERT INTO T070PrtLblCnfMst                        ")
                    .AppendLine(" (com_member_id  ")
                    .AppendLine(" ,com_pc_id  ")
                    .AppendLine(" ,login_group_id  ")
                    .AppendLine(" ,login_user_id  ")
                    .AppendLine(" ,comprint_no   ")
                    .AppendLine(" ,comprint_eda_no   ")
                    .AppendLine(" ,use_kbn   ")
                    .AppendLine(" ,yupac_shitei_kbn   ")
                    .AppendLine(" ,yubin_mail_shitei_kbn   ")
                    .AppendLine(" ,teikei_yubin_shitei_kbn   ")
                    .AppendLine(" ,teikeigai_yubin_shitei_kbn   ")
                    .AppendLine(" ,haitatsushitei_zon_shitei_kbn   ")
                    .AppendLine(" ,pospacket_shitei_kbn   ")
                    .AppendLine(" ,atena_label_shitei_kbn   ")
                    .AppendLine(" ,yupac_motobarai_shitei_kbn   ")
                    .AppendLine(" ,yupac_chakubarai_shitei_kbn   ")
                    .AppendLine(" ,yupac_daibiki_shitei_kbn   ")
                    .AppendLine(" ,yupac_security_shitei_kbn   ")
                    .AppendLine(" ,yupac_child_shitei_kbn   ")
                    .AppendLine(" ,yupac_reizo_shitei_kbn   ")
                    .AppendLine(" ,yupac_ofuku_shitei_kbn   ")
                    .AppendLine(" ,yupac_kuko_shitei_kbn   ")
                    .AppendLine(" ,yupac_golf_shitei_kbn   ")
                    .AppendLine(" ,yupac_ski_shitei_kbn   ")
                    .AppendLine(" ,yupac_hagaki_shitei_kbn   ")
                    .AppendLine(" ,yubin_daibiki_shitei_kbn   ")
                    .AppendLine(" ,yubin_kakitome_shitei_kbn   ")
                    .AppendLine(" ,yubin_kani_kakitome_shitei_kbn   ")
                    .AppendLine(" ,yubin_tkiroku_shitei_kbn   ")
                    .AppendLine(" ,uketen_hikae_shitei_kbn   ")
                    .AppendLine(" ,yobi1_kbn   ")
                    .AppendLine(" ,yobi2_kbn   ")
                    .AppendLine(" ,yobi3_kbn   ")
                    .AppendLine(" ,yobi4_kbn   ")
                    .AppendLine(" ,yobi5_kbn   ")
                    .AppendLine(" ,yobi6_kbn   ")
                    .AppendLine(" ,yobi7_kbn   ")
                    .AppendLine(" ,yobi8_kbn   ")
                    .AppendLine(" ,yobi9_kbn   ")
                    .AppendLine(" ,yobi10_kbn   ")
                    .AppendLine(" ,RcdAplSttYmd   ")
                    .AppendLine(" ,RcdAplTmtYmd   ")
                    .AppendLine(" ,toroku_ymd   ")
                    .AppendLine(" ,koshin_ymd   ")
                    .AppendLine(" ,koshin_login_group_id   ")
                    .AppendLine(" ,koshin_login_user_id   ")
                    .AppendLine(" ,yupacket_shitei_kbn   ")
                    .AppendLine(" ,convenience_uketori_kbn   ")
                    .AppendLine(" ,ittai_picking_kbn   ")
                    .AppendLine(" ,ittai_paid_kbn   ")
                    .AppendLine(" ,fuka_service_kbn   ")
                    .AppendLine(" ,shiteibasyo_direct_kbn   ")
                    .AppendLine("  )VALUES(   ")
                    .AppendLine(GetSqlCharForString(argMemberId))
                    .AppendLine("," + GetSqlCharForString(argPcId))
                    ' Only login_group_id changes: argUpdateLoginGroupId replaces the group used
                    ' in the lookup, while member, PC and user keep the values that found the
                    ' rows.
                    .AppendLine("," + GetSqlCharForString(argUpdateLoginGroupId))
                    .AppendLine("," + GetSqlCharForString(argLoginUserId))
                    .AppendLine("," + GetSqlCharForString(Dr("comprint_no")))
                    .AppendLine("," + GetSqlCharForString(Dr("comprint_eda_no")))
                    .AppendLine("," + GetSqlCharForString(Dr("use_kbn")))
                    .AppendLine("," + GetSqlCharForString(Dr("yupac_shitei_kbn")))
                    .AppendLine("," + GetSqlCharForString(Dr("yubin_mail_shitei_kbn")))
                    .AppendLine("," + GetSqlCharForString(Dr("teikei_yubin_shitei_kbn")))
                    .AppendLine("," + GetSqlCharForString(Dr("teikeigai_yubin_shitei_kbn")))
                    .AppendLine("," + GetSqlCharForString(Dr("haitatsushitei_zon_shitei_kbn")))
                    .AppendLine("," + GetSqlCharForString(Dr("pospacket_shitei_kbn")))
                    .AppendLine("," + GetSqlCharForString(Dr("atena_label_shitei_kbn")))
                    .AppendLine("," + GetSqlCharForString(Dr("yupac_motobarai_shitei_kbn")))
                    .AppendLine("," + GetSqlCharForString(Dr("yupac_chakubarai_shitei_kbn")))
                    .AppendLine("," + GetSqlCharForString(Dr("yupac_daibiki_shitei_kbn")))
                    .AppendLine("," + GetSqlCharForString(Dr("yupac_security_shitei_kbn")))
                    .AppendLine("," + GetSqlCharForString(Dr("yupac_child_shitei_kbn")))
                    .AppendLine("," + GetSqlCharForString(Dr("yupac_reizo_shitei_kbn")))
                    .AppendLine("," + GetSqlCharForString(Dr("yupac_ofuku_shitei_kbn")))
                    .AppendLine("," + GetSqlCharForString(Dr("yupac_kuko_shitei_kbn")))
                    .AppendLine("," + GetSqlCharForString(Dr("yupac_golf_shitei_kbn")))
                    .AppendLine("," + GetSqlCharForString(Dr("yupac_ski_shitei_kbn")))
                    .AppendLine("," + GetSqlCharForString(Dr("yupac_hagaki_shitei_kbn")))
                    .AppendLine("," + GetSqlCharForString(Dr("yubin_daibiki_shitei_kbn")))
                    .AppendLine("," + GetSqlCharForString(Dr("yubin_kakitome_shitei_kbn")))
                    .AppendLine("," + GetSqlCharForString(Dr("yubin_kani_kakitome_shitei_kbn")))
                    .AppendLine("," + GetSqlCharForString(Dr("yubin_tkiroku_shitei_kbn")))
                    .AppendLine("," + GetSqlCharForString(Dr("uketen_hikae_shitei_kbn")))
                    .AppendLine("," + GetSqlCharForString(Dr("yobi1_kbn")))
                    .AppendLine("," + GetSqlCharForString(Dr("yobi2_kbn")))
                    .AppendLine("," + GetSqlCharForString(Dr("yobi3_kbn")))
                    .AppendLine("," + GetSqlCharForString(Dr("yobi4_kbn")))
                    .AppendLine("," + GetSqlCharForString(Dr("yobi5_kbn")))
                    .AppendLine("," + GetSqlCharForString(Dr("yobi6_kbn")))
                    .AppendLine("," + GetSqlCharForString(Dr("yobi7_kbn")))
                    .AppendLine("," + GetSqlCharForString(Dr("yobi8_kbn")))
                    .AppendLine("," + GetSqlCharForString(Dr("yobi9_kbn")))
                    .AppendLine("," + GetSqlCharForString(Dr("yobi10_kbn")))
                    ' RcdAplSttYmd and RcdAplTmtYmd are carried over from the row read before the
                    ' delete.
                    .AppendLine("," + GetSqlCharForString(Dr("RcdAplSttYmd")))
                    .AppendLine("," + GetSqlCharForString(Dr("RcdAplTmtYmd")))
                    ' toroku_ymd is reset as well as koshin_ymd, so the reinserted row does not
                    ' keep the registration date that was read into lDt.
                    .AppendLine("," + ConvertSqlDate())
                    .AppendLine("," + ConvertSqlDate())
                    ' The koshin login columns come from SystemContext, not from the arguments, so
                    ' they show the running context's group and user even when the arguments name
                    ' another user.
                    .AppendLine("," + GetSqlCharForString(LoginGroupID))
                    .AppendLine("," + GetSqlCharForString(LoginUserID))
                    .AppendLine("," + GetSqlCharForString(Dr("yupacket_shitei_kbn")))
                    .AppendLine("," + GetSqlCharForString(Dr("convenience_uketori_kbn")))
                    .AppendLine("," + GetSqlCharForString(Dr("ittai_picking_kbn")))
                    .AppendLine("," + GetSqlCharForString(Dr("ittai_paid_kbn")))
                    .AppendLine("," + GetSqlCharForString(Dr("fuka_service_kbn")))
                    .AppendLine("," + GetSqlCharForString(Dr("shiteibasyo_direct_kbn")))
                    .AppendLine("  )   ")
                End With

                cmd = dDataAccess.CreatePreparedQuery(Sql.ToString)
                cmd.ExecuteNoQuery()
                ' Clearing cmd after Dispose keeps Finally from disposing a command that already
                ' completed.
                cmd.Dispose()
                cmd = Nothing
            Next
        Catch ex As Exception
            Throw ex
        Finally
            If Not cmd Is Nothing Then
                cmd.Dispose()
            End If
        End Try

    End Sub

    ''' <summary>
    ''' T070PrtLblCnfMst(印字設定マスタ)データを削除します
    ''' </summary>
    ''' <param name="argMemberId">メンバーID</param>
    ''' <param name="argPcId">PCID</param>
    ''' <param name="argLoginUserId">ログインユーザーID</param>
    ''' <param name="dDataAccess">データアクセスオブジェクト</param>
    Private Sub DeletePrtLblCnfMstData(ByVal argMemberId As String _
                                       , ByVal argPcId As String _
                                       , ByVal argLoginUserId As String _
                                       , ByVal dDataAccess As DataAccess)
        ' Removes every row for the member, PC and user, whatever its login_group_id. When called
        ' from SetPrtLblCnfMstData, it therefore also removes rows under groups other than
        ' argLoginGroupId, and those rows are not reinserted. Being Private, it is reached here
        ' only through SetPrtLblCnfMstData, after that method has confirmed at least one row
        ' exists.
        Dim cmd As PreparedQuery
        Dim Sql As StringBuilder

        cmd = Nothing
        Sql = New StringBuilder

        With Sql
            ' There is no RTRIM or group filter here. With no match, ExecuteNoQuery affects no
            ' rows and no error is raised.
            .AppendLine(" DELETE FROM T070PrtLblCnfMst  ")
            .AppendLine(" WHERE com_member_id = " + GetSqlCharForString(argMemberId))
            .AppendLine(" AND com_pc_id = " + GetSqlCharForString(argPcId))
            .AppendLine(" AND login_user_id = " + GetSqlCharForString(argLoginUserId))
        End With

        Try
            cmd = dDataAccess.CreatePreparedQuery(Sql.ToString)
            cmd.ExecuteNoQuery()
        Catch ex As Exception
            Throw ex
        Finally
            ' cmd is Nothing only when CreatePreparedQuery threw; otherwise the single command is
            ' disposed here after the delete runs or fails.
            If Not cmd Is Nothing Then
                cmd.Dispose()
            End If
        End Try
    End Sub

End Class
