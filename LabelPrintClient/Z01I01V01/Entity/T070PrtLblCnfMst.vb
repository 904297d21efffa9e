Imports jp.pelrora.LabelPrintClient.Z01I01V01.Configuration

Namespace Z01I01V01.Entity

    ''' <summary>送り状ラベル設定マスタ (ユーザごとの送り状番号の設定)</summary>
    Public Class T070PrtLblCnfMst

        Private Const SelectSettings As String = "SELECT c.*, d.report_type_nm FROM T070PrtLblCnfMst c LEFT JOIN T070DefLdgShtMst d ON d.comprint_no = c.comprint_no" &
                                                 " WHERE c.com_member_id = :member AND c.com_pc_id = :pc AND c.login_user_id = :usr "

        ''' <summary>発送予定データのユーザの設定 (condition は追加の条件 "and ...")</summary>
        Public Shared Function GetPrintNoData(ByVal data As T070DpcPlnTrxHer.T070DpcPlnTrxData, ByVal condition As String) As DataTable
            Return Fill(SelectSettings & condition & " ORDER BY c.comprint_no, c.comprint_eda_no",
                        "member", data.Head.com_member_id, "pc", data.Head.com_pc_id, "usr", data.Head.login_user_id)
        End Function

        ''' <summary>ログイン中のユーザの使う送り状 (comprint_no, report_type_nm)</summary>
        Public Shared Function SelectPrintNoDropDownItems() As DataTable
            Dim data As New T070DpcPlnTrxHer.T070DpcPlnTrxData
            data.Head.com_member_id = SystemContext.ComMemberID
            data.Head.com_pc_id = SystemContext.ComPcID
            data.Head.login_user_id = SystemContext.LoginUserID
            Return SelectPrintNoDropDownItems(data)
        End Function

        ''' <summary>発送予定データのユーザの使う送り状 (comprint_no, report_type_nm)</summary>
        Public Shared Function SelectPrintNoDropDownItems(ByVal data As T070DpcPlnTrxHer.T070DpcPlnTrxData) As DataTable
            Return Fill("SELECT DISTINCT c.comprint_no, d.report_type_nm FROM T070PrtLblCnfMst c LEFT JOIN T070DefLdgShtMst d ON d.comprint_no = c.comprint_no" &
                        " WHERE c.com_member_id = :member AND c.com_pc_id = :pc AND c.login_user_id = :usr AND c.use_kbn = '1' ORDER BY c.comprint_no",
                        "member", data.Head.com_member_id, "pc", data.Head.com_pc_id, "usr", data.Head.login_user_id)
        End Function

        ''' <summary>ログイン中のユーザの送り状番号の設定 (無ければ Nothing)</summary>
        Public Shared Function GetPrtLblCnfConvenienceList(ByVal comprintNo As String) As DataRow
            Return FirstRow(SelectSettings & "AND c.comprint_no = :no ORDER BY c.comprint_eda_no",
                            "member", SystemContext.ComMemberID, "pc", SystemContext.ComPcID, "usr", SystemContext.LoginUserID, "no", comprintNo)
        End Function

    End Class

End Namespace
