Imports Byd.Connection
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Configuration

Namespace Z01I01V01.Entity

    ''' <summary>
    ''' システム設定マスタ (sys_code_id ごとの設定値 code_no / constant01...)
    ''' </summary>
    Public Class T070SigStgMst

        ''' <summary>
        ''' Not scoped by member or PC. Returns every code of one sys_code_id in code_no order, and
        ''' an empty table when the id is unknown.
        ''' </summary>
        Public Shared Function GetCodeList(ByVal sysCodeId As String) As DataTable
            Return Fill("SELECT * FROM T070SigStgMst WHERE sys_code_id = :id ORDER BY code_no", "id", sysCodeId)
        End Function

        Public Shared Function FindByPrimaryKey(ByVal sysCodeId As String, ByVal codeNo As String) As DataRow
            ' Looks up a single code by the pair sys_code_id and code_no, with the same lack of
            ' member or PC scoping.
            Return FirstRow("SELECT * FROM T070SigStgMst WHERE sys_code_id = :id AND code_no = :code_no", "id", sysCodeId, "code_no", codeNo)
        End Function

    End Class

End Namespace
