Imports Byd.Connection
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Configuration

Namespace Z01I01V01.Entity

    ''' <summary>
    ''' コードマスタ (syscode1 がコード区分名)
    ''' </summary>
    Public Class T070CodMst

        Private Const SelectCodes As String = "SELECT * FROM T070CodMst WHERE syscode1 = :syscode1 "
        Private Const Valid As String = "AND apl_stt_ymd <= :today AND apl_tmt_ymd >= :today "

        ''' <summary>有効なコードの一覧 (コード順。condition は追加の条件 "and ...")</summary>
        Public Shared Function GetCodeList(ByVal syscode1 As String, Optional ByVal condition As String = "") As DataTable
            Return Fill(SelectCodes & Valid & condition & " ORDER BY code_no", "syscode1", syscode1, "today", Today())
        End Function

        ''' <summary>有効なコードの一覧 (表示順)</summary>
        Public Shared Function GetCodeListSort(ByVal syscode1 As String, Optional ByVal condition As String = "") As DataTable
            Return Fill(SelectCodes & Valid & condition & " ORDER BY sort_no, code_no", "syscode1", syscode1, "today", Today())
        End Function

        ''' <summary>有効期間にかかわらず、すべてのコードの一覧</summary>
        Public Shared Function GetCodeListAll(ByVal syscode1 As String) As DataTable
            Return Fill(SelectCodes & " ORDER BY code_no", "syscode1", syscode1)
        End Function

        Public Shared Function FindByPrimaryKey(ByVal syscode1 As String, ByVal codeNo As String) As DataRow
            Return FirstRow(SelectCodes & "AND code_no = :code_no", "syscode1", syscode1, "code_no", codeNo)
        End Function

    End Class

    ''' <summary>
    ''' システム設定マスタ (sys_code_id ごとの設定値 code_no / constant01...)
    ''' </summary>
    Public Class T070SigStgMst

        Public Shared Function GetCodeList(ByVal sysCodeId As String) As DataTable
            Return Fill("SELECT * FROM T070SigStgMst WHERE sys_code_id = :id ORDER BY code_no", "id", sysCodeId)
        End Function

        Public Shared Function FindByPrimaryKey(ByVal sysCodeId As String, ByVal codeNo As String) As DataRow
            Return FirstRow("SELECT * FROM T070SigStgMst WHERE sys_code_id = :id AND code_no = :code_no", "id", sysCodeId, "code_no", codeNo)
        End Function

    End Class

    ''' <summary>
    ''' 採番 (会員・PCごと、採番区分ごとの連番)
    ''' </summary>
    Public Class T070Numbering

        Public Shared Function GetNo(ByVal numberingKbn As String) As Long
            Return GetNo(DataAccess.GetInstance(), numberingKbn)
        End Function

        ''' <summary>採番区分の次の番号を取り、番号を進める</summary>
        Public Shared Function GetNo(ByVal dba As DataAccess, ByVal numberingKbn As String) As Long
            Dim keys As Object() = {"member", SystemContext.ComMemberID, "pc", SystemContext.ComPcID, "kbn", numberingKbn}
            Const Where As String = " WHERE com_member_id = :member AND com_pc_id = :pc AND numbering_kbn = :kbn"
            If Execute(dba, "UPDATE T070Numbering SET numbering_no = numbering_no + 1" & Where, keys) = 0 Then
                Execute(dba, "INSERT INTO T070Numbering (com_member_id, com_pc_id, numbering_kbn, numbering_no) VALUES (:member, :pc, :kbn, 1)", keys)
            End If
            Return CLng(Scalar(dba, "SELECT numbering_no FROM T070Numbering" & Where, keys))
        End Function

    End Class

End Namespace
