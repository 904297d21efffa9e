' C1.Win.C1FlexGrid の C1FlexGrid の代替（外部コンポーネントの代わり）。DataGridView の上に、
' 各画面が呼ぶメンバーだけを持つ。行 0 は見出し行、列 0 は固定列（行ヘッダー）で、
' データ行 i は DataGridView の行 i - 1、列 c は DataGridView の列 c - 1 に当たる。
'
' ColumnInfo の書式: 1 行に 1 列、表示順に「名前:見出し:幅:フラグ」。後ろの項目は省略でき、
' 見出しの既定は名前、幅の既定は DataGridView の既定。フラグは H（非表示）、E（編集可）、
' B（チェックボックス）の組み合わせで、既定は表示・編集不可・文字列。列 0 は書かない。
' DataSource のうち ColumnInfo にない列は、AutoGenerateColumns が True なら表示、False なら
' 非表示の列として後ろに足す（名前で読み書きできる）。
' StyleInfo の書式: 1 行に 1 スタイル「名前:BackColor=色名」。名前は Normal、Alternate、
' Fixed（見出し行）、それ以外は Styles.Add(名前) のスタイルになる。
Imports System.ComponentModel

Public Enum AllowDraggingEnum
    None
End Enum

Public Enum KeyActionEnum
    None
    MoveAcrossOut
End Enum

Public Enum ScrollFlags
    DelayedScroll = 1
End Enum

Public Enum SelectionModeEnum
    Row
    ListBox
End Enum

''' <summary>編集イベントの引数（行・列はグリッドの番号）。</summary>
Public Class RowColEventArgs
    Inherits EventArgs
    Public ReadOnly Row As Integer
    Public ReadOnly Col As Integer
    Public Cancel As Boolean
    Public Sub New(row As Integer, col As Integer)
        Me.Row = row
        Me.Col = col
    End Sub
End Class

''' <summary>並べ替えイベントの引数。</summary>
Public Class SortColEventArgs
    Inherits EventArgs
    Public ReadOnly Col As Integer
    Public Sub New(col As Integer)
        Me.Col = col
    End Sub
End Class

''' <summary>HitTest の結果（見出し行は 0、どこにも当たらなければ -1）。</summary>
Public Class HitTestInfo
    Public ReadOnly Property Row As Integer
    Public ReadOnly Property Col As Integer
    Public Sub New(row As Integer, col As Integer)
        Me.Row = row
        Me.Col = col
    End Sub
End Class

''' <summary>セルのスタイル。DataGridView のスタイルを包む。</summary>
Public Class CellStyle
    Friend ReadOnly S As DataGridViewCellStyle
    Friend Sub New(s As DataGridViewCellStyle)
        Me.S = s
    End Sub
    Public Property BackColor As Color
        Get
            Return S.BackColor
        End Get
        Set(value As Color)
            S.BackColor = value
        End Set
    End Property
End Class

Public Class CellStyleCollection
    Private ReadOnly _styles As New Dictionary(Of String, CellStyle)
    Friend Sub New(g As DataGridView)
        _styles("Normal") = New CellStyle(g.DefaultCellStyle)
        _styles("Alternate") = New CellStyle(g.AlternatingRowsDefaultCellStyle)
        _styles("Fixed") = New CellStyle(g.ColumnHeadersDefaultCellStyle)
    End Sub
    Default Public ReadOnly Property Item(name As String) As CellStyle
        Get
            Return Add(name)
        End Get
    End Property
    Public ReadOnly Property Normal As CellStyle
        Get
            Return _styles("Normal")
        End Get
    End Property
    Public ReadOnly Property Alternate As CellStyle
        Get
            Return _styles("Alternate")
        End Get
    End Property
    ''' <summary>名前のスタイルを返す（なければ作る）。</summary>
    Public Function Add(name As String) As CellStyle
        If Not _styles.ContainsKey(name) Then _styles(name) = New CellStyle(New DataGridViewCellStyle())
        Return _styles(name)
    End Function
End Class

''' <summary>セルの範囲。Style を代入すると範囲のセルの背景色が変わる（Nothing で元に戻る）。</summary>
Public Class CellRange
    Friend G As C1FlexGrid
    Friend R1, C1, R2, C2 As Integer
    Private _style As CellStyle
    Public Property Style As CellStyle
        Get
            Return _style
        End Get
        Set(value As CellStyle)
            ' Only the BackColor that the style has at this moment is copied into the cells, so a
            ' later change to that style's BackColor does not reach them. In C1FlexGrid, a range
            ' keeps its CellStyle and later changes to that style show. Cells in row 0 and column
            ' 0 are skipped, so a range that covers only those cells changes nothing here.
            _style = value
            For r = Math.Max(R1, 1) To R2
                For c = Math.Max(C1, 1) To C2
                    G.BaseRow(r).Cells(c - 1).Style.BackColor = If(value Is Nothing, Color.Empty, value.BackColor)
                Next
            Next
        End Set
    End Property
End Class

''' <summary>列。列 0 は固定列（行ヘッダー）。</summary>
Public Class Column
    Private ReadOnly G As C1FlexGrid
    Private ReadOnly C As DataGridViewColumn
    Friend Sub New(g As C1FlexGrid, c As DataGridViewColumn)
        Me.G = g
        Me.C = c
    End Sub
    Public ReadOnly Property Index As Integer
        Get
            Return If(C Is Nothing, 0, C.Index + 1)
        End Get
    End Property
    Public ReadOnly Property Name As String
        Get
            Return If(C?.Name, "")
        End Get
    End Property
    Public Property Caption As String
        Get
            Return If(C?.HeaderText, "")
        End Get
        Set(value As String)
            If C IsNot Nothing Then C.HeaderText = value
        End Set
    End Property
    Public Property Visible As Boolean
        Get
            Return If(C Is Nothing, G.RowHeadersVisible, C.Visible)
        End Get
        Set(value As Boolean)
            If C Is Nothing Then G.RowHeadersVisible = value Else C.Visible = value
        End Set
    End Property
    Public Property Width As Integer
        Get
            Return If(C Is Nothing, G.RowHeadersWidth, C.Width)
        End Get
        Set(value As Integer)
            If C Is Nothing Then G.RowHeadersWidth = value Else C.Width = value
        End Set
    End Property
    Public Property AllowEditing As Boolean
        Get
            Return C IsNot Nothing AndAlso If(TypeOf C Is CheckColumn, CType(C, CheckColumn).Editable, Not C.ReadOnly)
        End Get
        Set(value As Boolean)
            If TypeOf C Is CheckColumn Then CType(C, CheckColumn).Editable = value Else If C IsNot Nothing Then C.ReadOnly = Not value
        End Set
    End Property
    ''' <summary>格納値をキーに、表示する文字列を引く辞書。</summary>
    Public Property DataMap As IDictionary
        Get
            Return TryCast(C?.Tag, IDictionary)
        End Get
        Set(value As IDictionary)
            C.Tag = value
            G.Invalidate()
        End Set
    End Property
End Class

''' <summary>チェックボックス列。切り替えはグリッドが自分で行う（DataGridView 側は読取専用）。</summary>
Friend Class CheckColumn
    Inherits DataGridViewCheckBoxColumn
    Public Editable As Boolean
    Public Sub New()
        CellTemplate = New CheckCell()
        [ReadOnly] = True
    End Sub
End Class

''' <summary>文字列（"0"、"1"、"True" など）や DBNull の値も Boolean として見せるセル。</summary>
Friend Class CheckCell
    Inherits DataGridViewCheckBoxCell
    Protected Overrides Function GetValue(rowIndex As Integer) As Object
        Return C1FlexGrid.ToBool(MyBase.GetValue(rowIndex))
    End Function
End Class

Public Class ColumnCollection
    Private ReadOnly G As C1FlexGrid
    Friend Sub New(g As C1FlexGrid)
        Me.G = g
    End Sub
    Public ReadOnly Property Count As Integer
        Get
            Return G.Columns.Count + 1
        End Get
    End Property
    ''' <summary>
    ''' This is always 1 and read-only here, while in C1FlexGrid Cols.Fixed is a count of fixed
    ''' columns that can be set.
    ''' </summary>
    Public ReadOnly Property Fixed As Integer
        Get
            Return 1
        End Get
    End Property
    Default Public ReadOnly Property Item(index As Integer) As Column
        Get
            Return New Column(G, If(index = 0, Nothing, G.Columns(index - 1)))
        End Get
    End Property
    ''' <summary>名前で列を返す（なければ Nothing）。</summary>
    Default Public ReadOnly Property Item(name As String) As Column
        Get
            Return If(G.Columns.Contains(name), New Column(G, G.Columns(name)), Nothing)
        End Get
    End Property
End Class

''' <summary>行。行 0 は見出し行。</summary>
Public Class Row
    Private ReadOnly G As C1FlexGrid
    Private ReadOnly R As Integer
    Friend Sub New(g As C1FlexGrid, r As Integer)
        Me.G = g
        Me.R = r
    End Sub
    Default Public Property Item(colName As String) As Object
        Get
            Return G(R, colName)
        End Get
        Set(value As Object)
            G(R, colName) = value
        End Set
    End Property
    ''' <summary>結び付いたデータ（DataTable/DataView なら DataRowView）。</summary>
    Public ReadOnly Property DataSource As Object
        Get
            Return If(R < 1, Nothing, G.BaseRow(R).DataBoundItem)
        End Get
    End Property
End Class

Public Class RowCollection
    Private ReadOnly G As C1FlexGrid
    Friend Sub New(g As C1FlexGrid)
        Me.G = g
    End Sub
    ''' <summary>見出し行を含む行数。設定はデータを結び付けていないときだけ効く。</summary>
    Public Property Count As Integer
        Get
            Return G.BaseRows.Count + 1
        End Get
        Set(value As Integer)
            If G.DataSource Is Nothing AndAlso G.Columns.Count > 0 Then G.RowCount = Math.Max(value - 1, 0)
        End Set
    End Property
    ''' <summary>
    ''' This is always 1 and read-only here, while in C1FlexGrid Rows.Fixed is a count of fixed rows
    ''' that can be set.
    ''' </summary>
    Public ReadOnly Property Fixed As Integer
        Get
            Return 1
        End Get
    End Property
    ''' <summary>行の高さ。文字の高さ + 6 より低くはしない（Mono は行に収まらない文字を描かない）。</summary>
    Public Property DefaultSize As Integer
        Get
            Return G.RowTemplate.Height
        End Get
        Set(value As Integer)
            G.RowTemplate.Height = Math.Max(value, G.Font.Height + 6)
            For Each r As DataGridViewRow In G.BaseRows
                r.Height = G.RowTemplate.Height
            Next
        End Set
    End Property
    Default Public ReadOnly Property Item(index As Integer) As Row
        Get
            Return New Row(G, index)
        End Get
    End Property
End Class

Public Class C1FlexGrid
    Inherits DataGridView

    Private _source As Object
    Private _redraw As Boolean = True
    Private _selectionMode As SelectionModeEnum
    Private _allowDragging As AllowDraggingEnum
    Private _columnInfo, _styleInfo As String

    Public Event BeforeEdit(sender As Object, e As RowColEventArgs)
    Public Event AfterEdit(sender As Object, e As RowColEventArgs)
    Public Event AfterSelChange(sender As Object, e As EventArgs)
    Public Event AfterSort(sender As Object, e As SortColEventArgs)

    Public ReadOnly Property Cols As ColumnCollection
    Public Shadows ReadOnly Property Rows As RowCollection
    Public ReadOnly Property Styles As CellStyleCollection
    ''' <summary>記録するだけ（DataGridView はつまみの移動中も描き直す）。</summary>
    Public Property ScrollOptions As ScrollFlags
    ''' <summary>MoveAcrossOut: Enter で右のセル、行末で次の行、最後のセルの次はグリッドの外へ。</summary>
    Public Property KeyActionEnter As KeyActionEnum
    ''' <summary>False なら DataSource の ColumnInfo にない列を非表示で足す。</summary>
    Public Shadows Property AutoGenerateColumns As Boolean = True

    Public Sub New()
        Cols = New ColumnCollection(Me)
        Rows = New RowCollection(Me)
        Styles = New CellStyleCollection(Me)
        MyBase.AutoGenerateColumns = False
        AllowUserToAddRows = False
        AllowUserToDeleteRows = False
        EnableHeadersVisualStyles = False
        RowHeadersWidth = 20
        SelectionMode = SelectionModeEnum.Row
    End Sub

    Friend ReadOnly Property BaseRows As DataGridViewRowCollection
        Get
            Return MyBase.Rows
        End Get
    End Property

    Friend Function BaseRow(row As Integer) As DataGridViewRow
        Return MyBase.Rows(row - 1)
    End Function

    Private Function ColIndex(name As String) As Integer
        Return If(Columns.Contains(name), Columns(name).Index + 1, -1)
    End Function

    ' 行 row の列 col が結び付いた DataRowView（結び付いていなければ Nothing）と、その列名
    Private Function Bound(row As Integer, col As Integer, ByRef prop As String) As DataRowView
        prop = Columns(col - 1).DataPropertyName
        Return If(prop = "", Nothing, TryCast(BaseRow(row).DataBoundItem, DataRowView))
    End Function

    ''' <summary>セルの値。行 0 は見出し。DBNull は Nothing で返す。書くと結び付いた DataRow に入る。</summary>
    Default Public Shadows Property Item(row As Integer, col As Integer) As Object
        Get
            If row < 1 Then Return Cols(col).Caption
            ' Cells in the fixed column always read as Nothing here, while C1FlexGrid keeps values
            ' in fixed cells.
            If col < 1 Then Return Nothing
            Dim prop As String = Nothing
            Dim drv = Bound(row, col, prop)
            Dim v = If(drv Is Nothing, BaseRow(row).Cells(col - 1).Value, drv.Row(prop))
            Return If(IsDBNull(v), Nothing, v)
        End Get
        Set(value As Object)
            If row < 1 Then
                Cols(col).Caption = CStr(value)
                Return
            End If
            Dim prop As String = Nothing
            Dim drv = Bound(row, col, prop)
            If drv Is Nothing Then
                BaseRow(row).Cells(col - 1).Value = value
            Else
                drv.Row(prop) = If(value, DBNull.Value)
            End If
        End Set
    End Property

    Default Public Shadows Property Item(row As Integer, colName As String) As Object
        Get
            Return Me(row, ColIndex(colName))
        End Get
        Set(value As Object)
            Me(row, ColIndex(colName)) = value
        End Set
    End Property

    ''' <summary>DataTable か DataView を結び付ける。同じ名前の列に結び付け、足りない列は足す。</summary>
    Public Shadows Property DataSource As Object
        Get
            Return _source
        End Get
        Set(value As Object)
            _source = value
            MyBase.DataSource = Nothing
            MyBase.Rows.Clear()
            Dim t = If(TryCast(value, DataTable), TryCast(value, DataView)?.Table)
            For Each c As DataGridViewColumn In Columns
                c.DataPropertyName = If(t IsNot Nothing AndAlso t.Columns.Contains(c.Name), c.Name, "")
            Next
            If t IsNot Nothing Then
                For Each dc As DataColumn In t.Columns
                    If Not Columns.Contains(dc.ColumnName) Then
                        AddColumn(dc.ColumnName, dc.ColumnName, AutoGenerateColumns, 0, dc.DataType Is GetType(Boolean), False).DataPropertyName = dc.ColumnName
                    End If
                Next
            End If
            MyBase.DataSource = value
        End Set
    End Property

    Private Function AddColumn(name As String, caption As String, visible As Boolean, width As Integer, check As Boolean, editable As Boolean) As DataGridViewColumn
        Dim c As DataGridViewColumn
        If check Then
            c = New CheckColumn With {.Editable = editable}
        Else
            c = New DataGridViewTextBoxColumn With {.ReadOnly = Not editable}
        End If
        c.Name = name
        c.HeaderText = caption
        c.Visible = visible
        If width > 0 Then c.Width = width
        Columns.Add(c)
        Return c
    End Function

    ''' <summary>列の定義（書式は先頭の注釈）。設定すると列を作り直す。</summary>
    Public Property ColumnInfo As String
        Get
            Return _columnInfo
        End Get
        Set(value As String)
            _columnInfo = value
            Columns.Clear()
            For Each line In value.Split({vbCr, vbLf}, StringSplitOptions.RemoveEmptyEntries)
                If line.Trim = "" Then Continue For
                Dim f = (line.Trim & ":::").Split(":"c)
                Dim flags = f(3).ToUpperInvariant()
                AddColumn(f(0), If(f(1) = "", f(0), f(1)), Not flags.Contains("H"), CInt(Val(f(2))), flags.Contains("B"), flags.Contains("E"))
            Next
        End Set
    End Property

    ''' <summary>スタイルの定義（書式は先頭の注釈）。</summary>
    Public Property StyleInfo As String
        Get
            Return _styleInfo
        End Get
        Set(value As String)
            _styleInfo = value
            For Each line In value.Split({vbCr, vbLf}, StringSplitOptions.RemoveEmptyEntries)
                Dim f = line.Trim.Split({":"c}, 2)
                If f.Length < 2 Then Continue For
                For Each p In f(1).Split(";"c)
                    Dim kv = p.Split("="c)
                    ' Only BackColor is taken from each line, and other style elements are
                    ' skipped. C1FlexGrid styles also carry font, alignment, borders and more.
                    If kv(0).Trim = "BackColor" Then Styles(f(0)).BackColor = Color.FromName(kv(1).Trim)
                Next
            Next
        End Set
    End Property

    Public Function GetCellRange(row1 As Integer, col1 As Integer, Optional row2 As Integer = -1, Optional col2 As Integer = -1) As CellRange
        Return New CellRange With {.G = Me, .R1 = row1, .C1 = col1, .R2 = If(row2 < 0, row1, row2), .C2 = If(col2 < 0, col1, col2)}
    End Function

    ''' <summary>False の間は描画しない。</summary>
    Public Property Redraw As Boolean
        Get
            Return _redraw
        End Get
        Set(value As Boolean)
            _redraw = value
            If value Then Invalidate()
        End Set
    End Property

    Protected Overrides Sub OnPaint(e As PaintEventArgs)
        If _redraw Then MyBase.OnPaint(e)
    End Sub

    ''' <summary>カーソルのある行（なければ -1）。</summary>
    Public Property Row As Integer
        Get
            Return If(CurrentCell Is Nothing, -1, CurrentCell.RowIndex + 1)
        End Get
        Set(value As Integer)
            MoveTo(value, Col)
        End Set
    End Property

    ''' <summary>カーソルのある列（なければ -1）。</summary>
    Public Property Col As Integer
        Get
            Return If(CurrentCell Is Nothing, -1, CurrentCell.ColumnIndex + 1)
        End Get
        Set(value As Integer)
            MoveTo(Row, value)
        End Set
    End Property

    ''' <summary>選択の終わりの行（この代替ではカーソル行）。</summary>
    Public ReadOnly Property RowSel As Integer
        Get
            Return Row
        End Get
    End Property

    Private Sub MoveTo(row As Integer, col As Integer)
        If row < 1 Then
            CurrentCell = Nothing
            Return
        End If
        If col < 1 OrElse Not Columns(col - 1).Visible Then col = NextVisible(-1) + 1
        CurrentCell = BaseRow(row).Cells(col - 1)
    End Sub

    ' DataGridView の列番号 after より右の表示列（なければ -1）
    Private Function NextVisible(after As Integer) As Integer
        For i = after + 1 To Columns.Count - 1
            If Columns(i).Visible Then Return i
        Next
        Return -1
    End Function

    ''' <summary>行 row1～row2 を選ぶ（row1 が 1 未満なら選択を外す）。</summary>
    Public Overloads Sub [Select](row1 As Integer, col1 As Integer, row2 As Integer, col2 As Integer)
        ' col2 is never read, and RowSel still returns the cursor row afterwards. C1FlexGrid's
        ' Select also sets RowSel and ColSel to the end of the range.
        MoveTo(row1, col1)
        ClearSelection()
        For r = Math.Max(row1, 1) To row2
            BaseRow(r).Selected = True
        Next
    End Sub

    ' HitTestInfo だけでは DataGridView.HitTestInfo を指すので名前空間から書く
    Public Shadows Function HitTest(x As Integer, y As Integer) As Global.C1.Win.C1FlexGrid.HitTestInfo
        Dim h = MyBase.HitTest(x, y)
        If h.Type = DataGridViewHitTestType.None Then Return New Global.C1.Win.C1FlexGrid.HitTestInfo(-1, -1)
        Return New Global.C1.Win.C1FlexGrid.HitTestInfo(h.RowIndex + 1, h.ColumnIndex + 1)
    End Function

    Public Shadows Property SelectionMode As SelectionModeEnum
        Get
            Return _selectionMode
        End Get
        Set(value As SelectionModeEnum)
            _selectionMode = value
            MyBase.SelectionMode = DataGridViewSelectionMode.FullRowSelect
            MultiSelect = (value = SelectionModeEnum.ListBox)
        End Set
    End Property

    Public Property AllowDragging As AllowDraggingEnum
        Get
            Return _allowDragging
        End Get
        Set(value As AllowDraggingEnum)
            _allowDragging = value
            AllowUserToOrderColumns = (value <> AllowDraggingEnum.None)
        End Set
    End Property

    Friend Shared Function ToBool(v As Object) As Boolean
        If v Is Nothing OrElse IsDBNull(v) Then Return False
        Dim b As Boolean
        If Boolean.TryParse(v.ToString(), b) Then Return b
        Return Val(v.ToString()) <> 0
    End Function

    ' DataMap の文字列を表示する
    Protected Overrides Sub OnCellFormatting(e As DataGridViewCellFormattingEventArgs)
        MyBase.OnCellFormatting(e)
        If e.ColumnIndex < 0 OrElse e.RowIndex < 0 Then Return
        Dim m = TryCast(Columns(e.ColumnIndex).Tag, IDictionary)
        If m IsNot Nothing AndAlso e.Value IsNot Nothing AndAlso Not IsDBNull(e.Value) Then
            Dim k = e.Value.ToString().Trim()
            If m.Contains(e.Value) Then
                e.Value = m(e.Value)
            ElseIf m.Contains(k) Then
                e.Value = m(k)
            End If
        End If
    End Sub

    ' チェックボックスの切り替え（クリックと Space キー）
    Private Sub Toggle(row As Integer, col As Integer)
        Dim c = TryCast(Columns(col - 1), CheckColumn)
        If c Is Nothing OrElse Not c.Editable OrElse [ReadOnly] Then Return
        Dim e As New RowColEventArgs(row, col)
        RaiseEvent BeforeEdit(Me, e)
        If e.Cancel Then Return
        Me(row, col) = Not ToBool(Me(row, col))
        RaiseEvent AfterEdit(Me, New RowColEventArgs(row, col))
    End Sub

    Protected Overrides Sub OnCellContentClick(e As DataGridViewCellEventArgs)
        MyBase.OnCellContentClick(e)
        If e.RowIndex >= 0 AndAlso e.ColumnIndex >= 0 Then Toggle(e.RowIndex + 1, e.ColumnIndex + 1)
    End Sub

    Protected Overrides Sub OnKeyDown(e As KeyEventArgs)
        If e.KeyCode = Keys.Space AndAlso CurrentCell IsNot Nothing AndAlso TypeOf CurrentCell.OwningColumn Is CheckColumn Then
            Toggle(Row, Col)
            e.Handled = True
        ElseIf e.KeyCode = Keys.Enter AndAlso MoveAcross() Then
            e.Handled = True
        Else
            MyBase.OnKeyDown(e)
        End If
    End Sub

    Protected Overrides Function ProcessDialogKey(keyData As Keys) As Boolean
        If keyData = Keys.Enter AndAlso MoveAcross() Then Return True
        Return MyBase.ProcessDialogKey(keyData)
    End Function

    Private Function MoveAcross() As Boolean
        If KeyActionEnter <> KeyActionEnum.MoveAcrossOut OrElse CurrentCell Is Nothing Then Return False
        EndEdit()
        Dim n = NextVisible(CurrentCell.ColumnIndex)
        If n >= 0 Then
            CurrentCell = CurrentRow.Cells(n)
        ElseIf Row < Rows.Count - 1 Then
            MoveTo(Row + 1, 0)
        ElseIf Parent IsNot Nothing Then
            Parent.SelectNextControl(Me, True, True, True, True)
        End If
        Return True
    End Function

    ' 文字列セルの編集は DataGridView が行う。前後で BeforeEdit / AfterEdit を出す。
    Protected Overrides Sub OnCellBeginEdit(e As DataGridViewCellCancelEventArgs)
        Dim a As New RowColEventArgs(e.RowIndex + 1, e.ColumnIndex + 1)
        RaiseEvent BeforeEdit(Me, a)
        e.Cancel = a.Cancel
        MyBase.OnCellBeginEdit(e)
    End Sub

    Protected Overrides Sub OnCellEndEdit(e As DataGridViewCellEventArgs)
        MyBase.OnCellEndEdit(e)
        If _source IsNot Nothing Then BindingContext(_source).EndCurrentEdit()
        RaiseEvent AfterEdit(Me, New RowColEventArgs(e.RowIndex + 1, e.ColumnIndex + 1))
    End Sub

    Protected Overrides Sub OnSelectionChanged(e As EventArgs)
        MyBase.OnSelectionChanged(e)
        RaiseEvent AfterSelChange(Me, e)
    End Sub

    Protected Overrides Sub OnSorted(e As EventArgs)
        MyBase.OnSorted(e)
        RaiseEvent AfterSort(Me, New SortColEventArgs(If(SortedColumn Is Nothing, -1, SortedColumn.Index + 1)))
    End Sub
End Class
