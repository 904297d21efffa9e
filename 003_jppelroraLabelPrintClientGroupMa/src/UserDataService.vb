Imports Byd.Connection
Imports jp.pelrora.LabelPrintClient.Z01I01V01
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Entity

''' <summary>
''' ユーザー・グループ管理のデータ処理。読み込みと書き込みはこのパートのエンティティクラスに任せ、
''' 登録・削除はひとつのトランザクションで行う
''' </summary>
Public Class UserDataService

    ''' <summary>ユーザーの登録で、引数にない設定 (メール・Web・追跡・LINE・発送) を読む画面</summary>
    Private ReadOnly m_Form As UserGroupForm

    ''' <summary>
    ''' InsertTabUser and UpdateTabUser read their extra settings from this form.
    ''' </summary>
    Public Sub New(ByVal form As UserGroupForm)
        m_Form = form
    End Sub

    ''' <summary>
    ''' This overload stores nothing, so m_Form stays Nothing. Use it only with methods that do not
    ''' read the form.
    ''' </summary>
    Public Sub New(ByVal form As FrmAddUser)
    End Sub

#Region "読み込み"

    ''' <summary>
    ''' Each reader creates a new entity per call and returns its table unchanged. None of the
    ''' readers takes part in a transaction.
    ''' </summary>
    Public Function GetUsrLinMst(ByVal member As String, ByVal pc As String, ByVal group As String, ByVal user As String, ByVal tabSort As String) As DataTable
        Return New UserLinkMasterEntity().GetUsrLinMst(member, pc, group, user, tabSort)
    End Function

    Public Function GetAllUserForAddUsr() As DataTable
        Return New UserLinkMasterEntity().GetAllUserForAddUsr()
    End Function

    Public Function GetMemberFarDicData(ByVal member As String, ByVal pc As String) As DataTable
        Return New EntT070MemberFarDic().GetMemberFarDicData(member, pc)
    End Function

    Public Function GetMemberFarDicDataByLoginUserID(ByVal member As String, ByVal pc As String, ByVal user As String) As DataTable
        Return New EntT070MemberFarDic().GetMemberFarDicDataByLoginUserID(member, pc, user)
    End Function

    Public Function GetShiteiWaku() As DataTable
        Return New EntT070TsuisekiNo().GetShiteiWaku()
    End Function

    Public Function GetGrpData(ByVal member As String, ByVal pc As String, ByVal group As String, ByVal pass As String) As DataTable
        Return New EntT070GrpLinMst().GetGrpData(member, pc, group, pass)
    End Function

    Public Function GetMemberBchShpLnkageData(ByVal member As String, ByVal pc As String, ByVal user As String) As DataTable
        Return New EntT070MemberBchShpLnkageDic().GetMemberBchShpLnkageData(member, pc, user)
    End Function

    Public Function GetMemberHndlngPlcLnkageData(ByVal member As String, ByVal pc As String, ByVal user As String) As DataTable
        Return New EntT070MemberHndlngPlcLnkageDic().GetMemberHndlngPlcLnkageData(member, pc, user)
    End Function

    Public Function GetMemberLinDic(ByVal member As String, ByVal pc As String, ByVal user As String) As DataTable
        Return New EntT070MemberLinDic().GetMemberLinDic(member, pc, user)
    End Function

    Public Function GetPodStg(ByVal member As String, ByVal pc As String, ByVal group As String, ByVal user As String) As DataTable
        Return New EntT070PodStg().GetPodStg(member, pc, group, user)
    End Function

    Public Function getSigStgMst(ByVal sysCodeId As String) As DataTable
        Return New EntT070SigStgMst().getSigStgMst(sysCodeId)
    End Function

    Public Function GetDpcPlnTrxHerData(ByVal member As String, ByVal pc As String, ByVal group As String, ByVal user As String) As DataTable
        Return New DpcPlanTrxHistoryEntity().GetDpcPlnTrxHerData(member, pc, group, user)
    End Function

    ''' <summary>グループのマスタ利用設定 (master_type 1: 顧客, 2: 商品, 3: 記事)</summary>
    Public Function FindByPrimaryKey(ByVal member As String, ByVal pc As String, ByVal group As String, ByVal masterType As String) As DataRow
        ' The lookup is delegated to the shared T070GrpMstStg.FindByPrimaryKey.
        Return T070GrpMstStg.FindByPrimaryKey(member, pc, group, masterType)
    End Function

    ''' <summary>グループにパスワードが設定されているか</summary>
    Public Function IsGroupPassExist(ByVal group As String) As Boolean
        ' The current member and PC from SystemContext are used. Only the first row's
        ' password_xst, trimmed, is compared with "1", and no row means False.
        Dim dt As DataTable = GetGrpData(Configuration.SystemContext.ComMemberID, Configuration.SystemContext.ComPcID, group, "")
        Return dt.Rows.Count > 0 AndAlso DBHelper.GetString(dt.Rows(0)("password_xst")).Trim = "1"
    End Function

    ''' <summary>ユーザーが1人しかいないか</summary>
    Public Function Check1OnlyUser() As Boolean
        ' Zero users also returns True.
        Return New UserLinkMasterEntity().GetUserCount() <= 1
    End Function

#End Region

#Region "ユーザーの登録・削除"

    ''' <summary>
    ''' ユーザーを登録する (ユーザーマスタ、ログインユーザ台帳、代引設定、テンプレートからの帳票・ラベル設定の複写)
    ''' </summary>
    Public Function InsertTabUser(ByVal member As String, ByVal pc As String, ByVal user As String, ByVal name As String, ByVal farCd As String,
                                  ByVal sitenKahi As String, ByVal syuPrintKahi As String, ByVal isAdd As Boolean) As Boolean
        ' The user master, login ledger and COD settings are written, then template records are
        ' copied for the new user id. All of it runs in one transaction, so a failure in any step
        ' rolls back every step and returns False.
        Return InTransaction(
            Sub(da)
                With m_Form
                    Call New UserLinkMasterEntity().InsertUser(member, pc, user, name, Kbn(.rdoSouSin01), Kbn(.rdoSouSin03), Kbn(.rdoSouSin05), Kbn(.rdoSouSin07),
                                                          Kbn(.rdoRyouKin01), Kbn(.rdoRyouKin03), Kbn(.rdoInsatu01), Kbn(.rdoInsatu03), .txtMail.Text,
                                                          .txtWebUserId.Text, .txtWebPassword.Text, .txtKoKyakuData.Text, TsuisekiNoTorikomi(), Kbn(.rdoLine01), da, isAdd)
                    Call New EntT070MemberLinDic().InsertMemberLinDic(member, pc, user, name, farCd, sitenKahi, syuPrintKahi, da)
                    ' A single space is passed as the group, the same value MoveUsers uses for a
                    ' user with no group.
                    Call New EntT070PodStg().InsertDefaultData(member, pc, " ", user, HassoKbn(), Kbn(.chkAnotherShopKbn), .txtAnotherShopNm.Text)
                End With
                ' The template copies run after the user rows, all through the same da.
                Call New PrtLblCnfMstRecord().SetPrtLblCnfMstDataById(user, da)
                Call New SepDefLedgerSheetEntity().SetSepDefLdgShtMstBDwById(user, da)
                Call New EntT070SepDefLdgShtMstHer().SetSepDefLdgShtMstHerById(user, da)
                Call New EntT070TplDpcPlnTrxBDw().SetTplDpcPlnTrxBDwById(user, da)
                Call New EntT070TplDpcPlnTrxCnf().SetTplDpcPlnTrxCnfById(user, da)
                Call New TplpcPlanTrxHistoryEntity().SetDTplpcPlnTrxHerById(user, da)
            End Sub)
    End Function

    ''' <summary>ユーザーを更新する</summary>
    Public Function UpdateTabUser(ByVal member As String, ByVal pc As String, ByVal user As String, ByVal name As String, ByVal farCd As String,
                                  ByVal sitenKahi As String, ByVal syuPrintKahi As String) As Boolean
        ' The same form-to-field mapping as the insert is used. The COD settings row is matched on
        ' the form's gLoginGroupId.
        Return InTransaction(
            Sub(da)
                With m_Form
                    Call New UserLinkMasterEntity().UpdateUserData(member, pc, user, name, Kbn(.rdoSouSin01), Kbn(.rdoSouSin03), Kbn(.rdoSouSin05), Kbn(.rdoSouSin07),
                                                              Kbn(.rdoRyouKin01), Kbn(.rdoRyouKin03), Kbn(.rdoInsatu01), Kbn(.rdoInsatu03), .txtMail.Text,
                                                              .txtWebUserId.Text, .txtWebPassword.Text, .txtKoKyakuData.Text, TsuisekiNoTorikomi(), Kbn(.rdoLine01), da)
                    Call New EntT070MemberLinDic().UpdateMemberFarMotCD(member, pc, user, farCd, name, sitenKahi, syuPrintKahi, da)
                    Call New EntT070PodStg().UpdateData(member, pc, .gLoginGroupId, user, HassoKbn(), Kbn(.chkAnotherShopKbn), .txtAnotherShopNm.Text, da)
                End With
            End Sub)
    End Function

    ''' <summary>ユーザーを論理削除する</summary>
    Public Function DeleteTabUser(ByVal member As String, ByVal pc As String, ByVal user As String) As Boolean
        ' The user is logically deleted, the ledger updated and the COD settings removed, either
        ' all together or not at all.
        Return InTransaction(
            Sub(da)
                Call New UserLinkMasterEntity().LogicDeleteUser(member, pc, user, da)
                Call New EntT070MemberLinDic().UpdateMemberLinDic(member, pc, user, da)
                Call New EntT070PodStg().DeleteData(member, pc, user, da)
            End Sub)
    End Function

    ''' <summary>ラジオボタン・チェックボックスの区分値 (選択: "1")</summary>
    Private Shared Function Kbn(ByVal item As CheckBox) As String
        ' A checked box gives "1" and an unchecked one gives "0".
        Return If(item.Checked, "1", "0")
    End Function

    Private Shared Function Kbn(ByVal item As RadioButton) As String
        ' A checked button gives "1" and an unchecked one gives "0".
        Return If(item.Checked, "1", "0")
    End Function

    Private Function HassoKbn() As String
        ' "2" is returned whenever rdoHassoKbn1 is not checked.
        Return If(m_Form.rdoHassoKbn1.Checked, "1", "2")
    End Function

    Private Function TsuisekiNoTorikomi() As String
        ' When nothing is selected, SelectedValue is Nothing and "0" is used; otherwise the
        ' value's ToString is returned.
        Return If(m_Form.cmbTsuisekiNoTorikomi.SelectedValue, "0").ToString()
    End Function

#End Region

#Region "グループの登録・削除"

    ''' <summary>グループを登録し、所属ユーザーを移す</summary>
    Public Function InsertTabGrp(ByVal member As String, ByVal pc As String, ByVal group As String, ByVal name As String, ByVal passwordXst As String,
                                 ByVal password As String, ByVal customKbn As String, ByVal goodsKbn As String, ByVal recordKbn As String,
                                 ByVal users As Dictionary(Of String, String), ByVal userInfo As Dictionary(Of String, FrmAddUser.USER_DATA)) As Boolean
        ' The group row and its master-use settings are inserted before the users are moved, all
        ' in one transaction.
        Return InTransaction(
            Sub(da)
                Call New EntT070GrpLinMst().InsertGroupLinMst(member, pc, group, name, passwordXst, password, da)
                Call New GroupMasterStagingWriter().InsertGrpMstStg(member, pc, group, customKbn, goodsKbn, recordKbn, da)
                MoveUsers(member, pc, group, users, userInfo, da)
            End Sub)
    End Function

    ''' <summary>グループを更新し、所属ユーザーを移す</summary>
    Public Function UpdateTabGrp(ByVal member As String, ByVal pc As String, ByVal group As String, ByVal name As String, ByVal customKbn As String,
                                 ByVal goodsKbn As String, ByVal recordKbn As String, ByVal users As Dictionary(Of String, String),
                                 ByVal userInfo As Dictionary(Of String, FrmAddUser.USER_DATA)) As Boolean
        Return InTransaction(
            Sub(da)
                ' The name and the master-use settings are updated, then users are moved, in one
                ' transaction.
                Call New EntT070GrpLinMst().updateGrpNM(member, pc, name, group, da)
                Call New GroupMasterStagingWriter().updateGrpMstStg(member, pc, group, customKbn, goodsKbn, recordKbn, da)
                MoveUsers(member, pc, group, users, userInfo, da)
            End Sub)
    End Function

    ''' <summary>グループを論理削除し、所属ユーザーをグループなしにする</summary>
    Public Function DeleteTabGrp(ByVal member As String, ByVal pc As String, ByVal group As Integer, ByVal customKbn As String,
                                 ByVal recordKbn As String, ByVal goodsKbn As String) As Boolean
        ' The group's users are read and their records moved to " " first. The group is then
        ' deleted, its users reassigned and its settings removed, so any failure leaves every step
        ' undone.
        Return InTransaction(
            Sub(da)
                Dim userEntity As New UserLinkMasterEntity
                ' The integer id is converted to text. For example, 5 becomes "5".
                For Each user As String In userEntity.GetGrpLoginUserId(group.ToString())
                    MoveUserRecords(member, pc, user, group.ToString(), " ", da)
                Next
                Call New EntT070GrpLinMst().LogicDeleteGroup(member, pc, group, da)
                userEntity.UpdateUserGrpIDByGrpID(member, pc, group, da)
                Call New GroupMasterStagingWriter().deleteGrpMstStg(member, pc, group, customKbn, goodsKbn, recordKbn, da)
            End Sub)
    End Function

    Public Function UpdateGrpPsw_xstAndPsw(ByVal member As String, ByVal pc As String, ByVal group As String, ByVal passwordXst As String,
                                           ByVal password As String) As Boolean
        ' This is not wrapped in InTransaction; it returns the entity's result directly.
        Return New EntT070GrpLinMst().UpdateGrpPsw_xstAndPsw(member, pc, group, passwordXst, password)
    End Function

    ''' <summary>追加 ("Add") のユーザーを元のグループからこのグループへ、外す ("Del") ユーザーをグループなしへ移す</summary>
    Private Sub MoveUsers(ByVal member As String, ByVal pc As String, ByVal group As String, ByVal users As Dictionary(Of String, String),
                          ByVal userInfo As Dictionary(Of String, FrmAddUser.USER_DATA), ByVal da As DataAccess)
        ' Keys are user ids. Only the value "Add" joins a user to this group; any other value
        ' takes the Else branch and removes the user.
        For Each pair In users
            Dim userEntity As New UserLinkMasterEntity
            If pair.Value = "Add" Then
                userEntity.UpdateUserGrpIDByUserID(member, pc, pair.Key, group, da)
                ' userInfo must hold every "Add" user. A missing key throws, which rolls back and
                ' returns False. The user's records move from LOGIN_GROUP_ID to this group.
                MoveUserRecords(member, pc, pair.Key, userInfo(pair.Key).LOGIN_GROUP_ID, group, da)
            Else
                ' A single space as the group id puts the user in no group, and the user's records
                ' follow from this group.
                userEntity.UpdateUserGrpIDByUserID(member, pc, pair.Key, " ", da)
                MoveUserRecords(member, pc, pair.Key, group, " ", da)
            End If
        Next
    End Sub

    ''' <summary>ユーザーのラベル設定と帳票定義を移動先のグループに付け替える</summary>
    Private Shared Sub MoveUserRecords(ByVal member As String, ByVal pc As String, ByVal user As String, ByVal fromGroup As String,
                                       ByVal toGroup As String, ByVal da As DataAccess)
        ' The same from-to move is applied to three tables, all through the caller's da.
        Call New PrtLblCnfMstRecord().SetPrtLblCnfMstData(member, pc, user, fromGroup, toGroup, da)
        Call New SepDefLedgerSheetEntity().SetSepDefLdgShtMstBDw(member, pc, user, fromGroup, toGroup, da)
        Call New EntT070SepDefLdgShtMstHer().SetSepDefLdgShtMstHer(member, pc, user, fromGroup, toGroup, da)
    End Sub

#End Region

    ''' <summary>処理をひとつのトランザクションで行う (失敗はロールバックして False)</summary>
    Private Shared Function InTransaction(ByVal work As Action(Of DataAccess)) As Boolean
        Dim da As DataAccess = DataAccess.GetInstance()
        Try
            da.BeginTransaction()
            ' Every write inside work goes through this same da, so one exception undoes all of
            ' them.
            work(da)
            da.Commit()
            Return True
        Catch ex As Exception
            ' The exception is logged and swallowed, so callers see only False.
            da.Rollback()
            Z01I01V01.Utility.WriteErrLog.WriteErrLog(ex)
            Return False
        End Try
    End Function

End Class
