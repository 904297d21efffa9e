Namespace Z01I01V01.Forms

    ''' <summary>
    ''' 他の画面に引き渡したデータを一覧で表示するダイアログ (引き継ぎ先の画面の基底)
    ''' </summary>
    Public Class HandOverForm
        Inherits BaseSubForm

        ''' <summary>
        ''' Shared with subclasses so they can read or re-bind the grid. With no new-row line, the
        ''' grid's rows match the bound table's rows.
        ''' </summary>
        Protected ReadOnly m_List As New DataGridView With {.Dock = DockStyle.Fill, .ReadOnly = True, .AllowUserToAddRows = False}

        ''' <summary>
        ''' Builds the dialog and binds records. The close button is both the Cancel result and the
        ''' CancelButton, so the button and Esc each close the dialog with DialogResult.Cancel.
        ''' </summary>
        Public Sub New(ByVal title As String, ByVal records As DataTable)
            Text = title
            StartPosition = FormStartPosition.CenterParent
            Size = New Size(800, 400)
            Dim close As New Button With {.Text = "閉じる", .Dock = DockStyle.Bottom, .DialogResult = DialogResult.Cancel}
            ' The Fill control is added before the bottom-docked button so that the button takes
            ' the bottom edge and the grid gets the rest.
            Controls.Add(m_List)
            Controls.Add(close)
            CancelButton = close
            m_List.DataSource = records
        End Sub

        ''' <summary>
        ''' 呼び出し元が T070WrkTblFwdDat にこの端末の processId で置いた管理番号の発送予定データ (置いた順)
        ''' </summary>
        Protected Shared Function ForwardedShipments(ByVal processId As String) As DataTable
            ' Joins the work table on value01 = kanri_no and keeps only rows for this machine, the
            ' given processId and the logged-in member. ORDER BY sort_seq returns them in the
            ' order the caller placed them. The trailing arguments pair each :name with its value.
            Return Entity.Fill("SELECT h1.kanri_no, h1.print_no, h1.yubin_sbt, h1.haisoyoteidd_ymd, h1.todoke_kokyaku1_nm, h1.todoke_kokyaku_adr1, h1.tsuiseki_no" &
                               " FROM T070DpcPlnTrxHer_1 h1 INNER JOIN T070WrkTblFwdDat w ON w.value01 = h1.kanri_no WHERE w.machine_id = :machine" &
                               " AND w.process_id = :process AND h1.com_member_id = :member ORDER BY w.sort_seq",
                               "machine", Configuration.SystemContext.MachineId, "process", processId, "member", Configuration.SystemContext.ComMemberID)
        End Function

        ''' <summary>表示しているデータ</summary>
        Public ReadOnly Property Records As DataTable
            Get
                ' Returns whatever is bound to the grid. That is the constructor's table unless a
                ' subclass re-binds something else; if Nothing was passed in, this is Nothing.
                Return CType(m_List.DataSource, DataTable)
            End Get
        End Property

    End Class

End Namespace
