Imports Byd.Connection
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Configuration

Namespace Z01I01V01.Entity

    ''' <summary>帳票定義 (送り状番号の帳票名)</summary>
    Public Class T070DefLdgShtMst

        Public Shared Function FindByPrimaryKey(ByVal comprintNo As String) As DataTable
            ' Exact match on comprint_no; an empty table when the sheet number is unknown.
            Return Fill("SELECT * FROM T070DefLdgShtMst WHERE comprint_no = :no", "no", comprintNo)
        End Function

    End Class

End Namespace
