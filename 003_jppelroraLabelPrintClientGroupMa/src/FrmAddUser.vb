' Shows a list of users in a grid so the operator can pick one, and hands the chosen row back
' through UserData. Initialize creates the service, and InitializeForm uses that service to load
' the grid. Picking a row by OK or double-click may first ask for the password of the user's
' group. The caller passes in a dictionary of groups that have already passed, so each group is
' asked only once. On success the row is copied into UserData and DialogResult becomes OK, which
' the caller checks before reading UserData.
Imports jp.pelrora.LabelPrintClient.Z01I01V01
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Forms
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Controls
Imports Byd.Connection

Public Class FrmAddUser
    Inherits BaseSubForm

#Region "変数"

#Region "構造体"

    ''' <summary>
    ''' Holds one user record. SetData fills every field from the selected grid row.
    ''' </summary>
    Public Structure USER_DATA
        Dim COM_MEMBER_ID As String            '会員番号
        Dim COM_PC_ID As String                'PC識別ID
        Dim LOGIN_USER_ID As String            'ログインユーザーID
        Dim LOGIN_USER_NAME As String         'ログインユーザー名
        Dim UNCHIN_BLOCK_ID As String         '運賃ブロック
        Dim LOGIN_GROUP_ID As String          '所属グループＩＤ
        Dim DEL_KBN As String               '削除区分
        Dim TOROKU_YMD As Date              '登録日時
        Dim KOSHIN_YMD As Date              '更新日時
        Dim KOSHIN_LOGIN_GROUP_ID As String '最終更新時の更新者グループＩＤ
        Dim KOSHIN_LOGIN_USER_ID As String  '最終更新時の更新者ログインユーザーＩＤ
    End Structure

#End Region

    'サービス
    Dim service As UserDataService = Nothing

    'このフォーム
    Dim frm As FrmAddUser = Nothing

    'ファンクション
    Dim fnc As OfficeFunctions = Nothing

    ''' <summary>ログインユーザーID</summary>
    Public UserData As USER_DATA = New USER_DATA

    Dim strMemberID As String
    Dim strPcID As String
    Dim strGroup As String

    ''' <summary>
    ''' Same dictionary object the caller passed in, so groups added here stay known to the caller's
    ''' later dialogs. Only whether a key exists is checked; the value added here is always True.
    ''' </summary>
    Dim dic_password As Dictionary(Of String, Boolean)

#End Region

#Region "コンストラクタ"

    Public Sub New(ByVal strComMemberID As String, _
                   ByVal strComPcID As String, _
                   ByVal dic_psw As Dictionary(Of String, Boolean))

        ' この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        'システムコンテクスト初期化チェック
        If Not Configuration.SystemContext.Initialize() Then
            ' On failure the constructor returns before storing the IDs and the password
            ' dictionary.
            Exit Sub
        End If

        '会員番号設定
        strMemberID = strComMemberID

        'PC識別ID設定
        strPcID = strComPcID

        dic_password = dic_psw

    End Sub

#End Region

#Region "メソッド"

#Region "[protected] フォームを初期化する処理(全体の初期化処理を伴う)"

    Protected Overloads Overrides Sub InitializeForm()

        '基底処理
        MyBase.InitializeForm()

        ' Needs the service that Initialize creates.
        flexUser.DataSource = service.GetAllUserForAddUsr

    End Sub

#End Region

#Region "初期化処理"
    ''' <summary>
    '''  初期化処理
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overrides Sub Initialize()

        '基底処理
        MyBase.Initialize()

        'インスタンス生成
        fnc = New OfficeFunctions(Me)
        service = New UserDataService(Me)

        'フォーカス制御のためコントロールを追加
        m_Controls.Add(flexUser)
        m_Controls.Add(btnAddUserOK)
        m_Controls.Add(btnAddUserCancel)

    End Sub

#End Region

#End Region

#Region "ユーザイベント"

    Private Sub btnAddUserCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAddUserCancel.Click
        Me.Close()
    End Sub

    Private Sub flexUser_MouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles flexUser.MouseDoubleClick
        Dim row As Integer = flexUser.HitTest(e.X, e.Y).Row()
        ' Row 0 and negative hits are ignored, so double-clicking the heading or an empty area
        ' selects nothing.
        If row < 1 Then
            Return
        End If
        ' Runs the same path as the OK button; the handler does not use sender or e.
        btnAddUserOK_Click(Nothing, Nothing)
    End Sub

    Private Sub btnAddUserOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAddUserOK.Click
        If flexUser.RowSel < 1 Then
            ' With no row selected the dialog returns No, and the caller does not read UserData.
            Me.DialogResult = Windows.Forms.DialogResult.No
            Exit Sub
        End If

        'フレックスカレントレコードのDataRowを取得
        Dim dr As DataRow = DirectCast(flexUser.Rows(flexUser.RowSel).DataSource, DataRowView).Row

        ' A user whose group has no password is copied at once, with no prompt.
        If service.IsGroupPassExist(dr("login_group_id").ToString) Then
            If dic_password.ContainsKey(dr("login_group_id").ToString()) Then
                '同じログイングループは既にパスをチェックして通るため、ここを通ります。
                SetData(dr)
            Else
                Using frmPass As FrmPassword = New FrmPassword(Configuration.SystemContext.ComMemberID, _
                                                            Configuration.SystemContext.ComPcID, _
                                                            dr("login_group_id").ToString)

                frmPass.SetPasswordLabel("選択したユーザが所属しているグループのパスワードを入力してください。")

                If frmPass.ShowDialog = Windows.Forms.DialogResult.OK Then
                    ' This point is reached only when the key is absent, so Add cannot raise a
                    ' duplicate-key error. The group then skips the prompt next time.
                    dic_password.Add(dr("login_group_id").ToString(), True)
                    SetData(dr)
                Else
                    ' On cancel, DialogResult is not set, so this form stays open and the user can
                    ' pick another row.
                    Exit Sub
                End If
                End Using

            End If
        Else
            SetData(dr)
        End If

        ' Reached only after SetData has run, so a caller that sees OK always gets a filled
        ' UserData.
        Me.DialogResult = Windows.Forms.DialogResult.OK
    End Sub

    ''' <summary>
    ''' Reads each column by name, so the grid's data source must supply all these column names.
    ''' </summary>
    Private Sub SetData(ByVal dr As DataRow)
        UserData.COM_MEMBER_ID = DBHelper.GetString(dr("com_member_id"))
        UserData.COM_PC_ID = DBHelper.GetString(dr("com_pc_id"))
        UserData.LOGIN_USER_ID = DBHelper.GetString(dr("login_user_id"))
        UserData.LOGIN_USER_NAME = DBHelper.GetString(dr("login_user_name"))
        UserData.UNCHIN_BLOCK_ID = DBHelper.GetString(dr("unchin_block_id"))
        UserData.LOGIN_GROUP_ID = DBHelper.GetString(dr("login_group_id"))
        UserData.DEL_KBN = DBHelper.GetString(dr("del_kbn"))
        UserData.TOROKU_YMD = DBHelper.GetDateTime(dr("toroku_ymd"))
        UserData.KOSHIN_YMD = DBHelper.GetDateTime(dr("koshin_ymd"))
        UserData.KOSHIN_LOGIN_GROUP_ID = DBHelper.GetString(dr("koshin_login_group_id"))
        UserData.KOSHIN_LOGIN_USER_ID = DBHelper.GetString(dr("koshin_login_user_id"))
    End Sub


#End Region

End Class
