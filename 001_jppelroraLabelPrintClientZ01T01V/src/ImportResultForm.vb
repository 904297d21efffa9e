' Displays the outcome of a data import and lets the user preview or print the related error-list
' report. The constructor receives the data name and a Hashtable of results and creates the report
' service. Initialize then fills the header labels from SystemContext and the four count labels
' from that Hashtable. Both report buttons read SYORI_NO from the same Hashtable and pass it to
' print, which calls the service and reports any failure flags.
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Utility
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Common
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Configuration

Public Class ImportResultForm
    Private m_Member As String
    Private m_UserID As String
    Private m_GroupID As String
    Private m_ProgramName As String
    Private m_FormID As String
    Private m_hashRecord As Hashtable
    Private m_dataNm As String

    Private svc As ImportResultService

    Public Const FORM_ID As String = "420107Z01T01V02"
    Public Const FORM_NM As String = "データ取込処理結果"

    Public Sub New(ByVal argDataNm As String, _
                   ByVal hashRecord As Hashtable)
        ' この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        'システムコンテキストの初期化
        If SystemContext.Initialize = False Then Exit Sub

        'Initialize the service.
        svc = New ImportResultService()
        m_hashRecord = hashRecord
        m_dataNm = argDataNm
    End Sub

#Region "初期処理"
    Protected Overloads Overrides Sub Initialize()
        MyBase.Initialize()
        m_FormID = FORM_ID
        m_ProgramName = FORM_NM
        lblPGNM.Text = m_ProgramName
        ' VB string comparison treats Nothing as equal to String.Empty, so an unset m_Member also
        ' falls back to SystemContext.ComMemberID.
        lblMemberID.Text = "会員ID：" & IIf(m_Member = String.Empty, SystemContext.ComMemberID, m_Member).ToString()

        If String.IsNullOrEmpty(SystemContext.LoginGroupID.Trim()) = True Then
            lblGroup.Text = ""
            ' With no group, the group label is blank and the user label moves up 50 \ 2 = 25
            ' pixels to close the gap.
            lblUserNM.Location = New Point(lblUserNM.Location.X, lblUserNM.Location.Y - (50 \ 2))
        Else
            lblGroup.Text = "グループ：" & SystemContext.LoginGroupNM
        End If

        lblUserNM.Text = "ユーザー：" & SystemContext.LoginUserNM

        ' A missing or null key shows as 0, and each count is wrapped in parentheses; for example,
        ' 12345 becomes "12,345" left-padded to 15 characters.
        lblRecordCount.Text = "(" & Core.ReplaceNullValueAsLong(m_hashRecord("RECORD_COUNT"), 0).ToString("#,##0").PadLeft(15) & ")"
        lblImportCount.Text = "(" & Core.ReplaceNullValueAsLong(m_hashRecord("IMPORT_COUNT"), 0).ToString("#,##0").PadLeft(15) & ")"
        lblNotImportCount.Text = "(" & Core.ReplaceNullValueAsLong(m_hashRecord("NOT_IMPORT_COUNT"), 0).ToString("#,##0").PadLeft(15) & ")"
        lblErrorCount.Text = "(" & Core.ReplaceNullValueAsLong(m_hashRecord("ERROR_COUNT"), 0).ToString("#,##0").PadLeft(15) & ")"
        lblDataNM.Text = m_dataNm
    End Sub
#End Region

#Region "コントロールの初期化"
    Protected Overloads Overrides Sub InitializeForm()
        MyBase.InitializeForm()

    End Sub

#End Region


    ''' <summary>
    ''' The flags returned in errorFlag can be combined. Each set flag shows its own message box, in
    ''' the order no data, no report type, then fatal error. No message appears when outputReport
    ''' returns True.
    ''' </summary>
    Private Sub print(ByVal syoriNo As Integer, ByVal isPreview As Boolean)
        Dim errorFlag As ReportErrorType = ReportErrorType.NoProblem

        If svc.outputReport(syoriNo, isPreview, errorFlag) = False Then
            Dim msg As String = String.Empty

            If (errorFlag And ReportErrorType.NoData) = ReportErrorType.NoData Then
                'No data
                msg = MessageManger.GetMessage("I0742010202")
                MessageBox.Show(msg, "情報", MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If

            If (errorFlag And ReportErrorType.NoReportType) = ReportErrorType.NoReportType Then
                'No report type
                msg = MessageManger.GetMessage("E0742019210", "現在の取込形式のエラーリスト")
                MessageBox.Show(msg, "情報", MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If

            If (errorFlag And ReportErrorType.FatalError) = ReportErrorType.FatalError Then
                'error
                msg = MessageManger.GetMessage("E0742019013")
                MessageBox.Show(msg, "情報", MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
        End If
    End Sub

#Region "ボタン押下処理"
    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        ' Disposing the form closes it without any further processing.
        Me.Dispose()
    End Sub

    Private Sub btnPreview_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPreview.Click
        Dim syoriNo As Integer = -1
        ' If SYORI_NO is absent or does not parse in the current culture, nothing happens and no
        ' message is shown. NumberStyles.Number accepts thousands separators, so "1,234" gives
        ' 1234.
        If m_hashRecord.ContainsKey("SYORI_NO") AndAlso Integer.TryParse(m_hashRecord("SYORI_NO").ToString, Globalization.NumberStyles.Number, Globalization.CultureInfo.CurrentCulture, syoriNo) = True Then
            print(syoriNo, True)
        End If
    End Sub

    Private Sub btnSelect_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSelect.Click
        Dim syoriNo As Integer = -1
        ' This is the same lookup as the preview button, but it passes False so the report is
        ' output directly instead of being previewed.
        If m_hashRecord.ContainsKey("SYORI_NO") AndAlso Integer.TryParse(m_hashRecord("SYORI_NO").ToString, Globalization.NumberStyles.Number, Globalization.CultureInfo.CurrentCulture, syoriNo) = True Then
            print(syoriNo, False)
        End If
    End Sub

#End Region
End Class
