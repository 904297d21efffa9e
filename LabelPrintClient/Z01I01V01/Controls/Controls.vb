Imports System.ComponentModel

Namespace Z01I01V01.Controls

    ''' <summary>コントロールのグループ (クリア・チェックの単位)</summary>
    Public Enum GroupKey
        ''' <summary>
        ''' None is 0, so a control whose Group is never set belongs to None.
        ''' </summary>
        None = 0
        LIST = 1
        Label = 2
        G_1 = 3
        G_2 = 4
        申請書 = 5
    End Enum

    ''' <summary>日付入力の書式</summary>
    Public Enum NH_DateTimeFormat
        ''' <summary>
        ''' YYYYMMDD is 0 and therefore the default for EditDate.DateFormat.
        ''' </summary>
        YYYYMMDD = 0
        YYYYMM = 1
    End Enum

    ''' <summary>
    ''' 画面の入力コントロールの共通インターフェース (フォームの m_Controls に登録してチェック・クリアする)
    ''' </summary>
    Public Interface IControlEx
        ''' <summary>
        ''' Every implementation here returns the control's Name.
        ''' </summary>
        ReadOnly Property Id As String
        Property Group As GroupKey
        Property GuideText As String
        ''' <summary>
        ''' Each control maps this to its own state. Text-based controls use Text, CheckBoxEx and
        ''' RadioButtonEx use Checked, DropDown uses the selected code, and FunctionButton and
        ''' FlexGridEx only store the value.
        ''' </summary>
        Property Value As Object
        Property IsRequired As Boolean
        Property CanCustomilze As Boolean
    End Interface

    ''' <summary>入力項目の背景色 (通常色・フォーカス色) を切り替える</summary>
    Friend Module FocusColors
        ''' <summary>
        ''' An empty Color means no color was set, and the current BackColor is left as it is. The
        ''' same rule applies in Leave.
        ''' </summary>
        Friend Sub Enter(ByVal c As Control, ByVal focusColor As Color)
            If Not focusColor.IsEmpty Then c.BackColor = focusColor
        End Sub
        Friend Sub Leave(ByVal c As Control, ByVal bgColor As Color)
            If Not bgColor.IsEmpty Then c.BackColor = bgColor
        End Sub
    End Module

    ''' <summary>
    ''' A label that can be listed with the input controls. Its Value reads and writes Text.
    ''' </summary>
    Public Class LabelEx
        Inherits Label
        Implements IControlEx, ISupportInitialize

        Public ReadOnly Property Id As String Implements IControlEx.Id
            Get
                Return Name
            End Get
        End Property
        Public Property Group As GroupKey Implements IControlEx.Group
        Public Property GuideText As String Implements IControlEx.GuideText
        Public Property IsRequired As Boolean Implements IControlEx.IsRequired
        Public Property CanCustomilze As Boolean Implements IControlEx.CanCustomilze
        Public Property Value As Object Implements IControlEx.Value
            Get
                Return Text
            End Get
            Set(value As Object)
                ' Nothing becomes an empty string; any other value is stored through ToString, so
                ' reading Value returns a string, not the original object.
                Text = If(value Is Nothing, String.Empty, value.ToString())
            End Set
        End Property
        ''' <summary>
        ''' Empty so that designer-generated initialization code can call them; there is no deferred
        ''' work.
        ''' </summary>
        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub
        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class

    ''' <summary>文字入力 (必須・背景色・全選択・空白許可)</summary>
    Public Class EditText
        Inherits TextBox
        Implements IControlEx, ISupportInitialize

        Public ReadOnly Property Id As String Implements IControlEx.Id
            Get
                Return Name
            End Get
        End Property
        Public Property Group As GroupKey Implements IControlEx.Group
        Public Property GuideText As String Implements IControlEx.GuideText
        Public Property IsRequired As Boolean Implements IControlEx.IsRequired
        Public Property CanCustomilze As Boolean Implements IControlEx.CanCustomilze
        ''' <summary>
        ''' Restored on Leave; FocusColor is applied on Enter.
        ''' </summary>
        Public Property BgColor As Color
        Public Property FocusColor As Color
        ''' <summary>
        ''' When true, all text is selected each time the control receives focus.
        ''' </summary>
        Public Property HighLightText As Boolean
        Public Property AllowSpace As Boolean = True
        Public Property Format As String
        Public Property LinkLabelControl As Control
        Public Property Value As Object Implements IControlEx.Value
            Get
                Return Text
            End Get
            Set(value As Object)
                Text = If(value Is Nothing, String.Empty, value.ToString())
            End Set
        End Property

        Public Sub SetFocus()
            Focus()
        End Sub

        ''' <summary>
        ''' Color and selection are applied before the base call, so Enter handlers already see the
        ''' focus color.
        ''' </summary>
        Protected Overrides Sub OnEnter(e As EventArgs)
            FocusColors.Enter(Me, FocusColor)
            If HighLightText Then SelectAll()
            MyBase.OnEnter(e)
        End Sub

        Protected Overrides Sub OnLeave(e As EventArgs)
            FocusColors.Leave(Me, BgColor)
            MyBase.OnLeave(e)
        End Sub

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub
        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class

    ''' <summary>日付入力</summary>
    Public Class EditDate
        Inherits EditText
        ''' <summary>
        ''' Only stores the format; this class adds no behavior of its own.
        ''' </summary>
        Public Property DateFormat As NH_DateTimeFormat
    End Class

    ''' <summary>数値入力</summary>
    Public Class EditNumber
        Inherits EditText
    End Class

    ''' <summary>
    ''' Value maps to Text, which for a MaskedTextBox depends on its TextMaskFormat setting.
    ''' </summary>
    Public Class MaskedEditText
        Inherits MaskedTextBox
        Implements IControlEx, ISupportInitialize

        Public ReadOnly Property Id As String Implements IControlEx.Id
            Get
                Return Name
            End Get
        End Property
        Public Property Group As GroupKey Implements IControlEx.Group
        Public Property GuideText As String Implements IControlEx.GuideText
        Public Property IsRequired As Boolean Implements IControlEx.IsRequired
        Public Property CanCustomilze As Boolean Implements IControlEx.CanCustomilze
        Public Property BgColor As Color
        Public Property FocusColor As Color
        Public Property HighLightText As Boolean
        Public Property Value As Object Implements IControlEx.Value
            Get
                Return Text
            End Get
            Set(value As Object)
                Text = If(value Is Nothing, String.Empty, value.ToString())
            End Set
        End Property

        Protected Overrides Sub OnEnter(e As EventArgs)
            FocusColors.Enter(Me, FocusColor)
            If HighLightText Then SelectAll()
            MyBase.OnEnter(e)
        End Sub

        Protected Overrides Sub OnLeave(e As EventArgs)
            FocusColors.Leave(Me, BgColor)
            MyBase.OnLeave(e)
        End Sub

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub
        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class

    Public Class CheckBoxEx
        Inherits CheckBox
        Implements IControlEx, ISupportInitialize

        Public ReadOnly Property Id As String Implements IControlEx.Id
            Get
                Return Name
            End Get
        End Property
        Public Property Group As GroupKey Implements IControlEx.Group
        Public Property GuideText As String Implements IControlEx.GuideText
        Public Property IsRequired As Boolean Implements IControlEx.IsRequired
        Public Property CanCustomilze As Boolean Implements IControlEx.CanCustomilze
        Public Property Value As Object Implements IControlEx.Value
            Get
                ' The getter always returns a Boolean, whatever type was assigned.
                Return Checked
            End Get
            Set(value As Object)
                ' Nothing and DBNull uncheck the box; anything else goes through CBool. For
                ' example, 1 or "True" checks it and 0 unchecks it, while text that is neither a
                ' number nor a Boolean throws InvalidCastException.
                Checked = value IsNot Nothing AndAlso Not IsDBNull(value) AndAlso CBool(value)
            End Set
        End Property
        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub
        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class

    Public Class RadioButtonEx
        Inherits RadioButton
        Implements IControlEx, ISupportInitialize

        Public ReadOnly Property Id As String Implements IControlEx.Id
            Get
                Return Name
            End Get
        End Property
        Public Property Group As GroupKey Implements IControlEx.Group
        Public Property GuideText As String Implements IControlEx.GuideText
        Public Property IsRequired As Boolean Implements IControlEx.IsRequired
        Public Property CanCustomilze As Boolean Implements IControlEx.CanCustomilze
        Public Property Value As Object Implements IControlEx.Value
            Get
                Return Checked
            End Get
            Set(value As Object)
                ' Same rule as CheckBoxEx. Setting False clears this button without checking
                ' another one.
                Checked = value IsNot Nothing AndAlso Not IsDBNull(value) AndAlso CBool(value)
            End Set
        End Property
        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub
        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class

    ''' <summary>
    ''' 機能ボタン (Assembly / Method / Parameter に起動する処理の情報を持つ)
    ''' </summary>
    Public Class FunctionButton
        Inherits Button
        Implements IControlEx, ISupportInitialize

        Public ReadOnly Property Id As String Implements IControlEx.Id
            Get
                Return Name
            End Get
        End Property
        Public Property Group As GroupKey Implements IControlEx.Group
        Public Property GuideText As String Implements IControlEx.GuideText
        Public Property IsRequired As Boolean Implements IControlEx.IsRequired
        Public Property CanCustomilze As Boolean Implements IControlEx.CanCustomilze
        ''' <summary>
        ''' A plain stored value, not connected to the button's text.
        ''' </summary>
        Public Property Value As Object Implements IControlEx.Value
        ''' <summary>
        ''' This class only stores these three values and does not act on them itself.
        ''' </summary>
        Public Property Assembly As String
        Public Property Method As String
        Public Property Parameter As String
        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub
        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class

    ''' <summary>
    ''' A plain Panel with no added behavior.
    ''' </summary>
    Public Class CollapsePanel
        Inherits Panel
    End Class

    ''' <summary>
    ''' Carries the same property names, but does not implement IControlEx, so it cannot be used
    ''' where IControlEx is required.
    ''' </summary>
    Public Class TabControlEx
        Inherits TabControl
        Public Property Group As GroupKey
        Public Property GuideText As String
        Public Property Value As Object
        Public Property CanCustomilze As Boolean
    End Class

End Namespace
