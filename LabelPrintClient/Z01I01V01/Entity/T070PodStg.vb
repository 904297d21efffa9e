Imports jp.pelrora.LabelPrintClient.Z01I01V01.Configuration

Namespace Z01I01V01.Entity

    ''' <summary>代引・郵便振替設定</summary>
    Public Class T070PodStg

        ''' <summary>会員・PC のユーザーごとの代引設定 (削除されていないもの)</summary>
        Public Shared Function GetPodStgList() As DataTable
            ' Returns an empty table when the member and PC have no settings. Sorting by
            ' login_user_id gives one pass over the users in a fixed order.
            Return Fill("SELECT * FROM T070PodStg WHERE com_member_id = :member AND com_pc_id = :pc AND del_kbn = '0' ORDER BY login_user_id",
                        "member", SystemContext.ComMemberID, "pc", SystemContext.ComPcID)
        End Function

    End Class

End Namespace
