' Exports data to a file and reports the outcome to the user, with all the work started from the
' constructor. The constructor fills the field caches (code lists, heading rows, print-number
' settings, a user-match flag), opens the shared data connection, keeps the waiting form and then
' calls ProcessStart. ProcessStart runs PutOutData and shows an information or error dialog from
' its result and m_message. Its Finally block always closes and disposes the waiting form through
' the owner form's Invoke, so that form must be assigned before ProcessStart runs.
Option Strict Off
Option Explicit On

Imports jp.pelrora.LabelPrintClient.Z01I01V01
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Configuration
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Entity
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Utility

Imports Excel = Microsoft.Office.Interop.Excel

Partial Public Class COM_FILE_OUT

    Private m_DataAccess As Byd.Connection.DataAccess
    Private m_argFilter As String
    Private m_argFilePath As String '出力先パス格納
    Private m_argPath As String
    Private m_argDataCD As String
    Private m_argRecordLen As Integer
    Private m_argDataType As String
    Private m_argTblNM As String
    Private m_argBatNO As String
    Private m_updataFG As Boolean = False
    Private m_argHeaderUMU As String
    Private m_argProcess_id As String
    ''' <summary>
    ''' Error text set during output; when it is non-empty, ProcessStart shows it instead of the
    ''' default error message.
    ''' </summary>
    Private m_message As String
    ''' <summary>
    ''' Only the value 0 makes the constructor run the user-list check that can set SyukaSakiUser.
    ''' </summary>
    Private m_startMode As Integer = 0
    ''' <summary>
    ''' Stays False unless startMode is 0 and a user-list row matches the current member, PC and
    ''' login user.
    ''' </summary>
    Private SyukaSakiUser As Boolean = False
    Private m_Encoding As String '文字コード設定値
    Private m_Data_form As String  'データ形式設定値
    Private m_Header_umn As String 'ヘッダー有無設定値
    Private m_Kaigyo_Kbn As String '改行区分設定値
    Private m_Data_type As String 'データ型
    Private m_argKugiri As String '区切り文字
    Private m_argKakomi As String '囲み文字
    Private m_argKaigyo As String '改行を表す文字列
    Private m_argNumber_boxed_kbn As String '番号を付加する/しない
    Private m_OutputMeisai As String
    Private m_FormatSbt As String
    Private _outputEntity As FileOutEntity
    Private m_hHaitatsushiteiZonKbnList As Hashtable = Nothing
    Private m_hHaitatsushiteiZonKbnYList As Hashtable = Nothing
    Private m_hSizeKbnList As Hashtable = Nothing
    Private m_hSizeKbnList_child As Hashtable = Nothing
    Private m_hSizeKbnList_reito As Hashtable = Nothing
    Private m_hAtsusaKbnList As Hashtable = Nothing
    Private m_hHaiSTList As Hashtable = Nothing
    Private m_hSizeKbnListAll As Hashtable = Nothing
    Private m_dtMidashi As DataTable = Nothing
    Private m_PrtLblCnfMstData As DataTable = Nothing
    Private m_FarPdtDicRow As DataRow = Nothing
    Private m_PslClaCgoPdtRow As DataRow = Nothing 'PSL取得
    Private m_YuMailMatomePrintNo As DataTable = Nothing 'ゆうメールまとめ印字方法設定
    Private m_dtHaiso As DataTable = Nothing
    Private m_dtCodeEPro As DataTable = Nothing
    Private m_dtPodStg As DataTable = Nothing
    Private m_dtSigStgStatus As DataTable = Nothing
    Private m_dtSigStgOkurijyoh As DataTable = Nothing
    Private m_dtSigStgFilter As DataTable = Nothing
    Private selectedComPrintNo As String '共通印字No.
    Private arrPosInfo As ArrayList
    Private xlsBook As Excel.Workbook
    Private xlsSheets As Excel.Worksheet
    Private DataArrayList As New ArrayList
    Private WithEvents xlsCreater As Excel.Application
    Private WithEvents SaveFileDialog As System.Windows.Forms.SaveFileDialog
    Private m_Form_Status As waitingForm = Nothing

    ''' <summary>
    ''' メインコントロール
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub New(ByVal argFilter As String, ByVal argFilePath As String, ByVal argDataType As String, ByVal argProcessId As String, ByVal argStatusBar As waitingForm, ByVal argStartMode As Integer)
        ' Building this object runs the whole export, because the constructor ends by calling
        ' ProcessStart; control returns to the caller only after the dialog and the close of the
        ' waiting form.
        MyBase.New()

        Me.m_argFilter = argFilter
        Me.m_argPath = argFilePath
        Me.m_argDataType = argDataType
        Me.m_argProcess_id = argProcessId
        Me.m_startMode = argStartMode
        If Me.m_startMode = 0 Then
            Dim sakiUsers As DataTable = T070MemberHndlngPlcLnkageDic.GetSakiMemberUserList()
            ' Each VALUE_MEMBER is a comma-separated triple compared field by field with trimmed
            ' context values. For example, "M1,PC1,U1" matches when ComMemberID is "M1", ComPcID
            ' is "PC1" and LoginUserID is "U1". The first full match ends the loop.
            For Each row As DataRow In sakiUsers.Rows
                ' A null value becomes an empty string before it is split.
                Dim value As String = Z01I01V01.Utility.Core.ReplaceNullValueAsString(row("VALUE_MEMBER"), String.Empty)
                If value.Split(CChar(","))(0).Equals(SystemContext.ComMemberID.Trim()) Then
                    If value.Split(CChar(","))(1).Equals(SystemContext.ComPcID.Trim()) Then
                        If value.Split(CChar(","))(2).Equals(SystemContext.LoginUserID.Trim()) Then
                            SyukaSakiUser = True
                            Exit For
                        End If
                    End If
                End If
            Next
        End If
        ' The three size lists are loaded with the arguments "01", "02" and "03" and are kept in
        ' separate fields.
        m_hSizeKbnList = GetCodeList_Size("01")
        m_hSizeKbnList_child = GetCodeList_Size("02")
        m_hSizeKbnList_reito = GetCodeList_Size("03")
        m_hAtsusaKbnList = GetCodeList("商品厚さ区分")
        m_hSizeKbnListAll = GetCodeList("商品サイズ区分")
        m_hHaitatsushiteiZonKbnList = GetCodeList2("配達時間帯区分")
        m_hHaitatsushiteiZonKbnYList = GetCodeList("配達時間帯区分（郵便）")
        m_hHaiSTList = GetCodeList_HaiST()
        m_dtHaiso = T070SigStgMst.GetCodeList("69")
        m_dtCodeEPro = T070SigStgMst.GetCodeList("51")
        _outputEntity = New FileOutEntity()
        m_dtMidashi = T070CodMst.GetCodeListAll("フォーマット種別別見出し")
        ' 共通パラメータ
        Dim paramCondition As New T070DpcPlnTrxHer.T070DpcPlnTrxData
        paramCondition.Head.com_member_id = SystemContext.ComMemberID
        paramCondition.Head.com_pc_id = SystemContext.ComPcID
        paramCondition.Head.login_user_id = SystemContext.LoginUserID


        m_PrtLblCnfMstData = T070PrtLblCnfMst.GetPrintNoData(paramCondition, String.Empty)
        ' ゆうメールまとめ印字方法設定
        m_YuMailMatomePrintNo = T070SigStgMst.GetCodeList("68")
        ' Opens the data connection before ProcessStart runs.
        Me.Initialize()

        ' Must be set before ProcessStart, because its Finally block and the helper actions all
        ' use this form.
        m_Form_Status = argStatusBar

        ProcessStart()
    End Sub

    Public Sub ProcessStart()

        ' Three outcomes: success shows an information message, failure with an empty m_message
        ' shows the default error, and failure with text shows that text. An exception shows the
        ' default error and m_message is ignored.
        Try
            Dim blRet As Boolean
            blRet = PutOutData()

            'エラー表示
            If blRet Then
                MessageBox.Show(MessageManger.GetMessage("I0742010205", "ファイル出力"),
                                 "情報",
                                 MessageBoxButtons.OK,
                                 MessageBoxIcon.Information)

            ElseIf m_message = String.Empty Then
                MessageBox.Show(MessageManger.GetMessage("E0742019013"),
                                                      "エラー",
                                                      MessageBoxButtons.OK,
                                                      MessageBoxIcon.Error)

            Else
                MessageBox.Show(m_message,
                                                       "エラー",
                                                       MessageBoxButtons.OK,
                                                       MessageBoxIcon.Error)

            End If

        Catch ex As Exception
            MessageBox.Show(MessageManger.GetMessage("E0742019013"),
                                "エラー",
                                MessageBoxButtons.OK,
                                MessageBoxIcon.Error)
        Finally

            ' Control.Invoke runs CloseAction on the thread that owns the owner form. The
            ' empty-string argument is not used by CloseAction.
            Dim Deleg As New DialogAction(AddressOf CloseAction)
            m_Form_Status.m_OwnerForm.Invoke(Deleg, "")
            GC.Collect()

        End Try

    End Sub

    ''' <summary>
    ''' Takes an Object so that it fits the DialogAction delegate used for the Invoke call.
    ''' </summary>
    Private Sub CloseAction(ByVal obj As Object)
        m_Form_Status.Close()
        m_Form_Status.Dispose()
    End Sub

    ''' <summary>
    ''' Passes the total record count to the waiting form. It has the same one-Object shape as
    ''' CloseAction, so it can also be run through a delegate.
    ''' </summary>
    Private Sub FullAction(ByVal full As Object)
        m_Form_Status.FullRecord = full
    End Sub

    ''' <summary>
    ''' Passes the current record count to the waiting form, in the same way as FullAction.
    ''' </summary>
    Private Sub ReadAction(ByVal read As Object)
        m_Form_Status.ReadRecord = read
    End Sub

    ''' <summary>
    ''' 初期処理
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub Initialize()
        ' GetInstance returns the shared instance, and Connect opens it for this export.
        m_DataAccess = Byd.Connection.DataAccess.GetInstance()
        m_DataAccess.Connect()
    End Sub

End Class
