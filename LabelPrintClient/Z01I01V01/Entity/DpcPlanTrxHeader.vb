Imports Byd.Connection
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Configuration
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Utility

Namespace Z01I01V01.Entity

    ''' <summary>
    ''' 発送予定データのヘッダ (T070DpcPlnTrxHer_1/_2/_3) の読み書き。三つの表は 7 つのキー列でつながり、
    ''' 読むときは三つを結合して、条件にはどの表の列も書ける。各行の primary_key は 7 つのキーをつないだ値。
    ''' </summary>
    Public Class DpcPlanTrxHeader
        Inherits T070DpcPlnTrxHer

        ''' <summary>
        ''' The seven key columns, in the order used by the joins, primary_key and the UPDATE in
        ''' UpdateDelKbn; adding or reordering one changes all three at once.
        ''' </summary>
        Private Shared ReadOnly Keys() As String = {"com_member_id", "com_pc_id", "login_group_id", "login_user_id", "kanri_no", "meisai_no", "meisai_eda_no"}

        ''' <summary>三つのヘッダを結合した FROM 句</summary>
        Friend Shared ReadOnly Property HeaderJoin As String
            Get
                ' Both _2 and _3 are inner-joined to _1 on all seven keys, so a header appears
                ' only when all three tables hold a row with that key.
                Return " FROM (T070DpcPlnTrxHer_1 INNER JOIN T070DpcPlnTrxHer_2 ON " & KeyJoin("T070DpcPlnTrxHer_1", "T070DpcPlnTrxHer_2") &
                       ") INNER JOIN T070DpcPlnTrxHer_3 ON " & KeyJoin("T070DpcPlnTrxHer_1", "T070DpcPlnTrxHer_3")
            End Get
        End Property

        ''' <summary>1 行を表すキー (7 つのキーを | でつなぐ)</summary>
        Friend Shared ReadOnly Property PrimaryKey As String
            Get
                ' Builds SQL text, not a value: the seven _1 key columns chained with + '|' +,
                ' e.g. T070DpcPlnTrxHer_1.com_member_id + '|' + T070DpcPlnTrxHer_1.com_pc_id + ...
                ' AS primary_key.
                Return String.Join(" + '|' + ", Keys.Select(Function(k) "T070DpcPlnTrxHer_1." & k)) & " AS primary_key"
            End Get
        End Property

        Private Shared Function KeyJoin(ByVal left As String, ByVal right As String) As String
            ' For left A and right B this yields A.com_member_id = B.com_member_id AND ... with
            ' one equality per key, seven in all.
            Return String.Join(" AND ", Keys.Select(Function(k) left & "." & k & " = " & right & "." & k))
        End Function

        Private Shared Function GetData(ByVal table As String, ByVal dba As DataAccess, ByVal where As String, ByVal order As String) As DataTable
            ' Selects only the given table's columns plus primary_key, but the where text sees all
            ' three joined tables and must start with " AND". An empty order leaves out ORDER BY,
            ' unlike the detail query's default.
            Return FillWith(dba, "SELECT " & table & ".*, " & PrimaryKey & HeaderJoin & " WHERE 1 = 1 " & where &
                            If(String.IsNullOrEmpty(order), String.Empty, " ORDER BY " & order))
        End Function

        ''' <summary>T070DpcPlnTrxHer_1 の列と primary_key。where は " AND ..." で三つの表のどの列でも書ける (T070DpcPlnTrxHer の同名の関数と違い、3 つ目は並び順)</summary>
        ''' <param name="argReserved1">呼び出し元は空文字を渡す (使わない)</param>
        ''' <param name="argReserved2">呼び出し元は空文字を渡す (使わない)</param>
        Public Shared Shadows Function GetT070DpcPlnTrxHerData1(ByVal dba As DataAccess, ByVal where As String, ByVal order As String,
                                                        Optional ByVal argReserved1 As String = "", Optional ByVal argReserved2 As String = "") As DataTable
            ' The same where text also suits GetT070DpcPlnTrxBDwData_Disp, since both build on
            ' HeaderJoin.
            Return GetData("T070DpcPlnTrxHer_1", dba, where, order)
        End Function

        ''' <summary>T070DpcPlnTrxHer_2 の列と primary_key</summary>
        Public Shared Shadows Function GetT070DpcPlnTrxHerData2(ByVal dba As DataAccess, ByVal where As String, ByVal order As String,
                                                        Optional ByVal argReserved1 As String = "", Optional ByVal argReserved2 As String = "") As DataTable
            Return GetData("T070DpcPlnTrxHer_2", dba, where, order)
        End Function

        ''' <summary>T070DpcPlnTrxHer_3 の列と primary_key</summary>
        Public Shared Shadows Function GetT070DpcPlnTrxHerData3(ByVal dba As DataAccess, ByVal where As String, ByVal order As String,
                                                        Optional ByVal argReserved1 As String = "", Optional ByVal argReserved2 As String = "") As DataTable
            Return GetData("T070DpcPlnTrxHer_3", dba, where, order)
        End Function

        ''' <summary>行の値でヘッダ項目を埋める (NULL やない列は空文字、日時は yyyy/MM/dd HH:mm:ss)</summary>
        Public Shared Function CreateTransactionStructure(ByVal row As DataRow) As T070DpcPlnTrxData
            ' HeadRow is a structure, so it is boxed first: FieldInfo.SetValue on a boxed value
            ' changes that box, while on an unboxed local it would change a temporary copy and the
            ' values would be lost.
            Dim boxed As ValueType = New HeadRow
            For Each field In GetType(HeadRow).GetFields()
                Dim value As Object = If(row.Table.Columns.Contains(field.Name), row(field.Name), Nothing)
                field.SetValue(boxed, If(TypeOf value Is Date, CDate(value).ToString("yyyy/MM/dd HH:mm:ss"), Core.ReplaceNullValueAsString(value, String.Empty)))
            Next
            Return New T070DpcPlnTrxData With {.Head = CType(boxed, HeadRow)}
        End Function

        ''' <summary>行を論理削除する (T070DpcPlnTrxHer_3.del_kbn = '1')</summary>
        Public Shared Sub UpdateDelKbn(ByVal dba As DataAccess, ByVal rows As DataTable)
            ' One UPDATE per row; each row must carry all seven key columns, otherwise the
            ' row(key) lookup throws before that row is written.
            For Each row As DataRow In rows.Rows
                Dim parameters As New List(Of Object)
                For Each key As String In Keys
                    parameters.AddRange({key, row(key)})
                Next
                ' Parameter names equal the key column names, so :com_member_id and the rest bind
                ' the pairs built above; only _3 is touched, so _1 and _2 keep their rows.
                Execute(dba, "UPDATE T070DpcPlnTrxHer_3 SET del_kbn = '1', koshin_ymd = " & SqlHelper.ConvertSqlDate() & " WHERE " &
                        String.Join(" AND ", Keys.Select(Function(k) k & " = :" & k)), parameters.ToArray())
            Next
        End Sub

        ''' <summary>
        ''' The same HeadRow is passed to all three inserts; each table takes just the fields it has
        ''' columns for, so a full header needs all three calls.
        ''' </summary>
        Public Sub InsertHeadData_1(ByVal dba As DataAccess, ByVal head As HeadRow)
            InsertFields(dba, "T070DpcPlnTrxHer_1", head)
        End Sub

        Public Sub InsertHeadData_2(ByVal dba As DataAccess, ByVal head As HeadRow)
            InsertFields(dba, "T070DpcPlnTrxHer_2", head)
        End Sub

        Public Sub InsertHeadData_3(ByVal dba As DataAccess, ByVal head As HeadRow)
            InsertFields(dba, "T070DpcPlnTrxHer_3", head)
        End Sub

        ''' <summary>
        ''' item の公開フィールドのうち表にある列を 1 行挿入する。空文字は NULL、日時の列は日時として読める値だけ入れる
        ''' </summary>
        Friend Shared Sub InsertFields(ByVal dba As DataAccess, ByVal table As String, ByVal item As Object)
            ' WHERE 1 = 0 returns no rows, only the column schema, which decides which fields are
            ' written and which columns are dates.
            Dim columns As DataColumnCollection = FillWith(dba, "SELECT * FROM " & table & " WHERE 1 = 0").Columns
            Dim names As New List(Of String)
            Dim parameters As New List(Of Object)
            For Each field In item.GetType().GetFields()
                If Not columns.Contains(field.Name) Then Continue For
                Dim text As String = Core.ReplaceNullValueAsString(field.GetValue(item), String.Empty)
                Dim stamp As Date
                Dim value As Object = If(text = String.Empty, Nothing, text)
                ' For a date column the text is reparsed and sent as yyyy/MM/dd HH:mm:ss text;
                ' empty or unparsable text becomes Nothing, so such a value is written as NULL
                ' without an error.
                If columns(field.Name).DataType Is GetType(Date) Then value = If(Date.TryParse(text, stamp), CObj(stamp.ToString("yyyy/MM/dd HH:mm:ss")), Nothing)
                names.Add(field.Name)
                parameters.AddRange({field.Name, value})
            Next
            ' Each parameter is named after its column, so the column list and placeholder list
            ' line up one to one; e.g. names {a, b} give (a, b) VALUES (:a, :b).
            Execute(dba, "INSERT INTO " & table & " (" & String.Join(", ", names) & ") VALUES (:" & String.Join(", :", names) & ")", parameters.ToArray())
        End Sub

        ''' <summary>
        ''' センターへ送る発送予定データ (kanri_no, print_no, syuka_ymd)。kind は CenterInterface.SendKind の値:
        ''' "0" 予約 (まだ予約していない行)、"1" 実績・"2" インデックス (すべて)、"3" 集荷 (集荷を希望する行)
        ''' </summary>
        ''' <param name="formId">workOnly のとき、画面が T070WrkTblFwdDat に置いた管理番号の行だけにする画面 ID</param>
        Public Function GetSosinData(ByVal dba As DataAccess, ByVal kind As String, ByVal formId As String, ByVal workOnly As Boolean) As DataTable
            ' Rows come from the full seven-key join, so a kanri_no with several meisai rows is
            ' returned once per row. Kind values other than "0" and "3" add no extra filter.
            Return FillWith(dba, "SELECT T070DpcPlnTrxHer_1.kanri_no, T070DpcPlnTrxHer_1.print_no, T070DpcPlnTrxHer_2.syuka_ymd" & HeaderJoin &
                            " WHERE T070DpcPlnTrxHer_1.com_member_id = :member AND T070DpcPlnTrxHer_1.com_pc_id = :pc AND T070DpcPlnTrxHer_3.del_kbn = '0'" &
                            If(workOnly, " AND T070DpcPlnTrxHer_1.kanri_no IN (SELECT value01 FROM T070WrkTblFwdDat WHERE machine_id = :machine AND process_id = :form)", "") &
                            If(kind = "0", " AND T070DpcPlnTrxHer_3.yoyakumake_ymd IS NULL", "") & If(kind = "3", " AND T070DpcPlnTrxHer_2.syuka_kibou_kbn = '1'", "") &
                            " ORDER BY T070DpcPlnTrxHer_1.kanri_no", "member", SystemContext.ComMemberID, "pc", SystemContext.ComPcID,
                            "machine", SystemContext.MachineId, "form", formId)
        End Function

        ''' <summary>
        ''' キーの一覧を WorkTable に置き、その WK_KEY (この端末の ID) を返す。前に置いた同じ端末の一覧は消す
        ''' </summary>
        Public Shared Function InsWorkTable(ByVal keyList As List(Of String)) As String
            ' The machine ID both names this terminal's set in WorkTable and is the value handed
            ' back to callers.
            Dim wkKey As String = SystemContext.MachineId
            ' Clearing first means WorkTable holds only the latest list for this machine; an empty
            ' keyList leaves no rows. Nothing as dba makes each statement use the default
            ' DataAccess.
            Execute(Nothing, "DELETE FROM WorkTable WHERE WK_KEY = :key", "key", wkKey)
            For Each key As String In keyList
                Execute(Nothing, "INSERT INTO WorkTable (WK_KEY, CONSTANT01) VALUES (:key, :value)", "key", wkKey, "value", key)
            Next
            Return wkKey
        End Function

    End Class

End Namespace
