' Translates code values from a source DataRow into output text and shapes each output item by its
' settings row, for use in file output. ConvertString and ConvertStringHaiso turn raw codes into
' output text through class-level tables (m_dtHaiso, m_dtCodeEPro and several hashtables), which
' must be loaded before they are called. The shared GetCodeList methods build such code-to-text
' hashtables from master tables. For each output item, CreateOutItemSubString passes the value to
' GetEditedString, which cuts it with GetSplitString, hands it to DataFormat and then trims it
' with DataTrim. FormFormat and TypeFormat make a value into a delimited or fixed-width field
' according to m_Data_form and m_argNumber_boxed_kbn, and several helpers change their ByRef
' string in place and return an empty string.
Imports System.Text
Imports jp.pelrora.LabelPrintClient.Z01I01V01
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Entity
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Utility


Partial Public Class COM_FILE_OUT

#Region " Class Variables Definition "

    'YP2015 add start
    '宛先_配達指定_時間帯区分
    '宛先_配達指定_時間帯区分_Y
    'YP2015 add end

    'YP2016 add start

    '★★★ 2018/10/01 メール便は、対象外とする。
    '★★★ 2018/10/01 メール便は、対象外とする。
    'YP2016 add end

#End Region

#Region "SQL文 2014/07/09"


#End Region


#Region " Private Definition "

    'YP2015 add start
    ''' <summary>
    ''' EPro_配達方式用　変換関数
    ''' </summary>
    ''' <param name="argFieldVal"></param>
    ''' <param name="argValRow"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function ConvertStringHaiso(ByVal argFieldVal As String, _
                                        ByVal argValRow As DataRow) As String

        ' returnVal stays empty when no row of m_dtHaiso matches the four keys built below, so
        ' callers get an empty string rather than the input value.
        Dim returnVal As String = String.Empty
        Dim dr() As DataRow
        Dim strbuf As StringBuilder
        ' Each key starts empty; a key whose column is missing from the row stays empty and is
        ' matched as '' in the filter, not as "0".
        Dim strYubinSbt As String = String.Empty
        Dim strMochaku As String = String.Empty
        Dim strHorei As String = String.Empty
        Dim strHaitatsushiteiNaiyou As String = String.Empty
        Dim strHaisoHousiki As String = String.Empty

        '上2桁が取得できていない場合
        strHaitatsushiteiNaiyou = argFieldVal.Trim.Split("#"c)(0)

        '郵便物種別
        strHaisoHousiki = "0"

        ' yubin_sbt falls back to "0" when the column exists but holds null.
        If argValRow.Table.Columns.Contains("yubin_sbt") = True Then
            strYubinSbt = Core.ReplaceNullValueAsString(argValRow("yubin_sbt"), "0")
        End If

        '元着区分
        If argValRow.Table.Columns.Contains("daibiki_sbt") = True Then
            ' motochaku_sbt is read only when its column exists, and daibiki_sbt matters only in
            ' that case: a daibiki_sbt of "1" overrides the key with "2". Example: motochaku_sbt
            ' "0" and daibiki_sbt "1" give CONSTANT03 = '2'.
            If argValRow.Table.Columns.Contains("motochaku_sbt") = True Then

                strMochaku = Core.ReplaceNullValueAsString(argValRow("motochaku_sbt"), "0")
                If Core.ReplaceNullValueAsString(argValRow("daibiki_sbt"), String.Empty).Equals("1") = True Then
                    strMochaku = "2"
                End If

            End If
        Else
            ' Without a daibiki_sbt column the motochaku value is used as stored.
            If argValRow.Table.Columns.Contains("motochaku_sbt") = True Then
                strMochaku = Core.ReplaceNullValueAsString(argValRow("motochaku_sbt"), "0")
            End If
        End If
        If argValRow.Table.Columns.Contains("horei_sbt") = True Then
            strHorei = Core.ReplaceNullValueAsString(argValRow("horei_sbt"), "0")
        End If

        'バーコード印字指定はなくなる

        strbuf = New StringBuilder
        '郵便種別
        strbuf.Append(" 1=1 ")

        '配達指定内容コード
        strbuf.Append(" and CONSTANT01 = '" & Replace(strHaitatsushiteiNaiyou, "'", "''") & "'")

        '郵便種別
        strbuf.Append(" and CONSTANT02 = '" & Replace(strYubinSbt, "'", "''") & "'")

        '元着区分
        strbuf.Append(" and CONSTANT03 = '" & Replace(strMochaku, "'", "''") & "'")

        '配達証明指定区分
        strbuf.Append(" and CONSTANT04 = '" & Replace(strHorei, "'", "''") & "'")

        ' The filter is a DataTable.Select expression, and each value has its single quotes
        ' doubled so that it stays a string literal. Only the first matching row is used, so the
        ' row order in m_dtHaiso decides between several matches.
        dr = m_dtHaiso.Select(strbuf.ToString)
        If dr.Length > 0 Then
            '配達方式
            returnVal = Core.ReplaceNullValueAsString(dr(0).Item("CONSTANT07"), String.Empty).Trim
        End If
        Return returnVal

    End Function
    'YP2015 add end

    ''' <summary>
    ''' 項目に対して変換が必要な場合値を変換する
    ''' </summary>
    ''' <param name="argFieldNM">変換対象項目名</param>
    ''' <param name="argFieldVal">項目に設定されている値</param>
    ''' <returns>項目に設定すべき値</returns>
    ''' <remarks>
    ''' 項目値に対して変換が不要な場合は項目値をそのまま返却します
    ''' </remarks>
    Private Function ConvertString(ByVal argFieldNM As String, _
                                    ByVal argFieldVal As String, _
                                    ByVal argValRow As DataRow) As String

        ' Field names not listed below return the input unchanged, and most lookups that miss fall
        ' back to it.
        Dim returnVal As String = argFieldVal

        Dim strYubinSbt As String

        Select Case argFieldNM


            Case "haitatsushitei_zon_kbn", "haitatsujikan_kbn"
                '全角変換↓

                '配達時間帯区分の変換
                'YP2015 change start
                strYubinSbt = String.Empty
                ' A missing or blank yubin_sbt leaves strYubinSbt empty, which selects the
                ' two-step lookup.
                If argValRow.Table.Columns.Contains("yubin_sbt") = True Then
                    strYubinSbt = Core.ReplaceNullValueAsString(argValRow("yubin_sbt"), String.Empty).Trim
                End If
                ' With no postal type, the normal table is tried first and the Y table only if the
                ' value came back unchanged. Hashtable.Item returns Nothing for a missing key, and
                ' the fallback turns that back into the current value. Example: a code missing
                ' from the first table but present in the Y table yields the Y text.
                If strYubinSbt.Equals(String.Empty) = True Then
                    returnVal = Core.ReplaceNullValueAsString(m_hHaitatsushiteiZonKbnList.Item(argFieldVal), returnVal)
                    If returnVal = argFieldVal Then
                        returnVal = Core.ReplaceNullValueAsString(m_hHaitatsushiteiZonKbnYList.Item(argFieldVal), returnVal)
                    End If
                Else
                    ' A postal type of "0" uses only the normal table; any other non-blank value
                    ' uses only the Y table.
                    If strYubinSbt = "0" Then
                        returnVal = Core.ReplaceNullValueAsString(m_hHaitatsushiteiZonKbnList.Item(argFieldVal), returnVal)
                    Else
                        returnVal = Core.ReplaceNullValueAsString(m_hHaitatsushiteiZonKbnYList.Item(argFieldVal), returnVal)
                    End If
                End If

                'YP2015 change end

                If (m_FormatSbt = "O_E-BUSINESS") OrElse _
                    (m_FormatSbt = "O_E-BUSINESS_E") OrElse _
                    (m_FormatSbt = "O_E-BUSINESS_F") OrElse _
                    (m_FormatSbt = "O_E-BUSINESS_F_E") Then
                    ' Only the four O_E-BUSINESS formats get the looked-up text converted to
                    ' full-width characters; other formats keep it as stored.
                    returnVal = StrConv(returnVal, VbStrConv.Wide, 0)
                End If
            ' Names with a leading underscore return the code's CONSTANT04 from m_dtCodeEPro
            ' instead, and an empty string, not the input, when no CODE_NO matches.
            Case "_haitatsushitei_zon_kbn", "_haitatsujikan_kbn"
                '全角変換↑


                returnVal = String.Empty
                Dim dr() As DataRow
                dr = m_dtCodeEPro.Select(" CODE_NO = '" & Replace(argFieldVal, "'", "''") & "'")
                If dr.Length > 0 Then
                    returnVal = Core.ReplaceNullValueAsString(dr(0).Item("CONSTANT04"), String.Empty)
                End If
            Case "size_kbn"

                ' The trimmed code is looked up in m_hSizeKbnListAll first and in m_hAtsusaKbnList
                ' only when that gives nothing.
                Dim strSizeKbn As String = String.Empty
                strSizeKbn = Core.ReplaceNullValueAsString(m_hSizeKbnListAll.Item(argFieldVal.Trim), strSizeKbn)  'YP2016 add
                If strSizeKbn.Equals(String.Empty) Then 'YP2016 add
                    strSizeKbn = Core.ReplaceNullValueAsString(m_hAtsusaKbnList.Item(argFieldVal.Trim), strSizeKbn)  'YP2016 add
                End If 'YP2016 add

                ' When both tables miss, returnVal keeps the original, untrimmed input.
                If strSizeKbn.Equals(String.Empty) = False Then
                    If (m_FormatSbt = "O_E-BUSINESS") OrElse _
                        (m_FormatSbt = "O_E-BUSINESS_E") OrElse _
                        (m_FormatSbt = "O_E-BUSINESS_F") OrElse _
                        (m_FormatSbt = "O_E-BUSINESS_F_E") Then
                        strSizeKbn = StrConv(strSizeKbn, VbStrConv.Wide, 0)
                    End If
                    returnVal = strSizeKbn
                End If

            Case "hai_statusmeisai_cd"

                '承決ステータス 2015/09/16 修正
                Dim cd As String, cd2 As String
                ' The row must contain hai_statussyuyaku_cd, which is read here without a column
                ' check. The lookup key is that code followed by the trimmed detail code, so "1"
                ' and "02" give "102".
                cd = Core.ReplaceNullValueAsString(argValRow("hai_statussyuyaku_cd"), String.Empty)
                cd2 = argFieldVal.Trim
                'YP2016 change start
                returnVal = Core.ReplaceNullValueAsString(m_hHaiSTList.Item(cd & cd2), returnVal)
                'YP2016 change end

        End Select

        Return returnVal

    End Function


    Public Shared Function GetCodeList(ByVal syscode1 As String) As Hashtable

        ' Returns Nothing, not an empty table, when the master query gives Nothing or no rows, so
        ' callers must test for Nothing.
        Dim ret As Hashtable = Nothing
        Dim tCodeDt As DataTable = T070CodMst.GetCodeList(syscode1)

        If tCodeDt IsNot Nothing AndAlso tCodeDt.Rows.Count > 0 Then
            ret = New Hashtable

            ' Keys are trimmed code_no values and values are code_nm as stored; two rows with the
            ' same trimmed code_no make Hashtable.Add throw.
            For Each tCodeDr As DataRow In tCodeDt.Rows
                ret.Add(Core.ReplaceNullValueAsString(tCodeDr.Item("code_no"), String.Empty).Trim, Core.ReplaceNullValueAsString(tCodeDr.Item("code_nm"), String.Empty))
            Next
        End If

        Return ret

    End Function

    ''' <summary>
    ''' Same shape as GetCodeList but filled from T070CodMst.GetCodeListAll; it is also Nothing when
    ''' there are no rows.
    ''' </summary>
    Public Shared Function GetCodeList2(ByVal syscode1 As String) As Hashtable

        Dim ret As Hashtable = Nothing
        Dim tCodeDt As DataTable = T070CodMst.GetCodeListAll(syscode1)

        If tCodeDt IsNot Nothing AndAlso tCodeDt.Rows.Count > 0 Then
            ret = New Hashtable

            For Each tCodeDr As DataRow In tCodeDt.Rows
                ret.Add(Core.ReplaceNullValueAsString(tCodeDr.Item("code_no"), String.Empty).Trim, Core.ReplaceNullValueAsString(tCodeDr.Item("code_nm"), String.Empty))
            Next
        End If

        Return ret

    End Function

    Public Shared Function GetCodeList_HaiST() As Hashtable

        ' Builds a CODE_NO to CONSTANT01 table from T070SigStgMst for the fixed code passed below;
        ' both key and value are trimmed, and no rows gives Nothing.
        Dim ret As Hashtable = Nothing
        Dim tCodeDt As DataTable = T070SigStgMst.GetCodeList("34")

        If tCodeDt IsNot Nothing AndAlso tCodeDt.Rows.Count > 0 Then
            ret = New Hashtable

            For Each tCodeDr As DataRow In tCodeDt.Rows
                ret.Add(Core.ReplaceNullValueAsString(tCodeDr.Item("CODE_NO"), String.Empty).Trim, Core.ReplaceNullValueAsString(tCodeDr.Item("CONSTANT01"), String.Empty).Trim)
            Next
        End If

        Return ret

    End Function

    Public Shared Function GetCodeList_Size(ByVal rngcod As String) As Hashtable

        ' Maps each VALUE of the T050YpkSiz rows found for rngcod to its TEXT; keys are trimmed,
        ' text is not, and no rows gives Nothing.
        Dim ret As Hashtable = Nothing
        Dim tCodeDt As DataTable = T050YpkSiz.FindByPrimaryKey(rngcod)

        If tCodeDt IsNot Nothing AndAlso tCodeDt.Rows.Count > 0 Then
            ret = New Hashtable

            For Each tCodeDr As DataRow In tCodeDt.Rows
                ret.Add(Core.ReplaceNullValueAsString(tCodeDr.Item("VALUE"), String.Empty).Trim, Core.ReplaceNullValueAsString(tCodeDr.Item("TEXT"), String.Empty))
            Next
        End If

        Return ret

    End Function

    Private Function CreateOutItemSubString(ByRef argFieldRow As DataRow, _
                                    ByVal argFieldNM As String, _
                                    ByVal argFieldVal As String, _
                                    ByVal argFieldLen As Integer, _
                                    ByVal argFieldType As String) As String

        ' A non-empty item_fix on the settings row replaces the data value, so the field carries
        ' that fixed text.
        If Core.ReplaceNullValueAsString(argFieldRow("item_fix"), String.Empty).Equals(String.Empty) = False Then
            argFieldVal = Core.ReplaceNullValueAsString(argFieldRow("item_fix"), String.Empty)
        End If

        ' Null settings become defaults: split_srt -1 skips splitting, split_len -1, an empty
        ' format_kbn, and trim_kbn 0, which DataTrim treats as no trimming.
        Return GetEditedString(argFieldVal, _
                               Core.ReplaceNullValueAsLong(argFieldRow("split_srt"), -1), _
                               Core.ReplaceNullValueAsLong(argFieldRow("split_len"), -1), _
                               argFieldLen, _
                               Core.ReplaceNullValueAsString(argFieldRow("format_kbn"), String.Empty), _
                               Core.ReplaceNullValueAsLong(argFieldRow("trim_kbn"), 0).ToString, _
                               argFieldType)

    End Function


    ''' <summary>
    ''' 出力する文字列を取得する
    ''' </summary>
    ''' <param name="argStr">編集前文字列</param>
    ''' <param name="argSplitStart">切り出し開始位置</param>
    ''' <param name="argSplitLen">切り出し長</param>
    ''' <param name="argItemSize">項目長</param>
    ''' <param name="argFormat_kbn">整形区分</param>
    ''' <param name="argTrim_kbn">去除区分</param>
    ''' <returns>編集後文字列</returns>
    ''' <remarks></remarks>
    Private Function GetEditedString(ByVal argStr As String, _
                                        ByVal argSplitStart As Long, _
                                        ByVal argSplitLen As Long, _
                                        ByVal argItemSize As Long, _
                                        ByVal argFormat_kbn As String, _
                                        ByVal argTrim_kbn As String, _
                                        ByVal argFieldType As String) As String

        Dim returnVal As String

        ' -1 means there is no split setting; any other start, including 0, goes to
        ' GetSplitString, which itself ignores 0.
        If argSplitStart <> -1 Then
            returnVal = GetSplitString(argStr, argSplitStart, argSplitLen)
        Else
            returnVal = argStr
        End If
        ' The value is formatted first and trimmed afterwards, so trimming acts on DataFormat's
        ' output; both calls change returnVal through ByRef.
        DataFormat(returnVal, Core.ReplaceNullValueAsString(argFormat_kbn, "0").Trim, CInt(argItemSize), argFieldType)
        DataTrim(returnVal, CInt(argTrim_kbn))
        Return returnVal
    End Function

    ''' <summary>
    ''' 文字列を切り出し返却する
    ''' </summary>
    ''' <param name="argItemVal">対象文字列</param>
    ''' <param name="argSplitStart">切り出し開始位置</param>
    ''' <param name="argSplitLen">切り出し長</param>
    ''' <returns>編集後文字列</returns>
    ''' <remarks></remarks>
    Private Function GetSplitString( _
                                        ByVal argItemVal As String, _
                                        ByVal argSplitStart As Long, _
                                        ByVal argSplitLen As Long) As String

        Dim returnVal As String = argItemVal

        ' An empty value, a zero start or a zero length returns the input unchanged.
        If Not argItemVal.Equals(String.Empty) _
          AndAlso (Not argSplitStart = 0 _
          And Not argSplitLen = 0) Then
            ' The start is 1-based in the settings and becomes a 0-based offset here.
            argSplitStart = argSplitStart - 1
            '長さ不足対応
            If argSplitLen > Validator.GetFullLength(argItemVal) - argSplitStart Then
                ' A length that runs past the end is clipped to what remains. Example: start 3 and
                ' length 4 on a value that GetFullLength measures as 5 become offset 2 and length
                ' 3.
                argSplitLen = Validator.GetFullLength(argItemVal) - argSplitStart
            End If
            Try
                ' A start beyond the end yields an empty string.
                If Validator.GetFullLength(argItemVal) - argSplitStart < 0 Then
                    returnVal = String.Empty
                Else
                    ' substringB cuts an LpcString built with Unicode encoding; any exception is
                    ' caught, leaving returnVal as the original input.
                    Dim s As New Utility.LpcString(argItemVal, Encoding.Unicode)
                    returnVal = s.substringB(CInt(argSplitStart), CInt(argSplitLen))
                End If

            Catch ex As Exception
            End Try
        End If

        Return returnVal

    End Function

    ''' <summary>
    ''' 項目データの整形を行う
    ''' </summary>
    ''' <param name="argItemVal">項目値</param>
    ''' <param name="argTrimKbn">去除区分</param>
    ''' <returns></returns>
    ''' <remarks>
    ''' </remarks>
    Private Function DataTrim(ByRef argItemVal As String, _
                                ByVal argTrimKbn As Integer) As String

        Dim returnVal As String = ""

        ' The mode changes argItemVal in place, and the return value is always an empty string.
        ' Modes 1-3 strip only half-width spaces (start, end, both), 4-6 only full-width spaces,
        ' and 7-9 use String.TrimStart/TrimEnd, which remove any whitespace including the
        ' full-width space. Any other mode, such as 0, leaves the value as it is.
        Select Case argTrimKbn

            Case 1

                HalfTrimStart(argItemVal)

            Case 2

                HalfTrimEnd(argItemVal)

            Case 3

                HalfTrimStart(argItemVal)

                HalfTrimEnd(argItemVal)

            Case 4

                FullTrimStart(argItemVal)

            Case 5

                FullTrimEnd(argItemVal)

            Case 6

                FullTrimStart(argItemVal)

                FullTrimEnd(argItemVal)

            Case 7

                argItemVal = argItemVal.TrimStart


            Case 8

                argItemVal = argItemVal.TrimEnd

            Case 9

                argItemVal = argItemVal.TrimEnd

                argItemVal = argItemVal.TrimStart


        End Select

        Return returnVal

    End Function

    ''' <summary>
    ''' 全角スペースを文字列の先頭から取り除きます
    ''' </summary>
    ''' <param name="argStr"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function FullTrimStart(ByRef argStr As String) As String

        Dim returnVal As String = ""

        ' Removes one leading full-width space per pass; a value made only of such spaces becomes
        ' empty, where StartsWith fails and the loop ends.
        While argStr.StartsWith("　")
            argStr = argStr.Remove(0, 1)
        End While

        Return returnVal

    End Function

    ''' <summary>
    ''' 全角スペースを文字列の最後から取り除きます
    ''' </summary>
    ''' <param name="argStr"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function FullTrimEnd(ByRef argStr As String) As String

        Dim returnVal As String = ""

        ' Works like FullTrimStart from the other end; the result reaches the caller only through
        ' the ByRef argument.
        While argStr.EndsWith("　")
            argStr = argStr.Remove(argStr.Length - 1, 1)
        End While

        Return returnVal

    End Function

    ''' <summary>
    ''' 半角スペースを文字列の先頭から取り除きます
    ''' </summary>
    ''' <param name="argStr"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function HalfTrimStart(ByRef argStr As String) As String

        Dim returnVal As String = ""

        ' Only the half-width space is removed; tabs and full-width spaces stay.
        While argStr.StartsWith(" ")
            argStr = argStr.Remove(0, 1)
        End While

        Return returnVal

    End Function

    ''' <summary>
    ''' 半角スペースを文字列の末尾から取り除きます
    ''' </summary>
    ''' <param name="argStr"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function HalfTrimEnd(ByRef argStr As String) As String

        Dim returnVal As String = ""

        ' Works like HalfTrimStart but from the end of the string.
        While argStr.EndsWith(" ")
            argStr = argStr.Remove(argStr.Length - 1, 1)
        End While

        Return returnVal

    End Function

    ''' <summary>
    ''' 書式に従ってデータを整形する
    ''' </summary>
    ''' <param name="argString">編集対象文字列</param>
    ''' <param name="argType">出力形式タイプ</param>
    ''' <param name="argLen">項目長</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function FormFormat(ByRef argString As String, ByVal argType As String, ByVal argLen As Integer, ByVal argKugiri As String, ByVal argKakomi As String) As String

        Dim returnVal As String = ""

        ' m_Data_form sets the output shape: "1" builds a delimited CSV field, "3" builds a
        ' fixed-width field through TypeFormat, and any other value leaves argString unchanged.
        Select Case m_Data_form

            Case "1" ''抽出CSV

                ' When m_argNumber_boxed_kbn is not "1", numeric items (type "2") get only the
                ' delimiter and all others are wrapped in argKakomi; when it is "1", every item is
                ' wrapped. Example with argKugiri "," and argKakomi "|": the numeric "12" becomes
                ' 12, in the first case and |12|, in the second.
                If Not m_argNumber_boxed_kbn.Equals("1") Then
                    ''英数桁区切りの場合

                    If argType = "2" Then
                        ''数値項目の場合

                        argString = argString & argKugiri

                    Else
                        ''英数字項目の場合

                        argString = argKakomi & argString & argKakomi & argKugiri

                    End If

                Else
                    ''英数桁区切りではない場合
                    argString = argKakomi & argString & argKakomi & argKugiri

                End If

            Case "3"

                ' argLen is passed on as the target width of the fixed-width field.
                TypeFormat(argString, argType, argLen)

            Case Else

        End Select

        Return returnVal

    End Function

    ''' <summary>
    ''' 文字を指定された長さにする
    ''' </summary>
    ''' <param name="argString">編集対象文字列</param>
    ''' <param name="argType">出力形式タイプ</param>
    ''' <param name="argLength">項目長</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function TypeFormat(ByRef argString As String, ByVal argType As String, ByVal argLength As Integer) As String

        Dim returnVal As String = ""

        ' Type "1" is cut by substringB and padded on the right with spaces; types "2" and "3" are
        ' cut, or padded on the left with zeros; any other type is left unchanged.
        Select Case argType

            Case "1"

                '文字数を調整
                Dim s As New Utility.LpcString(argString, Encoding.Unicode)
                ' The value is cut from its start to argLength, then spaces fill it up to
                ' argLength as measured by Validator.GetFullLength. Example: a cut value measuring
                ' 2 with argLength 5 gets three spaces appended.
                argString = s.substringB(0, argLength)
                ''長さ不足を埋める
                If Validator.GetFullLength(argString) < argLength Then
                    argString = argString & String.Empty.PadRight(CInt(argLength - Validator.GetFullLength(argString)), " "c)
                End If

            Case "2", "3"

                '文字数を調整
                If Validator.GetFullLength(argString) > argLength Then
                    ' A numeric value measured as too long keeps its first argLength characters,
                    ' so the rightmost digits are dropped; any other value is zero-filled on the
                    ' left, so "42" with length 5 becomes "00042".
                    argString = argString.Substring(0, argLength)
                Else
                    argString = argString.PadLeft(argLength, "0"c)
                End If

            Case Else

        End Select
        Return returnVal

    End Function

    ''' <summary>
    ''' 警告メッセージを表示する(データ更新エラー)
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function ShowOracleWarningMessage() As String

        Dim returnVal As String = ""

        ' Shows a modal critical message box saying that processing stopped because of a data
        ' update error; the caller gets an empty string back.
        MsgBox("データ更新中にエラーが発生した為、処理を中断します。", MsgBoxStyle.Critical, "警告")

        Return returnVal

    End Function

    ''' <summary>
    ''' 警告メッセージを表示する(該当データ無し)
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function ShowNoDataWarningMessage() As String

        Dim returnVal As String = ""

        ' Same pattern, for the case where no target data was found.
        MsgBox("対象データがありませんでした。", MsgBoxStyle.Critical, "警告")

        Return returnVal

    End Function

#End Region

End Class
