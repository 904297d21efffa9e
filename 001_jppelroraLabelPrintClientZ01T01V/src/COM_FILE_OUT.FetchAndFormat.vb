' Turns rows from master and work tables into formatted output lines for a file export. GetData
' collects the source rows for the current process into one table, choosing the lookup by data
' type, and reports failure through m_message when nothing is found and a filter master entry
' exists. SelectInOutBTbl supplies the item layout rows and adds auxiliary fixed-text rows to
' them. CreateOutLineString walks the positions in arrPosInfo, and for each one
' CreateOutItemString joins, edits, converts, pads or cuts the item's parts and applies delimiter
' and enclosure. DataFormat and FormatDate format single values in place through a ByRef argument.
Imports System.Text

Imports Byd.Connection
Imports jp.pelrora.LabelPrintClient.Z01I01V01
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Def
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Utility
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Entity

Partial Public Class COM_FILE_OUT

#Region "フォーマット設定"
    ''' <summary>
    ''' フォーマット処理を実施
    ''' </summary>
    Private Function DataFormat(ByRef argItemVal As String, ByVal argFormatCD As String _
                                   , ByVal argItemSize As Long, ByVal argFieldType As String) As String

        ' Rewrites argItemVal in place and also returns it; a code not listed leaves the value
        ' unchanged. Numeric codes go through Val, so text with no leading number becomes 0, e.g.
        ' "abc" under code 12 gives "0.00".
        Select Case argFormatCD
            Case "0" '0:数値:自由長:スルー
                ' Code 0 rewrites only values whose field type is "2", rounding them to a whole
                ' number; other field types pass through as text.
                If argFieldType = "2" Then
                    argItemVal = Val(argItemVal).ToString("#0")
                End If

            Case "11" '11:数値:自由長:1桁0詰
                ' Example: "3" becomes "3.0" and "2.46" becomes "2.5"; codes 12 and 13 work the
                ' same way with two and three decimals.
                argItemVal = Val(argItemVal).ToString("#0.0")

            Case "12" '12:数値:自由長:2桁0詰
                argItemVal = Val(argItemVal).ToString("#0.00")

            Case "13" '13:数値:自由長:3桁0詰
                argItemVal = Val(argItemVal).ToString("#0.000")

            Case "21" '21:文字:0詰固定長: 後ろ詰（数字）
                ' PadLeft only pads: a value already argItemSize characters or longer comes back
                ' unchanged, not cut; "123" with size 6 gives "000123".
                argItemVal = argItemVal.PadLeft(CInt(argItemSize), "0")             '左側に0パディング

            Case "22" '22:文字:半カナ空白固定長:前詰（英・カナ）
                argItemVal = argItemVal.PadRight(CInt(argItemSize), " ")            '右側に半角スペースパディング

            Case "23" '23:文字:全角空白固定長:前詰（英・カナ）
                ' Pads with the full-width ideographic space instead of the ASCII space used by
                ' code 22.
                argItemVal = argItemVal.PadRight(CInt(argItemSize), "　")           '右側に全角スペースパディング

            Case "31" '31:日付フォーマット①: yyyymmdd
                ' FormatDate writes its result back through argItemVal and its return value is
                ' ignored; a value that cannot be parsed leaves the item empty.
                FormatDate(argItemVal, "yyyyMMdd")

            Case "32" '32:日付フォーマット②: yyyy/mm/dd
                ' In .NET custom date formats "/" stands for the current culture's date separator,
                ' so codes 32, 34 and 36 follow that culture.
                FormatDate(argItemVal, "yyyy/MM/dd")

            Case "33" '33:日付フォーマット③: yymmdd
                FormatDate(argItemVal, "yyMMdd")

            Case "34" '34:日付フォーマット④: yy/mm/dd
                FormatDate(argItemVal, "yy/MM/dd")

            Case "35" '35:日付フォーマット⑤: mmdd
                FormatDate(argItemVal, "MMdd")

            Case "36" '36:日付フォーマット⑥: mm/dd
                FormatDate(argItemVal, "MM/dd")

            Case "37" '37:日付フォーマット⑦: yyyy年mm月dd日
                FormatDate(argItemVal, "yyyy年MM月dd日")

            Case "38" '38:日付フォーマット⑧: yy年mm月dd日
                FormatDate(argItemVal, "yy年MM月dd日")

            Case "39" '39:日付フォーマット⑨: mm月dd日
                FormatDate(argItemVal, "MM月dd日")

        End Select

        Return argItemVal
    End Function

    ''' <summary>
    ''' 日付の書式チェック
    ''' </summary>
    Private Function FormatDate(ByRef argItemVal As String, ByVal argFormat As String) As String

        ' strRtn is never assigned, so the function returns an empty string and the formatted date
        ' reaches the caller only through argItemVal.
        Dim strRtn As String = ""

        If (Not argItemVal.Equals(String.Empty)) Then
            Try
                Dim dtDate As New DateTime

                '日付フォーマットに合致しているかチェック
                If Not argItemVal.Contains("/") Then
                    ' Text without a slash must be exactly eight characters in yyyyMMdd order; a
                    ' six-digit yyMMdd value or a dash-separated date fails here.
                    If Not DateTime.TryParseExact(argItemVal, "yyyyMMdd", System.Globalization.DateTimeFormatInfo.CurrentInfo, Globalization.DateTimeStyles.None, dtDate) Then
                        ' Both parse branches throw into the local Catch so that every failure
                        ' goes through one clearing path.
                        Throw New Exception("変換失敗")
                    End If
                Else
                    ' Text containing a slash is parsed by the current culture's general rules, so
                    ' forms such as yyyy/M/d are accepted when the culture recognises them.
                    If Not DateTime.TryParse(argItemVal, dtDate) Then
                        Throw New Exception("変換失敗")
                    End If
                End If

                '日付変換
                argItemVal = dtDate.ToString(argFormat)

            Catch ex As Exception
                argItemVal = String.Empty
            End Try

        Else
            argItemVal = String.Empty
        End If

        Return strRtn
    End Function

    ''' <summary>
    ''' 出力情報を取得
    ''' </summary>
    Private Function GetData(ByVal argItemDataTable As DataTable, ByRef argOutDataTable As DataTable) As Boolean
        Dim sql As New StringBuilder
        Dim rtn As Boolean = True
        Dim sqlOutBWhere As New Text.StringBuilder
        Dim sqlOutBJoin As New Text.StringBuilder
        Dim sqlFromOutB As New Text.StringBuilder
        Dim sqlSelectOutB As New Text.StringBuilder
        Dim rowIdx As Integer = 0
        Dim itemCnt As Integer = argItemDataTable.Rows.Count
        Dim arOutTabl As New ArrayList
        Dim kokr As String = "emkokurijyoh"
        Dim kokb As String = "emkokurijyob"
        Dim emkhinmei As String = "emkhinmei"
        Dim rowDataH As DataRow = Nothing
        Dim sbKey As New StringBuilder
        Dim query As PreparedQuery = Nothing
        Dim resultTable As DataTable = New DataTable

        '中進行情報出力処理Ｉ／Ｆ情報(WRK_TBL_FWD_DAT)よりデータを取得
        Dim wrkTblFwdDat As DataTable = T070WrkTblFwdDat.FindByPrimaryKey(m_argProcess_id)

        ' Each work-table row for m_argProcess_id supplies lookup keys in value01 and value02; the
        ' rows found for every key are gathered into argOutDataTable.
        For Each rowFwdDat As DataRow In wrkTblFwdDat.Rows

            Dim value01 As String = rowFwdDat("value01").ToString()
            Dim value02 As String = rowFwdDat("value02").ToString()

            ' m_Data_type chooses the source; types 1 and 2 use the same lookup, and only type 5
            ' uses value02.
            Select Case m_Data_type
                Case "1"     ''①/② DPC_PLN_TRX_OUT
                    resultTable = GetDpcPlnTrxOutData(value01, argItemDataTable)
                    Exit Select
                Case "2"   'B_PosのDPC_PLTRX_OUTの場合
                    resultTable = GetDpcPlnTrxOutData(value01, argItemDataTable)

                Case "3"  ''③ T_CLI_MST
                    resultTable = T070CliMst.FindByPrimaryKey(value01)

                Case "4"  ''④ T_PDT_MST
                    resultTable = T070PdtMst.FindDataByPrimaryKey(value01)

                Case "5"  ''⑤ T_ATC_MST
                    resultTable = T070AtcMst.FindByPrimaryKey(value01, value02)
                Case "6"
                    resultTable = T070GrpDlivryPlcMst.FindByPrimaryKey(value01, String.Empty)
            End Select

            ' The first non-empty result fixes the schema of argOutDataTable through Clone; Merge
            ' then appends rows, or replaces rows that share a primary key if the schema defines
            ' one.
            If resultTable.Rows.Count > 0 Then
                If argOutDataTable Is Nothing Then
                    argOutDataTable = resultTable.Clone()
                End If

                argOutDataTable.Merge(resultTable)
            End If
        Next

        ''出力情報が0件の場合

        If argOutDataTable Is Nothing OrElse argOutDataTable.Rows.Count = 0 Then

            'シグマ－プロ課税フィルタマスタより判断
            Dim rowsSpLink = m_dtSigStgFilter.Select("CONSTANT01 = '" & m_FormatSbt & "'")

            ' With nothing collected, a filter-master row whose CONSTANT01 equals m_FormatSbt
            ' turns the empty result into a failure; without such a row an empty result counts as
            ' success.
            If rowsSpLink.Length > 0 Then
                'フィルタマスタ項目「フォーマット種別」より、出力フィルタフォーマット種別のコードNo取得
                Dim strFLTFomatSbt As String = DBHelper.GetString(rowsSpLink(0).Item("code_no")).Trim

                Dim rowFltFmt As DataRow = T070CodMst.FindByPrimaryKey("出力フィルタフォーマット種別", strFLTFomatSbt)

                'フィルタマスタ項目「フォーマット種別」より、出力フィルタフォーマット種別の名称取得
                Dim strFLTFomatName As String = rowFltFmt("code_nm").ToString
                ' The message, naming the filter format type, is left in m_message for the caller;
                ' this branch is the only way the function returns False.
                m_message = MessageManger.GetMessage("E0742019104", strFLTFomatName)

                'シグマ－プロ課税フィルタマスタが存在する場合はデータ有り
                rtn = False
            Else
                'シグマ－プロ課税フィルタマスタが存在しない場合はデータ無し
                If argOutDataTable Is Nothing Then
                    ' The caller still gets a non-null table: an empty copy of the last lookup's
                    ' schema, or a table with no columns when the work table had no rows.
                    argOutDataTable = resultTable.Clone()
                End If
                rtn = True
            End If

        End If

        ' When no rows were collected (a table still Nothing counts as no data), the result of
        ' the filter master check above stands.
        If argOutDataTable IsNot Nothing AndAlso argOutDataTable.Rows.Count > 0 Then
            rtn = True
        End If

        Return rtn

    End Function

    ''' <summary>
    ''' Returns the first header-settings row for m_argFilter, or Nothing when none exists, so
    ''' callers must check for Nothing.
    ''' </summary>
    Private Function SelectInOutHTbl() As DataRow
        Dim dt As DataTable = Nothing
        Dim data As DataRow = Nothing
        dt = T070MstStgInpOupHer.GetMstStgInpOupHerDataByKey(m_argFilter)
        If dt.Rows.Count > 0 Then
            data = dt.Rows(0)
        End If
        Return data
    End Function

    ''' <summary>
    ''' Builds the layout table that CreateOutLineString filters by item_pos: body settings for
    ''' m_argFilter and m_argDataType, plus each auxiliary row whose field_nm is '_itemfix'.
    ''' </summary>
    Private Function SelectInOutBTbl() As DataTable
        Dim dt As New DataTable
        dt = T070MstStgInpOupBDw.SelectInOutBTbl(m_argFilter, m_argDataType, "2")

        Dim dtAuxilary As DataTable = T070MstStgAuxInpOupBDw.GetDataByFilter(m_argFilter, "2")
        Dim dataAuxilary As DataRow()
        dataAuxilary = dtAuxilary.Select("field_nm = '_itemfix'")

        For Each row As DataRow In dataAuxilary
            Dim rowTmp As DataRow
            rowTmp = dt.NewRow()
            ' Auxiliary columns are mapped onto the body layout: column_seq_no becomes item_pos,
            ' and item_fix, format_kbn and trim_kbn fill the bs_ columns that CreateOutItemString
            ' reads for fixed text and whole-item codes.
            rowTmp("field_nm") = row("field_nm")
            rowTmp("item_pos") = row("column_seq_no")
            rowTmp("renban") = row("renban")
            rowTmp("split_srt") = row("split_srt")
            rowTmp("split_len") = row("split_len")
            rowTmp("bs_item_fix") = row("item_fix")
            rowTmp("column_len") = row("column_len")
            rowTmp("column_row_no") = row("column_row_no")
            rowTmp("column_split_no") = row("column_split_no")
            rowTmp("bs_format_kbn") = row("format_kbn")
            rowTmp("bs_trim_kbn") = row("trim_kbn")
            rowTmp("field_type") = "1"
            rowTmp("RET_INF") = 0
            dt.Rows.Add(rowTmp)
        Next
        ' AcceptChanges marks the added rows Unchanged, so they look like fetched rows to views
        ' built from this table.
        dt.AcceptChanges()
        Return dt
    End Function
    ''' <summary>
    ''' Returns a join fragment for the header and body tables: 1 joins body to header, 2 also joins
    ''' the item-name table on four key columns, and any other value yields an empty builder.
    ''' </summary>
    Private Function CreateJoinString(ByVal argParam As Integer) As StringBuilder
        Dim rtn As New StringBuilder

        Select Case argParam
            Case 1
                rtn.Append(" emkokurijyob RIGHT JOIN emkokurijyoh ")
                rtn.Append("ON emkokurijyoh.kanri_no = emkokurijyob.shuyaku_no ")

            Case 2
                '情報件名マスタとJoin
                rtn.Append(" emkokurijyob RIGHT JOIN")
                rtn.Append(" emkokurijyoh ON emkokurijyob.syuyaku_no = emkokurijyoh.kanri_no RIGHT JOIN")
                rtn.Append(" emkhinmei ON emkokurijyob.commember_id = emkhinmei.commember_id AND ")
                rtn.Append(" emkokurijyob.comkyk_cd = emkhinmei.comkyk_cd AND ")
                rtn.Append(" emkokurijyob.combmn_cd = emkhinmei.combmn_cd AND ")
                rtn.Append(" emkokurijyob.hinmei_no = emkhinmei.hinmei_cd")
        End Select

        Return rtn
    End Function

    Private Sub CopyRow2ToRow1(ByRef argRow1 As DataRow, ByVal argRow2 As DataRow)
        ' Values are copied by column position, so both rows need the same column order.
        argRow1.ItemArray = argRow2.ItemArray
    End Sub

    ''' <summary>
    ''' Collects a column's non-empty values in first-seen order without duplicates; matching is
    ''' exact and case-sensitive, and Contains makes the loop quadratic in the row count.
    ''' </summary>
    Private Function DistinctArray(ByVal argColumnNm As String, ByRef argTable As DataTable) As ArrayList
        Dim strExe As String
        Dim arValue As New ArrayList
        For i As Integer = 0 To argTable.Rows.Count - 1
            strExe = Utility.Core.ReplaceNullValueAsString(argTable.Rows(i).Item(argColumnNm), String.Empty)
            If Not strExe.Equals(String.Empty) And Not arValue.Contains(strExe) Then
                arValue.Add(strExe)
            End If
        Next

        Return arValue
    End Function


    ''' <summary>
    ''' 1行分の出力結果取得
    ''' </summary>
    Private Function CreateOutLineString(ByVal argOutRow As DataRow _
                                         , ByRef argTable As DataTable) As String
        Dim fieldPos As String
        Dim itemString As String = String.Empty
        Dim viewTempQuery As DataView

        'メンバー会社遠隔地一般名称ビューから情報の取得とメンバー会社遠隔地汎用項目ビューから、
        'フィルタリングするためのデータ取得
        If m_argDataType.Equals("1") Or _
            m_argDataType.Equals("2") Then
            ' For data types 1 and 2 these lookup rows are reloaded into fields before the items
            ' are built, so they belong to the row being written.
            m_FarPdtDicRow = _outputEntity.GetMemberFarPdtDic(argOutRow)
            m_PslClaCgoPdtRow = _outputEntity.GetConvrnPslClaCgoPdt(argOutRow)
        End If

        ' arrPosInfo sets the output order; entries "0" or empty are skipped, and a position with
        ' no layout rows adds nothing.
        For i As Integer = 1 To arrPosInfo.Count
            fieldPos = arrPosInfo(i - 1).ToString()

            If (Not fieldPos.Equals("0") And Not fieldPos.Equals(String.Empty)) Then
                viewTempQuery = New DataView(argTable, "item_pos = " & fieldPos, "column_row_no, column_split_no", DataViewRowState.CurrentRows)
                If viewTempQuery.ToTable.Rows.Count > 0 Then
                    itemString += CreateOutItemString(viewTempQuery.ToTable, argOutRow)
                End If
            End If
        Next

        ' For every form except "3" the last character of the line is removed, trimming what
        ' follows the final item; the line must be non-empty, since Remove with a negative index
        ' throws.
        If Not m_Data_form.Equals("3") Then
            itemString = itemString.Remove(itemString.Length - 1, 1)
        End If

        Return itemString
    End Function

    ''' <summary>
    ''' 1項目分の文字列を作成する
    ''' </summary>
    ''' <param name="argFieldRows"></param>
    ''' <param name="argValRow"></param>
    Private Function CreateOutItemString(ByVal argFieldRows As DataTable, ByVal argValRow As DataRow) As String
        Dim itemString As String = String.Empty
        ' fillLen starts as the first row's item_len (0 when missing) and is replaced later by
        ' column_len when that is positive.
        Dim fillLen As Integer = CInt(Utility.Core.ReplaceNullValueAsLong(argFieldRows(0).Item("item_len"), 0))
        Dim filterName As String
        Dim fFormatKbn As String = String.Empty
        Dim fTrimKbn As String = String.Empty
        Dim outString As String = String.Empty
        Dim startPos As Long = 0
        Dim splitLen As Long = 0
        Dim argFieldType As String

        '行番号Viewを作り、行番号単位にデータテーブルをコア。
        Dim view As DataView = New DataView(argFieldRows, "", "column_row_no, column_split_no", DataViewRowState.CurrentRows)
        ' Each distinct column_row_no forms one segment; its parts are joined, edited with the
        ' first part's split start, length, format and trim codes, and appended to itemString.
        For Each fieldRow As DataRow In view.ToTable(True, "column_row_no").Rows
            Dim rowNum As Integer = Utility.Core.ReplaceNullValueAsInteger(fieldRow("column_row_no"), 0)
            Dim fieldPart() As DataRow = argFieldRows.Select("column_row_no = " & rowNum.ToString)

            If fieldPart.Length > 0 Then
                startPos = Utility.Core.ReplaceNullValueAsLong(fieldPart(0)("split_srt"), 0)
                splitLen = Utility.Core.ReplaceNullValueAsLong(fieldPart(0)("split_len"), 0)

                outString = String.Empty
                For Each row As DataRow In fieldPart
                    filterName = Utility.Core.ReplaceNullValueAsString(row("field_nm"), String.Empty).Trim
                    argFieldType = Utility.Core.ReplaceNullValueAsString(row("field_type"), String.Empty)

                    ' A fixed-text part replaces what the segment has built so far, while a data
                    ' part appends argValRow's value for its field; e.g. data "A", fixed "X", data
                    ' "B" yield "XB".
                    If filterName.Equals("_itemfix") Then
                        '固定長英数の場合

                        outString = ConvertItemFix(Utility.Core.ReplaceNullValueAsString(row("bs_item_fix"), String.Empty).Trim, argValRow)
                    Else
                        If Not Utility.Core.ReplaceNullValueAsString(row("item_fix"), String.Empty).Equals(String.Empty) Then
                            outString = Utility.Core.ReplaceNullValueAsString(row("item_fix"), String.Empty).Trim
                        Else
                            outString += Utility.Core.ReplaceNullValueAsString(argValRow(filterName), String.Empty)
                        End If
                    End If
                Next

                fFormatKbn = Utility.Core.ReplaceNullValueAsString(fieldPart(0)("format_kbn"), String.Empty)
                ' A missing trim code defaults to "0", while a missing format code becomes empty.
                fTrimKbn = Utility.Core.ReplaceNullValueAsString(fieldPart(0)("trim_kbn"), "0")
                filterName = Utility.Core.ReplaceNullValueAsString(fieldPart(0)("field_nm"), String.Empty).Trim
                argFieldType = Utility.Core.ReplaceNullValueAsString(fieldPart(0)("field_type"), String.Empty)

                'フィルタリング
                itemString += GetEditedString(outString, startPos, splitLen, fillLen, fFormatKbn, fTrimKbn, argFieldType)
            End If
        Next


        ' After the segments, whole-item codes from the first row's bs_ columns apply; 51 to 53
        ' call special converters, and 53 passes the field name with a leading underscore.
        fFormatKbn = Utility.Core.ReplaceNullValueAsString(argFieldRows.Rows(0).Item("bs_format_kbn"), String.Empty)
        fTrimKbn = Utility.Core.ReplaceNullValueAsString(argFieldRows.Rows(0).Item("bs_trim_kbn"), "0")
        filterName = Utility.Core.ReplaceNullValueAsString(argFieldRows(0).Item("field_nm"), String.Empty).Trim

        '個別フォーマット処理
        If fFormatKbn.Equals("51") Then
            '個別の変換処理（数字１００件ばらし）
            itemString = ConvertString(filterName, itemString, argValRow)
        ElseIf fFormatKbn.Equals("52") Then
            '個別の変換処理（配送区分）
            itemString = ConvertStringHaiso(itemString, argValRow)
        ElseIf fFormatKbn.Equals("53") Then
            itemString = ConvertString("_" & filterName, itemString, argValRow)
        End If

        '全体を体裁通り出力
        startPos = 0
        ' The second edit works on the whole item, so start and length are reset to 0 for this
        ' pass.
        splitLen = 0
        If Utility.Core.ReplaceNullValueAsInteger(argFieldRows.Rows(0).Item("column_len"), 0) > 0 Then
            fillLen = Utility.Core.ReplaceNullValueAsInteger(argFieldRows.Rows(0).Item("column_len"), 0)
        End If

        argFieldType = Utility.Core.ReplaceNullValueAsString(argFieldRows(0).Item("field_type"), String.Empty)

        itemString = GetEditedString(itemString, startPos, splitLen, fillLen, fFormatKbn, fTrimKbn, argFieldType)

        ' For form "3" an item whose GetFullLength exceeds fillLen is cut to fillLen with
        ' substringB over a Unicode string.
        If m_Data_form = "3" Then
            If Utility.Validator.GetFullLength(itemString) > fillLen Then
                Dim test As New Utility.LpcString(itemString, System.Text.Encoding.Unicode)
                itemString = CType(test, Utility.LpcBase).substringB(0, fillLen)
            End If
        End If

        '区切り・囲い指定
        Dim bs_Field_Type As String = Utility.Core.ReplaceNullValueAsString(argFieldRows(0).Item("field_type"), String.Empty)


        ' Delimiter m_argKugiri and enclosure m_argKakomi come last, using the field type and the
        ' final fillLen.
        FormFormat(itemString, bs_Field_Type, fillLen, m_argKugiri, m_argKakomi)


        Return itemString

    End Function


#End Region

End Class
