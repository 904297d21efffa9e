Namespace Z01I01V01.Entity

    ''' <summary>
    ''' グループのマスタ利用設定 (master_type 1: 顧客, 2: 商品, 3: 記事。use_kbn 0: 全グループ共通)
    ''' </summary>
    Public Class T070GrpMstStg

        ''' <summary>
        ''' Unlike most lookups here, member, PC and group come from the caller rather than from
        ''' SystemContext, so settings of another login group can be read.
        ''' </summary>
        Public Shared Function FindByPrimaryKey(ByVal member As String, ByVal pc As String, ByVal group As String, ByVal masterType As String) As DataRow
            ' Only rows with del_kbn '0' count, and only the first matching row is returned.
            Return FirstRow("SELECT * FROM T070GrpMstStg WHERE com_member_id = :member AND com_pc_id = :pc AND login_group_id = :grp AND master_type = :type AND del_kbn = '0'",
                            "member", member, "pc", pc, "grp", group, "type", masterType)
        End Function

    End Class

End Namespace
