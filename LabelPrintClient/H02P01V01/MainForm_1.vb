Namespace H02P01V01

    ''' <summary>420107H02P01V01 発送予定データ入力 (外部予約連携を使う会員の画面。表示は MainForm と同じ)</summary>
    Public Class MainForm_1
        Inherits MainForm

        Public Sub New(ByVal mode As Integer, ByVal entryType As String)
            MyBase.New(mode, entryType)
            ' The base constructor has already set the title from mode, so the suffix follows it,
            ' e.g. "発送予定データ入力 (修正) 予約連携".
            Text &= " 予約連携"
        End Sub

    End Class

End Namespace
