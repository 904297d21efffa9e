' Declares the private and friend enumerations that the partial COM_FILE_CONVERT class uses to
' code import, master matching, encoding, conversion, trim and replacement choices. It also
' declares KakuniDefData, a plain holder of selection and value settings. Most of the enums fix
' explicit numeric values, so a stored or cast integer maps to a member by number, not by
' declaration order. KakuniDefData pairs each item's Integer selection with a String date, code or
' name, and every property stores and returns its field unchanged, so callers may set and read
' them in any order.
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Utility

Partial Public Class COM_FILE_CONVERT

    ''' <summary>
    ''' 取込種別
    ''' </summary>
    Private Enum ImportType
        ''' <summary>
        ''' 未選択
        ''' </summary>
        None = 0
        ''' <summary>
        ''' 廃棄
        ''' </summary>
        Disposal = 1
        ''' <summary>
        ''' ファイル出力
        ''' </summary>
        OutputFile = 2
    End Enum
    ''' <summary>
    ''' マスタ照合種別
    ''' </summary>
    Private Enum MasterReferenceType
        ''' <summary>
        ''' 上書き/追加
        ''' </summary>
        OverwriteOrInsert = 1
        ''' <summary>
        ''' 追加のみ
        ''' </summary>
        Insert = 2
        ''' <summary>
        ''' マスタ参照
        ''' </summary>
        ReferencemMasterData = 3
        ''' <summary>
        ''' ※取込データのみ（未実装）
        ''' </summary>
        UseImportData = 4
    End Enum

#Region "使用禁止"

    ''' <summary>
    ''' The values run opposite to the member order: OneForMany is 1 and OneForOne is 2, so CType(1,
    ''' YubinShubetsuTransmissionType) yields OneForMany.
    ''' </summary>
    Private Enum YubinShubetsuTransmissionType
        OneForOne = 2
        OneForMany = 1
    End Enum

    ''' <summary>
    ''' There is no zero member, so an unassigned variable of this type holds 0, which matches no
    ''' name.
    ''' </summary>
    Private Enum WeightUnitType
        Kilogram = 1
        Gram = 2
    End Enum

    Private Enum SpecialPatternType
        ''' <summary>
        ''' Unknown is 0, the default value of the type, so an unassigned variable reads as Unknown.
        ''' </summary>
        Unknown = 0
        ZipCode = 1
        TelephoneNo = 2
    End Enum

    ''' <summary>
    ''' システムエンコード種別
    ''' </summary>
    Private Enum SystemEncodingType
        ''' <summary>
        ''' 不明
        ''' </summary>
        Unknown = 0
        ''' <summary>
        ''' SHIFT JIS
        ''' </summary>
        ShiftJIS = 1
        ''' <summary>
        ''' EUC
        ''' </summary>
        EUC = 2
        ''' <summary>
        ''' UTF8
        ''' </summary>
        UTF8 = 3
        ''' <summary>
        ''' UTF16
        ''' </summary>
        UTF16 = 4
    End Enum

    ''' <summary>
    ''' Each member from Decimal1 to DateM2D2_NonSlash holds a single distinct bit, so members can
    ''' be combined with Or and tested with And.
    ''' </summary>
    <Flags>
    Private Enum InnerConvertType
        None = 0
        Decimal1 = (1 << 0)
        Decimal2 = (1 << 1)
        Decimal3 = (1 << 2)
        Decimal4 = (1 << 3)
        Fiil0_Start = (1 << 4)
        FillHalf_Space = (1 << 5)
        FillFull_Space = (1 << 6)
        DateY4M2D2_NonSlash = (1 << 7)
        DateY4M2D2_InSlash = (1 << 8)
        DateY2M2D2_NonSlash = (1 << 9)
        DateY2M2D2_InSlash = (1 << 10)
        DateM2D2_NonSlash = (1 << 11)
        ''' <summary>
        ''' Date is the union of the five date bits, 128+256+512+1024+2048 = 3968. (value And
        ''' InnerConvertType.Date) &lt;&gt; 0 is therefore true when any date bit is set, while
        ''' Decimal or Fill bits alone give 0.
        ''' </summary>
        [Date] = (((DateY4M2D2_NonSlash Or DateY4M2D2_InSlash) Or DateY2M2D2_NonSlash) Or DateY2M2D2_InSlash) Or DateM2D2_NonSlash
    End Enum

#End Region

    ''' <summary>
    ''' Values are grouped by tens: 11–14, 21–23 and 31–35. value \ 10 gives the group and value Mod
    ''' 10 the position, for example DateY2M2D2_InSlash = 34 gives 3 and 4. Unlike InnerConvertType
    ''' these are plain codes, not bits, so they cannot be combined.
    ''' </summary>
    Private Enum ConvertType
        None = 0
        Decimal1 = 11
        Decimal2 = 12
        Decimal3 = 13
        Decimal4 = 14
        Fiil0_Start = 21
        FillHalf_Space = 22
        FillFull_Space = 23
        DateY4M2D2_NonSlash = 31
        DateY4M2D2_InSlash = 32
        DateY2M2D2_NonSlash = 33
        DateY2M2D2_InSlash = 34
        DateM2D2_NonSlash = 35
    End Enum

    ''' <summary>
    ''' トリム種別
    ''' </summary>
    Private Enum TrimType
        ''' <summary>
        ''' None is 0, the default value of the type.
        ''' </summary>
        None = 0
        ''' <summary>
        ''' Values 1–9 form three runs of three. (value - 1) \ 3 gives the Half, Full or Both prefix
        ''' (0, 1, 2), and (value - 1) Mod 3 gives the Left, Right or Both suffix. For example,
        ''' FullRight = 5 gives 4 \ 3 = 1 and 4 Mod 3 = 1.
        ''' </summary>
        HalfLeft = 1
        HalfRight = 2
        HalfBoth = 3
        FullLeft = 4
        FullRight = 5
        FullBoth = 6
        BothLeft = 7
        BothRight = 8
        BothBoth = 9
    End Enum

    ''' <summary>
    ''' 列選択処理
    ''' </summary>
    Friend Enum DataConvertType
        ''' <summary>
        ''' 未選択
        ''' </summary>
        NonSelect
        ''' <summary>
        ''' 設定
        ''' </summary>
        Setting
        ''' <summary>
        ''' マスタ
        ''' </summary>
        Master
        ''' <summary>
        ''' 固定値
        ''' </summary>
        Fixed
    End Enum

    ''' <summary>
    ''' 元着払い/代引き種別
    ''' </summary>
    Friend Enum MotoChakuDaibikiType
        ''' <summary>
        ''' 元払い
        ''' </summary>
        Motobarai = 0
        ''' <summary>
        ''' 着払い
        ''' </summary>
        Chakubarai = 1
        ''' <summary>
        ''' 代引き
        ''' </summary>
        Daibiki = 2
        ''' <summary>
        ''' 対象データ無し
        ''' </summary>
        None = 32767
    End Enum

    ''' <summary>
    ''' データの固定選択／設定区分
    ''' </summary>
    Private Enum Sel_value
        ''' <summary>
        ''' FlexData is 0, the default value of the type, so a Sel_value left unassigned reads as
        ''' FlexData.
        ''' </summary>
        FlexData = 0
        FixData = 1
    End Enum

    ''' <summary>
    ''' データ置換を行う為の情報
    ''' </summary>
    Private Enum ExchangeType
        ''' <summary>
        ''' 郵便物種別
        ''' </summary>
        YubinSyubetsu = 1
        ''' <summary>
        ''' 法令区分
        ''' </summary>
        HoreiSyubetsu = 2
        ''' <summary>
        ''' 元着区分
        ''' </summary>
        MotoChakuSyubetsu = 3
        ''' <summary>
        ''' 代引区分
        ''' </summary>
        DaibikiSyubetsu = 4
        ''' <summary>
        ''' 書留セキュリティ区分
        ''' </summary>
        KakitomeSecuritySyubetsu = 5
        ''' <summary>
        ''' 伝票識別番号(印字番号)
        ''' </summary>
        PrintNo = 6
        ''' <summary>
        ''' ログインユーザID
        ''' </summary>
        LoginUserID = 7
        ''' <summary>
        ''' 配達指定全区分
        ''' </summary>
        HaitatsushiteiZonKubun = 8
        ''' <summary>
        ''' サイズ区分
        ''' </summary>
        SizeKubun = 9
        ''' <summary>
        ''' 形状区分
        ''' </summary>
        KeishoKubun = 10
    End Enum

    ''' <summary>
    ''' CSV編集ダイアログの実行区分
    ''' </summary>
    Private Delegate Sub DialogAction(ByVal obj As Object)

End Class

''' <summary>
''' Every property is declared without a modifier, which makes it Public. The properties assign and
''' return without validation, so Nothing or any Integer passes through unchanged.
''' </summary>
Public Class KakuniDefData

    ''' <summary>
    ''' Most fields come in pairs: an Integer selection starting at 0 and a String starting empty.
    ''' The Haiso and SakiMember groups add a name string.
    ''' </summary>
    Private m_Uketuke_sel As Integer = 0

    Private m_Uketuke_date As String = String.Empty

    ''' <summary>
    ''' Like m_InitDate, this field is Private and no property exposes it.
    ''' </summary>
    Private m_blnFlg As Boolean = False

    Private m_InitDate As String = String.Empty

    Private m_Haso_sel As Integer = 0

    Private m_Haso_date As String = String.Empty

    ''' <summary>
    ''' This field is exposed through ShipmentSelection, not through a p-prefixed property like its
    ''' neighbours.
    ''' </summary>
    Private m_Shukka_sel As Integer = 0

    Private m_Shukka_date As String = String.Empty

    Private m_Tochaku_sel As Integer = 0

    Private m_Tochaku_date As String = String.Empty


    Private m_Yubin_sel As Integer = 0

    Private m_Yubin_cd As String = String.Empty

    Private m_Horei_sel As Integer = 0

    Private m_Horei_cd As String = String.Empty

    Private m_Motochaku_sel As Integer = 0

    Private m_Motochaku_cd As String = String.Empty

    Private m_Daibiki_sel As Integer = 0

    Private m_Daibiki_cd As String = String.Empty

    Private m_Kakitome_sel As Integer = 0

    Private m_Kakitome_cd As String = String.Empty

    Private m_Haiso_sel As Integer = 0

    Private m_Haiso_cd As String = String.Empty

    Private m_Haiso_nm As String = String.Empty


    Private m_SakiMember_sel As Integer = 0

    ''' <summary>
    ''' This is the only string field that does not start empty. ",,".Split(","c) yields three empty
    ''' parts, so code splitting pSakiMember_cd gets three fields even before any value is set.
    ''' </summary>
    Private m_SakiMember_cd As String = ",,"

    Private m_SakiMember_nm As String = String.Empty

    '初期化処理
    Public Sub New()

        ' A new instance has every selection at 0 and every string empty except m_SakiMember_cd.
        m_InitDate = String.Empty

        m_Uketuke_date = String.Empty

        m_Haso_date = String.Empty

    End Sub

    Property pUketuke_sel() As Integer
        Get
            Return m_Uketuke_sel
        End Get
        Set(ByVal Value As Integer)
            m_Uketuke_sel = Value
        End Set
    End Property


    Property pUketuke_date() As String
        Get
            Return m_Uketuke_date
        End Get
        Set(ByVal Value As String)
            m_Uketuke_date = Value
        End Set
    End Property


    Property pHaso_date() As String
        Get
            Return m_Haso_date
        End Get
        Set(ByVal Value As String)
            m_Haso_date = Value
        End Set
    End Property


    Property pHaso_sel() As Integer
        Get
            Return m_Haso_sel
        End Get
        Set(ByVal Value As Integer)
            m_Haso_sel = Value
        End Set
    End Property

    ''' <summary>
    ''' Reads and writes m_Shukka_sel. pShukka_date holds the matching string.
    ''' </summary>
    Property ShipmentSelection() As Integer
        Get
            Return m_Shukka_sel
        End Get
        Set(ByVal Value As Integer)
            m_Shukka_sel = Value
        End Set
    End Property

    Property pShukka_date() As String
        Get
            Return m_Shukka_date
        End Get
        Set(ByVal Value As String)
            m_Shukka_date = Value
        End Set
    End Property

    Property pTochaku_sel() As Integer
        Get
            Return m_Tochaku_sel
        End Get
        Set(ByVal Value As Integer)
            m_Tochaku_sel = Value
        End Set
    End Property

    Property pTochaku_date() As String
        Get
            Return m_Tochaku_date
        End Get
        Set(ByVal Value As String)
            m_Tochaku_date = Value
        End Set
    End Property


    ''' <summary>
    ''' The property names add a Kbn infix that the field names lack. The same holds for the Horei,
    ''' Motochaku, Daibiki and Kakitome pairs below.
    ''' </summary>
    Property pYubinKbn_sel() As Integer
        Get
            Return m_Yubin_sel
        End Get
        Set(ByVal Value As Integer)
            m_Yubin_sel = Value
        End Set
    End Property

    Property pYubinKbn_cd() As String
        Get
            Return m_Yubin_cd
        End Get
        Set(ByVal Value As String)
            m_Yubin_cd = Value
        End Set
    End Property

    Property pHoreiKbn_sel() As Integer
        Get
            Return m_Horei_sel
        End Get
        Set(ByVal Value As Integer)
            m_Horei_sel = Value
        End Set
    End Property

    Property pHoreiKbn_cd() As String
        Get
            Return m_Horei_cd
        End Get
        Set(ByVal Value As String)
            m_Horei_cd = Value
        End Set
    End Property


    Property pMotochakuKbn_sel() As Integer
        Get
            Return m_Motochaku_sel
        End Get
        Set(ByVal Value As Integer)
            m_Motochaku_sel = Value
        End Set
    End Property

    Property pMotochakuKbn_cd() As String
        Get
            Return m_Motochaku_cd
        End Get
        Set(ByVal Value As String)
            m_Motochaku_cd = Value
        End Set
    End Property

    Property pDaibikiKbn_sel() As Integer
        Get
            Return m_Daibiki_sel
        End Get
        Set(ByVal Value As Integer)
            m_Daibiki_sel = Value
        End Set
    End Property

    Property pDaibikiKbn_cd() As String
        Get
            Return m_Daibiki_cd
        End Get
        Set(ByVal Value As String)
            m_Daibiki_cd = Value
        End Set
    End Property

    Property pKakitomeKbn_sel() As Integer
        Get
            Return m_Kakitome_sel
        End Get
        Set(ByVal Value As Integer)
            m_Kakitome_sel = Value
        End Set
    End Property

    Property pKakitomeKbn_cd() As String
        Get
            Return m_Kakitome_cd
        End Get
        Set(ByVal Value As String)
            m_Kakitome_cd = Value
        End Set
    End Property

    ''' <summary>
    ''' Together with pHaiso_cd and pHaiso_nm, this forms one of the two groups that carry a name
    ''' string alongside the code.
    ''' </summary>
    Property pHaiso_sel() As Integer
        Get
            Return m_Haiso_sel
        End Get
        Set(ByVal Value As Integer)
            m_Haiso_sel = Value
        End Set
    End Property


    Property pHaiso_cd() As String
        Get
            Return m_Haiso_cd
        End Get
        Set(ByVal Value As String)
            m_Haiso_cd = Value
        End Set
    End Property

    Property pHaiso_nm() As String
        Get
            Return m_Haiso_nm
        End Get
        Set(ByVal Value As String)
            m_Haiso_nm = Value
        End Set
    End Property

    Property pSakiMember_sel() As Integer
        Get
            Return m_SakiMember_sel
        End Get
        Set(ByVal Value As Integer)
            m_SakiMember_sel = Value
        End Set
    End Property

    ''' <summary>
    ''' Returns ",," until it is assigned. After String.Empty is set, Split yields a single part,
    ''' and calling Split on Nothing throws a NullReferenceException.
    ''' </summary>
    Property pSakiMember_cd() As String
        Get
            Return m_SakiMember_cd
        End Get
        Set(ByVal Value As String)
            m_SakiMember_cd = Value
        End Set
    End Property

    ''' <summary>
    ''' This starts empty rather than with the comma layout of pSakiMember_cd.
    ''' </summary>
    Property pSakiMember_nm() As String
        Get
            Return m_SakiMember_nm
        End Get
        Set(ByVal Value As String)
            m_SakiMember_nm = Value
        End Set
    End Property

End Class
