Imports Byd.Connection
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Configuration

Namespace Z01I01V01.Entity

    ''' <summary>郵便種別等→貨物商品・郵便分類の変換</summary>
    Public Class T070ConvrnPslClaCgoPdt

        ''' <summary>追跡番号の先頭2桁を郵便分類コードとする行があれば True (yubinBunruiCd にその分類)</summary>
        Public Shared Function GetYubinBunruiCD(ByVal tsuisekiNo As String, ByRef yubinBunruiCd As String) As Boolean
            Dim code As String = If(tsuisekiNo, String.Empty).Trim()
            ' Nothing or whitespace-only input fails here, and yubinBunruiCd keeps its old value
            ' whenever False is returned.
            If code.Length < 2 Then Return False
            ' Only the first two characters are looked up, e.g. " AB123" trims to AB123 and
            ' queries AB.
            Dim row As DataRow = FirstRow("SELECT yuubin_bunrui_cd FROM T070ConvrnPslClaCgoPdt WHERE yuubin_bunrui_cd = :cd", "cd", code.Substring(0, 2))
            If row Is Nothing Then Return False
            yubinBunruiCd = row(0).ToString()
            Return True
        End Function

    End Class

End Namespace
