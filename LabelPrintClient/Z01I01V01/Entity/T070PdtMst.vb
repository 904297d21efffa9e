Imports Byd.Connection
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Configuration

Namespace Z01I01V01.Entity

    ''' <summary>
    ''' 商品マスタ (グループ共通の商品は login_group_id が空白1文字)
    ''' </summary>
    Public Class T070PdtMst
        Inherits DataTable

        ''' <summary>
        ''' Searches only rows of the current member and PC with del_kbn '0'. When
        ''' SystemContext.CommonPdt is 0, the group key is a single space, which selects the
        ''' group-shared products instead of the login group's own ones.
        ''' </summary>
        Private Shared Function Find(ByVal shohinCd As String, ByVal dba As DataAccess) As DataTable
            Return FillWith(dba, "SELECT * FROM T070PdtMst WHERE com_member_id = :member AND com_pc_id = :pc AND login_group_id = :grp" &
                            " AND shohin_cd = :cd AND del_kbn = '0'", "member", SystemContext.ComMemberID, "pc", SystemContext.ComPcID,
                            "grp", If(SystemContext.CommonPdt = 0, " ", SystemContext.LoginGroupID), "cd", shohinCd)
        End Function

        ''' <summary>商品 (無ければ Nothing)</summary>
        Public Shared Function FindByPrimaryKey(ByVal shohinCd As String, ByVal dba As DataAccess) As T070PdtMst
            ' FillWith takes the given DataAccess. The same query backs all three public lookups,
            ' so they differ only in how they shape the result.
            Dim table As DataTable = Find(shohinCd, dba)
            ' Returns Nothing rather than an empty table, so callers test the result with Is
            ' Nothing.
            If table.Rows.Count = 0 Then Return Nothing
            Dim result As New T070PdtMst
            ' Merge copies the queried rows and their columns into a new typed T070PdtMst.
            result.Merge(table)
            Return result
        End Function

        ''' <summary>
        ''' Uses the same query but passes no DataAccess. It returns the plain table, which is empty
        ''' rather than Nothing when there is no match.
        ''' </summary>
        Public Shared Function FindDataByPrimaryKey(ByVal shohinCd As String) As DataTable
            Return Find(shohinCd, Nothing)
        End Function

        ''' <summary>商品の行 (無ければ Nothing)</summary>
        Public Shared Function FindByPrimaryKeyNotSetShohin(ByVal shohinCd As String, ByVal dba As DataAccess) As DataRow
            Dim table As DataTable = Find(shohinCd, dba)
            ' Only the first matching row is returned. Any further rows are ignored.
            Return If(table.Rows.Count > 0, table.Rows(0), Nothing)
        End Function

    End Class

End Namespace
