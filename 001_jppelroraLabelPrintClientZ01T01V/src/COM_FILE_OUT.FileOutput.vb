' Builds one export file (CSV, Excel workbook or text) from the in/out master settings and the
' fetched data. The master header row sets the separator, enclosing character, encoding, line
' break, header flag and output form, and the master detail rows, sorted by item position, define
' the columns. GetData then fills the data table, and for data types 1 and 2 the motochaku and
' daibiki flags are merged into one column. The status form is started with BeginInvoke and then
' called once per written row through ReadAction. If m_argPath is not a usable full file path, a
' save dialog supplies one; the text forms go through one StreamWriter and Excel is driven through
' COM interop.
Imports System.Text
Imports System.IO
Imports System.Data.OleDb

Imports Microsoft.Office.Interop


Imports jp.pelrora.LabelPrintClient.Z01I01V01
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Utility
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Entity

Partial Public Class COM_FILE_OUT

    'CSVファイルエクセルデータ出力

    'データ出力
    Private Function PutOutData() As Boolean
        ' Any exception is shown in a critical message box and turns into False; the Finally block
        ' quits Excel if the application object is still referenced.
        Try

            ' A missing header row ends the method with False and a message in m_message, before
            ' any master tables are loaded.
            Dim dr As DataRow = SelectInOutHTbl() '入出力マスタ設定情報（ヘッダー）取得

            If dr Is Nothing Then
                m_message = MessageManger.GetMessage("E0742019210", "入出力マスタ設定情報")
                Return False
            End If

            '各種マスター取得（テーブル）
            'PODステーター取得（テーブル）
            m_dtPodStg = T070PodStg.GetPodStgList()
            'シグナルステーター（情報投入）取得（テーブル）
            m_dtSigStgStatus = T070SigStgMst.GetCodeList("76")
            'シグナルステーター（送状番号採番）取得（テーブル）
            m_dtSigStgOkurijyoh = T070SigStgMst.GetCodeList("77")
            'シグナルステーター（フィルター表示）取得（テーブル）
            m_dtSigStgFilter = T070SigStgMst.GetCodeList("64")

            'ヘッダー情報設定（テーブル）
            m_OutputMeisai = Utility.Core.ReplaceNullValueAsString(dr("output_meisai"), String.Empty)
            'フォーマット種別取得
            m_FormatSbt = Utility.Core.ReplaceNullValueAsString(dr.Item("format_sbt"), String.Empty).Trim
            '出力先区分取得
            m_Data_form = Utility.Core.ReplaceNullValueAsString(dr.Item("data_form"), String.Empty)

            'ヘッダー有無区分取得
            m_Header_umn = Utility.Core.ReplaceNullValueAsString(dr.Item("header_umu"), String.Empty)

            'データ種類取得
            m_Data_type = m_argDataType
            '区切り文字取得
            Select Case Utility.Core.ReplaceNullValueAsString(dr.Item("kugiri_kbn"), String.Empty)
                ' kugiri_kbn maps 1 to comma, 2 to tab and 3 to semicolon; any other value, empty
                ' included, takes custom_separator as stored, so m_argKugiri can end up empty,
                ' which the header trimming below checks for.
                Case "1"
                    m_argKugiri = ","
                Case "2"
                    m_argKugiri = vbTab
                Case "3"
                    m_argKugiri = ";"
                Case Else
                    m_argKugiri = Utility.Core.ReplaceNullValueAsString(dr.Item("custom_separator"), String.Empty)
            End Select
            'データ囲み取得
            Select Case Utility.Core.ReplaceNullValueAsString(dr.Item("kakomi_kbn"), String.Empty)
                ' kakomi_kbn 1 gives a double quote and 2 a single quote; any other code leaves
                ' values without an enclosing character.
                Case "1"
                    m_argKakomi = """"
                Case "2"
                    m_argKakomi = "'"
                Case Else
                    m_argKakomi = ""
            End Select

            '文字コード取得
            Select Case Utility.Core.ReplaceNullValueAsString(dr.Item("charset"), String.Empty).Trim
                ' The charset code is trimmed before matching; unknown or empty codes fall back to
                ' Shift-JIS, the same as code 1.
                Case "1"
                    m_Encoding = "Shift-JIS"
                Case "2"
                    m_Encoding = "euc-jp"
                Case "3"
                    m_Encoding = "UTF-8"
                Case "4"
                    m_Encoding = "UTF-16"
                Case Else
                    m_Encoding = "Shift-JIS"
            End Select

            '改行区分取得
            Select Case Utility.Core.ReplaceNullValueAsString(dr.Item("kaigyo_kbn"), String.Empty)
                ' kaigyo_kbn 1 is CR, 2 is LF and 3 is CRLF; every other code also gets CRLF.
                Case "1"
                    m_Kaigyo_Kbn = vbCr
                Case "2"
                    m_Kaigyo_Kbn = vbLf
                Case "3"
                    m_Kaigyo_Kbn = vbCrLf
                Case Else
                    '念のため初期値を設定
                    m_Kaigyo_Kbn = vbCrLf
            End Select

            'データ数値扱い取得
            m_argNumber_boxed_kbn = Utility.Core.ReplaceNullValueAsString(dr.Item("number_boxed_kbn"), String.Empty)

            '出力項目のソート
            Dim dtInOutInfo As DataTable
            ' The detail rows define the output columns; none at all fails with the same message
            ' as a missing header.
            dtInOutInfo = SelectInOutBTbl() ' 入出力マスタ設定情報（明細）戻り

            If dtInOutInfo Is Nothing OrElse dtInOutInfo.Rows.Count = 0 Then
                m_message = MessageManger.GetMessage("E0742019210", "入出力マスタ設定情報")
                Return False
            End If

            ' Marks every row Unchanged first, because the DataView below keeps only Unchanged
            ' rows, and rows still Added or Modified would silently drop out of the sort.
            dtInOutInfo.AcceptChanges()


            'Viewオブジェクトに格納し直す
            'ソート項目（"item_pos,column_row_no,column_split_no"）
            Dim view As New DataView(dtInOutInfo, String.Empty, "item_pos,column_row_no,column_split_no", DataViewRowState.Unchanged)

            ' ToTable copies the rows in item_pos, column_row_no, column_split_no order, so the
            ' table used from here on is physically in that order.
            dtInOutInfo = view.ToTable()
            ' The copied rows are accepted again so they are Unchanged like the originals.
            dtInOutInfo.AcceptChanges()

            ' GetData must fill dtData; a False result ends the method here without a message of
            ' its own.
            Dim dtData As DataTable = Nothing
            'データの取得
            If GetData(dtInOutInfo, dtData) = False Then Return False


            ' The merge runs only for data types 1 and 2 and only when some detail row matches
            ' IsMotochakuRow. Example: motochaku 1 with daibiki 1 gives 2, while motochaku 1 with
            ' daibiki 9 gives 0.
            If m_Data_type.Equals("1") OrElse m_Data_type.Equals("2") Then

                If dtInOutInfo.AsEnumerable().Any(AddressOf IsMotochakuRow) Then

                    For Each row As DataRow In dtData.Rows
                        ' ToString.Trim turns DBNull into an empty string, which lands in the
                        ' final Else and yields "0".
                        Dim motochaku_sbt As String = row("motochaku_sbt").ToString.Trim
                        Dim daibiki_sbt As String = row("daibiki_sbt").ToString.Trim
                        If motochaku_sbt.Equals("0") AndAlso daibiki_sbt.Equals("0") Then
                            '0 0 ⇒ 0
                            row("motochaku_sbt") = "0"
                        ElseIf motochaku_sbt.Equals("1") AndAlso daibiki_sbt.Equals("0") Then
                            ' 1 0 ⇒ 1
                            row("motochaku_sbt") = "1"
                        ElseIf motochaku_sbt.Equals("0") AndAlso daibiki_sbt.Equals("1") Then
                            '0 1 ⇒ 2 
                            row("motochaku_sbt") = "2"
                        ElseIf daibiki_sbt.Equals("1") Then
                            '1 1 ⇒ 2
                            row("motochaku_sbt") = "2"
                        Else
                            '"0 9" ⇒ 0 
                            '"1 9" ⇒ 0

                            row("motochaku_sbt") = "0"
                        End If
                    Next

                    ' Once folded into motochaku_sbt, the daibiki_sbt column is dropped; both
                    ' columns must exist in dtData here, or the row access throws and the Catch
                    ' returns False.
                    dtData.Columns.Remove("daibiki_sbt")
                    dtData.AcceptChanges()

                End If

            End If

            'データの件数分だけお待ちくださいフォームが表示されているのと処理のやり方が合わない
            'そのため、一行出力するのに一回のPerform処理にする

            Dim dlg As New DialogAction(AddressOf FullAction)
            ' BeginInvoke hands the row count to FullAction without waiting; each written row then
            ' reports its 1-based count to ReadAction synchronously.
            m_Form_Status.BeginInvoke(dlg, dtData.Rows.Count)

            'PathNameにフルパスがセットされているかチェック
            If m_argPath = String.Empty _
            Or (Dir(Left(m_argPath, m_argPath.LastIndexOf("\") + 1), FileAttribute.Directory) = "") _
            Or Right(m_argPath, 1) = "\" Then

                ' The dialog opens only when m_argPath is empty, its folder part is not found by
                ' Dir, or it ends in a backslash. Example: "C:\out\" ends in a backslash, so the
                ' dialog opens in that folder. Cancel returns False before anything is written.
                Select Case m_Data_form
                    Case "1" 'CSV

                        'SaveFileダイアログインスタンス生成
                        SaveFileDialog = New System.Windows.Forms.SaveFileDialog

                        'ダイアログを閉じる前に現在のディレクトリを復元するようにする
                        SaveFileDialog.RestoreDirectory = True
                        '既に存在するファイルが指定されたとき、上書きするかどうか尋ねる
                        SaveFileDialog.OverwritePrompt = False
                        'フィルタ文字列の設定
                        SaveFileDialog.Filter = "csv files (*.csv)|*.csv"

                        'デフォルト表示のディレクトリ設定
                        If Not m_argPath.Equals(String.Empty) Then
                            ' The whole m_argPath is passed as the starting folder, which fits the
                            ' case where it holds only a folder path.
                            SaveFileDialog.InitialDirectory = m_argPath
                        End If

                        If SaveFileDialog.ShowDialog() = DialogResult.OK Then
                            'SaveFileパス指定
                            m_argPath = SaveFileDialog.FileName.ToString
                        Else
                            '保存ダイアログボックスでキャンセル時
                            Return False
                        End If

                    ' The extension chosen here later decides whether SaveAs writes the older
                    ' binary format.
                    Case "2" 'EXCEL

                        'SaveFileダイアログインスタンス生成
                        SaveFileDialog = New System.Windows.Forms.SaveFileDialog

                        'ダイアログを閉じる前に現在のディレクトリを復元するようにする
                        SaveFileDialog.RestoreDirectory = True
                        '既に存在するファイルが指定されたとき、上書きするかどうか尋ねる
                        SaveFileDialog.OverwritePrompt = False
                        'フィルタ文字列の設定
                        SaveFileDialog.Filter = "xls files (*.xls)|*.xls"

                        'デフォルト表示のディレクトリ設定
                        If Not m_argPath.Equals(String.Empty) Then
                            SaveFileDialog.InitialDirectory = m_argPath
                        End If

                        If SaveFileDialog.ShowDialog() = DialogResult.OK Then
                            'SaveFileパス指定
                            m_argPath = SaveFileDialog.FileName.ToString
                        Else
                            '保存ダイアログボックスでキャンセル時
                            Return False
                        End If

                    Case "3" 'テキスト

                        'SaveFileダイアログインスタンス生成
                        SaveFileDialog = New System.Windows.Forms.SaveFileDialog

                        'ダイアログを閉じる前に現在のディレクトリを復元するようにする
                        SaveFileDialog.RestoreDirectory = True
                        '既に存在するファイルが指定されたとき、上書きするかどうか尋ねる
                        SaveFileDialog.OverwritePrompt = False

                        'デフォルト表示のディレクトリ設定
                        If Not m_argPath.Equals(String.Empty) Then
                            SaveFileDialog.InitialDirectory = m_argPath
                        End If

                        SaveFileDialog.Filter = "txt files (*.txt)|*.txt"

                        If SaveFileDialog.ShowDialog() = DialogResult.OK Then
                            'SaveFileパス指定
                            m_argPath = SaveFileDialog.FileName.ToString
                        Else
                            '保存ダイアログボックスでキャンセル時
                            Return False
                        End If

                End Select

            End If

            ' arrPosInfo receives the item_pos values from DistinctArray; the header loops and the
            ' Excel data loop take one column per entry.
            arrPosInfo = DistinctArray("item_pos", dtInOutInfo)


            '出力先区分判定　1がCSV、2がEXCEL、3がテキスト
            Select Case m_Data_form
                ' Forms 1 and 3 share the text writer; a data form other than 1, 2 or 3 writes
                ' nothing and still reaches Return True.
                Case "1", "3"

                    ' With replacement fallbacks, characters the chosen encoding cannot represent
                    ' are written as "?" instead of raising an exception.
                    Dim RepStrFb As New System.Text.EncoderReplacementFallback("?")
                    Dim RepStrDc As New System.Text.DecoderReplacementFallback("?")
                    'Encoding オブジェクトの生成///
                    Dim enc As Encoding = Encoding.GetEncoding(m_Encoding, RepStrFb, RepStrDc)

                    ' False overwrites an existing file; the whole content is built in memory and
                    ' written in one call at the end.
                    Using objStreamWriter As New StreamWriter(m_argPath, False, enc) ' For CSV data
                    Dim sbDataLine As New System.Text.StringBuilder
                    Dim strHeadLine As String = String.Empty


                    'ヘッダーありの場合
                    If m_Header_umn = "1" Then
                        Dim intcolheader_line_cnt As Integer = 0
                        ' An empty format_sbt builds the header from the detail field names; a
                        ' named format takes its captions from m_dtMidashi instead.
                        If m_FormatSbt.Equals(String.Empty) Then
                            intcolheader_line_cnt = Utility.Core.ReplaceNullValueAsLong(dr.Item("colheader_line_cnt"), 0)

                            For intX As Integer = 0 To arrPosInfo.Count - 1
                                ' All detail rows at one item position share a column, and their
                                ' names are joined with a full-width slash, e.g. names A and B at
                                ' position 3 give "A／B".
                                Dim rowInfo As DataRow() = dtInOutInfo.Select("item_pos  = '" & arrPosInfo(intX).ToString & "'")
                                Dim dataValue As String = String.Empty
                                For rowCnt As Integer = 0 To rowInfo.Length - 1
                                    dataValue &= Utility.Core.ReplaceNullValueAsString(rowInfo(rowCnt).Item("field_janm"), String.Empty) & "／"
                                Next
                                ' Removes only the single trailing slash left by the join loop.
                                If dataValue.EndsWith("／") Then dataValue = dataValue.Remove(dataValue.Length - 1, 1)

                                '様式出力以外ならフォーマットをする
                                If Not m_Data_form.Equals("3") Then
                                    ' Text output (form 3) leaves header names raw; CSV passes
                                    ' them through FormFormat with the item_Len of the first
                                    ' detail row at that position.
                                    FormFormat(dataValue, String.Empty, Utility.Core.ReplaceNullValueAsLong(rowInfo(0).Item("item_Len"), 0), m_argKugiri, m_argKakomi)
                                End If
                                strHeadLine &= dataValue
                            Next

                            ' If the header ends with the separator, one copy is cut off before
                            ' the line break, e.g. "name,code," becomes "name,code".
                            If m_argKugiri <> "" AndAlso strHeadLine.EndsWith(m_argKugiri) Then strHeadLine = strHeadLine.Remove(strHeadLine.Length - m_argKugiri.Length)
                            strHeadLine &= m_Kaigyo_Kbn
                        Else

                            ' Caption rows for the format are sorted by syscode3 then code_no, and
                            ' each distinct syscode3 value becomes its own header line.
                            Dim dtMidashiView As New DataView(m_dtMidashi, "syscode2 = '" & m_FormatSbt & "'", "syscode3,code_no", DataViewRowState.CurrentRows)

                            For Each dr2 As DataRow In dtMidashiView.ToTable(True, New String() {"syscode3"}).Rows
                                ' A null syscode3 is treated as group "01".
                                Dim strShubetsu As String = Utility.Core.ReplaceNullValueAsString(dr2.Item("syscode3"), "01")
                                Dim rowInfo As DataRow() = dtMidashiView.ToTable().Select("syscode3 = '" & strShubetsu & "'", "code_no")
                                For Each row As DataRow In rowInfo

                                    Dim dataValue As String = Utility.Core.ReplaceNullValueAsString(row.Item("code_nm"), String.Empty)

                                    ' Captions for O_YU-PRINT_SYUKKA get no enclosing character,
                                    ' and every other format uses m_argKakomi; both pass Nothing
                                    ' as the length.
                                    If m_FormatSbt.Equals("O_YU-PRINT_SYUKKA") Then
                                        FormFormat(dataValue, String.Empty, Nothing, m_argKugiri, String.Empty)
                                    End If

                                    If Not m_FormatSbt.Equals("O_YU-PRINT_SYUKKA") Then
                                        FormFormat(dataValue, String.Empty, Nothing, m_argKugiri, m_argKakomi)
                                    End If

                                    strHeadLine &= dataValue
                                Next

                                ' Each caption group is trimmed and ended separately, so groups
                                ' "01" and "02" produce two header lines.
                                If m_argKugiri <> "" AndAlso strHeadLine.EndsWith(m_argKugiri) Then strHeadLine = strHeadLine.Remove(strHeadLine.Length - m_argKugiri.Length)
                                strHeadLine &= m_Kaigyo_Kbn

                            Next

                        End If
                    End If
                    'データ取得行数まで繰り返す

                    For intFor As Integer = 0 To dtData.Rows.Count - 1
                        '改行キーをレコードの最後に挿入
                        sbDataLine.Append(CreateOutLineString(dtData.Rows(intFor), dtInOutInfo))
                        ' A line break follows every data row, including the last one.
                        sbDataLine.Append(m_Kaigyo_Kbn)

                        'PerformされたDialogのReadAction実行
                        Dim dlg2 As New DialogAction(AddressOf ReadAction)
                        ' Invoke runs ReadAction on the owner form's thread and waits for it; the
                        ' first row reports 1.
                        m_Form_Status.m_OwnerForm.Invoke(dlg2, intFor + 1)
                    Next
                    ' The header goes first, then all data rows; Using disposes the writer again
                    ' after Close.
                    objStreamWriter.Write(strHeadLine & sbDataLine.ToString)
                    objStreamWriter.Close()
                    End Using
                ' Excel is created late-bound and held in class fields, so the Finally block can
                ' still quit it if a later step throws.
                Case "2" 'EXCEL

                    ' Excel操作を行うコンポーネントの作成 
                    xlsCreater = CreateObject("Excel.Application") 'Excelアプリケーション

                    xlsCreater.Visible = False 'Excel非表示
                    xlsCreater.DisplayAlerts = False '保存時のアラートを出さない
                    xlsBook = xlsCreater.Workbooks.Add() 'ブック
                    'ブックのシートを捜す
                    For Each xlsSheets2 As Excel.Worksheet In xlsBook.Worksheets
                        ' While the workbook still has more than one sheet, the sheet being
                        ' visited is deleted; the sheet visited once the count is 1 becomes
                        ' xlsSheets.
                        If xlsBook.Worksheets.Count > 1 Then
                            '１シートは消してしまう
                            xlsSheets2.Delete()
                        Else
                            xlsSheets = xlsSheets2
                        End If
                    Next
                    ' Formats every row as text ("@") before writing, so Excel stores values such
                    ' as codes with leading zeros as typed.
                    xlsSheets.Rows.NumberFormatLocal = "@"

                    ' A non-empty sheet_nm renames the remaining sheet; empty keeps Excel's
                    ' default name.
                    If Not Utility.Core.ReplaceNullValueAsString(dr.Item("sheet_nm"), String.Empty).Equals(String.Empty) Then
                        xlsSheets.Name = Utility.Core.ReplaceNullValueAsString(dr.Item("sheet_nm"), String.Empty)  'シート「Sheet1」のシート名を設定
                    End If

                    Dim iCount As New ArrayList()
                    Dim intCol As Integer = 1
                    Dim intRows As Integer = 1

                    'ヘッダーがありの場合
                    If m_Header_umn = "1" Then
                        Dim intcolheader_line_cnt As Integer = 0
                        Dim intPos As Integer
                        Dim intX As Integer
                        Dim intY As Integer

                        If m_FormatSbt.Equals(String.Empty) Then
                            ' The header count defaults to 1 here, and data starts on the row
                            ' after it, e.g. a count of 2 starts data on row 3 with names on row
                            ' 1.
                            intcolheader_line_cnt = Utility.Core.ReplaceNullValueAsLong(dr.Item("colheader_line_cnt"), 1)

                            For intX = 0 To arrPosInfo.Count - 1
                                Dim rowInfo As DataRow() = dtInOutInfo.Select("item_pos  = '" & arrPosInfo(intX).ToString & "'")
                                Dim dataValue As String = String.Empty
                                For intY = 0 To rowInfo.Length - 1
                                    dataValue &= Utility.Core.ReplaceNullValueAsString(rowInfo(intY).Item("field_janm"), String.Empty) & "／"
                                Next
                                If dataValue.EndsWith("／") Then dataValue = dataValue.Remove(dataValue.Length - 1, 1)
                                '様式出力以外なら処理をする
                                If Not m_Data_form.Equals("4") Then
                                    FormFormat(dataValue, String.Empty, Utility.Core.ReplaceNullValueAsLong(rowInfo(0).Item("item_Len"), 0), m_argKugiri, m_argKakomi)
                                End If
                                ' One cell per item position, left to right from column 1 of the
                                ' current row.
                                xlsSheets.Cells(intRows, intCol) = dataValue
                                intCol += 1
                            Next
                            intRows = intcolheader_line_cnt + 1
                            intCol = 1
                        Else

                            Dim dtMidashiView As New DataView(m_dtMidashi, "syscode2 = '" & m_FormatSbt & "'", "syscode3,code_no", DataViewRowState.CurrentRows)
                            For Each dr2 As DataRow In dtMidashiView.ToTable(True, New String() {"syscode3"}).Rows
                                Dim strShubetsu As String = Utility.Core.ReplaceNullValueAsString(dr2.Item("syscode3"), "01")
                                ' The group number decides the next row: after group "02", output
                                ' continues on row 3. A non-numeric syscode3 makes CInt throw, and
                                ' the Catch returns False.
                                intPos = CInt(strShubetsu)
                                Dim rowInfo As DataRow() = dtMidashiView.ToTable().Select("syscode3 = '" & strShubetsu & "'", "code_no")
                                For Each row As DataRow In rowInfo
                                    Dim dataValue As String
                                    dataValue = Utility.Core.ReplaceNullValueAsString(row.Item("code_nm"), String.Empty)
                                    FormFormat(dataValue, String.Empty, Nothing, m_argKugiri, m_argKakomi)
                                    xlsSheets.Cells(intRows, intCol) = dataValue
                                    intCol += 1
                                Next
                                intRows = intPos + 1
                                intCol = 1
                            Next

                        End If

                    End If
                    'データ取得行数まで繰り返す

                    For intFor = 0 To dtData.Rows.Count - 1
                        'アイテムポジション数だけループ
                        For intPos = 1 To arrPosInfo.Count
                            'セルにデータを代入

                            Dim strPosInfo As String = arrPosInfo(intPos - 1).ToString
                            ' Positions "0" and empty are skipped without using a column, so later
                            ' columns shift left.
                            If strPosInfo.Equals("0") = False And strPosInfo.Equals(String.Empty) = False Then

                                '■データの場合、代引きデータ取得
                                If m_argDataType.Equals("1") = True Or m_argDataType.Equals("2") = True Then
                                    ' For data types 1 and 2, both lookups are refreshed from the
                                    ' current data row before its cells are built.
                                    m_FarPdtDicRow = _outputEntity.GetMemberFarPdtDic(dtData.Rows(intFor))
                                    m_PslClaCgoPdtRow = _outputEntity.GetConvrnPslClaCgoPdt(dtData.Rows(intFor))
                                End If

                                'データを設定
                                Dim RowDataInfo2 As DataView = New DataView(dtInOutInfo, "item_pos = " & strPosInfo, "column_row_no, column_split_no", DataViewRowState.CurrentRows)

                                ' A position with no detail rows writes no cell and does not
                                ' advance the column.
                                If RowDataInfo2.ToTable.Rows.Count > 0 Then
                                    'E-Businessのみ
                                    If m_FormatSbt = "O_E-BUSINESS_E" OrElse m_FormatSbt = "O_E-BUSINESS_F_E" Then

                                        ' For the two E-Business formats, a leading apostrophe
                                        ' makes Excel keep the value as literal text.
                                        xlsSheets.Cells(intRows, intCol) = "'" & CreateOutItemString(RowDataInfo2.ToTable, dtData.Rows(intFor))
                                    Else
                                        xlsSheets.Cells(intRows, intCol) = CreateOutItemString(RowDataInfo2.ToTable, dtData.Rows(intFor))
                                    End If

                                    intCol += 1

                                End If

                            End If
                        Next
                        ' Moves to the next sheet row and restarts at column 1 for the next data
                        ' row.
                        intRows += 1
                        intCol = 1

                        'PerformされたDialogのReadAction実行
                        Dim dlg2 As New DialogAction(AddressOf ReadAction)
                        m_Form_Status.m_OwnerForm.Invoke(dlg2, intFor + 1)
                    Next
                    ' Version is read late-bound and converted to a number, e.g. "12.0" gives 12;
                    ' Nothing gives 0, which always leads to the plain SaveAs.
                    Dim ExcelVer As Long
                    If xlsCreater.Version Is Nothing Then
                        ExcelVer = 0
                    Else
                        ExcelVer = xlsCreater.Version.ToString
                    End If
                    ' The text after the last dot is compared case-sensitively, so "out.xls" with
                    ' version 12 or later is saved as xlExcel8, while "out.XLS" uses the default
                    ' format.
                    If m_argPath.Substring(m_argPath.LastIndexOf(".") + 1) = "xls" And ExcelVer >= 12 Then
                        '指定されたエクセルのバージョンが２００７以上で、拡張子がｘｌｓならば
                        'バージョンを変換する
                        xlsBook.SaveAs(m_argPath, FileFormat:=Excel.XlFileFormat.xlExcel8)
                    Else
                        xlsBook.SaveAs(m_argPath)
                    End If

                    ' The book is closed after saving, alerts are restored and Excel quits.
                    xlsBook.Close(True)
                    '保存時のアラートを元に戻す
                    xlsCreater.DisplayAlerts = True

                    xlsCreater.Quit()


                    ' Clearing xlsCreater makes the Finally check skip a second Quit after a
                    ' successful run.
                    xlsSheets = Nothing
                    xlsBook = Nothing
                    xlsCreater = Nothing




            End Select

            ' Also reached for data form values outside 1 to 3, where nothing was written.
            Return True

        Catch ex As Exception
            ' Only the message box reports the error; m_message is not set on this path.
            MsgBox(ex.Message, MsgBoxStyle.Critical, "警告")
            Return False
        Finally
            ' 途中で失敗しても Excel を終了する
            If xlsCreater IsNot Nothing Then xlsCreater.Quit()
        End Try
    End Function

End Class
