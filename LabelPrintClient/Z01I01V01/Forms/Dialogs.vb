Imports ActiveReport = DataDynamics.ActiveReports.ActiveReport

Namespace Z01I01V01.Forms

    ''' <summary>
    ''' 処理中の表示。表示されると呼び出し元の ProcessWithWaitingForm で Name の処理を実行し、
    ''' 成功なら OK、失敗なら Cancel で閉じる
    ''' </summary>
    Public Class WaitingForm
        Inherits Form

        Private ReadOnly m_Owner As BaseControl
        Private ReadOnly m_Message As New Label

        Public Sub New(ByVal owner As BaseControl)
            m_Owner = owner
            Text = "処理中"
            FormBorderStyle = FormBorderStyle.FixedDialog
            ControlBox = False
            StartPosition = FormStartPosition.CenterParent
            ClientSize = New Size(320, 80)
            m_Message.Dock = DockStyle.Fill
            m_Message.TextAlign = ContentAlignment.MiddleCenter
            m_Message.Text = "処理中・・・"
            Controls.Add(m_Message)
        End Sub

        Public Sub SetMessage(ByVal message As String)
            m_Message.Text = message
            m_Message.Refresh()
        End Sub

        Protected Overrides Sub OnShown(ByVal e As EventArgs)
            MyBase.OnShown(e)
            Refresh()
            DialogResult = If(m_Owner.ProcessWithWaitingForm(Me), DialogResult.OK, DialogResult.Cancel)
        End Sub
    End Class

    ''' <summary>
    ''' 日付の選択 (OK で SelectDate に選んだ日付)
    ''' </summary>
    Public Class SubDateForm
        Inherits Form

        Private ReadOnly m_Calendar As New MonthCalendar

        Public Property SelectDate As Date = Date.Today

        Public Sub New()
            Text = "日付選択"
            FormBorderStyle = FormBorderStyle.FixedDialog
            StartPosition = FormStartPosition.CenterParent
            MaximizeBox = False
            MinimizeBox = False
            m_Calendar.MaxSelectionCount = 1
            m_Calendar.Location = New Point(8, 8)
            Dim ok As New Button With {.Text = "OK", .DialogResult = DialogResult.OK}
            Dim cancel As New Button With {.Text = "キャンセル", .DialogResult = DialogResult.Cancel}
            Controls.Add(m_Calendar)
            ok.Location = New Point(8, m_Calendar.Bottom + 8)
            cancel.Location = New Point(ok.Right + 8, ok.Top)
            Controls.Add(ok)
            Controls.Add(cancel)
            AcceptButton = ok
            CancelButton = cancel
            ClientSize = New Size(Math.Max(m_Calendar.Width, cancel.Right) + 16, ok.Bottom + 8)
            AddHandler m_Calendar.DateSelected, Sub(sender, e)
                                                    SelectDate = e.Start
                                                    DialogResult = DialogResult.OK
                                                End Sub
        End Sub

        Protected Overrides Sub OnFormClosing(ByVal e As FormClosingEventArgs)
            If DialogResult = DialogResult.OK Then SelectDate = m_Calendar.SelectionStart.Date
            MyBase.OnFormClosing(e)
        End Sub
    End Class

    ''' <summary>
    ''' 印刷プレビュー (実行済みの帳票の内容を表示し、印刷できる)
    ''' </summary>
    Public Class PrintPreviewForm
        Inherits Form

        Public Shared Sub ShowViewer(ByVal report As ActiveReport)
            Using form As New PrintPreviewForm
                Dim text As New TextBox With {.Multiline = True, .ReadOnly = True, .ScrollBars = ScrollBars.Both, .WordWrap = False,
                                              .Dock = DockStyle.Fill, .Font = New Font(FontFamily.GenericMonospace, 9),
                                              .Text = report.Document.Text.Replace(ControlChars.FormFeed, "")}
                Dim print As New Button With {.Text = "印刷", .Dock = DockStyle.Top}
                AddHandler print.Click, Sub(sender, e) report.Document.Print()
                form.Text = "印刷プレビュー"
                form.Size = New Size(900, 600)
                form.Controls.Add(text)
                form.Controls.Add(print)
                form.ShowDialog()
            End Using
        End Sub
    End Class

End Namespace
