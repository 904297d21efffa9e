' Builds and keeps up to date one summary row per primary key in a key DataTable while imported
' records are processed, and derives an input category code from routing fields of a record.
' SetPrimaryKeyTableData finds the existing row for the current record's key, or creates one, and
' merges warning, error and product-item flags into it. For kinds "1" and "2" it also keeps a
' running amount total across consecutive records with the same management number. That total
' depends on the class fields m_iKanriNo and Nimotsuamt_Sum, so records must be passed in input
' order. setInputKubun works on its own and does not use this shared state.
Imports Excel = Microsoft.Office.Interop.Excel
Imports jp.pelrora.LabelPrintClient.Z01I01V01
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Constant
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Utility
Imports Byd.Connection.Connection
Imports Byd.Connection.HostLinker

Imports ActiveReports
Imports ActiveReports.Interop
Imports [NexT].SHRJIS
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Const
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Entity
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Configuration

Partial Public Class COM_FILE_CONVERT

#Region "成形用の大引数"
    ''成形用の大引数
    '拠点連携区分
    ''次管理番号

#End Region


#Region "プライマリーキー行の制御"

    ''' <summary>
    ''' プライマリーキー行のデータ作成
    ''' </summary>
    ''' <param name="filterSyubetsu">主キー値リスト。</param>
    ''' <param name="keydata">主キーデータ。</param>
    ''' <param name="ItemNewDataTable"></param>
    ''' <param name="hasWarning">警告フラグ。</param>
    ''' <param name="hasError">異常フラグ。</param>
    ''' <param name="recordNo">CSV読込行No。</param>
    ''' <returns>プライマリーキー行データ。</returns>
    ''' <remarks>プライマリーキー行を作成する。</remarks>
    Private Function SetPrimaryKeyTableData(ByVal filterSyubetsu As String, ByVal keydata As DataTable, ByVal ItemNewDataTable As DataTable, ByVal hasWarning As Boolean, ByVal hasError As Boolean _
                                            , ByVal recordNo As Integer, ByVal renban As Integer, ByVal tranDataType As String) As DataRow

        'プライマリーキー行データを返却用のローカル領域を定義する。
        Dim retDr As DataRow = Nothing

        'DBから取得した主キーデータが無い場合(新規登録等の場合、プライマリーキー行が1行のみなので)
        If keydata.Columns.Count <= 1 Then
            ' When keydata has one column or none, Nothing is returned before any row is looked
            ' up, created or accepted, so keydata stays exactly as it was.
            Return retDr
        End If

        ' データ行検索処理を実施する関連オブジェクトを定義する。
        Dim querykeydata As EnumerableRowCollection(Of DataRow)

        ' Reused for every key field read below; only the filterparameters entries matter after
        ' the Select.
        Dim checkvalue As String = String.Empty

        '検索パラメータを生成する。
        Dim filterparameters As New Dictionary(Of String, Object)

        ' 個表データのプライマリーキーで抽出します：
        Select Case filterSyubetsu
            ' Kinds "1" and "2" share the same key column and are the only kinds that get the
            ' product and amount handling further down.
            Case "1", "2"
                checkvalue = GetFieldValue("kanri_no", ItemNewDataTable)
                filterparameters.Add("kanri_no", checkvalue)
            Case "3"
                checkvalue = GetFieldValue("kokyaku_long_seq", ItemNewDataTable)
                filterparameters.Add("kokyaku_long_seq", checkvalue)
            Case "4"
                checkvalue = GetFieldValue("shohin_cd", ItemNewDataTable)
                filterparameters.Add("shohin_cd", checkvalue)
            ' Kinds "5" and "6" use a two-column key, so an existing row must match both values.
            ' For a kind not listed here no filter is added, every row matches, and the first row
            ' of keydata is reused.
            Case "5"
                checkvalue = GetFieldValue("kiji_cd", ItemNewDataTable)
                filterparameters.Add("kiji_cd", checkvalue)
                checkvalue = GetFieldValue("kiji_nm", ItemNewDataTable)
                filterparameters.Add("kiji_nm", checkvalue)
            Case "6"
                checkvalue = GetFieldValue("todoke_group_cd", ItemNewDataTable)
                filterparameters.Add("todoke_group_cd", checkvalue)
                checkvalue = GetFieldValue("kokyaku_long_cd", ItemNewDataTable)
                filterparameters.Add("kokyaku_long_cd", checkvalue)
        End Select

        ' すべてのプライマリーキー列データ行取得、
        querykeydata = keydata.AsEnumerable()

        ' 検索パラメータ毎に抽出条件を設定する。
        For Each parameter As KeyValuePair(Of String, Object) In filterparameters
            ' A new ColumnFilter is created on each pass so each Where keeps its own column and
            ' value. Chaining the Where calls means a row must match every parameter. The query is
            ' deferred, so Count and each querykeydata(0) run the filters again over keydata.
            Dim filter As New ColumnFilter
            filter.ColumnName = parameter.Key
            filter.ColumnValue = parameter.Value
            querykeydata = querykeydata.Where(AddressOf filter.Matches)
        Next

        'プライマリーキーで検索した結果が1件以上ある場合
        If querykeydata.Count > 0 Then

            'すでに、同じプライママリーキー列の行が存在する場合、
            Dim hasData As Boolean = CBool(querykeydata(0).Item("has_error"))
            ' Flags are combined with Or, so they are sticky. Existing False with new True gives
            ' True, and existing True with new False stays True.
            querykeydata(0).Item("has_error") = hasData Or hasError
            hasData = CBool(querykeydata(0).Item("has_warning"))
            querykeydata(0).Item("has_warning") = hasData Or hasWarning

            ' Record number and serial are overwritten, so the row always refers to the last
            ' record seen for its key.
            querykeydata(0).Item("record_no") = recordNo
            querykeydata(0).Item("renban") = renban

            If filterSyubetsu.Equals("1") OrElse filterSyubetsu.Equals("2") Then
                ''処理名の場合、値がある場合再の商品か判断
                Dim chkShinamei As String = GetFieldValue("shohin_nm", ItemNewDataTable).Trim()
                Dim chkSuryou As String = GetFieldValue("shohin_suryo", ItemNewDataTable).Trim()
                Dim chkTanka As String = GetFieldValue("shohin_tanka", ItemNewDataTable).Trim()
                Dim chkYuubinSbt As String = GetFieldValue("yubin_sbt", ItemNewDataTable).Trim()
                Dim hasShohin As Boolean = CBool(querykeydata(0).Item("has_shohin_data"))
                ' True only when the product name is set and the quantity is set and not "0".
                ' After Trim, "00" still counts as present. Name "A" with quantity "0" gives
                ' False.
                Dim hasShohin_suryo As Boolean = Not String.IsNullOrEmpty(chkShinamei) AndAlso Not String.IsNullOrEmpty(chkSuryou) AndAlso Not chkSuryou.Trim().Equals("0")
                Dim hasShohin_tanka As Boolean = Not String.IsNullOrEmpty(chkTanka) AndAlso Not chkTanka.Trim().Equals("0")
                Dim drKanriNo As String = String.Empty
                drKanriNo = Mid(Utility.Core.ReplaceNullValueAsString(querykeydata(0).Item("kanri_no"), String.Empty).Trim(), 9).Replace(" ", String.Empty)
                ' Keeps the full trimmed management number in a class field. It is overwritten on
                ' every kind 1 or 2 record.
                mt_KanriNo = Utility.Core.ReplaceNullValueAsString(querykeydata(0).Item("kanri_no"), String.Empty).Trim()
                Dim hasShohin_nm As Boolean = Not String.IsNullOrEmpty(chkShinamei)
                ' For yubin_sbt "0" or "9", has_shohin_trueflg is set only when a product name is
                ' present. Any other value sets it without condition. The flag is only ever set to
                ' True here and is never cleared.
                Dim has_yuubin_sbt As Boolean = chkYuubinSbt.Trim().Equals("0") OrElse chkYuubinSbt.Trim().Equals("9")
                If has_yuubin_sbt Then
                    If hasShohin_nm Then
                        querykeydata(0).Item("has_shohin_trueflg") = True
                    End If
                Else
                    '郵便種別１～８（記事なし）の場合
                    querykeydata(0).Item("has_shohin_trueflg") = True
                End If
                Dim iKanriNo As Decimal = Convert.ToDecimal(drKanriNo)
                ' Not Equals(False) lets the block run when the flag is True or DBNull. Once the
                ' flag is False, later records for this key skip the whole block until something
                ' sets it True again.
                If Not querykeydata(0).Item("has_shohin_errflg").Equals(False) Then
                    '商品項目のどこか一つ設定した場合、必須項目群の存在チェックを行う
                    querykeydata(0).Item("has_shohin_data") = hasShohin Or hasShohin_suryo
                    Dim hasShohin_nm_true As Boolean = CBool(querykeydata(0).Item("has_shohin_nm"))
                    Dim hasShohin_nm_flg As Boolean = Not String.IsNullOrEmpty(chkShinamei)
                    '商品名は空白でも、金額のチェックのみのため、空白が入っているからのチェックがおこなわれてしまっているため、フラグを追加
                    querykeydata(0).Item("has_shohin_nm") = hasShohin_nm_true And hasShohin_nm_flg
                    Dim hasShohin_suryo_true As Boolean = CBool(querykeydata(0).Item("has_shohin_suryo"))
                    Dim hasShohin_suryo_flg As Boolean = Not String.IsNullOrEmpty(chkSuryou) AndAlso Not chkSuryou.Trim().Equals("0")
                    '商品数量も入力有、0にかかわらずでないと、いけないので、フラグ条件を制御している
                    querykeydata(0).Item("has_shohin_suryo") = hasShohin_suryo_true And hasShohin_suryo_flg
                    '必須項目のフラグだけ先に作っておく　2023/05/22 INS START
                    querykeydata(0).Item("has_shohin_errflg") = Not String.IsNullOrEmpty(chkShinamei) AndAlso Not String.IsNullOrEmpty(chkSuryou) AndAlso Not chkSuryou.Trim().Equals("0")
                    querykeydata(0).Item("has_shohin_tanka") = hasShohin_tanka
                    '必須項目のフラグだけ先に作っておく　2023/05/22 INS END

                    If m_iKanriNo = iKanriNo Then
                        If String.IsNullOrEmpty(chkShinamei) Then
                            If String.IsNullOrEmpty(chkSuryou) OrElse chkSuryou.Trim().Equals("0") Then
                                querykeydata(0).Item("has_shohin_errflg") = True
                            End If
                        End If
                    End If
                End If

                ' Both flags are read from SystemContext on every call. A value of "1" in either
                ' turns on the combined-data handling.
                Dim HubFlg As String = SystemContext.MemberDic.ReservLnkageUtlPbyFlg
                Dim PickFlg As String = SystemContext.MemberDic.FixLnkageUtlPbyFlg
                '一体データで判定
                If HubFlg.Equals("1") Or PickFlg.Equals("1") Then
                    If querykeydata(0).Item("ittai_data") = True Then
                        '一体データの場合

                        '一体か判断するため、PRINT_NOで存在チェック
                        Dim Printwork As String = String.Empty
                        Printwork = GetFieldValue("print_no", ItemNewDataTable)
                        If Not Printwork = String.Empty Then
                            Dim IttaiRow As DataRow = Nothing
                            ' The print configuration row found for the record's print_no decides
                            ' the case. Its ittai_picking_kbn or ittai_paid_kbn must be "1".
                            IttaiRow = T070PrtLblCnfMst.GetPrtLblCnfConvenienceList(Printwork)
                            '想定は取らないが、データがある場合

                            If Utility.Core.ReplaceNullValueAsString(IttaiRow.Item("ittai_picking_kbn"), String.Empty).Trim().Equals("1") Or Utility.Core.ReplaceNullValueAsString(IttaiRow.Item("ittai_paid_kbn"), String.Empty).Trim().Equals("1") Then
                                ' Only the PickFlg path totals amounts. HubFlg alone leaves the
                                ' row's flags as they are here.
                                If PickFlg.Equals("1") Then
                                    '営業所取込の時
                                    Dim iGokeiKingaku As Decimal = 0
                                    If Utility.Core.ReplaceNullValueAsString(IttaiRow.Item("ittai_paid_kbn"), String.Empty).Trim().Equals("1") Then

                                        '商品項目のどこか一つ設定した場合、必須項目群の存在チェックを行う
                                        If querykeydata(0).Item("has_shohin_errflg") = True AndAlso Not String.IsNullOrEmpty(chkShinamei) AndAlso Not String.IsNullOrEmpty(chkSuryou) AndAlso Not chkSuryou.Trim().Equals("0") Then

                                            ' When the name and quantity are present and the error
                                            ' flag is True, the flag becomes False for an empty or
                                            ' "0" unit price and True otherwise.
                                            If String.IsNullOrEmpty(chkTanka) OrElse chkTanka.Trim().Equals("0") Then
                                                querykeydata(0).Item("has_shohin_errflg") = False
                                            Else
                                                querykeydata(0).Item("has_shohin_errflg") = True
                                            End If

                                        End If

                                        ' The total restarts whenever the number differs from the
                                        ' previous record's. Same-numbered records that are not
                                        ' next to each other therefore start separate totals.
                                        ' Quantity 2 at 500 followed by quantity 1 at 300 on the
                                        ' same number gives 1300.
                                        If Not m_iKanriNo = iKanriNo Then
                                            Nimotsuamt_Sum = 0
                                        End If
                                        If Not String.IsNullOrEmpty(chkSuryou) AndAlso Not chkSuryou.Trim().Equals("0") Then
                                            If hasShohin_tanka Then
                                                iGokeiKingaku = Convert.ToDecimal(chkSuryou) * Convert.ToDecimal(chkTanka)
                                                Nimotsuamt_Sum = Nimotsuamt_Sum + iGokeiKingaku
                                            End If
                                        End If

                                        Dim MaxKingaku As Object = Nothing
                                        ' The "13" entry holds a comma-separated string, and its
                                        ' second element is the limit. With a limit of 10000, a
                                        ' total of 10500 sets seikyu_amt_ngflg True and seikyu_amt
                                        ' to "10500". When the entry is Nothing, both columns stay
                                        ' unchanged.
                                        MaxKingaku = m_hMaxKingaku.Item("13")
                                        If MaxKingaku IsNot Nothing Then
                                            Dim MaxKingaku_Arry() As String = Utility.Core.ReplaceNullValueAsString(MaxKingaku, String.Empty).Split(CChar(","))
                                            Dim MaxKingakuValue As String = MaxKingaku_Arry(1)
                                            If Nimotsuamt_Sum > Convert.ToDecimal(MaxKingakuValue) Then
                                                querykeydata(0).Item("seikyu_amt_ngflg") = True
                                                querykeydata(0).Item("seikyu_amt") = Nimotsuamt_Sum.ToString()
                                            Else
                                                querykeydata(0).Item("seikyu_amt_ngflg") = False
                                            End If
                                        End If
                                    Else
                                        ' When ittai_paid_kbn is not "1", so only the picking flag
                                        ' applied, the unit price flag is forced True.
                                        querykeydata(0).Item("has_shohin_tanka") = True
                                    End If
                                End If
                            End If
                        End If
                    End If
                End If
                ' Updated only after every comparison above, so the next call compares against
                ' this record's number. Moving it earlier would break both the total reset and the
                ' continuation check.
                m_iKanriNo = iKanriNo
            End If

            ' The existing row is returned after being modified in place; no new row is added.
            retDr = querykeydata(0)

        Else
            ' NewRow carries the table's column defaults. Only the key columns from
            ' filterparameters and the flags below are filled in.
            Dim newDr As DataRow = keydata.NewRow()
            For Each parameter As KeyValuePair(Of String, Object) In filterparameters
                Dim keyname As String = parameter.Key
                Dim keyvalue As Object = parameter.Value
                newDr(keyname) = keyvalue
            Next

            '警告フラグの設定
            newDr("has_warning") = hasWarning
            '異常フラグの設定
            newDr("has_error") = hasError
            '行番号の設定
            newDr("record_no") = recordNo
            '連番の設定
            newDr("renban") = renban


            ' The transaction type and print number columns are filled only for kinds "1" and "2".
            If filterSyubetsu.Equals("1") OrElse filterSyubetsu.Equals("2") Then

                '処理名の場合
                '２次元ｼｽﾃﾑﾃﾞｰﾀ区分
                newDr("tran_data_type") = tranDataType
                '印字No(予備項目を利用)
                newDr("comprint_no") = GetFieldValue("print_no", ItemNewDataTable)

                Dim chkShinamei As String = GetFieldValue("shohin_nm", ItemNewDataTable).Trim()
                Dim chkYuubinSbt As String = GetFieldValue("yubin_sbt", ItemNewDataTable).Trim()
                Dim has_yuubin_sbt As Boolean = chkYuubinSbt.Trim().Equals("0") OrElse chkYuubinSbt.Trim().Equals("9")
                Dim hasShohin_nm As Boolean = Not String.IsNullOrEmpty(chkShinamei)
                If has_yuubin_sbt Then
                    If hasShohin_nm Then
                        newDr("has_shohin_trueflg") = True
                    End If
                Else
                    '郵便種別１～８（記事なし）の場合
                    newDr("has_shohin_trueflg") = True
                End If
                Dim chkSuryou As String = GetFieldValue("shohin_suryo", ItemNewDataTable).Trim()
                Dim chkTanka As String = GetFieldValue("shohin_tanka", ItemNewDataTable).Trim()
                Dim drKanriNo As String = String.Empty
                drKanriNo = Mid(Utility.Core.ReplaceNullValueAsString(newDr("kanri_no"), String.Empty).Trim(), 9).Replace(" ", String.Empty)
                mt_KanriNo = Utility.Core.ReplaceNullValueAsString(newDr("kanri_no"), String.Empty).Trim()
                Dim iKanriNo As Decimal = Convert.ToDecimal(drKanriNo)

                ' On a fresh row this reads the column default, so the block runs when the default
                ' is DBNull or True.
                If Not newDr("has_shohin_errflg").Equals(False) Then
                    '商品項目のどこか一つ設定した場合、必須項目群の存在チェックを行う
                    newDr("has_shohin_data") = Not String.IsNullOrEmpty(chkShinamei) AndAlso Not String.IsNullOrEmpty(chkSuryou) AndAlso Not chkSuryou.Trim().Equals("0") '数量
                    newDr("has_shohin_nm") = Not String.IsNullOrEmpty(chkShinamei)  '削除済のため除外 "0"とか空欄でも、フラグを立ててしまっていた
                    newDr("has_shohin_suryo") = Not String.IsNullOrEmpty(chkSuryou) AndAlso Not chkSuryou.Trim().Equals("0")
                    newDr("has_shohin_errflg") = Not String.IsNullOrEmpty(chkShinamei) AndAlso Not String.IsNullOrEmpty(chkSuryou) AndAlso Not chkSuryou.Trim().Equals("0") '必須
                    newDr("has_shohin_tanka") = Not String.IsNullOrEmpty(chkTanka) AndAlso Not chkTanka.Trim().Equals("0")
                    If m_iKanriNo = iKanriNo Then
                        '商品名が空であるとき
                        If String.IsNullOrEmpty(chkShinamei) Then
                            If String.IsNullOrEmpty(chkSuryou) OrElse chkSuryou.Trim().Equals("0") Then
                                newDr("has_shohin_errflg") = True
                            End If

                        End If
                    End If
                End If
                '一括代引きフラグの設定
                newDr("daibiki_matome_kbn") = GetFieldValue("daibiki_matome_kbn", ItemNewDataTable)
                '書留・セキュリティ種別
                newDr("kakitome_security_sbt") = GetFieldValue("kakitome_security_kbn", ItemNewDataTable)

                Dim HubFlg As String = SystemContext.MemberDic.ReservLnkageUtlPbyFlg
                Dim PickFlg As String = SystemContext.MemberDic.FixLnkageUtlPbyFlg
                '一体データファイルの場合
                If HubFlg.Equals("1") Or PickFlg.Equals("1") Then
                    Dim Printwork As String = String.Empty
                    Printwork = GetFieldValue("print_no", ItemNewDataTable)
                    If Not Printwork = String.Empty Then
                        Dim IttaiRow As DataRow = Nothing
                        IttaiRow = T070PrtLblCnfMst.GetPrtLblCnfConvenienceList(Printwork)
                        '一体データ存在の場合
                        If Utility.Core.ReplaceNullValueAsString(IttaiRow.Item("ittai_picking_kbn"), String.Empty).Trim().Equals("1") Or Utility.Core.ReplaceNullValueAsString(IttaiRow.Item("ittai_paid_kbn"), String.Empty).Trim().Equals("1") Then
                            '一体データtrue
                            newDr("ittai_data") = True
                            '請求金額NG初期化
                            newDr("seikyu_amt_ngflg") = False
                            '郵送個数
                            If Not IsNullField("yuso_kosu", ItemNewDataTable) Then
                                ' The shipment count defaults to 1 when the field is null or
                                ' empty; otherwise it is copied as text.
                                If GetFieldValue("yuso_kosu", ItemNewDataTable).Equals(String.Empty) Then
                                    newDr("yuso_kosu") = 1
                                Else
                                    newDr("yuso_kosu") = GetFieldValue("yuso_kosu", ItemNewDataTable)
                                End If
                            Else
                                newDr("yuso_kosu") = 1
                            End If

                            If PickFlg.Equals("1") Then
                                '営業所取込の時
                                Dim iGokeiKingaku As Decimal = 0
                                If Utility.Core.ReplaceNullValueAsString(IttaiRow.Item("ittai_paid_kbn"), String.Empty).Trim().Equals("1") Then

                                    '商品項目のどこか一つ設定した場合、必須項目群の存在チェックを行う
                                    If newDr("has_shohin_errflg") = True AndAlso Not String.IsNullOrEmpty(chkShinamei) AndAlso Not String.IsNullOrEmpty(chkSuryou) AndAlso Not chkSuryou.Trim().Equals("0") Then
                                        If String.IsNullOrEmpty(chkTanka) OrElse chkTanka.Trim().Equals("0") Then
                                            newDr("has_shohin_errflg") = False
                                        Else
                                            newDr("has_shohin_errflg") = True
                                        End If

                                    End If

                                    If Not m_iKanriNo = iKanriNo Then
                                        Nimotsuamt_Sum = 0
                                    End If
                                    If Not String.IsNullOrEmpty(chkSuryou) AndAlso Not chkSuryou.Trim().Equals("0") AndAlso Not String.IsNullOrEmpty(chkTanka) AndAlso Not chkTanka.Trim().Equals("0") Then
                                        iGokeiKingaku = Convert.ToDecimal(chkSuryou) * Convert.ToDecimal(chkTanka)
                                        Nimotsuamt_Sum = Nimotsuamt_Sum + iGokeiKingaku
                                    End If

                                    Dim MaxKingaku As Object = Nothing
                                    MaxKingaku = m_hMaxKingaku.Item("13")
                                    If MaxKingaku IsNot Nothing Then
                                        Dim MaxKingaku_Arry() As String = Utility.Core.ReplaceNullValueAsString(MaxKingaku, String.Empty).Split(CChar(","))
                                        Dim MaxKingakuValue As String = MaxKingaku_Arry(1)
                                        If Nimotsuamt_Sum > Convert.ToDecimal(MaxKingakuValue) Then
                                            newDr("seikyu_amt_ngflg") = True
                                            newDr("seikyu_amt") = Nimotsuamt_Sum.ToString()
                                        Else
                                            newDr("seikyu_amt_ngflg") = False
                                        End If
                                    End If
                                Else
                                    newDr("has_shohin_tanka") = True
                                End If
                            End If
                        Else
                            ' Rows whose configuration flags are not "1", and rows without a print
                            ' number, are explicitly marked as not combined and not over the
                            ' limit.
                            newDr("ittai_data") = False
                            newDr("seikyu_amt_ngflg") = False
                        End If
                    Else
                        newDr("ittai_data") = False
                        newDr("seikyu_amt_ngflg") = False
                    End If
                End If

                ' Under m_IsShitenRenkei the shipment count is set again with the same defaults,
                ' independent of the combined-data check above.
                If m_IsShitenRenkei Then
                    '郵送個数
                    If Not IsNullField("yuso_kosu", ItemNewDataTable) Then
                        If GetFieldValue("yuso_kosu", ItemNewDataTable).Equals(String.Empty) Then
                            newDr("yuso_kosu") = 1
                        Else
                            newDr("yuso_kosu") = GetFieldValue("yuso_kosu", ItemNewDataTable)
                        End If
                    Else
                        newDr("yuso_kosu") = 1
                    End If
                End If


                m_iKanriNo = iKanriNo

            End If

            keydata.Rows.Add(newDr)
            retDr = newDr
        End If
        keydata.AcceptChanges()

        Return retDr
    End Function
#End Region


    ''' <summary>
    ''' 品区分の設定
    ''' </summary>
    ''' <param name="checkConditionTable"></param>
    ''' <param name="importDataList"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Shared Function setInputKubun(ByVal checkConditionTable As DataTable, ByVal importDataList As ArrayList) As String
        ' Returns an empty string when no rule below matches or when an exception occurs.
        Dim retvalue As String = String.Empty

        Try
            ' 品区分変換
            Dim saki_com_member_id As String
            Dim saki_com_pc_id As String
            Dim syuka_renkei_kbn As String
            Dim yubin_sbt As String

            Dim valueSet As ValueSet(Of String, String) = Nothing

            ' Each field is fetched through GetHaisoPatternItem and only Item2 of the returned
            ' pair is used. The two code fields are requested with "0" as the second argument, and
            ' the ID fields with an empty string.
            valueSet = GetHaisoPatternItem("saki_com_member_id", String.Empty, checkConditionTable, importDataList)

            saki_com_member_id = valueSet.Item2

            valueSet = GetHaisoPatternItem("saki_com_pc_id", String.Empty, checkConditionTable, importDataList)

            saki_com_pc_id = valueSet.Item2

            valueSet = GetHaisoPatternItem("syuka_renkei_kbn", "0", checkConditionTable, importDataList)

            syuka_renkei_kbn = valueSet.Item2

            valueSet = GetHaisoPatternItem("yubin_sbt", "0", checkConditionTable, importDataList)

            yubin_sbt = valueSet.Item2

            Dim moto_commember_id As String
            valueSet = GetHaisoPatternItem("moto_commember_id", String.Empty, checkConditionTable, importDataList)

            moto_commember_id = valueSet.Item2

            Dim moto_pc_id As String
            valueSet = GetHaisoPatternItem("moto_pc_id", String.Empty, checkConditionTable, importDataList)

            moto_pc_id = valueSet.Item2

            ' Rule one applies when the destination member ID is empty, or when both destination
            ' IDs equal this client's ComMemberID and ComPcID, and syuka_renkei_kbn is neither "1"
            ' nor "2".
            If (String.IsNullOrEmpty(saki_com_member_id) _
            OrElse (saki_com_member_id = SystemContext.ComMemberID And saki_com_pc_id = SystemContext.ComPcID)) _
              AndAlso Not (syuka_renkei_kbn = "1") _
              AndAlso Not (syuka_renkei_kbn = "2") Then
                ' yubin_sbt "0" gives "1" or "3" depending on EntryType_Yupack, and "1" to "9"
                ' give "2" or "4" depending on EntryType_Yubian. Any other value, such as an empty
                ' string, leaves the result empty.
                Select Case yubin_sbt
                    Case "0"
                        If SystemContext.SysInfo.EntryType_Yupack.Equals("01") Then
                            retvalue = "1"
                        Else
                            retvalue = "3"
                        End If
                    Case "1", "2", "3", "4" _
                    , "5", "6", "7", "8", "9"
                        If SystemContext.SysInfo.EntryType_Yubian.Equals("01") Then
                            retvalue = "2"
                        Else
                            retvalue = "4"
                        End If
                End Select
            ElseIf moto_commember_id = SystemContext.ComMemberID And moto_pc_id = SystemContext.ComPcID _
                  AndAlso (saki_com_member_id <> SystemContext.ComMemberID Or saki_com_pc_id <> SystemContext.ComPcID) _
                  AndAlso Not (syuka_renkei_kbn = "1") _
                  AndAlso Not (syuka_renkei_kbn = "2") Then
                retvalue = "5"
            Else
                ' Otherwise "7" is returned only for an empty destination member ID with
                ' syuka_renkei_kbn "1" or "2". Every other combination returns an empty string.
                If String.IsNullOrEmpty(saki_com_member_id) Then
                    If syuka_renkei_kbn = "1" _
                    OrElse syuka_renkei_kbn = "2" Then
                        retvalue = "7"
                    End If
                End If
            End If


        Catch ex As Exception
            ' The exception is logged and not rethrown. Since retvalue is assigned only at the end
            ' of each branch, the caller gets an empty string.
            WriteErrLog.WriteErrLog(ex)
        End Try

        Return retvalue
    End Function


End Class
