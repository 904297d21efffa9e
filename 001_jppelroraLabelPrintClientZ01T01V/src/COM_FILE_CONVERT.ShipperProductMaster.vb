' Reflects one imported record's shipper customer and product into the customer master table
' T070CliMst and the product master table T070PdtMst, or copies master values back into that
' record. Each of the two methods first reads its key field out of importDataList with
' TryGetValue, using checkConditionTable to locate the field, and stops if the field is absent. A
' mode field, syukaUpdateKubun or hinmeiUpdateKubun, then chooses overwrite-or-insert, insert-only
' or reference, and any other mode does nothing. Writes go through _entityService on m_DataAccess,
' keyed by the SystemContext member, PC, group and user. Reference mode writes master values into
' importDataList through SetItemValueToArrayList, so later processing of the record sees them.
Imports jp.pelrora.LabelPrintClient.Z01I01V01
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Configuration

Partial Public Class COM_FILE_CONVERT


    ''' <summary>
    ''' 取込データの出荷元顧客を顧客マスタへ反映する、またはマスタから取得する
    ''' </summary>
    ''' <param name="checkConditionTable">キーのリスト定義</param>
    ''' <param name="importDataList">入力データ</param>
    ''' <remarks></remarks>

    Private Sub ApplyTorikomiConditionSyuka(ByVal checkConditionTable As DataTable, _
                                 ByVal importDataList As ArrayList)

        ' The shipper key code is the one required field. Only a missing field ends the method
        ' here; a blank code, unlike the product code below, is still used as kokyaku_key_cd.
        Dim orderNo As String = String.Empty
        If TryGetValue("syuka_kokyaku_key_cd", checkConditionTable, importDataList, orderNo) = False Then
            Return
        End If

        '顧客名称１
        If syukaUpdateKubun = MasterReferenceType.OverwriteOrInsert Then
            '上書きの場合、マスタのキーをmasterKeysにセットする
            ''yupack要件により下記対応
            Dim masterKeys As New Dictionary(Of String, Object)
            ' The key scopes the customer to the current member, PC, group and user taken from
            ' SystemContext.
            masterKeys.Add("com_member_id", SystemContext.ComMemberID)
            masterKeys.Add("com_pc_id", SystemContext.ComPcID)
            ' When CommonCust is 0 the group column holds a single space instead of LoginGroupID,
            ' so the group part of the key is the same for every group. The same rule is repeated
            ' for the insert columns and in every branch, so lookups and inserts agree.
            masterKeys.Add("login_group_id", IIf(SystemContext.CommonCust = 0, " ", SystemContext.LoginGroupID))
            masterKeys.Add("login_user_id", SystemContext.LoginUserID)

            ' kokyaku_syuka_sbt "1" restricts the match to shipper rows and del_kbn "0" to rows
            ' not flagged deleted. A row with the same code but other flag values is not found, so
            ' the branch below inserts a new row.
            masterKeys.Add("kokyaku_key_cd", orderNo)
            masterKeys.Add("kokyaku_syuka_sbt", "1")

            masterKeys.Add("del_kbn", "0")

            ' Each syuka_* import field is copied to the matching kokyaku_* column. One dictionary
            ' serves both the update and the insert below, so both write the same imported values.
            Dim columnValues As New Dictionary(Of String, Object) '設定値
            columnValues.Add("kokyaku_syuka_sbt", "1")
            columnValues.Add("kokyaku_zip", GetValue("syuka_kokyaku_zip", checkConditionTable, importDataList))
            columnValues.Add("kokyaku_adr1", GetValue("syuka_kokyaku_adr1", checkConditionTable, importDataList))
            columnValues.Add("kokyaku_adr2", GetValue("syuka_kokyaku_adr2", checkConditionTable, importDataList))
            columnValues.Add("kokyaku_adr3", GetValue("syuka_kokyaku_adr3", checkConditionTable, importDataList))
            columnValues.Add("kokyaku1_nm", GetValue("syuka_kokyaku1_nm", checkConditionTable, importDataList))
            columnValues.Add("kokyaku2_nm", GetValue("syuka_kokyaku2_nm", checkConditionTable, importDataList))
            columnValues.Add("kokyakukana1_kn", GetValue("syuka_kokyakukana1_kn", checkConditionTable, importDataList))
            columnValues.Add("kokyakukana2_kn", GetValue("syuka_kokyakukana2_kn", checkConditionTable, importDataList))
            columnValues.Add("keisho_kbn", GetValue("syuka_keisho_kbn", checkConditionTable, importDataList))
            columnValues.Add("kokyaku_tel", GetValue("syuka_kokyaku_tel", checkConditionTable, importDataList))
            columnValues.Add("kokyaku_jis", GetValue("syuka_kokyaku_jis", checkConditionTable, importDataList))

            'マスタデータテーブルの有無チェック
            If _entityService.IsExistsTableData(Me.m_DataAccess, "T070CliMst", masterKeys) = True Then
                '更新
                columnValues.Add("koshin_login_group_id", SystemContext.LoginGroupID)
                ' The update adds who changed the row and when. The key columns stay in
                ' masterKeys, so only the imported columns plus kokyaku_syuka_sbt are rewritten.
                columnValues.Add("koshin_login_user_id", SystemContext.LoginUserID)
                columnValues.Add("koshin_ymd", Date.Now)
                ' masterKeys is the same dictionary used for the existence check, so the row that
                ' was found is the row that gets updated.
                _entityService.UpdateTable(Me.m_DataAccess, "T070CliMst", columnValues, masterKeys)
            Else
                '追加
                columnValues.Add("kokyaku_otodoke_sbt", "0")
                ' A new row gets kokyaku_syuka_sbt "1" and the other two kind flags,
                ' kokyaku_otodoke_sbt and kokyaku_goirai_sbt, set to "0".
                columnValues.Add("kokyaku_goirai_sbt", "0")

                ' On insert the key values are written as columns, repeating masterKeys with the
                ' same CommonCust rule, so the next import's existence check finds this row.
                columnValues.Add("com_member_id", SystemContext.ComMemberID)
                columnValues.Add("com_pc_id", SystemContext.ComPcID)
                columnValues.Add("login_group_id", IIf(SystemContext.CommonCust = 0, " ", SystemContext.LoginGroupID))
                columnValues.Add("login_user_id", SystemContext.LoginUserID)
                ' A new kokyaku_long_seq is drawn from the numbering accessor under
                ' TRAN_DATA_TYPE_YUPACK_KAKUTEI. It is fetched only on the insert path, so an
                ' update consumes no number.
                columnValues.Add("kokyaku_long_seq", LabelPrintQueries.GetNumberingData(Me.NumberingAccessor, COM_FILE_CONVERT.TRAN_DATA_TYPE_YUPACK_KAKUTEI))


                columnValues.Add("kokyaku_key_cd", orderNo)
                columnValues.Add("del_kbn", "0")
                ' toroku_ymd records creation time; the koshin_* columns are left unset on insert.
                columnValues.Add("toroku_ymd", DateTime.Now)
                _entityService.InsertTable(Me.m_DataAccess, "T070CliMst", columnValues)
            End If
        ElseIf syukaUpdateKubun = MasterReferenceType.Insert Then
            '追加のみの場合
            Dim masterKeys As New Dictionary(Of String, Object)
            ' Same key set as the overwrite branch, so both modes treat the same rows as existing.
            masterKeys.Add("com_member_id", SystemContext.ComMemberID)
            masterKeys.Add("com_pc_id", SystemContext.ComPcID)
            masterKeys.Add("login_group_id", IIf(SystemContext.CommonCust = 0, " ", SystemContext.LoginGroupID))
            masterKeys.Add("login_user_id", SystemContext.LoginUserID)
            masterKeys.Add("kokyaku_key_cd", orderNo)
            masterKeys.Add("kokyaku_syuka_sbt", "1")
            masterKeys.Add("del_kbn", "0")

            'マスタデータテーブルの有無チェック
            If _entityService.IsExistsTableData(Me.m_DataAccess, "T070CliMst", masterKeys) = True Then
                '存在する場合は何もしない。
            Else
                '追加
                Dim insertColumns As New Dictionary(Of String, Object)
                ' Insert-only mode never changes an existing row. When none exists it builds the
                ' same columns as the overwrite branch's insert, including a freshly numbered
                ' kokyaku_long_seq.
                insertColumns.Add("com_member_id", SystemContext.ComMemberID)
                insertColumns.Add("com_pc_id", SystemContext.ComPcID)
                insertColumns.Add("login_group_id", IIf(SystemContext.CommonCust = 0, " ", SystemContext.LoginGroupID))
                insertColumns.Add("login_user_id", SystemContext.LoginUserID)
                insertColumns.Add("kokyaku_long_seq", LabelPrintQueries.GetNumberingData(Me.NumberingAccessor, COM_FILE_CONVERT.TRAN_DATA_TYPE_YUPACK_KAKUTEI))
                insertColumns.Add("kokyaku_goirai_sbt", "0")
                insertColumns.Add("kokyaku_otodoke_sbt", "0")
                insertColumns.Add("kokyaku_syuka_sbt", "1")
                insertColumns.Add("kokyaku_key_cd", orderNo)
                insertColumns.Add("kokyaku_zip", GetValue("syuka_kokyaku_zip", checkConditionTable, importDataList))
                insertColumns.Add("kokyaku_adr1", GetValue("syuka_kokyaku_adr1", checkConditionTable, importDataList))
                insertColumns.Add("kokyaku_adr2", GetValue("syuka_kokyaku_adr2", checkConditionTable, importDataList))
                insertColumns.Add("kokyaku_adr3", GetValue("syuka_kokyaku_adr3", checkConditionTable, importDataList))
                insertColumns.Add("kokyaku1_nm", GetValue("syuka_kokyaku1_nm", checkConditionTable, importDataList))
                insertColumns.Add("kokyaku2_nm", GetValue("syuka_kokyaku2_nm", checkConditionTable, importDataList))
                insertColumns.Add("kokyakukana1_kn", GetValue("syuka_kokyakukana1_kn", checkConditionTable, importDataList))
                insertColumns.Add("kokyakukana2_kn", GetValue("syuka_kokyakukana2_kn", checkConditionTable, importDataList))
                insertColumns.Add("keisho_kbn", GetValue("syuka_keisho_kbn", checkConditionTable, importDataList))
                insertColumns.Add("kokyaku_tel", GetValue("syuka_kokyaku_tel", checkConditionTable, importDataList))
                insertColumns.Add("kokyaku_jis", GetValue("syuka_kokyaku_jis", checkConditionTable, importDataList))
                insertColumns.Add("del_kbn", "0")
                insertColumns.Add("toroku_ymd", DateTime.Now)
                ' If the row already exists, the imported shipper values are not written to the
                ' master, and the record itself keeps them.
                _entityService.InsertTable(Me.m_DataAccess, "T070CliMst", insertColumns)
            End If
        ElseIf syukaUpdateKubun = MasterReferenceType.ReferencemMasterData Then
            'マスタデータテーブルの名称を差し込む
            Dim masterKeys As New Dictionary(Of String, Object)
            ' Reference mode looks up the same key set but never writes the master.
            masterKeys.Add("com_member_id", SystemContext.ComMemberID)
            masterKeys.Add("com_pc_id", SystemContext.ComPcID)
            masterKeys.Add("login_group_id", IIf(SystemContext.CommonCust = 0, " ", SystemContext.LoginGroupID))
            masterKeys.Add("login_user_id", SystemContext.LoginUserID)
            masterKeys.Add("kokyaku_key_cd", orderNo)
            masterKeys.Add("kokyaku_syuka_sbt", "1")
            masterKeys.Add("del_kbn", "0")

            Dim T070CliMst As DataTable = Nothing
            ' T070CliMst is read only inside the If, after FindByPrimaryKey returns True. When no
            ' row matches, importDataList keeps its imported shipper fields.
            If _entityService.FindByPrimaryKey(Me.m_DataAccess, _
                                    "T070CliMst", _
                                    masterKeys, _
                                    T070CliMst) = True Then

                ' Only the first returned row is used. Each master column overwrites the matching
                ' syuka_* field in importDataList, so the shipper comes from the master rather
                ' than the file. A DBNull column becomes an empty string through ToString.
                Me.SetItemValueToArrayList("syuka_kokyaku_key_cd", T070CliMst.Rows(0)("kokyaku_key_cd").ToString(), checkConditionTable, importDataList)
                Me.SetItemValueToArrayList("syuka_kokyaku_zip", T070CliMst.Rows(0)("kokyaku_zip").ToString(), checkConditionTable, importDataList)
                Me.SetItemValueToArrayList("syuka_kokyaku_adr1", T070CliMst.Rows(0)("kokyaku_adr1").ToString(), checkConditionTable, importDataList)
                Me.SetItemValueToArrayList("syuka_kokyaku_adr2", T070CliMst.Rows(0)("kokyaku_adr2").ToString(), checkConditionTable, importDataList)
                Me.SetItemValueToArrayList("syuka_kokyaku_adr3", T070CliMst.Rows(0)("kokyaku_adr3").ToString(), checkConditionTable, importDataList)
                Me.SetItemValueToArrayList("syuka_kokyaku1_nm", T070CliMst.Rows(0)("kokyaku1_nm").ToString(), checkConditionTable, importDataList)
                Me.SetItemValueToArrayList("syuka_kokyaku2_nm", T070CliMst.Rows(0)("kokyaku2_nm").ToString(), checkConditionTable, importDataList)
                Me.SetItemValueToArrayList("syuka_kokyakukana1_kn", T070CliMst.Rows(0)("kokyakukana1_kn").ToString(), checkConditionTable, importDataList)
                Me.SetItemValueToArrayList("syuka_kokyakukana2_kn", T070CliMst.Rows(0)("kokyakukana2_kn").ToString(), checkConditionTable, importDataList)
                Me.SetItemValueToArrayList("syuka_keisho_kbn", T070CliMst.Rows(0)("keisho_kbn").ToString(), checkConditionTable, importDataList)
                Me.SetItemValueToArrayList("syuka_kokyaku_tel", T070CliMst.Rows(0)("kokyaku_tel").ToString(), checkConditionTable, importDataList)
                Me.SetItemValueToArrayList("syuka_kokyaku_jis", T070CliMst.Rows(0)("kokyaku_jis").ToString(), checkConditionTable, importDataList)

            End If
        End If

    End Sub

    ''' <summary>
    ''' 取込データの商品を商品マスタへ反映する、またはマスタから取得する
    ''' </summary>
    ''' <param name="checkConditionTable">キーのリスト定義</param>
    ''' <param name="importDataList">入力データ</param>
    ''' <remarks></remarks>
    Private Sub ApplyTorikomiConditionShohin(ByVal checkConditionTable As DataTable, _
                                 ByVal importDataList As ArrayList)

        ' The product code is required and must not be blank. A missing field, or a code that
        ' trims to empty, ends the method without touching the master or the record.
        Dim shohin_cd As String = String.Empty
        If TryGetValue("shohin_cd", checkConditionTable, importDataList, shohin_cd) = False Then
            Return
        End If

        '商品コードの空チェック
        If shohin_cd.Trim.Equals(String.Empty) Then
            Return
        End If

        '税率区分の取得
        Dim tax_rate_kbn As String = String.Empty
        ' tax_rate_kbn is trimmed, then checked against m_TaxRateKbnList, and a value not in the
        ' list is cleared rather than raising an error. For example, " 2 " becomes "2"; if the
        ' list lacks "2", the master receives an empty tax_rate_kbn.
        If TryGetValue("tax_rate_kbn", checkConditionTable, importDataList, tax_rate_kbn) = True Then
            tax_rate_kbn = tax_rate_kbn.Trim()

            ' The list check is skipped when the value is already empty, or when m_TaxRateKbnList
            ' is Nothing, in which case any trimmed value is kept.
            If Not (tax_rate_kbn = String.Empty) AndAlso Not (m_TaxRateKbnList Is Nothing) Then
                If Not (m_TaxRateKbnList.Contains(tax_rate_kbn)) Then
                    tax_rate_kbn = String.Empty
                End If
            End If
        End If

        '商品名称
        If hinmeiUpdateKubun = MasterReferenceType.OverwriteOrInsert Then
            '上書きの場合、マスタのキーをmasterKeysにセットする
            Dim masterKeys As New Dictionary(Of String, Object)
            ' Product keys are member, PC, group, user and shohin_cd. Unlike the customer key,
            ' del_kbn is not part of the key.
            masterKeys.Add("com_member_id", SystemContext.ComMemberID)
            masterKeys.Add("com_pc_id", SystemContext.ComPcID)
            ' CommonPdt plays the role here that CommonCust plays for customers: when it is 0, the
            ' group key is a single space.
            masterKeys.Add("login_group_id", IIf(SystemContext.CommonPdt = 0, " ", SystemContext.LoginGroupID))
            masterKeys.Add("login_user_id", SystemContext.LoginUserID)
            masterKeys.Add("shohin_cd", shohin_cd)

            ' The product code is not in columnValues. It goes into the key set for the update and
            ' is added separately for the insert.
            Dim columnValues As New Dictionary(Of String, Object) '設定値
            columnValues.Add("shohin_nm", GetValue("shohin_nm", checkConditionTable, importDataList))
            columnValues.Add("shohin_jyuryo", GetValue("shohin_jyuryo", checkConditionTable, importDataList))
            columnValues.Add("shohin_tanka", GetValue("shohin_tanka", checkConditionTable, importDataList))
            ' The validated tax_rate_kbn is written instead of the raw import value.
            columnValues.Add("tax_rate_kbn", tax_rate_kbn)
            columnValues.Add("shohin_biko01", GetValue("shohin_biko01", checkConditionTable, importDataList))
            columnValues.Add("shohin_biko02", GetValue("shohin_biko02", checkConditionTable, importDataList))
            columnValues.Add("shohin_biko03", GetValue("shohin_biko03", checkConditionTable, importDataList))
            columnValues.Add("shohin_biko04", GetValue("shohin_biko04", checkConditionTable, importDataList))
            columnValues.Add("shohin_biko05", GetValue("shohin_biko05", checkConditionTable, importDataList))
            columnValues.Add("shohin_biko06", GetValue("shohin_biko06", checkConditionTable, importDataList))
            columnValues.Add("shohin_biko07", GetValue("shohin_biko07", checkConditionTable, importDataList))
            columnValues.Add("shohin_biko08", GetValue("shohin_biko08", checkConditionTable, importDataList))
            columnValues.Add("shohin_biko09", GetValue("shohin_biko09", checkConditionTable, importDataList))
            columnValues.Add("shohin_biko10", GetValue("shohin_biko10", checkConditionTable, importDataList))
            ' del_kbn is not in masterKeys, so the existence check also matches a row whatever its
            ' del_kbn. The update then writes "0" here, so a row flagged deleted becomes current
            ' again.
            columnValues.Add("del_kbn", "0")

            'マスタデータテーブルの有無チェック
            If _entityService.IsExistsTableData(Me.m_DataAccess, "T070PdtMst", masterKeys) = True Then
                '更新
                columnValues.Add("koshin_login_group_id", SystemContext.LoginGroupID)
                ' Update stamps only; toroku_ymd keeps its original value on update.
                columnValues.Add("koshin_login_user_id", SystemContext.LoginUserID)
                columnValues.Add("koshin_ymd", DateTime.Now)
                _entityService.UpdateTable(Me.m_DataAccess, "T070PdtMst", columnValues, masterKeys)
            Else
                '追加
                columnValues.Add("com_member_id", SystemContext.ComMemberID)
                ' The insert adds the key columns with the same CommonPdt rule as the lookup, so
                ' the next import finds this row. Unlike customers, no sequence number is drawn
                ' for products.
                columnValues.Add("com_pc_id", SystemContext.ComPcID)
                columnValues.Add("login_group_id", IIf(SystemContext.CommonPdt = 0, " ", SystemContext.LoginGroupID))
                columnValues.Add("login_user_id", SystemContext.LoginUserID)
                columnValues.Add("shohin_cd", shohin_cd)
                columnValues.Add("toroku_ymd", DateTime.Now)
                _entityService.InsertTable(Me.m_DataAccess, "T070PdtMst", columnValues)
            End If
        ElseIf hinmeiUpdateKubun = MasterReferenceType.Insert Then
            '追加のみの場合
            Dim masterKeys As New Dictionary(Of String, Object)
            ' Same product key set as the overwrite branch. Since del_kbn is not in it, an
            ' existing row with any del_kbn blocks the insert.
            masterKeys.Add("com_member_id", SystemContext.ComMemberID)
            masterKeys.Add("com_pc_id", SystemContext.ComPcID)
            masterKeys.Add("login_group_id", IIf(SystemContext.CommonPdt = 0, " ", SystemContext.LoginGroupID))
            masterKeys.Add("login_user_id", SystemContext.LoginUserID)
            masterKeys.Add("shohin_cd", shohin_cd)

            'マスタデータテーブルの有無チェック
            If _entityService.IsExistsTableData(Me.m_DataAccess, "T070PdtMst", masterKeys) = True Then
                '存在する場合は何もしない。
            Else
                '追加
                Dim insertColumns As New Dictionary(Of String, Object)
                ' Same columns as the overwrite branch's insert, including the validated
                ' tax_rate_kbn.
                insertColumns.Add("com_member_id", SystemContext.ComMemberID)
                insertColumns.Add("com_pc_id", SystemContext.ComPcID)
                insertColumns.Add("login_group_id", IIf(SystemContext.CommonPdt = 0, " ", SystemContext.LoginGroupID))
                insertColumns.Add("login_user_id", SystemContext.LoginUserID)
                insertColumns.Add("shohin_cd", shohin_cd)
                insertColumns.Add("shohin_nm", GetValue("shohin_nm", checkConditionTable, importDataList))
                insertColumns.Add("shohin_jyuryo", GetValue("shohin_jyuryo", checkConditionTable, importDataList))
                insertColumns.Add("shohin_tanka", GetValue("shohin_tanka", checkConditionTable, importDataList))
                insertColumns.Add("tax_rate_kbn", tax_rate_kbn)
                insertColumns.Add("shohin_biko01", GetValue("shohin_biko01", checkConditionTable, importDataList))
                insertColumns.Add("shohin_biko02", GetValue("shohin_biko02", checkConditionTable, importDataList))
                insertColumns.Add("shohin_biko03", GetValue("shohin_biko03", checkConditionTable, importDataList))
                insertColumns.Add("shohin_biko04", GetValue("shohin_biko04", checkConditionTable, importDataList))
                insertColumns.Add("shohin_biko05", GetValue("shohin_biko05", checkConditionTable, importDataList))
                insertColumns.Add("shohin_biko06", GetValue("shohin_biko06", checkConditionTable, importDataList))
                insertColumns.Add("shohin_biko07", GetValue("shohin_biko07", checkConditionTable, importDataList))
                insertColumns.Add("shohin_biko08", GetValue("shohin_biko08", checkConditionTable, importDataList))
                insertColumns.Add("shohin_biko09", GetValue("shohin_biko09", checkConditionTable, importDataList))
                insertColumns.Add("shohin_biko10", GetValue("shohin_biko10", checkConditionTable, importDataList))
                insertColumns.Add("del_kbn", "0")
                insertColumns.Add("toroku_ymd", DateTime.Now)
                ' When the product exists nothing is written, and the imported record is left as
                ' is.
                _entityService.InsertTable(Me.m_DataAccess, "T070PdtMst", insertColumns)
            End If
        ElseIf hinmeiUpdateKubun = MasterReferenceType.ReferencemMasterData Then
            'マスタデータテーブルの名称を差し込む

            Dim T070PdtMst As DataRow = Entity.T070PdtMst.FindByPrimaryKeyNotSetShohin(shohin_cd, Nothing)
            ' FindByPrimaryKeyNotSetShohin takes only the code, not the masterKeys built in the
            ' other branches. A Nothing result leaves importDataList unchanged.
            If Not T070PdtMst Is Nothing Then

                ' Each master column overwrites the same-named import field. ToString turns a
                ' DBNull into an empty string.
                SetItemValueToArrayList("shohin_nm", T070PdtMst("shohin_nm").ToString, checkConditionTable, importDataList)
                SetItemValueToArrayList("shohin_jyuryo", T070PdtMst("shohin_jyuryo").ToString, checkConditionTable, importDataList)
                SetItemValueToArrayList("shohin_tanka", T070PdtMst("shohin_tanka").ToString, checkConditionTable, importDataList)
                ' The master's tax_rate_kbn replaces the import value in the record, so the
                ' m_TaxRateKbnList check above does not apply to the value used from here on.
                SetItemValueToArrayList("tax_rate_kbn", T070PdtMst("tax_rate_kbn").ToString, checkConditionTable, importDataList)
                SetItemValueToArrayList("shohin_biko01", T070PdtMst("shohin_biko01").ToString, checkConditionTable, importDataList)
                SetItemValueToArrayList("shohin_biko02", T070PdtMst("shohin_biko02").ToString, checkConditionTable, importDataList)
                SetItemValueToArrayList("shohin_biko03", T070PdtMst("shohin_biko03").ToString, checkConditionTable, importDataList)
                SetItemValueToArrayList("shohin_biko04", T070PdtMst("shohin_biko04").ToString, checkConditionTable, importDataList)
                SetItemValueToArrayList("shohin_biko05", T070PdtMst("shohin_biko05").ToString, checkConditionTable, importDataList)
                SetItemValueToArrayList("shohin_biko06", T070PdtMst("shohin_biko06").ToString, checkConditionTable, importDataList)
                SetItemValueToArrayList("shohin_biko07", T070PdtMst("shohin_biko07").ToString, checkConditionTable, importDataList)
                SetItemValueToArrayList("shohin_biko08", T070PdtMst("shohin_biko08").ToString, checkConditionTable, importDataList)
                SetItemValueToArrayList("shohin_biko09", T070PdtMst("shohin_biko09").ToString, checkConditionTable, importDataList)
                SetItemValueToArrayList("shohin_biko10", T070PdtMst("shohin_biko10").ToString, checkConditionTable, importDataList)

            End If
        End If


    End Sub

End Class
