' 一時: part 001 の取込・出力画面 (DataImportExportForm) がまだビルドできないあいだ、ファイル取り込み・出力の呼び出しを
' つないでおく仮の画面 (何も取り込まず、取込件数 0)。part 001 がビルドできたら、このファイルを消して
' FileInput / FileOutput を DataImportExportForm に向ける。
Namespace Z01T01V02

    Public Class Frm420107Z01T01V02_F01
        Inherits HandOverForm

        Public StartMode As Integer
        Public piImportCnt As Integer

        Public Sub New(ByVal inOutKbn As String, ByVal dataType As String, ByVal programId As String)
            MyBase.New("データ取込・出力 (part 001 未結合)", Nothing)
        End Sub

    End Class

End Namespace
