Imports jp.pelrora.LabelPrintClient.GroupMasterStaging
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Configuration
Imports Xunit

''' <summary>Part 003: user and group management (UserGroupForm, jobs G1-G16).</summary>
<Collection("db")>
Public Class UserGroupTests

    ''' <summary>
    ''' Raises a form's event handler by name, passing the form itself as sender and empty event
    ''' args, for handlers that no button on the screen exposes.
    ''' </summary>
    Private Shared Sub Click(ByVal form As Form, ByVal handler As String)
        FormDriver.Invoke(form, handler, form, EventArgs.Empty)
    End Sub

    ''' <summary>
    ''' Selecting the tab is not enough on its own; DoEvents lets the handlers bound to the tab
    ''' change run before the test goes on. Tests that work on the group or password tab call this
    ''' before touching those controls.
    ''' </summary>
    Private Shared Sub ShowTab(ByVal form As UserGroupForm, ByVal page As TabPage)
        form.tabMain.SelectedTab = page
        Application.DoEvents()
    End Sub

    ''' <summary>Adds a user of group 1 on PC 01 the way the screen stores one (user list and user dictionary).</summary>
    Private Shared Sub AddUser(ByVal id As String, ByVal name As String, Optional ByVal group As String = "1")
        ' Both rows use member '0000000001' and PC '01', the same keys the seeded user '1' is read
        ' under, so the form lists the new user beside it. The four flag columns are all set to
        ' '0'.
        Context.Sql("insert into T070UsrLinMst (com_member_id, com_pc_id, login_user_id, login_user_name, login_group_id, del_kbn, goirai_same_flg, branchshop_kbn, shiharai_kigen_flg) " &
                    "values ('0000000001', '01', :id, :nm, :grp, '0', '0', '0', '0')", "id", id, "nm", name, "grp", group)
        ' The dictionary row runs from 20000101 to 99991231, so it is valid on any test date, and
        ' points at sender code '000001'. Its end date is what DeletingAUserMarksItDeleted later
        ' expects to be pulled back.
        Context.Sql("insert into T070MemberLinDic (com_member_id, com_pc_id, login_user_id, apl_stt_ymd, apl_tmt_ymd, login_user_nm, far_mot_cd, siten_ren_kahi_kbn, syu_print_kahi_kbn) " &
                    "values ('0000000001', '01', :id, 20000101, 99991231, :nm, '000001', '0', '0')", "id", id, "nm", name)
    End Sub

    ''' <summary>Adds a group (with its master settings) and, when given, a password.</summary>
    Private Shared Sub AddGroup(ByVal id As String, ByVal name As String, Optional ByVal password As String = Nothing)
        ' password_xst is '1' only when a password is passed. The password column gets psmd5 of
        ' the given text, or of an empty string when none is passed, so the flag alone tells the
        ' two cases apart.
        Context.Sql("insert into T070GrpLinMst (com_member_id, com_pc_id, login_group_id, login_group_nm, password_xst, password, del_kbn) " &
                    "values ('0000000001', '01', :id, :nm, :xst, :pw, '0')", "id", id, "nm", name, "xst", If(password Is Nothing, "0", "1"),
                    "pw", jp.pelrora.LabelPrintClient.Z01I01V01.Utility.Core.psmd5(If(password, "")))
        ' One insert-select over an inline VALUES list makes three staging rows, master types '1',
        ' '2' and '3'. All three get use_kbn '1' and del_kbn '0'.
        Context.Sql("insert into T070GrpMstStg (com_member_id, com_pc_id, login_group_id, master_type, use_kbn, del_kbn) " &
                    "select '0000000001', '01', :id, t, '1', '0' from (values ('1'), ('2'), ('3')) v(t)", "id", id)
    End Sub

    ''' <summary>
    ''' Returns the user's group id as text. The tests read a single space as "no group", as in the
    ''' new-user, remove-member and delete-group cases. The user row is expected to exist.
    ''' </summary>
    Private Shared Function GroupOf(ByVal user As String) As String
        Return Context.Sql("select login_group_id from T070UsrLinMst where login_user_id = :id", "id", user).ToString()
    End Function

    <Fact>
    Public Sub OpenInNormalModeLoadsUsersAndGroups()
        ' Opened without any special login, the form runs in normal mode (gInstallMode 0). Its
        ' user and group combos must already hold the seeded user '1' and group '1', and opening
        ' must raise no message.
        Using driver As New FormDriver, form = FormDriver.Open(New UserGroupForm())
            Assert.Equal(0, form.gInstallMode)
            Assert.Contains(CType(form.cmbLoginUserNM.DataSource, DataTable).Rows.Cast(Of DataRow)(), Function(r) r("login_user_id").ToString() = "1")
            Assert.Contains(CType(form.cmbGroupNM.DataSource, DataTable).Rows.Cast(Of DataRow)(), Function(r) r("login_group_id").ToString() = "1")
            Assert.Empty(driver.Messages)
        End Using
    End Sub

    <Fact>
    Public Sub SelectingAUserShowsTheirSettings()
        Using driver As New FormDriver, form = FormDriver.Open(New UserGroupForm())
            ' Setting SelectedValue runs the combo's selection handling, which fills the user tab
            ' from user 1's rows. The sender label is shown for code '000001'.
            form.cmbLoginUserNM.SelectedValue = "1"
            Assert.Equal("ユーザー1", form.txtLoginUserNM.Text)
            Assert.Equal("000001", form.ForMotCodeCombo.SelectedValue)
            Assert.Equal("銀座郵便局", form.lblSashidashiten.Text)
        End Using
    End Sub

    <Fact>
    Public Sub FarCodeDetailsShowTheIssuerAndApproval()
        Using driver As New FormDriver, form = FormDriver.Open(New UserGroupForm())
            ' The same selection also fills the detail labels for the user's sender code: customer
            ' number, acceptance number and issuing office name.
            form.cmbLoginUserNM.SelectedValue = "1"
            Assert.Equal("12345678-00000001-00000000-00000000", form.lblCustomerNo.Text)
            Assert.Equal("第123号", form.lblAcceptNo.Text)
            Assert.Equal("東京中央郵便局", form.lblAcceptName.Text)
        End Using
    End Sub

    <Fact>
    Public Sub NewUserIsSavedWithItsDictionariesAndTemplates()
        Using driver As New FormDriver, form = FormDriver.Open(New UserGroupForm())
            ' Predicts the id the save will take: the PC's numbering row '004' plus one. If
            ' numbering_no is 41, the new user must be saved as "42".
            Dim nextId = (CLng(Context.Sql("select numbering_no from T070Numbering where com_pc_id = '01' and numbering_kbn = '004'")) + 1).ToString()
            ' env_kbn is switched to "0" only for the clicks. The Finally puts back "1" even if a
            ' click throws, so later tests in the shared "db" collection see the usual value.
            SystemContext.MemberDic.env_kbn = "0"
            Try
                form.btnInsert.PerformClick()
                form.ForMotCodeCombo.SelectedValue = "000001"
                ' The first save is attempted with an empty name and must raise the name-required
                ' message, which is why Messages(0) is checked. The second save, with a name, must
                ' succeed.
                form.btnLogin.PerformClick()
                ' The apostrophe checks that the name reaches the table unchanged. The lookup
                ' below doubles it ('O''新規') to match it in SQL.
                form.txtLoginUserNM.Text = "O'新規"
                form.btnLogin.PerformClick()
            Finally
                SystemContext.MemberDic.env_kbn = "1"
            End Try
            Assert.Equal("ログインユーザー名を入力してください。", driver.Messages(0))
            Assert.Equal(nextId, Context.Sql("select login_user_id from T070UsrLinMst where login_user_name = 'O''新規' and del_kbn = '0'"))
            ' A user created from the user tab belongs to no group, stored as a single space.
            Assert.Equal(" ", Context.Sql("select login_group_id from T070UsrLinMst where login_user_id = :id", "id", nextId))
            ' A successful save must also write one dictionary row tied to code '000001', one
            ' T070PodStg row and at least one label configuration row.
            Assert.Equal(1L, CLng(Context.Sql("select count(*) from T070MemberLinDic where login_user_id = :id and far_mot_cd = '000001'", "id", nextId)))
            Assert.Equal(1L, CLng(Context.Sql("select count(*) from T070PodStg where login_user_id = :id", "id", nextId)))
            Assert.True(CLng(Context.Sql("select count(*) from T070PrtLblCnfMst where login_user_id = :id", "id", nextId)) > 0)
            ' With env_kbn "0" during the save, the new dictionary row is expected to carry
            ' center_send_flg "1".
            Assert.Equal("1", Context.Sql("select center_send_flg from T070MemberLinDic where login_user_id = :id", "id", nextId))
        End Using
    End Sub

    <Fact>
    Public Sub InstallModeRegistersTheFirstUserAndHandsItBack()
        Using driver As New FormDriver
            ' Logs in on PC '02' with an empty user, the case in which the form is expected to
            ' open in install mode (gInstallMode 1).
            Context.Login(pc:="02", user:="")
            Using form As New UserGroupForm()
                ' OnDialog registers the steps to run once the modal form is showing, because
                ' ShowDialog blocks the test until the form closes.
                driver.OnDialog(Of UserGroupForm)(Sub(f)
                                                      f.txtLoginUserNM.Text = "最初のユーザー"
                                                      f.ForMotCodeCombo.SelectedValue = "000001"
                                                      f.btnLogin.PerformClick()
                                                  End Sub)
                Assert.Equal(DialogResult.OK, form.ShowDialog())
                Assert.Equal(1, form.gInstallMode)
                Dim id = Context.Sql("select login_user_id from T070UsrLinMst where com_pc_id = '02' and login_user_name = '最初のユーザー'")
                ' In install mode the form hands back "id,name". If the saved id is 7, retResult
                ' must be "7,最初のユーザー".
                Assert.Equal(id.ToString() & ",最初のユーザー", form.retResult)
            End Using
        End Using
    End Sub

    <Fact>
    Public Sub AUserSaveThatFailsPartWayLeavesNoRows()
        Using driver As New FormDriver, form = FormDriver.Open(New UserGroupForm())
            ' Uses the same next-id prediction as the new-user test. The id is a number read from
            ' the counter, so it is concatenated straight into the constraint text.
            Dim nextId = (CLng(Context.Sql("select numbering_no from T070Numbering where com_pc_id = '01' and numbering_kbn = '004'")) + 1).ToString()
            ' The check constraint makes only the T070PodStg insert for the predicted id fail. Any
            ' rows written for that user before the failing insert must then be rolled back.
            Context.Sql("alter table T070PodStg add constraint refuse_next check (login_user_id <> '" & nextId & "')")
            Try
                form.btnInsert.PerformClick()
                form.txtLoginUserNM.Text = "途中で失敗"
                form.ForMotCodeCombo.SelectedValue = "000001"
                form.btnLogin.PerformClick()
            Finally
                ' Dropping the constraint in Finally keeps it from breaking later tests that share
                ' the database.
                Context.Sql("alter table T070PodStg drop constraint refuse_next")
            End Try
            ' Exactly one message, the generic processing-error one, and no completion message
            ' after it.
            Assert.Equal({"処理中にエラーが発生しました。"}, driver.Messages)
            ' Neither the user-list row nor the dictionary row may survive the failed save.
            Assert.Equal(0L, CLng(Context.Sql("select count(*) from T070UsrLinMst where login_user_id = :id", "id", nextId)))
            Assert.Equal(0L, CLng(Context.Sql("select count(*) from T070MemberLinDic where login_user_id = :id", "id", nextId)))
        End Using
    End Sub

    <Fact>
    Public Sub DeletingAUserMarksItDeleted()
        Using driver As New FormDriver
            AddUser("81", "削除するユーザー")
            Using form = FormDriver.Open(New UserGroupForm())
                form.cmbLoginUserNM.SelectedValue = "81"
                ' Deleting is a soft delete: the row stays, with del_kbn '1'.
                form.btnDelete.PerformClick()
            End Using
            Assert.Equal("1", Context.Sql("select del_kbn from T070UsrLinMst where login_user_id = '81'"))
            ' Both dates are compared as yyyyMMdd numbers. The dictionary end date must end up
            ' strictly below today's, so the user no longer counts as valid.
            Assert.True(CDec(Context.Sql("select apl_tmt_ymd from T070MemberLinDic where login_user_id = '81'")) < CDec(Date.Today.ToString("yyyyMMdd")))
        End Using
    End Sub

    <Fact>
    Public Sub DeletingAUserIsRefusedWhileShipmentsExistOrForTheLastUser()
        Using driver As New FormDriver
            AddUser("82", "発送予定のあるユーザー")
            ' A live shipment-plan row naming user '82' is what blocks this first deletion.
            Context.Sql("insert into T070DpcPlnTrxHer_3 (com_member_id, com_pc_id, login_group_id, login_user_id, kanri_no, del_kbn) values ('0000000001', '01', '1', '82', 'K82', '0')")
            Using form = FormDriver.Open(New UserGroupForm())
                form.cmbLoginUserNM.SelectedValue = "82"
                form.btnDelete.PerformClick()
                Assert.Equal("0", Context.Sql("select del_kbn from T070UsrLinMst where login_user_id = '82'"))
                ' The refusal leaves del_kbn at '0' and raises the in-use message.
                Assert.Contains("ログインユーザーは発送予定データで使用中のため、削除できません。", driver.Messages)
            End Using
            ' Switches to PC '04', where the only user inserted is '83', for the last-user case.
            Context.Login(pc:="04", user:="")
            Context.Sql("insert into T070UsrLinMst (com_member_id, com_pc_id, login_user_id, login_user_name, login_group_id, del_kbn) values ('0000000001', '04', '83', '唯一のユーザー', ' ', '0')")
            Using form = FormDriver.Open(New UserGroupForm())
                form.cmbLoginUserNM.SelectedValue = "83"
                form.btnDelete.PerformClick()
            End Using
            ' Deleting the only user on the PC must leave it undeleted. Only the row is checked
            ' here, not the message.
            Assert.Equal("0", Context.Sql("select del_kbn from T070UsrLinMst where login_user_id = '83'"))
        End Using
    End Sub

    <Fact>
    Public Sub WebPickupCustomerIsLookedUpByCodeAndPicked()
        Using driver As New FormDriver
            ' Seeds customer 'C001' for user 1 with pickup type '1', so the lookup and the pick
            ' below have a row to find.
            Context.Sql("insert into T070CliMst (com_member_id, com_pc_id, login_group_id, login_user_id, kokyaku_key_cd, kokyaku_syuka_sbt, kokyaku1_nm, kokyaku2_nm, del_kbn) " &
                        "values ('0000000001', '01', ' ', '1', 'C001', '1', '集荷顧客', '本店', '0')")
            Using form = FormDriver.Open(New UserGroupForm())
                form.cmbLoginUserNM.SelectedValue = "1"
                form.txtKoKyakuData.Text = "NONE"
                ' CheckItem is called by name on the customer code box. An unknown code such as
                ' "NONE" must make it return False.
                Assert.False(CBool(FormDriver.Invoke(form, "CheckItem", form.txtKoKyakuData)))
                ' The reference button opens the customer list as a dialog. Accepting it must copy
                ' the seeded code into the text box and its first name into the label.
                driver.OnDialog(Of jp.pelrora.LabelPrintClient.Z01I01V01.SubCliMstForm)(Sub(f) f.AcceptButton.PerformClick())
                form.btnKoKyakuDataRef.PerformClick()
                Assert.Equal("C001", form.txtKoKyakuData.Text)
                Assert.Equal("集荷顧客", form.lblKoKyakuData1.Text)
            End Using
        End Using
    End Sub

    <Fact>
    Public Sub SenderSettingsAreSavedFullWidthOnly()
        Using driver As New FormDriver, form = FormDriver.Open(New UserGroupForm())
            form.cmbLoginUserNM.SelectedValue = "1"
            ' Within one dialog run, the first OK with half-width "ABC" must be refused with a
            ' message mentioning full-width. The second OK, with full-width text, saves.
            driver.OnDialog(Of FrmConvenience)(Sub(f)
                                                  f.chkGoiraidoituKbn.Checked = False
                                                  f.txtHassomotoJoho1.Text = "ABC"
                                                  f.btnConvOk.PerformClick()
                                                  f.txtHassomotoJoho1.Text = "発送元"
                                                  f.btnConvOk.PerformClick()
                                              End Sub)
            form.btnConvenience.PerformClick()
            Assert.Contains(driver.Messages, Function(m) m.Contains("全角"))
            ' Only the full-width value reaches hassomoto1. The unticked box is saved as
            ' goirai_same_flg '0'.
            Assert.Equal("発送元", Context.Sql("select hassomoto1 from T070UsrLinMst where login_user_id = '1'"))
            Assert.Equal("0", Context.Sql("select goirai_same_flg from T070UsrLinMst where login_user_id = '1'"))
        End Using
    End Sub

    <Fact>
    Public Sub SellerCustomerIsPickedFromTheSelectedUsersCustomers()
        Using driver As New FormDriver
            AddUser("87", "出店者")
            ' Gives each of users '1' and '87' a customer of its own, coded "S1" and "S87".
            For Each user In {"1", "87"}
                Context.Sql("insert into T070CliMst (com_member_id, com_pc_id, login_group_id, login_user_id, kokyaku_key_cd, kokyaku_goirai_sbt, kokyaku1_nm, del_kbn) " &
                            "values ('0000000001', '01', ' ', :usr, :cd, '1', '店', '0')", "usr", user, "cd", "S" & user)
            Next
            Using form = FormDriver.Open(New UserGroupForm())
                form.cmbLoginUserNM.SelectedValue = "87"
                ' The customer list is registered first because it opens from inside the
                ' convenience dialog, through btnGoirai_kokyaku. Both handlers must be in place
                ' before the outer click.
                driver.OnDialog(Of jp.pelrora.LabelPrintClient.Z01I01V01.SubCliMstForm)(Sub(f) f.AcceptButton.PerformClick())
                driver.OnDialog(Of FrmConvenience)(Sub(f)
                                                      f.chkGoiraidoituKbn.Checked = True
                                                      f.chkBranchShopKbn.Checked = True
                                                      f.btnGoirai_kokyaku.PerformClick()
                                                      f.btnConvOk.PerformClick()
                                                      ' The dialog is closed explicitly after OK so that
                                                      ' the outer click returns.
                                                      f.Close()
                                                  End Sub)
                form.btnConvenience.PerformClick()
            End Using
            ' With user '87' selected, the pick must give "S87" and not "S1", so the list must be
            ' limited to the selected user's customers.
            Assert.Equal("S87", Context.Sql("select branch_kokyaku_key_cd from T070UsrLinMst where login_user_id = '87'"))
        End Using
    End Sub

    <Fact>
    Public Sub GoodsDataTaxSettingsAreSaved()
        Using driver As New FormDriver, form = FormDriver.Open(New UserGroupForm())
            form.cmbLoginUserNM.SelectedValue = "1"
            driver.OnDialog(Of FrmIttaigata)(Sub(f)
                                                ' The second tax-calculation option is expected to
                                                ' be saved as seikyu_tax_calc_kbn "2", next to the
                                                ' display-company name.
                                                f.rdoTAX_CALC_KBN_2.Checked = True
                                                f.txthyojisya_nm.Text = "表示社"
                                                f.btnSubmit.PerformClick()
                                            End Sub)
            form.btnIttaigata.PerformClick()
            Assert.Equal("2", Context.Sql("select seikyu_tax_calc_kbn from T070UsrLinMst where login_user_id = '1'"))
            ' After this save the test also expects seikyu_tax_kbn to be "1".
            Assert.Equal("1", Context.Sql("select seikyu_tax_kbn from T070UsrLinMst where login_user_id = '1'"))
            Assert.Equal("表示社", Context.Sql("select hyojisya_nm from T070UsrLinMst where login_user_id = '1'"))
        End Using
    End Sub

    <Fact>
    Public Sub HandOffButtonsOpenTheSettingsScreensOnTheUser()
        Using driver As New FormDriver, form = FormDriver.Open(New UserGroupForm())
            form.cmbLoginUserNM.SelectedValue = "1"
            Dim shown As New List(Of String)
            ' Each hand-off screen is checked through its Records table. The first row must carry
            ' the selected user's id, and the handler closes the screen so that the click returns.
            driver.OnDialog(Of jp.pelrora.LabelPrintClient.S07P01V01.Frm420107S07P01V01)(Sub(f)
                                                                                    shown.Add(f.Records.Rows(0)("login_user_id").ToString())
                                                                                    f.Close()
                                                                                End Sub)
            form.btnTodokesakiMukouMailSet.PerformClick()
            ' Each handler is registered just before its own button is clicked.
            driver.OnDialog(Of jp.pelrora.LabelPrintClient.M25P01V01.Frm420107M25P01V01)(Sub(f)
                                                                                    shown.Add(f.Records.Rows(0)("login_user_id").ToString())
                                                                                    f.Close()
                                                                                End Sub)
            form.btnDaihikikanrenSet.PerformClick()
            ' Both screens must have opened on user '1', in click order.
            Assert.Equal({"1", "1"}, shown)
        End Using
    End Sub

    <Fact>
    Public Sub SelectingAGroupAsksItsPassword()
        Using driver As New FormDriver
            AddGroup("21", "鍵付きグループ", "secret")
            Using form = FormDriver.Open(New UserGroupForm())
                ' The group combo is only used from the group tab, so the tab is shown first.
                ShowTab(form, form.TabGroup)
                ' One dialog run tries the wrong password and then the right one. The wrong try
                ' must produce exactly one message, and the right one lets the group load.
                driver.OnDialog(Of FrmPassword)(Sub(f)
                                                   f.txtPassword.Text = "wrong"
                                                   f.AcceptButton.PerformClick()
                                                   f.txtPassword.Text = "secret"
                                                   f.AcceptButton.PerformClick()
                                               End Sub)
                ' Choosing a group with password_xst '1' is what brings up the password dialog.
                form.cmbGroupNM.SelectedValue = "21"
                Assert.Equal({"パスワードが正しくありません。"}, driver.Messages)
                Assert.Equal("鍵付きグループ", form.txtGroupNM.Text)
                ' After the right password, the group's name and id fill the group tab.
                Assert.Equal("21", form.lblGrpId.Text)
            End Using
        End Using
    End Sub

    <Fact>
    Public Sub NewGroupIsSavedWithTheMemberItWasGiven()
        Using driver As New FormDriver
            ' User '84' is created with no group (a space), so the add-user list can offer it.
            AddUser("84", "移るユーザー", " ")
            Using form = FormDriver.Open(New UserGroupForm())
                ShowTab(form, form.TabGroup)
                ' btnInsertGroup starts a new group. The combos then give the group's master usage
                ' settings.
                form.btnInsertGroup.PerformClick()
                form.txtGroupNM.Text = "新グループ"
                form.cmbCustomer.SelectedValue = "1"
                form.cmbGoods.SelectedValue = "0"
                form.cmbRecord.SelectedValue = "1"
                driver.OnDialog(Of FrmAddUser)(Sub(f)
                                                   ' Scans the add-user grid from row 1 and skips row
                                                   ' 0, then selects the row whose login_user_id is
                                                   ' "84" before confirming.
                                                   f.flexUser.Row = Enumerable.Range(1, f.flexUser.Rows.Count - 1).First(Function(r) f.flexUser(r, "login_user_id").ToString() = "84")
                                                   f.btnAddUserOK.PerformClick()
                                               End Sub)
                form.btnUserADD.PerformClick()
                ' One save must write the group and move the added user into it.
                form.btnLogin.PerformClick()
            End Using
            Dim id = Context.Sql("select login_group_id from T070GrpLinMst where login_group_nm = '新グループ' and del_kbn = '0'")
            Assert.NotNull(id)
            Assert.Equal(id, GroupOf("84"))
            ' The new group must have a staging row for master type '1' with use_kbn "1".
            Assert.Equal("1", Context.Sql("select use_kbn from T070GrpMstStg where login_group_id = :id and master_type = '1'", "id", id))
            ' No password was set, so password_xst must be "0".
            Assert.Equal("0", Context.Sql("select password_xst from T070GrpLinMst where login_group_id = :id", "id", id))
        End Using
    End Sub

    <Fact>
    Public Sub SavingAGroupRenamesItAndMovesARemovedMemberOut()
        Using driver As New FormDriver
            AddGroup("25", "編集するグループ")
            AddUser("86", "外すユーザー", "25")
            Using form = FormDriver.Open(New UserGroupForm())
                ShowTab(form, form.TabGroup)
                form.cmbGroupNM.SelectedValue = "25"
                form.txtGroupNM.Text = "編集したグループ"
                ' Finds user '86' in the member grid from row 1 and ticks its 削除 column.
                ' btnUserDelete then takes ticked members off the list before the save.
                Dim row = Enumerable.Range(1, form.flexUser.Rows.Count - 1).First(Function(r) form.flexUser(r, "login_user_id").ToString() = "86")
                form.flexUser(row, "削除") = True
                form.btnUserDelete.PerformClick()
                form.btnLogin.PerformClick()
            End Using
            Assert.Equal("編集したグループ", Context.Sql("select login_group_nm from T070GrpLinMst where login_group_id = '25'"))
            ' Saving renames the group, and a member taken off the list goes back to no group (a
            ' space).
            Assert.Equal(" ", GroupOf("86"))
        End Using
    End Sub

    <Fact>
    Public Sub DeletingAGroupFreesItsUsers()
        Using driver As New FormDriver
            AddGroup("23", "消すグループ")
            AddUser("85", "所属ユーザー", "23")
            Using form = FormDriver.Open(New UserGroupForm())
                ShowTab(form, form.TabGroup)
                form.cmbGroupNM.SelectedValue = "23"
                ' btnDelete on the group tab soft-deletes the group (del_kbn '1').
                form.btnDelete.PerformClick()
            End Using
            Assert.Equal("1", Context.Sql("select del_kbn from T070GrpLinMst where login_group_id = '23'"))
            ' Any user of the deleted group goes back to no group, stored as a space.
            Assert.Equal(" ", GroupOf("85"))
        End Using
    End Sub

    <Fact>
    Public Sub GroupPasswordIsSetAndTheOldOneIsCheckedOnChange()
        Using driver As New FormDriver
            AddGroup("24", "パスワードを付けるグループ")
            Using form = FormDriver.Open(New UserGroupForm())
                ShowTab(form, form.TabGroup)
                form.cmbGroupNM.SelectedValue = "24"
                ' The password is set on its own tab after the group is loaded.
                ' PasswordStatusCombo "1" asks for a password to be kept.
                ShowTab(form, form.TabPassword)
                form.PasswordStatusCombo.SelectedValue = "1"
                form.txtPswNew.Text = "first"
                form.txtPswConfirm.Text = "first"
                form.btnLogin.PerformClick()
                ' The stored value is psmd5 of the new password, not the plain text.
                Assert.Equal(jp.pelrora.LabelPrintClient.Z01I01V01.Utility.Core.psmd5("first"), Context.Sql("select password from T070GrpLinMst where login_group_id = '24'"))
                ' A change needs the old password in txtPswBefore. A wrong one must stop the save.
                form.txtPswBefore.Text = "not it"
                form.txtPswNew.Text = "second"
                form.txtPswConfirm.Text = "second"
                form.btnLogin.PerformClick()
            End Using
            ' The refused change ends with the wrong-password message, and the stored hash stays
            ' that of "first".
            Assert.Equal("パスワードが正しくありません。", driver.Messages.Last())
            Assert.Equal(jp.pelrora.LabelPrintClient.Z01I01V01.Utility.Core.psmd5("first"), Context.Sql("select password from T070GrpLinMst where login_group_id = '24'"))
        End Using
    End Sub

    <Fact>
    Public Sub UndoUnlocksTheGroupTabAndCloseEndsTheScreen()
        Using driver As New FormDriver, form = FormDriver.Open(New UserGroupForm())
            ShowTab(form, form.TabGroup)
            form.btnInsertGroup.PerformClick()
            ' Starting a new group locks the group selection panel until the edit is saved or
            ' undone.
            Assert.False(form.panelGroupTop.Enabled)
            ' btnRecover undoes the edit. It unlocks the panel and disables the save button, since
            ' nothing is left to save.
            form.btnRecover.PerformClick()
            Assert.True(form.panelGroupTop.Enabled)
            Assert.False(form.btnLogin.Enabled)
            ' btnClose hides the form, so Visible must be False afterwards.
            form.btnClose.PerformClick()
            Assert.False(form.Visible)
        End Using
    End Sub

    <Fact>
    Public Sub AHundredthUserIsRefused()
        Using driver As New FormDriver
            Context.Login(pc:="03")
            ' PC '03' gets its own sender entry '000001', so the new user has a code to pick.
            Context.Sql("insert into T070MemberFarDic (com_member_id, com_pc_id, far_mot_cd, apl_stt_ymd, apl_tmt_ymd, mot_far_nm) values ('0000000001', '03', '000001', 20000101, 99991231, '差出')")
            ' generate_series makes 99 users on PC '03', ids 101 to 199 (100 + n for n = 1 to 99)
            ' and names "u1" to "u99", all with no group.
            Context.Sql("insert into T070UsrLinMst (com_member_id, com_pc_id, login_user_id, login_user_name, login_group_id, del_kbn) " &
                        "select '0000000001', '03', (100 + n)::text, 'u' || n, ' ', '0' from generate_series(1, 99) n")
            Using form = FormDriver.Open(New UserGroupForm())
                form.btnInsert.PerformClick()
                form.txtLoginUserNM.Text = "百人目"
                form.ForMotCodeCombo.SelectedValue = "000001"
                form.btnLogin.PerformClick()
            End Using
            ' Adding one more user must be refused: no row is written, and exactly one message is
            ' shown.
            Assert.Equal(0L, CLng(Context.Sql("select count(*) from T070UsrLinMst where login_user_name = '百人目'")))
            Assert.Single(driver.Messages)
        End Using
    End Sub

    <Fact>
    Public Sub MemberServerRefusalIsShownAfterTheSave()
        Using driver As New FormDriver, form = FormDriver.Open(New UserGroupForm())
            ' The center URL is saved first and restored in Finally, with env_kbn, so other tests
            ' keep the shared settings.
            Dim url = SystemContext.SysInfo.CenterUrl
            SystemContext.MemberDic.env_kbn = "0"
            ' Points the center URL at a local port-9 address. The test expects the member-server
            ' call to fail against it.
            SystemContext.SysInfo.CenterUrl = "http://127.0.0.1:9/"
            Try
                form.cmbLoginUserNM.SelectedValue = "1"
                ' Saves the selected user without changes, to start the save and the member-server
                ' call.
                form.btnLogin.PerformClick()
            Finally
                SystemContext.MemberDic.env_kbn = "1"
                SystemContext.SysInfo.CenterUrl = url
            End Try
            ' Exactly two messages are expected. The first is the server refusal, whose text must
            ' include the port "9"; the second is the normal completion message, so the refusal
            ' does not stop the save from completing.
            Assert.Equal(2, driver.Messages.Count)
            Assert.Contains("9", driver.Messages(0))
            Assert.Equal("ユーザー管理マスタの処理が完了しました。", driver.Messages(1))
        End Using
    End Sub

End Class
