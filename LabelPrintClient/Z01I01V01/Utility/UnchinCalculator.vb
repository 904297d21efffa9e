Imports jp.pelrora.LabelPrintClient.Z01I01V01.Entity

Namespace Z01I01V01.Utility

    ''' <summary>
    ''' 運賃計算。料金は運賃表 T070UnchinTariff から引く: unchin_kbn '0' はゆうパックのサイズ (class_cd = size_kbn) ごとの
    ''' 基本料金 (kinrin_amn: 差出と届け先が同じ都道府県、unchin_amn: それ以外)、'1' は郵便種別 (class_cd、定形外の規格外は
    ''' 郵便種別 + "K") ごとの重量 (ゆうパケットは厚さ) の上限 max_value までの料金、'2' は加算・割引の額 (class_cd が名前)。
    ''' 金額は消費税込み
    ''' </summary>
    Public Class UnchinCalculator

        ''' <summary>
        ''' Looks up a kbn '2' row by name, taking the first match. A missing name contributes 0, so
        ''' an unknown surcharge or discount adds nothing. Quotes in name are doubled for the Select
        ''' filter.
        ''' </summary>
        Private Shared Function Fee(ByVal tariff As DataTable, ByVal name As String) As Integer
            Dim rows As DataRow() = tariff.Select("unchin_kbn = '2' AND class_cd = '" & name.Replace("'", "''") & "'")
            Return If(rows.Length = 0, 0, CInt(rows(0)("unchin_amn")))
        End Function

        ''' <summary>ゆうパックの運賃。運賃表にサイズがなければ Result = False</summary>
        Public Shared Function CalculateYuPackUnchin(ByVal param As YuPackUnchinParameter) As YuPackUnchinResult
            Dim result As New YuPackUnchinResult
            ' Loads the whole tariff on every call, then filters it in memory with
            ' DataTable.Select.
            Dim tariff As DataTable = Fill("SELECT * FROM T070UnchinTariff")
            Dim base As DataRow() = tariff.Select("unchin_kbn = '0' AND class_cd = '" & Core.ReplaceNullValueAsString(param.size_kbn, String.Empty).Replace("'", "''") & "'")
            ' With no row for the size, Result stays False and every amount stays at its default.
            If base.Length = 0 Then Return result
            ' The first two digits of the sender's JIS code (the prefecture) are compared with the
            ' start of the destination code. Example: sender "13…" and destination "13…" use
            ' kinrin_amn. A sender code shorter than two characters never counts as the same
            ' prefecture.
            Dim ken As String = Left(Core.ReplaceNullValueAsString(param.sashidashi_ken_jis, String.Empty), 2)
            Dim sameKen As Boolean = ken.Length = 2 AndAlso Core.ReplaceNullValueAsString(param.todoke_jis_cd, String.Empty).StartsWith(ken)
            With result
                .Kihonryokin_amn = CInt(base(0)(If(sameKen, "kinrin_amn", "unchin_amn")))
                ' Fee names are built by concatenation: horei_sbt "1" gives "horei1", and Nothing
                ' gives just "horei".
                .horei_amn = Fee(tariff, "horei" & param.horei_sbt)
                .Warimashi_amn = Fee(tariff, "kakitome" & param.kakitome_security_sbt)
                ' Sums the applicable discounts: carry-in when sashidashi_kbn is "0", plus the
                ' multiple-parcel and same-destination discounts when their flags are "1".
                .Waribiki_amn = If(param.sashidashi_kbn = "0", Fee(tariff, "mochikomi"), 0) + If(param.yupack_fukusuwari_kbn = "1", Fee(tariff, "fukusu"), 0) +
                                If(param.yupack_doitsuwari_kbn = "1", Fee(tariff, "doitsu"), 0)
                .Daibiki_hikikae_amn = If(param.daibiki_sbt = "1", Fee(tariff, "daibiki"), 0)
                ' Example: base 1000 + horei 0 + kakitome 500 − discounts 180 = 1320. Adding
                ' daibiki 260 gives 1580 as the total.
                .Unchin_amn = .Kihonryokin_amn + .horei_amn + .Warimashi_amn - .Waribiki_amn
                .Yuubinsyokei_amn = .Unchin_amn + .Daibiki_hikikae_amn
                .Ryosyu_amn = .Yuubinsyokei_amn
                ' The 10% tax inside the total is truncated. Example: floor(1580 × 10 / 110) =
                ' floor(143.6…) = 143.
                .unchinshohizei_amn = CInt(Core.In_Tax_Calc(.Ryosyu_amn, 10D, "0"))
                .Result = True
            End With
            Return result
        End Function

        ''' <summary>運賃計算を承認されていない差出事業所の商品: 計算しない (Result = False)</summary>
        Public Shared Function CalculateUnchinNG(ByVal param As YuPackUnchinParameter) As IUnchinResult
            ' param is not used; the result is empty with Result False.
            Return New YuPackUnchinResult
        End Function

        ''' <summary>郵便の運賃。運賃表に郵便種別と重量 (ゆうパケットは厚さ) の区切りがなければ Result = False</summary>
        Public Shared Function CalculateYubinUnchin(ByVal param As YubinUnchinParameter) As YubinUnchinResult
            Dim result As New YubinUnchinResult
            Dim tariff As DataTable = Fill("SELECT * FROM T070UnchinTariff")
            ' yubin_sbt "9" is measured by atsusa_sbt (thickness); other types are measured by
            ' weight.
            Dim measure As Integer = If(param.yubin_sbt = "9", Core.ReplaceNullValueAsInteger(param.atsusa_sbt, 0), param.shohin_jyuryo_amn)
            ' Example: yubin_sbt "2" with the non-standard flag "1" gives class "2K".
            Dim cls As String = Core.ReplaceNullValueAsString(param.yubin_sbt, String.Empty).Replace("'", "''") & If(param.teikeigaikikakugai_flg = "1", "K", "")
            ' Sorting by max_value and taking the first picks the smallest bracket that holds the
            ' measure. Example: brackets 50, 100 and 150 with weight 80 pick the 100 row. A
            ' measure above every bracket finds no row.
            Dim base As DataRow = tariff.Select("unchin_kbn = '1' AND class_cd = '" & cls & "' AND max_value >= " & measure, "max_value").FirstOrDefault()
            If base Is Nothing Then Return result
            With result
                .kihonryokin_amn = CInt(base("unchin_amn"))
                ' Records the upper bound of the bracket that was charged.
                .sikichi_jyuryo_amn = CInt(base("max_value"))
                .kakitome_amn = Fee(tariff, "kakitome" & param.kakitome_security_sbt)
                .sokutatsushitei_amn = If(param.haitatsushitei_sbt = "1", Fee(tariff, "sokutatsu"), 0)
                .daibiki_hikikae_amn = If(param.daibiki_sbt = "1", Fee(tariff, "daibiki"), 0)
                ' No discounts apply here, and no tax is set. Daibiki is kept outside unchin_amn
                ' but is included in the total.
                .unchin_amn = .kihonryokin_amn + .kakitome_amn + .sokutatsushitei_amn
                .yuubinsyokei_amn = .unchin_amn + .daibiki_hikikae_amn
                .ryosyu_amn = .yuubinsyokei_amn
                .Result = True
            End With
            Return result
        End Function

    End Class

End Namespace
