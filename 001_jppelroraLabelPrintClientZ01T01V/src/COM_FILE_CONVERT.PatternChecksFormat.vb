' Validates and normalizes imported label rows before they are used further in the conversion
' class. Row-level checks scan the input table for ZIP-code and telephone values with disallowed
' characters. The delivery-setting check fills blank settings with defaults, derives the input
' kind and checks the print number against the numbers allowed for those settings. The office-hold
' check resolves the entered office against office data, and all three write their resolved values
' back through SetItemValueToArrayList. Formatting rewrites INPUT_VALUE per row according to its
' format_kbn, and the Shared fields m_MeisaiInputKbn, tsuiseki_no_torikomi_flg and m_ShitenRenkei
' carry state between these steps.
Option Strict On
Option Explicit On

Imports jp.pelrora.LabelPrintClient.Z01I01V01.Entity
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Utility
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Configuration
Imports System.Collections.ObjectModel
Imports jp.pelrora.LabelPrintClient.Z01I01V01
Imports VB = Microsoft.VisualBasic
Imports System.Data.SqlClient
Imports System.Text.RegularExpressions
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Form
Imports Byd.Connection
Imports Byd.Connection.Sqls

Partial Public Class COM_FILE_CONVERT

#Region "定数･変数"

    ' 投入・確定なのかを識別するためのメンバ変数

#End Region

    ''' <summary>
    ''' Returns the largest GetOrderNo value over all rows. Enumerable.Max over an empty Integer
    ''' sequence throws InvalidOperationException, so an empty table is logged here and the
    ''' exception propagates to the caller.
    ''' </summary>
    Private Shared Function GetMaxOrderNoFromDataTable(ByVal ItemNewDataTable As DataTable) As Integer
        Try
            Return ItemNewDataTable.AsEnumerable().Max(New Func(Of DataRow, Integer)(AddressOf GetOrderNo))
        Catch ex As Exception
            WriteErrLog.WriteErrLog(ex)
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Returns False when any row fails a pattern, and rowList receives each failing row paired
    ''' with code A1 (ZIP code) or A2 (telephone). A row whose field matches several patterns can be
    ''' listed more than once. If an exception is thrown, rowList is not assigned and keeps the
    ''' caller's value.
    ''' </summary>
    Private Function IsAvailableDataSpecialPattern(ByVal filterSyubetsu As String, _
                                                   ByVal ItemNewDataTable As DataTable, _
                                                   ByRef rowList As List(Of ValueSet(Of String, DataRow))) As Boolean
        Dim patternFilter As New SpecialPatternFilter()
        patternFilter.PatternCode = filterSyubetsu
        Dim errorRowList As New List(Of ValueSet(Of String, DataRow))
        Dim result As Boolean = True
        Try
            Dim patternList As IEnumerable(Of ValueSet(Of SpecialPatternType, String, String)) = _
                _SpecialPatternList.Where(AddressOf patternFilter.MatchesPatternCode).Select(AddressOf SelectSpecialPattern)
            For Each pattern As ValueSet(Of SpecialPatternType, String, String) In patternList
                Dim fieldFilter As New SpecialPatternFilter.PatternFieldFilter()
                fieldFilter.FieldName = pattern.Item2
                Dim targetRows As EnumerableRowCollection(Of DataRow) = _
                    ItemNewDataTable.AsEnumerable().Where(AddressOf fieldFilter.Matches).Select(AddressOf SelectDataRow)
                For Each row As DataRow In targetRows
                    Select Case pattern.Item1
                        Case SpecialPatternType.ZipCode
                            ' The expression finds any run of characters that are not a hyphen,
                            ' digit or whitespace, so "123-4567" passes and "123-45A7" fails. An
                            ' empty value passes. In .NET, \d also matches full-width digits.
                            If Regex.IsMatch(row("INPUT_VALUE").ToString(), "[^\-\d\s]+") Then
                                errorRowList.Add(New ValueSet(Of String, DataRow)("A1", row))
                                result = False
                            End If
                        Case SpecialPatternType.TelephoneNo
                            ' Same rule as the ZIP check, with parentheses also allowed: "(03)
                            ' 1234-5678" passes, while "03-1234-567x" is flagged.
                            If Regex.IsMatch(row("INPUT_VALUE").ToString(), "[^\-\(\)\d\s]+") Then
                                errorRowList.Add(New ValueSet(Of String, DataRow)("A2", row))
                                result = False
                            End If
                    End Select
                Next
            Next
        Catch ex As Exception
            WriteErrLog.WriteErrLog(ex)
            result = False
            Throw ex
        Finally
        End Try
        rowList = errorRowList
        Return result
    End Function

    ''' <summary>
    ''' Builds a transaction header from the delivery settings, filling blanks with defaults. It
    ''' then checks print_no against the print numbers that SelectPrintNoDropDownItems returns for
    ''' that header. Returns True when print_no is blank or found in that table. Every resolved
    ''' value is written back into importDataList, and resultList receives the (display name, value)
    ''' pairs.
    ''' </summary>
    Private Shared Function IsAvailableHaisoPattern(ByVal checkConditionTable As DataTable, _
                                                    ByVal importDataList As ArrayList, _
                                                    ByRef resultList As IEnumerable(Of ValueSet(Of String, String))) As Boolean
        Dim trxData As T070DpcPlnTrxHer.T070DpcPlnTrxData
        Dim printNoTable As DataTable
        Dim result As Boolean = False
        Dim item As ValueSet(Of String, String) = Nothing
        Dim itemDictionary As New Dictionary(Of String, ValueSet(Of String, String))
        trxData = New T070DpcPlnTrxHer.T070DpcPlnTrxData()

        ' The zone setting defaults to an empty string and the other settings default to "0". Each
        ' key is a distinct literal, so Dictionary.Add never meets a duplicate.
        item = GetHaisoPatternItem("haitatsushitei_zon_kbn", "", checkConditionTable, importDataList)
        itemDictionary.Add("haitatsushitei_zon_kbn", item)
        trxData.Head.haitatsushitei_zon_kbn = item.Item2

        item = GetHaisoPatternItem("cvs_hanbetsu_cd", "0", checkConditionTable, importDataList)
        itemDictionary.Add("cvs_hanbetsu_cd", item)
        trxData.Head.cvs_hanbetsu_cd = item.Item2

        ' When cvs_hanbetsu_cd is "6", kukoriyo_kbn, leisure_kbn and horei_sbt are forced to "0"
        ' in the header only. They are not added to itemDictionary, so they are neither written
        ' back nor returned in resultList.
        If trxData.Head.cvs_hanbetsu_cd = "6" Then
            trxData.Head.kukoriyo_kbn = "0"
        Else
            item = GetHaisoPatternItem("kukoriyo_kbn", "0", checkConditionTable, importDataList)
            itemDictionary.Add("kukoriyo_kbn", item)
            trxData.Head.kukoriyo_kbn = item.Item2
        End If

        If trxData.Head.cvs_hanbetsu_cd = "6" Then
            trxData.Head.leisure_kbn = "0"
        Else
            item = GetHaisoPatternItem("leisure_kbn", "0", checkConditionTable, importDataList)
            itemDictionary.Add("leisure_kbn", item)
            trxData.Head.leisure_kbn = item.Item2
        End If

        item = GetHaisoPatternItem("goirai_todokehagaki_kbn", "0", checkConditionTable, importDataList)
        itemDictionary.Add("goirai_todokehagaki_kbn", item)
        trxData.Head.goirai_todokehagaki_kbn = item.Item2

        item = GetHaisoPatternItem("goirai_todokemail_kbn", "0", checkConditionTable, importDataList)
        itemDictionary.Add("goirai_todokemail_kbn", item)
        trxData.Head.goirai_todokemail_kbn = item.Item2

        item = GetHaisoPatternItem("yubin_sbt", "0", checkConditionTable, importDataList)
        itemDictionary.Add("yubin_sbt", item)
        trxData.Head.yubin_sbt = item.Item2

        If trxData.Head.cvs_hanbetsu_cd = "6" Then
            trxData.Head.horei_sbt = "0"
        Else
            item = GetHaisoPatternItem("horei_sbt", "0", checkConditionTable, importDataList)
            itemDictionary.Add("horei_sbt", item)
            trxData.Head.horei_sbt = item.Item2
        End If

        item = GetHaisoPatternItem("motochaku_sbt", "0", checkConditionTable, importDataList)
        itemDictionary.Add("motochaku_sbt", item)
        trxData.Head.motochaku_sbt = item.Item2

        item = GetHaisoPatternItem("daibiki_sbt", "0", checkConditionTable, importDataList)
        itemDictionary.Add("daibiki_sbt", item)
        trxData.Head.daibiki_sbt = item.Item2

        item = GetHaisoPatternItem("kakitome_security_sbt", "0", checkConditionTable, importDataList)
        itemDictionary.Add("kakitome_security_sbt", item)
        trxData.Head.kakitome_security_sbt = item.Item2

        item = GetHaisoPatternItem("haitatsushitei_sbt", "0", checkConditionTable, importDataList)
        itemDictionary.Add("haitatsushitei_sbt", item)
        trxData.Head.haitatsushitei_sbt = item.Item2

        ' print_no does not go into the header; it is kept only in itemDictionary for the check
        ' against printNoTable below.
        item = GetHaisoPatternItem("print_no", String.Empty, checkConditionTable, importDataList)
        itemDictionary.Add("print_no", item)

        trxData.Head.com_member_id = SystemContext.ComMemberID
        trxData.Head.com_pc_id = SystemContext.ComPcID
        trxData.Head.login_user_id = SystemContext.LoginUserID
        ' The header keeps the value computed by setInputKubun. The item below uses that value
        ' only as the default, so a non-blank imported input_kbn is what gets written back to the
        ' list.
        trxData.Head.input_kbn = setInputKubun(checkConditionTable, importDataList)

        Dim inputKbnDictionary As New Dictionary(Of String, ValueSet(Of String, String))
        item = GetHaisoPatternItem("input_kbn", trxData.Head.input_kbn, checkConditionTable, importDataList)
        inputKbnDictionary.Add("input_kbn", item)

        ' input_kbn is written back immediately, before the later lookups and
        ' SelectPrintNoDropDownItems run, rather than in the final write-back loop.
        For Each pair As KeyValuePair(Of String, ValueSet(Of String, String)) In inputKbnDictionary
            SetItemValueToArrayList(pair.Key, pair.Value.Item2, checkConditionTable, importDataList)
        Next

        ' Stores the computed input kind in a Shared field so later detail processing can read it.
        m_MeisaiInputKbn = trxData.Head.input_kbn

        ' Input kind "5" copies the moto/saki member, PC and user fields into the header, each
        ' defaulting to an empty string.
        If trxData.Head.input_kbn.Equals("5") Then
            item = GetHaisoPatternItem("moto_commember_id", String.Empty, checkConditionTable, importDataList)
            trxData.Head.moto_commember_id = item.Item2
            item = GetHaisoPatternItem("moto_pc_id", String.Empty, checkConditionTable, importDataList)
            trxData.Head.moto_pc_id = item.Item2
            item = GetHaisoPatternItem("moto_login_user_id", String.Empty, checkConditionTable, importDataList)
            trxData.Head.moto_login_user_id = item.Item2
            item = GetHaisoPatternItem("saki_com_member_id", String.Empty, checkConditionTable, importDataList)
            trxData.Head.saki_com_member_id = item.Item2
            item = GetHaisoPatternItem("saki_com_pc_id", String.Empty, checkConditionTable, importDataList)
            trxData.Head.saki_com_pc_id = item.Item2
            item = GetHaisoPatternItem("saki_login_user_id", String.Empty, checkConditionTable, importDataList)
            trxData.Head.saki_login_user_id = item.Item2
        End If

        If trxData.Head.input_kbn.Equals("7") Then
            item = GetHaisoPatternItem("lin_shop_cop_cd", String.Empty, checkConditionTable, importDataList)
            trxData.Head.lin_shop_cop_cd = item.Item2
            item = GetHaisoPatternItem("syuka_iraisaki_tensho_cd", String.Empty, checkConditionTable, importDataList)
            trxData.Head.syuka_iraisaki_tensho_cd = item.Item2
            ' The linked shop name comes from the Shared m_ShitenRenkei row, not from the import
            ' data; a null becomes an empty string.
            trxData.Head.lin_shop_nm = Core.ReplaceNullValueAsString(m_ShitenRenkei("lin_shop_nm"), String.Empty)
            item = GetHaisoPatternItem("syuka_renkei_kbn", String.Empty, checkConditionTable, importDataList)
            trxData.Head.syuka_renkei_kbn = item.Item2
        End If

        printNoTable = SelectPrintNoDropDownItems(trxData)

        ' Worked cases: print_no "" gives True. "123" found in printNoTable gives True. "999" not
        ' found gives False, and the value is also cleared when tsuiseki_no_torikomi_flg is "0".
        ' When the table is empty, any non-blank print_no fails the same way.
        If printNoTable.Rows.Count > 0 Then
            Dim printNoFilter As New CommitNoFilter()
            printNoFilter.CommitNoPair = itemDictionary("print_no")
            If Core.IsNullOrWhiteSpace(printNoFilter.CommitNoPair.Item2) Then
                result = True
            ElseIf printNoTable.AsEnumerable().Count(AddressOf printNoFilter.Matches) > 0 Then
                result = True
            Else
                If tsuiseki_no_torikomi_flg.Equals("0") Then
                    SetItemValueToArrayList("print_no", String.Empty, checkConditionTable, importDataList)
                    ' The dictionary entry must be cleared as well, or the write-back loop below
                    ' would restore the old print number and undo the previous line.
                    itemDictionary("print_no").Item2 = String.Empty
                End If
                result = False
            End If
        Else
            Dim printNoItem As ValueSet(Of String, String) = itemDictionary("print_no")
            If Core.IsNullOrWhiteSpace(printNoItem.Item2) Then
                result = True
            Else
                If tsuiseki_no_torikomi_flg.Equals("0") Then
                    SetItemValueToArrayList("print_no", String.Empty, checkConditionTable, importDataList)
                    itemDictionary("print_no").Item2 = String.Empty
                End If
                result = False
            End If
        End If

        ' Writes every resolved value, including defaults that replaced blanks, back into the
        ' import list.
        For Each itemPair As KeyValuePair(Of String, ValueSet(Of String, String)) In itemDictionary
            SetItemValueToArrayList(itemPair.Key, itemPair.Value.Item2, checkConditionTable, importDataList)
        Next

        resultList = itemDictionary.Values.ToArray()
        Return result
    End Function

    ''' <summary>
    ''' Item2 is the imported value, or defaultValue when the field is missing or whitespace only.
    ''' Item1 is FIELD_JANM from the first condition row matching the field name, or empty when none
    ''' matches. A non-blank value is returned untrimmed, so " 1 " stays " 1 ".
    ''' </summary>
    Private Shared Function GetHaisoPatternItem(ByVal fieldname As String, _
                                                ByVal defaultValue As String, _
                                                ByVal checkConditionTable As DataTable, _
                                                ByVal importDataList As ArrayList) As ValueSet(Of String, String)
        Dim rowFilter As New RowNameFilter()
        rowFilter.TargetRowName = fieldname
        Dim fieldJanm As String
        Dim matchRows As EnumerableRowCollection(Of DataRow)
        Dim value As String
        Dim item As New ValueSet(Of String, String)()

        value = String.Empty
        ' OrElse skips the Trim when the lookup fails. For example, an imported "  " with default
        ' "0" yields "0".
        If Not TryGetValue(rowFilter.TargetRowName, checkConditionTable, importDataList, value) OrElse String.IsNullOrEmpty(value.Trim()) Then
            value = defaultValue
        End If

        matchRows = checkConditionTable.AsEnumerable() _
            .Select(AddressOf ToFieldNameValueEntry) _
            .Where(AddressOf rowFilter.Matches) _
            .Select(AddressOf SelectEntryRow)

        fieldJanm = String.Empty
        If matchRows.Count() > 0 Then
            fieldJanm = SqlHelperExtension.GetValue(Of String)(matchRows.ElementAtOrDefault(0), "FIELD_JANM")
        End If

        item.Item1 = fieldJanm
        item.Item2 = value
        Return item
    End Function

    Private Shared Function IsAvailableKyokudomeDataPattern(ByVal checkConditionTable As DataTable, _
                                                            ByVal importDataList As ArrayList, _
                                                            ByRef errorCode As String, _
                                                            ByRef itemList As IEnumerable(Of ValueSet(Of String, String))) As Boolean
        Dim items As IEnumerable(Of ValueSet(Of String, String))
        Dim kyokudomeKbn As String
        Dim result As Boolean = True

        items = itemList
        kyokudomeKbn = String.Empty

        If TryGetValue("todoke_kyokudome_kbn", checkConditionTable, importDataList, kyokudomeKbn) AndAlso kyokudomeKbn.Equals("1") Then
            Dim kyokudomeAdr As String
            Dim kyokudomeZip As String = GetValue("todoke_kyokudome_zip", checkConditionTable, importDataList).Trim()
            Dim kyokudomeShitenNm As String = GetValue("todoke_kyokudome_shiten_nm", checkConditionTable, importDataList).Trim()
            kyokudomeAdr = GetValue("todoke_kyokudome_adr", checkConditionTable, importDataList).Trim()

            ' Removes separators before the lookup, so "123-4567" becomes "1234567". The error
            ' items below also report this stripped form.
            kyokudomeZip = kyokudomeZip.Replace("-", String.Empty).Replace("_", String.Empty)

            If String.IsNullOrEmpty(kyokudomeZip) AndAlso String.IsNullOrEmpty(kyokudomeShitenNm) AndAlso String.IsNullOrEmpty(kyokudomeAdr) Then
                result = False
                errorCode = "A5"
            Else
                Dim officeTable As DataTable = T021Office.GetOfficeData(kyokudomeShitenNm, kyokudomeZip, kyokudomeAdr)
                If officeTable.Rows.Count <= 0 Then
                    result = False
                    errorCode = "A5"
                ElseIf officeTable.Rows.Count > 1 Then
                    result = False
                    errorCode = "A6"
                Else
                    SetItemValueToArrayList("todoke_kyokudome_zip", officeTable.Rows(0)("OfficeZip").ToString().Trim(), checkConditionTable, importDataList)
                    SetItemValueToArrayList("todoke_kyokudome_shiten_nm", officeTable.Rows(0)("OfficeName").ToString().Trim(), checkConditionTable, importDataList)
                    SetItemValueToArrayList("todoke_kyokudome_adr", officeTable.Rows(0)("OfficeJyusho").ToString().Trim(), checkConditionTable, importDataList)
                End If
            End If

            If Not result Then
                Dim fieldFilter As New FieldNameOnlyFilter()
                Dim fieldMatcher As Func(Of DataRow, Boolean)
                Dim errorItems As New List(Of ValueSet(Of String, String))

                ' The matcher is bound to this single filter instance, so each later FieldName
                ' assignment retargets the same delegate; each assignment must come before its
                ' Any/First pair.
                fieldFilter.FieldName = String.Empty
                fieldMatcher = AddressOf fieldFilter.Matches

                fieldFilter.FieldName = "todoke_kyokudome_zip"
                If checkConditionTable.AsEnumerable().Any(fieldMatcher) Then
                    Dim errorItem As ValueSet(Of String, String)
                    Dim fieldRow As DataRow = checkConditionTable.AsEnumerable().First(fieldMatcher)
                    errorItem = New ValueSet(Of String, String)(fieldRow("FIELD_JANM").ToString().Trim(), kyokudomeZip)
                    errorItems.Add(errorItem)
                End If

                fieldFilter.FieldName = "todoke_kyokudome_shiten_nm"
                If checkConditionTable.AsEnumerable().Any(fieldMatcher) Then
                    Dim errorItem As ValueSet(Of String, String)
                    Dim fieldRow As DataRow = checkConditionTable.AsEnumerable().First(fieldMatcher)
                    errorItem = New ValueSet(Of String, String)(fieldRow("FIELD_JANM").ToString().Trim(), kyokudomeShitenNm)
                    errorItems.Add(errorItem)
                End If

                fieldFilter.FieldName = "todoke_kyokudome_adr"
                If checkConditionTable.AsEnumerable().Any(fieldMatcher) Then
                    Dim errorItem As ValueSet(Of String, String)
                    Dim fieldRow As DataRow = checkConditionTable.AsEnumerable().First(fieldMatcher)
                    errorItem = New ValueSet(Of String, String)(fieldRow("FIELD_JANM").ToString().Trim(), kyokudomeAdr)
                    errorItems.Add(errorItem)
                End If

                items = errorItems
            End If
        End If

        itemList = items
        Return result
    End Function

    ''' <summary>
    ''' Reformats INPUT_VALUE in every row whose format_kbn names a ConvertType. The size comes from
    ''' field_size_sys; a row keeps its value when formatting reports no change.
    ''' </summary>
    Private Shared Sub FormatAllInputData(ByVal ItemNewDataTable As DataTable, ByVal formtype As String)
        Dim fieldName As String
        Dim row As DataRow
        Dim fieldSize As Integer
        Dim convertType As InnerConvertType
        Dim inputValue As String
        Dim formattedValue As String

        For Each row In ItemNewDataTable.AsEnumerable().Where(AddressOf SelectFormatData)
            fieldName = Core.ReplaceNullValueAsString(row("FIELD_NM"), String.Empty).Trim().ToLower()
            inputValue = Core.ReplaceNullValueAsString(row("INPUT_VALUE"), String.Empty)
            convertType = GetInnerConvertType(Core.ReplaceNullValueAsString(row("format_kbn"), String.Empty))
            fieldSize = 0
            ' field_size_sys is parsed with the current culture; "10" gives 10, while an empty or
            ' non-numeric value falls back to 1.
            If Not Integer.TryParse(row("field_size_sys").ToString(), System.Globalization.NumberStyles.Any, System.Globalization.CultureInfo.CurrentCulture, fieldSize) Then
                fieldSize = 1
            End If
            ' A row passes SelectFormatData through ConvertType, but GetInnerConvertType can still
            ' map it to None, and such rows are skipped here.
            If convertType <> InnerConvertType.None Then
                formattedValue = String.Empty
                If FormatInputData(fieldName, inputValue, formtype, convertType, fieldSize, formattedValue) Then
                    row("INPUT_VALUE") = formattedValue
                End If
            End If
        Next

        ' AcceptChanges marks every row Unchanged, so RowState no longer shows which values were
        ' reformatted.
        ItemNewDataTable.AcceptChanges()
    End Sub

    ''' <summary>
    ''' A blank or unrecognised format_kbn parses to None, and that row is excluded from formatting.
    ''' </summary>
    Private Shared Function SelectFormatData(ByVal row As DataRow) As Boolean
        Dim formatType As ConvertType = ConvertType.None
        If Not ConvertStringToEnumeration(Of ConvertType)(Core.ReplaceNullValueAsString(row("format_kbn"), String.Empty), formatType) Then
            formatType = ConvertType.None
        End If
        Return Not (formatType = ConvertType.None)
    End Function

    ''' <summary>
    ''' result is always assigned: the formatted text, or the original value when no conversion
    ''' applied. The return value tells whether a conversion succeeded. None counts as success with
    ''' the value unchanged.
    ''' </summary>
    Private Shared Function FormatInputData(ByVal columnName As String, _
                                            ByVal value As String, _
                                            ByVal formtype As String, _
                                            ByVal type As InnerConvertType, _
                                            ByVal size As Integer, _
                                            ByRef result As String) As Boolean
        Dim formatted As String
        Dim isFormatted As Boolean = False
        formatted = value
        Dim decimal1Value As Decimal
        Dim decimal2Value As Decimal
        Dim decimal3Value As Decimal
        Dim decimal4Value As Decimal
        Dim zeroFillString As LpcString
        Dim zeroFillLength As Integer
        Dim halfSpaceString As LpcString
        Dim halfSpaceLength As Integer
        Dim fullSpaceString As LpcString
        Dim fullSpaceCount As Decimal
        Dim dateConvertType As InnerConvertType
        Dim dateValue As String

        Select Case type
            Case InnerConvertType.None
                isFormatted = True
            Case InnerConvertType.Decimal1
                decimal1Value = 0D
                ' NumberStyles.Any accepts signs, currency and group separators of the current
                ' culture. "#0.0" keeps one decimal and a leading zero: "3.14159" gives "3.1" and
                ' ".5" gives "0.5". Unparsable text leaves the value unchanged and returns False.
                If Decimal.TryParse(value, System.Globalization.NumberStyles.Any, System.Globalization.CultureInfo.CurrentCulture, decimal1Value) Then
                    formatted = decimal1Value.ToString("#0.0")
                    isFormatted = True
                End If
            Case InnerConvertType.Decimal2
                decimal2Value = 0D
                If Decimal.TryParse(value, System.Globalization.NumberStyles.Any, System.Globalization.CultureInfo.CurrentCulture, decimal2Value) Then
                    formatted = decimal2Value.ToString("#0.00")
                    isFormatted = True
                End If
            Case InnerConvertType.Decimal3
                decimal3Value = 0D
                If Decimal.TryParse(value, System.Globalization.NumberStyles.Any, System.Globalization.CultureInfo.CurrentCulture, decimal3Value) Then
                    formatted = decimal3Value.ToString("#0.000")
                    isFormatted = True
                End If
            Case InnerConvertType.Decimal4
                decimal4Value = 0D
                If Decimal.TryParse(value, System.Globalization.NumberStyles.Any, System.Globalization.CultureInfo.CurrentCulture, decimal4Value) Then
                    formatted = decimal4Value.ToString("#0.0000")
                    isFormatted = True
                End If
            Case InnerConvertType.Fiil0_Start
                ' Pads zeros on the left up to size measured in LpcLength units: size 5 with
                ' LpcLength 3 gives "00" plus the value. A value already at or over size is
                ' neither padded nor truncated, and the result is False.
                zeroFillString = New LpcString(value)
                zeroFillLength = size - zeroFillString.LpcLength
                If zeroFillLength > 0 Then
                    formatted = String.Empty.PadLeft(zeroFillLength, "0"c) & value
                    isFormatted = True
                End If
            Case InnerConvertType.FillHalf_Space
                halfSpaceString = New LpcString(value)
                halfSpaceLength = size - halfSpaceString.LpcLength
                If halfSpaceLength > 0 Then
                    ' PadLeft on an empty string yields that many half-width spaces, which are
                    ' appended on the right.
                    formatted = value & String.Empty.PadLeft(halfSpaceLength)
                    isFormatted = True
                End If
            Case InnerConvertType.FillFull_Space
                fullSpaceString = New LpcString(value)
                ' A full-width space (U+3000) fills two units, so the gap is halved and truncated.
                ' Size 10 with LpcLength 7 gives 1.5, so one space; a gap of 1 gives 0, so no
                ' change.
                fullSpaceCount = size - fullSpaceString.LpcLength
                fullSpaceCount = fullSpaceCount / 2
                fullSpaceCount = Decimal.Truncate(fullSpaceCount)
                If fullSpaceCount > 0 Then
                    formatted = value & String.Empty.PadLeft(Decimal.ToInt32(fullSpaceCount), ChrW(&H3000))
                    isFormatted = True
                End If
            Case Else
                ' Any other type keeps only its Date bits and passes them to
                ' FormatInputDateTimeData. A type with no Date bits leaves the value unchanged and
                ' returns False.
                dateConvertType = type And InnerConvertType.Date
                If dateConvertType <> InnerConvertType.None Then
                    dateValue = String.Empty
                    If FormatInputDateTimeData(columnName, value, formtype, dateConvertType, dateValue) Then
                        formatted = dateValue
                        isFormatted = True
                    End If
                End If
        End Select

        result = formatted
        Return isFormatted
    End Function

End Class
