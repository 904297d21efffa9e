''' <summary>
''' Landscape A4 error list of delivery-destination customers, fed from the DataTable given to
''' the constructor.
''' </summary>
Public Class ErrorListKokyaku
    Inherits DataDynamics.ActiveReports.ActiveReport

#Region "変数定義"
    ''' <summary>
    ''' The empty table created here is always overwritten by the constructor, even when the caller
    ''' passes Nothing.
    ''' </summary>
    Private m_argDataTable As New DataTable
#End Region

    ''' <summary>
    ''' The table must supply the columns named in the controls' DataField settings, such as MST_CD
    ''' for grouping, FIELD_NM and FIELD_VALUE for the detail rows, and cntsu, which
    ''' GroupFooter1_Format reads.
    ''' </summary>
    Public Sub New(ByVal argDataTable As DataTable)
        ' Only the reference is stored, so the rows the caller's table holds when the report
        ' starts are what gets printed.
        Me.m_argDataTable = argDataTable
        ' この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

    End Sub

#Region " ActiveReports Designer で生成されたコード "

    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ErrorListKokyaku))
        Me.Detail = New DataDynamics.ActiveReports.Detail
        Me.TxtReberu = New DataDynamics.ActiveReports.TextBox
        Me.TxtTaisyo = New DataDynamics.ActiveReports.TextBox
        Me.TxtNe = New DataDynamics.ActiveReports.TextBox
        Me.TxtNaiyou = New DataDynamics.ActiveReports.TextBox
        Me.TxtKoumoku = New DataDynamics.ActiveReports.TextBox
        Me.PageHeader = New DataDynamics.ActiveReports.PageHeader
        Me.LblPage = New DataDynamics.ActiveReports.Label
        Me.TxtCurPage = New DataDynamics.ActiveReports.TextBox
        Me.Lbl01 = New DataDynamics.ActiveReports.Label
        Me.TxtTotalPage = New DataDynamics.ActiveReports.TextBox
        Me.Line2 = New DataDynamics.ActiveReports.Line
        Me.TxtSyoriYMD = New DataDynamics.ActiveReports.TextBox
        Me.LblSyoriYMD = New DataDynamics.ActiveReports.Label
        Me.Line1 = New DataDynamics.ActiveReports.Line
        Me.TxtCombmnNM = New DataDynamics.ActiveReports.TextBox
        Me.TxtCombmnCD = New DataDynamics.ActiveReports.TextBox
        Me.LblBumon = New DataDynamics.ActiveReports.Label
        Me.TxtComkykNM = New DataDynamics.ActiveReports.TextBox
        Me.TxtComkykCD = New DataDynamics.ActiveReports.TextBox
        Me.LblComkykCD = New DataDynamics.ActiveReports.Label
        Me.TxtCommemberNM = New DataDynamics.ActiveReports.TextBox
        Me.TxtCommemberID = New DataDynamics.ActiveReports.TextBox
        Me.LblCommemberID = New DataDynamics.ActiveReports.Label
        Me.TxtPrintDate = New DataDynamics.ActiveReports.TextBox
        Me.LblPrintDate = New DataDynamics.ActiveReports.Label
        Me.LblTitle = New DataDynamics.ActiveReports.Label
        Me.Line3 = New DataDynamics.ActiveReports.Line
        Me.PageFooter = New DataDynamics.ActiveReports.PageFooter
        Me.GroupHeader1 = New DataDynamics.ActiveReports.GroupHeader
        Me.LblMstCD = New DataDynamics.ActiveReports.Label
        Me.TxtMstCD = New DataDynamics.ActiveReports.TextBox
        Me.LblMｓｔNMKNJ = New DataDynamics.ActiveReports.Label
        Me.TxtMstNMKNJ = New DataDynamics.ActiveReports.TextBox
        Me.LblMstTEL = New DataDynamics.ActiveReports.Label
        Me.TxtMstTEL = New DataDynamics.ActiveReports.TextBox
        Me.LblMstZIP = New DataDynamics.ActiveReports.Label
        Me.TxtMstZIP = New DataDynamics.ActiveReports.TextBox
        Me.LblMstadrKNJ = New DataDynamics.ActiveReports.Label
        Me.TxtMstadrKNJ = New DataDynamics.ActiveReports.TextBox
        Me.LblSiwakeNOPERI = New DataDynamics.ActiveReports.Label
        Me.TxtSiwakeNOPERI = New DataDynamics.ActiveReports.TextBox
        Me.TxtHaitenNMPERI = New DataDynamics.ActiveReports.TextBox
        Me.LblHaitenNMPERI = New DataDynamics.ActiveReports.Label
        Me.LblErrorJyouhou = New DataDynamics.ActiveReports.Label
        Me.LblKoumoku = New DataDynamics.ActiveReports.Label
        Me.LblNaiyou = New DataDynamics.ActiveReports.Label
        Me.LblReberu = New DataDynamics.ActiveReports.Label
        Me.LblTaisyo = New DataDynamics.ActiveReports.Label
        Me.LblNe = New DataDynamics.ActiveReports.Label
        Me.GroupFooter1 = New DataDynamics.ActiveReports.GroupFooter
        Me.TxtMessage = New DataDynamics.ActiveReports.TextBox
        CType(Me.TxtReberu, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TxtTaisyo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TxtNe, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TxtNaiyou, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TxtKoumoku, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LblPage, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TxtCurPage, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Lbl01, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TxtTotalPage, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TxtSyoriYMD, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LblSyoriYMD, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TxtCombmnNM, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TxtCombmnCD, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LblBumon, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TxtComkykNM, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TxtComkykCD, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LblComkykCD, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TxtCommemberNM, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TxtCommemberID, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LblCommemberID, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TxtPrintDate, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LblPrintDate, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LblTitle, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LblMstCD, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TxtMstCD, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LblMｓｔNMKNJ, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TxtMstNMKNJ, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LblMstTEL, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TxtMstTEL, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LblMstZIP, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TxtMstZIP, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LblMstadrKNJ, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TxtMstadrKNJ, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LblSiwakeNOPERI, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TxtSiwakeNOPERI, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TxtHaitenNMPERI, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LblHaitenNMPERI, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LblErrorJyouhou, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LblKoumoku, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LblNaiyou, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LblReberu, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LblTaisyo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LblNe, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TxtMessage, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me, System.ComponentModel.ISupportInitialize).BeginInit()
        '
        'Detail
        '
        Me.Detail.ColumnSpacing = 0.0!
        Me.Detail.Controls.AddRange(New DataDynamics.ActiveReports.ARControl() {Me.TxtReberu, Me.TxtTaisyo, Me.TxtNe, Me.TxtNaiyou, Me.TxtKoumoku})
        Me.Detail.Height = 0.1574803!
        Me.Detail.KeepTogether = True
        Me.Detail.Name = "Detail"
        '
        'TxtReberu
        '
        Me.TxtReberu.CanShrink = True
        Me.TxtReberu.DataField = "SYUSEI_KBN_MEI"
        Me.TxtReberu.Height = 0.1574803!
        Me.TxtReberu.Left = 9.212599!
        Me.TxtReberu.Name = "TxtReberu"
        Me.TxtReberu.Style = "font-family: ＭＳ Ｐゴシック; font-size: 8.25pt; vertical-align: bottom"
        Me.TxtReberu.Text = "ＮＮＮＮＮ"
        Me.TxtReberu.Top = 0.0!
        Me.TxtReberu.Width = 0.7874014!
        '
        'TxtTaisyo
        '
        Me.TxtTaisyo.CanShrink = True
        Me.TxtTaisyo.DataField = "TAIO_NAIYO_MEI"
        Me.TxtTaisyo.Height = 0.1574803!
        Me.TxtTaisyo.Left = 5.748032!
        Me.TxtTaisyo.Name = "TxtTaisyo"
        Me.TxtTaisyo.Style = "font-family: ＭＳ Ｐゴシック; font-size: 8.25pt; vertical-align: bottom"
        Me.TxtTaisyo.Text = "ＮＮＮＮＮＮＮＮＮ０ＮＮＮＮＮ"
        Me.TxtTaisyo.Top = 0.0!
        Me.TxtTaisyo.Width = 3.385826!
        '
        'TxtNe
        '
        Me.TxtNe.CanShrink = True
        Me.TxtNe.DataField = "FIELD_VALUE"
        Me.TxtNe.Height = 0.1574803!
        Me.TxtNe.Left = 4.645669!
        Me.TxtNe.Name = "TxtNe"
        Me.TxtNe.Style = "font-family: ＭＳ Ｐゴシック; font-size: 8.25pt; vertical-align: bottom"
        Me.TxtNe.Text = "ＮＮＮＮＮＮＮＮＮ０ＮＮＮＮＮ"
        Me.TxtNe.Top = 0.0!
        Me.TxtNe.Width = 1.023623!
        '
        'TxtNaiyou
        '
        Me.TxtNaiyou.CanShrink = True
        Me.TxtNaiyou.DataField = "ERR_NAIYO_MEI"
        Me.TxtNaiyou.Height = 0.1574803!
        Me.TxtNaiyou.Left = 1.653543!
        Me.TxtNaiyou.Name = "TxtNaiyou"
        Me.TxtNaiyou.Style = "font-family: ＭＳ Ｐゴシック; font-size: 8.25pt; vertical-align: bottom"
        Me.TxtNaiyou.Text = "ＮＮＮＮＮＮＮＮＮ０ＮＮＮＮＮ"
        Me.TxtNaiyou.Top = 0.0!
        Me.TxtNaiyou.Width = 2.908957!
        '
        'TxtKoumoku
        '
        Me.TxtKoumoku.CanShrink = True
        Me.TxtKoumoku.DataField = "FIELD_NM"
        Me.TxtKoumoku.Height = 0.1574803!
        Me.TxtKoumoku.Left = 0.5511811!
        Me.TxtKoumoku.Name = "TxtKoumoku"
        Me.TxtKoumoku.Style = "font-family: ＭＳ Ｐゴシック; font-size: 8.25pt; vertical-align: bottom"
        Me.TxtKoumoku.Text = "ＮＮＮＮＮＮＮＮＮ０ＮＮＮＮＮ"
        Me.TxtKoumoku.Top = 0.0!
        Me.TxtKoumoku.Width = 1.037894!
        '
        'PageHeader
        '
        Me.PageHeader.Controls.AddRange(New DataDynamics.ActiveReports.ARControl() {Me.LblPage, Me.TxtCurPage, Me.Lbl01, Me.TxtTotalPage, Me.Line2, Me.TxtSyoriYMD, Me.LblSyoriYMD, Me.Line1, Me.TxtCombmnNM, Me.TxtCombmnCD, Me.LblBumon, Me.TxtComkykNM, Me.TxtComkykCD, Me.LblComkykCD, Me.TxtCommemberNM, Me.TxtCommemberID, Me.LblCommemberID, Me.TxtPrintDate, Me.LblPrintDate, Me.LblTitle, Me.Line3})
        Me.PageHeader.Height = 0.9270834!
        Me.PageHeader.Name = "PageHeader"
        '
        'LblPage
        '
        Me.LblPage.Height = 0.1574803!
        Me.LblPage.HyperLink = Nothing
        Me.LblPage.Left = 9.921261!
        Me.LblPage.Name = "LblPage"
        Me.LblPage.Style = "font-family: ＭＳ Ｐゴシック; font-size: 9pt; font-weight: bold; vertical-align: top; whi" & _
            "te-space: nowrap"
        Me.LblPage.Text = "頁"
        Me.LblPage.Top = 0.07874016!
        Me.LblPage.Width = 0.1796236!
        '
        'TxtCurPage
        '
        Me.TxtCurPage.Height = 0.1574803!
        Me.TxtCurPage.Left = 10.07874!
        Me.TxtCurPage.MultiLine = False
        Me.TxtCurPage.Name = "TxtCurPage"
        Me.TxtCurPage.Style = "font-family: ＭＳ Ｐゴシック; font-size: 9pt; text-align: right; text-decoration: none; " & _
            "vertical-align: bottom; white-space: nowrap"
        Me.TxtCurPage.SummaryRunning = DataDynamics.ActiveReports.SummaryRunning.All
        Me.TxtCurPage.SummaryType = DataDynamics.ActiveReports.SummaryType.PageCount
        Me.TxtCurPage.Text = "ZZ9"
        Me.TxtCurPage.Top = 0.07874016!
        Me.TxtCurPage.Width = 0.2362203!
        '
        'Lbl01
        '
        Me.Lbl01.Height = 0.1574803!
        Me.Lbl01.HyperLink = Nothing
        Me.Lbl01.Left = 10.31496!
        Me.Lbl01.Name = "Lbl01"
        Me.Lbl01.Style = "font-family: ＭＳ Ｐゴシック; font-size: 9pt; font-weight: normal; text-align: center; " & _
            "text-decoration: none; vertical-align: bottom; white-space: nowrap"
        Me.Lbl01.Text = "/"
        Me.Lbl01.Top = 0.07874016!
        Me.Lbl01.Width = 0.1574802!
        '
        'TxtTotalPage
        '
        Me.TxtTotalPage.Height = 0.1574803!
        Me.TxtTotalPage.Left = 10.47244!
        Me.TxtTotalPage.MultiLine = False
        Me.TxtTotalPage.Name = "TxtTotalPage"
        Me.TxtTotalPage.Style = "font-family: ＭＳ Ｐゴシック; font-size: 9pt; text-align: center; text-decoration: none; " & _
            "vertical-align: bottom; white-space: nowrap"
        Me.TxtTotalPage.SummaryFunc = DataDynamics.ActiveReports.SummaryFunc.Count
        Me.TxtTotalPage.SummaryType = DataDynamics.ActiveReports.SummaryType.PageCount
        Me.TxtTotalPage.Text = "ZZ9"
        Me.TxtTotalPage.Top = 0.07874016!
        Me.TxtTotalPage.Width = 0.2362203!
        '
        'Line2
        '
        Me.Line2.Height = 0.0!
        Me.Line2.Left = 10.07874!
        Me.Line2.LineWeight = 1.0!
        Me.Line2.Name = "Line2"
        Me.Line2.Top = 0.2362205!
        Me.Line2.Width = 0.62992!
        Me.Line2.X1 = 10.07874!
        Me.Line2.X2 = 10.70866!
        Me.Line2.Y1 = 0.2362205!
        Me.Line2.Y2 = 0.2362205!
        '
        'TxtSyoriYMD
        '
        Me.TxtSyoriYMD.DataField = "SYORI_YMD"
        Me.TxtSyoriYMD.Height = 0.1574803!
        Me.TxtSyoriYMD.Left = 0.7874016!
        Me.TxtSyoriYMD.MultiLine = False
        Me.TxtSyoriYMD.Name = "TxtSyoriYMD"
        Me.TxtSyoriYMD.Style = "font-family: ＭＳ Ｐゴシック; font-size: 9pt; text-decoration: none; vertical-align: bo" & _
            "ttom; white-space: nowrap"
        Me.TxtSyoriYMD.Text = "YYYY/MM/DD HH:MM:SS"
        Me.TxtSyoriYMD.Top = 0.07874016!
        Me.TxtSyoriYMD.Width = 1.6875!
        '
        'LblSyoriYMD
        '
        Me.LblSyoriYMD.Height = 0.1574803!
        Me.LblSyoriYMD.HyperLink = Nothing
        Me.LblSyoriYMD.Left = 0.1574803!
        Me.LblSyoriYMD.Name = "LblSyoriYMD"
        Me.LblSyoriYMD.Style = "font-family: ＭＳ Ｐゴシック; font-size: 9pt; font-weight: bold; vertical-align: top; whit" & _
            "e-space: nowrap"
        Me.LblSyoriYMD.Text = "処理時間"
        Me.LblSyoriYMD.Top = 0.07874016!
        Me.LblSyoriYMD.Width = 0.6318898!
        '
        'Line1
        '
        Me.Line1.Height = 0.0!
        Me.Line1.Left = 0.07874016!
        Me.Line1.LineWeight = 1.0!
        Me.Line1.Name = "Line1"
        Me.Line1.Top = 0.8661418!
        Me.Line1.Width = 10.62992!
        Me.Line1.X1 = 0.07874016!
        Me.Line1.X2 = 10.70866!
        Me.Line1.Y1 = 0.8661418!
        Me.Line1.Y2 = 0.8661418!
        '
        'TxtCombmnNM
        '
        Me.TxtCombmnNM.DataField = "login_user_nm"
        Me.TxtCombmnNM.Height = 0.1574803!
        Me.TxtCombmnNM.Left = 1.889764!
        Me.TxtCombmnNM.MultiLine = False
        Me.TxtCombmnNM.Name = "TxtCombmnNM"
        Me.TxtCombmnNM.Style = "font-family: ＭＳ Ｐゴシック; font-size: 9pt; font-weight: normal; text-decoration: non" & _
            "e; vertical-align: bottom; white-space: nowrap"
        Me.TxtCombmnNM.Text = "１２３４５６７８９０１２３４５６"
        Me.TxtCombmnNM.Top = 0.6299213!
        Me.TxtCombmnNM.Width = 8.818898!
        '
        'TxtCombmnCD
        '
        Me.TxtCombmnCD.DataField = "login_user_id"
        Me.TxtCombmnCD.Height = 0.1574803!
        Me.TxtCombmnCD.Left = 0.7874016!
        Me.TxtCombmnCD.MultiLine = False
        Me.TxtCombmnCD.Name = "TxtCombmnCD"
        Me.TxtCombmnCD.Style = "font-family: ＭＳ Ｐゴシック; font-size: 9pt; font-weight: normal; text-decoration: non" & _
            "e; vertical-align: bottom; white-space: nowrap"
        Me.TxtCombmnCD.Text = "1234567890123"
        Me.TxtCombmnCD.Top = 0.6299213!
        Me.TxtCombmnCD.Width = 1.102362!
        '
        'LblBumon
        '
        Me.LblBumon.Height = 0.1574803!
        Me.LblBumon.HyperLink = Nothing
        Me.LblBumon.Left = 0.1574803!
        Me.LblBumon.Name = "LblBumon"
        Me.LblBumon.Style = "font-family: ＭＳ Ｐゴシック; font-size: 9pt; font-weight: bold; vertical-align: top; whit" & _
            "e-space: nowrap"
        Me.LblBumon.Text = "ユーザー"
        Me.LblBumon.Top = 0.6299213!
        Me.LblBumon.Width = 0.6318898!
        '
        'TxtComkykNM
        '
        Me.TxtComkykNM.DataField = "login_group_nm"
        Me.TxtComkykNM.Height = 0.1574803!
        Me.TxtComkykNM.Left = 1.889764!
        Me.TxtComkykNM.MultiLine = False
        Me.TxtComkykNM.Name = "TxtComkykNM"
        Me.TxtComkykNM.Style = "font-family: ＭＳ Ｐゴシック; font-size: 9pt; font-weight: normal; text-decoration: non" & _
            "e; vertical-align: bottom; white-space: nowrap"
        Me.TxtComkykNM.Text = "１２３４５６７８９０１２３４５６"
        Me.TxtComkykNM.Top = 0.472441!
        Me.TxtComkykNM.Width = 8.818898!
        '
        'TxtComkykCD
        '
        Me.TxtComkykCD.DataField = "login_group_id"
        Me.TxtComkykCD.Height = 0.1574803!
        Me.TxtComkykCD.Left = 0.7874016!
        Me.TxtComkykCD.MultiLine = False
        Me.TxtComkykCD.Name = "TxtComkykCD"
        Me.TxtComkykCD.Style = "font-family: ＭＳ Ｐゴシック; font-size: 9pt; font-weight: normal; text-decoration: non" & _
            "e; vertical-align: bottom; white-space: nowrap"
        Me.TxtComkykCD.Text = "1234567890123"
        Me.TxtComkykCD.Top = 0.472441!
        Me.TxtComkykCD.Width = 1.102362!
        '
        'LblComkykCD
        '
        Me.LblComkykCD.Height = 0.1574804!
        Me.LblComkykCD.HyperLink = Nothing
        Me.LblComkykCD.Left = 0.1574803!
        Me.LblComkykCD.Name = "LblComkykCD"
        Me.LblComkykCD.Style = "font-family: ＭＳ Ｐゴシック; font-size: 9pt; font-weight: bold; vertical-align: top; whi" & _
            "te-space: nowrap"
        Me.LblComkykCD.Text = "グループ"
        Me.LblComkykCD.Top = 0.472441!
        Me.LblComkykCD.Width = 0.6318898!
        '
        'TxtCommemberNM
        '
        Me.TxtCommemberNM.DataField = "com_member_name"
        Me.TxtCommemberNM.Height = 0.1614173!
        Me.TxtCommemberNM.Left = 1.889764!
        Me.TxtCommemberNM.MultiLine = False
        Me.TxtCommemberNM.Name = "TxtCommemberNM"
        Me.TxtCommemberNM.Style = "font-family: ＭＳ Ｐゴシック; font-size: 9pt; font-weight: normal; text-decoration: non" & _
            "e; vertical-align: bottom; white-space: nowrap"
        Me.TxtCommemberNM.Text = "１２３４５６７８９０１２３４５"
        Me.TxtCommemberNM.Top = 0.3149607!
        Me.TxtCommemberNM.Width = 8.818898!
        '
        'TxtCommemberID
        '
        Me.TxtCommemberID.DataField = "com_member_id"
        Me.TxtCommemberID.Height = 0.1574803!
        Me.TxtCommemberID.Left = 0.7874016!
        Me.TxtCommemberID.MultiLine = False
        Me.TxtCommemberID.Name = "TxtCommemberID"
        Me.TxtCommemberID.Style = "font-family: ＭＳ Ｐゴシック; font-size: 9pt; font-weight: normal; text-decoration: non" & _
            "e; vertical-align: bottom; white-space: nowrap"
        Me.TxtCommemberID.Text = "1234567890123456"
        Me.TxtCommemberID.Top = 0.3149607!
        Me.TxtCommemberID.Width = 1.102362!
        '
        'LblCommemberID
        '
        Me.LblCommemberID.Height = 0.1574803!
        Me.LblCommemberID.HyperLink = Nothing
        Me.LblCommemberID.Left = 0.1574803!
        Me.LblCommemberID.Name = "LblCommemberID"
        Me.LblCommemberID.Style = "font-family: ＭＳ Ｐゴシック; font-size: 9pt; font-weight: bold; vertical-align: top; whi" & _
            "te-space: nowrap"
        Me.LblCommemberID.Text = "会員"
        Me.LblCommemberID.Top = 0.3149607!
        Me.LblCommemberID.Width = 0.6318898!
        '
        'TxtPrintDate
        '
        Me.TxtPrintDate.DataField = "SYSDATE"
        Me.TxtPrintDate.Height = 0.1574803!
        Me.TxtPrintDate.Left = 8.425198!
        Me.TxtPrintDate.MultiLine = False
        Me.TxtPrintDate.Name = "TxtPrintDate"
        Me.TxtPrintDate.Style = "font-family: ＭＳ Ｐゴシック; font-size: 9pt; text-decoration: none; vertical-align: bo" & _
            "ttom; white-space: nowrap"
        Me.TxtPrintDate.Text = "YYYY/MM/DD HH:MM:SS"
        Me.TxtPrintDate.Top = 0.07874016!
        Me.TxtPrintDate.Width = 1.417323!
        '
        'LblPrintDate
        '
        Me.LblPrintDate.Height = 0.1574803!
        Me.LblPrintDate.HyperLink = Nothing
        Me.LblPrintDate.Left = 7.795276!
        Me.LblPrintDate.Name = "LblPrintDate"
        Me.LblPrintDate.Style = "font-family: ＭＳ Ｐゴシック; font-size: 9pt; font-weight: bold; vertical-align: top; whi" & _
            "te-space: nowrap"
        Me.LblPrintDate.Text = "出力日付："
        Me.LblPrintDate.Top = 0.07874016!
        Me.LblPrintDate.Width = 0.6299219!
        '
        'LblTitle
        '
        Me.LblTitle.DataField = "DATA_NM"
        Me.LblTitle.Height = 0.3149607!
        Me.LblTitle.HyperLink = Nothing
        Me.LblTitle.Left = 3.543307!
        Me.LblTitle.Name = "LblTitle"
        Me.LblTitle.Style = "font-family: ＭＳ Ｐゴシック; font-size: 15.75pt; font-weight: bold; text-align: center; " & _
            "vertical-align: middle; white-space: nowrap"
        Me.LblTitle.Text = "【　お届け先　エラーリスト】"
        Me.LblTitle.Top = 0.0!
        Me.LblTitle.Width = 3.74!
        '
        'Line3
        '
        Me.Line3.Height = 0.0!
        Me.Line3.Left = 8.425198!
        Me.Line3.LineWeight = 1.0!
        Me.Line3.Name = "Line3"
        Me.Line3.Top = 0.2362205!
        Me.Line3.Width = 1.417323!
        Me.Line3.X1 = 8.425198!
        Me.Line3.X2 = 9.842521!
        Me.Line3.Y1 = 0.2362205!
        Me.Line3.Y2 = 0.2362205!
        '
        'PageFooter
        '
        Me.PageFooter.Height = 0.0!
        Me.PageFooter.Name = "PageFooter"
        '
        'GroupHeader1
        '
        Me.GroupHeader1.Controls.AddRange(New DataDynamics.ActiveReports.ARControl() {Me.LblMstCD, Me.TxtMstCD, Me.LblMｓｔNMKNJ, Me.TxtMstNMKNJ, Me.LblMstTEL, Me.TxtMstTEL, Me.LblMstZIP, Me.TxtMstZIP, Me.LblMstadrKNJ, Me.TxtMstadrKNJ, Me.LblSiwakeNOPERI, Me.TxtSiwakeNOPERI, Me.TxtHaitenNMPERI, Me.LblHaitenNMPERI, Me.LblErrorJyouhou, Me.LblKoumoku, Me.LblNaiyou, Me.LblReberu, Me.LblTaisyo, Me.LblNe})
        Me.GroupHeader1.DataField = "MST_CD"
        Me.GroupHeader1.Height = 0.9507053!
        Me.GroupHeader1.KeepTogether = True
        Me.GroupHeader1.Name = "GroupHeader1"
        '
        'LblMstCD
        '
        Me.LblMstCD.Height = 0.1574803!
        Me.LblMstCD.HyperLink = Nothing
        Me.LblMstCD.Left = 0.3937008!
        Me.LblMstCD.Name = "LblMstCD"
        Me.LblMstCD.Style = "font-family: ＭＳ Ｐゴシック; font-size: 9.75pt; font-weight: bold; vertical-align: top; w" & _
            "hite-space: nowrap"
        Me.LblMstCD.Text = "顧客コ－ド"
        Me.LblMstCD.Top = 0.0!
        Me.LblMstCD.Width = 0.8661419!
        '
        'TxtMstCD
        '
        Me.TxtMstCD.DataField = "MST_CD"
        Me.TxtMstCD.Height = 0.1574803!
        Me.TxtMstCD.Left = 1.259843!
        Me.TxtMstCD.MultiLine = False
        Me.TxtMstCD.Name = "TxtMstCD"
        Me.TxtMstCD.Style = "font-family: ＭＳ Ｐゴシック; font-size: 9pt; text-decoration: none; vertical-align: bo" & _
            "ttom; white-space: nowrap"
        Me.TxtMstCD.Text = "123456789012345"
        Me.TxtMstCD.Top = 0.0!
        Me.TxtMstCD.Width = 0.9719514!
        '
        'LblMｓｔNMKNJ
        '
        Me.LblMｓｔNMKNJ.Height = 0.1574803!
        Me.LblMｓｔNMKNJ.HyperLink = Nothing
        Me.LblMｓｔNMKNJ.Left = 2.440945!
        Me.LblMｓｔNMKNJ.Name = "LblMｓｔNMKNJ"
        Me.LblMｓｔNMKNJ.Style = "font-family: ＭＳ Ｐゴシック; font-size: 9.75pt; font-weight: bold; vertical-align: top; " & _
            "white-space: nowrap"
        Me.LblMｓｔNMKNJ.Text = "顧客名称"
        Me.LblMｓｔNMKNJ.Top = 0.0!
        Me.LblMｓｔNMKNJ.Width = 0.7086614!
        '
        'TxtMstNMKNJ
        '
        Me.TxtMstNMKNJ.DataField = "MSTNM_KNJ"
        Me.TxtMstNMKNJ.Height = 0.1574803!
        Me.TxtMstNMKNJ.Left = 3.149607!
        Me.TxtMstNMKNJ.MultiLine = False
        Me.TxtMstNMKNJ.Name = "TxtMstNMKNJ"
        Me.TxtMstNMKNJ.Style = "font-family: ＭＳ Ｐゴシック; font-size: 9pt; text-decoration: none; vertical-align: bo" & _
            "ttom; white-space: nowrap"
        Me.TxtMstNMKNJ.Text = "１２３４５６７８９０１２３４５６７８９０"
        Me.TxtMstNMKNJ.Top = 0.0!
        Me.TxtMstNMKNJ.Width = 2.522148!
        '
        'LblMstTEL
        '
        Me.LblMstTEL.Height = 0.1574803!
        Me.LblMstTEL.HyperLink = Nothing
        Me.LblMstTEL.Left = 6.062993!
        Me.LblMstTEL.Name = "LblMstTEL"
        Me.LblMstTEL.Style = "font-family: ＭＳ Ｐゴシック; font-size: 9.75pt; font-weight: bold; vertical-align: top; " & _
            "white-space: nowrap"
        Me.LblMstTEL.Text = "電話番号"
        Me.LblMstTEL.Top = 0.0!
        Me.LblMstTEL.Width = 0.6299214!
        '
        'TxtMstTEL
        '
        Me.TxtMstTEL.DataField = "MST_TEL"
        Me.TxtMstTEL.Height = 0.1574803!
        Me.TxtMstTEL.Left = 6.692914!
        Me.TxtMstTEL.MultiLine = False
        Me.TxtMstTEL.Name = "TxtMstTEL"
        Me.TxtMstTEL.Style = "font-family: ＭＳ Ｐゴシック; font-size: 9pt; text-decoration: none; vertical-align: bo" & _
            "ttom; white-space: nowrap"
        Me.TxtMstTEL.Text = "12345678901234567890"
        Me.TxtMstTEL.Top = 0.0!
        Me.TxtMstTEL.Width = 1.301676!
        '
        'LblMstZIP
        '
        Me.LblMstZIP.Height = 0.1574803!
        Me.LblMstZIP.HyperLink = Nothing
        Me.LblMstZIP.Left = 8.188977!
        Me.LblMstZIP.Name = "LblMstZIP"
        Me.LblMstZIP.Style = "font-family: ＭＳ Ｐゴシック; font-size: 9.75pt; font-weight: bold; vertical-align: top; " & _
            "white-space: nowrap"
        Me.LblMstZIP.Text = "郵便番号"
        Me.LblMstZIP.Top = 0.0!
        Me.LblMstZIP.Width = 0.6299213!
        '
        'TxtMstZIP
        '
        Me.TxtMstZIP.DataField = "MST_ZIP"
        Me.TxtMstZIP.Height = 0.1574803!
        Me.TxtMstZIP.Left = 8.818898!
        Me.TxtMstZIP.MultiLine = False
        Me.TxtMstZIP.Name = "TxtMstZIP"
        Me.TxtMstZIP.Style = "font-family: ＭＳ Ｐゴシック; font-size: 9pt; text-decoration: none; vertical-align: bo" & _
            "ttom; white-space: nowrap"
        Me.TxtMstZIP.Text = "12345678"
        Me.TxtMstZIP.Top = 0.0!
        Me.TxtMstZIP.Width = 0.5595496!
        '
        'LblMstadrKNJ
        '
        Me.LblMstadrKNJ.Height = 0.1574803!
        Me.LblMstadrKNJ.HyperLink = Nothing
        Me.LblMstadrKNJ.Left = 0.3937008!
        Me.LblMstadrKNJ.Name = "LblMstadrKNJ"
        Me.LblMstadrKNJ.Style = "font-family: ＭＳ Ｐゴシック; font-size: 9.75pt; font-weight: bold; vertical-align: top; " & _
            "white-space: nowrap"
        Me.LblMstadrKNJ.Text = "住所"
        Me.LblMstadrKNJ.Top = 0.1574803!
        Me.LblMstadrKNJ.Width = 0.8661418!
        '
        'TxtMstadrKNJ
        '
        Me.TxtMstadrKNJ.DataField = "MSTADR_KNJ"
        Me.TxtMstadrKNJ.Height = 0.1574803!
        Me.TxtMstadrKNJ.Left = 1.259843!
        Me.TxtMstadrKNJ.MultiLine = False
        Me.TxtMstadrKNJ.Name = "TxtMstadrKNJ"
        Me.TxtMstadrKNJ.Style = "font-family: ＭＳ Ｐゴシック; font-size: 9pt; text-decoration: none; vertical-align: bo" & _
            "ttom; white-space: nowrap"
        Me.TxtMstadrKNJ.Text = "１２３４５６７８９０１２３４５６７８９０１２３４５６７８９０" & _
            "１２３４５６７８９０１２３４５６７８９０１２３４５６７８９０１２３４５"
        Me.TxtMstadrKNJ.Top = 0.1574803!
        Me.TxtMstadrKNJ.Width = 8.229827!
        '
        'LblSiwakeNOPERI
        '
        Me.LblSiwakeNOPERI.Height = 0.1574804!
        Me.LblSiwakeNOPERI.HyperLink = Nothing
        Me.LblSiwakeNOPERI.Left = 0.5511811!
        Me.LblSiwakeNOPERI.Name = "LblSiwakeNOPERI"
        Me.LblSiwakeNOPERI.Style = "font-family: ＭＳ Ｐゴシック; font-size: 9.75pt; font-weight: bold; text-align: left; ve" & _
            "rtical-align: top; white-space: nowrap"
        Me.LblSiwakeNOPERI.Text = "仕分番号"
        Me.LblSiwakeNOPERI.Top = 0.3937008!
        Me.LblSiwakeNOPERI.Width = 0.7874017!
        '
        'TxtSiwakeNOPERI
        '
        Me.TxtSiwakeNOPERI.DataField = "siwake_no"
        Me.TxtSiwakeNOPERI.Height = 0.1574803!
        Me.TxtSiwakeNOPERI.Left = 1.338583!
        Me.TxtSiwakeNOPERI.MultiLine = False
        Me.TxtSiwakeNOPERI.Name = "TxtSiwakeNOPERI"
        Me.TxtSiwakeNOPERI.Style = "font-family: ＭＳ Ｐゴシック; font-size: 9pt; text-decoration: none; vertical-align: bo" & _
            "ttom; white-space: nowrap"
        Me.TxtSiwakeNOPERI.Text = "1234567"
        Me.TxtSiwakeNOPERI.Top = 0.3937008!
        Me.TxtSiwakeNOPERI.Width = 0.4694905!
        '
        'TxtHaitenNMPERI
        '
        Me.TxtHaitenNMPERI.DataField = "haiten_nm"
        Me.TxtHaitenNMPERI.Height = 0.1574803!
        Me.TxtHaitenNMPERI.Left = 3.070866!
        Me.TxtHaitenNMPERI.MultiLine = False
        Me.TxtHaitenNMPERI.Name = "TxtHaitenNMPERI"
        Me.TxtHaitenNMPERI.Style = "font-family: ＭＳ Ｐゴシック; font-size: 9pt; text-decoration: none; vertical-align: bo" & _
            "ttom; white-space: nowrap"
        Me.TxtHaitenNMPERI.Text = "１２３４５６７８９０１２３４５６７８９０１２３４５"
        Me.TxtHaitenNMPERI.Top = 0.3937008!
        Me.TxtHaitenNMPERI.Width = 3.161419!
        '
        'LblHaitenNMPERI
        '
        Me.LblHaitenNMPERI.Height = 0.1574804!
        Me.LblHaitenNMPERI.HyperLink = Nothing
        Me.LblHaitenNMPERI.Left = 2.047244!
        Me.LblHaitenNMPERI.Name = "LblHaitenNMPERI"
        Me.LblHaitenNMPERI.Style = "font-family: ＭＳ Ｐゴシック; font-size: 9.75pt; font-weight: bold; text-align: left; ve" & _
            "rtical-align: top; white-space: nowrap"
        Me.LblHaitenNMPERI.Text = "配達店名称"
        Me.LblHaitenNMPERI.Top = 0.3937008!
        Me.LblHaitenNMPERI.Width = 1.023622!
        '
        'LblErrorJyouhou
        '
        Me.LblErrorJyouhou.Height = 0.1574803!
        Me.LblErrorJyouhou.HyperLink = Nothing
        Me.LblErrorJyouhou.Left = 0.3937008!
        Me.LblErrorJyouhou.MultiLine = False
        Me.LblErrorJyouhou.Name = "LblErrorJyouhou"
        Me.LblErrorJyouhou.Style = "font-family: ＭＳ Ｐゴシック; font-size: 9pt; font-weight: bold; vertical-align: top"
        Me.LblErrorJyouhou.Text = "エラー情報"
        Me.LblErrorJyouhou.Top = 0.6299213!
        Me.LblErrorJyouhou.Width = 0.7214569!
        '
        'LblKoumoku
        '
        Me.LblKoumoku.Height = 0.1574803!
        Me.LblKoumoku.HyperLink = Nothing
        Me.LblKoumoku.Left = 0.5511811!
        Me.LblKoumoku.MultiLine = False
        Me.LblKoumoku.Name = "LblKoumoku"
        Me.LblKoumoku.Style = "font-family: ＭＳ Ｐゴシック; font-size: 9pt; font-weight: bold; vertical-align: top"
        Me.LblKoumoku.Text = "項目"
        Me.LblKoumoku.Top = 0.7874016!
        Me.LblKoumoku.Width = 0.2952754!
        '
        'LblNaiyou
        '
        Me.LblNaiyou.Height = 0.1574803!
        Me.LblNaiyou.HyperLink = Nothing
        Me.LblNaiyou.Left = 1.653543!
        Me.LblNaiyou.MultiLine = False
        Me.LblNaiyou.Name = "LblNaiyou"
        Me.LblNaiyou.Style = "font-family: ＭＳ Ｐゴシック; font-size: 9pt; font-weight: bold; vertical-align: top"
        Me.LblNaiyou.Text = "内容"
        Me.LblNaiyou.Top = 0.7874016!
        Me.LblNaiyou.Width = 0.2987208!
        '
        'LblReberu
        '
        Me.LblReberu.Height = 0.1574803!
        Me.LblReberu.HyperLink = Nothing
        Me.LblReberu.Left = 9.212599!
        Me.LblReberu.MultiLine = False
        Me.LblReberu.Name = "LblReberu"
        Me.LblReberu.Style = "font-family: ＭＳ Ｐゴシック; font-size: 9pt; font-weight: bold; vertical-align: top"
        Me.LblReberu.Text = "レベル"
        Me.LblReberu.Top = 0.7874016!
        Me.LblReberu.Width = 0.4133883!
        '
        'LblTaisyo
        '
        Me.LblTaisyo.Height = 0.1574803!
        Me.LblTaisyo.HyperLink = Nothing
        Me.LblTaisyo.Left = 5.748032!
        Me.LblTaisyo.MultiLine = False
        Me.LblTaisyo.Name = "LblTaisyo"
        Me.LblTaisyo.Style = "font-family: ＭＳ Ｐゴシック; font-size: 9pt; font-weight: bold; vertical-align: top"
        Me.LblTaisyo.Text = "対処"
        Me.LblTaisyo.Top = 0.7874016!
        Me.LblTaisyo.Width = 0.5511808!
        '
        'LblNe
        '
        Me.LblNe.Height = 0.1574803!
        Me.LblNe.HyperLink = Nothing
        Me.LblNe.Left = 4.645669!
        Me.LblNe.MultiLine = False
        Me.LblNe.Name = "LblNe"
        Me.LblNe.Style = "font-family: ＭＳ Ｐゴシック; font-size: 9pt; font-weight: bold; vertical-align: top"
        Me.LblNe.Text = "値"
        Me.LblNe.Top = 0.7874016!
        Me.LblNe.Width = 0.3937011!
        '
        'GroupFooter1
        '
        Me.GroupFooter1.Controls.AddRange(New DataDynamics.ActiveReports.ARControl() {Me.TxtMessage})
        Me.GroupFooter1.Height = 0.1666667!
        Me.GroupFooter1.Name = "GroupFooter1"
        '
        'TxtMessage
        '
        Me.TxtMessage.DataField = "MESSAGE"
        Me.TxtMessage.Height = 0.1574803!
        Me.TxtMessage.Left = 0.3149606!
        Me.TxtMessage.MultiLine = False
        Me.TxtMessage.Name = "TxtMessage"
        Me.TxtMessage.Style = "font-family: ＭＳ Ｐゴシック; font-size: 9pt; vertical-align: bottom"
        Me.TxtMessage.Text = Nothing
        Me.TxtMessage.Top = 0.0!
        Me.TxtMessage.Width = 2.244095!
        '
        'ErrorListKokyaku
        '
        Me.MasterReport = False
        Me.PageSettings.DefaultPaperSize = False
        Me.PageSettings.Margins.Bottom = 0.39375!
        Me.PageSettings.Margins.Left = 0.39375!
        Me.PageSettings.Margins.Right = 0.39375!
        Me.PageSettings.Margins.Top = 0.39375!
        Me.PageSettings.Orientation = DataDynamics.ActiveReports.Document.PageOrientation.Landscape
        Me.PageSettings.PaperHeight = 11.69291!
        Me.PageSettings.PaperKind = System.Drawing.Printing.PaperKind.A4
        Me.PageSettings.PaperWidth = 8.267716!
        Me.PrintWidth = 10.8127!
        Me.Sections.Add(Me.PageHeader)
        Me.Sections.Add(Me.GroupHeader1)
        Me.Sections.Add(Me.Detail)
        Me.Sections.Add(Me.GroupFooter1)
        Me.Sections.Add(Me.PageFooter)
        Me.StyleSheet.Add(New DDCssLib.StyleSheetRule(resources.GetString("$this.StyleSheet"), "Normal"))
        Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-family: inherit; font-style: inherit; font-variant: inherit; font-weight: bold; f" & _
                    "ont-size: 16pt; font-size-adjust: inherit; font-stretch: inherit", "Heading1", "Normal"))
        Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-style: italic; font-variant: inherit; font-weight: bold; font-size: 14pt; font-s" & _
                    "ize-adjust: inherit; font-stretch: inherit; font-family: ＭＳ Ｐゴシック", "Heading2", "Normal"))
        Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-family: inherit; font-style: inherit; font-variant: inherit; font-weight: bold; f" & _
                    "ont-size: 13pt; font-size-adjust: inherit; font-stretch: inherit", "Heading3", "Normal"))
        CType(Me.TxtReberu, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TxtTaisyo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TxtNe, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TxtNaiyou, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TxtKoumoku, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LblPage, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TxtCurPage, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Lbl01, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TxtTotalPage, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TxtSyoriYMD, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LblSyoriYMD, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TxtCombmnNM, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TxtCombmnCD, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LblBumon, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TxtComkykNM, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TxtComkykCD, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LblComkykCD, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TxtCommemberNM, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TxtCommemberID, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LblCommemberID, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TxtPrintDate, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LblPrintDate, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LblTitle, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LblMstCD, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TxtMstCD, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LblMｓｔNMKNJ, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TxtMstNMKNJ, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LblMstTEL, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TxtMstTEL, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LblMstZIP, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TxtMstZIP, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LblMstadrKNJ, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TxtMstadrKNJ, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LblSiwakeNOPERI, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TxtSiwakeNOPERI, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TxtHaitenNMPERI, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LblHaitenNMPERI, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LblErrorJyouhou, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LblKoumoku, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LblNaiyou, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LblReberu, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LblTaisyo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LblNe, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TxtMessage, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me, System.ComponentModel.ISupportInitialize).EndInit()

    End Sub
#End Region

#Region "変数定義"
    ''' <summary>
    ''' Declared WithEvents so that PageHeader_BeforePrint can handle it; the header repeats on
    ''' every page with the page counters and the run information bound from the data.
    ''' </summary>
    Private WithEvents PageHeader As DataDynamics.ActiveReports.PageHeader
    ''' <summary>
    ''' Groups break whenever MST_CD changes, so rows must arrive sorted by MST_CD or one
    ''' customer is split across several groups.
    ''' </summary>
    Private WithEvents GroupHeader1 As DataDynamics.ActiveReports.GroupHeader
    ''' <summary>
    ''' Prints once per data row. KeepTogether stops a single error row from being split across
    ''' pages.
    ''' </summary>
    Private WithEvents Detail As DataDynamics.ActiveReports.Detail
    ''' <summary>
    ''' Prints after each MST_CD group's detail rows. Its Format handler can overwrite the bound
    ''' MESSAGE text.
    ''' </summary>
    Private WithEvents GroupFooter1 As DataDynamics.ActiveReports.GroupFooter
    ''' <summary>
    ''' Has zero height and no controls, so it takes no space on the page.
    ''' </summary>
    Private WithEvents PageFooter As DataDynamics.ActiveReports.PageFooter
    Private Line2 As DataDynamics.ActiveReports.Line
    Private TxtSyoriYMD As DataDynamics.ActiveReports.TextBox
    Private LblSyoriYMD As DataDynamics.ActiveReports.Label
    Private Line1 As DataDynamics.ActiveReports.Line
    Private TxtCombmnNM As DataDynamics.ActiveReports.TextBox
    Private TxtCombmnCD As DataDynamics.ActiveReports.TextBox
    Private LblBumon As DataDynamics.ActiveReports.Label
    Private TxtComkykNM As DataDynamics.ActiveReports.TextBox
    Private TxtComkykCD As DataDynamics.ActiveReports.TextBox
    Private LblComkykCD As DataDynamics.ActiveReports.Label
    Private TxtCommemberNM As DataDynamics.ActiveReports.TextBox
    Private TxtCommemberID As DataDynamics.ActiveReports.TextBox
    Private LblCommemberID As DataDynamics.ActiveReports.Label
    Private TxtTotalPage As DataDynamics.ActiveReports.TextBox
    Private Lbl01 As DataDynamics.ActiveReports.Label
    Private TxtCurPage As DataDynamics.ActiveReports.TextBox
    Private LblPage As DataDynamics.ActiveReports.Label
    Private TxtPrintDate As DataDynamics.ActiveReports.TextBox
    Private LblPrintDate As DataDynamics.ActiveReports.Label
    ''' <summary>
    ''' Bound to DATA_NM, so the printed title comes from the data. PageHeader_BeforePrint measures
    ''' this text in bytes to pick the font size.
    ''' </summary>
    Private LblTitle As DataDynamics.ActiveReports.Label
    Private LblMstCD As DataDynamics.ActiveReports.Label
    Private TxtMstCD As DataDynamics.ActiveReports.TextBox
    Private LblMｓｔNMKNJ As DataDynamics.ActiveReports.Label
    Private TxtMstNMKNJ As DataDynamics.ActiveReports.TextBox
    Private LblMstTEL As DataDynamics.ActiveReports.Label
    Private TxtMstTEL As DataDynamics.ActiveReports.TextBox
    Private LblMstZIP As DataDynamics.ActiveReports.Label
    Private TxtMstZIP As DataDynamics.ActiveReports.TextBox
    Private LblMstadrKNJ As DataDynamics.ActiveReports.Label
    Private TxtMstadrKNJ As DataDynamics.ActiveReports.TextBox
    Private LblSiwakeNOPERI As DataDynamics.ActiveReports.Label
    Private TxtSiwakeNOPERI As DataDynamics.ActiveReports.TextBox
    Private TxtHaitenNMPERI As DataDynamics.ActiveReports.TextBox
    Private LblHaitenNMPERI As DataDynamics.ActiveReports.Label
    Private LblErrorJyouhou As DataDynamics.ActiveReports.Label
    Private LblKoumoku As DataDynamics.ActiveReports.Label
    Private LblNaiyou As DataDynamics.ActiveReports.Label
    Private LblReberu As DataDynamics.ActiveReports.Label
    Private LblTaisyo As DataDynamics.ActiveReports.Label
    Private LblNe As DataDynamics.ActiveReports.Label
    Private TxtReberu As DataDynamics.ActiveReports.TextBox
    Private TxtTaisyo As DataDynamics.ActiveReports.TextBox
    Private TxtNe As DataDynamics.ActiveReports.TextBox
    Private TxtNaiyou As DataDynamics.ActiveReports.TextBox
    Private TxtKoumoku As DataDynamics.ActiveReports.TextBox
    ''' <summary>
    ''' When the cntsu field exists, GroupFooter1_Format assigns Text directly, replacing whatever
    ''' MESSAGE supplied.
    ''' </summary>
    Private TxtMessage As DataDynamics.ActiveReports.TextBox
    Private Line3 As DataDynamics.ActiveReports.Line
#End Region

#Region "イベント処理"

    ''' <summary>
    ''' Runs once, before any section is formatted, so binding here is early enough for every page
    ''' and group.
    ''' </summary>
    Private Sub ErrorList11_ReportStart(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.ReportStart

        ' The data source is bound when the report starts, not in the constructor.
        DataSource = Me.m_argDataTable

    End Sub

    Private Sub PageHeader_BeforePrint(ByVal sender As Object, ByVal e As System.EventArgs) Handles PageHeader.BeforePrint
        ' Any failure here is swallowed and the title keeps its designed size.
        Try
            ' The encoding is used only to count bytes, so a half-width character counts as 1 and
            ' a full-width character as 2.
            Dim encord As System.Text.Encoding = System.Text.Encoding.GetEncoding("shift-jis")


            Dim cut() As Byte
            ' If the title text is Nothing, GetBytes throws, the Catch block absorbs it, and the
            ' title keeps its designed font.
            cut = encord.GetBytes(LblTitle.Text)


            ' In Shift-JIS a full-width character takes 2 bytes, so 18 full-width characters
            ' reach 36 and switch the title to 12pt. The design-time title has 14 characters
            ' (28 bytes) and stays at 15.75pt.
            If cut.Length >= 36 Then
                ' Only size changes; the typeface and bold stay. Nothing in the code resets the
                ' font, so once the threshold is reached the smaller font also applies on later
                ' pages.
                LblTitle.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 12, System.Drawing.FontStyle.Bold)

            End If

        Catch ex As Exception

        End Try
    End Sub

    '1.0.9 QP@20506 display No Error Text in case of no input data start
    Private Sub GroupFooter1_Format(ByVal sender As Object, ByVal e As System.EventArgs) Handles GroupFooter1.Format
        ' If the field is absent or Nothing, the message is left as it was.
        If Me.Fields.Contains("cntsu") AndAlso Not Me.Fields.Item("cntsu") Is Nothing Then
            ' TryParse leaves this at 0 on failure, so the check below sees no count.
            Dim intCnt As Integer = 0
            ' cntsu counts the code's error rows (syusei_kbn 3): the message is shown only when it
            ' parses to more than zero. An unparsable count clears it, as zero does.
            If Integer.TryParse(Me.Fields.Item("cntsu").ToString(), Globalization.NumberStyles.Number, System.Globalization.CultureInfo.CurrentCulture, intCnt) AndAlso intCnt > 0 Then
                ' For example, cntsu "2" shows this message, while "0" or "abc" clears it.
                ' NumberStyles.Number accepts group separators, so "1,000" parses as 1000 under a
                ' culture that uses commas.
                Me.TxtMessage.Text = "このレコードは取り込めませんでした。"
            Else
                ' Clearing the text leaves the footer line blank instead of showing the bound
                ' MESSAGE value.
                Me.TxtMessage.Text = String.Empty
            End If
        End If
    End Sub
    '1.0.9 QP@20506 display No Error Text in case of no input data end

#End Region

End Class
