Imports Byd.Connection
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Configuration
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Controls
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Entity
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Utility

''' <summary>
''' 複写。渡された管理番号の発送予定データ (ヘッダ 3 表と明細) を、指定の発送予定日で指定の件数ずつ新しい管理番号に写す。
''' 写した行はお問い合わせ番号・印刷や送信の日時・集約を持たない新しいデータになる。1 件でも複写したら OK で閉じる
''' </summary>
Public Class Sub420107M01P01V01_1
    Inherits BaseSubForm

    ''' <summary>
    ''' Each management number in this list is copied the selected number of times.
    ''' </summary>
    Private ReadOnly m_KanriNoList As List(Of String)
    ''' <summary>
    ''' Set from argTeikeiKikakugai. When True, CopyShipment resets field_yobi03 on copies whose
    ''' yubin_sbt is "1".
    ''' </summary>
    Private ReadOnly m_ClearKikakugai As Boolean
    Friend ReadOnly txtHAISOYOTEIDD_YMD As New EditDate With {.Name = "txtHAISOYOTEIDD_YMD", .MaxLength = 8, .IsRequired = True, .GuideText = "発送予定日"}
    ''' <summary>
    ''' DropDownList style, so only the listed counts 1 to 99 can be chosen.
    ''' </summary>
    Friend ReadOnly cmbCopyCount As New DropDown With {.Name = "cmbCopyCount", .DropDownStyle = ComboBoxStyle.DropDownList}
    Friend ReadOnly btnCopy As New FunctionButton With {.Text = "複写"}

    ''' <param name="argKanriNoList">複写する管理番号</param>
    ''' <param name="argStartMode">呼び出し元の起動モード</param>
    ''' <param name="argTeikeiKikakugai">定形郵便に定形外の規格外の設定を持つ行がある (写しでは規格内にする)</param>
    Public Sub New(ByVal argKanriNoList As List(Of String), ByVal argStartMode As Integer, ByVal argTeikeiKikakugai As Boolean)
        m_KanriNoList = argKanriNoList
        m_ClearKikakugai = argTeikeiKikakugai
        ' A suffix is added only for a nonzero mode. For example, mode 2 gives "複写 (起動モード 2)".
        Text = "複写" & If(argStartMode = 0, String.Empty, " (起動モード " & argStartMode & ")")
        FormBorderStyle = FormBorderStyle.FixedDialog
        StartPosition = FormStartPosition.CenterParent
        ClientSize = New Size(374, 160)
        Dim cancel As New FunctionButton With {.Text = "キャンセル", .DialogResult = DialogResult.Cancel}
        ' The label shows the number of management numbers passed in. For example, three gives
        ' "3件の発送予定データを複写します。"
        Controls.Add(New Label With {.Text = m_KanriNoList.Count & "件の発送予定データを複写します。" &
                                     If(argTeikeiKikakugai, vbCrLf & "定形郵便の規格外の設定は写しません。", String.Empty), .Location = New Point(12, 12), .AutoSize = True})
        Controls.Add(New Label With {.Text = "発送予定日", .Location = New Point(12, 62), .AutoSize = True})
        txtHAISOYOTEIDD_YMD.SetBounds(110, 58, 100, 20)
        Controls.Add(New Label With {.Text = "件数 (1件あたり)", .Location = New Point(12, 92), .AutoSize = True})
        cmbCopyCount.SetBounds(110, 88, 60, 20)
        btnCopy.SetBounds(180, 120, 80, 28)
        cancel.SetBounds(270, 120, 90, 28)
        Controls.AddRange({txtHAISOYOTEIDD_YMD, cmbCopyCount, btnCopy, cancel})
        ' Esc presses cancel, which closes the dialog with DialogResult.Cancel.
        CancelButton = cancel
        AddHandler btnCopy.Click, AddressOf btnCopy_Click
    End Sub

    Protected Overrides Sub Initialize()
        MyBase.Initialize()
        ' Only the date field is added to the base form's m_Controls; the count drop-down is not.
        m_Controls.Add(txtHAISOYOTEIDD_YMD)
    End Sub

    Protected Overrides Sub InitializeForm()
        MyBase.InitializeForm()
        Dim counts As New DropDownItems
        ' The text and the value of each item are the same number.
        For i As Integer = 1 To 99
            counts.Add(i.ToString(), i.ToString())
        Next
        cmbCopyCount.SetItems(counts)
        ' Index 0 preselects a count of 1.
        cmbCopyCount.SelectedIndex = 0
        ' The default date is the value from SqlHelper.GetNowDate, written as yyyyMMdd.
        txtHAISOYOTEIDD_YMD.Text = SqlHelper.GetNowDate().ToString("yyyyMMdd")
    End Sub

    ''' <summary>
    ''' Only the date field's format is checked here, and an empty date passes this check. Slashes
    ''' are removed first, so "2024/05/01" and "20240501" both parse, while "20240230" fails
    ''' TryParseExact, shows E0742019004 and returns False.
    ''' </summary>
    Protected Overrides Function CheckItem(ByVal argControl As IControlEx) As Boolean
        Dim ymd As Date
        If argControl Is txtHAISOYOTEIDD_YMD AndAlso txtHAISOYOTEIDD_YMD.Text <> String.Empty AndAlso
           Not Date.TryParseExact(txtHAISOYOTEIDD_YMD.Text.Replace("/", ""), "yyyyMMdd", Nothing, Globalization.DateTimeStyles.None, ymd) Then
            MessageBox.Show(MessageManger.GetMessage("E0742019004", "発送予定日"), "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End If
        Return True
    End Function

    Private Sub btnCopy_Click(ByVal sender As Object, ByVal e As EventArgs)
        ' Nothing is written unless CheckGroup passes.
        If Not CheckGroup() Then Return
        Dim dba As DataAccess = DataAccess.GetInstance()
        ' One transaction covers every management number and every copy. Any exception rolls all
        ' of them back, so either the whole batch commits or none of it does.
        dba.BeginTransaction()
        Try
            For Each kanriNo As String In m_KanriNoList
                ' The selected value, 1 to 99, is converted with CInt and used as the number of
                ' copies for each source.
                CopyShipment(dba, kanriNo, CInt(cmbCopyCount.Value))
            Next
            dba.Commit()
        Catch ex As Exception
            dba.Rollback()
            WriteErrLog.WriteErrLog(ex, False)
            MessageBox.Show(MessageManger.GetMessage("E0742019013", "複写"), "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return
        End Try
        MessageBox.Show(MessageManger.GetMessage("I0742010013", "複写"), "情報", MessageBoxButtons.OK, MessageBoxIcon.Information)
        ' Setting DialogResult closes the modal dialog and gives OK to the caller.
        DialogResult = DialogResult.OK
    End Sub

    ''' <summary>1 件の発送予定データを count 件写す</summary>
    Private Sub CopyShipment(ByVal dba As DataAccess, ByVal kanriNo As String, ByVal count As Integer)
        ' The member id and management number are quoted with GetSqlCharForString. The
        ' T070DpcPlnTrxHer_1 alias qualifies the columns for the three header queries.
        Dim where As String = " AND T070DpcPlnTrxHer_1.com_member_id = " & SqlHelper.GetSqlCharForString(SystemContext.ComMemberID) &
                              " AND T070DpcPlnTrxHer_1.kanri_no = " & SqlHelper.GetSqlCharForString(kanriNo)
        Dim head As DataTable = DpcPlanTrxHeader.GetT070DpcPlnTrxHerData1(dba, where, String.Empty)
        ' A management number with no header row is skipped without an error.
        If head.Rows.Count = 0 Then Return
        ' The second and third header parts are merged into the first, so head.Rows(0) carries the
        ' columns of all three.
        For Each part As DataTable In {DpcPlanTrxHeader.GetT070DpcPlnTrxHerData2(dba, where, String.Empty), DpcPlanTrxHeader.GetT070DpcPlnTrxHerData3(dba, where, String.Empty)}
            head.PrimaryKey = {head.Columns("primary_key")}
            ' Both tables need primary_key as their key so that Merge matches rows. Without a key,
            ' Merge would append the part's rows as new rows instead of filling row 0.
            part.PrimaryKey = {part.Columns("primary_key")}
            head.Merge(part)
        Next
        ' This gets every detail row of the source. Its filter has no table alias, unlike the
        ' header filter.
        Dim body As DataTable = DpcPlanTrxBodyEntity.GetT070DpcPlnTrxBDwData(dba, " AND com_member_id = " & SqlHelper.GetSqlCharForString(SystemContext.ComMemberID) &
                                                                             " AND kanri_no = " & SqlHelper.GetSqlCharForString(kanriNo), String.Empty)
        Dim service As New DpcPlanTrxHeader
        For i As Integer = 1 To count
            ' A fresh structure is built from the source row on each pass, so edits made for one
            ' copy never carry into the next.
            Dim data As DpcPlanTrxHeader.T070DpcPlnTrxData = DpcPlanTrxHeader.CreateTransactionStructure(head.Rows(0))
            With data.Head
                ' The new number is the member id, then "0000", then the next "001" number
                ' left-padded to 12 digits. For example, 57 becomes "000000000057".
                .kanri_no = SystemContext.ComMemberID & "0000" & T070Numbering.GetNo(dba, "001").ToString().PadLeft(12, "0"c)
                ' Slashes are removed, so "2024/05/01" is stored as "20240501".
                .haisoyoteidd_ymd = txtHAISOYOTEIDD_YMD.Text.Replace("/", "")
                .tsuiseki_no = String.Empty
                .daihyo_tsuiseki_no = String.Empty
                .syuyaku_kanri_no = String.Empty
                .yuso_kosu_syuyaku_no = String.Empty
                .yuso_kosu = String.Empty
                .yuso_kosu_eda_no = String.Empty
                ' Set to "0" so the copy is not marked deleted even when the source was.
                .del_kbn = "0"
                ' This applies only when the flag is set and yubin_sbt is "1"; other copies keep
                ' field_yobi03 as it was.
                If m_ClearKikakugai AndAlso .yubin_sbt = "1" Then .field_yobi03 = "0"
                .koshin_login_group_id = SystemContext.LoginGroupID
                .koshin_login_user_id = SystemContext.LoginUserID
                ' The registration and update times are the same local time, formatted with
                ' slashes.
                .toroku_ymd = Now.ToString("yyyy/MM/dd HH:mm:ss")
                .koshin_ymd = .toroku_ymd
                ' 印刷・送信・予約・お問い合わせ番号・運賃計算・集約の日時は写さない
                .okuriprint_ymd = String.Empty : .okuripreprint_ymd = String.Empty : .hikaeprint_ymd = String.Empty
                .saki_renkeisoshin_ymd = String.Empty : .saki_renkeijushin_ymd = String.Empty : .yoyakumake_ymd = String.Empty
                .todoke_mailmake_ymd = String.Empty : .tsuiseki_no_ymd = String.Empty : .unchincalc_ymd = String.Empty : .syuyaku_ymd = String.Empty
            End With
            ' The three header tables are written in order, before any detail row.
            service.InsertHeadData_1(dba, data.Head)
            service.InsertHeadData_2(dba, data.Head)
            service.InsertHeadData_3(dba, data.Head)
            For Each line As DataRow In body.Rows
                Dim detail As New DpcPlanTrxBodyEntity.DetailRow
                ' Reflection copies each public field of DetailRow from the same-named column,
                ' with nulls as empty strings. A field with no matching column makes the indexer
                ' throw, which rolls back the whole batch.
                For Each field In GetType(DpcPlanTrxBodyEntity.DetailRow).GetFields()
                    field.SetValue(detail, Core.ReplaceNullValueAsString(line(field.Name), String.Empty))
                Next
                ' The detail is tied to the new header, and its registration and update times both
                ' take the header's registration time.
                detail.kanri_no = data.Head.kanri_no
                detail.toroku_ymd = data.Head.toroku_ymd
                detail.koshin_ymd = data.Head.toroku_ymd
                Call New DpcPlanTrxBodyEntity().InsertDetailData(dba, detail)
            Next
        Next
    End Sub

End Class
