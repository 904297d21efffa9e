Partial Class waitingForm
  Inherits System.Windows.Forms.Form

  Private components As System.ComponentModel.IContainer
  Friend WithEvents ProgressBar1 As System.Windows.Forms.ProgressBar
  Friend WithEvents Label1 As System.Windows.Forms.Label
  Friend WithEvents Counter As System.Windows.Forms.Label
  Friend WithEvents NCounter As System.Windows.Forms.Label
  Friend WithEvents Label2 As System.Windows.Forms.Label
  Friend WithEvents NewTimer As System.Windows.Forms.Timer
  Friend WithEvents Label3 As System.Windows.Forms.Label

  ''' <summary>重新定义Dispose方法以清除组件列表。</summary>
  Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)

    If disposing Then
      If Not (Me.components Is Nothing) Then
        Me.components.Dispose()
      End If
    End If
    MyBase.Dispose(disposing)

  End Sub

  <System.Diagnostics.DebuggerStepThrough()> _
  Private Sub InitializeComponent()
    Me.components = New System.ComponentModel.Container
    Me.ProgressBar1 = New System.Windows.Forms.ProgressBar
    Me.Label1 = New System.Windows.Forms.Label
    Me.Counter = New System.Windows.Forms.Label
    Me.NCounter = New System.Windows.Forms.Label
    Me.Label2 = New System.Windows.Forms.Label
    Me.Label3 = New System.Windows.Forms.Label
    Me.NewTimer = New System.Windows.Forms.Timer(Me.components)
    Me.SuspendLayout()
    '
    'ProgressBar1
    '
    Me.ProgressBar1.Location = New System.Drawing.Point(8, 48)
    Me.ProgressBar1.Name = "ProgressBar1"
    Me.ProgressBar1.Size = New System.Drawing.Size(320, 32)
    Me.ProgressBar1.TabIndex = 0
    '
    'Label1
    '
    Me.Label1.CausesValidation = False
    Me.Label1.Font = New System.Drawing.Font("MS UI Gothic", 18.0!, System.Drawing.FontStyle.Bold)
    Me.Label1.ForeColor = System.Drawing.SystemColors.HotTrack
    Me.Label1.Location = New System.Drawing.Point(8, 8)
    Me.Label1.Name = "Label1"
    Me.Label1.Size = New System.Drawing.Size(320, 32)
    Me.Label1.TabIndex = 1
    Me.Label1.Text = "処理中"
    Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
    '
    'Counter
    '
    Me.Counter.ForeColor = System.Drawing.SystemColors.HotTrack
    Me.Counter.Location = New System.Drawing.Point(74, 83)
    Me.Counter.Name = "Counter"
    Me.Counter.Size = New System.Drawing.Size(56, 16)
    Me.Counter.TabIndex = 2
    Me.Counter.Text = "Counter"
    Me.Counter.TextAlign = System.Drawing.ContentAlignment.MiddleRight
    Me.Counter.Visible = False
    '
    'NCounter
    '
    Me.NCounter.ForeColor = System.Drawing.SystemColors.HotTrack
    Me.NCounter.Location = New System.Drawing.Point(12, 83)
    Me.NCounter.Name = "NCounter"
    Me.NCounter.Size = New System.Drawing.Size(56, 16)
    Me.NCounter.TabIndex = 3
    Me.NCounter.Text = "NCounter"
    Me.NCounter.TextAlign = System.Drawing.ContentAlignment.MiddleRight
    Me.NCounter.Visible = False
    '
    'Label2
    '
    Me.Label2.ForeColor = System.Drawing.SystemColors.HotTrack
    Me.Label2.Location = New System.Drawing.Point(360, 56)
    Me.Label2.Name = "Label2"
    Me.Label2.Size = New System.Drawing.Size(40, 16)
    Me.Label2.TabIndex = 4
    Me.Label2.Text = "/"
    Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
    '
    'Label3
    '
    Me.Label3.ForeColor = System.Drawing.SystemColors.HotTrack
    Me.Label3.Location = New System.Drawing.Point(336, 8)
    Me.Label3.Name = "Label3"
    Me.Label3.Size = New System.Drawing.Size(88, 16)
    Me.Label3.TabIndex = 5
    Me.Label3.Text = "Label3"
    Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
    '
    'NewTimer
    '
    Me.NewTimer.Interval = 1000
    '
    'waitingForm
    '
    Me.AccessibleRole = System.Windows.Forms.AccessibleRole.None
    Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
    Me.BackColor = System.Drawing.Color.PowderBlue
    Me.CausesValidation = False
    Me.ClientSize = New System.Drawing.Size(344, 104)
    Me.ControlBox = False
    Me.Controls.Add(Me.Label3)
    Me.Controls.Add(Me.NCounter)
    Me.Controls.Add(Me.Counter)
    Me.Controls.Add(Me.Label1)
    Me.Controls.Add(Me.ProgressBar1)
    Me.Controls.Add(Me.Label2)
    Me.Cursor = System.Windows.Forms.Cursors.WaitCursor
    Me.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
    Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
    Me.KeyPreview = True
    Me.MaximizeBox = False
    Me.MinimizeBox = False
    Me.Name = "waitingForm"
    Me.Opacity = 0.99
    Me.ShowInTaskbar = False
    Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
    Me.Text = "処理中"
    Me.ResumeLayout(False)

  End Sub

End Class
