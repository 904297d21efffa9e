Imports Byd.Connection
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Configuration

Namespace Z01I01V01.Entity

    ''' <summary>入出力設定 補助明細 (出力の項目の組み立て)</summary>
    Public Class T070MstStgAuxInpOupBDw

        ''' <summary>
        ''' This returns the auxiliary detail rows of one filter and input/output kind for the
        ''' logged-in member and PC.
        ''' </summary>
        Public Shared Function GetDataByFilter(ByVal dataNm As String, ByVal ioKbn As String) As DataTable
            ' io_kbn must match exactly, unlike the main detail table where an empty value means
            ' all kinds; renban gives the assembly order.
            Return Fill("SELECT * FROM T070MstStgAuxInpOupBDw WHERE com_member_id = :member AND com_pc_id = :pc AND data_nm = :nm AND io_kbn = :io ORDER BY renban",
                        "member", SystemContext.ComMemberID, "pc", SystemContext.ComPcID, "nm", dataNm, "io", ioKbn)
        End Function

    End Class

End Namespace
