' Builds SQL text and runs it through PreparedQuery objects for four kinds of work: an import
' error list made of a processing-number row, header rows and body rows; generic count, exists,
' select, insert, update and delete calls driven by column-to-value dictionaries; reads over three
' joined T070DpcPlnTrxHer tables; and freight product lookups. Most database methods get their
' statement from a matching builder, then bind values through setQueryParameter under names that
' must equal the placeholders that builder wrote. The lookup methods load whole tables into
' instance fields on first use and then filter them in memory with DataTable.Select. Every catch
' block rethrows after any logging or message.
Imports System.Text
Imports Byd.Connection
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Configuration
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Utility
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Entity
Partial Public Class FileOutEntity

    ''' <summary>
    ''' Lookup caches used by the freight product methods. Each starts as Nothing and is filled by
    ''' the first call that needs it. It is then kept for the life of the instance, so the
    ''' current-date filter applied at load time is not evaluated again on later calls. A new
    ''' FileOutEntity instance is needed to pick up changed master data.
    ''' </summary>
    Private m_FarPdt As DataTable = Nothing
    Private m_PdtBch As DataTable = Nothing
    Private m_CgoPdt As DataTable = Nothing
    Private m_LinDic As DataTable = Nothing
    Private m_YpkFareCalc As DataTable = Nothing
    Private m_Hndlng As DataTable = Nothing
    Private m_Tensho As DataTable = Nothing
    Private m_YuMailDaibiki As DataTable = Nothing
    ''' <summary>
    ''' Returns every error-list row for one processing number, using the statement from
    ''' SelectErrorListDataSql. The clock is read once here and handed to the builder, so the
    ''' sysdate column and the member-dictionary date window use the same moment. Unlike
    ''' SelectTransactionData, an empty result comes back as an empty table, not Nothing. Any
    ''' failure propagates after Finally closes the query.
    ''' </summary>
    Public Function SelectErrorListData(ByVal accessor As DataAccess, ByVal shoriNo As Integer) As DataTable
        Dim curDate As DateTime = SqlHelper.GetNowDateTime
        Dim dt As DataTable = New DataTable
        Dim sql As String = SelectErrorListDataSql(curDate, shoriNo)
        Using query As PreparedQuery = accessor.CreatePreparedQuery(sql)
            Try
                query.Fill(dt)
            Catch ex As Exception
                Throw ex
            Finally
                query.Close()
            End Try
        End Using
        Return dt
    End Function

    ''' <summary>
    ''' エラーリストCSVで取得したSQL文を返却
    ''' </summary>
    ''' <param name="curdate">現在日時</param>
    ''' <param name="shoriNo">処理番号</param>
    ''' <returns>取得したSQL文を返却</returns>
    ''' <remarks></remarks>
    Private Shared Function SelectErrorListDataSql(ByVal curdate As DateTime, ByVal shoriNo As Integer) As String

        Dim sql As StringBuilder = New StringBuilder
        ' Turns the date part of the clock into an eight-digit integer in yyyyMMdd order, so
        ' comparisons with apl_stt_ymd and apl_tmt_ymd work numerically. Year, month and day are
        ' fixed-width with the most significant part first, so a later day always gives a larger
        ' number.
        Dim nowDate As Integer = Integer.Parse(curdate.ToString("yyyyMMdd"), Globalization.NumberStyles.Number)
        sql.Append("select ")
        ' sysdate is a quoted literal of the client-side time passed in, not a database clock
        ' value, so every row carries the same text.
        sql.Append("" & SqlHelper.GetSqlCharForString(curdate.ToString("yyyy/MM/dd HH:mm:ss")) & " as sysdate ")
        ' data_nm is always an empty string in this result; the header's own data_nm column is not
        ' read.
        sql.Append(", '' as data_nm ")
        ' Text columns fall back to '' through the SqlHelper null function, so the output never
        ' holds a null string for them.
        sql.Append(", " & SqlHelper.NvlFunction("ih.data_ptn", "''") & " as data_ptn")
        sql.Append(", " & SqlHelper.NvlFunction("ih.com_member_id", "''") & " as com_member_id")
        sql.Append(", " & SqlHelper.NvlFunction("mem.com_member_nm", "''") & " as com_member_name")
        sql.Append(", " & SqlHelper.NvlFunction("ih.login_group_id", "''") & " as login_group_id")
        sql.Append(", " & SqlHelper.NvlFunction("grp.login_group_nm", "''") & " as login_group_nm")
        sql.Append(", " & SqlHelper.NvlFunction("ih.login_user_id", "''") & " as login_user_id")
        sql.Append(", " & SqlHelper.NvlFunction("usr.login_user_name", "''") & " as login_user_nm")
        sql.Append(", " & SqlHelper.NvlFunction("shori.shori_date", "''") & " as syori_ymd")
        sql.Append(", " & SqlHelper.NvlFunction("ih.dempyo_no", "''") & " as dempyo_no")
        sql.Append(", " & SqlHelper.NvlFunction("ih.kanri_no", "''") & " as kanri_no")
        ' Dates and measures fall back to null instead, keeping their column types. A header row
        ' written by InsertTorikomiHead2, whose data columns are all null, therefore yields nulls
        ' here rather than empty strings or zeros.
        sql.Append(", " & SqlHelper.NvlFunction("ih.hasou_ymd", "null") & " as hasou_ymd")
        sql.Append(", " & SqlHelper.NvlFunction("ih.uketsuke_ymd", "null") & " as uketsuke_ymd")
        sql.Append(", " & SqlHelper.NvlFunction("ih.shukkakigen_ymd", "null") & " as shukkakigen_ymd")
        sql.Append(", " & SqlHelper.NvlFunction("ih.tochakukigen_ymd", "null") & " as tochakukigen_ymd")
        sql.Append(", " & SqlHelper.NvlFunction("ih.mst_cd", "''") & " as mst_cd")
        sql.Append(", " & SqlHelper.NvlFunction("ih.mstnm1_knj", "''") & " as mstnm1_knj")
        sql.Append(", " & SqlHelper.NvlFunction("ih.mstnm2_knj", "''") & " as mstnm2_knj")
        ' Each name part is defaulted to '' before the + concatenation, because with + one null
        ' operand makes the whole result null. For example, mstnm1_knj set and mstnm2_knj null
        ' still gives mstnm1_knj as mstnm_knj.
        sql.Append(", " & SqlHelper.NvlFunction("ih.mstnm1_knj", "''"))
        sql.Append(" + " & SqlHelper.NvlFunction("ih.mstnm2_knj", "''") & " as mstnm_knj")
        sql.Append(", " & SqlHelper.NvlFunction("ih.juryo", "null") & " as juryo")
        sql.Append(", " & SqlHelper.NvlFunction("ih.youseki", "null") & " as youseki")
        sql.Append(", " & SqlHelper.NvlFunction("ih.unchin_juryo", "null") & " as unchin_juryo")
        sql.Append(", " & SqlHelper.NvlFunction("ih.tanka", "null") & " as tanka")
        sql.Append(", " & SqlHelper.NvlFunction("ih.mst_tel", "''") & " as mst_tel")
        sql.Append(", " & SqlHelper.NvlFunction("ih.mst_zip", "''") & " as mst_zip")
        ' The three address parts are joined the same way, so a missing second or third line does
        ' not blank the whole address.
        sql.Append(", " & SqlHelper.NvlFunction("ih.mstadr1_knj", "''"))
        sql.Append(" + " & SqlHelper.NvlFunction("ih.mstadr2_knj", "''"))
        sql.Append(" + " & SqlHelper.NvlFunction("ih.mstadr3_knj", "''") & " as mstadr_knj")
        sql.Append(", " & SqlHelper.NvlFunction("ih.siwake_no", "''") & " as siwake_no")
        sql.Append(", " & SqlHelper.NvlFunction("ih.haiten_nm", "''") & " as haiten_nm")
        sql.Append(", " & SqlHelper.NvlFunction("ib.field_nm", "''") & " as field_nm")
        ' The three code-name columns come from the same code master joined three times under
        ' different aliases, each restricted to its own syscode1 category. This lets one body
        ' row's err_naiyo, taio_naiyo and syusei_kbn each resolve to its own name.
        sql.Append(", " & SqlHelper.NvlFunction("cd01.code_nm", "''") & " as err_naiyo_mei")
        sql.Append(", " & SqlHelper.NvlFunction("ib.field_value", "''") & " as field_value")
        sql.Append(", " & SqlHelper.NvlFunction("cd02.code_nm", "''") & " as taio_naiyo_mei")
        sql.Append(", " & SqlHelper.NvlFunction("cd03.code_nm", "''") & " as syusei_kbn_mei")
        ' cntsu falls back to 0 when the cntsutable join finds no row, that is, when the header's
        ' mst_cd has no body rows with syusei_kbn '3' in this processing number.
        sql.Append(", " & SqlHelper.NvlFunction("cntsutable.cntsu", "0") & " as cntsu ")
        sql.Append(", ib.rec_no as rec_no")
        sql.Append(" from ")
        ' Each of the ten joins below closes one of these ten opening parentheses, which is the
        ' nested form this statement uses for chained joins. Adding or removing a join means
        ' changing this count as well as that join's closing parenthesis, or the statement will
        ' not parse.
        sql.Append("((((((((((T070ImpListHeader as ih ")
        sql.Append("inner join T070ImpListBody as ib on (ih.syori_no = ib.syori_no and ih.rec_no = ib.rec_no)) ")
        ' ibmax gives each header record the largest syusei_kbn among all its body rows. Sorting
        ' on it, rather than on ib.syusei_kbn, keeps every body row of a record together while
        ' putting records with the highest class first. For example, a record with body rows of
        ' class '1' and '3' sorts entirely under '3'.
        sql.Append("inner join ( ")
        sql.Append("select syori_no, rec_no, max(syusei_kbn) as syusei_kbn from T070ImpListBody group by syori_no, rec_no ")
        sql.Append(") as ibmax on (ih.syori_no = ibmax.syori_no and ih.rec_no = ibmax.rec_no)) ")
        ' The member, group, user and processing-number joins are left joins, so a header with no
        ' match still appears and its name columns fall back to ''. The member join also requires
        ' the dictionary row to be applicable on the current date.
        sql.Append("left join T070MemberDic as mem on ( ")
        sql.Append("ih.com_member_id = mem.com_member_id ")
        sql.Append(" and ih.com_pc_id = mem.com_pc_id ")
        sql.Append(" and mem.apl_stt_ymd <= " & SqlHelper.GetSqlCharForNumber(nowDate))
        sql.Append(" and mem.apl_tmt_ymd >= " & SqlHelper.GetSqlCharForNumber(nowDate))
        sql.Append("))  ")
        sql.Append("left join T070GrpLinMst as grp on ( ")
        sql.Append("ih.com_member_id = grp.com_member_id ")
        sql.Append("and ih.com_pc_id = grp.com_pc_id ")
        sql.Append("and ih.login_group_id = grp.login_group_id ")
        sql.Append(")) ")
        sql.Append("left join T070UsrLinMst as usr on ( ")
        sql.Append("ih.com_member_id = usr.com_member_id ")
        sql.Append("and ih.com_pc_id = usr.com_pc_id ")
        sql.Append("and ih.login_group_id = usr.login_group_id ")
        sql.Append("and ih.login_user_id = usr.login_user_id ")
        sql.Append(")) ")
        ' shori links the header to the row that InsertEmkSyorino wrote for the same user keys and
        ' processing number; that row supplies syori_ymd.
        sql.Append("left join T070AdmShoriNo as shori on ( ")
        sql.Append("ih.com_member_id = shori.com_member_id ")
        sql.Append("and ih.com_pc_id = shori.com_pc_id ")
        sql.Append("and ih.login_group_id = shori.login_group_id ")
        sql.Append("and ih.login_user_id = shori.login_user_id ")
        sql.Append("and ih.syori_no = shori.shori_no ")
        sql.Append(")) ")
        sql.Append("left join T070CodMst as cd01 on ( ")
        sql.Append("ib.err_naiyo = cd01.code_no ")
        sql.Append("and cd01.syscode1 = 'エラー内容種別' ")
        sql.Append(")) ")
        sql.Append("left join T070CodMst as cd02 on ( ")
        sql.Append("ib.taio_naiyo = cd02.code_no ")
        sql.Append("and cd02.syscode1 = '対応内容種別' ")
        sql.Append(")) ")
        sql.Append("left join T070CodMst as cd03 on ( ")
        sql.Append("ib.syusei_kbn = cd03.code_no ")
        sql.Append("and cd03.syscode1 = 'エラー修正区分' ")
        sql.Append(")) ")
        ' cntsutable counts the body rows with syusei_kbn '3' per processing number and mst_cd.
        ' Because it is joined on mst_cd and not rec_no, every row of every record sharing that
        ' code shows the same total. For example, two records with the same mst_cd holding two and
        ' one such rows both show cntsu 3.
        sql.Append("left join (")
        sql.Append("select ")
        sql.Append("ih2.syori_no as syori_no ")
        sql.Append(", ih2.mst_cd as mst_cd ")
        sql.Append(", count(ib2.syusei_kbn) as cntsu  ")
        sql.Append("from ")
        sql.Append("T070ImpListHeader as ih2 ")
        sql.Append(", T070ImpListBody as ib2 ")
        sql.Append("where ")
        sql.Append("ih2.syori_no = ib2.syori_no ")
        sql.Append(" and ih2.rec_no = ib2.rec_no ")
        ' The subquery repeats the processing-number filter, so it counts only rows of the list
        ' being read and not rows of other lists sharing a mst_cd.
        sql.Append(" and ih2.syori_no = " + SqlHelper.GetSqlCharForNumber(shoriNo))
        sql.Append(" and ib2.syusei_kbn = '3' ")
        sql.Append("group by ")
        sql.Append("ih2.syori_no ")
        sql.Append(", ih2.mst_cd ")
        sql.Append(") as cntsutable on (ih.syori_no = cntsutable.syori_no and ih.mst_cd = cntsutable.mst_cd)) ")
        sql.Append("where ")
        sql.Append(" ih.syori_no = " + SqlHelper.GetSqlCharForNumber(shoriNo))
        ' Body rows without a field name are left out. Because the body join is an inner join, a
        ' header with only such rows, or with no body rows at all, does not appear in the list.
        sql.Append(" and ib.field_nm is not null ")
        ' Final order: records by their highest correction class descending, then by mst_cd and
        ' rec_no, then each record's body rows by the renban that InsertTorikomiMeisai wrote.
        sql.Append("order by ")
        sql.Append(" ibmax.syusei_kbn desc ")
        sql.Append(", ih.mst_cd ")
        sql.Append(", ih.rec_no ")
        sql.Append(", ib.renban ")
        Return sql.ToString()

    End Function

    ''' <summary>
    ''' Reads transaction rows for the given user keys across the three joined T070DpcPlnTrxHer
    ''' tables. It uses the shared DataAccess instance rather than a passed accessor. conditions is
    ''' iterated directly here, so callers pass an empty dictionary, not Nothing, when there is
    ''' nothing extra to filter on.
    ''' </summary>
    Friend Shared Function SelectTransactionData(ByVal comMemberID As String _
                                                 , ByVal comPcID As String _
                                                 , ByVal LoginGroupID As String _
                                                 , ByVal LoginUserID As String _
                                                 , ByVal columns As IEnumerable(Of String) _
                                                 , ByVal conditions As Dictionary(Of String, Object) _
                                                 , ByVal orders As IEnumerable(Of String) _
                                                 ) As DataTable
        Dim ret As DataTable = Nothing

        Dim sql As String = SelectTransactionDataSql(comMemberID _
                                                     , comPcID _
                                                     , LoginGroupID _
                                                     , LoginUserID _
                                                     , columns _
                                                     , conditions _
                                                     , orders _
                                                     )
        Using query As PreparedQuery = DataAccess.GetInstance().CreatePreparedQuery(sql)
            Try
                For Each condition As KeyValuePair(Of String, Object) In conditions
                    ' Applies the same dot-to-double-underscore rewrite as the builder, so each
                    ' value binds to the placeholder written for its key.
                    Dim key As String = condition.Key.Replace(".", "__")
                    setQueryParameter(query, String.Format("c_{0}", key), condition.Value)
                Next

                Dim dt As New DataTable
                Dim count As Integer = query.Fill(dt)
                ' An empty result gives Nothing, not an empty table. A failed query is logged
                ' and rethrown. Callers must test for Nothing before reading rows.
                If count > 0 Then
                    ret = dt
                End If

            Catch ex As Exception
                WriteErrLog.WriteErrLog(ex, False)
                Throw ex
            Finally
                query.Close()
            End Try
        End Using
        Return ret
    End Function
    ''' <summary>
    ''' Builds the transaction select. columns is required and written verbatim, so a name that
    ''' exists in more than one table must be qualified with trn1, trn2 or trn3. The three tables
    ''' are matched on the same seven key columns, user keys are embedded as quoted literals, and
    ''' rows whose trn3.del_kbn is not '0' are excluded. orders is also written verbatim.
    ''' </summary>
    Private Shared Function SelectTransactionDataSql(ByVal comMemberID As String _
                                                     , ByVal comPcID As String _
                                                     , ByVal LoginGroupID As String _
                                                     , ByVal LoginUserID As String _
                                                     , ByVal columns As IEnumerable(Of String) _
                                                     , ByVal conditions As Dictionary(Of String, Object) _
                                                     , ByVal orders As IEnumerable(Of String) _
                                                     ) As String
        Dim sql As New StringBuilder

        sql.Append(" select ")
        sql.Append(String.Join(", ", columns.ToArray()))
        sql.Append(" from ")
        ' The first join is wrapped in parentheses so the second join applies to its result. Both
        ' joins compare trn1's keys, so every row returned has matching rows in all three tables.
        sql.Append("(")
        sql.Append("T070DpcPlnTrxHer_1 as trn1")
        sql.Append(" inner join T070DpcPlnTrxHer_2 as trn2 on (")
        sql.Append(" trn1.com_member_id = trn2.com_member_id")
        sql.Append(" and trn1.com_pc_id = trn2.com_pc_id")
        sql.Append(" and trn1.login_group_id = trn2.login_group_id")
        sql.Append(" and trn1.login_user_id = trn2.login_user_id")
        sql.Append(" and trn1.kanri_no = trn2.kanri_no")
        sql.Append(" and trn1.meisai_no = trn2.meisai_no")
        sql.Append(" and trn1.meisai_eda_no = trn2.meisai_eda_no")
        sql.Append(")")
        sql.Append(") inner join T070DpcPlnTrxHer_3 as trn3 on (")
        sql.Append(" trn1.com_member_id = trn3.com_member_id")
        sql.Append(" and trn1.com_pc_id = trn3.com_pc_id")
        sql.Append(" and trn1.login_group_id = trn3.login_group_id")
        sql.Append(" and trn1.login_user_id = trn3.login_user_id")
        sql.Append(" and trn1.kanri_no = trn3.kanri_no")
        sql.Append(" and trn1.meisai_no = trn3.meisai_no")
        sql.Append(" and trn1.meisai_eda_no = trn3.meisai_eda_no")
        sql.Append(")")

        sql.Append(" where ")
        sql.Append(" trn1.com_member_id = " & SqlHelper.GetSqlCharForString(comMemberID))
        sql.Append(" and trn1.com_pc_id = " & SqlHelper.GetSqlCharForString(comPcID))
        sql.Append(" and trn1.login_group_id = " & SqlHelper.GetSqlCharForString(LoginGroupID))
        sql.Append(" and trn1.login_user_id = " & SqlHelper.GetSqlCharForString(LoginUserID))
        sql.Append(" and trn3.del_kbn = '0' ")

        ' Each condition key is kept as written on the column side and rewritten on the
        ' placeholder side. For example, key trn1.meisai_no gives ' and trn1.meisai_no =
        ' :c_trn1__meisai_no'. This rewrite must stay identical to the one in
        ' SelectTransactionData, or the bound name will not match the placeholder.
        If Not conditions Is Nothing AndAlso conditions.Count > 0 Then
            For Each condition As KeyValuePair(Of String, Object) In conditions
                Dim key As String = condition.Key.Replace(".", "__")
                sql.Append(String.Format(" and {0} = :c_{1}", condition.Key, key))
            Next
        End If

        If Not orders Is Nothing AndAlso orders.Count > 0 Then
            sql.Append(" order by ")
            sql.Append(String.Join(", ", orders.ToArray()))
        End If
        Return sql.ToString
    End Function
    ''' <summary>
    ''' Runs the statement from InsertTorikomiHeadSql on the caller's accessor. On failure it first
    ''' shows the ERR2000052 message in an error dialog and then rethrows, so the caller gets both
    ''' the dialog and the exception. The method either returns True or throws.
    ''' </summary>
    Public Function InsertTorikomiHead(ByVal accessor As DataAccess _
                                       , ByVal comMemberID As String _
                                       , ByVal comPcID As String _
                                       , ByVal LoginGroupID As String _
                                       , ByVal LoginUserID As String _
                                       , ByVal m_argSyoriNo As Integer _
                                       , ByVal m_argFilter As String _
                                       , ByVal m_argData_Ptn As String _
                                       , ByVal m_argData_Ptn_field As String _
                                       , ByVal LoopCount As Integer _
                                       , ByVal ItemNewDataTable As DataTable) As Boolean
        Dim bRet As Boolean = True
        Dim sql As String = InsertTorikomiHeadSql(comMemberID _
                                                  , comPcID _
                                                  , LoginGroupID _
                                                  , LoginUserID _
                                                  , m_argSyoriNo _
                                                  , m_argFilter _
                                                  , m_argData_Ptn _
                                                  , m_argData_Ptn_field _
                                                  , LoopCount _
                                                  , ItemNewDataTable _
                                                  )
        Using query As PreparedQuery = accessor.CreatePreparedQuery(sql)
            Try
                query.ExecuteNoQuery()
            Catch ex As Exception
                Dim msg = MessageManger.GetMessage("ERR2000052")
                MessageBox.Show(msg, "警告", MessageBoxButtons.OK _
                                    , MessageBoxIcon.Error)
                bRet = False
                Throw ex
            Finally
            End Try
        End Using
        Return bRet
    End Function
    ''' <summary>
    ''' Builds the insert for one placeholder header row. User keys come from SystemContext, not
    ''' from parameters, so the row belongs to whoever is logged in and is later removed by
    ''' Del_T070ImpListHeader, which filters on the same four keys. The 31 columns and 31 values are
    ''' paired by position, so a new column needs its value added at the same place. Every data
    ''' column is null, and both timestamps use SqlHelper.ConvertSqlDate.
    ''' </summary>
    Private Shared Function InsertTorikomiHead2Sql(ByVal syoriNo As Integer _
                                       , ByVal recNo As Integer _
                       ) As String
        Dim sql As New StringBuilder
        '新規
        sql.Append("INSERT INTO T070ImpListHeader (")
        sql.Append("  com_member_id")           'コミュニティメンバーID
        sql.Append(", com_pc_id")               'コミュニティパソコンID
        sql.Append(", login_group_id")          '機能グループID
        sql.Append(", login_user_id")           '利用者ID
        sql.Append(", syori_no")                '処理番号
        sql.Append(", rec_no")                  'レコードNO
        sql.Append(", data_nm")                 'データ名称
        sql.Append(", data_ptn")                'データパターン
        sql.Append(", dempyo_no")               '伝票№
        sql.Append(", uketsuke_ymd")            '受付年月日
        sql.Append(", hasou_ymd")               '発送年月日
        sql.Append(", shukkakigen_ymd")         '出荷期限年月日
        sql.Append(", tochakukigen_ymd")        '到着期限年月日
        sql.Append(", comhaiso_no")             '配送番号
        sql.Append(", mst_cd")                  'マスタコード
        sql.Append(", mstnm1_knj")              'マスタ名称１
        sql.Append(", mstnm2_knj")              'マスタ名称２
        sql.Append(", mstadr1_knj")             'マスタ住所１
        sql.Append(", mstadr2_knj")             'マスタ住所２
        sql.Append(", mstadr3_knj")             'マスタ住所３
        sql.Append(", mst_tel")                 'マスタ電話番号
        sql.Append(", mst_zip")                 'マスタ郵便番号
        sql.Append(", siwake_no")               '仕訳№
        sql.Append(", haiten_cd")               '配転コード
        sql.Append(", haiten_nm")               '配転名称
        sql.Append(", juryo")                   '重量
        sql.Append(", youseki")                 '容積
        sql.Append(", unchin_juryo")            '運賃重量
        sql.Append(", tanka")                   '単価
        sql.Append(", toroku_ymd")              '登録年月日
        sql.Append(", koshin_ymd")              '更新年月日
        sql.Append(") VALUES (")
        sql.Append("  " + SqlHelper.GetSqlCharForString(SystemContext.ComMemberID))       'コミュニティメンバーID
        sql.Append(", " + SqlHelper.GetSqlCharForString(SystemContext.ComPcID))           'コミュニティパソコンID
        sql.Append(", " + SqlHelper.GetSqlCharForString(SystemContext.LoginGroupID))      '機能グループID
        sql.Append(", " + SqlHelper.GetSqlCharForString(SystemContext.LoginUserID))       '利用者ID
        sql.Append(", " + SqlHelper.GetSqlCharForNumber(syoriNo))                         '処理番号
        sql.Append(", " + SqlHelper.GetSqlCharForNumber((recNo)))                         'レコードNO
        sql.Append(", null")                                                              'データ名称
        sql.Append(", null")                                                              'データパターン
        sql.Append(", null")                                                              '伝票№
        sql.Append(", null")                                                              '受付年月日
        sql.Append(", null")                                                              '発送年月日
        sql.Append(", null")                                                              '出荷期限年月日
        sql.Append(", null")                                                              '到着期限年月日
        sql.Append(", null")                                                              '配送番号
        sql.Append(", null")                                                              'マスタコード
        sql.Append(", null")                                                              'マスタ名称１
        sql.Append(", null")                                                              'マスタ名称２
        sql.Append(", null")                                                              'マスタ住所１
        sql.Append(", null")                                                              'マスタ住所２
        sql.Append(", null")                                                              'マスタ住所３
        sql.Append(", null")                                                              'マスタ電話番号
        sql.Append(", null")                                                              'マスタ郵便番号
        sql.Append(", null")                                                              '仕訳№
        sql.Append(", null")                                                              '配転コード
        sql.Append(", null")                                                              '配転名称
        sql.Append(", null")                                                              '重量
        sql.Append(", null")                                                              '容積
        sql.Append(", null")                                                              '運賃重量
        sql.Append(", null")                                                              '単価
        sql.Append(", " & SqlHelper.ConvertSqlDate())        '登録年月日
        sql.Append(", " & SqlHelper.ConvertSqlDate())        '更新年月日
        sql.Append(")")

        Return sql.ToString

    End Function

    ''' <summary>
    ''' 取込エラーリスト情報を登録する
    ''' </summary>
    ''' <param name="accessor">DB接続クラス</param>
    ''' <param name="syoriNo">処理番号</param>
    ''' <param name="LoopCount">レコードNO</param>
    ''' <returns>True:成功、False:失敗</returns>
    ''' <remarks></remarks>
    Public Function InsertTorikomiHead2(ByVal accessor As DataAccess _
                                       , ByVal syoriNo As Integer _
                                       , ByVal LoopCount As Integer _
                                       ) As Boolean

        Dim bRet As Boolean = True
        Dim sql As String = InsertTorikomiHead2Sql(syoriNo, LoopCount)
        Using query As PreparedQuery = accessor.CreatePreparedQuery(sql)
            Try
                query.ExecuteNoQuery()
            Catch ex As Exception
                bRet = False
                Throw ex
            Finally
                query.Close()
            End Try
        End Using
        Return bRet
    End Function

    ''' <summary>
    ''' 取込エラーリスト明細情報を登録する
    ''' </summary>
    ''' <param name="accessor">DB接続クラス</param>
    ''' <param name="syoriNo">処理番号</param>
    ''' <param name="argRecordNo">レコードNo</param>
    ''' <param name="argRenban">連番</param>
    ''' <param name="argFieldNm">フィールド名</param>
    ''' <param name="argError">エラー内容</param>
    ''' <param name="argTaiou">対応内容</param>
    ''' <param name="argFieldValue">フィールド値</param>
    ''' <param name="argSyuuseikbn">修正区分</param>
    ''' <returns>True:成功、False:失敗</returns>
    ''' <remarks></remarks>
    Public Function InsertTorikomiMeisai(ByVal accessor As DataAccess _
                                       , ByVal syoriNo As Integer _
                                       , ByVal argRecordNo As Integer _
                                       , ByVal argRenban As Integer _
                                       , ByVal argFieldNm As String _
                                       , ByVal argError As String _
                                       , ByVal argTaiou As String _
                                       , ByVal argFieldValue As String _
                                       , ByVal argSyuuseikbn As String) As Boolean

        Dim bRet As Boolean = True
        Dim sql As String = InsertTorikomiMeisaiSql(syoriNo, argRecordNo, argRenban, argFieldNm, argError, argTaiou, argFieldValue, argSyuuseikbn)
        Using query As PreparedQuery = accessor.CreatePreparedQuery(sql)
            Try
                query.ExecuteNoQuery()
            Catch ex As Exception
                bRet = False
                Throw ex
            Finally
                query.Close()
            End Try
        End Using
        Return bRet
    End Function
    ''' <summary>
    ''' 取込エラーリスト明細情報登録SQL文を生成
    ''' </summary>
    ''' <param name="syoriNo">            処理番号</param>
    ''' <param name="argRecordNo">        レコードNo</param>
    ''' <param name="argRenban">          連番</param>
    ''' <param name="argFieldNm">         フィールド名</param>
    ''' <param name="argError">           エラー内容</param>
    ''' <param name="argTaiou">           対応内容</param>
    ''' <param name="argFieldValue">      フィールド値</param>
    ''' <param name="argSyuuseikbn">      修正区分</param>
    ''' <remarks></remarks>
    Public Function InsertTorikomiMeisaiSql(ByVal syoriNo As Integer _
                                       , ByVal argRecordNo As Integer _
                                         , ByVal argRenban As Integer _
                                         , ByVal argFieldNm As String _
                                         , ByVal argError As String _
                                         , ByVal argTaiou As String _
                                         , ByVal argFieldValue As String _
                                         , ByVal argSyuuseikbn As String _
                                       ) As String

        Dim sql As New StringBuilder

        sql.Append("INSERT INTO T070ImpListBody (")
        sql.Append("  syori_no")              '処理番号
        sql.Append(", rec_no")                'レコードNo
        sql.Append(", renban")                '連番
        sql.Append(", field_nm")              'フィールド名
        sql.Append(", err_naiyo")             'エラー内容
        sql.Append(", taio_naiyo")            '対応内容
        sql.Append(", field_value")           'フィールド値
        sql.Append(", syusei_kbn")            '修正区分
        sql.Append(") values (")
        sql.Append("  " + SqlHelper.GetSqlCharForNumber(syoriNo))                  '処理番号
        sql.Append(", " + SqlHelper.GetSqlCharForNumber(argRecordNo))          'レコードNo
        sql.Append(", " + SqlHelper.GetSqlCharForNumber(argRenban))            '連番
        sql.Append(", " + SqlHelper.GetSqlCharForString(argFieldNm))           'フィールド名
        sql.Append(", " + SqlHelper.GetSqlCharForString(argError))       'エラー内容
        sql.Append(", " + SqlHelper.GetSqlCharForString(argTaiou))       '対応内容
        sql.Append(", " + SqlHelper.GetSqlCharForString(argFieldValue))  'フィールド値
        sql.Append(", " + SqlHelper.GetSqlCharForString(argSyuuseikbn))        '修正区分
        sql.Append(")")

        Return sql.ToString()

    End Function
    ''' <summary>
    ''' 処理番号情報を登録する
    ''' </summary>
    ''' <param name="accessor">Data Acsessor</param>
    ''' <returns>True:成功、False:失敗</returns>
    ''' <remarks></remarks>
    Public Function InsertEmkSyorino(ByVal accessor As DataAccess _
                                          , ByVal syoriNo As Integer _
                                          , ByVal syoriKbn As String _
                                          , ByVal filterName As String _
                                          ) As Boolean

        Dim bRet = True
        Dim sql As String = InsertEmkSyorinoSql(syoriNo, syoriKbn, filterName)
        Using query As PreparedQuery = accessor.CreatePreparedQuery(sql)
            Try
                Dim cnt = query.ExecuteNoQuery()
                If cnt <= 0 Then
                    bRet = False
                End If
            Catch ex As Exception
                bRet = False
                Throw ex
            Finally
                query.Close()
            End Try
        End Using
        Return bRet
    End Function

    ''' <summary>
    ''' shori_date and toroku_ymd both come from SqlHelper.ConvertSqlDate, and the status,
    ''' destination-group and update columns start as null. shori_date is the value that
    ''' SelectErrorListData shows as syori_ymd.
    ''' </summary>
    Private Shared Function InsertEmkSyorinoSql(ByVal syoriNo As Integer _
                                                     , ByVal syoriKbn As String _
                                                     , ByVal filterName As String _
                                                     ) As String

        Dim sql As New StringBuilder

        sql.Append("insert into T070AdmShoriNo (")
        sql.Append("  com_member_id")               'コミュニティメンバーID
        sql.Append(", com_pc_id")                   'コミュニティパソコンID
        sql.Append(", login_group_id")              '機能グループID
        sql.Append(", login_user_id")               '利用者ID
        sql.Append(", shori_no")                    '処理番号
        sql.Append(", shori_date")                  '処理日
        sql.Append(", shori_kbn")                   '処理区分
        sql.Append(", data_nm")                     'データ名称
        sql.Append(", status_kbn")                  '状況区分
        sql.Append(", todoke_group_cd")             '届先機能グループコード 
        sql.Append(", toroku_ymd")                  '登録年月日
        sql.Append(", koshin_ymd")                  '更新年月日
        sql.Append(", koshin_login_group_id")       '更新機能グループID
        sql.Append(", koshin_login_user_id")        '更新利用者ID
        sql.Append(") values (")
        sql.Append("  " & SqlHelper.GetSqlCharForString(SystemContext.ComMemberID))       'コミュニティメンバーID
        sql.Append(", " & SqlHelper.GetSqlCharForString(SystemContext.ComPcID))           'コミュニティパソコンID
        sql.Append(", " & SqlHelper.GetSqlCharForString(SystemContext.LoginGroupID))      '機能グループID
        sql.Append(", " & SqlHelper.GetSqlCharForString(SystemContext.LoginUserID))       '利用者ID
        sql.Append(", " & SqlHelper.GetSqlCharForNumber(syoriNo))             '処理番号
        sql.Append(", " & SqlHelper.ConvertSqlDate())         '処理日
        sql.Append(", " & SqlHelper.GetSqlCharForString(syoriKbn))          '処理区分
        sql.Append(", " & SqlHelper.GetSqlCharForString(filterName))                     'データ名称
        sql.Append(", null")                                '状況区分
        sql.Append(", null")                                '届先機能グループコード 
        sql.Append(", " & SqlHelper.ConvertSqlDate())         '登録年月日
        sql.Append(", null")                                '更新年月日
        sql.Append(", null")                                '更新機能グループID
        sql.Append(", null")                                '更新利用者ID
        sql.Append(")")

        Return sql.ToString
    End Function

    ''' <summary>
    ''' Counts the rows of tableName that match every condition and returns True when the count is
    ''' above zero. Each key serves as both the bare column name and the parameter name, so keys
    ''' must be plain unqualified names. For example, key kanri_no gives the where clause 'kanri_no
    ''' = :kanri_no'.
    ''' </summary>
    Public Function IsExistsTableData(ByVal accessor As DataAccess _
                                      , ByVal tableName As String _
                                      , ByVal conditions As Dictionary(Of String, Object) _
                                      ) As Boolean
        Dim bRet As Boolean = False

        Dim sql As String = IsExistsTableDataSql(tableName, conditions)
        Using query As PreparedQuery = accessor.CreatePreparedQuery(sql)
            Try
                ' conditions.ToArray needs a dictionary that is not Nothing. With an empty one,
                ' the builder writes no where clause and the whole table is counted.
                For Each condition As KeyValuePair(Of String, Object) In conditions.ToArray
                    setQueryParameter(query, condition.Key, condition.Value)
                Next

                Dim cnt As Integer = CInt(query.ExecuteScalar)
                bRet = cnt > 0

            Catch ex As Exception
                Throw ex
            Finally
                query.Close()
            End Try
        End Using
        Return bRet
    End Function
    ''' <summary>
    ''' Same existence test as IsExistsTableData, but for transaction tables. The count comes from
    ''' IsExistsTableDataTrSql, which ties the table to T070DpcPlnTrxHer_3 so that rows whose
    ''' del_kbn is not '0' are not counted.
    ''' </summary>
    Public Function IsExistsTableDataTr(ByVal accessor As DataAccess _
                                      , ByVal tableName As String _
                                      , ByVal conditions As Dictionary(Of String, Object) _
                                      ) As Boolean
        Dim bRet As Boolean = False

        Dim sql As String = IsExistsTableDataTrSql(tableName, conditions)
        Using query As PreparedQuery = accessor.CreatePreparedQuery(sql)
            Try
                For Each condition As KeyValuePair(Of String, Object) In conditions.ToArray
                    setQueryParameter(query, condition.Key, condition.Value)
                Next

                Dim cnt As Integer = CInt(query.ExecuteScalar)
                bRet = cnt > 0

            Catch ex As Exception
                Throw ex
            Finally
                query.Close()
            End Try
        End Using
        Return bRet
    End Function
    ''' <summary>
    ''' テーブルにデータが存在するかを調べるSQL文を返す
    ''' </summary>
    ''' <param name="tableName">テーブル名</param>
    ''' <param name="conditions">条件の列の辞書 KEY:列名 VALUE:値</param>
    ''' <returns>SQL文</returns>
    ''' <remarks></remarks>
    Private Shared Function IsExistsTableDataSql(ByVal tableName As String _
                                                 , ByVal conditions As Dictionary(Of String, Object) _
                                                 ) As String

        Dim whereSql = From condition In conditions Select String.Format("{0} = :{0}", condition.Key)
        Dim sql As StringBuilder = New StringBuilder
        sql.Append("select")
        sql.Append("  count(1) as cnt")
        sql.Append(" from ")
        sql.Append(tableName)
        If Not conditions Is Nothing AndAlso conditions.Count > 0 Then
            sql.Append(" where ")
            sql.Append(String.Join(" and ", whereSql.ToArray))
        End If

        Return sql.ToString
    End Function
    ''' <summary>
    ''' Condition columns are qualified with tableName while the parameter name stays bare, because
    ''' the join below brings in a second table with the same key column names. For example, key
    ''' kanri_no on T070DpcPlnTrxHer_1 gives 'T070DpcPlnTrxHer_1.kanri_no = :kanri_no'.
    ''' </summary>
    Private Shared Function IsExistsTableDataTrSql(ByVal tableName As String _
                                                 , ByVal conditions As Dictionary(Of String, Object) _
                                                 ) As String
        Dim whereSql = From condition In conditions Select String.Format("{0}.{1} = :{1}", tableName, condition.Key)
        Dim sql As StringBuilder = New StringBuilder
        sql.Append("select")
        sql.Append("  count(1) as cnt")
        sql.Append(" from ")
        ' When the table is T070DpcPlnTrxHer_3 itself there is no join, and only the caller's
        ' conditions filter it. Any other table is matched to T070DpcPlnTrxHer_3 on the seven
        ' transaction keys, with del_kbn required to be '0'.
        If tableName = "T070DpcPlnTrxHer_3" Then
            sql.Append(" T070DpcPlnTrxHer_3 ")
            sql.Append(" where ")
            ' 1=1 gives both branches a complete where clause, so the conditions below can always
            ' be appended with a leading and.
            sql.Append(" 1=1                 ")
        Else
            sql.Append(" " & tableName & ",T070DpcPlnTrxHer_3 ")
            sql.Append(" where ")
            sql.Append(" 1=1                 ")
            sql.Append(" AND " & tableName & ".com_member_id = T070DpcPlnTrxHer_3.com_member_id ")
            sql.Append(" AND " & tableName & ".com_pc_id = T070DpcPlnTrxHer_3.com_pc_id ")
            sql.Append(" AND " & tableName & ".login_group_id = T070DpcPlnTrxHer_3.login_group_id ")
            sql.Append(" AND " & tableName & ".login_user_id = T070DpcPlnTrxHer_3.login_user_id ")
            sql.Append(" AND " & tableName & ".kanri_no = T070DpcPlnTrxHer_3.kanri_no ")
            sql.Append(" AND " & tableName & ".meisai_no = T070DpcPlnTrxHer_3.meisai_no ")
            sql.Append(" AND " & tableName & ".meisai_eda_no = T070DpcPlnTrxHer_3.meisai_eda_no ")
            sql.Append(" AND T070DpcPlnTrxHer_3.del_kbn = '0' ")
        End If

        If Not conditions Is Nothing AndAlso conditions.Count > 0 Then
            sql.Append(" and " + String.Join(" and ", whereSql.ToArray))
        End If

        Return sql.ToString
    End Function
    ''' <summary>
    ''' Updates rows of tableName. Values bind as prm_ plus the key and conditions as cnd_ plus the
    ''' key, so the same column can be both set and matched without the two placeholders clashing.
    ''' The affected row count is not reported, so zero matching rows still gives True; a failure
    ''' throws.
    ''' </summary>
    Public Function UpdateTable(ByVal accessor As DataAccess _
                                , ByVal tableName As String _
                                , ByVal values As Dictionary(Of String, Object) _
                                , ByVal conditions As Dictionary(Of String, Object) _
                                ) As Boolean

        Dim bRet As Boolean = False
        Dim sql As String = UpdateTableSql(tableName, values, conditions)
        Using query As PreparedQuery = accessor.CreatePreparedQuery(sql)
            Try
                For Each val As KeyValuePair(Of String, Object) In values.ToArray
                    setQueryParameter(query, String.Format("prm_{0}", val.Key), val.Value)
                Next

                For Each cnd As KeyValuePair(Of String, Object) In conditions.ToArray
                    setQueryParameter(query, String.Format("cnd_{0}", cnd.Key), cnd.Value)
                Next

                query.ExecuteNoQuery()
                bRet = True

            Catch ex As Exception
                Throw ex
            Finally
                query.Close()
            End Try
        End Using
        Return bRet
    End Function

    ''' <summary>
    ''' テーブルを更新するSQL文を生成する
    ''' </summary>
    ''' <param name="tableName">対象にするテーブル名</param>
    ''' <param name="values">更新する列の辞書 KEY:列名 VALUE:値</param>
    ''' <param name="conditions">条件の列の辞書 KEY:列名 VALUE:値</param>
    ''' <returns>実行するUPDATE文</returns>
    ''' <remarks>
    ''' 更新対象のテーブルに主キー項目及び、値が存在する事を前提とする。
    ''' </remarks>
    Private Shared Function UpdateTableSql(ByVal tableName As String _
                                    , ByVal values As Dictionary(Of String, Object) _
                                    , ByVal conditions As Dictionary(Of String, Object) _
                                    ) As String

        ' Example: values {status_kbn: '1'} and conditions {shori_no: 5} give 'update T set
        ' status_kbn = :prm_status_kbn where shori_no = :cnd_shori_no'. values needs at least one
        ' entry for the set list to be valid. An empty conditions dictionary leaves out the where
        ' clause and updates every row.
        Dim updateSql = From val In values Select String.Format("{0} = :prm_{0}", val.Key)
        Dim sql As StringBuilder = New StringBuilder
        sql.AppendFormat("update {0} set ", tableName)
        sql.Append(String.Join(", ", updateSql.ToArray))
        If conditions.Count > 0 Then
            Dim whereSql = From condition In conditions Select String.Format("{0} = :cnd_{0}", condition.Key)
            sql.Append(" where ")
            sql.Append(String.Join(" and ", whereSql.ToArray))
        End If
        Return sql.ToString
    End Function

    ''' <summary>
    ''' Inserts one row, using each key as both the column name and the parameter name. Returns True
    ''' or throws.
    ''' </summary>
    Public Function InsertTable(ByVal accessor As DataAccess _
                                 , ByVal tableName As String _
                                 , ByVal values As Dictionary(Of String, Object) _
                                 ) As Boolean
        Dim bRet As Boolean = False

        Dim sql As String = InsertTableSql(tableName, values)
        Using query As PreparedQuery = accessor.CreatePreparedQuery(sql)
            Try
                For Each val As KeyValuePair(Of String, Object) In values.ToArray
                    setQueryParameter(query, val.Key, val.Value)
                Next

                query.ExecuteNoQuery()
                bRet = True

            Catch ex As Exception
                Throw ex
            Finally
                query.Close()
            End Try
        End Using
        Return bRet

    End Function

    ''' <summary>
    ''' テーブルにデータを挿入するSQL文
    ''' </summary>
    ''' <param name="tableName">対象にするテーブル名</param>
    ''' <param name="values">挿入する列の辞書 KEY:列名 VALUE:値</param>
    ''' <returns>実行するINSERT文</returns>
    ''' <remarks>
    ''' 主キー項目にUniqueキーの設定がある項目を含んでいる場合は注意する事。
    ''' </remarks>
    Private Shared Function InsertTableSql(ByVal tableName As String _
                                  , ByVal values As Dictionary(Of String, Object) _
                                  ) As String

        ' The column list and the placeholder list are both produced from keys, so the nth column
        ' pairs with the nth placeholder. For example, {a: 1, b: 'x'} gives 'insert into T (a, b)
        ' values (:a, :b)'.
        Dim keys = From val In values Select val.Key Order By values.Keys
        Dim useKeys = From key In keys Select String.Format(":{0}", key)
        Dim sql As StringBuilder = New StringBuilder
        sql.AppendFormat("insert into {0} (", tableName)
        sql.Append(String.Join(", ", keys.ToArray))
        sql.Append(") values (")
        sql.Append(String.Join(", ", useKeys.ToArray))
        sql.Append(")")
        Return sql.ToString
    End Function

    ''' <summary>
    ''' テーブルにデータが存在する時、データを削除する。
    ''' </summary>
    ''' <param name="tableName">テーブル名</param>
    ''' <param name="conditions">条件の列の辞書 KEY:列名 VALUE:値</param>
    ''' <returns>実行したSQLの実行件数</returns>
    ''' <remarks></remarks>
    Public Function DeleteTableData(ByVal accessor As DataAccess _
                                    , ByVal tableName As String _
                                    , ByVal conditions As Dictionary(Of String, Object) _
                                    ) As Integer
        Dim ret As Integer = 0

        Dim sql As String = DeleteTableDataSql(tableName, conditions)
        Using query As PreparedQuery = accessor.CreatePreparedQuery(sql)
            Try
                For Each condition As KeyValuePair(Of String, Object) In conditions.ToArray
                    setQueryParameter(query, condition.Key, condition.Value)
                Next

                ret = query.ExecuteNoQuery


            Catch ex As Exception
                Throw ex
            Finally
                query.Close()
            End Try
        End Using
        Return ret
    End Function

    ''' <summary>
    ''' テーブルにデータが存在する時、データを削除するSQL文を返す
    ''' </summary>
    ''' <param name="tableName">テーブル名</param>
    ''' <param name="conditions">条件の列の辞書 KEY:列名 VALUE:値</param>
    ''' <returns>SQL文</returns>
    ''' <remarks></remarks>
    Private Shared Function DeleteTableDataSql(ByVal tableName As String _
                                          , ByVal conditions As Dictionary(Of String, Object) _
                                          ) As String

        Dim whereSql = From condition In conditions Select String.Format("{0} = :{0}", condition.Key)
        Dim sql As StringBuilder = New StringBuilder
        sql.Append("delete from ")
        sql.Append(tableName)
        If Not conditions Is Nothing AndAlso conditions.Count > 0 Then
            sql.Append(" where ")
            sql.Append(String.Join(" and ", whereSql.ToArray))
        End If

        Return sql.ToString
    End Function
    ''' <summary>
    ''' Counts matching rows with c_-prefixed parameters. conditions must not be Nothing, because
    ''' the binding loop reads it directly even though the builder tolerates Nothing.
    ''' </summary>
    Friend Shared Function GetRecordCount(ByVal accessor As DataAccess, ByVal tableName As String, ByVal conditions As Dictionary(Of String, Object)) As Integer
        Dim count As Integer = 0
        Dim sql As String = GetRecordCountSql(tableName, conditions)
        Using query As PreparedQuery = accessor.CreatePreparedQuery(sql)
            Try

                For Each condition As KeyValuePair(Of String, Object) In conditions
                    setQueryParameter(query, String.Format("c_{0}", condition.Key), condition.Value)
                Next

                Dim result As Object = query.ExecuteScalar()
                ' Errors are logged and rethrown, so a failed count is not reported as 0.
                count = Convert.ToInt32(result)

            Catch ex As Exception
                WriteErrLog.WriteErrLog(ex)
                Throw ex
            Finally
                query.Close()
            End Try
        End Using

        Return count
    End Function

    Private Shared Function GetRecordCountSql(ByVal tableName As String, ByVal conditions As Dictionary(Of String, Object)) As String

        Dim sql As New StringBuilder

        sql.Append("select")
        sql.Append(" count(1) as cnt")
        sql.Append(" from ")
        sql.Append(tableName)
        If Not conditions Is Nothing AndAlso conditions.Count > 0 Then
            sql.Append(" where ")
            ' Only the column side of each key is trimmed. The placeholder keeps the key as given,
            ' which is also the form bound in GetRecordCount, so placeholder and binding always
            ' agree.
            Dim wheres = From key In conditions Select String.Format("{0} = :c_{1}", key.Key.Trim, key.Key)
            sql.Append(String.Join(" and ", wheres.ToArray))
        End If
        Return sql.ToString
    End Function
    ''' <summary>
    ''' Generic select on the shared DataAccess instance. conditions may be Nothing; columns that
    ''' are Nothing or empty select *; conditions2 is a raw SQL fragment appended with and. data is
    ''' set to the table when rows came back and to Nothing otherwise, and the return value says
    ''' which case occurred.
    ''' </summary>
    Public Function Find(ByVal tableName As String _
                         , ByVal columns As IEnumerable(Of String) _
                         , ByVal conditions As Dictionary(Of String, Object) _
                         , ByVal orders As IEnumerable(Of String) _
                         , ByRef data As DataTable _
                         , Optional ByVal conditions2 As String = "" _
                         ) As Boolean
        Dim bRet As Boolean = False
        Dim ret As DataTable = Nothing

        Dim sql As String = FindSql(tableName _
                                    , columns _
                                    , conditions _
                                    , conditions2 _
                                    , orders _
                                    )

        Using query As PreparedQuery = DataAccess.GetInstance().CreatePreparedQuery(sql)
            Try
                If Not conditions Is Nothing Then
                    For Each condition As KeyValuePair(Of String, Object) In conditions.ToArray
                        setQueryParameter(query, String.Format("c_{0}", condition.Key), condition.Value)
                    Next
                End If


                Dim dt As New DataTable
                Dim count As Integer = query.Fill(dt)
                If count > 0 Then
                    ret = dt
                    bRet = True
                End If

            Catch ex As Exception
                Throw ex
            Finally
                query.Close()
            End Try
        End Using
        data = ret
        Return bRet
    End Function
    Private Function FindSql(ByVal tableName As String _
                                 , ByVal columns As IEnumerable(Of String) _
                                 , ByVal conditions As Dictionary(Of String, Object) _
                                 , ByVal conditions2 As String _
                                 , ByVal orders As IEnumerable(Of String) _
                                 ) As String
        Dim sql As New StringBuilder

        sql.Append("select ")
        If Not columns Is Nothing AndAlso columns.Count > 0 Then
            sql.Append(String.Join(", ", columns.ToArray()))
        Else
            sql.Append("*")
        End If

        sql.Append(" from ")
        sql.Append(tableName)
        ' VB binds AndAlso tighter than Or, so a where clause is written when there are dictionary
        ' conditions or a non-empty conditions2. Example: {kanri_no: 'A'} plus "del_kbn = '0'"
        ' gives "where kanri_no = :c_kanri_no and del_kbn = '0'", and the fragment alone gives
        ' "where del_kbn = '0'". conditions2 must not be Nothing, since Equals is called on it.
        If Not conditions Is Nothing AndAlso conditions.Count > 0 _
        Or Not conditions2.Equals(String.Empty) Then
            sql.Append(" where ")
            If Not conditions Is Nothing AndAlso conditions.Count > 0 Then
                Dim [where] = From condition In conditions Select String.Format("{0} = :c_{1}", condition.Key.Trim, condition.Key)
                sql.Append(String.Join(" and ", [where].ToArray))
                If Not conditions2.Equals(String.Empty) Then
                    sql.Append(" and " & conditions2)
                End If
            Else
                If Not conditions2.Equals(String.Empty) Then
                    sql.Append(conditions2)
                End If
            End If
        End If

        If Not orders Is Nothing AndAlso orders.Count > 0 Then
            sql.Append(" order by ")
            sql.Append(String.Join(", ", orders.ToArray()))
        End If
        Return sql.ToString
    End Function
    ''' <summary>
    ''' Selects every column of tableName where each key equals its value, with each key used as
    ''' both the column name and a bare parameter name. data receives the table or Nothing, matching
    ''' the return value. conditions must not be Nothing; an empty dictionary selects the whole
    ''' table.
    ''' </summary>
    Public Function FindByPrimaryKey(ByVal accessor As DataAccess _
                                     , ByVal tableName As String _
                                     , ByVal conditions As Dictionary(Of String, Object) _
                                     , ByRef data As DataTable _
                                     ) As Boolean

        Dim bRet As Boolean = False
        Dim ret As DataTable = Nothing
        Dim sql As String = FindByPrimaryKeySql(tableName, conditions)

        Using query As PreparedQuery = accessor.CreatePreparedQuery(sql)
            Try

                For Each condition As KeyValuePair(Of String, Object) In conditions.ToArray
                    setQueryParameter(query, condition.Key, condition.Value)
                Next

                Dim dt As New DataTable
                Dim count As Integer = query.Fill(dt)
                If count > 0 Then
                    ret = dt
                    bRet = True
                End If

            Catch ex As Exception
                Throw ex
            Finally
                query.Close()
            End Try
        End Using
        data = ret
        Return bRet
    End Function

    Private Shared Function FindByPrimaryKeySql(ByVal tableName As String _
                                                , ByVal conditions As Dictionary(Of String, Object) _
                                                ) As String

        Dim whereKeys = From key In conditions Select key.Key Order By conditions.Keys
        Dim whereValues = From key In whereKeys Select String.Format(":{0}", key)

        Dim sql As New StringBuilder

        sql.AppendFormat("select * from {0} ", tableName)

        If conditions.Count > 0 Then
            Dim whereSql = From condition In conditions Select String.Format("{0} = :{0}", condition.Key)
            sql.Append(" where ")
            sql.Append(String.Join(" and ", whereSql.ToArray))
        End If

        Return sql.ToString
    End Function
    ''' <summary>
    ''' クエリに対象の値をセットする
    ''' </summary>
    ''' <param name="statement">実行するクエリ</param>
    ''' <param name="key">キー</param>
    ''' <param name="value">値</param>
    ''' <remarks></remarks>
    Private Shared Sub setQueryParameter(ByRef statement As PreparedQuery, ByVal key As String, ByVal value As Object)
        ' Only exact boxed types and null are accepted. Short, Byte and Boolean fall to the
        ' ArgumentException, so callers must box such values as one of the listed types. A
        ' DBNull or Nothing (an empty number or date in the duplicate check) binds as NULL.
        If value Is Nothing OrElse IsDBNull(value) Then
            ' A null value is bound through SetString whatever the column's type.
            statement.SetString(key, Nothing)
        ElseIf TypeOf (value) Is Integer Then
            statement.SetInt(key, CInt(value))
        ElseIf TypeOf (value) Is Long Then
            statement.SetLong(key, CLng(value))
        ElseIf TypeOf (value) Is Decimal Then
            statement.SetDecimal(key, CDec(value))
        ElseIf TypeOf (value) Is Double OrElse TypeOf (value) Is Single Then
            statement.SetDouble(key, CDbl(value))
        ElseIf TypeOf (value) Is String Then
            statement.SetString(key, CStr(value))
        ElseIf TypeOf (value) Is DateTime Then
            statement.SetDate(key, CDate(value))
        Else
            Dim message As String = String.Format("{0}の値に誤りがあります。 設定値 : {1}", key, IIf(value Is Nothing, "null", value))
            Throw New ArgumentException(message)
        End If
    End Sub
    ''' <summary>
    ''' Tries each listed format exactly under the current culture and sets result only on success;
    ''' on failure result stays Nothing. In these formats '/' stands for the culture's date
    ''' separator, and a two-digit yy year is expanded by the culture calendar's century rule.
    ''' </summary>
    Private Shared Function ConvertDateString(ByVal datestr As String, ByRef result As Nullable(Of DateTime)) As Boolean
        Dim ret As Boolean = True
        Dim items As String() = New String(3) _
        {"yyyyMMdd", "yyyyMMdd", "yy/MM/dd", "yyyy/MM/dd"}
        result = Nothing
        Dim tmp As DateTime = DateTime.Now
        ret = DateTime.TryParseExact(datestr, items, System.Globalization.CultureInfo.CurrentCulture, System.Globalization.DateTimeStyles.AssumeLocal, tmp)
        If ret Then
            result = tmp
        End If
        Return ret
    End Function

#Region "登録データ取込処理(Dpc_Soshiki_Chubu_Regi)"
    ''' <summary>
    ''' Maps inputkbn '1' to '7' onto entry types '01' to '07'; any other value, including Nothing,
    ''' keeps the default '01'. The user's template configuration for that entry type is read, and
    ''' then the rows with that entry type and input_kbn 'B' are fetched through
    ''' GetT070DTplpcPlnTrxHer1.
    ''' </summary>
    Public Function GetT070DpcPlnTrxHerData1(ByVal inputkbn As String) As DataTable

        Dim entryType As String = "01"
        Dim sbSqlCommand As StringBuilder = New System.Text.StringBuilder
        Dim dtRecord As DataTable = Nothing
        Dim sourceKey As String = String.Empty
        Select Case inputkbn
            Case "1"
                entryType = "01"
            Case "2"
                entryType = "02"
            Case "3"
                entryType = "03"
            Case "4"
                entryType = "04"
            Case "5"
                entryType = "05"
            Case "6"
                entryType = "06"
            Case "7"
                entryType = "07"
        End Select
        Dim dtresult As DataTable = T070DTplCnf.FindByPrimaryKey(SystemContext.ComMemberID _
                                                                 , SystemContext.ComPcID _
                                                                 , SystemContext.LoginUserID _
                                                                 , entryType)
        Dim templateNo As String = String.Empty
        If dtresult.Rows.Count > 0 Then
            ' A null template_no becomes an empty string, which the loop below treats as no
            ' override.
            templateNo = Core.ReplaceNullValueAsString(dtresult.Rows(0)("template_no"), String.Empty)
        End If
        sbSqlCommand.Append(" AND T070DTplpcPlnTrxHer_1.entry_type = " + SqlHelper.GetSqlCharForString(entryType))
        sbSqlCommand.Append(" AND T070DTplpcPlnTrxHer_3.input_kbn = 'B'")
        dtRecord = T070DTplpcPlnTrxHer.GetT070DTplpcPlnTrxHer1(DataAccess.GetInstance(), sbSqlCommand.ToString(), "")

        ' Each row first takes its own tpl_id as template_no, and a non-empty configured
        ' template_no then overrides it on every row. For example, a configured 'T9' makes every
        ' row 'T9', while no configuration row leaves each row with its own tpl_id.
        For Each drow As DataRow In dtRecord.Rows
            drow.Item("template_no") = drow("tpl_id")

            If (Not templateNo.Equals(String.Empty)) Then
                drow.Item("template_no") = templateNo
            End If
        Next

        ' AcceptChanges marks the rewritten rows Unchanged, so a later GetChanges call or adapter
        ' update does not treat the template_no edits as pending changes.
        dtRecord.AcceptChanges()
        Return dtRecord
    End Function
    ''' <summary>
    ''' Same entry-type mapping and configuration lookup as GetT070DpcPlnTrxHerData1, but the rows
    ''' from GetT070DTplpcPlnTrxHer2 are returned as fetched, without the template_no rewrite.
    ''' </summary>
    Public Function GetT070DpcPlnTrxHerData2(ByVal inputkbn As String) As DataTable

        Dim entryType As String = "01"
        Dim sbSqlCommand As StringBuilder = Nothing
        Dim sourceKey As String = String.Empty
        Select Case inputkbn
            Case "1"
                entryType = "01"
            Case "2"
                entryType = "02"
            Case "3"
                entryType = "03"
            Case "4"
                entryType = "04"
            Case "5"
                entryType = "05"
            Case "6"
                entryType = "06"
            Case "7"
                entryType = "07"
        End Select
        Dim dtresult As DataTable = T070DTplCnf.FindByPrimaryKey(SystemContext.ComMemberID _
                                                                 , SystemContext.ComPcID _
                                                                 , SystemContext.LoginUserID _
                                                                 , entryType)
        Dim templateNo As String = String.Empty
        If dtresult.Rows.Count > 0 Then
            templateNo = Core.ReplaceNullValueAsString(dtresult.Rows(0)("template_no"), String.Empty)
        End If
        sbSqlCommand = New System.Text.StringBuilder
        sbSqlCommand.Append(" AND T070DTplpcPlnTrxHer_1.entry_type = " + SqlHelper.GetSqlCharForString(entryType))
        sbSqlCommand.Append(" AND T070DTplpcPlnTrxHer_3.input_kbn = 'B'")
        Dim dtRecord As DataTable = T070DTplpcPlnTrxHer.GetT070DTplpcPlnTrxHer2(DataAccess.GetInstance(), sbSqlCommand.ToString(), "")
        Return dtRecord
    End Function
    ''' <summary>
    ''' Same entry-type mapping and configuration lookup again, and the rows from
    ''' GetT070DTplpcPlnTrxHer3 are also returned without the template_no rewrite.
    ''' </summary>
    Public Function GetT070DpcPlnTrxHerData3(ByVal inputkbn As String) As DataTable

        Dim entryType As String = "01"
        Dim sbSqlCommand As StringBuilder = Nothing
        Dim sourceKey As String = String.Empty
        Select Case inputkbn
            Case "1"
                entryType = "01"
            Case "2"
                entryType = "02"
            Case "3"
                entryType = "03"
            Case "4"
                entryType = "04"
            Case "5"
                entryType = "05"
            Case "6"
                entryType = "06"
            Case "7"
                entryType = "07"
        End Select
        Dim dtresult As DataTable = T070DTplCnf.FindByPrimaryKey(SystemContext.ComMemberID _
                                                                 , SystemContext.ComPcID _
                                                                 , SystemContext.LoginUserID _
                                                                 , entryType)
        Dim templateNo As String = String.Empty
        If dtresult.Rows.Count > 0 Then
            templateNo = Core.ReplaceNullValueAsString(dtresult.Rows(0)("template_no"), String.Empty)
        End If
        sbSqlCommand = New System.Text.StringBuilder
        sbSqlCommand.Append(" AND T070DTplpcPlnTrxHer_1.entry_type = " + SqlHelper.GetSqlCharForString(entryType))
        sbSqlCommand.Append(" AND T070DTplpcPlnTrxHer_3.input_kbn = 'B'")
        Dim dtRecord As DataTable = T070DTplpcPlnTrxHer.GetT070DTplpcPlnTrxHer3(DataAccess.GetInstance(), sbSqlCommand.ToString(), "")
        Return dtRecord
    End Function
#End Region


    ''' <summary>
    ''' 需要-貨物商品(ゆうメール代引以外)を取得する
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function GetConvrnPslClaCgoPdt(ByVal dr As DataRow) As DataRow

        Dim returnDr As DataRow = Nothing
        Dim sqlSb As New StringBuilder
        Dim selectSql As PreparedQuery = Nothing
        Dim dt As DataTable = New DataTable
        Dim blnIs25k As Boolean = False
        '★★取れてきた郵便種別がゆうメールの場合、25キロの抜き出しを行わない。
        If m_YuMailDaibiki Is Nothing Then
            ' Code list 68 is cached once. When the row's print_no, cut at its first '#', equals
            ' some entry's CONSTANT01, blnIs25k restricts the match to label_print_shohin_cd
            ' '00201'; otherwise those rows are excluded. For example, print_no 'A#B' is compared
            ' as 'A', and a null print_no as '0'.
            m_YuMailDaibiki = T070SigStgMst.GetCodeList("68")
        End If
        If Not m_YuMailDaibiki.Rows.Count < 1 Then
            If Not m_YuMailDaibiki.Select("CONSTANT01 = '" + Core.ReplaceNullValueAsString(dr("print_no"), "0").Split("#"c)(0) + "'").Length < 1 Then
                blnIs25k = True
            End If
        End If
        If IsNothing(m_CgoPdt) Then
            sqlSb.Append(" SELECT * FROM T070ConvrnPslClaCgoPdt ")
            Try
                selectSql = DataAccess.GetInstance().CreatePreparedQuery(sqlSb.ToString)
                WriteTraceLog.WriteTraceLog("貨物商品取得＜GetConvrnPslClaCgoPdt＞SQL：", sqlSb.ToString)
                ' On failure both the exception and the SQL text are logged, and the query is
                ' disposed in Finally. m_CgoPdt stays Nothing, so the next call tries the load
                ' again.
                selectSql.Fill(dt)
                m_CgoPdt = dt
            Catch ex As Exception
                WriteErrLog.WriteErrLog(ex, False)
                WriteErrLog.WriteErrLog(New ApplicationException("SQL:" & sqlSb.ToString), False)
                Throw ex
            Finally
                If Not selectSql Is Nothing Then
                    selectSql.Dispose()
                End If
            End Try
        End If

        sqlSb = New StringBuilder
        sqlSb.Append(" 1=1 ")
        sqlSb.Append(" AND yubin_sbt             = '" & Core.ReplaceNullValueAsString(dr("yubin_sbt"), "0") & "'")

        sqlSb.Append(" AND   horei_sbt             = '" & Core.ReplaceNullValueAsString(dr("horei_sbt"), "0") & "'")

        ' When the row has a daibiki_sbt column, both flags are copied as they are. Otherwise
        ' motochaku_sbt alone decides the pair: '1' gives motochaku 1 and daibiki 0, '2' gives
        ' motochaku 0 and daibiki 1, and any other value, including null, gives 0 and 0.
        If dr.Table.Columns.Contains("daibiki_sbt") Then
            sqlSb.Append(" AND   motochaku_sbt         = '" & Core.ReplaceNullValueAsString(dr("motochaku_sbt"), "0") & "'")
            sqlSb.Append(" AND   daibiki_sbt           = '" & Core.ReplaceNullValueAsString(dr("daibiki_sbt"), "0") & "'")
        Else
            Select Case Core.ReplaceNullValueAsString(dr("motochaku_sbt"), "0")
                Case "1"
                    sqlSb.Append(" AND   motochaku_sbt         = '1'")
                    sqlSb.Append(" AND   daibiki_sbt           = '0'")
                Case "2"
                    sqlSb.Append(" AND   motochaku_sbt         = '0'")
                    sqlSb.Append(" AND   daibiki_sbt           = '1'")
                Case Else
                    sqlSb.Append(" AND   motochaku_sbt         = '0'")
                    sqlSb.Append(" AND   daibiki_sbt           = '0'")
            End Select
        End If

        sqlSb.Append(" AND   kakitome_security_sbt = '" & Core.ReplaceNullValueAsString(dr("kakitome_security_sbt"), "0") & "'")

        ' yupack_oufuk_kbn is derived rather than read: it is '1' when fukurosyuka_ymd holds
        ' non-blank text and '0' otherwise.
        Dim azukariSyu As String = "0"

        If Not Byd.Connection.DBHelper.GetString(dr("fukurosyuka_ymd")).Trim = String.Empty Then
            azukariSyu = "1"
        End If
        sqlSb.Append(" AND   yupack_oufuk_kbn = '" & azukariSyu & "'")

        sqlSb.Append(" AND   kukoriyo_kbn = '" & Core.ReplaceNullValueAsString(dr("kukoriyo_kbn"), "0") & "'")

        ' leisure_kbn is trimmed and a blank value becomes '0', so a row holding only spaces still
        ' matches the '0' products.
        sqlSb.Append(" AND   leisure_kbn = '" & If(Core.ReplaceNullValueAsString(dr("leisure_kbn"), "0").Trim = "", "0", Core.ReplaceNullValueAsString(dr("leisure_kbn"), "0").Trim) & "'")

        ' When field_yobi05 is '1', over_25kg_kbn is forced to '2'. In every other case, including
        ' a null field_yobi05 (read as '0'), empty, '0' or any other value, the row's own
        ' over_25kg_kbn is used.
        If Core.ReplaceNullValueAsString(dr("field_yobi05"), "0") = String.Empty _
            Or Core.ReplaceNullValueAsString(dr("field_yobi05"), "0") = "0" Then
            sqlSb.Append(" AND   over_25kg_kbn = '" & Core.ReplaceNullValueAsString(dr("over_25kg_kbn"), "0") & "'")
        ElseIf Core.ReplaceNullValueAsString(dr("field_yobi05"), "0") = "1" Then
            sqlSb.Append(" AND   over_25kg_kbn           = '2'")
        Else
            sqlSb.Append(" AND   over_25kg_kbn = '" & Core.ReplaceNullValueAsString(dr("over_25kg_kbn"), "0") & "'")
        End If

        sqlSb.Append(" AND   daibiki_matome_kbn    = '" & Core.ReplaceNullValueAsString(dr("daibiki_matome_kbn"), "0") & "'")

        If blnIs25k Then
            sqlSb.Append(" and label_print_shohin_cd = '00201'")
        Else
            sqlSb.Append(" and label_print_shohin_cd <> '00201'")
        End If

        ' Select evaluates the built expression against the cached table. An expression error is
        ' logged together with the expression text before it is rethrown.
        Try
            Dim aryDr As DataRow() = m_CgoPdt.Select(sqlSb.ToString)
            If aryDr.Length > 0 Then
                returnDr = aryDr(0)
            End If
        Catch ex As Exception
            WriteErrLog.WriteErrLog(ex, False)
            WriteErrLog.WriteErrLog(New ApplicationException("SQL:" & sqlSb.ToString), False)
            Throw ex
        End Try

        Return returnDr

    End Function

    ''' <summary>
    ''' 会員別統廃合貨物商品辞書を取得
    ''' </summary>
    ''' <param name="dr"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function GetMemberFarPdtDic(ByVal dr As DataRow) As DataRow

        Dim ComMemberID As String
        Dim ComPcID As String
        Dim LoginUserID As String

        Dim returnDr As DataRow = Nothing
        Dim sqlSb As New StringBuilder
        Dim selectSql As PreparedQuery = Nothing
        Dim dt As DataTable = New DataTable

        Dim tmpDr As DataRow

        '需要-貨物商品(ゆうメール代引以外)の取得
        '貨物商品が取れない場合 「通常快適空間ではない」と判断し処理を続行する
        tmpDr = GetConvrnPslClaCgoPdt(dr)
        If tmpDr Is Nothing Then
            Return returnDr
        End If

        ComMemberID = Byd.Connection.DBHelper.GetString(dr("com_member_id"))
        ComPcID = Byd.Connection.DBHelper.GetString(dr("com_pc_id"))
        LoginUserID = Byd.Connection.DBHelper.GetString(dr("login_user_id"))
        ' When the row carries a moto_commember_id, CheckPayMotoSyuKbn decides whose keys are
        ' used: 0 keeps the moto side and 1 switches to the saki side. Without moto_commember_id,
        ' the row's own keys are used.
        If Not Byd.Connection.DBHelper.GetString(dr("moto_commember_id")) = String.Empty Then
            If CheckPayMotoSyuKbn(dr) = 0 Then
                ComMemberID = Byd.Connection.DBHelper.GetString(dr("moto_commember_id"))
                ComPcID = Byd.Connection.DBHelper.GetString(dr("moto_pc_id"))
                LoginUserID = Byd.Connection.DBHelper.GetString(dr("moto_login_user_id"))
            Else
                ComMemberID = Byd.Connection.DBHelper.GetString(dr("saki_com_member_id"))
                ComPcID = Byd.Connection.DBHelper.GetString(dr("saki_com_pc_id"))
                LoginUserID = Byd.Connection.DBHelper.GetString(dr("saki_login_user_id"))
            End If
        End If

        '需要-会員リンDC情報の取得
        '会員リン情報が取れない場合 「通常快適空間ではない」と判断し処理を続行する
        Dim MemberLinDr As DataRow = GetMemberLinDic(ComMemberID, ComPcID, LoginUserID)
        If MemberLinDr Is Nothing Then
            Return returnDr
        End If

        ' 需要-会員別統廃合貨物商品辞書の取得

        If IsNothing(m_FarPdt) Then

            ' The cache is T070MemberFarDic left-joined to its product rows, both limited to rows
            ' applicable today, with the date written as an unquoted yyyyMMdd number. Dictionary
            ' rows with no current product row carry a null kamotsu_sho_cd, which the equality
            ' filter below never matches.
            Dim NowDate As DateTime = SqlHelper.GetNowDate

            sqlSb.Append(" select")
            ' The returned row exposes LbrCorCod and LbrOBsCod under the names shop_cop_cd and
            ' shop_cd.
            sqlSb.Append("     T070MemberFarDic.LbrCorCod as shop_cop_cd")
            sqlSb.Append("    ,T070MemberFarDic.LbrOBsCod as shop_cd")
            sqlSb.Append("    ,T070MemberFarDic.com_member_id")
            sqlSb.Append("    ,T070MemberFarDic.com_pc_id")
            sqlSb.Append("    ,T070MemberFarDic.far_mot_cd")
            sqlSb.Append("    ,T070MemberFarPdtDic.kamotsu_sho_cd")
            sqlSb.Append("    ,T070MemberFarPdtDic.ent_cod")
            sqlSb.Append("    ,T070MemberFarPdtDic.bes_cod")
            sqlSb.Append("    ,T070MemberFarPdtDic.dep001_cod")
            sqlSb.Append("    ,T070MemberFarPdtDic.dep002_cod")
            sqlSb.Append(" from (T070MemberFarDic")
            sqlSb.Append("    left join T070MemberFarPdtDic on (")
            sqlSb.Append("            T070MemberFarPdtDic.com_member_id = T070MemberFarDic.com_member_id")
            sqlSb.Append("      and   T070MemberFarPdtDic.com_pc_id     = T070MemberFarDic.com_pc_id")
            sqlSb.Append("      and   T070MemberFarPdtDic.far_mot_cd    = T070MemberFarDic.far_mot_cd")
            sqlSb.Append("      and   T070MemberFarPdtDic.apl_stt_ymd <= " & NowDate.ToString("yyyyMMdd"))
            sqlSb.Append("      and   T070MemberFarPdtDic.apl_tmt_ymd >= " & NowDate.ToString("yyyyMMdd"))
            sqlSb.Append("    ))")
            sqlSb.Append(" where T070MemberFarDic.apl_stt_ymd <= " & NowDate.ToString("yyyyMMdd"))
            sqlSb.Append(" and   T070MemberFarDic.apl_tmt_ymd >= " & NowDate.ToString("yyyyMMdd"))
            Try
                selectSql = DataAccess.GetInstance().CreatePreparedQuery(sqlSb.ToString)
                WriteTraceLog.WriteTraceLog("GetMemberFarPdtDic SQL:", sqlSb.ToString)
                selectSql.Fill(dt)
                m_FarPdt = dt
            Catch ex As Exception
                WriteErrLog.WriteErrLog(ex, False)
                WriteErrLog.WriteErrLog(New ApplicationException("SQL:" & sqlSb.ToString), False)
                Throw ex
            Finally
                If Not selectSql Is Nothing Then
                    selectSql.Dispose()
                End If
            End Try
        End If

        ' The filter uses the keys chosen above, which are not always the row's own com_member_id,
        ' so a saki-side shipment is matched against the saki member's dictionary.
        sqlSb = New StringBuilder
        sqlSb.Append("  com_member_id = '" & ComMemberID & "'")
        sqlSb.Append(" and com_pc_id     = '" & ComPcID & "'")
        sqlSb.Append(" and far_mot_cd    = '" & Byd.Connection.DBHelper.GetString(MemberLinDr("far_mot_cd")) & "'")
        sqlSb.Append(" and kamotsu_sho_cd = '" & Byd.Connection.DBHelper.GetString(tmpDr("label_print_shohin_cd")) & "'")

        Try

            Dim aryDr As DataRow() = m_FarPdt.Select(sqlSb.ToString)
            If aryDr.Length > 0 Then
                returnDr = aryDr(0)
            End If
        Catch ex As Exception
            WriteErrLog.WriteErrLog(ex, False)
            WriteErrLog.WriteErrLog(New ApplicationException("SQL:" & sqlSb.ToString), False)
            Throw ex
        End Try

        Return returnDr

    End Function

    ''' <summary>
    ''' Returns 1 when the cached handling-place link between this moto member and saki member has
    ''' PytClnHndlngPlcDiv '1'. It returns 0 when the value differs or no link applies today. The
    ''' link table is cached in m_Hndlng on first use, with the date window evaluated at that
    ''' moment.
    ''' </summary>
    Private Function CheckPayMotoSyuKbn(ByVal dr As DataRow) As Integer
        Dim rtnFlg As Integer = 0
        Dim retDr As DataRow = Nothing
        Dim sqlSb As New StringBuilder
        Dim selectSql As PreparedQuery = Nothing
        Dim dt As DataTable = New DataTable

        If IsNothing(m_Hndlng) Then

            Dim NowDate As DateTime = SqlHelper.GetNowDate

            sqlSb.Append(" select ")
            sqlSb.Append("     *  ")
            sqlSb.Append(" from T070MemberHndlngPlcLnkageDic ")
            sqlSb.Append(" where apl_stt_ymd      <= " & NowDate.ToString("yyyyMMdd"))
            sqlSb.Append(" and   apl_tmt_ymd      >= " & NowDate.ToString("yyyyMMdd"))

            Try
                selectSql = DataAccess.GetInstance().CreatePreparedQuery(sqlSb.ToString)
                selectSql.Fill(dt)
                m_Hndlng = dt
            Catch ex As Exception
                WriteErrLog.WriteErrLog(ex, False)
                WriteErrLog.WriteErrLog(New ApplicationException("SQL:" & sqlSb.ToString), False)
                Throw ex
            Finally
                If Not selectSql Is Nothing Then
                    selectSql.Dispose()
                End If
            End Try
        End If

        ' The moto keys match the link's own member columns and the saki keys match its syu_
        ' columns. The first matching row decides the result.
        sqlSb = New StringBuilder
        sqlSb.Append("       com_member_id     = '" & Byd.Connection.DBHelper.GetString(dr("moto_commember_id")) & "'")
        sqlSb.Append(" and   com_pc_id         = '" & Byd.Connection.DBHelper.GetString(dr("moto_pc_id")) & "'")
        sqlSb.Append(" and   login_user_id     = '" & Byd.Connection.DBHelper.GetString(dr("moto_login_user_id")) & "'")
        sqlSb.Append(" and   syu_com_member_id = '" & Byd.Connection.DBHelper.GetString(dr("saki_com_member_id")) & "'")
        sqlSb.Append(" and   syu_com_pc_id     = '" & Byd.Connection.DBHelper.GetString(dr("saki_com_pc_id")) & "'")
        sqlSb.Append(" and   syu_login_user_id = '" & Byd.Connection.DBHelper.GetString(dr("saki_login_user_id")) & "'")

        Try

            Dim aryDr As DataRow() = m_Hndlng.Select(sqlSb.ToString)
            If aryDr.Length > 0 Then
                retDr = aryDr(0)
                If Byd.Connection.DBHelper.GetString(retDr("PytClnHndlngPlcDiv")) = "1" Then
                    rtnFlg = 1
                End If
            End If
        Catch ex As Exception
            WriteErrLog.WriteErrLog(ex, False)
            WriteErrLog.WriteErrLog(New ApplicationException("SQL:" & sqlSb.ToString), False)
            Throw ex
        End Try

        Return rtnFlg

    End Function
    ''' <summary>
    ''' 会員リン辞書を取得
    ''' </summary>
    ''' <param name="ComMemberID"></param>
    ''' <param name="ComPcID"></param>
    ''' <param name="LoginUserID"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function GetMemberLinDic(ByVal ComMemberID As String, ByVal ComPcID As String, ByVal LoginUserID As String) As DataRow

        Dim returnDr As DataRow = Nothing

        Dim sqlSb As New StringBuilder

        If IsNothing(m_LinDic) Then

            Dim NowDate As DateTime = SqlHelper.GetNowDate

            Dim selectSql As PreparedQuery = Nothing
            Dim dt As DataTable = New DataTable

            sqlSb.Append(" SELECT                        ")
            sqlSb.Append("   *                           ")
            sqlSb.Append(" FROM T070MemberLinDic         ")
            sqlSb.Append(" WHERE apl_stt_ymd          <= " & SqlHelper.ConvertSqlDataToLng)
            sqlSb.Append(" AND   apl_tmt_ymd          >= " & SqlHelper.ConvertSqlDataToLng)

            Try
                selectSql = DataAccess.GetInstance().CreatePreparedQuery(sqlSb.ToString)
                selectSql.Fill(dt)
                m_LinDic = dt
            Catch ex As Exception
                WriteErrLog.WriteErrLog(ex, False)
                WriteErrLog.WriteErrLog(New ApplicationException("SQL:" & sqlSb.ToString), False)
                Throw ex
            Finally
                If Not selectSql Is Nothing Then
                    selectSql.Dispose()
                End If
            End Try
        End If

        sqlSb = New StringBuilder

        sqlSb.Append("     com_member_id = '" & ComMemberID & "'")
        sqlSb.Append(" AND com_pc_id     = '" & ComPcID & "'")
        sqlSb.Append(" AND login_user_id = '" & LoginUserID & "'")

        Try

            Dim aryDr As DataRow() = m_LinDic.Select(sqlSb.ToString)
            If aryDr.Length > 0 Then
                returnDr = aryDr(0)
            End If
        Catch ex As Exception
            WriteErrLog.WriteErrLog(ex, False)
            WriteErrLog.WriteErrLog(New ApplicationException("SQL:" & sqlSb.ToString), False)

            Throw ex
        End Try

        Return returnDr

    End Function


#Region "エラーリスト"
    ''' <summary>
    ''' T070ImpListHeaderのデータを削除する
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub Del_T070ImpListHeader(ByVal accessor As DataAccess)
        Dim sbSQL As StringBuilder = New StringBuilder
        ' Deletes the login user's header rows of every processing number. The body table is
        ' cleared separately by Del_T070ImpListBody, which must run first.
        sbSQL.Append("DELETE FROM T070ImpListHeader" & UserKeys)
        ' The rows removed are the ones InsertTorikomiHead2Sql wrote, because both take the four
        ' user keys from SystemContext.
        Using query As PreparedQuery = accessor.CreatePreparedQuery(sbSQL.ToString)
            Try
                SetUserKeys(query)
                query.ExecuteNoQuery()
            Catch ex As Exception
                Throw ex
            Finally
                query.Close()
            End Try
        End Using
    End Sub

    ''' <summary>
    ''' T070ImpListBodyのデータを削除する
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub Del_T070ImpListBody(ByVal accessor As DataAccess)
        ' The subquery finds the processing numbers through header rows, so this delete must run
        ' while those headers still exist. If it runs after Del_T070ImpListHeader, it matches
        ' nothing.
        Dim sbSQL As StringBuilder = New StringBuilder
        ' Deletes the body rows of the login user's processing numbers. Clearing only one of the
        ' two tables leaves rows the error list cannot join.
        sbSQL.Append("DELETE FROM T070ImpListBody WHERE syori_no IN (SELECT syori_no FROM T070ImpListHeader" & UserKeys & ")")
        Using query As PreparedQuery = accessor.CreatePreparedQuery(sbSQL.ToString)
            Try
                SetUserKeys(query)
                query.ExecuteNoQuery()
            Catch ex As Exception
                Throw ex
            Finally
                query.Close()
            End Try
        End Using
    End Sub

    ''' <summary>
    ''' Shared where clause on the four user keys, with named placeholders member, pc, grp and usr.
    ''' Any statement built with it needs SetUserKeys called on its query before execution, as both
    ''' delete methods do.
    ''' </summary>
    Private Const UserKeys As String = " WHERE com_member_id = :member AND com_pc_id = :pc AND login_group_id = :grp AND login_user_id = :usr"

    ''' <summary>
    ''' Binds the four UserKeys placeholders to the logged-in user's keys from SystemContext, all as
    ''' strings.
    ''' </summary>
    Private Shared Sub SetUserKeys(ByVal query As PreparedQuery)
        query.SetString("member", SystemContext.ComMemberID)
        query.SetString("pc", SystemContext.ComPcID)
        query.SetString("grp", SystemContext.LoginGroupID)
        query.SetString("usr", SystemContext.LoginUserID)
    End Sub
#End Region

End Class
