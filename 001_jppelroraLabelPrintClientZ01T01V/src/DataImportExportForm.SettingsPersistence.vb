' Persists and restores two kinds of state for the import/export form as XML files under the
' application's startup folder. SaveFormStatus and LoadFormStatus round-trip two things through
' collapseBox.xml: the confirmation group's collapsed state and the confirmation selections. Both
' do nothing unless importWithConfirm and saveConfirmSelectValue are both True. SaveFormInfo,
' LoadFormInfo, GetDefFilterNM and GetBefFilePath share Configuration\FilterForm.xml, a table of
' filter name and file path rows keyed by member, PC, group, user, io_kbn and data_ptn, where flg
' "1" marks the filter most recently saved for that key. ProcessWithWaitingForm picks import or
' export from m_InOutType.
Imports System.Xml
Imports VB = Microsoft.VisualBasic
Imports System.IO
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Utility
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Configuration
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Forms
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Utility.Import

Partial Public Class DataImportExportForm
    Inherits Z01I01V01.Forms.BaseSubForm

    ''' <summary>
    ''' Writes a single-row table to collapseBox.xml. collapseBoxStatus is "1" when
    ''' cGrpConfirm.collapseBox.IsPlus is True and "0" otherwise, and the confirmation selections
    ''' from m_KakuninData follow it. The column names must match the ones LoadFormStatus reads, so
    ''' renaming one on either side silently drops that value, or makes the load throw. Any
    ''' exception is rethrown to the caller.
    ''' </summary>
    Private Sub SaveFormStatus()

        Dim ds As New DataSet
        Dim dt As New DataTable
        Dim dr As DataRow = Nothing
        Dim newFileStream As System.IO.FileStream = Nothing
        Dim streamWriter As System.IO.StreamWriter = Nothing

        ' The leading backslash is needed because the name is appended straight onto StartupPath,
        ' which has no trailing separator.
        Const FILE_NAME As String = "\collapseBox.xml"

        Dim argFileNm As String
        Dim argPath As String

        argPath = System.Windows.Forms.Application.StartupPath
        argFileNm = argPath & FILE_NAME

        Try

            '確認画面無の場合、または選択値を保存しない場合はcollapseBox.xmlは作成しない
            If Me.importWithConfirm = False OrElse Me.saveConfirmSelectValue = False Then Exit Sub

            '既にcollapseBox.xmlがある場合は削除する
            If System.IO.File.Exists(argFileNm) = True Then
                ' The old file is removed before the new content is built, so if anything below
                ' throws, no file remains and LoadFormStatus then exits without restoring
                ' anything.
                System.IO.File.Delete(argFileNm)
            End If

            'collapseBox.xmlがない場合は新規作成
            ''項目の論理名称（フィールド名）を行う
            dt.Columns.Add("collapseBoxStatus")

            dt.Columns.Add("pHaso_sel")
            dt.Columns.Add("pHaso_date")
            dt.Columns.Add("pShukka_sel")
            dt.Columns.Add("pShukka_date")
            dt.Columns.Add("pTochaku_sel")
            dt.Columns.Add("pTochaku_date")
            dt.Columns.Add("pYubinKbn_sel")
            dt.Columns.Add("pYubinKbn_cd")
            dt.Columns.Add("pHoreiKbn_sel")
            dt.Columns.Add("pHoreiKbn_cd")
            dt.Columns.Add("pMotochakuKbn_sel")
            dt.Columns.Add("pMotochakuKbn_cd")
            dt.Columns.Add("pDaibikiKbn_sel")
            dt.Columns.Add("pDaibikiKbn_cd")
            dt.Columns.Add("pKakitomeKbn_sel")
            dt.Columns.Add("pKakitomeKbn_cd")
            dt.Columns.Add("pHaiso_sel")
            dt.Columns.Add("pHaiso_cd")
            dt.Columns.Add("pHaiso_nm")
            dt.Columns.Add("pSakiMember_sel")
            dt.Columns.Add("pSakiMember_cd")
            dt.Columns.Add("pSakiMember_nm")

            dr = dt.NewRow

            If Me.cGrpConfirm.collapseBox.IsPlus = True Then
                dr("collapseBoxStatus") = "1"
            Else
                dr("collapseBoxStatus") = "0"
            End If

            ' GetFormSelectedValue runs before the row is filled; the values written are whatever
            ' m_KakuninData holds after that call.
            GetFormSelectedValue()

            dr.Item("pHaso_sel") = m_KakuninData.pHaso_sel
            dr.Item("pHaso_date") = m_KakuninData.pHaso_date
            dr.Item("pShukka_sel") = m_KakuninData.ShipmentSelection
            dr.Item("pShukka_date") = m_KakuninData.pShukka_date
            dr.Item("pTochaku_sel") = m_KakuninData.pTochaku_sel
            dr.Item("pTochaku_date") = m_KakuninData.pTochaku_date
            dr.Item("pYubinKbn_sel") = m_KakuninData.pYubinKbn_sel
            dr.Item("pYubinKbn_cd") = m_KakuninData.pYubinKbn_cd
            dr.Item("pHoreiKbn_sel") = m_KakuninData.pHoreiKbn_sel
            dr.Item("pHoreiKbn_cd") = m_KakuninData.pHoreiKbn_cd
            dr.Item("pMotochakuKbn_sel") = m_KakuninData.pMotochakuKbn_sel
            dr.Item("pMotochakuKbn_cd") = m_KakuninData.pMotochakuKbn_cd
            dr.Item("pDaibikiKbn_sel") = m_KakuninData.pDaibikiKbn_sel
            dr.Item("pDaibikiKbn_cd") = m_KakuninData.pDaibikiKbn_cd
            dr.Item("pKakitomeKbn_sel") = m_KakuninData.pKakitomeKbn_sel
            dr.Item("pKakitomeKbn_cd") = m_KakuninData.pKakitomeKbn_cd

            dr.Item("pHaiso_sel") = m_KakuninData.pHaiso_sel
            dr.Item("pHaiso_cd") = m_KakuninData.pHaiso_cd
            dr.Item("pHaiso_nm") = m_KakuninData.pHaiso_nm
            dr.Item("pSakiMember_sel") = m_KakuninData.pSakiMember_sel
            dr.Item("pSakiMember_cd") = m_KakuninData.pSakiMember_cd
            dr.Item("pSakiMember_nm") = m_KakuninData.pSakiMember_nm

            dt.Rows.Add(dr)
            ds.Tables.Add(dt)

            '新規ファイルストリームを開く
            newFileStream = New FileStream(argFileNm, FileMode.Create)
            ' Encoding.Unicode writes UTF-16 with a byte order mark, which ReadXml in
            ' LoadFormStatus detects when reading the file back.
            streamWriter = New System.IO.StreamWriter(newFileStream, System.Text.Encoding.Unicode)

            ' GetXml writes data only, with no schema, so on reload every column is inferred as a
            ' string; that is why LoadFormStatus converts values through the Core helpers.
            streamWriter.Write(ds.GetXml)

            streamWriter.Flush()
            streamWriter.Close()
            newFileStream.Close()

        Catch ex As Exception
            Throw ex '例外が発生した時の処理
        End Try

    End Sub

    ''' <summary>
    ''' Reads collapseBox.xml back, applies the stored collapse state to cGrpConfirm, rebuilds a
    ''' KakuniDefData from the row and hands it to SetSelectedValueToForm. Status "1" (saved when
    ''' IsPlus was True) calls Minimize; any other value calls Maxmize. A missing file exits before
    ''' the form is touched. A file with no table makes ds.Tables(0) throw, and that exception is
    ''' rethrown.
    ''' </summary>
    Private Sub LoadFormStatus()

        Dim argPath As String = System.Windows.Forms.Application.StartupPath
        Const FILE_NAME As String = "\collapseBox.xml"

        Dim argFileNm As String = argPath & FILE_NAME
        Dim ds As New DataSet
        Dim dt As DataTable = Nothing
        Dim dr As DataRow

        Dim myKakuninData As KakuniDefData
        myKakuninData = New KakuniDefData

        Try

            '確認画面無の場合、または選択値を保存しない場合はcollapseBox.xmlは無視
            If Me.importWithConfirm = False OrElse Me.saveConfirmSelectValue = False Then Exit Sub

            If System.IO.File.Exists(argFileNm) = True Then
                ds.ReadXml(argFileNm)
            Else
                Exit Sub
            End If
            dt = ds.Tables(0)

            ' Every row overwrites the same myKakuninData, so with several rows the last one wins;
            ' with no rows SetSelectedValueToForm receives the freshly constructed KakuniDefData.
            For Each dr In dt.Rows
                If dr("collapseBoxStatus").ToString = "1" Then
                    Me.cGrpConfirm.Minimize()
                Else
                    Me.cGrpConfirm.Maxmize()
                End If

                If Me.importWithConfirm = True Then

                    ' The second argument of each Core call is the fallback for a null value: 0
                    ' for the _sel fields and an empty string for dates, codes and names. A column
                    ' absent from the file makes dr.Item throw, so the whole load fails.
                    myKakuninData.pHaso_sel = Core.ReplaceNullValueAsLong(dr.Item("pHaso_sel"), 0)
                    myKakuninData.pHaso_date = Core.ReplaceNullValueAsString(dr.Item("pHaso_date"), String.Empty)
                    myKakuninData.ShipmentSelection = Core.ReplaceNullValueAsLong(dr.Item("pShukka_sel"), 0)
                    myKakuninData.pShukka_date = Core.ReplaceNullValueAsString(dr.Item("pShukka_date"), String.Empty)
                    myKakuninData.pTochaku_sel = Core.ReplaceNullValueAsLong(dr.Item("pTochaku_sel"), 0)
                    myKakuninData.pTochaku_date = Core.ReplaceNullValueAsString(dr.Item("pTochaku_date"), String.Empty)
                    myKakuninData.pYubinKbn_sel = Core.ReplaceNullValueAsLong(dr.Item("pYubinKbn_sel"), 0)
                    myKakuninData.pYubinKbn_cd = Core.ReplaceNullValueAsString(dr.Item("pYubinKbn_cd"), String.Empty)
                    myKakuninData.pHoreiKbn_sel = Core.ReplaceNullValueAsLong(dr.Item("pHoreiKbn_sel"), 0)
                    myKakuninData.pHoreiKbn_cd = Core.ReplaceNullValueAsString(dr.Item("pHoreiKbn_cd"), String.Empty)
                    myKakuninData.pMotochakuKbn_sel = Core.ReplaceNullValueAsLong(dr.Item("pMotochakuKbn_sel"), 0)
                    myKakuninData.pMotochakuKbn_cd = Core.ReplaceNullValueAsString(dr.Item("pMotochakuKbn_cd"), String.Empty)
                    myKakuninData.pDaibikiKbn_sel = Core.ReplaceNullValueAsLong(dr.Item("pDaibikiKbn_sel"), 0)
                    myKakuninData.pDaibikiKbn_cd = Core.ReplaceNullValueAsString(dr.Item("pDaibikiKbn_cd"), String.Empty)
                    myKakuninData.pKakitomeKbn_sel = Core.ReplaceNullValueAsLong(dr.Item("pKakitomeKbn_sel"), 0)
                    myKakuninData.pKakitomeKbn_cd = Core.ReplaceNullValueAsString(dr.Item("pKakitomeKbn_cd"), String.Empty)

                    myKakuninData.pHaiso_sel = Core.ReplaceNullValueAsLong(dr.Item("pHaiso_sel"), 0)
                    myKakuninData.pHaiso_cd = Core.ReplaceNullValueAsString(dr.Item("pHaiso_cd"), String.Empty)
                    myKakuninData.pHaiso_nm = Core.ReplaceNullValueAsString(dr.Item("pHaiso_nm"), String.Empty)

                    myKakuninData.pSakiMember_sel = Core.ReplaceNullValueAsLong(dr.Item("pSakiMember_sel"), 0)
                    ' Unlike every other code field, pSakiMember_cd falls back to ",," rather than
                    ' an empty string.
                    myKakuninData.pSakiMember_cd = Core.ReplaceNullValueAsString(dr.Item("pSakiMember_cd"), ",,")
                    myKakuninData.pSakiMember_nm = Core.ReplaceNullValueAsString(dr.Item("pSakiMember_nm"), String.Empty)
                End If
            Next

            SetSelectedValueToForm(myKakuninData)

        Catch ex As Exception
            Throw ex '例外が発生した時の処理
        End Try

    End Sub

    ''' <summary>メイン処理（WaitingFormにより別スレッドで実行される処理）</summary>
    ''' <remarks></remarks>
    Public Function ProcessWithWaitingForm(argWaitingForm As waitingForm) As Boolean

        ' The result is preset to True and never set to False here. The caller therefore sees True
        ' whenever no exception escapes, including when m_InOutType is neither "1" nor "2" and
        ' nothing runs.
        ProcessWithWaitingForm = True

        Try
            Select Case m_InOutType
                Case "1"    '取込
                    Call ImportFile()
                Case "2"    '出力
                    Call ExportFile()
            End Select

        Catch ex As Exception
            Throw ex '例外が発生した時の処理
        End Try

    End Function

    ''' <summary>データ出力項目、出力対象ファイルの設定内容を保存する</summary>
    ''' <remarks> </remarks>
    Private Sub SaveFormInfo()
        ' The key is the trimmed SystemContext IDs plus m_InOutType and m_DataType. Among rows
        ' with that key, the one whose data_nm equals m_Filter gets m_Path and flg "1"; the others
        ' get flg "0". Afterwards GetDefFilterNM for the same key returns m_Filter.
        Dim dt As System.Data.DataTable
        Dim ds As System.Data.DataSet
        Dim Dir As String
        Dim FileNm As String
        Dim newFileStream As System.IO.FileStream = Nothing
        Dim streamWriter As System.IO.StreamWriter = Nothing

        Dir = System.Windows.Forms.Application.StartupPath & "\Configuration"
        ' When the Configuration folder is absent, nothing is saved and no folder is created.
        If System.IO.Directory.Exists(Dir) = False Then
            Exit Sub
        End If
        FileNm = Dir & "\" & "FilterForm.xml"

        ' LoadFormInfo always returns at least one table, so Tables(0) exists. dt belongs to ds,
        ' so edits made to it appear in ds.GetXml below.
        ds = LoadFormInfo()
        dt = ds.Tables(0)

        ' Any exception inside this block is discarded, so the caller is never told that the save
        ' failed.
        Try
            Dim FormExist As Boolean = True
            Dim z As Integer
            For z = 0 To dt.Rows.Count - 1
                If dt.Rows(z).Item("com_member_id") = SystemContext.ComMemberID.Trim AndAlso
                    dt.Rows(z).Item("com_pc_id") = SystemContext.ComPcID.Trim AndAlso
                    dt.Rows(z).Item("login_group_id") = SystemContext.LoginGroupID.Trim AndAlso
                    dt.Rows(z).Item("login_user_id") = SystemContext.LoginUserID.Trim AndAlso
                    dt.Rows(z).Item("io_kbn") = Me.m_InOutType AndAlso
                    dt.Rows(z).Item("data_ptn") = Me.m_DataType Then

                    ' Example: rows A (flg "1") and B (flg "0") share this key and m_Filter is
                    ' "B". B takes m_Path and flg "1", and A becomes "0".
                    If dt.Rows(z).Item("data_nm") = Me.m_Filter Then
                        dt.Rows(z).Item("file_path") = Me.m_Path
                        ' "flg" reaches the column LoadFormInfo creates as "Flg" because DataTable
                        ' column lookup by name falls back to a case-insensitive match.
                        dt.Rows(z).Item("flg") = "1"

                        FormExist = False
                    Else
                        dt.Rows(z).Item("flg") = "0"
                    End If
                End If
            Next

            ' FormExist stays True only when no row with this key had data_nm equal to m_Filter. A
            ' new row is then appended, already marked flg "1", so it becomes the default for the
            ' key.
            If FormExist = True Then
                Dim indexDT As DataRow

                indexDT = dt.NewRow

                indexDT.Item("com_member_id") = SystemContext.ComMemberID.Trim
                indexDT.Item("com_pc_id") = SystemContext.ComPcID.Trim
                indexDT.Item("login_group_id") = SystemContext.LoginGroupID.Trim
                indexDT.Item("login_user_id") = SystemContext.LoginUserID.Trim
                indexDT.Item("io_kbn") = Me.m_InOutType
                indexDT.Item("data_ptn") = Me.m_DataType

                indexDT.Item("data_nm") = Me.m_Filter
                indexDT.Item("file_path") = Me.m_Path

                indexDT.Item("flg") = "1"

                dt.Rows.Add(indexDT)
            End If

            '新規ファイルストリームを開く
            newFileStream = New FileStream(FileNm & ".tmp", FileMode.Create)
            streamWriter = New System.IO.StreamWriter(newFileStream, System.Text.Encoding.Unicode)

            streamWriter.Write(ds.GetXml)

            streamWriter.Flush()
            streamWriter.Close()
            newFileStream.Close()

            ' The content is written to a temporary file first. The old file is replaced only
            ' once the new one is complete, so an error above leaves the old file in place.
            If File.Exists(FileNm) Then   '既に存在していたら削除
                File.Delete(FileNm)
            End If
            File.Move(FileNm & ".tmp", FileNm)
            Exit Sub

        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' データ出力項目、出力対象ファイルの設定内容を読み込む
    ''' </summary>
    ''' <returns>データセット</returns>
    ''' <remarks></remarks>
    Private Function LoadFormInfo() As System.Data.DataSet
        ' Builds an empty table with the FilterForm.xml column set to use as a fallback. When the
        ' file is read, its own tables and inferred columns are used instead. When no table was
        ' loaded, because the file is missing or the read failed (the error is discarded), the
        ' Finally adds the empty table, so callers can always use Tables(0).
        Dim Dir As String
        Dim FileNm As String
        Dim ds As New System.Data.DataSet
        Dim dt As New System.Data.DataTable

        Dir = System.Windows.Forms.Application.StartupPath & "\Configuration"

        FileNm = Dir & "\" & "FilterForm.xml"

        dt.Columns.Add("com_member_id")
        dt.Columns.Add("com_pc_id")
        dt.Columns.Add("login_group_id")
        dt.Columns.Add("login_user_id")
        dt.Columns.Add("io_kbn")
        dt.Columns.Add("data_ptn")

        dt.Columns.Add("data_nm")
        dt.Columns.Add("file_path")

        dt.Columns.Add("Flg")

        Try
            If File.Exists(FileNm) Then '存在する場合
                ds.ReadXml(FileNm)
            End If

        Catch ex As Exception

        Finally
            If ds.Tables.Count = 0 Then
                ds.Tables.Add(dt)
            End If
        End Try

        Return ds
    End Function

    ''' <summary>
    ''' Returns through DataNM the data_nm of the row for the current context, io_kbn and data_ptn
    ''' that carries flg "1", with null read as "". Returns False when the table is empty or the
    ''' scan throws. Returns True when a row is found, and also True with DataNM "" when rows exist
    ''' but none matches.
    ''' </summary>
    Private Function GetDefFilterNM(ByRef DataNM As String) As Boolean
        DataNM = ""

        Dim ds As System.Data.DataSet = LoadFormInfo()
        Dim dt As System.Data.DataTable = ds.Tables(0)
        If dt Is Nothing Then
            Return False
        Else
            If dt.Rows.Count = 0 Then
                Return False
            Else
                Dim z As Integer
                Try

                    ' Rows are scanned in file order, and the first match ends the search.
                    For z = 0 To dt.Rows.Count - 1
                        If dt.Rows(z).Item("com_member_id") = SystemContext.ComMemberID.Trim AndAlso
                            dt.Rows(z).Item("com_pc_id") = SystemContext.ComPcID.Trim AndAlso
                            dt.Rows(z).Item("login_group_id") = SystemContext.LoginGroupID.Trim AndAlso
                            dt.Rows(z).Item("login_user_id") = SystemContext.LoginUserID.Trim AndAlso
                            dt.Rows(z).Item("io_kbn") = Me.m_InOutType AndAlso
                            dt.Rows(z).Item("data_ptn") = Me.m_DataType AndAlso
                            dt.Rows(z).Item("flg") = "1" Then

                            DataNM = Core.ReplaceNullValueAsString(dt.Rows(z).Item("data_nm"), "")

                            Return True
                        End If
                    Next

                Catch ex As Exception
                    Return False
                End Try
            End If
        End If
        Return True
    End Function

    ''' <summary>
    ''' Filterに対するファイルパス取得
    ''' </summary>
    ''' <param name="argDataNM"></param>
    ''' <param name="FilePath"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function GetBefFilePath(ByVal argDataNM As String, ByRef FilePath As String) As Boolean
        ' Uses the same key columns as SaveFormInfo plus data_nm = argDataNM, and ignores flg.
        ' Results follow GetDefFilterNM: False for an empty table or an exception during the scan,
        ' and True with FilePath "" when nothing matches.
        FilePath = ""

        Dim ds As System.Data.DataSet = LoadFormInfo()
        Dim dt As System.Data.DataTable = ds.Tables(0)
        If dt Is Nothing Then
            Return False
        Else
            If dt.Rows.Count = 0 Then
                Return False
            Else
                Dim z As Integer
                Try

                    For z = 0 To dt.Rows.Count - 1

                        If dt.Rows(z).Item("com_member_id") = SystemContext.ComMemberID.Trim AndAlso
                            dt.Rows(z).Item("com_pc_id") = SystemContext.ComPcID.Trim AndAlso
                            dt.Rows(z).Item("login_group_id") = SystemContext.LoginGroupID.Trim AndAlso
                            dt.Rows(z).Item("login_user_id") = SystemContext.LoginUserID.Trim AndAlso
                            dt.Rows(z).Item("io_kbn") = Me.m_InOutType AndAlso
                            dt.Rows(z).Item("data_ptn") = Me.m_DataType AndAlso
                            dt.Rows(z).Item("data_nm") = argDataNM Then

                            ' A null file_path is returned as an empty string; the first matching
                            ' row wins.
                            FilePath = Core.ReplaceNullValueAsString(dt.Rows(z).Item("file_path"), "")

                            Return True
                        End If

                    Next

                Catch ex As Exception
                    Return False
                End Try
            End If
        End If
        Return True
    End Function

    ''' <summary>
    ''' Read-only view of _piImportCnt; nothing in this file assigns it.
    ''' </summary>
    Public ReadOnly Property piImportCnt() As Integer
        Get
            Return _piImportCnt
        End Get
    End Property

End Class
