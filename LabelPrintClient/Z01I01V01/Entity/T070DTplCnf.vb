Imports Byd.Connection

Namespace Z01I01V01.Entity

    ''' <summary>入力方法 (entry_type) ごとにユーザーが使う既定のテンプレート</summary>
    Public Class T070DTplCnf

        ''' <summary>既定のテンプレートの 1 行</summary>
        Public Class TplCnf
            ''' <summary>
            ''' Names match the T070DTplCnf columns so InsertFields can write them; empty fields
            ''' become NULL.
            ''' </summary>
            Public com_member_id, com_pc_id, login_group_id, login_user_id, entry_type, template_no As String
        End Class

        Public Shared Function FindByPrimaryKey(ByVal member As String, ByVal pc As String, ByVal user As String, ByVal entryType As String) As DataTable
            ' Matches on member, PC, user and entry type; login_group_id is not part of the
            ' filter.
            Return Fill("SELECT * FROM T070DTplCnf WHERE com_member_id = :member AND com_pc_id = :pc AND login_user_id = :usr AND entry_type = :type",
                        "member", member, "pc", pc, "usr", user, "type", entryType)
        End Function

        Public Sub InsertData(ByVal dba As DataAccess, ByVal cnf As TplCnf)
            ' Reuses InsertFields from DpcPlanTrxHeader; fields without a matching column are
            ' skipped.
            DpcPlanTrxHeader.InsertFields(dba, "T070DTplCnf", cnf)
        End Sub

    End Class

End Namespace
