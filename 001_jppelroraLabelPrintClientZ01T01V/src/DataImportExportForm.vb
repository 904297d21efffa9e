Imports jp.pelrora.LabelPrintClient.Z01I01V01.BizLogic
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Controls
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Forms
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Common
Imports jp.pelrora.LabelPrintClient.Z00I00V01.Common
Imports jp.pelrora.LabelPrintClient.Z00I00V01.Forms

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class DataImportExportForm
    Inherits jp.pelrora.LabelPrintClient.Z01I01V01.Forms.BaseSubForm

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            ' Managed components are released only when disposing is True; on the finalizer path
            ' other managed objects must not be touched.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' Runs in Finally so the base form still releases its own resources even if disposing
            ' the components throws.
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Windows フォーム デザイナで必要です。
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets event handlers bind to these controls with Handles clauses, so renaming a
    ''' field also means renaming it wherever those clauses refer to it.
    ''' </summary>
    Friend WithEvents EditText4 As jp.pelrora.LabelPrintClient.Z01I01V01.Controls.EditText
    ''' <summary>
    ''' The drop-downs come in pairs sharing a base name, one plain and one ending in R (cmbKakitome
    ''' and cmbKakitomeR, cmbOkuriKbn and cmbOkuriKbnR, cmbSakiMember and cmbSakiMemberR, and the
    ''' Yubin, Horei and Motochaku pairs), so an edit to one control of a pair usually needs
    ''' checking against its partner.
    ''' </summary>
    Friend WithEvents LabelEx6 As jp.pelrora.LabelPrintClient.Z01I01V01.Controls.LabelEx
    Friend WithEvents EditText3 As jp.pelrora.LabelPrintClient.Z01I01V01.Controls.EditText
    Friend WithEvents LabelEx5 As jp.pelrora.LabelPrintClient.Z01I01V01.Controls.LabelEx
    Friend WithEvents EditText2 As jp.pelrora.LabelPrintClient.Z01I01V01.Controls.EditText
    Friend WithEvents LabelEx2 As jp.pelrora.LabelPrintClient.Z01I01V01.Controls.LabelEx
    Friend WithEvents CheckBoxEx2 As jp.pelrora.LabelPrintClient.Z01I01V01.Controls.CheckBoxEx
    Friend WithEvents CheckBoxEx1 As jp.pelrora.LabelPrintClient.Z01I01V01.Controls.CheckBoxEx
    ''' <summary>
    ''' These three Label fields are plain Windows Forms labels, not the LabelEx control used by
    ''' LabelEx2, LabelEx5 and LabelEx6.
    ''' </summary>
    Friend WithEvents lblUserNM As System.Windows.Forms.Label
    Friend WithEvents lblMemberID As System.Windows.Forms.Label
    Friend WithEvents lblGroup As System.Windows.Forms.Label
    Friend WithEvents TitleLabel As System.Windows.Forms.Label
    Friend WithEvents grpFilter As System.Windows.Forms.GroupBox
    Friend WithEvents lblPath As System.Windows.Forms.Label
    ''' <summary>
    ''' txtPath and btnPath sit beside lblPath, and both of the file dialogs below can supply the
    ''' path text.
    ''' </summary>
    Friend WithEvents txtPath As jp.pelrora.LabelPrintClient.Z01I01V01.Controls.EditText
    Friend WithEvents btnPath As System.Windows.Forms.Button
    Friend WithEvents btnOk As jp.pelrora.LabelPrintClient.Z01I01V01.Controls.FunctionButton
    Friend WithEvents btnCancel As jp.pelrora.LabelPrintClient.Z01I01V01.Controls.FunctionButton
    ''' <summary>
    ''' OpenFileDialog only lets the user pick an existing file, while SaveFileDialog1 lets the user
    ''' name a file that may not exist yet, which fits the separate import and output titles.
    ''' </summary>
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents pnlCommon As System.Windows.Forms.Panel
    ''' <summary>
    ''' cmbFilter is declared as a field of its own, so it is reached directly even though grpFilter
    ''' is also a field.
    ''' </summary>
    Friend WithEvents cmbFilter As jp.pelrora.LabelPrintClient.Z01I01V01.Controls.DropDown
    Friend WithEvents SaveFileDialog1 As System.Windows.Forms.SaveFileDialog
    ''' <summary>
    ''' cGrpConfirm is a CollapseGroupBox and CollapsePanel1 is a separate Panel field, so each can
    ''' be reached by name whatever their nesting.
    ''' </summary>
    Friend WithEvents cGrpConfirm As jp.pelrora.LabelPrintClient.Z01I01V01.Controls.CollapseGroupBox
    Friend WithEvents CollapsePanel1 As System.Windows.Forms.Panel
    Friend WithEvents cmbKakitomeR As jp.pelrora.LabelPrintClient.Z01I01V01.Controls.DropDown
    Friend WithEvents cmbOkuriKbn As jp.pelrora.LabelPrintClient.Z01I01V01.Controls.DropDown
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents cmbKakitome As jp.pelrora.LabelPrintClient.Z01I01V01.Controls.DropDown
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents cmbMotochakuKbnR As jp.pelrora.LabelPrintClient.Z01I01V01.Controls.DropDown
    Friend WithEvents cmbHoreiKbnR As jp.pelrora.LabelPrintClient.Z01I01V01.Controls.DropDown
    Friend WithEvents cmbYubinKbnR As jp.pelrora.LabelPrintClient.Z01I01V01.Controls.DropDown
    ''' <summary>
    ''' Each of the three date fields, txtTochakuBi, txtSyukaBi and txtHasoBi, is an EditDate
    ''' declared next to its own FunctionButton.
    ''' </summary>
    Friend WithEvents txtTochakuBi As jp.pelrora.LabelPrintClient.Z01I01V01.Controls.EditDate
    Friend WithEvents btnTochakuBi As jp.pelrora.LabelPrintClient.Z01I01V01.Controls.FunctionButton
    Friend WithEvents txtSyukaBi As jp.pelrora.LabelPrintClient.Z01I01V01.Controls.EditDate
    Friend WithEvents btnSyukaBi As jp.pelrora.LabelPrintClient.Z01I01V01.Controls.FunctionButton
    Friend WithEvents txtHasoBi As jp.pelrora.LabelPrintClient.Z01I01V01.Controls.EditDate
    Friend WithEvents btnHasoBi As jp.pelrora.LabelPrintClient.Z01I01V01.Controls.FunctionButton
    Friend WithEvents cmbMotochakuKbn As jp.pelrora.LabelPrintClient.Z01I01V01.Controls.DropDown
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents cmbHoreiKbn As jp.pelrora.LabelPrintClient.Z01I01V01.Controls.DropDown
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents cmbYubinKbn As jp.pelrora.LabelPrintClient.Z01I01V01.Controls.DropDown
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents cmbTochakuBi As jp.pelrora.LabelPrintClient.Z01I01V01.Controls.DropDown
    Friend WithEvents Label3 As System.Windows.Forms.Label
    ''' <summary>
    ''' ShipDeadlineDropDown is the only drop-down here whose name does not start with cmb.
    ''' </summary>
    Friend WithEvents ShipDeadlineDropDown As jp.pelrora.LabelPrintClient.Z01I01V01.Controls.DropDown
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents cmbHasoBi As jp.pelrora.LabelPrintClient.Z01I01V01.Controls.DropDown
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents cmbOkuriKbnR As jp.pelrora.LabelPrintClient.Z01I01V01.Controls.DropDown
    Friend WithEvents cmbSakiMemberR As jp.pelrora.LabelPrintClient.Z01I01V01.Controls.DropDown
    Friend WithEvents cmbSakiMember As jp.pelrora.LabelPrintClient.Z01I01V01.Controls.DropDown
    Friend WithEvents lblSakiMember As System.Windows.Forms.Label

#Region "変数定義"

    ''' <summary>
    ''' Holds the same value as SyoriNM below, so a change to one leaves the two different unless
    ''' both are edited.
    ''' </summary>
    Public Const FORM_ID As String = "420107Z01T01V02"
    ''' <summary>
    ''' Title text meaning "data import", with FORM_NM_OUT meaning "data output" beside it.
    ''' </summary>
    Public Const FORM_NM_IN As String = "データ取込"
    ''' <summary>
    ''' Both title constants are Public Const, so their values are built into any other assembly
    ''' that reads them, and changing one means rebuilding that assembly too.
    ''' </summary>
    Public Const FORM_NM_OUT As String = "データ出力"

    ''' <summary>
    ''' Starts as Nothing, so it must be assigned before any query goes through it.
    ''' </summary>
    Private fnc As LabelPrintQueries

    ''' <summary>
    ''' These string fields start as Nothing, not as empty strings, until something assigns them.
    ''' </summary>
    Private m_Member As String
    Private m_UserID As String
    Private m_GroupID As String
    Private m_ProgramName As String
    Private m_FormID As String
    ''' <summary>
    ''' Starts as Nothing, like the other object fields in this region, until it is assigned.
    ''' </summary>
    Private m_KakuninData As KakuniDefData

    '***********************************************
    ' Import process
    '***********************************************
    Private _fileImport As COM_FILE_CONVERT

    ''' <summary>
    ''' Holds the waitingForm; until one is assigned it is Nothing, so using it before then raises a
    ''' NullReferenceException.
    ''' </summary>
    Private m_status_Bar As waitingForm

    ''' <summary>
    ''' Being Private, this constant is visible only inside the class, while FORM_ID with the same
    ''' text is Public and is the one other classes can read.
    ''' </summary>
    Private Const SyoriNM As String = "420107Z01T01V02"

#End Region

End Class
