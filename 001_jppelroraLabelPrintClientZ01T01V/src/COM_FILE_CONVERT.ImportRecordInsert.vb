' Prepares parsed import records and saves the results. Date fields are normalised to fixed
' formats. Combined address and name text is split across several target columns. Records that
' passed the master check are written to a new text or Excel file. Import header and detail rows
' are recorded through a shared error-list DataAccess, and a count query is run for key
' duplicates. The insert wrappers create `ErrorListAccessor` on first use. After each successful
' write they commit and immediately begin a new transaction, so the accessor is left open for the
' next call until `CloseListAccessor` ends it.
Imports System.Collections.ObjectModel
Imports System.Globalization
Imports System.Runtime.InteropServices
Imports Byd.Connection
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Configuration
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Model
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Service
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Utility
Imports System.Text
Imports System.IO
Imports System.Threading

Imports Excel = Microsoft.Office.Interop.Excel

Partial Public Class COM_FILE_CONVERT

#Region " エラーリスト格納用アクセッサー (Byd.Connection.DataAccess) の宣言 "
#End Region

#Region " エンティティの宣言 "

#End Region

    '抽出条件

    '見出行数

    'データパターン

    '取込対象項目群

    '処理No

    ' 住所分割候補
    ' 氏名分割候補
    ' 依頼主住所分割候補
    ' 依頼主氏名分割候補
    ' お客様管理コード住所分割候補
    ' お客様管理コード氏名分割候補



    ' 取込レコードの最小長

#Region " 日付形式データの書式変換処理 "

    ''' <summary>
    ''' 日付形式データの書式変換を行う
    ''' </summary>
    ''' <param name="columnName">変換対象カラム名</param>
    ''' <param name="value">変換元の値</param>
    ''' <param name="formtype">郵便物等の種類</param>
    ''' <param name="type">変換の種類</param>
    ''' <param name="result">変換後の値が格納される</param>
    ''' <returns>変換できた場合 True を、フォーマットが正しくない場合 False を返す</returns>
    ''' <remarks></remarks>
    Private Shared Function FormatInputDateTimeData(ByVal columnName As String, _
                                                    ByVal value As String, _
                                                    ByVal formtype As String, _
                                                    ByVal type As InnerConvertType, _
                                                    ByRef result As String) As Boolean
        ' The result stays False unless parsing succeeds and the column has a matching date-format
        ' entry. `data` captures the original input here, so on any failure `result` returns the
        ' value exactly as passed in, not the `GetDateConvert` output.
        Dim success As Boolean = False
        Dim data As String = value
        Dim dateFormats As New List(Of String)
        ' `type` is a flag set, and each flag that is present adds one accepted pattern. For
        ' example, passing both `DateY4M2D2_NonSlash` and `DateY4M2D2_InSlash` lets either
        ' "yyyyMMdd" or "yyyy/MM/dd" parse. With no date flags the list stays empty, and the value
        ' is returned unchanged with False.
        If (type And InnerConvertType.DateY4M2D2_NonSlash) = InnerConvertType.DateY4M2D2_NonSlash _
        Then
            dateFormats.Add("yyyyMMdd")
        End If
        If (type And InnerConvertType.DateY4M2D2_InSlash) = InnerConvertType.DateY4M2D2_InSlash _
        Then
            dateFormats.Add("yyyy/MM/dd")
        End If
        If (type And InnerConvertType.DateY2M2D2_NonSlash) = InnerConvertType.DateY2M2D2_NonSlash _
        Then
            dateFormats.Add("yyMMdd")
        End If
        If (type And InnerConvertType.DateY2M2D2_InSlash) = InnerConvertType.DateY2M2D2_InSlash _
        Then
            dateFormats.Add("yy/MM/dd")
        End If
        If (type And InnerConvertType.DateM2D2_NonSlash) = InnerConvertType.DateM2D2_NonSlash _
        Then
            dateFormats.Add("MMdd") ' 旧書式では年は省略表記
        End If
        If dateFormats.Count > 0 Then
            ' Parsing is done on the `GetDateConvert` output, not on the raw input.
            value = GetDateConvert(value)

            Dim dt As DateTime = DateTime.Now
            ' Any one of the collected patterns may match. In these custom patterns "/" stands for
            ' the date separator of `CultureInfo.CurrentCulture`, so the slash patterns follow the
            ' current culture.
            If (DateTime.TryParseExact(value, _
                                       dateFormats.ToArray(), _
                                       CultureInfo.CurrentCulture, _
                                       DateTimeStyles.AssumeLocal, _
                                       dt)) Then

                ' Only the first entry whose column name (`Item1`) and form type (`Item3`) both
                ' match decides the output shape. With no matching entry, a value that parsed is
                ' still reported as False.
                If _DateFormatItemList.Any(Function(item) item.Item1 = columnName _
                                           AndAlso item.Item3 = formtype) Then
                    Dim firstItem As ValueSet(Of String, String, String) = _DateFormatItemList.First(Function(item) item.Item1 = columnName _
                                                                                                                    AndAlso item.Item3 = formtype)
                    ' Codes "01" and "02" give an 8-digit date and "03" gives a date with time.
                    ' Any other code leaves `success` False and `data` unchanged.
                    Select Case firstItem.Item2
                        Case "01", "02" ' 日付型
                            data = dt.ToString("yyyyMMdd")
                            success = True
                        Case "03" ' 日時型
                            data = dt.ToString("yyyy/MM/dd HH:mm:ss")
                            success = True
                    End Select
                End If
            End If
        End If

        result = data
        Return success
    End Function

    ''' <summary>
    ''' Runs the automatic split for delivery-address, requester and customer-code groups in that
    ''' order. Each address list is split only when its flag is True. Each name list is always
    ''' passed, and `AutoProrate` ignores it when it is Nothing or has fewer than two columns.
    ''' </summary>
    Private Sub AutoProratePreset(ByVal checkConditionTable As DataTable, ByVal importDataList As ArrayList, ByVal LoopCount As Integer, ByRef intRenban As Integer, ByRef Syuuseikbn As String)
        ' お届け先
        If Me.todokeAddressProrateListF = True Then
            AutoProrate(Me.todokeAddressProrateList, checkConditionTable, importDataList, LoopCount, intRenban, Syuuseikbn)
        End If
        AutoProrate(Me.todokeNameProrateList, checkConditionTable, importDataList, LoopCount, intRenban, Syuuseikbn)
        ' 依頼主
        If Me.goiraiAddressProrateListF = True Then
            AutoProrate(Me.goiraiAddressProrateList, checkConditionTable, importDataList, LoopCount, intRenban, Syuuseikbn)
        End If
        AutoProrate(Me.goiraiNameProrateList, checkConditionTable, importDataList, LoopCount, intRenban, Syuuseikbn)
        ' お客様管理コード
        If Me.kokyakuAddressProrateListF = True Then
            AutoProrate(Me.kokyakuAddressProrateList, checkConditionTable, importDataList, LoopCount, intRenban, Syuuseikbn)
        End If
        AutoProrate(Me.kokyakuNameProrateList, checkConditionTable, importDataList, LoopCount, intRenban, Syuuseikbn)
    End Sub


    ''' <summary>
    ''' 自動分割
    ''' </summary>
    ''' <param name="columnList">分割対象項目名リスト</param>
    ''' <param name="checkConditionTable">条件チェックテーブル(DataTable)</param>
    ''' <param name="importDataList">取込データリスト(ArrayList)</param>
    ''' <param name="LoopCount">レコード番号</param>
    ''' <param name="intRenban">連番</param>
    ''' <param name="Syuuseikbn">修正区分</param>
    ''' <remarks>
    ''' 指定された項目の値を結合し、項目名指定にて自動分割する。
    ''' </remarks>
    Private Sub AutoProrate(ByVal columnList As IEnumerable(Of String), _
                            ByVal checkConditionTable As DataTable, _
                            ByVal importDataList As ArrayList, ByVal LoopCount As Integer, ByRef intRenban As Integer, ByRef Syuuseikbn As String)
        ' Splitting needs at least two target columns, so a missing list or a list of 0 or 1
        ' column leaves `importDataList` untouched.
        If columnList Is Nothing Then Return
        If columnList.Count <= 1 Then Return ' リストに1件や0件なら処理を行わない

        ' `CHECK_S` holds the position of the field inside `importDataList`. Ordering by it makes
        ' the joined text follow record order, not the order of `columnList`. A non-numeric
        ' `CHECK_S` makes `Integer.Parse` throw here.
        Dim rows As EnumerableRowCollection(Of DataRow) = From conditionRow As DataRow In checkConditionTable _
                                                          Let kname = conditionRow("FIELD_NM").ToString() _
                                                          Let index = Integer.Parse(conditionRow("CHECK_S").ToString()) _
                                                          Where columnList.Contains(kname) _
                                                          Order By index Ascending _
                                                          Select conditionRow
        If rows.Count <= 0 Then
            ' 項目がリストにない
            Return
        End If

        Dim targetValue As String = String.Empty
        For Each row As DataRow In rows
            ' A null `CHECK_S` becomes -1 and that row contributes nothing to the joined text.
            Dim index As Integer = Core.ReplaceNullValueAsInteger(row("CHECK_S"), -1)
            If index >= 0 Then
                ' インデックスが有効値なら結合
                targetValue = targetValue & importDataList(index).ToString()
            End If
        Next
        ' 文字列位置探索
        Dim subStr As LpcString = New LpcString(targetValue, Encoding.Unicode)
        Dim pos_id As Integer = 0, dividedLen As Integer

        ' `dividedLen` is half the `LpcLength` of the joined text, rounded up, so a length of 41
        ' gives 21.
        dividedLen = Decimal.ToInt32(Decimal.Ceiling(CDec(subStr.LpcLength) / 2))

        ' The per-column piece length `pos_id` is computed as `dividedLen` rounded up to a
        ' multiple of the column count, divided by the count, then doubled, so it is always even.
        ' For example, 21 over 2 columns becomes 22, then 11, then 22. If the text is too short
        ' for `RECORD_MIN_LENGTH` per column, a fixed piece length of 24 is used.
        If RECORD_MIN_LENGTH * columnList.Count <= dividedLen Then
            Dim wkDevideInfo As Decimal = dividedLen
            If dividedLen Mod columnList.Count <> 0 Then
                wkDevideInfo = wkDevideInfo + (columnList.Count - dividedLen Mod columnList.Count)
            End If
            wkDevideInfo = wkDevideInfo / columnList.Count
            pos_id = Decimal.ToInt32(wkDevideInfo * 2)
        Else
            pos_id = 24
        End If


        For Each key As String In columnList
            ' Every target column is cleared first, so a column that the loop below never reaches
            ' ends up empty instead of keeping its old value.
            SetItemValueToArrayList(key, String.Empty, checkConditionTable, importDataList)
        Next

        '-----------------------
        ' 分割処理
        '-----------------------
        Dim keyIndex As Integer = 0
        Dim keyPosision As Integer = 0
        ' `lengthSoFar` keeps the length of the whole joined text. `subStr` shrinks as pieces are
        ' taken off its front.
        Dim lengthSoFar As Integer = subStr.LpcLength
        Dim checkColumnLength As Integer
        ' Columns are filled in `columnList` order, which may differ from the `CHECK_S` order used
        ' to build the text.
        For Each columnName As String In columnList
            Dim iTakeLength As EnumerableRowCollection(Of Integer) = From m As DataRow In checkConditionTable _
                                                                     Let fieldName = m("FIELD_NM").ToString() _
                                                                     Let checkIndex = Integer.Parse(m("CHECK_S").ToString()) _
                                                                     Where fieldName = columnName _
                                                                     Select checkIndex
            ' The destination's `field_size_sys` caps the piece length, and a null value gives 0.
            ' The clamp changes `pos_id` itself, so a smaller size also shortens the pieces for
            ' every later column.
            checkColumnLength = Core.ReplaceNullValueAsInteger(checkConditionTable.Select("FIELD_NM = '" & columnName & "'")(0).Item("field_size_sys"), 0)
            Dim strSetColumn As String = Core.ReplaceNullValueAsString(checkConditionTable.Select("FIELD_NM = '" & columnName & "'")(0).Item("FIELD_JANM"), String.Empty)

            ' 分割項目を取り込み先の最大項目サイズで分割する
            For Each check_s As Integer In iTakeLength.Distinct()
                Dim w_string As String = String.Empty
                ' A column listed under several `CHECK_S` positions receives a separate
                ' consecutive piece at each distinct position.
                If pos_id > checkColumnLength Then
                    pos_id = checkColumnLength
                End If

                ' `substringB` and `LpcLength` work in the same units, so a piece never exceeds
                ' the remaining text.
                If pos_id > subStr.LpcLength Then
                    w_string = subStr.Text
                Else
                    w_string = subStr.substringB(0, pos_id)
                End If
                '挿入したい値を変換
                Dim cString As LpcString = New LpcString(w_string, Encoding.Unicode)

                '残りの文字列を算出
                Dim slashPos As String = subStr.substringB(pos_id)

                subStr = New LpcString(slashPos, Encoding.Unicode)

                ' On the last column any text still left is appended to its piece, so no input is
                ' dropped even if that exceeds `pos_id`.
                If subStr.LpcLength > 0 AndAlso keyIndex = columnList.Count - 1 Then
                    ' 最後の項目には残り全てを付加
                    w_string = w_string & slashPos
                    subStr = New LpcString("", Encoding.Unicode)
                End If
                importDataList(check_s) = w_string
            Next
            ' `keyPosision` counts the units handed out so far. Once the next piece would pass the
            ' original length, the remaining columns are left at the empty value set above.
            If (keyPosision + pos_id) > lengthSoFar Then
                Return
            End If
            keyPosision = keyPosision + pos_id
            keyIndex = keyIndex + 1
        Next
    End Sub

#End Region

#Region " 指定されたアイテム名を持つ項目に値を設定する処理 "

    ''' <summary>
    ''' Writes `masterValue` into `INPUT_VALUE` of every row whose `FIELD_NM` equals `fieldName`. If
    ''' no row matches, the table is unchanged.
    ''' </summary>
    Private Shared Sub SetMasterData(ByVal ItemNewDataTable As DataTable, ByVal fieldName As String, ByVal masterValue As String)

        Dim rows As EnumerableRowCollection(Of DataRow) = From row As DataRow In ItemNewDataTable _
                                                          Where row("FIELD_NM").ToString() = fieldName _
                                                          Select row

        For Each row As DataRow In rows
            row.Item("INPUT_VALUE") = masterValue
        Next

    End Sub

#End Region

#Region " マスタチェックエラーのないレコードのデータを別フォルダにコピーする処理(テキストファイルの場合) "

    ''' <summary>
    ''' マスタチェックエラーのないレコードのデータを別フォルダにコピーを行う処理(テキストファイルの場合)
    ''' </summary>
    ''' <param name="filepath">書き込みを行う対象のファイルパス設定</param>
    ''' <param name="srcList">1レコード文字列のリスト</param>
    ''' <remarks></remarks>
    Private Sub OutputNoImportDataToTextFile(ByVal filepath As String, ByVal srcList As List(Of String), ByVal rowList As List(Of Integer))
        ' `FileMode.Create` overwrites any existing file, and `FileShare.None` keeps other
        ' processes out while the file is written.
        Using importFS As New FileStream(filepath, FileMode.Create, FileAccess.Write, FileShare.None)
            Try

                ' Written in Encoding.Default, the system ANSI code page on .NET Framework. The
                ' writer leaves the stream open, so the Finally below can flush and close it.
                Dim writer As New StreamWriter(importFS, System.Text.Encoding.Default, 1024, True)

                ' 見出しはそのまま登録
                For i As Integer = 0 To m_argColheader_Line_Cnt - 1
                    ' The first `m_argColheader_Line_Cnt` entries of `srcList` are the heading
                    ' lines and are always copied first.
                    writer.WriteLine(srcList(i))
                    writer.Flush()
                Next

                ' Indexes in `rowList` point into `srcList` counting the heading lines. Rows are
                ' written in `rowList` order, and a repeated index is written twice.
                For Each row As Integer In rowList
                    writer.WriteLine(srcList(row))
                    writer.Flush()
                Next

                writer.Close()
                writer.Dispose()

            Catch ex As Exception

                'エラーログ出力
                WriteErrLog.WriteErrLog(ex)
                ' The exception is logged and then passed on, so the caller still sees the
                ' failure.
                Throw ex

            Finally
                '終了処理
                importFS.Flush()
                ' Runs on success and on failure, so the file handle is released even when writing
                ' throws.
                importFS.Close()
            End Try
        End Using
    End Sub

#End Region

#Region " マスタチェックエラーのないレコードのデータを別フォルダにコピーする処理(ExcelFileの場合) "

    ''' <summary>
    ''' マスタチェックエラーのないレコードのデータを別フォルダにコピーを行う処理(ExcelFileの場合)
    ''' </summary>
    ''' <param name="filepath">書き込みを行う対象のファイルパス設定</param>
    ''' <param name="srcList">1レコードのセル値リストのリスト</param>
    ''' <remarks></remarks>
    Private Sub OutputNoImportDataToExcelFile(ByVal filepath As String, ByVal srcList As ArrayList, ByVal rowList As List(Of Integer))
        ' These three COM references are kept outside the `Try` so the `Finally` can release
        ' whichever ones were created.
        Dim app As Excel.Application = Nothing
        Dim book As Excel.Workbook = Nothing
        Dim sheet As Excel.Worksheet = Nothing
        Try
            Dim info As New FileInfo(filepath)
            ' An existing target file is not overwritten. It is renamed in the same folder with a
            ' "_yyyyMMdd_HHmmss_fff" timestamp before its extension, so earlier output is kept.
            If info.Exists Then
                Dim fileName As String = Path.GetFileNameWithoutExtension(info.FullName)
                Dim extensionName As String = Path.GetExtension(info.FullName)
                Dim moveToFileName As String = String.Format("{0}_{1:yyyyMMdd_HHmmss_fff}{2}", fileName, DateTime.Now, extensionName)
                Dim moveToFullPath As String = Path.Combine(info.Directory.FullName, moveToFileName)

                File.Move(info.FullName, moveToFullPath)
                ' Waits 100 ms after the rename before Excel starts.
                Thread.Sleep(100)
            End If

            app = CType(CreateObject("Excel.Application"), Global.Microsoft.Office.Interop.Excel.Application)
            ' 退避した元のファイルは開かず、新しいブックの先頭シートへ 1 行目から書く。
            ' srcList は見出し行を持たないので、見出し行数を引いた位置の行を取る
            book = app.Workbooks.Add()
            sheet = CType(book.Worksheets(1), Excel.Worksheet)
            Dim i As Integer = 0
            For Each row As Integer In rowList
                ' `rowList` uses indexes that count the heading lines, and `srcList` holds only
                ' data rows, so the heading count is subtracted. For example, with one heading
                ' line, a `rowList` of {3, 5} writes `srcList` items 2 and 4 to sheet rows 1 and
                ' 2.
                Dim line As ArrayList = CType(srcList.Item(row - m_argColheader_Line_Cnt), ArrayList)
                i += 1
                For cellIndex As Integer = 0 To line.Count - 1
                    ' Excel cell indexes start at 1, so list item 0 goes to column 1. No heading
                    ' row is written to the sheet.
                    CType(sheet.Cells(i, cellIndex + 1), Excel.Range).Value2 = line(cellIndex)
                Next
            Next
            ' The workbook is saved under the original path, which is free again after the rename
            ' above.
            book.SaveAs(filepath)
        Catch ex As Exception
            'エラーログ出力
            WriteErrLog.WriteErrLog(ex)
            Throw ex
        Finally
            '終了処理
            If Not sheet Is Nothing Then
                If Marshal.IsComObject(sheet) Then Marshal.FinalReleaseComObject(sheet)
            End If
            If Not book Is Nothing Then
                If Marshal.IsComObject(book) Then Marshal.FinalReleaseComObject(book)
            End If
            If Not app Is Nothing Then
                ' Turning alerts off first stops `Quit` from waiting on a save prompt for an
                ' unsaved workbook, for example after `SaveAs` has failed.
                app.DisplayAlerts = False
                app.Quit()
                If Marshal.IsComObject(app) Then Marshal.FinalReleaseComObject(app)
            End If

            sheet = Nothing
            book = Nothing
            app = Nothing
        End Try

    End Sub

#End Region

#Region " ローカルDB/外部DB両更新 "
#Region "エラーリストのコネクションをクローズする"
    ''' <summary>
    ''' Commits whatever the error-list transaction still holds, then closes and drops the accessor.
    ''' Setting it to Nothing makes the next insert wrapper create a new accessor.
    ''' </summary>
    Friend Sub CloseListAccessor()
        If Not Me.ErrorListAccessor Is Nothing Then
            Me.ErrorListAccessor.Commit()
            Me.ErrorListAccessor.Close()
            Me.ErrorListAccessor.Dispose()
            Me.ErrorListAccessor = Nothing
        End If
    End Sub

#End Region

#Region " 取込ヘッダテーブルにインサートを行う "

    ''' <summary>
    ''' Makes sure the shared error-list accessor exists, inserts the header through it, then
    ''' commits at once. If the insert throws, the exception leaves before the commit block and the
    ''' open transaction is left as it is.
    ''' </summary>
    Private Sub InsertTorikomiHead(ByVal comMemberID As String, ByVal comPcID As String, ByVal LoginGroupID As String, ByVal LoginUserID As String, ByVal LoopCount As Integer, ByVal ItemNewDataTable As DataTable)

        Dim CommitSuccess As Boolean = False

        Try
            ' A transaction is only started when the accessor is created here. An existing
            ' accessor without a transaction is used as is, and the commit block below is then
            ' skipped.
            If Me.ErrorListAccessor Is Nothing Then
                Me.ErrorListAccessor = DataAccess.GetInstance()
                If Me.ErrorListAccessor.Transaction Is Nothing Then
                    Me.ErrorListAccessor.BeginTransaction()
                End If
            End If
            Me.InsertTorikomiHead(Me.ErrorListAccessor, comMemberID, comPcID, LoginGroupID, LoginUserID, LoopCount, ItemNewDataTable)
            CommitSuccess = True

        Catch ex As Exception
            Throw ex
        Finally

        End Try

        'エラー情報の更新中にエラーが発生した場合、
        'トランザクションをコミットし、上位の例外をスローする。
        '　→終了処理中のエラーは破棄
        ' ここ以降省略禁止
        Try
            ' Committing and immediately beginning again makes each header insert durable, while
            ' later inserts still find an open transaction on the same accessor.
            If Not Me.ErrorListAccessor Is Nothing Then
                If Not Me.ErrorListAccessor.Transaction Is Nothing Then
                    '終了処理
                    'エラーリストトランザクションコミット
                    Me.ErrorListAccessor.Commit()
                    'エラーリストトランザクション再開
                    Me.ErrorListAccessor.BeginTransaction()
                End If
            End If
        Catch ex As Exception
            ' A failure while committing is logged with `False` and swallowed, so it does not stop
            ' the import.
            WriteErrLog.WriteErrLog(ex, False)
        End Try
    End Sub

    ''' <summary>
    ''' 取込ヘッダテーブルにインサートを行う(トランザクションを共有)
    ''' </summary>
    ''' <param name="comMemberID">コミュニティメンバーID</param>
    ''' <param name="comPcID">コミュニティPCID</param>
    ''' <param name="LoginGroupID">ログイングループID</param>
    ''' <param name="LoginUserID">ログインユーザーID</param>
    ''' <param name="LoopCount">レコード数</param>
    ''' <param name="ItemNewDataTable">項目テーブル</param>
    ''' <remarks></remarks>
    Private Sub InsertTorikomiHead( _
        ByVal accessor As DataAccess, _
        ByVal comMemberID As String, _
        ByVal comPcID As String, _
        ByVal LoginGroupID As String, _
        ByVal LoginUserID As String, _
        ByVal LoopCount As Integer, _
        ByVal ItemNewDataTable As DataTable)

        ' The header row is tied to this run through member fields: process number, filter, data
        ' pattern and pattern fields. These must be set before this method is called.
        Dim InsertSuccess As Boolean = True

        Try
            '郵便物等との紐付けを行う為に取込ヘッダテーブルにインサート
            InsertSuccess = _entityService.InsertTorikomiHead(accessor, comMemberID, comPcID, LoginGroupID, LoginUserID, m_argSyoriNo, m_argFilter, m_argData_Ptn, m_argData_Ptn_field, LoopCount, ItemNewDataTable)

        Catch ex As Exception

            'エラーメッセージ表示
            Dim errMsg As String = MessageManger.GetMessage("ERR2000052")
            ' The user is shown ERR2000052 before the exception is rethrown, so each failure here
            ' produces a message box plus the caller's own handling.
            MessageBox.Show(errMsg, "警告", MessageBoxButtons.OK, MessageBoxIcon.Error)
            InsertSuccess = False

            '呼び出し元の取込ヘッダテーブル更新、及び取込項目テーブル更新にエラーを
            'ロールバックさせる為に例外キャッチした内容を投げる
            Throw ex

        Finally

        End Try
    End Sub

#End Region

#Region " エラー取込に失敗したレコードをエラー取込レコードテーブルに記録し、エラーの内容を項目に記録 "
    ''' <summary>
    ''' Writes one detail row and then the header update for the same record number on the shared
    ''' transaction, and commits both together. If the detail insert throws, the header update is
    ''' not run and nothing is committed here.
    ''' </summary>
    Private Sub InsertTorikomiRecord( _
        ByVal argRecordNo As Integer, _
        ByVal argRenban As Integer, _
        ByVal argFieldNm As String, _
        ByVal argError As String, _
        ByVal argTaiou As String, _
        ByVal argFieldValue As String, _
        ByVal argSyuuseikbn As String _
        )
        Dim CommitSuccess As Boolean = True

        Try
            If Me.ErrorListAccessor Is Nothing Then
                Me.ErrorListAccessor = DataAccess.GetInstance()
                If Me.ErrorListAccessor.Transaction Is Nothing Then
                    Me.ErrorListAccessor.BeginTransaction()
                End If
            End If
            Me.InsertTorikomiMeisai(Me.ErrorListAccessor, _
                argRecordNo, argRenban, _
                argFieldNm, argError, _
                argTaiou, argFieldValue, _
                argSyuuseikbn)

            ' Runs only after the detail insert has succeeded, inside the same transaction.
            Me.InsertTorikomiHead2(Me.ErrorListAccessor, argRecordNo)

        Catch ex As Exception

            CommitSuccess = False

            '呼び出し元の取込ヘッダテーブル更新、及び取込項目テーブル更新にエラーを
            'ロールバックさせる為に例外キャッチした内容を投げる
            Throw ex

        End Try

        'エラー情報の更新中にエラーが発生した場合、
        'トランザクションをコミットし、上位の例外をスローする。
        '　→終了処理中のエラーは破棄
        ' ここ以降省略禁止
        Try
            ' The detail row and its header update are committed as one unit, and a fresh
            ' transaction is opened for the next call.
            If Not Me.ErrorListAccessor Is Nothing Then
                If Not Me.ErrorListAccessor.Transaction Is Nothing Then
                    '終了処理
                    'エラーリストトランザクションコミット
                    Me.ErrorListAccessor.Commit()
                    'エラーリストトランザクション再開
                    Me.ErrorListAccessor.BeginTransaction()
                End If
            End If
        Catch ex As Exception
            WriteErrLog.WriteErrLog(ex, False)
        End Try
    End Sub
#End Region


    ''' <summary>
    ''' 取込ヘッダテーブルにインサートを行う(トランザクションを共有)
    ''' </summary>
    ''' <param name="LoopCount">レコード数</param>
    ''' <remarks></remarks>
    Private Sub InsertTorikomiHead2( _
        ByVal accessor As DataAccess, _
        ByVal LoopCount As Integer)

        ' Only the process number and record number are passed, so `m_argSyoriNo` must already
        ' hold the current run's number.
        Dim InsertSuccess As Boolean = True

        Try
            '郵便物等との紐付けを行う為に取込ヘッダテーブルにインサート
            InsertSuccess = _entityService.InsertTorikomiHead2(accessor, m_argSyoriNo, LoopCount)

        Catch ex As Exception

            'エラーメッセージ表示
            Dim errMsg As String = MessageManger.GetMessage("ERR2000052")
            ' The message box appears here first, and the exception then reaches
            ' `InsertTorikomiRecord`, which rethrows it again.
            MessageBox.Show(errMsg, "警告", MessageBoxButtons.OK, MessageBoxIcon.Error)
            InsertSuccess = False

            '呼び出し元の取込ヘッダテーブル更新、及び取込項目テーブル更新にエラーを
            'ロールバックさせる為に例外キャッチした内容を投げる
            Throw ex

        Finally

        End Try
    End Sub

    ''' <summary>
    ''' 取込明細テーブルにインサートを行う
    ''' </summary>
    ''' <param name="argRecordNo">レコードNo</param>
    ''' <param name="argRenban">連番</param>
    ''' <param name="argFieldNm">項目名</param>
    ''' <param name="argError">エラーコード</param>
    ''' <param name="argTaiou">対応</param>
    ''' <param name="argFieldValue">フィールド値</param>
    ''' <param name="argSyuuseikbn">修正区分</param>
    ''' <remarks></remarks>
    Public Sub InsertTorikomiMeisai( _
        ByVal argRecordNo As Integer, _
        ByVal argRenban As Integer, _
        ByVal argFieldNm As String, _
        ByVal argError As String, _
        ByVal argTaiou As String, _
        ByVal argFieldValue As String, _
        ByVal argSyuuseikbn As String)

        ' This is the only wrapper that does not rethrow. A failed insert is logged, and the
        ' commit below still runs on whatever the transaction already holds.
        Dim CommitSuccess As Boolean = True

        Try
            ' Creates the accessor and its transaction lazily, the same way as the header wrapper.
            If Me.ErrorListAccessor Is Nothing Then
                Me.ErrorListAccessor = DataAccess.GetInstance()
                If Me.ErrorListAccessor.Transaction Is Nothing Then
                    Me.ErrorListAccessor.BeginTransaction()
                End If
            End If
            Me.InsertTorikomiMeisai(Me.ErrorListAccessor, _
                argRecordNo, argRenban, _
                argFieldNm, argError, _
                argTaiou, argFieldValue, _
                argSyuuseikbn)

        Catch ex As Exception

            'エラーログ出力
            CommitSuccess = False
            ' The inner overload has already shown ERR2000052 before this log entry is written.
            WriteErrLog.WriteErrLog(ex)
        Finally
        End Try

        'エラー情報の更新中にエラーが発生した場合、
        'トランザクションをコミットし、上位の例外をスローする。
        '　→終了処理中のエラーは破棄
        ' ここ以降省略禁止
        Try
            ' Commits after every detail row, then reopens the transaction for the next call.
            If Not Me.ErrorListAccessor Is Nothing Then
                If Not Me.ErrorListAccessor.Transaction Is Nothing Then
                    '終了処理
                    'エラーリストトランザクションコミット
                    Me.ErrorListAccessor.Commit()
                    'エラーリストトランザクション再開
                    Me.ErrorListAccessor.BeginTransaction()
                End If
            End If
        Catch ex As Exception
            WriteErrLog.WriteErrLog(ex, False)
        End Try
    End Sub

    ''' <summary>
    ''' 取込明細テーブルにインサートを行う(トランザクション共用)
    ''' </summary>
    ''' <param name="argRecordNo">レコードNo</param>
    ''' <param name="argRenban">連番</param>
    ''' <param name="argFieldNm">項目名</param>
    ''' <param name="argError">エラーコード</param>
    ''' <param name="argTaiou">対応</param>
    ''' <param name="argFieldValue">フィールド値</param>
    ''' <param name="argSyuuseikbn">修正区分</param>
    ''' <remarks></remarks>
    Public Sub InsertTorikomiMeisai( _
            ByVal accessor As DataAccess, _
            ByVal argRecordNo As Integer, _
            ByVal argRenban As Integer, _
            ByVal argFieldNm As String, _
            ByVal argError As String, _
            ByVal argTaiou As String, _
            ByVal argFieldValue As String, _
            ByVal argSyuuseikbn As String)

        Dim InsertSuccess As Boolean = True

        Try
            ' `m_input_hojo_kbn` stays "1" only while every call so far passed "1". The first
            ' other value sets it to "2", and it then stays "2". For example, calls with "1", "1",
            ' "0", "1" leave it as "1", "1", "2", "2".
            If argSyuuseikbn = "1" And m_input_hojo_kbn.Equals("2") = False Then
                m_input_hojo_kbn = "1"
            Else
                m_input_hojo_kbn = "2"
            End If

            ' The field value is cut to the first 255 `LpcString` units before storing. Shorter
            ' values are passed whole.
            Dim sBuf As LpcString = New LpcString(argFieldValue, Encoding.Unicode)

            'データベースにデータ登録
            InsertSuccess = _entityService.InsertTorikomiMeisai(accessor, _
                m_argSyoriNo, argRecordNo, _
                argRenban, argFieldNm, argError, _
                argTaiou, sBuf.substringB(0, 255), _
                argSyuuseikbn)

        Catch ex As Exception
            'エラーメッセージ表示
            Dim errMsg As String = MessageManger.GetMessage("ERR2000052")
            ' The message box is shown before the rethrow, so the wrapper that catches this
            ' exception only logs it.
            MessageBox.Show(errMsg, "警告", MessageBoxButtons.OK, MessageBoxIcon.Error)

            '呼び出し元の取込ヘッダテーブル更新、及び取込項目テーブル更新にエラーを
            'ロールバックさせる為に例外キャッチした内容を投げる
            Throw ex

        Finally
        End Try
    End Sub

#End Region

#Region " 送状情報の送り状登録日時を更新する処理 "

    Private Function UpdateokurijyoHeadTable(ByRef argMessage As String) As Boolean
        Return True
    End Function

    Private Sub UpdateokurijyoHeadTable_AroKirikae(ByVal argShuju As Double, ByVal argShohizei As Double)

    End Sub

#End Region

#Region " 郵便物識別用処理番号採番 "

    Private Function InsertEmkSyorino(ByVal syoriNo As Integer, ByVal syoriKbn As String, ByVal filterName As String) As Boolean

        Dim dataInsertDone As Boolean = True

        Try
            ' Uses the main `m_DataAccess`, not the error-list accessor, so this insert follows
            ' the main transaction's commit or rollback. Any exception is rethrown.
            dataInsertDone = _entityService.InsertEmkSyorino(m_DataAccess, syoriNo, syoriKbn, filterName)
        Catch ex As Exception
            dataInsertDone = False
            '呼び出し元にエラーを
            'ロールバックさせる為に例外キャッチした内容を投げる
            Throw ex

        Finally
        End Try
        Return dataInsertDone
    End Function

#End Region

#Region " キー項目重複チェック "

    ''' <summary>
    ''' Returns the number of rows whose key equals `strDB`, or the count filtered by `argWhere`,
    ''' for the current community member. A null count gives 0.
    ''' </summary>
    Private Function Check_Duplicate(ByVal strFIELD_NM As String, ByVal strDB As String, ByVal strTABLE_NM As String, Optional ByVal argWhere As String = "") As Long
        Dim sql As New StringBuilder
        Dim query As PreparedQuery = Nothing
        Dim returnData As Long
        Dim Row As DataRow = Nothing

        Try
            sql.Append("SELECT count(*) as CNT ")
            sql.Append(" FROM ")

            ' The name "emkokurijyo" is matched exactly and counts over the header table joined to
            ' the body table on `kanri_no`. Any other name is used directly as the table.
            If strTABLE_NM = "emkokurijyo" Then
                sql.Append("emkokurijyoh inner join emkokurijyob on emkokurijyob.kanri_no = emkokurijyoh.kanri_no ")
            Else
                sql.Append(strTABLE_NM)
            End If

            ' A waybill-number check is not limited to the current member. Every other field is
            ' filtered by `COMMEMBER_ID` as well.
            If strFIELD_NM.ToLower = "okurijo_no" Then
                sql.Append(" WHERE " & strFIELD_NM & " = :FIELD_NM ")
            Else
                sql.Append(" WHERE COMMEMBER_ID = :COMMEMBER_ID")

                If argWhere = "" Then
                    ' `argWhere` is appended right after the `COMMEMBER_ID` condition, so it must
                    ' start with its own connector such as " AND". When `argWhere` is given,
                    ' `strDB` is not bound.
                    sql.Append(" AND " & strFIELD_NM & " = :FIELD_NM ")
                Else
                    ' 送状検索時にヘッダ情報を参照できるよう追加
                    sql.Append(argWhere)
                End If
            End If
            ' 削除されたデータを対象外とする
            If strTABLE_NM.ToLower = "emkokurijyoh" Then
                ' Only when the header table is queried directly are rows flagged "1" or "T" in
                ' `sakujo_flg` excluded. The joined form does not add this filter.
                sql.Append(" AND sakujo_flg <> '1' AND sakujo_flg <> 'T' ")
            End If

            query = m_DataAccess.CreatePreparedQuery(sql.ToString)
            ' 送状番号の場合はCOMMEMBER_IDを条件から外す
            If strFIELD_NM.ToLower <> "okurijo_no" Then
                ' The member ID is padded with trailing spaces to 16 characters before binding.
                query.SetString("COMMEMBER_ID", SystemContext.ComMemberID.PadRight(16))
            End If
            ' 送状検索時にヘッダ情報を参照できるよう追加
            If argWhere = "" Then
                query.SetString("FIELD_NM", strDB)
            End If
            ' Only the first row is read, and it carries the single CNT column.
            Row = query.GetFirstRow

        Catch ex As Exception
            Throw ex
        Finally
            If query IsNot Nothing Then
                query.Dispose()
            End If
        End Try

        ' `Row` is read after the query has been disposed in the `Finally` block.
        returnData = Core.ReplaceNullValueAsLong(Row("CNT"), 0)

        Return returnData
    End Function

#End Region

End Class
