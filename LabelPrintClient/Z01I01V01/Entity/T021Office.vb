Imports Byd.Connection
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Configuration

Namespace Z01I01V01.Entity

    ''' <summary>
    ''' 郵便局 (事業所) マスタ
    ''' </summary>
    Public Class T021Office

        Public Function GetT021OfficeData(ByVal corCod As String, ByVal obsCod As String) As DataTable
            ' Both codes must match exactly; an empty table means no such office.
            Return Fill("SELECT * FROM T021Office WHERE CorCod = :cor AND OBsCod = :obs", "cor", corCod, "obs", obsCod)
        End Function


        ''' <summary>事業所名の事業所</summary>
        Public Function GetT021OfficeDataByName(ByVal officeName As String) As DataTable
            ' Exact name match only; no partial search.
            Return Fill("SELECT * FROM T021Office WHERE OfficeName = :nm", "nm", officeName)
        End Function

        ''' <summary>名称・郵便番号・住所の一致する事業所 (空の条件は使わない)</summary>
        Public Shared Function GetOfficeData(ByVal officeName As String, ByVal zip As String, ByVal address As String) As DataTable
            ' Each argument disables its own condition when empty or Nothing, e.g. ("", zip, "")
            ' filters by postal code alone; all three empty return every office.
            Return Fill("SELECT * FROM T021Office WHERE (:nm = '' OR OfficeName = :nm) AND (:zip = '' OR OfficeZip = :zip) AND (:adr = '' OR OfficeJyusho = :adr)",
                        "nm", If(officeName, String.Empty), "zip", If(zip, String.Empty), "adr", If(address, String.Empty))
        End Function

    End Class

End Namespace
