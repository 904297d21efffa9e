' Helper routines for the import conversion class. They resolve a month/day string to the nearest
' full date, check whether the current import key already exists for data patterns 3 to 6, and
' read values out of DataTables. Other helpers strip substrings, map convert-type names to
' InnerConvertType values, and insertion-sort import items with ImportItemComparer. The rest wrap
' SHRJIS_DLL ZIP/JIS calls, back up files under timestamped names with retries, and build empty
' key tables. CheckTorikomiPkExist reads instance state (m_argData_Ptn_field, the pk_* fields,
' m_DataAccess, _entityService) that must be filled before it is called.
Imports System.IO
Imports System.Runtime.CompilerServices
Imports jp.pelrora.LabelPrintClient.Z01I01V01
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Configuration
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Entity
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Utility

Partial Public Class COM_FILE_CONVERT

    ''' <summary>
    ''' 日付変換処理
    ''' </summary>
    ''' <param name="strDate"></param>
    ''' <param name="strBaseDateTime"></param>
    ''' <returns></returns>
    Private Shared Function ToNearestMonthDayDate(ByVal strDate As String, Optional ByVal strBaseDateTime As String = "") As String
        Dim dtBaseDateTime As DateTime

        ' An empty base string uses today at midnight; a non-empty string is parsed only when
        ' IsDate accepts it.
        If strBaseDateTime = String.Empty Then
            dtBaseDateTime = DateTime.Today
        Else
            If IsDate(strBaseDateTime) Then
                dtBaseDateTime = Convert.ToDateTime(strBaseDateTime)
            End If
        End If

        Dim dtOutput As DateTime
        Dim strYear As String = dtBaseDateTime.Year.ToString

        '閏年対応
        If strDate = "02/29" Then
            If Not IsDate(strYear & "/" & strDate) Then
                strDate = "02/28"
            End If
        End If

        Try

            dtOutput = Convert.ToDateTime(strYear & "/" & strDate)

            ' Picks the year that puts the result within six months of the base. Base 2024/01/10
            ' with "12/25" gives 2024/12/25, which is more than six months ahead, so 2023/12/25 is
            ' returned. Base 2024/12/20 with "01/05" gives 2024/01/05, more than six months
            ' behind, so 2025/01/05 is returned.
            If dtOutput > dtBaseDateTime Then
                If dtOutput.AddMonths(-6) > dtBaseDateTime Then
                    Return dtOutput.AddYears(-1).ToString("yyyy/MM/dd")
                Else
                    Return dtOutput.AddYears(0).ToString("yyyy/MM/dd")
                End If

            ElseIf dtOutput < dtBaseDateTime Then
                If dtOutput.AddMonths(6) > dtBaseDateTime Then
                    Return dtOutput.AddYears(0).ToString("yyyy/MM/dd")
                Else
                    Return dtOutput.AddYears(1).ToString("yyyy/MM/dd")
                End If

            Else
                Return dtOutput.ToString("yyyy/MM/dd")
            End If

        Catch ex As Exception
            ' A month/day string that cannot be parsed with the base year yields an empty string
            ' instead of an exception.
            Return String.Empty
        End Try

    End Function

    ''' <summary>
    ''' 取込テーブルのPKが存在チェック
    ''' </summary>
    ''' <param name="keyList">取込キーのリスト</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function CheckTorikomiPkExist(ByRef keyList As Dictionary(Of String, String)) As Boolean
        ' Only patterns "3" to "6" are checked; any other pattern returns False with an empty key
        ' dictionary.
        Dim PkExist As Boolean = False
        Dim keys As New Dictionary(Of String, String)
        'PKチェック
        Select Case m_argData_Ptn_field
            Case "3"
                ' For pattern 3 the table is queried only when the code is non-blank, but the key
                ' is added to keyList even when it is blank.
                If (Not String.IsNullOrEmpty(pk_kokyaku_key_cd)) AndAlso (Not String.IsNullOrEmpty(pk_kokyaku_key_cd.Trim)) Then
                    Dim param As New Dictionary(Of String, Object)
                    param.Add("com_member_id", SystemContext.ComMemberID)
                    param.Add("com_pc_id", SystemContext.ComPcID)
                    ' login_group_id is sent as a single space when CommonCust is 0, otherwise as
                    ' the login group.
                    param.Add("login_group_id", IIf(SystemContext.CommonCust = 0, " ", SystemContext.LoginGroupID))
                    param.Add("login_user_id", SystemContext.LoginUserID)
                    param.Add("kokyaku_key_cd", pk_kokyaku_key_cd)
                    PkExist = _entityService.IsExistsTableData(m_DataAccess, "T070CliMst", param)
                End If
                keys.Add("kokyaku_key_cd", pk_kokyaku_key_cd)
            Case "4"
                '商品コード
                Dim ent070PtdMst As T070PdtMst
                ent070PtdMst = T070PdtMst.FindByPrimaryKey(pk_shohin_cd, m_DataAccess)
                ' Pattern 4 tests for a returned entity, while patterns 5 and 6 test the row count
                ' of the returned result.
                If ent070PtdMst IsNot Nothing Then
                    PkExist = True
                End If
                keys.Add("shohin_cd", pk_shohin_cd)
            Case "5"
                '記事コード
                Dim Ent070AtcMst As T070AtcMst
                Ent070AtcMst = T070AtcMst.FindByPrimaryKey(pk_kiji_cd, pk_kiji_nm, m_DataAccess)
                If 0 < Ent070AtcMst.Rows.Count Then
                    PkExist = True
                End If
                keys.Add("kiji_cd", pk_kiji_cd)

            Case "6"
                'PK届け先グループコード
                Dim Ent070GrpDlivryPlcMst As T070GrpDlivryPlcMst
                Ent070GrpDlivryPlcMst = T070GrpDlivryPlcMst.FindByPrimaryKey(pk_todoke_group_cd, pk_kokyaku_long_cd, m_DataAccess)
                If 0 < Ent070GrpDlivryPlcMst.Rows.Count Then
                    PkExist = True
                End If
                keys.Add("todoke_group_cd", pk_todoke_group_cd)
                keys.Add("kokyaku_long_cd", pk_kokyaku_long_cd)
        End Select

        ' The caller's dictionary is replaced, not merged, so any keys it held before are lost.
        keyList = keys
        Return PkExist
    End Function

    Private Shared Function ConvertDataTableToDictionary(ByVal data As DataTable, ByVal keycolumn As String, ByVal valuecolumn As String) As Dictionary(Of String, Object)

        ' CStr throws on a DBNull key cell, and ToDictionary throws ArgumentException on a
        ' duplicate key, so keycolumn must be unique and non-null across all rows.
        Dim keyvalues = From row As DataRow In data Select newK = CStr(row(keycolumn)), newV = row(valuecolumn)
        Return keyvalues.ToDictionary(Function(y) y.newK, Function(y) y.newV)
    End Function

    '取込Itemに対応した入力データを取得

    Private Shared Function GetInputData(ByVal ItemNewDataTable As DataTable, ByVal key As String) As Object
        Dim result As Object = Nothing
        ' Equals compares the cell object with the string key, so a non-string meta_kanri_no cell
        ' never matches.
        Dim findText = From row As DataRow In ItemNewDataTable.AsEnumerable() Where row.Item("meta_kanri_no").Equals(key) Select row.Item("input_data")
        ' The query is evaluated again for the indexer; the first matching input_data is returned,
        ' or Nothing when no row matches.
        If findText.Count > 0 Then
            result = findText(0)
        End If
        Return result
    End Function


    ''' <summary>
    ''' 文字列削除
    ''' </summary>
    ''' <param name="str"></param>
    ''' <param name="items"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Shared Function RemoveTargetString(ByVal str As String, ParamArray items() As String) As String
        Dim ret As String = str
        ' Items are removed in the order given, so one removal can create a match for a later
        ' item. An empty item makes String.Replace throw ArgumentException.
        For Each item In items
            ret = ret.Replace(item, String.Empty)
        Next

        Return ret
    End Function

    ''' <summary>
    ''' 文字列から列挙型取得
    ''' </summary>
    ''' <typeparam name="T"></typeparam>
    ''' <param name="tmp"></param>
    ''' <param name="result"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Shared Function ConvertStringToEnumeration(Of T As {IComparable, IFormattable, IConvertible, Structure})(ByVal tmp As String,
                                                                            ByRef result As T) As Boolean
        Dim ret As T
        Dim succeed As Boolean = True

        Try
            ' ret holds default(T), so ret.GetType gives the enum type T. Enum.Parse is
            ' case-sensitive, accepts numeric strings even for undefined values, and throws on any
            ' other unknown name.
            ret = CType([Enum].Parse(ret.GetType, tmp), T)
        Catch ex As Exception
            succeed = False
        End Try
        ' On failure, result receives default(T), the enum's zero value.
        result = ret

        Return succeed
    End Function

    ''' <summary>
    ''' 旧動作を再現するための対象変換処理を判定する
    ''' </summary>
    ''' <param name="value"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Shared Function GetInnerConvertType(ByVal value As String) As InnerConvertType
        Dim innerConvert As InnerConvertType = InnerConvertType.None
        Dim convertTmp As ConvertType = ConvertType.None
        ' The string is matched by ConvertType member name; an unparseable name is treated as
        ' ConvertType.None.
        If ConvertStringToEnumeration(value, convertTmp) = False Then
            convertTmp = ConvertType.None
        End If
        Select Case convertTmp
            Case ConvertType.None
                innerConvert = InnerConvertType.None
            Case ConvertType.Decimal1
                innerConvert = InnerConvertType.Decimal1
            Case ConvertType.Decimal2
                innerConvert = InnerConvertType.Decimal2
            Case ConvertType.Decimal3
                innerConvert = InnerConvertType.Decimal3
            Case ConvertType.Decimal4
                innerConvert = InnerConvertType.Decimal4
            Case ConvertType.Fiil0_Start
                innerConvert = InnerConvertType.Fiil0_Start
            Case ConvertType.FillHalf_Space
                innerConvert = InnerConvertType.FillHalf_Space
            Case ConvertType.FillFull_Space
                innerConvert = InnerConvertType.FillFull_Space
            Case ConvertType.DateY4M2D2_NonSlash
                innerConvert = InnerConvertType.DateY4M2D2_NonSlash
            Case ConvertType.DateY4M2D2_InSlash
                innerConvert = InnerConvertType.DateY4M2D2_InSlash
            Case ConvertType.DateY2M2D2_NonSlash
                innerConvert = InnerConvertType.DateY2M2D2_NonSlash
            Case ConvertType.DateY2M2D2_InSlash
                innerConvert = InnerConvertType.DateY2M2D2_InSlash
            Case ConvertType.DateM2D2_NonSlash
                innerConvert = InnerConvertType.DateM2D2_NonSlash
            ' A numeric string that parses to a ConvertType value not listed above also ends up as
            ' None.
            Case Else
                innerConvert = InnerConvertType.None
        End Select

        Return innerConvert
    End Function

    ''' <summary>
    ''' ソート処理
    ''' </summary>
    ''' <param name="arr">ソート対象配列</param>
    ''' <remarks></remarks>
    Public Shared Sub Sort(ByVal arr As ArrayList, ByVal dataform As String, ByVal ItemDataTable As DataTable)
        ' Sorts arr in place with an insertion sort that uses ImportItemComparer, built from the
        ' data form and item table. It is stable because elements move only past strictly greater
        ' predecessors.
        Dim i As Integer
        Dim j As Integer
        Dim size As Integer
        Dim temp As Object
        Dim cp As ImportItemComparer

        If arr.Count <= 1 Then Exit Sub

        cp = New ImportItemComparer(dataform, ItemDataTable)

        size = arr.Count - 1

        For i = 1 To size
            temp = arr(i) ' temp = arr[i]

            ' The shift happens only when the predecessor compares greater; equal items keep their
            ' order.
            If 0 < cp.Compare(arr(i - 1), temp) Then

                j = i
                ' Walks j left until it reaches 0 or the element before j is not greater than
                ' temp, which gives temp's insertion slot.
                Do
                    j = j - 1
                Loop While 0 < j AndAlso 0 < cp.Compare(arr(j - 1), temp)

                ' Removing temp from slot i and inserting it at j shifts j..i-1 right by one. For
                ' [3,1,2], i=1 gives [1,3,2] and i=2 gives [1,2,3].
                arr.Remove(temp)
                arr.Insert(j, temp)
            End If
        Next
    End Sub


    ''' <summary>
    ''' Each wrapper passes the application directory twice as path arguments. Visual Basic strings
    ''' have no escapes, so "\\" appends two backslash characters. The wrapper also passes a mode
    ''' pair ("ZIP" or "JIS" with "INIT", "FIN", "END" or "SHR") and returns the library's Long
    ''' result unchanged. NoInlining and NoOptimization keep each external call in its own frame.
    ''' </summary>
    <MethodImpl(MethodImplOptions.NoInlining Or MethodImplOptions.NoOptimization)> _
    Private Function ShrJIS_InitZip() As Long
        ShrJIS_InitZip = SHRJIS_DLL.SUB_SHRJIS.SUB_SHRJIS_SHR(My.Application.Info.DirectoryPath & "\\", "ZIP", "INIT", My.Application.Info.DirectoryPath & "\\", "1", "", "", "", "", "", "", "", "")
    End Function

    <MethodImpl(MethodImplOptions.NoInlining Or MethodImplOptions.NoOptimization)> _
    Private Function ShrJIS_FinZip() As Long
        ShrJIS_FinZip = SHRJIS_DLL.SUB_SHRJIS.SUB_SHRJIS_SHR(My.Application.Info.DirectoryPath & "\\", "ZIP", "FIN", My.Application.Info.DirectoryPath & "\\", "1", "", "", "", "", "", "", "", "")
    End Function

    <MethodImpl(MethodImplOptions.NoInlining Or MethodImplOptions.NoOptimization)> _
    Private Function ShrJIS_EndZip() As Long
        ShrJIS_EndZip = SHRJIS_DLL.SUB_SHRJIS.SUB_SHRJIS_SHR(My.Application.Info.DirectoryPath & "\\", "ZIP", "END", My.Application.Info.DirectoryPath & "\\", "1", "", "", "", "", "", "", "", "")
    End Function


    <MethodImpl(MethodImplOptions.NoInlining Or MethodImplOptions.NoOptimization)> _
    Private Function ShrJIS_GetZip(ByVal Tel As String, ByVal Jusho1 As String, ByVal Jusho2 As String, ByVal Jusho3 As String, ByRef ZipCd As String) As Long
        ' The address lookup passes phone and three address parts, with the caller's ZipCd in the
        ' eleventh argument slot.
        ShrJIS_GetZip = SHRJIS_DLL.SUB_SHRJIS.SUB_SHRJIS_SHR(My.Application.Info.DirectoryPath & "\\", "ZIP", "SHR", My.Application.Info.DirectoryPath & "\\", "1", Tel, Jusho1, Jusho2, Jusho3, String.Empty, ZipCd, "", "")
    End Function

    <MethodImpl(MethodImplOptions.NoInlining Or MethodImplOptions.NoOptimization)> _
    Private Function ShrJIS_InitJis() As Long
        ShrJIS_InitJis = SHRJIS_DLL.SUB_SHRJIS.SUB_SHRJIS_SHR(My.Application.Info.DirectoryPath & "\\", "JIS", "INIT", My.Application.Info.DirectoryPath & "\\", "1", "", "", "", "", "", "", "", "")
    End Function

    <MethodImpl(MethodImplOptions.NoInlining Or MethodImplOptions.NoOptimization)> _
    Private Function ShrJIS_FinJis() As Long
        ShrJIS_FinJis = SHRJIS_DLL.SUB_SHRJIS.SUB_SHRJIS_SHR(My.Application.Info.DirectoryPath & "\\", "JIS", "FIN", My.Application.Info.DirectoryPath & "\\", "1", "", "", "", "", "", "", "", "")
    End Function

    <MethodImpl(MethodImplOptions.NoInlining Or MethodImplOptions.NoOptimization)> _
    Private Function ShrJIS_EndJis() As Long
        ShrJIS_EndJis = SHRJIS_DLL.SUB_SHRJIS.SUB_SHRJIS_SHR(My.Application.Info.DirectoryPath & "\\", "JIS", "END", My.Application.Info.DirectoryPath & "\\", "1", "", "", "", "", "", "", "", "")
    End Function

    <MethodImpl(MethodImplOptions.NoInlining Or MethodImplOptions.NoOptimization)> _
    Private Function ShrJIS_GetJis(ByVal Tel As String, ByVal Jusho1 As String, ByVal Jusho2 As String, ByVal Jusho3 As String, ByRef JisCd As String) As Long
        ' Same as the ZIP lookup, but the caller's JisCd goes in the twelfth slot and the eleventh
        ' is left empty.
        ShrJIS_GetJis = SHRJIS_DLL.SUB_SHRJIS.SUB_SHRJIS_SHR(My.Application.Info.DirectoryPath & "\\", "JIS", "SHR", My.Application.Info.DirectoryPath & "\\", "1", Tel, Jusho1, Jusho2, Jusho3, String.Empty, "", JisCd, "")
    End Function


    Private Shared Function BackupFile(ByVal srcfilename As String, ByVal destdir As String) As Boolean
        Dim ret As Boolean = True
        Try
            '退避先ディレクトリが無ければ作る
            Try
                ' A failure to create the directory is only logged; the copy attempts below then
                ' fail and produce the False result.
                If Not Directory.Exists(destdir) Then
                    Directory.CreateDirectory(destdir)
                End If
            Catch ex As Exception
                WriteErrLog.WriteErrLog(ex)
            End Try
            Dim filename As String = Path.GetFileName(srcfilename)
            '退避先ファイル名は退避日時を付与して上書き不能にする
            Dim bkupFile As String = Path.Combine(destdir, String.Format("{0:yyyyMMdd}_{0:HHmmss}_{0:fff}_{1}", DateTime.Now, filename))
            '5回チャレンジする
            For i As Integer = 1 To 5
                '文書ファイルを開放するため100msWaitする
                Threading.Thread.Sleep(100)
                Try
                    ' File.Copy without overwrite throws when the destination exists. Together
                    ' with the unique timestamped name, this means an existing backup is never
                    ' replaced.
                    File.Copy(srcfilename, bkupFile)
                    '文書ファイルを開放するため100msWaitする
                    Threading.Thread.Sleep(100)
                    Exit For
                Catch ex As Exception
                    ' Copy failures are logged only on the fifth attempt, which makes the
                    ' function return False. False is also returned when an exception escapes
                    ' outside the inner handlers.
                    If i = 5 Then
                        WriteErrLog.WriteErrLog(ex)
                        ret = False
                    End If
                End Try
            Next

        Catch ex As Exception
            ret = False
        End Try

        Return ret
    End Function

    ''' <summary>
    ''' 取込Tableをキーとレコード番号のみの情報に変更する
    ''' </summary>
    ''' <returns>PK作成後のTable</returns>
    ''' <remarks></remarks>
    Private Shared Function CreatePrimaryKeyTable(ByVal filterSyubetsu As String) As DataTable
        ' Builds an empty table whose key columns depend on filterSyubetsu. Kinds "1" and "2" get
        ' the transaction and item flag columns; "3" to "6" get their master key columns; any
        ' other value gets only the shared columns added after the Select.
        Dim tb As New DataTable
        Dim reservKbn As String
        Dim fixKbn As String

        Select Case filterSyubetsu
            Case "1", "2"
                'PKカラム生成
                tb.Columns.Add("kanri_no", GetType(String))
                tb.Columns.Add("tran_data_type", GetType(String))
                tb.Columns.Add("comprint_no", GetType(String))
                tb.Columns.Add("has_shohin_data", GetType(Boolean))
                tb.Columns.Add("has_shohin_nm", GetType(Boolean))
                tb.Columns.Add("has_shohin_suryo", GetType(Boolean))
                tb.Columns.Add("has_shohin_tanka", GetType(Boolean))
                tb.Columns.Add("has_shohin_errflg", GetType(Boolean))
                tb.Columns.Add("daibiki_matome_kbn", GetType(String))
                tb.Columns.Add("kakitome_security_sbt", GetType(String))
                reservKbn = SystemContext.MemberDic.ReservLnkageUtlPbyFlg
                fixKbn = SystemContext.MemberDic.FixLnkageUtlPbyFlg
                ' The three extra columns exist only when either MemberDic linkage flag is "1", so
                ' later code must not assume them otherwise.
                If (reservKbn.Equals("1") Or fixKbn.Equals("1")) Then
                    tb.Columns.Add("ittai_data", GetType(Boolean))
                    tb.Columns.Add("seikyu_amt_ngflg", GetType(Boolean))
                    tb.Columns.Add("seikyu_amt", GetType(String))
                End If
                tb.Columns.Add("yuso_kosu", GetType(Integer))
                tb.Columns.Add("has_shohin_trueflg", GetType(Boolean))

            Case "3"
                'PKカラム生成
                tb.Columns.Add("kokyaku_long_seq", GetType(String))

            Case "4"
                'PKカラム生成
                tb.Columns.Add("shohin_cd", GetType(String))

            Case "5"
                'PKカラム生成
                tb.Columns.Add("kiji_cd", GetType(String))
                tb.Columns.Add("kiji_nm", GetType(String))

            Case "6"
                'PKカラム生成
                tb.Columns.Add("todoke_group_cd", GetType(String))
                tb.Columns.Add("kokyaku_long_cd", GetType(String))
        End Select

        'PKカラム生成
        tb.Columns.Add("record_no", GetType(Integer))

        tb.Columns.Add("renban", GetType(Integer))
        tb.Columns.Add("tmp_syuyaku_no", GetType(String))
        tb.Columns.Add("has_warning", GetType(Boolean))
        tb.Columns.Add("has_meisai_warning", GetType(Boolean))
        tb.Columns.Add("has_error", GetType(Boolean))
        tb.Columns.Add("has_meisai_caution", GetType(Boolean))

        tb.AcceptChanges()

        Return tb
    End Function
End Class
