' Converts raw import fields and date text for a partial COM_FILE_CONVERT class, reading and
' writing values through DataTables that map field names to positions or stored values. SetValue
' reads a field by its 1-based ITEM_POS, while TryGetValue and GetValue read it by the 0-based
' CHECK_S index that SetItemValueToArrayList writes back. GetDateConvert is the entry point for
' date text: it picks a parser by the characters present, and GetYYYY and YYYY_Hokan fill in or
' widen the year. RemoveNoImportData reads the weight and count fields through GetValue and checks
' them against the capture conditions to choose an exception type and error file path.
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Utility
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Business
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Fileconvert
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Entity
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Common


Partial Public Class COM_FILE_CONVERT

    ''' <summary>
    ''' 項目配置データから該当データの取得
    ''' </summary>
    Private Function SetValue(ByVal argFieldNM As String, _
                              ByVal ItemDataTable As DataTable, _
                              ByVal ItemArrayList As ArrayList) As String
        Dim ret As String = String.Empty
        ' Matching is on the trimmed FIELD_NM and is case-sensitive; only the first matching row
        ' is used.
        Dim ExistsItemPos = From row In ItemDataTable Where row("FIELD_NM").ToString().Trim.Equals(argFieldNM)
        Dim seInfo = From row In ExistsItemPos Select row

        If seInfo.Count > 0 Then
            Dim srcIndex As Integer = -1
            If Integer.TryParse(seInfo(0)("ITEM_POS").ToString(), _
                                Globalization.NumberStyles.Any, _
                                Globalization.CultureInfo.CurrentCulture, _
                                srcIndex) Then
                ' ITEM_POS is 1-based, so ITEM_POS 1 reads element 0; it must lie between 1 and
                ' the list's count or the ArrayList indexer throws. No matching row or an
                ' unparseable ITEM_POS leaves the result empty.
                ret = ReplaceNullValueAsString(ItemArrayList(srcIndex - 1), String.Empty)
            End If
        End If

        Return ret
    End Function

    ''' <summary>
    ''' 項目チェック条件から該当データの取得
    ''' </summary>
    Private Shared Function GetValue(ByVal argFieldNM As String, _
                                     ByVal checkConditionTable As DataTable, _
                                     ByVal srcList As ArrayList) As String

        Dim ret As String = String.Empty

        Dim data As String = String.Empty

        ' TryGetValue always assigns data and sets it to an empty string on failure, so returning
        ' data alone gives an empty string for a missing field.
        If Not TryGetValue(argFieldNM, checkConditionTable, srcList, data) Then
            ret = String.Empty
        End If

        Return data
    End Function

    ''' <summary>
    ''' 項目チェック条件から該当データの取得
    ''' </summary>
    Private Shared Function TryGetValue(ByVal argFieldNM As String, _
                                        ByVal checkConditionTable As DataTable, _
                                        ByVal srcList As ArrayList, _
                                        ByRef data As String) As Boolean

        Dim ret As Boolean = False
        Dim res As String = String.Empty
        ' Only the first row whose trimmed FIELD_NM equals argFieldNM counts, and its CHECK_S
        ' holds a 0-based index into srcList.
        Dim ExistsIndex = From row In checkConditionTable Where row("FIELD_NM").ToString().Trim().Equals(argFieldNM)

        Dim ExistsData = From row In ExistsIndex _
                         Select checkS = row("CHECK_S").ToString()

        Dim index As Integer = -1

        ' The value is read only when CHECK_S parses to a non-negative integer; otherwise data is
        ' empty and the result is False.
        If ExistsData.Count > 0 AndAlso _
           Integer.TryParse(ExistsData(0).ToString(), _
                            Globalization.NumberStyles.Any, _
                            Globalization.CultureInfo.CurrentCulture, _
                            index) AndAlso _
          index >= 0 Then

            ' An index at or past the end of srcList throws rather than returning False.
            res = srcList(Math.Abs(index)).ToString()
            ret = True
        End If
        data = res

        Return ret
    End Function

    ''' <summary>
    ''' 項目配置データから該当データの取得
    ''' </summary>
    Private Shared Function GetValue(ByVal argFieldNM As String, _
                                     ByVal ItemNewDataTable As DataTable) As Object
        GetValue = Nothing

        Try

            ' The first match wins. A missing field returns Nothing, not an empty string, and any
            ' exception while reading rows returns an empty string.
            For i As Integer = 0 To ItemNewDataTable.Rows.Count - 1
                ' Only FIELD_NM is upper-cased, not argFieldNM, so callers must pass the name in
                ' upper case to get a match.
                If ReplaceNullValueAsString(ItemNewDataTable.Rows(i)("FIELD_NM"), String.Empty).ToUpper = argFieldNM Then
                    GetValue = ReplaceNullValueAsString(ItemNewDataTable.Rows(i)("INPUT_VALUE"), String.Empty)
                    Exit For
                End If
            Next
        Catch ex As Exception
            GetValue = String.Empty
        End Try
    End Function

    ''' <summary>
    ''' 項目配置データから該当データの設定を行う
    ''' </summary>
    Private Sub SetItemValue(ByVal argFieldNM As String, _
                             ByVal ItemNewDataTable As DataTable, _
                             ByVal argValue As String)
        Dim isExist As Boolean
        isExist = True
        Dim tabel_nm As String
        tabel_nm = String.Empty

        For i As Integer = 0 To ItemNewDataTable.Rows.Count - 1
            ' Here, unlike GetValue, both sides are lower-cased and the stored key is trimmed, so
            ' the match ignores case.
            Dim key As String = ReplaceNullValueAsString(ItemNewDataTable.Rows(i)("FIELD_NM"), String.Empty).ToLower.Trim
            If key.Equals(argFieldNM.ToLower) Then
                ItemNewDataTable.Rows(i)("INPUT_VALUE") = argValue
                ' isExist stays True only when no row matched. The name reads backwards, and the
                ' append step below depends on that meaning.
                isExist = False
                Exit For
            End If
        Next

        ' An unknown field is appended only when m_argData_Ptn is "1"; in any other case the call
        ' does nothing for it.
        If isExist AndAlso m_argData_Ptn = "1" Then

            ' TABLE_NM is copied from the first row, so appending needs at least one existing row;
            ' on an empty table Rows(0) throws.
            tabel_nm = ReplaceNullValueAsString(ItemNewDataTable.Rows(0)("TABLE_NM"), String.Empty)
            Dim ItemNewRow As DataRow
            ItemNewRow = ItemNewDataTable.NewRow()
            ItemNewRow("FIELD_NM") = argFieldNM
            ItemNewRow("FIELD_JANM") = argFieldNM
            ItemNewRow("TABLE_NM") = tabel_nm
            ItemNewRow("INPUT_VALUE") = argValue
            ItemNewDataTable.Rows.Add(ItemNewRow)
        End If

    End Sub

    ''' <summary>
    ''' 値の設定を行う
    ''' </summary>
    Private Shared Sub SetItemValueToArrayList(ByVal argFieldNM As String, _
                                               ByVal value As Object, _
                                               ByVal checkConditionTable As DataTable, _
                                               ByVal importDataList As ArrayList)
        ' This match uses Object.Equals on the raw FIELD_NM, so there is no trimming and no case
        ' folding.
        Dim seInfo = From row In checkConditionTable Where row("FIELD_NM").Equals(argFieldNM)
        Dim reInfo = From row In seInfo Select row


        If reInfo.Count > 0 Then
            Dim srcIndex As String = reInfo(0)("CHECK_S").ToString()

            Dim index As Integer = 0
            ' An empty, non-numeric or negative CHECK_S means no slot has been given yet, so the
            ' value is appended as a new slot.
            If String.IsNullOrEmpty(srcIndex) OrElse _
                (Not Integer.TryParse(srcIndex, _
                                      Globalization.NumberStyles.Any, _
                                      Globalization.CultureInfo.CurrentCulture, _
                                      index) OrElse _
                index < 0) Then

                index = importDataList.Add(value)
                ' The new slot's index is written back into CHECK_S so that TryGetValue finds it
                ' later. For example, with five items in the list, Add returns 5 and CHECK_S
                ' becomes 5.
                reInfo(0)("CHECK_S") = index
            Else
                importDataList(index) = value
            End If

            ' AcceptChanges commits every pending change in the table, not just the CHECK_S edit
            ' made here.
            checkConditionTable.AcceptChanges()
        End If
    End Sub

    Private Function YubinFormat(ByVal argYubinNo As String) As String
        YubinFormat = String.Empty

        ' Removes every hyphen, then puts one after the third character: 1234567 and 123-4567
        ' both give 123-4567. Three or fewer characters stay without a hyphen.
        YubinFormat = argYubinNo.Replace("-", "")
        If YubinFormat.Length > 3 Then
            YubinFormat = YubinFormat.Substring(0, 3) & "-" & YubinFormat.Substring(3)
        End If

    End Function


    Private Function GetSpliter(ByVal l_strLine As String, _
                                ByVal l_strSiege As String, _
                                ByVal l_strDivider As String) As String()
        Return Me.GetSpliter_About(l_strLine, l_strSiege, l_strDivider)
    End Function


    Private Function GetSpliter_About(ByVal l_strLine As String, _
                                ByVal l_strSiege As String, _
                                ByVal l_strDivider As String) As String()

        ' Splits a line on l_strDivider using 1-based Mid and InStr positions. A field that starts
        ' with l_strSiege runs up to the next siege-plus-divider pair, so dividers inside it are
        ' kept.
        Dim l_strOutArray As String() = New String(0) {}
        Dim l_intDeviderPosition As Integer = 0
        Dim j As Integer = -1
        Dim flag As Boolean = False
        Dim l_isSiege As Boolean 'ダブルクォーテンションだったらTrue
        Dim l_intJump As Integer

        Do While flag = False
            l_isSiege = False
            ' l_intDeviderPosition points at the last character of the previous divider, so the
            ' next field starts one character later.
            l_intJump = l_intDeviderPosition + 1
            If l_strSiege = String.Empty Then
                l_intDeviderPosition = InStr(l_intJump, l_strLine, l_strDivider)
            ElseIf Mid(l_strLine, l_intJump, 1) = l_strSiege Then
                l_intJump = l_intJump + 1
                l_intDeviderPosition = InStr(l_intJump, l_strLine, l_strSiege + l_strDivider)
                l_isSiege = True
            Else
                l_intDeviderPosition = InStr(l_intJump, l_strLine, l_strDivider)
            End If

            j = j + 1
            ' The array starts with one slot and grows by one per field, so an empty line still
            ' gives one empty field.
            ReDim Preserve l_strOutArray(j)

            If l_intDeviderPosition = 0 Then '最後だったら
                If l_isSiege = True Then
                    ' The last quoted field drops its final character, the closing siege. For
                    ' example, with a comma divider and a double-quote siege, a,"c" gives a and c.
                    l_strOutArray(j) = Mid(l_strLine, l_intJump, Len(l_strLine) - l_intJump)
                Else
                    l_strOutArray(j) = Mid(l_strLine, l_intJump)
                End If
                flag = True  '終了
            Else
                l_strOutArray(j) = Mid(l_strLine, l_intJump, l_intDeviderPosition - l_intJump)
                If l_isSiege = True Then
                    l_intDeviderPosition = l_intDeviderPosition + 1
                End If
                ' For a quoted field, the extra step moves past the closing siege, and adding Len
                ' minus 1 lands on the divider's last character for multi-character dividers. For
                ' example, "a,b",c gives a,b and then c.
                l_intDeviderPosition = l_intDeviderPosition + Len(l_strDivider) - 1
            End If

        Loop
        GetSpliter_About = l_strOutArray

    End Function

#Region "日付フォーマット変更関数"
    Public Shared Function GetDateConvert(ByVal strdate As String) As String
        ' Returns the input unchanged whenever it cannot be turned into a valid yyyy/MM/dd string,
        ' including on any exception raised by the helpers.
        Dim rt As String = strdate
        Try
            ' Text with both 月 and 日 goes to the kanji parser. Otherwise a hyphen or a slash
            ' selects the separator parser.
            If strdate.IndexOf("月") <> -1 AndAlso strdate.IndexOf("日") <> -1 Then
                rt = GetYYYYMMDD_Knj(strdate)
            ElseIf strdate.IndexOf("-") <> -1 Then
                rt = GetYYYYMMDD_Kigo(strdate, "-")
            ElseIf strdate.IndexOf("/") <> -1 OrElse strdate.IndexOf("／") <> -1 Then
                rt = GetYYYYMMDD_Kigo(strdate, "/")
            Else
                ' After full-width digits are narrowed, the text must be all digits or it is
                ' returned as is.
                Dim data As String = StrConv(strdate, vbNarrow).Trim
                For i As Integer = 1 To data.Length
                    If Mid(data, i, 1) < "0" OrElse Mid(data, i, 1) > "9" Then
                        Return strdate
                    End If
                Next
                ' Lengths are taken from the original string. Eight digits are yyyyMMdd, six are
                ' yyMMdd with the year widened by YYYY_Hokan, four are MMdd, and three are Mdd
                ' with the month padded to two digits; the last two get their year from GetYYYY.
                If strdate.Length = 8 Then
                    rt = Mid(data, 1, 4) & "/" & Mid(data, 5, 2) & "/" & Mid(data, 7, 2)
                ElseIf strdate.Length = 6 Then
                    Dim year As Integer = YYYY_Hokan(CType(Mid(strdate, 1, 2), Integer))
                    rt = year.ToString & "/" & Mid(data, 3, 2) & "/" & Mid(data, 5, 2)
                ElseIf strdate.Length = 4 Then
                    Dim year As Integer = GetYYYY(CType(Mid(strdate, 1, 2), Integer), CType(Mid(strdate, 3, 2), Integer))
                    rt = year.ToString & "/" & Mid(data, 1, 2) & "/" & Mid(data, 3, 2)
                ElseIf strdate.Length = 3 Then
                    Dim year As Integer = GetYYYY(CType(Mid(strdate, 1, 1), Integer), CType(Mid(strdate, 2, 2), Integer))
                    rt = year.ToString & "/0" & Mid(data, 1, 1) & "/" & Mid(data, 2, 2)
                Else
                    Return strdate
                End If
            End If

            ' IsDate is the final check, so a result with an impossible month or day falls back to
            ' the input.
            If Not IsDate(rt) Then
                Return strdate
            End If
        Catch ex As Exception
            Return strdate
        End Try

        Return rt
    End Function

    Private Shared Function GetYYYYMMDD_Knj(ByVal argStr As String) As String
        Dim rt As String = ""
        Dim tempStr As String = ""
        Dim year As Integer = 0
        Dim month As Integer = 0
        Dim Day As Integer = 0
        Dim noneYear As Boolean = False
        Try
            ' Narrowing turns full-width digits into half-width ones while the kanji markers stay,
            ' so the IndexOf searches still find them.
            tempStr = StrConv(argStr, vbNarrow).Trim
            If tempStr.IndexOf("年") <> -1 Then
                ' IndexOf is 0-based, so it equals the count of characters before the marker, and
                ' adding 2 gives the 1-based position just after it. For example, 3月5日 gives month
                ' 3 and day 5, formatted as 03 and 05.
                year = CType(Mid(tempStr, 1, tempStr.IndexOf("年")), Integer)
                year = YYYY_Hokan(year)
                tempStr = Mid(tempStr, tempStr.IndexOf("年") + 2)
            Else
                noneYear = True
            End If

            month = CType(Mid(tempStr, 1, tempStr.IndexOf("月")), Integer)
            tempStr = Mid(tempStr, tempStr.IndexOf("月") + 2)
            Day = CType(Mid(tempStr, 1, tempStr.IndexOf("日")), Integer)
            tempStr = Mid(tempStr, tempStr.IndexOf("日") + 2)

            ' Without a 年 part, the year is inferred from the month and day.
            If noneYear Then
                year = GetYYYY(month, Day)
            End If
            rt = year.ToString & "/" & month.ToString("00") & "/" & Day.ToString("00")
        Catch ex As Exception
            Throw ex
        End Try
        Return rt
    End Function

    Private Shared Function GetYYYYMMDD_Kigo(ByVal argStr As String, _
                                             ByVal argKigo As String) As String
        Dim rt As String = ""
        Dim data2() As String
        Dim tempStr2 As String = ""

        Dim year As Integer = 0
        Dim month As Integer = 0
        Dim Day As Integer = 0
        Dim noneYear As Boolean = False
        Try
            tempStr2 = StrConv(argStr, vbNarrow).Trim
            ' Three parts are read as year, month and day, and two parts as month and day. Any
            ' other count returns the input, and a non-numeric part throws into GetDateConvert's
            ' handler.
            data2 = tempStr2.Split(CType(argKigo, Char))
            If data2.Count = 3 Then
                year = CType(data2(0), Integer)
                year = YYYY_Hokan(year)
                month = CType(data2(1), Integer)
                Day = CType(data2(2), Integer)
            ElseIf data2.Count = 2 Then
                month = CType(data2(0), Integer)
                Day = CType(data2(1), Integer)
                noneYear = True
            Else
                Return argStr
            End If
            If noneYear Then
                year = GetYYYY(month, Day)
            End If
            rt = year.ToString & "/" & month.ToString("00") & "/" & Day.ToString("00")
        Catch ex As Exception
            Throw ex
        End Try
        Return rt
    End Function

    Private Shared Function GetYYYY(ByVal argMonth As Integer, _
                             ByVal argDay As Integer) As Integer
        Dim rt As Integer
        Try
            ' Picks the year nearest to today for a month and day with no year. A date more than
            ' three months behind today moves to next year, a date nine or more months ahead moves
            ' to last year, and anything else keeps this year.
            Dim checkmae As Integer = -3
            Dim checkgo As Integer = 9
            Dim moon As Integer = argMonth
            Dim day As Integer = argDay
            ' February 29 is tried as February 28 in a non-leap current year so that
            ' Convert.ToDateTime does not fail; the day is used only for the comparison.
            If moon = 2 AndAlso day = 29 Then
                If Not IsDate(Now.ToString("yyyy") & "/" & moon.ToString("00") & "/" & day.ToString("00")) Then
                    day = 28
                End If
            End If

            Dim nengappi As Date = Convert.ToDateTime(Now.ToString("yyyy") & "/" & moon.ToString("00") & "/" & day.ToString("00"))
            Dim nengappi_today As Date = Date.Today
            ' For example, with today in month 2, a month-12 date is about ten months ahead, which
            ' is not under nine, so last year is returned.
            If nengappi_today < nengappi Then
                If nengappi_today.AddMonths(checkgo) > nengappi Then
                    rt = CType(nengappi_today.AddYears(0).ToString("yyyy"), Integer)
                Else
                    rt = CType(nengappi_today.AddYears(-1).ToString("yyyy"), Integer)
                End If
            ElseIf nengappi_today > nengappi Then
                If nengappi_today.AddMonths(checkmae) > nengappi Then
                    rt = CType(nengappi_today.AddYears(1).ToString("yyyy"), Integer)
                Else
                    rt = CType(nengappi_today.AddYears(0).ToString("yyyy"), Integer)
                End If
            Else
                rt = CType(nengappi_today.ToString("yyyy"), Integer)
            End If

        Catch ex As Exception
            Throw ex
        End Try
        Return rt
    End Function

    Private Shared Function YYYY_Hokan(ByVal argYear As Integer) As Integer
        Dim rt As Integer
        Dim data As String = argYear.ToString
        Try
            ' Widens by digit count: a four-digit year stays as is, three digits get a leading 2,
            ' and two digits get a leading 20, so 99 becomes 2099. Any other length is returned
            ' unchanged.
            If data.Length = 4 Then
                rt = CType(data, Integer)
            ElseIf data.Length = 3 Then
                rt = CType("2" & data, Integer)
            ElseIf data.Length = 2 Then
                rt = CType("20" & data, Integer)
            Else
                rt = argYear
            End If
        Catch ex As Exception
            Throw ex
        End Try
        Return rt
    End Function
#End Region

    ''' <summary>
    ''' 取込条件から取込例外種別とエラーファイルパスを取得
    ''' </summary>
    Private Function RemoveNoImportData(ByVal filterName As String, _
                                        ByVal checkConditionTable As DataTable, _
                                        ByVal importDataList As ArrayList, _
                                        ByRef filepath As String) As ImportType

        Dim localPath As String
        Dim exception As ImportType
        Dim juryo As Integer = 0
        ' A missing or non-numeric weight becomes Integer.MaxValue, which fails any row that has a
        ' weight limit; the count below is handled the same way.
        If Integer.TryParse(GetValue("juryo", checkConditionTable, importDataList), _
                            Globalization.NumberStyles.Any, _
                            Globalization.CultureInfo.CurrentCulture, _
                            juryo) = False Then
            juryo = Integer.MaxValue
        End If

        Dim kosu As Integer = 0
        If Integer.TryParse(GetValue("kosu", checkConditionTable, importDataList), _
                            Globalization.NumberStyles.Any, _
                            Globalization.CultureInfo.CurrentCulture, _
                            kosu) = False Then
            kosu = Integer.MaxValue
        End If

        Dim mstCndCapturTable As DataTable = T070MstCndCaptur.GetMstCndCapturData(filterName)

        ' Rows are checked in DISP_ORDER, then COND_NO. Field(Of Long) expects both columns to
        ' hold non-null Int64 values.
        Dim checkMstConditonInfo = From row In mstCndCapturTable.AsEnumerable() _
                                                .OrderBy(Function(m) m.Field(Of Long)("DISP_ORDER")) _
                                                .ThenBy(Function(m) m.Field(Of Long)("COND_NO")) _
                                                Select row

        exception = ImportType.None
        localPath = String.Empty
        If checkMstConditonInfo.Count > 0 Then

            For Each line In checkMstConditonInfo
                ' A limit of -1, also the default passed for these columns, means no limit on that
                ' row.
                Dim weight As Long = ReplaceNullValueAsLong(line("weight_limit"), -1)
                Dim cnt As Long = ReplaceNullValueAsLong(line("cnt_limit"), -1)

                Dim cWeight As Boolean = If(weight = -1 _
                                            OrElse (weight <> -1 _
                                                    AndAlso juryo <= weight _
                                                    ), True, False)

                Dim cCount As Boolean = If(cnt = -1 _
                                           OrElse (cnt <> -1 _
                                                    AndAlso kosu <= cnt _
                                                    ), True, False)

                ' The first row whose limits are exceeded ends the scan. The result comes from the
                ' last row in the unbroken run of passing rows, and if the first row fails the
                ' result is None with an empty path. For example, with weight limits 10, 20 and 5
                ' and a weight of 7, the second row's values are returned.
                If Not cWeight OrElse Not cCount Then
                    Exit For
                End If

                ' Each passing row overwrites the type and path chosen by the rows before it.
                ConvertStringToEnumeration(line("imp_exception_sbt").ToString(), exception)

                localPath = line("err_file_full_path").ToString()
            Next
        End If

        ' The path is assigned even when no row passed, so callers always get a string, possibly
        ' empty.
        filepath = localPath
        Return exception
    End Function

End Class
