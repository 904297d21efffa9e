Namespace Z01I01V01.Entity

    ''' <summary>郵便番号一覧 (郵便番号ごとの地方公共団体コード、事業所・私書箱の区分)</summary>
    Public Class T021PostalCodeList

        Public Shared Function SelectDataFromPostalCode(ByVal zip As String) As DataTable
            ' Hyphens are removed first, so 123-4567 and 1234567 find the same row.
            Return Fill("SELECT * FROM T021PostalCodeList WHERE PslNum = :zip", "zip", Replace(zip, "-", ""))
        End Function

    End Class

End Namespace
