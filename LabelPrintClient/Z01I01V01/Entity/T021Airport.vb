Imports Byd.Connection
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Configuration

Namespace Z01I01V01.Entity

    ''' <summary>空港 (名称と値)</summary>
    Public Class T021Airport

        Public Shared Function GetT021AirportData() As DataTable
            ' Every airport row, sorted by value_member, with no member or PC filter.
            Return Fill("SELECT * FROM T021Airport ORDER BY value_member")
        End Function

    End Class

End Namespace
