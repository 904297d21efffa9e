' Holds the configuration, code tables and shared lookup state for a file-conversion class, plus
' its two constructors and one count property. The shared constructor runs once, before the type
' is first used. It clears every cached table, builds the read-only zip/telephone pattern list and
' the date-format list, and reads one setting into a decimal limit. Each instance constructor then
' resets the per-run prorate lists, their flags and the four counters, so a new instance starts
' from zero. The cached tables are Shared and only the shared constructor clears them, so data
' loaded during one conversion stays visible to every later instance in the process.
Option Explicit On

Imports System.Text
Imports System.Globalization
Imports Byd.Connection
Imports Microsoft.Office.Interop
Imports System.Collections.ObjectModel

Imports ActiveReports
Imports ActiveReports.Document
Imports ActiveReports.Export
Imports ActiveReports.Export.Pdf
Imports System.Drawing.Printing
Imports ActiveReports.Serialization

Imports jp.pelrora.LabelPrintClient
Imports jp.pelrora.LabelPrintClient.Z01I01V01
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Constants
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Biz
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Utility
Imports jp.pelrora.LabelPrintClient.Z01I01V01.FileFormatConvert
Imports jp.pelrora.LabelPrintClient.Z01I01V01.DBCommon

Imports jp.pelrora.LabelPrintClient.Z01I01V01.Entity

''' <summary>
''' 入力ファイル、出力ファイルの形式に合わせて変換する部分
''' </summary>
Partial Public Class COM_FILE_CONVERT

#Region " 定数、グローバル変数宣言 "

    ''' <summary>共通 定数定義 業種区分</summary>
    Private Const m_CST_gyosyu_KBN = "F1"                '業種区分

    ''' <summary>カート取得数量</summary>
    Private Const m_CST_kamotsuGk As Integer = 300000

    ''' <summary>
    ''' Single-letter marker for a data error; compare it as a string, since it is typed String
    ''' rather than Char.
    ''' </summary>
    Private Const m_CST_DataError As String = "E"
    ''' <summary>
    ''' The full-width form is the Unicode ideographic space U+3000, and the next constant is the
    ''' ASCII space; the pair lets code treat both widths of space alike.
    ''' </summary>
    Private Const m_CST_FULL_Space As Char = ChrW(&H3000)
    Private Const m_CST_HALF_Space As Char = " "c
    Private Const m_CST_MMDD_MON As Integer = 3

    ''' <summary>
    ''' Filter kinds are the strings "1" to "6", so they must be compared as text: the integer 1
    ''' does not match, and neither does a padded "01".
    ''' </summary>
    Public Const FILTER_SBT_HASSOU_YOTEI As String = "1"
    Public Const FILTER_SBT_HASSOU_RIREKI As String = "2"
    Public Const FILTER_SBT_KOKYAKU As String = "3"
    Public Const FILTER_SBT_SHOHIN As String = "4"
    Public Const FILTER_SBT_KIJI As String = "5"
    Public Const FILTER_SBT_TODOKE_GROUP As String = "6"

    ''' <summary>
    ''' Two conversion-cardinality codes, "1" for one-to-many and "2" for one-to-one; they share
    ''' digits with the filter kinds above, so always compare against the named constant of the
    ''' right group.
    ''' </summary>
    Public Const CONVERT_ONE_TO_MANY As String = "1"
    Public Const CONVERT_ONE_TO_ONE As String = "2"

    ''' <summary>
    ''' Exchange kinds reuse "1" and "2" as well; the value alone does not tell which group a code
    ''' belongs to.
    ''' </summary>
    Public Const EXCHANGE_SBT_CODE As String = "1"
    Public Const EXCHANGE_SBT_JURYO_KOSU As String = "2"

    ''' <summary>
    ''' Data-type codes are two-digit, zero-padded strings, so "1" does not equal
    ''' DATA_TYPE_CHARACTER and input must keep the leading zero.
    ''' </summary>
    Public Const DATA_TYPE_CHARACTER As String = "01"
    Public Const DATA_TYPE_NUMBER As String = "02"
    Public Const DATA_TYPE_DATE As String = "03"

    ''' <summary>
    ''' Size categories follow the same two-digit padded form ("01" to "03") as the data-type codes,
    ''' so a value taken from either group can look like one from the other.
    ''' </summary>
    Public Const COM_SIZE_KBN_NORMAL As String = "01"
    Public Const COM_SIZE_KBN_CHILLED As String = "02"
    Public Const COM_SIZE_KBN_FREEZING As String = "03"

    ''' <summary>
    ''' Transfer data types are three-digit strings; four of them run from "001" to "004", and the
    ''' master-data code "901" sits apart from that range.
    ''' </summary>
    Public Const TRAN_DATA_TYPE_YUPACK_YOYAKU As String = "001"
    Public Const TRAN_DATA_TYPE_YUPACK_KAKUTEI As String = "002"
    Public Const TRAN_DATA_TYPE_YUBIN_OHGUCHI As String = "003"
    Public Const TRAN_DATA_TYPE_YUPACK_CIFOR As String = "004"
    Public Const TRAN_DATA_TYPE_MASTER_DATA As String = "901"

    ''' <summary>
    ''' Ten mail kinds take the single characters "0" through "9", one per digit, so any
    ''' one-character digit string falls in this set.
    ''' </summary>
    Public Const YUBIN_SBT_YUPACK As String = "0"
    Public Const YUBIN_SBT_YUMAIL As String = "1"
    Public Const YUBIN_SBT_STANDARD_TEIKEI As String = "2"
    Public Const YUBIN_SBT_STANDARD_TEIKEIGAI As String = "3"
    Public Const YUBIN_SBT_JIKANTAI_SHITEI_YUBIN As String = "4"
    Public Const YUBIN_SBT_POSPACKET As String = "5"
    Public Const YUBIN_SBT_ATENA_LABEL As String = "6"
    Public Const YUBIN_SBT_JIKANSITEI_TEIKEI As String = "7"
    Public Const YUBIN_SBT_JIKANSITEI_TEIKEIGAI As String = "8"
    Public Const YUBIN_SBT_YUPACKET As String = "9"

    ''' <summary>
    ''' Four states for the input-assist classification, "0" to "3"; the shared field
    ''' m_input_hojo_kbn starts at "0", which is INPUT_HOJO_KBN_OK.
    ''' </summary>
    Private Const INPUT_HOJO_KBN_OK As String = "0"
    Private Const INPUT_HOJO_KBN_ERROR_NON_UPDATE As String = "1"
    Private Const INPUT_HOJO_KBN_ERROR_MUST_UPDATE As String = "2"
    Private Const INPUT_HOJO_KBN_AFTER_UPDATE As String = "3"

    ''' <summary>
    ''' Fixed lower bound of 12 for a record's length, kept as an Integer constant.
    ''' </summary>
    Private Const RECORD_MIN_LENGTH As Integer = 12

#Region " Private, Protect, Public変数定義 "

#Region " Private変数定義 "

    ''' <summary>エラーリストアクセサ</summary>
    Dim ErrorListAccessor As DataAccess    ' エラーリスト情報の処理先DB操作用

    ''' <summary>番号送番管理アクセサ</summary>
    Dim NumberingAccessor As DataAccess

#End Region

#Region " Protect変数定義 "

    ''' <summary>データアクセス共通アクセサ</summary>
    Private m_DataAccess As DataAccess


    ''' <summary>変換条件ファイルフィルター</summary>
    Dim m_argFilter As String               '変換条件ファイルフィルター

    ''' <summary>ファイルパス</summary>
    Dim m_argPath As String                 'ファイルパス
    ''' <summary>データコード</summary>
    ''' <remarks>データコード</remarks>
    Dim m_argDataCD As String               'データコード
    ''' <summary>レコード長</summary>
    ''' <remarks>レコード長 (フラットファイル時)</remarks>
    Dim m_argRec_Len As Long                'レコード長
    ''' <summary>シート名</summary>
    ''' <remarks>シート名(EXCELファイル時)</remarks>
    Dim m_argSheet_Nm As String             'シート名(EXCELファイル時)
    ''' <summary>データ項目属性</summary>
    ''' <remarks>データ項目属性</remarks>
    Dim m_argData_Type As String            'データ属性
    ''' <summary>ヘッダー行有無</summary>
    ''' <remarks>ヘッダー行の有無を指定する</remarks>
    Dim m_argHeader_Umu As String           'ヘッダー行有無
    ''' <summary>ヘッダーによる項目行数</summary>
    ''' <remarks>項目＝値があるヘッダー行の数</remarks>
    Dim m_argColheader_Line_Cnt As Integer 'ヘッダーによる項目行数
    ''' <summary>固定長データ開始位置</summary>
    ''' <remarks>固定長データのデータ開始位置を指定する</remarks>
    Dim m_argKotei_Pos As Long              '固定長データ開始位置
    ''' <summary>固定長データのレコード長</summary>
    ''' <remarks>固定長データ内の1レコード長を指定する</remarks>
    Dim m_argKotei_Len As Long              '固定長データレコード長
    ''' <summary>繰り返し単位となるレコード数</summary>
    ''' <remarks>繰り返し単位となるレコード数を指定する</remarks>
    Dim m_argKotei_Reccnt As Long           '繰り返し単位となるレコード数
    ''' <summary>繰り返し単位となる項目数</summary>
    ''' <remarks>繰り返し単位となる項目数を指定する</remarks>
    Dim m_argKotei_Itemcnt As Long          '繰り返し単位となる項目数
    ''' <summary>レコードレベル項目名</summary>
    ''' <remarks>繰り返しデータのレコード区分必須項目の名称を指定する</remarks>
    Dim m_argRec_Pos As Long                'レコードレベル項目名
    ''' <summary>レコード区分バイト長</summary>
    ''' <remarks>繰り返しデータ内のレコード区分必須項目の長さを指定する</remarks>
    Dim m_argRec_Kblen As Long              'レコード区分バイト長
    ''' <summary>ヘッダーレコードのレコード区分キー値</summary>
    ''' <remarks>繰り返しデータ内のヘッダーレコード必須項目の値を指定する</remarks>
    Dim m_argRech_Kbn As String             'ヘッダーレコードのレコード区分キー値
    ''' <summary>ボディーレコードのレコード区分キー値</summary>
    ''' <remarks>繰り返しデータ内のボディーレコード必須項目の値を指定する</remarks>
    Dim m_argRecb_Kbn As String             'ボディーレコードのレコード区分キー値
    ''' <summary>ヘッダーレコードのデータ項目群</summary>
    ''' <remarks>ヘッダー部の項目群を返す</remarks>
    Dim m_argData_Form As String            'ヘッダーレコードのデータ項目群
    ''' <summary>ボディーレコードのデータ項目群</summary>
    ''' <remarks>ボディー部の項目群を返す</remarks>
    Dim m_argData_Ptn As String             'ボディーレコードのデータ項目群
    ''' <summary>ボディーレコードのデータ項目群(項目)</summary>
    ''' <remarks>ボディー部の項目群を返す</remarks>
    Dim m_argData_Ptn_field As String       'ボディーレコードのデータ項目群(項目)
    ''' <summary>データ項目属性</summary>
    ''' <remarks>データ項目属性</remarks>
    Dim m_argDataType As String      '項目属性

    '2010/07/15 add ------
    '------

    Dim m_message As String                 '複数メッセージ用

    ''' <summary>改行コード判別</summary>
    Dim m_Kaigyo_Kbn As String

    ''' <summary>
    ''' VB identifiers ignore case, so this field, m_argData_Type and m_argDataType are distinct
    ''' only because of the "arg" prefix and the underscore, and each holds its own value.
    ''' </summary>
    Dim m_Data_type As String

    Dim m_argKugiri As String

    Dim m_argKakomi As String

    Dim m_argKaigyo As String

    '2011/02/05 add -
    '-

    ''' <summary>ヘッダー配列</summary>
    Dim arrPosInfo As System.Collections.ArrayList



    '2010/08/06 add ------
    ''' <summary>Excel操作インターフェイス</summary>
    ''' <remarks>モジュール内で利用できるようにインスタンス変数を定義
    ''' コンストラクタでNewオペレータ可能（GC処理）</remarks>
    Private WithEvents xlsCreater As Excel.Application

    '------

    ''' <summary>振り分けで指定した採番年月日</summary>
    ''' <remarks>validation処理で利用するため</remarks>
    Dim m_argSyoriNo As Integer


    '2010/08/19 add -----------
    'validation対応追加
    ''' <summary>チェック用（実際の更新レコード作成時に使う）</summary>
    Dim ItemDataTable_checktable_org As System.Data.DataTable

    ''' <summary>データ変換項目検査処理輸送種別</summary>
    Dim yubinShubetsuTransKubun As YubinShubetsuTransmissionType

    ''' <summary>
    ''' Private weight-unit setting for this instance; it is not Shared, unlike the lookup tables
    ''' below.
    ''' </summary>
    Private weightUnit As WeightUnitType

    '2010/11/09 add -----
    ''' <summary>取込み方法（Falseの場合手動）</summary>
    Dim useImportCondition As Boolean
    '-----

#End Region

    ''' <summary>配達先住所追加按分（都道府県 改行までにデータがなくヘッダーブレークしない場合の処理用）</summary>
    'ADD 2011/02/15 -----
    Dim todokeAddressProrateList As IEnumerable(Of String)
    ''' <summary>
    ''' The name and address lists are all cleared to Nothing by the instance constructor, so code
    ''' reading them must handle Nothing before enumerating.
    ''' </summary>
    Dim todokeNameProrateList As IEnumerable(Of String)
    Dim goiraiAddressProrateList As IEnumerable(Of String)
    Dim goiraiNameProrateList As IEnumerable(Of String)
    Dim kokyakuAddressProrateList As IEnumerable(Of String)
    Dim kokyakuNameProrateList As IEnumerable(Of String)

    Dim todokeAddressProrateListF As Boolean
    Dim goiraiAddressProrateListF As Boolean
    Dim kokyakuAddressProrateListF As Boolean
    '-----


    ''' <summary>集計重量（基本重量と蓋の重量の和）真の値</summary>
    Private m_keisanjuryo_now As Double
    ''' <summary>集計重量（基本重量と蓋の重量の和）の合計</summary>
    Private m_keisanjuryo_sum As Double
    ''' <summary>集計重量（基本重量と蓋の重量の和）を合計する為のフラグ</summary>
    Private m_keisanjuryo_sum_flg As Boolean

    ''' <summary>個口計算の為の真の重量値</summary>
    Private m_koku_keisanjuryo_now As Double
    ''' <summary>個口計算の為の重量合計値</summary>
    Private m_koku_keisanjuryo_sum As Double

    ''' <summary>明細数_輸送個数値入りフラグ</summary>
    Private m_meisai_sum_kosu_flg As Boolean
    ''' <summary>明細数_重量値入りフラグ</summary>
    Private m_meisai_sum_juryo_flg As Boolean

#End Region



    'ADD 2010/09/09 start
    'ADD 2010/09/09 end
    'ADD 2010/10/29 start
    '項目値が不正なレコード数

    '2013/05/09 add
    '重量・種数・個口数の金額更新フラグ (新規のみ更新以外は更新しない)
    '-

    ''' <summary>起動身元（トップ）</summary>
    Private m_Form_Status As waitingForm


#Region " Public変数定義 "

    ''' <summary>発送日変換方法</summary>
    Dim m_Hassou_sel As DataConvertType
    ''' <summary>出荷日変換方法</summary>
    Dim m_Syukka_sel As DataConvertType
    ''' <summary>到着日変換方法</summary>
    Dim m_Toutyaku_sel As DataConvertType
    ''' <summary>郵便種別変換方法</summary>
    Dim m_Yubin_sel As DataConvertType
    ''' <summary>包裹種別変換方法</summary>
    Dim m_Horei_sel As DataConvertType
    ''' <summary>元着種別</summary>
    Dim m_argMotochakuCd As MotoChakuDaibikiType '元着種別
    ''' <summary>元着種別変換方法</summary>
    Dim m_Motochaku_sel As DataConvertType
    ''' <summary>書留種別変換方法</summary>
    Dim m_Kakitome_sel As DataConvertType
    ''' <summary>
    ''' Instance-level conversion-method settings, like the other DataConvertType fields above, so
    ''' each instance carries its own choice.
    ''' </summary>
    Dim m_argHaisouKbn As DataConvertType
    Dim m_argSakiMember_sel As DataConvertType

    'ADD 2010/08/06 -----↓

    'ADD 2010/08/09 -----↓
    Dim originalDataString As List(Of String)
    ''' <summary>
    ''' Keyed by string to lists of integers; reading a key that was never added through the
    ''' Dictionary indexer throws KeyNotFoundException, so use TryGetValue or ContainsKey for keys
    ''' that may be absent.
    ''' </summary>
    Dim exceptionItems As Dictionary(Of String, List(Of Integer))
    'ADD 2010/08/09 -----↑

#End Region

#End Region

#Region " Public Function "

    ''' <summary>入力レイアウトの設定</summary>
    Private _entityService As FileOutEntity

#End Region

#Region " Private Function "

    'ADD 2010/05/08 START
    ''' <summary>入力元ファイルのエンコーディング</summary>
    Private enc As Encoding
    ''' <summary>
    ''' Defaults to False because the constructors never assign it.
    ''' </summary>
    Private deleteFile As Boolean

    ''' <summary>データ内で使用した括弧の種類を示す値</summary>
    Private _bracketType As BracketType
    'ADD 2010/05/08 END

    '<henkan>
    Dim keyTable As DataTable
    ''' <summary>
    ''' A single row from keyTable is held at instance level, so it stays set between calls until it
    ''' is reassigned.
    ''' </summary>
    Dim keyrow As DataRow
    '</henkan>

#End Region

    ''' <summary>
    ''' Assigned only in the shared constructor; ReadOnlyCollection prevents adding or removing
    ''' entries through this field.
    ''' </summary>
    Private Shared ReadOnly _SpecialPatternList As ReadOnlyCollection(Of ValueSet(Of SpecialPatternType, String, String))
    Private Shared ReadOnly _DateFormatItemList As ReadOnlyCollection(Of ValueSet(Of String, String, String))
    ''' <summary>
    ''' ReadOnly fixes only the field reference: the string array behind it is still an array,
    ''' exposed here as IEnumerable.
    ''' </summary>
    Private Shared ReadOnly _dateFormatArray As IEnumerable(Of String)
    Private Shared ReadOnly _correctCodeArray As IEnumerable(Of String)
    ''' <summary>
    ''' Not ReadOnly and nullable: Nothing means the setting was absent or its text did not parse,
    ''' and otherwise it holds the parsed limit.
    ''' </summary>
    Private Shared DaibikiShinadaiMatomeLimit As Decimal?

    ''' <summary>
    ''' A ReadOnly instance field can be assigned only in a constructor or in its declaration; the
    ''' instance constructor shown never assigns this one or databaseItemName, so they stay False
    ''' and Nothing.
    ''' </summary>
    Private ReadOnly CanImportTsuisekiNo As Boolean
    Private ReadOnly databaseItemName As DataTable
    Private motochakudaibiki_flg As Boolean
    Private ImportTsuisekiNo As String()
    ''' <summary>
    ''' Per-instance tracking-number state, unlike the Shared tsuiseki_no_torikomi_flg, which every
    ''' instance shares.
    ''' </summary>
    Private TsuisekiNoIsNull As Boolean
    Private PodCrcUtlFlg As String

    ''' <summary>
    ''' Every Shared field from here on has one copy shared by all instances in the process. The
    ''' shared constructor clears them once, and the instance constructor does not reset them, so
    ''' values loaded by one conversion carry into the next.
    ''' </summary>
    Private Shared m_dtPodStg As DataTable
    Private Shared m_dtAirportData As DataTable
    Private Shared m_drUsrLinMst As DataRow
    Private Shared m_dtExciseRate As DataTable
    Private Shared m_dtConvrnDlvCla As DataTable
    Private Shared m_dtCliMst As DataTable
    Private Shared m_dtCliMstKokyaku As DataTable
    ''' <summary>
    ''' This field and branchshop are not set in the shared constructor, so they start as Nothing
    ''' rather than String.Empty; VB's "=" treats the two as equal, but String.IsNullOrEmpty or
    ''' .Length will behave differently.
    ''' </summary>
    Private Shared branch_kokyaku_key_cd As String
    Private Shared branchshop As String
    Private Shared BizEx As BizCommonEx
    Private Shared m_ShitenRenkei As Hashtable
    Private Shared m_hSizeKbnList As Hashtable
    Private Shared m_hSizeKbnList_child As Hashtable
    Private Shared m_hSizeKbnList_reito As Hashtable
    Private Shared m_hHaitatsushiteiZonKbnList As Hashtable
    Private Shared m_hHaitatsushiteiZonKbnYList As Hashtable
    Private Shared m_hTodokeHagakiKbnList As Hashtable
    Private Shared m_hTodokeMailKbnList As Hashtable
    Private Shared m_hMotochakuSbtList As Hashtable
    Private Shared m_hTodofukenList As Hashtable
    Private Shared m_hShinainshizeiKingaku As DataTable
    Private Shared m_hShinasokinAmn As DataTable
    Private Shared m_hMaxKingaku As Hashtable
    Private Shared m_IsShitenRenkei As Boolean
    Private Shared m_KakuteiUnyou As Boolean
    Private Shared m_LabelData As DataTable
    Private Shared m_MeisaiInputKbn As String
    Private Shared m_hAtsusaKbnList As Hashtable
    Private Shared m_AddServiceKbnList As Hashtable
    Private Shared m_FrzUtlPbyFlg As Boolean
    Private Shared tsuiseki_no_torikomi_flg As String
    Private Shared m_input_hojo_kbn As String
    Private Shared m_YuMailMatomePrintNo As DataTable
    Private Shared m_YuMailMatomeFlg As Boolean
    Private Shared m_PrtLblCnfMstData As DataTable
    Private Shared m_SyukasakiMitei As Boolean
    Private Shared m_hDpcPlnTrxHerData1 As Hashtable
    Private Shared m_hDpcPlnTrxHerData2 As Hashtable
    Private Shared m_hDpcPlnTrxHerData3 As Hashtable
    Private Shared m_hZipCd As Hashtable
    Private Shared m_hJisCd As Hashtable
    Private Shared m_hJisCdK As Hashtable
    Private Shared m_hUnchinParamYubin As Hashtable
    Private Shared m_Atsusa As DataTable
    Private Shared m_MstConvrnCodData As DataTable
    Private Shared m_AuxItemDataTable As DataTable
    Private Shared m_PrintData As DataTable
    Private Shared m_PrintDataParam As T070DpcPlnTrxHer.HeadRow
    ''' <summary>
    ''' The shared constructor does not assign this field, so until other code sets it, it holds
    ''' DateTime's default, DateTime.MinValue.
    ''' </summary>
    Private Shared m_NowDate As DateTime
    Private Shared m_ConveniCorp As DataTable
    ''' <summary>
    ''' The number is kept in two shared forms: a Decimal here and a String on the next line, both
    ''' cleared to zero or empty in the shared constructor.
    ''' </summary>
    Private Shared m_iKanriNo As Decimal
    Private Shared mt_KanriNo As String
    Private Shared bIttaiPick As Boolean
    Private Shared bIttaiPaid As Boolean
    Private Shared Nimotsuamt_Sum As Decimal
    Private Shared m_ConveniNullFlg As Boolean
    Private Shared m_CvsHanbetsuMst As DataTable
    Private Shared m_RakutenFlg As Boolean
    Private Shared m_YupaSandardFlg As Boolean
    Private Shared m_YupaSandardFlg2 As Boolean
    Private Shared m_RpsSitenrenkei As DataRow
    Private Shared m_RpsSitenrenkei_kbn As String
    Private Shared m_RakutenTsujoFlg As Boolean
    Private Shared m_TaxRateKbnList As Hashtable
    Private Shared m_TaxRateKbn_Def As String
    ''' <summary>
    ''' These two tables are instance fields placed among the Shared ones, so unlike their
    ''' neighbours each object gets its own copy.
    ''' </summary>
    Private m_Shiteibasyo_cd As DataTable
    Private m_ShiteibasyoChime_cd As DataTable
    Private Shared m_ShohinNMCheckFlg As Boolean
    Private Shared m_RakutenShiteibasyo_Exchange_cd As DataTable

    ''' <summary>
    ''' Runs once, before the first instance or shared member is used. If it throws, the exception
    ''' surfaces as TypeInitializationException and the class stays unusable for the rest of the
    ''' process.
    ''' </summary>
    Shared Sub New()
        Dim maxKingaku As Object
        Dim limitText As String
        Dim limitValue As Decimal

        m_dtPodStg = Nothing
        m_dtAirportData = Nothing
        m_drUsrLinMst = Nothing
        m_dtExciseRate = Nothing
        m_dtConvrnDlvCla = Nothing
        m_dtCliMst = Nothing
        m_dtCliMstKokyaku = Nothing
        BizEx = Nothing
        m_ShitenRenkei = Nothing
        m_hSizeKbnList = Nothing
        m_hSizeKbnList_child = Nothing
        m_hSizeKbnList_reito = Nothing
        m_hHaitatsushiteiZonKbnList = Nothing
        m_hHaitatsushiteiZonKbnYList = Nothing
        m_hTodokeHagakiKbnList = Nothing
        m_hTodokeMailKbnList = Nothing
        m_hMotochakuSbtList = Nothing
        m_hTodofukenList = Nothing
        m_hShinainshizeiKingaku = Nothing
        m_hShinasokinAmn = Nothing
        m_hMaxKingaku = Nothing
        m_IsShitenRenkei = False
        m_KakuteiUnyou = False
        m_LabelData = Nothing
        m_MeisaiInputKbn = String.Empty
        m_hAtsusaKbnList = Nothing
        m_AddServiceKbnList = Nothing
        m_FrzUtlPbyFlg = False
        tsuiseki_no_torikomi_flg = "0"
        m_input_hojo_kbn = "0"
        m_YuMailMatomePrintNo = Nothing
        m_YuMailMatomeFlg = False
        m_PrtLblCnfMstData = Nothing
        m_SyukasakiMitei = False
        m_hDpcPlnTrxHerData1 = Nothing
        m_hDpcPlnTrxHerData2 = Nothing
        m_hDpcPlnTrxHerData3 = Nothing
        m_hZipCd = Nothing
        m_hJisCd = Nothing
        m_hJisCdK = Nothing
        m_hUnchinParamYubin = Nothing
        m_Atsusa = Nothing
        m_MstConvrnCodData = Nothing
        m_AuxItemDataTable = Nothing
        m_PrintData = Nothing
        m_PrintDataParam = Nothing
        m_ConveniCorp = Nothing
        m_iKanriNo = 0
        mt_KanriNo = String.Empty
        bIttaiPick = False
        bIttaiPaid = False
        Nimotsuamt_Sum = 0
        m_ConveniNullFlg = False
        m_CvsHanbetsuMst = Nothing
        m_RakutenFlg = False
        m_YupaSandardFlg = False
        m_YupaSandardFlg2 = False
        m_RpsSitenrenkei = Nothing
        m_RpsSitenrenkei_kbn = String.Empty
        m_RakutenTsujoFlg = False
        m_TaxRateKbnList = Nothing
        m_TaxRateKbn_Def = ""
        m_ShohinNMCheckFlg = False
        m_RakutenShiteibasyo_Exchange_cd = Nothing

        ' Each entry is a pattern kind, an item name and a one-character group string. The same
        ' eight zip items and five telephone items are listed under both "1" and "2", while the
        ' kokyaku zip and telephone items appear only under "3", which gives 17 zip entries and 11
        ' telephone entries.
        Dim patternList As New List(Of ValueSet(Of SpecialPatternType, String, String))
        patternList.Add(New ValueSet(Of SpecialPatternType, String, String)(SpecialPatternType.ZipCode, "moto_zip", "1"))
        patternList.Add(New ValueSet(Of SpecialPatternType, String, String)(SpecialPatternType.ZipCode, "todoke_kokyaku_zip", "1"))
        patternList.Add(New ValueSet(Of SpecialPatternType, String, String)(SpecialPatternType.ZipCode, "todoke_kyokudome_zip", "1"))
        patternList.Add(New ValueSet(Of SpecialPatternType, String, String)(SpecialPatternType.ZipCode, "goirai_kokyaku_zip", "1"))
        patternList.Add(New ValueSet(Of SpecialPatternType, String, String)(SpecialPatternType.ZipCode, "syuka_kokyaku_zip", "1"))
        patternList.Add(New ValueSet(Of SpecialPatternType, String, String)(SpecialPatternType.ZipCode, "saki_zip", "1"))
        patternList.Add(New ValueSet(Of SpecialPatternType, String, String)(SpecialPatternType.ZipCode, "zip_error_kbn", "1"))
        patternList.Add(New ValueSet(Of SpecialPatternType, String, String)(SpecialPatternType.ZipCode, "sashidashi_zip", "1"))
        patternList.Add(New ValueSet(Of SpecialPatternType, String, String)(SpecialPatternType.ZipCode, "moto_zip", "2"))
        patternList.Add(New ValueSet(Of SpecialPatternType, String, String)(SpecialPatternType.ZipCode, "todoke_kokyaku_zip", "2"))
        patternList.Add(New ValueSet(Of SpecialPatternType, String, String)(SpecialPatternType.ZipCode, "todoke_kyokudome_zip", "2"))
        patternList.Add(New ValueSet(Of SpecialPatternType, String, String)(SpecialPatternType.ZipCode, "goirai_kokyaku_zip", "2"))
        patternList.Add(New ValueSet(Of SpecialPatternType, String, String)(SpecialPatternType.ZipCode, "syuka_kokyaku_zip", "2"))
        patternList.Add(New ValueSet(Of SpecialPatternType, String, String)(SpecialPatternType.ZipCode, "saki_zip", "2"))
        patternList.Add(New ValueSet(Of SpecialPatternType, String, String)(SpecialPatternType.ZipCode, "zip_error_kbn", "2"))
        patternList.Add(New ValueSet(Of SpecialPatternType, String, String)(SpecialPatternType.ZipCode, "sashidashi_zip", "2"))
        patternList.Add(New ValueSet(Of SpecialPatternType, String, String)(SpecialPatternType.ZipCode, "kokyaku_zip", "3"))
        patternList.Add(New ValueSet(Of SpecialPatternType, String, String)(SpecialPatternType.TelephoneNo, "moto_tel", "1"))
        patternList.Add(New ValueSet(Of SpecialPatternType, String, String)(SpecialPatternType.TelephoneNo, "todoke_kokyaku_tel", "1"))
        patternList.Add(New ValueSet(Of SpecialPatternType, String, String)(SpecialPatternType.TelephoneNo, "goirai_kokyaku_tel", "1"))
        patternList.Add(New ValueSet(Of SpecialPatternType, String, String)(SpecialPatternType.TelephoneNo, "syuka_kokyaku_tel", "1"))
        patternList.Add(New ValueSet(Of SpecialPatternType, String, String)(SpecialPatternType.TelephoneNo, "saki_tel", "1"))
        patternList.Add(New ValueSet(Of SpecialPatternType, String, String)(SpecialPatternType.TelephoneNo, "moto_tel", "2"))
        patternList.Add(New ValueSet(Of SpecialPatternType, String, String)(SpecialPatternType.TelephoneNo, "todoke_kokyaku_tel", "2"))
        patternList.Add(New ValueSet(Of SpecialPatternType, String, String)(SpecialPatternType.TelephoneNo, "goirai_kokyaku_tel", "2"))
        patternList.Add(New ValueSet(Of SpecialPatternType, String, String)(SpecialPatternType.TelephoneNo, "syuka_kokyaku_tel", "2"))
        patternList.Add(New ValueSet(Of SpecialPatternType, String, String)(SpecialPatternType.TelephoneNo, "saki_tel", "2"))
        patternList.Add(New ValueSet(Of SpecialPatternType, String, String)(SpecialPatternType.TelephoneNo, "kokyaku_tel", "3"))
        ' AsReadOnly wraps the list, and the local patternList goes out of scope afterwards, so
        ' the wrapper is the only remaining reference.
        _SpecialPatternList = patternList.AsReadOnly()

        ' Eight formats: full, two-digit-year and month-day-only dates, each with and without
        ' slashes, plus two date-time forms. A value such as "0102" fits only the MMdd pattern,
        ' which carries no year.
        _dateFormatArray = New String() {"yyyyMMdd", "yyyy/MM/dd", "yyMMdd", "yy/MM/dd", "MMdd", "MM/dd", "yyyyMMddHHmmss", "yyyy/MM/dd HH:mm:ss"}
        ' Three fixed three-digit code strings, kept as a read-only sequence.
        _correctCodeArray = New String() {"601", "603", "605"}
        ' Assigning a reference type shares the same collection object as LabelPrintQueries rather
        ' than copying it.
        _DateFormatItemList = LabelPrintQueries._DateFormatItemList
        ' Stays Nothing unless the parse below succeeds, so a missing or malformed setting means
        ' no limit.
        DaibikiShinadaiMatomeLimit = Nothing

        ' Replaces the Nothing assigned above with the result of GetSigStgList; because the call
        ' is made from a shared constructor, that method must be Shared.
        m_hMaxKingaku = GetSigStgList("56")
        ' The Hashtable indexer returns Nothing for a missing key instead of throwing, which is
        ' why the next line tests for Nothing.
        maxKingaku = m_hMaxKingaku("5")
        If maxKingaku IsNot Nothing Then
            ' Takes the second comma-separated field. The text needs at least one comma: with
            ' none, Split returns one element, index 1 throws, and class initialisation fails. For
            ' example, "a,500000" gives "500000".
            limitText = Core.ReplaceNullValueAsString(maxKingaku, String.Empty).Split(","c)(1)
            limitValue = 0
            ' NumberStyles.Any with CurrentCulture accepts signs, currency symbols and group
            ' separators; "500000" parses to 500000, while text such as "abc" fails and leaves the
            ' limit as Nothing.
            If Decimal.TryParse(limitText, NumberStyles.Any, CultureInfo.CurrentCulture, limitValue) Then
                DaibikiShinadaiMatomeLimit = limitValue
            End If
        End If
    End Sub

    ''' <summary>
    ''' Resets only instance state. Shared caches and shared flags keep whatever earlier instances
    ''' left in them.
    ''' </summary>
    Public Sub New()

        'ADD 2011/02/15 -----
        todokeAddressProrateList = Nothing
        todokeNameProrateList = Nothing
        goiraiAddressProrateList = Nothing
        goiraiNameProrateList = Nothing
        kokyakuAddressProrateList = Nothing
        kokyakuNameProrateList = Nothing
        todokeAddressProrateListF = False
        goiraiAddressProrateListF = False
        kokyakuAddressProrateListF = False

        '2011/10/25 タイ輸送キャンペーン時は、発送日・出荷希望時間・到着希望種別をリセットする。
        '新規ファイル変換、完了直前に処理を飛ばしていたバージョンのソースから移動(2011/12/27)
        If CommonConst.IS_TAI_YUSO_ACCEPTION = True Then
            ' Called only while the CommonConst flag is True, and it runs before the counters are
            ' reset.
            resettaiyuso()
        End If
        '-----
        m_updataFG = True
        ' The update flag starts True and all four counters start at zero, so piNormalCnt reports
        ' 0 on a new instance until processing increments it.
        m_Data_Cnt = 0
        m_Normal_Cnt = 0
        m_Warning_Cnt = 0
        m_Err_Cnt = 0

    End Sub

    ''' <summary>正常件数</summary>
    Public ReadOnly Property piNormalCnt() As Integer
        Get
            ' Read-only view of the normal count; it reads the field directly, so the value
            ' reflects the latest increment made on this instance.
            Return m_Normal_Cnt
        End Get
    End Property

End Class
