' Builds the customer data inquiry form and prepares it for use, as the partial-class part holding
' its constructors and the Initialize override. Each constructor runs the designer setup and then
' SystemContext.Initialize, and stops early if that fails. Each then picks ProgramName, caption,
' FormID and title color from the start mode. In TOUROKU_IRAISHO mode the string constructor also
' sets SyukaSakiUser and SyukaSakiMember from two lookup queries. Initialize then registers the
' search controls and grid in m_Controls, clears print-number data, starts the address search
' engine, loads a code list and finally sets up the grid.
Imports C1.Win.C1FlexGrid
Imports jp.pelrora.LabelPrintClient.Z01I01V01
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Configuration
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Controls.DataGrids
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Entity
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Forms
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Utility

Partial Public Class CustomerDataInquiryForm
    Inherits jp.pelrora.LabelPrintClient.Z01I01V01.Forms.BaseForm

    ''' <summary>
    ''' Unlike the string constructor, this one does not load m_Kanshi, clear _OriginalData or
    ''' evaluate SyukaSakiUser and SyukaSakiMember.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        'この呼び出しは Windows フォーム デザイナで必要です。
        InitializeComponent()
        If Not SystemContext.Initialize() Then
            ' Returning here leaves the start mode, caption, FormID and title color at their
            ' designer or default values.
            Return
        End If
        ' The IDs keep their trailing spaces; the comparison in the other constructor trims such
        ' values before matching.
        SystemContext.ComMemberID = "001     "
        SystemContext.ComPcID = "001 "
        SystemContext.LoginGroupID = "001                           "
        SystemContext.LoginGroupNM = "テストグループ"
        SystemContext.LoginUserNM = "試験　太郎"
        SystemContext.LoginUserID = "144                           "
        SystemContext.CommonCust = 1      '顧客共通側した
        SystemContext.CommonKiji = 1      '汎用データ作成機能側した

        ' 起動モードを決定
        m_startMode = StartMode.TOUROKU_IRAISHO
        ' Because m_startMode was assigned just above, only the TOUROKU_IRAISHO branch runs here.
        Select Case m_startMode
            Case StartMode.TOUROKU_IRAISHO
                ProgramName = FORM_NM_0
                Me.Text = FORM_NM_0
                Me.FormID = "420107M01P01V01"
            Case StartMode.CHUMON_RENKEI
                ProgramName = FORM_NM_1
                Me.Text = FORM_NM_1
                Me.FormID = FORM_ID_1
                ' The other two modes differ from TOUROKU_IRAISHO by taking FormID from a constant
                ' and by tinting the title bar.
                SetTitleColor(Color.MediumPurple)
            Case StartMode.MEMBER_RENKEI
                ProgramName = FORM_NM_2
                Me.Text = FORM_NM_2
                Me.FormID = FORM_ID_2
                SetTitleColor(Color.LightSkyBlue)
        End Select
    End Sub

    ''' <summary>
    ''' If argStartMode matches none of the three StartMode values, the Select below changes
    ''' nothing, so ProgramName, caption and FormID stay unset.
    ''' </summary>
    Public Sub New(ByVal argStartMode As String)
        MyBase.New()

        'この呼び出しは Windows フォーム デザイナで必要です。
        InitializeComponent()

        ' 初期化できないなら、終了する
        If Not SystemContext.Initialize() Then
            ' On failure, m_Kanshi and the two flags are not filled in either.
            Return
        End If

        ' 起動モードを決定
        m_startMode = argStartMode

        ' The form starts with no original data loaded.
        _OriginalData = Nothing

        ' 監視対象に含まれるコムメンバー
        m_Kanshi = T070MemberHndlngPlcLnkageDic.CheckRecordAll()

        ' 起動モードを決定
        Select Case m_startMode
            Case StartMode.TOUROKU_IRAISHO
                ProgramName = FORM_NM_0
                Me.Text = FORM_NM_0
                ' This mode uses a literal FormID, while the other modes read theirs from
                ' FORM_ID_1 and FORM_ID_2.
                Me.FormID = "420107M01P01V01"

                ' 自身の所属するコムメンバー情報を取得し、該当の場合、送り先ユーザー一覧を取得
                Dim dt As DataTable = T070MemberHndlngPlcLnkageDic.GetSakiMemberUserList()
                For Each row As DataRow In dt.Rows
                    Dim strVALUEMEMBER As String = Core.ReplaceNullValueAsString(row("VALUE_MEMBER"), String.Empty)
                    ' Each VALUE_MEMBER must hold at least three comma-separated parts:
                    ' member, PC and user ID. The SystemContext values are space-padded, so
                    ' they are trimmed before comparing; for example "001,001,144" matches
                    ' member "001     ", PC "001 " and user "144" followed by spaces. A null
                    ' value becomes an empty string, which splits into one part; rows with
                    ' fewer than three parts do not match.
                    Dim strParts As String() = strVALUEMEMBER.Split(","c)
                    If strParts.Length >= 3 AndAlso strParts(0).Equals(SystemContext.ComMemberID.Trim()) AndAlso strParts(1).Equals(SystemContext.ComPcID.Trim()) AndAlso strParts(2).Equals(SystemContext.LoginUserID.Trim()) Then
                        ' 送り先ユーザー
                        SyukaSakiUser = True
                        ' The first matching row is enough, so the remaining rows are not
                        ' examined; if no row matches, SyukaSakiUser is left unchanged.
                        Exit For
                    End If
                Next

                ' 自身の所属するコムメンバー情報を取得し、該当の場合、送り先ユーザー一覧を取得
                dt = T070MemberHndlngPlcLnkageDic.GetSyukkaSakiData()
                ' Any returned row sets the flag; an empty result leaves SyukaSakiMember
                ' unchanged.
                If dt.Rows.Count > 0 Then
                    ' 送り先ユーザー
                    SyukaSakiMember = True
                End If

            Case StartMode.CHUMON_RENKEI
                ProgramName = FORM_NM_1
                Me.Text = FORM_NM_1
                Me.FormID = FORM_ID_1
                SetTitleColor(Color.MediumPurple)
            Case StartMode.MEMBER_RENKEI
                ProgramName = FORM_NM_2
                Me.Text = FORM_NM_2
                Me.FormID = FORM_ID_2
                SetTitleColor(Color.LightSkyBlue)
        End Select

    End Sub

    Private Property rdoNoColdStorage As Object

    Protected Overrides Sub Initialize()
        ' The base setup runs first, before this form's own objects and control list are built.
        MyBase.Initialize()

        ' 共通のファンクション
        fnc = New ShipmentSearchFunctions(Me)
        ' fnc receives this form instance, so its shared functions act on this form's controls.
        service = New DpcPlanTrxEntity()

        ' 印字番号
        m_Controls.Add(cmbPRINT_NO)
        ' 日付区分
        m_Controls.Add(cmbHIDUKE_KBN)
        ' 出荷日-範囲指定
        m_Controls.Add(txtYMD_FR)
        ' The date range is registered as a pair, start before end; the identification number
        ' range below follows the same pattern.
        m_Controls.Add(txtYMD_TO)
        ' 登録者
        m_Controls.Add(cmbLOGIN_USER_ID)
        ' キー区分
        m_Controls.Add(chkTodokeKbn)
        ' キー区分
        m_Controls.Add(chklIraiKbn)
        ' キー区分
        m_Controls.Add(chkSyukasakiKbn)
        m_Controls.Add(cmbErrorKbn)
        ' 電話番号
        m_Controls.Add(txtTel)
        ' 整理番号
        m_Controls.Add(txtOKYAKUSAMA_KANRI_NO)
        m_Controls.Add(txtKOKYAKU_NM)
        m_Controls.Add(txtSHOHIN_NM)
        m_Controls.Add(chkGomi)
        m_Controls.Add(txtKOKYAKU_ADR)
        '  郵便番号
        m_Controls.Add(txtKOKYAKU_ZIP)
        ' メール
        m_Controls.Add(txtMAIL_ADR)
        '  受注番号
        m_Controls.Add(txtJYUCHU_NO)
        ' 郵便区分0
        m_Controls.Add(chkYUBIN_SBT0)

        ' 元着区分0
        m_Controls.Add(chkMOTOCHAKU_SBT0)
        ' 元着区分1
        m_Controls.Add(chkMOTOCHAKU_SBT1)
        m_Controls.Add(chkMOTOCHAKU_SBT2)

        ' 保冷1
        m_Controls.Add(chkKAKITOME_SECURITY_SBT2_0)
        '  保冷2 - 6
        m_Controls.Add(chkKAKITOME_SECURITY_SBT2_1)
        ' 保齢
        m_Controls.Add(chkHOREI_SBT0)
        m_Controls.Add(chkHOREI_SBT1)
        m_Controls.Add(chkHOREI_SBT2)
        ' 配達指定日
        m_Controls.Add(txtHAITATSUSHITEI_YMD1)
        ' 配達時指定
        m_Controls.Add(cmbHAITATSUSHITEI_ZON_KBN1)
        ' 識別番号-始
        m_Controls.Add(txtSHIWAKE_NO_FR)
        ' 識別番号-終
        m_Controls.Add(txtSHIWAKE_NO_TO)
        ' 郵便区分1 - 9
        m_Controls.Add(chkYUBIN_SBT1)
        m_Controls.Add(chkYUBIN_SBT2)
        m_Controls.Add(chkYUBIN_SBT3)
        m_Controls.Add(chkYUBIN_SBT4)
        m_Controls.Add(chkYUBIN_SBT5)
        m_Controls.Add(chkYUBIN_SBT6)
        m_Controls.Add(chkYUBIN_SBT7)
        m_Controls.Add(chkYUBIN_SBT8)
        m_Controls.Add(chkYUBIN_SBT9)
        '  代引き0-1
        m_Controls.Add(chkDAIBIKI_SBT0)
        m_Controls.Add(chkDAIBIKI_SBT1)
        '  書留・セキュリティ0-3
        m_Controls.Add(chkKAKITOME_SECURITY_SBT0)
        m_Controls.Add(chkKAKITOME_SECURITY_SBT1)
        m_Controls.Add(chkKAKITOME_SECURITY_SBT2)
        m_Controls.Add(chkKAKITOME_SECURITY_SBT3)
        '  配達指定0-4
        m_Controls.Add(chkHAITATSUSHITEI_SBT0)
        m_Controls.Add(chkHAITATSUSHITEI_SBT1)
        m_Controls.Add(chkHAITATSUSHITEI_SBT2)
        m_Controls.Add(chkHAITATSUSHITEI_SBT3)
        m_Controls.Add(chkHAITATSUSHITEI_SBT4)

        ' These two text boxes are registered without labels, between the delivery-designation
        ' checkboxes and the com member combos.
        m_Controls.Add(txtTODOKE_GROUP_CD)
        m_Controls.Add(txtKOSHIN_YMD)
        ' 元コムメンバー
        m_Controls.Add(cmbMoto_commember_id)
        ' 先コムメンバー
        m_Controls.Add(cmbSaki_com_member_id)

        ' グリッド
        m_Controls.Add(frgGrid)

        ' T705データのTEMPを削除
        T070PrtLblCnfMst.ClearPrintNoData()

        '住所検索エンジン
        If SearchJisBridge.ShrJIS_InitZip() = -1 Then
            ' If either the ZIP or the JIS initialization returns -1, Initialize throws the same
            ' message and stops, so the code list and InitializeGrid are never reached. When both
            ' succeed, the code list for "68" is read once into m_YuMailMatomePrintNo, and grid
            ' setup runs last.
            Throw New ApplicationException("住所検索エンジン起動エラー")
        End If
        If SearchJisBridge.ShrJIS_InitJis() = -1 Then
            Throw New ApplicationException("住所検索エンジン起動エラー")
        End If

        ' 優メール区分
        m_YuMailMatomePrintNo = T070SigStgMst.GetCodeList("68")

        ' 初期化時データグリッドの設定
        InitializeGrid()

    End Sub
End Class
