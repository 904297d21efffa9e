Namespace Z01I01V01.Utility

    ''' <summary>郵便運賃計算の結果 (金額は円)</summary>
    Public Class YubinUnchinResult
        ''' <summary>計算できたとき True</summary>
        Public Result As Boolean
        ''' <summary>
        ''' Every amount is an integer field that defaults to 0, so a result whose calculation fails
        ''' reads as zero amounts unless something else sets them.
        ''' </summary>
        Public unchin_amn As Integer
        Public kihonryokin_amn As Integer
        Public kakitome_amn As Integer
        Public sokutatsushitei_amn As Integer
        Public daibiki_hikikae_amn As Integer
        Public waribiki_amn As Integer
        Public warimashi_amn As Integer
        Public sonota_amn As Integer
        Public ryosyu_amn As Integer
        Public yuubinsyokei_amn As Integer
        ''' <summary>料金の区切りの重量 (g)</summary>
        Public sikichi_jyuryo_amn As Integer
    End Class

End Namespace
