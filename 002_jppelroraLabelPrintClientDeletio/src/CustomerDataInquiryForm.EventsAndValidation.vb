' Reacts to the grid and the trash-search checkbox on the inquiry form, and validates individual
' input controls. A double-click on a data row passes that row's DataRow to _Modify unless
' SyukaSakiUser or gomiSerchFlg blocks it. Each selection change recomputes which toolbar buttons
' are enabled from the selection count and the flags m_startMode, m_IraisakiEnabled, m_UnchinKahi
' and tsuiseki_no_torikomi_flg. CheckItem, overriding the base form's per-control check, looks up
' the delivery group name for the group code, or starts Search(True) from the product-name field
' or the department combo depending on grpDetail's collapse box. Each of the three checks returns
' True at once when m_IsCheckGroup is set.
Imports System.Windows.Forms
Imports System.Drawing
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Controls
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Configuration
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Utility
Imports jp.pelrora.LabelPrintClient.Z01I01V01

Partial Public Class CustomerDataInquiryForm
    Inherits jp.pelrora.LabelPrintClient.Z01I01V01.Forms.BaseForm

#Region "フィールド"

#End Region

#Region "イベント"

    ''' <summary>
    ''' フレックスグリッドのダブルクリック時発生イベント関数
    ''' </summary>
    ''' <param name="sender">イベント発生元</param>
    ''' <param name="e">イベント発生メソッド</param>
    Private Sub frgGrid_MouseDoubleClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) _
        Handles frgGrid.MouseDoubleClick
        ' HitTest row 0 is the header row, so double-clicking the header never opens a row for
        ' modification.
        If frgGrid.HitTest(e.X, e.Y).Row = 0 Then Return

        'スクロールバーをダブルクリックした場合も判定にかかってしまうため
        If frgGrid.RowSel <= 0 Then Return

        ' 修正（出荷依頼ユーザー権限チェック）-----ST-----
        ' 出荷先アドミン権限ハイタッチで修正時は処理を行わない
        If SyukaSakiUser Then Return
        ' 修正（出荷依頼ユーザー権限チェック）-----ED-----

        'ゴミ箱検索中は修正を行わない
        If gomiSerchFlg Then Return

        ' The selected row's DataSource is read as a DataRowView, and its underlying DataRow is
        ' what _Modify receives.
        Dim drView As DataRowView = frgGrid.Rows(frgGrid.RowSel).DataSource
        Dim dr As DataRow = drView.Row

        _Modify(dr)

    End Sub

    ''' <summary>
    ''' フレックスグリッドの行選択時発生イベント関数
    ''' </summary>
    ''' <param name="sender">イベント発生元</param>
    ''' <param name="e">イベント発生メソッド</param>
    Private Sub frgGrid_AfterSelChange(sender As Object, e As System.EventArgs) Handles frgGrid.AfterSelChange

        ' The count is formatted with thousands separators, so 1234 selected rows shows as
        ' 選択件数：1,234.
        lblSelectedCnt.Text = String.Format("選択件数：{0}", frgGrid.GetSelectCount.ToString("#,##0"))
        If frgGrid.GetSelectCount > 0 Then
            SetButtonEnable("修正", True)
            SetButtonEnable("ゴミ箱へ", True)
            SetButtonEnable("ファイル出力", True)
            ' When tsuiseki_no_torikomi_flg is "1", 複写 stays disabled even with a selection; the
            ' same flag also disables 複数個作成 below.
            If tsuiseki_no_torikomi_flg.Equals("1") Then
                SetButtonEnable("複写", False)
            Else
                SetButtonEnable("複写", True)
            End If
            ' 一括変更 is enabled only when the user is not SyukaSakiUser and the grid's alternate row
            ' colour equals the colour named by SystemContext.SysInfo.NormalColor.
            If Not SyukaSakiUser AndAlso frgGrid.Styles.Alternate.BackColor = Color.FromName(SystemContext.SysInfo.NormalColor) Then
                '単一行選択・背景色淡青色の場合true
                SetButtonEnable("一括変更", True)
            Else
                SetButtonEnable("一括変更", False)
            End If
            ' 依頼先変更 is changed only in start mode 2; in other modes its current state is left as
            ' it is.
            If m_startMode = 2 Then
                '依頼人控えユーザーを編集時、使用可否フラグの値を使用可否にセット
                SetButtonEnable("依頼先変更", m_IraisakiEnabled)
            End If
            SetButtonEnable("集約処理", True)

            If m_UnchinKahi Then
                SetButtonEnable("運賃一括計算", True)
            Else
                SetButtonEnable("運賃一括計算", False)
            End If

            If tsuiseki_no_torikomi_flg.Equals("1") Then
                SetButtonEnable("複数個作成", False)
            Else
                SetButtonEnable("複数個作成", True)
            End If

        Else
            ' With nothing selected, every row-dependent button is disabled whatever the flags
            ' say.
            SetButtonEnable("修正", False)
            SetButtonEnable("ゴミ箱へ", False)
            SetButtonEnable("ファイル出力", False)
            SetButtonEnable("複写", False)
            SetButtonEnable("一括変更", False)
            If m_startMode = 2 Then
                '依頼人控えユーザーを編集時、一覧に行が１件もないまたは行選択がない場合依頼先変更ボタンは非活性
                SetButtonEnable("依頼先変更", False)
            End If
            SetButtonEnable("集約処理", False)
            SetButtonEnable("運賃一括計算", False)
            SetButtonEnable("複数個作成", False)
        End If

        '出荷先アドミン権限の場合
        If SyukaSakiUser Then
            'r_gamen_cntl_idがr01_s01_b01, r01_s02_b01, r01_s03_b01, r01_s04_b01, r01_s05_b01, r01_s06_b01の場合buttonの使用不可 start
            SetButtonEnable("お届け先グループ一覧", False)
            ' This block runs after both branches, so for SyukaSakiUser it overrides any enabling
            ' above, including buttons not tied to the selection such as 更新 and ファイル取り込み.
            SetButtonEnable("更新", False)
            SetButtonEnable("ゆうパック@1新規", False)
            SetButtonEnable("郵便商品@1新規", False)
            SetButtonEnable("修正", False)
            SetButtonEnable("ゴミ箱へ", False)
            SetButtonEnable("複写", False)
            SetButtonEnable("一括変更", False)
            SetButtonEnable("ファイル取り込み", False)
            SetButtonEnable("運賃一括計算", False)
            SetButtonEnable("複数個作成", False)
            'r_gamen_cntl_idがr01_s01_b01, r01_s02_b01, r01_s03_b01, r01_s04_b01, r01_s05_b01, r01_s06_b01の場合buttonの使用不可 end
        End If

    End Sub

    ''' <summary>
    ''' ゴミ箱検索のチェックボックスが変更された場合に発生するイベント関数
    ''' </summary>
    ''' <param name="sender">イベント発生元</param>
    ''' <param name="e">イベント発生メソッド</param>
    Private Sub chkGomi_CheckStateChanged(sender As Object, e As System.EventArgs) Handles chkGomi.CheckStateChanged
        ' Set to True on every state change, both checking and unchecking; nothing in this code
        ' clears it.
        gomiFlg = True
    End Sub

    ''' <summary>
    ''' 指定された入力チェック項目の一覧チェックを行う関数
    ''' </summary>
    ''' <param name="argControl">入力チェック対象となるControlエクステンダー</param>
    ''' <returns>チェック結果（True：エラーなし、False：エラーあり）</returns>
    Protected Overrides Function CheckItem(ByVal argControl As Z01I01V01.Controls.IControlEx) As Boolean

        Dim temp As String
        ' Controls not listed here fall through to the final Return True, so they always pass this
        ' check.
        Select Case argControl.Id

            Case Me.txtTODOKE_GROUP_CD.Id
                ' グループ一括チェックスルータフラグがtrueの場合は処理を終了する。（P01V02用に追加）
                If m_IsCheckGroup Then Return True
                ' お届け先グループコード
                If Me.txtTODOKE_GROUP_CD.Text.Trim = String.Empty Then
                    ' A blank code is allowed and only clears the displayed group name.
                    Me.lblTODOKE_GROUP_NM.Text = String.Empty
                    Return True
                End If
                ' An empty name from the lookup is treated as an unknown code: the label is
                ' cleared, error E0742019004 is shown with the field name as its argument, and
                ' False fails the check.
                temp = Entity.T070GrpDlivryPlcMst.GetTodokeGroupNm(Me.txtTODOKE_GROUP_CD.Text)
                If temp = String.Empty Then
                    Me.lblTODOKE_GROUP_NM.Text = String.Empty
                    Dim messageno = "E0742019004"
                    Dim args(0) As String
                    args(0) = "お届け先グループコード"
                    MessageBox.Show(MessageManger.GetMessage(messageno, args), "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)

                    Return False
                Else
                    Me.lblTODOKE_GROUP_NM.Text = Entity.T070GrpDlivryPlcMst.GetTodokeGroupNm(Me.txtTODOKE_GROUP_CD.Text)
                End If

            Case Me.txtSHOHIN_NM.Id
                ' グループ一括チェックスルータフラグがtrueの場合は処理を終了する。（P01V02用に追加）
                If m_IsCheckGroup Then Return True
                ' 商品名
                If Me.grpDetail.collapseBox.IsPlus Then
                    ' The product-name field searches only when grpDetail's collapseBox.IsPlus is
                    ' True, and the combo below only when it is False, so exactly one of them
                    ' triggers the search in each state. The check still returns True whatever
                    ' Search does.
                    Search(True)
                End If

            Case Me.cmbSaki_com_member_id.Id
                ' グループ一括チェックスルータフラグがtrueの場合は処理を終了する。（P01V02用に追加）
                If m_IsCheckGroup Then Return True
                ' 担当部署・担当者コンボボックス
                If Not Me.grpDetail.collapseBox.IsPlus Then
                    Search(True)
                End If

        End Select

        Return True

    End Function

#End Region

End Class
