Imports jp.pelrora.LabelPrintClient.Z01I01V01.Configuration

Namespace Z01I01V01

    ''' <summary>
    ''' 出荷先の監視の表示 (監視しているグループと監視を始めた時刻、間隔) と、画面をまたいで共有する実行中の状態
    ''' </summary>
    Public Class SubKanshiMsgForm
        Inherits Form

        ''' <summary>削除・印刷など、同時に一つしか行えない処理の実行中</summary>
        Public Shared ExecuteExists As Boolean
        ''' <summary>監視を始めた時刻 (正時)</summary>
        Public Shared LoadTime As Date
        ''' <summary>監視の間隔 (分、0 は監視しない)</summary>
        Public Shared KanshiInterval As Integer

        Private ReadOnly m_Message As New Label With {.Dock = DockStyle.Fill, .TextAlign = ContentAlignment.MiddleCenter}

        Public Sub New()
            Text = "監視"
            ClientSize = New Size(320, 60)
            Controls.Add(m_Message)
            ' The text is a snapshot taken when the form is built. Later changes to the shared
            ' fields appear only after RefreshForm.
            m_Message.Text = MessageText()
        End Sub

        Private Shared Function MessageText() As String
            ' An interval of 0 means not monitoring, whatever LoadTime holds.
            If KanshiInterval = 0 Then Return "監視していません"
            ' The time is shown as yyyy/MM/dd HH:mm, and the interval as a plain number of
            ' minutes.
            Return SystemContext.LoginGroupNM & " を " & LoadTime.ToString("yyyy/MM/dd HH:mm") & " から " & KanshiInterval & " 分ごとに監視しています"
        End Function

        ''' <summary>開いている監視の表示を今の状態にする</summary>
        Public Shared Sub RefreshForm()
            ' ToList copies the open forms before the loop, and each open instance is updated.
            ' Setting label text must happen on the UI thread.
            For Each form As SubKanshiMsgForm In Application.OpenForms.OfType(Of SubKanshiMsgForm)().ToList()
                form.m_Message.Text = MessageText()
            Next
        End Sub

    End Class

End Namespace
