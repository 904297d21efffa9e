' Converts imported field values in place and loads the input/output definition tables that drive
' the conversion. Each import field is found through a definition row whose FIELD_NM matches, and
' whose CHECK_S gives the field's position in the import list. Flag fields are normalised to
' "0"/"1". Code fields are looked up in m_MstConvrnCodData by exchange type, and an unknown code
' adds an error detail through InsertTorikomiMeisaiPrint. The table loaders fetch header and
' detail definitions through T070MstStgInpOupHer and T070MstStgInpOupBDw, and record which fields
' are present in class-level flags rather than in return values. AutoProrateItemCount finds
' columns whose repeated values split into the same group sizes, and CreatNewTable builds a row
' per definition carrying the matching import value.
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Utility
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Entity
Imports System.Globalization
Imports jp.pelrora.LabelPrintClient.Z01I01V01.DataAccess
Imports System.Text.RegularExpressions
Imports Byd.Connection
Imports System.Runtime.InteropServices.Marshal
Imports Microsoft.Office.Interop
Partial Public Class COM_FILE_CONVERT

#Region "Member"


    '出力項目定義テーブル





#End Region

    ''' <summary>
    ''' コード変換（フラグ項目）
    ''' </summary>
    ''' <param name="checkConditionTable">出力項目定義テーブルオブジェクト</param>
    ''' <param name="fieldName">項目名称</param>
    ''' <param name="importItemList">取込データリスト</param>
    ''' <param name="LoopCount">繰り返し回数</param>
    ''' <param name="intRenban">エラー連番</param>
    ''' <param name="Syuuseikbn">修正区分</param>
    ''' <remarks></remarks>
    Private Sub ConvertCodeFlg(ByVal checkConditionTable As DataTable, ByVal fieldName As String, _
                            ByRef importItemList As ArrayList, ByVal LoopCount As Integer, _
                            ByRef intRenban As Integer, ByRef Syuuseikbn As String)

        '項目名称（追加したフィールド名）をキーとしてコード変換するフィールドのチェック内容を取得
        Dim codeCheckCondition = From dr In checkConditionTable _
                                 Where dr("FIELD_NM").ToString.Trim() = fieldName _
                                 Select dr

        '変換元データ位置
        Dim sourceIdx As Integer = -1

        '変換元データ位置が有効な場合、コード変換処理を行います
        If codeCheckCondition.Count > 0 AndAlso Integer.TryParse(codeCheckCondition(0)("CHECK_S").ToString(), Globalization.NumberStyles.Any, CultureInfo.CurrentCulture, sourceIdx) Then

            Dim setgFlg As Boolean = False

            ' A negative CHECK_S still parses, but it means the field has no source position, so
            ' nothing is converted. The rows given "-1" in SelectInOutBTbl3 are an example.
            If sourceIdx >= 0 Then

                ' The value is trimmed before matching, so " yes " is treated as "yes". An index
                ' beyond the end of importItemList makes ArrayList throw
                ' ArgumentOutOfRangeException.
                Dim srcItemData As String = importItemList.Item(sourceIdx).ToString.Trim()
                ' "0" is the default, so any value matched by no case below, including an empty
                ' string or "abc", is written back as "0".
                Dim flgConvertCodeData As String = "0"

                '---------------------------------------------------
                '半角大文字へ変換（チェック用）
                '---------------------------------------------------
                Select Case srcItemData.ToUpper()

                    ' "0" and "1" are already in the target form and are kept as trimmed.
                    Case "0", "1"
                        flgConvertCodeData = srcItemData

                    Case "Y", "N"

                        ' The case is chosen on the upper-case form, and IIf compares the
                        ' upper-case form again, so "y" becomes "1" and "n" becomes "0".
                        flgConvertCodeData = IIf(srcItemData.ToUpper = "Y", "1", "0").ToString

                    Case "YES", "NO"

                        ' For example, "Yes" gives "1" and "no" gives "0".
                        flgConvertCodeData = IIf(srcItemData.ToUpper = "YES", "1", "0").ToString

                    Case "TRUE", "FALSE"
                        ' For example, "true" gives "1" and "FALSE" gives "0".
                        flgConvertCodeData = IIf(srcItemData.ToUpper = "TRUE", "1", "0").ToString

                End Select

                ' The normalised value replaces the original at the same position, so later steps
                ' that read this list see "0" or "1".
                importItemList.Item(sourceIdx) = flgConvertCodeData

                ' Commits any pending row edits on the definition table, so their RowState becomes
                ' Unchanged.
                checkConditionTable.AcceptChanges()

            End If

        End If

    End Sub

    ''' <summary>
    ''' コード変換
    ''' </summary>
    ''' <param name="type">種別</param>
    ''' <param name="filterName">画面項目名称</param>
    ''' <param name="checkConditionTable">出力項目定義テーブルオブジェクト</param>
    ''' <param name="fieldName">項目名称</param>
    ''' <param name="importItemList">取込データリスト</param>
    ''' <param name="LoopCount">繰り返し回数</param>
    ''' <param name="intRenban">エラー連番</param>
    ''' <param name="Syuuseikbn">修正区分</param>
    ''' <remarks></remarks>
    Private Sub ConvertCode(ByVal type As ExchangeType, ByVal filterName As String, ByVal checkConditionTable As DataTable, ByVal fieldName As String, _
                            ByRef importItemList As ArrayList, ByVal LoopCount As Integer, _
                            ByRef intRenban As Integer, ByRef Syuuseikbn As String)

        '項目名称（追加したフィールド名）をキーとしてコード変換するフィールドのチェック内容を取得
        Dim codeCheckCondition = From dr In checkConditionTable _
                                 Where dr("FIELD_NM").ToString.Trim() = fieldName _
                                 Select dr

        '変換元データ位置
        Dim sourceIdx As Integer = -1

        '変換済みコード
        Dim dest As Dictionary(Of String, String) = Nothing

        '変換元データ位置が有効な場合、コード変換処理を行います
        If codeCheckCondition.Count > 0 AndAlso Integer.TryParse(codeCheckCondition(0)("CHECK_S").ToString(), Globalization.NumberStyles.Any, CultureInfo.CurrentCulture, sourceIdx) Then

            ' The function below sets this to True when the master has any rows for the exchange
            ' type. That value alone decides whether a failed conversion is reported as an error.
            Dim setgFlg As Boolean = False
            'コード変換処理を呼び出し、コードを変換します
            If sourceIdx >= 0 AndAlso ConvertCode(type.ToString("D"), filterName, importItemList.Item(sourceIdx).ToString(), dest, setgFlg) Then

                '変換後のコードを設定します
                importItemList.Item(sourceIdx) = dest("henkanato1_cd")

                ' Commits any pending row edits on the definition table after a successful
                ' conversion.
                checkConditionTable.AcceptChanges()

            ElseIf sourceIdx >= 0 Then
                '異常処理テーブルを作成する
                If (setgFlg = True) Then

                    ' The error path is reached only when the type has master rows and the source
                    ' value is non-empty but matched no code. In every other failure the value is
                    ' left unchanged and nothing is logged.
                    Dim strXMLName As String = importItemList.Item(sourceIdx).ToString.Trim
                    ' The counter is advanced before the insert, so each error detail gets the
                    ' next sequence number, and ByRef carries it across fields. LoopCount + 1
                    ' turns the zero-based loop count into a one-based row number.
                    intRenban = intRenban + 1
                    '異常情報を設定
                    Call InsertTorikomiMeisaiPrint(LoopCount + 1, fieldName _
                                            , "AK", "04", strXMLName, "3", True, intRenban)

                    ' Marks the record with the same category "3" that was passed to the error
                    ' detail.
                    Syuuseikbn = "3"

                End If
            End If

        End If

        ' Only the local reference is cleared. The dictionary was created by the function below
        ' for this call alone.
        If Not dest Is Nothing Then
            dest = Nothing
        End If
    End Sub

    ''' <summary>
    ''' Looks up src as henkanmae_cd among the master rows whose exchange_code_sbt equals type, and
    ''' returns True with a one-entry dictionary keyed "henkanato1_cd". For example, an ExchangeType
    ''' whose value is 2 reaches here as "2" through ToString("D"). Setting reports whether that
    ''' type has any master rows at all, so the caller can tell an unknown code from an unused type.
    ''' </summary>
    Private Function ConvertCode(ByVal type As String, ByVal filterName As String, ByVal src As String, ByRef dest As Dictionary(Of String, String), ByRef Setting As Boolean) As Boolean

        ' An empty type or filterName returns False without touching Setting, so the caller's flag
        ' stays False and no error is logged.
        If String.IsNullOrEmpty(type) OrElse String.IsNullOrEmpty(filterName) Then
            dest = Nothing
            Return False
        End If

        Dim resultFlg As Boolean = True
        Dim resultDic As Dictionary(Of String, String) = Nothing
        Dim selTbl As DataTable = Nothing

        Try
            If type.Equals(String.Empty) Then
                '全件
                selTbl = m_MstConvrnCodData
            Else
                '種別での絞込
                Dim selDv As New DataView(m_MstConvrnCodData, "exchange_code_sbt = '" & type & "'", String.Empty, DataViewRowState.CurrentRows)
                ' ToTable copies the filtered rows into a separate table, which the Finally block
                ' can dispose without affecting m_MstConvrnCodData.
                selTbl = selDv.ToTable
            End If

            ' Setting becomes True whenever the type has rows, even if src then fails to match.
            ' That is what lets the caller report an unknown code.
            If selTbl.Rows.Count > 0 Then
                Setting = True
            Else
                Setting = False
            End If
            'コード変換
            Dim objRow As EnumerableRowCollection(Of DataRow) = Nothing
            ' The comparison uses src exactly as passed, untrimmed and case-sensitive, so " A"
            ' does not match a henkanmae_cd of "A".
            objRow = From row In selTbl
                     Where row.Item("henkanmae_cd").ToString() = src
                     Select row

            If objRow.Count > 0 Then
                ' Only one key is added. If several rows share the same henkanmae_cd, the first in
                ' the filtered order wins.
                resultDic = New Dictionary(Of String, String)(10)
                resultDic.Add("henkanato1_cd", objRow(0).Item("henkanato1_cd").ToString())
            Else

                ' An empty or Nothing src forces Setting to False, so a blank input is never
                ' reported as an error even when the type has rows.
                If String.IsNullOrEmpty(src) Then
                    dest = Nothing
                    Setting = False
                    resultFlg = False

                Else
                    ' A non-empty src with no match returns False while Setting stays True if the
                    ' type had rows, and the caller then logs an error.
                    resultFlg = False

                End If

            End If

        Catch ex As Exception

            resultFlg = False
            ' Rethrown after the Finally block has disposed the filtered table, and dest keeps
            ' whatever value it had on entry.
            Throw ex

        Finally

            If Not selTbl Is Nothing Then
                selTbl.Dispose()
                selTbl = Nothing
            End If

        End Try

        ' dest is Nothing on every False path and holds the one-entry dictionary on success.
        dest = resultDic
        Return resultFlg

    End Function

#Disable Warning BC42301

    ''' <summary>
    '''ヘッダおよびオプション項目を取得する。
    ''' </summary>
    ''' <remarks></remarks>
    Private Function SelectInOutHTbl() As DataRow

        Dim dtTableAttachment As DataTable = Nothing
        Dim objRow As DataRow = Nothing

        ' Header and option definitions are fetched by the class-level m_argFilter key.
        dtTableAttachment = T070MstStgInpOupHer.GetMstStgInpOupHerDataByKey(m_argFilter)

        ' With no rows the function returns Nothing, so callers must check for Nothing before
        ' reading fields.
        If dtTableAttachment.Rows.Count > 0 Then
            objRow = dtTableAttachment.NewRow()
            ' The row returned is the first fetched row. The row from NewRow is never added to the
            ' table.
            objRow = dtTableAttachment.Rows(0)
        End If

        SelectInOutHTbl = objRow

    End Function
#Enable Warning BC42301
    ''' <summary>
    ''' 明細項目を取得する。
    ''' </summary>
    ''' <remarks></remarks>
    Private Function SelectInOutBTbl(selectType As String) As DataTable
        SelectInOutBTbl = New DataTable
        Dim daibiki_hinmei_flg, kosu_flg, juryo_flg As Boolean
        Dim sou_juryo_flg, sou_kosu_flg, sou_youseki_flg As Boolean

        Try

            ' Detail definitions are fetched by filter, data type and the caller's selectType.
            SelectInOutBTbl = T070MstStgInpOupBDw.SelectInOutBTbl(m_argFilter, m_argDataType, selectType)

            ' The local presence flags start False on every call. The class-level flags set in the
            ' loop are only ever set to True here, so they keep any True value from earlier calls.
            sou_juryo_flg = False
            sou_kosu_flg = False
            sou_youseki_flg = False
            daibiki_hinmei_flg = False
            juryo_flg = False
            kosu_flg = False

            '--------------------------------------------------------
            'ワークテーブル情報（確定データ）を読み込む
            '--------------------------------------------------------
            For i As Integer = 0 To SelectInOutBTbl.Rows.Count - 1

                '品名変換必須フラグ「重量」
                If ReplaceNullValueAsString(SelectInOutBTbl.Rows(i).Item("FIELD_NM"), "").Trim.ToLower = "juryo" Then
                    ' FIELD_NM is trimmed and lower-cased before comparison, so " JURYO " counts.
                    ' The field "juryo" sets both this flag and juryo_flg below.
                    hinmeiupdate_jyuro_flg = True
                End If

                If ReplaceNullValueAsString(SelectInOutBTbl.Rows(i).Item("FIELD_NM"), "").Trim.ToLower = "youseki" Then
                    hinmeiupdate_yoseki_flg = True
                End If

                If ReplaceNullValueAsString(SelectInOutBTbl.Rows(i).Item("FIELD_NM"), "").Trim.ToLower = "hinmei_knj" Then
                    hinmeiupdate_hinmei_flg = True
                End If

                If ReplaceNullValueAsString(SelectInOutBTbl.Rows(i).Item("FIELD_NM"), "").Trim.ToLower = "sou_juryo" Then
                    sou_juryo_flg = True
                End If
                If ReplaceNullValueAsString(SelectInOutBTbl.Rows(i).Item("FIELD_NM"), "").Trim.ToLower = "calc_yuryo" Then
                    daibiki_hinmei_flg = True
                End If
                If ReplaceNullValueAsString(SelectInOutBTbl.Rows(i).Item("FIELD_NM"), "").Trim.ToLower = "juryo" Then
                    juryo_flg = True
                End If
                If ReplaceNullValueAsString(SelectInOutBTbl.Rows(i).Item("FIELD_NM"), "").Trim.ToLower = "hinmei_cd" Then
                    m_hinmeicd_flg = True
                End If
                If ReplaceNullValueAsString(SelectInOutBTbl.Rows(i).Item("FIELD_NM"), "").Trim.ToLower = "sou_kosu" Then
                    sou_kosu_flg = True
                End If
                If ReplaceNullValueAsString(SelectInOutBTbl.Rows(i).Item("FIELD_NM"), "").Trim.ToLower = "sou_youseki" Then
                    sou_youseki_flg = True
                End If
                If ReplaceNullValueAsString(SelectInOutBTbl.Rows(i).Item("FIELD_NM"), "").Trim.ToLower = "kosu" Then
                    kosu_flg = True
                End If

                If ReplaceNullValueAsString(SelectInOutBTbl.Rows(i).Item("FIELD_NM"), "").Trim.ToLower = "haisoyoteidd_ymd" Then
                    m_hasoubi_flg = True
                End If
                If ReplaceNullValueAsString(SelectInOutBTbl.Rows(i).Item("FIELD_NM"), "").Trim.ToLower = "syukka_kigen_ymd" Then
                    m_syukakigen_flg = True
                End If
                If ReplaceNullValueAsString(SelectInOutBTbl.Rows(i).Item("FIELD_NM"), "").Trim.ToLower = "tochaku_kigen_ymd" Then
                    m_toutyakukigen_flg = True
                End If
                If ReplaceNullValueAsString(SelectInOutBTbl.Rows(i).Item("FIELD_NM"), "").Trim.ToLower = "shinagk" Then
                    m_shinagk_flg = True
                End If
                If ReplaceNullValueAsString(SelectInOutBTbl.Rows(i).Item("FIELD_NM"), "").Trim.ToLower = "shina_amn" Then
                    m_meisaikingaku_flg = True
                End If
                If ReplaceNullValueAsString(SelectInOutBTbl.Rows(i).Item("FIELD_NM"), "").Trim.ToLower = "tanka" Then
                    ' Either "shina_amn" or "tanka" turns on the same amount flag.
                    m_meisaikingaku_flg = True
                End If

            Next

            '計算重量印字するか否か？
            If (sou_juryo_flg = False And _
                daibiki_hinmei_flg = False And _
                sou_youseki_flg = False And _
                (juryo_flg = True Or (m_hinmeicd_flg = True And kosu_flg = True))) Then
                ' Examples: fields {juryo} give True, {hinmei_cd, kosu} give True, {juryo,
                ' sou_juryo} give False, and {kosu} alone gives False. m_hinmeicd_flg may still be
                ' True from an earlier call.
                m_keisanjuryo_sum_flg = True
            Else
                m_keisanjuryo_sum_flg = False
            End If
            'sou_kosu_flg = Falseの場合、代引明細集計項目（個数）を印字する。
            If (sou_kosu_flg = False) Then
                ' The per-detail quantity total is enabled exactly when no "sou_kosu" field is
                ' defined.
                m_meisai_sum_kosu_flg = True
            Else
                m_meisai_sum_kosu_flg = False
            End If
            'sou_juryo_flg = False And daibiki_hinmei_flg = False And sou_youseki_flg = False の場合、代引明細集計項目（重量）を印字する。
            If (sou_juryo_flg = False And _
                daibiki_hinmei_flg = False And _
                sou_youseki_flg = False) Then
                ' The first three conditions are the same as for m_keisanjuryo_sum_flg without its
                ' juryo/hinmei requirement, so whenever that flag is True this one is True too.
                m_meisai_sum_juryo_flg = True
            Else
                m_meisai_sum_juryo_flg = False
            End If

        Catch ex As Exception

            Throw ex

        End Try

    End Function

    ''' <summary>
    ''' 各項目の分割パターンを比較し、同じパターンを持つ項目のリストを返す
    ''' </summary>
    ''' <param name="data">対象のDataTable</param>
    ''' <param name="columns">比較する項目のリスト</param>
    ''' <returns>同じパターンを持つ項目のリスト</returns>
    Private Shared Function AutoProrateItemCount(ByVal data As DataTable, _
                                                 ByVal ParamArray columns() As String) _
      As IEnumerable(Of String)

        ' Result names are added without duplicates and sorted alphabetically before returning.
        Dim result = New List(Of String)()

        ' Each entry holds, for one column, the (value, count) groups that occur more than once.
        Dim splitPtnDatas = New List(Of IEnumerable(Of ValueSet(Of String, Integer)))()

        For Each column In columns
            splitPtnDatas.Add(GetSplitPatternData(column, data))
        Next

        ' Every unordered pair of columns is compared once. rowIdx and columnIdx are both
        ' positions in columns.
        For rowIdx = 0 To splitPtnDatas.Count - 1
            For columnIdx = rowIdx + 1 To splitPtnDatas.Count - 1

                Dim pattern1 = splitPtnDatas(rowIdx)
                Dim pattern2 = splitPtnDatas(columnIdx)

                Dim isProlate = True

                ' Two columns match only when they have the same, non-zero number of repeated
                ' groups. A column with no repeated values never matches.
                If pattern1.Count = pattern2.Count AndAlso pattern1.Count > 0 Then

                    Dim count1 = pattern1.Count

                    For idx = 0 To count1 - 1

                        ' Only the counts are compared, position by position, in ascending-count
                        ' order, and the values themselves are ignored. For example, A with counts
                        ' [2, 3] matches B with [2, 3] but not C with [2, 4].
                        Dim val1 = pattern1.ToArray()(idx)
                        Dim val2 = pattern2.ToArray()(idx)

                        If Not val1.Item2 = val2.Item2 Then
                            isProlate = False
                            Exit For
                        End If

                    Next

                Else
                    isProlate = False
                End If

                If isProlate Then

                    ' Adds the names of both matching columns.
                    If Not result.Contains(columns(rowIdx)) Then
                        result.Add(columns(rowIdx))
                    End If

                    If Not result.Contains(columns(columnIdx)) Then
                        result.Add(columns(columnIdx))
                    End If
                End If

            Next
        Next

        result.Sort()
        Return result

    End Function

    ''' <summary>
    ''' data must contain both columnName and columnName + "_pattern". Rows with the same value but
    ''' a different pattern form separate groups. The query is deferred and runs again each time it
    ''' is enumerated.
    ''' </summary>
    Private Shared Function GetSplitPatternData(ByVal columnName As String, ByVal data As DataTable) As IEnumerable(Of ValueSet(Of String, Integer))

        Dim result = From row In data _
                     Let value = row.Item(columnName), pattern = row.Item(columnName + "_pattern") _
                     Group By value, pattern _
                     Into count = Count() _
                     Where count > 1 _
                     Order By count _
                     Select New ValueSet(Of String, Integer)(value, count)

        Return result

    End Function

    Private Function SelectInOutBTbl2() As DataTable
        SelectInOutBTbl2 = New DataTable

        Try

            ' Fetches detail definitions for m_argData_Ptn_field with the fixed selector "1".
            SelectInOutBTbl2 = T070MstStgInpOupBDw.SelectInOutBTbl2(m_argFilter, m_argData_Ptn_field, "1")

        Catch ex As Exception

            Throw ex

        End Try

    End Function

    Private Function SelectInOutBTbl3() As DataTable

        Dim objRow, objRow2 As DataRow
        SelectInOutBTbl3 = New DataTable
        Dim index As Integer

        Try

            ' Fetches detail definitions, and then appends fixed rows that the definitions must
            ' contain for certain data patterns.
            SelectInOutBTbl3 = T070MstStgInpOupBDw.SelectInOutBTbl3(m_argFilter, m_argData_Ptn_field, "1")

            ' For patterns "1", "2" and "3", a daibiki_sbt row is appended only if none exists. It
            ' gets ORDER_NO 999 and CHECK_S "-1", so it sorts last and has no source position in
            ' the import.
            If m_argData_Ptn.Equals("1") OrElse m_argData_Ptn.Equals("2") OrElse m_argData_Ptn.Equals("3") Then

                ' Field(Of String) expects FIELD_NM to be a string column. The Any check prevents
                ' a second copy when the definitions already contain the field.
                If Not SelectInOutBTbl3.AsEnumerable().Any(Function(row) row.Field(Of String)("FIELD_NM") = "daibiki_sbt") Then

                    objRow = SelectInOutBTbl3.NewRow
                    objRow.Item("ORDER_NO") = 999
                    objRow.Item("FIELD_NM") = "daibiki_sbt"
                    objRow.Item("ITEM_POS") = System.DBNull.Value
                    objRow.Item("FORMAT_KBN") = System.DBNull.Value
                    objRow.Item("CHECK_NOT_NULL") = System.DBNull.Value
                    objRow.Item("CHECK_REPEAT") = System.DBNull.Value
                    objRow.Item("ITEM_FIX") = System.DBNull.Value
                    objRow.Item("TRIM_KBN") = System.DBNull.Value
                    objRow.Item("HEADER_BREAK") = System.DBNull.Value
                    objRow.Item("FIELD_JANM") = "代引種別"
                    objRow.Item("FIELD_TYPE") = "1"
                    objRow.Item("FIELD_SIZE_SYS") = 1
                    objRow.Item("FIELD_SIZE_DECI") = 0
                    ' Pattern "3" targets a different table name from patterns "1" and "2".
                    objRow.Item("TABLE_NM") = If(m_argData_Ptn.Equals("3"), "T070CliMst", "出荷予定トラン")
                    objRow.Item("CHECK_S") = "-1"

                    SelectInOutBTbl3.Rows.Add(objRow)
                    ' AcceptChanges marks the appended row Unchanged, so it does not appear as a
                    ' pending insert.
                    SelectInOutBTbl3.AcceptChanges()

                End If

            End If

            ' lin_shop_nm is added only for patterns "1" and "2", with the same position rules as
            ' daibiki_sbt.
            If m_argData_Ptn.Equals("1") OrElse m_argData_Ptn.Equals("2") Then

                If Not SelectInOutBTbl3.AsEnumerable().Any(Function(row) row.Field(Of String)("FIELD_NM") = "lin_shop_nm") Then

                    objRow2 = SelectInOutBTbl3.NewRow
                    objRow2.Item("ORDER_NO") = 999
                    objRow2.Item("FIELD_NM") = "lin_shop_nm"
                    objRow2.Item("ITEM_POS") = System.DBNull.Value
                    objRow2.Item("FORMAT_KBN") = System.DBNull.Value
                    objRow2.Item("CHECK_NOT_NULL") = System.DBNull.Value
                    objRow2.Item("CHECK_REPEAT") = System.DBNull.Value
                    objRow2.Item("ITEM_FIX") = System.DBNull.Value
                    objRow2.Item("TRIM_KBN") = System.DBNull.Value
                    objRow2.Item("HEADER_BREAK") = System.DBNull.Value
                    objRow2.Item("FIELD_JANM") = "局／支店名"
                    objRow2.Item("FIELD_TYPE") = "1"
                    objRow2.Item("FIELD_SIZE_SYS") = 50
                    objRow2.Item("FIELD_SIZE_DECI") = 0
                    objRow2.Item("TABLE_NM") = "出荷予定トラン"
                    objRow2.Item("CHECK_S") = "-1"

                    SelectInOutBTbl3.Rows.Add(objRow2)
                    SelectInOutBTbl3.AcceptChanges()

                End If

            End If

            For index = 0 To SelectInOutBTbl3.Rows.Count - 1

                '配送予定日
                If ReplaceNullValueAsString(SelectInOutBTbl3.Rows(index).Item("FIELD_NM"), "").Trim.ToLower = "haisoyoteidd_ymd" Then
                    If ReplaceNullValueAsString(SelectInOutBTbl3.Rows(index).Item("CHECK_REPEAT"), "").Trim = "1" Then
                        ' A date field whose CHECK_REPEAT is "1" turns on its duplicate flag. As
                        ' in SelectInOutBTbl, these flags are only set to True here.
                        m_hasoubi_dup_flg = True
                    End If
                End If

                '出荷期限
                If ReplaceNullValueAsString(SelectInOutBTbl3.Rows(index).Item("FIELD_NM"), "").Trim.ToLower = "syukka_kigen_ymd" Then
                    If ReplaceNullValueAsString(SelectInOutBTbl3.Rows(index).Item("CHECK_REPEAT"), "").Trim = "1" Then
                        m_syukakigen_dup_flg = True
                    End If
                End If

                '到着期限
                If ReplaceNullValueAsString(SelectInOutBTbl3.Rows(index).Item("FIELD_NM"), "").Trim.ToLower = "tochaku_kigen_ymd" Then
                    If ReplaceNullValueAsString(SelectInOutBTbl3.Rows(index).Item("CHECK_REPEAT"), "").Trim = "1" Then
                        m_toutyakukigen_dup_flg = True
                    End If
                End If
            Next

        Catch ex As Exception

            Throw ex

        End Try

    End Function

    '基本設計書_No61_39対応
    Private Function SelectInOutBTblMaxPos() As DataTable
        SelectInOutBTblMaxPos = New DataTable

        '----------------------------------------------------------------------------------------
        'ワーク明細テーブルMAX繰返し回数設定部分取得する
        '----------------------------------------------------------------------------------------
        Try

            ' Fetches the maximum repeat-count settings for m_argData_Ptn_field with the fixed
            ' selector "1".
            SelectInOutBTblMaxPos = T070MstStgInpOupBDw.SelectInOutBTblMaxPos(m_argFilter, m_argData_Ptn_field, "1")

        Catch ex As Exception

            Throw ex

        End Try

    End Function

    ''' <summary>
    ''' 新しいDataTableを作成する
    ''' </summary>
    ''' <param name="ItemDataTable">項目定義テーブル</param>
    ''' <param name="ItemArrayList">項目内容リスト</param>
    ''' <returns>新しいDataTable</returns>
    ''' <remarks></remarks>
    Private Function CreatNewTable(ByVal ItemDataTable As DataTable, ByVal ItemArrayList As ArrayList) As DataTable

        ' Clone copies only the schema of ItemNewDataTable_URTA, so the new table starts empty.
        Dim newDt As DataTable = ItemNewDataTable_URTA.Clone()

        ' Each definition row becomes a string array from ReturnItem. Its last element is read as
        ' an index into ItemArrayList, and the rest fill the new row's columns in order.
        Dim selRowCol = From row In ItemDataTable Select ReturnItem(row)

        For Each item In selRowCol

            Dim lastIdx As String = item(item.Length - 1)
            Dim newItem As String() = New String(item.Length - 2) {}
            ' The array bound is Length - 2, so newItem has one element fewer. For a 5-element
            ' item, elements 0 to 3 are copied and item(4) is the index.
            System.Array.Copy(item, newItem, newItem.Length)

            Dim idxVal As Integer = 0

            ' Definitions whose last element is not an integer are dropped from the result.
            If Integer.TryParse(lastIdx, Globalization.NumberStyles.Any, CultureInfo.CurrentCulture, idxVal) Then

                Dim addedRow = newDt.Rows.Add(newItem)
                ' INPUT_VALUE is then set from the import list at that index, and an index outside
                ' the list throws.
                addedRow("INPUT_VALUE") = ItemArrayList(idxVal).ToString()

            End If

        Next

        ' All added rows are committed, so the returned table has no pending changes.
        newDt.AcceptChanges()

        Return newDt

    End Function

End Class
