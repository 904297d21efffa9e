Namespace My

    Partial Friend Class MyApplication

        Public Sub New()
            MyBase.New(Global.Microsoft.VisualBasic.ApplicationServices.AuthenticationMode.ApplicationDefined)
            Me.IsSingleInstance = True
            Me.EnableVisualStyles = True
            Me.SaveMySettingsOnExit = True
            Me.ShutdownStyle = Global.Microsoft.VisualBasic.ApplicationServices.ShutdownMode.AfterMainFormCloses
        End Sub

        ''' <summary>起動モード (コマンドラインの第1引数、なければ "0") で一覧画面を開く</summary>
        Protected Overrides Sub OnCreateMainForm()
            Me.MainForm = New Global.jp.pelrora.LabelPrintClient.Deletion.CustomerDataInquiryForm(If(Me.CommandLineArgs.Count > 0, Me.CommandLineArgs(0), "0"))
        End Sub

    End Class

End Namespace
