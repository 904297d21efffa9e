' Updates the per-row result flags in the import key table and writes detail warning records
' through InsertTorikomiMeisaiPrint, and expands one transaction into one or more inserted rows
' sized by the product master. Both update methods follow the same path. They pick comprint_no
' values that match the front of some row's kanri_no, then walk that group's rows with yuso_kosu
' above 1 in descending renban order. For each row they take a result code from the matching
' GetImportableDataResultCode method, and they skip warning inserts when a row's kanri_no tail
' follows on from the previous row's. InsertTransactionData keeps _isSyuyaku and _tmpSyuyakuNo
' across calls, so a call with IsMeisaiBreak false opens a new aggregation number that later calls
' reuse.
Imports jp.pelrora.LabelPrintClient.Z01I01V01
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Configuration
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Entity

Partial Public Class COM_FILE_CONVERT


    ''' <summary>
    ''' 一体用取込Ｃ取込結果更新を行う
    ''' </summary>
    ''' <param name="keyTable"></param>
    ''' <remarks></remarks>
    Friend Sub UpdateImportableDataResult_ittai(ByVal keyTable As DataTable)
        Dim comprints() As String
        ' Keeps each distinct comprint_no from rows without an error for which some row's
        ' kanri_no, minus its last four characters, is equal to it. For example, comprint_no "ABC"
        ' matches kanri_no "ABC0001". A non-empty kanri_no must have at least four characters for
        ' the Substring call.
        comprints = (From dr As DataRow In keyTable _
                     Let hasError As Boolean = CType(dr("has_error"), Boolean) _
                     Where Not hasError _
                     Let comprint_no As String = Utility.Core.ReplaceNullValueAsString(dr("comprint_no"), String.Empty).Trim() _
                     From rr As DataRow In keyTable _
                     Let kanri_no As String = Utility.Core.ReplaceNullValueAsString(rr("kanri_no"), String.Empty).Trim() _
                     Where Utility.Core.IsNotEmpty(kanri_no) _
                     Where comprint_no = kanri_no.Substring(0, kanri_no.Length - 4) _
                     Select comprint_no).Distinct().ToArray()


        '■商品名チェックを行う場合
        For Each comprint_no As String In comprints

            ' Only rows of this comprint_no with yuso_kosu above 1 take part. A null renban sorts
            ' as Integer.MaxValue, so those rows come first in the descending order.
            Dim rows() As DataRow = (From dr As DataRow In keyTable _
                                     Let comprintNo As String = Utility.Core.ReplaceNullValueAsString(dr("comprint_no"), String.Empty).Trim() _
                                     Where Utility.Core.IsNotEmpty(comprintNo) _
                                     Where comprint_no = comprintNo _
                                     Let yuso_kosu As Integer = Utility.Core.ReplaceNullValueAsInteger(dr("yuso_kosu"), 0) _
                                     Where yuso_kosu > 1 _
                                     Order By Utility.Core.ReplaceNullValueAsInteger(dr("renban"), Integer.MaxValue) Descending _
                                     Select dr).ToArray()

            '前レコードの管理No末尾(キー)
            Dim nextK As Decimal = New Decimal
            ' nextK starts at zero, so the first row of each group is never treated as a key
            ' break.
            For index As Integer = 0 To rows.Count - 1
                Dim row As DataRow = rows(index)

                Dim hasError As Boolean = False
                Dim impResultCd As String = String.Empty
                Dim msg As String = String.Empty
                Dim choFlg As String = String.Empty
                Dim comprint_no2 As String = Utility.Core.ReplaceNullValueAsString(row("comprint_no"), String.Empty).Trim()
                Dim yuso_kosu2 As Integer = Utility.Core.ReplaceNullValueAsInteger(row("yuso_kosu"), 0)
                Dim tmp As String = String.Empty
                tmp = Utility.Core.ReplaceNullValueAsString(row("kanri_no"), String.Empty).Trim()
                ' Mid is 1-based, so the key is every character from the ninth on, with spaces
                ' dropped. Convert.ToDecimal needs that text to be numeric.
                tmp = Mid(tmp, 9).Replace(" ", String.Empty) ' 取込Ｃ の管理No の末尾４桁を取得
                Dim K As Decimal = Convert.ToDecimal(tmp)



                'メイン処理
                GetImportableDataResultCode_ittai(comprint_no2, hasError, impResultCd, choFlg, msg)

                ' A missing record_no becomes -1 and a missing renban becomes 0 before they are
                ' passed to the detail inserts.
                Dim recordNo As Integer = Utility.Core.ReplaceNullValueAsInteger(row("record_no"), -1)
                Dim renban As Integer = Utility.Core.ReplaceNullValueAsInteger(row("renban"), 0)

                'エラー以外の場合
                If impResultCd <> "3" Then
                    ' Any result other than "3" is written with choFlg "2", which replaces
                    ' whatever the result-code call returned.
                    choFlg = "2"
                End If

                ' 取込Ｃ の管理No の末尾数字が1ずつ増分なら、キーブレーク(エラー判定は行う)
                If nextK <> 0 AndAlso yuso_kosu2 > 1 AndAlso K = nextK + 1 Then
                    GoTo KEY_BREAK
                End If

                '該当レコードが品名空だったら
                If Not CBool(row("has_shohin_nm")) Then
                    '警告のMS結果を作成する（商品名）
                    InsertTorikomiMeisaiPrint(recordNo, "shohin_nm", "A7", msg, String.Empty, choFlg, True, renban)
                End If


                ' Each check below is independent, so one row can produce up to four warning
                ' records with codes A7, B9, BD and BE.
                If Not CBool(row("has_shohin_suryo")) Then
                    '警告のMS結果を作成する（商品数量）
                    InsertTorikomiMeisaiPrint(recordNo, "shohin_suryo", "B9", msg, String.Empty, choFlg, True, renban)
                End If


                If Not CBool(row("has_shohin_tanka")) Then
                    '警告のMS結果を作成する(商品単価)
                    InsertTorikomiMeisaiPrint(recordNo, "shohin_tanka", "BD", msg, String.Empty, choFlg, True, renban)
                End If


                ' Unlike the other checks, the amount warning passes a literal field label and
                ' carries the seikyu_amt value as text.
                If CBool(row("seikyu_amt_ngflg")) Then
                    '警告のMS結果を作成する(請求金額)
                    InsertTorikomiMeisaiPrint(recordNo, "請求金額", "BE", msg, row("seikyu_amt").ToString(), choFlg, True, renban)
                End If

KEY_BREAK:
                ' Every row in the group gets a flag here, including key-break rows: has_error for
                ' code "3", otherwise both warning flags.
                If impResultCd = "3" Then
                    row("has_error") = True
                Else
                    row("has_warning") = True
                    row("has_meisai_warning") = True
                End If
                ' The current tail becomes the comparison key for the next row in descending
                ' renban order.
                nextK = K
            Next
        Next

        ' m_ShohinNMCheckFlg is set only when no comprint_no qualified. A non-empty run leaves it
        ' unchanged.
        If comprints.Count = 0 Then
            m_ShohinNMCheckFlg = True
        End If
        ' Commits the flag edits on every row so that they no longer show as modified.
        keyTable.AcceptChanges()
    End Sub

    ''' <summary>
    ''' 商品名チェック結果の更新を行う
    ''' </summary>
    ''' <param name="keyTable"></param>
    ''' <remarks></remarks>
    Friend Sub UpdateImportableDataResult_shohin_nm(ByVal keyTable As DataTable)

        ' Uses the same comprint_no selection as UpdateImportableDataResult_ittai, with the same
        ' four-character kanri_no rule.
        Dim comprints() As String = (From dr As DataRow In keyTable _
                                     Let hasError As Boolean = CType(dr("has_error"), Boolean) _
                                     Where Not hasError _
                                     Let comprint_no As String = Utility.Core.ReplaceNullValueAsString(dr("comprint_no"), String.Empty).Trim() _
                                     From rr As DataRow In keyTable _
                                     Let kanri_no As String = Utility.Core.ReplaceNullValueAsString(rr("kanri_no"), String.Empty).Trim() _
                                     Where Utility.Core.IsNotEmpty(kanri_no) _
                                     Where comprint_no = kanri_no.Substring(0, kanri_no.Length - 4) _
                                     Select comprint_no).Distinct().ToArray()

        '■商品名チェックを行う場合
        For Each comprint_no As String In comprints

            ' Uses the same grouping and renban ordering as UpdateImportableDataResult_ittai.
            Dim rows() As DataRow = (From dr As DataRow In keyTable _
                                     Let comprintNo As String = Utility.Core.ReplaceNullValueAsString(dr("comprint_no"), String.Empty).Trim() _
                                     Where Utility.Core.IsNotEmpty(comprintNo) _
                                     Where comprint_no = comprintNo _
                                     Let yuso_kosu As Integer = Utility.Core.ReplaceNullValueAsInteger(dr("yuso_kosu"), 0) _
                                     Where yuso_kosu > 1 _
                                     Order By Utility.Core.ReplaceNullValueAsInteger(dr("renban"), Integer.MaxValue) Descending _
                                     Select dr).ToArray()

            '前レコードの管理No末尾(キー)
            Dim nextK As Decimal = New Decimal
            For index As Integer = 0 To rows.Count - 1

                Dim row As DataRow = rows(index)

                Dim hasError As Boolean = False
                Dim impResultCd As String = String.Empty
                Dim msg As String = String.Empty
                Dim choFlg As String = String.Empty
                Dim comprint_no2 As String = Utility.Core.ReplaceNullValueAsString(row("comprint_no"), String.Empty).Trim()
                Dim yuso_kosu2 As Integer = Utility.Core.ReplaceNullValueAsInteger(row("yuso_kosu"), 0)
                Dim tmp As String = String.Empty
                tmp = Utility.Core.ReplaceNullValueAsString(row("kanri_no"), String.Empty).Trim()
                tmp = Mid(tmp, 9).Replace(" ", String.Empty) ' 取込Ｃ の管理No の末尾４桁を取得
                ' The kanri_no tail from character 9 on must parse as a decimal, as in
                ' UpdateImportableDataResult_ittai.
                Dim K As Decimal = Convert.ToDecimal(tmp)



                'メイン処理
                GetImportableDataResultCode_shohin_nm(comprint_no2, hasError, impResultCd, choFlg, msg)

                Dim recordNo As Integer = Utility.Core.ReplaceNullValueAsInteger(row("record_no"), -1)
                Dim renban As Integer = Utility.Core.ReplaceNullValueAsInteger(row("renban"), 0)

                'エラー以外の場合
                If impResultCd <> "3" Then
                    ' For non-error results choFlg is cleared, so a row only carries choFlg "1"
                    ' when the product-name warning below is written.
                    choFlg = String.Empty
                End If

                ' 取込Ｃ の管理No の末尾数字が1ずつ増分なら、キーブレーク(エラー判定は行う)
                If nextK <> 0 AndAlso yuso_kosu2 > 1 AndAlso K = nextK + 1 Then
                    ' On a key break the DBNull normalisation and the BU insert are both skipped
                    ' for this row.
                    GoTo KEY_BREAK
                End If

                ' A DBNull has_shohin_trueflg is stored as False so that CBool does not fail, and
                ' the row then counts as lacking the product-name flag.
                If (row("has_shohin_trueflg") Is DBNull.Value) Then row("has_shohin_trueflg") = False

                ' 該当レコードが品名nullだったら
                If Not CBool(row("has_shohin_trueflg")) Then
                    '警告のMS結果を作成する（商品名）
                    choFlg = "1"
                    ' The BU warning is written with choFlg "1". The same value then selects the
                    ' caution flags at KEY_BREAK.
                    InsertTorikomiMeisaiPrint(recordNo, "shohin_nm", "BU", msg, String.Empty, choFlg, True, renban)
                End If

KEY_BREAK:
                ' A non-error key-break row keeps an empty choFlg, so it receives no flag.
                If impResultCd = "3" Then
                    row("has_error") = True
                ElseIf choFlg = "2" Then
                    row("has_warning") = True
                    row("has_meisai_caution") = True
                ElseIf choFlg = "1" Then
                    row("has_warning") = True
                    row("has_meisai_caution") = True
                End If
                ' As in UpdateImportableDataResult_ittai, the tail is carried forward for the
                ' consecutive-key test.
                nextK = K
            Next
        Next

        keyTable.AcceptChanges()
    End Sub


#Region "各種パラメータ出力"


    ''' <summary>
    ''' 取引データの登録を行う
    ''' </summary>
    ''' <param name="ItemNewDataTable">項目定義のデータテーブル(ソート、対象項目のフィルタ演算処理など事前処理が必要)</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function InsertTransactionData(ByVal ItemNewDataTable As DataTable, ByVal hasWarning As Boolean, ByVal IsMeisaiBreak As Boolean, ByVal recordNo As Integer, ByVal renban As Integer, ByVal tranDataType As String, ByVal hasShohinData As Boolean) As Boolean

        ' IsInsertRow is never changed, so the OR below always sets _isSyuyaku once a quantity
        ' split applies.
        Dim IsInsertRow As Boolean = True 'データ出力するか否かの判定（フラグ）
        Dim hasSyuyaku As Boolean
        Dim copy_rows As Integer
        Dim hasShohinSuryo As Boolean = False

        '補助区分
        If (IsNullField("input_hojo_kbn", ItemNewDataTable)) Then
            AddField("input_hojo_kbn", "", ItemNewDataTable)
        End If
        ' input_hojo_kbn is added when absent and then always overwritten with m_input_hojo_kbn.
        SetField("input_hojo_kbn", m_input_hojo_kbn, ItemNewDataTable)

        hasSyuyaku = IsMeisaiBreak
        copy_rows = 1

        ' A call without a detail break resets _isSyuyaku and moves to the next aggregation
        ' number, which the break calls that follow then share.
        If Not hasSyuyaku Then
            _isSyuyaku = False
            _tmpSyuyakuNo = _tmpSyuyakuNo + 1
        End If

        Dim yuso_kosu As Integer = 0
        ' A missing or unparsable yuso_kosu counts as 1.
        If IsNullField("yuso_kosu", ItemNewDataTable) OrElse Not Integer.TryParse(GetFieldValue("yuso_kosu", ItemNewDataTable), Globalization.NumberStyles.Any, System.Globalization.CultureInfo.CurrentCulture, yuso_kosu) Then
            yuso_kosu = 1
        End If

        Dim base_shohin_suryo As Nullable(Of Decimal) = Nothing
        Dim base_yuso_kosu As Nullable(Of Decimal) = Nothing
        Dim syuyaku_shohin_suryo As Nullable(Of Decimal) = Nothing

        If Not IsNullField("shohin_cd", ItemNewDataTable) AndAlso Not IsNullField("shohin_suryo", ItemNewDataTable) Then
            Dim shohin_cd As String = GetFieldValue("shohin_cd", ItemNewDataTable)
            Dim shohin_suryo As String = GetFieldValue("shohin_suryo", ItemNewDataTable)
            Dim decValue As Decimal = Nothing
            ' The split is only considered when both shohin_cd and a parsable shohin_suryo are
            ' present.
            If Decimal.TryParse(shohin_suryo, Globalization.NumberStyles.Any, System.Globalization.CultureInfo.CurrentCulture, decValue) Then
                syuyaku_shohin_suryo = decValue
                Dim parameters As New Dictionary(Of String, Object)
                parameters.Add("com_member_id", SystemContext.ComMemberID)
                parameters.Add("com_pc_id", SystemContext.ComPcID)
                parameters.Add("login_group_id", IIf(SystemContext.CommonPdt = 0, CType(" ", Object), SystemContext.LoginGroupID)) 'mod 20120215 課題No7の3対応 SERVER_TELNO⇒LOGIN_GROUP_ID

                parameters.Add("login_user_id", SystemContext.LoginUserID)
                parameters.Add("shohin_cd", shohin_cd)
                parameters.Add("del_kbn", "0")      '10000172: 一括出力結果画面での商品マスタ改定情報の参照でも削除フラグは見ないので0固定 2011.12.06
                ' The master lookup is by shohin_cd alone. If it finds no row, copy_rows stays 1.
                Dim T070ShohinMstRow As DataRow = T070PdtMst.FindByPrimaryKeyNotSetShohin(shohin_cd, Nothing)

                If T070ShohinMstRow IsNot Nothing AndAlso T070ShohinMstRow("trans_shohin_suryo") IsNot DBNull.Value AndAlso T070ShohinMstRow("trans_yuso_kosu") IsNot DBNull.Value Then
                    If Decimal.TryParse(T070ShohinMstRow("trans_shohin_suryo").ToString, Globalization.NumberStyles.Any, System.Globalization.CultureInfo.CurrentCulture, decValue) Then
                        base_shohin_suryo = decValue
                    End If
                    If Decimal.TryParse(T070ShohinMstRow("trans_yuso_kosu").ToString, Globalization.NumberStyles.Any, System.Globalization.CultureInfo.CurrentCulture, decValue) Then
                        base_yuso_kosu = decValue
                    End If
                    ' copy_rows is the ceiling of shohin_suryo × trans_yuso_kosu ÷
                    ' trans_shohin_suryo. For example, 25 × 1 ÷ 10 = 2.5, which gives 3 rows. A
                    ' zero trans_shohin_suryo leaves copy_rows at 1.
                    If base_shohin_suryo.HasValue AndAlso base_yuso_kosu.HasValue AndAlso base_shohin_suryo.Value <> 0 Then
                        Dim tmp_decValue As Decimal = Nothing
                        tmp_decValue = syuyaku_shohin_suryo.Value * base_yuso_kosu.Value
                        tmp_decValue = tmp_decValue / base_shohin_suryo.Value
                        tmp_decValue = Math.Ceiling(tmp_decValue)
                        copy_rows = CType(tmp_decValue, Integer)
                        hasShohinSuryo = True
                    End If
                End If
            End If
        End If

        If hasShohinSuryo Then
            ' Once a split applies, _isSyuyaku stays True until the next call without a detail
            ' break.
            _isSyuyaku = _isSyuyaku Or IsInsertRow
        End If

        Dim yuso_cnt As Integer = 0
        If base_yuso_kosu.HasValue Then
            yuso_cnt = CType(yuso_kosu * base_yuso_kosu.Value, Integer)
        Else
            yuso_cnt = yuso_kosu
        End If

        Dim yuso_loop_cnt As Nullable(Of Decimal) = Nothing
        ' Without a positive quantity the loop runs once, as a single pass.
        If Not syuyaku_shohin_suryo.HasValue OrElse syuyaku_shohin_suryo.Value <= 0 Then
            yuso_loop_cnt = 1
        Else
            yuso_loop_cnt = syuyaku_shohin_suryo.Value
        End If



        ' Each pass inserts a copy of the item table. Copying keeps ItemNewDataTable itself
        ' unchanged across passes.
        While yuso_loop_cnt.Value > 0
            Dim copy_table As DataTable = ItemNewDataTable.Copy()
            If copy_rows > 1 AndAlso syuyaku_shohin_suryo.HasValue AndAlso base_shohin_suryo.HasValue Then
                If IsNullField("shohin_suryo", copy_table) Then
                    AddField("shohin_suryo", "個数", copy_table)
                End If
                Dim tmp_shohin_suryo As Decimal = Nothing
                ' Each pass takes the smaller of the remaining quantity and trans_shohin_suryo.
                ' For example, 25 with a base of 10 gives passes of 10, 10 and 5, which matches
                ' copy_rows 3.
                If yuso_loop_cnt.Value >= base_shohin_suryo.Value Then
                    tmp_shohin_suryo = base_shohin_suryo.Value
                Else
                    tmp_shohin_suryo = yuso_loop_cnt.Value
                End If
                yuso_loop_cnt = yuso_loop_cnt.Value - tmp_shohin_suryo
                SetField("shohin_suryo", tmp_shohin_suryo.ToString, copy_table)
            Else
                ' Without a split, setting the counter to zero ends the loop after this one
                ' insert.
                yuso_loop_cnt = 0
            End If

            If _isSyuyaku Then
                ' While _isSyuyaku is set, this and every later insert in the loop go out with
                ' hasSyuyaku False.
                hasSyuyaku = False
            End If

            InsertT070DpcPlnTrx(copy_table, hasSyuyaku)

            '取込結果マスタ項目への値の設定を行う
            keyrow = SetPrimaryKeyTableData(m_argData_Ptn, keyTable, copy_table, hasWarning, False, recordNo, renban, tranDataType)
            ' The aggregation number is written only when the key row has none yet, so a number
            ' that is already there is kept.
            If String.IsNullOrEmpty(keyrow("tmp_syuyaku_no").ToString.Trim) Then
                keyrow("tmp_syuyaku_no") = _tmpSyuyakuNo
                keyrow.AcceptChanges()
            End If

            copy_table.Dispose()
            copy_table = Nothing

        End While

        ' The return value is True only when the master-based quantity split was computed.
        Return hasShohinSuryo

    End Function

#End Region

End Class
