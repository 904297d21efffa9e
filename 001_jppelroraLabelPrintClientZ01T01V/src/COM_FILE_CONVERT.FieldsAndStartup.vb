Imports System.IO
Imports System.Math
Imports System.Text
Imports System.Windows.Forms
Imports System.Data.OleDb
Imports System.Globalization.CultureInfo
Imports System.Globalization.CultureTypes
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Forms
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Utility
Imports jp.pelrora.LabelPrintClient.Z01I01V01.CmmClsData
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Entity
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Models
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Configuration
Imports Byd.Connection

Partial Public Class COM_FILE_CONVERT

    ''' <summary>
    ''拡張クラス（SQLアクセサ:採番）
    ''</summary>

    ''' <summary>
    ''拡張クラス（SQLアクセサ)
    ''</summary>

    ''' <summary>
    ''フィルタパターン
    ''</summary>

    ''' <summary>
    ''読込みファイルパス
    ''</summary>

    ''' <summary>
    ''読込みファイル種別
    ''</summary>

    ''' <summary>
    ''伝票明細でブレイク判定
    ''</summary>
    Private meisaiBreak As Boolean = False '伝票明細でブレイク判定
    ''' <summary>
    ''発送管理番号
    ''</summary>
    Private hasouKanriNo As String = String.Empty
    ''' <summary>
    ''発送明細行番号
    ''</summary>
    Private hasouMeisaiRowNo As Integer = 0
    ''' <summary>
    ''ブレイク判定された値
    ''</summary>
    Private mae_break_value As String = String.Empty
    ''' <summary>
    ''ブレイク・ネーム(2文字)
    ''</summary>
    Private m_break_cd As String = String.Empty

    ''' <summary>
    ''エラーメッセージ
    ''</summary>

    ''' <summary>
    ''データベース日付MAX値（変換後）
    ''</summary>
    Private db_maxDate As String = "20790606"
    ''' <summary>
    ''データベース日付MAX値（変換後）
    ''</summary>
    Private db_maxDate2 As String = "790606"

    ''' <summary>
    ''取込ﾌｧｲﾙの項目(新規)残り項目設定
    ''</summary>
    Private m_infld_mae_nokori As String = String.Empty

    ''' <summary>
    ''データベースの項目(旧)残り項目設定
    ''</summary>
    Private m_tofldnm_mae As String = String.Empty

    ''' <summary>
    ''用途規制区分ヘッダーブレイクアイテム
    ''</summary>
    Private m_HeaderBreak_Item As String = String.Empty
    ''' <summary>
    ''用途規制区分ヘッダーブレイク判定値
    ''</summary>
    Private m_HeaderBreak_Value As String = String.Empty
    ''' <summary>
    ''同一内容の他明細存在
    ''</summary>
    Private m_MeisaiFuku As Boolean = False
    ''' <summary>
    ''行データ追加
    ''</summary>
    Private DataArrayList As New ArrayList()

    ''' <summary>
    ''update flag
    ''</summary>
    Private m_updataFG As Boolean = False


    ''' <summary>
    ''処理番号
    ''</summary>

    '項目情報テーブルのコピー（チェックマスタ作成用）
    Private ItemDataTable_checktable As New DataTable
    Private ItemNewDataTable_URTA As New DataTable   'ｱﾙﾌｧﾍﾞｯﾄ順ソート用項目情報テーブル

    Dim goiraiUpdateKubun As MasterReferenceType = MasterReferenceType.UseImportData    '依頼主マスタ利用区分更新区分
    Dim todokeUpdateKubun As MasterReferenceType = MasterReferenceType.UseImportData    '届先マスタ利用区分更新区分
    Dim syukaUpdateKubun As MasterReferenceType = MasterReferenceType.UseImportData    '集荷先マスタ利用区分更新区分
    Dim hinmeiUpdateKubun As MasterReferenceType = MasterReferenceType.UseImportData    '品名マスタ利用区分更新区分

    Dim m_Data_Cnt As Integer = 0           'レコード数(データ件数)
    Dim m_Normal_Cnt As Integer = 0         '完了件数
    Dim m_Warning_Cnt As Integer = 0        'Warning件数
    Dim m_Err_Cnt As Integer = 0            'Error件数

    ''' <summary>
    ''重量フラグ
    ''</summary>
    Dim hinmeiupdate_jyuro_flg As Boolean = False
    ''' <summary>
    ''容積フラグ
    ''</summary>
    Dim hinmeiupdate_yoseki_flg As Boolean = False
    ''' <summary>
    ''品名フラグ
    ''</summary>
    Dim hinmeiupdate_hinmei_flg As Boolean = False


    Dim intKosu_Henkanmae As Integer = 0     '個数複数判定個数
    Dim intKosu_Henkango As Integer = 0      '個数複数判定個数

    Private m_hinmeicd_flg As Boolean = False
    Private m_shinagk_flg As Boolean = False
    Private m_meisaikingaku_flg As Boolean = False
    Private m_hasoubi_dup_flg As Boolean = False
    Private m_syukakigen_dup_flg As Boolean = False
    Private m_toutyakukigen_dup_flg As Boolean = False

    Private m_hasoubi_flg As Boolean = False
    Private m_syukakigen_flg As Boolean = False
    Private m_toutyakukigen_flg As Boolean = False

    '項目情報テーブルのコピー
    ''' <summary>
    ''変換用テーブル
    ''</summary>
    Private ItemDataTable_henkan As New DataTable   '変換用テーブル

    Dim m_HeaderBreak_Item_henkan As String = String.Empty
    Dim m_HeaderBreak_Value_henkan As String = String.Empty
    Dim m_HeaderBreak_Value_henkan_bef As String = String.Empty

    ''' <summary>
    ''' Starts True so that the first detail row is always treated as a switch.
    ''' </summary>
    Dim Meisai_AroKirikae As Boolean = True '最初だけ常にTrue
    Dim Meisaisu_AroKirikae As Long = 0
    Dim m_kosu_sum As Long = 0 '累積個数
    Dim m_kosu_now As Long = 0 '現在個数

    Dim HaitenCD_Aro As String = String.Empty
    Dim JISCD_ARO As String = String.Empty

    Dim ERR_Rec As Long = 0

    Dim Unchin_updFlg As Boolean = True
    Dim Shuju_upd As Double = 0
    Dim Shohizei_upd As Double = 0

    Dim CancelFlg As Boolean = False

    Private m_startMode As Integer = 0

    ''' <summary>
    ''処理中画面
    ''</summary>

#Region "項目一括入力変数"
    ''' <summary>
    ''一括入力-発送日
    ''</summary>
    Private m_argHassouYMD As String = String.Empty
    ''' <summary>
    ''一括入力-発送日選択
    ''</summary>
    ''' <summary>
    ''一括入力-集荷日
    ''</summary>
    Private m_argSyukkaYMD As String = String.Empty
    ''' <summary>
    ''一括入力-集荷日選択
    ''</summary>
    ''' <summary>
    ''一括入力-到着日
    ''</summary>
    Private m_argToutyakuYMD As String = String.Empty
    ''' <summary>
    ''一括入力-到着日選択
    ''</summary>
    ''' <summary>
    ''一括入力-郵便区分
    ''</summary>
    Private m_argYubinCd As String = String.Empty
    ''' <summary>
    ''一括入力-郵便区分選択
    ''</summary>
    ''' <summary>
    ''一括入力-宛名区分
    ''</summary>
    Private m_argHoreiCd As String = String.Empty
    ''' <summary>
    ''一括入力-宛名区分選択
    ''</summary>
    ''' <summary>
    ''一括入力-元着区分
    ''</summary>
    ''' <summary>
    ''一括入力-元着区分選択
    ''</summary>
    ''' <summary>
    ''一括入力-書留区分
    ''</summary>
    Private m_argKakitomeCd As String = String.Empty
    ''' <summary>
    ''一括入力-書留区分選択
    ''</summary>
    ''' <summary>
    ''一括入力-配送会社コード
    ''</summary>
    Private m_argHaisou As String = String.Empty
    ''' <summary>
    ''一括入力-配送会社選択
    ''</summary>
    ''' <summary>
    ''一括入力-先メンバー番号
    ''</summary>
    Private m_argSakiMemberCd As String = ",,"
    ''' <summary>
    ''一括入力-先メンバー選択
    ''</summary>

#End Region

    ''' <summary>
    ''品物コード
    ''</summary>
    Private pk_shohin_cd As String = String.Empty
    ''' <summary>
    ''顧客キー
    ''</summary>
    Private pk_kokyaku_key_cd As String = String.Empty
    ''' <summary>
    ''記事コード
    ''</summary>
    Private pk_kiji_cd As String = String.Empty
    ''' <summary>
    ''記事名称
    ''</summary>
    Private pk_kiji_nm As String = String.Empty
    ''' <summary>
    ''届け先グループコード
    ''</summary>
    Private pk_todoke_group_cd As String = String.Empty
    ''' <summary>
    ''顧客長コード
    ''</summary>
    Private pk_kokyaku_long_cd As String = String.Empty
    ''' <summary>
    ''all heading rows of the input CSV file
    ''</summary>
    ''' <summary>
    ''Possible exception items when importing the CSV file (key = sheet name, value = list of row indexes)
    ''</summary>
    ''' <summary>
    ''entity access class
    ''</summary>

    ''' <summary>
    ''System encoding
    ''</summary>

    Private encodingType As SystemEncodingType = SystemEncodingType.ShiftJIS

    ''' <summary>
    ''郵便追跡No取込フラグ
    ''</summary>

    ''' <summary>
    ''T070PodStgデータテーブル
    ''</summary>

    ''' <summary>
    ''T021Airportデータテーブル
    ''</summary>

    ''' <summary>
    ''T070UsrLinMstデータ行
    ''</summary>

    ''' <summary>
    ''T021ExciseRateデータテーブル
    ''</summary>

    ''' <summary>
    ''T070MstConvrnDlvClaデータテーブル
    ''</summary>

    ''' <summary>
    ''T070CliMstデータテーブル
    ''</summary>

    ''' <summary>
    ''T070CliMst分散センター顧客データテーブル
    ''</summary>

    ''' <summary>
    ''分散センター顧客長コード
    ''</summary>

    ''' <summary>
    ''分散センター顧客枝番
    ''</summary>

    ''' <summary>
    ''支店連携
    ''</summary>
    ''' <summary>
    ''サイズ区分一覧
    ''</summary>

    ''' <summary>
    ''サイズ区分一覧(幼児用)
    ''</summary>

    ''' <summary>
    ''サイズ区分一覧(冷凍用)
    ''</summary>

    ''' <summary>
    ''配達時間帯区分一覧(クロネコヤマトコードマスタから)
    ''</summary>
    ''' <summary>
    ''お届け通知はがき使用区分(コードマスタから)
    ''</summary>

    ''' <summary>
    ''お届け完了メール利用区分(コードマスタから)
    ''</summary>

    ''' <summary>
    ''元着払い種別(コードマスタから)
    ''</summary>

    ''' <summary>
    ''都道府県区分一覧(コードマスタから)
    ''</summary>

    '国際宅配物課税対象額
    '最大可能金額マスタ

    ''' <summary>
    ''確定運用
    ''</summary>

    ''' <summary>
    ''ラベル情報
    ''</summary>

    ''' <summary>
    ''厚さ区分一覧
    ''</summary>

    ''' <summary>
    ''サービス区分(速達・配達日指定)
    ''</summary>

    ''' <summary>
    ''災害対応運用フラグ
    ''</summary>

    ''' <summary>
    ''追跡No取込区分
    ''</summary>

    ''' <summary>
    ''郵便まとめ印字店舗コード
    ''</summary>

    ''' <summary>
    ''印字設定マスタ
    ''</summary>

    ''' <summary>
    ''T021Zipデータテーブル
    ''</summary>

    ''' <summary>
    ''JIS 5桁コード
    ''</summary>

    ''' <summary>
    ''JIS 2桁コード
    ''</summary>


    ''' <summary>
    ''T070UnchinParamYubinデータテーブル
    ''</summary>

    ''' <summary>
    ''T070SigStgMst（厚さコード)データテーブル
    ''</summary>

    ''' <summary>
    ''T070MstConvrnCodデータテーブル(データ連携 J-Mailコード変換)
    ''</summary>

    ''' <summary>
    ''項目情報テーブル（固定パターン取込用）
    ''</summary>


    ''' <summary>
    ''T070ConveniCorp（コンビニ商社コード）
    ''</summary>

    ''' <summary>
    ''T070CvsHanbetsuMst  ファミマ・セブン・ローソン区別マスタ
    ''</summary>

    ''' <summary>
    ''利用会員連携設定
    ''</summary>

    ''' <summary>
    ''T070MstTaxRateKbnリスト
    ''</summary>

    ''' <summary>
    ''配達指定場所コード
    ''</summary>

    ''' <summary>
    ''T070SigStgMst（配送先コード)　楽天連携専用
    ''</summary>

    Private _CurrentYusoKosuSyuyakuNo As String = String.Empty
    Private _tmpSyuyakuNo As Integer = 0
    Private _isSyuyaku As Boolean = False

    ''' <summary>
    ''' Loads the master and code tables, takes the settings entered once for the batch from cls,
    ''' prepares the connection and runs the import, all before returning.
    ''' </summary>
    Public Sub New(ByVal argFilter As String, ByVal argFilePath As String, ByVal argDataType As String, ByVal cls As KakuniDefData, ByVal argStatusBar As waitingForm, ByRef SyoriNo As Integer, ByRef ai_flg As Integer, ByVal argStartMode As Integer)
        WriteTraceLog.WriteTraceLog("取込処理", "処理開始")
        m_Form_Status = argStatusBar
        m_startMode = argStartMode
        m_argFilter = argFilter
        m_argPath = argFilePath
        m_argDataType = argDataType
        m_argHassouYMD = cls.pHaso_date
        m_argSyukkaYMD = cls.pShukka_date
        m_argToutyakuYMD = cls.pTochaku_date
        ' Every Shared table below is overwritten by each new instance, so the tables from the
        ' most recent construction apply to every instance.
        m_dtPodStg = T070PodStg.GetPodStgList()
        m_dtAirportData = T021Airport.GetT021AirportData()
        m_drUsrLinMst = T070UsrLinMst.FindByPrimaryKey()
        m_dtExciseRate = T021ExciseRate.GetTaxRate()
        m_dtConvrnDlvCla = T070MstConvrnDlvCla.GetMstConvrnDlvClaData(m_argFilter, "")
        ' Only the first two characters of the data type are compared, after trimming. "3" becomes
        ' "3 " and then "3", so it matches. "31" stays "31" and does not match. Nothing becomes "
        ' " and then "", which does not match.
        If Core.ReplaceNullValueAsString(m_argDataType, String.Empty).PadRight(2).Substring(0, 2).Trim() = "3" Then
            ' m_dtCliMst is Shared and is only loaded for type "3", so for other types it keeps
            ' whatever an earlier instance loaded.
            m_dtCliMst = T070CliMst.FindByPrimaryKey(String.Empty)
        End If

        Dim labelColumns() As String
        Dim conditions As Dictionary(Of String, Object)
        Dim loginGroupId As String
        Dim loginUserId As String = SystemContext.LoginUserID
        loginGroupId = SystemContext.LoginGroupID
        branch_kokyaku_key_cd = String.Empty
        branchshop = String.Empty
        branch_kokyaku_key_cd = Core.ReplaceNullValueAsString(m_drUsrLinMst("branch_kokyaku_key_cd"), String.Empty)
        branchshop = Core.ReplaceNullValueAsString(m_drUsrLinMst("branchshop_kbn"), String.Empty)
        m_dtCliMstKokyaku = T070CliMst.GetBranchKokyakuByID(branch_kokyaku_key_cd, loginUserId, loginGroupId, "1", Nothing)
        m_RpsSitenrenkei = T070MemberLinDic.GetMemberLinDic(SystemContext.ComMemberID, SystemContext.ComPcID, SystemContext.LoginUserID)
        ' This needs GetMemberLinDic to return a row. A DBNull value in siten_ren_kahi_kbn becomes
        ' an empty string through ToString.
        m_RpsSitenrenkei_kbn = m_RpsSitenrenkei("siten_ren_kahi_kbn").ToString()
        ' These three tables start empty for every import and are Shared by all instances.
        m_hDpcPlnTrxHerData1 = New Hashtable()
        m_hDpcPlnTrxHerData2 = New Hashtable()
        m_hDpcPlnTrxHerData3 = New Hashtable()
        m_MstConvrnCodData = T070MstConvrnCod.GetMstConvrnCodData(m_argFilter, "")
        m_AuxItemDataTable = SelectInOutBTbl("1")
        m_Atsusa = T070SigStgMst.GetCodeList("65")
        ' These shared lookups are reset so that no table left by an earlier import is reused in
        ' this one.
        m_hZipCd = Nothing
        m_hJisCd = Nothing
        m_hJisCdK = Nothing
        m_hUnchinParamYubin = Nothing
        m_hSizeKbnList = GetCodeList_Size("01")
        m_hSizeKbnList_child = GetCodeList_Size("02")
        m_hSizeKbnList_reito = GetCodeList_Size("03")
        m_hHaitatsushiteiZonKbnList = GetCodeList2("配達時間帯区分")
        m_hHaitatsushiteiZonKbnYList = GetCodeList("配達時間帯区分（郵便）")
        m_hTodokeHagakiKbnList = GetCodeList("お届け通知はがき使用区分")
        m_hTodokeMailKbnList = GetCodeList("お届け完了メール利用区分")
        m_hMotochakuSbtList = GetCodeList("元／着払い種別")
        m_hTodofukenList = GetCodeList("都道府県区分")
        m_hAtsusaKbnList = GetCodeList("商品厚さ区分")
        m_AddServiceKbnList = GetCodeList_AddService("速達・配達日指定種別")
        m_TaxRateKbnList = GetCodeList3("消費税率区分")
        m_YuMailMatomePrintNo = T070SigStgMst.GetCodeList("68")

        Dim memberFarDic As DataTable
        Dim memberInfo As DataRow
        Dim printData As T070DpcPlnTrxHer.T070DpcPlnTrxData = Nothing
        printData.Head.com_member_id = SystemContext.ComMemberID
        printData.Head.com_pc_id = SystemContext.ComPcID
        printData.Head.login_user_id = SystemContext.LoginUserID
        m_PrtLblCnfMstData = T070PrtLblCnfMst.GetPrintNoData(printData, String.Empty)
        m_ConveniCorp = T070SigStgMst.GetCodeList("74")
        m_CvsHanbetsuMst = T070SigStgMst.GetCodeList("79")
        m_hShinainshizeiKingaku = GetSigStgKingakuList("13")
        m_hShinasokinAmn = GetSigStgKingakuList("14")
        m_hMaxKingaku = GetSigStgList("56")
        memberFarDic = T070MemberFarDic.SelectMemberFarDicData(SystemContext.ComMemberID, SystemContext.ComPcID, SystemContext.LoginUserID)
        If memberFarDic IsNot Nothing AndAlso memberFarDic.Rows.Count > 0 Then
            ' Confirmed operation is on only when opt_fix_dat_kbn is "1"; a null is read as "0".
            ' When no row is found, the Shared value from an earlier instance is kept.
            m_KakuteiUnyou = Core.ReplaceNullValueAsString(memberFarDic.Rows(0)("opt_fix_dat_kbn"), "0").Equals("1")
        End If

        m_argYubinCd = cls.pYubinKbn_cd.Trim()
        Dim shitenMemberCd As String
        Dim selValue As Integer = cls.pYubinKbn_sel
        ' Each batch selection arrives as an Integer. Any value that does not convert to
        ' DataConvertType falls back to Setting. The same rule applies to every selection below.
        If Not ConvertStringToEnumeration(Of DataConvertType)(selValue.ToString(), m_Yubin_sel) Then
            m_Yubin_sel = DataConvertType.Setting
        End If
        m_argHoreiCd = cls.pHoreiKbn_cd.Trim()
        selValue = cls.pHoreiKbn_sel
        If Not ConvertStringToEnumeration(Of DataConvertType)(selValue.ToString(), m_Horei_sel) Then
            m_Horei_sel = DataConvertType.Setting
        End If
        m_argMotochakuCd = MotoChakuDaibikiType.None
        ' A code that fails to parse leaves the collection type at None.
        If Not ConvertStringToEnumeration(Of MotoChakuDaibikiType)(cls.pMotochakuKbn_cd, m_argMotochakuCd) Then
            m_argMotochakuCd = MotoChakuDaibikiType.None
        End If
        selValue = cls.pMotochakuKbn_sel
        If Not ConvertStringToEnumeration(Of DataConvertType)(selValue.ToString(), m_Motochaku_sel) Then
            m_Motochaku_sel = DataConvertType.Setting
        End If
        m_argKakitomeCd = cls.pKakitomeKbn_cd.Trim()
        selValue = cls.pKakitomeKbn_sel
        If Not ConvertStringToEnumeration(Of DataConvertType)(selValue.ToString(), m_Kakitome_sel) Then
            m_Kakitome_sel = DataConvertType.Setting
        End If
        m_argHaisou = cls.pHaiso_cd.Trim()
        selValue = cls.pHaiso_sel
        If Not ConvertStringToEnumeration(Of DataConvertType)(selValue.ToString(), m_argHaisouKbn) Then
            m_argHaisouKbn = DataConvertType.Setting
        End If
        m_FrzUtlPbyFlg = SystemContext.MemberDic.FrzUtlPbyFlg.Equals("1")
        ' These defaults stand unless start mode 1 or 2 replaces them, and they replace the field
        ' initializer ",,".
        m_argSakiMemberCd = String.Empty
        m_argSakiMember_sel = DataConvertType.NonSelect
        m_ShitenRenkei = Nothing
        If m_startMode = 1 Then
            m_argSakiMemberCd = cls.pSakiMember_cd
            m_argSakiMember_sel = DataConvertType.Setting
            selValue = cls.pSakiMember_sel
            If Not ConvertStringToEnumeration(Of DataConvertType)(selValue.ToString(), m_argSakiMember_sel) Then
                m_argSakiMember_sel = DataConvertType.Setting
            End If
            If Not m_argSakiMemberCd.Equals(String.Empty) Then
                ' In start mode 1, the target member code must hold "member,pc" with at least one
                ' comma. For example, "123,45" splits into "123" and "45". A code without a comma
                ' makes index 1 fail. The target member's flag then replaces the logged-in
                ' member's flag read above.
                m_FrzUtlPbyFlg = T070MemberDic.GetFrzUtlPbyFlg(m_argSakiMemberCd.Split(","c)(0), m_argSakiMemberCd.Split(","c)(1))
            End If
        End If
        If m_startMode = 2 Then
            ' In start mode 2, the commas are removed instead of split, so "123,45" becomes
            ' "12345" for the branch link lookup.
            shitenMemberCd = cls.pSakiMember_cd.Replace(",", String.Empty)
            m_ShitenRenkei = LabelPrintQueries.GetShitenRenkeiPrm(shitenMemberCd)
            m_argSakiMember_sel = DataConvertType.Setting
            selValue = cls.pSakiMember_sel
            If Not ConvertStringToEnumeration(Of DataConvertType)(selValue.ToString(), m_argSakiMember_sel) Then
                m_argSakiMember_sel = DataConvertType.Setting
            End If
        End If
        selValue = cls.pHaso_sel
        If Not ConvertStringToEnumeration(Of DataConvertType)(selValue.ToString(), m_Hassou_sel) Then
            m_Hassou_sel = DataConvertType.Setting
        End If
        selValue = cls.ShipmentSelection
        If Not ConvertStringToEnumeration(Of DataConvertType)(selValue.ToString(), m_Syukka_sel) Then
            m_Syukka_sel = DataConvertType.Setting
        End If
        selValue = cls.pTochaku_sel
        If Not ConvertStringToEnumeration(Of DataConvertType)(selValue.ToString(), m_Toutyaku_sel) Then
            m_Toutyaku_sel = DataConvertType.Setting
        End If
        If m_Shiteibasyo_cd Is Nothing Then
            m_Shiteibasyo_cd = T070CodMst.GetCodeListAll("配達指定場所コード区分")
        End If
        If m_ShiteibasyoChime_cd Is Nothing Then
            m_ShiteibasyoChime_cd = T070CodMst.GetCodeListAll("チャイム区分")
        End If
        ' This table is Shared, so it is loaded once and kept for later imports in the same
        ' process. By contrast, m_Shiteibasyo_cd and m_ShiteibasyoChime_cd are instance fields, so
        ' they are always Nothing at this point and are reloaded for every import.
        If m_RakutenShiteibasyo_Exchange_cd Is Nothing Then
            m_RakutenShiteibasyo_Exchange_cd = T070SigStgMst.GetCodeList("86")
        End If
        ' m_DataAccess has to be connected here, before the import list tables are cleared below.
        Initialize()
        originalDataString = New List(Of String)()
        ' Room is reserved for three sheet names up front.
        exceptionItems = New Dictionary(Of String, List(Of Integer))(3)
        memberInfo = T070MemberDic.GetCurrentComMemberInfo()
        If memberInfo IsNot Nothing Then
            CanImportTsuisekiNo = Core.ReplaceNullValueAsString(memberInfo("NumWthYuhMalUtlPbyFlg"), String.Empty).Trim().Equals("1")
            ' The tracking number import flag is only refreshed when member info exists. Otherwise
            ' the Shared value from an earlier instance remains, and CanImportTsuisekiNo stays
            ' False.
            tsuiseki_no_torikomi_flg = "0"
            If m_drUsrLinMst IsNot Nothing Then
                tsuiseki_no_torikomi_flg = DBHelper.GetString(m_drUsrLinMst("tsuiseki_no_torikomi_flg"))
            End If
        End If
        todokeNameProrateList = Nothing
        todokeAddressProrateList = Nothing
        goiraiNameProrateList = Nothing
        goiraiAddressProrateList = Nothing
        _entityService = New FileOutEntity()
        labelColumns = New String() {"comprint_no", "yobi3_kbn", "yobi4_kbn", "yobi6_kbn", "convenience_uketori_kbn", "ittai_picking_kbn", "ittai_paid_kbn"}
        conditions = New Dictionary(Of String, Object)()
        conditions.Add("com_member_id", SystemContext.ComMemberID)
        conditions.Add("com_pc_id", SystemContext.ComPcID)
        conditions.Add("login_group_id", SystemContext.LoginGroupID)
        conditions.Add("login_user_id", SystemContext.LoginUserID)
        ' When the label settings lookup fails, m_LabelData is Nothing, so code that reads it must
        ' check for Nothing.
        If Not _entityService.Find("T070PrtLblCnfMst", labelColumns, conditions, Nothing, m_LabelData, "") Then
            m_LabelData = Nothing
        End If
        ' The handler has to be attached before ProcessStart runs. Its Finally closes the waiting
        ' form, which raises FormClosed, and that is the only place SubClosed gets the chance to
        ' show the summary.
        AddHandler m_Form_Status.FormClosed, AddressOf SubClosed
        ' The login user's header and body rows left in the import list tables from a previous
        ' run are deleted (body first, found through the header) before this run adds its own.
        _entityService.Del_T070ImpListBody(m_DataAccess)
        _entityService.Del_T070ImpListHeader(m_DataAccess)
        ' The whole import runs inside the constructor and finishes before the constructor
        ' returns.
        ProcessStart()
        WriteTraceLog.WriteTraceLog("取込処理", "処理終了")
    End Sub

    Private Sub SubClosed(ByVal sender As Object, ByVal e As EventArgs)
        ' When CancelFlg is set, closing the waiting form shows no summary and leaves the owner
        ' form open.
        If CancelFlg Then
            Return
        End If
        Dim resultForm As ImportResultForm
        Dim resultParams As Hashtable
        ' showResult is never set to False here, so the summary is always shown unless CancelFlg
        ' is set.
        Dim showResult As Boolean = True
        resultParams = New Hashtable()
        resultParams.Add("RECORD_COUNT", m_Data_Cnt)
        resultParams.Add("IMPORT_COUNT", m_Normal_Cnt)
        ' ERROR_COUNT is filled from m_Warning_Cnt.
        resultParams.Add("ERROR_COUNT", m_Warning_Cnt)
        ' Records not imported are derived from the two counts, not counted directly. For example,
        ' 120 read and 117 imported gives 3 not imported, whatever the warning count is.
        resultParams.Add("NOT_IMPORT_COUNT", m_Data_Cnt - m_Normal_Cnt)
        resultParams.Add("SYORI_NO", m_argSyoriNo)
        ' 呼び出し元 (piImportCnt) へ件数を渡す。画面はこの後閉じられ、New はまだ戻っていない
        m_Form_Status.m_OwnerForm._piImportCnt = m_Normal_Cnt
        If showResult Then
            resultForm = New ImportResultForm(m_argFilter, resultParams)
            resultForm.ShowDialog()
            ' ShowDialog blocks, so the owner form closes only after the summary dialog is
            ' dismissed. The close is posted: while the waiting dialog is still modal the owner
            ' is disabled, and Mono ignores a close of a disabled form.
            m_Form_Status.m_OwnerForm.BeginInvoke(New MethodInvoker(AddressOf m_Form_Status.m_OwnerForm.Close))
        End If
    End Sub

    ''' <summary>
    ''' Errors are reported in a message box and not rethrown, and the Finally always closes the
    ''' waiting form, whatever the outcome.
    ''' </summary>
    Public Sub ProcessStart()
        ' The library default encoding is switched to Unicode for the duration of the import, and
        ' back in the Finally, also after a failure.
        LpcString.DefaultEncoding = Encoding.Unicode
        Try
            LocalConnectionUtility.SetLocalDataAccessProperty()
            NumberingAccessor = LocalConnectionUtility.GetLocalDataAccess()
            If Not GetData() Then
                ' m_message has no initializer, and in Visual Basic Nothing compares equal to
                ' String.Empty. So if GetData fails without setting a message, the generic error
                ' is shown.
                If m_message = String.Empty Then
                    MessageBox.Show(MessageManger.GetMessage("E0742019013", New String() {}), "エラー", MessageBoxButtons.OK, MessageBoxIcon.Hand)
                Else
                    MessageBox.Show(m_message, "エラー", MessageBoxButtons.OK, MessageBoxIcon.Hand)
                End If
            End If
        Catch ex As Exception
            MessageBox.Show(MessageManger.GetMessage("E0742019013", New String() {}), "エラー", MessageBoxButtons.OK, MessageBoxIcon.Hand)
            Return
        Finally
            LpcString.DefaultEncoding = Encoding.Default
            CloseListAccessor()
            ' The accessor is Nothing here when GetLocalDataAccess failed before it was assigned.
            If NumberingAccessor IsNot Nothing Then
                NumberingAccessor.Close()
                NumberingAccessor.Dispose()
                NumberingAccessor = Nothing
            End If
            ' Control.Invoke runs CloseAction on the thread that owns the owner form and waits
            ' until it finishes. Closing the waiting form raises FormClosed and with it the
            ' summary.
            Dim closeDelegate As New DialogAction(AddressOf CloseAction)
            Dim ownerForm As DataImportExportForm = m_Form_Status.m_OwnerForm
            ownerForm.Invoke(closeDelegate, New Object() {""})
            CloseAction("")
            GC.Collect()
        End Try
    End Sub

    ''' <summary>
    ''' Closing the form raises FormClosed, so SubClosed runs as part of this call.
    ''' </summary>
    Private Sub CloseAction(ByVal obj As Object)
        m_Form_Status.Close()
        m_Form_Status.Dispose()
    End Sub

    Private Sub FullAction(ByVal full As Object)
        m_Form_Status.FullRecord = full
    End Sub

    Private Sub ReadAction(ByVal read As Object)
        m_Form_Status.ReadRecord = read
    End Sub

    ''' <summary>
    ''' Must run before anything uses m_DataAccess. The constructor calls it before the import list
    ''' tables are cleared.
    ''' </summary>
    Private Sub Initialize()
        m_DataAccess = DataAccess.GetInstance()
        m_DataAccess.Connect()
    End Sub

End Class
