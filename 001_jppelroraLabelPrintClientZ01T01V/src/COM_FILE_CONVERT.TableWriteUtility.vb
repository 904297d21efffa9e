' Writes one imported record into a named table by building an INSERT or UPDATE statement from a
' DataTable of FIELD_NM/INPUT_VALUE rows, adding the owner columns (com_member_id, com_pc_id,
' login_group_id, login_user_id) from SystemContext. Both write paths run the SQL through
' m_DataAccess; on failure they show ERR2000052, roll back, and rethrow. The class fields
' m_argData_Ptn and m_argData_Ptn_field pick the import pattern, which decides which columns are
' flagged as keys, which pk_* fields go into the UPDATE's WHERE clause, and how login_group_id is
' filled. A delimited-text parser turns raw text into rows of string fields, joining physical
' lines while a quote count is odd. Two helpers turn a delivery type or converted code into the
' motochaku/daibiki pair and set the shared motochakudaibiki_flg.
Imports System.Text
Imports System.Globalization
Imports jp.pelrora.LabelPrintClient.Z01T01V02.LabelPrintQueries
Imports Byd.Connection
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Utility
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Configuration
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Utility.Core
Imports jp.pelrora.LabelPrintClient.MST
Imports ActiveReports6
Imports jp.pelrora.LabelPrintClient.Z01I01V01.MST

Partial Public Class COM_FILE_CONVERT

    'Mod Start 2023/02/01

    'Mod End 2023/02/01

    ''' <summary>
    ''' テーブルにインサートする処理
    ''' </summary>
    ''' <param name="ItemNewDataTable"></param>
    ''' <param name="argTableNm"></param>
    ''' <remarks></remarks>
    Private Sub InsertTable(ByVal ItemNewDataTable As DataTable, ByVal argTableNm As String)

        Dim sb As New System.Text.StringBuilder()
        ' Takes the first character of the pattern code, so "31" gives "3". PadRight(2) keeps
        ' Substring(0, 1) from throwing when the pattern is empty.
        Dim newItem As String = m_argData_Ptn.PadRight(2).Substring(0, 1)
        Dim i As Integer
        Dim fildNm As String = String.Empty
        Dim inputVl As String = String.Empty
        Dim tmpInsFlg As Boolean = True

        'マスター取込の場合、データ区分を設定する
        Dim dataKbn As Integer = 0
        ' dataKbn stays 0 for any pattern other than 3, 4 or 5. A nonzero value later puts the
        ' real login group into login_group_id instead of a single space.
        Select Case m_argData_Ptn_field
            Case "3"
                dataKbn = SystemContext.CommonCust
            Case "4"
                dataKbn = SystemContext.CommonPdt
            Case "5"
                dataKbn = SystemContext.CommonKiji

        End Select

        'Mod Start 2023/02/07
        ' 共通項目を削除する
        Dim dr() As DataRow
        dr = Nothing
        ' The INSERT writes the four owner columns itself from SystemContext, so any incoming rows
        ' with those names are removed first. Otherwise the same column would appear twice.
        dr = ItemNewDataTable.Select(String.Format("FIELD_NM = '{0}'", "com_member_id"))
        For Each drRow As System.Data.DataRow In dr
            drRow.Delete()
        Next

        dr = ItemNewDataTable.Select(String.Format("FIELD_NM = '{0}'", "com_pc_id"))
        For Each drRow As System.Data.DataRow In dr
            drRow.Delete()
        Next

        dr = ItemNewDataTable.Select(String.Format("FIELD_NM = '{0}'", "login_group_id"))
        For Each drRow As System.Data.DataRow In dr
            drRow.Delete()
        Next

        dr = ItemNewDataTable.Select(String.Format("FIELD_NM = '{0}'", "login_user_id"))
        For Each drRow As System.Data.DataRow In dr
            drRow.Delete()
        Next

        ' AcceptChanges physically drops the rows marked Deleted. The column query and the value
        ' loop below then never read a deleted row, which would throw
        ' DeletedRowInaccessibleException.
        ItemNewDataTable.AcceptChanges()
        'Mod End 2023/02/07

        ' 2014.10.22 追加:発行番号追加 START 
        If newItem = "3" Then
            ' 顧客ロングコード
            Dim lngKokyakuCode As String = GetNumberingData(NumberingAccessor, TRAN_DATA_TYPE_YUPACK_KAKUTEI).ToString
            ' For pattern 3, a freshly numbered value is added as a kokyaku_long_seq row before
            ' the column list is built. It then shows up in both the column list and the VALUES
            ' list.
            InsertField("kokyaku_long_seq", "顧客ロングコード", lngKokyakuCode.ToString, ItemNewDataTable)
        End If
        ' 2014.10.22 追加:発行番号追加 END 

        sb.AppendLine("INSERT INTO " & argTableNm & " (")
        sb.AppendLine("com_member_id")
        sb.AppendLine(",com_pc_id")
        sb.AppendLine(",login_group_id")
        sb.AppendLine(",login_user_id")
        ' The column names follow the table's row order, and the value loop walks the same rows in
        ' the same order. That keeps the Nth listed column paired with the Nth value.
        Dim listItems = From row As DataRow In ItemNewDataTable
                        Select fieldName = row.Item("FIELD_NM").ToString()
        '項目数を合わせる
        sb.AppendLine(", " & String.Join(", ", listItems.ToArray()))
        sb.AppendLine(",TOROKU_YMD")
        sb.AppendLine(",KOSHIN_YMD")
        sb.AppendLine(",DEL_KBN")
        sb.AppendLine(") VALUES (")
        ' These first four values line up with the four owner columns listed right after the table
        ' name.
        sb.AppendLine(SqlHelper.GetSqlCharForString(SystemContext.ComMemberID))
        sb.AppendLine("," & SqlHelper.GetSqlCharForString(SystemContext.ComPcID))
        '2019/08/03 UPD START
        If (m_argData_Ptn_field = "6" OrElse dataKbn <> 0) Then
            sb.AppendLine("," & SqlHelper.GetSqlCharForString(SystemContext.LoginGroupID))
        Else
            sb.AppendLine("," & SqlHelper.GetSqlCharForString(Space(1)))
        End If
        '2019/08/03 UPD End
        sb.AppendLine("," & SqlHelper.GetSqlCharForString(SystemContext.LoginUserID))  '2014.07.15 ログインユーザID変更

        Dim colCount As Integer = 0

        For i = 0 To ItemNewDataTable.Rows.Count - 1
            ' FIELD_NM is trimmed here so the key-column comparisons below match names with stray
            ' padding.
            fildNm = ReplaceNullValueAsString(ItemNewDataTable.Rows(i).Item("FIELD_NM"), String.Empty).Trim
            inputVl = ReplaceNullValueAsString(ItemNewDataTable.Rows(i).Item("INPUT_VALUE"), String.Empty)

            tmpInsFlg = True
            ' For pattern 3, every value is marked False. For patterns 4, 5 and 6, only that
            ' pattern's key columns are. For example, with pattern "41" the shohin_cd value gets
            ' False and every other column gets True.
            Select Case newItem
                Case "3"
                    '顧客
                    tmpInsFlg = False
            End Select
            'Add Start 2023/02/01
            Select Case newItem
                Case "4"
                    '商品
                    If fildNm.Equals("shohin_cd") Then
                        tmpInsFlg = False
                    End If
                Case "5"
                    '汎用データ
                    If fildNm.Equals("kiji_cd") OrElse fildNm.Equals("kiji_nm") Then
                        tmpInsFlg = False
                    End If
                Case "6"
                    '個別
                    If fildNm.Equals("kokyaku_long_cd") OrElse fildNm.Equals("todoke_group_cd") Then
                        tmpInsFlg = False
                    End If
            End Select
            'Add End 2023/02/01

            If tmpInsFlg = True Then
                ' The two branches differ only in the third argument to GetSqlCharForString, which
                ' carries the flag worked out above.
                sb.AppendLine("," & SqlHelper.GetSqlCharForString(ReplaceNullValueAsString(ItemNewDataTable.Rows(i).Item("INPUT_VALUE"), String.Empty), False, True))
            Else
                sb.AppendLine("," & SqlHelper.GetSqlCharForString(ReplaceNullValueAsString(ItemNewDataTable.Rows(i).Item("INPUT_VALUE"), String.Empty), False, False))
            End If

        Next

        ' TOROKU_YMD and KOSHIN_YMD both get SqlHelper's current-date expression, and DEL_KBN
        ' starts at "0". This matches the DEL_KBN = '0' filter used by UpdateTable.
        sb.AppendLine("," & SqlHelper.ConvertSqlDate()) '2014.07.15 
        sb.AppendLine("," & SqlHelper.ConvertSqlDate()) '2014.07.15
        sb.AppendLine("," & SqlHelper.GetSqlCharForString("0"))
        sb.AppendLine(")")

        ' On any failure, the user sees the ERR2000052 message, the transaction on m_DataAccess is
        ' rolled back, and the exception is rethrown so the caller stops the import.
        Try
            Using Qy1 As PreparedQuery = m_DataAccess.CreatePreparedQuery(sb.ToString())
                Qy1.ExecuteNoQuery()
            End Using
        Catch ex As Exception
            MsgBox(MessageManger.GetMessage("ERR2000052", ""), MsgBoxStyle.Critical, "警告")
            m_DataAccess.Rollback()
            Throw ex
        End Try

    End Sub

    ''' <summary>
    ''' 更新処理
    ''' </summary>
    ''' <param name="ItemNewDataTable"></param>
    ''' <param name="argTableNm"></param>
    ''' <remarks></remarks>
    Private Sub UpdateTable(ByVal ItemNewDataTable As DataTable, ByVal argTableNm As String)

        Dim i As Integer
        Dim sb As New System.Text.StringBuilder()
        Dim dataNo As String = m_argData_Ptn.PadRight(2).Substring(0, 1)
        Dim ownerflag As Integer = 0
        Dim ownerString As String = String.Empty
        Dim fildNm As String
        Dim inputVl As String

        ' KOSHIN_YMD is always set first, so every following field pair can begin with a comma
        ' even when the DataTable has no rows.
        sb.AppendLine("UPDATE " & argTableNm & " SET ")
        '2014.07.18 UPD START
        sb.AppendLine("KOSHIN_YMD = " & SqlHelper.ConvertSqlDate())
        '2014.07.18 UPD END

        Dim sno As Integer = 0

        ' Unlike the insert, every row becomes a SET pair, with an untrimmed name and third
        ' argument True. No owner columns are removed here.
        For i = sno To ItemNewDataTable.Rows.Count - 1
            fildNm = ReplaceNullValueAsString(ItemNewDataTable.Rows(i).Item("FIELD_NM"), String.Empty)
            inputVl = ReplaceNullValueAsString(ItemNewDataTable.Rows(i).Item("INPUT_VALUE"), String.Empty)

            sb.AppendLine("," & String.Format("{0} = {1}", fildNm, SqlHelper.GetSqlCharForString(inputVl, False, True)))
        Next

        'Mod Start 2023/02/01
        sb.AppendLine("WHERE 1=1 ")
        'Mod End 2023/02/01
        Select Case Me.m_argData_Ptn_field
            ' Key conditions depend on the pattern. For "4", shohin_cd goes through SqlHelper. For
            ' "5" and "6", the keys are quoted inline with single quotes doubled, so O'Neil
            ' becomes 'O''Neil'. Any other pattern adds no key condition, so every live row for
            ' the owner matches.
            Case "4"
                sb.AppendLine(" AND shohin_cd = " & SqlHelper.GetSqlCharForString(pk_shohin_cd))
                ownerflag = SystemContext.CommonPdt
            Case "5"
                sb.AppendLine(" AND kiji_cd = '" & Replace(pk_kiji_cd, "'", "''") & "'")
                sb.AppendLine(" AND kiji_nm = '" & Replace(pk_kiji_nm, "'", "''") & "'")
                ownerflag = SystemContext.CommonKiji '2019/08/03 UPD 
            Case "6"
                '2018/07/10 追加 START
                ' WHERE条件に顧客ロングコード追加
                sb.AppendLine(" AND todoke_group_cd = '" & Replace(pk_todoke_group_cd, "'", "''") & "'")
                sb.AppendLine(" AND kokyaku_long_cd = '" & Replace(pk_kokyaku_long_cd, "'", "''") & "'")
                '2018/07/10 追加 END
        End Select

        sb.AppendLine(" AND com_member_id = " & SqlHelper.GetSqlCharForString(SystemContext.ComMemberID))
        sb.AppendLine(" AND com_pc_id = " & SqlHelper.GetSqlCharForString(SystemContext.ComPcID))
        '2019/08/03 UPD START
        If (m_argData_Ptn_field = "6") Then
            sb.AppendLine(" AND login_user_id = " & SqlHelper.GetSqlCharForString(SystemContext.LoginUserID))
            sb.AppendLine(" AND login_group_id = " & SqlHelper.GetSqlCharForString(SystemContext.LoginGroupID))  '2014.07.15 ログインユーザID追加
        Else
            If ownerflag = 0 Then
                sb.AppendLine(" AND login_group_id = " & SqlHelper.GetSqlCharForString(Space(1)))
                sb.AppendLine(" AND login_user_id = " & SqlHelper.GetSqlCharForString(SystemContext.LoginUserID))  '2014.07.15 ログインユーザID追加
            Else
                sb.AppendLine(" AND login_group_id = " & SqlHelper.GetSqlCharForString(SystemContext.LoginGroupID))  '2014.07.15 ログインユーザID追加
            End If
        End If
        '2019/08/03 UPD End
        sb.AppendLine(" AND DEL_KBN = " & SqlHelper.GetSqlCharForString("0"))

        ' Failure handling is the same as in InsertTable: message, rollback, rethrow.
        Try
            Using Qy1 As PreparedQuery = m_DataAccess.CreatePreparedQuery(sb.ToString())
                Qy1.ExecuteNoQuery()
            End Using
        Catch ex As Exception
            MsgBox(MessageManger.GetMessage("ERR2000052", ""), MsgBoxStyle.Critical, "警告")
            m_DataAccess.Rollback()
            Throw ex
        End Try

    End Sub

#Region "Utility"

    ''' <summary>
    ''' CSVをArrayList1に変換する
    ''' </summary>
    ''' <param name="csvText"></param>
    ''' <param name="separator"></param>
    ''' <param name="kakomiKubun"></param>
    ''' <returns>ArrayList</returns>
    ''' <remarks></remarks>
    Friend Shared Function CsvToArrayList1(ByVal csvText As String _
                                , ByVal separator As String _
                                , ByVal kakomiKubun As BracketType) As ArrayList

        '改行は正規化されている必要がある（\rや\rなどがないこと）
        Dim arrCsvTable As New ArrayList
        ' Trim with CR and LF strips line breaks at both ends of the whole text. A trailing
        ' newline therefore does not produce an empty last row.
        Dim strTempRowText As String = csvText

        '文字列の最後にある改行を削除する
        csvText = strTempRowText.Trim(vbCr, vbLf)

        Dim lineMatch As System.Text.RegularExpressions.Match
        ' In Multiline mode each match is one physical line plus its \n. Any \r stays in the value
        ' and is removed later by TrimEnd.
        Dim lineChar As New System.Text.RegularExpressions.Regex("^.*(?:\n|$)", System.Text.RegularExpressions.RegexOptions.Multiline)

        '*********データの一行を正規表現で一つずつ取り出す*********
        'セパレータをエスケープする
        Dim escSeparator As String = String.Empty
        ' A tab becomes \t and regex metacharacters get a backslash, so "|" becomes "\|". Any
        ' other separator is used as it is.
        If separator = vbTab Then
            escSeparator = "\t"
        ElseIf ".$^{[(|)*+?\".IndexOf(separator) > -1 Then
            escSeparator = "\" & separator
        Else
            escSeparator = separator
        End If

        '空白とみなす文字
        Dim spChars As String = "[ \f\n\r\t\v]"
        '一つのデータを正規表現で取り出す
        If escSeparator = "\f" OrElse escSeparator = "\n" OrElse escSeparator = "\r" OrElse escSeparator = "\t" OrElse escSeparator = "\v" OrElse escSeparator = " " Then
            'セパレータが空白類の場合は、それを空白とみなす文字から除外
            spChars = spChars.Replace(escSeparator, String.Empty)
        End If
        ' Each match is optional padding, then group 1, then padding, then the separator. Group 1
        ' is either a quoted run with doubled quotes allowed inside, or any run without the
        ' separator. For example, the line a, "b,c" , plus the appended comma yields a, "b,c" and
        ' an empty field.
        Dim itemReg As System.Text.RegularExpressions.Regex = _
                    New System.Text.RegularExpressions.Regex( _
                        spChars & "*(""(?:[^""]|"""")*""|[^" & escSeparator & "]*)" & spChars & "*" & escSeparator _
                        , System.Text.RegularExpressions.RegexOptions.None)
        ' Single-quote mode uses ' as the quote character and '' as its escape.
        If kakomiKubun = BracketType.SingleQuote Then
            '単一引用符の場合
            itemReg = _
                New System.Text.RegularExpressions.Regex( _
                    spChars & "*('(?:[^']|'')*'|[^" & escSeparator & "]*)" & spChars & "*" & escSeparator _
                    , System.Text.RegularExpressions.RegexOptions.None)
        End If

        '行単位に正規表現でデータの切り出し
        lineMatch = lineChar.Match(csvText)
        Do While lineMatch.Success
            '一行の文字列取り出し
            Dim strOneRowText As String = lineMatch.Value
            '囲み文字取得
            Dim strQuote As String = String.Empty
            ' With no quote style, strQuote stays empty, so the line-joining loop is skipped and
            ' every physical line is one row.
            Select Case kakomiKubun
                Case BracketType.DoubleQuote
                    '二重引用
                    strQuote = """"
                Case BracketType.SingleQuote
                    '単一引用
                    strQuote = "'"
                Case Else
                    '未指定
            End Select

            'クォートが奇数なら次の行も読み込む
            Do While Not strQuote.Equals(String.Empty)
                ' An odd quote count means a quoted field runs onto the next line, so that line is
                ' appended. For example, 1,"x joined with y",2 reaches two quotes and stops.
                ' Doubled quotes add two, so they never change the parity. Running out of lines
                ' throws ApplicationException.
                If CountString(strOneRowText, strQuote) Mod 2 = 1 Then
                    lineMatch = lineMatch.NextMatch()
                    If Not lineMatch.Success Then
                        Throw New ApplicationException("不正なCSV")
                    End If
                    strOneRowText = strOneRowText & lineMatch.Value
                Else
                    Exit Do
                End If
            Loop

            '文字列の最後にある改行を削除する
            strOneRowText = strOneRowText.TrimEnd(vbCr, vbLf)
            'カンマを補う
            strOneRowText = strOneRowText & separator

            Dim itemMatch As System.Text.RegularExpressions.Match

            Dim arrItem As New ArrayList

            '項目単位に正規表現で一行を切り出し
            itemMatch = itemReg.Match(strOneRowText)
            Do While itemMatch.Success
                '値を取得
                Dim value As String = itemMatch.Groups(1).Value
                '空白を削除
                value = value.Trim()

                '"で囲まれた文字列から"を取り除く
                If Not strQuote.Equals(String.Empty) AndAlso value.StartsWith(strQuote) And value.EndsWith(strQuote) Then
                    If value.Length > 1 Then
                        '前後の"などを取り除く
                        value = value.Substring(1, value.Length - 2)
                    End If
                    '""を"にする
                    value = value.Replace((strQuote & strQuote), strQuote)
                ElseIf strQuote.Equals(String.Empty) AndAlso value.StartsWith("""") And value.EndsWith("""") Then
                    If value.Length > 1 Then
                        '前後の"などを取り除く
                        value = value.Substring(1, value.Length - 2)
                    End If
                    '""を"にする
                    value = value.Replace("""""", """")
                End If
                '値を追加
                arrItem.Add(value)
                itemMatch = itemMatch.NextMatch()
            Loop

            'arrItemのTrimToSize
            arrItem.TrimToSize()

            ' Each row is its own ArrayList of strings, and rows may have different field counts.
            arrCsvTable.Add(arrItem)

            lineMatch = lineMatch.NextMatch()
        Loop

        'arrCsvTableのTrimToSize
        arrCsvTable.TrimToSize()

        Return arrCsvTable


    End Function

    ''' <summary>
    ''' 文字列中に存在する文字列の数を数える
    ''' </summary>
    ''' <param name="strInput">存在している文字列</param>
    ''' <param name="strFind">探す文字列</param>
    ''' <returns>検索した文字列の結果数</returns>
    ''' <remarks></remarks>
    Public Shared Function CountString(ByVal strInput As String, ByVal strFind As String) As Integer
        ' The search resumes one character after each hit, so overlapping matches count. For
        ' example, "aaa" contains "aa" twice. For the single-character quotes used by the parser
        ' this is simply the character count.
        Dim iCount As Integer = 0

        Dim index As Integer
        index = strInput.IndexOf(strFind)
        Do While index > -1
            iCount += 1
            index = strInput.IndexOf(strFind, index + 1)
        Loop

        Return iCount
    End Function

#End Region

    'Add Start 2023/02/01
    ''' <summary>
    ''' 利用者配送種別の変換を行う
    ''' </summary>
    ''' <param name="userHaisoShubetsu"></param>
    ''' <param name="juryo"></param>
    ''' <param name="weightUnit"></param>
    ''' <param name="kosu"></param>
    ''' <param name="resdata"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function ConvertUserHaisoShubetsu( _
        ByVal userHaisoShubetsu As String, _
        ByVal juryo As Integer, _
        ByVal weightUnit As WeightUnitType, _
        ByVal kosu As Integer, _
        ByRef resdata As Dictionary(Of String, String)) As Boolean

        Dim daibikiSbt As String = String.Empty
        Dim yubinSbt As String = String.Empty
        Dim horeiSbt As String = String.Empty
        Dim motochakuSbt As String = String.Empty
        Dim kakitomeSecuritySbt As String = String.Empty
        Dim printNo As String = String.Empty
        Dim printEdaNo As String = String.Empty
        Dim dataGroup As Dictionary(Of String, String) = Nothing
        Dim dtConvrnDlvCla As DataTable = Nothing
        Dim whereClause As EnumerableRowCollection(Of DataRow) = Nothing
        Dim tmpResult As Boolean = False
        Try
            'マスタデータを取得
            dtConvrnDlvCla = m_dtConvrnDlvCla

            ' Step one is an exact match of the user delivery type against the user_haiso_sbt
            ' column of m_dtConvrnDlvCla. Only the first matching row is used.
            whereClause = From row As DataRow In dtConvrnDlvCla _
                          Where row.Item("user_haiso_sbt").ToString() = userHaisoShubetsu _
                          Select row
            'パターン３
            If whereClause.Count > 0 Then
                yubinSbt = whereClause(0)("dest_yubin_sbt").ToString()
                horeiSbt = whereClause(0)("dest_horei_sbt").ToString()
                Dim motoChakuSbtValue As String = whereClause(0)("dest_moto_chaku_sbt").ToString()
                ' dest_moto_chaku_sbt becomes the flag pair. "1" means motochaku 1 and daibiki 0,
                ' "2" means motochaku 0 and daibiki 1, and "0" or any other value gives 0 and 0.
                Select Case motoChakuSbtValue
                    Case "0"
                        motochakuSbt = "0"
                        daibikiSbt = "0"
                    Case "1"
                        motochakuSbt = "1"
                        daibikiSbt = "0"
                    Case "2"
                        motochakuSbt = "0"
                        daibikiSbt = "1"
                    Case Else
                        motochakuSbt = "0"
                        daibikiSbt = "0"
                End Select
                kakitomeSecuritySbt = whereClause(0)("dest_sec_sbt").ToString()

                ' The print number is padded to 22 characters, then split into a 20-character
                ' number and a 2-character branch. "ABC" gives "ABC" plus 17 spaces and a branch
                ' of two spaces. Anything past 22 characters is dropped.
                Dim yuPackPrintNo As String = whereClause(0)("dest_comprint_no").ToString().PadRight(22)
                printNo = yuPackPrintNo.Substring(0, 20)
                printEdaNo = yuPackPrintNo.Substring(20, 2)
                tmpResult = True
            Else
                'パターン１	
                Dim juryoFullText As String = String.Format("{0},{1}", kosu, juryo)
                ' クエリ
                whereClause = From row As DataRow In dtConvrnDlvCla _
                              Where row.Item("user_haiso_sbt").ToString() = juryoFullText _
                              Select row

                ' Step two runs only when the first lookup finds nothing. It looks for a row whose
                ' user_haiso_sbt equals "count,weight", so kosu 2 and juryo 500 give "2,500". The
                ' same fields are then read the same way.
                If whereClause.Count > 0 Then
                    yubinSbt = whereClause(0)("dest_yubin_sbt").ToString()
                    horeiSbt = whereClause(0)("dest_horei_sbt").ToString()
                    Dim motoChakuSbtValue As String = whereClause(0)("dest_moto_chaku_sbt").ToString()
                    Select Case motoChakuSbtValue
                        Case "0"
                            motochakuSbt = "0"
                            daibikiSbt = "0"
                        Case "1"
                            motochakuSbt = "1"
                            daibikiSbt = "0"
                        Case "2"
                            motochakuSbt = "0"
                            daibikiSbt = "1"
                        Case Else
                            motochakuSbt = "0"
                            daibikiSbt = "0"
                    End Select
                    kakitomeSecuritySbt = whereClause(0)("dest_sec_sbt").ToString()

                    Dim yuPackPrintNo As String = whereClause(0)("dest_comprint_no").ToString().PadRight(22)
                    printNo = yuPackPrintNo.Substring(0, 20)
                    printEdaNo = yuPackPrintNo.Substring(20, 2)
                    tmpResult = True
                End If
            End If
            ' Only a successful lookup builds the seven-entry dictionary and sets
            ' motochakudaibiki_flg. Otherwise resdata is Nothing and the function returns False.
            If (tmpResult) Then
                dataGroup = New Dictionary(Of String, String)(7)
                dataGroup.Add("yubin_sbt", yubinSbt)
                dataGroup.Add("horei_sbt", horeiSbt)
                dataGroup.Add("motochaku_sbt", motochakuSbt)
                dataGroup.Add("daibiki_sbt", daibikiSbt)
                dataGroup.Add("kakitome_security_sbt", kakitomeSecuritySbt)
                dataGroup.Add("print_no", printNo)
                dataGroup.Add("print_eda_no", printEdaNo)
                motochakudaibiki_flg = True
            End If
        Catch ex As Exception
            Throw ex

        Finally
            If dtConvrnDlvCla IsNot Nothing Then
                dtConvrnDlvCla = Nothing
            End If
        End Try

        resdata = dataGroup
        Return tmpResult

    End Function

    ''' <summary>
    '''　元着/代引コードの変換
    ''' </summary>
    ''' <param name="type"></param>
    ''' <param name="filterName"></param>
    ''' <param name="checkConditionTable"></param>
    ''' <param name="fieldName"></param>
    ''' <param name="importItemList"></param>
    ''' <remarks>元着、代引き設定</remarks>
    Private Sub ConvertCodeMotoChakuDaibiki(ByVal type As ExchangeType, _
                                ByVal filterName As String, _
                                ByVal checkConditionTable As DataTable, _
                                ByVal fieldName As String, _
                                ByVal importItemList As ArrayList)
        ' The field name is trimmed and lower-cased, and the condition row is matched against
        ' FIELD_NM trimmed and lower-cased the same way.
        fieldName = fieldName.Trim.ToLower
        Dim row As DataRow = checkConditionTable.AsEnumerable().FirstOrDefault( _
            Function(fields As DataRow) fields IsNot Nothing AndAlso fields("FIELD_NM").ToString.Trim.ToLower = fieldName)
        Dim isFindData As Boolean
        If row IsNot Nothing Then
            Dim intoIndex As Integer = -1
            Dim indexString As String = ReplaceNullValueAsString(row("CHECK_S"), String.Empty)
            ' CHECK_S holds the position of this field's value in importItemList. A blank,
            ' unparsable or negative value skips the conversion entirely.
            If Integer.TryParse(indexString, NumberStyles.Any, CultureInfo.CurrentCulture, intoIndex) AndAlso intoIndex >= 0 Then
                'コード変換処理
                Dim resultData As Dictionary(Of String, String) = Nothing
                ' type.ToString("D") passes the enum's numeric value as a decimal string to
                ' ConvertCode.
                If ConvertCode(type.ToString("D"), filterName, importItemList.Item(intoIndex).ToString(), resultData, isFindData) Then
                    '元着/代引通知区分に変換
                    Dim tmpMotoChakuDaibikiKbn As MotoChakuDaibikiType = MotoChakuDaibikiType.None
                    ' A henkanato1_cd that does not parse as MotoChakuDaibikiType becomes None,
                    ' which falls to the Case Else branch and writes 0 and 0.
                    If Not ConvertStringToEnumeration(Of MotoChakuDaibikiType)(resultData.Item("henkanato1_cd").ToString(), tmpMotoChakuDaibikiKbn) Then
                        tmpMotoChakuDaibikiKbn = MotoChakuDaibikiType.None
                    End If
                    '元着/代引通知区分毎に
                    Select Case tmpMotoChakuDaibikiKbn
                        Case MotoChakuDaibikiType.Motobarai
                            ' 元払　(元着   :0 代引　:0) 
                            SetItemValueToArrayList("motochaku_sbt", "0", checkConditionTable, importItemList)
                            SetItemValueToArrayList("daibiki_sbt", "0", checkConditionTable, importItemList)
                        Case MotoChakuDaibikiType.Chakubarai
                            ' 着払　(元着   :1 代引　:0)　
                            SetItemValueToArrayList("motochaku_sbt", "1", checkConditionTable, importItemList)
                            SetItemValueToArrayList("daibiki_sbt", "0", checkConditionTable, importItemList)
                        Case MotoChakuDaibikiType.Daibiki
                            ' 代引　(元着   :0 代引　:1)　
                            SetItemValueToArrayList("motochaku_sbt", "0", checkConditionTable, importItemList)
                            SetItemValueToArrayList("daibiki_sbt", "1", checkConditionTable, importItemList)
                        Case Else
                            ' 元払　(元着   :0 代引　:0) 
                            SetItemValueToArrayList("motochaku_sbt", "0", checkConditionTable, importItemList)
                            SetItemValueToArrayList("daibiki_sbt", "0", checkConditionTable, importItemList)
                    End Select
                    '元着代引きフラグをtrueに
                    Me.motochakudaibiki_flg = True
                End If
            End If
        End If
    End Sub
    'Add End 2023/02/01
End Class
