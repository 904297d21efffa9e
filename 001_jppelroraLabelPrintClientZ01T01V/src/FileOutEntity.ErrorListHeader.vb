Imports jp.pelrora.LabelPrintClient.Z01I01V01.Utility

Partial Public Class FileOutEntity

    ''' <summary>データパターンごとの、取込エラーリストのヘッダの列と項目表の項目名</summary>
    Private Shared ReadOnly HeadColumns As New Dictionary(Of String, String(,)) From {
        {"1", {{"dempyo_no", "okyakusama_kanri_no"}, {"uketsuke_ymd", "uketsuke_ymd"}, {"hasou_ymd", "haisoyoteidd_ymd"},
               {"shukkakigen_ymd", "syukka_kigen_ymd"}, {"tochakukigen_ymd", "tochaku_kigen_ymd"}, {"comhaiso_no", "kanri_no"},
               {"mst_cd", "todoke_kokyaku_key_cd"}, {"mstnm1_knj", "todoke_kokyaku1_nm"}, {"mstnm2_knj", "todoke_kokyaku2_nm"},
               {"mstadr1_knj", "todoke_kokyaku_adr1"}, {"mstadr2_knj", "todoke_kokyaku_adr2"}, {"mstadr3_knj", "todoke_kokyaku_adr3"},
               {"mst_tel", "todoke_kokyaku_tel"}, {"mst_zip", "todoke_kokyaku_zip"}, {"juryo", "shohin_jyuryo_amn"}}},
        {"3", {{"mst_cd", "kokyaku_key_cd"}, {"mstnm1_knj", "kokyaku1_nm"}, {"mstnm2_knj", "kokyaku2_nm"}, {"mstadr1_knj", "kokyaku_adr1"},
               {"mstadr2_knj", "kokyaku_adr2"}, {"mstadr3_knj", "kokyaku_adr3"}, {"mst_tel", "kokyaku_tel"}, {"mst_zip", "kokyaku_zip"}}},
        {"4", {{"mst_cd", "shohin_cd"}, {"mstnm1_knj", "shohin_nm"}, {"juryo", "shohin_jyuryo"}, {"tanka", "shohin_tanka"}}},
        {"5", {{"mst_cd", "kiji_cd"}, {"mstnm1_knj", "kiji_nm"}}},
        {"6", {{"mst_cd", "todoke_group_cd"}, {"mstnm1_knj", "todoke_group_nm"}, {"mstnm2_knj", "kokyaku_long_cd"}}}}

    ''' <summary>
    ''' 取込エラーリストのヘッダ (1レコード) を登録する SQL。マスタの列はデータパターンの項目の値 (項目表の INPUT_VALUE) から取る
    ''' </summary>
    Private Shared Function InsertTorikomiHeadSql(ByVal comMemberID As String, ByVal comPcID As String, ByVal LoginGroupID As String,
                                                  ByVal LoginUserID As String, ByVal syoriNo As Integer, ByVal filter As String,
                                                  ByVal dataPtn As String, ByVal dataPtnField As String, ByVal recNo As Integer,
                                                  ByVal ItemNewDataTable As DataTable) As String
        ' Columns and values are built as two parallel lists and joined at the end, so each Add to
        ' one list needs a matching Add to the other in the same order, or values will land in the
        ' wrong columns.
        Dim columns As New List(Of String) From {"com_member_id", "com_pc_id", "login_group_id", "login_user_id", "syori_no", "rec_no", "data_nm", "data_ptn"}
        Dim values As New List(Of String) From {SqlHelper.GetSqlCharForString(comMemberID), SqlHelper.GetSqlCharForString(comPcID),
                                                SqlHelper.GetSqlCharForString(LoginGroupID), SqlHelper.GetSqlCharForString(LoginUserID),
                                                SqlHelper.GetSqlCharForNumber(syoriNo), SqlHelper.GetSqlCharForNumber(recNo),
                                                SqlHelper.GetSqlCharForString(filter), SqlHelper.GetSqlCharForString(dataPtnField)}
        ' Stays Nothing when the pattern has no entry in HeadColumns; the INSERT then holds only
        ' the eight fixed columns plus the two timestamps.
        Dim map As String(,) = Nothing
        ' Pattern "2" reuses the map for pattern "1". Patterns with no key (anything besides 1, 3,
        ' 4, 5, 6) add no master columns.
        If HeadColumns.TryGetValue(If(dataPtn = "2", "1", dataPtn), map) Then
            ' Each map row pairs a header column (index 0) with an item-table field name (index
            ' 1). GetUpperBound(0) is the last row index, so a four-row map loops i = 0 to 3.
            For i As Integer = 0 To map.GetUpperBound(0)
                Dim name As String = map(i, 1)
                ' FIELD_NM is trimmed and compared to the field name ignoring case. If several
                ' rows match, the first one wins.
                Dim row As DataRow = ItemNewDataTable.AsEnumerable().FirstOrDefault(Function(r) String.Equals(Core.ReplaceNullValueAsString(r("FIELD_NM"), String.Empty).Trim(), name, StringComparison.OrdinalIgnoreCase))
                ' A field missing from the item table gives an empty value rather than an error.
                Dim value As String = If(row Is Nothing, String.Empty, Core.ReplaceNullValueAsString(row("INPUT_VALUE"), String.Empty).Trim())
                columns.Add(map(i, 0))
                ' Columns are typed by header name: "_ymd" columns are treated as dates, juryo and
                ' tanka as numbers, and the rest as text.
                If map(i, 0).EndsWith("_ymd") Then
                    Dim day As Date
                    ' Only the four listed formats are accepted, and the date is always written
                    ' back as yyyy-MM-dd. An empty or unparseable value inserts NULL instead of
                    ' failing the whole statement.
                    values.Add(If(Date.TryParseExact(value, {"yyyyMMdd", "yyyy/MM/dd", "yyyy/M/d", "yyyy-MM-dd"}, Globalization.CultureInfo.InvariantCulture,
                                                     Globalization.DateTimeStyles.None, day), SqlHelper.GetSqlCharForString(day.ToString("yyyy-MM-dd")), "NULL"))
                ElseIf map(i, 0) = "juryo" OrElse map(i, 0) = "tanka" Then
                    ' Thousands separators are removed first, so an input of "1,250" is passed on
                    ' as "1250".
                    values.Add(SqlHelper.GetSqlCharForNumber(value.Replace(",", String.Empty)))
                Else
                    values.Add(SqlHelper.GetSqlCharForString(value, False, True))
                End If
            Next
        End If
        ' Both timestamp columns get the same ConvertSqlDate expression, appended after the mapped
        ' columns.
        Return "INSERT INTO T070ImpListHeader (" & String.Join(", ", columns) & ", toroku_ymd, koshin_ymd) VALUES (" & String.Join(", ", values) &
               ", " & SqlHelper.ConvertSqlDate() & ", " & SqlHelper.ConvertSqlDate() & ")"
    End Function

End Class
