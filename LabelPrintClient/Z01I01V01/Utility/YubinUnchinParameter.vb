Namespace Z01I01V01.Utility

    ''' <summary>郵便運賃計算の条件</summary>
    Public Class YubinUnchinParameter
        ''' <summary>
        ''' The shipping date is kept as a string, so this class checks neither its format nor its
        ''' presence.
        ''' </summary>
        Public hassou_ymd As String
        Public com_member_id As String
        Public com_pc_id As String
        Public login_group_id As String
        Public login_user_id As String
        ''' <summary>郵便種別 (9: 定形外規格外の扱い = 厚さ区分を使う)</summary>
        Public yubin_sbt As String
        ''' <summary>
        ''' Like the other code fields, this stays Nothing until set, and no value is checked here.
        ''' </summary>
        Public yumail_spsiyo_kbn As String
        ''' <summary>書留・セキュリティ種別 (0: なし, 1: 一般書留, 2: 簡易書留)</summary>
        Public kakitome_security_sbt As String
        ''' <summary>配達指定 (1: 速達)</summary>
        Public haitatsushitei_sbt As String
        ''' <summary>代引 (0: なし)</summary>
        Public daibiki_sbt As String
        ''' <summary>
        ''' The area and the day and office-box codes are strings with no checks, left for the
        ''' calculation to interpret.
        ''' </summary>
        Public haiten_area As String
        Public haitatsushitei_yobi_sbt As String
        Public jigyoshoshishobako_kbn As String
        ''' <summary>損害要償額</summary>
        Public songaiyosyo_amn As Integer
        ''' <summary>重量 (g)</summary>
        Public shohin_jyuryo_amn As Integer
        ''' <summary>
        ''' The cash-on-delivery amount is 0 when not set.
        ''' </summary>
        Public daibiki_shinadai_kingaku As Integer
        ''' <summary>
        ''' The thickness code and the flag are strings, so an unset value is Nothing rather than
        ''' "0".
        ''' </summary>
        Public atsusa_sbt As String
        Public teikeigaikikakugai_flg As String
    End Class

End Namespace
