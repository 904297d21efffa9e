Imports System.IO
Imports C1.Win.C1FlexGrid

Namespace Z01I01V01.Controls

    ''' <summary>
    ''' 一覧グリッド (「選択」列の全選択・選択件数、読み取り専用の切り替え、保存した列の並びの復元)
    ''' </summary>
    Public Class FlexGridEx
        Inherits C1FlexGrid
        Implements IControlEx

        ''' <summary>行の選択に使う列</summary>
        Public Const SelectColumn As String = "選択"

        ''' <summary>
        ''' WithEvents attaches the CheckedChanged handler to whatever checkbox is assigned, and
        ''' detaches it from the one replaced.
        ''' </summary>
        Private WithEvents m_AllCheckBox As CheckBoxEx
        ''' <summary>
        ''' Read by the BeforeEdit handler; set and cleared by SetGridReadOnly and
        ''' UnSetGridReadOnly.
        ''' </summary>
        Private m_ReadOnly As Boolean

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
        ''' A stored value only, not connected to the grid's cells.
        ''' </summary>
        Public Property Value As Object Implements IControlEx.Value

        ''' <summary>全行の「選択」を切り替えるチェックボックス</summary>
        Public Property AllCheckBox As CheckBoxEx
            Get
                Return m_AllCheckBox
            End Get
            Set(value As CheckBoxEx)
                m_AllCheckBox = value
            End Set
        End Property

        Private Sub m_AllCheckBox_CheckedChanged(sender As Object, e As EventArgs) Handles m_AllCheckBox.CheckedChanged
            ' Without a Select column nothing changes and no selection event is raised.
            If Not Columns.Contains(SelectColumn) Then Return
            ' Rows.Fixed skips the header rows, and every data row is set to the checkbox state.
            For row As Integer = Rows.Fixed To Rows.Count - 1
                Me(row, SelectColumn) = m_AllCheckBox.Checked
            Next
            ' 画面は選択件数とボタンを行の選択の変更 (AfterSelChange) で更新する
            OnSelectionChanged(EventArgs.Empty)
        End Sub

        ''' <summary>「選択」にチェックのある行の数</summary>
        Public Function GetSelectCount() As Integer
            If Not Columns.Contains(SelectColumn) Then Return 0
            Dim count As Integer = 0
            For row As Integer = Rows.Fixed To Rows.Count - 1
                ' A null cell counts as empty text. Only "1" or "True" in any case are counted;
                ' for example the cells True, "1", False and Nothing give 2.
                Dim text As String = If(Me(row, SelectColumn), String.Empty).ToString()
                If text = "1" OrElse text.Equals("True", StringComparison.OrdinalIgnoreCase) Then count += 1
            Next
            Return count
        End Function

        ''' <summary>「選択」以外の列を編集できなくする</summary>
        Public Sub SetGridReadOnly()
            ' Only sets the flag; the restriction itself is applied in BeforeEdit.
            m_ReadOnly = True
        End Sub

        Public Sub UnSetGridReadOnly()
            m_ReadOnly = False
        End Sub

        Private Sub FlexGridEx_BeforeEdit(sender As Object, e As RowColEventArgs) Handles Me.BeforeEdit
            ' While read-only, edits are cancelled on every column except Select, so rows can
            ' still be checked.
            If m_ReadOnly AndAlso Cols(e.Col).Name <> SelectColumn Then e.Cancel = True
        End Sub

        Public Sub SetFocus()
            Focus()
        End Sub

        ''' <summary>列の並びを保存するファイル (Configuration\Column\ID.xml)</summary>
        Friend Shared Function LayoutFile(ByVal layoutId As String) As String
            ' For example, layoutId "A01" gives the program folder plus
            ' Configuration\Column\A01.xml.
            Return Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Configuration", "Column", layoutId & ".xml")
        End Function

        ''' <summary>
        ''' 保存した列の並び (表示する列と順序) を復元する。保存がなければ何もしない
        ''' </summary>
        Public Sub SortByTable(ByVal layoutId As String, ByVal gridName As String)
            Dim file As String = LayoutFile(layoutId)
            ' When nothing has been saved, visibility and order are left as they are.
            If Not IO.File.Exists(file) Then Return
            ' The text of each Column element under the root, in document order, gives both the
            ' visible set and the order.
            Dim visible As List(Of String) = XDocument.Load(file).Root.Elements("Column").Select(Function(c) c.Value).ToList()
            For Each column As DataGridViewColumn In Columns
                ' Columns missing from the file are hidden, and the Select column is never hidden.
                If column.Name <> SelectColumn Then column.Visible = visible.Contains(column.Name)
            Next
            ' When the Select column exists, it keeps the first position and listed columns start
            ' at 1.
            Dim first As Integer = If(Columns.Contains(SelectColumn), 1, 0)
            For i As Integer = 0 To visible.Count - 1
                ' Names not in the grid are skipped but still take up a position. Math.Min keeps
                ' the index in range: with 5 columns including Select and 5 listed names, the last
                ' name gets 1 + 4 = 5, clamped to 4.
                If Columns.Contains(visible(i)) Then Columns(visible(i)).DisplayIndex = Math.Min(first + i, Columns.Count - 1)
            Next
        End Sub

    End Class

End Namespace
