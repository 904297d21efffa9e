Namespace Z01I01V01.Forms

    ''' <summary>
    ''' 他の画面に引き渡したデータを一覧で表示するダイアログ (引き継ぎ先の画面の基底)
    ''' </summary>
    Public Class HandOverForm
        Inherits BaseSubForm

        Protected ReadOnly m_List As New DataGridView With {.Dock = DockStyle.Fill, .ReadOnly = True, .AllowUserToAddRows = False}

        Public Sub New(ByVal title As String, ByVal records As DataTable)
            Text = title
            StartPosition = FormStartPosition.CenterParent
            Size = New Size(800, 400)
            Dim close As New Button With {.Text = "閉じる", .Dock = DockStyle.Bottom, .DialogResult = DialogResult.Cancel}
            Controls.Add(m_List)
            Controls.Add(close)
            CancelButton = close
            m_List.DataSource = records
        End Sub

        ''' <summary>表示しているデータ</summary>
        Public ReadOnly Property Records As DataTable
            Get
                Return CType(m_List.DataSource, DataTable)
            End Get
        End Property

    End Class

End Namespace
