' Builds the table for a file output from the plan transaction headers and their detail rows for
' the current member and PC. GetDpcPlnTrxOutData first assembles WHERE conditions from
' SystemContext and from instance state that must be set before the call: m_FormatSbt,
' m_startMode, m_argDataType, m_YuMailMatomePrintNo, m_OutputMeisai, SyukaSakiUser and
' m_DataAccess. It loads three header column sets and the detail rows. It then writes either one
' output row per detail, or one row per header with up to ten details packed into numbered
' columns. Last, it fills in partner user names and merges all four tables into one by a composite
' primary_key string.
Imports Byd.Connection
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Configuration
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Entity
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Utility

Partial Public Class COM_FILE_OUT

#Region "メンバー変数"
#End Region

#Region "メンバー変数"
    '呼び出し元パラメータ
#End Region

    '↓↓2014/11/25 ADD BEGIN
#Region "メンバー変数に追加"
#End Region
    '↑↑2014/11/25 ADD END
#Region "追加 2015/06/15"
#End Region

    ''' <summary>
    ''' サブメモリーのデータを初期化
    ''' </summary>
    ''' <remarks></remarks>
    Private Function GetDpcPlnTrxOutData(ByVal itemKey As String, _
                                         ByVal argItemDataTable As DataTable) As DataTable

        ' Returns one merged table keyed by primary_key. A non-empty itemKey limits the output to
        ' one kanri_no, which may still match several headers. argItemDataTable supplies the
        ' field_nm names that decide whether details are output as separate rows.
        Dim retDt As DataTable = New DataTable()
        Dim dtT070DpcPlnTrxHer As DataTable = New DataTable()
        Dim dtT070DpcPlnTrxBDw As DataTable = New DataTable()
        Dim dtT070DpcPlnTrxHer_2 As DataTable = New DataTable()
        Dim dtT070DpcPlnTrxHer_3 As DataTable = New DataTable()
        Dim dtT070DpcPlnTrxBDw_bk As DataTable = New DataTable()
        Dim dtT070DpcPlnTrxHer_Sync As DataTable
        Dim dtT070DpcPlnTrxHer_2_Sync As DataTable
        Dim dtT070DpcPlnTrxHer_3_Sync As DataTable
        Dim dpcPlnTrxBDwRowCount As Integer
        Dim dpcPlnTrxBDwMeisaiFLg As Boolean
        Dim motoMemberItem As DataTable
        Dim sakiMemberItem As DataTable

        ' sbWhere_meisai filters the three header queries. sbWhere is the detail query's filter:
        ' it holds a copy of the header conditions taken at the point of the Append below, plus
        ' the join to T070DpcPlnTrxHer_1.
        Dim sbWhere As Text.StringBuilder = New Text.StringBuilder()
        Dim sbWhere_meisai As Text.StringBuilder = New Text.StringBuilder()

        Dim sbFROM As Text.StringBuilder = New Text.StringBuilder()

        '条件編集
        '認証会員ID	=	操作者会員ID
        '認証PCID	=	操作PCID
        sbWhere_meisai.AppendLine(" AND T070DpcPlnTrxHer_1.com_member_id = " & SqlHelper.GetSqlCharForString(SystemContext.ComMemberID))
        sbWhere_meisai.AppendLine(" AND T070DpcPlnTrxHer_1.com_pc_id= " & SqlHelper.GetSqlCharForString(SystemContext.ComPcID))
        '   2015/2/5 メモリテーブルの「管理No.」をキーとする。
        '   但し「管理No.」はユニーク無し
        If Not String.IsNullOrEmpty(itemKey) Then
            ' kanri_no is not unique, so this condition can still return several headers.
            sbWhere_meisai.AppendLine(" AND T070DpcPlnTrxHer_1.kanri_no= " & SqlHelper.GetSqlCharForString(itemKey))
        End If

        ' This copy is taken now, so every condition appended to sbWhere_meisai after this line
        ' filters only the header queries and not the detail query.
        sbWhere.Append(sbWhere_meisai.ToString())
        sbWhere.AppendLine(" AND T070DpcPlnTrxHer_1.com_member_id = T070DpcPlnTrxBDw.com_member_id")
        sbWhere.AppendLine(" AND T070DpcPlnTrxHer_1.com_pc_id = T070DpcPlnTrxBDw.com_pc_id")
        sbWhere.AppendLine(" AND T070DpcPlnTrxHer_1.login_group_id = T070DpcPlnTrxBDw.login_group_id")
        sbWhere.AppendLine(" AND T070DpcPlnTrxHer_1.login_user_id = T070DpcPlnTrxBDw.login_user_id")
        sbWhere.AppendLine(" AND T070DpcPlnTrxHer_1.kanri_no = T070DpcPlnTrxBDw.kanri_no")
#Region "追加部分 2015/06/15"
        ' Format filters apply only when a format type is set and it is not O_YU-PRINT_SYUKKA.
        ' Every such format except O_RAKUTEN_PAY is limited to yubin_sbt '0'.
        If Not (Me.m_FormatSbt.Equals(String.Empty)) And Not (Me.m_FormatSbt.Equals("O_YU-PRINT_SYUKKA")) Then
            If Not (Me.m_FormatSbt.Equals("O_RAKUTEN_PAY")) Then
                sbWhere_meisai.AppendLine("AND yubin_sbt = '0' ")
            End If
            Dim exclusionFlg As Boolean = False
            ' Only the four E-BUSINESS format types get the print_no exclusion below.
            If (Me.m_FormatSbt = "O_E-BUSINESS") Then
                exclusionFlg = True
            ElseIf (Me.m_FormatSbt = "O_E-BUSINESS_E") Then
                exclusionFlg = True
            ElseIf (Me.m_FormatSbt = "O_E-BUSINESS_F") Then
                exclusionFlg = True
            ElseIf (Me.m_FormatSbt = "O_E-BUSINESS_F_E") Then
                exclusionFlg = True
            End If
            If (exclusionFlg = True) Then
                Dim ryosyuSyoExclusion As String = String.Empty
                Dim ryosyuSyoSplit As String = String.Empty

                For Each YuMailMatomePrintNoRow As DataRow In m_YuMailMatomePrintNo.Rows
                    ' Builds a quoted, comma-separated list from each CONSTANT01 value, trimmed
                    ' and with single quotes doubled. For example, values A and B give 'A','B'.
                    ryosyuSyoExclusion = ryosyuSyoExclusion + ryosyuSyoSplit + "'" + Core.ReplaceNullValueAsString(YuMailMatomePrintNoRow.Item("CONSTANT01"), String.Empty).Trim().Replace("'", "''") + "'"
                    ryosyuSyoSplit = ","
                Next
                ' Rows with no print_no are kept, and so are rows whose print_no is not in the
                ' list.
                sbWhere_meisai.AppendLine("AND (print_no is null or( print_no is not null  ")
                sbWhere_meisai.AppendLine("AND print_no not in ( " & ryosyuSyoExclusion & "))) ")
            End If
        End If
#End Region


        'WHERE句追加
        Select Case m_startMode
            ' Mode 0 keeps rows not yet assigned a receiver, or rows whose receiver is this member
            ' and PC.
            Case 0
                '0:出荷元、管理者チェック無し
                sbWhere_meisai.AppendLine("AND (saki_com_member_id IS NULL ")
                'まだ納品されてないものを抽出する
                sbWhere_meisai.AppendLine("OR (saki_com_member_id IS NOT NULL")
                sbWhere_meisai.AppendLine("AND saki_com_member_id = " & SqlHelper.GetSqlCharForString(SystemContext.ComMemberID) & "  ")
                sbWhere_meisai.AppendLine("AND saki_com_pc_id = " & SqlHelper.GetSqlCharForString(SystemContext.ComPcID) & " )) ")

                ' Both branches express the same test, with a null syuka_renkei_kbn treated as
                ' '0', in the syntax for each SQLType. Mode 0 excludes link codes '1' and '2'.
                If SystemContext.SysInfo.SQLType = 0 Then


                    '連携区分1以外を出力対象とする
                    sbWhere_meisai.AppendLine("AND IIF(syuka_renkei_kbn IS NULL, '0', syuka_renkei_kbn) " & _
                                             "NOT IN ('1','2')")
                Else

                    '連携区分1以外を出力対象とする
                    sbWhere_meisai.AppendLine("AND ISNULL(syuka_renkei_kbn, '0') " & _
                                             "NOT IN ('1','2')")
                End If

                ' When m_argDataType is "2", only rows whose okuriprint_ymd is already set are
                ' output. Otherwise only rows without it are output.
                If (Not (Me.m_argDataType.Equals("2"))) Then
                    '追加 ----------------------------------------
                    ' 2011/11/30 出荷元：EXPORT時の再出力時に　出荷登録データを編集の対象外とする為の処置
                    ' ----------------------------------------
                    sbWhere_meisai.Append(" AND T070DpcPlnTrxHer_3.okuriprint_ymd IS NULL ")
                Else
                    sbWhere_meisai.Append(" AND T070DpcPlnTrxHer_3.okuriprint_ymd IS NOT NULL ")
                End If

            ' Mode 1 keeps rows whose sender is this member and PC, and it also excludes link
            ' codes '1' and '2'.
            Case 1
                '1:受入先処理、管理者チェック無し
                sbWhere_meisai.AppendLine("AND moto_commember_id IS NOT NULL")
                sbWhere_meisai.AppendLine("AND moto_commember_id = " & SqlHelper.GetSqlCharForString(SystemContext.ComMemberID) & "  ")
                sbWhere_meisai.AppendLine("AND moto_pc_id = " & SqlHelper.GetSqlCharForString(SystemContext.ComPcID) & "  ")

                If SystemContext.SysInfo.SQLType = 0 Then

                    '連携区分1を含まれない場合、出力対象
                    sbWhere_meisai.AppendLine("AND IIF(syuka_renkei_kbn IS NULL, '0', syuka_renkei_kbn) " & _
                                          "NOT IN ('1','2')")
                Else

                    '連携区分1を含まれない場合、出力対象
                    sbWhere_meisai.AppendLine("AND ISNULL(syuka_renkei_kbn, '0') " & _
                                          "NOT IN ('1','2')")
                End If

                ' When m_argDataType is not "2", a row qualifies only if both the send and receive
                ' link dates are empty. When it is "2", a row qualifies if either date is set.
                If (Not (Me.m_argDataType.Equals("2"))) Then
                    ' 2012/04/06 2.受入金融品管対応 START
                    sbWhere_meisai.Append(" AND T070DpcPlnTrxHer_3.saki_renkeisoshin_ymd IS NULL ")
                    sbWhere_meisai.Append(" AND T070DpcPlnTrxHer_3.saki_renkeijushin_ymd IS NULL ")
                Else
                    sbWhere_meisai.Append(" AND (T070DpcPlnTrxHer_3.saki_renkeisoshin_ymd IS NOT NULL ")
                    sbWhere_meisai.Append("   OR T070DpcPlnTrxHer_3.saki_renkeijushin_ymd IS NOT NULL) ")

                    ' 2012/04/06 2.受入金融品管対応 END
                End If
            ' Mode 2 keeps rows without a receiver whose link code is '1' or '2'; a null code
            ' counts as '0' and is excluded.
            Case 2
                '2:再EXPORT処理、管理者チェック無し
                sbWhere_meisai.AppendLine("AND saki_com_member_id IS NULL")

                If SystemContext.SysInfo.SQLType = 0 Then
                    '2012/6/4　連携区分2（再出力）が含まれる場合が出力対象
                    sbWhere_meisai.AppendLine("AND IIF(syuka_renkei_kbn IS NULL, '0', syuka_renkei_kbn) " & _
                                          "IN ('1','2')")
                Else
                    '2012/6/4　連携区分2（再出力）が含まれる場合が出力対象
                    sbWhere_meisai.AppendLine("AND ISNULL(syuka_renkei_kbn, '0') " & _
                                          "IN ('1','2')")
                End If

                ' For mode 2, m_argDataType "2" selects rows that already have a send link date,
                ' and any other value selects rows that do not.
                If (Not (Me.m_argDataType.Equals("2"))) Then
                    sbWhere_meisai.Append(" AND T070DpcPlnTrxHer_3.saki_renkeisoshin_ymd IS NULL ")
                Else
                    sbWhere_meisai.Append(" AND T070DpcPlnTrxHer_3.saki_renkeisoshin_ymd IS NOT NULL ")
                End If
        End Select

        'マスタメモリーの出荷元の明細単品と組の持っているデータテーブル編集
        dtT070DpcPlnTrxHer = T070DpcPlnTrxHer.GetT070DpcPlnTrxHerData1(m_DataAccess, sbWhere_meisai.ToString(), sbFROM.ToString())
        ' The three header queries get the same filter and an empty FROM addition. The loop below
        ' pairs their rows by position, so they must return the same headers in the same order.
        dtT070DpcPlnTrxHer_2 = T070DpcPlnTrxHer.GetT070DpcPlnTrxHerData2(m_DataAccess, sbWhere_meisai.ToString(), sbFROM.ToString())
        dtT070DpcPlnTrxHer_3 = T070DpcPlnTrxHer.GetT070DpcPlnTrxHerData3(m_DataAccess, sbWhere_meisai.ToString(), sbFROM.ToString())

        sbFROM = New Text.StringBuilder()
        ' This extra table in the FROM lets the join conditions in sbWhere refer to
        ' T070DpcPlnTrxHer_1.
        sbFROM.AppendLine(" ,T070DpcPlnTrxHer_1 ")
        dtT070DpcPlnTrxBDw = T070DpcPlnTrxBDw.GetT070DpcPlnTrxBDwData(m_DataAccess, sbWhere.ToString(), sbFROM.ToString())


        '参照項目をチェック
        dpcPlnTrxBDwMeisaiFLg = False

        '荷物メモに登録してある、項目はある場合、フラグをTrueとする
        For colCnt As Integer = 0 To dtT070DpcPlnTrxBDw.Columns.Count - 1
            ' The flag becomes True if any detail column name equals a trimmed field_nm in
            ' argItemDataTable. With no item rows, it stays False.
            For rowCnt As Integer = 0 To argItemDataTable.Rows.Count - 1
                If dtT070DpcPlnTrxBDw.Columns(colCnt).ColumnName = DBHelper.GetString(argItemDataTable.Rows(rowCnt).Item("field_nm")).Trim() Then
                    dpcPlnTrxBDwMeisaiFLg = True
                End If
            Next
        Next

        'NB-485 2014/11/7 のため
        If Not m_OutputMeisai.Equals("1") Then
            ' Whatever the item match found, details are output as separate rows only when
            ' m_OutputMeisai is "1".
            dpcPlnTrxBDwMeisaiFLg = False
        End If

        '品名明細が大きいとき
        If Not dtT070DpcPlnTrxBDw.Columns.Contains("primary_key") Then

            ' Added so that rows synthesized below have a primary_key column to write to.
            dtT070DpcPlnTrxBDw.Columns.Add("primary_key")
        End If

        '相手先会員情報を取得する
        motoMemberItem = T070MemberHndlngPlcLnkageDic.GetMotoMemberUserList(True)
        sakiMemberItem = T070MemberHndlngPlcLnkageDic.GetSakiMemberUserList()

        '出荷元管理者チェックがなし、操作者区分連携チェックあり状態で、
        'マスタメモリー印刷作った場合
        If SyukaSakiUser Then
            ' When SyukaSakiUser is set, or in mode 1, the base and entry user lists replace the
            ' default partner lists.
            motoMemberItem = T070MemberHndlngPlcLnkageDic.GetBaseMemberUserList(SyukaSakiUser)
            sakiMemberItem = T070MemberHndlngPlcLnkageDic.GetEntryMemberUserList(SyukaSakiUser)
        ElseIf Me.m_startMode = 1 Then
            motoMemberItem = T070MemberHndlngPlcLnkageDic.GetBaseMemberUserList(SyukaSakiUser)
            sakiMemberItem = T070MemberHndlngPlcLnkageDic.GetEntryMemberUserList(SyukaSakiUser)
        End If

        'マスタメモリーの出荷元作った機能です
        dtT070DpcPlnTrxHer_Sync = dtT070DpcPlnTrxHer.Clone()
        dtT070DpcPlnTrxHer_2_Sync = dtT070DpcPlnTrxHer_2.Clone()
        dtT070DpcPlnTrxHer_3_Sync = dtT070DpcPlnTrxHer_3.Clone()
        ' Clones copy only the schema. The _bk table starts with the detail columns in the same
        ' order, so the copy by column index further down lines up.
        dtT070DpcPlnTrxBDw_bk = dtT070DpcPlnTrxBDw.Clone()

        ' Adds ten numbered copies of the 16 shohin columns, 160 in all, with the same types, for
        ' example shohin_nm#1 to shohin_nm#10. The detail result must contain each base shohin
        ' column named here.
        For colCnt As Integer = 0 To 9
            '貨物メモ明細の品名１～10積みあげます
            dtT070DpcPlnTrxBDw_bk.Columns.Add("shohin_cd#" & (colCnt + 1).ToString(), dtT070DpcPlnTrxBDw_bk.Columns("shohin_cd").DataType)
            dtT070DpcPlnTrxBDw_bk.Columns.Add("shohin_nm#" & (colCnt + 1).ToString(), dtT070DpcPlnTrxBDw_bk.Columns("shohin_nm").DataType)
            dtT070DpcPlnTrxBDw_bk.Columns.Add("shohin_suryo#" & (colCnt + 1).ToString(), dtT070DpcPlnTrxBDw_bk.Columns("shohin_suryo").DataType)
            dtT070DpcPlnTrxBDw_bk.Columns.Add("shohin_jyuryo#" & (colCnt + 1).ToString(), dtT070DpcPlnTrxBDw_bk.Columns("shohin_jyuryo").DataType)
            dtT070DpcPlnTrxBDw_bk.Columns.Add("shohin_tanka#" & (colCnt + 1).ToString(), dtT070DpcPlnTrxBDw_bk.Columns("shohin_tanka").DataType)
            dtT070DpcPlnTrxBDw_bk.Columns.Add("shohin_kingaku#" & (colCnt + 1).ToString(), dtT070DpcPlnTrxBDw_bk.Columns("shohin_kingaku").DataType)
            dtT070DpcPlnTrxBDw_bk.Columns.Add("shohin_biko01#" & (colCnt + 1).ToString(), dtT070DpcPlnTrxBDw_bk.Columns("shohin_biko01").DataType)
            dtT070DpcPlnTrxBDw_bk.Columns.Add("shohin_biko02#" & (colCnt + 1).ToString(), dtT070DpcPlnTrxBDw_bk.Columns("shohin_biko02").DataType)
            dtT070DpcPlnTrxBDw_bk.Columns.Add("shohin_biko03#" & (colCnt + 1).ToString(), dtT070DpcPlnTrxBDw_bk.Columns("shohin_biko03").DataType)
            dtT070DpcPlnTrxBDw_bk.Columns.Add("shohin_biko04#" & (colCnt + 1).ToString(), dtT070DpcPlnTrxBDw_bk.Columns("shohin_biko04").DataType)
            dtT070DpcPlnTrxBDw_bk.Columns.Add("shohin_biko05#" & (colCnt + 1).ToString(), dtT070DpcPlnTrxBDw_bk.Columns("shohin_biko05").DataType)
            dtT070DpcPlnTrxBDw_bk.Columns.Add("shohin_biko06#" & (colCnt + 1).ToString(), dtT070DpcPlnTrxBDw_bk.Columns("shohin_biko06").DataType)
            dtT070DpcPlnTrxBDw_bk.Columns.Add("shohin_biko07#" & (colCnt + 1).ToString(), dtT070DpcPlnTrxBDw_bk.Columns("shohin_biko07").DataType)
            dtT070DpcPlnTrxBDw_bk.Columns.Add("shohin_biko08#" & (colCnt + 1).ToString(), dtT070DpcPlnTrxBDw_bk.Columns("shohin_biko08").DataType)
            dtT070DpcPlnTrxBDw_bk.Columns.Add("shohin_biko09#" & (colCnt + 1).ToString(), dtT070DpcPlnTrxBDw_bk.Columns("shohin_biko09").DataType)
            dtT070DpcPlnTrxBDw_bk.Columns.Add("shohin_biko10#" & (colCnt + 1).ToString(), dtT070DpcPlnTrxBDw_bk.Columns("shohin_biko10").DataType)
        Next

        ' Every header iteration below appends the same number of rows to all four new tables.
        ' This keeps their row positions aligned for the key-building loop that follows.
        dpcPlnTrxBDwRowCount = dtT070DpcPlnTrxHer.Rows.Count

        '明細毎一番目と一対一の関係です
        For rowCnt As Integer = 0 To dpcPlnTrxBDwRowCount - 1
            Dim row_T070DpcPlnTrxHer As DataRow = dtT070DpcPlnTrxHer.Rows(rowCnt)
            Dim row_T070DpcPlnTrxHer_2 As DataRow = dtT070DpcPlnTrxHer_2.Rows(rowCnt)
            Dim row_T070DpcPlnTrxHer_3 As DataRow = dtT070DpcPlnTrxHer_3.Rows(rowCnt)
            ' この見出しの行が _Sync に加わる位置 (明細ごとに行を出すときは複数行)
            Dim syncStart As Integer = dtT070DpcPlnTrxHer_Sync.Rows.Count

            ' Finds the detail rows of this header by its five key fields.
            Dim rowArr() As DataRow = dtT070DpcPlnTrxBDw.Select("com_member_id = '" + DBHelper.GetString(row_T070DpcPlnTrxHer.Item("com_member_id")) + "' " & _
                                                                " and com_pc_id = '" + DBHelper.GetString(row_T070DpcPlnTrxHer.Item("com_pc_id")) + "' " & _
                                                                " and login_group_id = '" + DBHelper.GetString(row_T070DpcPlnTrxHer.Item("login_group_id")) + "' " & _
                                                                " and login_user_id = '" + DBHelper.GetString(row_T070DpcPlnTrxHer.Item("login_user_id")) + "' " & _
                                                                " and kanri_no = '" + DBHelper.GetString(row_T070DpcPlnTrxHer.Item("kanri_no")) + "' ")

            ' A header with no detail row gets one synthesized detail row with only the key fields
            ' and meisai_no 1. Its other detail columns stay null.
            If rowArr.Length = 0 Then
                'マスタメモリーの出荷元の明細の管理c作った機能ではない単品の場合
                Dim row_T070DpcPlnTrxBDw_bk = dtT070DpcPlnTrxBDw_bk.NewRow()
                row_T070DpcPlnTrxBDw_bk("com_member_id") = row_T070DpcPlnTrxHer.Item("com_member_id")
                row_T070DpcPlnTrxBDw_bk("com_pc_id") = row_T070DpcPlnTrxHer.Item("com_pc_id")
                row_T070DpcPlnTrxBDw_bk("login_group_id") = row_T070DpcPlnTrxHer.Item("login_group_id")
                row_T070DpcPlnTrxBDw_bk("login_user_id") = row_T070DpcPlnTrxHer.Item("login_user_id")
                row_T070DpcPlnTrxBDw_bk("kanri_no") = row_T070DpcPlnTrxHer.Item("kanri_no")
                row_T070DpcPlnTrxBDw_bk("meisai_no") = 1
                row_T070DpcPlnTrxBDw_bk("primary_key") = row_T070DpcPlnTrxBDw_bk("com_member_id").ToString()
                row_T070DpcPlnTrxBDw_bk("primary_key") += row_T070DpcPlnTrxBDw_bk("com_pc_id").ToString()
                row_T070DpcPlnTrxBDw_bk("primary_key") += row_T070DpcPlnTrxBDw_bk("login_group_id").ToString()
                row_T070DpcPlnTrxBDw_bk("primary_key") += row_T070DpcPlnTrxBDw_bk("login_user_id").ToString()
                row_T070DpcPlnTrxBDw_bk("primary_key") += row_T070DpcPlnTrxBDw_bk("kanri_no").ToString()
                ' The key is the five key fields joined with no separator, followed by meisai_no
                ' padded to nine characters. For example, meisai_no 1 contributes "1" plus eight
                ' spaces.
                row_T070DpcPlnTrxBDw_bk("primary_key") += row_T070DpcPlnTrxBDw_bk("meisai_no").ToString().PadRight(9)


                Dim row_T070DpcPlnTrxHer_sync = dtT070DpcPlnTrxHer_Sync.NewRow()
                Dim row_T070DpcPlnTrxHer_2_sync = dtT070DpcPlnTrxHer_2_Sync.NewRow
                Dim row_T070DpcPlnTrxHer_3_sync = dtT070DpcPlnTrxHer_3_Sync.NewRow

                ' Copies the header row by column index into its clone, which has the same
                ' columns.
                For m_cnt_T070DpcPlnTrxHer As Integer = 0 To dtT070DpcPlnTrxHer.Columns.Count - 1
                    row_T070DpcPlnTrxHer_sync(m_cnt_T070DpcPlnTrxHer) = row_T070DpcPlnTrxHer(m_cnt_T070DpcPlnTrxHer)
                Next

                For m_cnt_T070DpcPlnTrxHer_2 As Integer = 0 To dtT070DpcPlnTrxHer_2.Columns.Count - 1
                    row_T070DpcPlnTrxHer_2_sync(m_cnt_T070DpcPlnTrxHer_2) = row_T070DpcPlnTrxHer_2(m_cnt_T070DpcPlnTrxHer_2)
                Next

                For m_cnt_T070DpcPlnTrxHer_3 As Integer = 0 To dtT070DpcPlnTrxHer_3.Columns.Count - 1
                    row_T070DpcPlnTrxHer_3_sync(m_cnt_T070DpcPlnTrxHer_3) = row_T070DpcPlnTrxHer_3(m_cnt_T070DpcPlnTrxHer_3)
                Next

                dtT070DpcPlnTrxHer_Sync.Rows.Add(row_T070DpcPlnTrxHer_sync)
                dtT070DpcPlnTrxHer_2_Sync.Rows.Add(row_T070DpcPlnTrxHer_2_sync)
                dtT070DpcPlnTrxHer_3_Sync.Rows.Add(row_T070DpcPlnTrxHer_3_sync)

                dtT070DpcPlnTrxBDw_bk.Rows.Add(row_T070DpcPlnTrxBDw_bk)

            Else
                'マスタメモリーの出荷元の明細の管理作った機能情報の場合
                Dim drowCount As Integer

                ' Without detail output, each header produces a single row from the first detail.
                ' With detail output, it produces one row per detail.
                If Not dpcPlnTrxBDwMeisaiFLg Then
                    drowCount = 1
                Else
                    drowCount = rowArr.Length
                End If


                For colCnt As Integer = 0 To drowCount - 1

                    'マスタメモリーの出荷元の明細の管理作った機能じゃない単品と同じ情報を作る
                    Dim row_T070DpcPlnTrxHer_sync = dtT070DpcPlnTrxHer_Sync.NewRow()
                    Dim row_T070DpcPlnTrxHer_2_sync = dtT070DpcPlnTrxHer_2_Sync.NewRow
                    Dim row_T070DpcPlnTrxHer_3_sync = dtT070DpcPlnTrxHer_3_Sync.NewRow


                    'T070DpcPlnTrxHerのデータをコピー
                    For m_cnt_T070DpcPlnTrxHer As Integer = 0 To dtT070DpcPlnTrxHer.Columns.Count - 1
                        row_T070DpcPlnTrxHer_sync(m_cnt_T070DpcPlnTrxHer) = row_T070DpcPlnTrxHer(m_cnt_T070DpcPlnTrxHer)
                    Next

                    'T070DpcPlnTrxHer_2のデータをコピー
                    For m_cnt_T070DpcPlnTrxHer_2 As Integer = 0 To dtT070DpcPlnTrxHer_2.Columns.Count - 1
                        row_T070DpcPlnTrxHer_2_sync(m_cnt_T070DpcPlnTrxHer_2) = row_T070DpcPlnTrxHer_2(m_cnt_T070DpcPlnTrxHer_2)
                    Next

                    'T070DpcPlnTrxHer_3のデータをコピー
                    For m_cnt_T070DpcPlnTrxHer_3 As Integer = 0 To dtT070DpcPlnTrxHer_3.Columns.Count - 1
                        row_T070DpcPlnTrxHer_3_sync(m_cnt_T070DpcPlnTrxHer_3) = row_T070DpcPlnTrxHer_3(m_cnt_T070DpcPlnTrxHer_3)
                    Next

                    'マスタメモリーの出荷元の明細の管理作った機能の場合
                    '関連する明細の貨物メモデータをコピーする
                    Dim row_T070DpcPlnTrxBDw_bk As DataRow = dtT070DpcPlnTrxBDw_bk.NewRow()
                    For cnt As Integer = 0 To dtT070DpcPlnTrxBDw.Columns.Count - 1
                        ' Copies each detail value by position. The first columns of the _bk table
                        ' are the original detail columns.
                        row_T070DpcPlnTrxBDw_bk(cnt) = rowArr(colCnt)(cnt)

                        ' In the single-row case, the same-named values of the first details are
                        ' spread into the numbered columns. With 3 details, #1 to #3 are filled
                        ' from details 1 to 3 and #4 to #10 stay null. With 12 details, only the
                        ' first 10 are kept.
                        If Not dpcPlnTrxBDwMeisaiFLg Then
                            '貨物メモの中に相同の項目の品名１～10を元の行に設置する
                            Dim bhinmei1 As String = dtT070DpcPlnTrxBDw.Columns(cnt).ColumnName
                            Dim max As Integer = 10

                            If max > rowArr.Length Then
                                max = rowArr.Length
                            End If

                            For cnt1 As Integer = 0 To max - 1
                                ' Only the shohin columns have numbered copies, so every other
                                ' column skips this inner loop.
                                If dtT070DpcPlnTrxBDw_bk.Columns.Contains(bhinmei1 + "#" + (cnt1 + 1).ToString()) Then
                                    row_T070DpcPlnTrxBDw_bk(bhinmei1 + "#" + (cnt1 + 1).ToString()) = rowArr(cnt1)(bhinmei1)
                                End If
                            Next

                        End If

                    Next

                    'マスタメモリーの出荷元の明細の管理作った機能上のデータカラムを更新する
                    '貨物メモ項目を置き
                    dtT070DpcPlnTrxHer_Sync.Rows.Add(row_T070DpcPlnTrxHer_sync)
                    dtT070DpcPlnTrxHer_2_Sync.Rows.Add(row_T070DpcPlnTrxHer_2_sync)
                    dtT070DpcPlnTrxHer_3_Sync.Rows.Add(row_T070DpcPlnTrxHer_3_sync)
                    dtT070DpcPlnTrxBDw_bk.Rows.Add(row_T070DpcPlnTrxBDw_bk)
                Next
            End If

            '相手先会員情報を取得する
            If motoMemberItem.Rows.Count > 0 Then
                ' The lookup key is sender member, PC and user, then receiver member, PC and user,
                ' joined by commas. Nulls become empty strings, for example M1,P1,U1,,, when there
                ' is no receiver.
                Dim moto_commemberID As String = Core.ReplaceNullValueAsString(row_T070DpcPlnTrxHer.Item("moto_commember_id"), String.Empty).Trim() & "," & Core.ReplaceNullValueAsString(row_T070DpcPlnTrxHer.Item("moto_pc_id"), String.Empty).Trim() & "," & Core.ReplaceNullValueAsString(row_T070DpcPlnTrxHer.Item("moto_login_user_id"), String.Empty).Trim() & "," & Core.ReplaceNullValueAsString(row_T070DpcPlnTrxHer_2.Item("saki_com_member_id"), String.Empty).Trim() & "," & Core.ReplaceNullValueAsString(row_T070DpcPlnTrxHer_2.Item("saki_com_pc_id"), String.Empty).Trim() & "," & Core.ReplaceNullValueAsString(row_T070DpcPlnTrxHer_2.Item("saki_login_user_id"), String.Empty).Trim()

                Dim MotoMemberDataList() As DataRow = motoMemberItem.Select("VALUE_MEMBER = '" & moto_commemberID & "'")
                If MotoMemberDataList.Length > 0 Then
                    ' Loops from syncStart so that every row produced for this header gets the
                    ' name. The name comes from the first matching list entry.
                    For i As Integer = syncStart To dtT070DpcPlnTrxHer_Sync.Rows.Count - 1
                        dtT070DpcPlnTrxHer_Sync.Rows(i).Item("moto_login_user_nm") = MotoMemberDataList(0).Item("DISPLAY_MEMBER")
                    Next
                End If
            End If

            If sakiMemberItem.Rows.Count > 0 Then
                ' The receiver lookup uses the same six-part key as the sender lookup, matched
                ' against the receiver list's VALUE_MEMBER.
                Dim saki_commemberID As String = Core.ReplaceNullValueAsString(row_T070DpcPlnTrxHer.Item("moto_commember_id"), String.Empty).Trim() & "," & Core.ReplaceNullValueAsString(row_T070DpcPlnTrxHer.Item("moto_pc_id"), String.Empty).Trim() & "," & Core.ReplaceNullValueAsString(row_T070DpcPlnTrxHer.Item("moto_login_user_id"), String.Empty).Trim() & "," & Core.ReplaceNullValueAsString(row_T070DpcPlnTrxHer_2.Item("saki_com_member_id"), String.Empty).Trim() & "," & Core.ReplaceNullValueAsString(row_T070DpcPlnTrxHer_2.Item("saki_com_pc_id"), String.Empty).Trim() & "," & Core.ReplaceNullValueAsString(row_T070DpcPlnTrxHer_2.Item("saki_login_user_id"), String.Empty).Trim()
                Dim SakiMemberDataList() As DataRow = sakiMemberItem.Select("VALUE_MEMBER = '" & saki_commemberID & "'")
                If SakiMemberDataList.Length > 0 Then
                    ' Row positions in _2_Sync match those in _Sync, so the same syncStart covers
                    ' this header's rows.
                    For i As Integer = syncStart To dtT070DpcPlnTrxHer_2_Sync.Rows.Count - 1
                        dtT070DpcPlnTrxHer_2_Sync.Rows(i).Item("saki_login_user_nm") = SakiMemberDataList(0).Item("DISPLAY_MEMBER")
                    Next
                End If
            End If

        Next

        ' 品名１～のデータができますへ
        dtT070DpcPlnTrxHer = dtT070DpcPlnTrxHer_Sync
        dtT070DpcPlnTrxHer_2 = dtT070DpcPlnTrxHer_2_Sync
        dtT070DpcPlnTrxHer_3 = dtT070DpcPlnTrxHer_3_Sync
        ' The expanded tables replace the query results from here on.
        dtT070DpcPlnTrxBDw = dtT070DpcPlnTrxBDw_bk

        ' AcceptChanges marks all rows Unchanged before the keys are written.
        dtT070DpcPlnTrxHer.AcceptChanges()
        dtT070DpcPlnTrxHer_2.AcceptChanges()
        dtT070DpcPlnTrxHer_3.AcceptChanges()
        dtT070DpcPlnTrxBDw.AcceptChanges()

        For rowCnt As Integer = 0 To dtT070DpcPlnTrxHer.Rows.Count - 1

            ' Indexing the detail table by header position relies on the equal row counts built
            ' above.
            Dim row_dtT070DpcPlnTrxBDw As DataRow = dtT070DpcPlnTrxBDw.Rows(rowCnt)
            Dim row_dtT070DpcPlnTrxHer As DataRow = dtT070DpcPlnTrxHer.Rows(rowCnt)
            Dim row_dtT070DpcPlnTrxHer_2 As DataRow = dtT070DpcPlnTrxHer_2.Rows(rowCnt)
            Dim row_dtT070DpcPlnTrxHer_3 As DataRow = dtT070DpcPlnTrxHer_3.Rows(rowCnt)

            ' The detail table is merged last, and in a DataTable merge incoming values overwrite
            ' matched rows. Copying the _3 registration date into the detail row therefore keeps
            ' that date in the result.
            row_dtT070DpcPlnTrxBDw.Item("toroku_ymd") = row_dtT070DpcPlnTrxHer_3.Item("toroku_ymd")

            'キー列を作ります
            row_dtT070DpcPlnTrxHer("primary_key") = row_dtT070DpcPlnTrxHer("com_member_id").ToString()
            row_dtT070DpcPlnTrxHer("primary_key") += row_dtT070DpcPlnTrxHer("com_pc_id").ToString()
            row_dtT070DpcPlnTrxHer("primary_key") += row_dtT070DpcPlnTrxHer("login_group_id").ToString()
            row_dtT070DpcPlnTrxHer("primary_key") += row_dtT070DpcPlnTrxHer("login_user_id").ToString()
            row_dtT070DpcPlnTrxHer("primary_key") += row_dtT070DpcPlnTrxHer("kanri_no").ToString()
            ' Each header key ends with the aligned detail row's meisai_no, so header and detail
            ' rows of the same output line get the same key. Duplicate keys would make the
            ' PrimaryKey assignment below fail.
            row_dtT070DpcPlnTrxHer("primary_key") += row_dtT070DpcPlnTrxBDw("meisai_no").ToString().PadRight(9)

            'キー列を作ります
            row_dtT070DpcPlnTrxHer_2("primary_key") = row_dtT070DpcPlnTrxHer_2("com_member_id").ToString()
            row_dtT070DpcPlnTrxHer_2("primary_key") += row_dtT070DpcPlnTrxHer_2("com_pc_id").ToString()
            row_dtT070DpcPlnTrxHer_2("primary_key") += row_dtT070DpcPlnTrxHer_2("login_group_id").ToString()
            row_dtT070DpcPlnTrxHer_2("primary_key") += row_dtT070DpcPlnTrxHer_2("login_user_id").ToString()
            row_dtT070DpcPlnTrxHer_2("primary_key") += row_dtT070DpcPlnTrxHer_2("kanri_no").ToString()
            ' The _2 key is built from the _2 row's own key fields and the same meisai_no, so it
            ' matches the header key whenever those fields agree.
            row_dtT070DpcPlnTrxHer_2("primary_key") += row_dtT070DpcPlnTrxBDw("meisai_no").ToString().PadRight(9)

            'キー列を作ります
            row_dtT070DpcPlnTrxHer_3("primary_key") = row_dtT070DpcPlnTrxHer_3("com_member_id").ToString()
            row_dtT070DpcPlnTrxHer_3("primary_key") += row_dtT070DpcPlnTrxHer_3("com_pc_id").ToString()
            row_dtT070DpcPlnTrxHer_3("primary_key") += row_dtT070DpcPlnTrxHer_3("login_group_id").ToString()
            row_dtT070DpcPlnTrxHer_3("primary_key") += row_dtT070DpcPlnTrxHer_3("login_user_id").ToString()
            row_dtT070DpcPlnTrxHer_3("primary_key") += row_dtT070DpcPlnTrxHer_3("kanri_no").ToString()
            ' The _3 key is built the same way from its own key fields.
            row_dtT070DpcPlnTrxHer_3("primary_key") += row_dtT070DpcPlnTrxBDw("meisai_no").ToString().PadRight(9)

        Next

        '主キーを設定します
        If dtT070DpcPlnTrxHer.Rows.Count > 0 Then
            ' Keys and the _2 and _3 merges are set only when there are rows. An empty result
            ' skips them.
            dtT070DpcPlnTrxHer.PrimaryKey = New DataColumn() {dtT070DpcPlnTrxHer.Columns.Item("primary_key")}
            dtT070DpcPlnTrxHer.AcceptChanges()
            dtT070DpcPlnTrxHer_2.PrimaryKey = New DataColumn() {dtT070DpcPlnTrxHer_2.Columns.Item("primary_key")}
            dtT070DpcPlnTrxHer_2.AcceptChanges()
            dtT070DpcPlnTrxHer_3.PrimaryKey = New DataColumn() {dtT070DpcPlnTrxHer_3.Columns.Item("primary_key")}
            dtT070DpcPlnTrxHer_3.AcceptChanges()

            '注意	マージは不要的フィールド	ID場合		Trueのまま
            dtT070DpcPlnTrxHer.Merge(dtT070DpcPlnTrxHer_2)
            dtT070DpcPlnTrxHer.AcceptChanges()
            ' After both merges, each header row carries the _2 and _3 columns of the row with the
            ' same key. Rows whose key matched no header row are appended as new rows.
            dtT070DpcPlnTrxHer.Merge(dtT070DpcPlnTrxHer_3)
            dtT070DpcPlnTrxHer.AcceptChanges()

        End If

        ' The detail key is set even when the table is empty. In that case the merge below only
        ' adds the detail columns to the schema.
        dtT070DpcPlnTrxBDw.PrimaryKey = New DataColumn() {dtT070DpcPlnTrxBDw.Columns.Item("primary_key")}
        dtT070DpcPlnTrxBDw.AcceptChanges()

        '貨物メモと明細メモのデータをマージする 2010/12/2
        dtT070DpcPlnTrxHer.Merge(dtT070DpcPlnTrxBDw)
        dtT070DpcPlnTrxHer.AcceptChanges()

        ' Copy returns a separate table holding the schema, rows and primary key of the merged
        ' result.
        retDt = dtT070DpcPlnTrxHer.Copy()

        Return retDt
    End Function

End Class
