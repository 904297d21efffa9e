<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmConvenience
    Inherits jp.pelrora.LabelPrintClient.Z01I01V01.Forms.BaseSubForm

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.lblBranchShopTitle = New System.Windows.Forms.Label
        Me.lblZenkaku1 = New System.Windows.Forms.Label
        Me.btnConvCancel = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.FunctionButton
        Me.btnConvOk = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.FunctionButton
        Me.txtHassomotoJoho2 = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.EditText
        Me.txtHassomotoJoho1 = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.EditText
        Me.lblZenkaku2 = New System.Windows.Forms.Label
        Me.lblNyuryokurei = New System.Windows.Forms.Label
        Me.chkBranchShopKbn = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.CheckBoxEx
        Me.lblTyui = New System.Windows.Forms.Label
        Me.lblNyuryokurei1 = New System.Windows.Forms.Label
        Me.lblNyuryokurei2 = New System.Windows.Forms.Label
        Me.Panel5 = New System.Windows.Forms.Panel
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.Label18 = New System.Windows.Forms.Label
        Me.Label19 = New System.Windows.Forms.Label
        Me.Label20 = New System.Windows.Forms.Label
        Me.Label15 = New System.Windows.Forms.Label
        Me.Label17 = New System.Windows.Forms.Label
        Me.Label14 = New System.Windows.Forms.Label
        Me.Label13 = New System.Windows.Forms.Label
        Me.Label12 = New System.Windows.Forms.Label
        Me.Label11 = New System.Windows.Forms.Label
        Me.Label10 = New System.Windows.Forms.Label
        Me.Label9 = New System.Windows.Forms.Label
        Me.Label8 = New System.Windows.Forms.Label
        Me.Label7 = New System.Windows.Forms.Label
        Me.Label6 = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.txtGoirai_kokyaku_adr3 = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.EditText
        Me.txtGoirai_kokyaku_tel = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.EditText
        Me.txtGoirai_kokyaku_adr2 = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.EditText
        Me.txtGoirai_kokyaku2_nm = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.EditText
        Me.txtGoirai_kokyaku1_nm = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.EditText
        Me.txtGoirai_kokyaku_adr1 = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.EditText
        Me.txtGoirai_kokyaku_key_cd = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.EditText
        Me.txtGoirai_kokyaku_zip = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.EditText
        Me.lblGoirai_kokyaku_tel = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.LabelEx
        Me.lblGoirai_kokyaku_nm = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.LabelEx
        Me.lblGoirai_kokyaku_adr = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.LabelEx
        Me.lblGoirai_kokyaku_zip = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.LabelEx
        Me.lblGoirai_kokyaku_key_cd = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.LabelEx
        Me.btnGoirai_kokyaku = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.FunctionButton
        Me.lblConvTitle = New System.Windows.Forms.Label
        Me.Panel4 = New System.Windows.Forms.Panel
        Me.Label2 = New System.Windows.Forms.Label
        Me.chkGoiraidoituKbn = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.CheckBoxEx
        Me.Label1 = New System.Windows.Forms.Label
        CType(Me.btnConvCancel, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnConvOk, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtHassomotoJoho2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtHassomotoJoho1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel5.SuspendLayout()
        Me.Panel1.SuspendLayout()
        CType(Me.txtGoirai_kokyaku_adr3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtGoirai_kokyaku_tel, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtGoirai_kokyaku_adr2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtGoirai_kokyaku2_nm, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtGoirai_kokyaku1_nm, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtGoirai_kokyaku_adr1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtGoirai_kokyaku_key_cd, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtGoirai_kokyaku_zip, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblGoirai_kokyaku_tel, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblGoirai_kokyaku_nm, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblGoirai_kokyaku_adr, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblGoirai_kokyaku_zip, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblGoirai_kokyaku_key_cd, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnGoirai_kokyaku, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel4.SuspendLayout()
        Me.SuspendLayout()
        '
        'lblBranchShopTitle
        '
        Me.lblBranchShopTitle.AutoSize = True
        Me.lblBranchShopTitle.Font = New System.Drawing.Font("MS UI Gothic", 17.0!)
        Me.lblBranchShopTitle.Location = New System.Drawing.Point(21, 9)
        Me.lblBranchShopTitle.Name = "lblBranchShopTitle"
        Me.lblBranchShopTitle.Padding = New System.Windows.Forms.Padding(3, 3, 0, 0)
        Me.lblBranchShopTitle.Size = New System.Drawing.Size(275, 26)
        Me.lblBranchShopTitle.TabIndex = 1
        Me.lblBranchShopTitle.Text = "出店者・コンビニ等受取設定"
        '
        'lblZenkaku1
        '
        Me.lblZenkaku1.AutoSize = True
        Me.lblZenkaku1.Location = New System.Drawing.Point(523, 56)
        Me.lblZenkaku1.Name = "lblZenkaku1"
        Me.lblZenkaku1.Padding = New System.Windows.Forms.Padding(3, 3, 0, 0)
        Me.lblZenkaku1.Size = New System.Drawing.Size(104, 15)
        Me.lblZenkaku1.TabIndex = 8
        Me.lblZenkaku1.Text = "（全角30文字以内）"
        '
        'btnConvCancel
        '
        Me.btnConvCancel.Assembly = ""
        Me.btnConvCancel.CanCustomilze = True
        Me.btnConvCancel.Group = CType(0, jp.pelrora.LabelPrintClient.Z01I01V01.Controls.GroupKey)
        Me.btnConvCancel.GuideText = Nothing
        Me.btnConvCancel.Location = New System.Drawing.Point(61, 656)
        Me.btnConvCancel.Method = ""
        Me.btnConvCancel.Name = "btnConvCancel"
        Me.btnConvCancel.Parameter = ""
        Me.btnConvCancel.Size = New System.Drawing.Size(81, 25)
        Me.btnConvCancel.TabIndex = 6
        Me.btnConvCancel.Text = "キャンセル"
        Me.btnConvCancel.UseVisualStyleBackColor = True
        Me.btnConvCancel.Value = Nothing
        '
        'btnConvOk
        '
        Me.btnConvOk.Assembly = ""
        Me.btnConvOk.CanCustomilze = True
        Me.btnConvOk.Group = CType(0, jp.pelrora.LabelPrintClient.Z01I01V01.Controls.GroupKey)
        Me.btnConvOk.GuideText = Nothing
        Me.btnConvOk.Location = New System.Drawing.Point(542, 656)
        Me.btnConvOk.Method = ""
        Me.btnConvOk.Name = "btnConvOk"
        Me.btnConvOk.Parameter = ""
        Me.btnConvOk.Size = New System.Drawing.Size(82, 25)
        Me.btnConvOk.TabIndex = 5
        Me.btnConvOk.Text = "適用"
        Me.btnConvOk.UseVisualStyleBackColor = True
        Me.btnConvOk.Value = Nothing
        '
        'txtHassomotoJoho2
        '
        Me.txtHassomotoJoho2.AllowSpace = False
        Me.txtHassomotoJoho2.BackColor = System.Drawing.Color.White
        Me.txtHassomotoJoho2.BgColor = System.Drawing.Color.White
        Me.txtHassomotoJoho2.CanCustomilze = True
        Me.txtHassomotoJoho2.FocusColor = System.Drawing.Color.LightBlue
        Me.txtHassomotoJoho2.Format = Nothing
        Me.txtHassomotoJoho2.Group = CType(0, jp.pelrora.LabelPrintClient.Z01I01V01.Controls.GroupKey)
        Me.txtHassomotoJoho2.GuideText = Nothing
        Me.txtHassomotoJoho2.HighLightText = True
        Me.txtHassomotoJoho2.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.txtHassomotoJoho2.IsRequired = False
        Me.txtHassomotoJoho2.LinkLabelControl = Nothing
        Me.txtHassomotoJoho2.Location = New System.Drawing.Point(27, 78)
        Me.txtHassomotoJoho2.MaxLength = 60
        Me.txtHassomotoJoho2.Name = "txtHassomotoJoho2"
        Me.txtHassomotoJoho2.Size = New System.Drawing.Size(477, 19)
        Me.txtHassomotoJoho2.TabIndex = 6
        Me.txtHassomotoJoho2.Value = ""
        '
        'txtHassomotoJoho1
        '
        Me.txtHassomotoJoho1.AllowSpace = False
        Me.txtHassomotoJoho1.BackColor = System.Drawing.Color.White
        Me.txtHassomotoJoho1.BgColor = System.Drawing.Color.White
        Me.txtHassomotoJoho1.CanCustomilze = True
        Me.txtHassomotoJoho1.FocusColor = System.Drawing.Color.LightBlue
        Me.txtHassomotoJoho1.Format = Nothing
        Me.txtHassomotoJoho1.Group = CType(0, jp.pelrora.LabelPrintClient.Z01I01V01.Controls.GroupKey)
        Me.txtHassomotoJoho1.GuideText = Nothing
        Me.txtHassomotoJoho1.HighLightText = True
        Me.txtHassomotoJoho1.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.txtHassomotoJoho1.IsRequired = False
        Me.txtHassomotoJoho1.LinkLabelControl = Nothing
        Me.txtHassomotoJoho1.Location = New System.Drawing.Point(27, 53)
        Me.txtHassomotoJoho1.MaxLength = 60
        Me.txtHassomotoJoho1.Name = "txtHassomotoJoho1"
        Me.txtHassomotoJoho1.Size = New System.Drawing.Size(477, 19)
        Me.txtHassomotoJoho1.TabIndex = 5
        Me.txtHassomotoJoho1.Tag = ""
        Me.txtHassomotoJoho1.Value = ""
        '
        'lblZenkaku2
        '
        Me.lblZenkaku2.AutoSize = True
        Me.lblZenkaku2.Location = New System.Drawing.Point(523, 82)
        Me.lblZenkaku2.Name = "lblZenkaku2"
        Me.lblZenkaku2.Padding = New System.Windows.Forms.Padding(3, 3, 0, 0)
        Me.lblZenkaku2.Size = New System.Drawing.Size(104, 15)
        Me.lblZenkaku2.TabIndex = 9
        Me.lblZenkaku2.Text = "（全角30文字以内）"
        '
        'lblNyuryokurei
        '
        Me.lblNyuryokurei.AutoSize = True
        Me.lblNyuryokurei.Location = New System.Drawing.Point(51, 105)
        Me.lblNyuryokurei.Name = "lblNyuryokurei"
        Me.lblNyuryokurei.Padding = New System.Windows.Forms.Padding(3, 3, 0, 0)
        Me.lblNyuryokurei.Size = New System.Drawing.Size(56, 15)
        Me.lblNyuryokurei.TabIndex = 10
        Me.lblNyuryokurei.Text = "【入力例】"
        '
        'chkBranchShopKbn
        '
        Me.chkBranchShopKbn.AutoSize = True
        Me.chkBranchShopKbn.CanCustomilze = True
        Me.chkBranchShopKbn.Font = New System.Drawing.Font("MS UI Gothic", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.chkBranchShopKbn.Group = CType(0, jp.pelrora.LabelPrintClient.Z01I01V01.Controls.GroupKey)
        Me.chkBranchShopKbn.GuideText = Nothing
        Me.chkBranchShopKbn.Location = New System.Drawing.Point(60, 63)
        Me.chkBranchShopKbn.Name = "chkBranchShopKbn"
        Me.chkBranchShopKbn.Size = New System.Drawing.Size(167, 18)
        Me.chkBranchShopKbn.TabIndex = 0
        Me.chkBranchShopKbn.Text = "出店者情報を利用する。"
        Me.chkBranchShopKbn.UseVisualStyleBackColor = True
        Me.chkBranchShopKbn.Value = False
        '
        'lblTyui
        '
        Me.lblTyui.AutoSize = True
        Me.lblTyui.Location = New System.Drawing.Point(17, 10)
        Me.lblTyui.Name = "lblTyui"
        Me.lblTyui.Padding = New System.Windows.Forms.Padding(3, 3, 0, 0)
        Me.lblTyui.Size = New System.Drawing.Size(317, 15)
        Me.lblTyui.TabIndex = 90
        Me.lblTyui.Text = "※１ コンビニ等受取サービスをご利用の方以外は設定できません。"
        '
        'lblNyuryokurei1
        '
        Me.lblNyuryokurei1.AutoSize = True
        Me.lblNyuryokurei1.Location = New System.Drawing.Point(80, 125)
        Me.lblNyuryokurei1.Name = "lblNyuryokurei1"
        Me.lblNyuryokurei1.Padding = New System.Windows.Forms.Padding(3, 3, 0, 0)
        Me.lblNyuryokurei1.Size = New System.Drawing.Size(260, 15)
        Me.lblNyuryokurei1.TabIndex = 11
        Me.lblNyuryokurei1.Text = "〒１２３－４４４４　東京都渋谷区千駄ヶ谷１－１－１"
        '
        'lblNyuryokurei2
        '
        Me.lblNyuryokurei2.AutoSize = True
        Me.lblNyuryokurei2.Location = New System.Drawing.Point(80, 142)
        Me.lblNyuryokurei2.Name = "lblNyuryokurei2"
        Me.lblNyuryokurei2.Padding = New System.Windows.Forms.Padding(3, 3, 0, 0)
        Me.lblNyuryokurei2.Size = New System.Drawing.Size(197, 15)
        Me.lblNyuryokurei2.TabIndex = 12
        Me.lblNyuryokurei2.Text = "○○物流株式会社　東京配送センター"
        '
        'Panel5
        '
        Me.Panel5.BackColor = System.Drawing.SystemColors.Control
        Me.Panel5.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel5.Controls.Add(Me.Panel1)
        Me.Panel5.Controls.Add(Me.Label3)
        Me.Panel5.Controls.Add(Me.txtGoirai_kokyaku_adr3)
        Me.Panel5.Controls.Add(Me.txtGoirai_kokyaku_tel)
        Me.Panel5.Controls.Add(Me.txtGoirai_kokyaku_adr2)
        Me.Panel5.Controls.Add(Me.txtGoirai_kokyaku2_nm)
        Me.Panel5.Controls.Add(Me.txtGoirai_kokyaku1_nm)
        Me.Panel5.Controls.Add(Me.txtGoirai_kokyaku_adr1)
        Me.Panel5.Controls.Add(Me.txtGoirai_kokyaku_key_cd)
        Me.Panel5.Controls.Add(Me.txtGoirai_kokyaku_zip)
        Me.Panel5.Controls.Add(Me.lblGoirai_kokyaku_tel)
        Me.Panel5.Controls.Add(Me.lblGoirai_kokyaku_nm)
        Me.Panel5.Controls.Add(Me.lblGoirai_kokyaku_adr)
        Me.Panel5.Controls.Add(Me.lblGoirai_kokyaku_zip)
        Me.Panel5.Controls.Add(Me.lblGoirai_kokyaku_key_cd)
        Me.Panel5.Controls.Add(Me.btnGoirai_kokyaku)
        Me.Panel5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Panel5.Location = New System.Drawing.Point(25, 73)
        Me.Panel5.Name = "Panel5"
        Me.Panel5.Size = New System.Drawing.Size(642, 372)
        Me.Panel5.TabIndex = 2
        '
        'Panel1
        '
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel1.Controls.Add(Me.Label18)
        Me.Panel1.Controls.Add(Me.Label19)
        Me.Panel1.Controls.Add(Me.Label20)
        Me.Panel1.Controls.Add(Me.Label15)
        Me.Panel1.Controls.Add(Me.Label17)
        Me.Panel1.Controls.Add(Me.Label14)
        Me.Panel1.Controls.Add(Me.Label13)
        Me.Panel1.Controls.Add(Me.Label12)
        Me.Panel1.Controls.Add(Me.Label11)
        Me.Panel1.Controls.Add(Me.Label10)
        Me.Panel1.Controls.Add(Me.Label9)
        Me.Panel1.Controls.Add(Me.Label8)
        Me.Panel1.Controls.Add(Me.Label7)
        Me.Panel1.Controls.Add(Me.Label6)
        Me.Panel1.Controls.Add(Me.Label5)
        Me.Panel1.Controls.Add(Me.Label4)
        Me.Panel1.Location = New System.Drawing.Point(16, 218)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(608, 146)
        Me.Panel1.TabIndex = 16
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Font = New System.Drawing.Font("MS UI Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label18.Location = New System.Drawing.Point(276, 126)
        Me.Label18.Name = "Label18"
        Me.Label18.Padding = New System.Windows.Forms.Padding(3, 3, 0, 0)
        Me.Label18.Size = New System.Drawing.Size(273, 14)
        Me.Label18.TabIndex = 33
        Me.Label18.Text = "「局窓用(店頭決済なし)ゆうパックハイブリッドラベル(ュ00555)」"
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.Font = New System.Drawing.Font("MS UI Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label19.Location = New System.Drawing.Point(276, 112)
        Me.Label19.Name = "Label19"
        Me.Label19.Padding = New System.Windows.Forms.Padding(3, 3, 0, 0)
        Me.Label19.Size = New System.Drawing.Size(272, 14)
        Me.Label19.TabIndex = 32
        Me.Label19.Text = "「局窓用(店頭決済あり)ゆうパックハイブリッドラベル(ュ00555)」"
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.Font = New System.Drawing.Font("MS UI Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label20.Location = New System.Drawing.Point(276, 98)
        Me.Label20.Name = "Label20"
        Me.Label20.Padding = New System.Windows.Forms.Padding(3, 3, 0, 0)
        Me.Label20.Size = New System.Drawing.Size(238, 14)
        Me.Label20.TabIndex = 31
        Me.Label20.Text = "「コンビニ受取用ゆうパックハイブリッドラベル(ュ00555)」"
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Font = New System.Drawing.Font("MS UI Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label15.Location = New System.Drawing.Point(1, 78)
        Me.Label15.Name = "Label15"
        Me.Label15.Padding = New System.Windows.Forms.Padding(3, 3, 0, 0)
        Me.Label15.Size = New System.Drawing.Size(182, 14)
        Me.Label15.TabIndex = 30
        Me.Label15.Text = "「ゆうパケットハイブリッドラベル(ュ00555)」"
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Font = New System.Drawing.Font("MS UI Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label17.Location = New System.Drawing.Point(1, 64)
        Me.Label17.Name = "Label17"
        Me.Label17.Padding = New System.Windows.Forms.Padding(3, 3, 0, 0)
        Me.Label17.Size = New System.Drawing.Size(200, 14)
        Me.Label17.TabIndex = 28
        Me.Label17.Text = "②「発送元・返送先」欄に印字される送り状"
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Font = New System.Drawing.Font("MS UI Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label14.Location = New System.Drawing.Point(276, 85)
        Me.Label14.Name = "Label14"
        Me.Label14.Padding = New System.Windows.Forms.Padding(3, 3, 0, 0)
        Me.Label14.Size = New System.Drawing.Size(289, 14)
        Me.Label14.TabIndex = 27
        Me.Label14.Text = "「局窓用(店頭決済なし)ゆうパックサーマル(共用・Ｌ版)(ュ00572)」"
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Font = New System.Drawing.Font("MS UI Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label13.Location = New System.Drawing.Point(276, 71)
        Me.Label13.Name = "Label13"
        Me.Label13.Padding = New System.Windows.Forms.Padding(3, 3, 0, 0)
        Me.Label13.Size = New System.Drawing.Size(288, 14)
        Me.Label13.TabIndex = 26
        Me.Label13.Text = "「局窓用(店頭決済あり)ゆうパックサーマル(共用・Ｌ版)(ュ00572)」"
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Font = New System.Drawing.Font("MS UI Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label12.Location = New System.Drawing.Point(276, 57)
        Me.Label12.Name = "Label12"
        Me.Label12.Padding = New System.Windows.Forms.Padding(3, 3, 0, 0)
        Me.Label12.Size = New System.Drawing.Size(254, 14)
        Me.Label12.TabIndex = 25
        Me.Label12.Text = "「コンビニ受取用ゆうパックサーマル(共用・Ｌ版)(ュ00572)」"
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Font = New System.Drawing.Font("MS UI Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label11.Location = New System.Drawing.Point(276, 43)
        Me.Label11.Name = "Label11"
        Me.Label11.Padding = New System.Windows.Forms.Padding(3, 3, 0, 0)
        Me.Label11.Size = New System.Drawing.Size(279, 14)
        Me.Label11.TabIndex = 24
        Me.Label11.Text = "「局窓用(店頭決済なし)ゆうパック無地(A4・２宛分)(ュ00783)」"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Font = New System.Drawing.Font("MS UI Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label10.Location = New System.Drawing.Point(276, 29)
        Me.Label10.Name = "Label10"
        Me.Label10.Padding = New System.Windows.Forms.Padding(3, 3, 0, 0)
        Me.Label10.Size = New System.Drawing.Size(278, 14)
        Me.Label10.TabIndex = 23
        Me.Label10.Text = "「局窓用(店頭決済あり)ゆうパック無地(A4・２宛分)(ュ00783)」"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Font = New System.Drawing.Font("MS UI Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label9.Location = New System.Drawing.Point(276, 15)
        Me.Label9.Name = "Label9"
        Me.Label9.Padding = New System.Windows.Forms.Padding(3, 3, 0, 0)
        Me.Label9.Size = New System.Drawing.Size(270, 14)
        Me.Label9.TabIndex = 22
        Me.Label9.Text = "「コンビニ受取用ゆうパックシート無地(A4・２宛分)(ュ00783)」" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font("MS UI Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label8.Location = New System.Drawing.Point(1, 43)
        Me.Label8.Name = "Label8"
        Me.Label8.Padding = New System.Windows.Forms.Padding(3, 3, 0, 0)
        Me.Label8.Size = New System.Drawing.Size(251, 14)
        Me.Label8.TabIndex = 21
        Me.Label8.Text = "「代引まとめゆうパックシート無地(A4・２宛分)(ュ00783)」" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("MS UI Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label7.Location = New System.Drawing.Point(1, 29)
        Me.Label7.Name = "Label7"
        Me.Label7.Padding = New System.Windows.Forms.Padding(3, 3, 0, 0)
        Me.Label7.Size = New System.Drawing.Size(227, 14)
        Me.Label7.TabIndex = 20
        Me.Label7.Text = "「着払ゆうパックシート無地(A4・２宛分)(ュ00783)」" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("MS UI Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label6.Location = New System.Drawing.Point(1, 15)
        Me.Label6.Name = "Label6"
        Me.Label6.Padding = New System.Windows.Forms.Padding(3, 3, 0, 0)
        Me.Label6.Size = New System.Drawing.Size(205, 14)
        Me.Label6.TabIndex = 19
        Me.Label6.Text = "「ゆうパックシート無地(A4・２宛分)(ュ00783)」"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("MS UI Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label5.Location = New System.Drawing.Point(276, 1)
        Me.Label5.Name = "Label5"
        Me.Label5.Padding = New System.Windows.Forms.Padding(3, 3, 0, 0)
        Me.Label5.Size = New System.Drawing.Size(169, 14)
        Me.Label5.TabIndex = 18
        Me.Label5.Text = "③「ご依頼主」欄に印字される送り状"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("MS UI Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label4.Location = New System.Drawing.Point(1, 1)
        Me.Label4.Name = "Label4"
        Me.Label4.Padding = New System.Windows.Forms.Padding(3, 3, 0, 0)
        Me.Label4.Size = New System.Drawing.Size(183, 14)
        Me.Label4.TabIndex = 17
        Me.Label4.Text = "①「出店者情報」欄に印字される送り状"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("MS UI Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label3.Location = New System.Drawing.Point(13, 190)
        Me.Label3.Name = "Label3"
        Me.Label3.Padding = New System.Windows.Forms.Padding(3, 3, 0, 0)
        Me.Label3.Size = New System.Drawing.Size(396, 25)
        Me.Label3.TabIndex = 8
        Me.Label3.Text = "※あらかじめ「顧客データ編集」で作成した顧客情報に紐づく顧客コードを設定することで、" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "　以下の送り状に設定内容を印字することができます。"
        '
        'txtGoirai_kokyaku_adr3
        '
        Me.txtGoirai_kokyaku_adr3.AllowSpace = False
        Me.txtGoirai_kokyaku_adr3.BackColor = System.Drawing.Color.White
        Me.txtGoirai_kokyaku_adr3.BgColor = System.Drawing.Color.White
        Me.txtGoirai_kokyaku_adr3.CanCustomilze = True
        Me.txtGoirai_kokyaku_adr3.Enabled = False
        Me.txtGoirai_kokyaku_adr3.FocusColor = System.Drawing.Color.LightBlue
        Me.txtGoirai_kokyaku_adr3.Format = Nothing
        Me.txtGoirai_kokyaku_adr3.Group = CType(0, jp.pelrora.LabelPrintClient.Z01I01V01.Controls.GroupKey)
        Me.txtGoirai_kokyaku_adr3.GuideText = Nothing
        Me.txtGoirai_kokyaku_adr3.HighLightText = True
        Me.txtGoirai_kokyaku_adr3.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.txtGoirai_kokyaku_adr3.IsRequired = False
        Me.txtGoirai_kokyaku_adr3.LinkLabelControl = Nothing
        Me.txtGoirai_kokyaku_adr3.Location = New System.Drawing.Point(76, 108)
        Me.txtGoirai_kokyaku_adr3.MaxLength = 60
        Me.txtGoirai_kokyaku_adr3.Name = "txtGoirai_kokyaku_adr3"
        Me.txtGoirai_kokyaku_adr3.Size = New System.Drawing.Size(312, 19)
        Me.txtGoirai_kokyaku_adr3.TabIndex = 12
        Me.txtGoirai_kokyaku_adr3.Tag = ""
        Me.txtGoirai_kokyaku_adr3.Value = ""
        '
        'txtGoirai_kokyaku_tel
        '
        Me.txtGoirai_kokyaku_tel.AllowSpace = False
        Me.txtGoirai_kokyaku_tel.BackColor = System.Drawing.Color.White
        Me.txtGoirai_kokyaku_tel.BgColor = System.Drawing.Color.White
        Me.txtGoirai_kokyaku_tel.CanCustomilze = True
        Me.txtGoirai_kokyaku_tel.Enabled = False
        Me.txtGoirai_kokyaku_tel.FocusColor = System.Drawing.Color.LightBlue
        Me.txtGoirai_kokyaku_tel.Format = Nothing
        Me.txtGoirai_kokyaku_tel.Group = CType(0, jp.pelrora.LabelPrintClient.Z01I01V01.Controls.GroupKey)
        Me.txtGoirai_kokyaku_tel.GuideText = Nothing
        Me.txtGoirai_kokyaku_tel.HighLightText = True
        Me.txtGoirai_kokyaku_tel.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.txtGoirai_kokyaku_tel.IsRequired = False
        Me.txtGoirai_kokyaku_tel.LinkLabelControl = Nothing
        Me.txtGoirai_kokyaku_tel.Location = New System.Drawing.Point(76, 168)
        Me.txtGoirai_kokyaku_tel.MaxLength = 60
        Me.txtGoirai_kokyaku_tel.Name = "txtGoirai_kokyaku_tel"
        Me.txtGoirai_kokyaku_tel.Size = New System.Drawing.Size(125, 19)
        Me.txtGoirai_kokyaku_tel.TabIndex = 15
        Me.txtGoirai_kokyaku_tel.Tag = ""
        Me.txtGoirai_kokyaku_tel.Value = ""
        '
        'txtGoirai_kokyaku_adr2
        '
        Me.txtGoirai_kokyaku_adr2.AllowSpace = False
        Me.txtGoirai_kokyaku_adr2.BackColor = System.Drawing.Color.White
        Me.txtGoirai_kokyaku_adr2.BgColor = System.Drawing.Color.White
        Me.txtGoirai_kokyaku_adr2.CanCustomilze = True
        Me.txtGoirai_kokyaku_adr2.Enabled = False
        Me.txtGoirai_kokyaku_adr2.FocusColor = System.Drawing.Color.LightBlue
        Me.txtGoirai_kokyaku_adr2.Format = Nothing
        Me.txtGoirai_kokyaku_adr2.Group = CType(0, jp.pelrora.LabelPrintClient.Z01I01V01.Controls.GroupKey)
        Me.txtGoirai_kokyaku_adr2.GuideText = Nothing
        Me.txtGoirai_kokyaku_adr2.HighLightText = True
        Me.txtGoirai_kokyaku_adr2.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.txtGoirai_kokyaku_adr2.IsRequired = False
        Me.txtGoirai_kokyaku_adr2.LinkLabelControl = Nothing
        Me.txtGoirai_kokyaku_adr2.Location = New System.Drawing.Point(76, 88)
        Me.txtGoirai_kokyaku_adr2.MaxLength = 60
        Me.txtGoirai_kokyaku_adr2.Name = "txtGoirai_kokyaku_adr2"
        Me.txtGoirai_kokyaku_adr2.Size = New System.Drawing.Size(312, 19)
        Me.txtGoirai_kokyaku_adr2.TabIndex = 11
        Me.txtGoirai_kokyaku_adr2.Tag = ""
        Me.txtGoirai_kokyaku_adr2.Value = ""
        '
        'txtGoirai_kokyaku2_nm
        '
        Me.txtGoirai_kokyaku2_nm.AllowSpace = False
        Me.txtGoirai_kokyaku2_nm.BackColor = System.Drawing.Color.White
        Me.txtGoirai_kokyaku2_nm.BgColor = System.Drawing.Color.White
        Me.txtGoirai_kokyaku2_nm.CanCustomilze = True
        Me.txtGoirai_kokyaku2_nm.Enabled = False
        Me.txtGoirai_kokyaku2_nm.FocusColor = System.Drawing.Color.LightBlue
        Me.txtGoirai_kokyaku2_nm.Format = Nothing
        Me.txtGoirai_kokyaku2_nm.Group = CType(0, jp.pelrora.LabelPrintClient.Z01I01V01.Controls.GroupKey)
        Me.txtGoirai_kokyaku2_nm.GuideText = Nothing
        Me.txtGoirai_kokyaku2_nm.HighLightText = True
        Me.txtGoirai_kokyaku2_nm.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.txtGoirai_kokyaku2_nm.IsRequired = False
        Me.txtGoirai_kokyaku2_nm.LinkLabelControl = Nothing
        Me.txtGoirai_kokyaku2_nm.Location = New System.Drawing.Point(76, 148)
        Me.txtGoirai_kokyaku2_nm.MaxLength = 60
        Me.txtGoirai_kokyaku2_nm.Name = "txtGoirai_kokyaku2_nm"
        Me.txtGoirai_kokyaku2_nm.Size = New System.Drawing.Size(312, 19)
        Me.txtGoirai_kokyaku2_nm.TabIndex = 14
        Me.txtGoirai_kokyaku2_nm.Tag = ""
        Me.txtGoirai_kokyaku2_nm.Value = ""
        '
        'txtGoirai_kokyaku1_nm
        '
        Me.txtGoirai_kokyaku1_nm.AllowSpace = False
        Me.txtGoirai_kokyaku1_nm.BackColor = System.Drawing.Color.White
        Me.txtGoirai_kokyaku1_nm.BgColor = System.Drawing.Color.White
        Me.txtGoirai_kokyaku1_nm.CanCustomilze = True
        Me.txtGoirai_kokyaku1_nm.Enabled = False
        Me.txtGoirai_kokyaku1_nm.FocusColor = System.Drawing.Color.LightBlue
        Me.txtGoirai_kokyaku1_nm.Format = Nothing
        Me.txtGoirai_kokyaku1_nm.Group = CType(0, jp.pelrora.LabelPrintClient.Z01I01V01.Controls.GroupKey)
        Me.txtGoirai_kokyaku1_nm.GuideText = Nothing
        Me.txtGoirai_kokyaku1_nm.HighLightText = True
        Me.txtGoirai_kokyaku1_nm.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.txtGoirai_kokyaku1_nm.IsRequired = False
        Me.txtGoirai_kokyaku1_nm.LinkLabelControl = Nothing
        Me.txtGoirai_kokyaku1_nm.Location = New System.Drawing.Point(76, 128)
        Me.txtGoirai_kokyaku1_nm.MaxLength = 60
        Me.txtGoirai_kokyaku1_nm.Name = "txtGoirai_kokyaku1_nm"
        Me.txtGoirai_kokyaku1_nm.Size = New System.Drawing.Size(312, 19)
        Me.txtGoirai_kokyaku1_nm.TabIndex = 13
        Me.txtGoirai_kokyaku1_nm.Tag = ""
        Me.txtGoirai_kokyaku1_nm.Value = ""
        '
        'txtGoirai_kokyaku_adr1
        '
        Me.txtGoirai_kokyaku_adr1.AllowSpace = False
        Me.txtGoirai_kokyaku_adr1.BackColor = System.Drawing.Color.White
        Me.txtGoirai_kokyaku_adr1.BgColor = System.Drawing.Color.White
        Me.txtGoirai_kokyaku_adr1.CanCustomilze = True
        Me.txtGoirai_kokyaku_adr1.Enabled = False
        Me.txtGoirai_kokyaku_adr1.FocusColor = System.Drawing.Color.LightBlue
        Me.txtGoirai_kokyaku_adr1.Format = Nothing
        Me.txtGoirai_kokyaku_adr1.Group = CType(0, jp.pelrora.LabelPrintClient.Z01I01V01.Controls.GroupKey)
        Me.txtGoirai_kokyaku_adr1.GuideText = Nothing
        Me.txtGoirai_kokyaku_adr1.HighLightText = True
        Me.txtGoirai_kokyaku_adr1.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.txtGoirai_kokyaku_adr1.IsRequired = False
        Me.txtGoirai_kokyaku_adr1.LinkLabelControl = Nothing
        Me.txtGoirai_kokyaku_adr1.Location = New System.Drawing.Point(76, 68)
        Me.txtGoirai_kokyaku_adr1.MaxLength = 60
        Me.txtGoirai_kokyaku_adr1.Name = "txtGoirai_kokyaku_adr1"
        Me.txtGoirai_kokyaku_adr1.Size = New System.Drawing.Size(312, 19)
        Me.txtGoirai_kokyaku_adr1.TabIndex = 10
        Me.txtGoirai_kokyaku_adr1.Tag = ""
        Me.txtGoirai_kokyaku_adr1.Value = ""
        '
        'txtGoirai_kokyaku_key_cd
        '
        Me.txtGoirai_kokyaku_key_cd.AllowSpace = False
        Me.txtGoirai_kokyaku_key_cd.BackColor = System.Drawing.Color.White
        Me.txtGoirai_kokyaku_key_cd.BgColor = System.Drawing.Color.White
        Me.txtGoirai_kokyaku_key_cd.CanCustomilze = True
        Me.txtGoirai_kokyaku_key_cd.FocusColor = System.Drawing.Color.LightBlue
        Me.txtGoirai_kokyaku_key_cd.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtGoirai_kokyaku_key_cd.Format = Nothing
        Me.txtGoirai_kokyaku_key_cd.Group = CType(0, jp.pelrora.LabelPrintClient.Z01I01V01.Controls.GroupKey)
        Me.txtGoirai_kokyaku_key_cd.GuideText = Nothing
        Me.txtGoirai_kokyaku_key_cd.HighLightText = True
        Me.txtGoirai_kokyaku_key_cd.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txtGoirai_kokyaku_key_cd.IsRequired = False
        Me.txtGoirai_kokyaku_key_cd.LinkLabelControl = Nothing
        Me.txtGoirai_kokyaku_key_cd.Location = New System.Drawing.Point(76, 23)
        Me.txtGoirai_kokyaku_key_cd.MaxLength = 60
        Me.txtGoirai_kokyaku_key_cd.Name = "txtGoirai_kokyaku_key_cd"
        Me.txtGoirai_kokyaku_key_cd.Size = New System.Drawing.Size(375, 19)
        Me.txtGoirai_kokyaku_key_cd.TabIndex = 3
        Me.txtGoirai_kokyaku_key_cd.Tag = ""
        Me.txtGoirai_kokyaku_key_cd.Value = ""
        '
        'txtGoirai_kokyaku_zip
        '
        Me.txtGoirai_kokyaku_zip.AllowSpace = False
        Me.txtGoirai_kokyaku_zip.BackColor = System.Drawing.Color.White
        Me.txtGoirai_kokyaku_zip.BgColor = System.Drawing.Color.White
        Me.txtGoirai_kokyaku_zip.CanCustomilze = True
        Me.txtGoirai_kokyaku_zip.Enabled = False
        Me.txtGoirai_kokyaku_zip.FocusColor = System.Drawing.Color.LightBlue
        Me.txtGoirai_kokyaku_zip.Format = Nothing
        Me.txtGoirai_kokyaku_zip.Group = CType(0, jp.pelrora.LabelPrintClient.Z01I01V01.Controls.GroupKey)
        Me.txtGoirai_kokyaku_zip.GuideText = Nothing
        Me.txtGoirai_kokyaku_zip.HighLightText = True
        Me.txtGoirai_kokyaku_zip.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.txtGoirai_kokyaku_zip.IsRequired = False
        Me.txtGoirai_kokyaku_zip.LinkLabelControl = Nothing
        Me.txtGoirai_kokyaku_zip.Location = New System.Drawing.Point(76, 48)
        Me.txtGoirai_kokyaku_zip.MaxLength = 60
        Me.txtGoirai_kokyaku_zip.Name = "txtGoirai_kokyaku_zip"
        Me.txtGoirai_kokyaku_zip.Size = New System.Drawing.Size(68, 19)
        Me.txtGoirai_kokyaku_zip.TabIndex = 9
        Me.txtGoirai_kokyaku_zip.Tag = ""
        Me.txtGoirai_kokyaku_zip.Value = ""
        '
        'lblGoirai_kokyaku_tel
        '
        Me.lblGoirai_kokyaku_tel.AutoSize = True
        Me.lblGoirai_kokyaku_tel.BackColor = System.Drawing.SystemColors.Control
        Me.lblGoirai_kokyaku_tel.Group = CType(0, jp.pelrora.LabelPrintClient.Z01I01V01.Controls.GroupKey)
        Me.lblGoirai_kokyaku_tel.GuideText = Nothing
        Me.lblGoirai_kokyaku_tel.Location = New System.Drawing.Point(17, 171)
        Me.lblGoirai_kokyaku_tel.Name = "lblGoirai_kokyaku_tel"
        Me.lblGoirai_kokyaku_tel.Size = New System.Drawing.Size(53, 12)
        Me.lblGoirai_kokyaku_tel.TabIndex = 8
        Me.lblGoirai_kokyaku_tel.Tag = "goirai_kokyaku_tel"
        Me.lblGoirai_kokyaku_tel.Text = "電話番号"
        Me.lblGoirai_kokyaku_tel.Value = "電話番号"
        '
        'lblGoirai_kokyaku_nm
        '
        Me.lblGoirai_kokyaku_nm.AutoSize = True
        Me.lblGoirai_kokyaku_nm.BackColor = System.Drawing.SystemColors.Control
        Me.lblGoirai_kokyaku_nm.Group = CType(0, jp.pelrora.LabelPrintClient.Z01I01V01.Controls.GroupKey)
        Me.lblGoirai_kokyaku_nm.GuideText = Nothing
        Me.lblGoirai_kokyaku_nm.Location = New System.Drawing.Point(17, 131)
        Me.lblGoirai_kokyaku_nm.Name = "lblGoirai_kokyaku_nm"
        Me.lblGoirai_kokyaku_nm.Size = New System.Drawing.Size(53, 12)
        Me.lblGoirai_kokyaku_nm.TabIndex = 7
        Me.lblGoirai_kokyaku_nm.Tag = "goirai_kokyaku1_nm"
        Me.lblGoirai_kokyaku_nm.Text = "出店者名"
        Me.lblGoirai_kokyaku_nm.Value = "出店者名"
        '
        'lblGoirai_kokyaku_adr
        '
        Me.lblGoirai_kokyaku_adr.AutoSize = True
        Me.lblGoirai_kokyaku_adr.BackColor = System.Drawing.SystemColors.Control
        Me.lblGoirai_kokyaku_adr.Group = CType(0, jp.pelrora.LabelPrintClient.Z01I01V01.Controls.GroupKey)
        Me.lblGoirai_kokyaku_adr.GuideText = Nothing
        Me.lblGoirai_kokyaku_adr.Location = New System.Drawing.Point(17, 71)
        Me.lblGoirai_kokyaku_adr.Name = "lblGoirai_kokyaku_adr"
        Me.lblGoirai_kokyaku_adr.Size = New System.Drawing.Size(29, 12)
        Me.lblGoirai_kokyaku_adr.TabIndex = 6
        Me.lblGoirai_kokyaku_adr.Tag = "goirai_kokyaku_adr1"
        Me.lblGoirai_kokyaku_adr.Text = "住所"
        Me.lblGoirai_kokyaku_adr.Value = "住所"
        '
        'lblGoirai_kokyaku_zip
        '
        Me.lblGoirai_kokyaku_zip.AutoSize = True
        Me.lblGoirai_kokyaku_zip.BackColor = System.Drawing.SystemColors.Control
        Me.lblGoirai_kokyaku_zip.Group = CType(0, jp.pelrora.LabelPrintClient.Z01I01V01.Controls.GroupKey)
        Me.lblGoirai_kokyaku_zip.GuideText = Nothing
        Me.lblGoirai_kokyaku_zip.Location = New System.Drawing.Point(17, 51)
        Me.lblGoirai_kokyaku_zip.Name = "lblGoirai_kokyaku_zip"
        Me.lblGoirai_kokyaku_zip.Size = New System.Drawing.Size(53, 12)
        Me.lblGoirai_kokyaku_zip.TabIndex = 5
        Me.lblGoirai_kokyaku_zip.Tag = "goirai_kokyaku_zip"
        Me.lblGoirai_kokyaku_zip.Text = "郵便番号"
        Me.lblGoirai_kokyaku_zip.Value = "郵便番号"
        '
        'lblGoirai_kokyaku_key_cd
        '
        Me.lblGoirai_kokyaku_key_cd.AutoSize = True
        Me.lblGoirai_kokyaku_key_cd.BackColor = System.Drawing.SystemColors.Control
        Me.lblGoirai_kokyaku_key_cd.Group = CType(0, jp.pelrora.LabelPrintClient.Z01I01V01.Controls.GroupKey)
        Me.lblGoirai_kokyaku_key_cd.GuideText = Nothing
        Me.lblGoirai_kokyaku_key_cd.Location = New System.Drawing.Point(14, 26)
        Me.lblGoirai_kokyaku_key_cd.Name = "lblGoirai_kokyaku_key_cd"
        Me.lblGoirai_kokyaku_key_cd.Size = New System.Drawing.Size(56, 12)
        Me.lblGoirai_kokyaku_key_cd.TabIndex = 2
        Me.lblGoirai_kokyaku_key_cd.Tag = "goirai_kokyaku_key_cd"
        Me.lblGoirai_kokyaku_key_cd.Text = "顧客コード"
        Me.lblGoirai_kokyaku_key_cd.Value = "顧客コード"
        '
        'btnGoirai_kokyaku
        '
        Me.btnGoirai_kokyaku.Assembly = ""
        Me.btnGoirai_kokyaku.CanCustomilze = True
        Me.btnGoirai_kokyaku.Group = CType(0, jp.pelrora.LabelPrintClient.Z01I01V01.Controls.GroupKey)
        Me.btnGoirai_kokyaku.GuideText = Nothing
        Me.btnGoirai_kokyaku.Location = New System.Drawing.Point(457, 19)
        Me.btnGoirai_kokyaku.Method = ""
        Me.btnGoirai_kokyaku.Name = "btnGoirai_kokyaku"
        Me.btnGoirai_kokyaku.Parameter = ""
        Me.btnGoirai_kokyaku.Size = New System.Drawing.Size(111, 27)
        Me.btnGoirai_kokyaku.TabIndex = 4
        Me.btnGoirai_kokyaku.Text = "顧客データ参照"
        Me.btnGoirai_kokyaku.UseVisualStyleBackColor = True
        Me.btnGoirai_kokyaku.Value = Nothing
        '
        'lblConvTitle
        '
        Me.lblConvTitle.AutoSize = True
        Me.lblConvTitle.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblConvTitle.Location = New System.Drawing.Point(50, 448)
        Me.lblConvTitle.Name = "lblConvTitle"
        Me.lblConvTitle.Padding = New System.Windows.Forms.Padding(3, 3, 0, 0)
        Me.lblConvTitle.Size = New System.Drawing.Size(228, 16)
        Me.lblConvTitle.TabIndex = 3
        Me.lblConvTitle.Text = "コンビニ等受取サービス　発送元情報設定"
        '
        'Panel4
        '
        Me.Panel4.BackColor = System.Drawing.SystemColors.Control
        Me.Panel4.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel4.Controls.Add(Me.Label2)
        Me.Panel4.Controls.Add(Me.txtHassomotoJoho1)
        Me.Panel4.Controls.Add(Me.txtHassomotoJoho2)
        Me.Panel4.Controls.Add(Me.lblTyui)
        Me.Panel4.Controls.Add(Me.lblNyuryokurei2)
        Me.Panel4.Controls.Add(Me.lblZenkaku2)
        Me.Panel4.Controls.Add(Me.lblNyuryokurei1)
        Me.Panel4.Controls.Add(Me.lblZenkaku1)
        Me.Panel4.Controls.Add(Me.lblNyuryokurei)
        Me.Panel4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Panel4.Location = New System.Drawing.Point(25, 480)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(642, 170)
        Me.Panel4.TabIndex = 5
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(17, 25)
        Me.Label2.Name = "Label2"
        Me.Label2.Padding = New System.Windows.Forms.Padding(3, 3, 0, 0)
        Me.Label2.Size = New System.Drawing.Size(310, 15)
        Me.Label2.TabIndex = 91
        Me.Label2.Text = "※２ 発送元がご依頼主と異なる場合、以下に入力してください。"
        '
        'chkGoiraidoituKbn
        '
        Me.chkGoiraidoituKbn.AutoSize = True
        Me.chkGoiraidoituKbn.CanCustomilze = True
        Me.chkGoiraidoituKbn.Font = New System.Drawing.Font("MS UI Gothic", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.chkGoiraidoituKbn.Group = CType(0, jp.pelrora.LabelPrintClient.Z01I01V01.Controls.GroupKey)
        Me.chkGoiraidoituKbn.GuideText = Nothing
        Me.chkGoiraidoituKbn.Location = New System.Drawing.Point(60, 472)
        Me.chkGoiraidoituKbn.Name = "chkGoiraidoituKbn"
        Me.chkGoiraidoituKbn.Size = New System.Drawing.Size(392, 18)
        Me.chkGoiraidoituKbn.TabIndex = 4
        Me.chkGoiraidoituKbn.Text = "ご依頼主と同一（発送元欄に「ご依頼主と同一」と印字されます。）"
        Me.chkGoiraidoituKbn.UseVisualStyleBackColor = True
        Me.chkGoiraidoituKbn.Value = False
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label1.Location = New System.Drawing.Point(50, 40)
        Me.Label1.Name = "Label1"
        Me.Label1.Padding = New System.Windows.Forms.Padding(3, 3, 0, 0)
        Me.Label1.Size = New System.Drawing.Size(101, 16)
        Me.Label1.TabIndex = 7
        Me.Label1.Text = "出店者情報設定"
        '
        'FrmConvenience
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(702, 685)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.chkGoiraidoituKbn)
        Me.Controls.Add(Me.Panel4)
        Me.Controls.Add(Me.lblConvTitle)
        Me.Controls.Add(Me.chkBranchShopKbn)
        Me.Controls.Add(Me.btnConvCancel)
        Me.Controls.Add(Me.btnConvOk)
        Me.Controls.Add(Me.lblBranchShopTitle)
        Me.Controls.Add(Me.Panel5)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FrmConvenience"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "出店者・コンビニ等受取設定"
        CType(Me.btnConvCancel, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnConvOk, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtHassomotoJoho2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtHassomotoJoho1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel5.ResumeLayout(False)
        Me.Panel5.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        CType(Me.txtGoirai_kokyaku_adr3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtGoirai_kokyaku_tel, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtGoirai_kokyaku_adr2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtGoirai_kokyaku2_nm, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtGoirai_kokyaku1_nm, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtGoirai_kokyaku_adr1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtGoirai_kokyaku_key_cd, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtGoirai_kokyaku_zip, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblGoirai_kokyaku_tel, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblGoirai_kokyaku_nm, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblGoirai_kokyaku_adr, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblGoirai_kokyaku_zip, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblGoirai_kokyaku_key_cd, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnGoirai_kokyaku, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel4.ResumeLayout(False)
        Me.Panel4.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblBranchShopTitle As System.Windows.Forms.Label
    Friend WithEvents lblZenkaku1 As System.Windows.Forms.Label
    Friend WithEvents txtHassomotoJoho2 As jp.pelrora.LabelPrintClient.Z01I01V01.Controls.EditText
    Friend WithEvents txtHassomotoJoho1 As jp.pelrora.LabelPrintClient.Z01I01V01.Controls.EditText
    Friend WithEvents btnConvCancel As jp.pelrora.LabelPrintClient.Z01I01V01.Controls.FunctionButton
    Friend WithEvents btnConvOk As jp.pelrora.LabelPrintClient.Z01I01V01.Controls.FunctionButton
    Friend WithEvents lblZenkaku2 As System.Windows.Forms.Label
    Friend WithEvents lblNyuryokurei As System.Windows.Forms.Label
    Friend WithEvents chkBranchShopKbn As jp.pelrora.LabelPrintClient.Z01I01V01.Controls.CheckBoxEx
    Friend WithEvents lblTyui As System.Windows.Forms.Label
    Friend WithEvents lblNyuryokurei1 As System.Windows.Forms.Label
    Friend WithEvents lblNyuryokurei2 As System.Windows.Forms.Label
    Friend WithEvents Panel5 As System.Windows.Forms.Panel
    Friend WithEvents lblConvTitle As System.Windows.Forms.Label
    Friend WithEvents Panel4 As System.Windows.Forms.Panel
    Friend WithEvents chkGoiraidoituKbn As jp.pelrora.LabelPrintClient.Z01I01V01.Controls.CheckBoxEx
    Friend WithEvents lblGoirai_kokyaku_tel As jp.pelrora.LabelPrintClient.Z01I01V01.Controls.LabelEx
    Friend WithEvents lblGoirai_kokyaku_nm As jp.pelrora.LabelPrintClient.Z01I01V01.Controls.LabelEx
    Friend WithEvents lblGoirai_kokyaku_adr As jp.pelrora.LabelPrintClient.Z01I01V01.Controls.LabelEx
    Friend WithEvents lblGoirai_kokyaku_zip As jp.pelrora.LabelPrintClient.Z01I01V01.Controls.LabelEx
    Friend WithEvents lblGoirai_kokyaku_key_cd As jp.pelrora.LabelPrintClient.Z01I01V01.Controls.LabelEx
    Friend WithEvents btnGoirai_kokyaku As jp.pelrora.LabelPrintClient.Z01I01V01.Controls.FunctionButton
    Friend WithEvents txtGoirai_kokyaku_tel As jp.pelrora.LabelPrintClient.Z01I01V01.Controls.EditText
    Friend WithEvents txtGoirai_kokyaku2_nm As jp.pelrora.LabelPrintClient.Z01I01V01.Controls.EditText
    Friend WithEvents txtGoirai_kokyaku1_nm As jp.pelrora.LabelPrintClient.Z01I01V01.Controls.EditText
    Friend WithEvents txtGoirai_kokyaku_adr1 As jp.pelrora.LabelPrintClient.Z01I01V01.Controls.EditText
    Friend WithEvents txtGoirai_kokyaku_key_cd As jp.pelrora.LabelPrintClient.Z01I01V01.Controls.EditText
    Friend WithEvents txtGoirai_kokyaku_zip As jp.pelrora.LabelPrintClient.Z01I01V01.Controls.EditText
    Friend WithEvents txtGoirai_kokyaku_adr2 As jp.pelrora.LabelPrintClient.Z01I01V01.Controls.EditText
    Friend WithEvents txtGoirai_kokyaku_adr3 As jp.pelrora.LabelPrintClient.Z01I01V01.Controls.EditText
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents Label17 As System.Windows.Forms.Label
End Class
