Namespace My

    Partial Friend Class MyApplication

        Public Sub New()
            MyBase.New(Global.Microsoft.VisualBasic.ApplicationServices.AuthenticationMode.ApplicationDefined)
            Me.IsSingleInstance = True
            Me.EnableVisualStyles = True
            Me.SaveMySettingsOnExit = True
            Me.ShutdownStyle = Global.Microsoft.VisualBasic.ApplicationServices.ShutdownMode.AfterMainFormCloses
        End Sub

        ''' <summary>コマンドライン: 入出力区分 (1: 取込, 2: 出力) データパターン (1～6) プログラムID。省略時は 1 1 420107Z01T01V02</summary>
        Protected Overrides Sub OnCreateMainForm()
            Dim args As String() = Me.CommandLineArgs.Concat({"1", "1", "420107Z01T01V02"}.Skip(Me.CommandLineArgs.Count)).ToArray()
            Me.MainForm = New Global.jp.pelrora.LabelPrintClient.Z01T01V02.DataImportExportForm(args(0), args(1), args(2))
        End Sub

    End Class

End Namespace
