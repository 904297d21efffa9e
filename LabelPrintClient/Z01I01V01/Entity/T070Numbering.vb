Imports Byd.Connection
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Configuration

Namespace Z01I01V01.Entity

    ''' <summary>
    ''' 採番 (会員・PCごと、採番区分ごとの連番)
    ''' </summary>
    Public Class T070Numbering

        ''' <summary>
        ''' This overload runs the numbering through DataAccess.GetInstance().
        ''' </summary>
        Public Shared Function GetNo(ByVal numberingKbn As String) As Long
            Return GetNo(DataAccess.GetInstance(), numberingKbn)
        End Function

        ''' <summary>採番区分の次の番号を取り、番号を進める</summary>
        Public Shared Function GetNo(ByVal dba As DataAccess, ByVal numberingKbn As String) As Long
            ' The same name/value pairs are bound to all three statements, so UPDATE, INSERT and
            ' SELECT address the same counter row.
            Dim keys As Object() = {"member", SystemContext.ComMemberID, "pc", SystemContext.ComPcID, "kbn", numberingKbn}
            Const Where As String = " WHERE com_member_id = :member AND com_pc_id = :pc AND numbering_kbn = :kbn"
            ' UPDATE runs first; zero affected rows means no counter exists yet, so one is
            ' inserted with 1, making the first number 1, while an existing value of 7 becomes 8.
            If Execute(dba, "UPDATE T070Numbering SET numbering_no = numbering_no + 1" & Where, keys) = 0 Then
                Execute(dba, "INSERT INTO T070Numbering (com_member_id, com_pc_id, numbering_kbn, numbering_no) VALUES (:member, :pc, :kbn, 1)", keys)
            End If
            ' The value read back is the one just incremented or inserted, through the same dba,
            ' and CLng converts it to Long.
            Return CLng(Scalar(dba, "SELECT numbering_no FROM T070Numbering" & Where, keys))
        End Function

    End Class

End Namespace
