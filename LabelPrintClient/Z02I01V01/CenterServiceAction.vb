Imports Byd.Connection
Imports jp.pelrora.LabelPrintClient.CenterInterface
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Configuration
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Entity
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Utility

Namespace Z02I01V01

    ''' <summary>
    ''' センター連携処理。ログイン中の会員・PC の発送予定データ (T070DpcPlnTrxHer_1/_2/_3, T070DpcPlnTrxBDw) を
    ''' 連携の種類ごとにセンターへ送り、送った行に送信日時を記録する。出荷先連携受信では、この会員・PC・ユーザーあてに
    ''' 他の会員から送られた発送予定データを取り込む。
    ''' </summary>
    Public Class CenterServiceAction

        ''' <summary>実行する連携処理</summary>
        Public Structure ExecuteFlg
            ''' <summary>ゆうパック発注送信</summary>
            Public YUPAC_YOYAKU As Boolean
            ''' <summary>郵便物発注送信</summary>
            Public YUBIN_YOYAKU As Boolean
            ''' <summary>メール連携</summary>
            Public MAIL_RENKEI As Boolean
            ''' <summary>出荷先連携送信 (出荷先から依頼元へ、受信して印刷または削除したデータを返す)</summary>
            Public SYUKKASAKI_RENKEI_SAKI_SEND As Boolean
            ''' <summary>出荷先連携受信</summary>
            Public SYUKKASAKI_RENKEI_RECV As Boolean
            ''' <summary>出荷先連携送信 (依頼元から出荷先へ)</summary>
            Public SYUKKASAKI_RENKEI_MOTO_SEND As Boolean
            ''' <summary>支店連携</summary>
            Public SHITEN_RENKEI As Boolean
        End Structure

        ''' <summary>直前の出荷先連携受信で取り込んだ発送予定データ (T070DpcPlnTrxHer_1) の行数</summary>
        Public Shared SyukaDataRcvCnt As Integer

        ''' <summary>
        ''' The header table comes first: Receive checks for it, counts its rows and takes the
        ''' managed numbers from it, and sending and receiving both walk the tables in this order.
        ''' </summary>
        Private Shared ReadOnly Tables() As String = {"T070DpcPlnTrxHer_1", "T070DpcPlnTrxHer_2", "T070DpcPlnTrxHer_3", "T070DpcPlnTrxBDw"}

        ''' <summary>送信ごとの (フラグ, 対象の条件, 送信後に日時を入れる T070DpcPlnTrxHer_3 の列, 宛先の会員・PC・ユーザーの列)</summary>
        Private Shared ReadOnly Sends()() As String = {
            New String() {"YUPAC_YOYAKU", "h1.yubin_sbt = '0' AND h3.yoyakumake_ymd IS NULL AND h3.del_kbn = '0'", "yoyakumake_ymd", ""},
            New String() {"YUBIN_YOYAKU", "h1.yubin_sbt <> '0' AND h3.yoyakumake_ymd IS NULL AND h3.del_kbn = '0'", "yoyakumake_ymd", ""},
            New String() {"MAIL_RENKEI", "(h1.todoke_mail1_adr <> '' OR h1.todoke_mail2_adr <> '') AND h3.todoke_mailmake_ymd IS NULL AND h3.del_kbn = '0'", "todoke_mailmake_ymd", ""},
            New String() {"SHITEN_RENKEI", "h2.saki_com_member_id IS NULL AND h3.saki_renkeisoshin_ymd IS NULL AND h3.del_kbn = '0'", "saki_renkeisoshin_ymd", ""},
            New String() {"SYUKKASAKI_RENKEI_MOTO_SEND", "h2.saki_com_member_id <> h1.com_member_id AND h3.saki_renkeisoshin_ymd IS NULL AND h3.saki_renkeijushin_ymd IS NULL AND h3.del_kbn = '0'",
                          "saki_renkeisoshin_ymd", ", h2.saki_com_member_id, h2.saki_com_pc_id, h2.saki_login_user_id"},
            New String() {"SYUKKASAKI_RENKEI_SAKI_SEND", "h2.saki_com_member_id = h1.com_member_id AND h3.saki_renkeijushin_ymd IS NOT NULL AND h3.saki_renkeisoshin_ymd IS NULL AND (h3.okuriprint_ymd IS NOT NULL OR h3.del_kbn = '1')",
                          "saki_renkeisoshin_ymd", ", h1.moto_commember_id, h1.moto_pc_id, h1.moto_login_user_id"}}

        ''' <summary>
        ''' flg で指定した連携処理を行う (送信を先に、受信を最後に)。formId を渡すと、送信はその画面が
        ''' T070WrkTblFwdDat に置いた管理番号の行に限る。失敗したら msg に理由を入れて False を返す。
        ''' </summary>
        Public Shared Function ExecuteCenterLinkageAction(ByVal flg As ExecuteFlg, ByVal userId As String, ByVal formId As String, ByRef msg As String) As Boolean
            ' Reset first, so a run that skips or fails the receive reports 0.
            SyukaDataRcvCnt = 0
            ' One table is shared by every step; Post leaves ReturnCD and ErrorInfo in it, so the
            ' message returned comes from the step that failed.
            Dim res As New Hashtable
            Try
                ' Sends are tried in array order, and the first failure stops the rest, while rows
                ' already sent keep their send date.
                For Each send As String() In Sends
                    ' The flag is read by reflection with send(0) as the field name, so each first
                    ' entry must match an ExecuteFlg field exactly; an unknown name makes GetField
                    ' return Nothing, and the resulting exception is caught below.
                    If CBool(GetType(ExecuteFlg).GetField(send(0)).GetValue(flg)) AndAlso Not SendRows(send, userId, formId, res) Then
                        msg = CStr(res("ErrorInfo"))
                        Return False
                    End If
                Next
                ' Receiving runs only after every chosen send has succeeded.
                If flg.SYUKKASAKI_RENKEI_RECV AndAlso Not Receive(userId, res) Then
                    msg = CStr(res("ErrorInfo"))
                    Return False
                End If
                Return True
            Catch ex As Exception
                ' Any exception is logged and turned into a False result with its message, so
                ' callers never see it thrown.
                WriteErrLog.WriteErrLog(ex, False)
                msg = ex.Message
                Return False
            End Try
        End Function

        ''' <summary>対象の発送予定データを宛先ごとに送り、送った管理番号に送信日時を入れる</summary>
        Private Shared Function SendRows(ByVal send As String(), ByVal userId As String, ByVal formId As String, ByVal res As Hashtable) As Boolean
            ' DISTINCT gives one row per managed number and destination, because send(3) adds the
            ' destination columns; with a formId, only managed numbers that this machine's form
            ' placed in the work table are kept.
            Dim keys As DataTable = Fill(
                "SELECT DISTINCT h1.kanri_no" & send(3) & " FROM T070DpcPlnTrxHer_1 h1" &
                " INNER JOIN T070DpcPlnTrxHer_2 h2 ON h2.com_member_id = h1.com_member_id AND h2.com_pc_id = h1.com_pc_id AND h2.kanri_no = h1.kanri_no" &
                " INNER JOIN T070DpcPlnTrxHer_3 h3 ON h3.com_member_id = h1.com_member_id AND h3.com_pc_id = h1.com_pc_id AND h3.kanri_no = h1.kanri_no" &
                " WHERE h1.com_member_id = :member AND h1.com_pc_id = :pc AND " & send(1) &
                If(String.IsNullOrEmpty(formId), String.Empty, " AND h1.kanri_no IN (SELECT value01 FROM T070WrkTblFwdDat WHERE machine_id = :machine AND process_id = :form)"),
                "member", SystemContext.ComMemberID, "pc", SystemContext.ComPcID, "machine", SystemContext.MachineId, "form", formId)

            ' Rows are grouped by their destination columns after kanri_no, trimmed and joined
            ' with "|"; when a send has no destination columns the key is "", so all rows make one
            ' group; for example (K1,M2,P1,U3) and (K2,M2,P1,U3) form the single group "M2|P1|U3",
            ' and no rows means nothing is posted and True is returned.
            For Each destination In keys.Rows.Cast(Of DataRow).GroupBy(Function(r) String.Join("|", r.ItemArray.Skip(1).Select(Function(v) v.ToString().Trim())))
                Dim data As New DataSet
                For Each key As DataRow In destination
                    For Each name As String In Tables
                        ' All four tables are read for every managed number in the group and
                        ' merged by table name, so one DataSet carries the whole group.
                        Dim table As DataTable = Fill("SELECT * FROM " & name & " WHERE com_member_id = :member AND com_pc_id = :pc AND kanri_no = :kanri",
                                                      "member", SystemContext.ComMemberID, "pc", SystemContext.ComPcID, "kanri", key("kanri_no"))
                        ' The table name must be set before merging, because Merge matches tables
                        ' by name and the header table is looked up by this name below.
                        table.TableName = name
                        data.Merge(table)
                    Next
                Next
                ' The header is a flat list of name and value pairs.
                Dim header As New List(Of String) From {"Kind", "Send", "Flag", send(0), "LoginUserID", userId}
                If send(3) <> String.Empty Then
                    ' The split parts come in the order of send(3)'s columns: member, PC, user.
                    Dim address() As String = destination.Key.Split("|"c)
                    header.AddRange({"ToMemberID", address(0), "ToPcID", address(1), "ToUserID", address(2)})
                End If
                ' The sender is stamped as originator only in the copy being sent; the local rows
                ' are not changed.
                If send(0) = "SYUKKASAKI_RENKEI_MOTO_SEND" Then
                    '依頼元として自分を記入して送る
                    For Each row As DataRow In data.Tables("T070DpcPlnTrxHer_1").Rows
                        row("moto_commember_id") = row("com_member_id")
                        row("moto_pc_id") = row("com_pc_id")
                        row("moto_login_group_id") = row("login_group_id")
                        row("moto_login_user_id") = row("login_user_id")
                    Next
                End If

                ' Post fills res; a failure ends this call, and groups sent earlier keep their
                ' send date.
                Post(res, data.Tables.Cast(Of DataTable), header.ToArray())
                If CStr(res("ReturnCD")) <> "0000" Then Return False
                ' The send date is written only after a successful post, so a failed group still
                ' matches its IS NULL condition and is sent on the next run.
                For Each key As DataRow In destination
                    ' Each update runs on its own outside any transaction.
                    Execute(Nothing, "UPDATE T070DpcPlnTrxHer_3 SET " & send(2) & " = " & SqlHelper.ConvertSqlDate() & " WHERE com_member_id = :member AND com_pc_id = :pc AND kanri_no = :kanri",
                            "member", SystemContext.ComMemberID, "pc", SystemContext.ComPcID, "kanri", key("kanri_no"))
                Next
            Next
            Return True
        End Function

        ''' <summary>
        ''' この会員・PC・ユーザーあてに送られた発送予定データを受け取り、ログイン中の会員・PC・グループとユーザー userId の
        ''' データとして取り込む (同じ管理番号の行は置き換え、受信日時を入れる)。
        ''' </summary>
        Private Shared Function Receive(ByVal userId As String, ByVal res As Hashtable) As Boolean
            ' Nothing is sent with a receive request; the returned DataSet holds the received
            ' tables by name.
            Dim data As DataSet = Post(res, Nothing, "Kind", "Receive", "LoginUserID", userId)
            If CStr(res("ReturnCD")) <> "0000" Then Return False
            ' With no header table there is nothing to take in, so this counts as success and the
            ' count stays 0.
            If Not data.Tables.Contains(Tables(0)) Then Return True

            ' Only managed numbers in the received header table decide which local rows are
            ' deleted and stamped.
            Dim kanriNos As List(Of String) = data.Tables(Tables(0)).Rows.Cast(Of DataRow).Select(Function(r) r("kanri_no").ToString()).Distinct().ToList()
            ' These four key columns always take this machine's values, whatever the received rows
            ' hold.
            Dim keys As New Dictionary(Of String, Object) From {{"com_member_id", SystemContext.ComMemberID}, {"com_pc_id", SystemContext.ComPcID},
                                                                {"login_group_id", SystemContext.LoginGroupID}, {"login_user_id", userId}}
            Dim dba As DataAccess = DataAccess.GetInstance()
            ' Deletes, inserts and receive dates share one transaction, so a failure leaves the
            ' local tables as they were.
            dba.BeginTransaction()
            Try
                For Each name As String In Tables
                    For Each kanri As String In kanriNos
                        ' Rows are deleted from every table, even one missing from the received
                        ' data, so that table ends with no rows for those numbers.
                        Execute(dba, "DELETE FROM " & name & " WHERE com_member_id = :member AND com_pc_id = :pc AND kanri_no = :kanri",
                                "member", SystemContext.ComMemberID, "pc", SystemContext.ComPcID, "kanri", kanri)
                    Next
                    If Not data.Tables.Contains(name) Then Continue For
                    'キーは自分のものにし、ほかは受け取った列のうちこのデータベースの表にある列を入れる
                    Dim local As DataColumnCollection = FillWith(dba, "SELECT * FROM " & name & " WHERE 1 = 0").Columns
                    ' The list is the four keys first, then the received columns that exist
                    ' locally and are not keys; for example, with received columns com_member_id,
                    ' kanri_no and x, where x is not local, the list is the four keys plus
                    ' kanri_no.
                    Dim columns() As String = keys.Keys.Concat(data.Tables(name).Columns.Cast(Of DataColumn).Select(Function(c) c.ColumnName).
                                                               Where(Function(c) local.Contains(c) AndAlso Not keys.ContainsKey(c))).ToArray()
                    For Each row As DataRow In data.Tables(name).Rows
                        ' Each parameter is named after its column; key values come from keys, and
                        ' DBNull is passed as Nothing.
                        Execute(dba, "INSERT INTO " & name & " (" & String.Join(", ", columns) & ") VALUES (:" & String.Join(", :", columns) & ")",
                                columns.SelectMany(Function(c) New Object() {c, If(keys.ContainsKey(c), keys(c), If(IsDBNull(row(c)), Nothing, row(c)))}).ToArray())
                    Next
                Next
                For Each kanri As String In kanriNos
                    ' This receive date is what the return send (SYUKKASAKI_RENKEI_SAKI_SEND)
                    ' later requires to be set.
                    Execute(dba, "UPDATE T070DpcPlnTrxHer_3 SET saki_renkeijushin_ymd = " & SqlHelper.ConvertSqlDate() & " WHERE com_member_id = :member AND com_pc_id = :pc AND kanri_no = :kanri",
                            "member", SystemContext.ComMemberID, "pc", SystemContext.ComPcID, "kanri", kanri)
                Next
                dba.Commit()
            Catch
                ' Roll back and rethrow; ExecuteCenterLinkageAction catches the exception and logs
                ' it.
                dba.Rollback()
                Throw
            End Try
            ' The count is set only after commit and counts header rows, not distinct managed
            ' numbers.
            SyukaDataRcvCnt = data.Tables(Tables(0)).Rows.Count
            Return True
        End Function

    End Class

End Namespace
