Imports jp.pelrora.LabelPrintClient.Z01I01V01.Controls

Namespace Z01I01V01

    ''' <summary>
    ''' 表示項目の変更。グリッドの列 (選択列と、常に表示しない列を除く) の表示・非表示と並び順を選び、
    ''' OK で列の並びを保存する (FlexGridEx.SortByTable で復元する)
    ''' </summary>
    Public Class SubDispColumnChange
        Inherits Form

        Private ReadOnly m_LayoutId As String
        Private ReadOnly m_List As New CheckedListBox With {.Dock = DockStyle.Fill, .CheckOnClick = True}
        ''' <summary>
        ''' Parallel to m_List.Items: index i in both lists is the same column. MoveItem moves both
        ''' together, and OnFormClosing pairs them by index.
        ''' </summary>
        Private ReadOnly m_Names As New List(Of String)

        ''' <param name="layoutId">列の並びを保存する ID</param>
        ''' <param name="grid">対象のグリッド</param>
        ''' <param name="unVisibleColumns">選べない (常に表示しない) 列</param>
        Public Sub New(ByVal layoutId As String, ByVal grid As FlexGridEx, ByVal unVisibleColumns As List(Of String))
            m_LayoutId = layoutId
            Text = "表示項目変更"
            StartPosition = FormStartPosition.CenterParent
            Size = New Size(320, 480)
            ' Walks the columns in on-screen order (DisplayIndex), not collection order, so the
            ' dialog opens in the order the user sees.
            For Each column In grid.Columns.Cast(Of DataGridViewColumn)().OrderBy(Function(c) c.DisplayIndex)
                ' The select column and the caller's fixed hidden columns are skipped, so they
                ' never appear in the saved list.
                If column.Name = FlexGridEx.SelectColumn OrElse unVisibleColumns.Contains(column.Name) Then Continue For
                m_Names.Add(column.Name)
                ' Shows the header text; the check starts as the column's current visibility.
                m_List.Items.Add(column.HeaderText, column.Visible)
            Next
            ' Default left-to-right flow: ↑, ↓, OK, cancel.
            Dim buttons As New FlowLayoutPanel With {.Dock = DockStyle.Bottom, .Height = 34}
            Dim ok As New Button With {.Text = "OK", .DialogResult = DialogResult.OK}
            Dim cancel As New Button With {.Text = "キャンセル", .DialogResult = DialogResult.Cancel}
            Dim up As New Button With {.Text = "↑"}
            Dim down As New Button With {.Text = "↓"}
            AddHandler up.Click, Sub(sender, e) MoveItem(-1)
            AddHandler down.Click, Sub(sender, e) MoveItem(1)
            buttons.Controls.AddRange({up, down, ok, cancel})
            Controls.Add(m_List)
            Controls.Add(buttons)
            AcceptButton = ok
            CancelButton = cancel
        End Sub

        ''' <summary>選んでいる列を一つ上 (-1) か下 (1) へ</summary>
        Private Sub MoveItem(ByVal offset As Integer)
            Dim index As Integer = m_List.SelectedIndex
            ' Ignores the move when nothing is selected or when it would leave the list. For
            ' example, index 0 with offset -1 gives -1 and returns.
            If index < 0 OrElse index + offset < 0 OrElse index + offset >= m_List.Items.Count Then Return
            Dim item As Object = m_List.Items(index)
            ' The check state is saved here and set again after Insert, because the re-inserted
            ' item would otherwise not keep its check.
            Dim checked As Boolean = m_List.GetItemChecked(index)
            Dim name As String = m_Names(index)
            m_List.Items.RemoveAt(index)
            m_Names.RemoveAt(index)
            ' Remove, then insert at index + offset. Example: A, B, C with B (1) selected and
            ' offset 1: removing B gives A, C, then inserting at 2 gives A, C, B.
            m_List.Items.Insert(index + offset, item)
            m_List.SetItemChecked(index + offset, checked)
            m_Names.Insert(index + offset, name)
            ' Re-selects the moved item so repeated clicks keep moving the same column.
            m_List.SelectedIndex = index + offset
        End Sub

        ''' <summary>表示する列を並び順に保存する</summary>
        Protected Overrides Sub OnFormClosing(ByVal e As FormClosingEventArgs)
            ' Saves only on OK; any other result discards the changes.
            If DialogResult = DialogResult.OK Then
                Dim file As String = FlexGridEx.LayoutFile(m_LayoutId)
                ' Creates the layout folder if missing; does nothing if it already exists.
                IO.Directory.CreateDirectory(IO.Path.GetDirectoryName(file))
                ' Writes <Columns> with one <Column>name</Column> per checked item, in list order,
                ' overwriting the file. Unchecked columns are left out entirely. The index i in
                ' m_List relies on m_Names staying parallel to it.
                Call New XElement("Columns", m_Names.Where(Function(n, i) m_List.GetItemChecked(i)).Select(Function(n) New XElement("Column", n))).Save(file)
            End If
            MyBase.OnFormClosing(e)
        End Sub

    End Class

End Namespace
