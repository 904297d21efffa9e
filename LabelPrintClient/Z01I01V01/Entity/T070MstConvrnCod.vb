Imports Byd.Connection
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Configuration

Namespace Z01I01V01.Entity

    ''' <summary>コード変換 (フィルタ・変換種別ごとの変換前→変換後)</summary>
    Public Class T070MstConvrnCod

        ''' <param name="condition">追加の条件 ("and ...")</param>
        Public Shared Function GetMstConvrnCodData(ByVal dataNm As String, ByVal condition As String) As DataTable
            ' condition is inserted as-is between the data_nm test and ORDER BY, so it must be
            ' empty or begin with "and", for example "and exchange_code_sbt = '1'"; rows are
            ' sorted by conversion kind and then source code.
            Return Fill("SELECT * FROM T070MstConvrnCod WHERE com_member_id = :member AND com_pc_id = :pc AND data_nm = :nm " & condition &
                        " ORDER BY exchange_code_sbt, henkanmae_cd", "member", SystemContext.ComMemberID, "pc", SystemContext.ComPcID, "nm", dataNm)
        End Function

    End Class

End Namespace
