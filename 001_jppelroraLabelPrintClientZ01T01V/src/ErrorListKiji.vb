Imports DataDynamics.ActiveReports
Imports DataDynamics.ActiveReports.Document
Imports System.Text
Imports System.Globalization

''' <summary>
''' ProgramName      ：記事エラーリストクラス
'''                   
''' </summary>
''' <remarks></remarks>
''' <history>
''' </history>
Public Class ErrorListKiji
    Inherits DataDynamics.ActiveReports.ActiveReport

#Region "フィールド"
    ''' <summary>
    ''' This is bound as the data source at ReportStart, so it has to be set before the report runs.
    ''' </summary>
    Private m_argDataTable As DataTable = New DataTable              '雛型用データテーブル
    ''' <summary>
    ''' The page header shows the processing time, member, group, user, print date, page numbers and
    ''' the title on every page. WithEvents is needed so that PageHeader_BeforePrint can handle its
    ''' BeforePrint event.
    ''' </summary>
    Private WithEvents PageHeader As DataDynamics.ActiveReports.PageHeader
    ''' <summary>
    ''' The title is bound to the DATA_NM field. PageHeader_BeforePrint measures whatever text it
    ''' holds when the header prints. Nothing resets its font, so once the title is reduced, the
    ''' smaller font stays in place.
    ''' </summary>
    Private LblTitle As DataDynamics.ActiveReports.Label
    ''' <summary>
    ''' Each data row prints one error line, made of the item (FIELD_NM), content (ERR_NAIYO_MEI),
    ''' value (FIELD_VALUE), remedy (TAIO_NAIYO_MEI) and level (SYUSEI_KBN_MEI). KeepTogether stops
    ''' a row from splitting across pages, and CanShrink lets empty cells take less height.
    ''' </summary>
    Private WithEvents Detail As DataDynamics.ActiveReports.Detail
    ''' <summary>
    ''' The page footer has zero height and no controls, so it takes no space on the page.
    ''' </summary>
    Private WithEvents PageFooter As DataDynamics.ActiveReports.PageFooter
    ''' <summary>
    ''' Groups on MST_CD break each time the value changes, so rows must arrive sorted by article
    ''' code or one code will print as several groups.
    ''' </summary>
    Private WithEvents GroupHeader1 As DataDynamics.ActiveReports.GroupHeader
    ''' <summary>
    ''' The group footer prints once after the last row of each MST_CD group. Its Format handler
    ''' decides whether TxtMessage prints the fixed import-failure text or prints nothing.
    ''' </summary>
    Private WithEvents GroupFooter1 As DataDynamics.ActiveReports.GroupFooter
    Private Line1 As DataDynamics.ActiveReports.Line
    Private Line2 As DataDynamics.ActiveReports.Line
    Private Line3 As DataDynamics.ActiveReports.Line
    ''' <summary>
    ''' The header text boxes are bound to SYORI_YMD, login_user_*, login_group_*, com_member_* and
    ''' SYSDATE. These values come from the data source, so each column should hold the same value
    ''' in every row.
    ''' </summary>
    Private TxtSyoriYMD As DataDynamics.ActiveReports.TextBox
    Private TxtCombmnNM As DataDynamics.ActiveReports.TextBox
    Private TxtCombmnCD As DataDynamics.ActiveReports.TextBox
    Private TxtComkykNM As DataDynamics.ActiveReports.TextBox
    Private TxtComkykCD As DataDynamics.ActiveReports.TextBox
    Private TxtCommemberNM As DataDynamics.ActiveReports.TextBox
    Private TxtCommemberID As DataDynamics.ActiveReports.TextBox
    ''' <summary>
    ''' TxtTotalPage uses PageCount with Count, which gives the total number of pages. TxtCurPage
    ''' uses PageCount with a running summary over All, which gives the current page. With Lbl01
    ''' between them, page 3 of 10 prints as "3 / 10".
    ''' </summary>
    Private TxtTotalPage As DataDynamics.ActiveReports.TextBox
    Private TxtCurPage As DataDynamics.ActiveReports.TextBox
    Private TxtPrintDate As DataDynamics.ActiveReports.TextBox
    ''' <summary>
    ''' The code box is bound to the same MST_CD field that GroupHeader1 breaks on, so it shows the
    ''' code of the group being started.
    ''' </summary>
    Private TxtMstCD As DataDynamics.ActiveReports.TextBox
    Private TxtMSTNM1_KNJ As DataDynamics.ActiveReports.TextBox
    Private TxtKoumoku As DataDynamics.ActiveReports.TextBox
    Private TxtNaiyou As DataDynamics.ActiveReports.TextBox
    Private TxtNe As DataDynamics.ActiveReports.TextBox
    Private TxtTaisyo As DataDynamics.ActiveReports.TextBox
    Private TxtReberu As DataDynamics.ActiveReports.TextBox
    ''' <summary>
    ''' The message box is bound to MESSAGE. GroupFooter1_Format replaces that text whenever the
    ''' cntsu field is present.
    ''' </summary>
    Private TxtMessage As DataDynamics.ActiveReports.TextBox
    Private LblSyoriYMD As DataDynamics.ActiveReports.Label
    Private LblBumon As DataDynamics.ActiveReports.Label
    Private LblComkykCD As DataDynamics.ActiveReports.Label
    Private LblCommemberID As DataDynamics.ActiveReports.Label
    Private Lbl01 As DataDynamics.ActiveReports.Label
    Private LblPage As DataDynamics.ActiveReports.Label
    Private LblPrintDate As DataDynamics.ActiveReports.Label
    Private LblMstCD As DataDynamics.ActiveReports.Label
    Private LblMSTNM1_KNJ As DataDynamics.ActiveReports.Label
    Private LblErrorJyouhou As DataDynamics.ActiveReports.Label
    Private LblKoumoku As DataDynamics.ActiveReports.Label
    Private LblNaiyou As DataDynamics.ActiveReports.Label
    Private LblReberu As DataDynamics.ActiveReports.Label
    Private LblTaisyo As DataDynamics.ActiveReports.Label
    Private LblNe As DataDynamics.ActiveReports.Label

#End Region

#Region "コンストラクタ"

    ''' <summary>
    ''' ProgramName      ：（コンストラクタ）
    '''                   
    ''' </summary>
    ''' <param name="argDataTable">（ｉ）雛型用データテーブル</param>
    ''' <remarks></remarks>
    ''' <history>
    ''' </history>
    Public Sub New(ByVal argDataTable As DataTable)
        ' The argument replaces the default empty table, and that includes a Nothing argument.
        MyBase.New()

        'パラメータ用のデータテーブル
        m_argDataTable = argDataTable

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

#End Region

#Region "デフォルト初期化処理"
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ErrorListKiji))
        Me.Detail = New DataDynamics.ActiveReports.Detail
        Me.TxtKoumoku = New DataDynamics.ActiveReports.TextBox
        Me.TxtNaiyou = New DataDynamics.ActiveReports.TextBox
        Me.TxtNe = New DataDynamics.ActiveReports.TextBox
        Me.TxtTaisyo = New DataDynamics.ActiveReports.TextBox
        Me.TxtReberu = New DataDynamics.ActiveReports.TextBox
        Me.PageHeader = New DataDynamics.ActiveReports.PageHeader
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
        Me.TxtTotalPage = New DataDynamics.ActiveReports.TextBox
        Me.Lbl01 = New DataDynamics.ActiveReports.Label
        Me.TxtCurPage = New DataDynamics.ActiveReports.TextBox
        Me.LblPage = New DataDynamics.ActiveReports.Label
        Me.TxtPrintDate = New DataDynamics.ActiveReports.TextBox
        Me.LblPrintDate = New DataDynamics.ActiveReports.Label
        Me.LblTitle = New DataDynamics.ActiveReports.Label
        Me.Line3 = New DataDynamics.ActiveReports.Line
        Me.Line2 = New DataDynamics.ActiveReports.Line
        Me.PageFooter = New DataDynamics.ActiveReports.PageFooter
        Me.GroupHeader1 = New DataDynamics.ActiveReports.GroupHeader
        Me.LblMstCD = New DataDynamics.ActiveReports.Label
        Me.TxtMstCD = New DataDynamics.ActiveReports.TextBox
        Me.LblMSTNM1_KNJ = New DataDynamics.ActiveReports.Label
        Me.TxtMSTNM1_KNJ = New DataDynamics.ActiveReports.TextBox
        Me.LblErrorJyouhou = New DataDynamics.ActiveReports.Label
        Me.LblKoumoku = New DataDynamics.ActiveReports.Label
        Me.LblNaiyou = New DataDynamics.ActiveReports.Label
        Me.LblReberu = New DataDynamics.ActiveReports.Label
        Me.LblTaisyo = New DataDynamics.ActiveReports.Label
        Me.LblNe = New DataDynamics.ActiveReports.Label
        Me.GroupFooter1 = New DataDynamics.ActiveReports.GroupFooter
        Me.TxtMessage = New DataDynamics.ActiveReports.TextBox
        CType(Me.TxtKoumoku, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TxtNaiyou, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TxtNe, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TxtTaisyo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TxtReberu, System.ComponentModel.ISupportInitialize).BeginInit()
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
        CType(Me.TxtTotalPage, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Lbl01, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TxtCurPage, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LblPage, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TxtPrintDate, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LblPrintDate, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LblTitle, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LblMstCD, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TxtMstCD, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LblMSTNM1_KNJ, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TxtMSTNM1_KNJ, System.ComponentModel.ISupportInitialize).BeginInit()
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
        Me.TxtKoumoku.Left = 0.472441!
        Me.TxtKoumoku.Name = "TxtKoumoku"
        Me.TxtKoumoku.Style = "font-family: ＭＳ Ｐゴシック; font-size: 8.25pt; vertical-align: bottom"
        Me.TxtKoumoku.Text = "ＮＮＮＮＮＮＮＮＮ０ＮＮＮＮＮ"
        Me.TxtKoumoku.Top = 0!
        Me.TxtKoumoku.Width = 1.102362!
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
        Me.TxtNaiyou.Top = 0!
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
        Me.TxtNe.Width = 0.9424205!
        '
        'TxtTaisyo
        '
        Me.TxtTaisyo.CanShrink = True
        Me.TxtTaisyo.DataField = "TAIO_NAIYO_MEI"
        Me.TxtTaisyo.Height = 0.1574803!
        Me.TxtTaisyo.Left = 5.669292!
        Me.TxtTaisyo.Name = "TxtTaisyo"
        Me.TxtTaisyo.Style = "font-family: ＭＳ Ｐゴシック; font-size: 8.25pt; vertical-align: bottom"
        Me.TxtTaisyo.Text = "ＮＮＮＮＮＮＮＮＮ０ＮＮＮＮＮ"
        Me.TxtTaisyo.Top = 0!
        Me.TxtTaisyo.Width = 3.543307!
        '
        'TxtReberu
        '
        Me.TxtReberu.CanShrink = True
        Me.TxtReberu.DataField = "SYUSEI_KBN_MEI"
        Me.TxtReberu.Height = 0.1574803!
        Me.TxtReberu.Left = 9.291339!
        Me.TxtReberu.Name = "TxtReberu"
        Me.TxtReberu.Style = "font-family: ＭＳ Ｐゴシック; font-size: 8.25pt; vertical-align: bottom"
        Me.TxtReberu.Text = "ＮＮＮＮＮ"
        Me.TxtReberu.Top = 0!
        Me.TxtReberu.Width = 1.417323!
        '
        'PageHeader
        '
        Me.PageHeader.Controls.AddRange(New DataDynamics.ActiveReports.ARControl() {Me.TxtSyoriYMD, Me.LblSyoriYMD, Me.Line1, Me.TxtCombmnNM, Me.TxtCombmnCD, Me.LblBumon, Me.TxtComkykNM, Me.TxtComkykCD, Me.LblComkykCD, Me.TxtCommemberNM, Me.TxtCommemberID, Me.LblCommemberID, Me.TxtTotalPage, Me.Lbl01, Me.TxtCurPage, Me.LblPage, Me.TxtPrintDate, Me.LblPrintDate, Me.LblTitle, Me.Line3, Me.Line2})
        Me.PageHeader.Height = 0.9166667!
        Me.PageHeader.Name = "PageHeader"
        '
        'TxtSyoriYMD
        '
        Me.TxtSyoriYMD.DataField = "SYORI_YMD"
        Me.TxtSyoriYMD.Height = 0.1574803!
        Me.TxtSyoriYMD.Left = 0.7086615!
        Me.TxtSyoriYMD.MultiLine = False
        Me.TxtSyoriYMD.Name = "TxtSyoriYMD"
        Me.TxtSyoriYMD.Style = "font-family: ＭＳ Ｐゴシック; font-size: 9pt; text-decoration: none; vertical-align:" & _
            " middle; white-space: nowrap"
        Me.TxtSyoriYMD.Text = "YYYY/MM/DD HH:MM:SS"
        Me.TxtSyoriYMD.Top = 0.07874016!
        Me.TxtSyoriYMD.Width = 1.653543!
        '
        'LblSyoriYMD
        '
        Me.LblSyoriYMD.Height = 0.1574803!
        Me.LblSyoriYMD.HyperLink = Nothing
        Me.LblSyoriYMD.Left = 0.1574803!
        Me.LblSyoriYMD.Name = "LblSyoriYMD"
        Me.LblSyoriYMD.Style = "font-family: ＭＳ Ｐゴシック; font-size: 9pt; font-weight: bold; vertical-align: m" & _
            "iddle; white-space: nowrap"
        Me.LblSyoriYMD.Text = "処理時間"
        Me.LblSyoriYMD.Top = 0.07874016!
        Me.LblSyoriYMD.Width = 0.5511812!
        '
        'Line1
        '
        Me.Line1.Height = 5.960464E-08!
        Me.Line1.Left = 0.07874016!
        Me.Line1.LineWeight = 1.0!
        Me.Line1.Name = "Line1"
        Me.Line1.Top = 0.8661417!
        Me.Line1.Width = 10.65591!
        Me.Line1.X1 = 0.07874016!
        Me.Line1.X2 = 10.73465!
        Me.Line1.Y1 = 0.8661418!
        Me.Line1.Y2 = 0.8661417!
        '
        'TxtCombmnNM
        '
        Me.TxtCombmnNM.DataField = "login_user_nm"
        Me.TxtCombmnNM.Height = 0.1574803!
        Me.TxtCombmnNM.Left = 1.889764!
        Me.TxtCombmnNM.MultiLine = False
        Me.TxtCombmnNM.Name = "TxtCombmnNM"
        Me.TxtCombmnNM.Style = "font-family: ＭＳ Ｐゴシック; font-size: 9pt; font-weight: normal; text-decoration" & _
            ": none; vertical-align: bottom; white-space: nowrap"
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
        Me.TxtCombmnCD.Style = "font-family: ＭＳ Ｐゴシック; font-size: 9pt; font-weight: normal; text-decoration" & _
            ": none; vertical-align: bottom; white-space: nowrap"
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
        Me.LblBumon.Style = "font-family: ＭＳ Ｐゴシック; font-size: 9pt; font-weight: bold; vertical-align: t" & _
            "op; white-space: nowrap"
        Me.LblBumon.Text = "ユーザー"
        Me.LblBumon.Top = 0.6299213!
        Me.LblBumon.Width = 0.6299213!
        '
        'TxtComkykNM
        '
        Me.TxtComkykNM.DataField = "login_group_nm"
        Me.TxtComkykNM.Height = 0.1574803!
        Me.TxtComkykNM.Left = 1.889764!
        Me.TxtComkykNM.MultiLine = False
        Me.TxtComkykNM.Name = "TxtComkykNM"
        Me.TxtComkykNM.Style = "font-family: ＭＳ Ｐゴシック; font-size: 9pt; font-weight: normal; text-decoration" & _
            ": none; vertical-align: bottom; white-space: nowrap"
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
        Me.TxtComkykCD.Style = "font-family: ＭＳ Ｐゴシック; font-size: 9pt; font-weight: normal; text-decoration" & _
            ": none; vertical-align: bottom; white-space: nowrap"
        Me.TxtComkykCD.Text = "1234567890123"
        Me.TxtComkykCD.Top = 0.472441!
        Me.TxtComkykCD.Width = 1.102362!
        '
        'LblComkykCD
        '
        Me.LblComkykCD.Height = 0.1574803!
        Me.LblComkykCD.HyperLink = Nothing
        Me.LblComkykCD.Left = 0.1574803!
        Me.LblComkykCD.Name = "LblComkykCD"
        Me.LblComkykCD.Style = "font-family: ＭＳ Ｐゴシック; font-size: 9pt; font-weight: bold; vertical-align: t" & _
            "op; white-space: nowrap"
        Me.LblComkykCD.Text = "グループ"
        Me.LblComkykCD.Top = 0.472441!
        Me.LblComkykCD.Width = 0.6289369!
        '
        'TxtCommemberNM
        '
        Me.TxtCommemberNM.DataField = "com_member_name"
        Me.TxtCommemberNM.Height = 0.1574803!
        Me.TxtCommemberNM.Left = 1.889764!
        Me.TxtCommemberNM.MultiLine = False
        Me.TxtCommemberNM.Name = "TxtCommemberNM"
        Me.TxtCommemberNM.Style = "font-family: ＭＳ Ｐゴシック; font-size: 9pt; font-weight: normal; text-decoration" & _
            ": none; vertical-align: bottom; white-space: nowrap"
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
        Me.TxtCommemberID.Style = "font-family: ＭＳ Ｐゴシック; font-size: 9pt; font-weight: normal; text-decoration" & _
            ": none; vertical-align: bottom; white-space: nowrap"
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
        Me.LblCommemberID.Style = "font-family: ＭＳ Ｐゴシック; font-size: 9pt; font-weight: bold; vertical-align: t" & _
            "op; white-space: nowrap"
        Me.LblCommemberID.Text = "会員"
        Me.LblCommemberID.Top = 0.3149607!
        Me.LblCommemberID.Width = 0.6299213!
        '
        'TxtTotalPage
        '
        Me.TxtTotalPage.Height = 0.1574803!
        Me.TxtTotalPage.Left = 10.45906!
        Me.TxtTotalPage.MultiLine = False
        Me.TxtTotalPage.Name = "TxtTotalPage"
        Me.TxtTotalPage.Style = "font-family: ＭＳ Ｐゴシック; font-size: 9pt; text-align: right; text-decoration: " & _
            "none; vertical-align: middle; white-space: nowrap"
        Me.TxtTotalPage.SummaryFunc = DataDynamics.ActiveReports.SummaryFunc.Count
        Me.TxtTotalPage.SummaryType = DataDynamics.ActiveReports.SummaryType.PageCount
        Me.TxtTotalPage.Text = "ZZ9"
        Me.TxtTotalPage.Top = 0.07874016!
        Me.TxtTotalPage.Width = 0.2485256!
        '
        'Lbl01
        '
        Me.Lbl01.Height = 0.1574803!
        Me.Lbl01.HyperLink = Nothing
        Me.Lbl01.Left = 10.30158!
        Me.Lbl01.Name = "Lbl01"
        Me.Lbl01.Style = "font-family: ＭＳ Ｐゴシック; font-size: 9pt; font-weight: normal; text-align: cent" & _
            "er; text-decoration: none; vertical-align: middle; white-space: nowrap"
        Me.Lbl01.Text = "/"
        Me.Lbl01.Top = 0.07874016!
        Me.Lbl01.Width = 0.1683054!
        '
        'TxtCurPage
        '
        Me.TxtCurPage.Height = 0.1574803!
        Me.TxtCurPage.Left = 10.06536!
        Me.TxtCurPage.MultiLine = False
        Me.TxtCurPage.Name = "TxtCurPage"
        Me.TxtCurPage.Style = "font-family: ＭＳ Ｐゴシック; font-size: 9pt; text-align: right; text-decoration: " & _
            "none; vertical-align: middle; white-space: nowrap"
        Me.TxtCurPage.SummaryRunning = DataDynamics.ActiveReports.SummaryRunning.All
        Me.TxtCurPage.SummaryType = DataDynamics.ActiveReports.SummaryType.PageCount
        Me.TxtCurPage.Text = "ZZ9"
        Me.TxtCurPage.Top = 0.07874016!
        Me.TxtCurPage.Width = 0.2362204!
        '
        'LblPage
        '
        Me.LblPage.Height = 0.1574803!
        Me.LblPage.HyperLink = Nothing
        Me.LblPage.Left = 9.829137!
        Me.LblPage.Name = "LblPage"
        Me.LblPage.Style = "font-family: ＭＳ Ｐゴシック; font-size: 9pt; font-weight: bold; text-align: cente" & _
            "r; vertical-align: middle; white-space: nowrap"
        Me.LblPage.Text = "頁"
        Me.LblPage.Top = 0.07874016!
        Me.LblPage.Width = 0.2362204!
        '
        'TxtPrintDate
        '
        Me.TxtPrintDate.DataField = "SYSDATE"
        Me.TxtPrintDate.Height = 0.1574803!
        Me.TxtPrintDate.Left = 8.333074!
        Me.TxtPrintDate.MultiLine = False
        Me.TxtPrintDate.Name = "TxtPrintDate"
        Me.TxtPrintDate.Style = "font-family: ＭＳ Ｐゴシック; font-size: 9pt; text-decoration: none; vertical-alig" & _
            "n: bottom; white-space: nowrap"
        Me.TxtPrintDate.Text = "YYYY/MM/DD HH:MM:SS"
        Me.TxtPrintDate.Top = 0.07874016!
        Me.TxtPrintDate.Width = 1.496063!
        '
        'LblPrintDate
        '
        Me.LblPrintDate.Height = 0.1574803!
        Me.LblPrintDate.HyperLink = Nothing
        Me.LblPrintDate.Left = 7.624412!
        Me.LblPrintDate.Name = "LblPrintDate"
        Me.LblPrintDate.Style = "font-family: ＭＳ Ｐゴシック; font-size: 9pt; font-weight: bold; vertical-align: t" & _
            "op; white-space: nowrap"
        Me.LblPrintDate.Text = "出力日付："
        Me.LblPrintDate.Top = 0.07874016!
        Me.LblPrintDate.Width = 0.7086611!
        '
        'LblTitle
        '
        Me.LblTitle.DataField = "DATA_NM"
        Me.LblTitle.Height = 0.2362205!
        Me.LblTitle.HyperLink = Nothing
        Me.LblTitle.Left = 3.228347!
        Me.LblTitle.Name = "LblTitle"
        Me.LblTitle.Style = "font-family: ＭＳ Ｐゴシック; font-size: 15.75pt; font-weight: bold; text-align: ce" & _
            "nter; vertical-align: top; white-space: nowrap"
        Me.LblTitle.Text = "【 記事　エラーリスト 】"
        Me.LblTitle.Top = 0.0!
        Me.LblTitle.Width = 4.330709!
        '
        'Line3
        '
        Me.Line3.Height = 0.0!
        Me.Line3.Left = 8.333074!
        Me.Line3.LineWeight = 1.0!
        Me.Line3.Name = "Line3"
        Me.Line3.Top = 0.2362205!
        Me.Line3.Width = 1.496063!
        Me.Line3.X1 = 8.333074!
        Me.Line3.X2 = 9.829137!
        Me.Line3.Y1 = 0.2362205!
        Me.Line3.Y2 = 0.2362205!
        '
        'Line2
        '
        Me.Line2.Height = 0.0!
        Me.Line2.Left = 10.06536!
        Me.Line2.LineWeight = 1.0!
        Me.Line2.Name = "Line2"
        Me.Line2.Top = 0.2362205!
        Me.Line2.Width = 0.6692896!
        Me.Line2.X1 = 10.06536!
        Me.Line2.X2 = 10.73465!
        Me.Line2.Y1 = 0.2362205!
        Me.Line2.Y2 = 0.2362205!
        '
        'PageFooter
        '
        Me.PageFooter.Height = 0.0!
        Me.PageFooter.Name = "PageFooter"
        '
        'GroupHeader1
        '
        Me.GroupHeader1.Controls.AddRange(New DataDynamics.ActiveReports.ARControl() {Me.LblMstCD, Me.TxtMstCD, Me.LblMSTNM1_KNJ, Me.TxtMSTNM1_KNJ, Me.LblErrorJyouhou, Me.LblKoumoku, Me.LblNaiyou, Me.LblReberu, Me.LblTaisyo, Me.LblNe})
        Me.GroupHeader1.DataField = "MST_CD"
        Me.GroupHeader1.Height = 0.558235!
        Me.GroupHeader1.KeepTogether = True
        Me.GroupHeader1.Name = "GroupHeader1"
        '
        'LblMstCD
        '
        Me.LblMstCD.Height = 0.1574803!
        Me.LblMstCD.HyperLink = Nothing
        Me.LblMstCD.Left = 0.3937008!
        Me.LblMstCD.Name = "LblMstCD"
        Me.LblMstCD.Style = "font-family: ＭＳ Ｐゴシック; font-size: 9.75pt; font-weight: bold; vertical-align:" & _
            " top; white-space: nowrap"
        Me.LblMstCD.Text = "記事コード"
        Me.LblMstCD.Top = 0.0!
        Me.LblMstCD.Width = 0.7874016!
        '
        'TxtMstCD
        '
        Me.TxtMstCD.DataField = "MST_CD"
        Me.TxtMstCD.Height = 0.1574803!
        Me.TxtMstCD.Left = 1.181102!
        Me.TxtMstCD.MultiLine = False
        Me.TxtMstCD.Name = "TxtMstCD"
        Me.TxtMstCD.Style = "font-family: ＭＳ Ｐゴシック; font-size: 9pt; text-decoration: none; vertical-align:" & _
            " bottom; white-space: nowrap"
        Me.TxtMstCD.Text = "123456789012345"
        Me.TxtMstCD.Top = 0.0!
        Me.TxtMstCD.Width = 1.496063!
        '
        'LblMSTNM1_KNJ
        '
        Me.LblMSTNM1_KNJ.Height = 0.1574803!
        Me.LblMSTNM1_KNJ.HyperLink = Nothing
        Me.LblMSTNM1_KNJ.Left = 2.677166!
        Me.LblMSTNM1_KNJ.Name = "LblMSTNM1_KNJ"
        Me.LblMSTNM1_KNJ.Style = "font-family: ＭＳ Ｐゴシック; font-size: 9.75pt; font-weight: bold; vertical-align" & _
            ": top; white-space: nowrap"
        Me.LblMSTNM1_KNJ.Text = "記事名"
        Me.LblMSTNM1_KNJ.Top = 0.0!
        Me.LblMSTNM1_KNJ.Width = 0.5511811!
        '
        'TxtMSTNM1_KNJ
        '
        Me.TxtMSTNM1_KNJ.DataField = "MSTNM1_KNJ"
        Me.TxtMSTNM1_KNJ.Height = 0.1574803!
        Me.TxtMSTNM1_KNJ.Left = 3.228347!
        Me.TxtMSTNM1_KNJ.MultiLine = False
        Me.TxtMSTNM1_KNJ.Name = "TxtMSTNM1_KNJ"
        Me.TxtMSTNM1_KNJ.Style = "font-family: ＭＳ Ｐゴシック; font-size: 9pt; text-decoration: none; vertical-align:" & _
            " bottom; white-space: nowrap"
        Me.TxtMSTNM1_KNJ.Text = "１２３４５６７８９０１２３４５６７８９０"
        Me.TxtMSTNM1_KNJ.Top = 0.0!
        Me.TxtMSTNM1_KNJ.Width = 2.598426!
        '
        'LblErrorJyouhou
        '
        Me.LblErrorJyouhou.Height = 0.1574803!
        Me.LblErrorJyouhou.HyperLink = Nothing
        Me.LblErrorJyouhou.Left = 0.3937008!
        Me.LblErrorJyouhou.MultiLine = False
        Me.LblErrorJyouhou.Name = "LblErrorJyouhou"
        Me.LblErrorJyouhou.Style = "font-family: ＭＳ Ｐゴシック; font-size: 9pt; font-weight: bold; vertical-align: t" & _
            "op"
        Me.LblErrorJyouhou.Text = "エラー情報"
        Me.LblErrorJyouhou.Top = 0.2472441!
        Me.LblErrorJyouhou.Width = 0.7214569!
        '
        'LblKoumoku
        '
        Me.LblKoumoku.Height = 0.1574804!
        Me.LblKoumoku.HyperLink = Nothing
        Me.LblKoumoku.Left = 0.472441!
        Me.LblKoumoku.MultiLine = False
        Me.LblKoumoku.Name = "LblKoumoku"
        Me.LblKoumoku.Style = "font-family: ＭＳ Ｐゴシック; font-size: 9pt; font-weight: bold; vertical-align: t" & _
            "op"
        Me.LblKoumoku.Text = "項目"
        Me.LblKoumoku.Top = 0.4047245!
        Me.LblKoumoku.Width = 0.3937008!
        '
        'LblNaiyou
        '
        Me.LblNaiyou.Height = 0.1574803!
        Me.LblNaiyou.HyperLink = Nothing
        Me.LblNaiyou.Left = 1.653543!
        Me.LblNaiyou.MultiLine = False
        Me.LblNaiyou.Name = "LblNaiyou"
        Me.LblNaiyou.Style = "font-family: ＭＳ Ｐゴシック; font-size: 9pt; font-weight: bold; vertical-align: t" & _
            "op"
        Me.LblNaiyou.Text = "内容"
        Me.LblNaiyou.Top = 0.4047245!
        Me.LblNaiyou.Width = 0.7086613!
        '
        'LblReberu
        '
        Me.LblReberu.Height = 0.1574803!
        Me.LblReberu.HyperLink = Nothing
        Me.LblReberu.Left = 9.291339!
        Me.LblReberu.MultiLine = False
        Me.LblReberu.Name = "LblReberu"
        Me.LblReberu.Style = "font-family: ＭＳ Ｐゴシック; font-size: 9pt; font-weight: bold; vertical-align: t" & _
            "op"
        Me.LblReberu.Text = "レベル"
        Me.LblReberu.Top = 0.4047245!
        Me.LblReberu.Width = 0.4133883!
        '
        'LblTaisyo
        '
        Me.LblTaisyo.Height = 0.1574803!
        Me.LblTaisyo.HyperLink = Nothing
        Me.LblTaisyo.Left = 5.669292!
        Me.LblTaisyo.MultiLine = False
        Me.LblTaisyo.Name = "LblTaisyo"
        Me.LblTaisyo.Style = "font-family: ＭＳ Ｐゴシック; font-size: 9pt; font-weight: bold; vertical-align: t" & _
            "op"
        Me.LblTaisyo.Text = "対処"
        Me.LblTaisyo.Top = 0.4047245!
        Me.LblTaisyo.Width = 0.629921!
        '
        'LblNe
        '
        Me.LblNe.Height = 0.1574803!
        Me.LblNe.HyperLink = Nothing
        Me.LblNe.Left = 4.645669!
        Me.LblNe.MultiLine = False
        Me.LblNe.Name = "LblNe"
        Me.LblNe.Style = "font-family: ＭＳ Ｐゴシック; font-size: 9pt; font-weight: bold; vertical-align: t" & _
            "op"
        Me.LblNe.Text = "値"
        Me.LblNe.Top = 0.4047245!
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
        Me.TxtMessage.Style = "font-family: ＭＳ Ｐゴシック; font-size: 9pt; vertical-align: middle"
        Me.TxtMessage.Text = Nothing
        Me.TxtMessage.Top = 0.0!
        Me.TxtMessage.Width = 2.244095!
        '
        'ErrorListKiji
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
        Me.PageSettings.PaperWidth = 8.268056!
        Me.PrintWidth = 10.8126!
        Me.Sections.Add(Me.PageHeader)
        Me.Sections.Add(Me.GroupHeader1)
        Me.Sections.Add(Me.Detail)
        Me.Sections.Add(Me.GroupFooter1)
        Me.Sections.Add(Me.PageFooter)
        Me.StyleSheet.Add(New DDCssLib.StyleSheetRule(resources.GetString("$this.StyleSheet"), "Normal"))
        Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-family: inherit; font-style: inherit; font-variant: inherit; font-weight: bold;" & _
                    " font-size: 16pt; font-size-adjust: inherit; font-stretch: inherit", "Heading1", "Normal"))
        Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-style: italic; font-variant: inherit; font-weight: bold; font-size: 14pt; fo" & _
                    "nt-size-adjust: inherit; font-stretch: inherit; font-family: ＭＳ Ｐゴシック", "Heading2", "Normal"))
        Me.StyleSheet.Add(New DDCssLib.StyleSheetRule("font-family: inherit; font-style: inherit; font-variant: inherit; font-weight: bold;" & _
                    " font-size: 13pt; font-size-adjust: inherit; font-stretch: inherit", "Heading3", "Normal"))
        CType(Me.TxtKoumoku, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TxtNaiyou, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TxtNe, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TxtTaisyo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TxtReberu, System.ComponentModel.ISupportInitialize).EndInit()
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
        CType(Me.TxtTotalPage, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Lbl01, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TxtCurPage, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LblPage, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TxtPrintDate, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LblPrintDate, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LblTitle, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LblMstCD, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TxtMstCD, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LblMSTNM1_KNJ, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TxtMSTNM1_KNJ, System.ComponentModel.ISupportInitialize).EndInit()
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

#Region "レポートスタートイベント処理"

    ''' <summary>
    ''' ProgramName      ：レポートスタートイベント処理
    '''                  
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    ''' <history>
    ''' </history>
    Private Sub ErrorList13_ReportStart(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.ReportStart
        'データソースを設定
        Me.DataSource = m_argDataTable

    End Sub

#End Region

#Region "タイトルセット"
    ''' <summary>
    ''' ProgramName      ：マスタタイトルセットイベント処理
    '''                   
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    ''' <history>
    ''' </history>
    Private Sub PageHeader_BeforePrint(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PageHeader.BeforePrint
        ' Any failure while measuring leaves the title at its designed size, and printing
        ' continues.
        Try
            'タイトル（文字数考慮）
            Dim sjisEnc As Encoding = Encoding.GetEncoding("shift-jis")
            ' The length is counted in Shift-JIS bytes, not characters. A full-width character
            ' takes two bytes and an ASCII character takes one, so 18 full-width characters reach
            ' 36 bytes, while 35 ASCII characters do not.
            Dim stringBytes As Byte() = sjisEnc.GetBytes(LblTitle.Text)
            ' At 36 bytes or more, the title drops from its designed 15.75pt to 12pt bold so that
            ' it fits the fixed 4.33-inch label width.
            If stringBytes.Length >= 36 Then
                LblTitle.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 12, System.Drawing.FontStyle.Bold)
            End If
        Catch ex As Exception
        End Try
    End Sub
#End Region

#Region "フッターフォーマットセット"
    ''' <summary>
    ''' フッターフォーマット処理
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub GroupFooter1_Format(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GroupFooter1.Format
        'エラーメッセージ制御
        If Me.Fields.Contains("cntsu") AndAlso Not (Me.Fields("cntsu") Is Nothing) Then
            ' cnt starts at zero, and TryParse also leaves it at zero when parsing fails, so a
            ' failed parse never passes the cnt > 0 test.
            Dim cnt As Integer = 0
            ' A count of error rows (syusei_kbn 3) above zero marks the record as not imported. Text that does
            ' not parse clears the message. If cntsu is absent or Nothing, the text bound from
            ' MESSAGE stays as it is.
            If Integer.TryParse(Me.Fields("cntsu").ToString, NumberStyles.Number, CultureInfo.CurrentCulture, cnt) AndAlso cnt > 0 Then
                ' For example, a cntsu value of "2" prints this fixed text in place of the bound
                ' MESSAGE.
                TxtMessage.Text = "このレコードは取り込めませんでした。"
            Else
                ' For example, a cntsu value of "0" or "abc" lands here and leaves the footer line
                ' blank.
                TxtMessage.Text = String.Empty
            End If
        End If
    End Sub
#End Region

End Class
