Namespace Z01I01V01.Utility

    ''' <summary>共通の定数</summary>
    Public Class CommonConst
        ''' <summary>タイ輸送キャンペーンの受付中 (終了)</summary>
        Public Const IS_TAI_YUSO_ACCEPTION As Boolean = False
    End Class

End Namespace
