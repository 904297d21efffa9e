' Runs the inquiry form's search and colours the grid rows to match the results. The clear and
' search buttons drive this. Search first lines trash-bin mode up with the grid's alternate back
' colour and its edit and print state. It then fetches rows with the conditions from SetCondition
' and binds them to frgGrid. Finally it styles every data row through the SetGridRowColor
' overloads. All of these share the form's fields gomiFlg, PrintSelected and _OriginalData, and
' pause grid redraw while styling.
Imports C1.Win.C1FlexGrid
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Utility
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Controls
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Configuration

Partial Public Class CustomerDataInquiryForm
    Inherits jp.pelrora.LabelPrintClient.Z01I01V01.Forms.BaseForm

#Region "定数・変数宣言"

#End Region

#Region "ボタンイベント"

    ''' <summary>
    ''' ｸﾘｱ
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    Private Sub btnClear_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnClear.Click
        ClearControlsValue(GroupKey.LIST)
    End Sub

    ''' <summary>
    ''' 検索
    ''' </summary>
    Private Sub btnSearch_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnSearch.Click
        ' Uses the default argShowMsg, so a search with no hits shows the information message.
        Search()
    End Sub

    ''' <summary>
    ''' argShowMsg only decides whether the empty-result message appears; every other step runs
    ''' either way.
    ''' </summary>
    Private Sub Search(Optional ByVal argShowMsg As Boolean = True)
        ' Trash-mode setup runs only while gomiFlg is set, and the flag is cleared at the end of
        ' this block.
        If gomiFlg Then
            ' 前回、ゴミ箱検索でなかった場合、 Or 今回、ゴミ箱検索でない場合
            If (chkGomi.Checked = True _
                        And frgGrid.Styles.Alternate.BackColor = System.Drawing.Color.FromName(SystemContext.SysInfo.NormalColor)) _
                        Or (chkGomi.Checked = False _
                        And frgGrid.Styles.Alternate.BackColor <> System.Drawing.Color.FromName(SystemContext.SysInfo.NormalColor)) Then
                ' ボタン制御内でも条件判定されているが、仕様として先にボタン制御を行う。
                ChangeGomiButton(chkGomi.Checked)

                ' gomiSerchFlg is updated only when the checkbox and the grid colour disagree,
                ' i.e. when the mode actually switches.
                gomiSerchFlg = chkGomi.Checked
            End If
            If chkGomi.Checked = True Then
                ' In trash mode the grid turns read-only and the waybill print control is
                ' disabled.
                frgGrid.Styles.Alternate.BackColor = System.Drawing.Color.FromName(SystemContext.SysInfo.GomiColor)
                frgGrid.SetGridReadOnly()
                OkurijyoPrint.Enabled = False
                '20120709障害対応 ここから

                If m_startMode = 1 Then
                    SetButtonEnable("出荷先発行データ送信", False)
                End If
                '20120709障害対応 ここまで

            Else
                frgGrid.Styles.Alternate.BackColor = System.Drawing.Color.FromName(SystemContext.SysInfo.NormalColor)
                If SyukaSakiUser = True Then
                Else
                    ' For SyukaSakiUser the grid is not made editable again on leaving trash mode.
                    frgGrid.UnSetGridReadOnly()
                End If
                OkurijyoPrint.Enabled = True


                '20120709障害対応 ここから

                If m_startMode = 1 Then
                    SetButtonEnable("出荷先発行データ送信", OkurijyoPrint.cmdOkurijyo.Enabled)
                End If
                '20120709障害対応 ここまで
            End If
            ' Binding an empty table drops the previous mode's rows before the new query runs.
            frgGrid.DataSource = New System.Data.DataTable
            gomiFlg = False
        End If

        Dim dt As DataTable
        ''''' 出荷先用修正 KCSS20524 若干追加ここから
        If SyukaSakiUser = True Then

        End If
        ''''' 出荷先用修正 KCSS20524 追加ここまで

        dt = SetCondition()

        'グリッドの外観を設定する
        frgGrid.AutoGenerateColumns = False

        'SQL実行
        Dim result As DataTable
        ' result is used without a Nothing check, so the service call must return a table, even an
        ' empty one.
        result = service.GetT070DpcPlnTrxHerData(dt, m_startMode)
        '20120703 ステータス表示数変更 ここから
        lblRowCnt.Text = String.Format("表示件数：{0}", result.Rows.Count.ToString("#,##0"))
        '20120703 ステータス表示数変更 ここまで
        If result.Rows.Count = 0 Then

            '印刷用情報を取得できない場合
            If argShowMsg Then

                MessageBox.Show(MessageManger.GetMessage("I0742010202"), "情報", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Else
                ' メッセージなし
            End If

            ' An empty result is still bound and stored in _OriginalData, and the group list is
            ' refreshed. The method then exits before any row colouring.
            frgGrid.DataSource = result
            _OriginalData = result

            SetupOkurijyoGroupList()

            Exit Sub
        End If

        ' After a print, the grid keeps its current binding, but _OriginalData is still replaced.
        ' The flag is reset, so the next search rebinds.
        If PrintSelected Then
            '印刷のための処理後には表示のみ
            PrintSelected = False
        Else
            frgGrid.DataSource = result
        End If
        _OriginalData = result

        SetupOkurijyoGroupList()

        '削除区分取得（0=通常、1=削除済み(ゴミ箱)）
        '画面で何も条件を指定しない場合、配列[0]の値(通常・ゴミ箱)で表示データの色分けを行います。
        Dim delFlg As Boolean = False
        ' The first condition row's del_kbn picks the colouring mode. For example, "1" sets
        ' delFlg, which clears every row's style; "0" or empty styles each row by its own code.
        If dt.Rows.Count <> 0 Then
            If Not String.IsNullOrEmpty(dt.Rows(0)("del_kbn").ToString) Then
                If dt.Rows(0)("del_kbn").ToString.Equals("1") = True Then
                    '削除データ
                    delFlg = True
                End If
            End If
        End If

        'グリッドの全行の色を設定する
        SetGridRowColor(delFlg)

        'グリッドの全行の選択状態を解除する
        frgGrid.Select(-1, -1, -1, -1)

    End Sub

    ''' <summary>
    ''' 色分け（通常・ゴミ箱）
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub SetGridRowColor(ByVal OffMode As Boolean)

        Dim redraw As Boolean

        ' The current Redraw state is kept so a caller that had already paused drawing is not
        ' affected by this method's own pause.
        redraw = frgGrid.Redraw
        If redraw Then
            '画面の描画を抑止する
            frgGrid.Redraw = False
        End If

        Dim i As Integer
        ' Starts at 1, so row 0 is never styled.
        For i = 1 To frgGrid.Rows.Count - 1
            SetGridRowColor(i, OffMode)
        Next i

        frgGrid.Redraw = True

        ' 20120711 表示ロジック修正 ここから
        'UI制御（色）タイミングにより、再描画されないのではないかと判断　
        '乗じて再描画処理を実行
        If redraw Then
            '画面の描画を再開する
            frgGrid.Redraw = True
        End If
        ' 20120711 表示ロジック修正 ここまで

    End Sub

    ''' <summary>
    ''' Colours a single row with OffMode False, pausing redraw only if it was on.
    ''' </summary>
    Private Sub SetGridRowColor(ByVal row As Integer)
        Dim redraw As Boolean

        redraw = frgGrid.Redraw
        If redraw Then
            '画面の描画を抑止する
            frgGrid.Redraw = False
        End If

        'グリッドの行の色を設定する
        SetGridRowColor(row, False)

        If redraw Then
            '画面の描画を再開する
            frgGrid.Redraw = True
        End If
    End Sub

    ''' <summary>
    ''' グリッドの行の色を設定する
    ''' </summary>
    ''' <param name="row">設定する対象の行番号</param>
    ''' <param name="OffMode">色を解除する場合True</param>
    ''' <remarks></remarks>
    Private Sub SetGridRowColor(ByVal row As Integer, ByVal OffMode As Boolean)
        Dim cellRange As New CellRange
        Dim ConfigPath As String = "Configuration\Settings.XML"

        Dim redraw As Boolean

        '背景色設定（Configファイル）
        Dim errValue As String

        ' A missing colour setting gets a default written back to Settings.XML. Later rows then
        ' find it set and skip the save.
        If SystemContext.SysInfo.ImportWarnningColor Is Nothing Then
            SystemContext.SysInfo.ImportWarnningColor = Drawing.Color.Yellow.Name
            SystemContext.SaveSettings(SystemContext.SysInfo, ConfigPath)
        End If

        If SystemContext.SysInfo.ImportErrorColor Is Nothing Then
            SystemContext.SysInfo.ImportErrorColor = Drawing.Color.Tomato.Name
            SystemContext.SaveSettings(SystemContext.SysInfo, ConfigPath)
        End If

        '検証エラーカラー
        Dim warnningStyle As CellStyle = Nothing
        '検証エラーカラー
        If Not SystemContext.SysInfo.ImportWarnningColor.Equals(String.Empty) Then
            warnningStyle = frgGrid.Styles.Add("WarnningData")
            warnningStyle.BackColor = Drawing.Color.FromName(SystemContext.SysInfo.ImportWarnningColor)  '黄色
        End If

        Dim errorStyle As CellStyle = Nothing

        '検証エラーカラー
        If Not SystemContext.SysInfo.ImportErrorColor.Equals(String.Empty) Then
            errorStyle = frgGrid.Styles.Add("ErrorData")
            errorStyle.BackColor = Drawing.Color.FromName(SystemContext.SysInfo.ImportErrorColor) '赤色
        End If

        redraw = frgGrid.Redraw
        If redraw Then
            '画面の描画を抑止する
            frgGrid.Redraw = False
        End If

        ' A null input_hojo_kbn becomes an empty string and falls to Case Else.
        errValue = ReplaceNullValueAsString(frgGrid.Rows(row).Item("input_hojo_kbn"), String.Empty)
        '出荷先の場合は通常の判定を行わない
        If OffMode = True Or SyukaSakiUser = True Then
            '色を解除する
            cellRange = frgGrid.GetCellRange(row, 0, row, frgGrid.Cols.Count - 1)
            ' OffMode or a SyukaSakiUser overrides the per-row code, and the whole row is
            ' unstyled.
            cellRange.Style = Nothing

        Else
            '検証警告の行の色を設定する
            Select Case errValue
                ' For example, code "2" with ImportErrorColor "Tomato" gives columns 0 to
                ' Cols.Count-1 a Tomato background; code "1" uses the warning colour instead.
                Case "1"
                    cellRange = frgGrid.GetCellRange(row, 0, row, frgGrid.Cols.Count - 1)
                    cellRange.Style = warnningStyle
                Case "2"
                    cellRange = frgGrid.GetCellRange(row, 0, row, frgGrid.Cols.Count - 1)
                    cellRange.Style = errorStyle
                Case Else
                    '色を解除する
                    cellRange = frgGrid.GetCellRange(row, 0, row, frgGrid.Cols.Count - 1)
                    cellRange.Style = Nothing
            End Select
        End If

        If redraw Then
            '画面の描画を再開する
            frgGrid.Redraw = True
        End If

    End Sub

#End Region

End Class
