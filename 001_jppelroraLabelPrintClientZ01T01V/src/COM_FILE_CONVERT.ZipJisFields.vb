' Fills in and checks postal codes, address codes and sorting fields in a field table that holds
' one row per field, keyed by FIELD_NM, with the value in INPUT_VALUE. AddZipJis walks up to six
' address groups and collects an error table keyed by each group's postal-code label.
' AddLeteralValue fills defaults and derived fields for a chosen pattern. Both read and write rows
' only through IsNullField, GetFieldValue, AddField, SetField and InsertField. Each ends with
' AcceptChanges on success, or RejectChanges and a rethrow on failure, so a call's row changes are
' kept or discarded together.
Imports Microsoft.VisualBasic
Imports System
Imports System.Collections
Imports System.Data.OleDb
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Utility
Imports jp.pelrora.LabelPrintClient.Z01I01V01
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Utility.Core
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Configuration
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Entity

Partial Public Class COM_FILE_CONVERT

#Region "JIS AC PROS"
    ''' <summary>
    ''' Returns at most one error entry per address group, because every hErr.Add is followed by
    ''' Continue For and each group's label is different, so Hashtable.Add never meets a duplicate
    ''' key. Each value starts with a code: "1,orig" when the input postal code has no postal-list
    ''' rows and no code can be derived in its place, "2," when the code is blank or the address
    ''' code is missing, "3," when the district check fails, "4,derived,orig" when an unknown input
    ''' code is replaced by a derived one, and "5" when derivation fails and no code was entered.
    ''' </summary>
    Private Function AddZipJis(ByRef ItemNewDataTable As DataTable) As Hashtable

        Dim sZipCd As String = String.Empty
        Dim sJisCd As String = String.Empty
        Dim sTelNo As String = String.Empty
        Dim sAddress1 As String = String.Empty
        Dim sAddress2 As String = String.Empty
        Dim sAddress3 As String = String.Empty
        Dim sZipCdOrg As String = String.Empty
        Dim nRows As DataRow
        Dim sZipLclCod As String
        Dim dt As DataTable

        'チェック結果格納テーブル
        Dim hErr As Hashtable = New Hashtable
        ' Maps the first two characters of each LclPbcBdyCod in the postal-list rows to the first
        ' full code seen with that prefix. It is rebuilt for each group and stays empty unless the
        ' entered postal code was found, so a derived postal code never triggers the district
        ' check.
        Dim hTmp As Hashtable = New Hashtable

        ' Row idx is one address group and column k is its role: 0 postal code, 1 address code, 2
        ' phone, 3 to 5 the three address parts that are passed to ShrJIS_GetZip and
        ' ShrJIS_GetJis.
        Dim sFieldNm(5, 5) As String
        sFieldNm(0, 0) = "moto_zip" : sFieldNm(0, 1) = "moto_jis" : sFieldNm(0, 2) = "moto_tel" : sFieldNm(0, 3) = "moto_adr_banchi" : sFieldNm(0, 4) = "moto_adr_gou" : sFieldNm(0, 5) = "moto_adr_biru"
        sFieldNm(1, 0) = "todoke_kokyaku_zip" : sFieldNm(1, 1) = "todoke_kokyaku_jis" : sFieldNm(1, 2) = "todoke_kokyaku_tel" : sFieldNm(1, 3) = "todoke_kokyaku_adr1" : sFieldNm(1, 4) = "todoke_kokyaku_adr2" : sFieldNm(1, 5) = "todoke_kokyaku_adr3"
        sFieldNm(2, 0) = "goirai_kokyaku_zip" : sFieldNm(2, 1) = "goirai_kokyaku_jis" : sFieldNm(2, 2) = "goirai_kokyaku_tel" : sFieldNm(2, 3) = "goirai_kokyaku_adr1" : sFieldNm(2, 4) = "goirai_kokyaku_adr2" : sFieldNm(2, 5) = "goirai_kokyaku_adr3"
        sFieldNm(3, 0) = "syuka_kokyaku_zip" : sFieldNm(3, 1) = "syuka_kokyaku_jis" : sFieldNm(3, 2) = "syuka_kokyaku_tel" : sFieldNm(3, 3) = "syuka_kokyaku_adr1" : sFieldNm(3, 4) = "syuka_kokyaku_adr2" : sFieldNm(3, 5) = "syuka_kokyaku_adr3"
        sFieldNm(4, 0) = "saki_zip" : sFieldNm(4, 1) = "saki_jis" : sFieldNm(4, 2) = "saki_tel" : sFieldNm(4, 3) = "saki_adr_banchi" : sFieldNm(4, 4) = "saki_adr_gou" : sFieldNm(4, 5) = "saki_adr_biru"
        sFieldNm(5, 0) = "kokyaku_zip" : sFieldNm(5, 1) = "kokyaku_jis" : sFieldNm(5, 2) = "kokyaku_tel" : sFieldNm(5, 3) = "kokyaku_adr1" : sFieldNm(5, 4) = "kokyaku_adr2" : sFieldNm(5, 5) = "kokyaku_adr3"

        ' Labels for each group, used as hErr keys (column 0) and as FIELD_JANM when AddField
        ' creates a missing postal-code (column 0) or address-code (column 1) row.
        Dim sFieldZipJisNm(5, 1) As String
        sFieldZipJisNm(0, 0) = "出荷元郵便番号" : sFieldZipJisNm(0, 1) = "出荷元住所-JIS１１"
        sFieldZipJisNm(1, 0) = "お届け先 郵便番号" : sFieldZipJisNm(1, 1) = "お届け先 住所コード"
        sFieldZipJisNm(2, 0) = "ご依頼主 郵便番号" : sFieldZipJisNm(2, 1) = "ご依頼主 住所コード"
        sFieldZipJisNm(3, 0) = "集荷先 郵便番号" : sFieldZipJisNm(3, 1) = "集荷先 住所コード"
        sFieldZipJisNm(4, 0) = "出荷先郵便番号" : sFieldZipJisNm(4, 1) = "出荷先住所-JIS１１"
        sFieldZipJisNm(5, 0) = "郵便番号" : sFieldZipJisNm(5, 1) = "住所コード"

        ' These caches are kept on the class and created on first use, so lookups made in one call
        ' are reused by later calls.
        If m_hZipCd Is Nothing Then
            m_hZipCd = New Hashtable
        End If
        If m_hJisCd Is Nothing Then
            m_hJisCd = New Hashtable
        End If
        If m_hJisCdK Is Nothing Then
            m_hJisCdK = New Hashtable
        End If

        Try

            Dim dr As EnumerableRowCollection(Of DataRow) = Nothing
            ' Group 5 is skipped for pattern "1" or "2", and pattern "3" handles only group 5. For
            ' example, pattern "1" covers groups 0 to 4, and any other pattern covers all six.
            For idx As Integer = 0 To 5
                If (Not m_argData_Ptn.Equals("1") AndAlso Not m_argData_Ptn.Equals("2")) OrElse idx <> 5 Then
                    If Not m_argData_Ptn.Equals("3") OrElse idx = 5 Then
                        hTmp = New Hashtable
                        ' Holds the normalized input code only when it was not found in the postal
                        ' list. Later steps use it to tell an unknown code from a blank one.
                        sZipCdOrg = String.Empty

                        'Zip
                        If Not IsNullField(sFieldNm(idx, 0), ItemNewDataTable) Then
                            sZipCd = GetFieldValue(sFieldNm(idx, 0), ItemNewDataTable)

                            If sZipCd <> String.Empty Then
                                ' Hyphens and underscores are removed before the lookup and the
                                ' cache key, so "123-4567" and "1234567" share one cache entry.
                                sZipCd = sZipCd.Replace("-", String.Empty).Replace("_", String.Empty)
                                ' m_hZipCd stores the whole postal-list result per code. Only
                                ' codes that returned rows are added, so an unknown code is
                                ' queried again on every call.
                                If m_hZipCd.Item(sZipCd) Is Nothing Then
                                    dt = T021PostalCodeList.SelectDataFromPostalCode(sZipCd)
                                    ' No rows means the code is unknown: it is kept in sZipCdOrg
                                    ' and blanked, and the blank is what gets written back to the
                                    ' field below.
                                    If dt.Rows.Count = 0 Then
                                        sZipCdOrg = sZipCd
                                        sZipCd = String.Empty
                                        '再度取り込み対応
                                        If m_startMode = 2 Then
                                            ' On a restart import (m_startMode 2), group 3 with
                                            ' m_RpsSitenrenkei_kbn "2" fails at once with code 1.
                                            ' It skips derivation and the field write-back.
                                            If idx = 3 Then
                                                If m_RpsSitenrenkei_kbn = "2" Then
                                                    hErr.Add(sFieldZipJisNm(idx, 0), "1" + "," + sZipCdOrg)
                                                    Continue For
                                                End If
                                            End If
                                        End If
                                    Else
                                        ' Builds the set of two-character prefixes from the postal
                                        ' list. Rows sharing a prefix keep only the first code,
                                        ' because only the prefix is compared later.
                                        For Each nRows In dt.Rows
                                            sZipLclCod = Utility.Core.ReplaceNullValueAsString(nRows("LclPbcBdyCod"), String.Empty)
                                            If hTmp.Item(sZipLclCod.Substring(0, 2)) Is Nothing Then
                                                hTmp.Add(sZipLclCod.Substring(0, 2), sZipLclCod)
                                            End If
                                        Next
                                    End If
                                    ' sZipCd is empty here exactly when the lookup found nothing,
                                    ' so empty results never reach the cache.
                                    If Not sZipCd.Equals(String.Empty) Then
                                        m_hZipCd.Add(sZipCd, dt)
                                    End If
                                Else
                                    ' On a cache hit the same prefix collection runs on the stored
                                    ' table. After this branch, SetField writes the normalized or
                                    ' blanked code back to the group's postal-code row.
                                    dt = DirectCast(m_hZipCd.Item(sZipCd), DataTable)
                                    If dt.Rows.Count = 0 Then
                                        sZipCdOrg = sZipCd
                                        sZipCd = String.Empty
                                    Else
                                        For Each nRows In dt.Rows
                                            sZipLclCod = Utility.Core.ReplaceNullValueAsString(nRows("LclPbcBdyCod"), String.Empty)
                                            If hTmp.Item(sZipLclCod.Substring(0, 2)) Is Nothing Then
                                                hTmp.Add(sZipLclCod.Substring(0, 2), sZipLclCod)
                                            End If
                                        Next
                                    End If
                                End If
                                ' 郵便番号項目値を設定し直す
                                SetField(sFieldNm(idx, 0), sZipCd, ItemNewDataTable)

                            End If
                        End If

                        ' A group with none of its three address-part rows present gets no
                        ' derivation, sort-number or error processing. Only the postal-code
                        ' normalization above applies to it.
                        If IsNullField(sFieldNm(idx, 3), ItemNewDataTable) AndAlso _
                           IsNullField(sFieldNm(idx, 4), ItemNewDataTable) AndAlso _
                           IsNullField(sFieldNm(idx, 5), ItemNewDataTable) Then
                            Continue For
                        End If

                        ' 住所の項目値を取得
                        sTelNo = GetFieldValue(sFieldNm(idx, 2), ItemNewDataTable)
                        sAddress1 = GetFieldValue(sFieldNm(idx, 3), ItemNewDataTable)
                        sAddress2 = GetFieldValue(sFieldNm(idx, 4), ItemNewDataTable)
                        sAddress3 = GetFieldValue(sFieldNm(idx, 5), ItemNewDataTable)

                        ' Outside restart mode, group 3 stops here after normalization, so its
                        ' codes are never derived or checked.
                        If m_startMode <> 2 AndAlso idx = 3 Then
                            Continue For
                        Else '再度取り込み対応
                            ' The code is read again from the table rather than taken from the
                            ' earlier step, so it reflects whatever the table now holds. A missing
                            ' postal-code row is created empty, which sends the group into
                            ' derivation.
                            sZipCd = String.Empty

                            If IsNullField(sFieldNm(idx, 0), ItemNewDataTable) = True Then
                                AddField(sFieldNm(idx, 0), sFieldZipJisNm(idx, 0), ItemNewDataTable)
                            Else
                                sZipCd = GetFieldValue(sFieldNm(idx, 0), ItemNewDataTable)
                            End If

                            ' 必須チェック
                            If sZipCd = String.Empty Then

                                ' ZIP取得
                                If ShrJIS_GetZip(sTelNo, sAddress1, sAddress2, sAddress3, sZipCd) = 0 Then
                                    'この項目はZIPオリジナル
                                    SetField(sFieldNm(idx, 0), sZipCd, ItemNewDataTable)

                                    'エラーテーブルに郵便番号を追加
                                    If sZipCdOrg <> String.Empty Then
                                        ' Reached when the entered code was unknown but a code
                                        ' could be derived from the phone number and address. The
                                        ' derived code is written to the field and the group is
                                        ' flagged with code 4, listing both codes. Group
                                        ' processing ends there.
                                        hErr.Add(sFieldZipJisNm(idx, 0), "4" + "," + sZipCd + "," + sZipCdOrg)
                                        sZipCdOrg = String.Empty
                                        Continue For
                                    End If
                                Else
                                    ' 入力された値が不正場合
                                    If sZipCdOrg <> String.Empty Then
                                        ' A failed derivation reports code 1 with the entered
                                        ' value if one was given, otherwise code 5 with no value.
                                        hErr.Add(sFieldZipJisNm(idx, 0), "1" + "," + sZipCdOrg)
                                    Else
                                        hErr.Add(sFieldZipJisNm(idx, 0), "5")
                                    End If
                                    Continue For

                                End If

                                ' Derivation reported success but produced an empty code, so the
                                ' group is treated as blank.
                                If sZipCd = String.Empty Then
                                    ' 入力された値が空欄の場合
                                    hErr.Add(sFieldZipJisNm(idx, 0), "2,")
                                    Continue For
                                End If
                            End If

                            ' As with the postal code, a missing address-code row is created
                            ' empty. The value is trimmed, and a blank value is filled from
                            ' ShrJIS_GetJis when that call returns 0.
                            sJisCd = String.Empty
                            If IsNullField(sFieldNm(idx, 1), ItemNewDataTable) = True Then
                                AddField(sFieldNm(idx, 1), sFieldZipJisNm(idx, 1), ItemNewDataTable)
                            Else
                                sJisCd = GetFieldValue(sFieldNm(idx, 1), ItemNewDataTable)
                            End If

                            sJisCd = sJisCd.Trim()

                            ' 必須チェック
                            If sJisCd = String.Empty Then
                                ' JIS取得
                                If ShrJIS_GetJis(sTelNo, sAddress1, sAddress2, sAddress3, sJisCd) = 0 Then
                                    'この項目はJSISオリジナル
                                    SetField(sFieldNm(idx, 1), sJisCd, ItemNewDataTable)
                                End If
                            End If

                            ''地区外
                            If hTmp.Count > 0 Then
                                ' The district check runs only when the entered postal code was
                                ' found (hTmp not empty). An address code still blank after
                                ' derivation is then reported as code 2.
                                If Not (sJisCd = String.Empty) Then
                                    ' 出荷元以外、地区外チェック
                                    If (idx = 1) AndAlso (Not SystemContext.AddressExcludeFlg AndAlso hTmp.Item(sJisCd.Substring(0, 2)) Is Nothing) Then
                                        ' Group 1 fails with code 3 when the address code's first
                                        ' two characters are not among the postal list's prefixes,
                                        ' unless SystemContext.AddressExcludeFlg is set. For
                                        ' example, prefixes {"13"} and address code "14101" give
                                        ' "3,".
                                        hErr.Add(sFieldZipJisNm(idx, 0), "3" + ",")
                                        Continue For
                                    End If
                                    '再度取り込み対応
                                    If idx = 3 AndAlso m_RpsSitenrenkei_kbn = "2" Then
                                        ' The same prefix check applies to group 3 only when
                                        ' m_RpsSitenrenkei_kbn is "2".
                                        If Not SystemContext.AddressExcludeFlg AndAlso hTmp.Item(sJisCd.Substring(0, 2)) Is Nothing Then
                                            hErr.Add(sFieldZipJisNm(idx, 0), "3" + ",")
                                            Continue For
                                        End If
                                    End If
                                Else
                                    hErr.Add(sFieldZipJisNm(idx, 0), "2" + ",")
                                    Continue For
                                End If

                            End If

                            ' For patterns "1" and "2", a yubin_sbt of "6" stops the group before
                            ' the sort-number step.
                            If m_argData_Ptn.Equals("1") OrElse m_argData_Ptn.Equals("2") Then
                                Dim pYubinSbt As String = GetFieldValue("yubin_sbt", ItemNewDataTable)

                                If pYubinSbt = "6" Then
                                    Continue For
                                End If
                            End If

                            ' Only group 1 fills shiwake_no and haiten_cd. Missing rows are
                            ' created empty first, and both values are always replaced by the
                            ' lookup below.
                            If idx = 1 Then
                                Dim sShiwakeNo As String = String.Empty
                                Dim sHaitenCd As String = String.Empty

                                If IsNullField("shiwake_no", ItemNewDataTable) = True Then
                                    AddField("shiwake_no", "", ItemNewDataTable)
                                Else
                                    sShiwakeNo = GetFieldValue("shiwake_no", ItemNewDataTable)
                                End If

                                If IsNullField("haiten_cd", ItemNewDataTable) = True Then
                                    AddField("haiten_cd", "", ItemNewDataTable)
                                Else
                                    sHaitenCd = GetFieldValue("haiten_cd", ItemNewDataTable)
                                End If

                                Dim todoke_kyokudome_kbn As String = GetFieldValue("todoke_kyokudome_kbn", ItemNewDataTable)

                                todoke_kyokudome_kbn = todoke_kyokudome_kbn.Trim()

                                If todoke_kyokudome_kbn.Equals("1") Then
                                    Dim todoke_kyokudome_zip As String = GetFieldValue("todoke_kyokudome_zip", ItemNewDataTable)
                                    todoke_kyokudome_zip = todoke_kyokudome_zip.Trim()

                                    If m_hJisCdK.Item(todoke_kyokudome_zip) Is Nothing Then
                                        Dim dtSortNo As DataTable = T021SortNo.FindByPrimaryKey(todoke_kyokudome_zip)
                                        If dtSortNo.Rows.Count > 0 Then
                                            ' shiwake_no joins three columns of the first matching
                                            ' row. For example, "12", "345" and "6" give "123456".
                                            ' haiten_cd takes DlvOBsCod.
                                            sShiwakeNo = dtSortNo.Rows(0).Item("SrtNumTmnNum").ToString() + dtSortNo.Rows(0).Item("SrtNumDlvStoNum").ToString() + dtSortNo.Rows(0).Item("SrtNumDlvStoSrt").ToString()
                                            sHaitenCd = dtSortNo.Rows(0).Item("DlvOBsCod").ToString()
                                        Else
                                            sShiwakeNo = String.Empty
                                            sHaitenCd = String.Empty
                                        End If
                                        ' The pair is cached as "shiwake|haiten", even when the
                                        ' lookup found nothing (stored as "|"), so repeat keys
                                        ' skip the query. An empty key is never cached.
                                        If Not todoke_kyokudome_zip.Equals(String.Empty) Then
                                            m_hJisCdK.Add(todoke_kyokudome_zip, sShiwakeNo + "|" + sHaitenCd)
                                        End If
                                    Else
                                        ' A cached "|" splits into two empty strings, giving the
                                        ' same result as a fresh lookup that found no row.
                                        Dim sTodokeKyokudomeCd As String = Core.ReplaceNullValueAsString(m_hJisCdK.Item(todoke_kyokudome_zip), String.Empty)
                                        If (Not sTodokeKyokudomeCd.Equals(String.Empty)) Then
                                            sShiwakeNo = sTodokeKyokudomeCd.Split("|"c)(0)
                                            sHaitenCd = sTodokeKyokudomeCd.Split("|"c)(1)
                                        Else
                                            sShiwakeNo = String.Empty
                                            sHaitenCd = String.Empty
                                        End If
                                    End If
                                    SetField("shiwake_no", sShiwakeNo, ItemNewDataTable)
                                    SetField("haiten_cd", sHaitenCd, ItemNewDataTable)
                                    If sShiwakeNo = String.Empty Then
                                    End If
                                Else
                                    ' Same lookup and caching as the branch above, keyed by
                                    ' sZipCd, which by this point is the entered, normalized or
                                    ' derived postal code.
                                    If m_hJisCd.Item(sZipCd) Is Nothing Then
                                        Dim dtSortNo As DataTable = T021SortNo.FindByPrimaryKey(sZipCd)
                                        If dtSortNo.Rows.Count > 0 Then
                                            sShiwakeNo = dtSortNo.Rows(0).Item("SrtNumTmnNum").ToString() + dtSortNo.Rows(0).Item("SrtNumDlvStoNum").ToString() + dtSortNo.Rows(0).Item("SrtNumDlvStoSrt").ToString()
                                            sHaitenCd = dtSortNo.Rows(0).Item("DlvOBsCod").ToString()
                                        Else
                                            sShiwakeNo = String.Empty
                                            sHaitenCd = String.Empty
                                        End If
                                        ' An empty postal code is not cached, so it is looked up
                                        ' again each time it occurs.
                                        If Not sZipCd.Equals(String.Empty) Then
                                            m_hJisCd.Add(sZipCd, sShiwakeNo + "|" + sHaitenCd)
                                        End If
                                    Else
                                        Dim sJis_Cd As String = Core.ReplaceNullValueAsString(m_hJisCd.Item(sZipCd), String.Empty)
                                        If (Not sJis_Cd.Equals(String.Empty)) Then
                                            sShiwakeNo = sJis_Cd.Split("|"c)(0)
                                            sHaitenCd = sJis_Cd.Split("|"c)(1)
                                        Else
                                            sShiwakeNo = String.Empty
                                            sHaitenCd = String.Empty
                                        End If
                                    End If
                                    SetField("shiwake_no", sShiwakeNo, ItemNewDataTable)
                                    SetField("haiten_cd", sHaitenCd, ItemNewDataTable)
                                    If sShiwakeNo = String.Empty Then

                                    End If
                                End If
                            End If
                        End If
                    End If
                End If
            Next

            ' All added rows and values from every group are committed together, and only after
            ' the loop completes.
            ItemNewDataTable.AcceptChanges()
            Return hErr
        Catch ex As Exception
            ' Discards every row added or changed since the last AcceptChanges, so a failure part
            ' way through the groups leaves the table as it was before this call.
            ItemNewDataTable.RejectChanges()
            Utility.WriteErrLog.WriteErrLog(ex)
            Throw ex
        End Try

    End Function

    ''' <summary>
    ''' 指定フィールドがNullかどうかをチェック
    ''' </summary>
    ''' <param name="FieldName">フィールド名</param>
    ''' <param name="ItemNewDataTable">転送先データテーブル</param>
    Private Shared Function IsNullField(ByVal FieldName As String, ByVal ItemNewDataTable As DataTable) As Boolean

        ' "Null" here means no row has this FIELD_NM; a row whose value is empty still counts as
        ' present.
        Dim IsNull As Boolean = False

        Try
            ' 転送先データテーブルから指定フィールドをNullチェック
            Dim nRows As EnumerableRowCollection(Of DataRow) = Nothing
            nRows = From nRow In ItemNewDataTable.AsEnumerable Where nRow("FIELD_NM") = FieldName
            If nRows.Count = 0 Then
                IsNull = True
            End If
        Catch ex As Exception
            Utility.WriteErrLog.WriteErrLog(ex)
            Throw ex
        End Try

        Return IsNull

    End Function

    ''' <summary>
    ''' 指定フィールドの項目値を取得
    ''' </summary>
    ''' <param name="FieldName">フィールド名</param>
    ''' <param name="ItemNewDataTable">転送先データテーブル</param>
    Private Shared Function GetFieldValue(ByVal FieldName As String, ByVal ItemNewDataTable As DataTable) As String
        ' Reads the INPUT_VALUE column. Because a missing row and an empty value both return an
        ' empty string, callers use IsNullField to tell them apart.
        Return GetFieldValue(FieldName, "INPUT_VALUE", ItemNewDataTable)
    End Function
    ''' <summary>
    ''' Returns the named column of the first row whose FIELD_NM matches, with a null value turned
    ''' into an empty string. It returns an empty string when no row matches.
    ''' </summary>
    Private Shared Function GetFieldValue(ByVal FieldName As String, ByVal columnName As String, ByVal ItemNewDataTable As DataTable) As String

        Dim FieldValue As String = String.Empty

        Try

            ' 転送先データテーブルから指定フィールドを取得
            Dim boc As EnumerableRowCollection(Of DataRow) = Nothing
            boc = From nRow In ItemNewDataTable.AsEnumerable Where nRow("FIELD_NM") = FieldName
            If boc.Count > 0 Then
                For Each dRow As DataRow In boc
                    FieldValue = Utility.Core.ReplaceNullValueAsString(dRow(columnName), String.Empty)
                    Exit For
                Next
            End If
        Catch ex As Exception
            Utility.WriteErrLog.WriteErrLog(ex)
            Throw ex
        End Try

        Return FieldValue

    End Function

    ''' <summary>
    ''' 指定フィールドを追加
    ''' </summary>
    ''' <param name="FieldName">フィールド名</param>
    ''' <param name="FieldJName">フィールド日本名</param>
    ''' <param name="ItemNewDataTable">転送先データテーブル</param>
    Private Shared Sub AddField(ByVal FieldName As String, _
                                ByVal FieldJName As String, _
                                ByRef ItemNewDataTable As DataTable)

        ' Does not check for an existing row with the same name, so callers check IsNullField
        ' first to avoid duplicates.
        Try
            ' 転送先データテーブルから指定フィールドを取得
            Dim RowCnt As Integer
            Dim nRow As DataRow = ItemNewDataTable.NewRow()
            ' The new row's ORDER_NO is one past the value GetMaxOrderNoFromDataTable returns,
            ' which places it after the existing rows. For example, 12 gives 13.
            RowCnt = GetMaxOrderNoFromDataTable(ItemNewDataTable)
            nRow("ORDER_NO") = RowCnt + 1
            nRow("FIELD_NM") = FieldName
            nRow("FIELD_JANM") = FieldJName
            nRow("TABLE_NM") = String.Empty
            nRow("FIELD_TYPE") = "1"
            nRow("CHECK_REPEAT") = "0"
            nRow("INPUT_VALUE") = String.Empty
            ItemNewDataTable.Rows.Add(nRow)
        Catch ex As Exception
            Utility.WriteErrLog.WriteErrLog(ex)
            Throw ex
        End Try

    End Sub

    ''' <summary>
    ''' 指定フィールドの項目値を設定
    ''' </summary>
    ''' <param name="FieldName">フィールド名</param>
    ''' <param name="FieldValue">項目値</param>
    ''' <param name="ItemNewDataTable">転送先データテーブル</param>
    Private Shared Sub SetField(ByVal FieldName As String, _
                                ByVal FieldValue As String, _
                                ByRef ItemNewDataTable As DataTable)

        ' Only the first row with a matching FIELD_NM is considered. Nothing happens when no row
        ' matches, so a missing field must be created with AddField first.
        Try
            ' 転送先データテーブルから指定フィールドを取得
            Dim nRows As EnumerableRowCollection(Of DataRow) = Nothing
            nRows = From dr In ItemNewDataTable Where dr("FIELD_NM") = FieldName
            If nRows.Count > 0 Then
                For Each nRow As DataRow In nRows
                    ' The write is skipped when this check on the row finds a value; otherwise
                    ' INPUT_VALUE is set on that row only.
                    If Not nRow.GetValue(Of String)(FieldName).IsNullOrWhiteSpace Then
                        Exit For
                    End If
                    ' 項目値に指定値を設定
                    nRow("INPUT_VALUE") = FieldValue
                    Exit For
                Next
            End If
        Catch ex As Exception
            Utility.WriteErrLog.WriteErrLog(ex)
            Throw ex
        End Try

    End Sub
    ''' <summary>
    ''' Creates the field row when absent, then sets its value, so the field ends up with exactly
    ''' one row created by this path.
    ''' </summary>
    Private Shared Sub InsertField(ByVal FieldName As String,
                                ByVal FieldJName As String,
                                ByVal value As String,
                                ByRef ItemNewDataTable As DataTable)
        If IsNullField(FieldName, ItemNewDataTable) Then
            AddField(FieldName, FieldJName, ItemNewDataTable)
        End If

        SetField(FieldName, value, ItemNewDataTable)
    End Sub

    ''' <summary>
    ''' Applies pattern-specific defaults to the field table. Patterns "2", "4" and "6" change
    ''' nothing, but all patterns end with AcceptChanges.
    ''' </summary>
    Private Shared Sub AddLeteralValue(ByVal filterType As String, kokusya_nm As String, ByVal ItemNewDataTable As DataTable)
        Try
            Dim nRows As EnumerableRowCollection(Of DataRow) = Nothing
            Select Case filterType
                Case "1"
                    ' Pattern "1": every uketsuke_ymd row with a blank value gets today's date as
                    ' yyyyMMdd. If no such row exists, one is added labeled 受付日 with that date.
                    nRows = From dr In ItemNewDataTable Where dr("FIELD_NM") = "uketsuke_ymd" Select dr
                    Dim ymd = DateTime.Now.ToString("yyyyMMdd")
                    If nRows.Count > 0 Then
                        For Each nRow As DataRow In nRows
                            If nRow.GetValue(Of String)("INPUT_VALUE").IsNullOrWhiteSpace() Then
                                nRow("INPUT_VALUE") = ymd
                            End If
                        Next
                    Else
                        Dim nRow As DataRow = ItemNewDataTable.NewRow()
                        Dim rowCnt = GetMaxOrderNoFromDataTable(ItemNewDataTable)
                        nRow("ORDER_NO") = rowCnt + 1
                        nRow("FIELD_NM") = "uketsuke_ymd"
                        nRow("FIELD_JANM") = "受付日"
                        nRow("TABLE_NM") = String.Empty
                        nRow("FIELD_TYPE") = "1"
                        nRow("CHECK_REPEAT") = "0"
                        nRow("INPUT_VALUE") = ymd
                        ItemNewDataTable.Rows.Add(nRow)
                    End If
                    ' A yubin_sbt of "0" sets syuka_renkei_kbn. With m_IsShitenRenkei it copies
                    ' siten_ren_kahi_kbn "1" or "2" from the member link record and uses "0" for
                    ' any other value. When no record is found, the field is left untouched.
                    ' Without m_IsShitenRenkei the field is set to "0".
                    Dim yubin_sbt = GetFieldValue("yubin_sbt", ItemNewDataTable)
                    If yubin_sbt.Equals("0") AndAlso m_IsShitenRenkei Then
                        Dim dr = T070MemberLinDic.GetMemberLinDic(SystemContext.ComMemberID, SystemContext.ComPcID, SystemContext.LoginUserID)
                        If dr IsNot Nothing Then
                            If dr("siten_ren_kahi_kbn").ToString() = "1" Then
                                InsertField("syuka_renkei_kbn", "集荷先　連携可否区分", "1", ItemNewDataTable)
                            ElseIf dr("siten_ren_kahi_kbn").ToString() = "2" Then
                                InsertField("syuka_renkei_kbn", "集荷先　連携可否区分", "2", ItemNewDataTable)
                            Else
                                InsertField("syuka_renkei_kbn", "集荷先　連携可否区分", "0", ItemNewDataTable)
                            End If
                        End If
                    ElseIf yubin_sbt.Equals("0") Then
                        ' This branch is reached only when m_IsShitenRenkei is false, so the field
                        ' is set to "0" without a member lookup.
                        InsertField("syuka_renkei_kbn", "集荷先　連携可否区分", "0", ItemNewDataTable)
                    End If
                    ' sashidasi_kbn is copied from hasso_kbn in the first row of m_dtPodStg, and
                    ' only when that table has rows.
                    Dim dtPodStg = m_dtPodStg
                    If dtPodStg IsNot Nothing AndAlso dtPodStg.Rows.Count > 0 Then
                        Dim sendType = dtPodStg.Rows(0)("hasso_kbn").ToString()
                        InsertField("sashidasi_kbn", "差出方法区分", sendType, ItemNewDataTable)

                    End If
                    ' A non-blank print_no is padded with trailing spaces to 20 characters. Longer
                    ' values are left as they are, because PadRight never truncates.
                    If Not IsNullField("print_no", ItemNewDataTable) Then
                        Dim print_no = GetFieldValue("print_no", ItemNewDataTable)
                        If Not print_no.IsNullOrWhiteSpace() Then
                            SetField("print_no", print_no.PadRight(20), ItemNewDataTable)
                        End If
                    End If
                    If Not kokusya_nm.IsNullOrWhiteSpace Then
                        '空港マスタを取得
                        Dim dtAirportData = m_dtAirportData
                        ' Looks for the first airport-master row whose NAME equals kokusya_nm
                        ' exactly.
                        Dim dr = dtAirportData.AsEnumerable().FirstOrDefault(Function(n) n("NAME").ToString().Equals(kokusya_nm))
                        If dr IsNot Nothing Then
                            ' VALUE_MEMBER must split into exactly three comma-separated parts.
                            ' Parts 1 and 2 fill the two airport fields, part 0 is not used, and
                            ' any other part count leaves both fields unchanged.
                            Dim point As String() = dr("VALUE_MEMBER").ToString().Split(","c)
                            If point.Length = 3 Then
                                InsertField("kuko_delvrydaynumpslnum", "空港送達日数郵便番号", point(1), ItemNewDataTable)
                                InsertField("kuko_delvrydaynumobscod", "空港送達日数局／支店コード", point(2), ItemNewDataTable)
                            End If
                        End If
                    End If
                Case "2"


                ' Pattern "3": every m_dtCliMst column except the eight listed id, sequence, flag
                ' and date columns gets an empty field row if none exists.
                Case "3"
                    Dim dt = m_dtCliMst
                    ' Nullチェック
                    For Each dcRow As DataColumn In dt.Columns
                        Select Case dcRow.ColumnName
                            Case "com_member_id"
                                Continue For
                            Case "com_pc_id"
                                Continue For
                            Case "login_group_id"
                                Continue For
                            Case "login_user_id"
                                Continue For
                            Case "kokyaku_long_seq"
                                Continue For
                            Case "del_kbn"
                                Continue For
                            Case "toroku_ymd"
                                Continue For
                            Case "koshin_ymd"
                                Continue For
                            Case Else
                                ' Only absent fields are added, so an existing row keeps its
                                ' value.
                                If IsNullField(dcRow.ColumnName, ItemNewDataTable) Then
                                    AddField(dcRow.ColumnName, String.Empty, ItemNewDataTable)
                                    SetField(dcRow.ColumnName, String.Empty, ItemNewDataTable)
                                End If
                        End Select
                    Next
                Case "4"

                Case "5"

                    ' Pattern "5": bunrui_kbn is created if missing, and a blank value defaults to
                    ' "4". A value already present is kept.
                    If IsNullField("bunrui_kbn", ItemNewDataTable) Then
                        AddField("bunrui_kbn", "記事分類区分", ItemNewDataTable)
                    End If
                    Dim bunrui_kbn = GetFieldValue("bunrui_kbn", ItemNewDataTable)
                    If bunrui_kbn.Equals(String.Empty) Then
                        bunrui_kbn = "4"
                    End If
                    SetField("bunrui_kbn", bunrui_kbn, ItemNewDataTable)

                Case "6"

            End Select


            ' Commits pattern changes only after the selected case completes without error. On
            ' failure RejectChanges undoes any rows added or changed since the last commit.
            ItemNewDataTable.AcceptChanges()
        Catch ex As Exception
            ItemNewDataTable.RejectChanges()
            Utility.WriteErrLog.WriteErrLog(ex)
            Throw ex
        End Try
    End Sub
#End Region
End Class
