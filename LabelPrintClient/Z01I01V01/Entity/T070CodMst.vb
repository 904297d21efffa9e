Imports Byd.Connection
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Configuration

Namespace Z01I01V01.Entity

    ''' <summary>
    ''' コードマスタ (syscode1 がコード区分名)
    ''' </summary>
    Public Class T070CodMst

        ''' <summary>
        ''' Both constants end with a space so the fragments and condition can be joined directly.
        ''' </summary>
        Private Const SelectCodes As String = "SELECT * FROM T070CodMst WHERE syscode1 = :syscode1 "
        ''' <summary>
        ''' Inclusive on both ends, compared with Today()'s yyyyMMdd text.
        ''' </summary>
        Private Const Valid As String = "AND apl_stt_ymd <= :today AND apl_tmt_ymd >= :today "

        ''' <summary>有効なコードの一覧 (コード順。condition は追加の条件 "and ...")</summary>
        Public Shared Function GetCodeList(ByVal syscode1 As String, Optional ByVal condition As String = "") As DataTable
            ' condition lands between the validity filter and ORDER BY, so it must start with
            ' "and".
            Return Fill(SelectCodes & Valid & condition & " ORDER BY code_no", "syscode1", syscode1, "today", Today())
        End Function

        ''' <summary>有効なコードの一覧 (表示順)</summary>
        Public Shared Function GetCodeListSort(ByVal syscode1 As String, Optional ByVal condition As String = "") As DataTable
            ' code_no breaks ties within equal sort_no.
            Return Fill(SelectCodes & Valid & condition & " ORDER BY sort_no, code_no", "syscode1", syscode1, "today", Today())
        End Function

        ''' <summary>有効期間にかかわらず、すべてのコードの一覧</summary>
        Public Shared Function GetCodeListAll(ByVal syscode1 As String) As DataTable
            ' Without Valid, expired and future codes are listed too.
            Return Fill(SelectCodes & " ORDER BY code_no", "syscode1", syscode1)
        End Function

        Public Shared Function FindByPrimaryKey(ByVal syscode1 As String, ByVal codeNo As String) As DataRow
            ' Ignores validity dates, like GetCodeListAll; Nothing when no code matches.
            Return FirstRow(SelectCodes & "AND code_no = :code_no", "syscode1", syscode1, "code_no", codeNo)
        End Function

    End Class

End Namespace
