Partial Class UserGroupForm
    Inherits Z01I01V01.Forms.BaseSubForm


  'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
  'Windows フォーム デザイナを使用して変更できます。
  'コード エディタを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(UserGroupForm))
        Me.lblTitle = New System.Windows.Forms.Label
        Me.lblMemberID = New System.Windows.Forms.Label
        Me.lblGroup = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.lblUserNM = New System.Windows.Forms.Label
        Me.tabMain = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.TabControlEx
        Me.TabUser = New System.Windows.Forms.TabPage
        Me.PanelShow = New System.Windows.Forms.Panel
        Me.btnIttaigata = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.FunctionButton
        Me.btnConvenience = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.FunctionButton
        Me.CheckBoxEx1 = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.CheckBoxEx
        Me.GroupBox8 = New System.Windows.Forms.GroupBox
        Me.rdoInsatu04 = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.RadioButtonEx
        Me.rdoInsatu03 = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.RadioButtonEx
        Me.Label10 = New System.Windows.Forms.Label
        Me.GroupBox3 = New System.Windows.Forms.GroupBox
        Me.rdoSouSin04 = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.RadioButtonEx
        Me.rdoSouSin03 = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.RadioButtonEx
        Me.Label5 = New System.Windows.Forms.Label
        Me.GroupBox4 = New System.Windows.Forms.GroupBox
        Me.rdoRyouKin04 = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.RadioButtonEx
        Me.rdoRyouKin03 = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.RadioButtonEx
        Me.Label6 = New System.Windows.Forms.Label
        Me.txtMail = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.EditText
        Me.Label11 = New System.Windows.Forms.Label
        Me.GroupBox7 = New System.Windows.Forms.GroupBox
        Me.rdoSouSin08 = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.RadioButtonEx
        Me.rdoSouSin07 = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.RadioButtonEx
        Me.Label9 = New System.Windows.Forms.Label
        Me.GroupBox14 = New System.Windows.Forms.GroupBox
        Me.rdoLine02 = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.RadioButtonEx
        Me.rdoLine01 = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.RadioButtonEx
        Me.Label17 = New System.Windows.Forms.Label
        Me.GroupBox6 = New System.Windows.Forms.GroupBox
        Me.rdoInsatu02 = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.RadioButtonEx
        Me.rdoInsatu01 = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.RadioButtonEx
        Me.Label8 = New System.Windows.Forms.Label
        Me.GroupBox5 = New System.Windows.Forms.GroupBox
        Me.rdoSouSin06 = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.RadioButtonEx
        Me.rdoSouSin05 = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.RadioButtonEx
        Me.Label7 = New System.Windows.Forms.Label
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.rdoRyouKin02 = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.RadioButtonEx
        Me.rdoRyouKin01 = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.RadioButtonEx
        Me.Label3 = New System.Windows.Forms.Label
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.rdoSouSin02 = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.RadioButtonEx
        Me.rdoSouSin01 = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.RadioButtonEx
        Me.Label2 = New System.Windows.Forms.Label
        Me.btnDaihikikanrenSet = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.FunctionButton
        Me.Label1 = New System.Windows.Forms.Label
        Me.btnTodokesakiMukouMailSet = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.FunctionButton
        Me.txtLoginUserNM = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.EditText
        Me.grpHead = New System.Windows.Forms.GroupBox
        Me.lblSynPrintKahiKen1 = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.LabelEx
        Me.lblSyuPrintNumberingKen1 = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.LabelEx
        Me.lblSitenRenKahiKen1 = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.LabelEx
        Me.cmbSynPrintKahiKen = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.DropDown
        Me.cmbSitenRenKahiKen = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.DropDown
        Me.lblMHPLDTitle = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.LabelEx
        Me.lblMBLSDTitle = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.LabelEx
        Me.lblSynPrintKahiKen = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.LabelEx
        Me.lblSitenRenKahiKenValue = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.LabelEx
        Me.lblSynPrintKahiKenValue = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.LabelEx
        Me.lblSitenRenKahiKen = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.LabelEx
        Me.frgMHPLD = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.FlexGridEx
        Me.frgMBLSD = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.FlexGridEx
        Me.ForMotCodeCombo = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.DropDown
        Me.Label20 = New System.Windows.Forms.Label
        Me.Label19 = New System.Windows.Forms.Label
        Me.Label18 = New System.Windows.Forms.Label
        Me.lblSashidashiten = New System.Windows.Forms.Label
        Me.Label16 = New System.Windows.Forms.Label
        Me.lblForMotCd = New System.Windows.Forms.Label
        Me.lblLoginUserNmC = New System.Windows.Forms.Label
        Me.PanalMain = New System.Windows.Forms.Panel
        Me.btnInsert = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.FunctionButton
        Me.cmbLoginUserNM = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.DropDown
        Me.lblLoginUserNM = New System.Windows.Forms.Label
        Me.TabUser2 = New System.Windows.Forms.TabPage
        Me.PanelShow2 = New System.Windows.Forms.Panel
        Me.LabelEx8 = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.LabelEx
        Me.cmbTsuisekiNoTorikomi = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.DropDown
        Me.GroupBox13 = New System.Windows.Forms.GroupBox
        Me.txtCalZip = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.MaskedEditText
        Me.LabelEx14 = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.LabelEx
        Me.LabelEx6 = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.LabelEx
        Me.Panel2 = New System.Windows.Forms.Panel
        Me.rdoUnchinPrintKbn1 = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.RadioButtonEx
        Me.rdoUnchinPrintKbn0 = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.RadioButtonEx
        Me.btnCalZip = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.FunctionButton
        Me.txtShopNm = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.EditText
        Me.Panel3 = New System.Windows.Forms.Panel
        Me.rdoHassoKbn1 = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.RadioButtonEx
        Me.rdoHassoKbn2 = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.RadioButtonEx
        Me.LabelEx3 = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.LabelEx
        Me.LabelEx1 = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.LabelEx
        Me.LabelEx5 = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.LabelEx
        Me.LabelEx4 = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.LabelEx
        Me.GroupBox12 = New System.Windows.Forms.GroupBox
        Me.LabelEx9 = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.LabelEx
        Me.LabelEx2 = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.LabelEx
        Me.chkAnotherShopKbn = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.CheckBoxEx
        Me.lblAcceptName = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.LabelEx
        Me.LabelEx7 = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.LabelEx
        Me.txtAnotherShopNm = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.EditText
        Me.LabelEx12 = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.LabelEx
        Me.lblAcceptNo = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.LabelEx
        Me.LabelEx11 = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.LabelEx
        Me.LabelEx16 = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.LabelEx
        Me.GroupBox9 = New System.Windows.Forms.GroupBox
        Me.lblCustomerName = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.LabelEx
        Me.lblCustomerAddr = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.LabelEx
        Me.lblCustomerNo = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.LabelEx
        Me.LabelEx13 = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.LabelEx
        Me.LabelEx10 = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.LabelEx
        Me.txtWebPassword = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.EditText
        Me.Label15 = New System.Windows.Forms.Label
        Me.btnRyoKinSet = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.FunctionButton
        Me.lblKoKyakuData2 = New System.Windows.Forms.Label
        Me.lblKoKyakuData1 = New System.Windows.Forms.Label
        Me.btnKoKyakuDataRef = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.FunctionButton
        Me.txtKoKyakuData = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.EditText
        Me.txtWebUserId = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.EditText
        Me.Label14 = New System.Windows.Forms.Label
        Me.Label13 = New System.Windows.Forms.Label
        Me.PanalMain2 = New System.Windows.Forms.Panel
        Me.btnInsert2 = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.FunctionButton
        Me.cmbLoginUserNM2 = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.DropDown
        Me.Label12 = New System.Windows.Forms.Label
        Me.TabGroup = New System.Windows.Forms.TabPage
        Me.panelGroupBottom = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.CollapsePanel
        Me.grpUser = New System.Windows.Forms.GroupBox
        Me.flexUser = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.FlexGridEx
        Me.btnUserDelete = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.FunctionButton
        Me.btnUserADD = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.FunctionButton
        Me.grpHeadSet = New System.Windows.Forms.GroupBox
        Me.cmbRecord = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.DropDown
        Me.cmbGoods = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.DropDown
        Me.cmbCustomer = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.DropDown
        Me.lblRecord = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.LabelEx
        Me.lblGoods = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.LabelEx
        Me.lblCustomer = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.LabelEx
        Me.txtGroupNM = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.EditText
        Me.GroupNameSubLabel = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.LabelEx
        Me.panelGroupTop = New System.Windows.Forms.Panel
        Me.btnInsertGroup = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.FunctionButton
        Me.cmbGroupNM = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.DropDown
        Me.lblGroupNM = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.LabelEx
        Me.TabPassword = New System.Windows.Forms.TabPage
        Me.lblGrpId = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.LabelEx
        Me.PanelPsw = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.CollapsePanel
        Me.txtPswConfirm = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.EditText
        Me.txtPswNew = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.EditText
        Me.txtPswBefore = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.EditText
        Me.lblPswConfirm = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.LabelEx
        Me.lblPswNew = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.LabelEx
        Me.lblPswOld = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.LabelEx
        Me.PasswordStatusCombo = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.DropDown
        Me.PasswordStatusLabel = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.LabelEx
        Me.lblPswTitle = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.LabelEx
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.btnClose = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.FunctionButton
        Me.btnLogin = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.FunctionButton
        Me.btnDelete = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.FunctionButton
        Me.btnRecover = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.FunctionButton
        Me.tabMain.SuspendLayout()
        Me.TabUser.SuspendLayout()
        Me.PanelShow.SuspendLayout()
        CType(Me.btnIttaigata, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnConvenience, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox8.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        CType(Me.txtMail, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox7.SuspendLayout()
        Me.GroupBox14.SuspendLayout()
        Me.GroupBox6.SuspendLayout()
        Me.GroupBox5.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        CType(Me.btnDaihikikanrenSet, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnTodokesakiMukouMailSet, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtLoginUserNM, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpHead.SuspendLayout()
        CType(Me.lblSynPrintKahiKen1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblSyuPrintNumberingKen1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblSitenRenKahiKen1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblMHPLDTitle, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblMBLSDTitle, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblSynPrintKahiKen, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblSitenRenKahiKenValue, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblSynPrintKahiKenValue, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblSitenRenKahiKen, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.frgMHPLD, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.frgMBLSD, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanalMain.SuspendLayout()
        CType(Me.btnInsert, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabUser2.SuspendLayout()
        Me.PanelShow2.SuspendLayout()
        CType(Me.LabelEx8, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox13.SuspendLayout()
        CType(Me.LabelEx14, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LabelEx6, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel2.SuspendLayout()
        CType(Me.btnCalZip, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtShopNm, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel3.SuspendLayout()
        CType(Me.LabelEx3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LabelEx1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LabelEx5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LabelEx4, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox12.SuspendLayout()
        CType(Me.LabelEx9, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LabelEx2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblAcceptName, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LabelEx7, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtAnotherShopNm, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LabelEx12, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblAcceptNo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LabelEx11, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LabelEx16, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox9.SuspendLayout()
        CType(Me.lblCustomerName, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblCustomerAddr, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblCustomerNo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LabelEx13, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LabelEx10, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtWebPassword, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnRyoKinSet, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnKoKyakuDataRef, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtKoKyakuData, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtWebUserId, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanalMain2.SuspendLayout()
        CType(Me.btnInsert2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabGroup.SuspendLayout()
        Me.panelGroupBottom.SuspendLayout()
        Me.grpUser.SuspendLayout()
        CType(Me.flexUser, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnUserDelete, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnUserADD, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpHeadSet.SuspendLayout()
        CType(Me.lblRecord, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblGoods, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblCustomer, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtGroupNM, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GroupNameSubLabel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.panelGroupTop.SuspendLayout()
        CType(Me.btnInsertGroup, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblGroupNM, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPassword.SuspendLayout()
        CType(Me.lblGrpId, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelPsw.SuspendLayout()
        CType(Me.txtPswConfirm, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtPswNew, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtPswBefore, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblPswConfirm, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblPswNew, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblPswOld, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PasswordStatusLabel, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblPswTitle, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        CType(Me.btnClose, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnLogin, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnDelete, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnRecover, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lblTitle
        '
        Me.lblTitle.AutoSize = True
        Me.lblTitle.Font = New System.Drawing.Font("MS UI Gothic", 19.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblTitle.Location = New System.Drawing.Point(12, 11)
        Me.lblTitle.Name = "lblTitle"
        Me.lblTitle.Size = New System.Drawing.Size(209, 26)
        Me.lblTitle.TabIndex = 0
        Me.lblTitle.Text = FORM_NM
        '
        'lblMemberID
        '
        Me.lblMemberID.AutoSize = True
        Me.lblMemberID.Location = New System.Drawing.Point(26, 52)
        Me.lblMemberID.Name = "lblMemberID"
        Me.lblMemberID.Size = New System.Drawing.Size(46, 12)
        Me.lblMemberID.TabIndex = 1
        Me.lblMemberID.Text = "会員ID："
        '
        'lblGroup
        '
        Me.lblGroup.AutoSize = True
        Me.lblGroup.Location = New System.Drawing.Point(26, 76)
        Me.lblGroup.Name = "lblGroup"
        Me.lblGroup.Size = New System.Drawing.Size(49, 12)
        Me.lblGroup.TabIndex = 2
        Me.lblGroup.Text = "グループ："
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(35, 82)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(0, 12)
        Me.Label4.TabIndex = 3
        '
        'lblUserNM
        '
        Me.lblUserNM.AutoSize = True
        Me.lblUserNM.Location = New System.Drawing.Point(26, 100)
        Me.lblUserNM.Name = "lblUserNM"
        Me.lblUserNM.Size = New System.Drawing.Size(51, 12)
        Me.lblUserNM.TabIndex = 5
        Me.lblUserNM.Text = "ユーザー："
        '
        'tabMain
        '
        Me.tabMain.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tabMain.Controls.Add(Me.TabUser)
        Me.tabMain.Controls.Add(Me.TabUser2)
        Me.tabMain.Controls.Add(Me.TabGroup)
        Me.tabMain.Controls.Add(Me.TabPassword)
        Me.tabMain.Group = CType(0, jp.pelrora.LabelPrintClient.Z01I01V01.Controls.GroupKey)
        Me.tabMain.GuideText = Nothing
        Me.tabMain.Location = New System.Drawing.Point(15, 113)
        Me.tabMain.Name = "tabMain"
        Me.tabMain.SelectedIndex = 0
        Me.tabMain.Size = New System.Drawing.Size(989, 516)
        Me.tabMain.SizeMode = System.Windows.Forms.TabSizeMode.Fixed
        Me.tabMain.TabIndex = 6
        Me.tabMain.Value = ""
        '
        'TabUser
        '
        Me.TabUser.BackColor = System.Drawing.SystemColors.Control
        Me.TabUser.Controls.Add(Me.PanelShow)
        Me.TabUser.Controls.Add(Me.PanalMain)
        Me.TabUser.Location = New System.Drawing.Point(4, 22)
        Me.TabUser.Name = "TabUser"
        Me.TabUser.Padding = New System.Windows.Forms.Padding(3)
        Me.TabUser.Size = New System.Drawing.Size(981, 490)
        Me.TabUser.TabIndex = 0
        Me.TabUser.Text = "ユーザー管理①"
        '
        'PanelShow
        '
        Me.PanelShow.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PanelShow.Controls.Add(Me.btnIttaigata)
        Me.PanelShow.Controls.Add(Me.btnConvenience)
        Me.PanelShow.Controls.Add(Me.CheckBoxEx1)
        Me.PanelShow.Controls.Add(Me.GroupBox8)
        Me.PanelShow.Controls.Add(Me.GroupBox4)
        Me.PanelShow.Controls.Add(Me.txtMail)
        Me.PanelShow.Controls.Add(Me.Label11)
        Me.PanelShow.Controls.Add(Me.GroupBox7)
        Me.PanelShow.Controls.Add(Me.GroupBox14)
        Me.PanelShow.Controls.Add(Me.GroupBox6)
        Me.PanelShow.Controls.Add(Me.GroupBox5)
        Me.PanelShow.Controls.Add(Me.GroupBox2)
        Me.PanelShow.Controls.Add(Me.GroupBox1)
        Me.PanelShow.Controls.Add(Me.btnDaihikikanrenSet)
        Me.PanelShow.Controls.Add(Me.Label1)
        Me.PanelShow.Controls.Add(Me.btnTodokesakiMukouMailSet)
        Me.PanelShow.Controls.Add(Me.txtLoginUserNM)
        Me.PanelShow.Controls.Add(Me.grpHead)
        Me.PanelShow.Controls.Add(Me.ForMotCodeCombo)
        Me.PanelShow.Controls.Add(Me.Label20)
        Me.PanelShow.Controls.Add(Me.Label19)
        Me.PanelShow.Controls.Add(Me.Label18)
        Me.PanelShow.Controls.Add(Me.lblSashidashiten)
        Me.PanelShow.Controls.Add(Me.Label16)
        Me.PanelShow.Controls.Add(Me.lblForMotCd)
        Me.PanelShow.Controls.Add(Me.lblLoginUserNmC)
        Me.PanelShow.Location = New System.Drawing.Point(6, 54)
        Me.PanelShow.Name = "PanelShow"
        Me.PanelShow.Size = New System.Drawing.Size(969, 424)
        Me.PanelShow.TabIndex = 4
        '
        'btnIttaigata
        '
        Me.btnIttaigata.Assembly = ""
        Me.btnIttaigata.CanCustomilze = True
        Me.btnIttaigata.Group = CType(0, jp.pelrora.LabelPrintClient.Z01I01V01.Controls.GroupKey)
        Me.btnIttaigata.GuideText = Nothing
        Me.btnIttaigata.Location = New System.Drawing.Point(802, 108)
        Me.btnIttaigata.Method = "420107S07P01V01"
        Me.btnIttaigata.Name = "btnIttaigata"
        Me.btnIttaigata.Parameter = ""
        Me.btnIttaigata.Size = New System.Drawing.Size(158, 27)
        Me.btnIttaigata.TabIndex = 19
        Me.btnIttaigata.Text = "商品データ消費税設定"
        Me.btnIttaigata.UseVisualStyleBackColor = True
        Me.btnIttaigata.Value = Nothing
        '
        'btnConvenience
        '
        Me.btnConvenience.Assembly = ""
        Me.btnConvenience.CanCustomilze = True
        Me.btnConvenience.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnConvenience.Group = CType(0, jp.pelrora.LabelPrintClient.Z01I01V01.Controls.GroupKey)
        Me.btnConvenience.GuideText = Nothing
        Me.btnConvenience.Location = New System.Drawing.Point(802, 66)
        Me.btnConvenience.Method = "420107S07P01V01"
        Me.btnConvenience.Name = "btnConvenience"
        Me.btnConvenience.Parameter = ""
        Me.btnConvenience.Size = New System.Drawing.Size(158, 27)
        Me.btnConvenience.TabIndex = 18
        Me.btnConvenience.Text = "出店者・コンビニ等受取設定"
        Me.btnConvenience.UseVisualStyleBackColor = True
        Me.btnConvenience.Value = Nothing
        '
        'CheckBoxEx1
        '
        Me.CheckBoxEx1.AutoSize = True
        Me.CheckBoxEx1.CanCustomilze = True
        Me.CheckBoxEx1.Group = CType(0, jp.pelrora.LabelPrintClient.Z01I01V01.Controls.GroupKey)
        Me.CheckBoxEx1.GuideText = Nothing
        Me.CheckBoxEx1.Location = New System.Drawing.Point(340, 9)
        Me.CheckBoxEx1.Name = "CheckBoxEx1"
        Me.CheckBoxEx1.Size = New System.Drawing.Size(113, 16)
        Me.CheckBoxEx1.TabIndex = 17
        Me.CheckBoxEx1.TabStop = False
        Me.CheckBoxEx1.Text = "移行ツール用設定"
        Me.CheckBoxEx1.UseVisualStyleBackColor = True
        Me.CheckBoxEx1.Value = False
        Me.CheckBoxEx1.Visible = False
        '
        'GroupBox8
        '
        Me.GroupBox8.Controls.Add(Me.rdoInsatu04)
        Me.GroupBox8.Controls.Add(Me.rdoInsatu03)
        Me.GroupBox8.Controls.Add(Me.Label10)
        Me.GroupBox8.Controls.Add(Me.GroupBox3)
        Me.GroupBox8.Enabled = False
        Me.GroupBox8.Location = New System.Drawing.Point(624, 48)
        Me.GroupBox8.Name = "GroupBox8"
        Me.GroupBox8.Size = New System.Drawing.Size(178, 41)
        Me.GroupBox8.TabIndex = 14
        Me.GroupBox8.TabStop = False
        Me.GroupBox8.Text = "別納差出票情報設定"
        Me.GroupBox8.Visible = False
        '
        'rdoInsatu04
        '
        Me.rdoInsatu04.AutoSize = True
        Me.rdoInsatu04.CanCustomilze = True
        Me.rdoInsatu04.Group = CType(0, jp.pelrora.LabelPrintClient.Z01I01V01.Controls.GroupKey)
        Me.rdoInsatu04.GuideText = Nothing
        Me.rdoInsatu04.Location = New System.Drawing.Point(125, 19)
        Me.rdoInsatu04.Name = "rdoInsatu04"
        Me.rdoInsatu04.Size = New System.Drawing.Size(52, 16)
        Me.rdoInsatu04.TabIndex = 30
        Me.rdoInsatu04.TabStop = True
        Me.rdoInsatu04.Text = "しない"
        Me.rdoInsatu04.UseVisualStyleBackColor = True
        Me.rdoInsatu04.Value = False
        '
        'rdoInsatu03
        '
        Me.rdoInsatu03.AutoSize = True
        Me.rdoInsatu03.CanCustomilze = True
        Me.rdoInsatu03.Group = CType(0, jp.pelrora.LabelPrintClient.Z01I01V01.Controls.GroupKey)
        Me.rdoInsatu03.GuideText = Nothing
        Me.rdoInsatu03.Location = New System.Drawing.Point(80, 19)
        Me.rdoInsatu03.Name = "rdoInsatu03"
        Me.rdoInsatu03.Size = New System.Drawing.Size(42, 16)
        Me.rdoInsatu03.TabIndex = 29
        Me.rdoInsatu03.TabStop = True
        Me.rdoInsatu03.Text = "する"
        Me.rdoInsatu03.UseVisualStyleBackColor = True
        Me.rdoInsatu03.Value = False
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(11, 19)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(65, 12)
        Me.Label10.TabIndex = 10
        Me.Label10.Text = "差出票印刷"
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.rdoSouSin04)
        Me.GroupBox3.Controls.Add(Me.rdoSouSin03)
        Me.GroupBox3.Controls.Add(Me.Label5)
        Me.GroupBox3.Location = New System.Drawing.Point(0, 0)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(178, 41)
        Me.GroupBox3.TabIndex = 8
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "不在持戻"
        Me.GroupBox3.Visible = False
        '
        'rdoSouSin04
        '
        Me.rdoSouSin04.AutoSize = True
        Me.rdoSouSin04.CanCustomilze = True
        Me.rdoSouSin04.Group = CType(0, jp.pelrora.LabelPrintClient.Z01I01V01.Controls.GroupKey)
        Me.rdoSouSin04.GuideText = Nothing
        Me.rdoSouSin04.Location = New System.Drawing.Point(125, 19)
        Me.rdoSouSin04.Name = "rdoSouSin04"
        Me.rdoSouSin04.Size = New System.Drawing.Size(52, 16)
        Me.rdoSouSin04.TabIndex = 12
        Me.rdoSouSin04.TabStop = True
        Me.rdoSouSin04.Text = "しない"
        Me.rdoSouSin04.UseVisualStyleBackColor = True
        Me.rdoSouSin04.Value = False
        '
        'rdoSouSin03
        '
        Me.rdoSouSin03.AutoSize = True
        Me.rdoSouSin03.CanCustomilze = True
        Me.rdoSouSin03.Group = CType(0, jp.pelrora.LabelPrintClient.Z01I01V01.Controls.GroupKey)
        Me.rdoSouSin03.GuideText = Nothing
        Me.rdoSouSin03.Location = New System.Drawing.Point(80, 19)
        Me.rdoSouSin03.Name = "rdoSouSin03"
        Me.rdoSouSin03.Size = New System.Drawing.Size(42, 16)
        Me.rdoSouSin03.TabIndex = 11
        Me.rdoSouSin03.TabStop = True
        Me.rdoSouSin03.Text = "する"
        Me.rdoSouSin03.UseVisualStyleBackColor = True
        Me.rdoSouSin03.Value = False
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(11, 19)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(57, 12)
        Me.Label5.TabIndex = 10
        Me.Label5.Text = "メール送信"
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.rdoRyouKin04)
        Me.GroupBox4.Controls.Add(Me.rdoRyouKin03)
        Me.GroupBox4.Controls.Add(Me.Label6)
        Me.GroupBox4.Location = New System.Drawing.Point(624, 48)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(178, 41)
        Me.GroupBox4.TabIndex = 12
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "郵便商品料金関連設定"
        Me.GroupBox4.Visible = False
        '
        'rdoRyouKin04
        '
        Me.rdoRyouKin04.AutoSize = True
        Me.rdoRyouKin04.CanCustomilze = True
        Me.rdoRyouKin04.Group = CType(0, jp.pelrora.LabelPrintClient.Z01I01V01.Controls.GroupKey)
        Me.rdoRyouKin04.GuideText = Nothing
        Me.rdoRyouKin04.Location = New System.Drawing.Point(125, 19)
        Me.rdoRyouKin04.Name = "rdoRyouKin04"
        Me.rdoRyouKin04.Size = New System.Drawing.Size(52, 16)
        Me.rdoRyouKin04.TabIndex = 24
        Me.rdoRyouKin04.TabStop = True
        Me.rdoRyouKin04.Text = "しない"
        Me.rdoRyouKin04.UseVisualStyleBackColor = True
        Me.rdoRyouKin04.Value = False
        '
        'rdoRyouKin03
        '
        Me.rdoRyouKin03.AutoSize = True
        Me.rdoRyouKin03.CanCustomilze = True
        Me.rdoRyouKin03.Group = CType(0, jp.pelrora.LabelPrintClient.Z01I01V01.Controls.GroupKey)
        Me.rdoRyouKin03.GuideText = Nothing
        Me.rdoRyouKin03.Location = New System.Drawing.Point(80, 19)
        Me.rdoRyouKin03.Name = "rdoRyouKin03"
        Me.rdoRyouKin03.Size = New System.Drawing.Size(42, 16)
        Me.rdoRyouKin03.TabIndex = 23
        Me.rdoRyouKin03.TabStop = True
        Me.rdoRyouKin03.Text = "する"
        Me.rdoRyouKin03.UseVisualStyleBackColor = True
        Me.rdoRyouKin03.Value = False
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(11, 19)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(53, 12)
        Me.Label6.TabIndex = 10
        Me.Label6.Text = "料金計算"
        '
        'txtMail
        '
        Me.txtMail.AllowSpace = False
        Me.txtMail.BackColor = System.Drawing.Color.White
        Me.txtMail.BgColor = System.Drawing.Color.White
        Me.txtMail.CanCustomilze = True
        Me.txtMail.FocusColor = System.Drawing.Color.LightBlue
        Me.txtMail.Format = Nothing
        Me.txtMail.Group = CType(0, jp.pelrora.LabelPrintClient.Z01I01V01.Controls.GroupKey)
        Me.txtMail.GuideText = Nothing
        Me.txtMail.HighLightText = True
        Me.txtMail.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.txtMail.IsRequired = False
        Me.txtMail.LinkLabelControl = Nothing
        Me.txtMail.Location = New System.Drawing.Point(135, 27)
        Me.txtMail.Name = "txtMail"
        Me.txtMail.Size = New System.Drawing.Size(293, 19)
        Me.txtMail.TabIndex = 3
        Me.txtMail.Tag = "Aa9S"
        Me.txtMail.Value = ""
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(14, 30)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(39, 12)
        Me.Label11.TabIndex = 16
        Me.Label11.Text = "eメール"
        '
        'GroupBox7
        '
        Me.GroupBox7.Controls.Add(Me.rdoSouSin08)
        Me.GroupBox7.Controls.Add(Me.rdoSouSin07)
        Me.GroupBox7.Controls.Add(Me.Label9)
        Me.GroupBox7.Location = New System.Drawing.Point(624, 48)
        Me.GroupBox7.Name = "GroupBox7"
        Me.GroupBox7.Size = New System.Drawing.Size(178, 41)
        Me.GroupBox7.TabIndex = 10
        Me.GroupBox7.TabStop = False
        Me.GroupBox7.Text = "局留め通知"
        Me.GroupBox7.Visible = False
        '
        'rdoSouSin08
        '
        Me.rdoSouSin08.AutoSize = True
        Me.rdoSouSin08.CanCustomilze = True
        Me.rdoSouSin08.Group = CType(0, jp.pelrora.LabelPrintClient.Z01I01V01.Controls.GroupKey)
        Me.rdoSouSin08.GuideText = Nothing
        Me.rdoSouSin08.Location = New System.Drawing.Point(125, 19)
        Me.rdoSouSin08.Name = "rdoSouSin08"
        Me.rdoSouSin08.Size = New System.Drawing.Size(52, 16)
        Me.rdoSouSin08.TabIndex = 18
        Me.rdoSouSin08.TabStop = True
        Me.rdoSouSin08.Text = "しない"
        Me.rdoSouSin08.UseVisualStyleBackColor = True
        Me.rdoSouSin08.Value = False
        '
        'rdoSouSin07
        '
        Me.rdoSouSin07.AutoSize = True
        Me.rdoSouSin07.CanCustomilze = True
        Me.rdoSouSin07.Group = CType(0, jp.pelrora.LabelPrintClient.Z01I01V01.Controls.GroupKey)
        Me.rdoSouSin07.GuideText = Nothing
        Me.rdoSouSin07.Location = New System.Drawing.Point(80, 19)
        Me.rdoSouSin07.Name = "rdoSouSin07"
        Me.rdoSouSin07.Size = New System.Drawing.Size(42, 16)
        Me.rdoSouSin07.TabIndex = 17
        Me.rdoSouSin07.TabStop = True
        Me.rdoSouSin07.Text = "する"
        Me.rdoSouSin07.UseVisualStyleBackColor = True
        Me.rdoSouSin07.Value = False
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(11, 19)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(57, 12)
        Me.Label9.TabIndex = 10
        Me.Label9.Text = "メール送信"
        '
        'GroupBox14
        '
        Me.GroupBox14.Controls.Add(Me.rdoLine02)
        Me.GroupBox14.Controls.Add(Me.rdoLine01)
        Me.GroupBox14.Controls.Add(Me.Label17)
        Me.GroupBox14.Location = New System.Drawing.Point(216, 95)
        Me.GroupBox14.Name = "GroupBox14"
        Me.GroupBox14.Size = New System.Drawing.Size(180, 41)
        Me.GroupBox14.TabIndex = 15
        Me.GroupBox14.TabStop = False
        Me.GroupBox14.Text = "LINE通知設定"
        '
        'rdoLine02
        '
        Me.rdoLine02.AutoSize = True
        Me.rdoLine02.CanCustomilze = True
        Me.rdoLine02.Group = CType(0, jp.pelrora.LabelPrintClient.Z01I01V01.Controls.GroupKey)
        Me.rdoLine02.GuideText = Nothing
        Me.rdoLine02.Location = New System.Drawing.Point(125, 19)
        Me.rdoLine02.Name = "rdoLine02"
        Me.rdoLine02.Size = New System.Drawing.Size(52, 16)
        Me.rdoLine02.TabIndex = 29
        Me.rdoLine02.TabStop = True
        Me.rdoLine02.Text = "しない"
        Me.rdoLine02.UseVisualStyleBackColor = True
        Me.rdoLine02.Value = False
        '
        'rdoLine01
        '
        Me.rdoLine01.AutoSize = True
        Me.rdoLine01.CanCustomilze = True
        Me.rdoLine01.Group = CType(0, jp.pelrora.LabelPrintClient.Z01I01V01.Controls.GroupKey)
        Me.rdoLine01.GuideText = Nothing
        Me.rdoLine01.Location = New System.Drawing.Point(80, 19)
        Me.rdoLine01.Name = "rdoLine01"
        Me.rdoLine01.Size = New System.Drawing.Size(42, 16)
        Me.rdoLine01.TabIndex = 28
        Me.rdoLine01.TabStop = True
        Me.rdoLine01.Text = "する"
        Me.rdoLine01.UseVisualStyleBackColor = True
        Me.rdoLine01.Value = False
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Location = New System.Drawing.Point(11, 19)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(53, 12)
        Me.Label17.TabIndex = 10
        Me.Label17.Text = "LINE通知"
        '
        'GroupBox6
        '
        Me.GroupBox6.Controls.Add(Me.rdoInsatu02)
        Me.GroupBox6.Controls.Add(Me.rdoInsatu01)
        Me.GroupBox6.Controls.Add(Me.Label8)
        Me.GroupBox6.Location = New System.Drawing.Point(12, 95)
        Me.GroupBox6.Name = "GroupBox6"
        Me.GroupBox6.Size = New System.Drawing.Size(180, 41)
        Me.GroupBox6.TabIndex = 13
        Me.GroupBox6.TabStop = False
        Me.GroupBox6.Text = "別後納差出票情報設定"
        '
        'rdoInsatu02
        '
        Me.rdoInsatu02.AutoSize = True
        Me.rdoInsatu02.CanCustomilze = True
        Me.rdoInsatu02.Group = CType(0, jp.pelrora.LabelPrintClient.Z01I01V01.Controls.GroupKey)
        Me.rdoInsatu02.GuideText = Nothing
        Me.rdoInsatu02.Location = New System.Drawing.Point(125, 19)
        Me.rdoInsatu02.Name = "rdoInsatu02"
        Me.rdoInsatu02.Size = New System.Drawing.Size(52, 16)
        Me.rdoInsatu02.TabIndex = 27
        Me.rdoInsatu02.TabStop = True
        Me.rdoInsatu02.Text = "しない"
        Me.rdoInsatu02.UseVisualStyleBackColor = True
        Me.rdoInsatu02.Value = False
        '
        'rdoInsatu01
        '
        Me.rdoInsatu01.AutoSize = True
        Me.rdoInsatu01.CanCustomilze = True
        Me.rdoInsatu01.Group = CType(0, jp.pelrora.LabelPrintClient.Z01I01V01.Controls.GroupKey)
        Me.rdoInsatu01.GuideText = Nothing
        Me.rdoInsatu01.Location = New System.Drawing.Point(80, 19)
        Me.rdoInsatu01.Name = "rdoInsatu01"
        Me.rdoInsatu01.Size = New System.Drawing.Size(42, 16)
        Me.rdoInsatu01.TabIndex = 26
        Me.rdoInsatu01.TabStop = True
        Me.rdoInsatu01.Text = "する"
        Me.rdoInsatu01.UseVisualStyleBackColor = True
        Me.rdoInsatu01.Value = False
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(11, 19)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(65, 12)
        Me.Label8.TabIndex = 10
        Me.Label8.Text = "差出票印刷"
        '
        'GroupBox5
        '
        Me.GroupBox5.Controls.Add(Me.rdoSouSin06)
        Me.GroupBox5.Controls.Add(Me.rdoSouSin05)
        Me.GroupBox5.Controls.Add(Me.Label7)
        Me.GroupBox5.Location = New System.Drawing.Point(624, 48)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.Size = New System.Drawing.Size(178, 41)
        Me.GroupBox5.TabIndex = 9
        Me.GroupBox5.TabStop = False
        Me.GroupBox5.Text = "配達完了"
        Me.GroupBox5.Visible = False
        '
        'rdoSouSin06
        '
        Me.rdoSouSin06.AutoSize = True
        Me.rdoSouSin06.CanCustomilze = True
        Me.rdoSouSin06.Group = CType(0, jp.pelrora.LabelPrintClient.Z01I01V01.Controls.GroupKey)
        Me.rdoSouSin06.GuideText = Nothing
        Me.rdoSouSin06.Location = New System.Drawing.Point(125, 19)
        Me.rdoSouSin06.Name = "rdoSouSin06"
        Me.rdoSouSin06.Size = New System.Drawing.Size(52, 16)
        Me.rdoSouSin06.TabIndex = 15
        Me.rdoSouSin06.TabStop = True
        Me.rdoSouSin06.Text = "しない"
        Me.rdoSouSin06.UseVisualStyleBackColor = True
        Me.rdoSouSin06.Value = False
        '
        'rdoSouSin05
        '
        Me.rdoSouSin05.AutoSize = True
        Me.rdoSouSin05.CanCustomilze = True
        Me.rdoSouSin05.Group = CType(0, jp.pelrora.LabelPrintClient.Z01I01V01.Controls.GroupKey)
        Me.rdoSouSin05.GuideText = Nothing
        Me.rdoSouSin05.Location = New System.Drawing.Point(80, 19)
        Me.rdoSouSin05.Name = "rdoSouSin05"
        Me.rdoSouSin05.Size = New System.Drawing.Size(42, 16)
        Me.rdoSouSin05.TabIndex = 14
        Me.rdoSouSin05.TabStop = True
        Me.rdoSouSin05.Text = "する"
        Me.rdoSouSin05.UseVisualStyleBackColor = True
        Me.rdoSouSin05.Value = False
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(11, 19)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(57, 12)
        Me.Label7.TabIndex = 10
        Me.Label7.Text = "メール送信"
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.rdoRyouKin02)
        Me.GroupBox2.Controls.Add(Me.rdoRyouKin01)
        Me.GroupBox2.Controls.Add(Me.Label3)
        Me.GroupBox2.Location = New System.Drawing.Point(624, 48)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(178, 41)
        Me.GroupBox2.TabIndex = 11
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "ゆうパック運賃関連"
        Me.GroupBox2.Visible = False
        '
        'rdoRyouKin02
        '
        Me.rdoRyouKin02.AutoSize = True
        Me.rdoRyouKin02.CanCustomilze = True
        Me.rdoRyouKin02.Group = CType(0, jp.pelrora.LabelPrintClient.Z01I01V01.Controls.GroupKey)
        Me.rdoRyouKin02.GuideText = Nothing
        Me.rdoRyouKin02.Location = New System.Drawing.Point(125, 19)
        Me.rdoRyouKin02.Name = "rdoRyouKin02"
        Me.rdoRyouKin02.Size = New System.Drawing.Size(52, 16)
        Me.rdoRyouKin02.TabIndex = 21
        Me.rdoRyouKin02.TabStop = True
        Me.rdoRyouKin02.Text = "しない"
        Me.rdoRyouKin02.UseVisualStyleBackColor = True
        Me.rdoRyouKin02.Value = False
        '
        'rdoRyouKin01
        '
        Me.rdoRyouKin01.AutoSize = True
        Me.rdoRyouKin01.CanCustomilze = True
        Me.rdoRyouKin01.Group = CType(0, jp.pelrora.LabelPrintClient.Z01I01V01.Controls.GroupKey)
        Me.rdoRyouKin01.GuideText = Nothing
        Me.rdoRyouKin01.Location = New System.Drawing.Point(80, 19)
        Me.rdoRyouKin01.Name = "rdoRyouKin01"
        Me.rdoRyouKin01.Size = New System.Drawing.Size(42, 16)
        Me.rdoRyouKin01.TabIndex = 20
        Me.rdoRyouKin01.TabStop = True
        Me.rdoRyouKin01.Text = "する"
        Me.rdoRyouKin01.UseVisualStyleBackColor = True
        Me.rdoRyouKin01.Value = False
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(11, 19)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(53, 12)
        Me.Label3.TabIndex = 10
        Me.Label3.Text = "料金計算"
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.rdoSouSin02)
        Me.GroupBox1.Controls.Add(Me.rdoSouSin01)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Location = New System.Drawing.Point(624, 48)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(178, 41)
        Me.GroupBox1.TabIndex = 7
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "配達予告"
        Me.GroupBox1.Visible = False
        '
        'rdoSouSin02
        '
        Me.rdoSouSin02.AutoSize = True
        Me.rdoSouSin02.CanCustomilze = True
        Me.rdoSouSin02.Group = CType(0, jp.pelrora.LabelPrintClient.Z01I01V01.Controls.GroupKey)
        Me.rdoSouSin02.GuideText = Nothing
        Me.rdoSouSin02.Location = New System.Drawing.Point(125, 19)
        Me.rdoSouSin02.Name = "rdoSouSin02"
        Me.rdoSouSin02.Size = New System.Drawing.Size(52, 16)
        Me.rdoSouSin02.TabIndex = 9
        Me.rdoSouSin02.TabStop = True
        Me.rdoSouSin02.Text = "しない"
        Me.rdoSouSin02.UseVisualStyleBackColor = True
        Me.rdoSouSin02.Value = False
        '
        'rdoSouSin01
        '
        Me.rdoSouSin01.AutoSize = True
        Me.rdoSouSin01.CanCustomilze = True
        Me.rdoSouSin01.Group = CType(0, jp.pelrora.LabelPrintClient.Z01I01V01.Controls.GroupKey)
        Me.rdoSouSin01.GuideText = Nothing
        Me.rdoSouSin01.Location = New System.Drawing.Point(80, 19)
        Me.rdoSouSin01.Name = "rdoSouSin01"
        Me.rdoSouSin01.Size = New System.Drawing.Size(42, 16)
        Me.rdoSouSin01.TabIndex = 8
        Me.rdoSouSin01.TabStop = True
        Me.rdoSouSin01.Text = "する"
        Me.rdoSouSin01.UseVisualStyleBackColor = True
        Me.rdoSouSin01.Value = False
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(11, 19)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(57, 12)
        Me.Label2.TabIndex = 10
        Me.Label2.Text = "メール送信"
        '
        'btnDaihikikanrenSet
        '
        Me.btnDaihikikanrenSet.Assembly = ""
        Me.btnDaihikikanrenSet.CanCustomilze = True
        Me.btnDaihikikanrenSet.Group = CType(0, jp.pelrora.LabelPrintClient.Z01I01V01.Controls.GroupKey)
        Me.btnDaihikikanrenSet.GuideText = Nothing
        Me.btnDaihikikanrenSet.Location = New System.Drawing.Point(802, 25)
        Me.btnDaihikikanrenSet.Method = "420107S07P01V01"
        Me.btnDaihikikanrenSet.Name = "btnDaihikikanrenSet"
        Me.btnDaihikikanrenSet.Parameter = ""
        Me.btnDaihikikanrenSet.Size = New System.Drawing.Size(158, 27)
        Me.btnDaihikikanrenSet.TabIndex = 5
        Me.btnDaihikikanrenSet.Text = "代引関連設定"
        Me.btnDaihikikanrenSet.UseVisualStyleBackColor = True
        Me.btnDaihikikanrenSet.Value = Nothing
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(619, 32)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(175, 12)
        Me.Label1.TabIndex = 8
        Me.Label1.Text = "eメールに登録する内容を設定する。"
        '
        'btnTodokesakiMukouMailSet
        '
        Me.btnTodokesakiMukouMailSet.Assembly = ""
        Me.btnTodokesakiMukouMailSet.CanCustomilze = True
        Me.btnTodokesakiMukouMailSet.Group = CType(0, jp.pelrora.LabelPrintClient.Z01I01V01.Controls.GroupKey)
        Me.btnTodokesakiMukouMailSet.GuideText = Nothing
        Me.btnTodokesakiMukouMailSet.Location = New System.Drawing.Point(441, 25)
        Me.btnTodokesakiMukouMailSet.Method = "420107M25P01V01"
        Me.btnTodokesakiMukouMailSet.Name = "btnTodokesakiMukouMailSet"
        Me.btnTodokesakiMukouMailSet.Parameter = ""
        Me.btnTodokesakiMukouMailSet.Size = New System.Drawing.Size(158, 27)
        Me.btnTodokesakiMukouMailSet.TabIndex = 4
        Me.btnTodokesakiMukouMailSet.Text = "お届け先向けメール設定"
        Me.btnTodokesakiMukouMailSet.UseVisualStyleBackColor = True
        Me.btnTodokesakiMukouMailSet.Value = Nothing
        '
        'txtLoginUserNM
        '
        Me.txtLoginUserNM.AllowSpace = False
        Me.txtLoginUserNM.BackColor = System.Drawing.Color.Yellow
        Me.txtLoginUserNM.BgColor = System.Drawing.Color.Yellow
        Me.txtLoginUserNM.CanCustomilze = True
        Me.txtLoginUserNM.FocusColor = System.Drawing.Color.LightBlue
        Me.txtLoginUserNM.Format = Nothing
        Me.txtLoginUserNM.Group = CType(0, jp.pelrora.LabelPrintClient.Z01I01V01.Controls.GroupKey)
        Me.txtLoginUserNM.GuideText = Nothing
        Me.txtLoginUserNM.HighLightText = True
        Me.txtLoginUserNM.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.txtLoginUserNM.IsRequired = True
        Me.txtLoginUserNM.LinkLabelControl = Nothing
        Me.txtLoginUserNM.Location = New System.Drawing.Point(135, 7)
        Me.txtLoginUserNM.Name = "txtLoginUserNM"
        Me.txtLoginUserNM.Size = New System.Drawing.Size(186, 19)
        Me.txtLoginUserNM.TabIndex = 2
        Me.txtLoginUserNM.Value = ""
        '
        'grpHead
        '
        Me.grpHead.Controls.Add(Me.lblSynPrintKahiKen1)
        Me.grpHead.Controls.Add(Me.lblSyuPrintNumberingKen1)
        Me.grpHead.Controls.Add(Me.lblSitenRenKahiKen1)
        Me.grpHead.Controls.Add(Me.cmbSynPrintKahiKen)
        Me.grpHead.Controls.Add(Me.cmbSitenRenKahiKen)
        Me.grpHead.Controls.Add(Me.lblMHPLDTitle)
        Me.grpHead.Controls.Add(Me.lblMBLSDTitle)
        Me.grpHead.Controls.Add(Me.lblSynPrintKahiKen)
        Me.grpHead.Controls.Add(Me.lblSitenRenKahiKenValue)
        Me.grpHead.Controls.Add(Me.lblSynPrintKahiKenValue)
        Me.grpHead.Controls.Add(Me.lblSitenRenKahiKen)
        Me.grpHead.Controls.Add(Me.frgMHPLD)
        Me.grpHead.Controls.Add(Me.frgMBLSD)
        Me.grpHead.Location = New System.Drawing.Point(12, 144)
        Me.grpHead.Name = "grpHead"
        Me.grpHead.Size = New System.Drawing.Size(945, 276)
        Me.grpHead.TabIndex = 16
        Me.grpHead.TabStop = False
        Me.grpHead.Text = "会員台帳情報"
        '
        'lblSynPrintKahiKen1
        '
        Me.lblSynPrintKahiKen1.AutoSize = True
        Me.lblSynPrintKahiKen1.Group = CType(0, jp.pelrora.LabelPrintClient.Z01I01V01.Controls.GroupKey)
        Me.lblSynPrintKahiKen1.GuideText = Nothing
        Me.lblSynPrintKahiKen1.Location = New System.Drawing.Point(447, 20)
        Me.lblSynPrintKahiKen1.Name = "lblSynPrintKahiKen1"
        Me.lblSynPrintKahiKen1.Size = New System.Drawing.Size(0, 12)
        Me.lblSynPrintKahiKen1.TabIndex = 12
        Me.lblSynPrintKahiKen1.Value = ""
        '
        'lblSyuPrintNumberingKen1
        '
        Me.lblSyuPrintNumberingKen1.AutoSize = True
        Me.lblSyuPrintNumberingKen1.Group = CType(0, jp.pelrora.LabelPrintClient.Z01I01V01.Controls.GroupKey)
        Me.lblSyuPrintNumberingKen1.GuideText = Nothing
        Me.lblSyuPrintNumberingKen1.Location = New System.Drawing.Point(727, 22)
        Me.lblSyuPrintNumberingKen1.Name = "lblSyuPrintNumberingKen1"
        Me.lblSyuPrintNumberingKen1.Size = New System.Drawing.Size(0, 12)
        Me.lblSyuPrintNumberingKen1.TabIndex = 11
        Me.lblSyuPrintNumberingKen1.Value = ""
        '
        'lblSitenRenKahiKen1
        '
        Me.lblSitenRenKahiKen1.AutoSize = True
        Me.lblSitenRenKahiKen1.Group = CType(0, jp.pelrora.LabelPrintClient.Z01I01V01.Controls.GroupKey)
        Me.lblSitenRenKahiKen1.GuideText = Nothing
        Me.lblSitenRenKahiKen1.Location = New System.Drawing.Point(134, 20)
        Me.lblSitenRenKahiKen1.Name = "lblSitenRenKahiKen1"
        Me.lblSitenRenKahiKen1.Size = New System.Drawing.Size(0, 12)
        Me.lblSitenRenKahiKen1.TabIndex = 10
        Me.lblSitenRenKahiKen1.Value = ""
        '
        'cmbSynPrintKahiKen
        '
        Me.cmbSynPrintKahiKen.BackColor = System.Drawing.Color.Yellow
        Me.cmbSynPrintKahiKen.BgColor = System.Drawing.Color.Yellow
        Me.cmbSynPrintKahiKen.CanCustomilze = True
        Me.cmbSynPrintKahiKen.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbSynPrintKahiKen.FocusColor = System.Drawing.Color.LightBlue
        Me.cmbSynPrintKahiKen.FormattingEnabled = True
        Me.cmbSynPrintKahiKen.Group = CType(0, jp.pelrora.LabelPrintClient.Z01I01V01.Controls.GroupKey)
        Me.cmbSynPrintKahiKen.GuideText = Nothing
        Me.cmbSynPrintKahiKen.IsRequired = True
        Me.cmbSynPrintKahiKen.KBN_NAME = "出荷先発行可否区分"
        Me.cmbSynPrintKahiKen.Location = New System.Drawing.Point(422, 16)
        Me.cmbSynPrintKahiKen.Name = "cmbSynPrintKahiKen"
        Me.cmbSynPrintKahiKen.Size = New System.Drawing.Size(108, 20)
        Me.cmbSynPrintKahiKen.TabIndex = 16
        Me.cmbSynPrintKahiKen.Value = ""
        '
        'cmbSitenRenKahiKen
        '
        Me.cmbSitenRenKahiKen.BackColor = System.Drawing.Color.Yellow
        Me.cmbSitenRenKahiKen.BgColor = System.Drawing.Color.Yellow
        Me.cmbSitenRenKahiKen.CanCustomilze = True
        Me.cmbSitenRenKahiKen.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbSitenRenKahiKen.FocusColor = System.Drawing.Color.LightBlue
        Me.cmbSitenRenKahiKen.FormattingEnabled = True
        Me.cmbSitenRenKahiKen.Group = CType(0, jp.pelrora.LabelPrintClient.Z01I01V01.Controls.GroupKey)
        Me.cmbSitenRenKahiKen.GuideText = Nothing
        Me.cmbSitenRenKahiKen.IsRequired = True
        Me.cmbSitenRenKahiKen.KBN_NAME = "支店連携可否区分"
        Me.cmbSitenRenKahiKen.Location = New System.Drawing.Point(135, 16)
        Me.cmbSitenRenKahiKen.Name = "cmbSitenRenKahiKen"
        Me.cmbSitenRenKahiKen.Size = New System.Drawing.Size(108, 20)
        Me.cmbSitenRenKahiKen.TabIndex = 15
        Me.cmbSitenRenKahiKen.Value = ""
        '
        'lblMHPLDTitle
        '
        Me.lblMHPLDTitle.AutoSize = True
        Me.lblMHPLDTitle.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblMHPLDTitle.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblMHPLDTitle.Group = CType(0, jp.pelrora.LabelPrintClient.Z01I01V01.Controls.GroupKey)
        Me.lblMHPLDTitle.GuideText = Nothing
        Me.lblMHPLDTitle.Location = New System.Drawing.Point(4, 156)
        Me.lblMHPLDTitle.Name = "lblMHPLDTitle"
        Me.lblMHPLDTitle.Size = New System.Drawing.Size(124, 13)
        Me.lblMHPLDTitle.TabIndex = 6
        Me.lblMHPLDTitle.Text = "会員台帳出荷先発行"
        Me.lblMHPLDTitle.Value = "会員台帳出荷先発行"
        '
        'lblMBLSDTitle
        '
        Me.lblMBLSDTitle.AutoSize = True
        Me.lblMBLSDTitle.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblMBLSDTitle.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblMBLSDTitle.Group = CType(0, jp.pelrora.LabelPrintClient.Z01I01V01.Controls.GroupKey)
        Me.lblMBLSDTitle.GuideText = Nothing
        Me.lblMBLSDTitle.Location = New System.Drawing.Point(6, 39)
        Me.lblMBLSDTitle.Name = "lblMBLSDTitle"
        Me.lblMBLSDTitle.Size = New System.Drawing.Size(116, 13)
        Me.lblMBLSDTitle.TabIndex = 5
        Me.lblMBLSDTitle.Text = "会員台帳R-PS連携"
        Me.lblMBLSDTitle.Value = "会員台帳R-PS連携"
        '
        'lblSynPrintKahiKen
        '
        Me.lblSynPrintKahiKen.AutoSize = True
        Me.lblSynPrintKahiKen.Group = CType(0, jp.pelrora.LabelPrintClient.Z01I01V01.Controls.GroupKey)
        Me.lblSynPrintKahiKen.GuideText = Nothing
        Me.lblSynPrintKahiKen.Location = New System.Drawing.Point(293, 21)
        Me.lblSynPrintKahiKen.Name = "lblSynPrintKahiKen"
        Me.lblSynPrintKahiKen.Size = New System.Drawing.Size(123, 12)
        Me.lblSynPrintKahiKen.TabIndex = 3
        Me.lblSynPrintKahiKen.Text = "出荷先発行可否区分　:"
        Me.lblSynPrintKahiKen.Value = "出荷先発行可否区分　:"
        '
        'lblSitenRenKahiKenValue
        '
        Me.lblSitenRenKahiKenValue.AutoSize = True
        Me.lblSitenRenKahiKenValue.Group = CType(0, jp.pelrora.LabelPrintClient.Z01I01V01.Controls.GroupKey)
        Me.lblSitenRenKahiKenValue.GuideText = Nothing
        Me.lblSitenRenKahiKenValue.Location = New System.Drawing.Point(136, 20)
        Me.lblSitenRenKahiKenValue.Name = "lblSitenRenKahiKenValue"
        Me.lblSitenRenKahiKenValue.Size = New System.Drawing.Size(29, 12)
        Me.lblSitenRenKahiKenValue.TabIndex = 2
        Me.lblSitenRenKahiKenValue.Text = "不可"
        Me.lblSitenRenKahiKenValue.Value = "不可"
        Me.lblSitenRenKahiKenValue.Visible = False
        '
        'lblSynPrintKahiKenValue
        '
        Me.lblSynPrintKahiKenValue.AutoSize = True
        Me.lblSynPrintKahiKenValue.Group = CType(0, jp.pelrora.LabelPrintClient.Z01I01V01.Controls.GroupKey)
        Me.lblSynPrintKahiKenValue.GuideText = Nothing
        Me.lblSynPrintKahiKenValue.Location = New System.Drawing.Point(422, 20)
        Me.lblSynPrintKahiKenValue.Name = "lblSynPrintKahiKenValue"
        Me.lblSynPrintKahiKenValue.Size = New System.Drawing.Size(29, 12)
        Me.lblSynPrintKahiKenValue.TabIndex = 2
        Me.lblSynPrintKahiKenValue.Text = "不可"
        Me.lblSynPrintKahiKenValue.Value = "不可"
        Me.lblSynPrintKahiKenValue.Visible = False
        '
        'lblSitenRenKahiKen
        '
        Me.lblSitenRenKahiKen.AutoSize = True
        Me.lblSitenRenKahiKen.Group = CType(0, jp.pelrora.LabelPrintClient.Z01I01V01.Controls.GroupKey)
        Me.lblSitenRenKahiKen.GuideText = Nothing
        Me.lblSitenRenKahiKen.Location = New System.Drawing.Point(18, 21)
        Me.lblSitenRenKahiKen.Name = "lblSitenRenKahiKen"
        Me.lblSitenRenKahiKen.Size = New System.Drawing.Size(115, 12)
        Me.lblSitenRenKahiKen.TabIndex = 2
        Me.lblSitenRenKahiKen.Text = "R-PS連携可否区分　:"
        Me.lblSitenRenKahiKen.Value = "R-PS連携可否区分　:"
        '
        'frgMHPLD
        '
        Me.frgMHPLD.AllCheckBox = Nothing
        Me.frgMHPLD.AllowDragging = C1.Win.C1FlexGrid.AllowDraggingEnum.None
        Me.frgMHPLD.AutoGenerateColumns = False
        Me.frgMHPLD.ColumnInfo = resources.GetString("frgMHPLD.ColumnInfo")
        Me.frgMHPLD.Group = CType(0, jp.pelrora.LabelPrintClient.Z01I01V01.Controls.GroupKey)
        Me.frgMHPLD.GuideText = Nothing
        Me.frgMHPLD.Location = New System.Drawing.Point(6, 174)
        Me.frgMHPLD.Name = "frgMHPLD"
        Me.frgMHPLD.Rows.DefaultSize = 18
        Me.frgMHPLD.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.frgMHPLD.ScrollOptions = C1.Win.C1FlexGrid.ScrollFlags.DelayedScroll
        Me.frgMHPLD.SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.Row
        Me.frgMHPLD.Size = New System.Drawing.Size(933, 93)
        Me.frgMHPLD.StyleInfo = resources.GetString("frgMHPLD.StyleInfo")
        Me.frgMHPLD.TabIndex = 18
        Me.frgMHPLD.Value = Nothing
        '
        'frgMBLSD
        '
        Me.frgMBLSD.AllCheckBox = Nothing
        Me.frgMBLSD.AllowDragging = C1.Win.C1FlexGrid.AllowDraggingEnum.None
        Me.frgMBLSD.AutoGenerateColumns = False
        Me.frgMBLSD.ColumnInfo = resources.GetString("frgMBLSD.ColumnInfo")
        Me.frgMBLSD.Group = CType(0, jp.pelrora.LabelPrintClient.Z01I01V01.Controls.GroupKey)
        Me.frgMBLSD.GuideText = Nothing
        Me.frgMBLSD.Location = New System.Drawing.Point(6, 57)
        Me.frgMBLSD.Name = "frgMBLSD"
        Me.frgMBLSD.Rows.DefaultSize = 18
        Me.frgMBLSD.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.frgMBLSD.ScrollOptions = C1.Win.C1FlexGrid.ScrollFlags.DelayedScroll
        Me.frgMBLSD.SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.Row
        Me.frgMBLSD.Size = New System.Drawing.Size(933, 93)
        Me.frgMBLSD.StyleInfo = resources.GetString("frgMBLSD.StyleInfo")
        Me.frgMBLSD.TabIndex = 17
        Me.frgMBLSD.Value = Nothing
        '
        'ForMotCodeCombo
        '
        Me.ForMotCodeCombo.BackColor = System.Drawing.Color.Yellow
        Me.ForMotCodeCombo.BgColor = System.Drawing.Color.Yellow
        Me.ForMotCodeCombo.CanCustomilze = True
        Me.ForMotCodeCombo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ForMotCodeCombo.FocusColor = System.Drawing.Color.LightBlue
        Me.ForMotCodeCombo.FormattingEnabled = True
        Me.ForMotCodeCombo.Group = CType(0, jp.pelrora.LabelPrintClient.Z01I01V01.Controls.GroupKey)
        Me.ForMotCodeCombo.GuideText = Nothing
        Me.ForMotCodeCombo.IsRequired = True
        Me.ForMotCodeCombo.KBN_NAME = Nothing
        Me.ForMotCodeCombo.Location = New System.Drawing.Point(135, 48)
        Me.ForMotCodeCombo.Name = "cmbForMotCd"
        Me.ForMotCodeCombo.Size = New System.Drawing.Size(203, 20)
        Me.ForMotCodeCombo.TabIndex = 6
        Me.ForMotCodeCombo.Value = ""
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.Location = New System.Drawing.Point(416, 120)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(227, 12)
        Me.Label20.TabIndex = 1
        Me.Label20.Text = "LINE通知設定の「しない」をチェックしてください。"
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.Location = New System.Drawing.Point(404, 103)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(287, 12)
        Me.Label19.TabIndex = 1
        Me.Label19.Text = "※LINEによるお届け予定メッセージ配信を停止する場合は、"
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Location = New System.Drawing.Point(349, 74)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(278, 12)
        Me.Label18.TabIndex = 1
        Me.Label18.Text = "※運賃及び送達可能日時の確認の際の起点となります。"
        '
        'lblSashidashiten
        '
        Me.lblSashidashiten.Location = New System.Drawing.Point(137, 74)
        Me.lblSashidashiten.Name = "lblSashidashiten"
        Me.lblSashidashiten.Size = New System.Drawing.Size(204, 12)
        Me.lblSashidashiten.TabIndex = 1
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Location = New System.Drawing.Point(15, 74)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(65, 12)
        Me.Label16.TabIndex = 1
        Me.Label16.Text = "差出予定局"
        '
        'lblForMotCd
        '
        Me.lblForMotCd.AutoSize = True
        Me.lblForMotCd.Location = New System.Drawing.Point(14, 51)
        Me.lblForMotCd.Name = "lblForMotCd"
        Me.lblForMotCd.Size = New System.Drawing.Size(80, 12)
        Me.lblForMotCd.TabIndex = 1
        Me.lblForMotCd.Text = "申請運賃コード"
        '
        'lblLoginUserNmC
        '
        Me.lblLoginUserNmC.AutoSize = True
        Me.lblLoginUserNmC.Location = New System.Drawing.Point(14, 10)
        Me.lblLoginUserNmC.Name = "lblLoginUserNmC"
        Me.lblLoginUserNmC.Size = New System.Drawing.Size(93, 12)
        Me.lblLoginUserNmC.TabIndex = 0
        Me.lblLoginUserNmC.Text = "ログインユーザー名"
        '
        'PanalMain
        '
        Me.PanalMain.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PanalMain.Controls.Add(Me.btnInsert)
        Me.PanalMain.Controls.Add(Me.cmbLoginUserNM)
        Me.PanalMain.Controls.Add(Me.lblLoginUserNM)
        Me.PanalMain.Location = New System.Drawing.Point(6, 7)
        Me.PanalMain.Name = "PanalMain"
        Me.PanalMain.Size = New System.Drawing.Size(970, 44)
        Me.PanalMain.TabIndex = 1
        '
        'btnInsert
        '
        Me.btnInsert.Assembly = ""
        Me.btnInsert.CanCustomilze = True
        Me.btnInsert.Group = CType(0, jp.pelrora.LabelPrintClient.Z01I01V01.Controls.GroupKey)
        Me.btnInsert.GuideText = Nothing
        Me.btnInsert.Location = New System.Drawing.Point(372, 7)
        Me.btnInsert.Method = ""
        Me.btnInsert.Name = "btnInsert"
        Me.btnInsert.Parameter = ""
        Me.btnInsert.Size = New System.Drawing.Size(111, 27)
        Me.btnInsert.TabIndex = 1
        Me.btnInsert.Text = "新規作成"
        Me.btnInsert.UseVisualStyleBackColor = True
        Me.btnInsert.Value = Nothing
        '
        'cmbLoginUserNM
        '
        Me.cmbLoginUserNM.BackColor = System.Drawing.Color.White
        Me.cmbLoginUserNM.BgColor = System.Drawing.Color.White
        Me.cmbLoginUserNM.CanCustomilze = True
        Me.cmbLoginUserNM.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbLoginUserNM.FocusColor = System.Drawing.Color.LightBlue
        Me.cmbLoginUserNM.FormattingEnabled = True
        Me.cmbLoginUserNM.Group = CType(0, jp.pelrora.LabelPrintClient.Z01I01V01.Controls.GroupKey)
        Me.cmbLoginUserNM.GuideText = Nothing
        Me.cmbLoginUserNM.IsRequired = False
        Me.cmbLoginUserNM.KBN_NAME = Nothing
        Me.cmbLoginUserNM.Location = New System.Drawing.Point(135, 11)
        Me.cmbLoginUserNM.Name = "cmbLoginUserNM"
        Me.cmbLoginUserNM.Size = New System.Drawing.Size(203, 20)
        Me.cmbLoginUserNM.TabIndex = 0
        Me.cmbLoginUserNM.Value = ""
        '
        'lblLoginUserNM
        '
        Me.lblLoginUserNM.AutoSize = True
        Me.lblLoginUserNM.Location = New System.Drawing.Point(23, 13)
        Me.lblLoginUserNM.Name = "lblLoginUserNM"
        Me.lblLoginUserNM.Size = New System.Drawing.Size(93, 12)
        Me.lblLoginUserNM.TabIndex = 0
        Me.lblLoginUserNM.Text = "ログインユーザー名"
        '
        'TabUser2
        '
        Me.TabUser2.BackColor = System.Drawing.SystemColors.Control
        Me.TabUser2.Controls.Add(Me.PanelShow2)
        Me.TabUser2.Controls.Add(Me.PanalMain2)
        Me.TabUser2.Location = New System.Drawing.Point(4, 22)
        Me.TabUser2.Name = "TabUser2"
        Me.TabUser2.Size = New System.Drawing.Size(981, 490)
        Me.TabUser2.TabIndex = 3
        Me.TabUser2.Text = "ユーザー管理②"
        '
        'PanelShow2
        '
        Me.PanelShow2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PanelShow2.Controls.Add(Me.LabelEx8)
        Me.PanelShow2.Controls.Add(Me.cmbTsuisekiNoTorikomi)
        Me.PanelShow2.Controls.Add(Me.GroupBox13)
        Me.PanelShow2.Controls.Add(Me.GroupBox12)
        Me.PanelShow2.Controls.Add(Me.txtWebPassword)
        Me.PanelShow2.Controls.Add(Me.Label15)
        Me.PanelShow2.Controls.Add(Me.btnRyoKinSet)
        Me.PanelShow2.Controls.Add(Me.lblKoKyakuData2)
        Me.PanelShow2.Controls.Add(Me.lblKoKyakuData1)
        Me.PanelShow2.Controls.Add(Me.btnKoKyakuDataRef)
        Me.PanelShow2.Controls.Add(Me.txtKoKyakuData)
        Me.PanelShow2.Controls.Add(Me.txtWebUserId)
        Me.PanelShow2.Controls.Add(Me.Label14)
        Me.PanelShow2.Controls.Add(Me.Label13)
        Me.PanelShow2.Location = New System.Drawing.Point(6, 57)
        Me.PanelShow2.Name = "PanelShow2"
        Me.PanelShow2.Size = New System.Drawing.Size(969, 420)
        Me.PanelShow2.TabIndex = 3
        '
        'LabelEx8
        '
        Me.LabelEx8.AutoSize = True
        Me.LabelEx8.Group = CType(0, jp.pelrora.LabelPrintClient.Z01I01V01.Controls.GroupKey)
        Me.LabelEx8.GuideText = Nothing
        Me.LabelEx8.Location = New System.Drawing.Point(28, 373)
        Me.LabelEx8.Name = "LabelEx8"
        Me.LabelEx8.Size = New System.Drawing.Size(183, 12)
        Me.LabelEx8.TabIndex = 21
        Me.LabelEx8.Text = "お問い合わせ番号付きデータ取込み："
        Me.LabelEx8.Value = "お問い合わせ番号付きデータ取込み："
        '
        'cmbTsuisekiNoTorikomi
        '
        Me.cmbTsuisekiNoTorikomi.BackColor = System.Drawing.Color.White
        Me.cmbTsuisekiNoTorikomi.BgColor = System.Drawing.Color.White
        Me.cmbTsuisekiNoTorikomi.CanCustomilze = True
        Me.cmbTsuisekiNoTorikomi.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbTsuisekiNoTorikomi.FocusColor = System.Drawing.Color.LightBlue
        Me.cmbTsuisekiNoTorikomi.FormattingEnabled = True
        Me.cmbTsuisekiNoTorikomi.Group = CType(0, jp.pelrora.LabelPrintClient.Z01I01V01.Controls.GroupKey)
        Me.cmbTsuisekiNoTorikomi.GuideText = Nothing
        Me.cmbTsuisekiNoTorikomi.IsRequired = False
        Me.cmbTsuisekiNoTorikomi.KBN_NAME = Nothing
        Me.cmbTsuisekiNoTorikomi.Location = New System.Drawing.Point(231, 370)
        Me.cmbTsuisekiNoTorikomi.Name = "cmbTsuisekiNoTorikomi"
        Me.cmbTsuisekiNoTorikomi.Size = New System.Drawing.Size(146, 20)
        Me.cmbTsuisekiNoTorikomi.TabIndex = 20
        Me.cmbTsuisekiNoTorikomi.Value = ""
        '
        'GroupBox13
        '
        Me.GroupBox13.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox13.Controls.Add(Me.txtCalZip)
        Me.GroupBox13.Controls.Add(Me.LabelEx14)
        Me.GroupBox13.Controls.Add(Me.LabelEx6)
        Me.GroupBox13.Controls.Add(Me.Panel2)
        Me.GroupBox13.Controls.Add(Me.btnCalZip)
        Me.GroupBox13.Controls.Add(Me.txtShopNm)
        Me.GroupBox13.Controls.Add(Me.Panel3)
        Me.GroupBox13.Controls.Add(Me.LabelEx3)
        Me.GroupBox13.Controls.Add(Me.LabelEx1)
        Me.GroupBox13.Controls.Add(Me.LabelEx5)
        Me.GroupBox13.Controls.Add(Me.LabelEx4)
        Me.GroupBox13.Location = New System.Drawing.Point(25, 64)
        Me.GroupBox13.Name = "GroupBox13"
        Me.GroupBox13.Size = New System.Drawing.Size(924, 47)
        Me.GroupBox13.TabIndex = 14
        Me.GroupBox13.TabStop = False
        Me.GroupBox13.Text = "出荷の方法"
        '
        'txtCalZip
        '
        Me.txtCalZip.BackColor = System.Drawing.Color.Yellow
        Me.txtCalZip.BgColor = System.Drawing.Color.Yellow
        Me.txtCalZip.CanCustomilze = True
        Me.txtCalZip.FocusColor = System.Drawing.Color.LightBlue
        Me.txtCalZip.Group = CType(0, jp.pelrora.LabelPrintClient.Z01I01V01.Controls.GroupKey)
        Me.txtCalZip.GuideText = Nothing
        Me.txtCalZip.HighLightText = True
        Me.txtCalZip.IsRequired = True
        Me.txtCalZip.Location = New System.Drawing.Point(203, 49)
        Me.txtCalZip.Mask = "000-0000"
        Me.txtCalZip.Name = "txtCalZip"
        Me.txtCalZip.Size = New System.Drawing.Size(68, 19)
        Me.txtCalZip.TabIndex = 4
        Me.txtCalZip.TextMaskFormat = System.Windows.Forms.MaskFormat.IncludePromptAndLiterals
        Me.txtCalZip.Value = "___-____"
        Me.txtCalZip.Visible = False
        '
        'LabelEx14
        '
        Me.LabelEx14.AutoSize = True
        Me.LabelEx14.Group = CType(0, jp.pelrora.LabelPrintClient.Z01I01V01.Controls.GroupKey)
        Me.LabelEx14.GuideText = Nothing
        Me.LabelEx14.Location = New System.Drawing.Point(18, 20)
        Me.LabelEx14.Name = "LabelEx14"
        Me.LabelEx14.Size = New System.Drawing.Size(69, 12)
        Me.LabelEx14.TabIndex = 36
        Me.LabelEx14.Text = "発送の方法："
        Me.LabelEx14.Value = "発送の方法："
        '
        'LabelEx6
        '
        Me.LabelEx6.AutoSize = True
        Me.LabelEx6.Group = CType(0, jp.pelrora.LabelPrintClient.Z01I01V01.Controls.GroupKey)
        Me.LabelEx6.GuideText = Nothing
        Me.LabelEx6.Location = New System.Drawing.Point(383, 127)
        Me.LabelEx6.Name = "LabelEx6"
        Me.LabelEx6.Size = New System.Drawing.Size(312, 12)
        Me.LabelEx6.TabIndex = 35
        Me.LabelEx6.Text = "（「しない」を選択した場合でも、代引の引換金等は計算します。）"
        Me.LabelEx6.Value = "（「しない」を選択した場合でも、代引の引換金等は計算します。）"
        Me.LabelEx6.Visible = False
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.rdoUnchinPrintKbn1)
        Me.Panel2.Controls.Add(Me.rdoUnchinPrintKbn0)
        Me.Panel2.Location = New System.Drawing.Point(203, 117)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(174, 30)
        Me.Panel2.TabIndex = 7
        Me.Panel2.Visible = False
        '
        'rdoUnchinPrintKbn1
        '
        Me.rdoUnchinPrintKbn1.AutoSize = True
        Me.rdoUnchinPrintKbn1.CanCustomilze = True
        Me.rdoUnchinPrintKbn1.Checked = True
        Me.rdoUnchinPrintKbn1.Group = CType(0, jp.pelrora.LabelPrintClient.Z01I01V01.Controls.GroupKey)
        Me.rdoUnchinPrintKbn1.GuideText = Nothing
        Me.rdoUnchinPrintKbn1.Location = New System.Drawing.Point(10, 10)
        Me.rdoUnchinPrintKbn1.Name = "rdoUnchinPrintKbn1"
        Me.rdoUnchinPrintKbn1.Size = New System.Drawing.Size(42, 16)
        Me.rdoUnchinPrintKbn1.TabIndex = 8
        Me.rdoUnchinPrintKbn1.TabStop = True
        Me.rdoUnchinPrintKbn1.Text = "する"
        Me.rdoUnchinPrintKbn1.UseVisualStyleBackColor = True
        Me.rdoUnchinPrintKbn1.Value = True
        '
        'rdoUnchinPrintKbn0
        '
        Me.rdoUnchinPrintKbn0.AutoSize = True
        Me.rdoUnchinPrintKbn0.CanCustomilze = True
        Me.rdoUnchinPrintKbn0.Group = CType(0, jp.pelrora.LabelPrintClient.Z01I01V01.Controls.GroupKey)
        Me.rdoUnchinPrintKbn0.GuideText = Nothing
        Me.rdoUnchinPrintKbn0.Location = New System.Drawing.Point(103, 10)
        Me.rdoUnchinPrintKbn0.Name = "rdoUnchinPrintKbn0"
        Me.rdoUnchinPrintKbn0.Size = New System.Drawing.Size(52, 16)
        Me.rdoUnchinPrintKbn0.TabIndex = 9
        Me.rdoUnchinPrintKbn0.Text = "しない"
        Me.rdoUnchinPrintKbn0.UseVisualStyleBackColor = True
        Me.rdoUnchinPrintKbn0.Value = False
        '
        'btnCalZip
        '
        Me.btnCalZip.Assembly = ""
        Me.btnCalZip.CanCustomilze = True
        Me.btnCalZip.Group = CType(0, jp.pelrora.LabelPrintClient.Z01I01V01.Controls.GroupKey)
        Me.btnCalZip.GuideText = Nothing
        Me.btnCalZip.Location = New System.Drawing.Point(277, 47)
        Me.btnCalZip.Method = ""
        Me.btnCalZip.Name = "btnCalZip"
        Me.btnCalZip.Parameter = ""
        Me.btnCalZip.Size = New System.Drawing.Size(104, 23)
        Me.btnCalZip.TabIndex = 33
        Me.btnCalZip.TabStop = False
        Me.btnCalZip.Text = "担当支店検索"
        Me.btnCalZip.UseVisualStyleBackColor = True
        Me.btnCalZip.Value = Nothing
        Me.btnCalZip.Visible = False
        '
        'txtShopNm
        '
        Me.txtShopNm.AllowSpace = False
        Me.txtShopNm.BackColor = System.Drawing.Color.White
        Me.txtShopNm.BgColor = System.Drawing.Color.White
        Me.txtShopNm.CanCustomilze = True
        Me.txtShopNm.FocusColor = System.Drawing.Color.LightBlue
        Me.txtShopNm.Format = Nothing
        Me.txtShopNm.Group = CType(0, jp.pelrora.LabelPrintClient.Z01I01V01.Controls.GroupKey)
        Me.txtShopNm.GuideText = Nothing
        Me.txtShopNm.HighLightText = True
        Me.txtShopNm.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.txtShopNm.IsRequired = False
        Me.txtShopNm.LinkLabelControl = Nothing
        Me.txtShopNm.Location = New System.Drawing.Point(203, 97)
        Me.txtShopNm.MaxLength = 50
        Me.txtShopNm.Name = "txtShopNm"
        Me.txtShopNm.Size = New System.Drawing.Size(206, 19)
        Me.txtShopNm.TabIndex = 6
        Me.txtShopNm.Value = ""
        Me.txtShopNm.Visible = False
        '
        'Panel3
        '
        Me.Panel3.Controls.Add(Me.rdoHassoKbn1)
        Me.Panel3.Controls.Add(Me.rdoHassoKbn2)
        Me.Panel3.Location = New System.Drawing.Point(98, 8)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(275, 30)
        Me.Panel3.TabIndex = 0
        '
        'rdoHassoKbn1
        '
        Me.rdoHassoKbn1.AutoSize = True
        Me.rdoHassoKbn1.CanCustomilze = True
        Me.rdoHassoKbn1.Checked = True
        Me.rdoHassoKbn1.Group = CType(0, jp.pelrora.LabelPrintClient.Z01I01V01.Controls.GroupKey)
        Me.rdoHassoKbn1.GuideText = Nothing
        Me.rdoHassoKbn1.Location = New System.Drawing.Point(10, 10)
        Me.rdoHassoKbn1.Name = "rdoHassoKbn1"
        Me.rdoHassoKbn1.Size = New System.Drawing.Size(47, 16)
        Me.rdoHassoKbn1.TabIndex = 1
        Me.rdoHassoKbn1.TabStop = True
        Me.rdoHassoKbn1.Text = "集荷"
        Me.rdoHassoKbn1.UseVisualStyleBackColor = True
        Me.rdoHassoKbn1.Value = True
        '
        'rdoHassoKbn2
        '
        Me.rdoHassoKbn2.AutoSize = True
        Me.rdoHassoKbn2.CanCustomilze = True
        Me.rdoHassoKbn2.Group = CType(0, jp.pelrora.LabelPrintClient.Z01I01V01.Controls.GroupKey)
        Me.rdoHassoKbn2.GuideText = Nothing
        Me.rdoHassoKbn2.Location = New System.Drawing.Point(103, 10)
        Me.rdoHassoKbn2.Name = "rdoHassoKbn2"
        Me.rdoHassoKbn2.Size = New System.Drawing.Size(47, 16)
        Me.rdoHassoKbn2.TabIndex = 2
        Me.rdoHassoKbn2.Text = "持込"
        Me.rdoHassoKbn2.UseVisualStyleBackColor = True
        Me.rdoHassoKbn2.Value = False
        '
        'LabelEx3
        '
        Me.LabelEx3.AutoSize = True
        Me.LabelEx3.Group = CType(0, jp.pelrora.LabelPrintClient.Z01I01V01.Controls.GroupKey)
        Me.LabelEx3.GuideText = Nothing
        Me.LabelEx3.Location = New System.Drawing.Point(201, 72)
        Me.LabelEx3.Name = "LabelEx3"
        Me.LabelEx3.Size = New System.Drawing.Size(252, 12)
        Me.LabelEx3.TabIndex = 30
        Me.LabelEx3.Text = "※設定した郵便番号から配送料金の計算をします。"
        Me.LabelEx3.Value = "※設定した郵便番号から配送料金の計算をします。"
        Me.LabelEx3.Visible = False
        '
        'LabelEx1
        '
        Me.LabelEx1.AutoSize = True
        Me.LabelEx1.Group = CType(0, jp.pelrora.LabelPrintClient.Z01I01V01.Controls.GroupKey)
        Me.LabelEx1.GuideText = Nothing
        Me.LabelEx1.Location = New System.Drawing.Point(73, 127)
        Me.LabelEx1.Name = "LabelEx1"
        Me.LabelEx1.Size = New System.Drawing.Size(113, 12)
        Me.LabelEx1.TabIndex = 29
        Me.LabelEx1.Text = "配送料金計算・印字："
        Me.LabelEx1.Value = "配送料金計算・印字："
        Me.LabelEx1.Visible = False
        '
        'LabelEx5
        '
        Me.LabelEx5.AutoSize = True
        Me.LabelEx5.Group = CType(0, jp.pelrora.LabelPrintClient.Z01I01V01.Controls.GroupKey)
        Me.LabelEx5.GuideText = Nothing
        Me.LabelEx5.Location = New System.Drawing.Point(127, 100)
        Me.LabelEx5.Name = "LabelEx5"
        Me.LabelEx5.Size = New System.Drawing.Size(59, 12)
        Me.LabelEx5.TabIndex = 23
        Me.LabelEx5.Text = "担当支店："
        Me.LabelEx5.Value = "担当支店："
        Me.LabelEx5.Visible = False
        '
        'LabelEx4
        '
        Me.LabelEx4.AutoSize = True
        Me.LabelEx4.Group = CType(0, jp.pelrora.LabelPrintClient.Z01I01V01.Controls.GroupKey)
        Me.LabelEx4.GuideText = Nothing
        Me.LabelEx4.Location = New System.Drawing.Point(67, 54)
        Me.LabelEx4.Name = "LabelEx4"
        Me.LabelEx4.Size = New System.Drawing.Size(119, 12)
        Me.LabelEx4.TabIndex = 21
        Me.LabelEx4.Text = "料金計算用郵便番号："
        Me.LabelEx4.Value = "料金計算用郵便番号："
        Me.LabelEx4.Visible = False
        '
        'GroupBox12
        '
        Me.GroupBox12.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox12.Controls.Add(Me.LabelEx9)
        Me.GroupBox12.Controls.Add(Me.LabelEx2)
        Me.GroupBox12.Controls.Add(Me.chkAnotherShopKbn)
        Me.GroupBox12.Controls.Add(Me.lblAcceptName)
        Me.GroupBox12.Controls.Add(Me.LabelEx7)
        Me.GroupBox12.Controls.Add(Me.txtAnotherShopNm)
        Me.GroupBox12.Controls.Add(Me.LabelEx12)
        Me.GroupBox12.Controls.Add(Me.lblAcceptNo)
        Me.GroupBox12.Controls.Add(Me.LabelEx11)
        Me.GroupBox12.Controls.Add(Me.LabelEx16)
        Me.GroupBox12.Controls.Add(Me.GroupBox9)
        Me.GroupBox12.Location = New System.Drawing.Point(25, 129)
        Me.GroupBox12.Name = "GroupBox12"
        Me.GroupBox12.Size = New System.Drawing.Size(924, 220)
        Me.GroupBox12.TabIndex = 18
        Me.GroupBox12.TabStop = False
        Me.GroupBox12.Text = "後納差出票の印字設定"
        '
        'LabelEx9
        '
        Me.LabelEx9.AutoSize = True
        Me.LabelEx9.Group = CType(0, jp.pelrora.LabelPrintClient.Z01I01V01.Controls.GroupKey)
        Me.LabelEx9.GuideText = Nothing
        Me.LabelEx9.Location = New System.Drawing.Point(405, 189)
        Me.LabelEx9.Name = "LabelEx9"
        Me.LabelEx9.Size = New System.Drawing.Size(169, 12)
        Me.LabelEx9.TabIndex = 24
        Me.LabelEx9.Text = "（全角20文字，半角40文字以内）"
        Me.LabelEx9.Value = "（全角20文字，半角40文字以内）"
        '
        'LabelEx2
        '
        Me.LabelEx2.AutoSize = True
        Me.LabelEx2.Group = CType(0, jp.pelrora.LabelPrintClient.Z01I01V01.Controls.GroupKey)
        Me.LabelEx2.GuideText = Nothing
        Me.LabelEx2.Location = New System.Drawing.Point(39, 85)
        Me.LabelEx2.Name = "LabelEx2"
        Me.LabelEx2.Size = New System.Drawing.Size(124, 12)
        Me.LabelEx2.TabIndex = 23
        Me.LabelEx2.Text = "（ゆうびんビズカード番号）"
        Me.LabelEx2.Value = "（ゆうびんビズカード番号）"
        '
        'chkAnotherShopKbn
        '
        Me.chkAnotherShopKbn.AutoSize = True
        Me.chkAnotherShopKbn.CanCustomilze = True
        Me.chkAnotherShopKbn.Group = CType(0, jp.pelrora.LabelPrintClient.Z01I01V01.Controls.GroupKey)
        Me.chkAnotherShopKbn.GuideText = Nothing
        Me.chkAnotherShopKbn.Location = New System.Drawing.Point(167, 161)
        Me.chkAnotherShopKbn.Name = "chkAnotherShopKbn"
        Me.chkAnotherShopKbn.Size = New System.Drawing.Size(279, 16)
        Me.chkAnotherShopKbn.TabIndex = 21
        Me.chkAnotherShopKbn.Text = "他支店差出の利用　（別後納差出票に印字します。）"
        Me.chkAnotherShopKbn.UseVisualStyleBackColor = True
        Me.chkAnotherShopKbn.Value = False
        '
        'lblAcceptName
        '
        Me.lblAcceptName.AutoSize = True
        Me.lblAcceptName.Group = CType(0, jp.pelrora.LabelPrintClient.Z01I01V01.Controls.GroupKey)
        Me.lblAcceptName.GuideText = Nothing
        Me.lblAcceptName.Location = New System.Drawing.Point(171, 127)
        Me.lblAcceptName.Name = "lblAcceptName"
        Me.lblAcceptName.Size = New System.Drawing.Size(140, 12)
        Me.lblAcceptName.TabIndex = 22
        Me.lblAcceptName.Text = "ＮＮＮＮＮＮＮＮＮＮＮＮＮＮＮ"
        Me.lblAcceptName.Value = "ＮＮＮＮＮＮＮＮＮＮＮＮＮＮＮ"
        '
        'LabelEx7
        '
        Me.LabelEx7.AutoSize = True
        Me.LabelEx7.Group = CType(0, jp.pelrora.LabelPrintClient.Z01I01V01.Controls.GroupKey)
        Me.LabelEx7.GuideText = Nothing
        Me.LabelEx7.Location = New System.Drawing.Point(39, 127)
        Me.LabelEx7.Name = "LabelEx7"
        Me.LabelEx7.Size = New System.Drawing.Size(73, 12)
        Me.LabelEx7.TabIndex = 22
        Me.LabelEx7.Text = "承認(登録)局"
        Me.LabelEx7.Value = "承認(登録)局"
        '
        'txtAnotherShopNm
        '
        Me.txtAnotherShopNm.AllowSpace = False
        Me.txtAnotherShopNm.BackColor = System.Drawing.Color.White
        Me.txtAnotherShopNm.BgColor = System.Drawing.Color.White
        Me.txtAnotherShopNm.CanCustomilze = True
        Me.txtAnotherShopNm.FocusColor = System.Drawing.Color.LightBlue
        Me.txtAnotherShopNm.Format = Nothing
        Me.txtAnotherShopNm.Group = CType(0, jp.pelrora.LabelPrintClient.Z01I01V01.Controls.GroupKey)
        Me.txtAnotherShopNm.GuideText = Nothing
        Me.txtAnotherShopNm.HighLightText = True
        Me.txtAnotherShopNm.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.txtAnotherShopNm.IsRequired = False
        Me.txtAnotherShopNm.LinkLabelControl = Nothing
        Me.txtAnotherShopNm.Location = New System.Drawing.Point(167, 186)
        Me.txtAnotherShopNm.MaxLength = 40
        Me.txtAnotherShopNm.Name = "txtAnotherShopNm"
        Me.txtAnotherShopNm.Size = New System.Drawing.Size(230, 19)
        Me.txtAnotherShopNm.TabIndex = 22
        Me.txtAnotherShopNm.Tag = ""
        Me.txtAnotherShopNm.Value = ""
        '
        'LabelEx12
        '
        Me.LabelEx12.AutoSize = True
        Me.LabelEx12.Group = CType(0, jp.pelrora.LabelPrintClient.Z01I01V01.Controls.GroupKey)
        Me.LabelEx12.GuideText = Nothing
        Me.LabelEx12.Location = New System.Drawing.Point(36, 189)
        Me.LabelEx12.Name = "LabelEx12"
        Me.LabelEx12.Size = New System.Drawing.Size(103, 12)
        Me.LabelEx12.TabIndex = 21
        Me.LabelEx12.Text = "お客様の支店名等："
        Me.LabelEx12.Value = "お客様の支店名等："
        '
        'lblAcceptNo
        '
        Me.lblAcceptNo.AutoSize = True
        Me.lblAcceptNo.Group = CType(0, jp.pelrora.LabelPrintClient.Z01I01V01.Controls.GroupKey)
        Me.lblAcceptNo.GuideText = Nothing
        Me.lblAcceptNo.Location = New System.Drawing.Point(171, 106)
        Me.lblAcceptNo.Name = "lblAcceptNo"
        Me.lblAcceptNo.Size = New System.Drawing.Size(65, 12)
        Me.lblAcceptNo.TabIndex = 19
        Me.lblAcceptNo.Text = "9999999999"
        Me.lblAcceptNo.Value = "9999999999"
        '
        'LabelEx11
        '
        Me.LabelEx11.AutoSize = True
        Me.LabelEx11.Group = CType(0, jp.pelrora.LabelPrintClient.Z01I01V01.Controls.GroupKey)
        Me.LabelEx11.GuideText = Nothing
        Me.LabelEx11.Location = New System.Drawing.Point(39, 106)
        Me.LabelEx11.Name = "LabelEx11"
        Me.LabelEx11.Size = New System.Drawing.Size(85, 12)
        Me.LabelEx11.TabIndex = 19
        Me.LabelEx11.Text = "承認(登録)番号"
        Me.LabelEx11.Value = "承認(登録)番号"
        '
        'LabelEx16
        '
        Me.LabelEx16.AutoSize = True
        Me.LabelEx16.Group = CType(0, jp.pelrora.LabelPrintClient.Z01I01V01.Controls.GroupKey)
        Me.LabelEx16.GuideText = Nothing
        Me.LabelEx16.Location = New System.Drawing.Point(39, 65)
        Me.LabelEx16.Name = "LabelEx16"
        Me.LabelEx16.Size = New System.Drawing.Size(63, 12)
        Me.LabelEx16.TabIndex = 19
        Me.LabelEx16.Text = "お客様番号"
        Me.LabelEx16.Value = "お客様番号"
        '
        'GroupBox9
        '
        Me.GroupBox9.Controls.Add(Me.lblCustomerName)
        Me.GroupBox9.Controls.Add(Me.lblCustomerAddr)
        Me.GroupBox9.Controls.Add(Me.lblCustomerNo)
        Me.GroupBox9.Controls.Add(Me.LabelEx13)
        Me.GroupBox9.Controls.Add(Me.LabelEx10)
        Me.GroupBox9.Location = New System.Drawing.Point(0, 0)
        Me.GroupBox9.Name = "GroupBox9"
        Me.GroupBox9.Size = New System.Drawing.Size(924, 153)
        Me.GroupBox9.TabIndex = 25
        Me.GroupBox9.TabStop = False
        Me.GroupBox9.Text = "別後納差出票の印字設定"
        '
        'lblCustomerName
        '
        Me.lblCustomerName.AutoSize = True
        Me.lblCustomerName.Group = CType(0, jp.pelrora.LabelPrintClient.Z01I01V01.Controls.GroupKey)
        Me.lblCustomerName.GuideText = Nothing
        Me.lblCustomerName.Location = New System.Drawing.Point(171, 23)
        Me.lblCustomerName.Name = "lblCustomerName"
        Me.lblCustomerName.Size = New System.Drawing.Size(206, 12)
        Me.lblCustomerName.TabIndex = 19
        Me.lblCustomerName.Text = "ABCDE000010000200003000040000532"
        Me.lblCustomerName.Value = "ABCDE000010000200003000040000532"
        '
        'lblCustomerAddr
        '
        Me.lblCustomerAddr.AutoSize = True
        Me.lblCustomerAddr.Group = CType(0, jp.pelrora.LabelPrintClient.Z01I01V01.Controls.GroupKey)
        Me.lblCustomerAddr.GuideText = Nothing
        Me.lblCustomerAddr.Location = New System.Drawing.Point(171, 44)
        Me.lblCustomerAddr.Name = "lblCustomerAddr"
        Me.lblCustomerAddr.Size = New System.Drawing.Size(206, 12)
        Me.lblCustomerAddr.TabIndex = 19
        Me.lblCustomerAddr.Text = "ABCDE000010000200003000040000532"
        Me.lblCustomerAddr.Value = "ABCDE000010000200003000040000532"
        '
        'lblCustomerNo
        '
        Me.lblCustomerNo.AutoSize = True
        Me.lblCustomerNo.Group = CType(0, jp.pelrora.LabelPrintClient.Z01I01V01.Controls.GroupKey)
        Me.lblCustomerNo.GuideText = Nothing
        Me.lblCustomerNo.Location = New System.Drawing.Point(171, 65)
        Me.lblCustomerNo.Name = "lblCustomerNo"
        Me.lblCustomerNo.Size = New System.Drawing.Size(206, 12)
        Me.lblCustomerNo.TabIndex = 19
        Me.lblCustomerNo.Text = "ABCDE000010000200003000040000532"
        Me.lblCustomerNo.Value = "ABCDE000010000200003000040000532"
        '
        'LabelEx13
        '
        Me.LabelEx13.AutoSize = True
        Me.LabelEx13.Group = CType(0, jp.pelrora.LabelPrintClient.Z01I01V01.Controls.GroupKey)
        Me.LabelEx13.GuideText = Nothing
        Me.LabelEx13.Location = New System.Drawing.Point(39, 44)
        Me.LabelEx13.Name = "LabelEx13"
        Me.LabelEx13.Size = New System.Drawing.Size(29, 12)
        Me.LabelEx13.TabIndex = 19
        Me.LabelEx13.Text = "住所"
        Me.LabelEx13.Value = "住所"
        '
        'LabelEx10
        '
        Me.LabelEx10.AutoSize = True
        Me.LabelEx10.Group = CType(0, jp.pelrora.LabelPrintClient.Z01I01V01.Controls.GroupKey)
        Me.LabelEx10.GuideText = Nothing
        Me.LabelEx10.Location = New System.Drawing.Point(39, 23)
        Me.LabelEx10.Name = "LabelEx10"
        Me.LabelEx10.Size = New System.Drawing.Size(51, 12)
        Me.LabelEx10.TabIndex = 19
        Me.LabelEx10.Text = "お客様名"
        Me.LabelEx10.Value = "お客様名"
        '
        'txtWebPassword
        '
        Me.txtWebPassword.AllowSpace = False
        Me.txtWebPassword.BackColor = System.Drawing.Color.White
        Me.txtWebPassword.BgColor = System.Drawing.Color.White
        Me.txtWebPassword.CanCustomilze = True
        Me.txtWebPassword.FocusColor = System.Drawing.Color.LightBlue
        Me.txtWebPassword.Format = Nothing
        Me.txtWebPassword.Group = CType(0, jp.pelrora.LabelPrintClient.Z01I01V01.Controls.GroupKey)
        Me.txtWebPassword.GuideText = Nothing
        Me.txtWebPassword.HighLightText = True
        Me.txtWebPassword.IsRequired = False
        Me.txtWebPassword.LinkLabelControl = Nothing
        Me.txtWebPassword.Location = New System.Drawing.Point(502, 42)
        Me.txtWebPassword.MaxLength = 100
        Me.txtWebPassword.Name = "txtWebPassword"
        Me.txtWebPassword.Size = New System.Drawing.Size(120, 19)
        Me.txtWebPassword.TabIndex = 13
        Me.txtWebPassword.Tag = "Aa9NS"
        Me.txtWebPassword.Value = ""
        Me.txtWebPassword.Visible = False
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Location = New System.Drawing.Point(390, 45)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(97, 12)
        Me.Label15.TabIndex = 12
        Me.Label15.Text = "Web集荷パスワード"
        Me.Label15.Visible = False
        '
        'btnRyoKinSet
        '
        Me.btnRyoKinSet.Assembly = ""
        Me.btnRyoKinSet.CanCustomilze = True
        Me.btnRyoKinSet.Group = CType(0, jp.pelrora.LabelPrintClient.Z01I01V01.Controls.GroupKey)
        Me.btnRyoKinSet.GuideText = Nothing
        Me.btnRyoKinSet.Location = New System.Drawing.Point(25, 56)
        Me.btnRyoKinSet.Method = ""
        Me.btnRyoKinSet.Name = "btnRyoKinSet"
        Me.btnRyoKinSet.Parameter = ""
        Me.btnRyoKinSet.Size = New System.Drawing.Size(111, 27)
        Me.btnRyoKinSet.TabIndex = 11
        Me.btnRyoKinSet.Text = "料金設定"
        Me.btnRyoKinSet.UseVisualStyleBackColor = True
        Me.btnRyoKinSet.Value = Nothing
        Me.btnRyoKinSet.Visible = False
        '
        'lblKoKyakuData2
        '
        Me.lblKoKyakuData2.AutoSize = True
        Me.lblKoKyakuData2.Location = New System.Drawing.Point(387, 47)
        Me.lblKoKyakuData2.Name = "lblKoKyakuData2"
        Me.lblKoKyakuData2.Size = New System.Drawing.Size(250, 12)
        Me.lblKoKyakuData2.TabIndex = 10
        Me.lblKoKyakuData2.Text = "XXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXX"
        '
        'lblKoKyakuData1
        '
        Me.lblKoKyakuData1.AutoSize = True
        Me.lblKoKyakuData1.Location = New System.Drawing.Point(387, 20)
        Me.lblKoKyakuData1.Name = "lblKoKyakuData1"
        Me.lblKoKyakuData1.Size = New System.Drawing.Size(403, 12)
        Me.lblKoKyakuData1.TabIndex = 9
        Me.lblKoKyakuData1.Text = "株式会社XXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXXX"
        '
        'btnKoKyakuDataRef
        '
        Me.btnKoKyakuDataRef.Assembly = ""
        Me.btnKoKyakuDataRef.CanCustomilze = True
        Me.btnKoKyakuDataRef.Group = CType(0, jp.pelrora.LabelPrintClient.Z01I01V01.Controls.GroupKey)
        Me.btnKoKyakuDataRef.GuideText = Nothing
        Me.btnKoKyakuDataRef.Location = New System.Drawing.Point(261, 13)
        Me.btnKoKyakuDataRef.Method = ""
        Me.btnKoKyakuDataRef.Name = "btnKoKyakuDataRef"
        Me.btnKoKyakuDataRef.Parameter = ""
        Me.btnKoKyakuDataRef.Size = New System.Drawing.Size(111, 27)
        Me.btnKoKyakuDataRef.TabIndex = 6
        Me.btnKoKyakuDataRef.Text = "顧客データ参照"
        Me.btnKoKyakuDataRef.UseVisualStyleBackColor = True
        Me.btnKoKyakuDataRef.Value = Nothing
        '
        'txtKoKyakuData
        '
        Me.txtKoKyakuData.AcceptsTab = True
        Me.txtKoKyakuData.AllowSpace = False
        Me.txtKoKyakuData.BackColor = System.Drawing.Color.White
        Me.txtKoKyakuData.BgColor = System.Drawing.Color.White
        Me.txtKoKyakuData.CanCustomilze = True
        Me.txtKoKyakuData.FocusColor = System.Drawing.Color.LightBlue
        Me.txtKoKyakuData.Format = Nothing
        Me.txtKoKyakuData.Group = CType(0, jp.pelrora.LabelPrintClient.Z01I01V01.Controls.GroupKey)
        Me.txtKoKyakuData.GuideText = Nothing
        Me.txtKoKyakuData.HighLightText = True
        Me.txtKoKyakuData.IsRequired = False
        Me.txtKoKyakuData.LinkLabelControl = Nothing
        Me.txtKoKyakuData.Location = New System.Drawing.Point(135, 17)
        Me.txtKoKyakuData.MaxLength = 15
        Me.txtKoKyakuData.Name = "txtKoKyakuData"
        Me.txtKoKyakuData.Size = New System.Drawing.Size(120, 19)
        Me.txtKoKyakuData.TabIndex = 4
        Me.txtKoKyakuData.Value = ""
        '
        'txtWebUserId
        '
        Me.txtWebUserId.AllowSpace = False
        Me.txtWebUserId.BackColor = System.Drawing.Color.White
        Me.txtWebUserId.BgColor = System.Drawing.Color.White
        Me.txtWebUserId.CanCustomilze = True
        Me.txtWebUserId.FocusColor = System.Drawing.Color.LightBlue
        Me.txtWebUserId.Format = Nothing
        Me.txtWebUserId.Group = CType(0, jp.pelrora.LabelPrintClient.Z01I01V01.Controls.GroupKey)
        Me.txtWebUserId.GuideText = Nothing
        Me.txtWebUserId.HighLightText = True
        Me.txtWebUserId.IsRequired = False
        Me.txtWebUserId.LinkLabelControl = Nothing
        Me.txtWebUserId.Location = New System.Drawing.Point(502, 15)
        Me.txtWebUserId.MaxLength = 100
        Me.txtWebUserId.Name = "txtWebUserId"
        Me.txtWebUserId.Size = New System.Drawing.Size(120, 19)
        Me.txtWebUserId.TabIndex = 3
        Me.txtWebUserId.Tag = "Aa9NS"
        Me.txtWebUserId.Value = ""
        Me.txtWebUserId.Visible = False
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Location = New System.Drawing.Point(23, 20)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(89, 12)
        Me.Label14.TabIndex = 2
        Me.Label14.Text = "Ｗｅｂ集荷の情報"
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(390, 18)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(91, 12)
        Me.Label13.TabIndex = 1
        Me.Label13.Text = "Web集荷ユーザID"
        Me.Label13.Visible = False
        '
        'PanalMain2
        '
        Me.PanalMain2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PanalMain2.Controls.Add(Me.btnInsert2)
        Me.PanalMain2.Controls.Add(Me.cmbLoginUserNM2)
        Me.PanalMain2.Controls.Add(Me.Label12)
        Me.PanalMain2.Location = New System.Drawing.Point(6, 7)
        Me.PanalMain2.Name = "PanalMain2"
        Me.PanalMain2.Size = New System.Drawing.Size(970, 44)
        Me.PanalMain2.TabIndex = 2
        '
        'btnInsert2
        '
        Me.btnInsert2.Assembly = ""
        Me.btnInsert2.CanCustomilze = True
        Me.btnInsert2.Group = CType(0, jp.pelrora.LabelPrintClient.Z01I01V01.Controls.GroupKey)
        Me.btnInsert2.GuideText = Nothing
        Me.btnInsert2.Location = New System.Drawing.Point(372, 7)
        Me.btnInsert2.Method = ""
        Me.btnInsert2.Name = "btnInsert2"
        Me.btnInsert2.Parameter = ""
        Me.btnInsert2.Size = New System.Drawing.Size(111, 27)
        Me.btnInsert2.TabIndex = 1
        Me.btnInsert2.Text = "新規作成"
        Me.btnInsert2.UseVisualStyleBackColor = True
        Me.btnInsert2.Value = Nothing
        '
        'cmbLoginUserNM2
        '
        Me.cmbLoginUserNM2.BackColor = System.Drawing.Color.White
        Me.cmbLoginUserNM2.BgColor = System.Drawing.Color.White
        Me.cmbLoginUserNM2.CanCustomilze = True
        Me.cmbLoginUserNM2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbLoginUserNM2.FocusColor = System.Drawing.Color.LightBlue
        Me.cmbLoginUserNM2.FormattingEnabled = True
        Me.cmbLoginUserNM2.Group = CType(0, jp.pelrora.LabelPrintClient.Z01I01V01.Controls.GroupKey)
        Me.cmbLoginUserNM2.GuideText = Nothing
        Me.cmbLoginUserNM2.IsRequired = False
        Me.cmbLoginUserNM2.KBN_NAME = Nothing
        Me.cmbLoginUserNM2.Location = New System.Drawing.Point(135, 11)
        Me.cmbLoginUserNM2.Name = "cmbLoginUserNM2"
        Me.cmbLoginUserNM2.Size = New System.Drawing.Size(203, 20)
        Me.cmbLoginUserNM2.TabIndex = 0
        Me.cmbLoginUserNM2.Value = ""
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(23, 13)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(93, 12)
        Me.Label12.TabIndex = 0
        Me.Label12.Text = "ログインユーザー名"
        '
        'TabGroup
        '
        Me.TabGroup.BackColor = System.Drawing.SystemColors.Control
        Me.TabGroup.Controls.Add(Me.panelGroupBottom)
        Me.TabGroup.Controls.Add(Me.panelGroupTop)
        Me.TabGroup.Location = New System.Drawing.Point(4, 22)
        Me.TabGroup.Name = "TabGroup"
        Me.TabGroup.Padding = New System.Windows.Forms.Padding(3)
        Me.TabGroup.Size = New System.Drawing.Size(981, 490)
        Me.TabGroup.TabIndex = 1
        Me.TabGroup.Text = "グループ管理"
        '
        'panelGroupBottom
        '
        Me.panelGroupBottom.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.panelGroupBottom.Controls.Add(Me.grpUser)
        Me.panelGroupBottom.Controls.Add(Me.grpHeadSet)
        Me.panelGroupBottom.Controls.Add(Me.txtGroupNM)
        Me.panelGroupBottom.Controls.Add(Me.GroupNameSubLabel)
        Me.panelGroupBottom.Location = New System.Drawing.Point(6, 57)
        Me.panelGroupBottom.Name = "panelGroupBottom"
        Me.panelGroupBottom.Size = New System.Drawing.Size(970, 416)
        Me.panelGroupBottom.TabIndex = 3
        '
        'grpUser
        '
        Me.grpUser.Controls.Add(Me.flexUser)
        Me.grpUser.Controls.Add(Me.btnUserDelete)
        Me.grpUser.Controls.Add(Me.btnUserADD)
        Me.grpUser.Location = New System.Drawing.Point(12, 221)
        Me.grpUser.Name = "grpUser"
        Me.grpUser.Size = New System.Drawing.Size(923, 180)
        Me.grpUser.TabIndex = 6
        Me.grpUser.TabStop = False
        Me.grpUser.Text = "所属ユーザー"
        '
        'flexUser
        '
        Me.flexUser.AllCheckBox = Nothing
        Me.flexUser.AllowDragging = C1.Win.C1FlexGrid.AllowDraggingEnum.None
        Me.flexUser.AutoGenerateColumns = False
        Me.flexUser.ColumnInfo = resources.GetString("flexUser.ColumnInfo")
        Me.flexUser.Group = CType(0, jp.pelrora.LabelPrintClient.Z01I01V01.Controls.GroupKey)
        Me.flexUser.GuideText = Nothing
        Me.flexUser.Location = New System.Drawing.Point(27, 54)
        Me.flexUser.Name = "flexUser"
        Me.flexUser.Rows.DefaultSize = 18
        Me.flexUser.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.flexUser.ScrollOptions = C1.Win.C1FlexGrid.ScrollFlags.DelayedScroll
        Me.flexUser.SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.ListBox
        Me.flexUser.Size = New System.Drawing.Size(464, 112)
        Me.flexUser.StyleInfo = resources.GetString("flexUser.StyleInfo")
        Me.flexUser.TabIndex = 9
        Me.flexUser.Value = Nothing
        '
        'btnUserDelete
        '
        Me.btnUserDelete.Assembly = ""
        Me.btnUserDelete.CanCustomilze = True
        Me.btnUserDelete.Group = CType(0, jp.pelrora.LabelPrintClient.Z01I01V01.Controls.GroupKey)
        Me.btnUserDelete.GuideText = Nothing
        Me.btnUserDelete.Location = New System.Drawing.Point(395, 19)
        Me.btnUserDelete.Method = ""
        Me.btnUserDelete.Name = "btnUserDelete"
        Me.btnUserDelete.Parameter = ""
        Me.btnUserDelete.Size = New System.Drawing.Size(87, 27)
        Me.btnUserDelete.TabIndex = 8
        Me.btnUserDelete.Text = "ユーザー削除"
        Me.btnUserDelete.UseVisualStyleBackColor = True
        Me.btnUserDelete.Value = Nothing
        '
        'btnUserADD
        '
        Me.btnUserADD.Assembly = ""
        Me.btnUserADD.CanCustomilze = True
        Me.btnUserADD.Group = CType(0, jp.pelrora.LabelPrintClient.Z01I01V01.Controls.GroupKey)
        Me.btnUserADD.GuideText = Nothing
        Me.btnUserADD.Location = New System.Drawing.Point(33, 19)
        Me.btnUserADD.Method = ""
        Me.btnUserADD.Name = "btnUserADD"
        Me.btnUserADD.Parameter = ""
        Me.btnUserADD.Size = New System.Drawing.Size(87, 27)
        Me.btnUserADD.TabIndex = 7
        Me.btnUserADD.Text = "ユーザー追加"
        Me.btnUserADD.UseVisualStyleBackColor = True
        Me.btnUserADD.Value = Nothing
        '
        'grpHeadSet
        '
        Me.grpHeadSet.Controls.Add(Me.cmbRecord)
        Me.grpHeadSet.Controls.Add(Me.cmbGoods)
        Me.grpHeadSet.Controls.Add(Me.cmbCustomer)
        Me.grpHeadSet.Controls.Add(Me.lblRecord)
        Me.grpHeadSet.Controls.Add(Me.lblGoods)
        Me.grpHeadSet.Controls.Add(Me.lblCustomer)
        Me.grpHeadSet.Location = New System.Drawing.Point(10, 48)
        Me.grpHeadSet.Name = "grpHeadSet"
        Me.grpHeadSet.Size = New System.Drawing.Size(926, 139)
        Me.grpHeadSet.TabIndex = 5
        Me.grpHeadSet.TabStop = False
        Me.grpHeadSet.Text = "グループ内共用使用設定マスタ種別"
        '
        'cmbRecord
        '
        Me.cmbRecord.BackColor = System.Drawing.Color.Yellow
        Me.cmbRecord.BgColor = System.Drawing.Color.Yellow
        Me.cmbRecord.CanCustomilze = True
        Me.cmbRecord.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbRecord.FocusColor = System.Drawing.Color.LightBlue
        Me.cmbRecord.FormattingEnabled = True
        Me.cmbRecord.Group = CType(0, jp.pelrora.LabelPrintClient.Z01I01V01.Controls.GroupKey)
        Me.cmbRecord.GuideText = Nothing
        Me.cmbRecord.IsRequired = True
        Me.cmbRecord.KBN_NAME = Nothing
        Me.cmbRecord.Location = New System.Drawing.Point(125, 99)
        Me.cmbRecord.Name = "cmbRecord"
        Me.cmbRecord.Size = New System.Drawing.Size(142, 20)
        Me.cmbRecord.TabIndex = 6
        Me.cmbRecord.Value = ""
        '
        'cmbGoods
        '
        Me.cmbGoods.BackColor = System.Drawing.Color.Yellow
        Me.cmbGoods.BgColor = System.Drawing.Color.Yellow
        Me.cmbGoods.CanCustomilze = True
        Me.cmbGoods.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbGoods.FocusColor = System.Drawing.Color.LightBlue
        Me.cmbGoods.FormattingEnabled = True
        Me.cmbGoods.Group = CType(0, jp.pelrora.LabelPrintClient.Z01I01V01.Controls.GroupKey)
        Me.cmbGoods.GuideText = Nothing
        Me.cmbGoods.IsRequired = True
        Me.cmbGoods.KBN_NAME = Nothing
        Me.cmbGoods.Location = New System.Drawing.Point(125, 65)
        Me.cmbGoods.Name = "cmbGoods"
        Me.cmbGoods.Size = New System.Drawing.Size(142, 20)
        Me.cmbGoods.TabIndex = 5
        Me.cmbGoods.Value = ""
        '
        'cmbCustomer
        '
        Me.cmbCustomer.BackColor = System.Drawing.Color.Yellow
        Me.cmbCustomer.BgColor = System.Drawing.Color.Yellow
        Me.cmbCustomer.CanCustomilze = True
        Me.cmbCustomer.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbCustomer.FocusColor = System.Drawing.Color.LightBlue
        Me.cmbCustomer.FormattingEnabled = True
        Me.cmbCustomer.Group = CType(0, jp.pelrora.LabelPrintClient.Z01I01V01.Controls.GroupKey)
        Me.cmbCustomer.GuideText = Nothing
        Me.cmbCustomer.IsRequired = True
        Me.cmbCustomer.KBN_NAME = Nothing
        Me.cmbCustomer.Location = New System.Drawing.Point(125, 29)
        Me.cmbCustomer.Name = "cmbCustomer"
        Me.cmbCustomer.Size = New System.Drawing.Size(142, 20)
        Me.cmbCustomer.TabIndex = 4
        Me.cmbCustomer.Value = ""
        '
        'lblRecord
        '
        Me.lblRecord.AutoSize = True
        Me.lblRecord.Group = CType(0, jp.pelrora.LabelPrintClient.Z01I01V01.Controls.GroupKey)
        Me.lblRecord.GuideText = Nothing
        Me.lblRecord.Location = New System.Drawing.Point(45, 102)
        Me.lblRecord.Name = "lblRecord"
        Me.lblRecord.Size = New System.Drawing.Size(55, 12)
        Me.lblRecord.TabIndex = 2
        Me.lblRecord.Text = "記事マスタ"
        Me.lblRecord.Value = "記事マスタ"
        '
        'lblGoods
        '
        Me.lblGoods.AutoSize = True
        Me.lblGoods.Group = CType(0, jp.pelrora.LabelPrintClient.Z01I01V01.Controls.GroupKey)
        Me.lblGoods.GuideText = Nothing
        Me.lblGoods.Location = New System.Drawing.Point(45, 68)
        Me.lblGoods.Name = "lblGoods"
        Me.lblGoods.Size = New System.Drawing.Size(55, 12)
        Me.lblGoods.TabIndex = 1
        Me.lblGoods.Text = "商品マスタ"
        Me.lblGoods.Value = "商品マスタ"
        '
        'lblCustomer
        '
        Me.lblCustomer.AutoSize = True
        Me.lblCustomer.Group = CType(0, jp.pelrora.LabelPrintClient.Z01I01V01.Controls.GroupKey)
        Me.lblCustomer.GuideText = Nothing
        Me.lblCustomer.Location = New System.Drawing.Point(45, 32)
        Me.lblCustomer.Name = "lblCustomer"
        Me.lblCustomer.Size = New System.Drawing.Size(55, 12)
        Me.lblCustomer.TabIndex = 0
        Me.lblCustomer.Text = "顧客マスタ"
        Me.lblCustomer.Value = "顧客マスタ"
        '
        'txtGroupNM
        '
        Me.txtGroupNM.AllowSpace = False
        Me.txtGroupNM.BackColor = System.Drawing.Color.Yellow
        Me.txtGroupNM.BgColor = System.Drawing.Color.Yellow
        Me.txtGroupNM.CanCustomilze = True
        Me.txtGroupNM.FocusColor = System.Drawing.Color.LightBlue
        Me.txtGroupNM.Format = Nothing
        Me.txtGroupNM.Group = CType(0, jp.pelrora.LabelPrintClient.Z01I01V01.Controls.GroupKey)
        Me.txtGroupNM.GuideText = Nothing
        Me.txtGroupNM.HighLightText = True
        Me.txtGroupNM.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.txtGroupNM.IsRequired = True
        Me.txtGroupNM.LinkLabelControl = Nothing
        Me.txtGroupNM.Location = New System.Drawing.Point(135, 10)
        Me.txtGroupNM.Name = "txtGroupNM"
        Me.txtGroupNM.Size = New System.Drawing.Size(204, 19)
        Me.txtGroupNM.TabIndex = 4
        Me.txtGroupNM.Value = ""
        '
        'GroupNameSubLabel
        '
        Me.GroupNameSubLabel.AutoSize = True
        Me.GroupNameSubLabel.Group = CType(0, jp.pelrora.LabelPrintClient.Z01I01V01.Controls.GroupKey)
        Me.GroupNameSubLabel.GuideText = Nothing
        Me.GroupNameSubLabel.Location = New System.Drawing.Point(14, 13)
        Me.GroupNameSubLabel.Name = "lblGourpNM_1"
        Me.GroupNameSubLabel.Size = New System.Drawing.Size(91, 12)
        Me.GroupNameSubLabel.TabIndex = 0
        Me.GroupNameSubLabel.Text = "ログイングループ名"
        Me.GroupNameSubLabel.Value = "ログイングループ名"
        '
        'panelGroupTop
        '
        Me.panelGroupTop.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.panelGroupTop.Controls.Add(Me.btnInsertGroup)
        Me.panelGroupTop.Controls.Add(Me.cmbGroupNM)
        Me.panelGroupTop.Controls.Add(Me.lblGroupNM)
        Me.panelGroupTop.Location = New System.Drawing.Point(6, 7)
        Me.panelGroupTop.Name = "panelGroupTop"
        Me.panelGroupTop.Size = New System.Drawing.Size(971, 44)
        Me.panelGroupTop.TabIndex = 0
        '
        'btnInsertGroup
        '
        Me.btnInsertGroup.Assembly = ""
        Me.btnInsertGroup.CanCustomilze = True
        Me.btnInsertGroup.Group = CType(0, jp.pelrora.LabelPrintClient.Z01I01V01.Controls.GroupKey)
        Me.btnInsertGroup.GuideText = Nothing
        Me.btnInsertGroup.Location = New System.Drawing.Point(372, 7)
        Me.btnInsertGroup.Method = ""
        Me.btnInsertGroup.Name = "btnInsertGroup"
        Me.btnInsertGroup.Parameter = ""
        Me.btnInsertGroup.Size = New System.Drawing.Size(111, 27)
        Me.btnInsertGroup.TabIndex = 2
        Me.btnInsertGroup.Text = "新規作成"
        Me.btnInsertGroup.UseVisualStyleBackColor = True
        Me.btnInsertGroup.Value = Nothing
        '
        'cmbGroupNM
        '
        Me.cmbGroupNM.BackColor = System.Drawing.Color.White
        Me.cmbGroupNM.BgColor = System.Drawing.Color.White
        Me.cmbGroupNM.CanCustomilze = True
        Me.cmbGroupNM.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbGroupNM.FocusColor = System.Drawing.Color.LightBlue
        Me.cmbGroupNM.FormattingEnabled = True
        Me.cmbGroupNM.Group = CType(0, jp.pelrora.LabelPrintClient.Z01I01V01.Controls.GroupKey)
        Me.cmbGroupNM.GuideText = Nothing
        Me.cmbGroupNM.IsRequired = False
        Me.cmbGroupNM.KBN_NAME = Nothing
        Me.cmbGroupNM.Location = New System.Drawing.Point(135, 11)
        Me.cmbGroupNM.Name = "cmbGroupNM"
        Me.cmbGroupNM.Size = New System.Drawing.Size(203, 20)
        Me.cmbGroupNM.TabIndex = 1
        Me.cmbGroupNM.Value = ""
        '
        'lblGroupNM
        '
        Me.lblGroupNM.AutoSize = True
        Me.lblGroupNM.Group = CType(0, jp.pelrora.LabelPrintClient.Z01I01V01.Controls.GroupKey)
        Me.lblGroupNM.GuideText = Nothing
        Me.lblGroupNM.Location = New System.Drawing.Point(23, 13)
        Me.lblGroupNM.Name = "lblGroupNM"
        Me.lblGroupNM.Size = New System.Drawing.Size(91, 12)
        Me.lblGroupNM.TabIndex = 0
        Me.lblGroupNM.Text = "ログイングループ名"
        Me.lblGroupNM.Value = "ログイングループ名"
        '
        'TabPassword
        '
        Me.TabPassword.BackColor = System.Drawing.SystemColors.Control
        Me.TabPassword.Controls.Add(Me.lblGrpId)
        Me.TabPassword.Controls.Add(Me.PanelPsw)
        Me.TabPassword.Controls.Add(Me.PasswordStatusCombo)
        Me.TabPassword.Controls.Add(Me.PasswordStatusLabel)
        Me.TabPassword.Controls.Add(Me.lblPswTitle)
        Me.TabPassword.Location = New System.Drawing.Point(4, 22)
        Me.TabPassword.Name = "TabPassword"
        Me.TabPassword.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPassword.Size = New System.Drawing.Size(981, 490)
        Me.TabPassword.TabIndex = 2
        Me.TabPassword.Text = "パスワード管理"
        '
        'lblGrpId
        '
        Me.lblGrpId.AutoSize = True
        Me.lblGrpId.Font = New System.Drawing.Font("MS UI Gothic", 12.0!)
        Me.lblGrpId.Group = CType(0, jp.pelrora.LabelPrintClient.Z01I01V01.Controls.GroupKey)
        Me.lblGrpId.GuideText = Nothing
        Me.lblGrpId.Location = New System.Drawing.Point(146, 28)
        Me.lblGrpId.Name = "lblGrpId"
        Me.lblGrpId.Size = New System.Drawing.Size(0, 16)
        Me.lblGrpId.TabIndex = 4
        Me.lblGrpId.Value = ""
        '
        'PanelPsw
        '
        Me.PanelPsw.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PanelPsw.Controls.Add(Me.txtPswConfirm)
        Me.PanelPsw.Controls.Add(Me.txtPswNew)
        Me.PanelPsw.Controls.Add(Me.txtPswBefore)
        Me.PanelPsw.Controls.Add(Me.lblPswConfirm)
        Me.PanelPsw.Controls.Add(Me.lblPswNew)
        Me.PanelPsw.Controls.Add(Me.lblPswOld)
        Me.PanelPsw.Location = New System.Drawing.Point(31, 93)
        Me.PanelPsw.Name = "PanelPsw"
        Me.PanelPsw.Size = New System.Drawing.Size(466, 173)
        Me.PanelPsw.TabIndex = 2
        '
        'txtPswConfirm
        '
        Me.txtPswConfirm.AllowSpace = False
        Me.txtPswConfirm.BackColor = System.Drawing.Color.Yellow
        Me.txtPswConfirm.BgColor = System.Drawing.Color.Yellow
        Me.txtPswConfirm.CanCustomilze = True
        Me.txtPswConfirm.FocusColor = System.Drawing.Color.LightBlue
        Me.txtPswConfirm.Format = Nothing
        Me.txtPswConfirm.Group = CType(0, jp.pelrora.LabelPrintClient.Z01I01V01.Controls.GroupKey)
        Me.txtPswConfirm.GuideText = Nothing
        Me.txtPswConfirm.HighLightText = True
        Me.txtPswConfirm.IsRequired = True
        Me.txtPswConfirm.LinkLabelControl = Nothing
        Me.txtPswConfirm.Location = New System.Drawing.Point(147, 113)
        Me.txtPswConfirm.Name = "txtPswConfirm"
        Me.txtPswConfirm.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtPswConfirm.Size = New System.Drawing.Size(219, 19)
        Me.txtPswConfirm.TabIndex = 5
        Me.txtPswConfirm.Value = ""
        '
        'txtPswNew
        '
        Me.txtPswNew.AllowSpace = False
        Me.txtPswNew.BackColor = System.Drawing.Color.Yellow
        Me.txtPswNew.BgColor = System.Drawing.Color.Yellow
        Me.txtPswNew.CanCustomilze = True
        Me.txtPswNew.FocusColor = System.Drawing.Color.LightBlue
        Me.txtPswNew.Format = Nothing
        Me.txtPswNew.Group = CType(0, jp.pelrora.LabelPrintClient.Z01I01V01.Controls.GroupKey)
        Me.txtPswNew.GuideText = Nothing
        Me.txtPswNew.HighLightText = True
        Me.txtPswNew.IsRequired = True
        Me.txtPswNew.LinkLabelControl = Nothing
        Me.txtPswNew.Location = New System.Drawing.Point(147, 66)
        Me.txtPswNew.Name = "txtPswNew"
        Me.txtPswNew.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtPswNew.Size = New System.Drawing.Size(219, 19)
        Me.txtPswNew.TabIndex = 4
        Me.txtPswNew.Value = ""
        '
        'txtPswBefore
        '
        Me.txtPswBefore.AllowSpace = False
        Me.txtPswBefore.BackColor = System.Drawing.Color.White
        Me.txtPswBefore.BgColor = System.Drawing.Color.White
        Me.txtPswBefore.CanCustomilze = True
        Me.txtPswBefore.FocusColor = System.Drawing.Color.LightBlue
        Me.txtPswBefore.Format = Nothing
        Me.txtPswBefore.Group = CType(0, jp.pelrora.LabelPrintClient.Z01I01V01.Controls.GroupKey)
        Me.txtPswBefore.GuideText = Nothing
        Me.txtPswBefore.HighLightText = True
        Me.txtPswBefore.IsRequired = False
        Me.txtPswBefore.LinkLabelControl = Nothing
        Me.txtPswBefore.Location = New System.Drawing.Point(147, 24)
        Me.txtPswBefore.Name = "txtPswBefore"
        Me.txtPswBefore.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtPswBefore.Size = New System.Drawing.Size(219, 19)
        Me.txtPswBefore.TabIndex = 3
        Me.txtPswBefore.Value = ""
        '
        'lblPswConfirm
        '
        Me.lblPswConfirm.AutoSize = True
        Me.lblPswConfirm.Group = CType(0, jp.pelrora.LabelPrintClient.Z01I01V01.Controls.GroupKey)
        Me.lblPswConfirm.GuideText = Nothing
        Me.lblPswConfirm.Location = New System.Drawing.Point(21, 120)
        Me.lblPswConfirm.Name = "lblPswConfirm"
        Me.lblPswConfirm.Size = New System.Drawing.Size(96, 12)
        Me.lblPswConfirm.TabIndex = 2
        Me.lblPswConfirm.Text = "パスワード(確認用)"
        Me.lblPswConfirm.Value = "パスワード(確認用)"
        '
        'lblPswNew
        '
        Me.lblPswNew.AutoSize = True
        Me.lblPswNew.Group = CType(0, jp.pelrora.LabelPrintClient.Z01I01V01.Controls.GroupKey)
        Me.lblPswNew.GuideText = Nothing
        Me.lblPswNew.Location = New System.Drawing.Point(21, 73)
        Me.lblPswNew.Name = "lblPswNew"
        Me.lblPswNew.Size = New System.Drawing.Size(108, 12)
        Me.lblPswNew.TabIndex = 1
        Me.lblPswNew.Text = "パスワード(新規変更)"
        Me.lblPswNew.Value = "パスワード(新規変更)"
        '
        'lblPswOld
        '
        Me.lblPswOld.AutoSize = True
        Me.lblPswOld.Group = CType(0, jp.pelrora.LabelPrintClient.Z01I01V01.Controls.GroupKey)
        Me.lblPswOld.GuideText = Nothing
        Me.lblPswOld.Location = New System.Drawing.Point(21, 27)
        Me.lblPswOld.Name = "lblPswOld"
        Me.lblPswOld.Size = New System.Drawing.Size(96, 12)
        Me.lblPswOld.TabIndex = 0
        Me.lblPswOld.Text = "パスワード(変更前)"
        Me.lblPswOld.Value = "パスワード(変更前)"
        '
        'PasswordStatusCombo
        '
        Me.PasswordStatusCombo.BackColor = System.Drawing.Color.White
        Me.PasswordStatusCombo.BgColor = System.Drawing.Color.White
        Me.PasswordStatusCombo.CanCustomilze = True
        Me.PasswordStatusCombo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.PasswordStatusCombo.FocusColor = System.Drawing.Color.LightBlue
        Me.PasswordStatusCombo.FormattingEnabled = True
        Me.PasswordStatusCombo.Group = CType(0, jp.pelrora.LabelPrintClient.Z01I01V01.Controls.GroupKey)
        Me.PasswordStatusCombo.GuideText = Nothing
        Me.PasswordStatusCombo.IsRequired = False
        Me.PasswordStatusCombo.KBN_NAME = Nothing
        Me.PasswordStatusCombo.Location = New System.Drawing.Point(151, 60)
        Me.PasswordStatusCombo.Name = "cmbPsw_xst"
        Me.PasswordStatusCombo.Size = New System.Drawing.Size(202, 20)
        Me.PasswordStatusCombo.TabIndex = 1
        Me.PasswordStatusCombo.Value = ""
        '
        'PasswordStatusLabel
        '
        Me.PasswordStatusLabel.AutoSize = True
        Me.PasswordStatusLabel.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.PasswordStatusLabel.Group = CType(0, jp.pelrora.LabelPrintClient.Z01I01V01.Controls.GroupKey)
        Me.PasswordStatusLabel.GuideText = Nothing
        Me.PasswordStatusLabel.Location = New System.Drawing.Point(29, 62)
        Me.PasswordStatusLabel.Name = "lblPsw_xst"
        Me.PasswordStatusLabel.Size = New System.Drawing.Size(100, 12)
        Me.PasswordStatusLabel.TabIndex = 1
        Me.PasswordStatusLabel.Text = "パスワード使用区分"
        Me.PasswordStatusLabel.Value = "パスワード使用区分"
        '
        'lblPswTitle
        '
        Me.lblPswTitle.AutoSize = True
        Me.lblPswTitle.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblPswTitle.Group = CType(0, jp.pelrora.LabelPrintClient.Z01I01V01.Controls.GroupKey)
        Me.lblPswTitle.GuideText = Nothing
        Me.lblPswTitle.Location = New System.Drawing.Point(32, 26)
        Me.lblPswTitle.Name = "lblPswTitle"
        Me.lblPswTitle.Size = New System.Drawing.Size(114, 16)
        Me.lblPswTitle.TabIndex = 0
        Me.lblPswTitle.Text = "ログイングループ："
        Me.lblPswTitle.Value = "ログイングループ："
        '
        'Panel1
        '
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel1.Controls.Add(Me.btnClose)
        Me.Panel1.Controls.Add(Me.btnLogin)
        Me.Panel1.Controls.Add(Me.btnDelete)
        Me.Panel1.Controls.Add(Me.btnRecover)
        Me.Panel1.Location = New System.Drawing.Point(19, 632)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(981, 49)
        Me.Panel1.TabIndex = 20
        '
        'btnClose
        '
        Me.btnClose.Assembly = ""
        Me.btnClose.CanCustomilze = True
        Me.btnClose.Group = CType(0, jp.pelrora.LabelPrintClient.Z01I01V01.Controls.GroupKey)
        Me.btnClose.GuideText = Nothing
        Me.btnClose.Location = New System.Drawing.Point(880, 8)
        Me.btnClose.Method = ""
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Parameter = ""
        Me.btnClose.Size = New System.Drawing.Size(75, 30)
        Me.btnClose.TabIndex = 38
        Me.btnClose.Text = "閉じる"
        Me.btnClose.UseVisualStyleBackColor = True
        Me.btnClose.Value = Nothing
        '
        'btnLogin
        '
        Me.btnLogin.Assembly = ""
        Me.btnLogin.CanCustomilze = True
        Me.btnLogin.Group = CType(0, jp.pelrora.LabelPrintClient.Z01I01V01.Controls.GroupKey)
        Me.btnLogin.GuideText = Nothing
        Me.btnLogin.Location = New System.Drawing.Point(785, 7)
        Me.btnLogin.Method = ""
        Me.btnLogin.Name = "btnLogin"
        Me.btnLogin.Parameter = ""
        Me.btnLogin.Size = New System.Drawing.Size(84, 31)
        Me.btnLogin.TabIndex = 37
        Me.btnLogin.Text = "登録"
        Me.btnLogin.UseVisualStyleBackColor = True
        Me.btnLogin.Value = Nothing
        '
        'btnDelete
        '
        Me.btnDelete.Assembly = ""
        Me.btnDelete.CanCustomilze = True
        Me.btnDelete.Group = CType(0, jp.pelrora.LabelPrintClient.Z01I01V01.Controls.GroupKey)
        Me.btnDelete.GuideText = Nothing
        Me.btnDelete.Location = New System.Drawing.Point(694, 7)
        Me.btnDelete.Method = ""
        Me.btnDelete.Name = "btnDelete"
        Me.btnDelete.Parameter = ""
        Me.btnDelete.Size = New System.Drawing.Size(78, 31)
        Me.btnDelete.TabIndex = 36
        Me.btnDelete.Text = "削除"
        Me.btnDelete.UseVisualStyleBackColor = True
        Me.btnDelete.Value = Nothing
        '
        'btnRecover
        '
        Me.btnRecover.Assembly = ""
        Me.btnRecover.CanCustomilze = True
        Me.btnRecover.Group = CType(0, jp.pelrora.LabelPrintClient.Z01I01V01.Controls.GroupKey)
        Me.btnRecover.GuideText = Nothing
        Me.btnRecover.Location = New System.Drawing.Point(13, 7)
        Me.btnRecover.Method = ""
        Me.btnRecover.Name = "btnRecover"
        Me.btnRecover.Parameter = ""
        Me.btnRecover.Size = New System.Drawing.Size(88, 32)
        Me.btnRecover.TabIndex = 35
        Me.btnRecover.Text = "やり直し"
        Me.btnRecover.UseVisualStyleBackColor = True
        Me.btnRecover.Value = Nothing
        '
        'UserGroupForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1016, 689)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.tabMain)
        Me.Controls.Add(Me.lblUserNM)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.lblGroup)
        Me.Controls.Add(Me.lblMemberID)
        Me.Controls.Add(Me.lblTitle)
        Me.Name = "Frm420107M27P01V01"
        Me.Text = FORM_NM
        Me.tabMain.ResumeLayout(False)
        Me.TabUser.ResumeLayout(False)
        Me.PanelShow.ResumeLayout(False)
        Me.PanelShow.PerformLayout()
        CType(Me.btnIttaigata, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnConvenience, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox8.ResumeLayout(False)
        Me.GroupBox8.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        CType(Me.txtMail, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox7.ResumeLayout(False)
        Me.GroupBox7.PerformLayout()
        Me.GroupBox14.ResumeLayout(False)
        Me.GroupBox14.PerformLayout()
        Me.GroupBox6.ResumeLayout(False)
        Me.GroupBox6.PerformLayout()
        Me.GroupBox5.ResumeLayout(False)
        Me.GroupBox5.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        CType(Me.btnDaihikikanrenSet, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnTodokesakiMukouMailSet, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtLoginUserNM, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpHead.ResumeLayout(False)
        Me.grpHead.PerformLayout()
        CType(Me.lblSynPrintKahiKen1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblSyuPrintNumberingKen1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblSitenRenKahiKen1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblMHPLDTitle, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblMBLSDTitle, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblSynPrintKahiKen, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblSitenRenKahiKenValue, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblSynPrintKahiKenValue, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblSitenRenKahiKen, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.frgMHPLD, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.frgMBLSD, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanalMain.ResumeLayout(False)
        Me.PanalMain.PerformLayout()
        CType(Me.btnInsert, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabUser2.ResumeLayout(False)
        Me.PanelShow2.ResumeLayout(False)
        Me.PanelShow2.PerformLayout()
        CType(Me.LabelEx8, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox13.ResumeLayout(False)
        Me.GroupBox13.PerformLayout()
        CType(Me.LabelEx14, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LabelEx6, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        CType(Me.btnCalZip, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtShopNm, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel3.ResumeLayout(False)
        Me.Panel3.PerformLayout()
        CType(Me.LabelEx3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LabelEx1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LabelEx5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LabelEx4, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox12.ResumeLayout(False)
        Me.GroupBox12.PerformLayout()
        CType(Me.LabelEx9, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LabelEx2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblAcceptName, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LabelEx7, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtAnotherShopNm, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LabelEx12, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblAcceptNo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LabelEx11, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LabelEx16, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox9.ResumeLayout(False)
        Me.GroupBox9.PerformLayout()
        CType(Me.lblCustomerName, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblCustomerAddr, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblCustomerNo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LabelEx13, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LabelEx10, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtWebPassword, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnRyoKinSet, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnKoKyakuDataRef, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtKoKyakuData, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtWebUserId, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanalMain2.ResumeLayout(False)
        Me.PanalMain2.PerformLayout()
        CType(Me.btnInsert2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabGroup.ResumeLayout(False)
        Me.panelGroupBottom.ResumeLayout(False)
        Me.panelGroupBottom.PerformLayout()
        Me.grpUser.ResumeLayout(False)
        CType(Me.flexUser, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnUserDelete, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnUserADD, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpHeadSet.ResumeLayout(False)
        Me.grpHeadSet.PerformLayout()
        CType(Me.lblRecord, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblGoods, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblCustomer, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtGroupNM, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GroupNameSubLabel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.panelGroupTop.ResumeLayout(False)
        Me.panelGroupTop.PerformLayout()
        CType(Me.btnInsertGroup, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblGroupNM, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPassword.ResumeLayout(False)
        Me.TabPassword.PerformLayout()
        CType(Me.lblGrpId, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelPsw.ResumeLayout(False)
        Me.PanelPsw.PerformLayout()
        CType(Me.txtPswConfirm, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtPswNew, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtPswBefore, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblPswConfirm, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblPswNew, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblPswOld, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PasswordStatusLabel, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblPswTitle, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        CType(Me.btnClose, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnLogin, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnDelete, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnRecover, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
