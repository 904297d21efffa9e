<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Sub420107M01P01V01_2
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
        Me.cmbLin_shop_cop_cd = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.DropDown()
        Me.lblSyuka_iraisaki_tensho_cd = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.LabelEx()
        Me.btnUpdate = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.FunctionButton()
        Me.btnCancel = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.FunctionButton()
        Me.LabelEx1 = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.LabelEx()
        Me.lblUserNM = New System.Windows.Forms.Label()
        Me.lblMemberID = New System.Windows.Forms.Label()
        Me.lblGroup = New System.Windows.Forms.Label()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        CType(Me.lblSyuka_iraisaki_tensho_cd, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnUpdate, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnCancel, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LabelEx1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'cmbLin_shop_cop_cd
        '
        Me.cmbLin_shop_cop_cd.BackColor = System.Drawing.Color.Yellow
        Me.cmbLin_shop_cop_cd.BgColor = System.Drawing.Color.Yellow
        Me.cmbLin_shop_cop_cd.CanCustomilze = True
        Me.cmbLin_shop_cop_cd.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbLin_shop_cop_cd.FocusColor = System.Drawing.Color.LightBlue
        Me.cmbLin_shop_cop_cd.FormattingEnabled = True
        Me.cmbLin_shop_cop_cd.Group = Nothing
        Me.cmbLin_shop_cop_cd.GuideText = Nothing
        Me.cmbLin_shop_cop_cd.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.cmbLin_shop_cop_cd.IsRequired = True
        Me.cmbLin_shop_cop_cd.KBN_NAME = ""
        Me.cmbLin_shop_cop_cd.Location = New System.Drawing.Point(156, 144)
        Me.cmbLin_shop_cop_cd.Name = "cmbLin_shop_cop_cd"
        Me.cmbLin_shop_cop_cd.Size = New System.Drawing.Size(168, 20)
        Me.cmbLin_shop_cop_cd.TabIndex = 1
        Me.cmbLin_shop_cop_cd.Value = ""
        '
        'lblSyuka_iraisaki_tensho_cd
        '
        Me.lblSyuka_iraisaki_tensho_cd.AutoSize = True
        Me.lblSyuka_iraisaki_tensho_cd.BackColor = System.Drawing.SystemColors.Control
        Me.lblSyuka_iraisaki_tensho_cd.Group = Nothing
        Me.lblSyuka_iraisaki_tensho_cd.GuideText = Nothing
        Me.lblSyuka_iraisaki_tensho_cd.Location = New System.Drawing.Point(70, 147)
        Me.lblSyuka_iraisaki_tensho_cd.Name = "lblSyuka_iraisaki_tensho_cd"
        Me.lblSyuka_iraisaki_tensho_cd.Size = New System.Drawing.Size(41, 12)
        Me.lblSyuka_iraisaki_tensho_cd.TabIndex = 6
        Me.lblSyuka_iraisaki_tensho_cd.Tag = "syuka_iraisaki_tensho_cd"
        Me.lblSyuka_iraisaki_tensho_cd.Text = "依頼先"
        Me.lblSyuka_iraisaki_tensho_cd.Value = "依頼先"
        '
        'btnUpdate
        '
        Me.btnUpdate.Assembly = ""
        Me.btnUpdate.CanCustomilze = True
        Me.btnUpdate.Group = Nothing
        Me.btnUpdate.GuideText = Nothing
        Me.btnUpdate.Location = New System.Drawing.Point(316, 219)
        Me.btnUpdate.Method = ""
        Me.btnUpdate.Name = "btnUpdate"
        Me.btnUpdate.Parameter = ""
        Me.btnUpdate.Size = New System.Drawing.Size(75, 31)
        Me.btnUpdate.TabIndex = 2
        Me.btnUpdate.Text = "一括変更"
        Me.btnUpdate.UseVisualStyleBackColor = True
        Me.btnUpdate.Value = Nothing
        '
        'btnCancel
        '
        Me.btnCancel.Assembly = ""
        Me.btnCancel.CanCustomilze = True
        Me.btnCancel.Group = Nothing
        Me.btnCancel.GuideText = Nothing
        Me.btnCancel.Location = New System.Drawing.Point(397, 219)
        Me.btnCancel.Method = ""
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Parameter = ""
        Me.btnCancel.Size = New System.Drawing.Size(75, 31)
        Me.btnCancel.TabIndex = 3
        Me.btnCancel.Text = "キャンセル"
        Me.btnCancel.UseVisualStyleBackColor = True
        Me.btnCancel.Value = Nothing
        '
        'LabelEx1
        '
        Me.LabelEx1.AutoSize = True
        Me.LabelEx1.Font = New System.Drawing.Font("MS UI Gothic", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.LabelEx1.Group = Nothing
        Me.LabelEx1.GuideText = Nothing
        Me.LabelEx1.Location = New System.Drawing.Point(10, 9)
        Me.LabelEx1.Name = "LabelEx1"
        Me.LabelEx1.Size = New System.Drawing.Size(120, 21)
        Me.LabelEx1.TabIndex = 9
        Me.LabelEx1.Text = "依頼先変更"
        Me.LabelEx1.Value = "依頼先変更"
        '
        'lblUserNM
        '
        Me.lblUserNM.AutoSize = True
        Me.lblUserNM.Location = New System.Drawing.Point(11, 76)
        Me.lblUserNM.Name = "lblUserNM"
        Me.lblUserNM.Padding = New System.Windows.Forms.Padding(3, 3, 0, 0)
        Me.lblUserNM.Size = New System.Drawing.Size(54, 15)
        Me.lblUserNM.TabIndex = 13
        Me.lblUserNM.Text = "ユーザー："
        '
        'lblMemberID
        '
        Me.lblMemberID.AutoSize = True
        Me.lblMemberID.Location = New System.Drawing.Point(12, 35)
        Me.lblMemberID.Name = "lblMemberID"
        Me.lblMemberID.Padding = New System.Windows.Forms.Padding(3, 3, 0, 0)
        Me.lblMemberID.Size = New System.Drawing.Size(49, 15)
        Me.lblMemberID.TabIndex = 12
        Me.lblMemberID.Text = "会員ID："
        '
        'lblGroup
        '
        Me.lblGroup.AutoSize = True
        Me.lblGroup.Location = New System.Drawing.Point(11, 56)
        Me.lblGroup.Name = "lblGroup"
        Me.lblGroup.Padding = New System.Windows.Forms.Padding(3, 3, 0, 0)
        Me.lblGroup.Size = New System.Drawing.Size(52, 15)
        Me.lblGroup.TabIndex = 11
        Me.lblGroup.Text = "グループ："
        '
        'GroupBox1
        '
        Me.GroupBox1.Location = New System.Drawing.Point(14, 94)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(458, 119)
        Me.GroupBox1.TabIndex = 14
        Me.GroupBox1.TabStop = False
        '
        'Sub420107M01P01V01_2
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(484, 260)
        Me.Controls.Add(Me.lblUserNM)
        Me.Controls.Add(Me.lblMemberID)
        Me.Controls.Add(Me.lblGroup)
        Me.Controls.Add(Me.LabelEx1)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnUpdate)
        Me.Controls.Add(Me.lblSyuka_iraisaki_tensho_cd)
        Me.Controls.Add(Me.cmbLin_shop_cop_cd)
        Me.Controls.Add(Me.GroupBox1)
        Me.Name = "Sub420107M01P01V01_2"
        Me.Text = "依頼先変更"
        CType(Me.lblSyuka_iraisaki_tensho_cd, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnUpdate, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnCancel, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LabelEx1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents cmbLin_shop_cop_cd As jp.pelrora.LabelPrintClient.Z01I01V01.Controls.DropDown
    Friend WithEvents lblSyuka_iraisaki_tensho_cd As jp.pelrora.LabelPrintClient.Z01I01V01.Controls.LabelEx
    Friend WithEvents btnUpdate As jp.pelrora.LabelPrintClient.Z01I01V01.Controls.FunctionButton
    Friend WithEvents btnCancel As jp.pelrora.LabelPrintClient.Z01I01V01.Controls.FunctionButton
    Friend WithEvents LabelEx1 As jp.pelrora.LabelPrintClient.Z01I01V01.Controls.LabelEx
    Friend WithEvents lblUserNM As System.Windows.Forms.Label
    Friend WithEvents lblMemberID As System.Windows.Forms.Label
    Friend WithEvents lblGroup As System.Windows.Forms.Label
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
End Class
