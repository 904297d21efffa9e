''' <summary>
''' Landscape A4 error list of shipment data (data patterns 1 and 2: 発送予定, 発送履歴), fed from the
''' DataTable given to the constructor. Laid out like ErrorListKokyaku; one group per imported record.
''' </summary>
Public Class ErrorListShukka
    Inherits DataDynamics.ActiveReports.ActiveReport

#Region "変数定義"
    ''' <summary>
    ''' The empty table created here is replaced by the constructor argument before ReportStart
    ''' reads it.
    ''' </summary>
    Private m_argDataTable As New DataTable
#End Region

    ''' <summary>
    ''' The caller supplies one DataTable that feeds every section: header fields, group fields and
    ''' detail rows all bind to its columns by DataField name.
    ''' </summary>
    Public Sub New(ByVal argDataTable As DataTable)
        ' The table is only stored here; it becomes the report's data source when ReportStart
        ' fires.
        Me.m_argDataTable = argDataTable
        ' この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

    End Sub

#Region " ActiveReports Designer で生成されたコード "

    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ErrorListShukka))
        Me.Detail = New DataDynamics.ActiveReports.Detail
        Me.TxtKoumoku = New DataDynamics.ActiveReports.TextBox
        Me.TxtNaiyou = New DataDynamics.ActiveReports.TextBox
        Me.TxtNe = New DataDynamics.ActiveReports.TextBox
        Me.TxtTaisyo = New DataDynamics.ActiveReports.TextBox
        Me.TxtReberu = New DataDynamics.ActiveReports.TextBox
        Me.PageHeader = New DataDynamics.ActiveReports.PageHeader
        Me.LblTitle = New DataDynamics.ActiveReports.Label
        Me.LblSyoriYMD = New DataDynamics.ActiveReports.Label
        Me.TxtSyoriYMD = New DataDynamics.ActiveReports.TextBox
        Me.LblPrintDate = New DataDynamics.ActiveReports.Label
        Me.TxtPrintDate = New DataDynamics.ActiveReports.TextBox
        Me.Line3 = New DataDynamics.ActiveReports.Line
        Me.LblPage = New DataDynamics.ActiveReports.Label
        Me.TxtCurPage = New DataDynamics.ActiveReports.TextBox
        Me.Lbl01 = New DataDynamics.ActiveReports.Label
        Me.TxtTotalPage = New DataDynamics.ActiveReports.TextBox
        Me.Line2 = New DataDynamics.ActiveReports.Line
        Me.LblCommemberID = New DataDynamics.ActiveReports.Label
        Me.TxtCommemberID = New DataDynamics.ActiveReports.TextBox
        Me.TxtCommemberNM = New DataDynamics.ActiveReports.TextBox
        Me.LblComkykCD = New DataDynamics.ActiveReports.Label
        Me.TxtComkykCD = New DataDynamics.ActiveReports.TextBox
        Me.TxtComkykNM = New DataDynamics.ActiveReports.TextBox
        Me.LblBumon = New DataDynamics.ActiveReports.Label
        Me.TxtCombmnCD = New DataDynamics.ActiveReports.TextBox
        Me.TxtCombmnNM = New DataDynamics.ActiveReports.TextBox
        Me.Line1 = New DataDynamics.ActiveReports.Line
        Me.PageFooter = New DataDynamics.ActiveReports.PageFooter
        Me.GroupHeader1 = New DataDynamics.ActiveReports.GroupHeader
        Me.LblDempyoNo = New DataDynamics.ActiveReports.Label
        Me.TxtDempyoNo = New DataDynamics.ActiveReports.TextBox
        Me.LblKanriNo = New DataDynamics.ActiveReports.Label
        Me.TxtKanriNo = New DataDynamics.ActiveReports.TextBox
        Me.LblUketsukeYMD = New DataDynamics.ActiveReports.Label
        Me.TxtUketsukeYMD = New DataDynamics.ActiveReports.TextBox
        Me.LblHasouYMD = New DataDynamics.ActiveReports.Label
        Me.TxtHasouYMD = New DataDynamics.ActiveReports.TextBox
        Me.LblShukkakigenYMD = New DataDynamics.ActiveReports.Label
        Me.TxtShukkakigenYMD = New DataDynamics.ActiveReports.TextBox
        Me.LblTochakukigenYMD = New DataDynamics.ActiveReports.Label
        Me.TxtTochakukigenYMD = New DataDynamics.ActiveReports.TextBox
        Me.LblMstCD = New DataDynamics.ActiveReports.Label
        Me.TxtMstCD = New DataDynamics.ActiveReports.TextBox
        Me.LblMstNMKNJ = New DataDynamics.ActiveReports.Label
        Me.TxtMstNMKNJ = New DataDynamics.ActiveReports.TextBox
        Me.LblMstTEL = New DataDynamics.ActiveReports.Label
        Me.TxtMstTEL = New DataDynamics.ActiveReports.TextBox
        Me.LblMstZIP = New DataDynamics.ActiveReports.Label
        Me.TxtMstZIP = New DataDynamics.ActiveReports.TextBox
        Me.LblMstadrKNJ = New DataDynamics.ActiveReports.Label
        Me.TxtMstadrKNJ = New DataDynamics.ActiveReports.TextBox
        Me.LblSiwakeNOPERI = New DataDynamics.ActiveReports.Label
        Me.TxtSiwakeNOPERI = New DataDynamics.ActiveReports.TextBox
        Me.LblHaitenNMPERI = New DataDynamics.ActiveReports.Label
        Me.TxtHaitenNMPERI = New DataDynamics.ActiveReports.TextBox
        Me.LblErrorJyouhou = New DataDynamics.ActiveReports.Label
        Me.LblKoumoku = New DataDynamics.ActiveReports.Label
        Me.LblNaiyou = New DataDynamics.ActiveReports.Label
        Me.LblNe = New DataDynamics.ActiveReports.Label
        Me.LblTaisyo = New DataDynamics.ActiveReports.Label
        Me.LblReberu = New DataDynamics.ActiveReports.Label
        Me.GroupFooter1 = New DataDynamics.ActiveReports.GroupFooter
        Me.TxtMessage = New DataDynamics.ActiveReports.TextBox
        '
        'Detail
        '
        Me.Detail.ColumnSpacing = 0.0!
        Me.Detail.Controls.AddRange(New DataDynamics.ActiveReports.ARControl() {Me.TxtKoumoku, Me.TxtNaiyou, Me.TxtNe, Me.TxtTaisyo, Me.TxtReberu})
        Me.Detail.Height = 0.1574803!
        Me.Detail.KeepTogether = True
        Me.Detail.Name = "Detail"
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
        'PageHeader
        '
        Me.PageHeader.Controls.AddRange(New DataDynamics.ActiveReports.ARControl() {Me.LblTitle, Me.LblSyoriYMD, Me.TxtSyoriYMD, Me.LblPrintDate, Me.TxtPrintDate, Me.Line3, Me.LblPage, Me.TxtCurPage, Me.Lbl01, Me.TxtTotalPage, Me.Line2, Me.LblCommemberID, Me.TxtCommemberID, Me.TxtCommemberNM, Me.LblComkykCD, Me.TxtComkykCD, Me.TxtComkykNM, Me.LblBumon, Me.TxtCombmnCD, Me.TxtCombmnNM, Me.Line1})
        Me.PageHeader.Height = 0.9270834!
        Me.PageHeader.Name = "PageHeader"
        '
        'LblTitle
        '
        Me.LblTitle.DataField = "DATA_NM"
        Me.LblTitle.Height = 0.3149607!
        Me.LblTitle.Left = 3.543307!
        Me.LblTitle.Name = "LblTitle"
        Me.LblTitle.Style = "font-family: ＭＳ Ｐゴシック; font-size: 15.75pt; font-weight: bold; text-align: center; vertical-align: middle; white-space: nowrap"
        Me.LblTitle.Text = "【　発送予定　エラーリスト】"
        Me.LblTitle.Top = 0.0!
        Me.LblTitle.Width = 3.74!
        '
        'LblSyoriYMD
        '
        Me.LblSyoriYMD.Height = 0.1574803!
        Me.LblSyoriYMD.Left = 0.1574803!
        Me.LblSyoriYMD.Name = "LblSyoriYMD"
        Me.LblSyoriYMD.Style = "font-family: ＭＳ Ｐゴシック; font-size: 9pt; font-weight: bold; vertical-align: top; white-space: nowrap"
        Me.LblSyoriYMD.Text = "処理時間"
        Me.LblSyoriYMD.Top = 0.07874016!
        Me.LblSyoriYMD.Width = 0.6318898!
        '
        'TxtSyoriYMD
        '
        Me.TxtSyoriYMD.DataField = "SYORI_YMD"
        Me.TxtSyoriYMD.Height = 0.1574803!
        Me.TxtSyoriYMD.Left = 0.7874016!
        Me.TxtSyoriYMD.Name = "TxtSyoriYMD"
        Me.TxtSyoriYMD.Style = "font-family: ＭＳ Ｐゴシック; font-size: 9pt; text-decoration: none; vertical-align: bottom; white-space: nowrap"
        Me.TxtSyoriYMD.Text = "YYYY/MM/DD HH:MM:SS"
        Me.TxtSyoriYMD.Top = 0.07874016!
        Me.TxtSyoriYMD.Width = 1.6875!
        '
        'LblPrintDate
        '
        Me.LblPrintDate.Height = 0.1574803!
        Me.LblPrintDate.Left = 7.795276!
        Me.LblPrintDate.Name = "LblPrintDate"
        Me.LblPrintDate.Style = "font-family: ＭＳ Ｐゴシック; font-size: 9pt; font-weight: bold; vertical-align: top; white-space: nowrap"
        Me.LblPrintDate.Text = "出力日付："
        Me.LblPrintDate.Top = 0.07874016!
        Me.LblPrintDate.Width = 0.6299219!
        '
        'TxtPrintDate
        '
        Me.TxtPrintDate.DataField = "SYSDATE"
        Me.TxtPrintDate.Height = 0.1574803!
        Me.TxtPrintDate.Left = 8.425198!
        Me.TxtPrintDate.Name = "TxtPrintDate"
        Me.TxtPrintDate.Style = "font-family: ＭＳ Ｐゴシック; font-size: 9pt; text-decoration: none; vertical-align: bottom; white-space: nowrap"
        Me.TxtPrintDate.Text = "YYYY/MM/DD HH:MM:SS"
        Me.TxtPrintDate.Top = 0.07874016!
        Me.TxtPrintDate.Width = 1.417323!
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
        'LblPage
        '
        Me.LblPage.Height = 0.1574803!
        Me.LblPage.Left = 9.921261!
        Me.LblPage.Name = "LblPage"
        Me.LblPage.Style = "font-family: ＭＳ Ｐゴシック; font-size: 9pt; font-weight: bold; vertical-align: top; white-space: nowrap"
        Me.LblPage.Text = "頁"
        Me.LblPage.Top = 0.07874016!
        Me.LblPage.Width = 0.1796236!
        '
        'TxtCurPage
        '
        Me.TxtCurPage.Height = 0.1574803!
        Me.TxtCurPage.Left = 10.07874!
        Me.TxtCurPage.Name = "TxtCurPage"
        Me.TxtCurPage.Style = "font-family: ＭＳ Ｐゴシック; font-size: 9pt; text-align: right; text-decoration: none; vertical-align: bottom; white-space: nowrap"
        Me.TxtCurPage.SummaryRunning = DataDynamics.ActiveReports.SummaryRunning.All
        Me.TxtCurPage.SummaryType = DataDynamics.ActiveReports.SummaryType.PageCount
        Me.TxtCurPage.Text = "ZZ9"
        Me.TxtCurPage.Top = 0.07874016!
        Me.TxtCurPage.Width = 0.2362203!
        '
        'Lbl01
        '
        Me.Lbl01.Height = 0.1574803!
        Me.Lbl01.Left = 10.31496!
        Me.Lbl01.Name = "Lbl01"
        Me.Lbl01.Style = "font-family: ＭＳ Ｐゴシック; font-size: 9pt; font-weight: normal; text-align: center; text-decoration: none; vertical-align: bottom; white-space: nowrap"
        Me.Lbl01.Text = "/"
        Me.Lbl01.Top = 0.07874016!
        Me.Lbl01.Width = 0.1574802!
        '
        'TxtTotalPage
        '
        Me.TxtTotalPage.Height = 0.1574803!
        Me.TxtTotalPage.Left = 10.47244!
        Me.TxtTotalPage.Name = "TxtTotalPage"
        Me.TxtTotalPage.Style = "font-family: ＭＳ Ｐゴシック; font-size: 9pt; text-align: center; text-decoration: none; vertical-align: bottom; white-space: nowrap"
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
        'LblCommemberID
        '
        Me.LblCommemberID.Height = 0.1574803!
        Me.LblCommemberID.Left = 0.1574803!
        Me.LblCommemberID.Name = "LblCommemberID"
        Me.LblCommemberID.Style = "font-family: ＭＳ Ｐゴシック; font-size: 9pt; font-weight: bold; vertical-align: top; white-space: nowrap"
        Me.LblCommemberID.Text = "会員"
        Me.LblCommemberID.Top = 0.3149607!
        Me.LblCommemberID.Width = 0.6318898!
        '
        'TxtCommemberID
        '
        Me.TxtCommemberID.DataField = "com_member_id"
        Me.TxtCommemberID.Height = 0.1574803!
        Me.TxtCommemberID.Left = 0.7874016!
        Me.TxtCommemberID.Name = "TxtCommemberID"
        Me.TxtCommemberID.Style = "font-family: ＭＳ Ｐゴシック; font-size: 9pt; font-weight: normal; text-decoration: none; vertical-align: bottom; white-space: nowrap"
        Me.TxtCommemberID.Text = "1234567890123456"
        Me.TxtCommemberID.Top = 0.3149607!
        Me.TxtCommemberID.Width = 1.102362!
        '
        'TxtCommemberNM
        '
        Me.TxtCommemberNM.DataField = "com_member_name"
        Me.TxtCommemberNM.Height = 0.1574803!
        Me.TxtCommemberNM.Left = 1.889764!
        Me.TxtCommemberNM.Name = "TxtCommemberNM"
        Me.TxtCommemberNM.Style = "font-family: ＭＳ Ｐゴシック; font-size: 9pt; font-weight: normal; text-decoration: none; vertical-align: bottom; white-space: nowrap"
        Me.TxtCommemberNM.Text = "１２３４５６７８９０１２３４５"
        Me.TxtCommemberNM.Top = 0.3149607!
        Me.TxtCommemberNM.Width = 8.818898!
        '
        'LblComkykCD
        '
        Me.LblComkykCD.Height = 0.1574803!
        Me.LblComkykCD.Left = 0.1574803!
        Me.LblComkykCD.Name = "LblComkykCD"
        Me.LblComkykCD.Style = "font-family: ＭＳ Ｐゴシック; font-size: 9pt; font-weight: bold; vertical-align: top; white-space: nowrap"
        Me.LblComkykCD.Text = "グループ"
        Me.LblComkykCD.Top = 0.472441!
        Me.LblComkykCD.Width = 0.6318898!
        '
        'TxtComkykCD
        '
        Me.TxtComkykCD.DataField = "login_group_id"
        Me.TxtComkykCD.Height = 0.1574803!
        Me.TxtComkykCD.Left = 0.7874016!
        Me.TxtComkykCD.Name = "TxtComkykCD"
        Me.TxtComkykCD.Style = "font-family: ＭＳ Ｐゴシック; font-size: 9pt; font-weight: normal; text-decoration: none; vertical-align: bottom; white-space: nowrap"
        Me.TxtComkykCD.Text = "1234567890123"
        Me.TxtComkykCD.Top = 0.472441!
        Me.TxtComkykCD.Width = 1.102362!
        '
        'TxtComkykNM
        '
        Me.TxtComkykNM.DataField = "login_group_nm"
        Me.TxtComkykNM.Height = 0.1574803!
        Me.TxtComkykNM.Left = 1.889764!
        Me.TxtComkykNM.Name = "TxtComkykNM"
        Me.TxtComkykNM.Style = "font-family: ＭＳ Ｐゴシック; font-size: 9pt; font-weight: normal; text-decoration: none; vertical-align: bottom; white-space: nowrap"
        Me.TxtComkykNM.Text = "１２３４５６７８９０１２３４５６"
        Me.TxtComkykNM.Top = 0.472441!
        Me.TxtComkykNM.Width = 8.818898!
        '
        'LblBumon
        '
        Me.LblBumon.Height = 0.1574803!
        Me.LblBumon.Left = 0.1574803!
        Me.LblBumon.Name = "LblBumon"
        Me.LblBumon.Style = "font-family: ＭＳ Ｐゴシック; font-size: 9pt; font-weight: bold; vertical-align: top; white-space: nowrap"
        Me.LblBumon.Text = "ユーザー"
        Me.LblBumon.Top = 0.6299213!
        Me.LblBumon.Width = 0.6318898!
        '
        'TxtCombmnCD
        '
        Me.TxtCombmnCD.DataField = "login_user_id"
        Me.TxtCombmnCD.Height = 0.1574803!
        Me.TxtCombmnCD.Left = 0.7874016!
        Me.TxtCombmnCD.Name = "TxtCombmnCD"
        Me.TxtCombmnCD.Style = "font-family: ＭＳ Ｐゴシック; font-size: 9pt; font-weight: normal; text-decoration: none; vertical-align: bottom; white-space: nowrap"
        Me.TxtCombmnCD.Text = "1234567890123"
        Me.TxtCombmnCD.Top = 0.6299213!
        Me.TxtCombmnCD.Width = 1.102362!
        '
        'TxtCombmnNM
        '
        Me.TxtCombmnNM.DataField = "login_user_nm"
        Me.TxtCombmnNM.Height = 0.1574803!
        Me.TxtCombmnNM.Left = 1.889764!
        Me.TxtCombmnNM.Name = "TxtCombmnNM"
        Me.TxtCombmnNM.Style = "font-family: ＭＳ Ｐゴシック; font-size: 9pt; font-weight: normal; text-decoration: none; vertical-align: bottom; white-space: nowrap"
        Me.TxtCombmnNM.Text = "１２３４５６７８９０１２３４５６"
        Me.TxtCombmnNM.Top = 0.6299213!
        Me.TxtCombmnNM.Width = 8.818898!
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
        'PageFooter
        '
        Me.PageFooter.Height = 0.0!
        Me.PageFooter.Name = "PageFooter"
        '
        'GroupHeader1
        '
        Me.GroupHeader1.Controls.AddRange(New DataDynamics.ActiveReports.ARControl() {Me.LblDempyoNo, Me.TxtDempyoNo, Me.LblKanriNo, Me.TxtKanriNo, Me.LblUketsukeYMD, Me.TxtUketsukeYMD, Me.LblHasouYMD, Me.TxtHasouYMD, Me.LblShukkakigenYMD, Me.TxtShukkakigenYMD, Me.LblTochakukigenYMD, Me.TxtTochakukigenYMD, Me.LblMstCD, Me.TxtMstCD, Me.LblMstNMKNJ, Me.TxtMstNMKNJ, Me.LblMstTEL, Me.TxtMstTEL, Me.LblMstZIP, Me.TxtMstZIP, Me.LblMstadrKNJ, Me.TxtMstadrKNJ, Me.LblSiwakeNOPERI, Me.TxtSiwakeNOPERI, Me.LblHaitenNMPERI, Me.TxtHaitenNMPERI, Me.LblErrorJyouhou, Me.LblKoumoku, Me.LblNaiyou, Me.LblNe, Me.LblTaisyo, Me.LblReberu})
        Me.GroupHeader1.DataField = "REC_NO"
        Me.GroupHeader1.Height = 1.265666!
        Me.GroupHeader1.KeepTogether = True
        Me.GroupHeader1.Name = "GroupHeader1"
        '
        'LblDempyoNo
        '
        Me.LblDempyoNo.Height = 0.1574803!
        Me.LblDempyoNo.Left = 0.3937008!
        Me.LblDempyoNo.Name = "LblDempyoNo"
        Me.LblDempyoNo.Style = "font-family: ＭＳ Ｐゴシック; font-size: 9.75pt; font-weight: bold; vertical-align: top; white-space: nowrap"
        Me.LblDempyoNo.Text = "伝票番号"
        Me.LblDempyoNo.Top = 0.0!
        Me.LblDempyoNo.Width = 0.8661419!
        '
        'TxtDempyoNo
        '
        Me.TxtDempyoNo.DataField = "DEMPYO_NO"
        Me.TxtDempyoNo.Height = 0.1574803!
        Me.TxtDempyoNo.Left = 1.259843!
        Me.TxtDempyoNo.Name = "TxtDempyoNo"
        Me.TxtDempyoNo.Style = "font-family: ＭＳ Ｐゴシック; font-size: 9pt; text-decoration: none; vertical-align: bottom; white-space: nowrap"
        Me.TxtDempyoNo.Text = "12345678901234567890"
        Me.TxtDempyoNo.Top = 0.0!
        Me.TxtDempyoNo.Width = 1.574803!
        '
        'LblKanriNo
        '
        Me.LblKanriNo.Height = 0.1574803!
        Me.LblKanriNo.Left = 3.149607!
        Me.LblKanriNo.Name = "LblKanriNo"
        Me.LblKanriNo.Style = "font-family: ＭＳ Ｐゴシック; font-size: 9.75pt; font-weight: bold; vertical-align: top; white-space: nowrap"
        Me.LblKanriNo.Text = "管理番号"
        Me.LblKanriNo.Top = 0.0!
        Me.LblKanriNo.Width = 0.7086614!
        '
        'TxtKanriNo
        '
        Me.TxtKanriNo.DataField = "KANRI_NO"
        Me.TxtKanriNo.Height = 0.1574803!
        Me.TxtKanriNo.Left = 3.858268!
        Me.TxtKanriNo.Name = "TxtKanriNo"
        Me.TxtKanriNo.Style = "font-family: ＭＳ Ｐゴシック; font-size: 9pt; text-decoration: none; vertical-align: bottom; white-space: nowrap"
        Me.TxtKanriNo.Text = "12345678901234567890"
        Me.TxtKanriNo.Top = 0.0!
        Me.TxtKanriNo.Width = 1.574803!
        '
        'LblUketsukeYMD
        '
        Me.LblUketsukeYMD.Height = 0.1574803!
        Me.LblUketsukeYMD.Left = 0.3937008!
        Me.LblUketsukeYMD.Name = "LblUketsukeYMD"
        Me.LblUketsukeYMD.Style = "font-family: ＭＳ Ｐゴシック; font-size: 9.75pt; font-weight: bold; vertical-align: top; white-space: nowrap"
        Me.LblUketsukeYMD.Text = "受付日"
        Me.LblUketsukeYMD.Top = 0.1574803!
        Me.LblUketsukeYMD.Width = 0.8661419!
        '
        'TxtUketsukeYMD
        '
        Me.TxtUketsukeYMD.DataField = "UKETSUKE_YMD"
        Me.TxtUketsukeYMD.Height = 0.1574803!
        Me.TxtUketsukeYMD.Left = 1.259843!
        Me.TxtUketsukeYMD.Name = "TxtUketsukeYMD"
        Me.TxtUketsukeYMD.Style = "font-family: ＭＳ Ｐゴシック; font-size: 9pt; text-decoration: none; vertical-align: bottom; white-space: nowrap"
        Me.TxtUketsukeYMD.Text = "YYYY/MM/DD"
        Me.TxtUketsukeYMD.Top = 0.1574803!
        Me.TxtUketsukeYMD.Width = 1.181102!
        '
        'LblHasouYMD
        '
        Me.LblHasouYMD.Height = 0.1574803!
        Me.LblHasouYMD.Left = 2.598425!
        Me.LblHasouYMD.Name = "LblHasouYMD"
        Me.LblHasouYMD.Style = "font-family: ＭＳ Ｐゴシック; font-size: 9.75pt; font-weight: bold; vertical-align: top; white-space: nowrap"
        Me.LblHasouYMD.Text = "発送日"
        Me.LblHasouYMD.Top = 0.1574803!
        Me.LblHasouYMD.Width = 0.6299213!
        '
        'TxtHasouYMD
        '
        Me.TxtHasouYMD.DataField = "HASOU_YMD"
        Me.TxtHasouYMD.Height = 0.1574803!
        Me.TxtHasouYMD.Left = 3.228347!
        Me.TxtHasouYMD.Name = "TxtHasouYMD"
        Me.TxtHasouYMD.Style = "font-family: ＭＳ Ｐゴシック; font-size: 9pt; text-decoration: none; vertical-align: bottom; white-space: nowrap"
        Me.TxtHasouYMD.Text = "YYYY/MM/DD"
        Me.TxtHasouYMD.Top = 0.1574803!
        Me.TxtHasouYMD.Width = 1.181102!
        '
        'LblShukkakigenYMD
        '
        Me.LblShukkakigenYMD.Height = 0.1574803!
        Me.LblShukkakigenYMD.Left = 4.566929!
        Me.LblShukkakigenYMD.Name = "LblShukkakigenYMD"
        Me.LblShukkakigenYMD.Style = "font-family: ＭＳ Ｐゴシック; font-size: 9.75pt; font-weight: bold; vertical-align: top; white-space: nowrap"
        Me.LblShukkakigenYMD.Text = "出荷期限日"
        Me.LblShukkakigenYMD.Top = 0.1574803!
        Me.LblShukkakigenYMD.Width = 0.8661419!
        '
        'TxtShukkakigenYMD
        '
        Me.TxtShukkakigenYMD.DataField = "SHUKKAKIGEN_YMD"
        Me.TxtShukkakigenYMD.Height = 0.1574803!
        Me.TxtShukkakigenYMD.Left = 5.433071!
        Me.TxtShukkakigenYMD.Name = "TxtShukkakigenYMD"
        Me.TxtShukkakigenYMD.Style = "font-family: ＭＳ Ｐゴシック; font-size: 9pt; text-decoration: none; vertical-align: bottom; white-space: nowrap"
        Me.TxtShukkakigenYMD.Text = "YYYY/MM/DD"
        Me.TxtShukkakigenYMD.Top = 0.1574803!
        Me.TxtShukkakigenYMD.Width = 1.181102!
        '
        'LblTochakukigenYMD
        '
        Me.LblTochakukigenYMD.Height = 0.1574803!
        Me.LblTochakukigenYMD.Left = 6.771654!
        Me.LblTochakukigenYMD.Name = "LblTochakukigenYMD"
        Me.LblTochakukigenYMD.Style = "font-family: ＭＳ Ｐゴシック; font-size: 9.75pt; font-weight: bold; vertical-align: top; white-space: nowrap"
        Me.LblTochakukigenYMD.Text = "到着期限日"
        Me.LblTochakukigenYMD.Top = 0.1574803!
        Me.LblTochakukigenYMD.Width = 0.8661419!
        '
        'TxtTochakukigenYMD
        '
        Me.TxtTochakukigenYMD.DataField = "TOCHAKUKIGEN_YMD"
        Me.TxtTochakukigenYMD.Height = 0.1574803!
        Me.TxtTochakukigenYMD.Left = 7.637795!
        Me.TxtTochakukigenYMD.Name = "TxtTochakukigenYMD"
        Me.TxtTochakukigenYMD.Style = "font-family: ＭＳ Ｐゴシック; font-size: 9pt; text-decoration: none; vertical-align: bottom; white-space: nowrap"
        Me.TxtTochakukigenYMD.Text = "YYYY/MM/DD"
        Me.TxtTochakukigenYMD.Top = 0.1574803!
        Me.TxtTochakukigenYMD.Width = 1.181102!
        '
        'LblMstCD
        '
        Me.LblMstCD.Height = 0.1574803!
        Me.LblMstCD.Left = 0.3937008!
        Me.LblMstCD.Name = "LblMstCD"
        Me.LblMstCD.Style = "font-family: ＭＳ Ｐゴシック; font-size: 9.75pt; font-weight: bold; vertical-align: top; white-space: nowrap"
        Me.LblMstCD.Text = "届先コード"
        Me.LblMstCD.Top = 0.3149606!
        Me.LblMstCD.Width = 0.8661419!
        '
        'TxtMstCD
        '
        Me.TxtMstCD.DataField = "MST_CD"
        Me.TxtMstCD.Height = 0.1574803!
        Me.TxtMstCD.Left = 1.259843!
        Me.TxtMstCD.Name = "TxtMstCD"
        Me.TxtMstCD.Style = "font-family: ＭＳ Ｐゴシック; font-size: 9pt; text-decoration: none; vertical-align: bottom; white-space: nowrap"
        Me.TxtMstCD.Text = "123456789012345"
        Me.TxtMstCD.Top = 0.3149606!
        Me.TxtMstCD.Width = 0.9719514!
        '
        'LblMstNMKNJ
        '
        Me.LblMstNMKNJ.Height = 0.1574803!
        Me.LblMstNMKNJ.Left = 2.440945!
        Me.LblMstNMKNJ.Name = "LblMstNMKNJ"
        Me.LblMstNMKNJ.Style = "font-family: ＭＳ Ｐゴシック; font-size: 9.75pt; font-weight: bold; vertical-align: top; white-space: nowrap"
        Me.LblMstNMKNJ.Text = "届先名称"
        Me.LblMstNMKNJ.Top = 0.3149606!
        Me.LblMstNMKNJ.Width = 0.7086614!
        '
        'TxtMstNMKNJ
        '
        Me.TxtMstNMKNJ.DataField = "MSTNM_KNJ"
        Me.TxtMstNMKNJ.Height = 0.1574803!
        Me.TxtMstNMKNJ.Left = 3.149607!
        Me.TxtMstNMKNJ.Name = "TxtMstNMKNJ"
        Me.TxtMstNMKNJ.Style = "font-family: ＭＳ Ｐゴシック; font-size: 9pt; text-decoration: none; vertical-align: bottom; white-space: nowrap"
        Me.TxtMstNMKNJ.Text = "１２３４５６７８９０１２３４５６７８９０"
        Me.TxtMstNMKNJ.Top = 0.3149606!
        Me.TxtMstNMKNJ.Width = 2.522148!
        '
        'LblMstTEL
        '
        Me.LblMstTEL.Height = 0.1574803!
        Me.LblMstTEL.Left = 6.062993!
        Me.LblMstTEL.Name = "LblMstTEL"
        Me.LblMstTEL.Style = "font-family: ＭＳ Ｐゴシック; font-size: 9.75pt; font-weight: bold; vertical-align: top; white-space: nowrap"
        Me.LblMstTEL.Text = "電話番号"
        Me.LblMstTEL.Top = 0.3149606!
        Me.LblMstTEL.Width = 0.6299214!
        '
        'TxtMstTEL
        '
        Me.TxtMstTEL.DataField = "MST_TEL"
        Me.TxtMstTEL.Height = 0.1574803!
        Me.TxtMstTEL.Left = 6.692914!
        Me.TxtMstTEL.Name = "TxtMstTEL"
        Me.TxtMstTEL.Style = "font-family: ＭＳ Ｐゴシック; font-size: 9pt; text-decoration: none; vertical-align: bottom; white-space: nowrap"
        Me.TxtMstTEL.Text = "12345678901234567890"
        Me.TxtMstTEL.Top = 0.3149606!
        Me.TxtMstTEL.Width = 1.301676!
        '
        'LblMstZIP
        '
        Me.LblMstZIP.Height = 0.1574803!
        Me.LblMstZIP.Left = 8.188977!
        Me.LblMstZIP.Name = "LblMstZIP"
        Me.LblMstZIP.Style = "font-family: ＭＳ Ｐゴシック; font-size: 9.75pt; font-weight: bold; vertical-align: top; white-space: nowrap"
        Me.LblMstZIP.Text = "郵便番号"
        Me.LblMstZIP.Top = 0.3149606!
        Me.LblMstZIP.Width = 0.6299213!
        '
        'TxtMstZIP
        '
        Me.TxtMstZIP.DataField = "MST_ZIP"
        Me.TxtMstZIP.Height = 0.1574803!
        Me.TxtMstZIP.Left = 8.818898!
        Me.TxtMstZIP.Name = "TxtMstZIP"
        Me.TxtMstZIP.Style = "font-family: ＭＳ Ｐゴシック; font-size: 9pt; text-decoration: none; vertical-align: bottom; white-space: nowrap"
        Me.TxtMstZIP.Text = "12345678"
        Me.TxtMstZIP.Top = 0.3149606!
        Me.TxtMstZIP.Width = 0.5595496!
        '
        'LblMstadrKNJ
        '
        Me.LblMstadrKNJ.Height = 0.1574803!
        Me.LblMstadrKNJ.Left = 0.3937008!
        Me.LblMstadrKNJ.Name = "LblMstadrKNJ"
        Me.LblMstadrKNJ.Style = "font-family: ＭＳ Ｐゴシック; font-size: 9.75pt; font-weight: bold; vertical-align: top; white-space: nowrap"
        Me.LblMstadrKNJ.Text = "住所"
        Me.LblMstadrKNJ.Top = 0.4724409!
        Me.LblMstadrKNJ.Width = 0.8661418!
        '
        'TxtMstadrKNJ
        '
        Me.TxtMstadrKNJ.DataField = "MSTADR_KNJ"
        Me.TxtMstadrKNJ.Height = 0.1574803!
        Me.TxtMstadrKNJ.Left = 1.259843!
        Me.TxtMstadrKNJ.Name = "TxtMstadrKNJ"
        Me.TxtMstadrKNJ.Style = "font-family: ＭＳ Ｐゴシック; font-size: 9pt; text-decoration: none; vertical-align: bottom; white-space: nowrap"
        Me.TxtMstadrKNJ.Text = "１２３４５６７８９０１２３４５６７８９０１２３４５６７８９０"
        Me.TxtMstadrKNJ.Top = 0.4724409!
        Me.TxtMstadrKNJ.Width = 8.229827!
        '
        'LblSiwakeNOPERI
        '
        Me.LblSiwakeNOPERI.Height = 0.1574803!
        Me.LblSiwakeNOPERI.Left = 0.5511811!
        Me.LblSiwakeNOPERI.Name = "LblSiwakeNOPERI"
        Me.LblSiwakeNOPERI.Style = "font-family: ＭＳ Ｐゴシック; font-size: 9.75pt; font-weight: bold; text-align: left; vertical-align: top; white-space: nowrap"
        Me.LblSiwakeNOPERI.Text = "仕分番号"
        Me.LblSiwakeNOPERI.Top = 0.7086614!
        Me.LblSiwakeNOPERI.Width = 0.7874017!
        '
        'TxtSiwakeNOPERI
        '
        Me.TxtSiwakeNOPERI.DataField = "siwake_no"
        Me.TxtSiwakeNOPERI.Height = 0.1574803!
        Me.TxtSiwakeNOPERI.Left = 1.338583!
        Me.TxtSiwakeNOPERI.Name = "TxtSiwakeNOPERI"
        Me.TxtSiwakeNOPERI.Style = "font-family: ＭＳ Ｐゴシック; font-size: 9pt; text-decoration: none; vertical-align: bottom; white-space: nowrap"
        Me.TxtSiwakeNOPERI.Text = "1234567"
        Me.TxtSiwakeNOPERI.Top = 0.7086614!
        Me.TxtSiwakeNOPERI.Width = 0.4694905!
        '
        'LblHaitenNMPERI
        '
        Me.LblHaitenNMPERI.Height = 0.1574803!
        Me.LblHaitenNMPERI.Left = 2.047244!
        Me.LblHaitenNMPERI.Name = "LblHaitenNMPERI"
        Me.LblHaitenNMPERI.Style = "font-family: ＭＳ Ｐゴシック; font-size: 9.75pt; font-weight: bold; text-align: left; vertical-align: top; white-space: nowrap"
        Me.LblHaitenNMPERI.Text = "配達店名称"
        Me.LblHaitenNMPERI.Top = 0.7086614!
        Me.LblHaitenNMPERI.Width = 1.023622!
        '
        'TxtHaitenNMPERI
        '
        Me.TxtHaitenNMPERI.DataField = "haiten_nm"
        Me.TxtHaitenNMPERI.Height = 0.1574803!
        Me.TxtHaitenNMPERI.Left = 3.070866!
        Me.TxtHaitenNMPERI.Name = "TxtHaitenNMPERI"
        Me.TxtHaitenNMPERI.Style = "font-family: ＭＳ Ｐゴシック; font-size: 9pt; text-decoration: none; vertical-align: bottom; white-space: nowrap"
        Me.TxtHaitenNMPERI.Text = "１２３４５６７８９０１２３４５６７８９０１２３４５"
        Me.TxtHaitenNMPERI.Top = 0.7086614!
        Me.TxtHaitenNMPERI.Width = 3.161419!
        '
        'LblErrorJyouhou
        '
        Me.LblErrorJyouhou.Height = 0.1574803!
        Me.LblErrorJyouhou.Left = 0.3937008!
        Me.LblErrorJyouhou.Name = "LblErrorJyouhou"
        Me.LblErrorJyouhou.Style = "font-family: ＭＳ Ｐゴシック; font-size: 9pt; font-weight: bold; vertical-align: top"
        Me.LblErrorJyouhou.Text = "エラー情報"
        Me.LblErrorJyouhou.Top = 0.9448819!
        Me.LblErrorJyouhou.Width = 0.7214569!
        '
        'LblKoumoku
        '
        Me.LblKoumoku.Height = 0.1574803!
        Me.LblKoumoku.Left = 0.5511811!
        Me.LblKoumoku.Name = "LblKoumoku"
        Me.LblKoumoku.Style = "font-family: ＭＳ Ｐゴシック; font-size: 9pt; font-weight: bold; vertical-align: top"
        Me.LblKoumoku.Text = "項目"
        Me.LblKoumoku.Top = 1.102362!
        Me.LblKoumoku.Width = 0.2952754!
        '
        'LblNaiyou
        '
        Me.LblNaiyou.Height = 0.1574803!
        Me.LblNaiyou.Left = 1.653543!
        Me.LblNaiyou.Name = "LblNaiyou"
        Me.LblNaiyou.Style = "font-family: ＭＳ Ｐゴシック; font-size: 9pt; font-weight: bold; vertical-align: top"
        Me.LblNaiyou.Text = "内容"
        Me.LblNaiyou.Top = 1.102362!
        Me.LblNaiyou.Width = 0.2987208!
        '
        'LblNe
        '
        Me.LblNe.Height = 0.1574803!
        Me.LblNe.Left = 4.645669!
        Me.LblNe.Name = "LblNe"
        Me.LblNe.Style = "font-family: ＭＳ Ｐゴシック; font-size: 9pt; font-weight: bold; vertical-align: top"
        Me.LblNe.Text = "値"
        Me.LblNe.Top = 1.102362!
        Me.LblNe.Width = 0.3937011!
        '
        'LblTaisyo
        '
        Me.LblTaisyo.Height = 0.1574803!
        Me.LblTaisyo.Left = 5.748032!
        Me.LblTaisyo.Name = "LblTaisyo"
        Me.LblTaisyo.Style = "font-family: ＭＳ Ｐゴシック; font-size: 9pt; font-weight: bold; vertical-align: top"
        Me.LblTaisyo.Text = "対処"
        Me.LblTaisyo.Top = 1.102362!
        Me.LblTaisyo.Width = 0.5511808!
        '
        'LblReberu
        '
        Me.LblReberu.Height = 0.1574803!
        Me.LblReberu.Left = 9.212599!
        Me.LblReberu.Name = "LblReberu"
        Me.LblReberu.Style = "font-family: ＭＳ Ｐゴシック; font-size: 9pt; font-weight: bold; vertical-align: top"
        Me.LblReberu.Text = "レベル"
        Me.LblReberu.Top = 1.102362!
        Me.LblReberu.Width = 0.4133883!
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
        Me.TxtMessage.Name = "TxtMessage"
        Me.TxtMessage.Style = "font-family: ＭＳ Ｐゴシック; font-size: 9pt; vertical-align: bottom"
        Me.TxtMessage.Text = Nothing
        Me.TxtMessage.Top = 0.0!
        Me.TxtMessage.Width = 2.244095!
        '
        'ErrorListShukka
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

    End Sub
#End Region

#Region "変数定義"
    ''' <summary>
    ''' The page header prints the title, processing time, print date, page counter and the member,
    ''' group and user fields on each page.
    ''' </summary>
    Private WithEvents PageHeader As DataDynamics.ActiveReports.PageHeader
    ''' <summary>
    ''' Groups break whenever REC_NO changes: one group per imported record, whose shipment
    ''' details are shown once above its error rows. The error list query orders by
    ''' rec_no within each destination code, so a record's rows arrive together.
    ''' </summary>
    Private WithEvents GroupHeader1 As DataDynamics.ActiveReports.GroupHeader
    ''' <summary>
    ''' Each detail row prints one error line in five columns bound to FIELD_NM, ERR_NAIYO_MEI,
    ''' FIELD_VALUE, TAIO_NAIYO_MEI and SYUSEI_KBN_MEI; KeepTogether stops a row from splitting
    ''' across pages.
    ''' </summary>
    Private WithEvents Detail As DataDynamics.ActiveReports.Detail
    ''' <summary>
    ''' The group footer holds only TxtMessage, whose text GroupFooter1_Format sets for each group.
    ''' </summary>
    Private WithEvents GroupFooter1 As DataDynamics.ActiveReports.GroupFooter
    ''' <summary>
    ''' The page footer has zero height, so it prints nothing.
    ''' </summary>
    Private WithEvents PageFooter As DataDynamics.ActiveReports.PageFooter
    ''' <summary>
    ''' LblTitle is bound to DATA_NM, so its design text is only a placeholder;
    ''' PageHeader_BeforePrint may shrink its font.
    ''' </summary>
    Private LblTitle As DataDynamics.ActiveReports.Label
    Private LblSyoriYMD As DataDynamics.ActiveReports.Label
    Private TxtSyoriYMD As DataDynamics.ActiveReports.TextBox
    Private LblPrintDate As DataDynamics.ActiveReports.Label
    Private TxtPrintDate As DataDynamics.ActiveReports.TextBox
    Private Line3 As DataDynamics.ActiveReports.Line
    Private LblPage As DataDynamics.ActiveReports.Label
    ''' <summary>
    ''' TxtCurPage uses PageCount with running summary All, giving the current page number;
    ''' TxtTotalPage uses PageCount without a running summary, giving the total page count.
    ''' </summary>
    Private TxtCurPage As DataDynamics.ActiveReports.TextBox
    Private Lbl01 As DataDynamics.ActiveReports.Label
    Private TxtTotalPage As DataDynamics.ActiveReports.TextBox
    Private Line2 As DataDynamics.ActiveReports.Line
    Private LblCommemberID As DataDynamics.ActiveReports.Label
    Private TxtCommemberID As DataDynamics.ActiveReports.TextBox
    Private TxtCommemberNM As DataDynamics.ActiveReports.TextBox
    Private LblComkykCD As DataDynamics.ActiveReports.Label
    Private TxtComkykCD As DataDynamics.ActiveReports.TextBox
    Private TxtComkykNM As DataDynamics.ActiveReports.TextBox
    Private LblBumon As DataDynamics.ActiveReports.Label
    Private TxtCombmnCD As DataDynamics.ActiveReports.TextBox
    Private TxtCombmnNM As DataDynamics.ActiveReports.TextBox
    Private Line1 As DataDynamics.ActiveReports.Line
    Private LblDempyoNo As DataDynamics.ActiveReports.Label
    Private TxtDempyoNo As DataDynamics.ActiveReports.TextBox
    Private LblKanriNo As DataDynamics.ActiveReports.Label
    Private TxtKanriNo As DataDynamics.ActiveReports.TextBox
    Private LblUketsukeYMD As DataDynamics.ActiveReports.Label
    Private TxtUketsukeYMD As DataDynamics.ActiveReports.TextBox
    Private LblHasouYMD As DataDynamics.ActiveReports.Label
    Private TxtHasouYMD As DataDynamics.ActiveReports.TextBox
    Private LblShukkakigenYMD As DataDynamics.ActiveReports.Label
    Private TxtShukkakigenYMD As DataDynamics.ActiveReports.TextBox
    Private LblTochakukigenYMD As DataDynamics.ActiveReports.Label
    Private TxtTochakukigenYMD As DataDynamics.ActiveReports.TextBox
    Private LblMstCD As DataDynamics.ActiveReports.Label
    Private TxtMstCD As DataDynamics.ActiveReports.TextBox
    Private LblMstNMKNJ As DataDynamics.ActiveReports.Label
    Private TxtMstNMKNJ As DataDynamics.ActiveReports.TextBox
    Private LblMstTEL As DataDynamics.ActiveReports.Label
    Private TxtMstTEL As DataDynamics.ActiveReports.TextBox
    Private LblMstZIP As DataDynamics.ActiveReports.Label
    Private TxtMstZIP As DataDynamics.ActiveReports.TextBox
    Private LblMstadrKNJ As DataDynamics.ActiveReports.Label
    Private TxtMstadrKNJ As DataDynamics.ActiveReports.TextBox
    Private LblSiwakeNOPERI As DataDynamics.ActiveReports.Label
    Private TxtSiwakeNOPERI As DataDynamics.ActiveReports.TextBox
    Private LblHaitenNMPERI As DataDynamics.ActiveReports.Label
    Private TxtHaitenNMPERI As DataDynamics.ActiveReports.TextBox
    Private LblErrorJyouhou As DataDynamics.ActiveReports.Label
    Private LblKoumoku As DataDynamics.ActiveReports.Label
    Private LblNaiyou As DataDynamics.ActiveReports.Label
    Private LblNe As DataDynamics.ActiveReports.Label
    Private LblTaisyo As DataDynamics.ActiveReports.Label
    Private LblReberu As DataDynamics.ActiveReports.Label
    Private TxtKoumoku As DataDynamics.ActiveReports.TextBox
    Private TxtNaiyou As DataDynamics.ActiveReports.TextBox
    Private TxtNe As DataDynamics.ActiveReports.TextBox
    Private TxtTaisyo As DataDynamics.ActiveReports.TextBox
    Private TxtReberu As DataDynamics.ActiveReports.TextBox
    Private TxtMessage As DataDynamics.ActiveReports.TextBox
#End Region

#Region "イベント処理"

    ''' <summary>
    ''' Setting DataSource here means the table stored by the constructor is read only once the
    ''' report run begins.
    ''' </summary>
    Private Sub ErrorListShukka_ReportStart(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.ReportStart

        ' The data source is bound when the report starts, not in the constructor.
        DataSource = Me.m_argDataTable

    End Sub

    ''' <summary>
    ''' The header is formatted again on each page, so the title size check runs every time.
    ''' </summary>
    Private Sub PageHeader_BeforePrint(ByVal sender As Object, ByVal e As System.EventArgs) Handles PageHeader.BeforePrint
        ' Any failure here is swallowed and the title keeps its designed size.
        Try
            ' In Shift-JIS a full-width character takes two bytes and a half-width one takes one,
            ' so the byte count measures the printed width of the title.
            Dim encord As System.Text.Encoding = System.Text.Encoding.GetEncoding("shift-jis")

            ' 18 full-width characters (36 Shift-JIS bytes) or more switch the title to 12pt.
            If encord.GetBytes(LblTitle.Text).Length >= 36 Then
                ' Only the size changes, from the designed 15.75pt to 12pt, with the family and
                ' bold kept, so a long title fits the 3.74-inch label that does not wrap; for
                ' example, the 14 full-width characters of the design title make 28 bytes and keep
                ' the larger size.
                LblTitle.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 12, System.Drawing.FontStyle.Bold)
            End If

        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' The group footer is formatted once for each REC_NO group, so each record gets its own note.
    ''' </summary>
    Private Sub GroupFooter1_Format(ByVal sender As Object, ByVal e As System.EventArgs) Handles GroupFooter1.Format
        ' Same rule as the other error lists: the note is shown only when cntsu (error rows, syusei_kbn 3) parses to more than zero.
        If Me.Fields.Contains("cntsu") AndAlso Not Me.Fields.Item("cntsu") Is Nothing Then
            ' intCnt stays 0 when parsing fails, so a non-numeric count clears the note.
            Dim intCnt As Integer = 0
            ' NumberStyles.Number accepts group separators and a sign, so "1,234" gives 1234 and
            ' shows the note, while "0" or "-1" clears it. If cntsu is absent or Nothing, neither
            ' branch runs and TxtMessage keeps the text it already held.
            If Integer.TryParse(Me.Fields.Item("cntsu").ToString(), Globalization.NumberStyles.Number, System.Globalization.CultureInfo.CurrentCulture, intCnt) AndAlso intCnt > 0 Then
                Me.TxtMessage.Text = "このレコードは取り込めませんでした。"
            Else
                ' Records without errors get an empty message.
                Me.TxtMessage.Text = String.Empty
            End If
        End If
    End Sub

#End Region

End Class
