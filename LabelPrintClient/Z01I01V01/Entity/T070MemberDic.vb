Imports jp.pelrora.LabelPrintClient.Z01I01V01.Configuration

Namespace Z01I01V01.Entity

    ''' <summary>
    ''' 会員台帳 (会員・PC ごとの利用フラグ)
    ''' </summary>
    Public Class T070MemberDic

        ''' <summary>ログイン中の会員・PC の台帳</summary>
        Public Shared Function GetCurrentComMemberInfo() As DataRow
            ' There is no date or del_kbn condition, so the first row stored for the logged-in
            ' member and PC is returned.
            Return FirstRow("SELECT * FROM T070MemberDic WHERE com_member_id = :member AND com_pc_id = :pc",
                            "member", SystemContext.ComMemberID, "pc", SystemContext.ComPcID)
        End Function

        ''' <summary>会員・PC の冷凍 (チルド) ゆうパック利用フラグ</summary>
        Public Shared Function GetFrzUtlPbyFlg(ByVal member As String, ByVal pc As String) As Boolean
            ' Member and PC come from the caller, not from SystemContext.
            Dim row As DataRow = FirstRow("SELECT FrzUtlPbyFlg FROM T070MemberDic WHERE com_member_id = :member AND com_pc_id = :pc",
                                          "member", member, "pc", pc)
            ' The result is True only when a row exists and its trimmed flag text is exactly "1";
            ' no row, a DBNull value (ToString gives an empty string) or "0" all give False.
            Return row IsNot Nothing AndAlso row(0).ToString().Trim() = "1"
        End Function

    End Class

End Namespace
