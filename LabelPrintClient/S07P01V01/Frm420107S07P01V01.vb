Imports jp.pelrora.LabelPrintClient.Z01I01V01.Forms

Namespace S07P01V01

    ''' <summary>
    ''' 420107S07P01V01 お届け先向けメール設定 (引き渡されたユーザーのメール設定を表示する)
    ''' </summary>
    Public Class Frm420107S07P01V01
        Inherits HandOverForm

        Public Sub New(ByVal groupId As String, ByVal userId As String, ByVal userName As String, ByVal memberId As String, ByVal pcId As String)
            ' Like the fee settings screen, this filters on member, PC, group, user and del_kbn
            ' '0'. It returns the user's address and the delivery, redelivery, delivery-complete
            ' and post-office-hold mail flags from T070UsrLinMst.
            MyBase.New("お届け先向けメール設定 " & userName,
                       Z01I01V01.Entity.Fill("SELECT login_user_id, login_user_name, e_mail, haitatsumail_kbn, saihaitatsumail_kbn, haitatsukanryo_mail_kbn," &
                                             " kyokudome_mail_kbn FROM T070UsrLinMst WHERE com_member_id = :member AND com_pc_id = :pc" &
                                             " AND login_group_id = :grp AND login_user_id = :usr AND del_kbn = '0'",
                                             "member", memberId, "pc", pcId, "grp", groupId, "usr", userId))
        End Sub

    End Class

End Namespace
