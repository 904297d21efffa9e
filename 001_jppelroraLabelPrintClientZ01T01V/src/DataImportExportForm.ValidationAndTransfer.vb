' Validates the import and export settings on the data import/export form, moves the
' confirm-import choices between the form controls and m_KakuninData, and starts file export or
' import. CheckItem checks the filter and path. While importWithConfirm is set, it also requires a
' value beside every selector left at 固定値 and refuses two specific codes with E0742019108.
' GetFormSelectedValue packs the selector choices and fixed values into m_KakuninData, and
' SetSelectedValueToForm writes them back. ImportFile hands that data to COM_FILE_CONVERT under a
' shared run flag and, in SQL mode, a lock per data type; the collapse handler resizes the form to
' fit the confirm group.
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Utility
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Controls
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Entity

Partial Public Class DataImportExportForm
    Inherits Z01I01V01.Forms.BaseSubForm

#Region "   スレッド間受け渡しデータ"

#End Region

#Region "   プロパティ"

#End Region


#Region "   汎用関数"

    ''' <summary>
    ''' 入力項目チェック
    ''' </summary>
    ''' <param name="argControl"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Protected Overrides Function CheckItem(ByVal argControl As Z01I01V01.Controls.IControlEx) As Boolean

        ' These checks pair a selector with the value beside it (固定値 needs its date or code), so
        ' they run from CheckGroup on 取込 only: on leaving the selector the value can't be set yet.
        If Not m_IsCheckGroup Then Return MyBase.CheckItem(argControl)

        'Nothingチェック
        Select Case argControl.Id
            ' The filter combo counts as unset only at SelectedIndex -1, so any listed entry
            ' passes.
            Case cmbFilter.Id
                If cmbFilter.SelectedIndex < 0 Then
                    'データが存在しない場合、メッセージを表示する
                    MessageBox.Show(MessageManger.GetMessage("E0742019001", "フィルタ"), "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Return False
                End If
            Case txtPath.Id
                ' Trim makes a path of only spaces fail the same way as an empty box.
                If txtPath.Text.Trim = String.Empty Then
                    'データが存在しない場合、メッセージを表示する
                    MessageBox.Show(MessageManger.GetMessage("E0742019001", "パス"), "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Return False
                End If

        End Select

        '確認取込時のチェック処理
        If importWithConfirm = True Then
            ' Each case fires only for the control now being checked and tests the text of its
            ' paired selector, so any choice other than 固定値 needs no value beside it.
            Select Case argControl.Id

                '出荷先ユーザチェック
                Case cmbSakiMember.Id
                    ' StartMode 1 also treats index 0 of cmbSakiMemberR as unselected
                    ' (SelectedIndex < 1), while StartMode 2 rejects only -1 and uses a different
                    ' label. For example, index 0 fails in mode 1 but passes in mode 2. Any other
                    ' StartMode skips this check.
                    If Me.StartMode = 1 Then '取込モードの時
                        If Me.cmbSakiMember.Text = "固定値" Then
                            If Me.cmbSakiMemberR.SelectedIndex < 1 Then
                                '「E0742019001	必須項目です。項目名を入力してください。」と表示する
                                MsgBox(MessageManger.GetMessage("E0742019001", "出荷先ユーザ"), MsgBoxStyle.Critical, "警告")
                                ' Focus goes to the value control rather than the selector, so the
                                ' user lands where the missing entry belongs; the same holds in
                                ' every case below.
                                Me.cmbSakiMemberR.SetFocus()
                                Return False
                            End If
                        End If
                    ElseIf Me.StartMode = 2 Then '外部IF取込モードの時
                        If Me.cmbSakiMember.Text = "固定値" Then
                            If Me.cmbSakiMemberR.SelectedIndex < 0 Then
                                '「E0742019001	必須項目です。項目名を入力してください。」と表示する
                                MsgBox(MessageManger.GetMessage("E0742019001", "依頼先"), MsgBoxStyle.Critical, "警告")
                                Me.cmbSakiMemberR.SetFocus()
                                Return False
                            End If
                        End If
                    End If

                    '発送日チェック
                Case cmbHasoBi.Id
                    ' The date checks only test for empty text; the content of a non-empty date
                    ' box is not examined here.
                    If Me.cmbHasoBi.Text = "固定値" Then
                        If String.IsNullOrEmpty(Me.txtHasoBi.Text) = True Then
                            '「E0742019001	必須項目です。項目名を入力してください。」と表示する
                            MsgBox(MessageManger.GetMessage("E0742019001", "発送日"), MsgBoxStyle.Critical, "警告")
                            Me.txtHasoBi.SetFocus()
                            Return False
                        End If
                    End If


                    '出荷期限日チェック
                Case ShipDeadlineDropDown.Id
                    If Me.ShipDeadlineDropDown.Text = "固定値" Then
                        If String.IsNullOrEmpty(Me.txtSyukaBi.Text) = True Then
                            '「E0742019001	必須項目です。項目名を入力してください。」と表示する
                            MsgBox(MessageManger.GetMessage("E0742019001", "出荷期限日"), MsgBoxStyle.Critical, "警告")
                            Me.txtSyukaBi.SetFocus()
                            Return False
                        End If
                    End If

                    '到着期限日チェック
                Case cmbTochakuBi.Id
                    If Me.cmbTochakuBi.Text = "固定値" Then
                        If String.IsNullOrEmpty(Me.txtTochakuBi.Text) = True Then
                            '「E0742019001	必須項目です。項目名を入力してください。」と表示する
                            MsgBox(MessageManger.GetMessage("E0742019001", "到着期限日"), MsgBoxStyle.Critical, "警告")
                            Me.txtTochakuBi.SetFocus()
                            Return False
                        End If
                    End If

                    '郵便種別チェック
                Case cmbYubinKbnR.Id
                    ' The case is keyed on the code combo cmbYubinKbnR, while the 固定値 test reads
                    ' its selector cmbYubinKbn; the 保冷, 元着, 書留 and 送り状 cases pair their controls
                    ' the same way.
                    If Me.cmbYubinKbn.Text = "固定値" Then
                        ' An empty selection is reported first; a listed code whose trimmed value
                        ' is "5" is then refused with E0742019108 even though the combo offers it.
                        If Me.cmbYubinKbnR.SelectedIndex < 0 Then
                            '「E0742019001	必須項目です。項目名を入力してください。」と表示する
                            MsgBox(MessageManger.GetMessage("E0742019001", "郵便種別"), MsgBoxStyle.Critical, "警告")
                            Me.cmbYubinKbnR.SetFocus()
                            Return False
                        ElseIf Me.cmbYubinKbnR.Value.ToString.Trim = "5" Then
                            'E0742019108	文字列中の特定の文字列を郵便種別が指定された場合はエラーとする
                            MsgBox(MessageManger.GetMessage("E0742019108", ""), MsgBoxStyle.Critical, "警告")
                            Me.cmbYubinKbnR.SetFocus()
                            Return False
                        End If
                    End If

                    '保冷種別
                Case cmbHoreiKbnR.Id
                    If Me.cmbHoreiKbn.Text = "固定値" Then
                        If Me.cmbHoreiKbnR.SelectedIndex < 0 Then
                            '「E0742019001	必須項目です。項目名を入力してください。」と表示する
                            MsgBox(MessageManger.GetMessage("E0742019001", "保冷種別"), MsgBoxStyle.Critical, "警告")
                            Me.cmbHoreiKbnR.SetFocus()
                            Return False
                        End If
                    End If

                    '元／着種別
                Case cmbMotochakuKbnR.Id
                    If Me.cmbMotochakuKbn.Text = "固定値" Then
                        If Me.cmbMotochakuKbnR.SelectedIndex < 0 Then
                            '「E0742019001	必須項目です。項目名を入力してください。」と表示する
                            MsgBox(MessageManger.GetMessage("E0742019001", "元／着種別"), MsgBoxStyle.Critical, "警告")
                            Me.cmbMotochakuKbnR.SetFocus()
                            Return False
                        End If
                    End If

                    '書留／セキュリティ
                Case cmbKakitomeR.Id
                    If Me.cmbKakitome.Text = "固定値" Then
                        If Me.cmbKakitomeR.SelectedIndex < 0 Then
                            '「E0742019001	必須項目です。項目名を入力してください。」と表示する
                            MsgBox(MessageManger.GetMessage("E0742019001", "書留／セキュリティ"), MsgBoxStyle.Critical, "警告")
                            Me.cmbKakitomeR.SetFocus()
                            Return False
                        End If
                    End If

                    '送り状種別
                Case cmbOkuriKbnR.Id
                    '選択時
                    If Me.cmbOkuriKbn.Text = "固定値" Then
                        '未設定の場合はエラー
                        If Me.cmbOkuriKbnR.SelectedIndex < 0 Then
                            MsgBox(MessageManger.GetMessage("E0742019001", "送り状種別"), MsgBoxStyle.Critical, "警告")
                            Me.cmbOkuriKbnR.SetFocus()
                            Return False
                        End If
                        Dim dr As DataRow = Nothing
                        ' Looks up the print-label settings row for the chosen 送り状 code. A row
                        ' whose pospacket_shitei_kbn is "1" is refused with the same E0742019108
                        ' message used for 郵便 code "5".
                        dr = Z01I01V01.Entity.T070PrtLblCnfMst.GetPrtLblCnfConvenienceList(Me.cmbOkuriKbnR.Value.ToString.Trim)
                        'ポスパケット指定区分の判定
                        If dr.Item("pospacket_shitei_kbn").ToString = "1" Then
                            'メッセージを表示する
                            MsgBox(MessageManger.GetMessage("E0742019108", ""), MsgBoxStyle.Critical, "警告")
                            Me.cmbOkuriKbnR.SetFocus()
                            Return False
                        End If

                    End If


            End Select
        End If


        ' Reached only when no check above returned False, so the base class check has the final
        ' word on every control.
        Return MyBase.CheckItem(argControl)

    End Function


    Private Function CheckOkuriKbn() As Boolean
        Dim result As Boolean = True


        Return result
    End Function

#End Region

#Region "メソッド"

    ''' <summary>
    ''' Starts an export of the current filter, path and data type, then saves the form's settings.
    ''' </summary>
    Private Sub ExportFile()

        Try
            ' The export is driven by constructing COM_FILE_OUT with the filter, path, data type,
            ' program id, status bar and StartMode; no method is called on it here.
            Dim fileexport As New COM_FILE_OUT(m_Filter, m_Path, m_DataType, m_ProgramId, m_status_Bar, StartMode)
            '画面情報保存
            SaveFormInfo()
        Catch ex As Exception
            ' SaveFormInfo runs only if construction returned normally; an exception skips the
            ' save and is rethrown to the caller.
            Throw ex
        End Try

    End Sub

    ''' <summary>
    ''' Imports the selected file with the confirm settings. It refuses to start while another run
    ''' holds the shared flag and, in SQL mode, while another operator holds the lock for this data
    ''' type.
    ''' </summary>
    Private Sub ImportFile()

        Dim wkT070XclCt As Z01I01V01.Entity.T070XclCtl = Nothing
        ' The lock key joins a fixed prefix with m_DataType, so imports of different data types
        ' lock separately while imports of the same type exclude each other.
        wkT070XclCt = New Z01I01V01.Entity.T070XclCtl("420107Z01T01V02" & m_DataType)  '振分区分毎にロックを制御

        ' ExecuteExists is a shared flag on SubKanshiMsgForm. It is set before the Try, so the
        ' Finally below clears it on every exit that got past this check.
        If Z01I01V01.SubKanshiMsgForm.ExecuteExists = True Then
            '多重起動時のメッセージ
            System.Windows.Forms.MessageBox.Show(MessageManger.GetMessage("E0742019093"), "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        Else
            Z01I01V01.SubKanshiMsgForm.ExecuteExists = True
        End If

        Try

            'ロックは排他制御の為SQLモードの時のみチェックする
            If Z01I01V01.Configuration.SystemContext.SysInfo.SQLType = 1 Then
                '制御テーブルをチェックする
                Dim nBusyuserNM As String = String.Empty
                Dim result As Z01I01V01.Entity.T070XclCtl.LockStatus
                '制御テーブル存在チェック
                result = wkT070XclCt.CheckLockFile(nBusyuserNM)
                ' BUSYESTATRUS means another operator holds the lock, and nBusyuserNM, filled by
                ' CheckLockFile, names them in the message. NOTFILESTATRUS creates the lock; any
                ' other status goes straight on to the import.
                If result = Z01I01V01.Entity.T070XclCtl.LockStatus.BUSYESTATRUS Then
                    '「他の操作者が使用中です。	オペレータが入力中です。」と表示する
                    System.Windows.Forms.MessageBox.Show(MessageManger.GetMessage("E0742019067", nBusyuserNM), "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    ' Exit Sub inside the Try still runs the Finally, which clears the run flag
                    ' and calls DeleteLockFile.
                    Exit Sub
                ElseIf result = Z01I01V01.Entity.T070XclCtl.LockStatus.NOTFILESTATRUS Then
                    '存在しない場合は制御テーブル作成
                    wkT070XclCt.CreateLockFile()
                End If
            End If

            '取込クラス定義
            _fileImport = New COM_FILE_CONVERT(m_Filter, m_Path, m_DataType, m_KakuninData, m_status_Bar, CInt(0), CInt(0), Me.StartMode)
            ' _fileImport receives m_KakuninData as last stored by GetFormSelectedValue, with both
            ' zero arguments passed as fixed values; form settings are saved only once
            ' construction succeeds.
            SaveFormInfo()

        Catch ex As Exception
            Throw ex
        Finally
            ' Runs on success, on error and on early exit alike, so the run flag does not stay set
            ' after an attempt that passed the flag check.
            Z01I01V01.SubKanshiMsgForm.ExecuteExists = False
            '生成したファイルを削除する
            wkT070XclCt.DeleteLockFile()
        End Try


    End Sub

    ''' <summary>
    ''' Chooses the file dialog filter string from the data format code.
    ''' </summary>
    Private Sub SetOpenFileFilter(ByVal dataForm As String)

        Dim DataType As String = dataForm.ToString

        ' Each string uses the OpenFileDialog form of description|pattern pairs, and "2" offers
        ' both Excel extensions in one entry joined by a semicolon. Any other code leaves
        ' m_file_filter unchanged.
        If DataType = "1" Then
            m_file_filter = "CSV形式(*.csv)|*.csv|テキストファイル(*.txt)|*.txt|All Files (*.*)|*.*"
        ElseIf DataType = "2" Then
            m_file_filter = "エクセル形式(*.xls,*.xlsx)|*.xls;*.xlsx"
        ElseIf DataType = "3" Then
            m_file_filter = "テキストファイル(*.txt)|*.txt|All Files (*.*)|*.*"
        End If

    End Sub


#End Region

#Region "イベント"
    ''' <summary>
    ''' 集約行サイズを変更
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub cGrpConfirm_CollapseBoxClickedEvent(ByVal sender As Object, ByVal e As System.EventArgs) Handles cGrpConfirm.CollapseBoxClickedEvent
        ' While the box shows plus, the box and CollapsePanel1 are taken out of the tab order, so
        ' Tab cannot stop on them; otherwise both are tab stops again.
        If Me.cGrpConfirm.collapseBox.IsPlus = True Then
            Me.cGrpConfirm.collapseBox.TabStop = False
            Me.CollapsePanel1.TabStop = False
        Else
            Me.cGrpConfirm.collapseBox.TabStop = True
            Me.CollapsePanel1.TabStop = True
        End If
        ' Height is the confirm group's top plus its height and margins, then the common panel's
        ' height and margins, caption and two sizing borders. Example: Y 10, group 200, margins 3
        ' and 3, panel 50, margins 3 and 3, caption 23, border 4 gives 10+203+3+53+3+23+8 = 303.
        Dim formHeight As Integer = 0
        formHeight = formHeight + Me.cGrpConfirm.Location.Y
        formHeight = formHeight + (Me.cGrpConfirm.Height + Me.cGrpConfirm.Margin.Top)
        Dim y = Me.cGrpConfirm.Margin
        formHeight = formHeight + y.Bottom
        formHeight = formHeight + (Me.pnlCommon.Height + Me.pnlCommon.Margin.Top)
        formHeight = formHeight + Me.pnlCommon.Margin.Bottom

        formHeight = formHeight + SystemInformation.CaptionHeight
        formHeight = formHeight + (SystemInformation.SizingBorderWidth * 2)
        ' Only the height changes; the width is kept.
        Me.Size = New Size(Me.Width, formHeight)

    End Sub
#End Region

    ''' <summary>
    ''' Copies the confirm-import controls into m_KakuninData, but only while importWithConfirm is
    ''' set; otherwise m_KakuninData is left as it was.
    ''' </summary>
    Private Sub GetFormSelectedValue()

        If Me.importWithConfirm = True Then
            Dim wkStr As String = String.Empty
            ' A selector with no SelectedValue falls back to DataConvertType.Setting as text. If
            ' parsing fails, TryParse leaves the _sel field at 0.
            wkStr = Core.ReplaceNullValueAsString(Me.cmbHasoBi.SelectedValue, CStr(COM_FILE_CONVERT.DataConvertType.Setting))
            Integer.TryParse(wkStr, Globalization.NumberStyles.AllowThousands, _
                            Globalization.CultureInfo.CurrentCulture, m_KakuninData.pHaso_sel)

            '発送日
            m_KakuninData.pHaso_date = Me.txtHasoBi.Text.Replace("/", String.Empty)

            '出荷期限日
            wkStr = Core.ReplaceNullValueAsString(Me.ShipDeadlineDropDown.SelectedValue, CStr(COM_FILE_CONVERT.DataConvertType.Setting))
            Integer.TryParse(wkStr, Globalization.NumberStyles.AllowThousands, _
                            Globalization.CultureInfo.CurrentCulture, m_KakuninData.ShipmentSelection)
            ' Slashes are stripped from the date boxes, so a yyyy/MM/dd entry is stored as eight
            ' digits, and an empty box stores an empty string.
            m_KakuninData.pShukka_date = Me.txtSyukaBi.Text.Replace("/", String.Empty)

            '到着期限日
            wkStr = Core.ReplaceNullValueAsString(Me.cmbTochakuBi.SelectedValue, CStr(COM_FILE_CONVERT.DataConvertType.Setting))
            Integer.TryParse(wkStr, Globalization.NumberStyles.AllowThousands, _
                            Globalization.CultureInfo.CurrentCulture, m_KakuninData.pTochaku_sel)
            m_KakuninData.pTochaku_date = Me.txtTochakuBi.Text.Replace("/", String.Empty)

            '郵便種別
            wkStr = Core.ReplaceNullValueAsString(Me.cmbYubinKbn.SelectedValue, CStr(COM_FILE_CONVERT.DataConvertType.Setting))
            Integer.TryParse(wkStr, Globalization.NumberStyles.AllowThousands, _
                            Globalization.CultureInfo.CurrentCulture, m_KakuninData.pYubinKbn_sel)
            ' Code combos fall back to an empty string when nothing is selected.
            m_KakuninData.pYubinKbn_cd = Core.ReplaceNullValueAsString(Me.cmbYubinKbnR.SelectedValue, String.Empty)

            '保冷種別
            wkStr = Core.ReplaceNullValueAsString(Me.cmbHoreiKbn.SelectedValue, CStr(COM_FILE_CONVERT.DataConvertType.Setting))
            Integer.TryParse(wkStr, Globalization.NumberStyles.AllowThousands, _
                            Globalization.CultureInfo.CurrentCulture, m_KakuninData.pHoreiKbn_sel)
            m_KakuninData.pHoreiKbn_cd = Core.ReplaceNullValueAsString(Me.cmbHoreiKbnR.SelectedValue, String.Empty)

            '元/着種別
            wkStr = Core.ReplaceNullValueAsString(Me.cmbMotochakuKbn.SelectedValue, CStr(COM_FILE_CONVERT.DataConvertType.Setting))
            Integer.TryParse(wkStr, Globalization.NumberStyles.AllowThousands, _
                            Globalization.CultureInfo.CurrentCulture, m_KakuninData.pMotochakuKbn_sel)
            m_KakuninData.pMotochakuKbn_cd = Core.ReplaceNullValueAsString(Me.cmbMotochakuKbnR.SelectedValue, String.Empty)

            '書留／セキュリティ
            wkStr = Core.ReplaceNullValueAsString(Me.cmbKakitome.SelectedValue, CStr(COM_FILE_CONVERT.DataConvertType.Setting))
            Integer.TryParse(wkStr, Globalization.NumberStyles.AllowThousands, _
                            Globalization.CultureInfo.CurrentCulture, m_KakuninData.pKakitomeKbn_sel)
            m_KakuninData.pKakitomeKbn_cd = Core.ReplaceNullValueAsString(Me.cmbKakitomeR.SelectedValue, String.Empty)

            '送り状種別
            wkStr = Core.ReplaceNullValueAsString(Me.cmbOkuriKbn.SelectedValue, CStr(COM_FILE_CONVERT.DataConvertType.Setting))
            Integer.TryParse(wkStr, Globalization.NumberStyles.AllowThousands, _
                            Globalization.CultureInfo.CurrentCulture, m_KakuninData.pHaiso_sel)
            m_KakuninData.pHaiso_cd = Core.ReplaceNullValueAsString(Me.cmbOkuriKbnR.SelectedValue, String.Empty)

            ' The 出荷先ユーザ fields are filled only when StartMode isn't 0. Their code falls back to
            ' ",," rather than to an empty string.
            If Me.StartMode <> 0 Then
                wkStr = Core.ReplaceNullValueAsString(Me.cmbSakiMember.SelectedValue, CStr(COM_FILE_CONVERT.DataConvertType.Setting))
                Integer.TryParse(wkStr, Globalization.NumberStyles.AllowThousands, _
                                Globalization.CultureInfo.CurrentCulture, m_KakuninData.pSakiMember_sel)
                m_KakuninData.pSakiMember_cd = Core.ReplaceNullValueAsString(Me.cmbSakiMemberR.SelectedValue, ",,")
            End If

        End If

    End Sub

    ''' <summary>
    ''' Writes a KakuniDefData back to the confirm controls, the reverse of GetFormSelectedValue,
    ''' and likewise only while importWithConfirm is set.
    ''' </summary>
    Private Sub SetSelectedValueToForm(ByVal argKakuninData As KakuniDefData)

        ' Each _sel integer, saved from a selector's SelectedValue, is applied here as
        ' SelectedIndex. The round trip therefore holds where a selector's values equal its item
        ' positions, while codes are restored through SelectedValue.
        If Me.importWithConfirm = True Then
            '発送日
            Me.cmbHasoBi.SelectedIndex = argKakuninData.pHaso_sel
            Me.txtHasoBi.Text = argKakuninData.pHaso_date
            '出荷期限日
            Me.ShipDeadlineDropDown.SelectedIndex = argKakuninData.ShipmentSelection
            Me.txtSyukaBi.Text = argKakuninData.pShukka_date
            '到着期限日
            Me.cmbTochakuBi.SelectedIndex = argKakuninData.pTochaku_sel
            Me.txtTochakuBi.Text = argKakuninData.pTochaku_date
            '郵便種別
            Me.cmbYubinKbn.SelectedIndex = argKakuninData.pYubinKbn_sel
            Me.cmbYubinKbnR.SelectedValue = argKakuninData.pYubinKbn_cd
            '保冷種別
            Me.cmbHoreiKbn.SelectedIndex = argKakuninData.pHoreiKbn_sel
            Me.cmbHoreiKbnR.SelectedValue = argKakuninData.pHoreiKbn_cd
            '元着種別
            Me.cmbMotochakuKbn.SelectedIndex = argKakuninData.pMotochakuKbn_sel
            Me.cmbMotochakuKbnR.SelectedValue = argKakuninData.pMotochakuKbn_cd
            '書留
            Me.cmbKakitome.SelectedIndex = argKakuninData.pKakitomeKbn_sel
            Me.cmbKakitomeR.SelectedValue = argKakuninData.pKakitomeKbn_cd
            '送り状種別
            Me.cmbOkuriKbn.SelectedIndex = argKakuninData.pHaiso_sel
            Me.cmbOkuriKbnR.SelectedValue = argKakuninData.pHaiso_cd
            '外部IF取込モードの場合
            If Me.StartMode <> 0 Then
                '出荷先ユーザー
                Me.cmbSakiMember.SelectedIndex = argKakuninData.pSakiMember_sel
                ' In mode 0 the 出荷先ユーザ controls are left untouched, matching GetFormSelectedValue,
                ' which fills those fields only when StartMode isn't 0.
                Me.cmbSakiMemberR.SelectedValue = argKakuninData.pSakiMember_cd
            End If
        End If

    End Sub

End Class
