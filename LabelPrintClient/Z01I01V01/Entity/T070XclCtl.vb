Imports Byd.Connection
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Configuration

Namespace Z01I01V01.Entity

    ''' <summary>
    ''' 排他制御。プログラムID ごとのロック行 (ロックした端末とユーザを持つ) と、画面 (program_id) ごとに処理の区分 (lock_kbn) で
    ''' 管理番号の範囲 (key_from～key_to) をロックする行。同じ画面の範囲が重なるロックを他の端末が持っている間は、ロックできない
    ''' </summary>
    Public Class T070XclCtl

        ''' <summary>ロックの状態</summary>
        Public Enum LockStatus
            ''' <summary>ロックなし</summary>
            NOTFILESTATRUS = 0
            ''' <summary>他のユーザがロック中</summary>
            BUSYESTATRUS = 1
            ''' <summary>自分のロック</summary>
            OWNSTATRUS = 2
        End Enum

        ''' <summary>
        ''' Used by the instance methods as the program_id of the whole-program lock.
        ''' </summary>
        Private ReadOnly _programId As String
        ''' <summary>このインスタンスがロックを作ったとき True</summary>
        Private _created As Boolean

        Public Sub New(ByVal programId As String)
            _programId = programId
        End Sub

        ''' <summary>ロックの状態 (他のユーザのときは busyUser にそのユーザ名)</summary>
        Public Function CheckLockFile(ByRef busyUser As String) As LockStatus
            ' Any row with this program_id counts, whatever its lock_kbn or key range. The user
            ' master is joined only to get a display name for the holder.
            Dim row As DataRow = FirstRow("SELECT x.machine_id, x.login_user_id, u.login_user_name FROM T070XclCtl x LEFT JOIN T070UsrLinMst u" &
                                          " ON u.com_member_id = :member AND u.com_pc_id = :pc AND u.login_user_id = x.login_user_id WHERE x.program_id = :id",
                                          "member", SystemContext.ComMemberID, "pc", SystemContext.ComPcID, "id", _programId)
            ' busyUser is left untouched unless the lock is another user's.
            If row Is Nothing Then Return LockStatus.NOTFILESTATRUS
            ' A lock is this user's own only when both the machine name and the user match. The
            ' same user on another machine is reported as busy.
            If row("machine_id").ToString() = Environment.MachineName AndAlso row("login_user_id").ToString() = SystemContext.LoginUserID Then Return LockStatus.OWNSTATRUS
            ' Falls back to login_user_id when the join found no user name.
            busyUser = Utility.Core.ReplaceNullValueAsString(row("login_user_name"), row("login_user_id").ToString())
            Return LockStatus.BUSYESTATRUS
        End Function

        Public Sub CreateLockFile()
            ' Inserts without checking for an existing row, so callers check CheckLockFile first.
            ' Whole-program locks use lock_kbn '1' and no key range.
            Execute(Nothing, "INSERT INTO T070XclCtl (program_id, lock_kbn, machine_id, login_user_id, lock_time) VALUES (:id, '1', :machine, :usr, now())",
                    "id", _programId, "machine", Environment.MachineName, "usr", SystemContext.LoginUserID)
            ' Records that this instance owns a lock, so DeleteLockFile removes only locks it
            ' created.
            _created = True
        End Sub

        ''' <summary>このインスタンスが作ったロックを外す (ほかのユーザのロックは残す)</summary>
        Public Sub DeleteLockFile()
            If Not _created Then Return
            ' Cleared before the delete, so a second call returns at once.
            _created = False
            Execute(Nothing, "DELETE FROM T070XclCtl WHERE program_id = :id AND machine_id = :machine AND login_user_id = :usr",
                    "id", _programId, "machine", Environment.MachineName, "usr", SystemContext.LoginUserID)
        End Sub


        ''' <summary>範囲 fromKey～toKey をロックする。ロックできなければ msg に理由を入れて False</summary>
        ''' <param name="lockMode">呼び出し元の処理の種類 (判定には使わない)</param>
        Public Shared Function LockRec(ByVal programId As String, ByVal lockKbn As String, ByVal lockMode As String,
                                       ByVal fromKey As String, ByVal toKey As String, ByRef msg As String) As Boolean
            ' Two ranges overlap when key_from <= to and key_to >= from, with keys compared as the
            ' database compares strings. For example, an existing 100–200 and a request for
            ' 150–300 overlap, since 100 <= 300 and 200 >= 150. Rows of this machine never block,
            ' whatever their lock_kbn. This uses SystemContext.MachineId, while the instance
            ' methods use Environment.MachineName.
            Dim holder As DataRow = FirstRow("SELECT machine_id, login_user_id FROM T070XclCtl WHERE program_id = :program AND machine_id <> :machine" &
                                             " AND key_from <= :to AND key_to >= :from", "program", programId, "machine", SystemContext.MachineId,
                                             "from", fromKey, "to", toKey)
            If holder IsNot Nothing Then
                ' msg is set only on this path, and names the holder's machine and trimmed user.
                msg = "他の端末 (" & holder("machine_id").ToString() & " ユーザー " & holder("login_user_id").ToString().Trim() & ") が処理中のデータです。しばらくしてから再度実行してください。"
                Return False
            End If
            ' Each successful call adds a row. The lockKbn is stored so UnLockRec can remove the
            ' rows of one kbn.
            Execute(Nothing, "INSERT INTO T070XclCtl (program_id, lock_kbn, key_from, key_to, machine_id, login_user_id, lock_time)" &
                    " VALUES (:program, :kbn, :from, :to, :machine, :usr, now())", "program", programId, "kbn", lockKbn, "from", fromKey,
                    "to", toKey, "machine", SystemContext.MachineId, "usr", SystemContext.LoginUserID)
            Return True
        End Function

        ''' <summary>この端末の画面・区分のロックを外す (ロックがなくても True)</summary>
        Public Shared Function UnLockRec(ByVal programId As String, ByVal lockKbn As String, ByRef msg As String) As Boolean
            ' Removes every range of this program and kbn made from this machine, whichever user
            ' made it. msg is never set.
            Execute(Nothing, "DELETE FROM T070XclCtl WHERE program_id = :program AND lock_kbn = :kbn AND machine_id = :machine",
                    "program", programId, "kbn", lockKbn, "machine", SystemContext.MachineId)
            Return True
        End Function

    End Class

End Namespace
