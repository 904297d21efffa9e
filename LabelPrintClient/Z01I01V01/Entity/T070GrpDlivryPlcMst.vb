Imports jp.pelrora.LabelPrintClient.Z01I01V01.Configuration
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Utility

Namespace Z01I01V01.Entity

    ''' <summary>お届け先グループマスタ</summary>
    Public Class T070GrpDlivryPlcMst

        ''' <summary>ログイングループのお届け先グループの名称 (なければ空文字)</summary>
        Public Shared Function GetTodokeGroupNm(ByVal code As String) As String
            Dim row As DataRow = FirstRow("SELECT todoke_group_nm FROM T070GrpDlivryPlcMst WHERE com_member_id = :member AND com_pc_id = :pc" &
                                          " AND login_group_id = :grp AND todoke_group_cd = :code AND del_kbn = '0'",
                                          "member", SystemContext.ComMemberID, "pc", SystemContext.ComPcID, "grp", SystemContext.LoginGroupID,
                                          "code", Core.ReplaceNullValueAsString(code, String.Empty).Trim())
            Return If(row Is Nothing, String.Empty, Core.ReplaceNullValueAsString(row(0), String.Empty))
        End Function

    End Class

End Namespace
