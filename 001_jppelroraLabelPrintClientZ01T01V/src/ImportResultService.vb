' Prints or previews the error list for one processing number. It reads the rows through
' FileOutEntity and picks a report class by the data_ptn code of the first row. SetDataNm then
' stamps each row with a list title before the report runs. The report is either shown in a
' preview or sent to the printer, and failures reach the caller as ReportErrorType flags combined
' with Or, alongside a Boolean success result.
Imports DataDynamics.ActiveReports
Imports System.Data.SqlClient
Imports Byd.Connection
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Utilities
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Utility
Imports jp.pelrora.LabelPrintClient.Z01I01V01

''' <summary>
'''   エラーリスト印刷 サービスクラス
''' </summary>
''' <remarks>
''' <para>作成情報：2008/01/08</para>
''' <para>改訂情報：</para>
''' </remarks>
Public Class ImportResultService

#Region " 変数定義 "

  ''' <summary>エンティティクラス</summary>
  ''' <remarks></remarks>
  Private ent As New FileOutEntity

#End Region

#Region " 公開関数 "

  ''' <summary>
  ''' サーバエラーリスト帳票を出力
  ''' </summary>
  ''' <param name="syoriNo">処理No.</param>
  ''' <param name="isPreview">プレビューするかどうか</param>
  ''' <param name="cause">エラー要因を表すEnum</param>
  ''' <returns>帳票を出力できた場合は、Trueを返す</returns>
  ''' <remarks></remarks>
  Friend Function outputReport(ByVal syoriNo As Integer, ByVal isPreview As Boolean, ByRef cause As ReportErrorType) As Boolean

    ' Becomes True only once the report has been shown in the preview or sent to the printer;
    ' every other path returns False.
    Dim result As Boolean = False

    ' Collects ReportErrorType flags with Or and is copied into the ByRef cause only at the end,
    ' so a successful call reports NoProblem (0).
    Dim causeResult As ReportErrorType = ReportErrorType.NoProblem

    Try

      Dim dtbErrListData As DataTable = ent.SelectErrorListData(DataAccess.GetInstance(), syoriNo)

      If dtbErrListData.Rows.Count > 0 Then

        Dim rpt As ActiveReport = Nothing

        ' Only the first row's data_ptn chooses the report, and it is trimmed, so " 3" selects the
        ' customer list; for "3" SetDataNm writes "顧客一覧 エラーリスト" into data_nm of every row before
        ' ErrorListKokyaku receives the table.
        Select Case dtbErrListData.Rows(0)("data_ptn").ToString().Trim()
          'コード01= 発送予定一覧、コード02= 発送実績一覧
          Case "1", "2"
            rpt = New ErrorListShukka(SetDataNm(dtbErrListData, dtbErrListData.Rows(0)("data_ptn").ToString().Trim()))
          'コード03= 顧客一覧(50音)
          Case "3"
            rpt = New ErrorListKokyaku(SetDataNm(dtbErrListData, dtbErrListData.Rows(0)("data_ptn").ToString().Trim()))
          'コード04= 商品一覧(50音)
          Case "4"
            rpt = New ErrorListShohin(SetDataNm(dtbErrListData, dtbErrListData.Rows(0)("data_ptn").ToString().Trim()))
          'コード05= 季節記事一覧(50音)
          Case "5"
            rpt = New ErrorListKiji(SetDataNm(dtbErrListData, dtbErrListData.Rows(0)("data_ptn").ToString().Trim()))
          'コード06= 請求一覧(商品型のみ)（2009年9月15日 追加）
          Case "6"
            ' Code 6 has no report class and is handled the same as an unknown code, leaving rpt
            ' as Nothing.
            causeResult = causeResult Or ReportErrorType.NoReportType
          Case Else
            '帳票が作成されていない場合の処理
            causeResult = causeResult Or ReportErrorType.NoReportType
        End Select

        ' With no report chosen, the jump skips running and printing, so result stays False and
        ' only NoReportType is reported.
        If rpt Is Nothing Then GoTo Exits

        If isPreview Then rpt.Document.Printer.PrinterName = ""

        ' If the first run fails while previewing, the printer name is set again and the run is
        ' retried once; a failure when printing is not retried.
        Try
          rpt.Run()
        Catch ex As Exception
          If isPreview Then
            Try
              rpt.Document.Printer.PrinterName = ""
              rpt.Run()
            Catch ex2 As Exception
              ' The message text is a marker that the outer handler compares to choose the dialog
              ' wording, so these strings and the comparisons below must change together.
              Throw New Exception("E0742019066_0")
            End Try
          Else
            Throw New Exception("E0742019066_1")
          End If
        End Try

        'プレビューを表示
        If isPreview Then
          Forms.PrintPreviewForm.ShowViewer(rpt)
        Else
          ' Only the print path disposes the document and report here; in preview mode the report
          ' is handed to the viewer instead.
          rpt.Document.Print()
          rpt.Document.Dispose()
          rpt.Dispose()
        End If
        result = True
      Else
        'データの存在しないことを知らせる
        causeResult = causeResult Or ReportErrorType.NoData
Exits:
      End If
    Catch ex As OutOfMemoryException
      ' Appends the processing number so the log entry and the dialog show which run ran out of
      ' memory.
      Dim msg = ex.Message + vbCrLf + String.Format("処理No. : {0}", syoriNo)
      WriteErrLog.WriteErrLog(New OutOfMemoryException(msg), False)
      Call MessageBox.Show(msg, "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
      causeResult = causeResult Or ReportErrorType.FatalError
    Catch ex As Exception
      If ex.Message = "E0742019066_0" Then
        MessageBox.Show(MessageManger.GetMessage("E0742019066", "プレビュー処理"), "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
        WriteErrLog.WriteErrLog(ex, False)
      ElseIf ex.Message = "E0742019066_1" Then
        MessageBox.Show(MessageManger.GetMessage("E0742019066", "印刷処理"), "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
        WriteErrLog.WriteErrLog(ex, False)
      Else
        ' Exceptions other than the two markers go to the log through its single-argument
        ' overload, with no dialog shown here.
        WriteErrLog.WriteErrLog(ex)
      End If
      causeResult = causeResult Or ReportErrorType.FatalError
    End Try
    ' All exceptions are caught above, so cause is assigned on every path.
    cause = causeResult
    Return result
  End Function


  ''' <summary>
  ''' データパターンに応じて、一覧名を変更する
  ''' </summary>
  ''' <param name="DTable">datatable</param>
  ''' <param name="kbn">一覧区分</param>
  ''' <returns>DataTable</returns>
  ''' <remarks>2009年9月15日 追加</remarks>
  Private Function SetDataNm(ByVal DTable As DataTable, ByVal kbn As String) As DataTable
    ' dtb refers to the same table as DTable, so data_nm is written into the caller's table, which
    ' is then returned.
    Dim dtb As DataTable = DTable
    Dim dataNm As String = String.Empty
    Dim i As Integer

    Select Case kbn
      'コード01= 発送予定一覧
      Case "1"
        dataNm = "発送予定"
        'コード02= 発送実績一覧
      Case "2"
        dataNm = "発送履歴"
        'コード03= 顧客一覧(50音)
      Case "3"
        dataNm = "顧客一覧"
        'コード04= 商品一覧(50音)
      Case "4"
        dataNm = "商品一覧"
        'コード05= 季節記事一覧(50音)
      Case "5"
        dataNm = "記事一覧"
    End Select

    'ループ（一覧名をセットする）
    For i = 0 To dtb.Rows.Count - 1
      ' Every row gets the same title, the list name for the code followed by " エラーリスト".
      dtb.Rows(i)("data_nm") = dataNm + " エラーリスト"
    Next

    Return dtb
  End Function
#End Region

End Class
