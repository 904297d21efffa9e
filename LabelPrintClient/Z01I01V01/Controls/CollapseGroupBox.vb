Namespace Z01I01V01.Controls

    ''' <summary>折り畳みボタン (IsPlus: 折り畳まれている)</summary>
    Public Class CollapseBox
        Inherits Button

        ''' <summary>
        ''' False means expanded, which is the initial state.
        ''' </summary>
        Private m_IsPlus As Boolean

        ''' <summary>
        ''' A new button starts at 18 x 18 showing the minus sign, matching the expanded state.
        ''' </summary>
        Public Sub New()
            Size = New Size(18, 18)
            Text = "－"
        End Sub

        Public Property IsPlus As Boolean
            Get
                Return m_IsPlus
            End Get
            Set(value As Boolean)
                ' The caption follows the state: a full-width plus when collapsed and a full-width
                ' minus when expanded.
                m_IsPlus = value
                Text = If(value, "＋", "－")
            End Set
        End Property
    End Class

    ''' <summary>
    ''' 折り畳みできるグループボックス (折り畳むと見出しの高さだけになる)
    ''' </summary>
    Public Class CollapseGroupBox
        Inherits GroupBox

        Public Event CollapseBoxClickedEvent(ByVal sender As Object, ByVal e As EventArgs)

        ''' <summary>
        ''' ReadOnly fixes only the reference. Setting collapseBox.IsPlus directly changes the sign
        ''' but not the height.
        ''' </summary>
        Public ReadOnly collapseBox As New CollapseBox
        ''' <summary>
        ''' The height saved by Minimize and restored by Maxmize. It is written nowhere else.
        ''' </summary>
        Private m_FullHeight As Integer

        Public Property Parallel_ID As String

        Public Sub New()
            collapseBox.Location = New Point(2, 0)
            Controls.Add(collapseBox)
            ' Toggles the state first, then raises the event, so handlers already see the new
            ' height.
            AddHandler collapseBox.Click, Sub(sender, e)
                                              If collapseBox.IsPlus Then Maxmize() Else Minimize()
                                              RaiseEvent CollapseBoxClickedEvent(Me, EventArgs.Empty)
                                          End Sub
        End Sub

        ''' <summary>見出し</summary>
        Public Property Caption As String
            Get
                Return Text
            End Get
            Set(value As String)
                ' Five spaces are prefixed so the caption starts to the right of the button. The
                ' getter returns Text with those spaces, so a read value differs from the one
                ' assigned.
                Text = "     " & value
            End Set
        End Property

        ''' <summary>折り畳む</summary>
        Public Sub Minimize()
            ' Already collapsed: returning here keeps m_FullHeight from being overwritten with the
            ' collapsed height.
            If collapseBox.IsPlus Then Return
            m_FullHeight = Height
            collapseBox.IsPlus = True
            ' Collapsed height is the button height plus 4, for example 18 + 4 = 22.
            Height = collapseBox.Height + 4
        End Sub

        ''' <summary>広げる</summary>
        Public Sub Maxmize()
            ' Only a collapsed box is restored, back to the height saved at the time it was
            ' collapsed.
            If Not collapseBox.IsPlus Then Return
            collapseBox.IsPlus = False
            Height = m_FullHeight
        End Sub
    End Class

End Namespace
