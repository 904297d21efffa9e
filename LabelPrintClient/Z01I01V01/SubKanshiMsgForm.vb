Namespace Z01I01V01

    ''' <summary>
    ''' 監視メッセージ画面。ExecuteExists はプロセス全体で一つの「処理中」の印 (取込・送信などの二重実行を防ぐ)
    ''' </summary>
    Public Class SubKanshiMsgForm
        Inherits Form

        ''' <summary>処理中なら True</summary>
        Public Shared Property ExecuteExists As Boolean

    End Class

End Namespace
