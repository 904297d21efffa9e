''' <summary>
''' Shows a progress dialog while the owner form's ProcessWithWaitingForm runs on a separate STA
''' thread started from Load. That thread receives this form, so the work can report progress
''' through FullRecord and ReadRecord. When the work returns, its Boolean sets DialogResult to OK or
''' Cancel. Meanwhile a timer animates the dots after the status text and shows the current time.
''' </summary>
Public Class waitingForm

  Public m_OwnerForm As DataImportExportForm

  '''時間を記録するカウンタ
  Private count As Integer

  Public Sub New(ByVal argOwnerForm As DataImportExportForm)
    Me.InitializeComponent()

    m_OwnerForm = argOwnerForm

  End Sub

  ' 処理を開始します。
  Private Sub StartProcess()

    If m_OwnerForm.ProcessWithWaitingForm(Me) Then
      Me.DialogResult = Windows.Forms.DialogResult.OK
    Else
      Me.DialogResult = Windows.Forms.DialogResult.Cancel
    End If
  End Sub


  Private m_Msg As String = String.Empty
  Private m_Thread As System.Threading.Thread
  Private Sub WaitingForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

    Label1.Text = "処理中・・・"

    m_Thread = New System.Threading.Thread(AddressOf StartProcess)
    ' The apartment state is set before Start because it cannot be changed once the thread is
    ' running.
    m_Thread.SetApartmentState(Threading.ApartmentState.STA)
    m_Thread.Start()

    Me.NewTimer.Start()
  End Sub

  ' 全レコード数を表すプロパティ
  Public Property FullRecord()
    Get
      Return Me.ProgressBar1.Maximum
    End Get
    Set(ByVal Value)
      Counter.Text = Value.ToString
      Label2.Refresh()  '<-- 暫定！！ 
      Counter.Refresh()
      Me.ProgressBar1.Maximum = Value
    End Set
  End Property

  ' レコードの読込数を表すプロパティ
  Public Property ReadRecord()
    Get
      Return Me.ProgressBar1.Value
    End Get
    Set(ByVal Value)
      ' ProgressBar rejects a Value outside Minimum to Maximum, so FullRecord must be set before
      ' larger read counts are assigned here.
      Me.ProgressBar1.Value = Value
      NCounter.Text = Value.ToString
      NCounter.Refresh()
      Me.Refresh()
    End Set
  End Property


  Private Sub NewTimerTick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NewTimer.Tick

    ' Cycles the text through zero to three dots; Load starts at three dots, so the first tick
    ' goes back to "処理中".
    If Label1.Text = "処理中" Then
        Label1.Text = "処理中・"
    ElseIf Label1.Text = "処理中・" Then
        Label1.Text = "処理中・・"
    ElseIf Label1.Text = "処理中・・" Then
        Label1.Text = "処理中・・・"
    ElseIf Label1.Text = "処理中・・・" Then
        Label1.Text = "処理中"
    End If
    Label3.Text = DateTime.Now.ToLongTimeString
    Label3.Refresh()
    NCounter.Refresh()
    Label1.Refresh()
    Me.Refresh()
  End Sub

End Class
