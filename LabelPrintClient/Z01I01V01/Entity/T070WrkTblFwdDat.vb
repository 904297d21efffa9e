Imports Byd.Connection
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Configuration

Namespace Z01I01V01.Entity

    ''' <summary>画面間の受渡しワーク (プロセスIDごとの行、sort_seq 順)</summary>
    Public Class T070WrkTblFwdDat

        ''' <summary>
        ''' Returns every row of the process ID in sort_seq order, not a single row. It is not
        ''' scoped by member or PC.
        ''' </summary>
        Public Shared Function FindByPrimaryKey(ByVal processId As String) As DataTable
            Return Fill("SELECT * FROM T070WrkTblFwdDat WHERE process_id = :id ORDER BY sort_seq", "id", processId)
        End Function

    End Class

End Namespace
