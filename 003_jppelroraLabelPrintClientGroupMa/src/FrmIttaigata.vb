' Edits the settings held in one T070UsrLinMst row, chosen by the member, PC, group and user IDs
' passed to the constructor, through radio buttons, a check box and text boxes. InitializeForm
' reads the row with GetUsrLinMst and copies its values into the controls. When
' SystemContext.MemberDic.FixLnkageUtlPbyFlg is not "1", it then disables the haraikomi,
' shiharai_kigen, hyojisya_nm and tracking-phone inputs. btnSubmit_Click checks those same inputs
' only when that flag is "1", asks for confirmation, and writes every value back through
' UpdUsrLinMst inside a transaction. Both queries filter on the same four ID fields, so they read
' and update the same row.
Option Explicit On
Imports System.Text
Imports jp.pelrora.LabelPrintClient.Z01I01V01
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Configuration
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Utility
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Forms
Imports Byd.Connection
Imports System.Windows.Forms
'********************************************************************************************************************
'　機能：    一体型ラベル設定処理
'　備考：	
'*********************************************************************************************************************
Public Class FrmIttaigata : Inherits BaseSubForm

    Private service As UserDataService = Nothing
    Private strMemberID As String
    Private strPcID As String
    Private strGroup As String
    Private strLoginUserID As String
    ''' <summary>
    ''' Set by btnSubmit_Click to whether GetUsrLinMst found a row at the moment of submit.
    ''' </summary>
    Private m_ExistedRecord As Boolean = False
    Private m_UsrLinMst As DataTable = Nothing
    Private m_Conveni As Boolean = False
    ''------------------------------------------------------------------------------------------------------------------
    ''　機能：コンストラクタ処理
    ''　備考：
    ''------------------------------------------------------------------------------------------------------------------
    Public Sub New(ByVal strComMemberID As String, ByVal strComPcID As String, ByVal strGroupID As String, ByVal strUserID As String)
        MyBase.New()
        ' この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()
        ' InitializeComponent() 呼び出しの後で初期化を追加します。グローバル変数（セキュリティー）を初期化する
        If Not SystemContext.Initialize() Then
            ' When SystemContext.Initialize fails, the four ID fields below are never assigned,
            ' and both queries are built from their unset values.
            Exit Sub
        End If
        ' These four values form the WHERE key of both GetUsrLinMst and UpdUsrLinMst.
        strMemberID = strComMemberID
        strPcID = strComPcID
        strGroup = strGroupID
        strLoginUserID = strUserID
    End Sub

    ''------------------------------------------------------------------------------------------------------------------
    ''　機能：初期処理
    ''　備考：
    ''------------------------------------------------------------------------------------------------------------------
    Protected Overrides Sub Initialize()
        MyBase.Initialize()
        ' コントロール集約
        m_Controls.Add(rdoTAX_CALC_KBN_0)
        m_Controls.Add(rdoTAX_CALC_KBN_1)
        m_Controls.Add(rdoTAX_CALC_KBN_2)
        m_Controls.Add(rdoTAX_CALC_KEIGEN_KBN_0)
        m_Controls.Add(rdoTAX_CALC_KEIGEN_KBN_1)
        m_Controls.Add(rdoTAX_CALC_KEIGEN_KBN_2)
        m_Controls.Add(txtharaikomi_ent_cd)
        m_Controls.Add(txtharaikomi_kanri_cd)
        m_Controls.Add(chkshiharaikigenkbn)
        m_Controls.Add(txtshiharai_kigen)
        m_Controls.Add(txthyojisya_nm)
        m_Controls.Add(txtokyaku_tracking_tel)
        m_Controls.Add(btnSubmit)
        m_Controls.Add(btnCancel)
    End Sub

    ''------------------------------------------------------------------------------------------------------------------
    ''　機能：画面表示処理
    ''　備考：
    ''------------------------------------------------------------------------------------------------------------------
    Protected Overrides Sub InitializeForm()
        MyBase.InitializeForm()
        Dim UsrLinMstRow As DataRow
        ' With no matching row, the method returns here with the designer defaults in place, so
        ' the FixLnkageUtlPbyFlg block at the end is skipped and the linked inputs stay enabled.
        UsrLinMstRow = GetUsrLinMst()
        If UsrLinMstRow Is Nothing Then Return
        ' Both branches load shiharai_kigen; only the check state differs. Setting Checked raises
        ' chkshiharaikigenkbn_CheckedChanged when the value actually changes, and that handler
        ' toggles txtshiharai_kigen.Enabled.
        If UsrLinMstRow("shiharai_kigen_flg").ToString() = "1" Then
            chkshiharaikigenkbn.Checked = True
            txtshiharai_kigen.Text = UsrLinMstRow("shiharai_kigen").ToString()
        Else
            chkshiharaikigenkbn.Checked = False
            txtshiharai_kigen.Text = UsrLinMstRow("shiharai_kigen").ToString()
        End If
        ' Any value other than "0", "1" or "2" leaves all three calc radio buttons as the designer
        ' set them.
        If UsrLinMstRow("seikyu_tax_calc_kbn").ToString() = "0" Then
            rdoTAX_CALC_KBN_0.Checked = True
        End If
        If UsrLinMstRow("seikyu_tax_calc_kbn").ToString() = "1" Then
            rdoTAX_CALC_KBN_1.Checked = True
        End If
        If UsrLinMstRow("seikyu_tax_calc_kbn").ToString() = "2" Then
            rdoTAX_CALC_KBN_2.Checked = True
        End If
        ' These Enabled tests run before the flag block below disables anything, so they reflect
        ' the designer state. A text box disabled there is not filled from the row.
        If txtharaikomi_ent_cd.Enabled Then
            txtharaikomi_ent_cd.Text = UsrLinMstRow("haraikomi_ent_cd").ToString()
        End If
        If txtharaikomi_kanri_cd.Enabled Then
            txtharaikomi_kanri_cd.Text = UsrLinMstRow("haraikomi_kanri_cd").ToString()
        End If
        If txthyojisya_nm.Enabled Then
            txthyojisya_nm.Text = UsrLinMstRow("hyojisya_nm").ToString()
        End If
        If txtokyaku_tracking_tel.Enabled Then
            txtokyaku_tracking_tel.Text = UsrLinMstRow("okyaku_tracking_tel").ToString()
        End If
        ' Same mapping as seikyu_tax_calc_kbn, applied to the reduced-rate radio group.
        If UsrLinMstRow("reduced_tax_calc_kbn").ToString() = "0" Then
            rdoTAX_CALC_KEIGEN_KBN_0.Checked = True
        ElseIf UsrLinMstRow("reduced_tax_calc_kbn").ToString() = "1" Then
            rdoTAX_CALC_KEIGEN_KBN_1.Checked = True
        ElseIf UsrLinMstRow("reduced_tax_calc_kbn").ToString() = "2" Then
            rdoTAX_CALC_KEIGEN_KBN_2.Checked = True
        End If
        ' Because chkshiharaikigenkbn is disabled here, the user cannot re-enable
        ' txtshiharai_kigen. btnSubmit_Click also skips every input check in this case.
        If SystemContext.MemberDic.FixLnkageUtlPbyFlg <> "1" Then
            LabelEx3.Enabled = False
            LabelEx4.Enabled = False
            chkshiharaikigenkbn.Enabled = False
            LabelEx6.Enabled = False
            LabelEx7.Enabled = False
            LabelEx5.Enabled = False
            txtharaikomi_ent_cd.Enabled = False
            txtharaikomi_kanri_cd.Enabled = False
            txtshiharai_kigen.Enabled = False
            txthyojisya_nm.Enabled = False
            txtokyaku_tracking_tel.Enabled = False
            GroupBox2.Enabled = False
        End If
    End Sub

    ''------------------------------------------------------------------------------------------------------------------
    ''　機能：支払い期限チェックイベントの処理
    ''　備考：
    ''------------------------------------------------------------------------------------------------------------------
    Private Sub chkshiharaikigenkbn_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkshiharaikigenkbn.CheckedChanged
        ' Only Enabled follows the check box. Both branches set the background to white, so a
        ' disabled box looks the same as an enabled one.
        If chkshiharaikigenkbn.Checked = True Then
            txtshiharai_kigen.Enabled = True
            txtshiharai_kigen.BackColor = System.Drawing.Color.White
        Else
            txtshiharai_kigen.Enabled = False
            txtshiharai_kigen.BackColor = System.Drawing.Color.White
        End If
    End Sub

    ''------------------------------------------------------------------------------------------------------------------
    ''　機能：適用ボタンイベントの処理
    ''　備考：（[ﾒｯｾｰｼﾞ名---メッセージを表示する必要がある場所に、呼び出し元指定]）
    ''------------------------------------------------------------------------------------------------------------------
    Private Sub btnSubmit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSubmit.Click
        Dim UsrLinMstRow As DataRow
        Dim strSeikyutaxkbn As String = String.Empty
        Dim strSeikyutaxcalckbn As String = String.Empty
        Dim strshiharaikigenflg As String = String.Empty
        Dim strTaxCalcKeigen As String = String.Empty
        ' The row is read again only to record whether it exists. The update below runs either
        ' way.
        UsrLinMstRow = GetUsrLinMst()
        If UsrLinMstRow Is Nothing Then
            m_ExistedRecord = False
        Else
            m_ExistedRecord = True
        End If
        ' InitializeForm never sets rdoTAX_KBN_0 or rdoTAX_KBN_1, so this value comes from their
        ' designer state or the user. If neither is checked, an empty string is written.
        If rdoTAX_KBN_0.Checked = True Then
            strSeikyutaxkbn = "0"
        ElseIf rdoTAX_KBN_1.Checked = True Then
            strSeikyutaxkbn = "1"
        End If
        If rdoTAX_CALC_KBN_0.Checked = True Then
            strSeikyutaxcalckbn = "0"
        ElseIf rdoTAX_CALC_KBN_1.Checked = True Then
            strSeikyutaxcalckbn = "1"
        ElseIf rdoTAX_CALC_KBN_2.Checked = True Then
            strSeikyutaxcalckbn = "2"
        End If
        If chkshiharaikigenkbn.Checked = True Then
            strshiharaikigenflg = "1"
        Else
            strshiharaikigenflg = "0"
        End If
        ' An unchecked, blank deadline box is overwritten with "0" in the control itself, so the
        ' UPDATE stores "0" rather than "". This happens before the confirmation dialog, so it
        ' remains even if the user cancels.
        If chkshiharaikigenkbn.Checked = False AndAlso txtshiharai_kigen.Text.Trim() = String.Empty Then
            txtshiharai_kigen.Text = "0"
        End If
        If rdoTAX_CALC_KEIGEN_KBN_0.Checked = True Then
            strTaxCalcKeigen = "0"
        ElseIf rdoTAX_CALC_KEIGEN_KBN_1.Checked = True Then
            strTaxCalcKeigen = "1"
        ElseIf rdoTAX_CALC_KEIGEN_KBN_2.Checked = True Then
            strTaxCalcKeigen = "2"
        End If
        ' All input checks in this block apply only when the flag is "1". With any other flag, the
        ' values go straight to confirmation unchecked.
        If SystemContext.MemberDic.FixLnkageUtlPbyFlg = "1" Then
            ' The checks run in order: blank first, then the literal texts "0", "00" and "000".
            ' For example, "000" is rejected, while "0000" or "5" passes these comparisons.
            If chkshiharaikigenkbn.Checked = True AndAlso txtshiharai_kigen.Text.Trim() = String.Empty Then
                MessageBox.Show(Utility.MessageManger.GetMessage("E0742019001", "支払い期限"), "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                txtshiharai_kigen.Focus()
                Exit Sub
            End If
            If chkshiharaikigenkbn.Checked = True Then
                Dim strShiharaiDateSyubetu As String = txtshiharai_kigen.Text
                If strShiharaiDateSyubetu = "0" Then
                    MessageBox.Show(Utility.MessageManger.GetMessage("E0742019001", "支払い期限"), "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    txtshiharai_kigen.Focus()
                    Exit Sub
                End If
                If strShiharaiDateSyubetu = "00" Then
                    MessageBox.Show(Utility.MessageManger.GetMessage("E0742019001", "支払い期限"), "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    txtshiharai_kigen.Focus()
                    Exit Sub
                End If
                If strShiharaiDateSyubetu = "000" Then
                    MessageBox.Show(Utility.MessageManger.GetMessage("E0742019001", "支払い期限"), "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    txtshiharai_kigen.Focus()
                    Exit Sub
                End If
            End If
            ' Each check runs only while its box is enabled, so a box disabled in the designer is
            ' never validated. The first failing check shows its message, focuses its box and ends
            ' the submit.
            If txtharaikomi_ent_cd.Enabled AndAlso txtharaikomi_ent_cd.Text.Trim() = String.Empty Then
                MessageBox.Show(Utility.MessageManger.GetMessage("E0742019001", "企業コード"), "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                txtharaikomi_ent_cd.Focus()
                Exit Sub
            End If
            ' Only a minimum of 5 characters is enforced here, on the untrimmed text: "123" fails
            ' and "12345" passes.
            If txtharaikomi_ent_cd.Enabled AndAlso txtharaikomi_ent_cd.Text.Length < 5 Then
                MessageBox.Show("企業コードは５文字で入力してください。", "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                txtharaikomi_ent_cd.Focus()
                Exit Sub
            End If
            If txtharaikomi_kanri_cd.Enabled AndAlso txtharaikomi_kanri_cd.Text.Trim() = String.Empty Then
                MessageBox.Show(Utility.MessageManger.GetMessage("E0742019001", "管理コード"), "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                txtharaikomi_kanri_cd.Focus()
                Exit Sub
            End If
            ' The same rule with a minimum of 3: "12" fails and "123" passes.
            If txtharaikomi_kanri_cd.Enabled AndAlso txtharaikomi_kanri_cd.Text.Length < 3 Then
                MessageBox.Show("管理コードは3文字で入力してください。", "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                txtharaikomi_kanri_cd.Focus()
                Exit Sub
            End If
            ' Name and phone are checked only for being blank after trimming. Their format is
            ' shaped by the KeyPress handlers alone.
            If txthyojisya_nm.Enabled AndAlso txthyojisya_nm.Text.Trim() = String.Empty Then
                MessageBox.Show(Utility.MessageManger.GetMessage("E0742019001", "表示社名"), "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                txthyojisya_nm.Focus()
                Exit Sub
            End If
            If txtokyaku_tracking_tel.Enabled AndAlso txtokyaku_tracking_tel.Text.Trim() = String.Empty Then
                MessageBox.Show(Utility.MessageManger.GetMessage("E0742019001", "お客様お問い合わせ先電話番号"), "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                txtokyaku_tracking_tel.Focus()
                Exit Sub
            End If
        End If
        Try
            ' Choosing Cancel leaves the form open and writes nothing to the table.
            Dim dlgrst As DialogResult = MessageBox.Show(Utility.MessageManger.GetMessage("I0742010010", "商品データ消費税設定"), "情報", MessageBoxButtons.OKCancel, MessageBoxIcon.Question)
            If dlgrst = Windows.Forms.DialogResult.OK Then
                ' ユーザー別ラベル設定を更新
                UpdUsrLinMst(txtharaikomi_ent_cd.Text, txtharaikomi_kanri_cd.Text, txtshiharai_kigen.Text, strshiharaikigenflg, strSeikyutaxkbn, strSeikyutaxcalckbn, txthyojisya_nm.Text, txtokyaku_tracking_tel.Text, strTaxCalcKeigen)
                MessageBox.Show(Utility.MessageManger.GetMessage("I0742010013", "商品データ消費税設定"), "情報", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Me.Close()
            End If
        Catch ex As Exception
            Throw ex
        End Try
    End Sub
    ''------------------------------------------------------------------------------------------------------------------
    ''　機能：ｷｬﾝｾﾙボタン押下時処理
    ''　備考：
    ''------------------------------------------------------------------------------------------------------------------
    Private Sub btnCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        ' For a form shown with ShowDialog, setting DialogResult closes it without touching the
        ' table.
        Me.DialogResult = DialogResult.Cancel
        Exit Sub
    End Sub
    ''' <summary>
    ''' Walks the string one character at a time and returns the 1-based position of the first
    ''' character that breaks the mode, or 0 when none does. In mode 0, that is the first character
    ''' encoding to one Shift_JIS byte; in mode 1, it is the first that encodes to more. For "AＢ",
    ''' mode 0 returns 1 and mode 1 returns 2. An empty string, or any other mode, returns 0.
    ''' </summary>
    Private Function Chk_ZenString(ByVal PIstrChkstr As String, _
                                   ByVal PIintChktype As Integer) As Integer
        Dim wint As Integer
        Dim intCnt As Integer
        Dim intChkLen As Integer
        Dim objEuc As Encoding = Encoding.GetEncoding("Shift_JIS")
        wint = 0
        intChkLen = PIstrChkstr.Length
        For intCnt = 1 To intChkLen
            ' A byte count of 1 marks a half-width character; any larger count takes the Else
            ' branch.
            If objEuc.GetByteCount(Mid$(PIstrChkstr, intCnt, 1)) = 1 Then
                '全角モードの時は、一文字でもあったら半角あり
                If PIintChktype = 0 Then
                    wint = intCnt
                    Exit For
                End If
            Else
                '半角モードの時は、一文字でも全角が有ったら抜ける
                If PIintChktype = 1 Then
                    wint = intCnt
                    Exit For
                End If
            End If
        Next
        Return (wint)
    End Function
    Private Sub TextBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtharaikomi_ent_cd.KeyPress
        ' Swallows every key except 0–9 and Backspace. Text pasted into the box does not raise
        ' KeyPress, so it is not filtered here.
        If ((e.KeyChar < "0"c Or e.KeyChar > "9"c) And Not e.KeyChar = vbBack) Then
            e.Handled = True
        End If

    End Sub
    ''' <summary>
    ''' The same digit-only filter, for txtharaikomi_kanri_cd.
    ''' </summary>
    Private Sub TextBox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtharaikomi_kanri_cd.KeyPress
        If ((e.KeyChar < "0"c Or e.KeyChar > "9"c) And Not e.KeyChar = vbBack) Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' The same digit-only filter, for txtshiharai_kigen. That is why the deadline checks in
    ''' btnSubmit_Click need to reject only zero strings and blanks.
    ''' </summary>
    Private Sub TextBox3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtshiharai_kigen.KeyPress
        If ((e.KeyChar < "0"c Or e.KeyChar > "9"c) And Not e.KeyChar = vbBack) Then
            e.Handled = True
        End If

    End Sub
    Private Sub TextBox4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtokyaku_tracking_tel.KeyPress
        ' Like the digit filter, but it also lets '-', '(' and ')' through, so input such as
        ' "(03)1234-5678" can be typed.
        If ((e.KeyChar < "0"c Or e.KeyChar > "9"c) And Not e.KeyChar = vbBack) And e.KeyChar <> "-" And e.KeyChar <> "(" And e.KeyChar <> ")" Then
            e.Handled = True
        End If
    End Sub
    ''------------------------------------------------------------------------------------------------------------------
    ''　機能：Enter押下時フォーカス遷移
    ''　備考：（[ﾒｯｾｰｼﾞ名]）
    ''------------------------------------------------------------------------------------------------------------------
    Private Sub Form1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        ' Enter moves focus forward and Shift+Enter moves it back, wrapping around and visiting
        ' only tab stops. The test is for Shift alone, so Ctrl+Shift+Enter moves forward.
        If e.KeyCode = System.Windows.Forms.Keys.Enter Then
            Dim bNext As Boolean
            ' Keys typed in child controls reach this form-level handler only when the form's
            ' KeyPreview is on.
            bNext = Not (e.Modifiers = System.Windows.Forms.Keys.Shift)
            Me.SelectNextControl(Me.ActiveControl, bNext, True, True, True)
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Builds a SELECT on the four ID fields plus del_kbn = '0' and returns the first row, or
    ''' Nothing when no row matches; InitializeForm and btnSubmit_Click both rely on that Nothing.
    ''' The query object is disposed in Finally on success and on failure.
    ''' </summary>
    Public Function GetUsrLinMst() As DataRow
        Dim strSQL As StringBuilder = New StringBuilder
        Dim query As PreparedQuery = Nothing
        strSQL.AppendLine(" SELECT              ")
        strSQL.AppendLine(" *                   ")
        strSQL.AppendLine(" FROM  T070UsrLinMst    ")
        strSQL.AppendLine(" WHERE 1=1           ")
        ' Each ID is turned into a SQL literal by SqlHelper.GetSqlCharForString and appended
        ' straight into the statement text.
        strSQL.AppendLine(" AND com_member_id = " + SqlHelper.GetSqlCharForString(strMemberID))
        strSQL.AppendLine(" AND com_pc_id = " + SqlHelper.GetSqlCharForString(strPcID))
        strSQL.AppendLine(" AND login_group_id = " + SqlHelper.GetSqlCharForString(strGroup))
        strSQL.AppendLine(" AND login_user_id = " + SqlHelper.GetSqlCharForString(strLoginUserID))
        strSQL.AppendLine(" AND del_kbn = '0'")
        Try
            query = DataAccess.GetInstance().CreatePreparedQuery(strSQL.ToString())
            Return query.GetFirstRow()
        Catch ex As Exception
            Throw ex
        Finally
            If query IsNot Nothing Then
                query.Dispose()
            End If
        End Try

    End Function
    ''' <summary>
    ''' Overwrites all nine setting columns of the row matching the four ID fields and del_kbn =
    ''' '0'. It issues only an UPDATE, so it never creates a row.
    ''' </summary>
    Public Sub UpdUsrLinMst(ByVal argharaikomientcd As String, _
                            ByVal argharaikomikanricd As String, _
                            ByVal argshiharaikigen As String, _
                            ByVal argshiharaikigenflg As String, _
                            ByVal argseikyutaxkbn As String, _
                            ByVal argseikyutaxcalckbn As String, _
                            ByVal arghyojisyanm As String, _
                            ByVal argokyakutrackingtel As String, _
                            ByVal argTaxCalcKbnKeigen As String)
        Dim strSQL As StringBuilder = New StringBuilder
        Dim query As PreparedQuery = Nothing
        Dim dbAccess As DataAccess = DataAccess.GetInstance()
        ' The transaction is opened on the shared DataAccess instance before the statement is
        ' built. The Try block then commits it after a successful execute, or rolls it back and
        ' rethrows on any failure.
        dbAccess.BeginTransaction()
        strSQL.AppendLine(" UPDATE T070UsrLinMst SET")
        strSQL.AppendLine(" haraikomi_ent_cd = " + SqlHelper.GetSqlCharForString(argharaikomientcd))
        strSQL.AppendLine(" ,haraikomi_kanri_cd = " + SqlHelper.GetSqlCharForString(argharaikomikanricd))
        strSQL.AppendLine(" ,shiharai_kigen = " + SqlHelper.GetSqlCharForString(argshiharaikigen))
        strSQL.AppendLine(" ,shiharai_kigen_flg = " + SqlHelper.GetSqlCharForString(argshiharaikigenflg))
        strSQL.AppendLine(" ,seikyu_tax_kbn = " + SqlHelper.GetSqlCharForString(argseikyutaxkbn))
        strSQL.AppendLine(" ,seikyu_tax_calc_kbn = " + SqlHelper.GetSqlCharForString(argseikyutaxcalckbn))
        strSQL.AppendLine(" ,hyojisya_nm = " + SqlHelper.GetSqlCharForString(arghyojisyanm))
        strSQL.AppendLine(" ,okyaku_tracking_tel = " + SqlHelper.GetSqlCharForString(argokyakutrackingtel))
        strSQL.AppendLine(" ,reduced_tax_calc_kbn = " + SqlHelper.GetSqlCharForString(argTaxCalcKbnKeigen))
        ' This WHERE clause repeats GetUsrLinMst's filter, so the update targets the same row the
        ' form loaded.
        strSQL.AppendLine(" WHERE 1=1           ")
        strSQL.AppendLine(" AND com_member_id = " + SqlHelper.GetSqlCharForString(strMemberID))
        strSQL.AppendLine(" AND com_pc_id = " + SqlHelper.GetSqlCharForString(strPcID))
        strSQL.AppendLine(" AND login_group_id = " + SqlHelper.GetSqlCharForString(strGroup))
        strSQL.AppendLine(" AND login_user_id = " + SqlHelper.GetSqlCharForString(strLoginUserID))
        strSQL.AppendLine(" AND del_kbn = '0'")
        Try
            query = dbAccess.CreatePreparedQuery(strSQL.ToString())
            query.ExecuteNoQuery()
            dbAccess.Commit()
        Catch ex As Exception
            dbAccess.Rollback()
            Throw ex
        Finally
            If Not query Is Nothing Then
                query.Dispose()
            End If
        End Try
    End Sub
End Class
