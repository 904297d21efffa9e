Imports jp.pelrora.LabelPrintClient.Z01I01V01.Configuration

Namespace Z01I01V01.Entity

    ''' <summary>会員支店連携台帳 (ログインユーザーが依頼先にできる連携店舗と、その集荷先の住所)</summary>
    Public Class T070MemberBchShpLnkageDic

        ''' <summary>ログインユーザーの今日有効な連携店舗 (lin_shop_seq 順)</summary>
        Public Function GetT070MemberBchShpLnkageDicData() As DataTable
            ' login_user_id is RTRIM'd in SQL and the context user is Trim'd, so padded IDs still
            ' compare equal; Today() is bound once as :today for both bounds, so a window that
            ' starts or ends today is included.
            Return Fill("SELECT * FROM T070MemberBchShpLnkageDic WHERE com_member_id = :member AND com_pc_id = :pc AND RTRIM(login_user_id) = :usr" &
                        " AND apl_stt_ymd <= :today AND apl_tmt_ymd >= :today ORDER BY lin_shop_seq",
                        "member", SystemContext.ComMemberID, "pc", SystemContext.ComPcID, "usr", Trim(SystemContext.LoginUserID), "today", Today())
        End Function

    End Class

End Namespace
