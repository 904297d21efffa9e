Imports jp.pelrora.LabelPrintClient.Z01I01V01.Controls
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Utility

Namespace Z01I01V01.Forms

    ''' <summary>
    ''' 画面の入力コントロールの登録一覧 (登録したコントロールはフォーカスを離れるときに CheckItem で検査し、誤りならフォーカスを戻す)
    ''' </summary>
    Public Class ControlList
        Inherits List(Of Control)

        ''' <summary>
        ''' The form whose OnControlLeave is attached to every registered IControlEx.
        ''' </summary>
        Private ReadOnly m_Owner As BaseControl
        ''' <summary>登録時 (デザイナの初期状態) のチェック状態</summary>
        Friend ReadOnly InitialChecked As New Dictionary(Of Control, Object)

        Public Sub New(ByVal owner As BaseControl)
            m_Owner = owner
        End Sub

        ''' <summary>
        ''' Overloads only hides List.Add by signature. Items added through a List(Of Control)
        ''' reference get no initial value and no Leave handler.
        ''' </summary>
        Public Overloads Sub Add(ByVal item As Control)
            MyBase.Add(item)
            ' Check boxes and radio buttons record their value at registration. ClearControlsValue
            ' then restores that value instead of blanking it. Registering during Initialize,
            ' before InitializeForm runs, captures the designer state.
            If TypeOf item Is CheckBoxEx OrElse TypeOf item Is RadioButtonEx Then InitialChecked(item) = CType(item, IControlEx).Value
            ' Only IControlEx controls are checked on Leave.
            If TypeOf item Is IControlEx Then AddHandler item.Leave, AddressOf m_Owner.OnControlLeave
        End Sub
    End Class

    ''' <summary>
    ''' 画面の基底クラス (初期化の順序、項目チェック、クリア、呼び出し元への戻り値)
    ''' </summary>
    Public Class BaseControl
        Inherits Form

        ''' <summary>チェック・クリアの対象コントロール</summary>
        Protected m_Controls As ControlList
        ''' <summary>CheckGroup の実行中</summary>
        Protected m_IsCheckGroup As Boolean

        ''' <summary>呼び出し元へ返す結果</summary>
        Public Property retResult As String = String.Empty
        Public Property FormID As String
        Public Property ProgramName As String

        Public Sub New()
            m_Controls = New ControlList(Me)
            KeyPreview = True
        End Sub

        Protected Overrides Sub OnLoad(ByVal e As EventArgs)
            ' Initialize and InitializeForm run only at run time, in that order, before the base
            ' class raises the Load event.
            If Not DesignMode Then
                Initialize()
                InitializeForm()
            End If
            MyBase.OnLoad(e)
        End Sub

        ''' <summary>コントロールの登録など (画面表示前に最初に呼ばれる)</summary>
        Protected Overridable Sub Initialize()
        End Sub

        ''' <summary>画面項目の初期表示 (Initialize の後に呼ばれる)</summary>
        Protected Overridable Sub InitializeForm()
        End Sub

        ''' <summary>項目ごとのチェック (False を返すとフォーカスを離さない)</summary>
        Protected Overridable Function CheckItem(ByVal argControl As IControlEx) As Boolean
            Return True
        End Function

        ''' <summary>WaitingForm が Name の処理を実行するときに呼ぶ</summary>
        Public Overridable Function ProcessWithWaitingForm(ByVal argWaitingForm As WaitingForm) As Boolean
            Return True
        End Function

        Friend Sub OnControlLeave(ByVal sender As Object, ByVal e As EventArgs)
            ' Skipped while CheckGroup runs, so the Focus calls it makes don't start a second
            ' check with its own message. Also skipped once the form is being disposed.
            If m_IsCheckGroup OrElse Disposing OrElse IsDisposed Then Return
            ' BeginInvoke moves focus back only after the current focus change has finished.
            If Not CheckItem(CType(sender, IControlEx)) Then BeginInvoke(New Action(AddressOf CType(sender, Control).Focus))
        End Sub

        ''' <summary>
        ''' 登録したすべてのコントロールを検査する (必須入力と CheckItem)。誤りがあればメッセージを出してフォーカスを移す
        ''' </summary>
        Protected Function CheckGroup() As Boolean
            ' Reset in Finally, so the flag never stays set after an error or an early return.
            m_IsCheckGroup = True
            Try
                For Each c As Control In m_Controls
                    Dim item As IControlEx = TryCast(c, IControlEx)
                    ' Disabled, hidden and non-IControlEx controls are skipped. Registration order
                    ' decides which error is reported first.
                    If item Is Nothing OrElse Not c.Enabled OrElse Not c.Visible Then Continue For
                    ' A required value counts as missing when it is Nothing or only white space.
                    ' For example, "  " fails.
                    If item.IsRequired AndAlso String.IsNullOrWhiteSpace(Core.ReplaceNullValueAsString(item.Value, String.Empty)) Then
                        ' The message E0742019001 is filled with the display name from
                        ' RequiredName.
                        MessageBox.Show(MessageManger.GetMessage("E0742019001", RequiredName(c)), "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        c.Focus()
                        Return False
                    End If
                    If Not CheckItem(item) Then
                        c.Focus()
                        Return False
                    End If
                Next
                Return True
            Finally
                m_IsCheckGroup = False
            End Try
        End Function

        ''' <summary>必須項目の名前 (関連付けたラベル、ガイド、または左隣のラベルの表示)</summary>
        Private Shared Function RequiredName(ByVal c As Control) As String
            ' Tries, in order, the linked label, the guide text, and then the nearest label to the
            ' left in the same parent that overlaps the control vertically. If none is found, it
            ' uses the control's Name.
            Dim text As EditText = TryCast(c, EditText)
            If text IsNot Nothing AndAlso text.LinkLabelControl IsNot Nothing Then Return text.LinkLabelControl.Text
            Dim guide As String = CType(c, IControlEx).GuideText
            If Not String.IsNullOrEmpty(guide) Then Return guide
            ' For example, labels with Right 80 and 120, both left of a control at Left 130, give
            ' the one at 120.
            Dim label As Label = c.Parent.Controls.OfType(Of Label)().Where(Function(l) l.Right <= c.Left AndAlso l.Bottom > c.Top AndAlso l.Top < c.Bottom) _
                                 .OrderByDescending(Function(l) l.Right).FirstOrDefault()
            ' Trailing full-width colons, colons and spaces are stripped, so "商品名：" becomes "商品名".
            Return If(label Is Nothing, c.Name, label.Text.TrimEnd("："c, ":"c, " "c))
        End Function

        ''' <summary>登録したすべてのコントロールの値をグループごとに初期化する</summary>
        Protected Sub ClearControlsValue()
            ' Each distinct group is cleared once. ToList fixes the set of groups before clearing
            ' starts.
            For Each key As GroupKey In m_Controls.OfType(Of IControlEx)().Select(Function(c) c.Group).Distinct().ToList()
                ClearControlsValue(key)
            Next
        End Sub

        ''' <summary>グループのコントロールの値を初期化する</summary>
        Protected Overridable Sub ClearControlsValue(ByVal argGroup As GroupKey)
            For Each item As IControlEx In m_Controls.OfType(Of IControlEx)()
                ' Labels and function buttons keep their values.
                If item.Group <> argGroup OrElse TypeOf item Is LabelEx OrElse TypeOf item Is FunctionButton Then Continue For
                ' Controls with a recorded initial value get it back. All others are set to an
                ' empty string.
                If m_Controls.InitialChecked.ContainsKey(CType(item, Control)) Then
                    item.Value = m_Controls.InitialChecked(CType(item, Control))
                Else
                    item.Value = String.Empty
                End If
            Next
        End Sub

    End Class

    ''' <summary>
    ''' サブ画面 (ダイアログ・単票画面) の基底クラス
    ''' </summary>
    Public Class BaseSubForm
        Inherits BaseControl
    End Class

End Namespace
