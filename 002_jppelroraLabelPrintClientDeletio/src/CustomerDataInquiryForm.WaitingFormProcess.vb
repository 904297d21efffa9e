Imports jp.pelrora.LabelPrintClient.Z01I01V01.Configuration
Imports jp.pelrora.LabelPrintClient.Z02I01V01

Partial Public Class CustomerDataInquiryForm
    Inherits BaseForm

    ''' <summary>
    ''' 処理中の表示 (WaitingForm) で行う処理。"UnchinUpdate" は選択行を運賃計算のワーク (420107M01P01V01_Unchin) に置いて
    ''' 運賃を一括計算し、件数を m_UnchinCount / m_UnchinSuccess / m_UnchinError に入れる。"MiSosinData" は印刷する行
    ''' (画面 ID のワーク) のうちまだ送っていない予約データをセンターへ送る
    ''' </summary>
    Public Overrides Function ProcessWithWaitingForm(ByVal argWaitingForm As WaitingForm) As Boolean
        Select Case argWaitingForm.Name
            Case "UnchinUpdate"
                Dim rows As New DataTable
                rows.Columns.Add("sort_seq")
                rows.Columns.Add("value01")
                ' Row 0 is skipped. Each checked row adds its position as sort_seq and its
                ' kanri_no as value01, so three checked rows get sort_seq 0, 1 and 2.
                For row As Integer = 1 To frgGrid.Rows.Count - 1
                    If CBool(frgGrid(row, "選択")) Then rows.Rows.Add(rows.Rows.Count, frgGrid(row, "kanri_no"))
                Next
                ' This must run before UnchinUpdate, which reads value01 back from
                ' T070WrkTblFwdDat under this exact process id. If nothing is stored, no row is
                ' priced.
                service.UpdateT070WrkTblFwdDat(rows, "420107M01P01V01_Unchin")
                ' The three counters are passed ByRef and filled by UnchinUpdate.
                DpcPlanTrxEntity.UnchinUpdate(argWaitingForm, m_UnchinCount, m_UnchinSuccess, m_UnchinError)
                Return True
            Case "MiSosinData"
                Dim message As String = String.Empty
                ' Both reservation flags are set. On failure the message it returns is shown and
                ' False is returned.
                If CenterServiceAction.ExecuteCenterLinkageAction(New CenterServiceAction.ExecuteFlg With {.YUPAC_YOYAKU = True, .YUBIN_YOYAKU = True},
                                                                   SystemContext.LoginUserID, FormID, message) Then Return True
                MessageBox.Show(message, "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Return False
        End Select
        ' Any other WaitingForm name is handled by the base class.
        Return MyBase.ProcessWithWaitingForm(argWaitingForm)
    End Function

End Class
