Imports Byd.Connection
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Configuration

Namespace Z01I01V01.Entity

    ''' <summary>
    ''' 郵便局 (事業所) マスタ
    ''' </summary>
    Public Class T021Office

        Public Function GetT021OfficeData(ByVal corCod As String, ByVal obsCod As String) As DataTable
            Return Fill("SELECT * FROM T021Office WHERE CorCod = :cor AND OBsCod = :obs", "cor", corCod, "obs", obsCod)
        End Function

    End Class

End Namespace
