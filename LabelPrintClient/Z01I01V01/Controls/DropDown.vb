Imports System.ComponentModel
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Entity

Namespace Z01I01V01.Controls

    ''' <summary>ドロップダウンの項目</summary>
    Public Class DropDownItem
        ''' <summary>
        ''' Value is the code returned by DropDown.Value; Text is what is displayed.
        ''' </summary>
        Public Property Value As String
        Public Property Text As String
    End Class

    ''' <summary>ドロップダウンの項目一覧</summary>
    Public Class DropDownItems
        ''' <summary>
        ''' Items keep the order in which they were added. GetCollection returns this same list, so
        ''' caller changes affect the next SetItems.
        ''' </summary>
        Private ReadOnly m_Items As New List(Of DropDownItem)

        Public Sub Add(ByVal value As String, ByVal text As String)
            m_Items.Add(New DropDownItem With {.Value = value, .Text = text})
        End Sub

        Public Function GetCollection() As List(Of DropDownItem)
            Return m_Items
        End Function
    End Class

    ''' <summary>
    ''' ドロップダウン (KBN_NAME のコード区分をコードマスタ T070CodMst から読み込む。Value は選択中のコード)
    ''' </summary>
    Public Class DropDown
        Inherits ComboBox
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
        ''' <summary>コードマスタのコード区分名 (syscode1)</summary>
        Public Property KBN_NAME As String

        ''' <summary>選択中の項目のコード (未選択は空文字。空文字を入れると空のコードの項目、なければ未選択)</summary>
        Public Property Value As Object Implements IControlEx.Value
            Get
                ' Returns an empty string when nothing is selected or nothing is bound.
                If SelectedValue Is Nothing Then Return String.Empty
                Return SelectedValue.ToString()
            End Get
            Set(value As Object)
                ' Nothing and DBNull are both treated as an empty key.
                Dim key As String = If(value Is Nothing OrElse IsDBNull(value), String.Empty, value.ToString())
                ' With no bound list, every assignment clears the selection.
                If DataSource Is Nothing Then
                    SelectedIndex = -1
                    Return
                End If
                ' When the key is not in the list, the check after the assignment sets the index
                ' to -1, so no previous item stays selected. For example, with "2" selected,
                ' setting "9" leaves nothing selected.
                SelectedValue = key
                If SelectedValue Is Nothing OrElse Not SelectedValue.ToString().Equals(key) Then SelectedIndex = -1
            End Set
        End Property

        ''' <summary>KBN_NAME のコード一覧を項目にする</summary>
        Public Sub SetItems()
            SetItems(String.Empty)
        End Sub

        ''' <summary>KBN_NAME のコード一覧を、追加の条件 (例: "and code_no &lt;&gt; '2'") で絞り込んで項目にする</summary>
        Public Sub SetItems(ByVal condition As String)
            ' The condition is passed unchanged to T070CodMst.GetCodeList; the list has no blank
            ' entry.
            SetRows(T070CodMst.GetCodeList(KBN_NAME, condition), False)
        End Sub

        ''' <summary>KBN_NAME のコード一覧を表示順で項目にする</summary>
        Public Sub SetItems_SysCodSort(ByVal addBlank As Boolean, ByVal condition As String)
            ' When addBlank is true, an empty-code item comes first, so Value = "" selects it
            ' instead of clearing the selection.
            SetRows(T070CodMst.GetCodeListSort(KBN_NAME, condition), addBlank)
        End Sub

        ''' <summary>指定の項目一覧を項目にする</summary>
        Public Sub SetItems(ByVal items As DropDownItems)
            ' One row per item, in the order they were added.
            Dim table As DataTable = NewItemTable()
            For Each item As DropDownItem In items.GetCollection()
                table.Rows.Add(item.Value, item.Text)
            Next
            Bind(table)
        End Sub

        Public Sub SetFocus()
            Focus()
        End Sub

        Private Sub SetRows(ByVal codes As DataTable, ByVal addBlank As Boolean)
            Dim table As DataTable = NewItemTable()
            If addBlank Then table.Rows.Add(String.Empty, String.Empty)
            For Each row As DataRow In codes.Rows
                ' Codes are trimmed so a Value comparison is not affected by padding, for example
                ' " 1 " becomes "1". Names are shown as stored.
                table.Rows.Add(row("code_no").ToString().Trim(), row("code_nm").ToString())
            Next
            Bind(table)
        End Sub

        ''' <summary>
        ''' The VALUE and TEXT columns are the ones Bind sets as ValueMember and DisplayMember.
        ''' </summary>
        Private Shared Function NewItemTable() As DataTable
            Dim table As New DataTable
            table.Columns.Add("VALUE", GetType(String))
            table.Columns.Add("TEXT", GetType(String))
            Return table
        End Function

        Private Sub Bind(ByVal table As DataTable)
            ' The old source is cleared before the members are changed, so ValueMember and
            ' DisplayMember are not applied to the previous table.
            DataSource = Nothing
            ValueMember = "VALUE"
            DisplayMember = "TEXT"
            DataSource = table
            ' Binding a ComboBox selects its first row, so this resets the list to no selection.
            SelectedIndex = -1
        End Sub

        ''' <summary>
        ''' Unlike the text inputs, entering only changes the color and does not select text.
        ''' </summary>
        Protected Overrides Sub OnEnter(e As EventArgs)
            FocusColors.Enter(Me, FocusColor)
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

End Namespace
