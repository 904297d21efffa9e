Imports jp.pelrora.LabelPrintClient.Z01I01V01.Forms

Namespace M25P01V01

    ''' <summary>
    ''' 420107M25P01V01 代引関連設定 (引き渡されたユーザーの代引・振替設定を表示する)
    ''' </summary>
    Public Class Frm420107M25P01V01
        Inherits HandOverForm

        Public Sub New(ByVal groupId As String, ByVal userId As String, ByVal userName As String, ByVal memberId As String, ByVal pcId As String)
            ' memberId and pcId come from the caller rather than SystemContext. The rows are
            ' filtered on member, PC, user and del_kbn '0', so a deleted or unknown user gives an
            ' empty table. The columns are the tax, cash-on-delivery remittance, account-holder,
            ' transfer and bulk-use settings from T070PodStg.
            MyBase.New("代引関連設定 " & userName,
                       Z01I01V01.Entity.Fill("SELECT login_user_id, tax_calc_kbn, daibiki_sokin_kbn, kanyusya_nm, furikae_account1, furikae_account2," &
                                             " furikae_account3, sogo_account1, sogo_account2, sogo_account3, matome_use FROM T070PodStg" &
                                             " WHERE com_member_id = :member AND com_pc_id = :pc AND login_user_id = :usr AND del_kbn = '0'",
                                             "member", memberId, "pc", pcId, "usr", userId))
        End Sub

    End Class

    ''' <summary>
    ''' 420107M25P01V02 料金設定 (引き渡されたユーザーの運賃計算の設定を表示する)
    ''' </summary>
    Public Class Frm420107M25P01V02
        Inherits HandOverForm

        Public Sub New(ByVal groupId As String, ByVal userId As String, ByVal userName As String, ByVal memberId As String, ByVal pcId As String)
            ' Unlike the cash-on-delivery settings query, this one also requires login_group_id to
            ' match, so a user ID under another group yields no row. The two fare-calculation
            ' codes are read directly from the user master.
            MyBase.New("料金設定 " & userName,
                       Z01I01V01.Entity.Fill("SELECT login_user_id, login_user_name, yupack_unchin_calc_kbn, yubin_unchin_calc_kbn FROM T070UsrLinMst" &
                                             " WHERE com_member_id = :member AND com_pc_id = :pc AND login_group_id = :grp AND login_user_id = :usr" &
                                             " AND del_kbn = '0'", "member", memberId, "pc", pcId, "grp", groupId, "usr", userId))
        End Sub

    End Class

End Namespace
