Imports jp.pelrora.LabelPrintClient.Z01I01V01.Configuration

Namespace Z01I01V01.Entity

    ''' <summary>
    ''' 排他制御。画面 (program_id) ごとに、処理の区分 (lock_kbn) で管理番号の範囲 (key_from～key_to) をロックする。
    ''' 同じ画面の範囲が重なるロックを他の端末が持っている間は、ロックできない
    ''' </summary>
    Public Class T070XclCtl

        ''' <summary>範囲 fromKey～toKey をロックする。ロックできなければ msg に理由を入れて False</summary>
        ''' <param name="lockMode">呼び出し元の処理の種類 (判定には使わない)</param>
        Public Shared Function LockRec(ByVal programId As String, ByVal lockKbn As String, ByVal lockMode As String,
                                       ByVal fromKey As String, ByVal toKey As String, ByRef msg As String) As Boolean
            Dim holder As DataRow = FirstRow("SELECT machine_id, login_user_id FROM T070XclCtl WHERE program_id = :program AND machine_id <> :machine" &
                                             " AND key_from <= :to AND key_to >= :from", "program", programId, "machine", SystemContext.MachineId,
                                             "from", fromKey, "to", toKey)
            If holder IsNot Nothing Then
                msg = "他の端末 (" & holder("machine_id").ToString() & " ユーザー " & holder("login_user_id").ToString().Trim() & ") が処理中のデータです。しばらくしてから再度実行してください。"
                Return False
            End If
            Execute(Nothing, "INSERT INTO T070XclCtl (program_id, lock_kbn, key_from, key_to, machine_id, login_user_id, lock_time)" &
                    " VALUES (:program, :kbn, :from, :to, :machine, :usr, now())", "program", programId, "kbn", lockKbn, "from", fromKey,
                    "to", toKey, "machine", SystemContext.MachineId, "usr", SystemContext.LoginUserID)
            Return True
        End Function

        ''' <summary>この端末の画面・区分のロックを外す (ロックがなくても True)</summary>
        Public Shared Function UnLockRec(ByVal programId As String, ByVal lockKbn As String, ByRef msg As String) As Boolean
            Execute(Nothing, "DELETE FROM T070XclCtl WHERE program_id = :program AND lock_kbn = :kbn AND machine_id = :machine",
                    "program", programId, "kbn", lockKbn, "machine", SystemContext.MachineId)
            Return True
        End Function

    End Class

End Namespace
