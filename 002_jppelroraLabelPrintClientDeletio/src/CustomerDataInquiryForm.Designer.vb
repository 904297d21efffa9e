Partial Class CustomerDataInquiryForm
    Inherits jp.pelrora.LabelPrintClient.Z01I01V01.Forms.BaseForm

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(CustomerDataInquiryForm))
        Me.pnlHead = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.CollapsePanel()
        Me.grpHead = New System.Windows.Forms.GroupBox()
        Me.btnYMD_FR = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.FunctionButton()
        Me.btnYMD_TO = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.FunctionButton()
        Me.btnSHOHIN_NM = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.FunctionButton()
        Me.LabelEx8 = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.LabelEx()
        Me.lblKOKYAKU_NM = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.LabelEx()
        Me.txtYMD_FR = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.EditDate()
        Me.txtKOKYAKU_NM = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.EditText()
        Me.txtYMD_TO = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.EditDate()
        Me.cmbLOGIN_USER_ID = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.DropDown()
        Me.cmbErrorKbn = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.DropDown()
        Me.cmbHIDUKE_KBN = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.DropDown()
        Me.btnKOKYAKU_NM = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.FunctionButton()
        Me.LabelEx7 = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.LabelEx()
        Me.lblLOGIN_USER_ID = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.LabelEx()
        Me.lblSHOHIN_NM = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.LabelEx()
        Me.lblPRINT_NO = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.LabelEx()
        Me.cmbPRINT_NO = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.DropDown()
        Me.chkSyukasakiKbn = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.CheckBoxEx()
        Me.chkTodokeKbn = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.CheckBoxEx()
        Me.btnClear = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.FunctionButton()
        Me.btnSearch = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.FunctionButton()
        Me.chkGomi = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.CheckBoxEx()
        Me.chklIraiKbn = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.CheckBoxEx()
        Me.txtOKYAKUSAMA_KANRI_NO = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.EditText()
        Me.txtSHOHIN_NM = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.EditText()
        Me.LabelEx4 = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.LabelEx()
        Me.lblOKYAKUSAMA_KANRI_NO = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.LabelEx()
        Me.txtTel = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.EditText()
        Me.lblTel = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.LabelEx()
        Me.grpDetail = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.CollapseGroupBox()
        Me.pnlDetail = New System.Windows.Forms.Panel()
        Me.txtKOKYAKU_ZIP = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.MaskedEditText()
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.lblTODOKE_GROUP_NM = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.LabelEx()
        Me.btnKOSHIN_YMD = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.FunctionButton()
        Me.lblKOSHIN_YMD = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.LabelEx()
        Me.lblTODOKE_GROUP_CD = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.LabelEx()
        Me.txtTODOKE_GROUP_CD = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.EditText()
        Me.txtKOSHIN_YMD = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.EditText()
        Me.btnTODOKE_GROUP_CD = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.FunctionButton()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.cmbSaki_com_member_id = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.DropDown()
        Me.cmbMoto_commember_id = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.DropDown()
        Me.lblSAKI_COM_MEMBER_ID = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.LabelEx()
        Me.lblMOTO_COMMEMBER_ID = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.LabelEx()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.chkYUBIN_SBT9 = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.CheckBoxEx()
        Me.chkYUBIN_SBT8 = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.CheckBoxEx()
        Me.chkYUBIN_SBT7 = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.CheckBoxEx()
        Me.lblKAKITOME_SECURITY_SBT = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.LabelEx()
        Me.lblHAITATSUSHITEI_SBT = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.LabelEx()
        Me.lblDAIBIKI_SBT = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.LabelEx()
        Me.chkHAITATSUSHITEI_SBT4 = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.CheckBoxEx()
        Me.lblYUBIN_SBT = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.LabelEx()
        Me.chkHAITATSUSHITEI_SBT2 = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.CheckBoxEx()
        Me.chkKAKITOME_SECURITY_SBT3 = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.CheckBoxEx()
        Me.chkKAKITOME_SECURITY_SBT1 = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.CheckBoxEx()
        Me.chkHAITATSUSHITEI_SBT3 = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.CheckBoxEx()
        Me.chkHAITATSUSHITEI_SBT1 = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.CheckBoxEx()
        Me.chkKAKITOME_SECURITY_SBT2 = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.CheckBoxEx()
        Me.chkKAKITOME_SECURITY_SBT0 = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.CheckBoxEx()
        Me.chkHAITATSUSHITEI_SBT0 = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.CheckBoxEx()
        Me.chkDAIBIKI_SBT1 = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.CheckBoxEx()
        Me.chkDAIBIKI_SBT0 = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.CheckBoxEx()
        Me.chkYUBIN_SBT6 = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.CheckBoxEx()
        Me.chkYUBIN_SBT3 = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.CheckBoxEx()
        Me.chkYUBIN_SBT5 = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.CheckBoxEx()
        Me.chkYUBIN_SBT2 = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.CheckBoxEx()
        Me.chkYUBIN_SBT4 = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.CheckBoxEx()
        Me.chkYUBIN_SBT1 = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.CheckBoxEx()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.lblKAKITOME_SECURITY_SBT2 = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.LabelEx()
        Me.lblHOREI_SBT = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.LabelEx()
        Me.btnHAITATSUSHITEI_YMD1 = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.FunctionButton()
        Me.LabelEx19 = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.LabelEx()
        Me.lblHAITATSUSHITEI_YMD1 = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.LabelEx()
        Me.lblMOTOCHAKU_SBT = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.LabelEx()
        Me.LabelEx1 = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.LabelEx()
        Me.txtHAITATSUSHITEI_YMD1 = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.EditDate()
        Me.chkHOREI_SBT2 = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.CheckBoxEx()
        Me.chkKAKITOME_SECURITY_SBT2_1 = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.CheckBoxEx()
        Me.chkMOTOCHAKU_SBT2 = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.CheckBoxEx()
        Me.chkHOREI_SBT1 = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.CheckBoxEx()
        Me.lblHAITATSUSHITEI_ZON_KBN1 = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.LabelEx()
        Me.cmbHAITATSUSHITEI_ZON_KBN1 = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.DropDown()
        Me.chkKAKITOME_SECURITY_SBT2_0 = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.CheckBoxEx()
        Me.chkHOREI_SBT0 = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.CheckBoxEx()
        Me.chkMOTOCHAKU_SBT1 = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.CheckBoxEx()
        Me.chkMOTOCHAKU_SBT0 = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.CheckBoxEx()
        Me.chkYUBIN_SBT0 = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.CheckBoxEx()
        Me.lblSHIWAKE_NO = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.LabelEx()
        Me.txtSHIWAKE_NO_TO = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.EditText()
        Me.txtSHIWAKE_NO_FR = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.EditText()
        Me.lblFurikana = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.LabelEx()
        Me.txtKOKYAKU_ADR = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.EditText()
        Me.txtMAIL_ADR = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.EditText()
        Me.lblInlineNo = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.LabelEx()
        Me.lblMail = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.LabelEx()
        Me.txtJYUCHU_NO = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.EditText()
        Me.lblFaxNo = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.LabelEx()
        Me.pnlGrid = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.CollapsePanel()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.frgGrid = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.FlexGridEx()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.lblRowCnt = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.LabelEx()
        Me.lblSelectedCnt = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.LabelEx()
        Me.chkAll = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.CheckBoxEx()
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.pnlHead.SuspendLayout()
        Me.grpHead.SuspendLayout()
        CType(Me.btnYMD_FR, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnYMD_TO, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnSHOHIN_NM, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LabelEx8, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblKOKYAKU_NM, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtYMD_FR, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtKOKYAKU_NM, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtYMD_TO, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnKOKYAKU_NM, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LabelEx7, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblLOGIN_USER_ID, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblSHOHIN_NM, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblPRINT_NO, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnClear, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnSearch, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtOKYAKUSAMA_KANRI_NO, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtSHOHIN_NM, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LabelEx4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblOKYAKUSAMA_KANRI_NO, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtTel, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblTel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpDetail.SuspendLayout()
        Me.pnlDetail.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        CType(Me.lblTODOKE_GROUP_NM, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnKOSHIN_YMD, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblKOSHIN_YMD, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblTODOKE_GROUP_CD, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtTODOKE_GROUP_CD, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtKOSHIN_YMD, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnTODOKE_GROUP_CD, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox3.SuspendLayout()
        CType(Me.lblSAKI_COM_MEMBER_ID, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblMOTO_COMMEMBER_ID, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox2.SuspendLayout()
        CType(Me.lblKAKITOME_SECURITY_SBT, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblHAITATSUSHITEI_SBT, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblDAIBIKI_SBT, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblYUBIN_SBT, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox1.SuspendLayout()
        CType(Me.lblKAKITOME_SECURITY_SBT2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblHOREI_SBT, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnHAITATSUSHITEI_YMD1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LabelEx19, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblHAITATSUSHITEI_YMD1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblMOTOCHAKU_SBT, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LabelEx1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtHAITATSUSHITEI_YMD1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblHAITATSUSHITEI_ZON_KBN1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblSHIWAKE_NO, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtSHIWAKE_NO_TO, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtSHIWAKE_NO_FR, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblFurikana, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtKOKYAKU_ADR, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtMAIL_ADR, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblInlineNo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblMail, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtJYUCHU_NO, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblFaxNo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlGrid.SuspendLayout()
        Me.Panel2.SuspendLayout()
        CType(Me.frgGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        CType(Me.lblRowCnt, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblSelectedCnt, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'pnlHead
        '
        Me.pnlHead.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.pnlHead.AutoScroll = True
        Me.pnlHead.Controls.Add(Me.grpHead)
        Me.pnlHead.Controls.Add(Me.grpDetail)
        Me.pnlHead.Controls.Add(Me.pnlGrid)
        Me.pnlHead.Location = New System.Drawing.Point(0, 193)
        Me.pnlHead.Name = "pnlHead"
        Me.pnlHead.Size = New System.Drawing.Size(1014, 494)
        Me.pnlHead.TabIndex = 0
        '
        'grpHead
        '
        Me.grpHead.Controls.Add(Me.btnYMD_FR)
        Me.grpHead.Controls.Add(Me.btnYMD_TO)
        Me.grpHead.Controls.Add(Me.btnSHOHIN_NM)
        Me.grpHead.Controls.Add(Me.LabelEx8)
        Me.grpHead.Controls.Add(Me.lblKOKYAKU_NM)
        Me.grpHead.Controls.Add(Me.txtYMD_FR)
        Me.grpHead.Controls.Add(Me.txtKOKYAKU_NM)
        Me.grpHead.Controls.Add(Me.txtYMD_TO)
        Me.grpHead.Controls.Add(Me.cmbLOGIN_USER_ID)
        Me.grpHead.Controls.Add(Me.cmbErrorKbn)
        Me.grpHead.Controls.Add(Me.cmbHIDUKE_KBN)
        Me.grpHead.Controls.Add(Me.btnKOKYAKU_NM)
        Me.grpHead.Controls.Add(Me.LabelEx7)
        Me.grpHead.Controls.Add(Me.lblLOGIN_USER_ID)
        Me.grpHead.Controls.Add(Me.lblSHOHIN_NM)
        Me.grpHead.Controls.Add(Me.lblPRINT_NO)
        Me.grpHead.Controls.Add(Me.cmbPRINT_NO)
        Me.grpHead.Controls.Add(Me.chkSyukasakiKbn)
        Me.grpHead.Controls.Add(Me.chkTodokeKbn)
        Me.grpHead.Controls.Add(Me.btnClear)
        Me.grpHead.Controls.Add(Me.btnSearch)
        Me.grpHead.Controls.Add(Me.chkGomi)
        Me.grpHead.Controls.Add(Me.chklIraiKbn)
        Me.grpHead.Controls.Add(Me.txtOKYAKUSAMA_KANRI_NO)
        Me.grpHead.Controls.Add(Me.txtSHOHIN_NM)
        Me.grpHead.Controls.Add(Me.LabelEx4)
        Me.grpHead.Controls.Add(Me.lblOKYAKUSAMA_KANRI_NO)
        Me.grpHead.Controls.Add(Me.txtTel)
        Me.grpHead.Controls.Add(Me.lblTel)
        Me.grpHead.Location = New System.Drawing.Point(4, 4)
        Me.grpHead.Name = "grpHead"
        Me.grpHead.Size = New System.Drawing.Size(1005, 119)
        Me.grpHead.TabIndex = 1
        Me.grpHead.TabStop = False
        Me.grpHead.Text = "検索条件"
        '
        'btnYMD_FR
        '
        Me.btnYMD_FR.Assembly = ""
        Me.btnYMD_FR.CanCustomilze = True
        Me.btnYMD_FR.Group = jp.pelrora.LabelPrintClient.Z01I01V01.Controls.GroupKey.None
        Me.btnYMD_FR.GuideText = Nothing
        Me.btnYMD_FR.Location = New System.Drawing.Point(595, 17)
        Me.btnYMD_FR.Method = ""
        Me.btnYMD_FR.Name = "btnYMD_FR"
        Me.btnYMD_FR.Parameter = ""
        Me.btnYMD_FR.Size = New System.Drawing.Size(23, 23)
        Me.btnYMD_FR.TabIndex = 114
        Me.btnYMD_FR.TabStop = False
        Me.btnYMD_FR.Text = "▼"
        Me.btnYMD_FR.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnYMD_FR.UseVisualStyleBackColor = True
        Me.btnYMD_FR.Value = Nothing
        '
        'btnYMD_TO
        '
        Me.btnYMD_TO.Assembly = ""
        Me.btnYMD_TO.CanCustomilze = True
        Me.btnYMD_TO.Group = jp.pelrora.LabelPrintClient.Z01I01V01.Controls.GroupKey.None
        Me.btnYMD_TO.GuideText = Nothing
        Me.btnYMD_TO.Location = New System.Drawing.Point(727, 17)
        Me.btnYMD_TO.Method = ""
        Me.btnYMD_TO.Name = "btnYMD_TO"
        Me.btnYMD_TO.Parameter = ""
        Me.btnYMD_TO.Size = New System.Drawing.Size(23, 23)
        Me.btnYMD_TO.TabIndex = 113
        Me.btnYMD_TO.TabStop = False
        Me.btnYMD_TO.Text = "▼"
        Me.btnYMD_TO.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnYMD_TO.UseVisualStyleBackColor = True
        Me.btnYMD_TO.Value = Nothing
        '
        'btnSHOHIN_NM
        '
        Me.btnSHOHIN_NM.Assembly = ""
        Me.btnSHOHIN_NM.CanCustomilze = True
        Me.btnSHOHIN_NM.Group = jp.pelrora.LabelPrintClient.Z01I01V01.Controls.GroupKey.None
        Me.btnSHOHIN_NM.GuideText = Nothing
        Me.btnSHOHIN_NM.Location = New System.Drawing.Point(674, 92)
        Me.btnSHOHIN_NM.Method = ""
        Me.btnSHOHIN_NM.Name = "btnSHOHIN_NM"
        Me.btnSHOHIN_NM.Parameter = ""
        Me.btnSHOHIN_NM.Size = New System.Drawing.Size(23, 23)
        Me.btnSHOHIN_NM.TabIndex = 112
        Me.btnSHOHIN_NM.TabStop = False
        Me.btnSHOHIN_NM.Text = "▼"
        Me.btnSHOHIN_NM.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSHOHIN_NM.UseVisualStyleBackColor = True
        Me.btnSHOHIN_NM.Value = Nothing
        '
        'LabelEx8
        '
        Me.LabelEx8.AutoSize = True
        Me.LabelEx8.Group = jp.pelrora.LabelPrintClient.Z01I01V01.Controls.GroupKey.None
        Me.LabelEx8.GuideText = Nothing
        Me.LabelEx8.Location = New System.Drawing.Point(623, 22)
        Me.LabelEx8.Name = "LabelEx8"
        Me.LabelEx8.Size = New System.Drawing.Size(17, 12)
        Me.LabelEx8.TabIndex = 111
        Me.LabelEx8.Text = "～"
        Me.LabelEx8.Value = "～"
        '
        'lblKOKYAKU_NM
        '
        Me.lblKOKYAKU_NM.AutoSize = True
        Me.lblKOKYAKU_NM.Group = jp.pelrora.LabelPrintClient.Z01I01V01.Controls.GroupKey.None
        Me.lblKOKYAKU_NM.GuideText = Nothing
        Me.lblKOKYAKU_NM.Location = New System.Drawing.Point(15, 97)
        Me.lblKOKYAKU_NM.Name = "lblKOKYAKU_NM"
        Me.lblKOKYAKU_NM.Size = New System.Drawing.Size(41, 12)
        Me.lblKOKYAKU_NM.TabIndex = 103
        Me.lblKOKYAKU_NM.Text = "顧客名"
        Me.lblKOKYAKU_NM.Value = "顧客名"
        '
        'txtYMD_FR
        '
        Me.txtYMD_FR.BackColor = System.Drawing.Color.White
        Me.txtYMD_FR.BgColor = System.Drawing.Color.White
        Me.txtYMD_FR.CanCustomilze = True
        Me.txtYMD_FR.DateFormat = jp.pelrora.LabelPrintClient.Z01I01V01.Controls.NH_DateTimeFormat.YYYYMMDD
        Me.txtYMD_FR.FocusColor = System.Drawing.Color.LightBlue
        Me.txtYMD_FR.Format = Nothing
        Me.txtYMD_FR.Group = jp.pelrora.LabelPrintClient.Z01I01V01.Controls.GroupKey.LIST
        Me.txtYMD_FR.GuideText = Nothing
        Me.txtYMD_FR.HighLightText = True
        Me.txtYMD_FR.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtYMD_FR.IsRequired = False
        Me.txtYMD_FR.LinkLabelControl = Nothing
        Me.txtYMD_FR.Location = New System.Drawing.Point(512, 19)
        Me.txtYMD_FR.MaxLength = 8
        Me.txtYMD_FR.Name = "txtYMD_FR"
        Me.txtYMD_FR.Size = New System.Drawing.Size(78, 19)
        Me.txtYMD_FR.TabIndex = 2
        Me.txtYMD_FR.Value = ""
        '
        'txtKOKYAKU_NM
        '
        Me.txtKOKYAKU_NM.AllowSpace = False
        Me.txtKOKYAKU_NM.BackColor = System.Drawing.Color.White
        Me.txtKOKYAKU_NM.BgColor = System.Drawing.Color.White
        Me.txtKOKYAKU_NM.CanCustomilze = True
        Me.txtKOKYAKU_NM.FocusColor = System.Drawing.Color.LightBlue
        Me.txtKOKYAKU_NM.Format = Nothing
        Me.txtKOKYAKU_NM.Group = jp.pelrora.LabelPrintClient.Z01I01V01.Controls.GroupKey.LIST
        Me.txtKOKYAKU_NM.GuideText = Nothing
        Me.txtKOKYAKU_NM.HighLightText = True
        Me.txtKOKYAKU_NM.IsRequired = False
        Me.txtKOKYAKU_NM.LinkLabelControl = Nothing
        Me.txtKOKYAKU_NM.Location = New System.Drawing.Point(87, 93)
        Me.txtKOKYAKU_NM.Name = "txtKOKYAKU_NM"
        Me.txtKOKYAKU_NM.Size = New System.Drawing.Size(194, 19)
        Me.txtKOKYAKU_NM.TabIndex = 11
        Me.txtKOKYAKU_NM.Value = ""
        '
        'txtYMD_TO
        '
        Me.txtYMD_TO.BackColor = System.Drawing.Color.White
        Me.txtYMD_TO.BgColor = System.Drawing.Color.White
        Me.txtYMD_TO.CanCustomilze = True
        Me.txtYMD_TO.DateFormat = jp.pelrora.LabelPrintClient.Z01I01V01.Controls.NH_DateTimeFormat.YYYYMMDD
        Me.txtYMD_TO.FocusColor = System.Drawing.Color.LightBlue
        Me.txtYMD_TO.Format = Nothing
        Me.txtYMD_TO.Group = jp.pelrora.LabelPrintClient.Z01I01V01.Controls.GroupKey.LIST
        Me.txtYMD_TO.GuideText = Nothing
        Me.txtYMD_TO.HighLightText = True
        Me.txtYMD_TO.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtYMD_TO.IsRequired = False
        Me.txtYMD_TO.LinkLabelControl = Nothing
        Me.txtYMD_TO.Location = New System.Drawing.Point(644, 19)
        Me.txtYMD_TO.MaxLength = 8
        Me.txtYMD_TO.Name = "txtYMD_TO"
        Me.txtYMD_TO.Size = New System.Drawing.Size(78, 19)
        Me.txtYMD_TO.TabIndex = 3
        Me.txtYMD_TO.Value = ""
        '
        'cmbLOGIN_USER_ID
        '
        Me.cmbLOGIN_USER_ID.BackColor = System.Drawing.Color.White
        Me.cmbLOGIN_USER_ID.BgColor = System.Drawing.Color.White
        Me.cmbLOGIN_USER_ID.CanCustomilze = True
        Me.cmbLOGIN_USER_ID.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbLOGIN_USER_ID.DropDownWidth = 260
        Me.cmbLOGIN_USER_ID.Enabled = False
        Me.cmbLOGIN_USER_ID.FocusColor = System.Drawing.Color.LightBlue
        Me.cmbLOGIN_USER_ID.FormattingEnabled = True
        Me.cmbLOGIN_USER_ID.Group = jp.pelrora.LabelPrintClient.Z01I01V01.Controls.GroupKey.LIST
        Me.cmbLOGIN_USER_ID.GuideText = ""
        Me.cmbLOGIN_USER_ID.IsRequired = False
        Me.cmbLOGIN_USER_ID.KBN_NAME = ""
        Me.cmbLOGIN_USER_ID.Location = New System.Drawing.Point(839, 19)
        Me.cmbLOGIN_USER_ID.Name = "cmbLOGIN_USER_ID"
        Me.cmbLOGIN_USER_ID.Size = New System.Drawing.Size(157, 20)
        Me.cmbLOGIN_USER_ID.TabIndex = 4
        Me.cmbLOGIN_USER_ID.Value = ""
        '
        'cmbErrorKbn
        '
        Me.cmbErrorKbn.BackColor = System.Drawing.Color.White
        Me.cmbErrorKbn.BgColor = System.Drawing.Color.White
        Me.cmbErrorKbn.CanCustomilze = True
        Me.cmbErrorKbn.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbErrorKbn.FocusColor = System.Drawing.Color.LightBlue
        Me.cmbErrorKbn.FormattingEnabled = True
        Me.cmbErrorKbn.Group = jp.pelrora.LabelPrintClient.Z01I01V01.Controls.GroupKey.LIST
        Me.cmbErrorKbn.GuideText = ""
        Me.cmbErrorKbn.IsRequired = False
        Me.cmbErrorKbn.KBN_NAME = ""
        Me.cmbErrorKbn.Location = New System.Drawing.Point(839, 45)
        Me.cmbErrorKbn.Name = "cmbErrorKbn"
        Me.cmbErrorKbn.Size = New System.Drawing.Size(111, 20)
        Me.cmbErrorKbn.TabIndex = 8
        Me.cmbErrorKbn.Value = ""
        '
        'cmbHIDUKE_KBN
        '
        Me.cmbHIDUKE_KBN.BackColor = System.Drawing.Color.White
        Me.cmbHIDUKE_KBN.BgColor = System.Drawing.Color.White
        Me.cmbHIDUKE_KBN.CanCustomilze = True
        Me.cmbHIDUKE_KBN.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbHIDUKE_KBN.FocusColor = System.Drawing.Color.LightBlue
        Me.cmbHIDUKE_KBN.FormattingEnabled = True
        Me.cmbHIDUKE_KBN.Group = jp.pelrora.LabelPrintClient.Z01I01V01.Controls.GroupKey.LIST
        Me.cmbHIDUKE_KBN.GuideText = ""
        Me.cmbHIDUKE_KBN.IsRequired = False
        Me.cmbHIDUKE_KBN.KBN_NAME = ""
        Me.cmbHIDUKE_KBN.Location = New System.Drawing.Point(384, 18)
        Me.cmbHIDUKE_KBN.Name = "cmbHIDUKE_KBN"
        Me.cmbHIDUKE_KBN.Size = New System.Drawing.Size(111, 20)
        Me.cmbHIDUKE_KBN.TabIndex = 1
        Me.cmbHIDUKE_KBN.Value = ""
        '
        'btnKOKYAKU_NM
        '
        Me.btnKOKYAKU_NM.Assembly = ""
        Me.btnKOKYAKU_NM.CanCustomilze = True
        Me.btnKOKYAKU_NM.Group = jp.pelrora.LabelPrintClient.Z01I01V01.Controls.GroupKey.None
        Me.btnKOKYAKU_NM.GuideText = Nothing
        Me.btnKOKYAKU_NM.Location = New System.Drawing.Point(285, 91)
        Me.btnKOKYAKU_NM.Method = ""
        Me.btnKOKYAKU_NM.Name = "btnKOKYAKU_NM"
        Me.btnKOKYAKU_NM.Parameter = ""
        Me.btnKOKYAKU_NM.Size = New System.Drawing.Size(23, 23)
        Me.btnKOKYAKU_NM.TabIndex = 112
        Me.btnKOKYAKU_NM.TabStop = False
        Me.btnKOKYAKU_NM.Text = "▼"
        Me.btnKOKYAKU_NM.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnKOKYAKU_NM.UseVisualStyleBackColor = True
        Me.btnKOKYAKU_NM.Value = Nothing
        '
        'LabelEx7
        '
        Me.LabelEx7.AutoSize = True
        Me.LabelEx7.Group = jp.pelrora.LabelPrintClient.Z01I01V01.Controls.GroupKey.None
        Me.LabelEx7.GuideText = Nothing
        Me.LabelEx7.Location = New System.Drawing.Point(15, 48)
        Me.LabelEx7.Name = "LabelEx7"
        Me.LabelEx7.Size = New System.Drawing.Size(53, 12)
        Me.LabelEx7.TabIndex = 108
        Me.LabelEx7.Text = "顧客種別"
        Me.LabelEx7.Value = "顧客種別"
        '
        'lblLOGIN_USER_ID
        '
        Me.lblLOGIN_USER_ID.AutoSize = True
        Me.lblLOGIN_USER_ID.Group = jp.pelrora.LabelPrintClient.Z01I01V01.Controls.GroupKey.None
        Me.lblLOGIN_USER_ID.GuideText = Nothing
        Me.lblLOGIN_USER_ID.Location = New System.Drawing.Point(779, 24)
        Me.lblLOGIN_USER_ID.Name = "lblLOGIN_USER_ID"
        Me.lblLOGIN_USER_ID.Size = New System.Drawing.Size(45, 12)
        Me.lblLOGIN_USER_ID.TabIndex = 107
        Me.lblLOGIN_USER_ID.Text = "ユーザー"
        Me.lblLOGIN_USER_ID.Value = "ユーザー"
        '
        'lblSHOHIN_NM
        '
        Me.lblSHOHIN_NM.AutoSize = True
        Me.lblSHOHIN_NM.Group = jp.pelrora.LabelPrintClient.Z01I01V01.Controls.GroupKey.None
        Me.lblSHOHIN_NM.GuideText = Nothing
        Me.lblSHOHIN_NM.Location = New System.Drawing.Point(345, 98)
        Me.lblSHOHIN_NM.Name = "lblSHOHIN_NM"
        Me.lblSHOHIN_NM.Size = New System.Drawing.Size(41, 12)
        Me.lblSHOHIN_NM.TabIndex = 105
        Me.lblSHOHIN_NM.Text = "商品名"
        Me.lblSHOHIN_NM.Value = "商品名"
        '
        'lblPRINT_NO
        '
        Me.lblPRINT_NO.AutoSize = True
        Me.lblPRINT_NO.Group = jp.pelrora.LabelPrintClient.Z01I01V01.Controls.GroupKey.None
        Me.lblPRINT_NO.GuideText = Nothing
        Me.lblPRINT_NO.Location = New System.Drawing.Point(15, 22)
        Me.lblPRINT_NO.Name = "lblPRINT_NO"
        Me.lblPRINT_NO.Size = New System.Drawing.Size(61, 12)
        Me.lblPRINT_NO.TabIndex = 25
        Me.lblPRINT_NO.Text = "送り状種別"
        Me.lblPRINT_NO.Value = "送り状種別"
        '
        'cmbPRINT_NO
        '
        Me.cmbPRINT_NO.BackColor = System.Drawing.Color.White
        Me.cmbPRINT_NO.BgColor = System.Drawing.Color.White
        Me.cmbPRINT_NO.CanCustomilze = True
        Me.cmbPRINT_NO.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbPRINT_NO.DropDownWidth = 305
        Me.cmbPRINT_NO.FocusColor = System.Drawing.Color.LightBlue
        Me.cmbPRINT_NO.FormattingEnabled = True
        Me.cmbPRINT_NO.Group = jp.pelrora.LabelPrintClient.Z01I01V01.Controls.GroupKey.LIST
        Me.cmbPRINT_NO.GuideText = Nothing
        Me.cmbPRINT_NO.IsRequired = False
        Me.cmbPRINT_NO.KBN_NAME = ""
        Me.cmbPRINT_NO.Location = New System.Drawing.Point(87, 18)
        Me.cmbPRINT_NO.Name = "cmbPRINT_NO"
        Me.cmbPRINT_NO.Size = New System.Drawing.Size(272, 20)
        Me.cmbPRINT_NO.TabIndex = 0
        Me.cmbPRINT_NO.Value = ""
        '
        'chkSyukasakiKbn
        '
        Me.chkSyukasakiKbn.AutoSize = True
        Me.chkSyukasakiKbn.CanCustomilze = True
        Me.chkSyukasakiKbn.Group = jp.pelrora.LabelPrintClient.Z01I01V01.Controls.GroupKey.LIST
        Me.chkSyukasakiKbn.GuideText = Nothing
        Me.chkSyukasakiKbn.Location = New System.Drawing.Point(232, 45)
        Me.chkSyukasakiKbn.Name = "chkSyukasakiKbn"
        Me.chkSyukasakiKbn.Size = New System.Drawing.Size(60, 16)
        Me.chkSyukasakiKbn.TabIndex = 7
        Me.chkSyukasakiKbn.Text = "集荷先"
        Me.chkSyukasakiKbn.UseVisualStyleBackColor = True
        Me.chkSyukasakiKbn.Value = False
        '
        'chkTodokeKbn
        '
        Me.chkTodokeKbn.AutoSize = True
        Me.chkTodokeKbn.CanCustomilze = True
        Me.chkTodokeKbn.Group = jp.pelrora.LabelPrintClient.Z01I01V01.Controls.GroupKey.LIST
        Me.chkTodokeKbn.GuideText = Nothing
        Me.chkTodokeKbn.Location = New System.Drawing.Point(87, 45)
        Me.chkTodokeKbn.Name = "chkTodokeKbn"
        Me.chkTodokeKbn.Size = New System.Drawing.Size(68, 16)
        Me.chkTodokeKbn.TabIndex = 5
        Me.chkTodokeKbn.Text = "お届け先"
        Me.chkTodokeKbn.UseVisualStyleBackColor = True
        Me.chkTodokeKbn.Value = False
        '
        'btnClear
        '
        Me.btnClear.Assembly = ""
        Me.btnClear.CanCustomilze = True
        Me.btnClear.Group = jp.pelrora.LabelPrintClient.Z01I01V01.Controls.GroupKey.None
        Me.btnClear.GuideText = Nothing
        Me.btnClear.Location = New System.Drawing.Point(839, 73)
        Me.btnClear.Method = ""
        Me.btnClear.Name = "btnClear"
        Me.btnClear.Parameter = ""
        Me.btnClear.Size = New System.Drawing.Size(75, 45)
        Me.btnClear.TabIndex = 101
        Me.btnClear.TabStop = False
        Me.btnClear.Text = "クリア"
        Me.btnClear.UseVisualStyleBackColor = True
        Me.btnClear.Value = Nothing
        '
        'btnSearch
        '
        Me.btnSearch.Assembly = ""
        Me.btnSearch.CanCustomilze = True
        Me.btnSearch.Group = jp.pelrora.LabelPrintClient.Z01I01V01.Controls.GroupKey.None
        Me.btnSearch.GuideText = Nothing
        Me.btnSearch.Location = New System.Drawing.Point(921, 73)
        Me.btnSearch.Method = ""
        Me.btnSearch.Name = "btnSearch"
        Me.btnSearch.Parameter = ""
        Me.btnSearch.Size = New System.Drawing.Size(75, 45)
        Me.btnSearch.TabIndex = 100
        Me.btnSearch.TabStop = False
        Me.btnSearch.Text = "検索"
        Me.btnSearch.UseVisualStyleBackColor = True
        Me.btnSearch.Value = Nothing
        '
        'chkGomi
        '
        Me.chkGomi.AutoSize = True
        Me.chkGomi.CanCustomilze = True
        Me.chkGomi.Group = jp.pelrora.LabelPrintClient.Z01I01V01.Controls.GroupKey.LIST
        Me.chkGomi.GuideText = Nothing
        Me.chkGomi.Location = New System.Drawing.Point(739, 98)
        Me.chkGomi.Name = "chkGomi"
        Me.chkGomi.Size = New System.Drawing.Size(76, 16)
        Me.chkGomi.TabIndex = 13
        Me.chkGomi.Text = "ゴミ箱表示"
        Me.chkGomi.UseVisualStyleBackColor = True
        Me.chkGomi.Value = False
        '
        'chklIraiKbn
        '
        Me.chklIraiKbn.AutoSize = True
        Me.chklIraiKbn.CanCustomilze = True
        Me.chklIraiKbn.Group = jp.pelrora.LabelPrintClient.Z01I01V01.Controls.GroupKey.LIST
        Me.chklIraiKbn.GuideText = Nothing
        Me.chklIraiKbn.Location = New System.Drawing.Point(157, 45)
        Me.chklIraiKbn.Name = "chklIraiKbn"
        Me.chklIraiKbn.Size = New System.Drawing.Size(69, 16)
        Me.chklIraiKbn.TabIndex = 6
        Me.chklIraiKbn.Text = "ご依頼主"
        Me.chklIraiKbn.UseVisualStyleBackColor = True
        Me.chklIraiKbn.Value = False
        '
        'txtOKYAKUSAMA_KANRI_NO
        '
        Me.txtOKYAKUSAMA_KANRI_NO.AllowSpace = False
        Me.txtOKYAKUSAMA_KANRI_NO.BackColor = System.Drawing.Color.White
        Me.txtOKYAKUSAMA_KANRI_NO.BgColor = System.Drawing.Color.White
        Me.txtOKYAKUSAMA_KANRI_NO.CanCustomilze = True
        Me.txtOKYAKUSAMA_KANRI_NO.FocusColor = System.Drawing.Color.LightBlue
        Me.txtOKYAKUSAMA_KANRI_NO.Format = Nothing
        Me.txtOKYAKUSAMA_KANRI_NO.Group = jp.pelrora.LabelPrintClient.Z01I01V01.Controls.GroupKey.LIST
        Me.txtOKYAKUSAMA_KANRI_NO.GuideText = Nothing
        Me.txtOKYAKUSAMA_KANRI_NO.HighLightText = True
        Me.txtOKYAKUSAMA_KANRI_NO.IsRequired = False
        Me.txtOKYAKUSAMA_KANRI_NO.LinkLabelControl = Nothing
        Me.txtOKYAKUSAMA_KANRI_NO.Location = New System.Drawing.Point(461, 67)
        Me.txtOKYAKUSAMA_KANRI_NO.Name = "txtOKYAKUSAMA_KANRI_NO"
        Me.txtOKYAKUSAMA_KANRI_NO.Size = New System.Drawing.Size(134, 19)
        Me.txtOKYAKUSAMA_KANRI_NO.TabIndex = 10
        Me.txtOKYAKUSAMA_KANRI_NO.Value = ""
        '
        'txtSHOHIN_NM
        '
        Me.txtSHOHIN_NM.AllowSpace = False
        Me.txtSHOHIN_NM.BackColor = System.Drawing.Color.White
        Me.txtSHOHIN_NM.BgColor = System.Drawing.Color.White
        Me.txtSHOHIN_NM.CanCustomilze = True
        Me.txtSHOHIN_NM.FocusColor = System.Drawing.Color.LightBlue
        Me.txtSHOHIN_NM.Format = Nothing
        Me.txtSHOHIN_NM.Group = jp.pelrora.LabelPrintClient.Z01I01V01.Controls.GroupKey.LIST
        Me.txtSHOHIN_NM.GuideText = Nothing
        Me.txtSHOHIN_NM.HighLightText = True
        Me.txtSHOHIN_NM.IsRequired = False
        Me.txtSHOHIN_NM.LinkLabelControl = Nothing
        Me.txtSHOHIN_NM.Location = New System.Drawing.Point(461, 94)
        Me.txtSHOHIN_NM.Name = "txtSHOHIN_NM"
        Me.txtSHOHIN_NM.Size = New System.Drawing.Size(210, 19)
        Me.txtSHOHIN_NM.TabIndex = 12
        Me.txtSHOHIN_NM.Value = ""
        '
        'LabelEx4
        '
        Me.LabelEx4.AutoSize = True
        Me.LabelEx4.Group = jp.pelrora.LabelPrintClient.Z01I01V01.Controls.GroupKey.None
        Me.LabelEx4.GuideText = Nothing
        Me.LabelEx4.Location = New System.Drawing.Point(779, 50)
        Me.LabelEx4.Name = "LabelEx4"
        Me.LabelEx4.Size = New System.Drawing.Size(57, 12)
        Me.LabelEx4.TabIndex = 17
        Me.LabelEx4.Text = "データ区分"
        Me.LabelEx4.Value = "データ区分"
        '
        'lblOKYAKUSAMA_KANRI_NO
        '
        Me.lblOKYAKUSAMA_KANRI_NO.AutoSize = True
        Me.lblOKYAKUSAMA_KANRI_NO.Group = jp.pelrora.LabelPrintClient.Z01I01V01.Controls.GroupKey.None
        Me.lblOKYAKUSAMA_KANRI_NO.GuideText = Nothing
        Me.lblOKYAKUSAMA_KANRI_NO.Location = New System.Drawing.Point(345, 70)
        Me.lblOKYAKUSAMA_KANRI_NO.Name = "lblOKYAKUSAMA_KANRI_NO"
        Me.lblOKYAKUSAMA_KANRI_NO.Size = New System.Drawing.Size(99, 12)
        Me.lblOKYAKUSAMA_KANRI_NO.TabIndex = 17
        Me.lblOKYAKUSAMA_KANRI_NO.Text = "お客様側管理番号"
        Me.lblOKYAKUSAMA_KANRI_NO.Value = "お客様側管理番号"
        '
        'txtTel
        '
        Me.txtTel.AllowSpace = False
        Me.txtTel.BackColor = System.Drawing.Color.White
        Me.txtTel.BgColor = System.Drawing.Color.White
        Me.txtTel.CanCustomilze = True
        Me.txtTel.FocusColor = System.Drawing.Color.LightBlue
        Me.txtTel.Format = Nothing
        Me.txtTel.Group = jp.pelrora.LabelPrintClient.Z01I01V01.Controls.GroupKey.LIST
        Me.txtTel.GuideText = Nothing
        Me.txtTel.HighLightText = True
        Me.txtTel.IsRequired = False
        Me.txtTel.LinkLabelControl = Nothing
        Me.txtTel.Location = New System.Drawing.Point(87, 67)
        Me.txtTel.Name = "txtTel"
        Me.txtTel.Size = New System.Drawing.Size(100, 19)
        Me.txtTel.TabIndex = 9
        Me.txtTel.Value = ""
        '
        'lblTel
        '
        Me.lblTel.AutoSize = True
        Me.lblTel.Group = jp.pelrora.LabelPrintClient.Z01I01V01.Controls.GroupKey.None
        Me.lblTel.GuideText = Nothing
        Me.lblTel.Location = New System.Drawing.Point(15, 70)
        Me.lblTel.Name = "lblTel"
        Me.lblTel.Size = New System.Drawing.Size(25, 12)
        Me.lblTel.TabIndex = 14
        Me.lblTel.Text = "TEL"
        Me.lblTel.Value = "TEL"
        '
        'grpDetail
        '
        Me.grpDetail.Caption = "詳細条件"
        Me.grpDetail.Controls.Add(Me.pnlDetail)
        Me.grpDetail.Location = New System.Drawing.Point(3, 125)
        Me.grpDetail.Name = "grpDetail"
        Me.grpDetail.Parallel_ID = 0
        Me.grpDetail.Size = New System.Drawing.Size(1005, 149)
        Me.grpDetail.TabIndex = 2
        '
        'pnlDetail
        '
        Me.pnlDetail.AutoScroll = True
        Me.pnlDetail.Controls.Add(Me.txtKOKYAKU_ZIP)
        Me.pnlDetail.Controls.Add(Me.GroupBox4)
        Me.pnlDetail.Controls.Add(Me.GroupBox3)
        Me.pnlDetail.Controls.Add(Me.GroupBox2)
        Me.pnlDetail.Controls.Add(Me.GroupBox1)
        Me.pnlDetail.Controls.Add(Me.lblFurikana)
        Me.pnlDetail.Controls.Add(Me.txtKOKYAKU_ADR)
        Me.pnlDetail.Controls.Add(Me.txtMAIL_ADR)
        Me.pnlDetail.Controls.Add(Me.lblInlineNo)
        Me.pnlDetail.Controls.Add(Me.lblMail)
        Me.pnlDetail.Controls.Add(Me.txtJYUCHU_NO)
        Me.pnlDetail.Controls.Add(Me.lblFaxNo)
        Me.pnlDetail.Location = New System.Drawing.Point(7, 20)
        Me.pnlDetail.Name = "pnlDetail"
        Me.pnlDetail.Size = New System.Drawing.Size(990, 117)
        Me.pnlDetail.TabIndex = 2
        '
        'txtKOKYAKU_ZIP
        '
        Me.txtKOKYAKU_ZIP.BackColor = System.Drawing.Color.White
        Me.txtKOKYAKU_ZIP.BgColor = System.Drawing.Color.White
        Me.txtKOKYAKU_ZIP.CanCustomilze = True
        Me.txtKOKYAKU_ZIP.FocusColor = System.Drawing.Color.LightBlue
        Me.txtKOKYAKU_ZIP.Group = jp.pelrora.LabelPrintClient.Z01I01V01.Controls.GroupKey.None
        Me.txtKOKYAKU_ZIP.GuideText = Nothing
        Me.txtKOKYAKU_ZIP.HighLightText = True
        Me.txtKOKYAKU_ZIP.IsRequired = False
        Me.txtKOKYAKU_ZIP.Location = New System.Drawing.Point(81, 26)
        Me.txtKOKYAKU_ZIP.Mask = "000-0000"
        Me.txtKOKYAKU_ZIP.Name = "txtKOKYAKU_ZIP"
        Me.txtKOKYAKU_ZIP.Size = New System.Drawing.Size(70, 19)
        Me.txtKOKYAKU_ZIP.TabIndex = 14
        Me.txtKOKYAKU_ZIP.TextMaskFormat = System.Windows.Forms.MaskFormat.IncludePromptAndLiterals
        Me.txtKOKYAKU_ZIP.Value = "___-____"
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.lblTODOKE_GROUP_NM)
        Me.GroupBox4.Controls.Add(Me.btnKOSHIN_YMD)
        Me.GroupBox4.Controls.Add(Me.lblKOSHIN_YMD)
        Me.GroupBox4.Controls.Add(Me.lblTODOKE_GROUP_CD)
        Me.GroupBox4.Controls.Add(Me.txtTODOKE_GROUP_CD)
        Me.GroupBox4.Controls.Add(Me.txtKOSHIN_YMD)
        Me.GroupBox4.Controls.Add(Me.btnTODOKE_GROUP_CD)
        Me.GroupBox4.Location = New System.Drawing.Point(1, 262)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(972, 47)
        Me.GroupBox4.TabIndex = 118
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "届け先グループ"
        '
        'lblTODOKE_GROUP_NM
        '
        Me.lblTODOKE_GROUP_NM.AutoSize = True
        Me.lblTODOKE_GROUP_NM.Group = jp.pelrora.LabelPrintClient.Z01I01V01.Controls.GroupKey.None
        Me.lblTODOKE_GROUP_NM.GuideText = Nothing
        Me.lblTODOKE_GROUP_NM.Location = New System.Drawing.Point(360, 22)
        Me.lblTODOKE_GROUP_NM.Name = "lblTODOKE_GROUP_NM"
        Me.lblTODOKE_GROUP_NM.Size = New System.Drawing.Size(0, 12)
        Me.lblTODOKE_GROUP_NM.TabIndex = 103
        Me.lblTODOKE_GROUP_NM.Value = ""
        '
        'btnKOSHIN_YMD
        '
        Me.btnKOSHIN_YMD.Assembly = ""
        Me.btnKOSHIN_YMD.CanCustomilze = True
        Me.btnKOSHIN_YMD.Group = jp.pelrora.LabelPrintClient.Z01I01V01.Controls.GroupKey.None
        Me.btnKOSHIN_YMD.GuideText = Nothing
        Me.btnKOSHIN_YMD.Location = New System.Drawing.Point(862, 16)
        Me.btnKOSHIN_YMD.Method = ""
        Me.btnKOSHIN_YMD.Name = "btnKOSHIN_YMD"
        Me.btnKOSHIN_YMD.Parameter = ""
        Me.btnKOSHIN_YMD.Size = New System.Drawing.Size(23, 23)
        Me.btnKOSHIN_YMD.TabIndex = 54
        Me.btnKOSHIN_YMD.TabStop = False
        Me.btnKOSHIN_YMD.Text = "▼"
        Me.btnKOSHIN_YMD.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnKOSHIN_YMD.UseVisualStyleBackColor = True
        Me.btnKOSHIN_YMD.Value = Nothing
        Me.btnKOSHIN_YMD.Visible = False
        '
        'lblKOSHIN_YMD
        '
        Me.lblKOSHIN_YMD.AutoSize = True
        Me.lblKOSHIN_YMD.Group = jp.pelrora.LabelPrintClient.Z01I01V01.Controls.GroupKey.None
        Me.lblKOSHIN_YMD.GuideText = Nothing
        Me.lblKOSHIN_YMD.Location = New System.Drawing.Point(675, 23)
        Me.lblKOSHIN_YMD.Name = "lblKOSHIN_YMD"
        Me.lblKOSHIN_YMD.Size = New System.Drawing.Size(53, 12)
        Me.lblKOSHIN_YMD.TabIndex = 103
        Me.lblKOSHIN_YMD.Text = "処理日時"
        Me.lblKOSHIN_YMD.Value = "処理日時"
        Me.lblKOSHIN_YMD.Visible = False
        '
        'lblTODOKE_GROUP_CD
        '
        Me.lblTODOKE_GROUP_CD.AutoSize = True
        Me.lblTODOKE_GROUP_CD.Group = jp.pelrora.LabelPrintClient.Z01I01V01.Controls.GroupKey.None
        Me.lblTODOKE_GROUP_CD.GuideText = Nothing
        Me.lblTODOKE_GROUP_CD.Location = New System.Drawing.Point(10, 21)
        Me.lblTODOKE_GROUP_CD.Name = "lblTODOKE_GROUP_CD"
        Me.lblTODOKE_GROUP_CD.Size = New System.Drawing.Size(114, 12)
        Me.lblTODOKE_GROUP_CD.TabIndex = 103
        Me.lblTODOKE_GROUP_CD.Text = "お届け先グループコード"
        Me.lblTODOKE_GROUP_CD.Value = "お届け先グループコード"
        '
        'txtTODOKE_GROUP_CD
        '
        Me.txtTODOKE_GROUP_CD.AllowSpace = False
        Me.txtTODOKE_GROUP_CD.BackColor = System.Drawing.Color.White
        Me.txtTODOKE_GROUP_CD.BgColor = System.Drawing.Color.White
        Me.txtTODOKE_GROUP_CD.CanCustomilze = True
        Me.txtTODOKE_GROUP_CD.FocusColor = System.Drawing.Color.LightBlue
        Me.txtTODOKE_GROUP_CD.Format = Nothing
        Me.txtTODOKE_GROUP_CD.Group = jp.pelrora.LabelPrintClient.Z01I01V01.Controls.GroupKey.LIST
        Me.txtTODOKE_GROUP_CD.GuideText = Nothing
        Me.txtTODOKE_GROUP_CD.HighLightText = True
        Me.txtTODOKE_GROUP_CD.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txtTODOKE_GROUP_CD.IsRequired = False
        Me.txtTODOKE_GROUP_CD.LinkLabelControl = Nothing
        Me.txtTODOKE_GROUP_CD.Location = New System.Drawing.Point(131, 18)
        Me.txtTODOKE_GROUP_CD.Name = "txtTODOKE_GROUP_CD"
        Me.txtTODOKE_GROUP_CD.Size = New System.Drawing.Size(194, 19)
        Me.txtTODOKE_GROUP_CD.TabIndex = 51
        Me.txtTODOKE_GROUP_CD.Value = ""
        '
        'txtKOSHIN_YMD
        '
        Me.txtKOSHIN_YMD.AllowSpace = False
        Me.txtKOSHIN_YMD.BackColor = System.Drawing.Color.White
        Me.txtKOSHIN_YMD.BgColor = System.Drawing.Color.White
        Me.txtKOSHIN_YMD.CanCustomilze = True
        Me.txtKOSHIN_YMD.FocusColor = System.Drawing.Color.LightBlue
        Me.txtKOSHIN_YMD.Format = Nothing
        Me.txtKOSHIN_YMD.Group = jp.pelrora.LabelPrintClient.Z01I01V01.Controls.GroupKey.LIST
        Me.txtKOSHIN_YMD.GuideText = Nothing
        Me.txtKOSHIN_YMD.HighLightText = True
        Me.txtKOSHIN_YMD.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtKOSHIN_YMD.IsRequired = False
        Me.txtKOSHIN_YMD.LinkLabelControl = Nothing
        Me.txtKOSHIN_YMD.Location = New System.Drawing.Point(734, 18)
        Me.txtKOSHIN_YMD.MaxLength = 16
        Me.txtKOSHIN_YMD.Name = "txtKOSHIN_YMD"
        Me.txtKOSHIN_YMD.Size = New System.Drawing.Size(122, 19)
        Me.txtKOSHIN_YMD.TabIndex = 53
        Me.txtKOSHIN_YMD.Value = ""
        Me.txtKOSHIN_YMD.Visible = False
        '
        'btnTODOKE_GROUP_CD
        '
        Me.btnTODOKE_GROUP_CD.Assembly = ""
        Me.btnTODOKE_GROUP_CD.CanCustomilze = True
        Me.btnTODOKE_GROUP_CD.Group = jp.pelrora.LabelPrintClient.Z01I01V01.Controls.GroupKey.None
        Me.btnTODOKE_GROUP_CD.GuideText = Nothing
        Me.btnTODOKE_GROUP_CD.Location = New System.Drawing.Point(329, 16)
        Me.btnTODOKE_GROUP_CD.Method = ""
        Me.btnTODOKE_GROUP_CD.Name = "btnTODOKE_GROUP_CD"
        Me.btnTODOKE_GROUP_CD.Parameter = ""
        Me.btnTODOKE_GROUP_CD.Size = New System.Drawing.Size(23, 23)
        Me.btnTODOKE_GROUP_CD.TabIndex = 52
        Me.btnTODOKE_GROUP_CD.TabStop = False
        Me.btnTODOKE_GROUP_CD.Text = "▼"
        Me.btnTODOKE_GROUP_CD.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnTODOKE_GROUP_CD.UseVisualStyleBackColor = True
        Me.btnTODOKE_GROUP_CD.Value = Nothing
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.cmbSaki_com_member_id)
        Me.GroupBox3.Controls.Add(Me.cmbMoto_commember_id)
        Me.GroupBox3.Controls.Add(Me.lblSAKI_COM_MEMBER_ID)
        Me.GroupBox3.Controls.Add(Me.lblMOTO_COMMEMBER_ID)
        Me.GroupBox3.Location = New System.Drawing.Point(1, 315)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(972, 67)
        Me.GroupBox3.TabIndex = 118
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "出荷先発行"
        '
        'cmbSaki_com_member_id
        '
        Me.cmbSaki_com_member_id.BackColor = System.Drawing.Color.White
        Me.cmbSaki_com_member_id.BgColor = System.Drawing.Color.White
        Me.cmbSaki_com_member_id.CanCustomilze = True
        Me.cmbSaki_com_member_id.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbSaki_com_member_id.FocusColor = System.Drawing.Color.LightBlue
        Me.cmbSaki_com_member_id.FormattingEnabled = True
        Me.cmbSaki_com_member_id.Group = jp.pelrora.LabelPrintClient.Z01I01V01.Controls.GroupKey.None
        Me.cmbSaki_com_member_id.GuideText = Nothing
        Me.cmbSaki_com_member_id.IsRequired = False
        Me.cmbSaki_com_member_id.KBN_NAME = Nothing
        Me.cmbSaki_com_member_id.Location = New System.Drawing.Point(131, 42)
        Me.cmbSaki_com_member_id.Name = "cmbSaki_com_member_id"
        Me.cmbSaki_com_member_id.Size = New System.Drawing.Size(609, 20)
        Me.cmbSaki_com_member_id.TabIndex = 114
        Me.cmbSaki_com_member_id.Value = ""
        '
        'cmbMoto_commember_id
        '
        Me.cmbMoto_commember_id.BackColor = System.Drawing.Color.White
        Me.cmbMoto_commember_id.BgColor = System.Drawing.Color.White
        Me.cmbMoto_commember_id.CanCustomilze = True
        Me.cmbMoto_commember_id.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbMoto_commember_id.FocusColor = System.Drawing.Color.LightBlue
        Me.cmbMoto_commember_id.FormattingEnabled = True
        Me.cmbMoto_commember_id.Group = jp.pelrora.LabelPrintClient.Z01I01V01.Controls.GroupKey.None
        Me.cmbMoto_commember_id.GuideText = Nothing
        Me.cmbMoto_commember_id.IsRequired = False
        Me.cmbMoto_commember_id.KBN_NAME = Nothing
        Me.cmbMoto_commember_id.Location = New System.Drawing.Point(131, 15)
        Me.cmbMoto_commember_id.Name = "cmbMoto_commember_id"
        Me.cmbMoto_commember_id.Size = New System.Drawing.Size(609, 20)
        Me.cmbMoto_commember_id.TabIndex = 113
        Me.cmbMoto_commember_id.Value = ""
        '
        'lblSAKI_COM_MEMBER_ID
        '
        Me.lblSAKI_COM_MEMBER_ID.AutoSize = True
        Me.lblSAKI_COM_MEMBER_ID.Group = jp.pelrora.LabelPrintClient.Z01I01V01.Controls.GroupKey.None
        Me.lblSAKI_COM_MEMBER_ID.GuideText = Nothing
        Me.lblSAKI_COM_MEMBER_ID.Location = New System.Drawing.Point(11, 45)
        Me.lblSAKI_COM_MEMBER_ID.Name = "lblSAKI_COM_MEMBER_ID"
        Me.lblSAKI_COM_MEMBER_ID.Size = New System.Drawing.Size(117, 12)
        Me.lblSAKI_COM_MEMBER_ID.TabIndex = 103
        Me.lblSAKI_COM_MEMBER_ID.Text = "出荷先会員／ユーザー"
        Me.lblSAKI_COM_MEMBER_ID.Value = "出荷先会員／ユーザー"
        '
        'lblMOTO_COMMEMBER_ID
        '
        Me.lblMOTO_COMMEMBER_ID.AutoSize = True
        Me.lblMOTO_COMMEMBER_ID.Group = jp.pelrora.LabelPrintClient.Z01I01V01.Controls.GroupKey.None
        Me.lblMOTO_COMMEMBER_ID.GuideText = Nothing
        Me.lblMOTO_COMMEMBER_ID.Location = New System.Drawing.Point(11, 21)
        Me.lblMOTO_COMMEMBER_ID.Name = "lblMOTO_COMMEMBER_ID"
        Me.lblMOTO_COMMEMBER_ID.Size = New System.Drawing.Size(117, 12)
        Me.lblMOTO_COMMEMBER_ID.TabIndex = 103
        Me.lblMOTO_COMMEMBER_ID.Text = "出荷元会員／ユーザー"
        Me.lblMOTO_COMMEMBER_ID.Value = "出荷元会員／ユーザー"
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.chkYUBIN_SBT9)
        Me.GroupBox2.Controls.Add(Me.chkYUBIN_SBT8)
        Me.GroupBox2.Controls.Add(Me.chkYUBIN_SBT7)
        Me.GroupBox2.Controls.Add(Me.lblKAKITOME_SECURITY_SBT)
        Me.GroupBox2.Controls.Add(Me.lblHAITATSUSHITEI_SBT)
        Me.GroupBox2.Controls.Add(Me.lblDAIBIKI_SBT)
        Me.GroupBox2.Controls.Add(Me.chkHAITATSUSHITEI_SBT4)
        Me.GroupBox2.Controls.Add(Me.lblYUBIN_SBT)
        Me.GroupBox2.Controls.Add(Me.chkHAITATSUSHITEI_SBT2)
        Me.GroupBox2.Controls.Add(Me.chkKAKITOME_SECURITY_SBT3)
        Me.GroupBox2.Controls.Add(Me.chkKAKITOME_SECURITY_SBT1)
        Me.GroupBox2.Controls.Add(Me.chkHAITATSUSHITEI_SBT3)
        Me.GroupBox2.Controls.Add(Me.chkHAITATSUSHITEI_SBT1)
        Me.GroupBox2.Controls.Add(Me.chkKAKITOME_SECURITY_SBT2)
        Me.GroupBox2.Controls.Add(Me.chkKAKITOME_SECURITY_SBT0)
        Me.GroupBox2.Controls.Add(Me.chkHAITATSUSHITEI_SBT0)
        Me.GroupBox2.Controls.Add(Me.chkDAIBIKI_SBT1)
        Me.GroupBox2.Controls.Add(Me.chkDAIBIKI_SBT0)
        Me.GroupBox2.Controls.Add(Me.chkYUBIN_SBT6)
        Me.GroupBox2.Controls.Add(Me.chkYUBIN_SBT3)
        Me.GroupBox2.Controls.Add(Me.chkYUBIN_SBT5)
        Me.GroupBox2.Controls.Add(Me.chkYUBIN_SBT2)
        Me.GroupBox2.Controls.Add(Me.chkYUBIN_SBT4)
        Me.GroupBox2.Controls.Add(Me.chkYUBIN_SBT1)
        Me.GroupBox2.Location = New System.Drawing.Point(1, 171)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(971, 85)
        Me.GroupBox2.TabIndex = 117
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "郵便"
        '
        'chkYUBIN_SBT9
        '
        Me.chkYUBIN_SBT9.AutoSize = True
        Me.chkYUBIN_SBT9.CanCustomilze = True
        Me.chkYUBIN_SBT9.Group = jp.pelrora.LabelPrintClient.Z01I01V01.Controls.GroupKey.LIST
        Me.chkYUBIN_SBT9.GuideText = Nothing
        Me.chkYUBIN_SBT9.Location = New System.Drawing.Point(808, 19)
        Me.chkYUBIN_SBT9.Name = "chkYUBIN_SBT9"
        Me.chkYUBIN_SBT9.Size = New System.Drawing.Size(75, 16)
        Me.chkYUBIN_SBT9.TabIndex = 38
        Me.chkYUBIN_SBT9.Text = "ゆうパケット"
        Me.chkYUBIN_SBT9.UseVisualStyleBackColor = True
        Me.chkYUBIN_SBT9.Value = False
        '
        'chkYUBIN_SBT8
        '
        Me.chkYUBIN_SBT8.AutoSize = True
        Me.chkYUBIN_SBT8.CanCustomilze = True
        Me.chkYUBIN_SBT8.Group = jp.pelrora.LabelPrintClient.Z01I01V01.Controls.GroupKey.LIST
        Me.chkYUBIN_SBT8.GuideText = Nothing
        Me.chkYUBIN_SBT8.Location = New System.Drawing.Point(653, 19)
        Me.chkYUBIN_SBT8.Name = "chkYUBIN_SBT8"
        Me.chkYUBIN_SBT8.Size = New System.Drawing.Size(144, 16)
        Me.chkYUBIN_SBT8.TabIndex = 37
        Me.chkYUBIN_SBT8.Text = "定形外配達時間帯指定"
        Me.chkYUBIN_SBT8.UseVisualStyleBackColor = True
        Me.chkYUBIN_SBT8.Value = False
        '
        'chkYUBIN_SBT7
        '
        Me.chkYUBIN_SBT7.AutoSize = True
        Me.chkYUBIN_SBT7.CanCustomilze = True
        Me.chkYUBIN_SBT7.Group = jp.pelrora.LabelPrintClient.Z01I01V01.Controls.GroupKey.LIST
        Me.chkYUBIN_SBT7.GuideText = Nothing
        Me.chkYUBIN_SBT7.Location = New System.Drawing.Point(511, 19)
        Me.chkYUBIN_SBT7.Name = "chkYUBIN_SBT7"
        Me.chkYUBIN_SBT7.Size = New System.Drawing.Size(132, 16)
        Me.chkYUBIN_SBT7.TabIndex = 36
        Me.chkYUBIN_SBT7.Text = "定形配達時間帯指定"
        Me.chkYUBIN_SBT7.UseVisualStyleBackColor = True
        Me.chkYUBIN_SBT7.Value = False
        '
        'lblKAKITOME_SECURITY_SBT
        '
        Me.lblKAKITOME_SECURITY_SBT.AutoSize = True
        Me.lblKAKITOME_SECURITY_SBT.Group = jp.pelrora.LabelPrintClient.Z01I01V01.Controls.GroupKey.None
        Me.lblKAKITOME_SECURITY_SBT.GuideText = Nothing
        Me.lblKAKITOME_SECURITY_SBT.Location = New System.Drawing.Point(311, 43)
        Me.lblKAKITOME_SECURITY_SBT.Name = "lblKAKITOME_SECURITY_SBT"
        Me.lblKAKITOME_SECURITY_SBT.Size = New System.Drawing.Size(89, 12)
        Me.lblKAKITOME_SECURITY_SBT.TabIndex = 114
        Me.lblKAKITOME_SECURITY_SBT.Text = "書留/特定記録："
        Me.lblKAKITOME_SECURITY_SBT.Value = "書留/特定記録："
        '
        'lblHAITATSUSHITEI_SBT
        '
        Me.lblHAITATSUSHITEI_SBT.AutoSize = True
        Me.lblHAITATSUSHITEI_SBT.Group = jp.pelrora.LabelPrintClient.Z01I01V01.Controls.GroupKey.None
        Me.lblHAITATSUSHITEI_SBT.GuideText = Nothing
        Me.lblHAITATSUSHITEI_SBT.Location = New System.Drawing.Point(10, 66)
        Me.lblHAITATSUSHITEI_SBT.Name = "lblHAITATSUSHITEI_SBT"
        Me.lblHAITATSUSHITEI_SBT.Size = New System.Drawing.Size(102, 12)
        Me.lblHAITATSUSHITEI_SBT.TabIndex = 114
        Me.lblHAITATSUSHITEI_SBT.Text = "速達/付加サービス："
        Me.lblHAITATSUSHITEI_SBT.Value = "速達/付加サービス："
        '
        'lblDAIBIKI_SBT
        '
        Me.lblDAIBIKI_SBT.AutoSize = True
        Me.lblDAIBIKI_SBT.Group = jp.pelrora.LabelPrintClient.Z01I01V01.Controls.GroupKey.None
        Me.lblDAIBIKI_SBT.GuideText = Nothing
        Me.lblDAIBIKI_SBT.Location = New System.Drawing.Point(10, 43)
        Me.lblDAIBIKI_SBT.Name = "lblDAIBIKI_SBT"
        Me.lblDAIBIKI_SBT.Size = New System.Drawing.Size(35, 12)
        Me.lblDAIBIKI_SBT.TabIndex = 114
        Me.lblDAIBIKI_SBT.Text = "代引："
        Me.lblDAIBIKI_SBT.Value = "代引："
        '
        'chkHAITATSUSHITEI_SBT4
        '
        Me.chkHAITATSUSHITEI_SBT4.AutoSize = True
        Me.chkHAITATSUSHITEI_SBT4.CanCustomilze = True
        Me.chkHAITATSUSHITEI_SBT4.Group = jp.pelrora.LabelPrintClient.Z01I01V01.Controls.GroupKey.LIST
        Me.chkHAITATSUSHITEI_SBT4.GuideText = Nothing
        Me.chkHAITATSUSHITEI_SBT4.Location = New System.Drawing.Point(407, 65)
        Me.chkHAITATSUSHITEI_SBT4.Name = "chkHAITATSUSHITEI_SBT4"
        Me.chkHAITATSUSHITEI_SBT4.Size = New System.Drawing.Size(72, 16)
        Me.chkHAITATSUSHITEI_SBT4.TabIndex = 50
        Me.chkHAITATSUSHITEI_SBT4.Text = "当日配達"
        Me.chkHAITATSUSHITEI_SBT4.UseVisualStyleBackColor = True
        Me.chkHAITATSUSHITEI_SBT4.Value = False
        '
        'lblYUBIN_SBT
        '
        Me.lblYUBIN_SBT.AutoSize = True
        Me.lblYUBIN_SBT.Group = jp.pelrora.LabelPrintClient.Z01I01V01.Controls.GroupKey.None
        Me.lblYUBIN_SBT.GuideText = Nothing
        Me.lblYUBIN_SBT.Location = New System.Drawing.Point(10, 19)
        Me.lblYUBIN_SBT.Name = "lblYUBIN_SBT"
        Me.lblYUBIN_SBT.Size = New System.Drawing.Size(35, 12)
        Me.lblYUBIN_SBT.TabIndex = 114
        Me.lblYUBIN_SBT.Text = "種別："
        Me.lblYUBIN_SBT.Value = "種別："
        '
        'chkHAITATSUSHITEI_SBT2
        '
        Me.chkHAITATSUSHITEI_SBT2.AutoSize = True
        Me.chkHAITATSUSHITEI_SBT2.CanCustomilze = True
        Me.chkHAITATSUSHITEI_SBT2.Group = jp.pelrora.LabelPrintClient.Z01I01V01.Controls.GroupKey.LIST
        Me.chkHAITATSUSHITEI_SBT2.GuideText = Nothing
        Me.chkHAITATSUSHITEI_SBT2.Location = New System.Drawing.Point(232, 65)
        Me.chkHAITATSUSHITEI_SBT2.Name = "chkHAITATSUSHITEI_SBT2"
        Me.chkHAITATSUSHITEI_SBT2.Size = New System.Drawing.Size(84, 16)
        Me.chkHAITATSUSHITEI_SBT2.TabIndex = 48
        Me.chkHAITATSUSHITEI_SBT2.Text = "配達日指定"
        Me.chkHAITATSUSHITEI_SBT2.UseVisualStyleBackColor = True
        Me.chkHAITATSUSHITEI_SBT2.Value = False
        '
        'chkKAKITOME_SECURITY_SBT3
        '
        Me.chkKAKITOME_SECURITY_SBT3.AutoSize = True
        Me.chkKAKITOME_SECURITY_SBT3.CanCustomilze = True
        Me.chkKAKITOME_SECURITY_SBT3.Group = jp.pelrora.LabelPrintClient.Z01I01V01.Controls.GroupKey.LIST
        Me.chkKAKITOME_SECURITY_SBT3.GuideText = Nothing
        Me.chkKAKITOME_SECURITY_SBT3.Location = New System.Drawing.Point(653, 41)
        Me.chkKAKITOME_SECURITY_SBT3.Name = "chkKAKITOME_SECURITY_SBT3"
        Me.chkKAKITOME_SECURITY_SBT3.Size = New System.Drawing.Size(72, 16)
        Me.chkKAKITOME_SECURITY_SBT3.TabIndex = 44
        Me.chkKAKITOME_SECURITY_SBT3.Text = "特定記録"
        Me.chkKAKITOME_SECURITY_SBT3.UseVisualStyleBackColor = True
        Me.chkKAKITOME_SECURITY_SBT3.Value = False
        '
        'chkKAKITOME_SECURITY_SBT1
        '
        Me.chkKAKITOME_SECURITY_SBT1.AutoSize = True
        Me.chkKAKITOME_SECURITY_SBT1.CanCustomilze = True
        Me.chkKAKITOME_SECURITY_SBT1.Group = jp.pelrora.LabelPrintClient.Z01I01V01.Controls.GroupKey.LIST
        Me.chkKAKITOME_SECURITY_SBT1.GuideText = Nothing
        Me.chkKAKITOME_SECURITY_SBT1.Location = New System.Drawing.Point(478, 42)
        Me.chkKAKITOME_SECURITY_SBT1.Name = "chkKAKITOME_SECURITY_SBT1"
        Me.chkKAKITOME_SECURITY_SBT1.Size = New System.Drawing.Size(72, 16)
        Me.chkKAKITOME_SECURITY_SBT1.TabIndex = 42
        Me.chkKAKITOME_SECURITY_SBT1.Text = "簡易書留"
        Me.chkKAKITOME_SECURITY_SBT1.UseVisualStyleBackColor = True
        Me.chkKAKITOME_SECURITY_SBT1.Value = False
        '
        'chkHAITATSUSHITEI_SBT3
        '
        Me.chkHAITATSUSHITEI_SBT3.AutoSize = True
        Me.chkHAITATSUSHITEI_SBT3.CanCustomilze = True
        Me.chkHAITATSUSHITEI_SBT3.Group = jp.pelrora.LabelPrintClient.Z01I01V01.Controls.GroupKey.LIST
        Me.chkHAITATSUSHITEI_SBT3.GuideText = Nothing
        Me.chkHAITATSUSHITEI_SBT3.Location = New System.Drawing.Point(322, 65)
        Me.chkHAITATSUSHITEI_SBT3.Name = "chkHAITATSUSHITEI_SBT3"
        Me.chkHAITATSUSHITEI_SBT3.Size = New System.Drawing.Size(75, 16)
        Me.chkHAITATSUSHITEI_SBT3.TabIndex = 49
        Me.chkHAITATSUSHITEI_SBT3.Text = "翌配ワイド"
        Me.chkHAITATSUSHITEI_SBT3.UseVisualStyleBackColor = True
        Me.chkHAITATSUSHITEI_SBT3.Value = False
        '
        'chkHAITATSUSHITEI_SBT1
        '
        Me.chkHAITATSUSHITEI_SBT1.AutoSize = True
        Me.chkHAITATSUSHITEI_SBT1.CanCustomilze = True
        Me.chkHAITATSUSHITEI_SBT1.Group = jp.pelrora.LabelPrintClient.Z01I01V01.Controls.GroupKey.LIST
        Me.chkHAITATSUSHITEI_SBT1.GuideText = Nothing
        Me.chkHAITATSUSHITEI_SBT1.Location = New System.Drawing.Point(173, 65)
        Me.chkHAITATSUSHITEI_SBT1.Name = "chkHAITATSUSHITEI_SBT1"
        Me.chkHAITATSUSHITEI_SBT1.Size = New System.Drawing.Size(48, 16)
        Me.chkHAITATSUSHITEI_SBT1.TabIndex = 46
        Me.chkHAITATSUSHITEI_SBT1.Text = "速達"
        Me.chkHAITATSUSHITEI_SBT1.UseVisualStyleBackColor = True
        Me.chkHAITATSUSHITEI_SBT1.Value = False
        '
        'chkKAKITOME_SECURITY_SBT2
        '
        Me.chkKAKITOME_SECURITY_SBT2.AutoSize = True
        Me.chkKAKITOME_SECURITY_SBT2.CanCustomilze = True
        Me.chkKAKITOME_SECURITY_SBT2.Group = jp.pelrora.LabelPrintClient.Z01I01V01.Controls.GroupKey.LIST
        Me.chkKAKITOME_SECURITY_SBT2.GuideText = Nothing
        Me.chkKAKITOME_SECURITY_SBT2.Location = New System.Drawing.Point(568, 41)
        Me.chkKAKITOME_SECURITY_SBT2.Name = "chkKAKITOME_SECURITY_SBT2"
        Me.chkKAKITOME_SECURITY_SBT2.Size = New System.Drawing.Size(48, 16)
        Me.chkKAKITOME_SECURITY_SBT2.TabIndex = 43
        Me.chkKAKITOME_SECURITY_SBT2.Text = "書留"
        Me.chkKAKITOME_SECURITY_SBT2.UseVisualStyleBackColor = True
        Me.chkKAKITOME_SECURITY_SBT2.Value = False
        '
        'chkKAKITOME_SECURITY_SBT0
        '
        Me.chkKAKITOME_SECURITY_SBT0.AutoSize = True
        Me.chkKAKITOME_SECURITY_SBT0.CanCustomilze = True
        Me.chkKAKITOME_SECURITY_SBT0.Group = jp.pelrora.LabelPrintClient.Z01I01V01.Controls.GroupKey.LIST
        Me.chkKAKITOME_SECURITY_SBT0.GuideText = Nothing
        Me.chkKAKITOME_SECURITY_SBT0.Location = New System.Drawing.Point(420, 42)
        Me.chkKAKITOME_SECURITY_SBT0.Name = "chkKAKITOME_SECURITY_SBT0"
        Me.chkKAKITOME_SECURITY_SBT0.Size = New System.Drawing.Size(43, 16)
        Me.chkKAKITOME_SECURITY_SBT0.TabIndex = 41
        Me.chkKAKITOME_SECURITY_SBT0.Text = "なし"
        Me.chkKAKITOME_SECURITY_SBT0.UseVisualStyleBackColor = True
        Me.chkKAKITOME_SECURITY_SBT0.Value = False
        '
        'chkHAITATSUSHITEI_SBT0
        '
        Me.chkHAITATSUSHITEI_SBT0.AutoSize = True
        Me.chkHAITATSUSHITEI_SBT0.CanCustomilze = True
        Me.chkHAITATSUSHITEI_SBT0.Group = jp.pelrora.LabelPrintClient.Z01I01V01.Controls.GroupKey.LIST
        Me.chkHAITATSUSHITEI_SBT0.GuideText = Nothing
        Me.chkHAITATSUSHITEI_SBT0.Location = New System.Drawing.Point(115, 65)
        Me.chkHAITATSUSHITEI_SBT0.Name = "chkHAITATSUSHITEI_SBT0"
        Me.chkHAITATSUSHITEI_SBT0.Size = New System.Drawing.Size(43, 16)
        Me.chkHAITATSUSHITEI_SBT0.TabIndex = 45
        Me.chkHAITATSUSHITEI_SBT0.Text = "なし"
        Me.chkHAITATSUSHITEI_SBT0.UseVisualStyleBackColor = True
        Me.chkHAITATSUSHITEI_SBT0.Value = False
        '
        'chkDAIBIKI_SBT1
        '
        Me.chkDAIBIKI_SBT1.AutoSize = True
        Me.chkDAIBIKI_SBT1.CanCustomilze = True
        Me.chkDAIBIKI_SBT1.Group = jp.pelrora.LabelPrintClient.Z01I01V01.Controls.GroupKey.LIST
        Me.chkDAIBIKI_SBT1.GuideText = Nothing
        Me.chkDAIBIKI_SBT1.Location = New System.Drawing.Point(173, 42)
        Me.chkDAIBIKI_SBT1.Name = "chkDAIBIKI_SBT1"
        Me.chkDAIBIKI_SBT1.Size = New System.Drawing.Size(42, 16)
        Me.chkDAIBIKI_SBT1.TabIndex = 40
        Me.chkDAIBIKI_SBT1.Text = "あり"
        Me.chkDAIBIKI_SBT1.UseVisualStyleBackColor = True
        Me.chkDAIBIKI_SBT1.Value = False
        '
        'chkDAIBIKI_SBT0
        '
        Me.chkDAIBIKI_SBT0.AutoSize = True
        Me.chkDAIBIKI_SBT0.CanCustomilze = True
        Me.chkDAIBIKI_SBT0.Group = jp.pelrora.LabelPrintClient.Z01I01V01.Controls.GroupKey.LIST
        Me.chkDAIBIKI_SBT0.GuideText = Nothing
        Me.chkDAIBIKI_SBT0.Location = New System.Drawing.Point(115, 42)
        Me.chkDAIBIKI_SBT0.Name = "chkDAIBIKI_SBT0"
        Me.chkDAIBIKI_SBT0.Size = New System.Drawing.Size(43, 16)
        Me.chkDAIBIKI_SBT0.TabIndex = 39
        Me.chkDAIBIKI_SBT0.Text = "なし"
        Me.chkDAIBIKI_SBT0.UseVisualStyleBackColor = True
        Me.chkDAIBIKI_SBT0.Value = False
        '
        'chkYUBIN_SBT6
        '
        Me.chkYUBIN_SBT6.AutoSize = True
        Me.chkYUBIN_SBT6.CanCustomilze = True
        Me.chkYUBIN_SBT6.Group = jp.pelrora.LabelPrintClient.Z01I01V01.Controls.GroupKey.LIST
        Me.chkYUBIN_SBT6.GuideText = Nothing
        Me.chkYUBIN_SBT6.Location = New System.Drawing.Point(421, 18)
        Me.chkYUBIN_SBT6.Name = "chkYUBIN_SBT6"
        Me.chkYUBIN_SBT6.Size = New System.Drawing.Size(76, 16)
        Me.chkYUBIN_SBT6.TabIndex = 35
        Me.chkYUBIN_SBT6.Text = "宛名ラベル"
        Me.chkYUBIN_SBT6.UseVisualStyleBackColor = True
        Me.chkYUBIN_SBT6.Value = False
        '
        'chkYUBIN_SBT3
        '
        Me.chkYUBIN_SBT3.AutoSize = True
        Me.chkYUBIN_SBT3.CanCustomilze = True
        Me.chkYUBIN_SBT3.Group = jp.pelrora.LabelPrintClient.Z01I01V01.Controls.GroupKey.LIST
        Me.chkYUBIN_SBT3.GuideText = Nothing
        Me.chkYUBIN_SBT3.Location = New System.Drawing.Point(261, 18)
        Me.chkYUBIN_SBT3.Name = "chkYUBIN_SBT3"
        Me.chkYUBIN_SBT3.Size = New System.Drawing.Size(60, 16)
        Me.chkYUBIN_SBT3.TabIndex = 32
        Me.chkYUBIN_SBT3.Text = "定形外"
        Me.chkYUBIN_SBT3.UseVisualStyleBackColor = True
        Me.chkYUBIN_SBT3.Value = False
        '
        'chkYUBIN_SBT5
        '
        Me.chkYUBIN_SBT5.AutoSize = True
        Me.chkYUBIN_SBT5.CanCustomilze = True
        Me.chkYUBIN_SBT5.Group = jp.pelrora.LabelPrintClient.Z01I01V01.Controls.GroupKey.LIST
        Me.chkYUBIN_SBT5.GuideText = Nothing
        Me.chkYUBIN_SBT5.Location = New System.Drawing.Point(334, 18)
        Me.chkYUBIN_SBT5.Name = "chkYUBIN_SBT5"
        Me.chkYUBIN_SBT5.Size = New System.Drawing.Size(77, 16)
        Me.chkYUBIN_SBT5.TabIndex = 34
        Me.chkYUBIN_SBT5.Text = "ポスパケット"
        Me.chkYUBIN_SBT5.UseVisualStyleBackColor = True
        Me.chkYUBIN_SBT5.Value = False
        '
        'chkYUBIN_SBT2
        '
        Me.chkYUBIN_SBT2.AutoSize = True
        Me.chkYUBIN_SBT2.CanCustomilze = True
        Me.chkYUBIN_SBT2.Group = jp.pelrora.LabelPrintClient.Z01I01V01.Controls.GroupKey.LIST
        Me.chkYUBIN_SBT2.GuideText = Nothing
        Me.chkYUBIN_SBT2.Location = New System.Drawing.Point(199, 18)
        Me.chkYUBIN_SBT2.Name = "chkYUBIN_SBT2"
        Me.chkYUBIN_SBT2.Size = New System.Drawing.Size(48, 16)
        Me.chkYUBIN_SBT2.TabIndex = 31
        Me.chkYUBIN_SBT2.Text = "定形"
        Me.chkYUBIN_SBT2.UseVisualStyleBackColor = True
        Me.chkYUBIN_SBT2.Value = False
        '
        'chkYUBIN_SBT4
        '
        Me.chkYUBIN_SBT4.AutoSize = True
        Me.chkYUBIN_SBT4.CanCustomilze = True
        Me.chkYUBIN_SBT4.Group = jp.pelrora.LabelPrintClient.Z01I01V01.Controls.GroupKey.LIST
        Me.chkYUBIN_SBT4.GuideText = Nothing
        Me.chkYUBIN_SBT4.Location = New System.Drawing.Point(334, 18)
        Me.chkYUBIN_SBT4.Name = "chkYUBIN_SBT4"
        Me.chkYUBIN_SBT4.Size = New System.Drawing.Size(108, 16)
        Me.chkYUBIN_SBT4.TabIndex = 33
        Me.chkYUBIN_SBT4.Text = "配達時間帯指定"
        Me.chkYUBIN_SBT4.UseVisualStyleBackColor = True
        Me.chkYUBIN_SBT4.Value = False
        Me.chkYUBIN_SBT4.Visible = False
        '
        'chkYUBIN_SBT1
        '
        Me.chkYUBIN_SBT1.AutoSize = True
        Me.chkYUBIN_SBT1.CanCustomilze = True
        Me.chkYUBIN_SBT1.Group = jp.pelrora.LabelPrintClient.Z01I01V01.Controls.GroupKey.LIST
        Me.chkYUBIN_SBT1.GuideText = Nothing
        Me.chkYUBIN_SBT1.Location = New System.Drawing.Point(115, 18)
        Me.chkYUBIN_SBT1.Name = "chkYUBIN_SBT1"
        Me.chkYUBIN_SBT1.Size = New System.Drawing.Size(69, 16)
        Me.chkYUBIN_SBT1.TabIndex = 30
        Me.chkYUBIN_SBT1.Text = "ゆうメール"
        Me.chkYUBIN_SBT1.UseVisualStyleBackColor = True
        Me.chkYUBIN_SBT1.Value = False
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.lblKAKITOME_SECURITY_SBT2)
        Me.GroupBox1.Controls.Add(Me.lblHOREI_SBT)
        Me.GroupBox1.Controls.Add(Me.btnHAITATSUSHITEI_YMD1)
        Me.GroupBox1.Controls.Add(Me.LabelEx19)
        Me.GroupBox1.Controls.Add(Me.lblHAITATSUSHITEI_YMD1)
        Me.GroupBox1.Controls.Add(Me.lblMOTOCHAKU_SBT)
        Me.GroupBox1.Controls.Add(Me.LabelEx1)
        Me.GroupBox1.Controls.Add(Me.txtHAITATSUSHITEI_YMD1)
        Me.GroupBox1.Controls.Add(Me.chkHOREI_SBT2)
        Me.GroupBox1.Controls.Add(Me.chkKAKITOME_SECURITY_SBT2_1)
        Me.GroupBox1.Controls.Add(Me.chkMOTOCHAKU_SBT2)
        Me.GroupBox1.Controls.Add(Me.chkHOREI_SBT1)
        Me.GroupBox1.Controls.Add(Me.lblHAITATSUSHITEI_ZON_KBN1)
        Me.GroupBox1.Controls.Add(Me.cmbHAITATSUSHITEI_ZON_KBN1)
        Me.GroupBox1.Controls.Add(Me.chkKAKITOME_SECURITY_SBT2_0)
        Me.GroupBox1.Controls.Add(Me.chkHOREI_SBT0)
        Me.GroupBox1.Controls.Add(Me.chkMOTOCHAKU_SBT1)
        Me.GroupBox1.Controls.Add(Me.chkMOTOCHAKU_SBT0)
        Me.GroupBox1.Controls.Add(Me.chkYUBIN_SBT0)
        Me.GroupBox1.Controls.Add(Me.lblSHIWAKE_NO)
        Me.GroupBox1.Controls.Add(Me.txtSHIWAKE_NO_TO)
        Me.GroupBox1.Controls.Add(Me.txtSHIWAKE_NO_FR)
        Me.GroupBox1.Location = New System.Drawing.Point(1, 76)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(971, 91)
        Me.GroupBox1.TabIndex = 116
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "ゆうパック"
        '
        'lblKAKITOME_SECURITY_SBT2
        '
        Me.lblKAKITOME_SECURITY_SBT2.AutoSize = True
        Me.lblKAKITOME_SECURITY_SBT2.Group = jp.pelrora.LabelPrintClient.Z01I01V01.Controls.GroupKey.None
        Me.lblKAKITOME_SECURITY_SBT2.GuideText = Nothing
        Me.lblKAKITOME_SECURITY_SBT2.Location = New System.Drawing.Point(277, 43)
        Me.lblKAKITOME_SECURITY_SBT2.Name = "lblKAKITOME_SECURITY_SBT2"
        Me.lblKAKITOME_SECURITY_SBT2.Size = New System.Drawing.Size(62, 12)
        Me.lblKAKITOME_SECURITY_SBT2.TabIndex = 114
        Me.lblKAKITOME_SECURITY_SBT2.Text = "セキュリティ："
        Me.lblKAKITOME_SECURITY_SBT2.Value = "セキュリティ："
        '
        'lblHOREI_SBT
        '
        Me.lblHOREI_SBT.AutoSize = True
        Me.lblHOREI_SBT.Group = jp.pelrora.LabelPrintClient.Z01I01V01.Controls.GroupKey.None
        Me.lblHOREI_SBT.GuideText = Nothing
        Me.lblHOREI_SBT.Location = New System.Drawing.Point(542, 43)
        Me.lblHOREI_SBT.Name = "lblHOREI_SBT"
        Me.lblHOREI_SBT.Size = New System.Drawing.Size(35, 12)
        Me.lblHOREI_SBT.TabIndex = 114
        Me.lblHOREI_SBT.Text = "保冷："
        Me.lblHOREI_SBT.Value = "保冷："
        '
        'btnHAITATSUSHITEI_YMD1
        '
        Me.btnHAITATSUSHITEI_YMD1.Assembly = ""
        Me.btnHAITATSUSHITEI_YMD1.CanCustomilze = True
        Me.btnHAITATSUSHITEI_YMD1.Group = jp.pelrora.LabelPrintClient.Z01I01V01.Controls.GroupKey.None
        Me.btnHAITATSUSHITEI_YMD1.GuideText = Nothing
        Me.btnHAITATSUSHITEI_YMD1.Location = New System.Drawing.Point(165, 63)
        Me.btnHAITATSUSHITEI_YMD1.Method = ""
        Me.btnHAITATSUSHITEI_YMD1.Name = "btnHAITATSUSHITEI_YMD1"
        Me.btnHAITATSUSHITEI_YMD1.Parameter = ""
        Me.btnHAITATSUSHITEI_YMD1.Size = New System.Drawing.Size(23, 23)
        Me.btnHAITATSUSHITEI_YMD1.TabIndex = 112
        Me.btnHAITATSUSHITEI_YMD1.TabStop = False
        Me.btnHAITATSUSHITEI_YMD1.Text = "▼"
        Me.btnHAITATSUSHITEI_YMD1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnHAITATSUSHITEI_YMD1.UseVisualStyleBackColor = True
        Me.btnHAITATSUSHITEI_YMD1.Value = Nothing
        '
        'LabelEx19
        '
        Me.LabelEx19.AutoSize = True
        Me.LabelEx19.Group = jp.pelrora.LabelPrintClient.Z01I01V01.Controls.GroupKey.None
        Me.LabelEx19.GuideText = Nothing
        Me.LabelEx19.Location = New System.Drawing.Point(686, 67)
        Me.LabelEx19.Name = "LabelEx19"
        Me.LabelEx19.Size = New System.Drawing.Size(17, 12)
        Me.LabelEx19.TabIndex = 111
        Me.LabelEx19.Text = "～"
        Me.LabelEx19.Value = "～"
        '
        'lblHAITATSUSHITEI_YMD1
        '
        Me.lblHAITATSUSHITEI_YMD1.AutoSize = True
        Me.lblHAITATSUSHITEI_YMD1.Group = jp.pelrora.LabelPrintClient.Z01I01V01.Controls.GroupKey.None
        Me.lblHAITATSUSHITEI_YMD1.GuideText = Nothing
        Me.lblHAITATSUSHITEI_YMD1.Location = New System.Drawing.Point(10, 68)
        Me.lblHAITATSUSHITEI_YMD1.Name = "lblHAITATSUSHITEI_YMD1"
        Me.lblHAITATSUSHITEI_YMD1.Size = New System.Drawing.Size(65, 12)
        Me.lblHAITATSUSHITEI_YMD1.TabIndex = 114
        Me.lblHAITATSUSHITEI_YMD1.Text = "配達希望日"
        Me.lblHAITATSUSHITEI_YMD1.Value = "配達希望日"
        '
        'lblMOTOCHAKU_SBT
        '
        Me.lblMOTOCHAKU_SBT.AutoSize = True
        Me.lblMOTOCHAKU_SBT.Group = jp.pelrora.LabelPrintClient.Z01I01V01.Controls.GroupKey.None
        Me.lblMOTOCHAKU_SBT.GuideText = Nothing
        Me.lblMOTOCHAKU_SBT.Location = New System.Drawing.Point(10, 43)
        Me.lblMOTOCHAKU_SBT.Name = "lblMOTOCHAKU_SBT"
        Me.lblMOTOCHAKU_SBT.Size = New System.Drawing.Size(59, 12)
        Me.lblMOTOCHAKU_SBT.TabIndex = 114
        Me.lblMOTOCHAKU_SBT.Text = "元／着払："
        Me.lblMOTOCHAKU_SBT.Value = "元／着払："
        '
        'LabelEx1
        '
        Me.LabelEx1.AutoSize = True
        Me.LabelEx1.Group = jp.pelrora.LabelPrintClient.Z01I01V01.Controls.GroupKey.None
        Me.LabelEx1.GuideText = Nothing
        Me.LabelEx1.Location = New System.Drawing.Point(10, 19)
        Me.LabelEx1.Name = "LabelEx1"
        Me.LabelEx1.Size = New System.Drawing.Size(35, 12)
        Me.LabelEx1.TabIndex = 114
        Me.LabelEx1.Text = "種別："
        Me.LabelEx1.Value = "種別："
        '
        'txtHAITATSUSHITEI_YMD1
        '
        Me.txtHAITATSUSHITEI_YMD1.BackColor = System.Drawing.Color.White
        Me.txtHAITATSUSHITEI_YMD1.BgColor = System.Drawing.Color.White
        Me.txtHAITATSUSHITEI_YMD1.CanCustomilze = True
        Me.txtHAITATSUSHITEI_YMD1.DateFormat = jp.pelrora.LabelPrintClient.Z01I01V01.Controls.NH_DateTimeFormat.YYYYMMDD
        Me.txtHAITATSUSHITEI_YMD1.FocusColor = System.Drawing.Color.LightBlue
        Me.txtHAITATSUSHITEI_YMD1.Format = Nothing
        Me.txtHAITATSUSHITEI_YMD1.Group = jp.pelrora.LabelPrintClient.Z01I01V01.Controls.GroupKey.LIST
        Me.txtHAITATSUSHITEI_YMD1.GuideText = Nothing
        Me.txtHAITATSUSHITEI_YMD1.HighLightText = True
        Me.txtHAITATSUSHITEI_YMD1.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtHAITATSUSHITEI_YMD1.IsRequired = False
        Me.txtHAITATSUSHITEI_YMD1.LinkLabelControl = Nothing
        Me.txtHAITATSUSHITEI_YMD1.Location = New System.Drawing.Point(81, 65)
        Me.txtHAITATSUSHITEI_YMD1.MaxLength = 8
        Me.txtHAITATSUSHITEI_YMD1.Name = "txtHAITATSUSHITEI_YMD1"
        Me.txtHAITATSUSHITEI_YMD1.Size = New System.Drawing.Size(78, 19)
        Me.txtHAITATSUSHITEI_YMD1.TabIndex = 26
        Me.txtHAITATSUSHITEI_YMD1.Value = ""
        '
        'chkHOREI_SBT2
        '
        Me.chkHOREI_SBT2.AutoSize = True
        Me.chkHOREI_SBT2.CanCustomilze = True
        Me.chkHOREI_SBT2.Group = jp.pelrora.LabelPrintClient.Z01I01V01.Controls.GroupKey.LIST
        Me.chkHOREI_SBT2.GuideText = Nothing
        Me.chkHOREI_SBT2.Location = New System.Drawing.Point(736, 42)
        Me.chkHOREI_SBT2.Name = "chkHOREI_SBT2"
        Me.chkHOREI_SBT2.Size = New System.Drawing.Size(48, 16)
        Me.chkHOREI_SBT2.TabIndex = 25
        Me.chkHOREI_SBT2.Text = "冷凍"
        Me.chkHOREI_SBT2.UseVisualStyleBackColor = True
        Me.chkHOREI_SBT2.Value = False
        '
        'chkKAKITOME_SECURITY_SBT2_1
        '
        Me.chkKAKITOME_SECURITY_SBT2_1.AutoSize = True
        Me.chkKAKITOME_SECURITY_SBT2_1.CanCustomilze = True
        Me.chkKAKITOME_SECURITY_SBT2_1.Group = jp.pelrora.LabelPrintClient.Z01I01V01.Controls.GroupKey.LIST
        Me.chkKAKITOME_SECURITY_SBT2_1.GuideText = Nothing
        Me.chkKAKITOME_SECURITY_SBT2_1.Location = New System.Drawing.Point(404, 42)
        Me.chkKAKITOME_SECURITY_SBT2_1.Name = "chkKAKITOME_SECURITY_SBT2_1"
        Me.chkKAKITOME_SECURITY_SBT2_1.Size = New System.Drawing.Size(42, 16)
        Me.chkKAKITOME_SECURITY_SBT2_1.TabIndex = 22
        Me.chkKAKITOME_SECURITY_SBT2_1.Text = "あり"
        Me.chkKAKITOME_SECURITY_SBT2_1.UseVisualStyleBackColor = True
        Me.chkKAKITOME_SECURITY_SBT2_1.Value = False
        '
        'chkMOTOCHAKU_SBT2
        '
        Me.chkMOTOCHAKU_SBT2.AutoSize = True
        Me.chkMOTOCHAKU_SBT2.CanCustomilze = True
        Me.chkMOTOCHAKU_SBT2.Group = jp.pelrora.LabelPrintClient.Z01I01V01.Controls.GroupKey.LIST
        Me.chkMOTOCHAKU_SBT2.GuideText = Nothing
        Me.chkMOTOCHAKU_SBT2.Location = New System.Drawing.Point(198, 42)
        Me.chkMOTOCHAKU_SBT2.Name = "chkMOTOCHAKU_SBT2"
        Me.chkMOTOCHAKU_SBT2.Size = New System.Drawing.Size(48, 16)
        Me.chkMOTOCHAKU_SBT2.TabIndex = 20
        Me.chkMOTOCHAKU_SBT2.Text = "代引"
        Me.chkMOTOCHAKU_SBT2.UseVisualStyleBackColor = True
        Me.chkMOTOCHAKU_SBT2.Value = False
        '
        'chkHOREI_SBT1
        '
        Me.chkHOREI_SBT1.AutoSize = True
        Me.chkHOREI_SBT1.CanCustomilze = True
        Me.chkHOREI_SBT1.Group = jp.pelrora.LabelPrintClient.Z01I01V01.Controls.GroupKey.LIST
        Me.chkHOREI_SBT1.GuideText = Nothing
        Me.chkHOREI_SBT1.Location = New System.Drawing.Point(669, 42)
        Me.chkHOREI_SBT1.Name = "chkHOREI_SBT1"
        Me.chkHOREI_SBT1.Size = New System.Drawing.Size(52, 16)
        Me.chkHOREI_SBT1.TabIndex = 24
        Me.chkHOREI_SBT1.Text = "チルド"
        Me.chkHOREI_SBT1.UseVisualStyleBackColor = True
        Me.chkHOREI_SBT1.Value = False
        '
        'lblHAITATSUSHITEI_ZON_KBN1
        '
        Me.lblHAITATSUSHITEI_ZON_KBN1.AutoSize = True
        Me.lblHAITATSUSHITEI_ZON_KBN1.Group = jp.pelrora.LabelPrintClient.Z01I01V01.Controls.GroupKey.None
        Me.lblHAITATSUSHITEI_ZON_KBN1.GuideText = Nothing
        Me.lblHAITATSUSHITEI_ZON_KBN1.Location = New System.Drawing.Point(277, 68)
        Me.lblHAITATSUSHITEI_ZON_KBN1.Name = "lblHAITATSUSHITEI_ZON_KBN1"
        Me.lblHAITATSUSHITEI_ZON_KBN1.Size = New System.Drawing.Size(65, 12)
        Me.lblHAITATSUSHITEI_ZON_KBN1.TabIndex = 25
        Me.lblHAITATSUSHITEI_ZON_KBN1.Text = "配達時間帯"
        Me.lblHAITATSUSHITEI_ZON_KBN1.Value = "配達時間帯"
        '
        'cmbHAITATSUSHITEI_ZON_KBN1
        '
        Me.cmbHAITATSUSHITEI_ZON_KBN1.BackColor = System.Drawing.Color.White
        Me.cmbHAITATSUSHITEI_ZON_KBN1.BgColor = System.Drawing.Color.White
        Me.cmbHAITATSUSHITEI_ZON_KBN1.CanCustomilze = True
        Me.cmbHAITATSUSHITEI_ZON_KBN1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbHAITATSUSHITEI_ZON_KBN1.FocusColor = System.Drawing.Color.LightBlue
        Me.cmbHAITATSUSHITEI_ZON_KBN1.FormattingEnabled = True
        Me.cmbHAITATSUSHITEI_ZON_KBN1.Group = jp.pelrora.LabelPrintClient.Z01I01V01.Controls.GroupKey.LIST
        Me.cmbHAITATSUSHITEI_ZON_KBN1.GuideText = Nothing
        Me.cmbHAITATSUSHITEI_ZON_KBN1.IsRequired = False
        Me.cmbHAITATSUSHITEI_ZON_KBN1.KBN_NAME = "配達時間帯区分"
        Me.cmbHAITATSUSHITEI_ZON_KBN1.Location = New System.Drawing.Point(346, 65)
        Me.cmbHAITATSUSHITEI_ZON_KBN1.Name = "cmbHAITATSUSHITEI_ZON_KBN1"
        Me.cmbHAITATSUSHITEI_ZON_KBN1.Size = New System.Drawing.Size(154, 20)
        Me.cmbHAITATSUSHITEI_ZON_KBN1.TabIndex = 27
        Me.cmbHAITATSUSHITEI_ZON_KBN1.Value = ""
        '
        'chkKAKITOME_SECURITY_SBT2_0
        '
        Me.chkKAKITOME_SECURITY_SBT2_0.AutoSize = True
        Me.chkKAKITOME_SECURITY_SBT2_0.CanCustomilze = True
        Me.chkKAKITOME_SECURITY_SBT2_0.Group = jp.pelrora.LabelPrintClient.Z01I01V01.Controls.GroupKey.LIST
        Me.chkKAKITOME_SECURITY_SBT2_0.GuideText = Nothing
        Me.chkKAKITOME_SECURITY_SBT2_0.Location = New System.Drawing.Point(346, 42)
        Me.chkKAKITOME_SECURITY_SBT2_0.Name = "chkKAKITOME_SECURITY_SBT2_0"
        Me.chkKAKITOME_SECURITY_SBT2_0.Size = New System.Drawing.Size(43, 16)
        Me.chkKAKITOME_SECURITY_SBT2_0.TabIndex = 21
        Me.chkKAKITOME_SECURITY_SBT2_0.Text = "なし"
        Me.chkKAKITOME_SECURITY_SBT2_0.UseVisualStyleBackColor = True
        Me.chkKAKITOME_SECURITY_SBT2_0.Value = False
        '
        'chkHOREI_SBT0
        '
        Me.chkHOREI_SBT0.AutoSize = True
        Me.chkHOREI_SBT0.CanCustomilze = True
        Me.chkHOREI_SBT0.Group = jp.pelrora.LabelPrintClient.Z01I01V01.Controls.GroupKey.LIST
        Me.chkHOREI_SBT0.GuideText = Nothing
        Me.chkHOREI_SBT0.Location = New System.Drawing.Point(611, 42)
        Me.chkHOREI_SBT0.Name = "chkHOREI_SBT0"
        Me.chkHOREI_SBT0.Size = New System.Drawing.Size(43, 16)
        Me.chkHOREI_SBT0.TabIndex = 23
        Me.chkHOREI_SBT0.Text = "なし"
        Me.chkHOREI_SBT0.UseVisualStyleBackColor = True
        Me.chkHOREI_SBT0.Value = False
        '
        'chkMOTOCHAKU_SBT1
        '
        Me.chkMOTOCHAKU_SBT1.AutoSize = True
        Me.chkMOTOCHAKU_SBT1.CanCustomilze = True
        Me.chkMOTOCHAKU_SBT1.Group = jp.pelrora.LabelPrintClient.Z01I01V01.Controls.GroupKey.LIST
        Me.chkMOTOCHAKU_SBT1.GuideText = Nothing
        Me.chkMOTOCHAKU_SBT1.Location = New System.Drawing.Point(139, 42)
        Me.chkMOTOCHAKU_SBT1.Name = "chkMOTOCHAKU_SBT1"
        Me.chkMOTOCHAKU_SBT1.Size = New System.Drawing.Size(48, 16)
        Me.chkMOTOCHAKU_SBT1.TabIndex = 19
        Me.chkMOTOCHAKU_SBT1.Text = "着払"
        Me.chkMOTOCHAKU_SBT1.UseVisualStyleBackColor = True
        Me.chkMOTOCHAKU_SBT1.Value = False
        '
        'chkMOTOCHAKU_SBT0
        '
        Me.chkMOTOCHAKU_SBT0.AutoSize = True
        Me.chkMOTOCHAKU_SBT0.CanCustomilze = True
        Me.chkMOTOCHAKU_SBT0.Group = jp.pelrora.LabelPrintClient.Z01I01V01.Controls.GroupKey.LIST
        Me.chkMOTOCHAKU_SBT0.GuideText = Nothing
        Me.chkMOTOCHAKU_SBT0.Location = New System.Drawing.Point(81, 42)
        Me.chkMOTOCHAKU_SBT0.Name = "chkMOTOCHAKU_SBT0"
        Me.chkMOTOCHAKU_SBT0.Size = New System.Drawing.Size(48, 16)
        Me.chkMOTOCHAKU_SBT0.TabIndex = 18
        Me.chkMOTOCHAKU_SBT0.Text = "元払"
        Me.chkMOTOCHAKU_SBT0.UseVisualStyleBackColor = True
        Me.chkMOTOCHAKU_SBT0.Value = False
        '
        'chkYUBIN_SBT0
        '
        Me.chkYUBIN_SBT0.AutoSize = True
        Me.chkYUBIN_SBT0.CanCustomilze = True
        Me.chkYUBIN_SBT0.Group = jp.pelrora.LabelPrintClient.Z01I01V01.Controls.GroupKey.LIST
        Me.chkYUBIN_SBT0.GuideText = Nothing
        Me.chkYUBIN_SBT0.Location = New System.Drawing.Point(81, 18)
        Me.chkYUBIN_SBT0.Name = "chkYUBIN_SBT0"
        Me.chkYUBIN_SBT0.Size = New System.Drawing.Size(66, 16)
        Me.chkYUBIN_SBT0.TabIndex = 17
        Me.chkYUBIN_SBT0.Text = "ゆうパック"
        Me.chkYUBIN_SBT0.UseVisualStyleBackColor = True
        Me.chkYUBIN_SBT0.Value = False
        '
        'lblSHIWAKE_NO
        '
        Me.lblSHIWAKE_NO.AutoSize = True
        Me.lblSHIWAKE_NO.Group = jp.pelrora.LabelPrintClient.Z01I01V01.Controls.GroupKey.None
        Me.lblSHIWAKE_NO.GuideText = Nothing
        Me.lblSHIWAKE_NO.Location = New System.Drawing.Point(541, 68)
        Me.lblSHIWAKE_NO.Name = "lblSHIWAKE_NO"
        Me.lblSHIWAKE_NO.Size = New System.Drawing.Size(53, 12)
        Me.lblSHIWAKE_NO.TabIndex = 17
        Me.lblSHIWAKE_NO.Text = "仕分番号"
        Me.lblSHIWAKE_NO.Value = "仕分番号"
        '
        'txtSHIWAKE_NO_TO
        '
        Me.txtSHIWAKE_NO_TO.AllowSpace = False
        Me.txtSHIWAKE_NO_TO.BackColor = System.Drawing.Color.White
        Me.txtSHIWAKE_NO_TO.BgColor = System.Drawing.Color.White
        Me.txtSHIWAKE_NO_TO.CanCustomilze = True
        Me.txtSHIWAKE_NO_TO.FocusColor = System.Drawing.Color.LightBlue
        Me.txtSHIWAKE_NO_TO.Format = Nothing
        Me.txtSHIWAKE_NO_TO.Group = jp.pelrora.LabelPrintClient.Z01I01V01.Controls.GroupKey.LIST
        Me.txtSHIWAKE_NO_TO.GuideText = Nothing
        Me.txtSHIWAKE_NO_TO.HighLightText = True
        Me.txtSHIWAKE_NO_TO.IsRequired = False
        Me.txtSHIWAKE_NO_TO.LinkLabelControl = Nothing
        Me.txtSHIWAKE_NO_TO.Location = New System.Drawing.Point(709, 64)
        Me.txtSHIWAKE_NO_TO.Name = "txtSHIWAKE_NO_TO"
        Me.txtSHIWAKE_NO_TO.Size = New System.Drawing.Size(69, 19)
        Me.txtSHIWAKE_NO_TO.TabIndex = 29
        Me.txtSHIWAKE_NO_TO.Value = ""
        '
        'txtSHIWAKE_NO_FR
        '
        Me.txtSHIWAKE_NO_FR.AllowSpace = False
        Me.txtSHIWAKE_NO_FR.BackColor = System.Drawing.Color.White
        Me.txtSHIWAKE_NO_FR.BgColor = System.Drawing.Color.White
        Me.txtSHIWAKE_NO_FR.CanCustomilze = True
        Me.txtSHIWAKE_NO_FR.FocusColor = System.Drawing.Color.LightBlue
        Me.txtSHIWAKE_NO_FR.Format = Nothing
        Me.txtSHIWAKE_NO_FR.Group = jp.pelrora.LabelPrintClient.Z01I01V01.Controls.GroupKey.LIST
        Me.txtSHIWAKE_NO_FR.GuideText = Nothing
        Me.txtSHIWAKE_NO_FR.HighLightText = True
        Me.txtSHIWAKE_NO_FR.IsRequired = False
        Me.txtSHIWAKE_NO_FR.LinkLabelControl = Nothing
        Me.txtSHIWAKE_NO_FR.Location = New System.Drawing.Point(611, 64)
        Me.txtSHIWAKE_NO_FR.Name = "txtSHIWAKE_NO_FR"
        Me.txtSHIWAKE_NO_FR.Size = New System.Drawing.Size(69, 19)
        Me.txtSHIWAKE_NO_FR.TabIndex = 28
        Me.txtSHIWAKE_NO_FR.Value = ""
        '
        'lblFurikana
        '
        Me.lblFurikana.AutoSize = True
        Me.lblFurikana.Group = jp.pelrora.LabelPrintClient.Z01I01V01.Controls.GroupKey.None
        Me.lblFurikana.GuideText = Nothing
        Me.lblFurikana.Location = New System.Drawing.Point(7, 5)
        Me.lblFurikana.Name = "lblFurikana"
        Me.lblFurikana.Size = New System.Drawing.Size(53, 12)
        Me.lblFurikana.TabIndex = 101
        Me.lblFurikana.Text = "顧客住所"
        Me.lblFurikana.Value = "顧客住所"
        '
        'txtKOKYAKU_ADR
        '
        Me.txtKOKYAKU_ADR.AllowSpace = False
        Me.txtKOKYAKU_ADR.BackColor = System.Drawing.Color.White
        Me.txtKOKYAKU_ADR.BgColor = System.Drawing.Color.White
        Me.txtKOKYAKU_ADR.CanCustomilze = True
        Me.txtKOKYAKU_ADR.FocusColor = System.Drawing.Color.LightBlue
        Me.txtKOKYAKU_ADR.Format = Nothing
        Me.txtKOKYAKU_ADR.Group = jp.pelrora.LabelPrintClient.Z01I01V01.Controls.GroupKey.LIST
        Me.txtKOKYAKU_ADR.GuideText = Nothing
        Me.txtKOKYAKU_ADR.HighLightText = True
        Me.txtKOKYAKU_ADR.IsRequired = False
        Me.txtKOKYAKU_ADR.LinkLabelControl = Nothing
        Me.txtKOKYAKU_ADR.Location = New System.Drawing.Point(81, 2)
        Me.txtKOKYAKU_ADR.Name = "txtKOKYAKU_ADR"
        Me.txtKOKYAKU_ADR.Size = New System.Drawing.Size(178, 19)
        Me.txtKOKYAKU_ADR.TabIndex = 13
        Me.txtKOKYAKU_ADR.Value = ""
        '
        'txtMAIL_ADR
        '
        Me.txtMAIL_ADR.AllowSpace = False
        Me.txtMAIL_ADR.BackColor = System.Drawing.Color.White
        Me.txtMAIL_ADR.BgColor = System.Drawing.Color.White
        Me.txtMAIL_ADR.CanCustomilze = True
        Me.txtMAIL_ADR.FocusColor = System.Drawing.Color.LightBlue
        Me.txtMAIL_ADR.Format = Nothing
        Me.txtMAIL_ADR.Group = jp.pelrora.LabelPrintClient.Z01I01V01.Controls.GroupKey.LIST
        Me.txtMAIL_ADR.GuideText = Nothing
        Me.txtMAIL_ADR.HighLightText = True
        Me.txtMAIL_ADR.IsRequired = False
        Me.txtMAIL_ADR.LinkLabelControl = Nothing
        Me.txtMAIL_ADR.Location = New System.Drawing.Point(455, 26)
        Me.txtMAIL_ADR.Name = "txtMAIL_ADR"
        Me.txtMAIL_ADR.Size = New System.Drawing.Size(236, 19)
        Me.txtMAIL_ADR.TabIndex = 15
        Me.txtMAIL_ADR.Tag = "Aa9S"
        Me.txtMAIL_ADR.Value = ""
        '
        'lblInlineNo
        '
        Me.lblInlineNo.AutoSize = True
        Me.lblInlineNo.Group = jp.pelrora.LabelPrintClient.Z01I01V01.Controls.GroupKey.None
        Me.lblInlineNo.GuideText = Nothing
        Me.lblInlineNo.Location = New System.Drawing.Point(339, 29)
        Me.lblInlineNo.Name = "lblInlineNo"
        Me.lblInlineNo.Size = New System.Drawing.Size(69, 12)
        Me.lblInlineNo.TabIndex = 104
        Me.lblInlineNo.Text = "メールアドレス"
        Me.lblInlineNo.Value = "メールアドレス"
        '
        'lblMail
        '
        Me.lblMail.AutoSize = True
        Me.lblMail.Group = jp.pelrora.LabelPrintClient.Z01I01V01.Controls.GroupKey.None
        Me.lblMail.GuideText = Nothing
        Me.lblMail.Location = New System.Drawing.Point(43, 29)
        Me.lblMail.Name = "lblMail"
        Me.lblMail.Size = New System.Drawing.Size(17, 12)
        Me.lblMail.TabIndex = 103
        Me.lblMail.Text = "〒"
        Me.lblMail.Value = "〒"
        '
        'txtJYUCHU_NO
        '
        Me.txtJYUCHU_NO.AllowSpace = False
        Me.txtJYUCHU_NO.BackColor = System.Drawing.Color.White
        Me.txtJYUCHU_NO.BgColor = System.Drawing.Color.White
        Me.txtJYUCHU_NO.CanCustomilze = True
        Me.txtJYUCHU_NO.FocusColor = System.Drawing.Color.LightBlue
        Me.txtJYUCHU_NO.Format = Nothing
        Me.txtJYUCHU_NO.Group = jp.pelrora.LabelPrintClient.Z01I01V01.Controls.GroupKey.LIST
        Me.txtJYUCHU_NO.GuideText = Nothing
        Me.txtJYUCHU_NO.HighLightText = True
        Me.txtJYUCHU_NO.IsRequired = False
        Me.txtJYUCHU_NO.LinkLabelControl = Nothing
        Me.txtJYUCHU_NO.Location = New System.Drawing.Point(81, 51)
        Me.txtJYUCHU_NO.Name = "txtJYUCHU_NO"
        Me.txtJYUCHU_NO.Size = New System.Drawing.Size(110, 19)
        Me.txtJYUCHU_NO.TabIndex = 16
        Me.txtJYUCHU_NO.Value = ""
        '
        'lblFaxNo
        '
        Me.lblFaxNo.AutoSize = True
        Me.lblFaxNo.Group = jp.pelrora.LabelPrintClient.Z01I01V01.Controls.GroupKey.None
        Me.lblFaxNo.GuideText = Nothing
        Me.lblFaxNo.Location = New System.Drawing.Point(7, 53)
        Me.lblFaxNo.Name = "lblFaxNo"
        Me.lblFaxNo.Size = New System.Drawing.Size(53, 12)
        Me.lblFaxNo.TabIndex = 105
        Me.lblFaxNo.Text = "受注番号"
        Me.lblFaxNo.Value = "受注番号"
        '
        'pnlGrid
        '
        Me.pnlGrid.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.pnlGrid.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlGrid.Controls.Add(Me.Panel2)
        Me.pnlGrid.Controls.Add(Me.Panel1)
        Me.pnlGrid.Location = New System.Drawing.Point(3, 275)
        Me.pnlGrid.Name = "pnlGrid"
        Me.pnlGrid.Size = New System.Drawing.Size(1004, 216)
        Me.pnlGrid.TabIndex = 5
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.frgGrid)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel2.Location = New System.Drawing.Point(0, 18)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(1002, 196)
        Me.Panel2.TabIndex = 29
        '
        'frgGrid
        '
        Me.frgGrid.AllCheckBox = Nothing
        Me.frgGrid.AllowDragging = C1.Win.C1FlexGrid.AllowDraggingEnum.None
        Me.frgGrid.AutoGenerateColumns = False
        Me.frgGrid.ColumnInfo = resources.GetString("frgGrid.ColumnInfo")
        Me.frgGrid.Dock = System.Windows.Forms.DockStyle.Fill
        Me.frgGrid.Group = jp.pelrora.LabelPrintClient.Z01I01V01.Controls.GroupKey.LIST
        Me.frgGrid.GuideText = Nothing
        Me.frgGrid.KeyActionEnter = C1.Win.C1FlexGrid.KeyActionEnum.MoveAcrossOut
        Me.frgGrid.Location = New System.Drawing.Point(0, 0)
        Me.frgGrid.Margin = New System.Windows.Forms.Padding(0)
        Me.frgGrid.Name = "frgGrid"
        Me.frgGrid.Rows.Count = 13
        Me.frgGrid.Rows.DefaultSize = 18
        Me.frgGrid.ScrollOptions = C1.Win.C1FlexGrid.ScrollFlags.DelayedScroll
        Me.frgGrid.SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.ListBox
        Me.frgGrid.Size = New System.Drawing.Size(1002, 196)
        Me.frgGrid.StyleInfo = resources.GetString("frgGrid.StyleInfo")
        Me.frgGrid.TabIndex = 0
        Me.frgGrid.Value = Nothing
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.lblRowCnt)
        Me.Panel1.Controls.Add(Me.lblSelectedCnt)
        Me.Panel1.Controls.Add(Me.chkAll)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(1002, 18)
        Me.Panel1.TabIndex = 28
        '
        'lblRowCnt
        '
        Me.lblRowCnt.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblRowCnt.Font = New System.Drawing.Font("MS UI Gothic", 9.0!)
        Me.lblRowCnt.Group = jp.pelrora.LabelPrintClient.Z01I01V01.Controls.GroupKey.None
        Me.lblRowCnt.GuideText = Nothing
        Me.lblRowCnt.Location = New System.Drawing.Point(605, 4)
        Me.lblRowCnt.Margin = New System.Windows.Forms.Padding(0)
        Me.lblRowCnt.Name = "lblRowCnt"
        Me.lblRowCnt.Size = New System.Drawing.Size(187, 13)
        Me.lblRowCnt.TabIndex = 26
        Me.lblRowCnt.Text = "表示件数：999"
        Me.lblRowCnt.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblRowCnt.Value = "表示件数：999"
        '
        'lblSelectedCnt
        '
        Me.lblSelectedCnt.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblSelectedCnt.Font = New System.Drawing.Font("MS UI Gothic", 9.0!)
        Me.lblSelectedCnt.Group = jp.pelrora.LabelPrintClient.Z01I01V01.Controls.GroupKey.None
        Me.lblSelectedCnt.GuideText = Nothing
        Me.lblSelectedCnt.Location = New System.Drawing.Point(802, 4)
        Me.lblSelectedCnt.Margin = New System.Windows.Forms.Padding(0)
        Me.lblSelectedCnt.Name = "lblSelectedCnt"
        Me.lblSelectedCnt.Size = New System.Drawing.Size(187, 13)
        Me.lblSelectedCnt.TabIndex = 27
        Me.lblSelectedCnt.Text = "選択件数：999"
        Me.lblSelectedCnt.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblSelectedCnt.Value = "選択件数：999"
        '
        'chkAll
        '
        Me.chkAll.AutoSize = True
        Me.chkAll.CanCustomilze = True
        Me.chkAll.Group = jp.pelrora.LabelPrintClient.Z01I01V01.Controls.GroupKey.LIST
        Me.chkAll.GuideText = Nothing
        Me.chkAll.Location = New System.Drawing.Point(6, 3)
        Me.chkAll.Name = "chkAll"
        Me.chkAll.Size = New System.Drawing.Size(124, 16)
        Me.chkAll.TabIndex = 11
        Me.chkAll.Text = "すべて選択する。（&A）"
        Me.chkAll.UseVisualStyleBackColor = True
        Me.chkAll.Value = False
        '
        'Timer1
        '
        Me.Timer1.Interval = 60000
        '
        'CustomerDataInquiryForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1014, 687)
        Me.Controls.Add(Me.pnlHead)
        Me.FncCount = 7
        Me.Name = "CustomerDataInquiryForm"
        Me.ProgramName = "顧客データ照会"
        Me.Text = "Form1"
        Me.Controls.SetChildIndex(Me.pnlHead, 0)
        Me.pnlHead.ResumeLayout(False)
        Me.grpHead.ResumeLayout(False)
        Me.grpHead.PerformLayout()
        CType(Me.btnYMD_FR, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnYMD_TO, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnSHOHIN_NM, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LabelEx8, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblKOKYAKU_NM, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtYMD_FR, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtKOKYAKU_NM, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtYMD_TO, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnKOKYAKU_NM, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LabelEx7, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblLOGIN_USER_ID, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblSHOHIN_NM, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblPRINT_NO, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnClear, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnSearch, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtOKYAKUSAMA_KANRI_NO, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtSHOHIN_NM, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LabelEx4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblOKYAKUSAMA_KANRI_NO, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtTel, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblTel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpDetail.ResumeLayout(False)
        Me.pnlDetail.ResumeLayout(False)
        Me.pnlDetail.PerformLayout()
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        CType(Me.lblTODOKE_GROUP_NM, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnKOSHIN_YMD, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblKOSHIN_YMD, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblTODOKE_GROUP_CD, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtTODOKE_GROUP_CD, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtKOSHIN_YMD, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnTODOKE_GROUP_CD, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        CType(Me.lblSAKI_COM_MEMBER_ID, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblMOTO_COMMEMBER_ID, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        CType(Me.lblKAKITOME_SECURITY_SBT, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblHAITATSUSHITEI_SBT, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblDAIBIKI_SBT, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblYUBIN_SBT, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        CType(Me.lblKAKITOME_SECURITY_SBT2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblHOREI_SBT, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnHAITATSUSHITEI_YMD1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LabelEx19, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblHAITATSUSHITEI_YMD1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblMOTOCHAKU_SBT, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LabelEx1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtHAITATSUSHITEI_YMD1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblHAITATSUSHITEI_ZON_KBN1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblSHIWAKE_NO, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtSHIWAKE_NO_TO, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtSHIWAKE_NO_FR, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblFurikana, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtKOKYAKU_ADR, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtMAIL_ADR, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblInlineNo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblMail, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtJYUCHU_NO, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblFaxNo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlGrid.ResumeLayout(False)
        Me.Panel2.ResumeLayout(False)
        CType(Me.frgGrid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        CType(Me.lblRowCnt, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblSelectedCnt, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
