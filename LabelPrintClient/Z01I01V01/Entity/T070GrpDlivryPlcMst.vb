Imports Byd.Connection
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Configuration
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Utility

Namespace Z01I01V01.Entity

    ''' <summary>
    ''' 届け先グループマスタ (グループコードと顧客コードの組)
    ''' </summary>
    Public Class T070GrpDlivryPlcMst
        Inherits DataTable

        ''' <summary>届け先グループの行 (顧客コードが空ならグループのすべての行)</summary>
        Public Shared Function FindByPrimaryKey(ByVal todokeGroupCd As String, ByVal kokyakuLongCd As String, Optional ByVal dba As DataAccess = Nothing) As T070GrpDlivryPlcMst
            ' The result is a new instance of this DataTable subclass, so callers get the typed
            ' table; Merge copies in the rows and columns that FillWith fetched, and dba is handed
            ' through as given, even when it is Nothing.
            Dim result As New T070GrpDlivryPlcMst
            ' The scope is the logged-in member, PC, group and user, with del_kbn '0' rows only; a
            ' Nothing customer code becomes an empty string, which makes ":kokyaku = ''" true and
            ' returns every row of the group sorted by customer code.
            result.Merge(FillWith(dba, "SELECT * FROM T070GrpDlivryPlcMst WHERE com_member_id = :member AND com_pc_id = :pc AND login_group_id = :grp" &
                                  " AND login_user_id = :usr AND todoke_group_cd = :cd AND (:kokyaku = '' OR kokyaku_long_cd = :kokyaku) AND del_kbn = '0'" &
                                  " ORDER BY kokyaku_long_cd", "member", SystemContext.ComMemberID, "pc", SystemContext.ComPcID,
                                  "grp", SystemContext.LoginGroupID, "usr", SystemContext.LoginUserID, "cd", todokeGroupCd, "kokyaku", If(kokyakuLongCd, String.Empty)))
            Return result
        End Function


        ''' <summary>ログイングループのお届け先グループの名称 (なければ空文字)</summary>
        Public Shared Function GetTodokeGroupNm(ByVal code As String) As String
            ' There is no login_user_id condition here, unlike FindByPrimaryKey, so rows of any
            ' user in the group match; the code is passed through Core.ReplaceNullValueAsString
            ' with an empty default and then trimmed.
            Dim row As DataRow = FirstRow("SELECT todoke_group_nm FROM T070GrpDlivryPlcMst WHERE com_member_id = :member AND com_pc_id = :pc" &
                                          " AND login_group_id = :grp AND todoke_group_cd = :code AND del_kbn = '0'",
                                          "member", SystemContext.ComMemberID, "pc", SystemContext.ComPcID, "grp", SystemContext.LoginGroupID,
                                          "code", Core.ReplaceNullValueAsString(code, String.Empty).Trim())
            Return If(row Is Nothing, String.Empty, Core.ReplaceNullValueAsString(row(0), String.Empty))
        End Function

    End Class

End Namespace
