' A dialog that changes the 依頼先 for the KANRI_NO list given to its constructor. On opening it
' shows member, group and user labels from SystemContext and fills a combo box from a T070 data
' table. The update button asks for confirmation, then passes the stored list and the selected
' combo value to DpcPlanTrxEntity.UpdateIraisaki.
Imports System.Data.SqlClient
Imports jp.pelrora.LabelPrintClient.Z01I01V01
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Utility
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Configuration
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Entity

Public Class Sub420107M01P01V01_2

    ''' <summary>
    ''' Set only by the constructor and read only by the update handler.
    ''' </summary>
    Private lstKANRI_NO As List(Of String)

    Public Sub New(argKANRI_NOList As List(Of String))

        ' この呼び出しはデザイナで必要です。
        InitializeComponent()

        ' InitializeComponent() 呼び出しの後で初期化を追加します。
        lstKANRI_NO = argKANRI_NOList
    End Sub

    ''' <summary>
    ''' フォーム開始後実行処理
    ''' 明細画面を初期化する
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overrides Sub Initialize()
        MyBase.Initialize()
        '表示用、会員IDを設定する
        Me.lblMemberID.Text = "会員ID：" & SystemContext.ComMemberID
        '表示用、グループ情報を設定する
        If String.IsNullOrEmpty(SystemContext.LoginGroupID.Trim) Then
            Me.lblGroup.Text = ""
            ' With no group ID the group label is blank, so the user label moves up 25 pixels into
            ' its place.
            Me.lblUserNM.Location = New Point(Me.lblUserNM.Location.X, Me.lblUserNM.Location.Y - 25)
        Else
            Me.lblGroup.Text = "グループ：" & SystemContext.LoginGroupNM
        End If
        Me.lblUserNM.Text = "ユーザー：" & SystemContext.LoginUserNM

        Dim T070Dic As New T070MemberBchShpLnkageDic
        Dim dt As DataTable = T070Dic.GetT070MemberBchShpLnkageDicData
        Me.cmbLin_shop_cop_cd.DataSource = dt
        ' The update receives lin_shop_seq, while lin_shop_nm is the text that is shown.
        Me.cmbLin_shop_cop_cd.ValueMember = "lin_shop_seq"
        Me.cmbLin_shop_cop_cd.DisplayMember = "lin_shop_nm"

    End Sub

    ''' <summary>
    ''' 一括変更ボタン押下処理
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub btnUpdate_Click(sender As System.Object, e As System.EventArgs) Handles btnUpdate.Click

        Try
            '依頼先変更確認
            Select Case MessageBox.Show(MessageManger.GetMessage("I0742010010", New String() {"依頼先"}), "情報", MessageBoxButtons.YesNo, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
                Case Windows.Forms.DialogResult.Yes
                Case Else
                    ' Any answer but Yes leaves without updating, and the dialog stays open.
                    Return
            End Select

            '処理実行
            DpcPlanTrxEntity.UpdateIraisaki(lstKANRI_NO, Utility.Core.ReplaceNullValueAsString(cmbLin_shop_cop_cd.SelectedValue, String.Empty))

        Catch ex As Exception
            ' Returning skips the success message and leaves DialogResult unset, so the dialog
            ' stays open after a failure.
            MessageBox.Show(MessageManger.GetMessage("E0742019013", New String() {"依頼先変更の更新"}), "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return
        End Try

        '正常終了した場合、更新したことをメッセージを出す
        MessageBox.Show(MessageManger.GetMessage("I0742010013", New String() {"依頼先"}), "情報", MessageBoxButtons.OK, MessageBoxIcon.Information)
        ' Setting DialogResult closes the modal dialog and tells the caller the update succeeded.
        DialogResult = DialogResult.OK

    End Sub

    Private Sub btnCancel_Click(sender As System.Object, e As System.EventArgs) Handles btnCancel.Click
        ' Closes the dialog without updating anything.
        DialogResult = DialogResult.Cancel
    End Sub
End Class
