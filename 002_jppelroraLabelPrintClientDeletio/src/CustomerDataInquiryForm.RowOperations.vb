' Runs the row actions of a grid inquiry form. These actions copy rows, change a single row,
' import and export files, restore or edit rows, and check rows. Most of them scan frgGrid from
' row 1 up, read the "選択" check column, collect kanri_no values, validate them, open a modal child
' form and then call Search to refresh. The file import/export and edit paths shut down the
' SearchJisBridge address engine before the child form opens and re-initialise it afterwards,
' throwing ApplicationException when either init returns -1. The restore path in _Modify guards
' itself with the shared SubKanshiMsgForm.ExecuteExists flag and a T070XclCtl record lock over the
' selected kanri_no range.
Imports jp.pelrora.LabelPrintClient.Z01I01V01

Partial Public Class CustomerDataInquiryForm
    Inherits jp.pelrora.LabelPrintClient.Z01I01V01.Forms.BaseForm


    ''' <summary>
    ''' Collects kanri_no of every checked row in grid order, then opens the copy dialog with that
    ''' list. If any checked row's print_no has convenience_uketori_kbn "1", the whole selection is
    ''' rejected with E0742019101 and no dialog opens.
    ''' </summary>
    Public Sub Copy()
        '複写

        Dim isPrintNo As Boolean = False
        Dim isSwpTouchTypeCon As Boolean = False
        Dim objList As New List(Of String)
        For i As Integer = 1 To Me.frgGrid.Rows.Count - 1
            If CBool(Me.frgGrid(i, "選択")) = True Then
                Dim printNo As String = Utility.Core.ReplaceNullValueAsString(Me.frgGrid(i, "print_no"), String.Empty)
                '印字NO
                If Not printNo.Equals(String.Empty) Then
                    ' One matching row is enough to block the copy, because the flag is only ever
                    ' set and never cleared inside the loop.
                    Dim outList As Dictionary(Of String, String) = Entity.T070PrtLblCnfMst.GetPrtLblCnfConvenienceList(printNo)
                    '印字NO確認マスタ存在
                    If outList("convenience_uketori_kbn").Equals("1") Then
                        isPrintNo = True
                    End If
                End If

                ' isSwpTouchTypeCon becomes True when any checked row has both yubin_sbt and
                ' field_yobi03 equal to "1". A null cell becomes "" and does not match. The flag
                ' is passed to the copy dialog.
                Dim yuso As String = Utility.Core.ReplaceNullValueAsString(Me.frgGrid(i, "yubin_sbt"), String.Empty)
                Dim syuyaku As String = Utility.Core.ReplaceNullValueAsString(Me.frgGrid(i, "field_yobi03"), String.Empty)
                '入力区分(郵送料タッチタイピングで登録)
                If yuso.Equals("1") AndAlso syuyaku.Equals("1") Then
                    isSwpTouchTypeCon = True
                End If

                objList.Add(CStr(Me.frgGrid(i, "kanri_no")))

            End If
        Next

        ' The check runs after the loop, so every checked row has been scanned before the
        ' rejection is decided.
        If isPrintNo Then
            '印字NO。コンビニ交付区分=1の場合エラーメッセージ表示
            MessageBox.Show(Utility.MessageManger.GetMessage("E0742019101"), "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If

        '発送予定データが存在している場合
        If objList.Count > 0 Then
            ' With no checked rows nothing opens and the grid is not refreshed.
            Dim frmImportHanbaiSeikgy As New Sub420107M01P01V01_1(objList, Me.m_startMode, isSwpTouchTypeCon)
            frmImportHanbaiSeikgy.ShowDialog()
            ' The form has finished
            Me.Search(True)
        End If

    End Sub

    ''' <summary>
    ''' Allows the change only for exactly one checked row. The loop gathers error flags from that
    ''' row, and the checks afterwards report only the first failure in a fixed order: multiple
    ''' selection, aggregation ID, count, mail type, tracking number, convenience flag.
    ''' </summary>
    Public Sub ChangeYusoKosu()
        '前処理
        '単一選択ＯＫ

        Dim hdnHaisoYoteidd_ymd As String = String.Empty
        Dim hdnHaisoYoteitime_kbn As String = String.Empty

        Dim isMultiple As Boolean = False '複数選択
        Dim isYusoKosu As Boolean = False '郵送個数が1
        Dim isPrintNo As Boolean = False 'パラメータ確認
        Dim isSyuyakuKanriNo As Boolean = False '集約スキップIDあり
        Dim isTsuisekiNo As Boolean = False '追跡NO
        Dim isSelected As Boolean = False '選択
        Dim isSwpTouchTypeCon As Boolean = False


        Dim tempKanrino As String = String.Empty
        Dim hikaeSchFlg As Boolean = False
        Dim printNo As String = String.Empty

        For i As Integer = 1 To Me.frgGrid.Rows.Count - 1
            If CBool(Me.frgGrid(i, "選択")) = True Then

                ' Reaching a second checked row sets isMultiple and leaves the loop before that
                ' row is examined, so all other flags describe only the first checked row.
                If isSelected Then
                    isMultiple = True
                    Exit For
                End If

                ' スキップIDあり
                If Not Utility.Core.ReplaceNullValueAsString(Me.frgGrid(i, "syuyaku_kanri_no"), String.Empty).Trim.Equals(String.Empty) Then
                    isSyuyakuKanriNo = True
                ElseIf Utility.Core.ReplaceNullValueAsInteger(Me.frgGrid(i, "yuso_kosu"), 1) > 1 Then
                    ' 郵送個数１ではない
                    isYusoKosu = True
                End If

                ' Only a trimmed value of exactly "0" passes. A null or blank yubin_sbt becomes
                ' "", which is not "0", so it also triggers E0742019096.
                If Not Utility.Core.ReplaceNullValueAsString(Me.frgGrid(i, "yubin_sbt"), String.Empty).Trim.Equals("0") Then
                    '郵便種別指定がされています。
                    isPrintNo = True
                End If

                If Not Utility.Core.ReplaceNullValueAsString(Me.frgGrid(i, "tsuiseki_no"), String.Empty).Trim.Equals(String.Empty) Then
                    ' 追跡Noあり
                    isTsuisekiNo = True
                End If

                '管理番号
                tempKanrino = Utility.Core.ReplaceNullValueAsString(Me.frgGrid(i, "kanri_no"), String.Empty)
                'お届け予定日
                hdnHaisoYoteidd_ymd = Utility.Core.ReplaceNullValueAsString(Me.frgGrid(i, "haisoyoteidd_ymd"), String.Empty)
                'お届け予定時間区分
                hdnHaisoYoteitime_kbn = Utility.Core.ReplaceNullValueAsString(Me.frgGrid(i, "haisoyoteitime_kbn"), String.Empty)

                ' These values from the one selected row, together with hikaeSchFlg, are what the
                ' change dialog receives.
                printNo = Utility.Core.ReplaceNullValueAsString(Me.frgGrid(i, "print_no"), String.Empty)
                '印字NO
                If Not printNo.Equals(String.Empty) Then
                    ' Filters m_YuMailMatomePrintNo on the part of print_no before the first '#'.
                    ' For example, "A12#3" gives CONSTANT01 = 'A12'. Any matching row sets
                    ' hikaeSchFlg.
                    If Me.m_YuMailMatomePrintNo.Select("CONSTANT01 = '" & printNo.Trim.Split("#"c)(0) & "'").Length > 0 Then
                        hikaeSchFlg = True
                    End If
                    Dim outList As Dictionary(Of String, String) = Entity.T070PrtLblCnfMst.GetPrtLblCnfConvenienceList(printNo)
                    '印字NO確認マスタ存在
                    If outList("convenience_uketori_kbn").Equals("1") Then
                        isSwpTouchTypeCon = True
                    End If

                End If

                ' Marks that a checked row has been seen, so the next checked row is detected as a
                ' multiple selection.
                isSelected = True

            End If
        Next

        ' 単一選択ＯＫ
        If isMultiple Then
            MessageBox.Show(Utility.MessageManger.GetMessage("E0742019094"), "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return
        End If

        '集約スキップID有り
        If isSyuyakuKanriNo Then
            MessageBox.Show(Utility.MessageManger.GetMessage("E0742019099"), "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return
        End If

        ' 郵送個数が1
        If isYusoKosu Then
            MessageBox.Show(Utility.MessageManger.GetMessage("E0742019095"), "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return
        End If

        'パラメータ確認
        If isPrintNo Then
            MessageBox.Show(Utility.MessageManger.GetMessage("E0742019096"), "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return
        End If

        '追跡NO存在の場合、エラー
        If isTsuisekiNo Then
            MessageBox.Show(Utility.MessageManger.GetMessage("E0742019100"), "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return
        End If

        If isSwpTouchTypeCon Then
            MessageBox.Show(Utility.MessageManger.GetMessage("E0742019102"), "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return
        End If

        ' When no row is checked, no message appears and nothing opens.
        If isSelected Then
            ' Create a new instance of the child form.
            Dim frmChangeYusoKosu As New Sub420107M01P01V01_3(tempKanrino, hdnHaisoYoteidd_ymd, hdnHaisoYoteitime_kbn, Me.m_startMode, hikaeSchFlg)
            ' Display the form as a modal dialog box.
            frmChangeYusoKosu.ShowDialog()
            ' The form has finished
            Me.Search(True)
        End If

    End Sub

    ''' <summary>
    ''' The address engine stays shut down while the modal import form is open and is brought back
    ''' up as soon as the form closes.
    ''' </summary>
    Public Sub FileInput()
        SearchJisBridge.ShrJIS_FinZip()
        SearchJisBridge.ShrJIS_FinJis()
        SearchJisBridge.ShrJIS_EndZip()

        'フォーム起動
        Dim form As New Z01T01V02.DataImportExportForm("1", "1", "420107M01P01V01")
        form.StartMode = Me.m_startMode
        form.ShowDialog()

        ' A -1 from either init throws to the caller, and the refresh below is then skipped.
        If SearchJisBridge.ShrJIS_InitZip() = -1 Then
            Throw New ApplicationException("住所検索エンジン起動エラー")
        End If
        If SearchJisBridge.ShrJIS_InitJis() = -1 Then
            Throw New ApplicationException("住所検索エンジン起動エラー")
        End If

        '再検索をかける
        If form.piImportCnt > Utility.Core.ReplaceNullValueAsLong(Entity.T070SigStgMst.FindByPrimaryKey("44", "0").Item("CONSTANT01"), 0) Then
            ' The threshold is CONSTANT01 of setting master key ("44","0"), or 0 when null. Above
            ' it the user must confirm the refresh, and Cancel is the default button. At or below
            ' it, any positive count refreshes at once, and zero imports skip the refresh. For
            ' example, with a threshold of 1000, 1500 rows prompts and 10 rows refreshes directly.
            If MessageBox.Show(Utility.MessageManger.GetMessage("I0742010023"), "情報", MessageBoxButtons.OKCancel, MessageBoxIcon.Information, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.OK Then
                Me.Search(True)
            End If
        ElseIf form.piImportCnt > 0 Then
            Me.Search(True)
        End If

    End Sub

    ''' <summary>
    ''' Writes the checked kanri_no values to a work table under this screen's ID, then opens the
    ''' export form in mode "2". With no checked rows nothing happens. The grid is not refreshed
    ''' afterwards.
    ''' </summary>
    Public Sub FileOutput()
        Dim objList As New Data.DataTable
        Dim bcCount As Integer = 0
        objList.Columns.Add("sort_seq")
        objList.Columns.Add("value01")

        For i As Integer = 1 To Me.frgGrid.Rows.Count - 1
            If CBool(Me.frgGrid(i, "選択")) = True Then
                ' sort_seq counts from 0 in grid order. For example, if rows 2 and 5 are checked,
                ' they give (0, kanri_no of row 2) and (1, kanri_no of row 5).
                objList.Rows.Add(bcCount, CStr(Me.frgGrid(i, "kanri_no")))
                bcCount += 1
            End If
        Next

        If objList.Rows.Count > 0 Then
            service.UpdateT070WrkTblFwdDat(objList, "420107M01P01V01")
            '対象データの管理番号を、個人情報処理ワークテーブル(T087)に登録する

            SearchJisBridge.ShrJIS_FinZip()
            SearchJisBridge.ShrJIS_FinJis()
            SearchJisBridge.ShrJIS_EndZip()
            'フォーム起動
            Dim form As New Z01T01V02.DataImportExportForm("2", "1", "420107M01P01V01")
            form.StartMode = Me.m_startMode
            form.ShowDialog()
            If SearchJisBridge.ShrJIS_InitZip() = -1 Then
                Throw New ApplicationException("住所検索エンジン起動エラー")
            End If
            If SearchJisBridge.ShrJIS_InitJis() = -1 Then
                Throw New ApplicationException("住所検索エンジン起動エラー")
            End If
        End If

    End Sub

    ''' <summary>
    ''' Returns True whenever the base class check passes and False otherwise.
    ''' </summary>
    Protected Overrides Function CheckGridRow(ByVal argGrid As Object, ByVal argRow As Integer) As Boolean
        Dim isOk As Boolean = False
        Dim dataAccess As Byd.Connection.DataAccess = Byd.Connection.DataAccess.GetInstance()


        If MyBase.CheckGridRow(argGrid, argRow) Then

            Dim isEditeable As Boolean = False ' Y 編集可能 / N 編集不可

            If Me.isUpdate AndAlso (CStr(Me.frgGrid(argRow, "update_kbn")) = "1") Then
                isEditeable = True
            End If
            ' 区分値　= 0: 新規; 1 : 更新　case
            If Me.isPrint AndAlso argRow > 0 AndAlso CBool(Me.frgGrid(argRow, "選択")) Then
                isEditeable = True
            End If

            If argRow > 0 AndAlso Not Utility.Core.ReplaceNullValueAsString(Me.frgGrid(argRow, "yuso_kosu_syuyaku_no"), String.Empty).Equals(String.Empty) Then
                isEditeable = False
            End If

            ' 2013年度改修 2-(4)-①
            ' スキップID
            If Me.isPrint AndAlso argRow > 0 AndAlso Not Utility.Core.ReplaceNullValueAsString(Me.frgGrid(argRow, "syuyaku_kanri_no"), String.Empty).Equals(String.Empty) Then
                isEditeable = False
            End If

            If SyukaSakiUser Then
                isEditeable = False
            End If

            Return True

        End If

        Return isOk
    End Function

    ''' <summary>
    ''' Uses the grid's checked rows, because no single row is passed.
    ''' </summary>
    Public Sub Modify()
        _Modify()
    End Sub

    ''' <summary>
    ''' Works in two modes chosen by gomiSerchFlg. When the flag is set, checked rows are restored
    ''' inside one database transaction, and a call with a specific dRow does nothing. When it is
    ''' not set, the edit form opens for the given row or for the checked rows of the current login
    ''' group.
    ''' </summary>
    Public Sub _Modify(Optional ByVal dRow As Data.DataRow = Nothing)
        Dim dataAccess As Byd.Connection.DataAccess
        dataAccess = Byd.Connection.DataAccess.GetInstance()

        '2013年度改修　(4)-⑥ごみ処理
        If dRow IsNot Nothing AndAlso gomiSerchFlg Then
            Exit Sub
        End If

        If gomiSerchFlg = True Then
            ' ExecuteExists is shared across forms. If another run already set it, this one is
            ' refused with E0742019093 and never touches the flag or the lock.
            If Z01I01V01.SubKanshiMsgForm.ExecuteExists Then
                MessageBox.Show(Utility.MessageManger.GetMessage("E0742019093"), "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Sub
            End If

            '発送前処理中フラグ＝TRUE
            Z01I01V01.SubKanshiMsgForm.ExecuteExists = True

            ' The Finally block clears ExecuteExists and unlocks the records on every way out of
            ' the Try: the early Exit Sub returns, rollbacks and exceptions.
            Try

                Dim strNumBelow As String
                Dim strNumHigh As String
                Dim blnLockFlg As Boolean
                Dim strErrMsg As String

                '排他制御
                '（ここで排他をかけないとデッドロックになりますので注意して下さい）
                strNumHigh = ""
                strNumBelow = ""

                ' Finds the lowest and highest kanri_no among checked rows using string
                ' comparison, not numeric. For example, "0010", "0002" and "0100" give the range
                ' "0002"–"0100", but "9" would rank above "10".
                For i As Integer = 1 To Me.frgGrid.Rows.Count - 1

                    If Me.frgGrid(i, "選択") = True Then
                        If strNumHigh = "" And strNumBelow = "" Then
                            strNumHigh = Me.frgGrid(i, "kanri_no").ToString.Trim
                            strNumBelow = Me.frgGrid(i, "kanri_no").ToString.Trim
                        Else
                            If Me.frgGrid(i, "kanri_no").ToString.Trim > strNumHigh Then
                                strNumHigh = Me.frgGrid(i, "kanri_no").ToString.Trim
                            End If
                            If Me.frgGrid(i, "kanri_no").ToString.Trim < strNumBelow Then
                                strNumBelow = Me.frgGrid(i, "kanri_no").ToString.Trim
                            End If
                        End If
                    End If
                Next

                ' With no checked rows no lock is taken, yet the empty transaction still commits
                ' and the success message still appears.
                If strNumHigh <> "" And strNumBelow <> "" Then
                    strErrMsg = String.Empty
                    ' Locks the whole low-to-high range under this screen's codes. On failure the
                    ' lock's own message is shown and the method leaves, and Finally still runs
                    ' the unlock.
                    blnLockFlg = Entity.T070XclCtl.LockRec("420107M01P01V01", "4", "2", strNumBelow, strNumHigh, strErrMsg)
                    If blnLockFlg = False Then
                        MessageBox.Show(strErrMsg, "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        Exit Sub
                    End If
                End If

                ' Every Recover call shares this dataAccess, so any tracking-number conflict or
                ' cancel rolls back every row already processed in this run.
                dataAccess.BeginTransaction()
                Dim chkKensu As Boolean = False
                For i As Integer = 1 To Me.frgGrid.Rows.Count - 1
                    If CBool(Me.frgGrid(i, "選択")) = True Then
                        Dim TempKanriNo As String = Byd.Connection.DBHelper.GetString(Me.frgGrid(i, "kanri_no"))
                        Dim TempSyuyakuKanriNo As String = Byd.Connection.DBHelper.GetString(Me.frgGrid(i, "syuyaku_kanri_no"))
                        Dim TempKosuSyuyakuNo As String = Byd.Connection.DBHelper.GetString(Me.frgGrid(i, "yuso_kosu_syuyaku_no"))
                        Dim HikikaekinSyuyakuKbn As String = Byd.Connection.DBHelper.GetString(Me.frgGrid(i, "hikikaekin_syuyaku_kbn"))

                        '集約でない
                        If TempSyuyakuKanriNo.Trim.Equals(String.Empty) And TempKosuSyuyakuNo.Trim.Equals(String.Empty) Then
                            Dim strTsuisekiNo As String = Byd.Connection.DBHelper.GetString(Me.frgGrid(i, "tsuiseki_no"))
                            ' A blank tracking number skips the duplicate check entirely.
                            If Not strTsuisekiNo.Equals(String.Empty) AndAlso service.ExistTsuisekiNo(TempKanriNo, strTsuisekiNo, dataAccess, "", Me.m_startMode) = True Then
                                MessageBox.Show("同一のお問い合わせ番号のデータが存在するので元に戻すことはできません。", "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                                dataAccess.Rollback()
                                Exit Sub
                            End If
                            Me.service.Recover(CStr(Me.frgGrid(i, "kanri_no")), dataAccess, Me.m_startMode, "")
                        ElseIf Not HikikaekinSyuyakuKbn.Equals("1") Then
                            '引換金集約の種別がない場合

                            Dim strTsuisekiNo As String = Byd.Connection.DBHelper.GetString(Me.frgGrid(i, "tsuiseki_no"))
                            If Not strTsuisekiNo.Equals(String.Empty) AndAlso service.ExistTsuisekiNo(TempKanriNo, strTsuisekiNo, dataAccess, "", Me.m_startMode) = True Then
                                MessageBox.Show("同一のお問い合わせ番号のデータが存在するので元に戻すことはできません。", "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                                dataAccess.Rollback()
                                Exit Sub
                            End If
                            Me.service.Recover(CStr(Me.frgGrid(i, "kanri_no")), dataAccess, Me.m_startMode, "")
                            Me.service.UpdateSyuyakuData(TempSyuyakuKanriNo, TempKosuSyuyakuNo, Me.m_startMode)
                        Else
                            '集約
                            Dim dtSyuyaku As Data.DataTable = Me.service.GetSyuyakuData("", TempKosuSyuyakuNo, "1", Me.m_startMode)
                            ' If the aggregation lookup returns no rows, the checked row is
                            ' skipped without any message.
                            If dtSyuyaku.Rows.Count > 0 Then

                                ' chkKensu makes the confirmation appear once per run, however
                                ' many rows of this kind are checked. Cancel, the default button,
                                ' undoes the whole transaction.
                                If chkKensu = False Then
                                    Dim continueMessage As String = "引換金集約されている複数個口データが選択されています。同一の複数個口データを全て元に戻しますが、よろしいですか？"
                                    If MessageBox.Show(continueMessage, "情報", MessageBoxButtons.OKCancel, MessageBoxIcon.Information, MessageBoxDefaultButton.Button2) <> Windows.Forms.DialogResult.OK Then
                                        dataAccess.Rollback()
                                        Exit Sub
                                    End If
                                    chkKensu = True
                                End If
                                Dim strTsuisekiNo As String = Byd.Connection.DBHelper.GetString(Me.frgGrid(i, "tsuiseki_no"))
                                If Not strTsuisekiNo.Equals(String.Empty) AndAlso service.ExistTsuisekiNo(TempKanriNo, strTsuisekiNo, dataAccess, TempKosuSyuyakuNo, Me.m_startMode) = True Then
                                    MessageBox.Show("同一のお問い合わせ番号のデータが存在するので元に戻すことはできません。", "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                                    dataAccess.Rollback()
                                    Exit Sub
                                End If
                                Me.service.Recover(CStr(Me.frgGrid(i, "kanri_no")), dataAccess, Me.m_startMode, TempKosuSyuyakuNo)
                            End If

                        End If
                    End If
                Next

                ' Commits only after every checked row has gone through without a conflict.
                dataAccess.Commit()
                MessageBox.Show(Utility.MessageManger.GetMessage("I0742010013", New String(0) {"発送予定データ"}), "情報", MessageBoxButtons.OK, MessageBoxIcon.Information)

            Catch ex As Exception

                ' The exception is handled here rather than rethrown, so execution continues to
                ' the final Search(False) after Finally.
                dataAccess.Rollback()
                MessageBox.Show(Utility.MessageManger.GetMessage("E0742019013", New String(0) {"発送予定データ"}), "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)

            Finally
                'ロック解除
                Dim strMessage As String = String.Empty

                Z01I01V01.SubKanshiMsgForm.ExecuteExists = False

                ' Unlocks even when LockRec was never reached or failed.
                Dim blnUnLockFlg As Boolean = Entity.T070XclCtl.UnLockRec("420107M01P01V01", "4", strMessage)
                If blnUnLockFlg = False Then
                    MessageBox.Show(strMessage, "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                End If
            End Try

        Else

            ' The edit path below does not use the lock, the transaction or ExecuteExists.
            Dim objList As New Data.DataTable
            Dim bcCount As Integer = 0
            Dim inputkbn As String = String.Empty

            objList.Columns.Add("sort_seq")
            objList.Columns.Add("value01")

            If dRow Is Nothing Then
                For i As Integer = 1 To Me.frgGrid.Rows.Count - 1
                    ' Checked rows owned by another login group are silently left out. inputkbn
                    ' comes from the first matching row and decides which edit form opens.
                    If CBool(Me.frgGrid(i, "選択")) = True And CStr(Me.frgGrid(i, "login_group_id")).Trim = Z01I01V01.Configuration.SystemContext.LoginGroupID.Trim Then
                        If String.IsNullOrEmpty(inputkbn) Then
                            inputkbn = Z01I01V01.Utility.Core.ReplaceNullValueAsString(Me.frgGrid(i, "input_kbn"), String.Empty)
                        End If
                        objList.Rows.Add(bcCount, CStr(Me.frgGrid(i, "kanri_no")))
                        bcCount += 1
                    End If
                Next
            Else
                If String.IsNullOrEmpty(inputkbn) Then
                    inputkbn = Z01I01V01.Utility.Core.ReplaceNullValueAsString(dRow.Item("input_kbn"), String.Empty)
                End If
                objList.Rows.Add(bcCount, CStr(dRow.Item("kanri_no")))
                bcCount += 1
            End If
            If objList.Rows.Count > 0 Then
                ' Registers the rows under the edit form's screen ID, not this screen's ID as
                ' FileOutput does.
                service.UpdateT070WrkTblFwdDat(objList, "420107H02P01V01")
                '対象データの管理番号を、個人情報処理ワークテーブル(T087)に登録する
                SearchJisBridge.ShrJIS_FinZip()
                SearchJisBridge.ShrJIS_FinJis()
                SearchJisBridge.ShrJIS_EndZip()

                Dim ReservLnkageUtlPbyFlg As String = Z01I01V01.Configuration.SystemContext.MemberDic.ReservLnkageUtlPbyFlg
                Dim FixLnkageUtlPbyFlg As String = Z01I01V01.Configuration.SystemContext.MemberDic.FixLnkageUtlPbyFlg

                ' If either linkage flag is "1", input_kbn "5" or "7" opens MainForm and any other
                ' value opens MainForm_1. For example, with a flag set and inputkbn "3",
                ' MainForm_1 opens. With neither flag set, MainForm always opens.
                If ReservLnkageUtlPbyFlg.Equals("1") Or FixLnkageUtlPbyFlg.Equals("1") Then
                    If inputkbn = "5" Or inputkbn = "7" Then
                        Dim form As New H02P01V01.MainForm(2, inputkbn)
                        form.ShowDialog()
                    Else
                        Dim form As New H02P01V01.MainForm_1(2, inputkbn)
                        form.ShowDialog()
                    End If

                Else
                    Dim form As New H02P01V01.MainForm(2, inputkbn)
                    form.ShowDialog()
                End If


                If SearchJisBridge.ShrJIS_InitZip() = -1 Then
                    Throw New ApplicationException("住所検索エンジン起動エラー")
                End If
                If SearchJisBridge.ShrJIS_InitJis() = -1 Then
                    Throw New ApplicationException("住所検索エンジン起動エラー")
                End If
                PrintSelected = True

                ' Keeps the send-slip combo on the value chosen before the refresh. Exit Sub then
                ' prevents a second Search at the end of the method.
                Dim OkurijyoPrintCmbValue As String = Me.OkurijyoPrint.cmbOkurijyo.SelectedValue.ToString()
                Me.Search(False)
                Me.OkurijyoPrint.cmbOkurijyo.SelectedValue = OkurijyoPrintCmbValue
                Exit Sub
            End If
        End If

        ' Reached after the restore path commits or catches an error, or when the edit path found
        ' no rows, and refreshes with Search(False).
        Me.Search(False)

    End Sub

End Class
