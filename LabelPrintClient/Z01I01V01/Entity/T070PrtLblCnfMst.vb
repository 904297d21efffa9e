Imports jp.pelrora.LabelPrintClient.Z01I01V01.Configuration
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Utility

Namespace Z01I01V01.Entity

    ''' <summary>
    ''' 送り状ラベル設定マスタ (ユーザーごとに使える送り状種類 comprint_no と、その印字の設定)
    ''' </summary>
    Public Class T070PrtLblCnfMst

        ''' <summary>
        ''' 送り状種類 1 件の設定。列名 → 値 (空白を除いた文字列) の辞書としても、行 (設定がなければ Nothing) としても受け取れる
        ''' </summary>
        Public Class ConvenienceList
            ''' <summary>
            ''' Row is Nothing when the printNo has no setting. Columns still holds the query's
            ''' columns, so the dictionary conversion can list every column.
            ''' </summary>
            Friend Row As DataRow
            Friend Columns As DataColumnCollection

            ''' <summary>
            ''' The row is passed through as it is, so a missing setting becomes Nothing.
            ''' </summary>
            Public Shared Widening Operator CType(ByVal list As ConvenienceList) As DataRow
                Return list.Row
            End Operator

            ''' <summary>
            ''' Every column gets a key, even when Row is Nothing, and then every value is an empty
            ''' string.
            ''' </summary>
            Public Shared Widening Operator CType(ByVal list As ConvenienceList) As Dictionary(Of String, String)
                Dim result As New Dictionary(Of String, String)
                For Each column As DataColumn In list.Columns
                    ' Values go through Core.ReplaceNullValueAsString with an empty default and
                    ' are then trimmed. For example, a padded "1  " becomes "1".
                    result(column.ColumnName) = If(list.Row Is Nothing, String.Empty, Core.ReplaceNullValueAsString(list.Row(column), String.Empty).Trim())
                Next
                Return result
            End Operator
        End Class

        ''' <summary>
        ''' Only labels with use_kbn '1' whose applicable date range contains :today are listed. The
        ''' trailing space lets SelectLabels append a condition that starts with AND.
        ''' </summary>
        Private Const LabelList As String = "SELECT label.comprint_no, rep.report_type_nm FROM T070PrtLblCnfMst label" &
                                            " LEFT JOIN T070DefLdgShtMst rep ON label.comprint_no = rep.comprint_no" &
                                            " WHERE label.com_member_id = :member AND label.com_pc_id = :pc AND label.login_user_id = :usr" &
                                            " AND label.use_kbn = '1' AND label.RcdAplSttYmd <= :today AND label.RcdAplTmtYmd >= :today "

        ''' <summary>
        ''' Cache shared by all callers, keyed by member|pc|user|printNo. It lives until
        ''' ClearPrintNoData is called.
        ''' </summary>
        Private Shared m_PrintNoData As New Dictionary(Of String, DataTable)

        ''' <summary>GetPrintNoData で読んだ設定を捨てる (次の GetPrintNoData は読み直す)</summary>
        Public Shared Sub ClearPrintNoData()
            m_PrintNoData.Clear()
        End Sub

        ''' <summary>発送予定データの会員・PC・ユーザーの送り状設定 (printNo が空ならすべての種類)。読んだ結果は覚えておく</summary>
        Public Shared Function GetPrintNoData(ByVal data As T070DpcPlnTrxHer.T070DpcPlnTrxData, ByVal printNo As String) As DataTable
            ' For example, member "M1", PC "P1", user "U1" and an empty printNo give the key
            ' "M1|P1|U1|". The key uses the head values untrimmed, while the query below trims
            ' them.
            Dim key As String = String.Join("|", data.Head.com_member_id, data.Head.com_pc_id, data.Head.login_user_id, printNo)
            If Not m_PrintNoData.ContainsKey(key) Then
                ' When :no is empty, the ":no = ''" test is true and every comprint_no is
                ' returned. Rows come ordered by comprint_no, then comprint_eda_no. Unlike
                ' SelectLabels, there is no use_kbn or date filter here.
                m_PrintNoData(key) = Fill("SELECT c.*, d.report_type_nm FROM T070PrtLblCnfMst c LEFT JOIN T070DefLdgShtMst d ON d.comprint_no = c.comprint_no" &
                                          " WHERE c.com_member_id = :member AND c.com_pc_id = :pc AND c.login_user_id = :usr" &
                                          " AND (:no = '' OR c.comprint_no = :no) ORDER BY c.comprint_no, c.comprint_eda_no",
                                          "member", Trim(data.Head.com_member_id), "pc", Trim(data.Head.com_pc_id), "usr", Trim(data.Head.login_user_id),
                                          "no", Trim(printNo))
            End If
            ' Returns the cached table object itself. A caller's changes to it are seen by every
            ' later call with the same key.
            Return m_PrintNoData(key)
        End Function

        ''' <summary>
        ''' A member, pc or user of Nothing falls back to the logged-in values in SystemContext. The
        ''' condition must be empty or start with AND, because it is inserted between the WHERE
        ''' clause and GROUP BY. GROUP BY turns the several comprint_eda_no rows of one comprint_no
        ''' into a single drop-down item.
        ''' </summary>
        Private Shared Function SelectLabels(ByVal condition As String, Optional ByVal member As String = Nothing, Optional ByVal pc As String = Nothing,
                                             Optional ByVal user As String = Nothing) As DataTable
            Return Fill(LabelList & condition & " GROUP BY label.comprint_no, rep.report_type_nm ORDER BY label.comprint_no",
                        "member", If(member, SystemContext.ComMemberID), "pc", If(pc, SystemContext.ComPcID), "usr", If(user, SystemContext.LoginUserID), "today", Today())
        End Function

        ''' <summary>ログインユーザーが使える送り状種類 (comprint_no, report_type_nm)</summary>
        Public Shared Function SelectPrintNoDropDownItems() As DataTable
            Return SelectLabels(String.Empty)
        End Function

        ''' <summary>発送予定データのユーザーが使える送り状種類 (comprint_no, report_type_nm)</summary>
        Public Shared Function SelectPrintNoDropDownItems(ByVal data As T070DpcPlnTrxHer.T070DpcPlnTrxData) As DataTable
            ' Passes the head's member, PC and user without trimming.
            Return SelectLabels(String.Empty, data.Head.com_member_id, data.Head.com_pc_id, data.Head.login_user_id)
        End Function

        ''' <summary>製品起動で選べる送り状種類 (コンビニ受取の種類も含むすべて)</summary>
        Public Shared Function SelectPrintNoDropDownItemsConvenience() As DataTable
            ' Adds no condition, so this returns the same list as the parameterless
            ' SelectPrintNoDropDownItems.
            Return SelectLabels(String.Empty)
        End Function

        ''' <summary>出荷先発行で選べる送り状種類 (コンビニ受取の種類を除く)</summary>
        Public Shared Function SelectPrintNoDropDownItemsShuka() As DataTable
            ' COALESCE treats a null convenience_uketori_kbn as '0', so rows with no value stay in
            ' the list.
            Return SelectLabels("AND COALESCE(label.convenience_uketori_kbn, '0') <> '1'")
        End Function

        ''' <summary>支店連携で選べる送り状種類 (支店連携の種類 SHITENRENKEI だけ)</summary>
        Public Shared Function SelectPrintNoDropDownItemsShitenRenkei() As DataTable
            ' The result is either empty or a single item, depending on whether the user has an
            ' active SHITENRENKEI label.
            Return SelectLabels("AND label.comprint_no = 'SHITENRENKEI'")
        End Function

        ''' <summary>ログインユーザーの送り状種類 printNo の設定 (コンビニ受取・一体型の区分など)</summary>
        Public Shared Function GetPrtLblCnfConvenienceList(ByVal printNo As String) As ConvenienceList
            ' Has no use_kbn or date filter, unlike the drop-down queries. A null printNo is
            ' replaced by an empty string and trimmed first.
            Dim table As DataTable = Fill("SELECT * FROM T070PrtLblCnfMst WHERE com_member_id = :member AND com_pc_id = :pc AND login_user_id = :usr" &
                                          " AND comprint_no = :no ORDER BY comprint_eda_no",
                                          "member", SystemContext.ComMemberID, "pc", SystemContext.ComPcID, "usr", SystemContext.LoginUserID,
                                          "no", Core.ReplaceNullValueAsString(printNo, String.Empty).Trim())
            ' Only the row with the lowest comprint_eda_no is kept.
            Return New ConvenienceList With {.Columns = table.Columns, .Row = If(table.Rows.Count > 0, table.Rows(0), Nothing)}
        End Function

    End Class

End Namespace
