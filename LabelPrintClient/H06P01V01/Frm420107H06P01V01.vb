Imports jp.pelrora.LabelPrintClient.Z01I01V01.Forms

Namespace H06P01V01

    ''' <summary>420107H06P01V01 集約処理 (呼び出し元が T070WrkTblFwdDat (420107H06P01V01) に置いた発送予定データを表示する)</summary>
    Public Class Frm420107H06P01V01
        Inherits HandOverForm

        ''' <param name="screenId">呼び出し元の画面 ID</param>
        ''' <param name="mode">呼び出し元の起動モード</param>
        Public Sub New(ByVal screenId As String, ByVal mode As Integer)
            MyBase.New("集約処理 (" & screenId & " 起動モード " & mode & ")", ForwardedShipments("420107H06P01V01"))
        End Sub

    End Class

End Namespace
