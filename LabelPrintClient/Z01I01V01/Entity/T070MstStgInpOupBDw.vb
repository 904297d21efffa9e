Imports jp.pelrora.LabelPrintClient.Z01I01V01.Configuration

Namespace Z01I01V01.Entity

    ''' <summary>
    ''' 入出力設定 明細 (フィルタの項目、入出力区分が空ならすべて。check_s は取込行での位置を入れる列で空なら -1、def_value・convert_s は空なら空文字で返す)
    ''' </summary>
    Public Class T070MstStgInpOupBDw

        ''' <summary>
        ''' These are fifteen name and address field names of the delivery, requester and customer
        ''' blocks; Items adds two computed string columns for each of them to every item table.
        ''' </summary>
        Private Shared ReadOnly ProrateColumns As String() = {"todoke_kokyaku1_nm", "todoke_kokyaku2_nm", "todoke_kokyaku_adr1", "todoke_kokyaku_adr2",
            "todoke_kokyaku_adr3", "goirai_kokyaku1_nm", "goirai_kokyaku2_nm", "goirai_kokyaku_adr1", "goirai_kokyaku_adr2", "goirai_kokyaku_adr3",
            "kokyaku1_nm", "kokyaku2_nm", "kokyaku_adr1", "kokyaku_adr2", "kokyaku_adr3"}

        ''' <summary>
        ''' The three SelectInOutBTbl variants and GetDataByFilter all use this method; orderBy is
        ''' raw SQL placed after ORDER BY.
        ''' </summary>
        Private Shared Function Items(ByVal dataNm As String, ByVal dataPtn As String, ByVal ioKbn As String, ByVal orderBy As String) As DataTable
            ' An empty ioKbn, or an empty or Nothing dataPtn (Nothing becomes an empty string),
            ' makes its "= ''" test true and drops that filter.
            Dim table As DataTable = Fill("SELECT b.*" &
                        " FROM T070MstStgInpOupBDw b WHERE b.com_member_id = :member AND b.com_pc_id = :pc AND b.data_nm = :nm AND (:io = '' OR b.io_kbn = :io)" &
                        " AND (:ptn = '' OR b.data_ptn = :ptn) ORDER BY " & orderBy,
                        "member", SystemContext.ComMemberID, "pc", SystemContext.ComPcID, "nm", dataNm, "ptn", If(dataPtn, String.Empty), "io", ioKbn)
            ' Null settings are replaced in place so that callers can read these three columns as
            ' strings without null checks.
            For Each row As DataRow In table.Rows
                If IsDBNull(row("def_value")) Then row("def_value") = String.Empty
                If IsDBNull(row("convert_s")) Then row("convert_s") = String.Empty
                ' "-1" stands for "no position in the captured row".
                If IsDBNull(row("check_s")) Then row("check_s") = "-1"
            Next
            ' 名前・住所の欄 (取込の自動按分の判定が読む列): 欄の取込列と分割の型。行ごとに異なる値なので、按分する欄はない
            For Each name As String In ProrateColumns
                ' A DataColumn expression computes the column from each row, so "'' + renban"
                ' yields renban as text (renban 5 gives "5"), and the same value appears in all
                ' fifteen columns of a row.
                table.Columns.Add(name, GetType(String), "'' + renban")
                ' The pattern joins the split start and split length, so split_srt 3 and split_len
                ' 10 give "3-10".
                table.Columns.Add(name & "_pattern", GetType(String), "'' + split_srt + '-' + split_len")
            Next
            ' AcceptChanges turns the null replacements into original values with RowState
            ' Unchanged, so code that looks for modified rows does not see them as edits.
            table.AcceptChanges()
            Return table
        End Function

        ''' <summary>項目 (連番順)</summary>
        Public Shared Function SelectInOutBTbl(ByVal dataNm As String, ByVal dataPtn As String, ByVal ioKbn As String) As DataTable
            ' Items are returned in sequence-number order.
            Return Items(dataNm, dataPtn, ioKbn, "b.renban")
        End Function

        ''' <summary>項目 (項目名のアルファベット順)</summary>
        Public Shared Function SelectInOutBTbl2(ByVal dataNm As String, ByVal dataPtn As String, ByVal ioKbn As String) As DataTable
            ' renban breaks ties between items with the same field name.
            Return Items(dataNm, dataPtn, ioKbn, "b.field_nm, b.renban")
        End Function

        ''' <summary>項目 (並び順)</summary>
        Public Shared Function SelectInOutBTbl3(ByVal dataNm As String, ByVal dataPtn As String, ByVal ioKbn As String) As DataTable
            ' renban breaks ties between equal order_no values.
            Return Items(dataNm, dataPtn, ioKbn, "b.order_no, b.renban")
        End Function

        ''' <summary>最大の項目位置 (1行: item_pos)</summary>
        Public Shared Function SelectInOutBTblMaxPos(ByVal dataNm As String, ByVal dataPtn As String, ByVal ioKbn As String) As DataTable
            ' io_kbn must match exactly here, with no empty wildcard, unlike Items; with no
            ' matching rows, MAX still returns one row whose item_pos is null.
            Return Fill("SELECT max(item_pos) AS item_pos FROM T070MstStgInpOupBDw WHERE com_member_id = :member AND com_pc_id = :pc AND data_nm = :nm" &
                        " AND io_kbn = :io AND (:ptn = '' OR data_ptn = :ptn)",
                        "member", SystemContext.ComMemberID, "pc", SystemContext.ComPcID, "nm", dataNm, "ptn", If(dataPtn, String.Empty), "io", ioKbn)
        End Function

        ''' <summary>フィルタ名の項目 (連番順)</summary>
        Public Shared Function GetDataByFilter(ByVal dataNm As String, ByVal ioKbn As String) As DataTable
            ' The empty pattern drops the data_ptn filter, so items of every pattern of the filter
            ' are returned.
            Return Items(dataNm, String.Empty, ioKbn, "b.renban")
        End Function

    End Class

End Namespace
