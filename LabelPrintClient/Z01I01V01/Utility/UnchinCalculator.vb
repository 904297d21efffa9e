Namespace Z01I01V01.Utility

    ''' <summary>
    ''' 運賃計算
    ''' </summary>
    Public Class UnchinCalculator

        ''' <summary>郵便 (定形外) の重量の区切り (g) と基本料金</summary>
        Private Shared ReadOnly YubinRyokin(,) As Integer = {{50, 140}, {100, 180}, {150, 270}, {250, 320}, {500, 510}, {1000, 750}, {2000, 1040}, {4000, 1350}}
        ''' <summary>規格外 (郵便種別 9 / 定形外規格外フラグ) の重量の区切り (g) と基本料金</summary>
        Private Shared ReadOnly KikakugaiRyokin(,) As Integer = {{50, 260}, {100, 290}, {150, 390}, {250, 450}, {500, 660}, {1000, 920}, {2000, 1350}, {4000, 1750}}

        ''' <summary>
        ''' 郵便の運賃 (重量の区切りの基本料金 + 書留・速達・代引の加算)。4kg を超えると計算しない (Result = False)
        ''' </summary>
        Public Shared Function CalculateYubinUnchin(ByVal param As YubinUnchinParameter) As YubinUnchinResult
            Dim result As New YubinUnchinResult
            Dim table(,) As Integer = If(param.yubin_sbt = "9" OrElse param.teikeigaikikakugai_flg = "1", KikakugaiRyokin, YubinRyokin)
            For i As Integer = 0 To table.GetUpperBound(0)
                If param.shohin_jyuryo_amn <= table(i, 0) Then
                    result.sikichi_jyuryo_amn = table(i, 0)
                    result.kihonryokin_amn = table(i, 1)
                    result.Result = True
                    Exit For
                End If
            Next
            If Not result.Result Then Return result
            Select Case param.kakitome_security_sbt
                Case "1" : result.kakitome_amn = 480
                Case "2" : result.kakitome_amn = 350
            End Select
            If param.haitatsushitei_sbt = "1" Then result.sokutatsushitei_amn = If(param.shohin_jyuryo_amn <= 250, 300, 400)
            If Core.ReplaceNullValueAsString(param.daibiki_sbt, "0") <> "0" Then result.daibiki_hikikae_amn = 290
            result.unchin_amn = result.kihonryokin_amn
            result.yuubinsyokei_amn = result.kihonryokin_amn + result.kakitome_amn + result.sokutatsushitei_amn + result.daibiki_hikikae_amn
            result.ryosyu_amn = result.yuubinsyokei_amn
            Return result
        End Function

    End Class

End Namespace
