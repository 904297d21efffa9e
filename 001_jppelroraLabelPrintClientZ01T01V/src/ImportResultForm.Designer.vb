<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ImportResultForm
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
        Me.btnCancel = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.FunctionButton()
        Me.btnSelect = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.FunctionButton()
        Me.btnPreview = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.FunctionButton()
        Me.lblUserNM = New System.Windows.Forms.Label
        Me.lblMemberID = New System.Windows.Forms.Label
        Me.lblGroup = New System.Windows.Forms.Label
        Me.lblPGNM = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.lblDataNM = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.grpFilter = New System.Windows.Forms.GroupBox
        Me.rdoAll = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.RadioButtonEx()
        Me.rdoError = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.RadioButtonEx()
        Me.lblRecordCount = New System.Windows.Forms.Label
        Me.lblImportCount = New System.Windows.Forms.Label
        Me.lblNotImportCount = New System.Windows.Forms.Label
        Me.lblErrorCount = New System.Windows.Forms.Label
        CType(Me.btnCancel, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnSelect, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnPreview, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpFilter.SuspendLayout()
        Me.SuspendLayout()
        '
        'btnCancel
        '
        Me.btnCancel.Assembly = ""
        Me.btnCancel.CanCustomilze = True
        Me.btnCancel.Group = jp.pelrora.LabelPrintClient.Z01I01V01.Controls.GroupKey.申請書
        Me.btnCancel.GuideText = Nothing
        Me.btnCancel.Location = New System.Drawing.Point(479, 290)
        Me.btnCancel.Method = ""
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Parameter = ""
        Me.btnCancel.Size = New System.Drawing.Size(92, 31)
        Me.btnCancel.TabIndex = 8
        Me.btnCancel.Text = "閉じる"
        Me.btnCancel.UseVisualStyleBackColor = True
        Me.btnCancel.Value = Nothing
        '
        'btnSelect
        '
        Me.btnSelect.Assembly = ""
        Me.btnSelect.CanCustomilze = True
        Me.btnSelect.Group = jp.pelrora.LabelPrintClient.Z01I01V01.Controls.GroupKey.申請書
        Me.btnSelect.GuideText = Nothing
        Me.btnSelect.Location = New System.Drawing.Point(381, 290)
        Me.btnSelect.Method = ""
        Me.btnSelect.Name = "btnSelect"
        Me.btnSelect.Parameter = ""
        Me.btnSelect.Size = New System.Drawing.Size(92, 31)
        Me.btnSelect.TabIndex = 7
        Me.btnSelect.Text = "リスト印刷"
        Me.btnSelect.UseVisualStyleBackColor = True
        Me.btnSelect.Value = Nothing
        '
        'btnPreview
        '
        Me.btnPreview.Assembly = ""
        Me.btnPreview.CanCustomilze = True
        Me.btnPreview.Group = jp.pelrora.LabelPrintClient.Z01I01V01.Controls.GroupKey.申請書
        Me.btnPreview.GuideText = Nothing
        Me.btnPreview.Location = New System.Drawing.Point(283, 290)
        Me.btnPreview.Method = ""
        Me.btnPreview.Name = "btnPreview"
        Me.btnPreview.Parameter = ""
        Me.btnPreview.Size = New System.Drawing.Size(92, 31)
        Me.btnPreview.TabIndex = 9
        Me.btnPreview.Text = "リストプレビュー"
        Me.btnPreview.UseVisualStyleBackColor = True
        Me.btnPreview.Value = Nothing
        '
        'lblUserNM
        '
        Me.lblUserNM.AutoSize = True
        Me.lblUserNM.Location = New System.Drawing.Point(10, 81)
        Me.lblUserNM.Name = "lblUserNM"
        Me.lblUserNM.Padding = New System.Windows.Forms.Padding(3, 3, 0, 0)
        Me.lblUserNM.Size = New System.Drawing.Size(54, 15)
        Me.lblUserNM.TabIndex = 80
        Me.lblUserNM.Text = "ユーザー："
        '
        'lblMemberID
        '
        Me.lblMemberID.AutoSize = True
        Me.lblMemberID.Location = New System.Drawing.Point(11, 40)
        Me.lblMemberID.Name = "lblMemberID"
        Me.lblMemberID.Padding = New System.Windows.Forms.Padding(3, 3, 0, 0)
        Me.lblMemberID.Size = New System.Drawing.Size(49, 15)
        Me.lblMemberID.TabIndex = 79
        Me.lblMemberID.Text = "会員ID："
        '
        'lblGroup
        '
        Me.lblGroup.AutoSize = True
        Me.lblGroup.Location = New System.Drawing.Point(10, 61)
        Me.lblGroup.Name = "lblGroup"
        Me.lblGroup.Padding = New System.Windows.Forms.Padding(3, 3, 0, 0)
        Me.lblGroup.Size = New System.Drawing.Size(52, 15)
        Me.lblGroup.TabIndex = 78
        Me.lblGroup.Text = "グループ："
        '
        'lblPGNM
        '
        Me.lblPGNM.AutoSize = True
        Me.lblPGNM.Font = New System.Drawing.Font("MS UI Gothic", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblPGNM.Location = New System.Drawing.Point(12, 9)
        Me.lblPGNM.Name = "lblPGNM"
        Me.lblPGNM.Padding = New System.Windows.Forms.Padding(3, 3, 0, 0)
        Me.lblPGNM.Size = New System.Drawing.Size(153, 24)
        Me.lblPGNM.TabIndex = 77
        Me.lblPGNM.Text = "顧客データ照会"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("MS UI Gothic", 11.0!)
        Me.Label1.Location = New System.Drawing.Point(13, 112)
        Me.Label1.Name = "Label1"
        Me.Label1.Padding = New System.Windows.Forms.Padding(3, 3, 0, 0)
        Me.Label1.Size = New System.Drawing.Size(59, 18)
        Me.Label1.TabIndex = 81
        Me.Label1.Text = "データ名"
        '
        'lblDataNM
        '
        Me.lblDataNM.AutoSize = True
        Me.lblDataNM.Font = New System.Drawing.Font("MS UI Gothic", 11.0!)
        Me.lblDataNM.Location = New System.Drawing.Point(78, 115)
        Me.lblDataNM.Name = "lblDataNM"
        Me.lblDataNM.Size = New System.Drawing.Size(187, 15)
        Me.lblDataNM.TabIndex = 82
        Me.lblDataNM.Text = "ＸＸＸＸＸＸＸＸＸＸＸＸＸＸＸＸＸＸ"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(42, 151)
        Me.Label2.Name = "Label2"
        Me.Label2.Padding = New System.Windows.Forms.Padding(3, 3, 0, 0)
        Me.Label2.Size = New System.Drawing.Size(72, 15)
        Me.Label2.TabIndex = 83
        Me.Label2.Text = "全データ件数"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(42, 180)
        Me.Label3.Name = "Label3"
        Me.Label3.Padding = New System.Windows.Forms.Padding(3, 3, 0, 0)
        Me.Label3.Size = New System.Drawing.Size(75, 15)
        Me.Label3.TabIndex = 84
        Me.Label3.Text = "取り込み件数"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(286, 180)
        Me.Label4.Name = "Label4"
        Me.Label4.Padding = New System.Windows.Forms.Padding(3, 3, 0, 0)
        Me.Label4.Size = New System.Drawing.Size(75, 15)
        Me.Label4.TabIndex = 85
        Me.Label4.Text = "うちエラー件数"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(42, 209)
        Me.Label5.Name = "Label5"
        Me.Label5.Padding = New System.Windows.Forms.Padding(3, 3, 0, 0)
        Me.Label5.Size = New System.Drawing.Size(111, 15)
        Me.Label5.TabIndex = 86
        Me.Label5.Text = "取り込めなかった件数"
        '
        'grpFilter
        '
        Me.grpFilter.Controls.Add(Me.rdoAll)
        Me.grpFilter.Controls.Add(Me.rdoError)
        Me.grpFilter.Location = New System.Drawing.Point(269, 239)
        Me.grpFilter.Name = "grpFilter"
        Me.grpFilter.Size = New System.Drawing.Size(113, 41)
        Me.grpFilter.TabIndex = 87
        Me.grpFilter.TabStop = False
        Me.grpFilter.Text = "表示/印刷種類"
        Me.grpFilter.Visible = False
        '
        'rdoAll
        '
        Me.rdoAll.AutoSize = True
        Me.rdoAll.CanCustomilze = True
        Me.rdoAll.Group = jp.pelrora.LabelPrintClient.Z01I01V01.Controls.GroupKey.申請書
        Me.rdoAll.GuideText = Nothing
        Me.rdoAll.Location = New System.Drawing.Point(62, 19)
        Me.rdoAll.Name = "rdoAll"
        Me.rdoAll.Size = New System.Drawing.Size(47, 16)
        Me.rdoAll.TabIndex = 1
        Me.rdoAll.Text = "全件"
        Me.rdoAll.UseVisualStyleBackColor = True
        Me.rdoAll.Value = False
        '
        'rdoError
        '
        Me.rdoError.AutoSize = True
        Me.rdoError.CanCustomilze = True
        Me.rdoError.Checked = True
        Me.rdoError.Group = jp.pelrora.LabelPrintClient.Z01I01V01.Controls.GroupKey.申請書
        Me.rdoError.GuideText = Nothing
        Me.rdoError.Location = New System.Drawing.Point(6, 19)
        Me.rdoError.Name = "rdoError"
        Me.rdoError.Size = New System.Drawing.Size(50, 16)
        Me.rdoError.TabIndex = 0
        Me.rdoError.TabStop = True
        Me.rdoError.Text = "エラー"
        Me.rdoError.UseVisualStyleBackColor = True
        Me.rdoError.Value = True
        '
        'lblRecordCount
        '
        Me.lblRecordCount.AutoSize = True
        Me.lblRecordCount.Location = New System.Drawing.Point(171, 151)
        Me.lblRecordCount.Name = "lblRecordCount"
        Me.lblRecordCount.Padding = New System.Windows.Forms.Padding(3, 3, 0, 0)
        Me.lblRecordCount.Size = New System.Drawing.Size(72, 15)
        Me.lblRecordCount.TabIndex = 96
        Me.lblRecordCount.Text = "全データ件数"
        '
        'lblImportCount
        '
        Me.lblImportCount.AutoSize = True
        Me.lblImportCount.Location = New System.Drawing.Point(171, 180)
        Me.lblImportCount.Name = "lblImportCount"
        Me.lblImportCount.Padding = New System.Windows.Forms.Padding(3, 3, 0, 0)
        Me.lblImportCount.Size = New System.Drawing.Size(75, 15)
        Me.lblImportCount.TabIndex = 97
        Me.lblImportCount.Text = "取り込み件数"
        '
        'lblNotImportCount
        '
        Me.lblNotImportCount.AutoSize = True
        Me.lblNotImportCount.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblNotImportCount.ForeColor = System.Drawing.Color.Red
        Me.lblNotImportCount.Location = New System.Drawing.Point(171, 209)
        Me.lblNotImportCount.Name = "lblNotImportCount"
        Me.lblNotImportCount.Padding = New System.Windows.Forms.Padding(3, 3, 0, 0)
        Me.lblNotImportCount.Size = New System.Drawing.Size(121, 15)
        Me.lblNotImportCount.TabIndex = 98
        Me.lblNotImportCount.Text = "取り込めなかった件数"
        '
        'lblErrorCount
        '
        Me.lblErrorCount.AutoSize = True
        Me.lblErrorCount.ForeColor = System.Drawing.Color.Red
        Me.lblErrorCount.Location = New System.Drawing.Point(367, 180)
        Me.lblErrorCount.Name = "lblErrorCount"
        Me.lblErrorCount.Padding = New System.Windows.Forms.Padding(3, 3, 0, 0)
        Me.lblErrorCount.Size = New System.Drawing.Size(75, 15)
        Me.lblErrorCount.TabIndex = 99
        Me.lblErrorCount.Text = "うちエラー件数"
        '
        'ImportResultForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(581, 333)
        Me.Controls.Add(Me.lblErrorCount)
        Me.Controls.Add(Me.lblNotImportCount)
        Me.Controls.Add(Me.lblImportCount)
        Me.Controls.Add(Me.lblRecordCount)
        Me.Controls.Add(Me.grpFilter)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.lblDataNM)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.lblUserNM)
        Me.Controls.Add(Me.lblMemberID)
        Me.Controls.Add(Me.lblGroup)
        Me.Controls.Add(Me.lblPGNM)
        Me.Controls.Add(Me.btnPreview)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnSelect)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "ImportResultForm"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "データ取込処理"
        CType(Me.btnCancel, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnSelect, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnPreview, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpFilter.ResumeLayout(False)
        Me.grpFilter.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btnCancel As Z01I01V01.Controls.FunctionButton
    Friend WithEvents btnSelect As Z01I01V01.Controls.FunctionButton
    Friend WithEvents btnPreview As Z01I01V01.Controls.FunctionButton
    Friend WithEvents lblUserNM As System.Windows.Forms.Label
    Friend WithEvents lblMemberID As System.Windows.Forms.Label
    Friend WithEvents lblGroup As System.Windows.Forms.Label
    Friend WithEvents lblPGNM As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents lblDataNM As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents grpFilter As System.Windows.Forms.GroupBox
    Friend WithEvents rdoAll As Z01I01V01.Controls.RadioButtonEx
    Friend WithEvents rdoError As Z01I01V01.Controls.RadioButtonEx
    Friend WithEvents lblRecordCount As System.Windows.Forms.Label
    Friend WithEvents lblImportCount As System.Windows.Forms.Label
    Friend WithEvents lblNotImportCount As System.Windows.Forms.Label
    Friend WithEvents lblErrorCount As System.Windows.Forms.Label

End Class
