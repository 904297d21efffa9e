' Shared helpers for the label print client: existence checks against transaction and master
' tables, typed conversion of input values, check-digit validation, drop-down list loading, print
' layout lookup, serial numbering and branch-linkage print values. For existence checks, rows
' carrying FIELD_NM, FIELD_TYPE and INPUT_VALUE are converted by ConvertValue, grouped into key
' dictionaries, topped up with session identifiers from SystemContext and passed to FileOutEntity.
' IsEnableCheckDigit validates a number by removing its last digit and rebuilding it with
' AddDigit. Several queries read SystemContext to limit results to the current member, PC, group
' and user. The read-only date field list pairs each listed field name with a code ("01" or "03")
' and holds each name once under variant "1" and once under variant "2".
Imports System.Collections.ObjectModel
Imports System.Text

Imports Byd.Connection
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Configuration
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Utility
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Entity
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Controls

''' <summary>
''' ロジカル処理選択画面 共通処理
''' </summary>
''' <remarks></remarks>
Public Class LabelPrintQueries

    ''' <summary>日付型項目判定値群</summary>
    Friend Shared ReadOnly _DateFormatItemList As ReadOnlyCollection(Of ValueSet(Of String, String, String)) = _
        (New List(Of ValueSet(Of String, String, String)) From {
            New ValueSet(Of String, String, String)("uketsuke_ymd", "01", "1"),
            New ValueSet(Of String, String, String)("haisoyoteidd_ymd", "01", "1"),
            New ValueSet(Of String, String, String)("hassou_ymd", "01", "1"),
            New ValueSet(Of String, String, String)("syukka_kigen_ymd", "01", "1"),
            New ValueSet(Of String, String, String)("tochaku_kigen_ymd", "01", "1"),
            New ValueSet(Of String, String, String)("haitatsushitei_ymd", "01", "1"),
            New ValueSet(Of String, String, String)("play_ymd", "01", "1"),
            New ValueSet(Of String, String, String)("fukurosyuka_ymd", "01", "1"),
            New ValueSet(Of String, String, String)("syuka_ymd", "01", "1"),
            New ValueSet(Of String, String, String)("matome_kakikomi_ymd", "01", "1"),
            New ValueSet(Of String, String, String)("matome_nyukin_ymd", "01", "1"),
            New ValueSet(Of String, String, String)("matome_keiri_ymd", "01", "1"),
            New ValueSet(Of String, String, String)("torikomi_ymd", "03", "1"),
            New ValueSet(Of String, String, String)("saki_renkeijushin_ymd", "03", "1"),
            New ValueSet(Of String, String, String)("syuyaku_ymd", "03", "1"),
            New ValueSet(Of String, String, String)("saki_renkeisoshin_ymd", "03", "1"),
            New ValueSet(Of String, String, String)("okuriprint_ymd", "03", "1"),
            New ValueSet(Of String, String, String)("hikaeprint_ymd", "03", "1"),
            New ValueSet(Of String, String, String)("yoyakumake_ymd", "03", "1"),
            New ValueSet(Of String, String, String)("khikiukemake_ymd", "03", "1"),
            New ValueSet(Of String, String, String)("tsuiseki_no_ymd", "03", "1"),
            New ValueSet(Of String, String, String)("unchincalc_ymd", "03", "1"),
            New ValueSet(Of String, String, String)("todoke_mailmake_ymd", "03", "1"),
            New ValueSet(Of String, String, String)("goirai_mailsoshin_ymd", "03", "1"),
            New ValueSet(Of String, String, String)("sashidashiprint_ymd", "03", "1"),
            New ValueSet(Of String, String, String)("juryosyoprint_ymd", "03", "1"),
            New ValueSet(Of String, String, String)("oguchifdmake_ymd", "03", "1"),
            New ValueSet(Of String, String, String)("okuripreprint_ymd", "03", "1"),
            New ValueSet(Of String, String, String)("khikiuke_sagyo_ymd", "03", "1"),
            New ValueSet(Of String, String, String)("haikan_sagyo_ymd", "03", "1"),
            New ValueSet(Of String, String, String)("jiko_sagyo_ymd", "03", "1"),
            New ValueSet(Of String, String, String)("daibikisokin_sagyo_ymd", "03", "1"),
            New ValueSet(Of String, String, String)("toroku_ymd", "03", "1"),
            New ValueSet(Of String, String, String)("koshin_ymd", "03", "1"),
            New ValueSet(Of String, String, String)("field_yobi07", "01", "1"),
            New ValueSet(Of String, String, String)("uketsuke_ymd", "01", "2"),
            New ValueSet(Of String, String, String)("haisoyoteidd_ymd", "01", "2"),
            New ValueSet(Of String, String, String)("hassou_ymd", "01", "2"),
            New ValueSet(Of String, String, String)("syukka_kigen_ymd", "01", "2"),
            New ValueSet(Of String, String, String)("tochaku_kigen_ymd", "01", "2"),
            New ValueSet(Of String, String, String)("haitatsushitei_ymd", "01", "2"),
            New ValueSet(Of String, String, String)("play_ymd", "01", "2"),
            New ValueSet(Of String, String, String)("fukurosyuka_ymd", "01", "2"),
            New ValueSet(Of String, String, String)("syuka_ymd", "01", "2"),
            New ValueSet(Of String, String, String)("matome_kakikomi_ymd", "01", "2"),
            New ValueSet(Of String, String, String)("matome_nyukin_ymd", "01", "2"),
            New ValueSet(Of String, String, String)("matome_keiri_ymd", "01", "2"),
            New ValueSet(Of String, String, String)("torikomi_ymd", "03", "2"),
            New ValueSet(Of String, String, String)("saki_renkeijushin_ymd", "03", "2"),
            New ValueSet(Of String, String, String)("syuyaku_ymd", "03", "2"),
            New ValueSet(Of String, String, String)("saki_renkeisoshin_ymd", "03", "2"),
            New ValueSet(Of String, String, String)("okuriprint_ymd", "03", "2"),
            New ValueSet(Of String, String, String)("hikaeprint_ymd", "03", "2"),
            New ValueSet(Of String, String, String)("yoyakumake_ymd", "03", "2"),
            New ValueSet(Of String, String, String)("khikiukemake_ymd", "03", "2"),
            New ValueSet(Of String, String, String)("tsuiseki_no_ymd", "03", "2"),
            New ValueSet(Of String, String, String)("unchincalc_ymd", "03", "2"),
            New ValueSet(Of String, String, String)("todoke_mailmake_ymd", "03", "2"),
            New ValueSet(Of String, String, String)("goirai_mailsoshin_ymd", "03", "2"),
            New ValueSet(Of String, String, String)("sashidashiprint_ymd", "03", "2"),
            New ValueSet(Of String, String, String)("juryosyoprint_ymd", "03", "2"),
            New ValueSet(Of String, String, String)("oguchifdmake_ymd", "03", "2"),
            New ValueSet(Of String, String, String)("okuripreprint_ymd", "03", "2"),
            New ValueSet(Of String, String, String)("khikiuke_sagyo_ymd", "03", "2"),
            New ValueSet(Of String, String, String)("haikan_sagyo_ymd", "03", "2"),
            New ValueSet(Of String, String, String)("jiko_sagyo_ymd", "03", "2"),
            New ValueSet(Of String, String, String)("daibikisokin_sagyo_ymd", "03", "2"),
            New ValueSet(Of String, String, String)("toroku_ymd", "03", "2"),
            New ValueSet(Of String, String, String)("koshin_ymd", "03", "2"),
            New ValueSet(Of String, String, String)("field_yobi07", "01", "2")
            }).AsReadOnly()

    ''' <summary>
    ''' T070DpcPlnTrxHerの重複チェック
    ''' </summary>
    ''' <param name="checkKeys"></param>
    ''' <param name="filterSyubetsu"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function isDuplicateRecord(ByVal checkKeys As EnumerableRowCollection(Of DataRow), ByVal filterSyubetsu As String) As Boolean
        ' Starts as True, so for types "1" and "2" with no recognised field names no table is
        ' queried and True is returned.
        Dim result As Boolean = True

        Try

            ' filterSyubetsu picks the target: "1" and "2" both check the three T070DpcPlnTrxHer
            ' tables, while "3" to "6" each check one master table.
            Select Case filterSyubetsu
                Case "1", "2"
                    Dim keys1 As New Dictionary(Of String, Object)()
                    Dim keys2 As New Dictionary(Of String, Object)()
                    Dim keys3 As New Dictionary(Of String, Object)()

                    ' The three field lists split the incoming names by table: names in the first
                    ' list go to table _1, the second to _2, the third to _3. A name found in none
                    ' of them is dropped, and a name in more than one list goes only to the first
                    ' matching group.
                    Dim table1To3Fields As List(Of String) = T070DpcPlnTrxHer.PlnTrxHerPart1
                    Dim table4To5Fields As List(Of String) = T070DpcPlnTrxHer.PlnTrxHerPart2
                    Dim table6Fields As List(Of String) = T070DpcPlnTrxHer.PlnTrxHerPart3

                    For Each row As DataRow In checkKeys
                        ' Names are trimmed and lower-cased so they match the field lists and the
                        ' lower-case session keys. A name repeated in checkKeys makes
                        ' Dictionary.Add throw, which the handler below logs and rethrows.
                        Dim fieldName As String = row("FIELD_NM").ToString().ToLower().Trim()

                        If table1To3Fields.Contains(fieldName) Then
                            keys1.Add(fieldName, ConvertValue(row))
                        ElseIf table4To5Fields.Contains(fieldName) Then
                            keys2.Add(fieldName, ConvertValue(row))
                        ElseIf table6Fields.Contains(fieldName) Then
                            keys3.Add(fieldName, ConvertValue(row))
                        End If
                    Next

                    ' One FileOutEntity serves all three table checks.
                    Dim entity As New FileOutEntity()

                    ' A group is checked only if it holds at least one field. The four session
                    ' identifiers are added so the lookup is limited to the current member, PC,
                    ' group and user.
                    If keys1.Count > 0 Then
                        keys1.Add("com_member_id", SystemContext.ComMemberID)
                        keys1.Add("com_pc_id", SystemContext.ComPcID)
                        keys1.Add("login_group_id", SystemContext.LoginGroupID)
                        keys1.Add("login_user_id", SystemContext.LoginUserID)

                        result = entity.IsExistsTableDataTr(DataAccess.GetInstance(), "T070DpcPlnTrxHer_1", keys1)
                    End If

                    ' The second and third groups are queried only while result is still True. The
                    ' final value is True only when every non-empty group's check returned True,
                    ' so a False from table _1 skips tables _2 and _3.
                    If (result AndAlso keys2.Count > 0) Then
                        keys2.Add("com_member_id", SystemContext.ComMemberID)
                        keys2.Add("com_pc_id", SystemContext.ComPcID)
                        keys2.Add("login_group_id", SystemContext.LoginGroupID)
                        keys2.Add("login_user_id", SystemContext.LoginUserID)

                        result = entity.IsExistsTableDataTr(DataAccess.GetInstance(), "T070DpcPlnTrxHer_2", keys2)
                    End If

                    If (result AndAlso keys3.Count > 0) Then
                        keys3.Add("com_member_id", SystemContext.ComMemberID)
                        keys3.Add("com_pc_id", SystemContext.ComPcID)
                        keys3.Add("login_group_id", SystemContext.LoginGroupID)
                        keys3.Add("login_user_id", SystemContext.LoginUserID)

                        result = entity.IsExistsTableDataTr(DataAccess.GetInstance(), "T070DpcPlnTrxHer_3", keys3)
                    End If

                Case Else

                    ' For the other types, all rows become one key dictionary, with no filtering
                    ' by field list.
                    Dim keys As Dictionary(Of String, Object) = Nothing

                    If checkKeys.Count > 0 Then
                        ' ToDictionary keys on the trimmed, lower-cased FIELD_NM. Two rows with
                        ' the same name raise an exception that ends in the Catch below.
                        keys = checkKeys.ToDictionary(Function(row As DataRow) row("FIELD_NM").ToString().Trim().ToLower(), _
                                               Function(row As DataRow) ConvertValue(row))
                    Else
                        keys = New Dictionary(Of String, Object)()
                    End If

                    ' Session identifiers are added only when the caller did not supply them. A
                    ' com_member_id, com_pc_id or login_user_id row from checkKeys therefore
                    ' overrides the SystemContext value.
                    If Not keys.ContainsKey("com_member_id") Then
                        keys.Add("com_member_id", SystemContext.ComMemberID)
                    End If
                    If Not keys.ContainsKey("com_pc_id") Then
                        keys.Add("com_pc_id", SystemContext.ComPcID)
                    End If
                    If Not keys.ContainsKey("login_user_id") Then
                        keys.Add("login_user_id", SystemContext.LoginUserID)
                    End If

                    Dim tableName As String = String.Empty

                    ' Each type maps to its master table and sets the default for login_group_id.
                    Select Case filterSyubetsu
                        Case "3"
                            tableName = "T070CliMst"
                            If Not keys.ContainsKey("login_group_id") Then
                                ' When the shared-customer flag CommonCust is 0, the group key is
                                ' a single space instead of the login group; otherwise the current
                                ' group is used. Type "4" follows the same pattern with CommonPdt,
                                ' and type "5" with CommonKiji.
                                keys.Add("login_group_id", IIf(SystemContext.CommonCust = 0, " ", SystemContext.LoginGroupID))
                            End If
                        Case "4"
                            tableName = "T070PdtMst"
                            If Not keys.ContainsKey("login_group_id") Then
                                keys.Add("login_group_id", IIf(SystemContext.CommonPdt = 0, " ", SystemContext.LoginGroupID))
                            End If
                        ' Type "6" has no shared flag and always uses the current login group.
                        Case "6"
                            tableName = "T070GrpDlivryPlcMst"
                            If Not keys.ContainsKey("login_group_id") Then
                                keys.Add("login_group_id", SystemContext.LoginGroupID)
                            End If
                        Case "5"
                            tableName = "T070AtcMst"
                            If Not keys.ContainsKey("login_group_id") Then
                                keys.Add("login_group_id", IIf(SystemContext.CommonKiji = 0, " ", SystemContext.LoginGroupID))
                            End If
                    End Select

                    Dim entity As New FileOutEntity()

                    ' For type "3", a first check uses kokyaku_key_cd alone against T070CliMst,
                    ' with none of the session keys. The full-key check below runs only if that
                    ' first check returns True. If kokyaku_key_cd is absent, the first check is
                    ' skipped.
                    If filterSyubetsu = "3" Then
                        If keys.ContainsKey("kokyaku_key_cd") Then
                            Dim temp As New Dictionary(Of String, Object)()
                            temp.Add("kokyaku_key_cd", keys("kokyaku_key_cd"))
                            result = entity.IsExistsTableData(DataAccess.GetInstance(), "T070CliMst", temp)
                        End If
                    End If

                    If result Then
                        result = entity.IsExistsTableData(DataAccess.GetInstance(), tableName, keys)
                    End If
            End Select

        Catch ex As Exception
            ' The error is logged and rethrown, so callers receive the exception rather than a
            ' return value.
            result = False
            WriteErrLog.WriteErrLog(ex)
            Throw ex
        End Try

        Return result
    End Function

    ''' <summary>
    ''' DataRowの値を変換する。
    ''' </summary>
    ''' <param name="row">変換対象の行</param>
    ''' <returns>変換後の値</returns>
    ''' <remarks></remarks>
    Private Shared Function ConvertValue(ByVal row As DataRow) As Object
        ' Turns a row's INPUT_VALUE into the type named by FIELD_TYPE: "1" for text, "2" for a
        ' number, "3" for a date. Any other FIELD_TYPE leaves the result as Nothing.
        Dim result As Object = Nothing
        Dim value As Object = row("INPUT_VALUE")

        Select Case row("FIELD_TYPE").ToString()
            Case "1"
                ' A String passes through unchanged and Nothing becomes DBNull.Value. Any other
                ' object, including a DBNull read from the row, is replaced by its ToString text.
                If TypeOf (value) Is String Then
                    result = value
                ElseIf value Is Nothing Then
                    result = DBNull.Value
                Else
                    result = value.ToString()
                End If
            Case "2"

                ' Values that already have a numeric type are kept unchanged. Text is parsed with
                ' the current culture and NumberStyles.Number, which accepts thousands separators
                ' and a decimal point.
                If TypeOf (value) Is Int32 OrElse TypeOf (value) Is Int64 OrElse TypeOf (value) Is Single OrElse TypeOf (value) Is Double OrElse TypeOf (value) Is Decimal Then
                    result = value
                ElseIf value Is Nothing Then
                    result = DBNull.Value
                Else
                    Dim num32 As Integer = 0
                    Dim numf As Double = 0
                    ' Integer is tried before Double. For example, "1,234" gives the Integer 1234
                    ' under a culture with comma grouping; "3.5" and "3000000000" (too large for
                    ' Integer) give Doubles; "abc" gives DBNull.Value.
                    If Integer.TryParse(value.ToString(), System.Globalization.NumberStyles.Number, System.Globalization.CultureInfo.CurrentCulture, num32) Then
                        result = num32
                    ElseIf Double.TryParse(value.ToString(), System.Globalization.NumberStyles.Number, System.Globalization.CultureInfo.CurrentCulture, numf) Then
                        result = numf
                    Else
                        result = DBNull.Value
                    End If
                End If
            Case "3"

                If TypeOf (value) Is DateTime Then
                    result = value
                ElseIf value Is Nothing Then
                    result = DBNull.Value
                Else
                    ' The initial value is overwritten by TryParse and is used only when parsing
                    ' succeeds.
                    Dim temp As DateTime = DateTime.Now()
                    ' Under AssumeLocal, text without an offset is read as local time. Text that
                    ' cannot be parsed becomes DBNull.Value rather than an error.
                    If DateTime.TryParse(value.ToString(), System.Globalization.CultureInfo.CurrentCulture, System.Globalization.DateTimeStyles.AssumeLocal, temp) Then
                        result = temp
                    Else
                        result = DBNull.Value
                    End If
                End If
        End Select

        Return result
    End Function

    ''' <summary>
    ''' コンボボックスデータを設定するメソッド
    ''' </summary>
    ''' <remarks></remarks>
    Public Function SelectPrintNoDropDownItems() As DropDownItems
        ' Builds the print-number combo list: the value is comprint_no and the display text is the
        ' trimmed report_type_nm.
        Dim returnValue As DropDownItems = Nothing
        Dim sql As New StringBuilder

        Try
            Dim dt As DataTable = T070PrtLblCnfMst.SelectPrintNoDropDownItems()
            returnValue = New DropDownItems()

            ' A blank pair is added first, so the list opens with an empty choice ahead of the
            ' database rows.
            returnValue.Add(String.Empty, String.Empty)

            ' Rows are added in the order that T070PrtLblCnfMst.SelectPrintNoDropDownItems returns
            ' them.
            For Each row As DataRow In dt.Rows
                Dim strValue As String
                Dim strName As String

                strValue = row("comprint_no").ToString()
                strName = row("report_type_nm").ToString().Trim()

                returnValue.Add(strValue, strName)
            Next
            dt.Dispose()

        Catch ex As Exception
            ' Errors are logged and rethrown, so no list is returned on failure.
            WriteErrLog.WriteErrLog(ex)
            Throw ex
        Finally
        End Try

        Return returnValue

    End Function

    ''' <summary>
    ''' コンボボックスデータを設定するメソッド
    ''' </summary>
    ''' <remarks></remarks>
    Public Function SelectSakiMemberDropDownItems() As DropDownItems
        ' Follows the print-number list pattern but is fed from
        ' T070MemberHndlngPlcLnkageDic.GetSakiMemberUserList, whose rows carry VALUE_MEMBER and
        ' DISPLAY_MEMBER columns.
        Dim returnValue As DropDownItems = Nothing
        Dim sql As New StringBuilder

        Try
            Dim dt As DataTable = T070MemberHndlngPlcLnkageDic.GetSakiMemberUserList()
            returnValue = New DropDownItems()

            returnValue.Add(String.Empty, String.Empty)

            For Each row As DataRow In dt.Rows
                Dim strValue As String
                Dim strName As String

                strValue = row("VALUE_MEMBER").ToString()
                strName = row("DISPLAY_MEMBER").ToString().Trim()

                returnValue.Add(strValue, strName)
            Next
            dt.Dispose()

        Catch ex As Exception
            WriteErrLog.WriteErrLog(ex)
            Throw ex
        Finally
        End Try

        Return returnValue

    End Function

    ''' <summary>
    ''' 文字列がnullまたは空白（スペース）であるかを判定する
    ''' </summary>
    ''' <param name="value"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Friend Shared Function IsNullOrWhiteSpace(ByVal value As String) As Boolean
        ' Trim removes leading and trailing white space, so "   " and Nothing both give True,
        ' while " a " gives False.
        Return String.IsNullOrEmpty(value) OrElse String.IsNullOrEmpty(value.Trim())
    End Function

    ''' <summary>
    ''' 連番情報取得
    ''' </summary>
    ''' <param name="accessor">トランザクション用</param>
    ''' <param name="numberType"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Friend Shared Function GetNumberingData(ByVal accessor As Byd.Connection.DataAccess, _
                                            ByVal numberType As String) As Integer
        ' -1 is returned when fetching the number fails, because the exception is logged and not
        ' rethrown. Callers need to test for this value.
        Dim Count As Integer = -1
        Dim errFlg As Boolean = False

        Try

            ' The transaction opens on the caller's accessor and ends within this call: it is
            ' committed when GetNo succeeds and rolled back when GetNo throws.
            accessor.BeginTransaction()

            Count = T070Numbering.GetNo(accessor, numberType)

        Catch ex As Exception
            errFlg = True
            WriteErrLog.WriteErrLog(ex, False)
        Finally
            ' errFlg, set only in the Catch, makes Finally choose Rollback over Commit.
            If errFlg = False Then
                accessor.Commit()
            Else
                accessor.Rollback()
            End If

        End Try

        Return Count
    End Function


    ''' <summary>
    ''' 指定した追跡No.が既に存在していればTrue、存在していなければFalseを返す。
    ''' </summary>
    ''' <param name="tsuisekiNo">追跡No.</param>
    ''' <param name="yubinSyubetsu">郵便種別（０：郵便物　≠０：郵便物以外）</param>
    ''' <returns>True:存在する場合、False:存在しない場合</returns>
    Friend Shared Function IsExistsTsuisekiNo(ByVal tsuisekiNo As String, _
                                              ByVal yubinSyubetsu As String) As Boolean
        ' Counts rows matching the tracking number across the joined part 1 and part 3 tables and
        ' returns True when the count is above zero.
        Dim returnValue As Boolean = False
        Dim sql As New StringBuilder()
        sql.Append("select")
        sql.Append("  count(1) as cnt")  'レコード数
        sql.Append(" from ")
        sql.Append(" T070DpcPlnTrxHer_1 trn1")
        ' The join pairs part 1 and part 3 rows on the four session columns plus kanri_no. No
        ' condition ties these columns to the current session, so rows of every member, PC, group
        ' and user are counted.
        sql.Append(" inner join T070DpcPlnTrxHer_3 as trn3 on (")
        sql.Append("   trn1.com_member_id = trn3.com_member_id ")
        sql.Append("   and trn1.com_pc_id = trn3.com_pc_id")
        sql.Append("   and trn1.login_group_id = trn3.login_group_id")
        sql.Append("   and trn1.login_user_id = trn3.login_user_id")
        sql.Append("   and trn1.kanri_no = trn3.kanri_no")
        sql.Append(" )")
        sql.Append(" where ")
        ' Only part 3 rows with del_kbn '0' are counted.
        sql.Append(" trn3.del_kbn = " + SqlHelper.GetSqlCharForString("0"))
        ' Values are written into the SQL text through SqlHelper.GetSqlCharForString rather than
        ' bound as parameters.
        sql.Append(" and trn1.tsuiseki_no = " + SqlHelper.GetSqlCharForString(tsuisekiNo))
        ' A yubinSyubetsu of "0" restricts the count to yubin_sbt '0'. Any other value restricts
        ' it to yubin_sbt other than '0'.
        If (yubinSyubetsu = "0") Then
            sql.Append(" and trn1.yubin_sbt = " + SqlHelper.GetSqlCharForString("0"))
        Else
            sql.Append(" and trn1.yubin_sbt <> " + SqlHelper.GetSqlCharForString("0"))
        End If

        Dim sqlQuery As PreparedQuery = Nothing
        Try
            sqlQuery = DataAccess.GetInstance().CreatePreparedQuery(sql.ToString())
            Dim result As Object = sqlQuery.ExecuteScalar()
            ' Only a ValueType scalar is read as a count. Nothing, or a DBNull (a reference type),
            ' leaves the answer False.
            If result IsNot Nothing AndAlso TypeOf (result) Is ValueType Then
                Dim count As Long = Core.ReplaceNullValueAsLong(result, 0)
                returnValue = count > 0
            End If
        Catch ex As Exception
            Throw ex
        Finally
            ' The query is closed and disposed whether the count succeeded or threw.
            If sqlQuery IsNot Nothing Then
                sqlQuery.Close()
                sqlQuery.Dispose()
                sqlQuery = Nothing
            End If
        End Try
        Return returnValue
    End Function

    ''' <summary>
    ''' 伝票番号がモジュラス13でチェックデジットが有効かを返す。
    ''' </summary>
    ''' <param name="no">伝票番号</param>
    ''' <param name="digitType">チェックデジット方式</param>
    ''' <param name="tsuisekiNoLength"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function IsEnableCheckDigit(ByVal no As Decimal, _
                                              ByVal digitType As String, _
                                              ByVal tsuisekiNoLength As Integer) As Boolean
        ' Except for method "0", the last digit is dropped by dividing by 10 and truncating,
        ' then recomputed with AddDigit and compared with the full number. Example with method "7": 1234564 gives
        ' 123456, which gives 1234564 again, so it is valid; 1234565 is rejected.
        Dim digitWork As Decimal = no
        If Not digitType.Trim.Equals("0") Then
            digitWork = digitWork / 10
            digitWork = Decimal.Truncate(digitWork)
        End If
        ' For method "0", digitWork stays equal to no and AddDigit returns it unchanged, so every
        ' number passes. An unknown method code makes AddDigit throw, and that exception
        ' propagates from here.
        digitWork = AddDigit(digitWork, digitType)
        Return digitWork = no
    End Function


    '　指定したモジュラスチェック方法にて、チェックデジットを加算する
    Friend Shared Function AddDigit(ByVal okuriNo As Decimal, _
                                    ByVal kind As String) As Decimal
        ' Appends a check digit to okuriNo using the method named in kind, returning okuriNo times
        ' 10 plus that digit. Method "0" is the exception and returns the number as it is.
        Dim rtnValue As Decimal
        Dim j As Integer
        Dim waru As Integer
        Dim k As Integer
        Dim digit_suryo As Long

        Try

            If kind.Trim.Equals("7") = True Then

                ' For "7", the added digit is okuriNo mod 7, computed as okuriNo minus its
                ' truncated quotient times 7, then added to okuriNo shifted one place left.
                rtnValue = (okuriNo * 10) + okuriNo - (Int(okuriNo / 7) * 7)

            ElseIf kind.Trim.Equals("9") = True Then

                ' "9" works the same way with divisor 9. For example, 123456 leaves 123456 -
                ' 13717*9 = 3, giving 1234563.
                rtnValue = (okuriNo * 10) + okuriNo - (Int(okuriNo / 9) * 9)

            ElseIf kind.Trim.Equals("103") = True Then

                ' "103" weights every digit by 3, sums them, and takes the digit that brings the
                ' sum up to the next multiple of ten.
                j = 0
                k = okuriNo.ToString.Length - 1
                digit_suryo = 0

                For j = 0 To (okuriNo.ToString.Length - 1)

                    ' Digits are read from the right using k; with a uniform weight the order does
                    ' not change the sum. For 123: (3+2+1)*3 = 18, 18 mod 10 = 8, the check digit
                    ' is 10-8 = 2, and the result is 1232.
                    digit_suryo = digit_suryo + (CInt(okuriNo.ToString.Substring(k, 1)) * 3)
                    k = k - 1

                Next

                waru = digit_suryo Mod 10

                ' A sum already divisible by ten gives a check digit of 0 instead of 10, so the
                ' check digit stays a single digit.
                If waru <> 0 Then
                    waru = 10 - waru
                Else
                    waru = 0
                End If


                rtnValue = (okuriNo * 10) + waru

            ElseIf kind.Trim.Equals("1031") = True Then

                ' "1031" alternates weights 3 and 1, starting from the rightmost digit.
                j = 0
                k = okuriNo.ToString.Length - 1
                digit_suryo = 0
                ' setsaido holds the current weight: True means the digit gets weight 3. It flips
                ' after each digit.
                Dim setsaido As Boolean = True

                ' For 123: 3*3 + 2*1 + 1*3 = 14, 14 mod 10 = 4, the check digit is 10-4 = 6, and
                ' the result is 1236.
                For j = 0 To okuriNo.ToString.Length - 1
                    If setsaido = True Then
                        digit_suryo = digit_suryo + (CInt(okuriNo.ToString.Substring(k, 1)) * 3)
                        setsaido = False
                    Else
                        digit_suryo = digit_suryo + CInt(okuriNo.ToString.Substring(k, 1))
                        setsaido = True
                    End If
                    k = k - 1
                Next

                waru = digit_suryo Mod 10

                If waru <> 0 Then
                    waru = 10 - waru
                Else
                    waru = 0
                End If

                rtnValue = (okuriNo * 10) + waru

            ElseIf kind.Trim.Equals("0") = True Then

                ' Method "0" adds no digit and returns the number unchanged.
                rtnValue = okuriNo

            Else
                ' Any other method code raises ApplicationException, which the Catch below passes
                ' on to the caller.
                Throw New ApplicationException("存在しないモジュラスチェック方法")

            End If

        Catch ex As Exception
            Throw ex

        End Try

        Return rtnValue

    End Function

    ''' <summary>
    ''' T070PrtLblCnfMstから条件に一致する単票名とレイアウトデータを取得する
    ''' </summary>
    ''' <param name="comprint_no"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function SelectT070PrtLblCnfMst(ByVal comprint_no As String) As DataTable

        ' Reads T070PrtLblCnfMst rows for the given comprint_no, limited to the current session's
        ' member, PC, group and user.
        Dim returnValue As New DataTable()

        Dim conditions As New Dictionary(Of String, Object)

        conditions.Add("com_member_id", SystemContext.ComMemberID)
        conditions.Add("com_pc_id", SystemContext.ComPcID)
        conditions.Add("login_group_id", SystemContext.LoginGroupID)
        conditions.Add("login_user_id", SystemContext.LoginUserID)
        '単票識別キーのみ条件に残す
        conditions.Add("comprint_no", comprint_no)

        ' The SQL text and the bindings are both built from the same conditions dictionary, so
        ' every key gets a :c_ placeholder and a matching bound value.
        Dim sql As String = SelectT070PrtLblCnfMstSql(conditions)

        Using sqlQuery As PreparedQuery = DataAccess.GetInstance().CreatePreparedQuery(sql)
            Try
                'パラメータの設定
                For Each item As KeyValuePair(Of String, Object) In conditions
                    ' Parameter names carry the "c_" prefix to match the ":c_{key}" placeholders
                    ' produced by SelectT070PrtLblCnfMstSql.
                    sqlQuery.Bind(String.Format("c_{0}", item.Key), item.Value)
                Next

                ' Fill loads the matching rows into returnValue. No match gives an empty table
                ' rather than Nothing.
                sqlQuery.Fill(returnValue)
            Catch ex As Exception
                ' Errors are logged and rethrown.
                WriteErrLog.WriteErrLog(ex)
                Throw ex
            Finally
                ' Close runs in Finally, and Using then disposes the query, on both success and
                ' failure.
                sqlQuery.Close()
            End Try
        End Using

        Return returnValue

    End Function

    Private Shared Function SelectT070PrtLblCnfMstSql(ByVal conditions As Dictionary(Of String, Object)) As String

        ' Each key becomes "key = :c_key". For example, {com_member_id, comprint_no} gives "where
        ' com_member_id = :c_com_member_id and comprint_no = :c_comprint_no". Only the keys enter
        ' the SQL text; the values are bound by the caller.
        Dim conditionStrings As IEnumerable(Of String) = conditions.Select(Function(key) String.Format("{0} = :c_{0}", key.Key))

        Dim sql As New StringBuilder
        sql.Append("select * from T070PrtLblCnfMst ")
        ' With an empty dictionary no where clause is added, so every row is selected.
        If conditionStrings.Count > 0 Then
            sql.Append("where ")
            sql.Append(String.Join(" and ", conditionStrings.ToArray()))
        End If

        Return sql.ToString()
    End Function

    ''' <summary>
    ''' 支店連携印字項目取得
    ''' </summary>
    ''' <param name="lin_shop_seq">連携支店シーケンス</param>
    ''' <returns>支店連携印字項目</returns>
    ''' <remarks></remarks>
    Public Shared Function GetShitenRenkeiPrm(ByVal lin_shop_seq As String) As Hashtable

        ' Returns a Hashtable of branch-linkage print items. It returns Nothing when the member's
        ' linkage setting is neither "1" nor "2", when setting "1" finds no row for a sequence
        ' other than "*", or on error.
        Dim returnValue As Hashtable = Nothing

        Dim oMemberBchShpLnkage As New Z01I01V01.Entity.T070MemberBchShpLnkageDic
        Dim oOffice As New Z01I01V01.Entity.T021Office

        Try

            Dim dt_MemberBchShpLnkage As DataTable = oMemberBchShpLnkage.GetT070MemberBchShpLnkageDicData()
            ' DataTable.Select filters the loaded rows in memory for lin_shop_seq equal to the
            ' trimmed argument, with the value quoted inside the filter expression.
            Dim ar_MemberBchShpLnkage() As DataRow = dt_MemberBchShpLnkage.Select("lin_shop_seq = '" + lin_shop_seq.Trim + "'")
            Dim row_Kanri As DataRow = Nothing
            Dim lin_renkei_syori As String = String.Empty

            ' row_Kanri is Nothing just above, so this block always runs and reads
            ' siten_ren_kahi_kbn from the current member's T070MemberLinDic row.
            If row_Kanri Is Nothing Then
                row_Kanri = T070MemberLinDic.GetMemberLinDic( _
                    SystemContext.ComMemberID, _
                    SystemContext.ComPcID, _
                    SystemContext.LoginUserID)
                lin_renkei_syori = row_Kanri("siten_ren_kahi_kbn").ToString
            End If

            ' siten_ren_kahi_kbn picks the outcome: "1" uses the linkage data and "2" returns
            ' blank shop fields.
            Select Case lin_renkei_syori
                Case "1"
                    'データを取得出来た場合、支店連携印字項目にセット
                    For Each r As DataRow In ar_MemberBchShpLnkage
                        ' Only the first matching row is used, because of the Exit For below. Each
                        ' column goes through ReplaceNullValueAsString, so null values become
                        ' String.Empty.
                        returnValue = New Hashtable
                        returnValue.Add("lin_shop_cop_cd", Core.ReplaceNullValueAsString(r.Item("lin_shop_cop_cd"), String.Empty))
                        returnValue.Add("syuka_iraisaki_tensho_cd", Core.ReplaceNullValueAsString(r.Item("lin_shop_cd"), String.Empty))
                        returnValue.Add("lin_shop_nm", Core.ReplaceNullValueAsString(r.Item("lin_shop_nm"), String.Empty))
                        returnValue.Add("saki_zip", Core.ReplaceNullValueAsString(r.Item("saki_zip"), String.Empty))
                        returnValue.Add("saki_adr1", Core.ReplaceNullValueAsString(r.Item("saki_adr1"), String.Empty))
                        returnValue.Add("saki_adr2", Core.ReplaceNullValueAsString(r.Item("saki_adr2"), String.Empty))
                        returnValue.Add("saki_adr3", Core.ReplaceNullValueAsString(r.Item("saki_adr3"), String.Empty))
                        returnValue.Add("saki_nm1", Core.ReplaceNullValueAsString(r.Item("saki_nm1"), String.Empty))
                        returnValue.Add("saki_nm2", Core.ReplaceNullValueAsString(r.Item("saki_nm2"), String.Empty))
                        returnValue.Add("saki_keisho_kbn", Core.ReplaceNullValueAsString(r.Item("saki_keisho_kbn"), String.Empty))
                        returnValue.Add("saki_tel", Core.ReplaceNullValueAsString(r.Item("saki_tel"), String.Empty))
                        ' syuka_renkei_kbn is "2" when the row's shop name is null or empty, and
                        ' "1" otherwise.
                        If Core.ReplaceNullValueAsString(r.Item("lin_shop_nm"), String.Empty) = String.Empty Then
                            returnValue.Add("syuka_renkei_kbn", "2")
                        Else
                            returnValue.Add("syuka_renkei_kbn", "1")
                        End If
                        Exit For
                    Next
                    '対象データなかった場合、全て空文字とする
                    If ar_MemberBchShpLnkage.Length = 0 AndAlso lin_shop_seq.Trim.Equals("*") Then
                        ' When no row matches, a sequence of "*" yields all twelve keys with blank
                        ' values and syuka_renkei_kbn "1". Any other sequence leaves returnValue
                        ' as Nothing.
                        returnValue = New Hashtable
                        returnValue.Add("lin_shop_cop_cd", String.Empty)
                        returnValue.Add("syuka_iraisaki_tensho_cd", String.Empty)
                        returnValue.Add("lin_shop_nm", String.Empty)
                        returnValue.Add("saki_zip", String.Empty)
                        returnValue.Add("saki_adr1", String.Empty)
                        returnValue.Add("saki_adr2", String.Empty)
                        returnValue.Add("saki_adr3", String.Empty)
                        returnValue.Add("saki_nm1", String.Empty)
                        returnValue.Add("saki_nm2", String.Empty)
                        returnValue.Add("saki_keisho_kbn", String.Empty)
                        returnValue.Add("saki_tel", String.Empty)
                        returnValue.Add("syuka_renkei_kbn", "1")
                    End If

                Case "2"
                    ' Setting "2" returns only four keys, so saki_zip, the address, name and
                    ' telephone keys are absent from the table.
                    returnValue = New Hashtable
                    returnValue.Add("lin_shop_cop_cd", String.Empty)
                    returnValue.Add("syuka_iraisaki_tensho_cd", String.Empty)
                    returnValue.Add("lin_shop_nm", String.Empty)
                    returnValue.Add("syuka_renkei_kbn", "2")
                Case Else
                    'データ取得出来なかった場合、nothingを設定
            End Select

        Catch ex As Exception
            ' Errors are logged and not rethrown; the caller sees Nothing, the same as in the
            ' no-data cases.
            returnValue = Nothing
            Z01I01V01.Utility.WriteErrLog.WriteErrLog(ex)

        Finally
            oMemberBchShpLnkage = Nothing
            oOffice = Nothing
        End Try

        Return returnValue

    End Function

End Class
