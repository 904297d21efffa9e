Namespace Z01I01V01.Utility

    ''' <summary>運賃計算の結果 (Result: 計算できたか)</summary>
    Public Interface IUnchinResult
        ''' <summary>
        ''' False when the tariff lacked the row needed; the amounts are then left at their
        ''' defaults.
        ''' </summary>
        ReadOnly Property Result As Boolean
    End Interface

End Namespace
