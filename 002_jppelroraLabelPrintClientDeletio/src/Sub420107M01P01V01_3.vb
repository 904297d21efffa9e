' A dialog subform that changes the package count for one record, identified by the management
' number passed to the constructor, together with its scheduled date and time slot. The
' constructor stores the key and initial values. InitializeForm creates the DpcPlanTrxEntity
' service, fills in defaults and loads counts 2 to 99 into the combo. On a create click,
' CheckGroup runs CheckItem for the registered controls, and the values are then passed to
' ChangeYusoKosu. The dialog closes with OK only when that call returns True.
#Region " Option & Using "
Option Strict On
Option Explicit On
Option Compare Binary
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Controls
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Utility
Imports jp.pelrora.LabelPrintClient.Z01I01V01
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Forms
Imports jp.pelrora.LabelPrintClient.CommonInterface
#End Region

Public Class Sub420107M01P01V01_3
    Inherits BaseSubForm

#Region " Fields "
    Private m_KanriNo As String = String.Empty
    Private m_HaisoyoteiddYmd As String = String.Empty
    Private m_HaisoyoteitimeKbn As String = String.Empty
    Private service As DpcPlanTrxEntity = Nothing
    Private StartMode As Integer = 0
    Private m_YumailMatomeMode As Boolean = False

    Private Const DataName As String = "発送予定"
#End Region

#Region " Constructor "

    Public Sub New(ByVal argKanriNo As String, ByVal argHaisoyoteiddYmd As String, ByVal argHaisoyoteitimeKbn As String, ByVal argStartMode As Integer, ByVal argYumailMatomeMode As Boolean)
        MyBase.New()

        'この呼び出しはデザイナーで必要です。
        Me.InitializeComponent()
        Me.m_KanriNo = argKanriNo
        ' Date and time-slot arguments must not be Nothing, because Trim is called on them. A
        ' whitespace-only date becomes empty here, so InitializeForm replaces it with the database
        ' date.
        Me.m_HaisoyoteiddYmd = argHaisoyoteiddYmd.Trim
        Me.m_HaisoyoteitimeKbn = argHaisoyoteitimeKbn.Trim
        Me.StartMode = argStartMode
        Me.m_YumailMatomeMode = argYumailMatomeMode
    End Sub
#End Region

#Region " Initialize "

    Protected Overrides Sub Initialize()
        MyBase.Initialize()

        ' CheckItem picks its check by Id for the date box and the combo. btnCreate has no case
        ' there, so it always passes.
        m_Controls.Add(Me.txtHAISOYOTEIDD_YMD)
        m_Controls.Add(Me.cmbYusoKosu)
        m_Controls.Add(Me.btnCreate)
    End Sub

    Protected Overrides Sub InitializeForm()
        MyBase.InitializeForm()

        ' Only this line creates the service, so InitializeForm must run before btnCreate_Click
        ' can use it.
        service = New DpcPlanTrxEntity()

        Me.lblDataCnt.Text = "1"

        If Me.m_HaisoyoteiddYmd.Equals(String.Empty) Then
            Me.m_HaisoyoteiddYmd = Me.service.GetDBDate
        End If

        Me.txtHAISOYOTEIDD_YMD.Text = Me.m_HaisoyoteiddYmd

        '入力規制リストに2 ～ 99を設定
        Dim strItems As New DropDownItems()
        ' Each item uses the same string as key and text. The default "2" matches the fallback
        ' count in btnCreate_Click.
        For i As Integer = 2 To 99
            strItems.Add(i.ToString, i.ToString)
        Next
        Me.cmbYusoKosu.SetItems(strItems)
        Me.cmbYusoKosu.SelectedValue = "2"

        ' Any value other than "01", including an empty one, selects slot 02.
        If Me.m_HaisoyoteitimeKbn.Equals("01") Then
            Me.rdoHAISOYOTEITIME_KBN_01.Checked = True
        Else
            Me.rdoHAISOYOTEITIME_KBN_02.Checked = True
        End If

        Me.txtHAISOYOTEIDD_YMD.Focus()
    End Sub
#End Region

#Region " Check "
    Protected Overrides Function CheckItem(ByVal argControl As IControlEx) As Boolean
        Select Case argControl.Id
            Case Me.txtHAISOYOTEIDD_YMD.Id
                If String.IsNullOrEmpty(Me.txtHAISOYOTEIDD_YMD.Text.Trim) Then
                    MessageBox.Show(MessageManger.GetMessage("E0742019001", "発送予定日時"), "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Return False
                End If
            Case Me.cmbYusoKosu.Id
                ' When no list item is selected, the typed text is assigned as the value, so
                ' typing "5" selects item 5.
                If String.IsNullOrEmpty(Core.ReplaceNullValueAsString(Me.cmbYusoKosu.SelectedValue, String.Empty)) Then
                    If Me.cmbYusoKosu.Text.Equals(String.Empty) Then
                        MessageBox.Show(MessageManger.GetMessage("E0742019001", "複数個口数"), "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        Return False
                    End If
                    Me.cmbYusoKosu.SelectedValue = Me.cmbYusoKosu.Text
                    ' If assigning the text still leaves no selected value, the text is cleared
                    ' and the check fails without a message.
                    If String.IsNullOrEmpty(Core.ReplaceNullValueAsString(Me.cmbYusoKosu.SelectedValue, String.Empty)) Then
                        Me.cmbYusoKosu.Text = String.Empty
                        Return False
                    End If
                End If
        End Select

        Return True

    End Function
#End Region

#Region " Event "

    Private Sub cmbYusoKosu_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles cmbYusoKosu.KeyPress
        ' Keys below 32 (such as Backspace, 8) and above 126 pass through unchanged. Printable
        ' ASCII is limited to the digits 48 to 57, so "a" (97) is blocked.
        If Asc(e.KeyChar) < 32 OrElse 126 < Asc(e.KeyChar) Then
        Else
            If Asc(e.KeyChar) < 48 OrElse 57 < Asc(e.KeyChar) Then
                e.Handled = True
            End If
        End If
    End Sub

    Private Sub btnCreate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCreate.Click
        Dim yusoKosu As Integer = 2

        If Not Me.CheckGroup() Then
            Exit Sub
        End If

        ' yusoKosu stays 2 when nothing is selected. Otherwise it is parsed from a list value
        ' between 2 and 99.
        If Not String.IsNullOrEmpty(Core.ReplaceNullValueAsString(Me.cmbYusoKosu.SelectedValue, String.Empty)) Then
            yusoKosu = Integer.Parse(Core.ReplaceNullValueAsString(Me.cmbYusoKosu.SelectedValue, String.Empty))
        End If

        ' Slashes are removed, so "yyyy/MM/dd" becomes "yyyyMMdd", the form the date picker
        ' writes. The slot is sent as "01" or "02". On False, DialogResult is not set, so the
        ' dialog stays open.
        If Me.service.ChangeYusoKosu(Me.m_KanriNo _
                                   , Me.txtHAISOYOTEIDD_YMD.Text.Replace("/", String.Empty) _
                                   , IIf(Me.rdoHAISOYOTEITIME_KBN_01.Checked = True, "01", "02").ToString _
                                   , yusoKosu _
                                   , Me.StartMode _
                                   , Me.m_YumailMatomeMode) Then
            MessageBox.Show(MessageManger.GetMessage("I0742010013", "個口数の更新"), "情報", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Me.DialogResult = DialogResult.OK
        End If
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.DialogResult = DialogResult.Cancel
    End Sub

    Private Sub btnHAISOYOTEIDD_YMD_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnHAISOYOTEIDD_YMD.Click
        Using SubDateForm As New SubDateForm()
            If SubDateForm.ShowDialog = Windows.Forms.DialogResult.OK Then
                ' The picked date is written without separators.
                Me.txtHAISOYOTEIDD_YMD.Text = SubDateForm.SelectDate.ToString("yyyyMMdd")
            End If
        End Using
    End Sub

#End Region

End Class
