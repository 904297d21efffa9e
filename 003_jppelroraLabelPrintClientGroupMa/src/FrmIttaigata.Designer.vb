<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmIttaigata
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

    'Windows フォーム デザイナで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
    'Windows フォーム デザイナを使用して変更できます。  
    'コード エディタを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.GroupBox5 = New System.Windows.Forms.GroupBox
        Me.lblTaxChushaku = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.LabelEx
        Me.Panel4 = New System.Windows.Forms.Panel
        Me.rdoTAX_CALC_KBN_0 = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.RadioButtonEx
        Me.rdoTAX_CALC_KBN_1 = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.RadioButtonEx
        Me.rdoTAX_CALC_KBN_3 = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.RadioButtonEx
        Me.rdoTAX_CALC_KBN_2 = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.RadioButtonEx
        Me.Panel2 = New System.Windows.Forms.Panel
        Me.rdoTAX_CALC_KEIGEN_KBN_0 = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.RadioButtonEx
        Me.rdoTAX_CALC_KEIGEN_KBN_1 = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.RadioButtonEx
        Me.rdoTAX_CALC_KEIGEN_KBN_2 = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.RadioButtonEx
        Me.lblTaxCalKbnKeigen = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.LabelEx
        Me.LabelEx1 = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.LabelEx
        Me.LabelEx2 = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.LabelEx
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.rdoTAX_KBN_1 = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.RadioButtonEx
        Me.rdoTAX_KBN_0 = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.RadioButtonEx
        Me.lblIttaigata = New System.Windows.Forms.Label
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.txtokyaku_tracking_tel = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.EditText
        Me.LabelEx7 = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.LabelEx
        Me.txthyojisya_nm = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.EditText
        Me.LabelEx6 = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.LabelEx
        Me.txtharaikomi_kanri_cd = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.EditText
        Me.txtharaikomi_ent_cd = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.EditText
        Me.LabelEx5 = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.LabelEx
        Me.txtshiharai_kigen = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.EditText
        Me.chkshiharaikigenkbn = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.CheckBoxEx
        Me.LabelEx17 = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.LabelEx
        Me.LabelEx4 = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.LabelEx
        Me.LabelEx14 = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.LabelEx
        Me.LabelEx3 = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.LabelEx
        Me.btnCancel = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.FunctionButton
        Me.btnSubmit = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.FunctionButton
        Me.GroupBox5.SuspendLayout()
        CType(Me.lblTaxChushaku, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel4.SuspendLayout()
        Me.Panel2.SuspendLayout()
        CType(Me.lblTaxCalKbnKeigen, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LabelEx1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LabelEx2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        CType(Me.txtokyaku_tracking_tel, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LabelEx7, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txthyojisya_nm, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LabelEx6, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtharaikomi_kanri_cd, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtharaikomi_ent_cd, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LabelEx5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtshiharai_kigen, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LabelEx17, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LabelEx4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LabelEx14, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LabelEx3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnCancel, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnSubmit, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'GroupBox5
        '
        Me.GroupBox5.Controls.Add(Me.lblTaxChushaku)
        Me.GroupBox5.Controls.Add(Me.Panel4)
        Me.GroupBox5.Controls.Add(Me.Panel2)
        Me.GroupBox5.Controls.Add(Me.lblTaxCalKbnKeigen)
        Me.GroupBox5.Controls.Add(Me.LabelEx1)
        Me.GroupBox5.Controls.Add(Me.LabelEx2)
        Me.GroupBox5.Location = New System.Drawing.Point(22, 79)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.Size = New System.Drawing.Size(790, 90)
        Me.GroupBox5.TabIndex = 17
        Me.GroupBox5.TabStop = False
        Me.GroupBox5.Text = "請求金額　消費税の設定"
        '
        'lblTaxChushaku
        '
        Me.lblTaxChushaku.AutoSize = True
        Me.lblTaxChushaku.Group = CType(0, Short)
        Me.lblTaxChushaku.GuideText = Nothing
        Me.lblTaxChushaku.Location = New System.Drawing.Point(446, 39)
        Me.lblTaxChushaku.Name = "lblTaxChushaku"
        Me.lblTaxChushaku.Size = New System.Drawing.Size(261, 24)
        Me.lblTaxChushaku.TabIndex = 6
        Me.lblTaxChushaku.Text = "※消費税計算の設定は、一体型ラベル及び納品書の" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "消費税計算に使用されます。" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        Me.lblTaxChushaku.Value = "※消費税計算の設定は、一体型ラベル及び納品書の" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "消費税計算に使用されます。" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        '
        'Panel4
        '
        Me.Panel4.Controls.Add(Me.rdoTAX_CALC_KBN_0)
        Me.Panel4.Controls.Add(Me.rdoTAX_CALC_KBN_1)
        Me.Panel4.Controls.Add(Me.rdoTAX_CALC_KBN_3)
        Me.Panel4.Controls.Add(Me.rdoTAX_CALC_KBN_2)
        Me.Panel4.Location = New System.Drawing.Point(157, 24)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(283, 29)
        Me.Panel4.TabIndex = 3
        '
        'rdoTAX_CALC_KBN_0
        '
        Me.rdoTAX_CALC_KBN_0.AutoSize = True
        Me.rdoTAX_CALC_KBN_0.CanCustomilze = True
        Me.rdoTAX_CALC_KBN_0.Checked = True
        Me.rdoTAX_CALC_KBN_0.Group = CType(0, Short)
        Me.rdoTAX_CALC_KBN_0.GuideText = Nothing
        Me.rdoTAX_CALC_KBN_0.Location = New System.Drawing.Point(9, 4)
        Me.rdoTAX_CALC_KBN_0.Name = "rdoTAX_CALC_KBN_0"
        Me.rdoTAX_CALC_KBN_0.Size = New System.Drawing.Size(56, 16)
        Me.rdoTAX_CALC_KBN_0.TabIndex = 3
        Me.rdoTAX_CALC_KBN_0.TabStop = True
        Me.rdoTAX_CALC_KBN_0.Text = "切捨て"
        Me.rdoTAX_CALC_KBN_0.UseVisualStyleBackColor = True
        Me.rdoTAX_CALC_KBN_0.Value = True
        '
        'rdoTAX_CALC_KBN_1
        '
        Me.rdoTAX_CALC_KBN_1.AutoSize = True
        Me.rdoTAX_CALC_KBN_1.CanCustomilze = True
        Me.rdoTAX_CALC_KBN_1.Group = CType(0, Short)
        Me.rdoTAX_CALC_KBN_1.GuideText = Nothing
        Me.rdoTAX_CALC_KBN_1.Location = New System.Drawing.Point(103, 4)
        Me.rdoTAX_CALC_KBN_1.Name = "rdoTAX_CALC_KBN_1"
        Me.rdoTAX_CALC_KBN_1.Size = New System.Drawing.Size(71, 16)
        Me.rdoTAX_CALC_KBN_1.TabIndex = 4
        Me.rdoTAX_CALC_KBN_1.Text = "四捨五入"
        Me.rdoTAX_CALC_KBN_1.UseVisualStyleBackColor = True
        Me.rdoTAX_CALC_KBN_1.Value = False
        '
        'rdoTAX_CALC_KBN_3
        '
        Me.rdoTAX_CALC_KBN_3.AutoSize = True
        Me.rdoTAX_CALC_KBN_3.CanCustomilze = True
        Me.rdoTAX_CALC_KBN_3.Group = CType(0, Short)
        Me.rdoTAX_CALC_KBN_3.GuideText = Nothing
        Me.rdoTAX_CALC_KBN_3.Location = New System.Drawing.Point(292, 4)
        Me.rdoTAX_CALC_KBN_3.Name = "rdoTAX_CALC_KBN_3"
        Me.rdoTAX_CALC_KBN_3.Size = New System.Drawing.Size(52, 16)
        Me.rdoTAX_CALC_KBN_3.TabIndex = 6
        Me.rdoTAX_CALC_KBN_3.Text = "しない"
        Me.rdoTAX_CALC_KBN_3.UseVisualStyleBackColor = True
        Me.rdoTAX_CALC_KBN_3.Value = False
        Me.rdoTAX_CALC_KBN_3.Visible = False
        '
        'rdoTAX_CALC_KBN_2
        '
        Me.rdoTAX_CALC_KBN_2.AutoSize = True
        Me.rdoTAX_CALC_KBN_2.CanCustomilze = True
        Me.rdoTAX_CALC_KBN_2.Group = CType(0, Short)
        Me.rdoTAX_CALC_KBN_2.GuideText = Nothing
        Me.rdoTAX_CALC_KBN_2.Location = New System.Drawing.Point(199, 4)
        Me.rdoTAX_CALC_KBN_2.Name = "rdoTAX_CALC_KBN_2"
        Me.rdoTAX_CALC_KBN_2.Size = New System.Drawing.Size(57, 16)
        Me.rdoTAX_CALC_KBN_2.TabIndex = 5
        Me.rdoTAX_CALC_KBN_2.Text = "切上げ"
        Me.rdoTAX_CALC_KBN_2.UseVisualStyleBackColor = True
        Me.rdoTAX_CALC_KBN_2.Value = False
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.rdoTAX_CALC_KEIGEN_KBN_0)
        Me.Panel2.Controls.Add(Me.rdoTAX_CALC_KEIGEN_KBN_1)
        Me.Panel2.Controls.Add(Me.rdoTAX_CALC_KEIGEN_KBN_2)
        Me.Panel2.Location = New System.Drawing.Point(157, 49)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(283, 29)
        Me.Panel2.TabIndex = 5
        '
        'rdoTAX_CALC_KEIGEN_KBN_0
        '
        Me.rdoTAX_CALC_KEIGEN_KBN_0.AutoSize = True
        Me.rdoTAX_CALC_KEIGEN_KBN_0.CanCustomilze = True
        Me.rdoTAX_CALC_KEIGEN_KBN_0.Checked = True
        Me.rdoTAX_CALC_KEIGEN_KBN_0.Group = CType(0, Short)
        Me.rdoTAX_CALC_KEIGEN_KBN_0.GuideText = Nothing
        Me.rdoTAX_CALC_KEIGEN_KBN_0.Location = New System.Drawing.Point(9, 4)
        Me.rdoTAX_CALC_KEIGEN_KBN_0.Name = "rdoTAX_CALC_KEIGEN_KBN_0"
        Me.rdoTAX_CALC_KEIGEN_KBN_0.Size = New System.Drawing.Size(56, 16)
        Me.rdoTAX_CALC_KEIGEN_KBN_0.TabIndex = 3
        Me.rdoTAX_CALC_KEIGEN_KBN_0.TabStop = True
        Me.rdoTAX_CALC_KEIGEN_KBN_0.Text = "切捨て"
        Me.rdoTAX_CALC_KEIGEN_KBN_0.UseVisualStyleBackColor = True
        Me.rdoTAX_CALC_KEIGEN_KBN_0.Value = True
        '
        'rdoTAX_CALC_KEIGEN_KBN_1
        '
        Me.rdoTAX_CALC_KEIGEN_KBN_1.AutoSize = True
        Me.rdoTAX_CALC_KEIGEN_KBN_1.CanCustomilze = True
        Me.rdoTAX_CALC_KEIGEN_KBN_1.Group = CType(0, Short)
        Me.rdoTAX_CALC_KEIGEN_KBN_1.GuideText = Nothing
        Me.rdoTAX_CALC_KEIGEN_KBN_1.Location = New System.Drawing.Point(103, 4)
        Me.rdoTAX_CALC_KEIGEN_KBN_1.Name = "rdoTAX_CALC_KEIGEN_KBN_1"
        Me.rdoTAX_CALC_KEIGEN_KBN_1.Size = New System.Drawing.Size(71, 16)
        Me.rdoTAX_CALC_KEIGEN_KBN_1.TabIndex = 4
        Me.rdoTAX_CALC_KEIGEN_KBN_1.Text = "四捨五入"
        Me.rdoTAX_CALC_KEIGEN_KBN_1.UseVisualStyleBackColor = True
        Me.rdoTAX_CALC_KEIGEN_KBN_1.Value = False
        '
        'rdoTAX_CALC_KEIGEN_KBN_2
        '
        Me.rdoTAX_CALC_KEIGEN_KBN_2.AutoSize = True
        Me.rdoTAX_CALC_KEIGEN_KBN_2.CanCustomilze = True
        Me.rdoTAX_CALC_KEIGEN_KBN_2.Group = CType(0, Short)
        Me.rdoTAX_CALC_KEIGEN_KBN_2.GuideText = Nothing
        Me.rdoTAX_CALC_KEIGEN_KBN_2.Location = New System.Drawing.Point(199, 4)
        Me.rdoTAX_CALC_KEIGEN_KBN_2.Name = "rdoTAX_CALC_KEIGEN_KBN_2"
        Me.rdoTAX_CALC_KEIGEN_KBN_2.Size = New System.Drawing.Size(57, 16)
        Me.rdoTAX_CALC_KEIGEN_KBN_2.TabIndex = 5
        Me.rdoTAX_CALC_KEIGEN_KBN_2.Text = "切上げ"
        Me.rdoTAX_CALC_KEIGEN_KBN_2.UseVisualStyleBackColor = True
        Me.rdoTAX_CALC_KEIGEN_KBN_2.Value = False
        '
        'lblTaxCalKbnKeigen
        '
        Me.lblTaxCalKbnKeigen.AutoSize = True
        Me.lblTaxCalKbnKeigen.Group = CType(0, Short)
        Me.lblTaxCalKbnKeigen.GuideText = Nothing
        Me.lblTaxCalKbnKeigen.Location = New System.Drawing.Point(9, 55)
        Me.lblTaxCalKbnKeigen.Name = "lblTaxCalKbnKeigen"
        Me.lblTaxCalKbnKeigen.Size = New System.Drawing.Size(121, 12)
        Me.lblTaxCalKbnKeigen.TabIndex = 4
        Me.lblTaxCalKbnKeigen.Text = "消費税計算(軽減税率)"
        Me.lblTaxCalKbnKeigen.Value = "消費税計算(軽減税率)"
        '
        'LabelEx1
        '
        Me.LabelEx1.AutoSize = True
        Me.LabelEx1.Group = CType(0, Short)
        Me.LabelEx1.GuideText = Nothing
        Me.LabelEx1.Location = New System.Drawing.Point(9, 30)
        Me.LabelEx1.Name = "LabelEx1"
        Me.LabelEx1.Size = New System.Drawing.Size(75, 12)
        Me.LabelEx1.TabIndex = 1
        Me.LabelEx1.Text = "消費税の課税"
        Me.LabelEx1.Value = "消費税の課税"
        Me.LabelEx1.Visible = False
        '
        'LabelEx2
        '
        Me.LabelEx2.AutoSize = True
        Me.LabelEx2.Group = CType(0, Short)
        Me.LabelEx2.GuideText = Nothing
        Me.LabelEx2.Location = New System.Drawing.Point(9, 30)
        Me.LabelEx2.Name = "LabelEx2"
        Me.LabelEx2.Size = New System.Drawing.Size(65, 12)
        Me.LabelEx2.TabIndex = 1
        Me.LabelEx2.Text = "消費税計算"
        Me.LabelEx2.Value = "消費税計算"
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.rdoTAX_KBN_1)
        Me.Panel1.Controls.Add(Me.rdoTAX_KBN_0)
        Me.Panel1.Location = New System.Drawing.Point(179, 43)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(174, 30)
        Me.Panel1.TabIndex = 1
        Me.Panel1.Visible = False
        '
        'rdoTAX_KBN_1
        '
        Me.rdoTAX_KBN_1.AutoSize = True
        Me.rdoTAX_KBN_1.CanCustomilze = True
        Me.rdoTAX_KBN_1.Checked = True
        Me.rdoTAX_KBN_1.Group = CType(0, Short)
        Me.rdoTAX_KBN_1.GuideText = Nothing
        Me.rdoTAX_KBN_1.Location = New System.Drawing.Point(10, 10)
        Me.rdoTAX_KBN_1.Name = "rdoTAX_KBN_1"
        Me.rdoTAX_KBN_1.Size = New System.Drawing.Size(47, 16)
        Me.rdoTAX_KBN_1.TabIndex = 1
        Me.rdoTAX_KBN_1.TabStop = True
        Me.rdoTAX_KBN_1.Text = "課税"
        Me.rdoTAX_KBN_1.UseVisualStyleBackColor = True
        Me.rdoTAX_KBN_1.Value = True
        '
        'rdoTAX_KBN_0
        '
        Me.rdoTAX_KBN_0.AutoSize = True
        Me.rdoTAX_KBN_0.CanCustomilze = True
        Me.rdoTAX_KBN_0.Group = CType(0, Short)
        Me.rdoTAX_KBN_0.GuideText = Nothing
        Me.rdoTAX_KBN_0.Location = New System.Drawing.Point(103, 10)
        Me.rdoTAX_KBN_0.Name = "rdoTAX_KBN_0"
        Me.rdoTAX_KBN_0.Size = New System.Drawing.Size(59, 16)
        Me.rdoTAX_KBN_0.TabIndex = 2
        Me.rdoTAX_KBN_0.Text = "非課税"
        Me.rdoTAX_KBN_0.UseVisualStyleBackColor = True
        Me.rdoTAX_KBN_0.Value = False
        '
        'lblIttaigata
        '
        Me.lblIttaigata.AutoSize = True
        Me.lblIttaigata.Font = New System.Drawing.Font("MS UI Gothic", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblIttaigata.Location = New System.Drawing.Point(18, 21)
        Me.lblIttaigata.Name = "lblIttaigata"
        Me.lblIttaigata.Padding = New System.Windows.Forms.Padding(3, 3, 0, 0)
        Me.lblIttaigata.Size = New System.Drawing.Size(219, 24)
        Me.lblIttaigata.TabIndex = 18
        Me.lblIttaigata.Text = "商品データ消費税設定"
        '
        'GroupBox2
        '
        Me.GroupBox2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox2.Controls.Add(Me.txtokyaku_tracking_tel)
        Me.GroupBox2.Controls.Add(Me.LabelEx7)
        Me.GroupBox2.Controls.Add(Me.txthyojisya_nm)
        Me.GroupBox2.Controls.Add(Me.LabelEx6)
        Me.GroupBox2.Controls.Add(Me.txtharaikomi_kanri_cd)
        Me.GroupBox2.Controls.Add(Me.txtharaikomi_ent_cd)
        Me.GroupBox2.Controls.Add(Me.LabelEx5)
        Me.GroupBox2.Controls.Add(Me.txtshiharai_kigen)
        Me.GroupBox2.Controls.Add(Me.chkshiharaikigenkbn)
        Me.GroupBox2.Controls.Add(Me.LabelEx17)
        Me.GroupBox2.Controls.Add(Me.LabelEx4)
        Me.GroupBox2.Controls.Add(Me.LabelEx14)
        Me.GroupBox2.Controls.Add(Me.LabelEx3)
        Me.GroupBox2.Location = New System.Drawing.Point(22, 212)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(790, 199)
        Me.GroupBox2.TabIndex = 20
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "払込票の設定"
        '
        'txtokyaku_tracking_tel
        '
        Me.txtokyaku_tracking_tel.AllowSpace = False
        Me.txtokyaku_tracking_tel.BackColor = System.Drawing.Color.White
        Me.txtokyaku_tracking_tel.BgColor = System.Drawing.Color.White
        Me.txtokyaku_tracking_tel.CanCustomilze = True
        Me.txtokyaku_tracking_tel.FocusColor = System.Drawing.Color.LightBlue
        Me.txtokyaku_tracking_tel.Format = Nothing
        Me.txtokyaku_tracking_tel.Group = CType(0, Short)
        Me.txtokyaku_tracking_tel.GuideText = Nothing
        Me.txtokyaku_tracking_tel.HighLightText = True
        Me.txtokyaku_tracking_tel.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtokyaku_tracking_tel.IsRequired = False
        Me.txtokyaku_tracking_tel.LinkLabelControl = Nothing
        Me.txtokyaku_tracking_tel.Location = New System.Drawing.Point(188, 171)
        Me.txtokyaku_tracking_tel.MaxLength = 20
        Me.txtokyaku_tracking_tel.Name = "txtokyaku_tracking_tel"
        Me.txtokyaku_tracking_tel.Size = New System.Drawing.Size(252, 19)
        Me.txtokyaku_tracking_tel.TabIndex = 10
        Me.txtokyaku_tracking_tel.Value = ""
        '
        'LabelEx7
        '
        Me.LabelEx7.AutoSize = True
        Me.LabelEx7.Group = CType(0, Short)
        Me.LabelEx7.GuideText = Nothing
        Me.LabelEx7.Location = New System.Drawing.Point(14, 171)
        Me.LabelEx7.Name = "LabelEx7"
        Me.LabelEx7.Size = New System.Drawing.Size(163, 12)
        Me.LabelEx7.TabIndex = 41
        Me.LabelEx7.Text = "お客様お問い合わせ先電話番号"
        Me.LabelEx7.Value = "お客様お問い合わせ先電話番号"
        '
        'txthyojisya_nm
        '
        Me.txthyojisya_nm.AllowSpace = False
        Me.txthyojisya_nm.BackColor = System.Drawing.Color.White
        Me.txthyojisya_nm.BgColor = System.Drawing.Color.White
        Me.txthyojisya_nm.CanCustomilze = True
        Me.txthyojisya_nm.FocusColor = System.Drawing.Color.LightBlue
        Me.txthyojisya_nm.Format = Nothing
        Me.txthyojisya_nm.Group = CType(0, Short)
        Me.txthyojisya_nm.GuideText = Nothing
        Me.txthyojisya_nm.HighLightText = True
        Me.txthyojisya_nm.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.txthyojisya_nm.IsRequired = False
        Me.txthyojisya_nm.LinkLabelControl = Nothing
        Me.txthyojisya_nm.Location = New System.Drawing.Point(188, 139)
        Me.txthyojisya_nm.MaxLength = 100
        Me.txthyojisya_nm.Name = "txthyojisya_nm"
        Me.txthyojisya_nm.Size = New System.Drawing.Size(576, 19)
        Me.txthyojisya_nm.TabIndex = 9
        Me.txthyojisya_nm.Value = ""
        '
        'LabelEx6
        '
        Me.LabelEx6.AutoSize = True
        Me.LabelEx6.Group = CType(0, Short)
        Me.LabelEx6.GuideText = Nothing
        Me.LabelEx6.Location = New System.Drawing.Point(14, 139)
        Me.LabelEx6.Name = "LabelEx6"
        Me.LabelEx6.Size = New System.Drawing.Size(53, 12)
        Me.LabelEx6.TabIndex = 40
        Me.LabelEx6.Text = "表示社名"
        Me.LabelEx6.Value = "表示社名"
        '
        'txtharaikomi_kanri_cd
        '
        Me.txtharaikomi_kanri_cd.AllowSpace = False
        Me.txtharaikomi_kanri_cd.BackColor = System.Drawing.Color.White
        Me.txtharaikomi_kanri_cd.BgColor = System.Drawing.Color.White
        Me.txtharaikomi_kanri_cd.CanCustomilze = True
        Me.txtharaikomi_kanri_cd.FocusColor = System.Drawing.Color.LightBlue
        Me.txtharaikomi_kanri_cd.Format = Nothing
        Me.txtharaikomi_kanri_cd.Group = CType(0, Short)
        Me.txtharaikomi_kanri_cd.GuideText = Nothing
        Me.txtharaikomi_kanri_cd.HighLightText = True
        Me.txtharaikomi_kanri_cd.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtharaikomi_kanri_cd.IsRequired = False
        Me.txtharaikomi_kanri_cd.LinkLabelControl = Nothing
        Me.txtharaikomi_kanri_cd.Location = New System.Drawing.Point(188, 62)
        Me.txtharaikomi_kanri_cd.MaxLength = 3
        Me.txtharaikomi_kanri_cd.Name = "txtharaikomi_kanri_cd"
        Me.txtharaikomi_kanri_cd.Size = New System.Drawing.Size(38, 19)
        Me.txtharaikomi_kanri_cd.TabIndex = 6
        Me.txtharaikomi_kanri_cd.Text = "999"
        Me.txtharaikomi_kanri_cd.Value = "999"
        '
        'txtharaikomi_ent_cd
        '
        Me.txtharaikomi_ent_cd.AllowSpace = False
        Me.txtharaikomi_ent_cd.BackColor = System.Drawing.Color.White
        Me.txtharaikomi_ent_cd.BgColor = System.Drawing.Color.White
        Me.txtharaikomi_ent_cd.CanCustomilze = True
        Me.txtharaikomi_ent_cd.FocusColor = System.Drawing.Color.LightBlue
        Me.txtharaikomi_ent_cd.Format = Nothing
        Me.txtharaikomi_ent_cd.Group = CType(0, Short)
        Me.txtharaikomi_ent_cd.GuideText = Nothing
        Me.txtharaikomi_ent_cd.HighLightText = True
        Me.txtharaikomi_ent_cd.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtharaikomi_ent_cd.IsRequired = False
        Me.txtharaikomi_ent_cd.LinkLabelControl = Nothing
        Me.txtharaikomi_ent_cd.Location = New System.Drawing.Point(188, 32)
        Me.txtharaikomi_ent_cd.MaxLength = 5
        Me.txtharaikomi_ent_cd.Name = "txtharaikomi_ent_cd"
        Me.txtharaikomi_ent_cd.Size = New System.Drawing.Size(38, 19)
        Me.txtharaikomi_ent_cd.TabIndex = 5
        Me.txtharaikomi_ent_cd.Tag = ""
        Me.txtharaikomi_ent_cd.Text = "99999"
        Me.txtharaikomi_ent_cd.Value = "99999"
        '
        'LabelEx5
        '
        Me.LabelEx5.AutoSize = True
        Me.LabelEx5.Group = CType(0, Short)
        Me.LabelEx5.GuideText = Nothing
        Me.LabelEx5.Location = New System.Drawing.Point(245, 100)
        Me.LabelEx5.Name = "LabelEx5"
        Me.LabelEx5.Size = New System.Drawing.Size(287, 12)
        Me.LabelEx5.TabIndex = 38
        Me.LabelEx5.Text = "日後　　　　※送り状を印刷した日を起点として算出します。"
        Me.LabelEx5.Value = "日後　　　　※送り状を印刷した日を起点として算出します。"
        '
        'txtshiharai_kigen
        '
        Me.txtshiharai_kigen.AllowSpace = False
        Me.txtshiharai_kigen.BackColor = System.Drawing.Color.White
        Me.txtshiharai_kigen.BgColor = System.Drawing.Color.White
        Me.txtshiharai_kigen.CanCustomilze = True
        Me.txtshiharai_kigen.Enabled = False
        Me.txtshiharai_kigen.FocusColor = System.Drawing.Color.LightBlue
        Me.txtshiharai_kigen.Format = ""
        Me.txtshiharai_kigen.Group = CType(0, Short)
        Me.txtshiharai_kigen.GuideText = Nothing
        Me.txtshiharai_kigen.HighLightText = True
        Me.txtshiharai_kigen.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtshiharai_kigen.IsRequired = False
        Me.txtshiharai_kigen.LinkLabelControl = Nothing
        Me.txtshiharai_kigen.Location = New System.Drawing.Point(188, 97)
        Me.txtshiharai_kigen.MaxLength = 3
        Me.txtshiharai_kigen.Name = "txtshiharai_kigen"
        Me.txtshiharai_kigen.Size = New System.Drawing.Size(38, 19)
        Me.txtshiharai_kigen.TabIndex = 8
        Me.txtshiharai_kigen.Tag = "9"
        Me.txtshiharai_kigen.Text = "999"
        Me.txtshiharai_kigen.Value = "999"
        '
        'chkshiharaikigenkbn
        '
        Me.chkshiharaikigenkbn.AutoSize = True
        Me.chkshiharaikigenkbn.CanCustomilze = True
        Me.chkshiharaikigenkbn.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.chkshiharaikigenkbn.Group = CType(0, Short)
        Me.chkshiharaikigenkbn.GuideText = Nothing
        Me.chkshiharaikigenkbn.Location = New System.Drawing.Point(12, 97)
        Me.chkshiharaikigenkbn.Name = "chkshiharaikigenkbn"
        Me.chkshiharaikigenkbn.Size = New System.Drawing.Size(134, 16)
        Me.chkshiharaikigenkbn.TabIndex = 7
        Me.chkshiharaikigenkbn.Text = "支払い期限を指定する"
        Me.chkshiharaikigenkbn.UseVisualStyleBackColor = True
        Me.chkshiharaikigenkbn.Value = False
        '
        'LabelEx17
        '
        Me.LabelEx17.AutoSize = True
        Me.LabelEx17.Group = CType(0, Short)
        Me.LabelEx17.GuideText = Nothing
        Me.LabelEx17.Location = New System.Drawing.Point(6, 86)
        Me.LabelEx17.Name = "LabelEx17"
        Me.LabelEx17.Size = New System.Drawing.Size(0, 12)
        Me.LabelEx17.TabIndex = 35
        Me.LabelEx17.Value = ""
        '
        'LabelEx4
        '
        Me.LabelEx4.AutoSize = True
        Me.LabelEx4.Group = CType(0, Short)
        Me.LabelEx4.GuideText = Nothing
        Me.LabelEx4.Location = New System.Drawing.Point(14, 62)
        Me.LabelEx4.Name = "LabelEx4"
        Me.LabelEx4.Size = New System.Drawing.Size(56, 12)
        Me.LabelEx4.TabIndex = 34
        Me.LabelEx4.Text = "管理コード"
        Me.LabelEx4.Value = "管理コード"
        '
        'LabelEx14
        '
        Me.LabelEx14.AutoSize = True
        Me.LabelEx14.Group = CType(0, Short)
        Me.LabelEx14.GuideText = Nothing
        Me.LabelEx14.Location = New System.Drawing.Point(226, 32)
        Me.LabelEx14.Name = "LabelEx14"
        Me.LabelEx14.Size = New System.Drawing.Size(0, 12)
        Me.LabelEx14.TabIndex = 32
        Me.LabelEx14.Value = ""
        '
        'LabelEx3
        '
        Me.LabelEx3.AutoSize = True
        Me.LabelEx3.Group = CType(0, Short)
        Me.LabelEx3.GuideText = Nothing
        Me.LabelEx3.Location = New System.Drawing.Point(14, 32)
        Me.LabelEx3.Name = "LabelEx3"
        Me.LabelEx3.Size = New System.Drawing.Size(56, 12)
        Me.LabelEx3.TabIndex = 30
        Me.LabelEx3.Text = "企業コード"
        Me.LabelEx3.Value = "企業コード"
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCancel.Assembly = ""
        Me.btnCancel.CanCustomilze = True
        Me.btnCancel.Group = CType(0, Short)
        Me.btnCancel.GuideText = Nothing
        Me.btnCancel.Location = New System.Drawing.Point(59, 429)
        Me.btnCancel.Method = ""
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Parameter = ""
        Me.btnCancel.Size = New System.Drawing.Size(75, 31)
        Me.btnCancel.TabIndex = 12
        Me.btnCancel.Text = "ｷｬﾝｾﾙ"
        Me.btnCancel.UseVisualStyleBackColor = True
        Me.btnCancel.Value = Nothing
        '
        'btnSubmit
        '
        Me.btnSubmit.Assembly = ""
        Me.btnSubmit.CanCustomilze = True
        Me.btnSubmit.Group = CType(0, Short)
        Me.btnSubmit.GuideText = Nothing
        Me.btnSubmit.Location = New System.Drawing.Point(687, 429)
        Me.btnSubmit.Method = ""
        Me.btnSubmit.Name = "btnSubmit"
        Me.btnSubmit.Parameter = ""
        Me.btnSubmit.Size = New System.Drawing.Size(75, 31)
        Me.btnSubmit.TabIndex = 11
        Me.btnSubmit.Text = "適用"
        Me.btnSubmit.UseVisualStyleBackColor = True
        Me.btnSubmit.Value = Nothing
        '
        'FrmIttaigata
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(863, 483)
        Me.Controls.Add(Me.btnSubmit)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.lblIttaigata)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.GroupBox5)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FrmIttaigata"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "商品データ消費税設定"
        Me.GroupBox5.ResumeLayout(False)
        Me.GroupBox5.PerformLayout()
        CType(Me.lblTaxChushaku, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel4.ResumeLayout(False)
        Me.Panel4.PerformLayout()
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        CType(Me.lblTaxCalKbnKeigen, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LabelEx1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LabelEx2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        CType(Me.txtokyaku_tracking_tel, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LabelEx7, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txthyojisya_nm, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LabelEx6, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtharaikomi_kanri_cd, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtharaikomi_ent_cd, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LabelEx5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtshiharai_kigen, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LabelEx17, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LabelEx4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LabelEx14, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LabelEx3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnCancel, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnSubmit, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents GroupBox5 As System.Windows.Forms.GroupBox
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents rdoTAX_KBN_1 As jp.pelrora.LabelPrintClient.Z01I01V01.Controls.RadioButtonEx
    Friend WithEvents rdoTAX_KBN_0 As jp.pelrora.LabelPrintClient.Z01I01V01.Controls.RadioButtonEx
    Friend WithEvents Panel4 As System.Windows.Forms.Panel
    Friend WithEvents rdoTAX_CALC_KBN_0 As jp.pelrora.LabelPrintClient.Z01I01V01.Controls.RadioButtonEx
    Friend WithEvents rdoTAX_CALC_KBN_1 As jp.pelrora.LabelPrintClient.Z01I01V01.Controls.RadioButtonEx
    Friend WithEvents rdoTAX_CALC_KBN_3 As jp.pelrora.LabelPrintClient.Z01I01V01.Controls.RadioButtonEx
    Friend WithEvents rdoTAX_CALC_KBN_2 As jp.pelrora.LabelPrintClient.Z01I01V01.Controls.RadioButtonEx
    Friend WithEvents LabelEx1 As jp.pelrora.LabelPrintClient.Z01I01V01.Controls.LabelEx
    Friend WithEvents LabelEx2 As jp.pelrora.LabelPrintClient.Z01I01V01.Controls.LabelEx
    Friend WithEvents lblIttaigata As System.Windows.Forms.Label
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents LabelEx5 As jp.pelrora.LabelPrintClient.Z01I01V01.Controls.LabelEx
    Friend WithEvents txtshiharai_kigen As jp.pelrora.LabelPrintClient.Z01I01V01.Controls.EditText
    Friend WithEvents chkshiharaikigenkbn As jp.pelrora.LabelPrintClient.Z01I01V01.Controls.CheckBoxEx
    Friend WithEvents LabelEx17 As jp.pelrora.LabelPrintClient.Z01I01V01.Controls.LabelEx
    Friend WithEvents LabelEx4 As jp.pelrora.LabelPrintClient.Z01I01V01.Controls.LabelEx
    Friend WithEvents LabelEx14 As jp.pelrora.LabelPrintClient.Z01I01V01.Controls.LabelEx
    Friend WithEvents LabelEx3 As jp.pelrora.LabelPrintClient.Z01I01V01.Controls.LabelEx
    Friend WithEvents btnCancel As jp.pelrora.LabelPrintClient.Z01I01V01.Controls.FunctionButton
    Friend WithEvents txtharaikomi_ent_cd As jp.pelrora.LabelPrintClient.Z01I01V01.Controls.EditText
    Friend WithEvents txtharaikomi_kanri_cd As jp.pelrora.LabelPrintClient.Z01I01V01.Controls.EditText
    Friend WithEvents btnSubmit As jp.pelrora.LabelPrintClient.Z01I01V01.Controls.FunctionButton
    Friend WithEvents txtokyaku_tracking_tel As jp.pelrora.LabelPrintClient.Z01I01V01.Controls.EditText
    Friend WithEvents txthyojisya_nm As jp.pelrora.LabelPrintClient.Z01I01V01.Controls.EditText
    Friend WithEvents LabelEx7 As jp.pelrora.LabelPrintClient.Z01I01V01.Controls.LabelEx
    Friend WithEvents LabelEx6 As jp.pelrora.LabelPrintClient.Z01I01V01.Controls.LabelEx
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents rdoTAX_CALC_KEIGEN_KBN_0 As jp.pelrora.LabelPrintClient.Z01I01V01.Controls.RadioButtonEx
    Friend WithEvents rdoTAX_CALC_KEIGEN_KBN_1 As jp.pelrora.LabelPrintClient.Z01I01V01.Controls.RadioButtonEx
    Friend WithEvents rdoTAX_CALC_KEIGEN_KBN_2 As jp.pelrora.LabelPrintClient.Z01I01V01.Controls.RadioButtonEx
    Friend WithEvents lblTaxCalKbnKeigen As jp.pelrora.LabelPrintClient.Z01I01V01.Controls.LabelEx
    Friend WithEvents lblTaxChushaku As jp.pelrora.LabelPrintClient.Z01I01V01.Controls.LabelEx
End Class
