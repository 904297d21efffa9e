Imports Byd.Connection
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Configuration

Namespace Z01I01V01.Entity

    ''' <summary>会員の追跡番号枠</summary>
    Public Class T070MemberTuisekiNoWaku

        ''' <summary>ログイン中の会員・PC の識別コード・貨物商品コードの枠 (tsuiseki_no_kosu)</summary>
        Public Shared Function SelectRecord(ByVal shikibetsuCd As String, ByVal kamotsuShohinCd As String) As DataTable
            ' Identification code and cargo product code must match exactly within the logged-in
            ' member and PC; there is no date or deletion condition, so all stored rows for the
            ' pair come back.
            Return Fill("SELECT * FROM T070MemberTuisekiNoWaku WHERE com_member_id = :member AND com_pc_id = :pc AND tsuisekinoshikibetsucd = :sk" &
                        " AND kamotsushohincd = :cd", "member", SystemContext.ComMemberID, "pc", SystemContext.ComPcID, "sk", shikibetsuCd, "cd", kamotsuShohinCd)
        End Function

    End Class

End Namespace
