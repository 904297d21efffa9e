' Lets a logged-in user view and save two settings on their own T070UsrLinMst row: the hassomoto
' text pair with goirai_same_flg, and a branch customer key with branchshop_kbn. The constructor
' stores the four identifying keys, and every query in the form filters on them, so they must be
' set before InitializeForm loads the row. InitializeForm reads the row through GetUsrLinMst and
' fills the checkboxes and text boxes, looking up the branch customer's address through
' CustomerMaster.GetBranchKokyakuByID. The checkbox handlers then enable, disable or clear the
' matching boxes. On OK, btnConvOk_Click validates the input, asks for confirmation and saves
' through UpdUsrLinMst and then BranchUsrLinMst, each of which opens and commits or rolls back its
' own transaction.
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Utility.Core
Imports jp.pelrora.LabelPrintClient.Z01I01V01
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Configuration
Imports System.Text
Imports Byd.Connection
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Utility
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Entity

Public Class FrmConvenience
    Inherits jp.pelrora.LabelPrintClient.Z01I01V01.Forms.BaseSubForm

    '''共通部品のインスタンス
    Private service As UserDataService = Nothing

    ''' <summary>
    ''' Identifying keys of the current user's T070UsrLinMst row; every SELECT and UPDATE in this
    ''' form filters on all four, plus del_kbn = '0'.
    ''' </summary>
    Dim strMemberID As String
    Dim strPcID As String
    Dim strGroup As String
    Dim strLoginUserID As String
    ''' <summary>
    ''' コンストラクタ
    ''' </summary>
    Public Sub New(ByVal strComMemberID As String, ByVal strComPcID As String, ByVal strGroupID As String, _
                   ByVal strUserID As String)
        Call InitializeComponent()
        '関数初期設定
        If Not SystemContext.Initialize() Then
            Return
        End If
        strMemberID = strComMemberID
        strPcID = strComPcID
        strGroup = strGroupID
        strLoginUserID = strUserID
        ' BranchFlg is a shared property of SubCliMstForm, so it affects every user of that class;
        ' it starts False here and btnGoirai_kokyaku_Click raises it only while its own lookup
        ' dialog is shown.
        SubCliMstForm.BranchFlg = False
    End Sub
    ''' <summary>
    ''' Registers the form's input controls and buttons with the base form's m_Controls collection,
    ''' in the order listed.
    ''' </summary>
    Protected Overrides Sub Initialize()
        MyBase.Initialize()
        m_Controls.Add(chkBranchShopKbn)
        m_Controls.Add(txtGoirai_kokyaku_key_cd)
        m_Controls.Add(btnGoirai_kokyaku)
        m_Controls.Add(txtGoirai_kokyaku_zip)
        m_Controls.Add(txtGoirai_kokyaku_adr1)
        m_Controls.Add(txtGoirai_kokyaku_adr2)
        m_Controls.Add(txtGoirai_kokyaku_adr3)
        m_Controls.Add(txtGoirai_kokyaku1_nm)
        m_Controls.Add(txtGoirai_kokyaku2_nm)
        m_Controls.Add(txtGoirai_kokyaku_tel)

        m_Controls.Add(chkGoiraidoituKbn)
        m_Controls.Add(txtHassomotoJoho1)
        m_Controls.Add(txtHassomotoJoho2)

        m_Controls.Add(btnConvOk)
        m_Controls.Add(btnConvCancel)
    End Sub

    ''' <summary>
    ''' Fills the form from the stored row; if GetUsrLinMst returns Nothing, it returns early and
    ''' the controls keep their designer state.
    ''' </summary>
    Protected Overrides Sub InitializeForm()
        MyBase.InitializeForm()

        Dim dtrUsrLinMst As DataRow
        dtrUsrLinMst = GetUsrLinMst()
        If dtrUsrLinMst Is Nothing Then Return
        Dim strGoiraiFlg As String
        ' Only the value "1" counts as checked; any other value, including the empty text of a
        ' null column, loads the stored hassomoto1 and hassomoto2 texts.
        strGoiraiFlg = dtrUsrLinMst("goirai_same_flg").ToString()
        'ご依頼主と同一の場合
        If strGoiraiFlg = "1" Then
            ' Setting Checked raises chkGoiraidoituKbn_CheckedChanged when the value changes,
            ' which disables and empties the two hassomoto boxes.
            chkGoiraidoituKbn.Checked = True
        Else
            chkGoiraidoituKbn.Checked = False
            txtHassomotoJoho1.Text = dtrUsrLinMst("hassomoto1").ToString
            txtHassomotoJoho2.Text = dtrUsrLinMst("hassomoto2").ToString
        End If
        '複数梱包モード
        If SystemContext.MemberDic.mlt_add_mode_kbn <> "1" Then
            txtHassomotoJoho1.Enabled = False
            txtHassomotoJoho2.Enabled = False
            chkGoiraidoituKbn.Enabled = False
        End If

        ' A branchshop_kbn of "1" loads the stored key and looks the customer up; if the lookup
        ' finds no row, the form falls back to the same cleared, disabled state as when the flag
        ' is not "1".
        If dtrUsrLinMst("branchshop_kbn").ToString = "1" Then
            chkBranchShopKbn.Checked = True
            txtGoirai_kokyaku_key_cd.Text = dtrUsrLinMst("branch_kokyaku_key_cd").ToString

            Dim dtbBranchInfo As New DataTable
            Dim strGoiraiKeyCd As String = String.Empty
            strGoiraiKeyCd = dtrUsrLinMst("branch_kokyaku_key_cd").ToString
            dtbBranchInfo = CustomerMaster.GetBranchKokyakuByID(strGoiraiKeyCd, strLoginUserID, _
                                                                        strGroup, "1", Nothing)
            ' Only the first returned row is read; the extra arguments "1" and Nothing are passed
            ' the same way at every call site in this form.
            If dtbBranchInfo.Rows.Count > 0 Then
                txtGoirai_kokyaku_zip.Text = ReplaceNullValueAsString(dtbBranchInfo.Rows(0)("kokyaku_zip"), "")
                txtGoirai_kokyaku_adr1.Text = ReplaceNullValueAsString(dtbBranchInfo.Rows(0)("kokyaku_adr1"), "")
                txtGoirai_kokyaku_adr2.Text = ReplaceNullValueAsString(dtbBranchInfo.Rows(0)("kokyaku_adr2"), "")
                txtGoirai_kokyaku_adr3.Text = ReplaceNullValueAsString(dtbBranchInfo.Rows(0)("kokyaku_adr3"), "")
                txtGoirai_kokyaku1_nm.Text = ReplaceNullValueAsString(dtbBranchInfo.Rows(0)("kokyaku1_nm"), "")
                txtGoirai_kokyaku2_nm.Text = ReplaceNullValueAsString(dtbBranchInfo.Rows(0)("kokyaku2_nm"), "")
                txtGoirai_kokyaku_tel.Text = ReplaceNullValueAsString(dtbBranchInfo.Rows(0)("kokyaku_tel"), "")
                ' Me.BackColor is the color this form gives to non-editable boxes, while
                ' Color.White marks editable ones, as in the checkbox handlers.
                txtGoirai_kokyaku_zip.BackColor = Me.BackColor
                txtGoirai_kokyaku_adr1.BackColor = Me.BackColor
                txtGoirai_kokyaku_adr1.BackColor = Me.BackColor
                txtGoirai_kokyaku_adr2.BackColor = Me.BackColor
                txtGoirai_kokyaku_adr3.BackColor = Me.BackColor
                txtGoirai_kokyaku1_nm.BackColor = Me.BackColor
                txtGoirai_kokyaku2_nm.BackColor = Me.BackColor
                txtGoirai_kokyaku_tel.BackColor = Me.BackColor
            Else
                ' The stored key no longer resolves. Unchecking raises
                ' chkBranchShopKbn_CheckedChanged only if the box was checked, so the lines below
                ' set the cleared state directly and it holds either way.
                chkBranchShopKbn.Checked = False
                txtGoirai_kokyaku_key_cd.Enabled = False
                txtGoirai_kokyaku_key_cd.BackColor = Me.BackColor
                txtGoirai_kokyaku_key_cd.Text = String.Empty
                txtGoirai_kokyaku_zip.Text = String.Empty
                txtGoirai_kokyaku_adr1.Text = String.Empty
                txtGoirai_kokyaku_adr2.Text = String.Empty
                txtGoirai_kokyaku_adr3.Text = String.Empty
                txtGoirai_kokyaku1_nm.Text = String.Empty
                txtGoirai_kokyaku2_nm.Text = String.Empty
                txtGoirai_kokyaku_tel.Text = String.Empty
                txtGoirai_kokyaku_zip.BackColor = Me.BackColor
                txtGoirai_kokyaku_adr1.BackColor = Me.BackColor
                txtGoirai_kokyaku_adr1.BackColor = Me.BackColor
                txtGoirai_kokyaku_adr2.BackColor = Me.BackColor
                txtGoirai_kokyaku_adr3.BackColor = Me.BackColor
                txtGoirai_kokyaku1_nm.BackColor = Me.BackColor
                txtGoirai_kokyaku2_nm.BackColor = Me.BackColor
                txtGoirai_kokyaku_tel.BackColor = Me.BackColor
                btnGoirai_kokyaku.Enabled = False
            End If
        Else
            ' The flag is not "1": same cleared and disabled state as the not-found case above.
            chkBranchShopKbn.Checked = False
            txtGoirai_kokyaku_key_cd.Enabled = False
            txtGoirai_kokyaku_key_cd.BackColor = Me.BackColor
            txtGoirai_kokyaku_key_cd.Text = String.Empty
            txtGoirai_kokyaku_zip.Text = String.Empty
            txtGoirai_kokyaku_adr1.Text = String.Empty
            txtGoirai_kokyaku_adr2.Text = String.Empty
            txtGoirai_kokyaku_adr3.Text = String.Empty
            txtGoirai_kokyaku1_nm.Text = String.Empty
            txtGoirai_kokyaku2_nm.Text = String.Empty
            txtGoirai_kokyaku_tel.Text = String.Empty
            txtGoirai_kokyaku_zip.BackColor = Me.BackColor
            txtGoirai_kokyaku_adr1.BackColor = Me.BackColor
            txtGoirai_kokyaku_adr1.BackColor = Me.BackColor
            txtGoirai_kokyaku_adr2.BackColor = Me.BackColor
            txtGoirai_kokyaku_adr3.BackColor = Me.BackColor
            txtGoirai_kokyaku1_nm.BackColor = Me.BackColor
            txtGoirai_kokyaku2_nm.BackColor = Me.BackColor
            txtGoirai_kokyaku_tel.BackColor = Me.BackColor
            btnGoirai_kokyaku.Enabled = False
        End If
    End Sub
    ''' <summary>
    ''' Validates the hassomoto section and then the branch section, asks for confirmation and
    ''' saves. Any validation failure shows an error, focuses the offending box and exits without
    ''' writing anything.
    ''' </summary>
    Private Sub btnConvOk_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnConvOk.Click
        Dim intReturnCode As Integer

        Dim strGoiraiSameflg As String = String.Empty

        '入力チェック
        'ご依頼主と同一でない場合、発送元情報は必須
        If chkGoiraidoituKbn.Checked = False Then
            ' Both boxes blank after Trim is rejected; one filled box is enough. For example, ""
            ' and "東京" passes this test and also the width checks below, because an empty string
            ' makes Chk_HanZenString return 0.
            If txtHassomotoJoho1.Text.Trim = String.Empty And txtHassomotoJoho2.Text.Trim = String.Empty Then
                MessageBox.Show(MessageManger.GetMessage("E0742019001", "発送元情報"), "エラー", _
                                MessageBoxButtons.OK, MessageBoxIcon.Error)
                txtHassomotoJoho1.Focus()
                Exit Sub
            End If
            ' Type 0 returns the 1-based position of the first single-byte character, so any
            ' result above 0 means a half-width character is present; for example, "本A" returns 2.
            ' The untrimmed text is checked, so a space in either box also fails.
            intReturnCode = Chk_HanZenString(txtHassomotoJoho1.Text, 0)
            If intReturnCode > 0 Then
                MessageBox.Show(MessageManger.GetMessage("E0742019030", "発送元情報は全角のみ"), "エラー", _
                                              MessageBoxButtons.OK, MessageBoxIcon.Error)
                txtHassomotoJoho1.Focus()
                Exit Sub
            End If
            intReturnCode = Chk_HanZenString(txtHassomotoJoho2.Text, 0)
            If intReturnCode > 0 Then
                MessageBox.Show(MessageManger.GetMessage("E0742019030", "発送元情報は全角のみ"), "エラー", _
                                              MessageBoxButtons.OK, MessageBoxIcon.Error)
                txtHassomotoJoho2.Focus()
                Exit Sub
            End If

            ' The flag strings "0" and "1" are written to goirai_same_flg and match what
            ' InitializeForm compares against.
            strGoiraiSameflg = "0"
        Else
            strGoiraiSameflg = "1"
        End If

        Dim strbranchshopkbn As String = String.Empty

        Dim dtbBranchInfo As DataTable
        Dim strGoiraiKeyCd As String = String.Empty
        ' The code is trimmed here, as CheckItem trims it. The lookup result is only
        ' used when the seller option is checked.
        strGoiraiKeyCd = txtGoirai_kokyaku_key_cd.Text.Trim
        dtbBranchInfo = CustomerMaster.GetBranchKokyakuByID(strGoiraiKeyCd, strLoginUserID, _
                                                                    strGroup, "1", Nothing)


        ' When checked, the key must be non-blank and must resolve through the lookup above. When
        ' unchecked, branchshop_kbn "0" is saved together with whatever key text remains, which
        ' the CheckedChanged handler empties on unchecking.
        If chkBranchShopKbn.Checked = True Then
            If txtGoirai_kokyaku_key_cd.Text.Trim = String.Empty Then
                MessageBox.Show(MessageManger.GetMessage("E0742019001", "出店者情報設定"), "エラー", _
                                           MessageBoxButtons.OK, MessageBoxIcon.Error)
                txtGoirai_kokyaku_key_cd.Focus()
                Exit Sub
            End If
            If dtbBranchInfo.Rows.Count = 0 Then
                MessageBox.Show(MessageManger.GetMessage("E0742019004", "出店者情報設定"), "エラー", _
                                           MessageBoxButtons.OK, MessageBoxIcon.Error)
                txtGoirai_kokyaku_key_cd.Focus()
                Exit Sub
            End If
            strbranchshopkbn = "1"
        Else
            strbranchshopkbn = "0"
        End If

        Dim myResult As DialogResult
        Try

            ' Nothing is written unless the user answers OK; Cancel leaves the dialog open with
            ' its input intact.
            myResult = MessageBox.Show(MessageManger.GetMessage("I0742010010", "出店者・発送元情報設定"), "情報", _
                             MessageBoxButtons.OKCancel, MessageBoxIcon.Question)
            If myResult = DialogResult.OK Then


                ' The two updates run in separate transactions and in this order, so if
                ' BranchUsrLinMst throws, the hassomoto change has already been committed and
                ' stays.
                UpdUsrLinMst(txtHassomotoJoho1.Text, txtHassomotoJoho2.Text, strGoiraiSameflg)
                BranchUsrLinMst(strGoiraiKeyCd, strbranchshopkbn)

                MessageBox.Show(MessageManger.GetMessage("I0742010013", "出店者・発送元情報設定"), "情報", _
                                   MessageBoxButtons.OK, MessageBoxIcon.Information)

                ' On success the form closes itself; the cancel button instead only sets
                ' DialogResult.
                Me.Close()
            End If
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    Private Sub btnConvCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnConvCancel.Click
        ' Sets DialogResult to Cancel without saving anything; when the form is shown modally,
        ' this also closes it.
        Me.DialogResult = DialogResult.Cancel
    End Sub

    ''' <summary>
    ''' When checked, the hassomoto texts are not used: the boxes are disabled and emptied, so a
    ''' save writes empty strings with flag "1". Unchecking re-enables the boxes but does not
    ''' restore their earlier text.
    ''' </summary>
    Private Sub chkGoiraidoituKbn_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkGoiraidoituKbn.CheckedChanged
        If chkGoiraidoituKbn.Checked = True Then
            txtHassomotoJoho1.Enabled = False
            txtHassomotoJoho2.Enabled = False
            txtHassomotoJoho1.BackColor = Me.BackColor
            txtHassomotoJoho2.BackColor = Me.BackColor
            txtHassomotoJoho1.Text = String.Empty
            txtHassomotoJoho2.Text = String.Empty
        Else
            txtHassomotoJoho1.Enabled = True
            txtHassomotoJoho2.Enabled = True
            txtHassomotoJoho1.BackColor = Color.White
            txtHassomotoJoho2.BackColor = Color.White
        End If
    End Sub

    ''' <summary>
    ''' Checking only enables key entry and the lookup button, and the address boxes stay as they
    ''' are until CheckItem or SetKokyakuData fills them. Unchecking empties the key and every
    ''' address box.
    ''' </summary>
    Private Sub chkBranchShopKbn_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkBranchShopKbn.CheckedChanged

        If chkBranchShopKbn.Checked = True Then
            txtGoirai_kokyaku_key_cd.Enabled = True
            txtGoirai_kokyaku_key_cd.BackColor = Color.White
            btnGoirai_kokyaku.Enabled = True

        Else
            txtGoirai_kokyaku_key_cd.Enabled = False
            txtGoirai_kokyaku_key_cd.BackColor = Me.BackColor
            txtGoirai_kokyaku_key_cd.Text = String.Empty
            txtGoirai_kokyaku_zip.Text = String.Empty
            txtGoirai_kokyaku_adr1.Text = String.Empty
            txtGoirai_kokyaku_adr2.Text = String.Empty
            txtGoirai_kokyaku_adr3.Text = String.Empty
            txtGoirai_kokyaku1_nm.Text = String.Empty
            txtGoirai_kokyaku2_nm.Text = String.Empty
            txtGoirai_kokyaku_tel.Text = String.Empty
            btnGoirai_kokyaku.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Passes BranchFlg and the login user and group to SubCliMstForm through its shared
    ''' properties, shows the dialog, and then resets BranchFlg. The picked ProductRow is copied
    ''' into the form only when the dialog returns OK.
    ''' </summary>
    Private Sub btnGoirai_kokyaku_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnGoirai_kokyaku.Click
        Dim frm As New SubCliMstForm("1")
        Dim ProductRow As CustomerMaster.ProductRow = New CustomerMaster.ProductRow
        SubCliMstForm.BranchFlg = True
        SubCliMstForm.Login_User = strLoginUserID
        SubCliMstForm.Login_Group = strGroup

        If frm.showSubDialog(ProductRow) = Windows.Forms.DialogResult.OK Then
            SetKokyakuData(ProductRow)
            btnConvOk.Focus()
        End If

        SubCliMstForm.BranchFlg = False
    End Sub

    ''' <summary>
    ''' Only txtGoirai_kokyaku_key_cd is checked, and every other control returns True. For the key,
    ''' the trimmed text is looked up and the address boxes are either filled from the first row or
    ''' emptied with an error, in which case False is returned.
    ''' </summary>
    Protected Overrides Function CheckItem(ByVal argControl As Z01I01V01.Controls.IControlEx) As Boolean
        Select Case argControl.Id
            Case txtGoirai_kokyaku_key_cd.Id
                Dim dtbBranchInfo As New DataTable
                Dim strGoiraiKeyCd As String = String.Empty
                strGoiraiKeyCd = txtGoirai_kokyaku_key_cd.Text.Trim
                dtbBranchInfo = CustomerMaster.GetBranchKokyakuByID(strGoiraiKeyCd, strLoginUserID, _
                                                                            strGroup, "1", Nothing)
                ' Example: a key of " A01 " is trimmed to "A01"; if the lookup returns a row, the
                ' seven boxes are filled and the function returns True.
                If dtbBranchInfo.Rows.Count > 0 And strGoiraiKeyCd <> String.Empty Then
                    txtGoirai_kokyaku_zip.Text = ReplaceNullValueAsString(dtbBranchInfo.Rows(0)("kokyaku_zip"), "")
                    txtGoirai_kokyaku_adr1.Text = ReplaceNullValueAsString(dtbBranchInfo.Rows(0)("kokyaku_adr1"), "")
                    txtGoirai_kokyaku_adr2.Text = ReplaceNullValueAsString(dtbBranchInfo.Rows(0)("kokyaku_adr2"), "")
                    txtGoirai_kokyaku_adr3.Text = ReplaceNullValueAsString(dtbBranchInfo.Rows(0)("kokyaku_adr3"), "")
                    txtGoirai_kokyaku1_nm.Text = ReplaceNullValueAsString(dtbBranchInfo.Rows(0)("kokyaku1_nm"), "")
                    txtGoirai_kokyaku2_nm.Text = ReplaceNullValueAsString(dtbBranchInfo.Rows(0)("kokyaku2_nm"), "")
                    txtGoirai_kokyaku_tel.Text = ReplaceNullValueAsString(dtbBranchInfo.Rows(0)("kokyaku_tel"), "")
                    txtGoirai_kokyaku_key_cd.SetFocus()
                ElseIf dtbBranchInfo.Rows.Count = 0 And strGoiraiKeyCd <> String.Empty Then
                    txtGoirai_kokyaku_zip.Text = String.Empty
                    txtGoirai_kokyaku_adr1.Text = String.Empty
                    txtGoirai_kokyaku_adr2.Text = String.Empty
                    txtGoirai_kokyaku_adr3.Text = String.Empty
                    txtGoirai_kokyaku1_nm.Text = String.Empty
                    txtGoirai_kokyaku2_nm.Text = String.Empty
                    txtGoirai_kokyaku_tel.Text = String.Empty
                    MessageBox.Show(MessageManger.GetMessage("E0742019004", "顧客コード"), "エラー", _
                                                          MessageBoxButtons.OK, MessageBoxIcon.Error)

                    txtGoirai_kokyaku_key_cd.SetFocus()
                    Return False
                Else
                    txtGoirai_kokyaku_zip.Text = String.Empty
                    txtGoirai_kokyaku_adr1.Text = String.Empty
                    txtGoirai_kokyaku_adr2.Text = String.Empty
                    txtGoirai_kokyaku_adr3.Text = String.Empty
                    txtGoirai_kokyaku1_nm.Text = String.Empty
                    txtGoirai_kokyaku2_nm.Text = String.Empty
                    txtGoirai_kokyaku_tel.Text = String.Empty
                    MessageBox.Show(MessageManger.GetMessage("E0742019001", "顧客コード"), "エラー", _
                                           MessageBoxButtons.OK, MessageBoxIcon.Error)
                    txtGoirai_kokyaku_key_cd.SetFocus()
                    Return False

                End If
        End Select

        Return True
    End Function

    ''' <summary>
    ''' Copies a picked customer into the form: the key only while its box is enabled, and each
    ''' address, name and tel field only while its box is disabled, giving that box the form's
    ''' background color.
    ''' </summary>
    Public Sub SetKokyakuData(ByVal ProductRow As CustomerMaster.ProductRow)
        If txtGoirai_kokyaku_key_cd.Enabled = True Then
            txtGoirai_kokyaku_key_cd.Text = ProductRow.kokyaku_key_cd
            txtGoirai_kokyaku_tel.BackColor = Me.BackColor
        End If
        If txtGoirai_kokyaku_tel.Enabled = False Then
            txtGoirai_kokyaku_tel.Text = ProductRow.kokyaku_tel
            txtGoirai_kokyaku_tel.BackColor = Me.BackColor
        End If
        If txtGoirai_kokyaku_zip.Enabled = False Then
            txtGoirai_kokyaku_zip.Text = ProductRow.kokyaku_zip
            txtGoirai_kokyaku_zip.BackColor = Me.BackColor
        End If
        If txtGoirai_kokyaku_adr1.Enabled = False Then
            txtGoirai_kokyaku_adr1.Text = ProductRow.kokyaku_adr1
            txtGoirai_kokyaku_adr1.BackColor = Me.BackColor
        End If
        If txtGoirai_kokyaku_adr2.Enabled = False Then
            txtGoirai_kokyaku_adr2.Text = ProductRow.kokyaku_adr2
            txtGoirai_kokyaku_adr2.BackColor = Me.BackColor
        End If
        If txtGoirai_kokyaku_adr3.Enabled = False Then
            txtGoirai_kokyaku_adr3.Text = ProductRow.kokyaku_adr3
            txtGoirai_kokyaku_adr3.BackColor = Me.BackColor
        End If
        If txtGoirai_kokyaku1_nm.Enabled = False Then
            txtGoirai_kokyaku1_nm.Text = ProductRow.kokyaku1_nm
            txtGoirai_kokyaku1_nm.BackColor = Me.BackColor
        End If
        If txtGoirai_kokyaku2_nm.Enabled = False Then
            txtGoirai_kokyaku2_nm.Text = ProductRow.kokyaku2_nm
            txtGoirai_kokyaku2_nm.BackColor = Me.BackColor
        End If
    End Sub

    ''' <summary>
    ''' Outside the designer, adds the key, tel, zip, address and name boxes to m_Controls when the
    ''' form loads.
    ''' </summary>
    Private Sub goirai_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        If Not Me.DesignMode Then
            Dim okuritejyouhoudose As List(Of Control) = New List(Of Control)
            m_Controls.Add(txtGoirai_kokyaku_key_cd)
            m_Controls.Add(txtGoirai_kokyaku_tel)
            m_Controls.Add(txtGoirai_kokyaku_zip)
            m_Controls.Add(txtGoirai_kokyaku_adr1)
            m_Controls.Add(txtGoirai_kokyaku_adr2)
            m_Controls.Add(txtGoirai_kokyaku_adr3)
            m_Controls.Add(txtGoirai_kokyaku1_nm)
            m_Controls.Add(txtGoirai_kokyaku2_nm)


        End If

    End Sub
    ''' <summary>
    ''' 文字列の半角と全角の混在入力チェック
    ''' </summary>
    ''' <returns>0:OK 他 NG </returns>
    ''' <remarks>半角と全角の混在入力チェック</remarks>
    Private Function Chk_HanZenString(ByVal PIstrChkstr As String, ByVal PIintChktype As Integer) As Integer
        ' Each character is measured by its Shift_JIS byte count, where one byte counts as
        ' half-width and more as full-width. Type 0 returns the position of the first half-width
        ' character, type 1 that of the first full-width one, and 0 means none was found or the
        ' string is empty; any other type returns 0.
        Dim enc As System.Text.Encoding = System.Text.Encoding.GetEncoding("Shift_JIS")
        Dim intReturnCode As Integer
        Dim intLengthCounter As Integer
        Dim inlngth As Integer
        intReturnCode = 0
        inlngth = PIstrChkstr.Length
        ' Mid is 1-based, so the loop runs from 1 to Length and the returned position is 1-based
        ' too; for example, type 1 on "AB漢" returns 3.
        For intLengthCounter = 1 To inlngth
            If enc.GetByteCount(Mid(PIstrChkstr, intLengthCounter, 1)) = 1 Then
                If PIintChktype = 0 Then
                    'チェックタイプ＝０のときは、全角のチェック
                    intReturnCode = intLengthCounter
                    Exit For
                End If
            Else
                If PIintChktype = 1 Then
                    'チェックタイプ＝１のときは、半角のチェック
                    intReturnCode = intLengthCounter
                    Exit For
                End If
            End If
        Next

        Return intReturnCode
    End Function

    ''' <summary>
    ''' 発送元情報取得
    ''' </summary>
    Public Function GetUsrLinMst() As DataRow
        ' Selects the active row matching all four keys and returns GetFirstRow's result, and
        ' InitializeForm stops if that is Nothing. The query is disposed in Finally whether the
        ' read succeeds or throws.
        Dim strSQL As New StringBuilder

        Dim query As PreparedQuery = Nothing

        strSQL.AppendLine(" SELECT              ")
        strSQL.AppendLine(" *                   ")
        strSQL.AppendLine(" FROM  T070UsrLinMst    ")
        ' WHERE 1=1 lets every following condition start uniformly with AND.
        strSQL.AppendLine(" WHERE 1=1           ")
        strSQL.AppendLine(" AND com_member_id = " + SqlHelper.GetSqlCharForString(strMemberID))
        strSQL.AppendLine(" AND com_pc_id = " + SqlHelper.GetSqlCharForString(strPcID))
        strSQL.AppendLine(" AND login_group_id = " + SqlHelper.GetSqlCharForString(strGroup))
        strSQL.AppendLine(" AND login_user_id = " + SqlHelper.GetSqlCharForString(strLoginUserID))
        strSQL.AppendLine(" AND del_kbn = '0'")

        Try
            query = DataAccess.GetInstance.CreatePreparedQuery(strSQL.ToString())
            Return query.GetFirstRow()

        Catch ex As Exception
            Throw ex
        Finally
            If Not query Is Nothing Then query.Dispose()
        End Try

    End Function

    ''' <summary>
    ''' 出店者情報設定
    ''' </summary>
    Public Sub BranchUsrLinMst(ByVal argbranchkokyakukeycd As String, ByVal argbranchshopkbn As String)
        ' Writes the branch key and branchshop_kbn to the same row GetUsrLinMst reads. The
        ' transaction is committed on success and rolled back on any error before the exception is
        ' passed on.
        Dim strSQL As New StringBuilder
        Dim query As PreparedQuery = Nothing
        Dim db As DataAccess
        db = DataAccess.GetInstance()
        ' The transaction begins before the SQL is built, so an exception from CreatePreparedQuery
        ' or from the execute call still reaches Rollback.
        db.BeginTransaction()

        strSQL.AppendLine(" UPDATE T070UsrLinMst SET")

        strSQL.AppendLine(" branch_kokyaku_key_cd = " + SqlHelper.GetSqlCharForString(argbranchkokyakukeycd))
        strSQL.AppendLine(" ,branchshop_kbn = " + SqlHelper.GetSqlCharForString(argbranchshopkbn))
        strSQL.AppendLine(" WHERE 1=1           ")
        strSQL.AppendLine(" AND com_member_id = " + SqlHelper.GetSqlCharForString(strMemberID))
        strSQL.AppendLine(" AND com_pc_id = " + SqlHelper.GetSqlCharForString(strPcID))
        strSQL.AppendLine(" AND login_group_id = " + SqlHelper.GetSqlCharForString(strGroup))
        strSQL.AppendLine(" AND login_user_id = " + SqlHelper.GetSqlCharForString(strLoginUserID))
        strSQL.AppendLine(" AND del_kbn = '0'")


        Try
            query = db.CreatePreparedQuery(strSQL.ToString)
            query.ExecuteNoQuery()

            db.Commit()
        Catch ex As Exception
            db.Rollback()
            Throw ex
        Finally
            If Not query Is Nothing Then query.Dispose()
        End Try

    End Sub
    ''' <summary>
    ''' 発送元設定
    ''' </summary>
    Public Sub UpdUsrLinMst(ByVal arghassomoto1 As String, ByVal arghassomoto2 As String, _
                            ByVal arggoiraisameflg As String)
        ' Same pattern as BranchUsrLinMst, for hassomoto1, hassomoto2 and goirai_same_flg; when
        ' called from btnConvOk_Click with the same-as checkbox on, both texts arrive empty.
        Dim strSQL As New StringBuilder
        Dim query As PreparedQuery = Nothing
        Dim db As DataAccess
        db = DataAccess.GetInstance()
        db.BeginTransaction()

        strSQL.AppendLine(" UPDATE T070UsrLinMst SET")

        strSQL.AppendLine(" hassomoto1 = " + SqlHelper.GetSqlCharForString(arghassomoto1))
        strSQL.AppendLine(" ,hassomoto2 = " + SqlHelper.GetSqlCharForString(arghassomoto2))
        strSQL.AppendLine(" ,goirai_same_flg = " + SqlHelper.GetSqlCharForString(arggoiraisameflg))
        strSQL.AppendLine(" WHERE 1=1           ")
        strSQL.AppendLine(" AND com_member_id = " + SqlHelper.GetSqlCharForString(strMemberID))
        strSQL.AppendLine(" AND com_pc_id = " + SqlHelper.GetSqlCharForString(strPcID))
        strSQL.AppendLine(" AND login_group_id = " + SqlHelper.GetSqlCharForString(strGroup))
        strSQL.AppendLine(" AND login_user_id = " + SqlHelper.GetSqlCharForString(strLoginUserID))
        strSQL.AppendLine(" AND del_kbn = '0'")


        Try
            query = db.CreatePreparedQuery(strSQL.ToString)
            ' The update filters on the same four keys and del_kbn as the SELECT, so it changes
            ' only the row the form loaded, and none when that row is missing.
            query.ExecuteNoQuery()

            db.Commit()
        Catch ex As Exception
            db.Rollback()
            Throw ex
        Finally
            If Not query Is Nothing Then query.Dispose()
        End Try

    End Sub

End Class
