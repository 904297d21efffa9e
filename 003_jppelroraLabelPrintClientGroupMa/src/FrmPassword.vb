Imports jp.pelrora.LabelPrintClient.Z01I01V01.Forms
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Utility

''' <summary>
''' グループのパスワード入力。入力したパスワードがグループのパスワード (psmd5) と一致すると OK で閉じる
''' </summary>
Public Class FrmPassword
    Inherits BaseSubForm

    ''' <summary>
    ''' The member, PC and group ids are fixed at construction and used as the lookup key when OK is
    ''' pressed.
    ''' </summary>
    Private ReadOnly m_MemberID As String
    Private ReadOnly m_PcID As String
    Private ReadOnly m_GroupID As String
    Private ReadOnly lblPassword As New Label With {.Location = New Point(12, 12), .Size = New Size(380, 32)}
    ''' <summary>
    ''' The typed text is shown masked with "*".
    ''' </summary>
    Friend ReadOnly txtPassword As New TextBox With {.Location = New Point(12, 48), .Size = New Size(200, 19), .PasswordChar = "*"c}
    Private ReadOnly btnOk As New Button With {.Text = "OK", .Location = New Point(220, 80)}
    Private ReadOnly btnCancel As New Button With {.Text = "キャンセル", .Location = New Point(305, 80), .DialogResult = DialogResult.Cancel}

    Public Sub New(ByVal memberId As String, ByVal pcId As String, ByVal groupId As String)
        m_MemberID = memberId
        m_PcID = pcId
        m_GroupID = groupId
        Text = "パスワード入力"
        FormBorderStyle = FormBorderStyle.FixedDialog
        StartPosition = FormStartPosition.CenterParent
        MaximizeBox = False
        MinimizeBox = False
        ClientSize = New Size(400, 115)
        Controls.AddRange(New Control() {lblPassword, txtPassword, btnOk, btnCancel})
        ' Enter triggers OK. btnOk has no DialogResult, so the dialog stays open until btnOk_Click
        ' sets one.
        AcceptButton = btnOk
        CancelButton = btnCancel
        AddHandler btnOk.Click, AddressOf btnOk_Click
    End Sub

    ''' <summary>入力を促す文言</summary>
    Public Sub SetPasswordLabel(ByVal text As String)
        lblPassword.Text = text
    End Sub

    Private Sub btnOk_Click(ByVal sender As Object, ByVal e As EventArgs)
        ' The typed text, even if empty, is hashed with Core.psmd5, and the group row is looked up
        ' with that hash. Any returned row counts as a match.
        If New EntT070GrpLinMst().GetGrpData(m_MemberID, m_PcID, m_GroupID, Core.psmd5(txtPassword.Text)).Rows.Count > 0 Then
            DialogResult = DialogResult.OK
        Else
            MessageBox.Show(MessageManger.GetMessage("E0742019204"), "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
            ' On a wrong password the text is selected and focused so the user can retype it at
            ' once.
            txtPassword.SelectAll()
            txtPassword.Focus()
        End If
    End Sub

End Class
