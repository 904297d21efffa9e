Imports Byd.Connection
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Configuration

Namespace Z01I01V01.Entity

    ''' <summary>郵便番号一覧 (郵便番号ごとの配達局)</summary>
    Public Class T021PostalCodeList

        Public Shared Function SelectDataFromPostalCode(ByVal zip As String) As DataTable
            Return Fill("SELECT * FROM T021PostalCodeList WHERE PslNum = :zip", "zip", zip)
        End Function

    End Class

End Namespace
