Imports jp.pelrora.LabelPrintClient.Z01I01V01.Configuration
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Entity

Namespace Z01I01V01

    ''' <summary>
    ''' 顧客の選択 (顧客マスタの一覧から1件選ぶ)。
    ''' BranchFlg のときは Login_User / Login_Group の顧客、それ以外はログイン中のユーザーの顧客を表示する
    ''' </summary>
    Public Class SubCliMstForm
        Inherits Form

        ''' <summary>
        ''' These shared fields outlive each dialog and are read in OnLoad. Set BranchFlg (and
        ''' Login_User / Login_Group when it is True) before ShowDialog; otherwise the values from
        ''' the previous use are still in effect.
        ''' </summary>
        Public Shared BranchFlg As Boolean
        Public Shared Login_User As String
        Public Shared Login_Group As String

        ''' <summary>
        ''' Full-row, single selection, so CurrentRow identifies exactly one customer.
        ''' </summary>
        Private ReadOnly m_List As New DataGridView With {.Dock = DockStyle.Fill, .ReadOnly = True, .AllowUserToAddRows = False,
                                                          .SelectionMode = DataGridViewSelectionMode.FullRowSelect, .MultiSelect = False}
        Private ReadOnly m_ProjectId As String

        ''' <summary>
        ''' Only stores projectId; the list is not queried until OnLoad.
        ''' </summary>
        Public Sub New(ByVal projectId As String)
            Text = "顧客選択"
            StartPosition = FormStartPosition.CenterParent
            Size = New Size(720, 420)
            ' RightToLeft flow places the first control added (cancel) at the far right, with ok
            ' to its left.
            Dim buttons As New FlowLayoutPanel With {.Dock = DockStyle.Bottom, .FlowDirection = FlowDirection.RightToLeft, .Height = 34}
            Dim cancel As New Button With {.Text = "キャンセル", .DialogResult = DialogResult.Cancel}
            Dim ok As New Button With {.Text = "選択", .DialogResult = DialogResult.OK}
            buttons.Controls.AddRange(New Control() {cancel, ok})
            Controls.Add(m_List)
            Controls.Add(buttons)
            AcceptButton = ok
            CancelButton = cancel
            ' A double-click on a data row closes the modal dialog with OK. Header clicks have
            ' RowIndex -1 and are ignored.
            AddHandler m_List.CellDoubleClick, Sub(sender, e) If e.RowIndex >= 0 Then DialogResult = DialogResult.OK
            m_ProjectId = projectId
        End Sub

        ''' <summary>一覧は表示するときに読む (呼び出し側が BranchFlg などを設定した後)</summary>
        Protected Overrides Sub OnLoad(ByVal e As EventArgs)
            ' Chooses whose customers to list at show time, so flag changes made after
            ' construction still take effect.
            If BranchFlg Then
                m_List.DataSource = T070CliMst.GetKokyakuList(Login_User, Login_Group, m_ProjectId)
            Else
                m_List.DataSource = T070CliMst.GetKokyakuList(SystemContext.LoginUserID, SystemContext.LoginGroupID, m_ProjectId)
            End If
            ' The base OnLoad runs after binding, so Load event handlers already see the list.
            MyBase.OnLoad(e)
        End Sub

        ''' <summary>一覧を表示し、OK なら選んだ顧客を row に入れる</summary>
        Public Function showSubDialog(ByRef row As T070CliMst.ProductRow) As DialogResult
            Dim result As DialogResult = ShowDialog()
            ' An OK with no current row (for example, an empty list) is turned into Cancel. This
            ' way the caller never gets OK while row is left untouched.
            If result = DialogResult.OK AndAlso m_List.CurrentRow IsNot Nothing Then
                ' The cast assumes the grid is bound to table rows. Each named column must exist
                ' in the result or the indexer throws. ToString turns DBNull into an empty string.
                Dim data As DataRow = CType(m_List.CurrentRow.DataBoundItem, DataRowView).Row
                row = New T070CliMst.ProductRow With {
                    .kokyaku_key_cd = data("kokyaku_key_cd").ToString(), .kokyaku1_nm = data("kokyaku1_nm").ToString(),
                    .kokyaku2_nm = data("kokyaku2_nm").ToString(), .kokyaku_zip = data("kokyaku_zip").ToString(),
                    .kokyaku_tel = data("kokyaku_tel").ToString(), .kokyaku_adr1 = data("kokyaku_adr1").ToString(),
                    .kokyaku_adr2 = data("kokyaku_adr2").ToString(), .kokyaku_adr3 = data("kokyaku_adr3").ToString()}
            ElseIf result = DialogResult.OK Then
                result = DialogResult.Cancel
            End If
            Return result
        End Function

    End Class

End Namespace
