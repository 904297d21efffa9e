' Builds the in-memory data that the user, group and linkage screens bind to and look up:
' code-list dictionaries for combo boxes, fixed flag tables, DataTables with string columns and no
' rows, and blank rows pre-filled from SystemContext, plus one database query for office names.
' For each record kind, an Init... function defines the columns. The Empty... function with no
' argument calls it and adds one blank row. The Empty... overload that takes a DataTable fills a
' new row on a table the caller already holds. These overloads address columns by name, so the
' caller's table must come from the matching Init... function, and GetOfficeName reads through
' DataAccess and PreparedQuery independently of the rest.
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Configuration
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Utility
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Entity
Imports Byd.Connection
Imports System.Text

''' <summary>
''' An instance is tied to one of three form types by its constructor; the table and row builders
''' depend only on SystemContext and their own arguments.
''' </summary>
Public Class OfficeFunctions

#Region "変数"


    ''' <summary>
    ''' フォーム
    ''' </summary>
    Private frm As UserGroupForm


    ''' <summary>
    ''' フォームパスワード変更
    ''' </summary>
    Private frm_psw As FrmPassword

    ''' <summary>
    ''' フォームユーザー追加
    ''' </summary>
    Private frm_AddUser As FrmAddUser
#End Region

#Region "コンストラクタ"

    ''' <summary>
    ''' コンストラクタ（フォーム）
    ''' </summary>
    ''' <param name="argfrm">画面フォーム</param>
    Public Sub New(ByVal argfrm As UserGroupForm)
        ' Only the field matching the argument's type is set; the other two form fields remain
        ' Nothing.
        frm = argfrm

    End Sub

    ''' <summary>
    ''' コンストラクタ（フォームパスワード変更）
    ''' </summary>
    ''' <param name="argfrm">画面フォーム</param>
    Public Sub New(ByVal argfrm As FrmPassword)
        ' Only frm_psw is set here; frm and frm_AddUser stay Nothing.
        frm_psw = argfrm

    End Sub

    ''' <summary>
    ''' コンストラクタ（フォームユーザー追加）
    ''' </summary>
    ''' <param name="argfrm">画面フォーム</param>
    Public Sub New(ByVal argfrm As FrmAddUser)
        ' Only frm_AddUser is set here; frm and frm_psw stay Nothing.
        frm_AddUser = argfrm

    End Sub
#End Region

    ''' <summary>
    ''' ComboBoxにアイテムを追加するためのHashTableの生成を行う
    ''' </summary>
    ''' <param name="codeNM">コード区分</param>
    ''' <returns>生成したHashTable</returns>
    ''' <remarks></remarks>
    Public Function GetComboHash(ByVal codeNM As String) As Dictionary(Of String, String)

        ' 戻り値用
        Dim retHash As New Dictionary(Of String, String)

        ' Rows come from T070CodMst.GetCodeList for the given code category and are read by the
        ' column names code_no and code_ryaku_nm, so both must be present in the returned table.
        Dim codeNMTable As DataTable

        ' Entityにてコード区分を指定して結果を取得する
        codeNMTable = T070CodMst.GetCodeList(codeNM)

        ' 取得した行数分のアイテムをHashTableに追加していく
        Dim count As Integer
        ' With zero rows the range is 0 To -1, the loop body never runs, and an empty dictionary
        ' is returned. Dictionary.Add throws ArgumentException on a repeated key, and because keys
        ' are trimmed, codes that differ only by trailing spaces, such as "01 " and "01", collide.
        For count = 0 To codeNMTable.Rows.Count - 1
            ' Keys are trimmed but display names are kept as they are; each cell goes through
            ' ReplaceNullValueAsString with String.Empty as the fallback argument.
            retHash.Add(ReplaceNullValueAsString(codeNMTable.Rows(count).Item("code_no"), String.Empty).Trim, _
                        ReplaceNullValueAsString(codeNMTable.Rows(count).Item("code_ryaku_nm"), String.Empty))
        Next

        ' The dictionary maps code to short name and is built fresh on every call.
        Return retHash
    End Function

    ''' <summary>
    '''「パスワード有効化フラグ」コンボ BINDATA　使用フラグテーブル作成
    ''' </summary>
    ''' <returns>BINDATA使用フラグテーブル</returns>
    ''' <remarks></remarks>
    Public Function GetPasswordComboData() As DataTable
        Dim I_row As DataRow

        ' Columns added by name only are String-typed, so CODE holds the text "0" or "1", not
        ' numbers; anything matching against it must compare strings.
        Dim RtnTable As New DataTable
        RtnTable.Columns.Add("CODE")
        RtnTable.Columns.Add("NAME")

        ' Row order is fixed: "0" (使用しない) first, then "1" (使用する).
        I_row = RtnTable.NewRow()

        I_row("CODE") = "0"
        I_row("NAME") = "使用しない"
        RtnTable.Rows.Add(I_row)

        I_row = RtnTable.NewRow()

        I_row("CODE") = "1"
        I_row("NAME") = "使用する"

        RtnTable.Rows.Add(I_row)

        Return RtnTable

    End Function

    ''' <summary>
    '''「追跡番号取込フラグ」コンボ BINDATA　使用フラグテーブル作成
    ''' </summary>
    ''' <returns>BINDATA使用フラグテーブル</returns>
    ''' <remarks></remarks>
    Public Function GetTsuisekiNoTorikomiFlg() As DataTable

        Dim I_row As DataRow

        Dim RtnTable As New DataTable
        RtnTable.Columns.Add("CODE")
        RtnTable.Columns.Add("NAME")

        I_row = Nothing

        ' The "1" option is offered only when NumWthYuhMalUtlPbyFlg is exactly the string "1"; for
        ' "0", an empty string or any other text, the table holds just the "0" row. The flag must
        ' not be Nothing, because calling Equals on it would throw NullReferenceException.
        If SystemContext.MemberDic.NumWthYuhMalUtlPbyFlg.Equals("1") = True Then

            I_row = RtnTable.NewRow()

            I_row("CODE") = "1"
            I_row("NAME") = "使用する"
            RtnTable.Rows.Add(I_row)

        End If


        ' The "0" row is added in every case and comes after "1", so with the flag on, the order
        ' is 1 then 0, the reverse of GetPasswordComboData.
        I_row = RtnTable.NewRow()

        I_row("CODE") = "0"
        I_row("NAME") = "使用しない"

        RtnTable.Rows.Add(I_row)

        Return RtnTable

    End Function

#Region "会員と取扱所紐づけ"

    ''' <summary>
    ''' Creates a new linkage table with exactly one blank row whose audit columns are filled.
    ''' Member id, PC id and the updater's group and user id come from SystemContext, and toroku_ymd
    ''' and koshin_ymd both get today's date.
    ''' </summary>
    Public Function EmptyMemberHndlngPlcLnkageDicDataRow() As DataTable
        Dim PlcLnkageDicDataRow As DataRow
        Dim PlcLnkageDicDataTable As DataTable

        ' The pattern gives a four-digit year, two-digit month and two-digit day; in .NET the '/'
        ' is replaced by the current culture's date separator, so the stored text follows the
        ' machine's regional settings.
        Dim str_Now As String = Now.ToString("yyyy/MM/dd")

        '取扱所用データテーブルを初期化
        PlcLnkageDicDataTable = InitMemberHndlngPlcLnkageDicDataTable()

        '空行作成
        PlcLnkageDicDataRow = PlcLnkageDicDataTable.NewRow()
        ' Every value is a string; the syu_ counterpart ids and the apl_stt_ymd/apl_tmt_ymd range
        ' start empty for the user to fill in.
        PlcLnkageDicDataRow.Item("com_member_id") = SystemContext.ComMemberID
        PlcLnkageDicDataRow.Item("com_pc_id") = SystemContext.ComPcID
        PlcLnkageDicDataRow.Item("login_user_id") = ""
        PlcLnkageDicDataRow.Item("syu_com_member_id") = ""
        PlcLnkageDicDataRow.Item("syu_com_pc_id") = ""
        PlcLnkageDicDataRow.Item("syu_login_user_id") = ""
        PlcLnkageDicDataRow.Item("apl_stt_ymd") = ""
        PlcLnkageDicDataRow.Item("apl_tmt_ymd") = ""
        PlcLnkageDicDataRow.Item("toroku_ymd") = str_Now
        PlcLnkageDicDataRow.Item("koshin_login_group_id") = SystemContext.LoginGroupID
        PlcLnkageDicDataRow.Item("koshin_login_user_id") = SystemContext.LoginUserID
        PlcLnkageDicDataRow.Item("koshin_ymd") = str_Now
        PlcLnkageDicDataTable.Rows.Add(PlcLnkageDicDataRow)

        Return PlcLnkageDicDataTable

    End Function

    ''' <summary>
    ''' Gives the same row contents as the parameterless overload, but appends to the caller's table
    ''' and returns that same instance, so existing rows are kept. The table needs every column
    ''' named below, as built by InitMemberHndlngPlcLnkageDicDataTable; a missing name makes the
    ''' Item setter throw ArgumentException.
    ''' </summary>
    Public Function EmptyMemberHndlngPlcLnkageDicDataRow(ByVal dt As DataTable) As DataTable
        Dim PlcLnkageDicDataRow As DataRow
        Dim str_Now As String = Now.ToString("yyyy/MM/dd")

        '空行作成
        PlcLnkageDicDataRow = dt.NewRow()
        PlcLnkageDicDataRow.Item("com_member_id") = SystemContext.ComMemberID
        PlcLnkageDicDataRow.Item("com_pc_id") = SystemContext.ComPcID
        PlcLnkageDicDataRow.Item("login_user_id") = ""
        PlcLnkageDicDataRow.Item("syu_com_member_id") = ""
        PlcLnkageDicDataRow.Item("syu_com_pc_id") = ""
        PlcLnkageDicDataRow.Item("syu_login_user_id") = ""
        PlcLnkageDicDataRow.Item("apl_stt_ymd") = ""
        PlcLnkageDicDataRow.Item("apl_tmt_ymd") = ""
        PlcLnkageDicDataRow.Item("toroku_ymd") = str_Now
        PlcLnkageDicDataRow.Item("koshin_login_group_id") = SystemContext.LoginGroupID
        PlcLnkageDicDataRow.Item("koshin_login_user_id") = SystemContext.LoginUserID
        PlcLnkageDicDataRow.Item("koshin_ymd") = str_Now
        dt.Rows.Add(PlcLnkageDicDataRow)

        Return dt

    End Function

    ''' <summary>
    ''' Defines the twelve string columns of the linkage table with no rows; the two Empty...
    ''' functions above depend on these exact names.
    ''' </summary>
    Public Function InitMemberHndlngPlcLnkageDicDataTable() As DataTable
        '取扱所用データテーブル作成
        Dim PlcLnkageDicDataTable As DataTable
        PlcLnkageDicDataTable = New DataTable
        PlcLnkageDicDataTable.Columns.Add("com_member_id")
        PlcLnkageDicDataTable.Columns.Add("com_pc_id")
        PlcLnkageDicDataTable.Columns.Add("login_user_id")
        PlcLnkageDicDataTable.Columns.Add("syu_com_member_id")
        PlcLnkageDicDataTable.Columns.Add("syu_com_pc_id")
        PlcLnkageDicDataTable.Columns.Add("syu_login_user_id")
        PlcLnkageDicDataTable.Columns.Add("apl_stt_ymd")
        PlcLnkageDicDataTable.Columns.Add("apl_tmt_ymd")
        PlcLnkageDicDataTable.Columns.Add("toroku_ymd")
        PlcLnkageDicDataTable.Columns.Add("koshin_ymd")
        PlcLnkageDicDataTable.Columns.Add("koshin_login_group_id")
        PlcLnkageDicDataTable.Columns.Add("koshin_login_user_id")

        Return PlcLnkageDicDataTable
    End Function


#End Region

#Region "会員と物理拠点紐づけ"

    ''' <summary>
    ''' Unlike the other builders, this row is entirely blank: no SystemContext ids and no dates are
    ''' written, so registration and update stamps must be supplied later by the caller.
    ''' </summary>
    Public Function EmptyMemberBchShpLnkageDicDataRow() As DataTable
        Dim LnkageDicDataRow As DataRow
        Dim LnkageDicDataTable As DataTable

        Dim str_Now As String = Now.ToString("yyyy/MM/dd")

        '拠点用データテーブルを初期化
        LnkageDicDataTable = InitMemberBchShpLnkageDicDataTable()

        '空行作成

        LnkageDicDataRow = LnkageDicDataTable.NewRow()
        LnkageDicDataRow.Item("lin_shop_cop_cd") = ""
        LnkageDicDataRow.Item("lin_shop_cd") = ""
        LnkageDicDataRow.Item("biz32_a") = ""
        LnkageDicDataRow.Item("biz32_b") = ""
        LnkageDicDataRow.Item("biz32_c") = ""
        LnkageDicDataRow.Item("biz32_d") = ""
        LnkageDicDataRow.Item("biz32_e") = ""
        LnkageDicDataRow.Item("toroku_ymd") = ""
        LnkageDicDataRow.Item("koshin_ymd") = ""
        LnkageDicDataRow.Item("koshin_login_group_id") = ""
        LnkageDicDataRow.Item("koshin_login_user_id") = ""
        LnkageDicDataTable.Rows.Add(LnkageDicDataRow)

        Return LnkageDicDataTable

    End Function

    ''' <summary>
    ''' Appends a blank row to the caller's table and returns that same table; dt must contain all
    ''' eleven column names set below, as produced by InitMemberBchShpLnkageDicDataTable.
    ''' </summary>
    Public Function EmptyMemberBchShpLnkageDicDataRow(ByVal dt As DataTable) As DataTable
        Dim LnkageDicDataRow As DataRow
        Dim str_Now As String = Now.ToString("yyyy/MM/dd")

        '空行作成
        LnkageDicDataRow = dt.NewRow()
        LnkageDicDataRow.Item("lin_shop_cop_cd") = ""
        LnkageDicDataRow.Item("lin_shop_cd") = ""
        LnkageDicDataRow.Item("biz32_a") = ""
        LnkageDicDataRow.Item("biz32_b") = ""
        LnkageDicDataRow.Item("biz32_c") = ""
        LnkageDicDataRow.Item("biz32_d") = ""
        LnkageDicDataRow.Item("biz32_e") = ""
        LnkageDicDataRow.Item("toroku_ymd") = ""
        LnkageDicDataRow.Item("koshin_ymd") = ""
        LnkageDicDataRow.Item("koshin_login_group_id") = ""
        LnkageDicDataRow.Item("koshin_login_user_id") = ""
        dt.Rows.Add(LnkageDicDataRow)

        Return dt

    End Function


    Public Function InitMemberBchShpLnkageDicDataTable() As DataTable
        '拠点用データテーブル作成
        Dim PlcLnkageDicDataTable As DataTable
        PlcLnkageDicDataTable = New DataTable
        ' biz32_d and biz32_e are added first, so by ordinal, index 0 is biz32_d and index 2 is
        ' lin_shop_cop_cd. The builders above set values by name and are unaffected, but anything
        ' that reads by position or shows columns in table order follows this order.
        PlcLnkageDicDataTable.Columns.Add("biz32_d")
        PlcLnkageDicDataTable.Columns.Add("biz32_e")
        PlcLnkageDicDataTable.Columns.Add("lin_shop_cop_cd")
        PlcLnkageDicDataTable.Columns.Add("lin_shop_cd")
        PlcLnkageDicDataTable.Columns.Add("biz32_a")
        PlcLnkageDicDataTable.Columns.Add("biz32_b")
        PlcLnkageDicDataTable.Columns.Add("biz32_c")
        PlcLnkageDicDataTable.Columns.Add("toroku_ymd")
        PlcLnkageDicDataTable.Columns.Add("koshin_ymd")
        PlcLnkageDicDataTable.Columns.Add("koshin_login_group_id")
        PlcLnkageDicDataTable.Columns.Add("koshin_login_user_id")

        Return PlcLnkageDicDataTable
    End Function
#End Region


#Region "ユーザー追加"

    ''' <summary>
    ''' Creates the add-user table with one new row: del_kbn starts as "0", ids and names are blank,
    ''' and the audit columns come from SystemContext and today's date.
    ''' </summary>
    Public Function EmptyUserDataRowForAddUser() As DataTable
        Dim UserDataRow As DataRow
        Dim UserDataTable As DataTable

        Dim str_Now As String = Now.ToString("yyyy/MM/dd")

        'ユーザー用データテーブルを初期化
        UserDataTable = InitUserDataTableForAddUser()

        '新規行作成
        UserDataRow = UserDataTable.NewRow()
        UserDataRow.Item("com_member_id") = SystemContext.ComMemberID
        UserDataRow.Item("com_pc_id") = SystemContext.ComPcID
        UserDataRow.Item("login_group_id") = ""
        UserDataRow.Item("login_user_id") = ""
        UserDataRow.Item("login_user_name") = ""
        UserDataRow.Item("unchin_block_id") = ""
        UserDataRow.Item("del_kbn") = "0"
        UserDataRow.Item("login_group_nm") = ""
        UserDataRow.Item("toroku_ymd") = str_Now
        UserDataRow.Item("koshin_login_group_id") = SystemContext.LoginGroupID
        UserDataRow.Item("koshin_login_user_id") = SystemContext.LoginUserID
        UserDataRow.Item("koshin_ymd") = str_Now
        UserDataTable.Rows.Add(UserDataRow)

        Return UserDataTable
    End Function

    ''' <summary>
    ''' Unlike the linkage overloads, this returns a detached row. It is created from dt's schema
    ''' but not added, so the caller must call dt.Rows.Add for it to appear in the table.
    ''' </summary>
    Public Function EmptyUserDataRowForAddUser(ByVal dt As DataTable) As DataRow
        Dim UserDataRow As DataRow
        Dim str_Now As String = Now.ToString("yyyy/MM/dd")

        '新規行作成
        UserDataRow = dt.NewRow()
        UserDataRow.Item("com_member_id") = SystemContext.ComMemberID
        UserDataRow.Item("com_pc_id") = SystemContext.ComPcID
        UserDataRow.Item("login_group_id") = ""
        UserDataRow.Item("login_user_id") = ""
        UserDataRow.Item("login_user_name") = ""
        UserDataRow.Item("unchin_block_id") = ""
        UserDataRow.Item("del_kbn") = "0"
        UserDataRow.Item("login_group_nm") = ""
        UserDataRow.Item("toroku_ymd") = str_Now
        UserDataRow.Item("koshin_login_group_id") = SystemContext.LoginGroupID
        UserDataRow.Item("koshin_login_user_id") = SystemContext.LoginUserID
        UserDataRow.Item("koshin_ymd") = str_Now
        Return UserDataRow
    End Function

    ''' <summary>
    ''' This schema includes login_group_nm but has no 削除 column, so it cannot stand in for
    ''' InitUserDataTable. Passing one table kind to the other kind's row builder throws on the
    ''' missing column name.
    ''' </summary>
    Public Function InitUserDataTableForAddUser() As DataTable
        'ユーザー用データテーブル作成
        Dim UserDataTable As DataTable
        UserDataTable = New DataTable
        UserDataTable.Columns.Add("com_member_id")
        UserDataTable.Columns.Add("com_pc_id")
        UserDataTable.Columns.Add("login_group_id")
        UserDataTable.Columns.Add("login_user_id")
        UserDataTable.Columns.Add("login_user_name")
        UserDataTable.Columns.Add("unchin_block_id")
        UserDataTable.Columns.Add("login_group_nm")
        UserDataTable.Columns.Add("del_kbn")
        UserDataTable.Columns.Add("toroku_ymd")
        UserDataTable.Columns.Add("koshin_login_group_id")
        UserDataTable.Columns.Add("koshin_login_user_id")
        UserDataTable.Columns.Add("koshin_ymd")

        Return UserDataTable
    End Function

    ''' <summary>
    ''' Creates the user-list table with one new row whose 削除 and del_kbn columns are both "0";
    ''' login_group_nm is not part of this schema.
    ''' </summary>
    Public Function EmptyUserDataRow() As DataTable
        Dim UserDataRow As DataRow
        Dim UserDataTable As DataTable

        Dim str_Now As String = Now.ToString("yyyy/MM/dd")

        'ユーザー用データテーブルを初期化
        UserDataTable = InitUserDataTable()

        '新規行作成
        UserDataRow = UserDataTable.NewRow()
        UserDataRow.Item("削除") = "0"
        UserDataRow.Item("com_member_id") = SystemContext.ComMemberID
        UserDataRow.Item("com_pc_id") = SystemContext.ComPcID
        UserDataRow.Item("login_group_id") = ""
        UserDataRow.Item("login_user_id") = ""
        UserDataRow.Item("login_user_name") = ""
        UserDataRow.Item("unchin_block_id") = ""
        UserDataRow.Item("del_kbn") = "0"
        UserDataRow.Item("toroku_ymd") = str_Now
        UserDataRow.Item("koshin_login_group_id") = SystemContext.LoginGroupID
        UserDataRow.Item("koshin_login_user_id") = SystemContext.LoginUserID
        UserDataRow.Item("koshin_ymd") = str_Now
        UserDataTable.Rows.Add(UserDataRow)

        Return UserDataTable
    End Function

    ''' <summary>
    ''' Returns a detached row shaped by dt. dt needs a 削除 column, as built by InitUserDataTable,
    ''' and the row stays out of dt until the caller adds it.
    ''' </summary>
    Public Function EmptyUserDataRow(ByVal dt As DataTable) As DataRow
        Dim UserDataRow As DataRow
        Dim str_Now As String = Now.ToString("yyyy/MM/dd")

        '新規行作成
        UserDataRow = dt.NewRow()
        UserDataRow.Item("削除") = "0"
        UserDataRow.Item("com_member_id") = SystemContext.ComMemberID
        UserDataRow.Item("com_pc_id") = SystemContext.ComPcID
        UserDataRow.Item("login_group_id") = ""
        UserDataRow.Item("login_user_id") = ""
        UserDataRow.Item("login_user_name") = ""
        UserDataRow.Item("unchin_block_id") = ""
        UserDataRow.Item("del_kbn") = "0"
        UserDataRow.Item("toroku_ymd") = str_Now
        UserDataRow.Item("koshin_login_group_id") = SystemContext.LoginGroupID
        UserDataRow.Item("koshin_login_user_id") = SystemContext.LoginUserID
        UserDataRow.Item("koshin_ymd") = str_Now
        Return UserDataRow
    End Function

    Public Function InitUserDataTable() As DataTable
        'ユーザー用データテーブル作成
        Dim UserDataTable As DataTable
        UserDataTable = New DataTable
        ' 削除 is added first, so it sits at ordinal 0, ahead of the stored user fields.
        UserDataTable.Columns.Add("削除")
        UserDataTable.Columns.Add("com_member_id")
        UserDataTable.Columns.Add("com_pc_id")
        UserDataTable.Columns.Add("login_group_id")
        UserDataTable.Columns.Add("login_user_id")
        UserDataTable.Columns.Add("login_user_name")
        UserDataTable.Columns.Add("unchin_block_id")
        UserDataTable.Columns.Add("del_kbn")
        UserDataTable.Columns.Add("toroku_ymd")
        UserDataTable.Columns.Add("koshin_login_group_id")
        UserDataTable.Columns.Add("koshin_login_user_id")
        UserDataTable.Columns.Add("koshin_ymd")

        Return UserDataTable
    End Function


#End Region

#Region "事業所キーから所属名取得"

    ''' <summary>
    ''' 事業所キーから所属名を取得する
    ''' </summary>
    ''' <param name="argEntCod">企業コード</param>
    ''' <param name="argBEsCod">事業所コード</param>
    ''' <param name="argdep001Cod">課店所レベル１コード</param>
    ''' <param name="argdep002Cod">課店所レベル２コード</param>
    ''' <returns>該当データ行郡</returns>
    ''' <remarks>Entityからのデータ抽出を行う</remarks>
    Public Function GetOfficeName(ByVal argEntCod As String, ByVal argBEsCod As String, ByVal argdep001Cod As String, ByVal argdep002Cod As String) As DataTable

        '取得結果を格納するデータセットを用意する
        Dim selectTable As New DataTable

        ' Declared outside the Try and set to Nothing so the Finally block can tell whether
        ' CreatePreparedQuery returned an object before any failure.
        Dim pq As PreparedQuery = Nothing

        '名称住所マスタから対象の行を取得するSQL文を作成する
        Dim selectSql As New StringBuilder
        ' DISTINCT collapses duplicate rows, for example when more than one Cmp row for the same
        ' EntCod is valid today, since Cmp supplies only a join and a date filter and no output
        ' columns.
        selectSql.AppendLine("select distinct")
        ' EntNme is a constant empty string, so callers always get the column but never an
        ' enterprise name from this query.
        selectSql.AppendLine("  '' AS EntNme")
        selectSql.AppendLine(" ,Cstm.DocSnTCliNme1 as BEsNme")
        selectSql.AppendLine(" ,Sct1.Dep001Nme")
        selectSql.AppendLine(" ,Sct2.Dep002Nme")
        selectSql.AppendLine(" ,Cstm.BEsAdrString as Dep002AdrString")
        selectSql.AppendLine(" ,Cstm.BEsAdrBanchiBldNme as Dep002AdrBanchiBldNme")

        selectSql.AppendLine(" from T030CmnCompNameAddrMst as Cmp")
        selectSql.AppendLine("     ,T030CmnCstmNameAddrMst as Cstm")
        selectSql.AppendLine("     ,T030CmnCstmSct1NmAddrMst as Sct1")
        selectSql.AppendLine("     ,T030CmnCstmSct2NmAddrMst as Sct2")

        ' The tables are joined in the comma style with Sct2 as the anchor. Each other table is
        ' tied to it by a key prefix: EntCod for Cmp, EntCod+BEsCod for Cstm, and
        ' EntCod+BEsCod+Dep001Cod for Sct1.
        selectSql.AppendLine(" where Sct2.EntCod    = Cmp.EntCod")
        selectSql.AppendLine(" and   Sct2.EntCod    = Cstm.EntCod")
        selectSql.AppendLine(" and   Sct2.BEsCod    = Cstm.BEsCod")
        selectSql.AppendLine(" and   Sct2.EntCod    = Sct1.EntCod")
        selectSql.AppendLine(" and   Sct2.BEsCod    = Sct1.BEsCod")
        selectSql.AppendLine(" and   Sct2.Dep001Cod = Sct1.Dep001Cod")

        ' The date filter is written per database type from SystemContext.SysInfo.SQLType; both
        ' branches compare today's date as eight-digit yyyymmdd text against each table's
        ' RcdAplSttYmd..RcdAplTmtYmd range.
        If (SystemContext.SysInfo.SQLType = SQLTypeInfo.Oracle) Then
            'Oracle用
            selectSql.AppendLine(" and   Format(now(), 'yyyymmdd') BETWEEN Cmp.RcdAplSttYmd AND Cmp.RcdAplTmtYmd ")

            selectSql.AppendLine(" and   Format(now(), 'yyyymmdd') BETWEEN Cstm.RcdAplSttYmd AND Cstm.RcdAplTmtYmd ")

            selectSql.AppendLine(" and   Format(now(), 'yyyymmdd') BETWEEN Sct1.RcdAplSttYmd AND Sct1.RcdAplTmtYmd ")

            selectSql.AppendLine(" and   Format(now(), 'yyyymmdd') BETWEEN Sct2.RcdAplSttYmd AND Sct2.RcdAplTmtYmd ")

        Else
            'SQLServer用
            selectSql.AppendLine(" and   CONVERT(varchar(8), GETDATE(), 112) BETWEEN Cmp.RcdAplSttYmd AND Cmp.RcdAplTmtYmd ")

            ' CONVERT style 112 gives yyyymmdd, so a plain string BETWEEN orders dates correctly
            ' when the stored range columns use the same eight-digit form. BETWEEN is inclusive,
            ' so a row whose RcdAplTmtYmd equals today still matches.
            selectSql.AppendLine(" and   CONVERT(varchar(8), GETDATE(), 112) BETWEEN Cstm.RcdAplSttYmd AND Cstm.RcdAplTmtYmd ")

            selectSql.AppendLine(" and   CONVERT(varchar(8), GETDATE(), 112) BETWEEN Sct1.RcdAplSttYmd AND Sct1.RcdAplTmtYmd ")

            selectSql.AppendLine(" and   CONVERT(varchar(8), GETDATE(), 112) BETWEEN Sct2.RcdAplSttYmd AND Sct2.RcdAplTmtYmd ")

        End If


        ' Each key argument goes through SqlHelper.GetSqlCharForString and is concatenated into
        ' the SQL text instead of being bound as a parameter. Together the four keys restrict the
        ' query to one Sct2 key.
        selectSql.AppendLine(" and   Sct2.EntCod    = " & _
                                          SqlHelper.GetSqlCharForString(argEntCod))

        selectSql.AppendLine(" and   Sct2.BEsCod    = " & _
                                          SqlHelper.GetSqlCharForString(argBEsCod))

        selectSql.AppendLine(" and   Sct2.Dep001Cod = " & _
                                           SqlHelper.GetSqlCharForString(argdep001Cod))

        selectSql.AppendLine(" and   Sct2.Dep002Cod = " & _
                                           SqlHelper.GetSqlCharForString(argdep002Cod))

        Try

            '検索を実行する
            pq = DataAccess.GetInstance.CreatePreparedQuery(selectSql.ToString)
            ' Fill loads the query result into selectTable, which is the value returned.
            pq.Fill(selectTable)

            Return selectTable

        Catch ex As Exception
            ' The exception is passed on to the caller once the Finally block has run.
            Throw ex

        Finally
            ' This runs on both the normal Return and the exception path, so the query object is
            ' disposed either way.
            If pq IsNot Nothing Then
                pq.Dispose()
            End If

        End Try

    End Function

#End Region

End Class
