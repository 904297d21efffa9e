<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmAddUser
    Inherits jp.pelrora.LabelPrintClient.Z01I01V01.Forms.BaseSubForm

    'Form overrides dispose to clean up the component list.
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

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmAddUser))
        Me.flexUser = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.FlexGridEx
        Me.btnAddUserOK = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.FunctionButton
        Me.btnAddUserCancel = New jp.pelrora.LabelPrintClient.Z01I01V01.Controls.FunctionButton
        CType(Me.flexUser, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnAddUserOK, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnAddUserCancel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'flexUser
        '
        Me.flexUser.AllCheckBox = Nothing
        Me.flexUser.AllowDragging = C1.Win.C1FlexGrid.AllowDraggingEnum.None
        Me.flexUser.AutoGenerateColumns = False
        Me.flexUser.ColumnInfo = resources.GetString("flexUser.ColumnInfo")
        Me.flexUser.Group = jp.pelrora.LabelPrintClient.Z01I01V01.Controls.GroupKey.None
        Me.flexUser.GuideText = Nothing
        Me.flexUser.Location = New System.Drawing.Point(23, 12)
        Me.flexUser.Name = "flexUser"
        Me.flexUser.Rows.DefaultSize = 18
        Me.flexUser.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.flexUser.ScrollOptions = CType(1, C1.Win.C1FlexGrid.ScrollFlags)
        Me.flexUser.SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.Row
        Me.flexUser.Size = New System.Drawing.Size(615, 274)
        Me.flexUser.StyleInfo = resources.GetString("flexUser.StyleInfo")
        Me.flexUser.TabIndex = 0
        Me.flexUser.Value = Nothing
        '
        'btnAddUserOK
        '
        Me.btnAddUserOK.Assembly = ""
        Me.btnAddUserOK.CanCustomilze = True
        Me.btnAddUserOK.Group = jp.pelrora.LabelPrintClient.Z01I01V01.Controls.GroupKey.None
        Me.btnAddUserOK.GuideText = Nothing
        Me.btnAddUserOK.Location = New System.Drawing.Point(448, 307)
        Me.btnAddUserOK.Method = ""
        Me.btnAddUserOK.Name = "btnAddUserOK"
        Me.btnAddUserOK.Parameter = ""
        Me.btnAddUserOK.Size = New System.Drawing.Size(92, 35)
        Me.btnAddUserOK.TabIndex = 1
        Me.btnAddUserOK.Text = "OK"
        Me.btnAddUserOK.UseVisualStyleBackColor = True
        Me.btnAddUserOK.Value = Nothing
        '
        'btnAddUserCancel
        '
        Me.btnAddUserCancel.Assembly = ""
        Me.btnAddUserCancel.CanCustomilze = True
        Me.btnAddUserCancel.Group = jp.pelrora.LabelPrintClient.Z01I01V01.Controls.GroupKey.None
        Me.btnAddUserCancel.GuideText = Nothing
        Me.btnAddUserCancel.Location = New System.Drawing.Point(546, 307)
        Me.btnAddUserCancel.Method = ""
        Me.btnAddUserCancel.Name = "btnAddUserCancel"
        Me.btnAddUserCancel.Parameter = ""
        Me.btnAddUserCancel.Size = New System.Drawing.Size(92, 35)
        Me.btnAddUserCancel.TabIndex = 2
        Me.btnAddUserCancel.Text = "キャンセル"
        Me.btnAddUserCancel.UseVisualStyleBackColor = True
        Me.btnAddUserCancel.Value = Nothing
        '
        'FrmAddUser
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(661, 354)
        Me.Controls.Add(Me.btnAddUserCancel)
        Me.Controls.Add(Me.btnAddUserOK)
        Me.Controls.Add(Me.flexUser)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FrmAddUser"
        Me.Text = "ログインユーザー選択"
        CType(Me.flexUser, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnAddUserOK, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnAddUserCancel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents flexUser As jp.pelrora.LabelPrintClient.Z01I01V01.Controls.FlexGridEx
    Friend WithEvents btnAddUserOK As jp.pelrora.LabelPrintClient.Z01I01V01.Controls.FunctionButton
    Friend WithEvents btnAddUserCancel As jp.pelrora.LabelPrintClient.Z01I01V01.Controls.FunctionButton

End Class
