' Sets up the user and group maintenance form and loads its lists from the data service. The
' constructor builds the designer controls and initializes SystemContext. Initialize creates the
' fnc and service helpers, registers the input controls in m_Controls and fills the header labels.
' InitializeForm then binds every combo box and grid through those helpers, so fnc and service
' must exist before it runs. InitializeForm also sets gInstallMode, which decides whether tabs are
' removed and whether the selection-change handlers are attached.
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Configuration

Partial Public Class UserGroupForm
    Inherits Z01I01V01.Forms.BaseSubForm

    ''' <summary>
    ''' インストールモード判定　0：導入時以外　1：導入時
    ''' </summary>
    Public gInstallMode As Integer = 0

    Public gLoginGroupId As String = String.Empty
    Private gInitFlg As Boolean = True
    Private _dicValues As New Dictionary(Of String, String)
    ''' <summary>
    ''' Keyed by login group id; InitializeForm adds the current login group with True using Add, so
    ''' a second InitializeForm on the same instance would throw on the duplicate key.
    ''' </summary>
    Private _dicPasswordSet As New Dictionary(Of String, Boolean)
    Private dicUserInfo As New Dictionary(Of String, FrmAddUser.USER_DATA)
    Private EventKilled As Boolean = False

    ''' <summary>
    ''' コンストラクタ
    ''' </summary>
    Public Sub New()
        '本処理の先頭に記載
        MyBase.New()

        'この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        ' When SystemContext.Initialize returns False the constructor only returns early; the form
        ' object still exists with its designer controls built.
        If SystemContext.Initialize() = False Then
            Exit Sub
        End If

    End Sub

#Region "初期化処理"

    ''' <summary>
    ''' 初期化の処理
    ''' </summary>
    Protected Overrides Sub Initialize()
        MyBase.Initialize()

        '処理機能クラスのインスタンスの生成
        fnc = New OfficeFunctions(Me)
        ' Every query in InitializeForm and the grid helpers goes through this service, scoped by
        ' SystemContext.ComMemberID and ComPcID.
        service = New UserDataService(Me)

        'コントロールの配列登録
        Me.m_Controls.Add(Me.cmbLoginUserNM)
        Me.m_Controls.Add(Me.txtLoginUserNM)

        Me.m_Controls.Add(Me.ForMotCodeCombo)
        Me.m_Controls.Add(Me.cmbSitenRenKahiKen)
        Me.m_Controls.Add(Me.cmbSynPrintKahiKen)
        Me.m_Controls.Add(Me.cmbLoginUserNM2)
        Me.m_Controls.Add(Me.txtWebUserId)
        Me.m_Controls.Add(Me.txtWebPassword)
        Me.m_Controls.Add(Me.txtKoKyakuData)
        Me.m_Controls.Add(Me.btnKoKyakuDataRef)
        Me.m_Controls.Add(Me.btnRyoKinSet)

        Me.m_Controls.Add(Me.rdoHassoKbn1)
        Me.m_Controls.Add(Me.rdoHassoKbn2)
        Me.m_Controls.Add(Me.chkAnotherShopKbn)
        Me.m_Controls.Add(Me.txtAnotherShopNm)

        Me.m_Controls.Add(Me.cmbTsuisekiNoTorikomi)


        Me.m_Controls.Add(Me.cmbGroupNM)
        Me.m_Controls.Add(Me.txtGroupNM)
        Me.m_Controls.Add(Me.cmbCustomer)
        Me.m_Controls.Add(Me.cmbGoods)
        Me.m_Controls.Add(Me.cmbRecord)
        Me.m_Controls.Add(Me.btnUserADD)
        Me.m_Controls.Add(Me.btnUserDelete)
        Me.m_Controls.Add(Me.PasswordStatusCombo)
        Me.m_Controls.Add(Me.txtPswBefore)
        Me.m_Controls.Add(Me.txtPswNew)
        Me.m_Controls.Add(Me.txtPswConfirm)

        Me.lblMemberID.Text = "会員ID ：" & SystemContext.ComMemberID

        ' With no login group the group label is hidden and the user label moves up 25 pixels into
        ' its place, e.g. Y=60 becomes Y=35.
        If SystemContext.LoginGroupID.Trim = String.Empty Then
            Me.lblGroup.Visible = False
            Me.lblUserNM.Location = New Point(Me.lblUserNM.Location.X, Me.lblUserNM.Location.Y - 25)
        Else
            Me.lblGroup.Text = "グループ：" & SystemContext.LoginGroupNM
        End If

        Me.lblUserNM.Text = "ユーザー：" & SystemContext.LoginUserNM

        Me.Text = FORM_NM

        btnRecover.Enabled = True
        btnDelete.Enabled = True

        ' OwnerDrawFixed gives every tab the same 120x30 header size, and the control no longer
        ' paints header text itself.
        Me.tabMain.ItemSize = New Size(120, 30)
        Me.tabMain.DrawMode = TabDrawMode.OwnerDrawFixed
    End Sub

    ''' <summary>
    ''' 画面項目を初期化します.
    ''' </summary>
    Protected Overrides Sub InitializeForm()
        MyBase.InitializeForm()

        ' Initialize enabled btnRecover and btnDelete; InitializeForm disables them again here and
        ' at btnDelete below.
        btnRecover.Enabled = False
        '**************************************************************
        '2013/01/01 追加
        '**************************************************************

        Me.cmbLoginUserNM.ValueMember = "login_user_id"
        Me.cmbLoginUserNM.DisplayMember = "login_user_name"

        '条件１についての処理
        '全てのユーザー情報を検索する
        Dim dt_UserGrid_1 As DataTable
        ' Empty group and user arguments with "User" fetch all login users for this member and PC.
        dt_UserGrid_1 = service.GetUsrLinMst(SystemContext.ComMemberID, SystemContext.ComPcID, "", "", "User")

        '導入時
        If SystemContext.LoginUserID = String.Empty And dt_UserGrid_1.Rows.Count = 0 Then
            gInstallMode = 1
            Me.CheckBoxEx1.Visible = True
        End If

        Dim dr As DataRow
        ' Blank first row gives the combo an empty "no selection" entry.
        dr = dt_UserGrid_1.NewRow()
        dr("login_user_id") = String.Empty
        dr("login_user_name") = String.Empty
        dt_UserGrid_1.Rows.InsertAt(dr, 0)
        Me.cmbLoginUserNM.DataSource = dt_UserGrid_1

        Me.cmbLoginUserNM2.ValueMember = "login_user_id"
        Me.cmbLoginUserNM2.DisplayMember = "login_user_name"
        ' Both user combos bind the same DataTable instance, so they share its blank row and,
        ' under the form's BindingContext, their current position.
        Me.cmbLoginUserNM2.DataSource = dt_UserGrid_1

        Me.ForMotCodeCombo.ValueMember = "far_mot_cd"
        Me.ForMotCodeCombo.DisplayMember = "far_nm"
        Dim dt_txt_1 As DataTable = service.GetMemberFarDicData _
            (SystemContext.ComMemberID, SystemContext.ComPcID)

        Dim dr1 As DataRow
        dr1 = dt_txt_1.NewRow()
        dr1("far_mot_cd") = String.Empty
        dr1("far_nm") = String.Empty
        ' Same blank first row for the combo, with empty code and empty name.
        dt_txt_1.Rows.InsertAt(dr1, 0)
        Me.ForMotCodeCombo.DataSource = dt_txt_1

        Dim dt_ShiteiWaku As DataTable
        dt_ShiteiWaku = service.GetShiteiWaku()

        ' Any row from GetShiteiWaku sets ShiteiWaku_Flg and disables GroupBox14; an empty result
        ' enables it.
        If dt_ShiteiWaku.Rows.Count > 0 Then
            ShiteiWaku_Flg = True
            GroupBox14.Enabled = False
        Else
            ShiteiWaku_Flg = False
            GroupBox14.Enabled = True
        End If

        '**************************************************************

        'データ抽出及び設定
        Me.InitializeMemberLinDic("")       '法人受取人情報
        ' An empty login user id is passed for the first load; the Boolean results of these
        ' helpers are not used here.
        Me.InitializeMBLSDGrid("")            '営業所関連情報
        Me.InitializeMHPLDGrid("")            '取扱店関連情報
        PanalMain.Enabled = True
        Me.txtLoginUserNM.Value = ""
        btnDelete.Enabled = False
        btnLogin.Enabled = False
        PanelShow.Enabled = False

        txtWebUserId.Text = ""
        txtWebPassword.Text = ""
        txtKoKyakuData.Text = ""
        lblKoKyakuData1.Text = ""
        lblKoKyakuData2.Text = ""
        PanalMain2.Enabled = True
        PanelShow2.Enabled = False

        cmbSitenRenKahiKen.SetItems()
        cmbSynPrintKahiKen.SetItems()
        rdoHassoKbn1.Checked = True

        '発送人情報関連の初期化
        lblCustomerName.Text = String.Empty
        lblCustomerAddr.Text = String.Empty
        lblCustomerNo.Text = String.Empty
        lblAcceptNo.Text = String.Empty
        lblAcceptName.Text = String.Empty
        chkAnotherShopKbn.Checked = False
        txtAnotherShopNm.Text = String.Empty

        cmbTsuisekiNoTorikomi.ValueMember = "CODE"
        cmbTsuisekiNoTorikomi.DisplayMember = "NAME"
        cmbTsuisekiNoTorikomi.DataSource = fnc.GetTsuisekiNoTorikomiFlg()

        'デフォルトの値を設定する
        If SystemContext.MemberDic.NumWthYuhMalUtlPbyFlg.Equals("1") Then
            ' Either value of NumWthYuhMalUtlPbyFlg leaves code "0" selected.
            cmbTsuisekiNoTorikomi.SelectedValue = "0"
        Else
            cmbTsuisekiNoTorikomi.SelectedValue = "0"
        End If

        ' The group combo must be bound before its SelectedValue is set; an empty LoginGroupID
        ' then matches the blank row.
        Me.InitializeGrpLinMst()

        cmbGroupNM.SelectedValue = SystemContext.LoginGroupID
        Me._dicPasswordSet.Add(SystemContext.LoginGroupID, True)

        Me.InitializeUserGrid()
        panelGroupBottom.Enabled = False

        Me.InitializeTabPassword()

        lblSitenRenKahiKenValue.Visible = False
        lblSynPrintKahiKenValue.Visible = False
        ' The labels copy the combo text after SetItems has filled the combos, then stand in for
        ' the hidden combos.
        lblSitenRenKahiKenValue.Text = cmbSitenRenKahiKen.Text
        lblSynPrintKahiKenValue.Text = cmbSynPrintKahiKen.Text
        cmbSitenRenKahiKen.Visible = False
        cmbSynPrintKahiKen.Visible = False
        lblSitenRenKahiKenValue.Visible = True
        lblSynPrintKahiKenValue.Visible = True

        '導入時の処理
        If gInstallMode = 1 Then
            ' First setup removes the group and password tabs. It clears both user combos and
            ' swaps which panels are enabled, so a first user can be entered directly.
            Me.tabMain.TabPages.Remove(TabGroup)
            Me.tabMain.TabPages.Remove(TabPassword)

            Me.cmbLoginUserNM.Text = ""
            PanalMain.Enabled = False
            PanelShow.Enabled = True

            Me.cmbLoginUserNM2.Text = ""
            PanalMain2.Enabled = False
            PanelShow2.Enabled = True

            '2013/03/13 追加　開始
            btnLogin.Enabled = True
            txtLoginUserNM.Enabled = True

            lblSitenRenKahiKenValue.Text = cmbSitenRenKahiKen.Text
            lblSynPrintKahiKenValue.Text = cmbSynPrintKahiKen.Text
            cmbSitenRenKahiKen.Visible = False
            cmbSynPrintKahiKen.Visible = False
            lblSitenRenKahiKenValue.Visible = True
            lblSynPrintKahiKenValue.Visible = True
            '2013/03/13 追加　終了
        End If

        '通常時の処理
        If gInstallMode = 0 Then
            '初期表示済みイベント追加
            AddHandler Me.cmbLoginUserNM.SelectedIndexChanged, AddressOf UserChanged1
            ' Handlers are attached only after all DataSource and SelectedValue assignments above,
            ' so those assignments do not fire UserChanged1, UserChanged2 or GroupChanged. In
            ' install mode they are never attached.
            AddHandler Me.cmbLoginUserNM2.SelectedIndexChanged, AddressOf UserChanged2
            AddHandler Me.cmbGroupNM.SelectedIndexChanged, AddressOf GroupChanged
            '2013/07/02 テンプレート対応 追加開始
            AddHandler Me.cmbTsuisekiNoTorikomi.SelectedValueChanged, AddressOf TsuisekiNoTorikomiChanged
            '2013/07/02 テンプレート対応 追加終了
        End If

    End Sub

#End Region

    Private Sub InitializeTabPassword()
        Me.PasswordStatusCombo.ValueMember = "CODE"
        Me.PasswordStatusCombo.DisplayMember = "NAME"
        Me.PasswordStatusCombo.DataSource = fnc.GetPasswordComboData()
    End Sub

    ''' <summary>
    ''' Fills the group combo from GetGrpData with empty filter arguments, plus a blank first row
    ''' for "no group".
    ''' </summary>
    Private Sub InitializeGrpLinMst()

        Me.cmbGroupNM.ValueMember = "login_group_id"
        Me.cmbGroupNM.DisplayMember = "login_group_nm"

        Dim dt As DataTable = service.GetGrpData _
            (SystemContext.ComMemberID, SystemContext.ComPcID, "", "")

        Dim dr As DataRow
        dr = dt.NewRow()
        dr("login_group_id") = String.Empty
        dr("login_group_nm") = String.Empty
        dt.Rows.InsertAt(dr, 0)
        Me.cmbGroupNM.DataSource = dt

    End Sub

    Private Sub SetUserGrid(ByVal strGroupID As String, ByVal TabSort As String)
        ' Rebinds the user grid to the users of one group, passing TabSort as the last argument to
        ' GetUsrLinMst, in the position where InitializeForm passes "User".
        flexUser.DataSource = service.GetUsrLinMst _
            (SystemContext.ComMemberID, SystemContext.ComPcID, strGroupID, "", TabSort)
    End Sub

    Private Sub InitializeUserGrid()
        ' Binds the grid to the table built by fnc.InitUserDataTable rather than to service data.
        flexUser.DataSource = fnc.InitUserDataTable()
    End Sub

    ''' <summary>
    ''' 営業所選択情報リストの設定を行う.
    ''' </summary>
    ''' <returns>True:単独処理 False:論理会員処理</returns>
    Private Function InitializeMBLSDGrid(ByVal strLoginUserID As String) As Boolean
        Me.lblMBLSDTitle.Visible = True
        Me.frgMBLSD.Visible = True
        InitializeMBLSDGrid = False

        ' The grid is bound to one query result. The emptiness check below runs the same query a
        ' second time just to count rows.
        Me.frgMBLSD.DataSource = service.GetMemberBchShpLnkageData _
                    (SystemContext.ComMemberID, SystemContext.ComPcID, strLoginUserID)

        '取扱処理明細レイアウト情報が無ければフラグを書き換えます.
        If (service.GetMemberBchShpLnkageData(SystemContext.ComMemberID, SystemContext.ComPcID, strLoginUserID).Rows.Count = 0) Then
            ' Returns True when that second query yields no rows, e.g. 0 rows gives True and 3
            ' rows gives False.
            InitializeMBLSDGrid = True
        End If

    End Function

    ''' <summary>
    ''' 取扱処理レイアウト選択情報リストの設定を行う.
    ''' </summary>
    ''' <returns>True:単独処理 False:論理会員処理</returns>
    Private Function InitializeMHPLDGrid(ByVal strLoginUserID As String) As Boolean
        grpHead.Visible = True
        Me.lblMHPLDTitle.Visible = True
        Me.frgMHPLD.Visible = True
        InitializeMHPLDGrid = False

        ' Same pattern as InitializeMBLSDGrid: bind the grid, then re-query only to test for an
        ' empty result.
        Me.frgMHPLD.DataSource = service.GetMemberHndlngPlcLnkageData _
            (SystemContext.ComMemberID, SystemContext.ComPcID, strLoginUserID)

        '取扱処理明細レイアウト情報が無ければフラグを書き換えます.
        If (service.GetMemberHndlngPlcLnkageData(SystemContext.ComMemberID, SystemContext.ComPcID, strLoginUserID).Rows.Count = 0) Then
            ' True only when the handling place query returns no rows; otherwise it stays at the
            ' False set above.
            InitializeMHPLDGrid = True
        End If

    End Function

End Class
