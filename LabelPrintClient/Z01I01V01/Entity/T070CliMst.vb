Imports Byd.Connection
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Configuration

Namespace Z01I01V01.Entity

    ''' <summary>
    ''' 顧客マスタ (グループ共通の顧客は login_group_id が空白1文字)
    ''' </summary>
    Public Class T070CliMst

        ''' <summary>顧客の1件 (選択画面の結果)</summary>
        Public Class ProductRow
            ''' <summary>
            ''' The fields are the same columns GetKokyakuList selects.
            ''' </summary>
            Public kokyaku_key_cd, kokyaku1_nm, kokyaku2_nm, kokyaku_zip, kokyaku_tel, kokyaku_adr1, kokyaku_adr2, kokyaku_adr3 As String
        End Class

        ''' <summary>用途 (プロジェクトID 1: ご依頼主, 2: お届け先, 3: 集荷先) の顧客種別の列</summary>
        Friend Shared Function KindColumn(ByVal projectId As String) As String
            ' Anything but "2" or "3", including "1", empty or Nothing, selects the requester
            ' column.
            Select Case projectId
                Case "2" : Return "kokyaku_otodoke_sbt"
                Case "3" : Return "kokyaku_syuka_sbt"
                Case Else : Return "kokyaku_goirai_sbt"
            End Select
        End Function

        ''' <summary>顧客マスタの条件 (会員・PC・グループ・ユーザー・用途、削除されていない)</summary>
        Friend Shared Function Condition(ByVal projectId As String) As String
            ' Starts with FROM so callers put their own SELECT list in front; callers must bind
            ' member, pc, grp and usr, and only rows flagged '1' for the chosen use qualify.
            Return " FROM T070CliMst WHERE com_member_id = :member AND com_pc_id = :pc AND login_group_id = :grp AND login_user_id = :usr" &
                   " AND del_kbn = '0' AND " & KindColumn(projectId) & " = '1'"
        End Function

        Friend Shared Function GroupKey(ByVal group As String) As String
            ' CommonCust = 0 maps every group to a single space, the group of shared customers;
            ' otherwise the caller's group is used as is.
            Return If(SystemContext.CommonCust = 0, " ", group)
        End Function

        ''' <summary>顧客コードの顧客</summary>
        Public Shared Function GetKokyakuDataByID(ByVal key As String, ByVal user As String, ByVal group As String, ByVal projectId As String,
                                                  ByVal dba As DataAccess) As DataTable
            ' The key is compared only with kokyaku_key_cd, not with kokyaku_long_seq.
            Return FillWith(dba, "SELECT *" & Condition(projectId) & " AND kokyaku_key_cd = :key",
                            "member", SystemContext.ComMemberID, "pc", SystemContext.ComPcID, "grp", GroupKey(group), "usr", user, "key", key)
        End Function

        ''' <summary>出店者 (支店) の顧客</summary>
        Public Shared Function GetBranchKokyakuByID(ByVal key As String, ByVal user As String, ByVal group As String, ByVal projectId As String,
                                                    ByVal dba As DataAccess) As DataTable
            ' Runs exactly the same lookup as GetKokyakuDataByID.
            Return GetKokyakuDataByID(key, user, group, projectId, dba)
        End Function

        ''' <summary>用途の顧客の一覧 (顧客コード順)</summary>
        Public Shared Function GetKokyakuList(ByVal user As String, ByVal group As String, ByVal projectId As String) As DataTable
            ' Always uses the default DataAccess, since no dba is passed.
            Return Fill("SELECT kokyaku_key_cd, kokyaku1_nm, kokyaku2_nm, kokyaku_zip, kokyaku_tel, kokyaku_adr1, kokyaku_adr2, kokyaku_adr3" &
                        Condition(projectId) & " ORDER BY kokyaku_key_cd",
                        "member", SystemContext.ComMemberID, "pc", SystemContext.ComPcID, "grp", GroupKey(group), "usr", user)
        End Function


        ''' <summary>顧客コード (または顧客連番) の顧客 (無ければ Nothing)。コードが空ならユーザのすべての顧客</summary>
        Public Shared Function FindByPrimaryKey(ByVal code As String) As DataTable
            ' No use filter here; the code matches either kokyaku_key_cd or the text of
            ' kokyaku_long_seq, and an empty code matches every undeleted row of the logged-in
            ' user.
            Dim table As DataTable = Fill("SELECT * FROM T070CliMst WHERE com_member_id = :member AND com_pc_id = :pc AND login_group_id = :grp" &
                                          " AND login_user_id = :usr AND del_kbn = '0' AND (:cd = '' OR kokyaku_key_cd = :cd OR CAST(kokyaku_long_seq AS text) = :cd)" &
                                          " ORDER BY kokyaku_key_cd", "member", SystemContext.ComMemberID, "pc", SystemContext.ComPcID,
                                          "grp", GroupKey(SystemContext.LoginGroupID), "usr", SystemContext.LoginUserID, "cd", If(code, String.Empty))
            ' Nothing appears only when a non-empty code finds no row; an empty code returns the
            ' table even when it is empty.
            Return If(table.Rows.Count > 0 OrElse String.IsNullOrEmpty(code), table, Nothing)
        End Function

        ''' <summary>ログイン中のユーザの、用途の顧客コードの顧客</summary>
        Public Shared Function GetKokyakuData(ByVal key As String, ByVal projectId As String, ByVal dba As DataAccess) As DataTable
            ' Fills in the logged-in user and group, with the group still passing through
            ' GroupKey.
            Return GetKokyakuDataByID(key, SystemContext.LoginUserID, SystemContext.LoginGroupID, projectId, dba)
        End Function

    End Class

End Namespace
