Imports Byd.Connection
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Configuration

Namespace Z01I01V01.Entity

    ''' <summary>
    ''' 排他制御 (プログラムID ごとのロック行。ロックした端末とユーザを持つ)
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

        Private ReadOnly _programId As String
        ''' <summary>このインスタンスがロックを作ったとき True</summary>
        Private _created As Boolean

        Public Sub New(ByVal programId As String)
            _programId = programId
        End Sub

        ''' <summary>ロックの状態 (他のユーザのときは busyUser にそのユーザ名)</summary>
        Public Function CheckLockFile(ByRef busyUser As String) As LockStatus
            Dim row As DataRow = FirstRow("SELECT x.machine_id, x.login_user_id, u.login_user_name FROM T070XclCtl x LEFT JOIN T070UsrLinMst u" &
                                          " ON u.com_member_id = :member AND u.com_pc_id = :pc AND u.login_user_id = x.login_user_id WHERE x.program_id = :id",
                                          "member", SystemContext.ComMemberID, "pc", SystemContext.ComPcID, "id", _programId)
            If row Is Nothing Then Return LockStatus.NOTFILESTATRUS
            If row("machine_id").ToString() = Environment.MachineName AndAlso row("login_user_id").ToString() = SystemContext.LoginUserID Then Return LockStatus.OWNSTATRUS
            busyUser = Utility.Core.ReplaceNullValueAsString(row("login_user_name"), row("login_user_id").ToString())
            Return LockStatus.BUSYESTATRUS
        End Function

        Public Sub CreateLockFile()
            Execute(Nothing, "INSERT INTO T070XclCtl (program_id, lock_kbn, machine_id, login_user_id, lock_time) VALUES (:id, '1', :machine, :usr, now())",
                    "id", _programId, "machine", Environment.MachineName, "usr", SystemContext.LoginUserID)
            _created = True
        End Sub

        ''' <summary>このインスタンスが作ったロックを外す (ほかのユーザのロックは残す)</summary>
        Public Sub DeleteLockFile()
            If Not _created Then Return
            _created = False
            Execute(Nothing, "DELETE FROM T070XclCtl WHERE program_id = :id AND machine_id = :machine AND login_user_id = :usr",
                    "id", _programId, "machine", Environment.MachineName, "usr", SystemContext.LoginUserID)
        End Sub

    End Class

End Namespace
