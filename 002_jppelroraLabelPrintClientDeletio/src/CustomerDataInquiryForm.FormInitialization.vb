' Prepares the customer data inquiry screen. InitializeForm fills the search drop-downs: date
' kinds, error kinds from the code master, print numbers, and the requesting and requested member
' lists, which are filtered by m_startMode and SyukaSakiUser. It then sets button states from the
' tracking-number import flag, the start mode and the user type, and may start Timer1. Last, it
' resets the controls and runs an initial Search(False). SetToggleStatus and SaveToggleStatus
' restore and store the collapsed state of grpDetail through T070WrkToggleState. The
' ClearControlsValue override puts default search values into group 1.
Imports Byd
Imports jp.pelrora.LabelPrintClient.Z01I01V01
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Configuration
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Utility.Core
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Utility
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Entity
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Entity.DpcPlanTrxHeader

Partial Public Class CustomerDataInquiryForm
    Inherits jp.pelrora.LabelPrintClient.Z01I01V01.Forms.BaseForm

    '起動時の運賃計算のためのデータテーブル

    ''' <summary>フォーム初期化</summary>
    Protected Overrides Sub InitializeForm()

        MyBase.InitializeForm()

        'ヘッダークラスの設定
        Dim trxData As T070DpcPlnTrxData
        ' The header carries the member, PC and login user identifiers from SystemContext.
        ' GetPrintNoData looks up the print-label configuration for that identity, with an empty
        ' second argument, and the result is kept in m_PrtLblCnfMstData.
        trxData.Head.com_member_id = SystemContext.ComMemberID
        trxData.Head.com_pc_id = SystemContext.ComPcID
        trxData.Head.login_user_id = SystemContext.LoginUserID
        m_PrtLblCnfMstData = Entity.T070PrtLblCnfMst.GetPrintNoData(trxData, String.Empty)

        '日付区分の設定
        Dim hidukeItems As Z01I01V01.Controls.DropDownItems = New Z01I01V01.Controls.DropDownItems()
        ' Each date kind uses the same text as value and display, so ClearControlsValue can select
        ' the default by setting Text to 発送予定日.
        hidukeItems.Add("発送予定日", "発送予定日")
        hidukeItems.Add("取込処理日付", "取込処理日付")
        hidukeItems.Add("出荷期限日", "出荷期限日")
        hidukeItems.Add("到着期限日", "到着期限日")
        cmbLOGIN_USER_ID.SetItems(service.GetUserDropDownItems())
        cmbHIDUKE_KBN.SetItems(hidukeItems)

        'エラー区分の設定
        Dim errorItems As Z01I01V01.Controls.DropDownItems = New Z01I01V01.Controls.DropDownItems()
        ' The entry with an empty value comes first and is selected below, so the combo starts
        ' with no error kind chosen.
        errorItems.Add("", "指定なし")
        For Each codeRow As DataRow In Entity.T070CodMst.GetCodeList("入力補助区分").Rows
            ' The code number and name go through ReplaceNullValueAsString and Trim, so a null
            ' column becomes an empty string rather than an error.
            errorItems.Add(ReplaceNullValueAsString(codeRow("code_no"), String.Empty).Trim(), ReplaceNullValueAsString(codeRow("code_nm"), String.Empty).Trim())
        Next
        cmbErrorKbn.SetItems(errorItems)
        cmbErrorKbn.SelectedIndex = 0

        ' The print-number list depends on m_startMode. In modes 1 and 2 the print button text is
        ' also changed to 送信.
        cmbPRINT_NO.SetItems(service.SelectPrintNoDropDownItems(m_startMode))
        OkurijyoPrint.SetOkurijyoList(Entity.T070PrtLblCnfMst.SelectPrintNoDropDownItems(), "comprint_no", "report_type_nm")
        If m_startMode = 1 Or m_startMode = 2 Then
            OkurijyoPrint.SetBtnPrintText("送信")
        End If

        cmbHAITATSUSHITEI_ZON_KBN1.SetItems_SysCodSort(False, String.Empty)

        '依頼元メンバーの設定
        cmbMoto_commember_id.ValueMember = "VALUE_MEMBER"
        cmbMoto_commember_id.DisplayMember = "DISPLAY_MEMBER"
        ' Member keys are the trimmed member, PC and user IDs joined by commas: M1, P2 and U3 give
        ' "M1,P2,U3". A SyukaSakiUser loses the login's own row. Start mode 1 keeps only that row.
        ' Any other case empties the list. SyukaSakiUser is tested first, so it wins over mode 1.
        Dim motoTable As DataTable = Entity.T070MemberHndlngPlcLnkageDic.GetMotoMemberUserList(True)
        If SyukaSakiUser Then
            Dim loginKey As String = SystemContext.ComMemberID.Trim() & "," & SystemContext.ComPcID.Trim() & "," & SystemContext.LoginUserID.Trim()
            ' Select returns an array copy, so rows can be removed from the table while the loop
            ' walks that array.
            Dim removeRows As DataRow() = motoTable.Select("VALUE_MEMBER = '" & loginKey & "'")
            For Each removeRow As DataRow In removeRows
                motoTable.Rows.Remove(removeRow)
            Next
            motoTable.AcceptChanges()
        ElseIf m_startMode = 1 Then
            Dim loginKey As String = SystemContext.ComMemberID.Trim() & "," & SystemContext.ComPcID.Trim() & "," & SystemContext.LoginUserID.Trim()
            Dim removeRows As DataRow() = motoTable.Select("VALUE_MEMBER <> '" & loginKey & "'")
            For Each removeRow As DataRow In removeRows
                motoTable.Rows.Remove(removeRow)
            Next
            motoTable.AcceptChanges()
        Else
            motoTable.Rows.Clear()
            motoTable.AcceptChanges()
        End If
        ' A blank row is inserted at index 0 on every path, so the combo always offers an empty
        ' choice, even after the list was cleared.
        Dim motoBlankRow As DataRow = motoTable.NewRow()
        motoBlankRow("VALUE_MEMBER") = String.Empty
        motoBlankRow("DISPLAY_MEMBER") = String.Empty
        motoTable.Rows.InsertAt(motoBlankRow, 0)
        cmbMoto_commember_id.DataSource = motoTable

        '依頼先メンバーの設定
        cmbSaki_com_member_id.ValueMember = "VALUE_MEMBER"
        cmbSaki_com_member_id.DisplayMember = "DISPLAY_MEMBER"
        ' The requested-member rules are the mirror image of the requesting list. Mode 1 removes
        ' the login's own row, a SyukaSakiUser keeps only it, and any other case empties the list.
        ' Here mode 1 is tested before SyukaSakiUser.
        Dim sakiTable As DataTable = Entity.T070MemberHndlngPlcLnkageDic.GetSakiMemberUserList()
        If m_startMode = 1 Then
            Dim loginKey As String = SystemContext.ComMemberID.Trim() & "," & SystemContext.ComPcID.Trim() & "," & SystemContext.LoginUserID.Trim()
            Dim removeRows As DataRow() = sakiTable.Select("VALUE_MEMBER = '" & loginKey & "'")
            For Each removeRow As DataRow In removeRows
                sakiTable.Rows.Remove(removeRow)
            Next
            sakiTable.AcceptChanges()
        ElseIf SyukaSakiUser Then
            Dim loginKey As String = SystemContext.ComMemberID.Trim() & "," & SystemContext.ComPcID.Trim() & "," & SystemContext.LoginUserID.Trim()
            Dim removeRows As DataRow() = sakiTable.Select("VALUE_MEMBER <> '" & loginKey & "'")
            For Each removeRow As DataRow In removeRows
                sakiTable.Rows.Remove(removeRow)
            Next
            sakiTable.AcceptChanges()
        Else
            sakiTable.Rows.Clear()
            sakiTable.AcceptChanges()
        End If
        Dim sakiBlankRow As DataRow = sakiTable.NewRow()
        sakiBlankRow("VALUE_MEMBER") = String.Empty
        sakiBlankRow("DISPLAY_MEMBER") = String.Empty
        sakiTable.Rows.InsertAt(sakiBlankRow, 0)
        cmbSaki_com_member_id.DataSource = sakiTable

        ' The handler is attached after SetOkurijyoList has filled the combo, so filling the list
        ' during setup does not run cmbOkurijyo_SelectedIndexChanged.
        AddHandler OkurijyoPrint.cmbOkurijyo.SelectedIndexChanged, AddressOf cmbOkurijyo_SelectedIndexChanged

        ' When no user row is found, tsuiseki_no_torikomi_flg keeps the value it already had. A
        ' flag of "1" disables the new-entry button that the branch below controls.
        Dim dr As DataRow = Entity.T070UsrLinMst.FindByPrimaryKey()
        If Not dr Is Nothing Then
            tsuiseki_no_torikomi_flg = Connection.DBHelper.GetString(dr("tsuiseki_no_torikomi_flg"))
        End If
        '追跡番号取込フラグでボタンのEnable制御を行う
        If tsuiseki_no_torikomi_flg.Equals("1") Then
            SetButtonEnable("ゆうパック@1新規", False)
        Else
            SetButtonEnable("ゆうパック@1新規", True)
        End If
        ' Edit, trash, copy, bulk-change and bulk fare buttons start disabled, and update starts
        ' enabled. Later branches can override these states.
        SetButtonEnable("修正", False)
        SetButtonEnable("ゴミ箱へ", False)
        SetButtonEnable("更新", True)
        SetButtonEnable("複写", False)
        SetButtonEnable("一括変更", False)
        SetButtonEnable("運賃一括計算", False)
        m_UnchinKahi = DpcPlanTrxEntity.CheckUnchinKahiAll(m_startMode)

        SetButtonEnable("複数個作成", False)

        '起動モードが2の場合（依頼先から起動）はボタンを非活性にする
        If m_startMode = 2 Then

            ' In mode 2, m_IraisakiEnabled becomes True only when the first linkage row has a
            ' non-empty lin_shop_nm. With no rows it keeps its value. The dr variable is reused
            ' here.
            Dim memberBchShpLnkageDic As Entity.T070MemberBchShpLnkageDic = New Entity.T070MemberBchShpLnkageDic()
            Dim m_dtKojin As DataTable
            m_dtKojin = memberBchShpLnkageDic.GetT070MemberBchShpLnkageDicData()

            Dim lin_shop_nm As String = String.Empty
            If m_dtKojin.Rows.Count >= 1 Then
                dr = m_dtKojin.Rows(0)
                lin_shop_nm = Connection.DBHelper.GetString(dr("lin_shop_nm"))
                If Not lin_shop_nm.Equals(String.Empty) Then
                    m_IraisakiEnabled = True
                End If
            End If

            SetButtonEnable("依頼先変更", False)

        End If
        '==========================================================
        '出荷先ユーザの制御  20141218     
        '==========================================================
        If SyukaSakiUser Then
            'パンくず以外ボタンを非活性化する
            SetButtonEnable("お届け先グループ一覧", False)
            ' These calls run after the general settings, so for a SyukaSakiUser they override the
            ' 更新 button enabled above and the flag-based new-entry state. The send/receive button
            ' is made visible and enabled only in this branch.
            SetButtonEnable("更新", False)
            SetButtonEnable("ゆうパック@1新規", False)
            SetButtonEnable("郵便商品@1新規", False)
            SetButtonEnable("修正", False)
            SetButtonEnable("ゴミ箱へ", False)
            SetButtonEnable("複写", False)
            SetButtonEnable("一括変更", False)
            SetButtonEnable("ファイル取り込み", False)
            SetButtonEnable("集約処理", False)
            'ゴミ箱チェック無効化
            Me.chkGomi.Enabled = False
            '出荷先発行データ送受信ボタン
            SetButtonVisible("出荷先発行データ送受信", True)
            SetButtonEnable("出荷先発行データ送受信", True)
            '運賃一括計算ボタン
            SetButtonEnable("運賃一括計算", False)
            SetButtonEnable("複数個作成", False)
        Else
            '出荷先発行データ送受信ボタン
            SetButtonVisible("出荷先発行データ送受信", False)
            SetButtonEnable("出荷先発行データ送受信", False)
        End If

        '出荷先用メンバーユーザー
        If SyukaSakiMember Then
            ' A SyukaSakiMember cannot change the user combo, which ClearControlsValue sets to the
            ' login user ID.
            Me.cmbLOGIN_USER_ID.Enabled = False
        Else
            Me.cmbLOGIN_USER_ID.Enabled = True
        End If


        '初期表示時に使用するテンプレートを設定
        service.SetDefTemplate()

        'タイマーの設定を行う
        Timer1.Enabled = False

        ' The monitoring timer is considered only when env_kbn is "0" and m_Kanshi is set.
        Dim settingTimer As Boolean = False
        If SystemContext.MemberDic.env_kbn.Equals("0") Then
            If m_Kanshi Then
                settingTimer = True
            End If
        End If

        'タイマーを設定する
        If settingTimer Then
            ' On the first run, while LoadTime still shows the default date, LoadTime is set to
            ' the current hour with minutes and seconds cut off, so 14:37:05 becomes 14:00:00.
            ' KanshiInterval is read from CONSTANT01 of setting row ("70", "0"), and a null value
            ' becomes 1.
            If SubKanshiMsgForm.LoadTime.ToString = "0001/01/01 0:00:00" Then
                Dim currentTime As Date = Now
                SubKanshiMsgForm.LoadTime = New Date(currentTime.Year, currentTime.Month, currentTime.Day, currentTime.Hour, 0, 0)
                Dim sigDr As DataRow

                sigDr = T070SigStgMst.FindByPrimaryKey("70", "0")
                SubKanshiMsgForm.KanshiInterval = ReplaceNullValueAsInteger(sigDr.Item("CONSTANT01"), 1)
            End If

            ' An interval of 0 leaves Timer1 disabled.
            If Not SubKanshiMsgForm.KanshiInterval.Equals(0) Then
                Timer1.Enabled = True
            End If
        End If

        'GUI表示速度改善 ADD START
        frgGrid.AllCheckBox = chkAll

        'GUI表示速度改善 ADD END

        ClearControlsValue()
        ' Controls are reset to their defaults before focus is set and before the initial
        ' Search(False), so the first search uses those defaults.
        Me.cmbPRINT_NO.SetFocus()

        Search(False)

        'アプリケーションメニューに、ユーザを監視しているグループと時刻を表示する
        SubKanshiMsgForm.RefreshForm()
    End Sub

    ''' <summary>
    '''  折り畳みグループボックスの折り畳み状態を起動画面から取得し、設定する
    ''' </summary>
    Public Overrides Sub SetToggleStatus()
        ' A stored True means expanded, and a stored False means collapsed.
        If T070WrkToggleState.GetToggleState(FormID, "grpDetail") = True Then
            grpDetail.Maxmize()
        Else
            grpDetail.Minimize()
        End If
    End Sub

    ''' <summary>
    '''  折り畳みグループボックスの折り畳み状態を取得し、起動画面に保存する
    ''' </summary>
    Public Overrides Sub SaveToggleStatus()
        ' IsPlus True means the box shows its plus sign and is collapsed. It is saved as False, so
        ' SetToggleStatus later restores it with Minimize.
        If grpDetail.collapseBox.IsPlus = True Then
            T070WrkToggleState.SaveToggleState(FormID, "grpDetail", False)
        Else
            T070WrkToggleState.SaveToggleState(FormID, "grpDetail", True)
        End If
    End Sub

    ''' <summary>
    ''' グループ単位のコントロールの値を初期化する
    ''' </summary>
    ''' <param name="argGroup">コントロールのグルーピングを行うキー</param>
    Protected Overrides Sub ClearControlsValue(ByVal argGroup As Controls.GroupKey)
        MyBase.ClearControlsValue(argGroup)

        '検索条件項目の初期化値を設定する
        If argGroup = 1 Then
            ' The base class clears the group first. Group 1 then gets the date kind 発送予定日, the
            ' current login user and an empty delivery-group name.
            Me.cmbHIDUKE_KBN.Text = "発送予定日"
            Me.cmbLOGIN_USER_ID.Value = SystemContext.LoginUserID.Trim()
            Me.lblTODOKE_GROUP_NM.Text = String.Empty
        End If

    End Sub

End Class
