Imports jp.pelrora.LabelPrintClient.Z01I01V01.Configuration

Namespace Z01I01V01.Entity

    ''' <summary>画面の折り畳み状態 (ユーザー・画面・コントロールごと、'1' = 開いている)</summary>
    Public Class T070WrkToggleState

        ''' <summary>
        ''' The leading space lets the clause follow the table name directly. The read, the delete
        ''' and the insert all bind the same five keys.
        ''' </summary>
        Private Const Where As String = " WHERE com_member_id = :member AND com_pc_id = :pc AND login_user_id = :usr AND form_id = :form AND control_id = :control"

        ''' <summary>
        ''' Holds alternating parameter names and values. A new list is built on each call, so
        ''' SaveToggleState can append the state pair without affecting the DELETE parameters it
        ''' already built.
        ''' </summary>
        Private Shared Function Keys(ByVal formId As String, ByVal controlId As String) As List(Of Object)
            Return New List(Of Object) From {"member", SystemContext.ComMemberID, "pc", SystemContext.ComPcID, "usr", SystemContext.LoginUserID,
                                             "form", formId, "control", controlId}
        End Function

        ''' <summary>開いているか (保存がなければ開いている)</summary>
        Public Shared Function GetToggleState(ByVal formId As String, ByVal controlId As String) As Boolean
            Dim row As DataRow = FirstRow("SELECT toggle_state FROM T070WrkToggleState" & Where, Keys(formId, controlId).ToArray())
            ' A missing row counts as open. Otherwise only a stored '1' is open, and any other
            ' value is closed.
            Return row Is Nothing OrElse row(0).ToString() = "1"
        End Function

        Public Shared Sub SaveToggleState(ByVal formId As String, ByVal controlId As String, ByVal opened As Boolean)
            Dim parameters As List(Of Object) = Keys(formId, controlId)
            ' Delete followed by insert acts as an upsert, keeping at most one row per user, form
            ' and control. The DELETE gets only the five key pairs, because :state has not been
            ' added yet.
            Execute(Nothing, "DELETE FROM T070WrkToggleState" & Where, parameters.ToArray())
            parameters.AddRange({"state", If(opened, "1", "0")})
            Execute(Nothing, "INSERT INTO T070WrkToggleState (com_member_id, com_pc_id, login_user_id, form_id, control_id, toggle_state)" &
                    " VALUES (:member, :pc, :usr, :form, :control, :state)", parameters.ToArray())
        End Sub

    End Class

End Namespace
