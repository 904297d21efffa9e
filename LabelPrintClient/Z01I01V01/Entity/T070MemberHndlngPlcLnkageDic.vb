Imports jp.pelrora.LabelPrintClient.Z01I01V01.Configuration

Namespace Z01I01V01.Entity

    ''' <summary>会員出荷先連携台帳</summary>
    Public Class T070MemberHndlngPlcLnkageDic

        ''' <summary>
        ''' 連携の一覧 (VALUE_MEMBER = 会員,PC,ユーザ、DISPLAY_MEMBER = 会員名)。saki が True ならログイン中のユーザから出荷する相手、
        ''' False ならログイン中のユーザへ出荷する相手
        ''' </summary>
        Private Shared Function Members(ByVal saki As Boolean) As DataTable
            Dim self As String = If(saki, "l.", "l.syu_")
            Dim other As String = If(saki, "l.syu_", "l.")
            Return Fill("SELECT " & other & "com_member_id || ',' || " & other & "com_pc_id || ',' || " & other & "login_user_id AS VALUE_MEMBER," &
                        " coalesce(m.com_member_nm, " & other & "com_member_id) AS DISPLAY_MEMBER FROM T070MemberHndlngPlcLnkageDic l" &
                        " LEFT JOIN T070MemberDic m ON m.com_member_id = " & other & "com_member_id AND m.com_pc_id = " & other & "com_pc_id" &
                        " WHERE " & self & "com_member_id = :member AND " & self & "com_pc_id = :pc AND " & self & "login_user_id = :usr" &
                        " AND l.apl_stt_ymd <= :today AND l.apl_tmt_ymd >= :today ORDER BY l.scrlstdspordnum",
                        "member", SystemContext.ComMemberID, "pc", SystemContext.ComPcID, "usr", SystemContext.LoginUserID, "today", Today())
        End Function

        ''' <summary>出荷先 (ログイン中のユーザが出荷を依頼する相手)</summary>
        Public Shared Function GetSakiMemberUserList() As DataTable
            Return Members(True)
        End Function

        ''' <summary>出荷元 (ログイン中のユーザに出荷を依頼する相手)</summary>
        Public Shared Function GetMotoMemberUserList(ByVal syukaSakiUser As Boolean) As DataTable
            Return Members(False)
        End Function

        ''' <summary>元になる会員 (出荷先ユーザなら出荷元、ほかは出荷先)</summary>
        Public Shared Function GetBaseMemberUserList(ByVal syukaSakiUser As Boolean) As DataTable
            Return Members(Not syukaSakiUser)
        End Function

        ''' <summary>登録する会員 (出荷先ユーザなら出荷先、ほかは出荷元)</summary>
        Public Shared Function GetEntryMemberUserList(ByVal syukaSakiUser As Boolean) As DataTable
            Return Members(syukaSakiUser)
        End Function

    End Class

End Namespace
