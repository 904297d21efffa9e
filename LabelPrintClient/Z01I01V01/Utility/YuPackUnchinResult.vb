Namespace Z01I01V01.Utility

    ''' <summary>ゆうパックの運賃 (円)。計算できなければ Result が False で金額は 0</summary>
    Public Class YuPackUnchinResult
        Implements IUnchinResult

        ''' <summary>
        ''' Only Result is reachable through IUnchinResult; the amount fields below need this
        ''' concrete type.
        ''' </summary>
        Public Property Result As Boolean Implements IUnchinResult.Result
        ''' <summary>
        ''' The amounts are plain integer fields, so each reads 0 unless the calculation sets it.
        ''' </summary>
        Public Unchin_amn, fukurounchin_amn, Kihonryokin_amn, Warimashi_amn, horei_amn, Waribiki_amn, Yuubinsyokei_amn As Integer
        Public Daibiki_hikikae_amn, chosei_amn, Sonota_amn, unchinshohizei_amn, Ryosyu_amn As Integer
    End Class

End Namespace
