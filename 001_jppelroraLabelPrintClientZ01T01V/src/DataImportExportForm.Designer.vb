Partial Class DataImportExportForm
    Inherits jp.pelrora.LabelPrintClient.Z01I01V01.Forms.BaseSubForm

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.lblUserNM = New System.Windows.Forms.Label()
        Me.lblMemberID = New System.Windows.Forms.Label()
        Me.lblGroup = New System.Windows.Forms.Label()
        Me.TitleLabel = New System.Windows.Forms.Label()
        Me.grpFilter = New System.Windows.Forms.GroupBox()
        Me.cmbFilter = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.DropDown()
        Me.lblPath = New System.Windows.Forms.Label()
        Me.txtPath = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.EditText()
        Me.btnPath = New System.Windows.Forms.Button()
        Me.btnOk = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.FunctionButton()
        Me.btnCancel = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.FunctionButton()
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog()
        Me.pnlCommon = New System.Windows.Forms.Panel()
        Me.SaveFileDialog1 = New System.Windows.Forms.SaveFileDialog()
        Me.cGrpConfirm = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.CollapseGroupBox()
        Me.CollapsePanel1 = New System.Windows.Forms.Panel()
        Me.cmbSakiMemberR = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.DropDown()
        Me.cmbSakiMember = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.DropDown()
        Me.lblSakiMember = New System.Windows.Forms.Label()
        Me.cmbOkuriKbnR = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.DropDown()
        Me.cmbKakitomeR = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.DropDown()
        Me.cmbOkuriKbn = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.DropDown()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.cmbKakitome = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.DropDown()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.cmbMotochakuKbnR = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.DropDown()
        Me.cmbHoreiKbnR = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.DropDown()
        Me.cmbYubinKbnR = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.DropDown()
        Me.txtTochakuBi = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.EditDate()
        Me.btnTochakuBi = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.FunctionButton()
        Me.txtSyukaBi = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.EditDate()
        Me.btnSyukaBi = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.FunctionButton()
        Me.txtHasoBi = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.EditDate()
        Me.btnHasoBi = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.FunctionButton()
        Me.cmbMotochakuKbn = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.DropDown()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.cmbHoreiKbn = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.DropDown()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.cmbYubinKbn = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.DropDown()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.cmbTochakuBi = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.DropDown()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.ShipDeadlineDropDown = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.DropDown()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.cmbHasoBi = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.DropDown()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.grpFilter.SuspendLayout()
        CType(Me.txtPath, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnOk, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnCancel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlCommon.SuspendLayout()
        Me.cGrpConfirm.SuspendLayout()
        Me.CollapsePanel1.SuspendLayout()
        CType(Me.txtTochakuBi, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnTochakuBi, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtSyukaBi, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnSyukaBi, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtHasoBi, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnHasoBi, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lblUserNM
        '
        Me.lblUserNM.AutoSize = True
        Me.lblUserNM.Location = New System.Drawing.Point(6, 81)
        Me.lblUserNM.Name = "lblUserNM"
        Me.lblUserNM.Padding = New System.Windows.Forms.Padding(3, 3, 0, 0)
        Me.lblUserNM.Size = New System.Drawing.Size(54, 15)
        Me.lblUserNM.TabIndex = 76
        Me.lblUserNM.Text = "ユーザー："
        '
        'lblMemberID
        '
        Me.lblMemberID.AutoSize = True
        Me.lblMemberID.Location = New System.Drawing.Point(7, 40)
        Me.lblMemberID.Name = "lblMemberID"
        Me.lblMemberID.Padding = New System.Windows.Forms.Padding(3, 3, 0, 0)
        Me.lblMemberID.Size = New System.Drawing.Size(49, 15)
        Me.lblMemberID.TabIndex = 75
        Me.lblMemberID.Text = "会員ID："
        '
        'lblGroup
        '
        Me.lblGroup.AutoSize = True
        Me.lblGroup.Location = New System.Drawing.Point(6, 61)
        Me.lblGroup.Name = "lblGroup"
        Me.lblGroup.Padding = New System.Windows.Forms.Padding(3, 3, 0, 0)
        Me.lblGroup.Size = New System.Drawing.Size(52, 15)
        Me.lblGroup.TabIndex = 74
        Me.lblGroup.Text = "グループ："
        '
        'TitleLabel
        '
        Me.TitleLabel.AutoSize = True
        Me.TitleLabel.Font = New System.Drawing.Font("MS UI Gothic", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.TitleLabel.Location = New System.Drawing.Point(8, 9)
        Me.TitleLabel.Name = "TitleLabel"
        Me.TitleLabel.Padding = New System.Windows.Forms.Padding(3, 3, 0, 0)
        Me.TitleLabel.Size = New System.Drawing.Size(153, 24)
        Me.TitleLabel.TabIndex = 73
        Me.TitleLabel.Text = "顧客データ照会"
        '
        'grpFilter
        '
        Me.grpFilter.Controls.Add(Me.cmbFilter)
        Me.grpFilter.Location = New System.Drawing.Point(12, 99)
        Me.grpFilter.Name = "grpFilter"
        Me.grpFilter.Size = New System.Drawing.Size(630, 48)
        Me.grpFilter.TabIndex = 1
        Me.grpFilter.TabStop = False
        Me.grpFilter.Text = "GroupBox1"
        '
        'cmbFilter
        '
        Me.cmbFilter.BackColor = System.Drawing.Color.White
        Me.cmbFilter.BgColor = System.Drawing.Color.White
        Me.cmbFilter.CanCustomilze = True
        Me.cmbFilter.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbFilter.FocusColor = System.Drawing.Color.LightBlue
        Me.cmbFilter.FormattingEnabled = True
        Me.cmbFilter.Group = Nothing
        Me.cmbFilter.GuideText = Nothing
        Me.cmbFilter.IsRequired = False
        Me.cmbFilter.KBN_NAME = Nothing
        Me.cmbFilter.Location = New System.Drawing.Point(8, 18)
        Me.cmbFilter.Name = "cmbFilter"
        Me.cmbFilter.Size = New System.Drawing.Size(613, 20)
        Me.cmbFilter.TabIndex = 11
        Me.cmbFilter.Value = ""
        '
        'lblPath
        '
        Me.lblPath.AutoSize = True
        Me.lblPath.Location = New System.Drawing.Point(6, 11)
        Me.lblPath.Name = "lblPath"
        Me.lblPath.Size = New System.Drawing.Size(60, 12)
        Me.lblPath.TabIndex = 79
        Me.lblPath.Text = "入力元パス"
        '
        'txtPath
        '
        Me.txtPath.AllowSpace = False
        Me.txtPath.BackColor = System.Drawing.Color.White
        Me.txtPath.BgColor = System.Drawing.Color.White
        Me.txtPath.CanCustomilze = True
        Me.txtPath.FocusColor = System.Drawing.Color.LightBlue
        Me.txtPath.Format = Nothing
        Me.txtPath.Group = Nothing
        Me.txtPath.GuideText = Nothing
        Me.txtPath.HighLightText = True
        Me.txtPath.IsRequired = False
        Me.txtPath.LinkLabelControl = Nothing
        Me.txtPath.Location = New System.Drawing.Point(78, 8)
        Me.txtPath.Name = "txtPath"
        Me.txtPath.Size = New System.Drawing.Size(448, 19)
        Me.txtPath.TabIndex = 60
        Me.txtPath.Value = ""
        '
        'btnPath
        '
        Me.btnPath.Location = New System.Drawing.Point(546, 6)
        Me.btnPath.Name = "btnPath"
        Me.btnPath.Size = New System.Drawing.Size(75, 23)
        Me.btnPath.TabIndex = 61
        Me.btnPath.Text = "参照"
        Me.btnPath.UseVisualStyleBackColor = True
        '
        'btnOk
        '
        Me.btnOk.Assembly = ""
        Me.btnOk.CanCustomilze = True
        Me.btnOk.Group = Nothing
        Me.btnOk.GuideText = Nothing
        Me.btnOk.Location = New System.Drawing.Point(416, 35)
        Me.btnOk.Method = ""
        Me.btnOk.Name = "btnOk"
        Me.btnOk.Parameter = ""
        Me.btnOk.Size = New System.Drawing.Size(99, 28)
        Me.btnOk.TabIndex = 22
        Me.btnOk.TabStop = False
        Me.btnOk.Text = "出力"
        Me.btnOk.UseVisualStyleBackColor = True
        Me.btnOk.Value = Nothing
        '
        'btnCancel
        '
        Me.btnCancel.Assembly = ""
        Me.btnCancel.CanCustomilze = True
        Me.btnCancel.Group = Nothing
        Me.btnCancel.GuideText = Nothing
        Me.btnCancel.Location = New System.Drawing.Point(521, 35)
        Me.btnCancel.Method = ""
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Parameter = ""
        Me.btnCancel.Size = New System.Drawing.Size(100, 28)
        Me.btnCancel.TabIndex = 23
        Me.btnCancel.TabStop = False
        Me.btnCancel.Text = "戻る"
        Me.btnCancel.UseVisualStyleBackColor = True
        Me.btnCancel.Value = Nothing
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.AutoUpgradeEnabled = False
        Me.OpenFileDialog1.CheckFileExists = False
        Me.OpenFileDialog1.CheckPathExists = False
        Me.OpenFileDialog1.Filter = "txt files|*.txt|csv files|*.csv|excel files|*.xls"
        '
        'pnlCommon
        '
        Me.pnlCommon.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnlCommon.Controls.Add(Me.btnCancel)
        Me.pnlCommon.Controls.Add(Me.txtPath)
        Me.pnlCommon.Controls.Add(Me.btnOk)
        Me.pnlCommon.Controls.Add(Me.lblPath)
        Me.pnlCommon.Controls.Add(Me.btnPath)
        Me.pnlCommon.Location = New System.Drawing.Point(12, 429)
        Me.pnlCommon.Name = "pnlCommon"
        Me.pnlCommon.Size = New System.Drawing.Size(630, 67)
        Me.pnlCommon.TabIndex = 3
        '
        'SaveFileDialog1
        '
        Me.SaveFileDialog1.AutoUpgradeEnabled = False
        Me.SaveFileDialog1.Filter = "txt files|*.txt|csv files|*.csv|excel files|*.xls"
        '
        'cGrpConfirm
        '
        Me.cGrpConfirm.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cGrpConfirm.Caption = Nothing
        Me.cGrpConfirm.Controls.Add(Me.CollapsePanel1)
        Me.cGrpConfirm.Location = New System.Drawing.Point(12, 153)
        Me.cGrpConfirm.Name = "cGrpConfirm"
        Me.cGrpConfirm.Padding = New System.Windows.Forms.Padding(10, 20, 10, 10)
        Me.cGrpConfirm.Parallel_ID = 0
        Me.cGrpConfirm.Size = New System.Drawing.Size(630, 271)
        Me.cGrpConfirm.TabIndex = 2
        '
        'CollapsePanel1
        '
        Me.CollapsePanel1.Controls.Add(Me.cmbSakiMemberR)
        Me.CollapsePanel1.Controls.Add(Me.cmbSakiMember)
        Me.CollapsePanel1.Controls.Add(Me.lblSakiMember)
        Me.CollapsePanel1.Controls.Add(Me.cmbOkuriKbnR)
        Me.CollapsePanel1.Controls.Add(Me.cmbKakitomeR)
        Me.CollapsePanel1.Controls.Add(Me.cmbOkuriKbn)
        Me.CollapsePanel1.Controls.Add(Me.Label7)
        Me.CollapsePanel1.Controls.Add(Me.cmbKakitome)
        Me.CollapsePanel1.Controls.Add(Me.Label8)
        Me.CollapsePanel1.Controls.Add(Me.cmbMotochakuKbnR)
        Me.CollapsePanel1.Controls.Add(Me.cmbHoreiKbnR)
        Me.CollapsePanel1.Controls.Add(Me.cmbYubinKbnR)
        Me.CollapsePanel1.Controls.Add(Me.txtTochakuBi)
        Me.CollapsePanel1.Controls.Add(Me.btnTochakuBi)
        Me.CollapsePanel1.Controls.Add(Me.txtSyukaBi)
        Me.CollapsePanel1.Controls.Add(Me.btnSyukaBi)
        Me.CollapsePanel1.Controls.Add(Me.txtHasoBi)
        Me.CollapsePanel1.Controls.Add(Me.btnHasoBi)
        Me.CollapsePanel1.Controls.Add(Me.cmbMotochakuKbn)
        Me.CollapsePanel1.Controls.Add(Me.Label4)
        Me.CollapsePanel1.Controls.Add(Me.cmbHoreiKbn)
        Me.CollapsePanel1.Controls.Add(Me.Label5)
        Me.CollapsePanel1.Controls.Add(Me.cmbYubinKbn)
        Me.CollapsePanel1.Controls.Add(Me.Label6)
        Me.CollapsePanel1.Controls.Add(Me.cmbTochakuBi)
        Me.CollapsePanel1.Controls.Add(Me.Label3)
        Me.CollapsePanel1.Controls.Add(Me.ShipDeadlineDropDown)
        Me.CollapsePanel1.Controls.Add(Me.Label2)
        Me.CollapsePanel1.Controls.Add(Me.cmbHasoBi)
        Me.CollapsePanel1.Controls.Add(Me.Label1)
        Me.CollapsePanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.CollapsePanel1.Location = New System.Drawing.Point(10, 20)
        Me.CollapsePanel1.Name = "CollapsePanel1"
        Me.CollapsePanel1.Size = New System.Drawing.Size(610, 241)
        Me.CollapsePanel1.TabIndex = 2
        '
        'cmbSakiMemberR
        '
        Me.cmbSakiMemberR.BackColor = System.Drawing.Color.White
        Me.cmbSakiMemberR.BgColor = System.Drawing.Color.White
        Me.cmbSakiMemberR.CanCustomilze = True
        Me.cmbSakiMemberR.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbSakiMemberR.FocusColor = System.Drawing.Color.LightBlue
        Me.cmbSakiMemberR.FormattingEnabled = True
        Me.cmbSakiMemberR.Group = Nothing
        Me.cmbSakiMemberR.GuideText = Nothing
        Me.cmbSakiMemberR.IsRequired = False
        Me.cmbSakiMemberR.KBN_NAME = "書留／セキュリティ／特定記録種別"
        Me.cmbSakiMemberR.Location = New System.Drawing.Point(264, 1)
        Me.cmbSakiMemberR.Name = "cmbSakiMemberR"
        Me.cmbSakiMemberR.Size = New System.Drawing.Size(334, 20)
        Me.cmbSakiMemberR.TabIndex = 2
        Me.cmbSakiMemberR.Value = ""
        '
        'cmbSakiMember
        '
        Me.cmbSakiMember.BackColor = System.Drawing.Color.White
        Me.cmbSakiMember.BgColor = System.Drawing.Color.White
        Me.cmbSakiMember.CanCustomilze = True
        Me.cmbSakiMember.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbSakiMember.FocusColor = System.Drawing.Color.LightBlue
        Me.cmbSakiMember.FormattingEnabled = True
        Me.cmbSakiMember.Group = Nothing
        Me.cmbSakiMember.GuideText = Nothing
        Me.cmbSakiMember.IsRequired = False
        Me.cmbSakiMember.Items.AddRange(New Object() {"未決定", "設定に従う", "固定値"})
        Me.cmbSakiMember.KBN_NAME = Nothing
        Me.cmbSakiMember.Location = New System.Drawing.Point(123, 1)
        Me.cmbSakiMember.Name = "cmbSakiMember"
        Me.cmbSakiMember.Size = New System.Drawing.Size(121, 20)
        Me.cmbSakiMember.TabIndex = 1
        Me.cmbSakiMember.Value = ""
        '
        'lblSakiMember
        '
        Me.lblSakiMember.AutoSize = True
        Me.lblSakiMember.Location = New System.Drawing.Point(5, 5)
        Me.lblSakiMember.Name = "lblSakiMember"
        Me.lblSakiMember.Size = New System.Drawing.Size(71, 12)
        Me.lblSakiMember.TabIndex = 62
        Me.lblSakiMember.Text = "出荷先ユーザ"
        '
        'cmbOkuriKbnR
        '
        Me.cmbOkuriKbnR.BackColor = System.Drawing.Color.White
        Me.cmbOkuriKbnR.BgColor = System.Drawing.Color.White
        Me.cmbOkuriKbnR.CanCustomilze = True
        Me.cmbOkuriKbnR.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbOkuriKbnR.DropDownWidth = 295
        Me.cmbOkuriKbnR.FocusColor = System.Drawing.Color.LightBlue
        Me.cmbOkuriKbnR.FormattingEnabled = True
        Me.cmbOkuriKbnR.Group = Nothing
        Me.cmbOkuriKbnR.GuideText = Nothing
        Me.cmbOkuriKbnR.IsRequired = False
        Me.cmbOkuriKbnR.KBN_NAME = "書留／セキュリティ／特定記録種別"
        Me.cmbOkuriKbnR.Location = New System.Drawing.Point(264, 208)
        Me.cmbOkuriKbnR.Name = "cmbOkuriKbnR"
        Me.cmbOkuriKbnR.Size = New System.Drawing.Size(272, 20)
        Me.cmbOkuriKbnR.TabIndex = 18
        Me.cmbOkuriKbnR.Value = ""
        '
        'cmbKakitomeR
        '
        Me.cmbKakitomeR.BackColor = System.Drawing.Color.White
        Me.cmbKakitomeR.BgColor = System.Drawing.Color.White
        Me.cmbKakitomeR.CanCustomilze = True
        Me.cmbKakitomeR.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbKakitomeR.FocusColor = System.Drawing.Color.LightBlue
        Me.cmbKakitomeR.FormattingEnabled = True
        Me.cmbKakitomeR.Group = Nothing
        Me.cmbKakitomeR.GuideText = Nothing
        Me.cmbKakitomeR.IsRequired = False
        Me.cmbKakitomeR.KBN_NAME = "書留／セキュリティ／特定記録種別"
        Me.cmbKakitomeR.Location = New System.Drawing.Point(264, 182)
        Me.cmbKakitomeR.Name = "cmbKakitomeR"
        Me.cmbKakitomeR.Size = New System.Drawing.Size(184, 20)
        Me.cmbKakitomeR.TabIndex = 16
        Me.cmbKakitomeR.Value = ""
        '
        'cmbOkuriKbn
        '
        Me.cmbOkuriKbn.BackColor = System.Drawing.Color.White
        Me.cmbOkuriKbn.BgColor = System.Drawing.Color.White
        Me.cmbOkuriKbn.CanCustomilze = True
        Me.cmbOkuriKbn.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbOkuriKbn.FocusColor = System.Drawing.Color.LightBlue
        Me.cmbOkuriKbn.FormattingEnabled = True
        Me.cmbOkuriKbn.Group = Nothing
        Me.cmbOkuriKbn.GuideText = Nothing
        Me.cmbOkuriKbn.IsRequired = False
        Me.cmbOkuriKbn.Items.AddRange(New Object() {"未決定", "設定に従う", "固定値"})
        Me.cmbOkuriKbn.KBN_NAME = Nothing
        Me.cmbOkuriKbn.Location = New System.Drawing.Point(123, 208)
        Me.cmbOkuriKbn.Name = "cmbOkuriKbn"
        Me.cmbOkuriKbn.Size = New System.Drawing.Size(121, 20)
        Me.cmbOkuriKbn.TabIndex = 17
        Me.cmbOkuriKbn.Value = ""
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(5, 212)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(61, 12)
        Me.Label7.TabIndex = 57
        Me.Label7.Text = "送り状種別"
        '
        'cmbKakitome
        '
        Me.cmbKakitome.BackColor = System.Drawing.Color.White
        Me.cmbKakitome.BgColor = System.Drawing.Color.White
        Me.cmbKakitome.CanCustomilze = True
        Me.cmbKakitome.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbKakitome.FocusColor = System.Drawing.Color.LightBlue
        Me.cmbKakitome.FormattingEnabled = True
        Me.cmbKakitome.Group = Nothing
        Me.cmbKakitome.GuideText = Nothing
        Me.cmbKakitome.IsRequired = False
        Me.cmbKakitome.Items.AddRange(New Object() {"未決定", "設定に従う", "固定値"})
        Me.cmbKakitome.KBN_NAME = Nothing
        Me.cmbKakitome.Location = New System.Drawing.Point(123, 182)
        Me.cmbKakitome.Name = "cmbKakitome"
        Me.cmbKakitome.Size = New System.Drawing.Size(121, 20)
        Me.cmbKakitome.TabIndex = 15
        Me.cmbKakitome.Value = ""
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(5, 186)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(92, 12)
        Me.Label8.TabIndex = 56
        Me.Label8.Text = "書留／セキュリティ"
        '
        'cmbMotochakuKbnR
        '
        Me.cmbMotochakuKbnR.BackColor = System.Drawing.Color.White
        Me.cmbMotochakuKbnR.BgColor = System.Drawing.Color.White
        Me.cmbMotochakuKbnR.CanCustomilze = True
        Me.cmbMotochakuKbnR.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbMotochakuKbnR.FocusColor = System.Drawing.Color.LightBlue
        Me.cmbMotochakuKbnR.FormattingEnabled = True
        Me.cmbMotochakuKbnR.Group = Nothing
        Me.cmbMotochakuKbnR.GuideText = Nothing
        Me.cmbMotochakuKbnR.IsRequired = False
        Me.cmbMotochakuKbnR.KBN_NAME = "元／着払い種別"
        Me.cmbMotochakuKbnR.Location = New System.Drawing.Point(264, 156)
        Me.cmbMotochakuKbnR.Name = "cmbMotochakuKbnR"
        Me.cmbMotochakuKbnR.Size = New System.Drawing.Size(184, 20)
        Me.cmbMotochakuKbnR.TabIndex = 14
        Me.cmbMotochakuKbnR.Value = ""
        '
        'cmbHoreiKbnR
        '
        Me.cmbHoreiKbnR.BackColor = System.Drawing.Color.White
        Me.cmbHoreiKbnR.BgColor = System.Drawing.Color.White
        Me.cmbHoreiKbnR.CanCustomilze = True
        Me.cmbHoreiKbnR.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbHoreiKbnR.FocusColor = System.Drawing.Color.LightBlue
        Me.cmbHoreiKbnR.FormattingEnabled = True
        Me.cmbHoreiKbnR.Group = Nothing
        Me.cmbHoreiKbnR.GuideText = Nothing
        Me.cmbHoreiKbnR.IsRequired = False
        Me.cmbHoreiKbnR.KBN_NAME = "保冷種別"
        Me.cmbHoreiKbnR.Location = New System.Drawing.Point(264, 131)
        Me.cmbHoreiKbnR.Name = "cmbHoreiKbnR"
        Me.cmbHoreiKbnR.Size = New System.Drawing.Size(184, 20)
        Me.cmbHoreiKbnR.TabIndex = 12
        Me.cmbHoreiKbnR.Value = ""
        '
        'cmbYubinKbnR
        '
        Me.cmbYubinKbnR.BackColor = System.Drawing.Color.White
        Me.cmbYubinKbnR.BgColor = System.Drawing.Color.White
        Me.cmbYubinKbnR.CanCustomilze = True
        Me.cmbYubinKbnR.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbYubinKbnR.FocusColor = System.Drawing.Color.LightBlue
        Me.cmbYubinKbnR.FormattingEnabled = True
        Me.cmbYubinKbnR.Group = Nothing
        Me.cmbYubinKbnR.GuideText = Nothing
        Me.cmbYubinKbnR.IsRequired = False
        Me.cmbYubinKbnR.KBN_NAME = "郵便種別"
        Me.cmbYubinKbnR.Location = New System.Drawing.Point(264, 105)
        Me.cmbYubinKbnR.Name = "cmbYubinKbnR"
        Me.cmbYubinKbnR.Size = New System.Drawing.Size(184, 20)
        Me.cmbYubinKbnR.TabIndex = 10
        Me.cmbYubinKbnR.Value = ""
        '
        'txtTochakuBi
        '
        Me.txtTochakuBi.BackColor = System.Drawing.Color.White
        Me.txtTochakuBi.BgColor = System.Drawing.Color.White
        Me.txtTochakuBi.CanCustomilze = True
        Me.txtTochakuBi.DateFormat = jp.pelrora.LabelPrintClient.Z01I01V01.Controls.NH_DateTimeFormat.YYYYMMDD
        Me.txtTochakuBi.FocusColor = System.Drawing.Color.LightBlue
        Me.txtTochakuBi.Format = Nothing
        Me.txtTochakuBi.Group = Nothing
        Me.txtTochakuBi.GuideText = Nothing
        Me.txtTochakuBi.HighLightText = True
        Me.txtTochakuBi.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtTochakuBi.IsRequired = False
        Me.txtTochakuBi.LinkLabelControl = Nothing
        Me.txtTochakuBi.Location = New System.Drawing.Point(264, 80)
        Me.txtTochakuBi.MaxLength = 8
        Me.txtTochakuBi.Name = "txtTochakuBi"
        Me.txtTochakuBi.Size = New System.Drawing.Size(162, 19)
        Me.txtTochakuBi.TabIndex = 8
        Me.txtTochakuBi.Value = ""
        '
        'btnTochakuBi
        '
        Me.btnTochakuBi.Assembly = ""
        Me.btnTochakuBi.CanCustomilze = True
        Me.btnTochakuBi.Group = Nothing
        Me.btnTochakuBi.GuideText = Nothing
        Me.btnTochakuBi.Location = New System.Drawing.Point(425, 78)
        Me.btnTochakuBi.Method = ""
        Me.btnTochakuBi.Name = "btnTochakuBi"
        Me.btnTochakuBi.Parameter = ""
        Me.btnTochakuBi.Size = New System.Drawing.Size(23, 23)
        Me.btnTochakuBi.TabIndex = 47
        Me.btnTochakuBi.TabStop = False
        Me.btnTochakuBi.Text = "▼"
        Me.btnTochakuBi.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnTochakuBi.UseVisualStyleBackColor = True
        Me.btnTochakuBi.Value = Nothing
        '
        'txtSyukaBi
        '
        Me.txtSyukaBi.BackColor = System.Drawing.Color.White
        Me.txtSyukaBi.BgColor = System.Drawing.Color.White
        Me.txtSyukaBi.CanCustomilze = True
        Me.txtSyukaBi.DateFormat = jp.pelrora.LabelPrintClient.Z01I01V01.Controls.NH_DateTimeFormat.YYYYMMDD
        Me.txtSyukaBi.FocusColor = System.Drawing.Color.LightBlue
        Me.txtSyukaBi.Format = Nothing
        Me.txtSyukaBi.Group = Nothing
        Me.txtSyukaBi.GuideText = Nothing
        Me.txtSyukaBi.HighLightText = True
        Me.txtSyukaBi.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtSyukaBi.IsRequired = False
        Me.txtSyukaBi.LinkLabelControl = Nothing
        Me.txtSyukaBi.Location = New System.Drawing.Point(264, 54)
        Me.txtSyukaBi.MaxLength = 8
        Me.txtSyukaBi.Name = "txtSyukaBi"
        Me.txtSyukaBi.Size = New System.Drawing.Size(162, 19)
        Me.txtSyukaBi.TabIndex = 6
        Me.txtSyukaBi.Value = ""
        '
        'btnSyukaBi
        '
        Me.btnSyukaBi.Assembly = ""
        Me.btnSyukaBi.CanCustomilze = True
        Me.btnSyukaBi.Group = Nothing
        Me.btnSyukaBi.GuideText = Nothing
        Me.btnSyukaBi.Location = New System.Drawing.Point(425, 52)
        Me.btnSyukaBi.Method = ""
        Me.btnSyukaBi.Name = "btnSyukaBi"
        Me.btnSyukaBi.Parameter = ""
        Me.btnSyukaBi.Size = New System.Drawing.Size(23, 23)
        Me.btnSyukaBi.TabIndex = 46
        Me.btnSyukaBi.TabStop = False
        Me.btnSyukaBi.Text = "▼"
        Me.btnSyukaBi.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSyukaBi.UseVisualStyleBackColor = True
        Me.btnSyukaBi.Value = Nothing
        '
        'txtHasoBi
        '
        Me.txtHasoBi.BackColor = System.Drawing.Color.White
        Me.txtHasoBi.BgColor = System.Drawing.Color.White
        Me.txtHasoBi.CanCustomilze = True
        Me.txtHasoBi.DateFormat = jp.pelrora.LabelPrintClient.Z01I01V01.Controls.NH_DateTimeFormat.YYYYMMDD
        Me.txtHasoBi.FocusColor = System.Drawing.Color.LightBlue
        Me.txtHasoBi.Format = Nothing
        Me.txtHasoBi.Group = Nothing
        Me.txtHasoBi.GuideText = Nothing
        Me.txtHasoBi.HighLightText = True
        Me.txtHasoBi.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtHasoBi.IsRequired = False
        Me.txtHasoBi.LinkLabelControl = Nothing
        Me.txtHasoBi.Location = New System.Drawing.Point(264, 28)
        Me.txtHasoBi.MaxLength = 8
        Me.txtHasoBi.Name = "txtHasoBi"
        Me.txtHasoBi.Size = New System.Drawing.Size(162, 19)
        Me.txtHasoBi.TabIndex = 4
        Me.txtHasoBi.Value = ""
        '
        'btnHasoBi
        '
        Me.btnHasoBi.Assembly = ""
        Me.btnHasoBi.CanCustomilze = True
        Me.btnHasoBi.Group = Nothing
        Me.btnHasoBi.GuideText = Nothing
        Me.btnHasoBi.Location = New System.Drawing.Point(425, 26)
        Me.btnHasoBi.Method = ""
        Me.btnHasoBi.Name = "btnHasoBi"
        Me.btnHasoBi.Parameter = ""
        Me.btnHasoBi.Size = New System.Drawing.Size(23, 23)
        Me.btnHasoBi.TabIndex = 48
        Me.btnHasoBi.TabStop = False
        Me.btnHasoBi.Text = "▼"
        Me.btnHasoBi.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnHasoBi.UseVisualStyleBackColor = True
        Me.btnHasoBi.Value = Nothing
        '
        'cmbMotochakuKbn
        '
        Me.cmbMotochakuKbn.BackColor = System.Drawing.Color.White
        Me.cmbMotochakuKbn.BgColor = System.Drawing.Color.White
        Me.cmbMotochakuKbn.CanCustomilze = True
        Me.cmbMotochakuKbn.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbMotochakuKbn.FocusColor = System.Drawing.Color.LightBlue
        Me.cmbMotochakuKbn.FormattingEnabled = True
        Me.cmbMotochakuKbn.Group = Nothing
        Me.cmbMotochakuKbn.GuideText = Nothing
        Me.cmbMotochakuKbn.IsRequired = False
        Me.cmbMotochakuKbn.Items.AddRange(New Object() {"未決定", "設定に従う", "届け先マスタ優先", "固定値"})
        Me.cmbMotochakuKbn.KBN_NAME = Nothing
        Me.cmbMotochakuKbn.Location = New System.Drawing.Point(123, 156)
        Me.cmbMotochakuKbn.Name = "cmbMotochakuKbn"
        Me.cmbMotochakuKbn.Size = New System.Drawing.Size(121, 20)
        Me.cmbMotochakuKbn.TabIndex = 13
        Me.cmbMotochakuKbn.Value = ""
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(5, 160)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(89, 12)
        Me.Label4.TabIndex = 45
        Me.Label4.Text = "元／着払／代引"
        '
        'cmbHoreiKbn
        '
        Me.cmbHoreiKbn.BackColor = System.Drawing.Color.White
        Me.cmbHoreiKbn.BgColor = System.Drawing.Color.White
        Me.cmbHoreiKbn.CanCustomilze = True
        Me.cmbHoreiKbn.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbHoreiKbn.FocusColor = System.Drawing.Color.LightBlue
        Me.cmbHoreiKbn.FormattingEnabled = True
        Me.cmbHoreiKbn.Group = Nothing
        Me.cmbHoreiKbn.GuideText = Nothing
        Me.cmbHoreiKbn.IsRequired = False
        Me.cmbHoreiKbn.Items.AddRange(New Object() {"未決定", "設定に従う", "届け先マスタ優先", "固定値"})
        Me.cmbHoreiKbn.KBN_NAME = Nothing
        Me.cmbHoreiKbn.Location = New System.Drawing.Point(123, 130)
        Me.cmbHoreiKbn.Name = "cmbHoreiKbn"
        Me.cmbHoreiKbn.Size = New System.Drawing.Size(121, 20)
        Me.cmbHoreiKbn.TabIndex = 11
        Me.cmbHoreiKbn.Value = ""
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(5, 134)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(53, 12)
        Me.Label5.TabIndex = 43
        Me.Label5.Text = "保冷種別"
        '
        'cmbYubinKbn
        '
        Me.cmbYubinKbn.BackColor = System.Drawing.Color.White
        Me.cmbYubinKbn.BgColor = System.Drawing.Color.White
        Me.cmbYubinKbn.CanCustomilze = True
        Me.cmbYubinKbn.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbYubinKbn.FocusColor = System.Drawing.Color.LightBlue
        Me.cmbYubinKbn.FormattingEnabled = True
        Me.cmbYubinKbn.Group = Nothing
        Me.cmbYubinKbn.GuideText = Nothing
        Me.cmbYubinKbn.IsRequired = False
        Me.cmbYubinKbn.Items.AddRange(New Object() {"未決定", "設定に従う", "届け先マスタ優先", "固定値"})
        Me.cmbYubinKbn.KBN_NAME = Nothing
        Me.cmbYubinKbn.Location = New System.Drawing.Point(123, 105)
        Me.cmbYubinKbn.Name = "cmbYubinKbn"
        Me.cmbYubinKbn.Size = New System.Drawing.Size(121, 20)
        Me.cmbYubinKbn.TabIndex = 9
        Me.cmbYubinKbn.Value = ""
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(5, 109)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(53, 12)
        Me.Label6.TabIndex = 39
        Me.Label6.Text = "郵便種別"
        '
        'cmbTochakuBi
        '
        Me.cmbTochakuBi.BackColor = System.Drawing.Color.White
        Me.cmbTochakuBi.BgColor = System.Drawing.Color.White
        Me.cmbTochakuBi.CanCustomilze = True
        Me.cmbTochakuBi.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbTochakuBi.FocusColor = System.Drawing.Color.LightBlue
        Me.cmbTochakuBi.FormattingEnabled = True
        Me.cmbTochakuBi.Group = Nothing
        Me.cmbTochakuBi.GuideText = Nothing
        Me.cmbTochakuBi.IsRequired = False
        Me.cmbTochakuBi.Items.AddRange(New Object() {"取込データ値", "固定値"})
        Me.cmbTochakuBi.KBN_NAME = Nothing
        Me.cmbTochakuBi.Location = New System.Drawing.Point(123, 79)
        Me.cmbTochakuBi.Name = "cmbTochakuBi"
        Me.cmbTochakuBi.Size = New System.Drawing.Size(121, 20)
        Me.cmbTochakuBi.TabIndex = 7
        Me.cmbTochakuBi.Value = ""
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(5, 83)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(65, 12)
        Me.Label3.TabIndex = 35
        Me.Label3.Text = "到着期限日"
        '
        'ShipDeadlineDropDown
        '
        Me.ShipDeadlineDropDown.BackColor = System.Drawing.Color.White
        Me.ShipDeadlineDropDown.BgColor = System.Drawing.Color.White
        Me.ShipDeadlineDropDown.CanCustomilze = True
        Me.ShipDeadlineDropDown.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ShipDeadlineDropDown.FocusColor = System.Drawing.Color.LightBlue
        Me.ShipDeadlineDropDown.FormattingEnabled = True
        Me.ShipDeadlineDropDown.Group = Nothing
        Me.ShipDeadlineDropDown.GuideText = Nothing
        Me.ShipDeadlineDropDown.IsRequired = False
        Me.ShipDeadlineDropDown.Items.AddRange(New Object() {"取込データ値", "固定値"})
        Me.ShipDeadlineDropDown.KBN_NAME = Nothing
        Me.ShipDeadlineDropDown.Location = New System.Drawing.Point(123, 53)
        Me.ShipDeadlineDropDown.Name = "ShipDeadlineDropDown"
        Me.ShipDeadlineDropDown.Size = New System.Drawing.Size(121, 20)
        Me.ShipDeadlineDropDown.TabIndex = 5
        Me.ShipDeadlineDropDown.Value = ""
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(5, 57)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(65, 12)
        Me.Label2.TabIndex = 31
        Me.Label2.Text = "出荷期限日"
        '
        'cmbHasoBi
        '
        Me.cmbHasoBi.BackColor = System.Drawing.Color.White
        Me.cmbHasoBi.BgColor = System.Drawing.Color.White
        Me.cmbHasoBi.CanCustomilze = True
        Me.cmbHasoBi.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbHasoBi.FocusColor = System.Drawing.Color.LightBlue
        Me.cmbHasoBi.FormattingEnabled = True
        Me.cmbHasoBi.Group = Nothing
        Me.cmbHasoBi.GuideText = Nothing
        Me.cmbHasoBi.IsRequired = False
        Me.cmbHasoBi.Items.AddRange(New Object() {"取込データ値", "固定値"})
        Me.cmbHasoBi.KBN_NAME = Nothing
        Me.cmbHasoBi.Location = New System.Drawing.Point(123, 27)
        Me.cmbHasoBi.Name = "cmbHasoBi"
        Me.cmbHasoBi.Size = New System.Drawing.Size(121, 20)
        Me.cmbHasoBi.TabIndex = 3
        Me.cmbHasoBi.Value = ""
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(5, 31)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(65, 12)
        Me.Label1.TabIndex = 28
        Me.Label1.Text = "発送予定日"
        '
        'DataImportExportForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(656, 508)
        Me.Controls.Add(Me.cGrpConfirm)
        Me.Controls.Add(Me.pnlCommon)
        Me.Controls.Add(Me.grpFilter)
        Me.Controls.Add(Me.lblUserNM)
        Me.Controls.Add(Me.lblMemberID)
        Me.Controls.Add(Me.lblGroup)
        Me.Controls.Add(Me.TitleLabel)
        Me.MaximizeBox = False
        Me.Name = "DataImportExportForm"
        Me.Text = "Form1"
        Me.grpFilter.ResumeLayout(False)
        CType(Me.txtPath, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnOk, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnCancel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlCommon.ResumeLayout(False)
        Me.pnlCommon.PerformLayout()
        Me.cGrpConfirm.ResumeLayout(False)
        Me.CollapsePanel1.ResumeLayout(False)
        Me.CollapsePanel1.PerformLayout()
        CType(Me.txtTochakuBi, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnTochakuBi, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtSyukaBi, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnSyukaBi, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtHasoBi, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnHasoBi, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
