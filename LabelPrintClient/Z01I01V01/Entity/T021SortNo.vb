Imports Byd.Connection
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Configuration

Namespace Z01I01V01.Entity

    ''' <summary>区分番号 (郵便番号ごとの区分番号と配達局)</summary>
    Public Class T021SortNo

        Public Shared Function FindByPrimaryKey(ByVal zip As String) As DataTable
            ' The zip is used as given; unlike T021PostalCodeList, hyphens are not stripped here.
            Return Fill("SELECT * FROM T021SortNo WHERE PslNum = :zip", "zip", zip)
        End Function

    End Class

End Namespace
