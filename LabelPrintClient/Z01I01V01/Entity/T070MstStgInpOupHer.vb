Imports jp.pelrora.LabelPrintClient.Z01I01V01.Configuration

Namespace Z01I01V01.Entity

    ''' <summary>
    ''' 入出力設定 ヘッダ (フィルタ名 data_nm ごとのファイル形式)
    ''' </summary>
    Public Class T070MstStgInpOupHer

        ''' <summary>
        ''' This is the shared prefix scoped to the logged-in member and PC; it ends in a space so
        ''' that a suffix starting with "AND" appends cleanly.
        ''' </summary>
        Private Const SelectFilters As String = "SELECT * FROM T070MstStgInpOupHer WHERE com_member_id = :member AND com_pc_id = :pc "

        ''' <summary>入出力区分 (1: 取込, 2: 出力)・データパターンのフィルタ一覧 (フィルタ名順)</summary>
        Public Shared Function GetMstStgInpOupHerData(ByVal ioKbn As String, ByVal dataPtn As String) As DataTable
            ' Both io_kbn and data_ptn must match exactly, and an empty value is not treated as
            ' "all".
            Return Fill(SelectFilters & "AND io_kbn = :io AND data_ptn = :ptn ORDER BY data_nm",
                        "member", SystemContext.ComMemberID, "pc", SystemContext.ComPcID, "io", ioKbn, "ptn", dataPtn)
        End Function

        ''' <summary>フィルタ名の設定</summary>
        Public Shared Function GetMstStgInpOupHerDataByKey(ByVal dataNm As String) As DataTable
            ' Only data_nm is constrained, so every input/output kind and pattern stored under the
            ' filter name is returned, possibly more than one row.
            Return Fill(SelectFilters & "AND data_nm = :nm", "member", SystemContext.ComMemberID, "pc", SystemContext.ComPcID, "nm", dataNm)
        End Function

    End Class

End Namespace
