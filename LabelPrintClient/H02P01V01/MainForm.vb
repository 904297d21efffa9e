Imports jp.pelrora.LabelPrintClient.Z01I01V01.Configuration
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Forms

Namespace H02P01V01

    ''' <summary>
    ''' 420107H02P01V01 発送予定データ入力。新規 (mode 1) は入力方法 entryType の既定のテンプレートを、
    ''' 修正 (mode 2) は呼び出し元が T070WrkTblFwdDat (420107H02P01V01) に置いた発送予定データを表示する
    ''' </summary>
    Public Class MainForm
        Inherits HandOverForm

        ''' <summary>
        ''' Only mode = 1 loads templates. It picks T070DTplpcPlnTrxHer_1 rows whose T070DTplCnf
        ''' entry ties the template to the logged-in user and entryType. Any other mode, not just 2,
        ''' shows the data forwarded under 420107H02P01V01, and the title follows the same test.
        ''' </summary>
        Public Sub New(ByVal mode As Integer, ByVal entryType As String)
            MyBase.New(If(mode = 1, "発送予定データ入力 (新規 入力方法 " & entryType & ")", "発送予定データ入力 (修正)"),
                       If(mode = 1, Z01I01V01.Entity.Fill("SELECT t.* FROM T070DTplpcPlnTrxHer_1 t INNER JOIN T070DTplCnf c ON c.com_member_id = t.com_member_id" &
                                                          " AND c.com_pc_id = t.com_pc_id AND c.template_no = t.tpl_id AND c.entry_type = t.entry_type" &
                                                          " WHERE c.com_member_id = :member AND c.com_pc_id = :pc AND c.login_user_id = :usr AND c.entry_type = :type",
                                                          "member", SystemContext.ComMemberID, "pc", SystemContext.ComPcID, "usr", SystemContext.LoginUserID,
                                                          "type", entryType),
                          ForwardedShipments("420107H02P01V01")))
        End Sub

    End Class

End Namespace
