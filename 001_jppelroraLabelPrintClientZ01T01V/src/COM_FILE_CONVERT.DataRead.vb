' Reads one import file into DataArrayList, parses it according to the import/export master header
' row, and stores the records through SplitDataUpdata or FixDataUpdata, committing after each
' succeeds. Before any row is read, the header row's format, delimiter, quoting, encoding, offsets
' and per-filter update rules are copied into the class's m_arg* and related fields, which the
' later update steps rely on. Text and fixed-length files are read with a StreamReader, and Excel
' files cell by cell through Office interop. Each raw line is also kept in originalDataString so
' that items not found in the template can be written out afterwards. For data patterns 1 and 2,
' follow-up updates then run on keyTable, and the normal and warning group counts are taken from
' it. The Shift_JIS libraries must be initialised first and are finished in the Finally block,
' which also, whenever keyTable is set, runs the warning, caution and error-row updates followed
' by a last commit.
Option Explicit On

Imports ActiveReports.Document
Imports Microsoft.Office.Interop
Imports System.IO
Imports System.Text
Imports System.Data.OleDb
Imports System.Windows.Forms
Imports Byd.Connection

Imports jp.pelrora.LabelPrintClient.Z01I01V01
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Entity
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Utility
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Dao
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Collections
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Configuration

''' <summary>
''' 
''' COM_FILE_CONVERT
''' --- v1.2 (2014/09/24)
''' --- v1.1 (2012/07/04) 楽天/YPの郵便カスタマイズの対応
''' --- v1.0 (2011/09/20) 初版
''' 
''' </summary>
''' <remarks>COM_FILE_CONVERT共通クラスの3部クラス</remarks>
Partial Public Class COM_FILE_CONVERT

#Region "普通伝票の読込設定関連"

    ''' <summary>
    ''' データ読込
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function GetData() As Boolean

        Dim SplitDataArray() As String                              'データを配列に取り込み
        Dim DataString As String = String.Empty
        Dim formatsbt As String = String.Empty
        ' Passed to the format conversion call and, when that call returns an empty message, used
        ' as the new input path; the Finally block deletes the file at this path if it exists.
        Dim m_argPatTempPath As String = String.Empty

        '楽天用の変更
        m_ConveniNullFlg = False
        ' These format flags, together with m_ConveniNullFlg above, are cleared at the start of
        ' every call, so a format_sbt from an earlier import cannot carry over; they are set again
        ' below from this import's format_sbt.
        m_RakutenFlg = False
        m_YupaSandardFlg = False
        m_YupaSandardFlg2 = False
        m_RakutenTsujoFlg = False

        'Shift_JISライブラリの初期化（ZIP変換）
        If Me.ShrJIS_InitZip() = -1 Then
            ' A failed ZIP initialisation returns False before the Try block, so nothing has to be
            ' released yet.
            Return False
        End If
        'Shift_JISライブラリの初期化（JIS変換）
        If Me.ShrJIS_InitJis() = -1 Then
            ' The ZIP side is already initialised but the Try/Finally that normally finishes it
            ' has not started yet, so it is finished and ended here by hand before returning.
            Me.ShrJIS_FinZip()
            Me.ShrJIS_EndZip()
            Return False
        End If

        ImportTsuisekiNo = Nothing

        ' From here on, the Finally block finishes both Shift_JIS libraries and removes any
        ' converted temp file, whichever way the function leaves.
        Try
            ' The current date is fetched once per import, so every record of this run sees the
            ' same value.
            m_NowDate = SqlHelper.GetNowDate()

            'Create class instance
            BizEx = New Biz.BizCommonEx

            '各データの取込設定・取込情報取得
            InitPrintDataParam()

            '入出力マスタ（H）を取得
            Dim BtblData As DataRow = Me.SelectInOutHTbl()

            ' A missing header row for the current filter is reported with message E0742019210 and
            ' ends the import.
            If BtblData Is Nothing Then
                m_message = MessageManger.GetMessage("E0742019210", New String() {"入出力マスタ設定情報"})
                Return False
            End If

            ' A non-empty format_sbt means the input file is first converted; an empty message
            ' from the conversion means success, and the converted file replaces m_argPath, while
            ' any other text is shown as the error.
            formatsbt = Core.ReplaceNullValueAsString(BtblData("format_sbt"), String.Empty)
            If Not formatsbt.Equals(String.Empty) Then
                Dim noumu As String = String.Empty
                ' HEADER_UMU is read here as well as further down, because the conversion call
                ' needs it before the rest of the row is read.
                m_argHeader_Umu = Core.ReplaceNullValueAsLong(BtblData("HEADER_UMU"), 0).ToString
                Dim convertMessage As String = YPRFileConvert.BusClass.Main(m_argPath, formatsbt, m_argPatTempPath, noumu, m_argHeader_Umu)
                If convertMessage.Equals(String.Empty) Then
                    m_argPath = m_argPatTempPath
                Else
                    m_message = convertMessage
                    Return False
                End If
            End If

            '楽天/YPの郵便のチェック
            If formatsbt.Equals("RAKUTEN_CONVENIENCE") OrElse formatsbt.Equals("YUPA_STANDARD") OrElse formatsbt.Equals("YUPA_STANDARD2") OrElse formatsbt.Equals("YUPA_STANDARD3") Then
                ' The four formats checked here all set m_ConveniNullFlg; the single-format flags
                ' are set separately below.
                m_ConveniNullFlg = True
            End If

            If formatsbt.Equals("RAKUTEN_CONVENIENCE") Then
                m_RakutenFlg = True
            End If
            If formatsbt.Equals("YUPA_STANDARD") Then
                m_YupaSandardFlg = True
            End If
            ' The formats ending in 2 and 3 share one flag, so the code after this step handles
            ' them the same way.
            If formatsbt.Equals("YUPA_STANDARD2") OrElse formatsbt.Equals("YUPA_STANDARD3") Then
                m_YupaSandardFlg2 = True
            End If

            ' This format is not among the four above, so m_ConveniNullFlg stays False for it.
            If formatsbt.Equals("RAKUTEN_TSUJO") Then
                m_RakutenTsujoFlg = True
            End If

            '補助区分初期化
            m_input_hojo_kbn = "0"

            'データパターンの取得（先頭2バイト分を使用）
            m_argData_Ptn = Core.ReplaceNullValueAsString(m_argDataType, String.Empty).PadRight(2).Substring(0, 2).Trim()
            ' The untrimmed full value is kept too, next to the two-character pattern.
            m_argData_Ptn_field = Core.ReplaceNullValueAsString(m_argDataType, String.Empty)
            ' REC_LEN falls back to 1 when null, while the other numeric columns below fall back
            ' to 0.
            m_argRec_Len = Core.ReplaceNullValueAsLong(BtblData("REC_LEN"), 1)
            m_argSheet_Nm = Core.ReplaceNullValueAsString(BtblData("SHEET_NM"), String.Empty)
            m_argData_Type = Core.ReplaceNullValueAsLong(BtblData("DATA_TYPE"), 0).ToString()
            m_argHeader_Umu = Core.ReplaceNullValueAsLong(BtblData("HEADER_UMU"), 0).ToString()
            'カラムヘッダー行数
            m_argColheader_Line_Cnt = CType(Core.ReplaceNullValueAsLong(BtblData("colheader_line_cnt"), 0), Integer)
            '固定長出力位置
            m_argKotei_Pos = Core.ReplaceNullValueAsLong(BtblData("KOTEI_POS"), 0) - 1
            '固定長セット長
            m_argKotei_Len = Core.ReplaceNullValueAsLong(BtblData("KOTEI_LEN"), 0)
            'KOTEI_RECCNT
            m_argKotei_Reccnt = Core.ReplaceNullValueAsLong(BtblData("KOTEI_RECCNT"), 0)
            'KOTEI_ITEMCNT
            m_argKotei_Itemcnt = Core.ReplaceNullValueAsLong(BtblData("KOTEI_ITEMCNT"), 0)
            '月日名称あり出力位置
            m_argRec_Pos = Core.ReplaceNullValueAsLong(BtblData("rech_pos"), 0) - 1
            '月日名称あり出力長
            m_argRec_Kblen = Core.ReplaceNullValueAsLong(BtblData("rech_size"), 0)
            '月日名称あり区分
            m_argRech_Kbn = Core.ReplaceNullValueAsString(BtblData("RECH_KBN"), String.Empty)
            '月日名称なし区分
            m_argRecb_Kbn = Core.ReplaceNullValueAsString(BtblData("RECB_KBN"), String.Empty)
            '区切り
            Dim m_argDelimiter As String = Core.ReplaceNullValueAsString(BtblData("KUGIRI_KBN"), String.Empty)
            ' KUGIRI_KBN 1 gives a comma, 2 a tab and 3 a semicolon; any other value, empty
            ' included, takes the custom_separator text as it is, which may be empty or longer
            ' than one character.
            Select Case m_argDelimiter
                Case "1"
                    m_argKugiri = ","
                Case "2"
                    m_argKugiri = vbTab
                Case "3"
                    m_argKugiri = ";"
                Case Else
                    m_argKugiri = Core.ReplaceNullValueAsString(BtblData("custom_separator"), String.Empty)
            End Select
            '括り
            Dim kakkoType As String = Core.ReplaceNullValueAsString(BtblData("KAKOMI_KBN"), String.Empty)
            ' KAKOMI_KBN 1 encloses fields in double quotes and 2 in single quotes; anything else
            ' means no enclosing character.
            Select Case kakkoType
                Case "1"
                    m_argKakomi = """"
                Case "2"
                    m_argKakomi = "'"
                Case Else
                    m_argKakomi = ""
            End Select

            'bracketType
            Dim rowbracketType As String = Core.ReplaceNullValueAsString(BtblData("KAKOMI_KBN"), String.Empty)
            ' The same KAKOMI_KBN value is also parsed into the BracketType enum that
            ' CsvToArrayList1 uses; a value that does not parse falls back to None.
            If Not ConvertStringToEnumeration(rowbracketType, _bracketType) Then
                _bracketType = BracketType.None
            End If

            '改行
            m_argKaigyo = Core.ReplaceNullValueAsString(BtblData("KAIGYO_KBN"), String.Empty)

            '入出力マスタ（B）を取得
            ItemDataTable_checktable = SelectInOutBTbl3()
            ' Copy takes both structure and rows, so the _org table keeps the rows as loaded even
            ' if the working table is changed later.
            ItemDataTable_checktable_org = ItemDataTable_checktable.Copy()

            'キーテーブルスキーマ・初期行作成
            keyTable = Me.CreatePrimaryKeyTable(m_argData_Ptn)
            keyrow = Nothing

            '整理番号の取得
            m_argSyoriNo = LabelPrintQueries.GetNumberingData(Me.NumberingAccessor, "006")

            '入出力マスタ（B）-内部項目・国際郵便を取得
            ItemNewDataTable_URTA = SelectInOutBTbl2()

            ' This check comes after numbering and the internal-item fetch, so those two calls run
            ' even when the master has no item rows.
            If ItemDataTable_checktable.Rows.Count = 0 Then
                m_message = MessageManger.GetMessage("E0742019210", New String() {"入出力マスタ設定情報"})
                Return False
            End If

            'データ取込ファイルを取得
            Dim csvFlg As Boolean = False
            Dim m_argPath_t As String = m_argPath

            ' The loop stops at the first item row whose HEADER_BREAK is "1".
            For rokei As Integer = 0 To ItemDataTable_checktable.Rows.Count - 1
                If Core.ReplaceNullValueAsString(ItemDataTable_checktable.Rows(rokei)("HEADER_BREAK"), String.Empty) = "1" Then
                    csvFlg = True
                    Exit For
                End If
            Next
            DataString = Core.ReplaceNullValueAsString(BtblData("DATA_TYPE"), String.Empty)

            '文字コード
            If DataString.Equals("2") Then
                enc = Encoding.Default
            Else
                Dim charset As String = Core.ReplaceNullValueAsString(BtblData("charset"), String.Empty)
                If Not ConvertStringToEnumeration(charset, encodingType) Then
                    encodingType = SystemEncodingType.Unknown
                End If
                Select Case encodingType
                    Case SystemEncodingType.ShiftJIS
                        enc = Encoding.GetEncoding("Shift-JIS")
                    Case SystemEncodingType.EUC
                        enc = Encoding.GetEncoding("euc-jp")
                    Case SystemEncodingType.UTF8
                        enc = Encoding.UTF8
                    Case SystemEncodingType.UTF16
                        enc = Encoding.Unicode
                    Case Else
                        enc = Encoding.GetEncoding("Shift-JIS")
                End Select
            End If

            Dim fileName As String = Core.ReplaceNullValueAsString(BtblData("DATA_NM"), String.Empty)
            ' The imported file is marked for deletion unless the path is empty.
            deleteFile = True
            If String.IsNullOrEmpty(m_argPath) Then
                m_argPath = m_argPath_t
                deleteFile = False
            End If

            ' Each update rule is parsed into its enum, and an empty or unparsable value falls
            ' back to the import data, one-for-one transmission or grams. When no row is found,
            ' all of these fields keep the values they had before this call.
            Dim dtMstStgInpOupHer As DataTable = T070MstStgInpOupHer.GetMstStgInpOupHerDataByKey(m_argFilter)

            If Not dtMstStgInpOupHer Is Nothing AndAlso dtMstStgInpOupHer.Rows.Count > 0 Then
                Dim updateKubun As String = String.Empty
                updateKubun = dtMstStgInpOupHer.Rows(0)("todokesaki_upd_kbn").ToString()
                If Not Me.ConvertStringToEnumeration(updateKubun, todokeUpdateKubun) Then
                    todokeUpdateKubun = MasterReferenceType.UseImportData
                End If

                updateKubun = dtMstStgInpOupHer.Rows(0)("goirainushi_upd_kbn").ToString()
                If Not Me.ConvertStringToEnumeration(updateKubun, goiraiUpdateKubun) Then
                    goiraiUpdateKubun = MasterReferenceType.UseImportData
                End If

                updateKubun = dtMstStgInpOupHer.Rows(0)("syukasaki_upd_kbn").ToString()
                If Not Me.ConvertStringToEnumeration(updateKubun, syukaUpdateKubun) Then
                    syukaUpdateKubun = MasterReferenceType.UseImportData
                End If

                updateKubun = dtMstStgInpOupHer.Rows(0)("shohin_upd_kbn").ToString()
                If Not Me.ConvertStringToEnumeration(updateKubun, hinmeiUpdateKubun) Then
                    hinmeiUpdateKubun = MasterReferenceType.UseImportData
                End If

                updateKubun = dtMstStgInpOupHer.Rows(0)("yuubin_sbt_trs_kbn").ToString()
                If Not Me.ConvertStringToEnumeration(updateKubun, yubinShubetsuTransKubun) Then
                    yubinShubetsuTransKubun = YubinShubetsuTransmissionType.OneForOne
                End If

                updateKubun = dtMstStgInpOupHer.Rows(0)("weight_unit").ToString()
                If Not Me.ConvertStringToEnumeration(updateKubun, weightUnit) Then
                    weightUnit = WeightUnitType.Gram
                End If

                ' Object.Equals against the string "1" is True only when the field holds that
                ' exact string, so a DBNull or a numeric 1 gives False.
                useImportCondition = dtMstStgInpOupHer.Rows(0)("torikomi_cnd_kbn").Equals("1")
            End If

            '初期配列設定
            DataArrayList.Capacity = m_CST_kamotsuGk

            m_argData_Form = Core.ReplaceNullValueAsString(BtblData("DATA_FORM"), String.Empty) 'データ形式

            ' DATA_FORM picks the reader: 1 for delimited text, 2 for Excel and 3 for fixed-length
            ' lines; any other value ends the import with False and no message set here.
            Select Case m_argData_Form
                Case "1" 'テキスト（CSV）

                    Using stream As New StreamReader(m_argPath, enc)
                        Try
                            'ファイル存在チェック
                            If stream.Peek() > -1 Then
                                'データ取込ファイルに対し読込み処理を行う
                            Else
                                Return False
                            End If

                            '「カラムヘッダーの有り」を選択した場合は指定された行数分のデータを読み飛ばす
                            If Not m_argHeader_Umu = "0" Then
                                ' Header lines are stored in originalDataString as they are, so
                                ' that list mirrors the file line for line; past the end of the
                                ' file ReadLine returns Nothing, and Nothing is stored.
                                For iloop As Integer = 0 To m_argColheader_Line_Cnt - 1
                                    Dim tmpData As String = stream.ReadLine()
                                    originalDataString.Add(tmpData)
                                Next
                            End If

                            m_argKaigyo = Core.ReplaceNullValueAsString(BtblData("KAIGYO_KBN"), String.Empty)

                            If Core.ReplaceNullValueAsString(BtblData("DATA_FORM"), String.Empty) = "1" Then
                                ' The body lines follow the skipped header lines in
                                ' originalDataString, one per parsed record.
                                Dim buff As String = stream.ReadToEnd
                                ' For example, "a,b" CRLF "c,d" CRLF loses its trailing line break
                                ' to Trim and splits into two lines, so originalDataString gets
                                ' one body line per record without an empty last entry.
                                originalDataString.AddRange(buff.Trim(vbCr, vbLf).Split(New String() {vbCrLf, vbLf}, StringSplitOptions.None))
                                ' CsvToArrayList1 gets the untrimmed buffer with the delimiter and
                                ' the bracket type, and its result replaces DataArrayList as a
                                ' whole.
                                DataArrayList = CsvToArrayList1(buff, m_argKugiri, _bracketType)
                            Else

                                While stream.Peek() > -1

                                    '１行ずつdatarowに読み込む
                                    Dim dataRow As String = stream.ReadLine()
                                    originalDataString.Add(dataRow)
                                    '区切り文字で配列に格納
                                    SplitDataArray = dataRow.Split(Convert.ToChar(m_argKugiri))

                                    '配列作成(Arraylist)
                                    DataArrayList.Add(SplitDataArray)
                                End While
                            End If
                        Catch ex As Exception
                            ' The error is logged here and rethrown, so the outer Catch shows it
                            ' and returns False.
                            Call WriteErrLog.WriteErrLog(ex)
                            Throw ex
                        Finally
                            stream.BaseStream.Close()
                            stream.Close()
                        End Try
                    End Using

                    'データ読込数が０の場合はファイルが空と判断する
                    If DataArrayList.Count = 0 Then
                        m_message = MessageManger.GetMessage("E0742019210", New String() {"データ取込ファイル"})
                        Return False
                    End If

                    'データ数が１０００件より多い場合は処理を中止するメッセージを表示する
                    If DataArrayList.Count >= 1000 Then
                        Dim msg As String

                        msg = "取込データが1000件以上あります。取込処理に時間がかかりますがこのまま続行しますか？"
                        If MessageBox.Show(msg, "確認", MessageBoxButtons.OKCancel, MessageBoxIcon.Question) <> DialogResult.OK Then
                            m_message = "取込処理を中止しました。"
                            CancelFlg = True
                            Return False
                        End If

                    End If

                    ' Records are committed only when SplitDataUpdata succeeds; on False the
                    ' function returns here, but the Finally block still runs its updates and
                    ' commits when keyTable is set.
                    If SplitDataUpdata() Then
                        m_DataAccess.Commit()
                    Else
                        Return False
                    End If
                Case "2" 'Excel

                    '最大 POS から処理
                    Dim Max_Pos As Long
                    Dim dtMaxPos As New DataTable
                    Max_Pos = 0
                    ' Row 0 of the result gives the highest ITEM_POS, which fixes how many columns
                    ' are read per sheet row; a null gives 0, and then the free-format loop reads
                    ' no columns at all.
                    dtMaxPos = SelectInOutBTblMaxPos()
                    Max_Pos = Core.ReplaceNullValueAsLong(dtMaxPos.Rows(0)("ITEM_POS"), 0)

                    ' An .xls sheet has at most 256 columns, so reading is capped at 255. The
                    ' extension check ignores case, so ".XLS" is capped too.
                    If String.Equals(Path.GetExtension(m_argPath), ".xls", StringComparison.OrdinalIgnoreCase) AndAlso Max_Pos > 255 Then
                        Max_Pos = 255
                    End If

                    'Excelアプリケーション
                    Dim app As Excel.ApplicationClass = Nothing
                    'ブック
                    Dim Book As Excel.Workbook = Nothing
                    'シート
                    Dim Sheet As Excel.Worksheet = Nothing
                    '行、列
                    Dim irow As Integer
                    Dim clmn As Integer
                    'While
                    Dim whilecnt As Boolean
                    '1行データArrayList
                    Dim datalist As ArrayList

                    Try
                        ' A new Excel application is started for each read and is shut down in the
                        ' Finally block below.
                        app = New Excel.ApplicationClass
                        app.DisplayAlerts = True

                        'エクセルファイルを読み取り専用で開く
                        Book = app.Workbooks.Open(m_argPath, , True)

                        'シート選択
                        If Core.ReplaceNullValueAsString(m_argSheet_Nm, String.Empty) = String.Empty Then

                            '1個目のシート選択
                            Sheet = DirectCast(Book.Worksheets(1), Excel.Worksheet)
                        Else

                            'エクセルシート選択
                            Try
                                Sheet = DirectCast(Book.Worksheets(m_argSheet_Nm), Excel.Worksheet)
                            Catch ex As Exception
                                MsgBox(MessageManger.GetMessage("E0742019020"), MsgBoxStyle.Critical, "警告")
                                Return False
                            End Try
                        End If
                        datalist = New ArrayList

                        '取り込み行、列の初期化
                        irow = 1
                        clmn = 1

                        '「カラムヘッダーの有り」を選択した場合は指定された行数分のデータを読み飛ばす
                        If Not m_argHeader_Umu = "0" Then
                            For iloop As Integer = 0 To m_argColheader_Line_Cnt - 1
                                irow = irow + 1
                            Next
                        End If

                        '初期化
                        whilecnt = True
                        ' Each pass reads one sheet row. whilecnt becomes True only when some cell
                        ' in that row has non-empty text, so the first fully blank row ends the
                        ' read, and rows after it are ignored.
                        While whilecnt
                            '初期化
                            whilecnt = False
                            ' In the fixed-length case, columns are read until clmn passes both
                            ' Max_Pos and the block end m_argKotei_Pos plus item count times
                            ' record count. With Max_Pos 10, a stored position of 4, 3 items and 4
                            ' records, the block end is 16, so columns 1 to 16 are read.
                            If m_argData_Type = "2" Then
                                '固定長の場合 

                                Do Until clmn > Max_Pos And clmn > (m_argKotei_Pos + m_argKotei_Itemcnt * m_argKotei_Reccnt) '列 = ITEM_POS max
                                    '項目有り判定
                                    If Sheet.Cells(irow, clmn).value2 Is Nothing Then

                                        datalist.Add(Core.strVistaMojiOkikaeru(Core.ReplaceNullValueAsString(Sheet.Cells(irow, clmn).value2, String.Empty)))
                                    Else

                                        If Core.ReplaceNullValueAsString(Sheet.Cells(irow, clmn).value2, String.Empty).Equals(String.Empty) Then
                                            datalist.Add(Core.strVistaMojiOkikaeru(Core.ReplaceNullValueAsString(Sheet.Cells(irow, clmn).value2, String.Empty)))
                                        Else
                                            whilecnt = True
                                            Try
                                                ' A DateTime cell is read through value and loses
                                                ' its last 8 characters, which removes a trailing
                                                ' time such as " 0:00:00" from the date text.
                                                If Sheet.Cells(irow, clmn).value.GetType.Name = "DateTime" Then

                                                    datalist.Add(Core.strVistaMojiOkikaeru(Sheet.Cells(irow, clmn).value.ToString.Substring(0, (Sheet.Cells(irow, clmn).value.ToString.Length - 8))))
                                                Else

                                                    ' Other values use the value2 text with line feeds
                                                    ' removed, so a line break inside a cell does not
                                                    ' split the field.
                                                    datalist.Add(Core.strVistaMojiOkikaeru(Sheet.Cells(irow, clmn).value2.ToString.Replace(vbLf, "")))
                                                End If
                                            Catch ex As Exception

                                                ' If checking the value type throws, the cell falls
                                                ' back to its value2 text, as in the non-date
                                                ' branch.
                                                datalist.Add(Core.strVistaMojiOkikaeru(Sheet.Cells(irow, clmn).value2.ToString.Replace(vbLf, "")))
                                            End Try
                                        End If
                                    End If
                                    clmn = clmn + 1
                                Loop
                            Else

                                ' Other data types read columns 1 to Max_Pos only.
                                Do Until clmn > Max_Pos
                                    '項目有り判定
                                    If Sheet.Cells(irow, clmn).value2 Is Nothing Then

                                        datalist.Add(Core.strVistaMojiOkikaeru(Core.ReplaceNullValueAsString(Sheet.Cells(irow, clmn).value2, String.Empty)))
                                    Else

                                        If Core.ReplaceNullValueAsString(Sheet.Cells(irow, clmn).value2, String.Empty).Equals(String.Empty) Then
                                            datalist.Add(Core.strVistaMojiOkikaeru(Core.ReplaceNullValueAsString(Sheet.Cells(irow, clmn).value2, String.Empty)))
                                        Else
                                            whilecnt = True
                                            Try
                                                If Sheet.Cells(irow, clmn).value.GetType.Name = "DateTime" Then

                                                    datalist.Add(Core.strVistaMojiOkikaeru(Sheet.Cells(irow, clmn).value.ToString.Substring(0, (Sheet.Cells(irow, clmn).value.ToString.Length - 8))))
                                                Else

                                                    datalist.Add(Core.strVistaMojiOkikaeru(Sheet.Cells(irow, clmn).value2.ToString.Replace(vbLf, "")))
                                                End If
                                            Catch ex As Exception

                                                datalist.Add(Core.strVistaMojiOkikaeru(Sheet.Cells(irow, clmn).value2.ToString.Replace(vbLf, "")))
                                            End Try
                                        End If
                                    End If
                                    clmn = clmn + 1
                                Loop
                            End If
                            'データ配列に分割データを追加
                            If whilecnt = True Then
                                ' A row is kept only when it had non-empty text, and a fresh list
                                ' is started for the next row, so stored rows never share a list.
                                DataArrayList.Add(datalist)
                            End If
                            datalist = New ArrayList

                            '次の行、列 = 1
                            irow = irow + 1
                            clmn = 1
                        End While

                    Catch ex As Exception
                        ' The exception goes to the outer Catch, but the Finally below releases
                        ' Excel first.
                        Throw ex
                    Finally
                        ' COM objects are released in the reverse order of their creation: sheet,
                        ' then book, then application. The book is closed without saving, and
                        ' alerts are turned off before Quit so that no prompt blocks the shutdown.
                        If Not Sheet Is Nothing Then
                            If System.Runtime.InteropServices.Marshal.IsComObject(Sheet) Then System.Runtime.InteropServices.Marshal.FinalReleaseComObject(Sheet)
                            Sheet = Nothing
                        End If
                        If Not Book Is Nothing Then
                            Book.Close(False)
                            If System.Runtime.InteropServices.Marshal.IsComObject(Book) Then System.Runtime.InteropServices.Marshal.FinalReleaseComObject(Book)
                            Book = Nothing
                        End If
                        If Not app Is Nothing Then
                            app.DisplayAlerts = False
                            app.Workbooks.Close()
                            app.Quit()
                            If System.Runtime.InteropServices.Marshal.IsComObject(app) Then System.Runtime.InteropServices.Marshal.FinalReleaseComObject(app)
                            app = Nothing
                        End If
                        'GCの実行
                        GC.Collect()
                        GC.WaitForPendingFinalizers()
                    End Try

                    'データ読込数が０の場合はファイルが空と判断する
                    If DataArrayList.Count = 0 Then
                        m_message = MessageManger.GetMessage("E0742019210", New String() {"データ取込ファイル"})
                        Return False
                    End If

                    'データ数が１０００件より多い場合は処理を中止するメッセージを表示する
                    If DataArrayList.Count >= 1000 Then
                        Dim msg As String

                        msg = "取込データが1000件以上あります。取込処理に時間がかかりますがこのまま続行しますか？"
                        If MessageBox.Show(msg, "確認", MessageBoxButtons.OKCancel, MessageBoxIcon.Question) <> DialogResult.OK Then
                            m_message = "取込処理を中止しました。"
                            CancelFlg = True
                            Return False
                        End If

                    End If

                    ' The Excel records go through the same SplitDataUpdata step as delimited
                    ' text, with a commit on success.
                    If SplitDataUpdata() Then
                        'データの更新をコミット
                        m_DataAccess.Commit()
                    Else
                        Return False
                    End If

                Case "3"  '固定長パターン
                    Dim buff As String = Nothing
                    Using stream As New StreamReader(m_argPath, enc)
                        Try
                            'ファイル存在チェック
                            If stream.Peek() > -1 Then

                                'データ取込ファイルに対し読込み処理を行う
                            Else
                                Return False
                            End If

                            '「カラムヘッダーの有り」を選択した場合は指定された行数分のデータを読み飛ばす
                            If Not m_argHeader_Umu = "0" Then
                                For iloop As Integer = 0 To m_argColheader_Line_Cnt - 1
                                    ' Header lines are kept in originalDataString as read, for the
                                    ' unmatched-item text output.
                                    originalDataString.Add(stream.ReadLine)
                                Next
                            End If

                            'アレイリストに読み込むテキストを追加
                            While stream.Peek() > -1
                                ' The raw line goes into originalDataString first; the character
                                ' replacement is applied only to the copy stored in DataArrayList,
                                ' so the original text can still be written out unchanged.
                                Dim dataRow As String = stream.ReadLine()
                                originalDataString.Add(dataRow)
                                dataRow = Core.strVistaMojiOkikaeru(dataRow)
                                ' Fixed-length records are stored as whole strings, not split;
                                ' FixDataUpdata works on these full lines.
                                DataArrayList.Add(dataRow)
                            End While

                        Catch ex As Exception
                            Call WriteErrLog.WriteErrLog(ex)
                            Throw ex
                        Finally
                            ' Closing the reader here happens before the Using block disposes it.
                            stream.Close()
                        End Try
                    End Using

                    'データ読込数が０の場合はファイルが空と判断する
                    If DataArrayList.Count = 0 Then
                        m_message = MessageManger.GetMessage("E0742019210", New String() {"データ取込ファイル"})
                        Return False
                    End If

                    'データ数が１０００件より多い場合は処理を中止するメッセージを表示する
                    If DataArrayList.Count >= 1000 Then
                        Dim msg As String

                        msg = "取込データが1000件以上あります。取込処理に時間がかかりますがこのまま続行しますか？"
                        If MessageBox.Show(msg, "確認", MessageBoxButtons.OKCancel, MessageBoxIcon.Question) <> DialogResult.OK Then
                            m_message = "取込処理を中止しました。"
                            CancelFlg = True
                            Return False
                        End If

                    End If

                    ' As in forms 1 and 2, a False result here ends the function.
                    If FixDataUpdata() Then
                        'データの更新をコミット
                        m_DataAccess.Commit()
                    Else
                        Return False
                    End If
                Case Else
                    ' No message is set for an unknown data form.
                    Return False
            End Select

            ' The follow-up updates on keyTable run only for data patterns 1 and 2, and only after
            ' the records are committed.
            If m_argData_Ptn = "1" OrElse m_argData_Ptn = "2" Then
                HukusukoDataCopy(keyTable)

                '雛形に存在する品名マスタの、メーカーコードの更新処理(SQL/OUTER JOIN)
                UpdateImportableDataResult(keyTable)

                Dim ReservFlg As String = SystemContext.MemberDic.ReservLnkageUtlPbyFlg
                Dim fixedFlg As String = SystemContext.MemberDic.FixLnkageUtlPbyFlg

                m_ShohinNMCheckFlg = False
                ' When either linkage flag is "1", the inner-join update runs; otherwise
                ' m_ShohinNMCheckFlg is set and the product-name update runs, so exactly one of
                ' the two is chosen.
                If ReservFlg.Equals("1") Or fixedFlg.Equals("1") Then

                    '雛形に存在する品名マスタの、メーカーコードの更新処理(SQL/INNER JOIN)
                    UpdateImportableDataResult_ittai(keyTable)

                Else
                    m_ShohinNMCheckFlg = True
                End If
                If m_ShohinNMCheckFlg Then
                    UpdateImportableDataResult_shohin_nm(keyTable)

                End If

                UpdateSyuyakuInformation()
            End If

            ' The flag is cleared again so its value does not carry into later steps.
            m_ShohinNMCheckFlg = False

            '集約番号（全件）
            Dim Normal_Values = From row In keyTable.AsEnumerable()
                                Let syuyakuNo = CInt(Core.ReplaceNullValueAsLong(row("tmp_syuyaku_no"), 0))
                                Where syuyakuNo > 0
                                Order By syuyakuNo
                                Select syuyakuNo

            '集約番号（警告のみ）
            Dim Warning_Values = From row In keyTable.AsEnumerable()
                                 Let warningFlg = Convert.ToBoolean(row("has_warning"))
                                 Let errorFlg = Convert.ToBoolean(row("has_error"))
                                 Let syuyakuNo = CInt(Core.ReplaceNullValueAsLong(row("tmp_syuyaku_no"), 0))
                                 Where warningFlg AndAlso Not errorFlg
                                 Select syuyakuNo

            'エラー行
            Dim Error_Items = From row In keyTable.AsEnumerable()
                              Let errorFlg = Convert.ToBoolean(row("has_error"))
                              Where errorFlg
                              Select row

            '集約番号（エラー）
            Dim Error_Values = From row In Error_Items
                               Let syuyakuNo = CInt(Core.ReplaceNullValueAsLong(row("tmp_syuyaku_no"), 0))
                               Order By syuyakuNo
                               Select syuyakuNo

            ' The queries above run lazily here, so they see keyTable after all updates.
            ' has_warning and has_error must not be DBNull, or Convert.ToBoolean throws. A
            ' group with any error row is left out. For example, groups {1,2,3} with an error
            ' in 2 give a count of 2.
            Dim Normal_Nos = Normal_Values.Except(Error_Values).Distinct()

            m_Normal_Cnt = Normal_Nos.Count()

            ' Warning rows that have no error are counted by distinct tmp_syuyaku_no, including 0.
            ' The same group can count as both normal and warning.
            m_Warning_Cnt = Warning_Values.Distinct().Count()

            '雛形に含まれない項目がある場合、対象の項目を出力
            If exceptionItems.Keys.Count > 0 Then
                For Each key As String In exceptionItems.Keys
                    Select Case m_argData_Form
                        Case "1", "3"
                            OutputNoImportDataToTextFile(key, originalDataString, exceptionItems.Item(key))
                        Case "2"
                            OutputNoImportDataToExcelFile(key, DataArrayList, exceptionItems.Item(key))
                    End Select
                Next
            End If

            ' True is returned only after reading, storing, the follow-up updates, the counts and
            ' any unmatched-item output have all finished.
            Return True

        Catch ex As Exception
            ' Any exception from the steps above is shown in a message box and turned into a False
            ' result; the Finally block still runs after it.
            MsgBox(ex.Message.ToString(), MsgBoxStyle.Critical, "警告")
            Return False
        Finally
            ' The temp file is removed only when a format conversion ran, its path is set and the
            ' file still exists.
            If Not formatsbt.Equals(String.Empty) AndAlso Not m_argPatTempPath.Equals(String.Empty) AndAlso File.Exists(m_argPatTempPath) Then
                Core.DeleteFile(m_argPatTempPath)
            End If
            ' The libraries are finished here on every exit from the Try block, including a
            ' success, a False return and an exception.
            Me.ShrJIS_FinZip()                                          'Zip変換の終了
            Me.ShrJIS_FinJis()                                          'JIS変換の終了
            Me.ShrJIS_EndZip()
            If Not keyTable Is Nothing Then
                ' These updates and the commit run whenever keyTable is set, on success, on a
                ' False return and after an exception alike, also when one of them fails.
                Try
                    UpdateWarningData()
                Finally
                    Try
                        UpdateCautionData()
                    Finally
                        ' Error rows are deleted before the last commit, so this deletion and the
                        ' warning and caution updates are committed together.
                        DeleteErrorData()
                        m_DataAccess.Commit()
                    End Try
                End Try
            End If
        End Try

    End Function
#End Region
End Class
