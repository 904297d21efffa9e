Imports ActiveReport = DataDynamics.ActiveReports.ActiveReport

Namespace Z01I01V01.Forms

    ''' <summary>
    ''' 処理中の表示。表示されると呼び出し元の ProcessWithWaitingForm で Name の処理を実行し、
    ''' 成功なら OK、失敗なら Cancel で閉じる
    ''' </summary>
    Public Class WaitingForm
        Inherits Form

        ''' <summary>
        ''' The form whose ProcessWithWaitingForm does the work.
        ''' </summary>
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
            ' Refresh repaints at once, because the UI thread stays busy with the work.
            m_Message.Refresh()
        End Sub

        Protected Overrides Sub OnShown(ByVal e As EventArgs)
            MyBase.OnShown(e)
            ' Paints the message before the work starts.
            Refresh()
            ' The work runs on the UI thread inside OnShown. When the form is shown with
            ' ShowDialog, setting DialogResult closes it.
            DialogResult = If(m_Owner.ProcessWithWaitingForm(Me), DialogResult.OK, DialogResult.Cancel)
        End Sub
    End Class

    ''' <summary>
    ''' 日付の選択 (月の日付ボタンから選ぶ。OK で SelectDate に選んだ日付)
    ''' </summary>
    Public Class SubDateForm
        Inherits Form

        Private ReadOnly m_Month As New Label With {.Location = New Point(40, 8), .Size = New Size(170, 24), .TextAlign = ContentAlignment.MiddleCenter}
        Private ReadOnly m_Days As New List(Of Button)
        ''' <summary>
        ''' The first day of the shown month. The arrow buttons move relative to it.
        ''' </summary>
        Private m_First As Date

        Public Property SelectDate As Date = Date.Today

        Public Sub New()
            Text = "日付選択"
            FormBorderStyle = FormBorderStyle.FixedDialog
            StartPosition = FormStartPosition.CenterParent
            MaximizeBox = False
            MinimizeBox = False
            Dim previous As New Button With {.Text = "◀", .Location = New Point(8, 8), .Size = New Size(30, 24)}
            Dim [next] As New Button With {.Text = "▶", .Location = New Point(212, 8), .Size = New Size(30, 24)}
            ' AddMonths on the first of a month never has to clamp the day.
            AddHandler previous.Click, Sub(sender, e) ShowMonth(m_First.AddMonths(-1))
            AddHandler [next].Click, Sub(sender, e) ShowMonth(m_First.AddMonths(1))
            Controls.AddRange(New Control() {previous, m_Month, [next]})
            For i As Integer = 0 To 6
                Controls.Add(New Label With {.Text = "日月火水木金土".Substring(i, 1), .Location = New Point(8 + i * 34, 38), .Size = New Size(32, 18),
                                             .TextAlign = ContentAlignment.MiddleCenter})
            Next
            ' 42 buttons make 6 weeks of 7 days, enough for any month on any starting weekday.
            For i As Integer = 0 To 41
                Dim day As New Button With {.Location = New Point(8 + (i Mod 7) * 34, 58 + (i \ 7) * 26), .Size = New Size(32, 24)}
                AddHandler day.Click, Sub(sender, e)
                                          ' The Tag holds the Date set by ShowMonth.
                                          SelectDate = CDate(CType(sender, Button).Tag)
                                          DialogResult = DialogResult.OK
                                      End Sub
                m_Days.Add(day)
                Controls.Add(day)
            Next
            Dim cancel As New Button With {.Text = "キャンセル", .DialogResult = DialogResult.Cancel, .Location = New Point(162, 218), .Size = New Size(80, 24)}
            Controls.Add(cancel)
            CancelButton = cancel
            ClientSize = New Size(250, 250)
            ' Opens on the current month. SelectDate keeps its old value if the user cancels.
            ShowMonth(Date.Today)
        End Sub

        ''' <summary>day を含む月の日付ボタンを並べる</summary>
        Private Sub ShowMonth(ByVal day As Date)
            m_First = New Date(day.Year, day.Month, 1)
            m_Month.Text = m_First.ToString("yyyy年M月")
            ' Steps back to the Sunday on or before the first, since Sunday's DayOfWeek is 0. For
            ' example, a month that starts on a Wednesday (3) begins the grid 3 days earlier.
            Dim start As Date = m_First.AddDays(-CInt(m_First.DayOfWeek))
            For i As Integer = 0 To 41
                Dim d As Date = start.AddDays(i)
                m_Days(i).Text = d.Day.ToString()
                m_Days(i).Tag = d
                ' Days outside the month are hidden, but they keep their grid positions.
                m_Days(i).Visible = d.Month = m_First.Month
            Next
        End Sub
    End Class

    ''' <summary>
    ''' 印刷プレビュー (実行済みの帳票の内容を表示し、印刷できる)
    ''' </summary>
    Public Class PrintPreviewForm
        Inherits Form

        Public Shared Sub ShowViewer(ByVal report As ActiveReport)
            Using form As New PrintPreviewForm
                ' Shows the document's text in a monospaced font with form feeds removed, so pages
                ' run on continuously.
                Dim text As New TextBox With {.Multiline = True, .ReadOnly = True, .ScrollBars = ScrollBars.Both, .WordWrap = False,
                                              .Dock = DockStyle.Fill, .Font = New Font(FontFamily.GenericMonospace, 9),
                                              .Text = report.Document.Text.Replace(ControlChars.FormFeed, "")}
                Dim print As New Button With {.Text = "印刷", .Dock = DockStyle.Top}
                ' Prints the report's own document, not the text shown.
                AddHandler print.Click, Sub(sender, e) report.Document.Print()
                form.Text = "印刷プレビュー"
                form.Size = New Size(900, 600)
                form.Controls.Add(text)
                form.Controls.Add(print)
                ' Using disposes the form once the modal dialog closes.
                form.ShowDialog()
            End Using
        End Sub
    End Class

End Namespace
