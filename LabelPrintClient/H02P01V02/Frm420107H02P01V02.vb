Imports jp.pelrora.LabelPrintClient.Z01I01V01.Forms

Namespace H02P01V02

    ''' <summary>420107H02P01V02 一括変更 (呼び出し元が T070WrkTblFwdDat (420107H02P01V02) に置いた発送予定データを表示する)</summary>
    Public Class Frm420107H02P01V02
        Inherits HandOverForm

        Public Sub New()
            ' The key must equal the screen ID the caller stored the data under, which keeps this
            ' screen's rows apart from other screens'.
            MyBase.New("一括変更", ForwardedShipments("420107H02P01V02"))
        End Sub

    End Class

End Namespace
