' Declares the designer-managed half of a partial form class derived from BaseForm. It holds the
' Dispose override, the WithEvents fields for the form's check boxes, drop-downs, text, date and
' masked inputs, function buttons, labels, panels, group boxes and a timer, and the constants and
' private fields that the class's other members share. Three screen ID constants pair by suffix
' with three screen name constants. The state fields carry flags, tables and counters between
' event handlers, and none is initialised here, so each starts as Nothing, False or 0.
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Configuration
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Components
Imports jp.pelrora.LabelPrintClient.Z01I01V01.ExceptionManagement
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Utility
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Enums
Imports jp.pelrora.LabelPrintClient.H06P01V01.Const
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Forms

Imports jp.pelrora.LabelPrintClient.H01P01V01.Enums
Imports jp.pelrora.LabelPrintClient.H01P01V01.Components
Imports jp.pelrora.LabelPrintClient.H02P01V01.Components
Imports jp.pelrora.LabelPrintClient.H06P01V01.Components
Imports jp.pelrora.LabelPrintClient.H06P01V01
Imports jp.pelrora.LabelPrintClient.P01P01V02.Common

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class CustomerDataInquiryForm
    Inherits jp.pelrora.LabelPrintClient.Z01I01V01.Forms.BaseForm

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Try/Finally makes the base form's Dispose run even when disposing the component
        ' container throws.
        Try
            ' When disposing is False the call comes from finalization, so the managed container
            ' is left alone; a container that was never created is skipped.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' The base form releases its own resources last, after this form's components.
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Windows フォーム デザイナで必要です。
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets any member of this partial class handle these controls' events with a
    ''' Handles clause. Each field stays Nothing until a control is assigned, and reassigning it
    ''' moves those handlers to the new instance.
    ''' </summary>
    Friend WithEvents chkHOREI_SBT1 As Z01I01V01.Controls.CheckBoxEx
    Friend WithEvents lblHAITATSUSHITEI_ZON_KBN1 As Z01I01V01.Controls.LabelEx
    Friend WithEvents cmbHAITATSUSHITEI_ZON_KBN1 As Z01I01V01.Controls.DropDown
    Friend WithEvents chkKAKITOME_SECURITY_SBT2_0 As Z01I01V01.Controls.CheckBoxEx
    Friend WithEvents chkHOREI_SBT0 As Z01I01V01.Controls.CheckBoxEx
    Friend WithEvents chkMOTOCHAKU_SBT1 As Z01I01V01.Controls.CheckBoxEx
    Friend WithEvents chkMOTOCHAKU_SBT0 As Z01I01V01.Controls.CheckBoxEx
    Friend WithEvents chkYUBIN_SBT0 As Z01I01V01.Controls.CheckBoxEx
    Friend WithEvents lblSHIWAKE_NO As Z01I01V01.Controls.LabelEx
    Friend WithEvents txtSHIWAKE_NO_TO As Z01I01V01.Controls.EditText
    Friend WithEvents txtSHIWAKE_NO_FR As Z01I01V01.Controls.EditText
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents lblTODOKE_GROUP_NM As Z01I01V01.Controls.LabelEx
    Friend WithEvents btnKOSHIN_YMD As Z01I01V01.Controls.FunctionButton
    Friend WithEvents lblKOSHIN_YMD As Z01I01V01.Controls.LabelEx
    Friend WithEvents lblTODOKE_GROUP_CD As Z01I01V01.Controls.LabelEx
    Friend WithEvents txtTODOKE_GROUP_CD As Z01I01V01.Controls.EditText
    Friend WithEvents txtKOSHIN_YMD As Z01I01V01.Controls.EditText
    Friend WithEvents btnTODOKE_GROUP_CD As Z01I01V01.Controls.FunctionButton
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents lblSAKI_COM_MEMBER_ID As Z01I01V01.Controls.LabelEx
    Friend WithEvents lblKOKYAKU_NM As Z01I01V01.Controls.LabelEx
    Friend WithEvents txtKOKYAKU_NM As Z01I01V01.Controls.EditText
    Friend WithEvents btnKOKYAKU_NM As Z01I01V01.Controls.FunctionButton
    Friend WithEvents txtYMD_TO As Z01I01V01.Controls.EditDate
    Friend WithEvents cmbLOGIN_USER_ID As Z01I01V01.Controls.DropDown
    Friend WithEvents cmbMoto_commember_id As Z01I01V01.Controls.DropDown
    Friend WithEvents cmbSaki_com_member_id As Z01I01V01.Controls.DropDown
    Friend WithEvents txtKOKYAKU_ZIP As Z01I01V01.Controls.MaskedEditText
    Friend WithEvents btnYMD_FR As Z01I01V01.Controls.FunctionButton
    Friend WithEvents btnYMD_TO As Z01I01V01.Controls.FunctionButton
    Friend WithEvents lblRowCnt As Z01I01V01.Controls.LabelEx
    Friend WithEvents lblSelectedCnt As Z01I01V01.Controls.LabelEx
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents chkYUBIN_SBT8 As Z01I01V01.Controls.CheckBoxEx
    Friend WithEvents chkYUBIN_SBT7 As Z01I01V01.Controls.CheckBoxEx
    Friend WithEvents chkYUBIN_SBT9 As Z01I01V01.Controls.CheckBoxEx
    Friend WithEvents chkHAITATSUSHITEI_SBT4 As Z01I01V01.Controls.CheckBoxEx
    Friend WithEvents chkHAITATSUSHITEI_SBT2 As Z01I01V01.Controls.CheckBoxEx
    Friend WithEvents chkHAITATSUSHITEI_SBT3 As Z01I01V01.Controls.CheckBoxEx
    Friend WithEvents cmbErrorKbn As Z01I01V01.Controls.DropDown
    Friend WithEvents LabelEx4 As Z01I01V01.Controls.LabelEx
    ''' <summary>
    ''' A Windows Forms timer raises Tick on the UI thread, so its handler can touch these controls
    ''' directly.
    ''' </summary>
    Friend WithEvents Timer1 As System.Windows.Forms.Timer

#Region "定数宣言"
    ' 画面IDと画面名称の変換テーブル
    Public Const FORM_ID_0 As String = "420107M01P01V01"            '' 発送予定データ一覧
    ''' <summary>
    ''' Each ID adds a suffix to FORM_ID_0 and pairs with the FORM_NM constant of the same suffix;
    ''' for example, FORM_ID_2 goes with FORM_NM_2.
    ''' </summary>
    Public Const FORM_ID_1 As String = "420107M01P01V01_1"               '' 発送予定データ一覧（出荷先発行）
    Public Const FORM_ID_2 As String = "420107M01P01V01_2"              '' 発送予定データ一覧（R-PS連携）

    Public Const FORM_NM_0 As String = "発送予定データ一覧"               '' 発送予定データ一覧
    Public Const FORM_NM_1 As String = "発送予定データ一覧（出荷先発行）" '' 発送予定データ一覧（出荷先発行）
    Public Const FORM_NM_2 As String = "発送予定データ一覧（R-PS連携）"   '' 発送予定データ一覧（R-PS連携）
#End Region

#Region " 変数定義 "

    ''' <summary>
    ''' Nothing until a table is assigned, so readers must allow for an empty reference.
    ''' </summary>
    Private _OriginalData As DataTable   '取込日の基になる取込データ

    'frmComPrintLbl 出荷管理指示書選択画面
    Private selectedComPrintNo As String
    ''' <summary>
    ''' Filled together with selectedComPrintNo; both start as Nothing.
    ''' </summary>
    Private selectedComPrintName As String

    Private tsuiseki_no_torikomi_flg As String

    'ごみボタンからの画面遷移の場合、True
    Private gomiFlg As Boolean

    'ごみボタンからの呼び出し画面かつ検索ボタン押下後、True
    Private gomiSerchFlg As Boolean

    '出荷管理指示書印刷を行った場合、True
    Private PrintFlg As Boolean

    '新詳細画面の再検索を行った場合、True
    Private PrintFlg1 As Boolean

    ''' <summary>
    ''' Both helpers are Nothing until created, so any call through them before then raises
    ''' NullReferenceException.
    ''' </summary>
    Private service As DpcPlanTrxEntity   'Entity
    Private fnc As ShipmentSearchFunctions        'Function

    ''' <summary>
    ''' Integer default 0 until a mode is set.
    ''' </summary>
    Private m_startMode As Integer
    Private isUpdate As Boolean
    Private isPrint As Boolean

    Private PrintSelected As Boolean

    Private _SetupOkurijyoGroupList As Boolean

#End Region


#Region " 定数定義 "
    ' 機能ID
    Public Const MAIN_PG_ID As String = "420107M01P01V01"
    ''' <summary>
    ''' These function IDs are strings, so they are compared as text, not numerically; MAIN_PG_ID
    ''' has the same value as FORM_ID_0.
    ''' </summary>
    Public Const Kosin_PG_ID As String = "2"
    Public Const Sakujo_PG_ID As String = "3"
    Public Const Modosi_PG_ID As String = "4"
    Public Const NetShokai_PG_ID As String = "5"
    Public Const KariHiki_PG_ID As String = "6"
    Public Const Print_PG_ID As String = "7"

    '新規・更新に使用する区分定数
    Public Const Kosin_Kbn As String = "2"
    ''' <summary>
    ''' Kosin_Kbn and Sakujo_Kbn carry the same values as Kosin_PG_ID and Sakujo_PG_ID, "2" and "3".
    ''' </summary>
    Public Const Sakujo_Kbn As String = "3"
#End Region

#Region "M01P01V01 出荷区分⇒新送付先情報の発行元を更新"
    ''' <summary>
    ''' A single statement declares two Boolean fields, both False until set.
    ''' </summary>
    Private SyukaSakiUser, SyukaSakiMember As Boolean
#End Region

#Region "M01P01V01_1 送り状印字"
    Private m_DaibikiMatome As String               '代引統合
    ''' <summary>
    ''' Both tables, like m_DaibikiMatome, start as Nothing.
    ''' </summary>
    Private m_YuMailMatomePrintNo As DataTable      'ゆうメール取り込み情報
    Private m_PrtLblCnfMstData As DataTable         '印刷機種
#End Region

#Region "M01P01V01_2 R-PS連携"
    ''' <summary>
    ''' These three switches start as False.
    ''' </summary>
    Private m_IraisakiEnabled As Boolean
    Private m_Kanshi As Boolean
    Private m_UnchinKahi As Boolean

    ''' <summary>
    ''' The counters start at 0 and are Integer, so they stay within its 32-bit range.
    ''' </summary>
    Private m_UnchinCount As Integer
    Private m_UnchinSuccess As Integer
    Private m_UnchinError As Integer
#End Region

End Class
