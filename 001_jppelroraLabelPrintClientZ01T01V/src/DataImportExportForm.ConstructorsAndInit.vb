' Sets up a form driven by three strings: an in/out type, a data type and a program ID. The
' parameterless constructor fills these with fixed sample values and sample login details. The
' three-argument constructor takes them from the caller. Both constructors stop early when
' SystemContext.Initialize returns False. The overridden Initialize checks for Excel and creates
' the query and check-data objects. It then sets the title and labels from SystemContext and
' registers input controls in m_Controls, with the set of controls chosen by the in/out and data
' types.
Imports Byd.Connection
Imports jp.pelrora.LabelPrintClient.Z01I01V01
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Configuration
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Constants
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Forms
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Utility
Imports System.Data.SqlClient
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Entities
Imports Microsoft.Office.Interop
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Data
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Controls
Imports jp.pelrora.LabelPrintClient.Z01T01V02.Util
Imports System.Drawing.Image

Imports System.Drawing.Imaging
Imports System.Runtime.InteropServices
Imports System.Configuration
Imports jp.pelrora.GrapeCity.ActiveReports


Imports SHRJIS_DLL = YPRFileConvert.SHRJIS_DLL

Partial Public Class DataImportExportForm
    Inherits jp.pelrora.LabelPrintClient.Z01I01V01.Forms.BaseSubForm


#Region "　メンバ変数"

    ''' <summary>
    ''' Initialize compares these three strings by exact text ("1", "2"), so any other value,
    ''' including empty, matches no branch there.
    ''' </summary>
    Private m_InOutType As String = String.Empty
    Private m_DataType As String = String.Empty
    Private m_ProgramId As String = String.Empty

    Private m_file_filter As String = String.Empty
    Private importWithConfirm As Boolean = False
    Private saveConfirmSelectValue As Boolean = False

    ''' <summary>
    ''' Starts True and is only cleared by the Excel probe in Initialize, so it reads True until
    ''' Initialize has run.
    ''' </summary>
    Private IsExcelInstall As Boolean = True

    Private m_Filter As String = String.Empty
    Private m_Path As String = String.Empty
    ''' <summary>起動者機能</summary>
    Public StartMode As Integer = 0

    Private Zenkokuflg As Boolean = False

    Private Chyokuflg As Boolean = False

    Friend _piImportCnt As Integer = -1

#End Region


#Region "　コンストラクタ・デストラクタ"

    ''' <summary>
    ''' クラスの新しいインスタンスを初期化します。
    ''' </summary>
    Public Sub New()
        ' この呼び出しはデザイナーで必要です。
        InitializeComponent()

        Dim flg As Boolean = jp.pelrora.LabelPrintClient.Z01I01V01.Configuration.SystemContext.Initialize

        ' On failure the constructor returns before any field or context value is set, leaving
        ' m_InOutType and m_DataType empty. Initialize then picks no title and registers only the
        ' filter and path controls.
        If Not flg Then
            Exit Sub
        End If

        '各種必要項目の初期化
        jp.pelrora.LabelPrintClient.Z01I01V01.Configuration.SystemContext.ComMemberID = "001"
        ' These fixed IDs and names are what Initialize later shows in the member, group and user
        ' labels.
        jp.pelrora.LabelPrintClient.Z01I01V01.Configuration.SystemContext.ComPcID = "001"
        jp.pelrora.LabelPrintClient.Z01I01V01.Configuration.SystemContext.LoginGroupID = "001"
        jp.pelrora.LabelPrintClient.Z01I01V01.Configuration.SystemContext.LoginGroupNM = "サンプルグループ"
        jp.pelrora.LabelPrintClient.Z01I01V01.Configuration.SystemContext.LoginUserNM = "山田　太郎"
        jp.pelrora.LabelPrintClient.Z01I01V01.Configuration.SystemContext.LoginUserID = "testuser"


        '検索種別
        m_InOutType = "1"
        m_DataType = "1"
        ' The program ID is built from the data type, so data type "1" gives "w_test_prc1".
        m_ProgramId = "w_test_prc" & m_DataType

    End Sub

    ''' <summary>
    ''' クラスの新しいインスタンスを初期化します。
    ''' </summary>
    Public Sub New(ByVal argInOutType As String, ByVal argDataType As String, ByVal argProgramId As String)
        ' この呼び出しはデザイナーで必要です。
        InitializeComponent()

        Dim flg As Boolean = jp.pelrora.LabelPrintClient.Z01I01V01.Configuration.SystemContext.Initialize

        If Not flg Then
            Exit Sub

        End If

        '検索種別
        m_InOutType = argInOutType
        ' Arguments are stored as given, with no check that they are "1" or "2".
        m_DataType = argDataType
        m_ProgramId = argProgramId

    End Sub

#End Region


#Region "　初期処理"

    ''' <summary>
    ''' 初期処理
    ''' [　詳細　]
    ''' </summary>
    Protected Overrides Sub Initialize()

        '初期処理
        MyBase.Initialize()


        'Excel使用確認
        Try
            ' CreateObject finds Excel through its ProgID and throws when none is registered.
            CreateObject("Excel.Application")
        Catch ex As Exception
            ' Any exception from the probe counts as "no Excel", not only a missing registration.
            IsExcelInstall = False 'Excelが存在しない場合
        End Try

        '画面共通システム
        fnc = New LabelPrintQueries

        '確認データクラスインスタンス生成
        m_KakuninData = New KakuniDefData()


        '*************************************************
        '　画面制御
        '*************************************************

        If m_InOutType = "1" Then
            ' An in/out type other than "1" or "2" leaves m_ProgramName as it was, so the title
            ' and TitleLabel get that value.
            m_ProgramName = FORM_NM_IN
        ElseIf m_InOutType = "2" Then
            m_ProgramName = FORM_NM_OUT
        End If

        '画面タイトル
        Me.Text = m_ProgramName

        m_FormID = "420107Z01T01V02"


        'ラベル表示
        TitleLabel.Text = m_ProgramName
        ' IIf evaluates both branches and then picks one: a non-empty m_Member is shown; otherwise
        ' SystemContext.ComMemberID is shown.
        lblMemberID.Text = "会員ID：" & IIf(m_Member = String.Empty, jp.pelrora.LabelPrintClient.Z01I01V01.Configuration.SystemContext.ComMemberID, m_Member).ToString

        ' Trim makes a group ID of only spaces count as no group.
        If String.IsNullOrEmpty(jp.pelrora.LabelPrintClient.Z01I01V01.Configuration.SystemContext.LoginGroupID.Trim) Then
            'グループなしはグループ表示せず、ユーザー部分を上につめる
            lblGroup.Text = ""
            ' Moves the user label up 25 pixels into the space left by the blank group label.
            lblUserNM.Location = New Point(lblUserNM.Location.X, lblUserNM.Location.Y - 25)
        Else
            lblGroup.Text = "グループ：" & jp.pelrora.LabelPrintClient.Z01I01V01.Configuration.SystemContext.LoginGroupNM
        End If
        lblUserNM.Text = "ユーザー：" & jp.pelrora.LabelPrintClient.Z01I01V01.Configuration.SystemContext.LoginUserNM

        ' The filter and path controls are always registered, whatever the in/out and data types
        ' are.
        m_Controls.Add(cmbFilter)
        m_Controls.Add(txtPath)

        ' The date, category and member controls are added only for in/out type "1" together with
        ' data type "1" or "2"; every other combination registers just the two controls above.
        If m_InOutType = "1" Then
            If m_DataType = "1" _
            OrElse m_DataType = "2" Then

                m_Controls.Add(cmbHasoBi)
                m_Controls.Add(txtHasoBi)
                m_Controls.Add(ShipDeadlineDropDown)
                m_Controls.Add(txtSyukaBi)
                m_Controls.Add(cmbTochakuBi)
                m_Controls.Add(txtTochakuBi)
                m_Controls.Add(cmbYubinKbn)
                m_Controls.Add(cmbYubinKbnR)
                m_Controls.Add(cmbHoreiKbn)
                m_Controls.Add(cmbHoreiKbnR)
                m_Controls.Add(cmbMotochakuKbn)
                m_Controls.Add(cmbMotochakuKbnR)
                m_Controls.Add(cmbKakitome)
                m_Controls.Add(cmbKakitomeR)
                m_Controls.Add(cmbOkuriKbn)
                m_Controls.Add(cmbOkuriKbnR)

                m_Controls.Add(cmbSakiMember)
                m_Controls.Add(cmbSakiMemberR)
            End If

        End If

    End Sub

#End Region


End Class
