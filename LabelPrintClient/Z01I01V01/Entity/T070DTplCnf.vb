Imports Byd.Connection
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Configuration

Namespace Z01I01V01.Entity

    ''' <summary>入力種別ごとの既定テンプレート</summary>
    Public Class T070DTplCnf

        Public Shared Function FindByPrimaryKey(ByVal member As String, ByVal pc As String, ByVal user As String, ByVal entryType As String) As DataTable
            Return Fill("SELECT * FROM T070DTplCnf WHERE com_member_id = :member AND com_pc_id = :pc AND login_user_id = :usr AND entry_type = :entry",
                        "member", member, "pc", pc, "usr", user, "entry", entryType)
        End Function

    End Class

End Namespace
