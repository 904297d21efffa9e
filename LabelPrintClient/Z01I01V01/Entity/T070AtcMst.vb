Imports Byd.Connection
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Configuration

Namespace Z01I01V01.Entity

    ''' <summary>
    ''' 記事マスタ (グループ共通の記事は login_group_id が空白1文字)
    ''' </summary>
    Public Class T070AtcMst
        Inherits DataTable

        ''' <summary>記事コード・記事名の記事 (記事名が空ならコードだけで引く)</summary>
        Public Shared Function FindByPrimaryKey(ByVal kijiCd As String, ByVal kijiNm As String, Optional ByVal dba As DataAccess = Nothing) As T070AtcMst
            ' Merge copies the plain query result's schema and rows into a T070AtcMst instance, so
            ' callers get the subclass; no match gives an empty table, not Nothing.
            Dim result As New T070AtcMst
            ' With CommonKiji = 0 the group key is a single space, the shared-article row; a null
            ' kijiNm becomes empty and drops the name condition.
            result.Merge(FillWith(dba, "SELECT * FROM T070AtcMst WHERE com_member_id = :member AND com_pc_id = :pc AND login_group_id = :grp" &
                                  " AND kiji_cd = :cd AND (:nm = '' OR kiji_nm = :nm) AND del_kbn = '0'", "member", SystemContext.ComMemberID,
                                  "pc", SystemContext.ComPcID, "grp", If(SystemContext.CommonKiji = 0, " ", SystemContext.LoginGroupID),
                                  "cd", kijiCd, "nm", If(kijiNm, String.Empty)))
            Return result
        End Function

    End Class

End Namespace
