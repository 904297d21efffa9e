Imports Byd.Connection
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Configuration

Namespace Z01I01V01.Entity

    ''' <summary>発送予定 明細 (商品)</summary>
    Public Class T070DpcPlnTrxBDw

        ''' <summary>
        ''' Filled on first use and kept for the life of the process.
        ''' </summary>
        Private Shared _columns As List(Of String)

        ''' <summary>明細の項目の列名 (キーと取込で付ける列を除く)</summary>
        Public Shared ReadOnly Property PlnTrxBDwColumns As List(Of String)
            Get
                ' Reuses ColumnsOf, so the same KeyColumns exclusions apply to the detail table.
                If _columns Is Nothing Then _columns = T070DpcPlnTrxHer.ColumnsOf("T070DpcPlnTrxBDw")
                Return _columns
            End Get
        End Property

        ''' <summary>
        ''' ログイン中の会員・PC の明細 (where は "AND ..." の条件、from は ",表" の追加)。primary_key は
        ''' 会員・PC・グループ・ユーザー・管理番号と 9 桁に詰めた明細番号をつないだ行のキー
        ''' </summary>
        Public Shared Function GetT070DpcPlnTrxBDwData(ByVal dba As DataAccess, ByVal where As String, ByVal from As String) As DataTable
            ' primary_key concatenates five keys with no separator, then meisai_no right-padded
            ' with spaces by rpad to nine characters, e.g. meisai_no 12 becomes 12 plus seven
            ' spaces. where must begin with AND and from with a comma.
            Return FillWith(dba, "SELECT T070DpcPlnTrxBDw.*, concat(T070DpcPlnTrxBDw.com_member_id, T070DpcPlnTrxBDw.com_pc_id, T070DpcPlnTrxBDw.login_group_id," &
                            " T070DpcPlnTrxBDw.login_user_id, T070DpcPlnTrxBDw.kanri_no, rpad(T070DpcPlnTrxBDw.meisai_no, 9)) AS primary_key FROM T070DpcPlnTrxBDw " & from & " WHERE T070DpcPlnTrxBDw.com_member_id = :member" &
                            " AND T070DpcPlnTrxBDw.com_pc_id = :pc " & where & " ORDER BY T070DpcPlnTrxBDw.kanri_no, T070DpcPlnTrxBDw.meisai_no",
                            "member", SystemContext.ComMemberID, "pc", SystemContext.ComPcID)
        End Function

        ''' <summary>明細の金額</summary>
        Public Shared Sub UpdateDetailData_Kingaku(ByVal dba As DataAccess, ByVal amount As Decimal, ByVal row As DataRow)
            ' Narrows UpdateHead's five-key match with meisai_no so only this detail line changes;
            ' the amount travels as text and CAST turns it back to numeric.
            T070DpcPlnTrxHer.UpdateHead(dba, "T070DpcPlnTrxBDw", "shohin_kingaku = CAST(:amn AS numeric)", " AND meisai_no = :meisai", row, "amn", amount, "meisai", row("meisai_no"))
        End Sub

    End Class

End Namespace
