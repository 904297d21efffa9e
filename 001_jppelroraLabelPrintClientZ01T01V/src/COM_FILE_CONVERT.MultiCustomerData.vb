' Handles rows of an imported label file inside the shared COM_FILE_CONVERT class. One method
' decides from the row's shop fields whether the row counts as shiten renkei data, looking up
' T021Office first by code and then by name. HukusukoDataCopy finds records whose yuso_kosu is
' above 1, calls UpdateHukusukoData to give the original record a fresh kanri number, then calls
' InsertHukusukoData to clone it into the four T070DpcPlnTrx tables, adding one key row per clone.
' These steps share the instance field hasouKanriNo, so each insert must follow the update or
' insert that set it. UpdateImportableDataResult then records detail lines through
' InsertTorikomiMeisaiPrint for rows missing a product name or quantity.
Imports System.Text
Imports Byd.Connection
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Configuration
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Utility
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Entity

Partial Public Class COM_FILE_CONVERT

    '==========================================================================================
    '機能：     定数定義
    '==========================================================================================
#Region "メンバー定義"

#End Region

#Region "メソッド"

    ''' <summary>
    ''' 支店連携データ判定処理
    ''' </summary>
    ''' <param name="checkConditionTable">取込指定項目定義テーブル</param>
    ''' <param name="importDataList">1ライン中の各項目内容配列</param>
    ''' <returns></returns>
    ''' <remarks>支店連携データであればtrue</remarks>
    Friend Shared Function IsShitenRenkeiData(ByRef checkConditionTable As DataTable, ByRef importDataList As ArrayList) As Boolean

        ' Starts false and becomes true only when a code lookup or a name lookup finds an office
        ' row, or through the m_ShitenRenkei check at the end.
        Dim shitenRenkeiFlag As Boolean = False

        Dim shopNm As String = String.Empty
        Dim shopCorCode As String = String.Empty
        Dim shopOfficeCode As String = String.Empty

        ' Values are trimmed, so fields holding only spaces count as empty in the checks below.
        shopNm = GetValue("lin_shop_nm", checkConditionTable, importDataList).Trim
        shopCorCode = GetValue("lin_shop_cop_cd", checkConditionTable, importDataList).Trim

        '支店連携のため出荷依頼先コードで存在チェックを実施
        shopOfficeCode = GetValue("syuka_iraisaki_tensho_cd", checkConditionTable, importDataList).Trim

        ' The code lookup runs only when both the company code and the shipping office code are
        ' present. Otherwise control falls through to the name lookup.
        If LabelPrintQueries.IsNullOrWhiteSpace(shopCorCode) = False _
            AndAlso LabelPrintQueries.IsNullOrWhiteSpace(shopOfficeCode) = False Then
            '出荷依頼先コードが営業所に存在するかを調査する

            Dim t021Office As New T021Office
            ' Only the first returned row is used, even if several match.
            Dim dt As DataTable = t021Office.GetT021OfficeData(shopCorCode, shopOfficeCode)

            If Not dt Is Nothing AndAlso dt.Rows.Count > 0 Then
                'ある場合 支店連携処理を実施する
                shopNm = dt.Rows(0)("OBsNme").ToString.Trim
                ' Because shopNm now holds the office name from the row, the name lookup below is
                ' skipped, and the empty-name check at the end sees that name.
                shitenRenkeiFlag = True
            End If
        End If

        ' The name lookup is a fallback that runs only when the code lookup did not set the flag
        ' and a shop name was supplied.
        If shitenRenkeiFlag = False _
            AndAlso LabelPrintQueries.IsNullOrWhiteSpace(shopNm) = False Then

            Dim t021Office As New T021Office
            Dim dt As DataTable = t021Office.GetT021OfficeDataByName(shopNm)

            If Not dt Is Nothing AndAlso dt.Rows.Count > 0 Then
                ' Null columns become empty strings before trimming, so a missing code cannot
                ' raise an error here.
                shopCorCode = ReplaceNullValueAsString(dt.Rows(0)("CorCod"), String.Empty).Trim
                shopOfficeCode = ReplaceNullValueAsString(dt.Rows(0)("OBsCod"), String.Empty).Trim
                shitenRenkeiFlag = True
            End If

        End If


        ' Whenever m_ShitenRenkei is set and the shop name ends up empty, the result is true. For
        ' example, if the name and both codes are blank, both lookups are skipped, and the outcome
        ' depends only on whether m_ShitenRenkei is Nothing.
        If Not m_ShitenRenkei Is Nothing AndAlso shopNm.Equals(String.Empty) Then
            shitenRenkeiFlag = True
        End If
        Return shitenRenkeiFlag
    End Function

    ''' <summary>
    ''' 取込明細の内容を登録する
    ''' </summary>
    ''' <param name="recordNo">取込レコード番号</param>
    ''' <param name="fieldname">項目名</param>
    ''' <param name="errorCode">エラーコード</param>
    ''' <param name="taiouCode">取込不可理由(項目定義の項目.対応コード)</param>
    ''' <param name="value">取込ファイルの値（ファイルの値のままを保持）</param>
    ''' <remarks></remarks>
    Friend Sub InsertTorikomiMeisaiPrint(ByVal recordNo As Integer, ByVal fieldname As String, ByVal errorCode As String, _
                                   ByVal taiouCode As String, ByVal value As String, ByVal syuseiKubun As String, ByVal isInsert As Boolean, ByRef renban As Integer)

        ' When isInsert is False nothing is written and renban keeps its incoming value.
        If isInsert = True Then

            ' Looks up the display name in the FIELD_JANM column of the original item-definition
            ' table, falling back to the raw field name when none is found.
            Dim fieldnameJan As String = GetFieldValue(fieldname, "FIELD_JANM", Me.ItemDataTable_checktable_org)


            If String.IsNullOrEmpty(fieldnameJan) = True Then
                fieldnameJan = fieldname
            End If

            ' renban is ByRef and is incremented before the insert. A caller passing 3 gets a
            ' detail row numbered 4 and sees 4 afterwards, so repeated calls produce consecutive
            ' numbers.
            renban = renban + 1

            InsertTorikomiMeisai(recordNo, renban, fieldnameJan, _
                                                       errorCode, taiouCode, value, syuseiKubun)

        End If
    End Sub

    ''' <summary>
    ''' 複数顧客データ(重複データ)をTABLEにコピーする
    ''' </summary>
    ''' <param name="keyTable">キーレコードテーブル</param>
    ''' <remarks></remarks>
    Friend Sub HukusukoDataCopy(ByVal keyTable As DataTable)

        Dim selectSQL As New StringBuilder
        Dim pq As PreparedQuery = Nothing
        ' Works from a snapshot because rows are appended to keyTable inside the loop. The
        ' snapshot keeps appended rows from being revisited and still holds each row's values from
        ' before kanri_no is overwritten.
        Dim dt As DataTable = keyTable.Copy
        Dim dr As DataRow

        Try
            ' Index i addresses both the snapshot and keyTable, which works because new rows are
            ' only appended after the original rows.
            For i As Integer = 0 To dt.Rows.Count - 1
                selectSQL = New StringBuilder

                selectSQL.Append(" SELECT ")
                selectSQL.Append(" kanri_no, ")
                selectSQL.Append(" yuso_kosu ")
                selectSQL.Append(" FROM ")
                selectSQL.Append(" T070DpcPlnTrxHer_2 ")
                selectSQL.Append(" WHERE 1 = 1 ")

                ' Every query is limited to the current session's member, PC, login group and
                ' login user values.
                selectSQL.Append(" AND com_member_id = " & SqlHelper.GetSqlCharForString(SystemContext.ComMemberID))
                selectSQL.Append(" AND com_pc_id = " & SqlHelper.GetSqlCharForString(SystemContext.ComPcID))
                selectSQL.Append(" AND login_group_id = " & SqlHelper.GetSqlCharForString(SystemContext.LoginGroupID))
                selectSQL.Append(" AND login_user_id = " & SqlHelper.GetSqlCharForString(SystemContext.LoginUserID))
                selectSQL.Append(" AND kanri_no = " & SqlHelper.GetSqlCharForString(dt.Rows(i)("kanri_no")))

                ' 輸送個数が2以上のデータのみ対象
                selectSQL.Append(" AND yuso_kosu > 1 ")
                ' The Using block disposes the query as soon as the first row has been read.
                pq = m_DataAccess.CreatePreparedQuery(selectSQL.ToString)

                Using pq
                    dr = pq.GetFirstRow()
                End Using

                ' dr is Nothing when the record has one package or is not found, so such key rows
                ' are left untouched.
                If Not dr Is Nothing Then
                    ' k runs from 1 to yuso_kosu - 1. For yuso_kosu = 3, k = 1 renumbers the
                    ' original to N1 and clones it as N2, and k = 2 clones N2 as N3, giving three
                    ' kanri numbers in total.
                    For k As Integer = 1 To ReplaceNullValueAsInteger(dr("yuso_kosu"), 0) - 1

                        If k = 1 Then
                            '一行目は元々あるデータを更新する
                            Call UpdateHukusukoData(ReplaceNullValueAsString(dr("kanri_no"), ""))
                            ' hasouKanriNo was just set by UpdateHukusukoData, so the existing key
                            ' row follows the renamed record.
                            keyTable.Rows(i)("kanri_no") = hasouKanriNo
                        End If

                        'テーブル内に新規データを追加
                        Call InsertHukusukoData(hasouKanriNo)

                        Dim kdr As DataRow = keyTable.NewRow
                        For j As Integer = 0 To keyTable.Columns.Count - 1
                            ' The first column receives the new clone number; every other column
                            ' is copied from the snapshot row.
                            If j = 0 Then
                                kdr(j) = hasouKanriNo
                            Else
                                kdr(j) = dt.Rows(i)(j)
                            End If
                        Next

                        keyTable.Rows.Add(kdr)

                    Next
                End If
            Next i

        Catch ex As Exception
            ' Rethrows so the caller sees failures from UpdateHukusukoData and InsertHukusukoData,
            ' which have already rolled back.
            Throw ex
        End Try

    End Sub

    ''' <summary>
    ''' 複数顧客データ作成(2行目以降)
    ''' </summary>
    ''' <param name="KanriNo">コピー元の発送管理番号</param>
    ''' <remarks></remarks>
    Private Sub InsertHukusukoData(ByVal KanriNo As String)

        'T070DpcPlnTrxHer_1,2,3、T070DpcPlnTrxBDw の4テーブルのデータを新規作成する
        Dim selectSQL As StringBuilder = Nothing
        ' Table order must match the order in which the four column lists are added to fldList,
        ' because both are indexed by the same i below.
        Dim tbl As String() = New String() {"T070DpcPlnTrxHer_1", "T070DpcPlnTrxHer_2", "T070DpcPlnTrxHer_3", "T070DpcPlnTrxBDw"}

        Dim fldList As New List(Of String)
        Dim sbfld1 As New StringBuilder
        Dim sbfld2 As New StringBuilder
        Dim sbfld3 As New StringBuilder
        Dim sbfld4 As New StringBuilder

        ' The four session columns are left out because the INSERT writes them explicitly. Each
        ' name gets a leading comma since the list follows kanri_no.
        For i As Integer = 0 To T070DpcPlnTrxHer.PlnTrxHerPart1.Count - 1
            ' fieldname
            Dim fld As String = T070DpcPlnTrxHer.PlnTrxHerPart1(i)
            If fld <> "com_member_id" AndAlso fld <> "com_pc_id" AndAlso _
                fld <> "login_group_id" AndAlso fld <> "login_user_id" Then
                sbfld1.Append("," & fld)
            End If
        Next


        For i As Integer = 0 To T070DpcPlnTrxHer.PlnTrxHerPart2.Count - 1

            ' fieldname
            Dim fld As String = T070DpcPlnTrxHer.PlnTrxHerPart2(i)
            ' counter_cd is also excluded for the second table, so the clone does not carry that
            ' column.
            If fld <> "com_member_id" AndAlso fld <> "com_pc_id" AndAlso _
                fld <> "login_group_id" AndAlso fld <> "login_user_id" AndAlso fld <> "counter_cd" Then
                sbfld2.Append("," & fld)
            End If
        Next

        For i As Integer = 0 To T070DpcPlnTrxHer.PlnTrxHerPart3.Count - 1

            ' fieldname
            Dim fld As String = T070DpcPlnTrxHer.PlnTrxHerPart3(i)
            If fld <> "com_member_id" AndAlso fld <> "com_pc_id" AndAlso _
                  fld <> "login_group_id" AndAlso fld <> "login_user_id" Then
                sbfld3.Append("," & fld)
            End If
        Next


        For i As Integer = 0 To T070DpcPlnTrxBDw.PlnTrxBDwColumns.Count - 1

            ' fieldname
            Dim fld As String = T070DpcPlnTrxBDw.PlnTrxBDwColumns(i)
            If fld <> "com_member_id" AndAlso fld <> "com_pc_id" AndAlso _
                fld <> "login_group_id" AndAlso fld <> "login_user_id" Then
                sbfld4.Append("," & fld)
            End If
        Next

        'Insert対象の発送管理番号を取得する
        Dim seq As Long = LabelPrintQueries.GetNumberingData(Me.NumberingAccessor, _
                Z01T01V02.COM_FILE_CONVERT.TRAN_DATA_TYPE_YUPACK_YOYAKU)

        ' Produces the member ID left-aligned in 8 characters, then the PC ID in 4, then the
        ' sequence zero-padded to 12 digits. In the other mode "0000" replaces the PC ID, so
        ' member M1 with seq 57 gives "M1      0000000000000057".
        If m_startMode = StartMode.kensu Then
            Me.hasouKanriNo = String.Format("{0,-8}{1,-4}{2:D12}", _
                                            SystemContext.ComMemberID, SystemContext.ComPcID, seq)

        Else
            Me.hasouKanriNo = String.Format("{0,-8}{1,-4}{2:D12}", _
                                            SystemContext.ComMemberID, "0000", seq)
        End If

        ' These columns are appended to every filtered list and are copied unchanged from the
        ' source rows.
        sbfld1.Append(",meisai_no, meisai_eda_no, syuyaku_kanri_no")
        sbfld2.Append(",meisai_no, meisai_eda_no")
        sbfld3.Append(",meisai_no, meisai_eda_no,toroku_ymd,koshin_ymd,koshin_login_group_id,koshin_login_user_id,del_kbn")
        sbfld4.Append(",meisai_no")

        fldList.Add(sbfld1.ToString)
        fldList.Add(sbfld2.ToString)
        fldList.Add(sbfld3.ToString)
        fldList.Add(sbfld4.ToString)

        Try

            ' i selects the table name and its column list together, in the order Her_1, Her_2,
            ' Her_3, BDw.
            For i As Integer = 0 To 3 'Her1~Her3,Bdw

                selectSQL = New StringBuilder
                selectSQL.AppendLine("INSERT INTO " & tbl(i) & "(")
                selectSQL.AppendLine("com_member_id")
                selectSQL.AppendLine(",com_pc_id")
                selectSQL.AppendLine(",login_group_id")
                selectSQL.AppendLine(",login_user_id")
                selectSQL.AppendLine(",kanri_no")
                selectSQL.AppendLine(fldList(i))

                selectSQL.AppendLine(") SELECT ")
                selectSQL.AppendLine("com_member_id")
                selectSQL.AppendLine(",com_pc_id")
                selectSQL.AppendLine(",login_group_id")
                selectSQL.AppendLine(",login_user_id")
                ' The new number is inserted as a literal in place of kanri_no, while every other
                ' listed column is selected from the source rows.
                selectSQL.AppendLine("," & SqlHelper.GetSqlCharForString(Me.hasouKanriNo))
                selectSQL.AppendLine(fldList(i))

                selectSQL.AppendLine(" FROM " & tbl(i))

                ' WHERE
                selectSQL.AppendLine(" WHERE 1 = 1 ")
                selectSQL.AppendLine(" AND com_member_id = " & SqlHelper.GetSqlCharForString(SystemContext.ComMemberID))
                selectSQL.AppendLine(" AND com_pc_id = " & SqlHelper.GetSqlCharForString(SystemContext.ComPcID))
                selectSQL.AppendLine(" AND login_group_id = " & SqlHelper.GetSqlCharForString(SystemContext.LoginGroupID))
                selectSQL.AppendLine(" AND login_user_id = " & SqlHelper.GetSqlCharForString(SystemContext.LoginUserID))
                selectSQL.AppendLine(" AND kanri_no = " & SqlHelper.GetSqlCharForString(KanriNo))

                Using pq As PreparedQuery = m_DataAccess.CreatePreparedQuery(selectSQL.ToString)
                    pq.ExecuteNoQuery()
                End Using

            Next

        Catch ex As Exception

            ' On any failure the user is shown a message, the open transaction on m_DataAccess is
            ' rolled back, and the exception is rethrown to HukusukoDataCopy.
            Dim errmsg As String = "ERR2000052"
            MsgBox(MessageManger.GetMessage(errmsg, ""), MsgBoxStyle.Critical, "警告")

            Me.m_DataAccess.Rollback()
            Throw ex
        End Try

    End Sub

    ''' <summary>
    ''' 複数顧客データ更新(1行目)
    ''' </summary>
    ''' <param name="KanriNo">更新対象の発送管理番号</param>
    ''' <remarks></remarks>
    Private Sub UpdateHukusukoData(ByVal KanriNo As String)

        '発送管理番号を実際の値に更新する
        Dim selectSQL As New StringBuilder
        Dim tbl As String() = New String() {"T070DpcPlnTrxHer_1", "T070DpcPlnTrxHer_2", "T070DpcPlnTrxHer_3", "T070DpcPlnTrxBDw"}

        ' A number is allocated before any update runs, in the same format that InsertHukusukoData
        ' uses.
        Dim seq As Long = LabelPrintQueries.GetNumberingData(Me.NumberingAccessor, _
              Z01T01V02.COM_FILE_CONVERT.TRAN_DATA_TYPE_YUPACK_YOYAKU)

        If m_startMode = StartMode.kensu Then
            Me.hasouKanriNo = String.Format("{0,-8}{1,-4}{2:D12}", _
                                            SystemContext.ComMemberID, SystemContext.ComPcID, seq)

        Else
            Me.hasouKanriNo = String.Format("{0,-8}{1,-4}{2:D12}", _
                                            SystemContext.ComMemberID, "0000", seq)
        End If

        Try

            For i As Integer = 0 To 3 'Her1~Her3,Bdw

                selectSQL = New StringBuilder
                ' Renames kanri_no in all four tables so that the original record's rows stay
                ' linked under the new number.
                selectSQL.AppendLine("UPDATE " & tbl(i) & " SET ")
                selectSQL.AppendLine(" kanri_no = " & SqlHelper.GetSqlCharForString(Me.hasouKanriNo))
                selectSQL.AppendLine(" WHERE 1 = 1 ")
                selectSQL.AppendLine(" AND com_member_id = " & SqlHelper.GetSqlCharForString(SystemContext.ComMemberID))
                selectSQL.AppendLine(" AND com_pc_id = " & SqlHelper.GetSqlCharForString(SystemContext.ComPcID))
                selectSQL.AppendLine(" AND login_group_id = " & SqlHelper.GetSqlCharForString(SystemContext.LoginGroupID))
                selectSQL.AppendLine(" AND login_user_id = " & SqlHelper.GetSqlCharForString(SystemContext.LoginUserID))
                selectSQL.AppendLine(" AND kanri_no = " & SqlHelper.GetSqlCharForString(KanriNo))

                Using pq As PreparedQuery = m_DataAccess.CreatePreparedQuery(selectSQL.ToString)
                    pq.ExecuteNoQuery()
                End Using

            Next

        Catch ex As Exception

            Dim errmsg As String = "ERR2000052"
            MsgBox(MessageManger.GetMessage(errmsg, ""), MsgBoxStyle.Critical, "警告")

            ' Rolls back the shared transaction, so earlier updates made in this loop are undone
            ' as well.
            Me.m_DataAccess.Rollback()
            Throw ex
        End Try

    End Sub


    ''' <summary>
    ''' 取込可能データの取込/未取込区分によって 警告・エラー処理をし取込データテーブル の抽出条件ごと更新する
    ''' </summary>
    ''' <param name="keyTable">キーレコードテーブル</param>
    ''' <remarks></remarks>
    Friend Sub UpdateImportableDataResult(ByVal keyTable As DataTable)

        ' Collects the kanri numbers of key rows that lack a product name or a product quantity.
        ' Both flag columns go through CBool, so they must hold convertible values.
        Dim keyRowList As IEnumerable(Of String) = From keyRow As DataRow In keyTable _
                                                   Let rowKanriNo = ReplaceNullValueAsString(keyRow("kanri_no"), String.Empty).Trim _
                                                   Let rowComprintNo = ReplaceNullValueAsString(keyRow("comprint_no"), String.Empty).Trim _
                                                   Let hasShohinError = Not CBool(keyRow("has_shohin_nm")) OrElse Not CBool(keyRow("has_shohin_suryo")) _
                                                   Where hasShohinError _
                                                   Select rowKanriNo

        ' Distinct ensures that each kanri number is processed once, even when several key rows
        ' share it.
        For Each strKanriNo In keyRowList.Distinct
            ' Rows for this number are ordered by renban from highest to lowest, and a null renban
            ' is treated as -1 so it sorts last.
            Dim dataRowList As IEnumerable(Of DataRow) = From row As DataRow _
                                                         In keyTable _
                                                         Let rowKanri = ReplaceNullValueAsString(row("kanri_no"), String.Empty).Trim _
                                                         Let rowRenban = ReplaceNullValueAsInteger(row("renban"), -1) _
                                                         Where rowKanri = strKanriNo _
                                                         Order By rowRenban Descending _
                                                         Select row

            ' Zero means no previous row has been seen yet. The value is reset for each kanri
            ' number.
            Dim lastKanriNo As Decimal = 0   '前の発送管理№
            For index As Integer = 0 To dataRowList.Count - 1
                Dim dr As DataRow = dataRowList(index)
                Dim reriFlag As Boolean = False '理由
                Dim warningCode As String = String.Empty
                Dim taiouCode As String = String.Empty
                Dim resultCode As String = String.Empty

                Dim comprint_No As String = ReplaceNullValueAsString(dr("comprint_no"), String.Empty).Trim
                ' Fills reriFlag, warningCode, taiouCode and resultCode from the row's comprint
                ' number.
                GetImportableDataResultCode(comprint_No, reriFlag, warningCode, taiouCode, resultCode)

                '行番号
                Dim recordNo As Integer = ReplaceNullValueAsInteger(dr("record_no"), -1)
                '連番
                Dim renban As Integer = ReplaceNullValueAsInteger(dr("renban"), 0)
                Dim yuso_kosu As Integer = ReplaceNullValueAsInteger(dr("yuso_kosu"), 0)
                Dim kanriNo As String = String.Empty
                ' Drops the first 8 characters and any spaces. With the sample "M1
                ' 0000000000000057", the remainder "0000000000000057" converts to 57. Text that is
                ' not numeric makes Convert.ToDecimal throw.
                kanriNo = Mid(ReplaceNullValueAsString(dr("kanri_no"), String.Empty).Trim, 9).Replace(" ", String.Empty)

                Dim currentKanriNo As Decimal = Convert.ToDecimal(kanriNo)

                ' Any warning code other than "3" forces the value passed as the correction
                ' category to "2".
                If warningCode <> "3" Then taiouCode = "2"

                ' The first row for a number always gets detail lines. Later rows are skipped only
                ' when they have more than one package and their number is exactly the previous
                ' number plus one.
                If lastKanriNo <> 0 Then
                    If (yuso_kosu > 1 AndAlso currentKanriNo = lastKanriNo + 1) Then
                        '連続する発送管理番号の複数個口データは明細を登録しない
                    Else
                        If Not CBool(dr("has_shohin_nm")) Then
                            ' resultCode fills the taiouCode parameter and the local taiouCode
                            ' fills syuseiKubun. renban is shared by reference, so a row that
                            ' lacks both items with renban 5 writes details 6 and 7.
                            InsertTorikomiMeisaiPrint(recordNo, "shohin_nm", "A7", _
                                              resultCode, String.Empty, taiouCode, True, renban)
                        End If

                        If Not CBool(dr("has_shohin_suryo")) Then
                            InsertTorikomiMeisaiPrint(recordNo, "shohin_suryo", "B9", _
                                              resultCode, String.Empty, taiouCode, True, renban)
                        End If
                    End If
                Else
                    If Not CBool(dr("has_shohin_nm")) Then
                        InsertTorikomiMeisaiPrint(recordNo, "shohin_nm", "A7", _
                                          resultCode, String.Empty, taiouCode, True, renban)
                    End If

                    If Not CBool(dr("has_shohin_suryo")) Then
                        InsertTorikomiMeisaiPrint(recordNo, "shohin_suryo", "B9", _
                                          resultCode, String.Empty, taiouCode, True, renban)
                    End If
                End If

                ' A warning code of "3" marks the row as an error; any other value sets both
                ' warning flags instead.
                If warningCode = "3" Then
                    dr("has_error") = True
                Else
                    dr("has_warning") = True
                    dr("has_meisai_warning") = True

                End If

                lastKanriNo = currentKanriNo
            Next
        Next

        ' Commits the flag edits so that the rows no longer show as modified to later change
        ' tracking on keyTable.
        keyTable.AcceptChanges()

    End Sub

#End Region

End Class
