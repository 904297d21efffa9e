Imports jp.pelrora.LabelPrintClient.Z01I01V01.Controls

Namespace Z01I01V01.Forms

    ''' <summary>
    ''' 送り状種別を選んで印刷を始めるパネル (一覧画面の上部、機能ボタンの下)
    ''' </summary>
    Public Class OkurijyoPrintPanel
        Inherits Panel

        Public ReadOnly cmbOkurijyo As New DropDown
        Public ReadOnly cmdOkurijyo As New Button

        Public Sub New()
            ' A height of 30 fits the 22-high drop-down and the 26-high button at their offsets.
            Height = 30
            cmbOkurijyo.DropDownStyle = ComboBoxStyle.DropDownList
            cmbOkurijyo.SetBounds(4, 4, 260, 22)
            cmdOkurijyo.SetBounds(270, 2, 90, 26)
            cmdOkurijyo.Text = "印刷"
            Controls.Add(cmbOkurijyo)
            Controls.Add(cmdOkurijyo)
        End Sub

        ''' <summary>送り状種別の一覧を設定する (選択中の種別は残す。選択がなければ空のコードの項目、それもなければ未選択)</summary>
        Public Sub SetOkurijyoList(ByVal data As DataTable, ByVal valueMember As String, ByVal displayMember As String)
            ' The selection is saved first, because clearing DataSource loses it.
            Dim current As Object = cmbOkurijyo.SelectedValue
            ' DataSource is cleared before the member names change, so the new ValueMember is not
            ' applied to the old source.
            cmbOkurijyo.DataSource = Nothing
            cmbOkurijyo.ValueMember = valueMember
            cmbOkurijyo.DisplayMember = displayMember
            cmbOkurijyo.DataSource = data
            ' With no earlier selection, String.Empty is tried, which picks an item with an empty
            ' code if one exists.
            cmbOkurijyo.SelectedValue = If(current, String.Empty)
        End Sub

        Public Sub SetBtnPrintText(ByVal text As String)
            cmdOkurijyo.Text = text
        End Sub
    End Class

    ''' <summary>
    ''' 一覧画面の基底クラス (上から順にタイトル、機能ボタン、送り状印刷パネル。画面の項目はその下 (y = 193 から) に置く。折り畳み状態の保存)
    ''' </summary>
    Public Class BaseForm
        Inherits BaseControl

        ''' <summary>機能ボタンの表示名と、押したときに呼ぶ画面のメソッド</summary>
        Private Shared ReadOnly FunctionMethods As String(,) = {
            {"ゆうパック@1新規", "NewYuPack"}, {"郵便商品@1新規", "NewYubin"}, {"修正", "Modify"}, {"ゴミ箱へ", "Delete"},
            {"複写", "Copy"}, {"複数個作成", "ChangeYusoKosu"}, {"一括変更", "PackageUpdate"}, {"運賃一括計算", "UnchinUpdate"},
            {"依頼先変更", "ChangeIraisaki"}, {"集約処理", "SyuyakuSyori"}, {"ファイル取り込み", "FileInput"},
            {"ファイル出力", "FileOutput"}, {"出荷先発行データ送信", "Print"}, {"出荷先発行データ送受信", "SakiDataRecv"},
            {"表示項目変更", "DisplayColumnChange"}, {"発送履歴", "GotoHasouRireki"}, {"顧客一覧", "GotoKokyakuIchiran"},
            {"商品一覧", "GotoShohin"}, {"記事一覧", "GotoKiji"}, {"お届け先グループ一覧", "GotoOtodoke"}}

        ''' <summary>ゴミ箱表示のときの表示名</summary>
        Private Shared ReadOnly GomiCaptions As New Dictionary(Of String, String) From {{"修正", "復元"}, {"ゴミ箱へ", "削除"}}

        Private ReadOnly m_Title As New Label
        Private ReadOnly m_FunctionPanel As New FlowLayoutPanel
        Private ReadOnly m_Buttons As New Dictionary(Of String, FunctionButton)
        ''' <summary>
        ''' True while the trash view is shown.
        ''' </summary>
        Private m_Gomi As Boolean

        Public ReadOnly OkurijyoPrint As New OkurijyoPrintPanel

        ''' <summary>機能ボタンの1行の数</summary>
        Public Property FncCount As Integer = 8

        ''' <summary>
        ''' Docked controls added later take the outer edge. With this order the title sits at the
        ''' top, then the function buttons, then the print panel.
        ''' </summary>
        Public Sub New()
            m_Title.Dock = DockStyle.Top
            m_Title.Height = 28
            m_Title.TextAlign = ContentAlignment.MiddleLeft
            m_Title.Font = New Font(m_Title.Font.FontFamily, 12, FontStyle.Bold)
            m_FunctionPanel.Dock = DockStyle.Top
            OkurijyoPrint.Dock = DockStyle.Top
            Controls.Add(OkurijyoPrint)
            Controls.Add(m_FunctionPanel)
            Controls.Add(m_Title)
            AddHandler OkurijyoPrint.cmbOkurijyo.SelectedIndexChanged, AddressOf OkurijyoGroupSelectChanged
            ' The print button calls the form's public parameterless Print method by reflection,
            ' just like a function button. It does nothing if the form has no such method.
            AddHandler OkurijyoPrint.cmdOkurijyo.Click, Sub(sender, e) InvokeMethod("Print")
        End Sub

        Protected Overrides Sub OnLoad(ByVal e As EventArgs)
            ' ProgramName is read only here, so it must be set before the form loads.
            m_Title.Text = ProgramName
            ' Buttons exist before Initialize and InitializeForm run. Toggle states are restored
            ' only after both have run.
            CreateFunctionButtons()
            MyBase.OnLoad(e)
            If Not DesignMode Then SetToggleStatus()
        End Sub

        Protected Overrides Sub OnFormClosing(ByVal e As FormClosingEventArgs)
            MyBase.OnFormClosing(e)
            ' State is saved only when closing was not cancelled.
            If Not e.Cancel AndAlso Not DesignMode Then SaveToggleStatus()
        End Sub

        ''' <summary>画面が持つ処理の機能ボタンを作る</summary>
        Private Sub CreateFunctionButtons()
            ' Buttons are built at most once. FindButton and ChangeGomiButton may already have
            ' built them before OnLoad.
            If m_Buttons.Count > 0 Then Return
            For i As Integer = 0 To FunctionMethods.GetLength(0) - 1
                Dim caption As String = FunctionMethods(i, 0)
                Dim method As String = FunctionMethods(i, 1)
                ' A button is made only when the concrete form has a public method of that name
                ' with no parameters. For example, a form defining Modify and Delete gets only 修正
                ' and ゴミ箱へ.
                If Me.GetType().GetMethod(method, Type.EmptyTypes) Is Nothing Then Continue For
                ' "@1" in a caption becomes a line break in the button text. The Tag and the
                ' dictionary keep the raw caption, so callers must pass, for example, "ゆうパック@1新規".
                Dim button As New FunctionButton With {.Name = "fnc" & method, .Text = caption.Replace("@1", vbCrLf), .Method = method,
                                                       .Size = New Size(96, 38), .Tag = caption}
                AddHandler button.Click, Sub(sender, e) InvokeMethod(CType(sender, FunctionButton).Method)
                m_Buttons(caption) = button
                m_FunctionPanel.Controls.Add(button)
            Next
            ' The width caps wrapping at FncCount buttons per row, each 96 pixels plus the default
            ' 3-pixel margin on both sides. Math.Max keeps a FncCount of 0 from giving a width of
            ' 0.
            m_FunctionPanel.MaximumSize = New Size(Math.Max(FncCount, 1) * 102, 0)
            ' Each row is 38 pixels plus margins, which gives 44. For example, 10 buttons with
            ' FncCount 8 make ceiling(1.25) = 2 rows, or 88 pixels.
            m_FunctionPanel.Height = CInt(Math.Ceiling(m_Buttons.Count / Math.Max(FncCount, 1))) * 44
        End Sub

        Private Sub InvokeMethod(ByVal method As String)
            Dim info = Me.GetType().GetMethod(method, Type.EmptyTypes)
            ' A missing method is ignored.
            If info IsNot Nothing Then info.Invoke(Me, Nothing)
        End Sub

        Private Function FindButton(ByVal caption As String) As FunctionButton
            ' Ensures the buttons exist, so their state can be set even before OnLoad.
            CreateFunctionButtons()
            Dim button As FunctionButton = Nothing
            ' An unknown caption gives Nothing, and the setters then do nothing.
            m_Buttons.TryGetValue(caption, button)
            Return button
        End Function

        ''' <summary>表示名の機能ボタンの使用可否を設定する</summary>
        Public Sub SetButtonEnable(ByVal caption As String, ByVal enabled As Boolean)
            Dim button = FindButton(caption)
            If button IsNot Nothing Then button.Enabled = enabled
        End Sub

        ''' <summary>表示名の機能ボタンの表示・非表示を設定する</summary>
        Public Sub SetButtonVisible(ByVal caption As String, ByVal visible As Boolean)
            Dim button = FindButton(caption)
            If button IsNot Nothing Then button.Visible = visible
        End Sub

        ''' <summary>
        ''' ゴミ箱表示の切り替え (修正は復元、ゴミ箱へは削除になり、ほかの処理ボタンは使えない)
        ''' </summary>
        Public Sub ChangeGomiButton(ByVal gomi As Boolean)
            CreateFunctionButtons()
            ' Nothing changes when the mode is already set.
            If gomi = m_Gomi Then Return
            m_Gomi = gomi
            For Each pair In m_Buttons
                ' 修正 and ゴミ箱へ only change their text. Goto* navigation and DisplayColumnChange
                ' stay usable. Every other button is disabled in trash mode and enabled again on
                ' leaving it, even one disabled earlier through SetButtonEnable.
                If GomiCaptions.ContainsKey(pair.Key) Then
                    pair.Value.Text = If(gomi, GomiCaptions(pair.Key), pair.Key)
                ElseIf Not pair.Value.Method.StartsWith("Goto") AndAlso pair.Value.Method <> "DisplayColumnChange" Then
                    pair.Value.Enabled = Not gomi
                End If
            Next
        End Sub

        ''' <summary>タイトルの背景色</summary>
        Public Sub SetTitleColor(ByVal color As Color)
            m_Title.BackColor = color
        End Sub

        ''' <summary>送り状種別の一覧を検索結果の種別で置き換える</summary>
        Protected Sub UpdateOkurijyoGroupList(ByVal data As DataTable, ByVal valueMember As String, ByVal displayMember As String)
            OkurijyoPrint.SetOkurijyoList(data, valueMember, displayMember)
        End Sub

        ''' <summary>送り状種別を選び直したとき</summary>
        Protected Overridable Sub OkurijyoGroupSelectChanged(ByVal sender As Object, ByVal e As EventArgs)
        End Sub

        ''' <summary>グリッドの行が処理の対象にできる行か (見出し行を除くデータ行)</summary>
        Protected Overridable Function CheckGridRow(ByVal argGrid As Object, ByVal argRow As Integer) As Boolean
            ' argGrid is late bound and must expose Rows.Fixed and Rows.Count. For example, with
            ' Fixed 1 and Count 5, rows 1 to 4 are valid.
            Return argRow >= argGrid.Rows.Fixed AndAlso argRow < argGrid.Rows.Count
        End Function

        ''' <summary>折り畳み状態を復元する (画面表示時)</summary>
        Public Overridable Sub SetToggleStatus()
        End Sub

        ''' <summary>折り畳み状態を保存する (画面を閉じるとき)</summary>
        Public Overridable Sub SaveToggleStatus()
        End Sub

    End Class

End Namespace
