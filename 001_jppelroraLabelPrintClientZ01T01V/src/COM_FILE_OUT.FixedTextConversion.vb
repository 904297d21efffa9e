Imports BEf = jp.pelrora.LabelPrintClient.Z01I01V01.Entity
Imports BL = jp.pelrora.LabelPrintClient.Z01I01V01.BusinessLogic
Imports UT = jp.pelrora.LabelPrintClient.Z01I01V01.Utility
Imports System.Text
Imports Byd.Connection

''' <summary>
''' 共通帳票フォーマット出力(COM_FILE_OUT)
''' </summary>
Partial Public Class COM_FILE_OUT

#Region "メソッド"

    ''' <summary>
    ''' 項目の編集処理
    ''' </summary>
    ''' <param name="argString">編集前の文字列</param>
    ''' <param name="argValRow">対象行データ</param>
    Private Function ConvertItemFix(ByVal argString As String, ByVal argValRow As DataRow) As String

        ' Starting from the input means that any text failing the checks below is returned as
        ' written.
        Dim ConvertItemFixString As String = argString

        '単項目列の制御
        If m_argDataType.Equals("1") Or m_argDataType.Equals("2") Then
            ' Both outer guards must hold before any tag is examined: the data type must be "1" or
            ' "2", and the format type must be non-empty. When either fails, a well-formed @@_ tag
            ' is returned as its own literal text, so the tag name itself reaches the output.
            If Not m_FormatSbt.Equals(String.Empty) Then
                '書式種別が空白ではない(出力テーブルにマスタ上の物理テーブル名が設定されている)
                If argString.Length > 3 Then
                    '固定文字表記
                    If argString.Substring(0, 3).Equals("@@_") Then
                        ' Select Case True runs the first Case whose comparison is True. Each
                        ' tag appears in only one case, so reordering the cases does not
                        ' change results.
                        Select Case True
                            ' Chooses between two fixed issue labels, and 通常発行 is assigned first
                            ' so that a row failing both tests below keeps it. Example:
                            ' saki_com_pc_id empty and syuka_renkei_kbn "1" give 出荷先発行, while both
                            ' empty or "0" give 通常発行.
                            Case argString.Equals("@@_eb発行種別")
                                '発行種別取得
                                ConvertItemFixString = "通常発行"
                                ' Starts empty so that a row without the saki_com_pc_id column is
                                ' treated the same as one whose PC id is blank.
                                Dim SakiComPCId As String = String.Empty
                                ' Defaults to "0", which the test below treats as no link, so a
                                ' missing syuka_renkei_kbn column cannot switch the label.
                                Dim SyukaRenkeiKbn As String = "0"
                                ' Every column read in this method is preceded by
                                ' Columns.Contains, because indexing a DataRow by a name its table
                                ' lacks throws ArgumentException. The guard lets one method serve
                                ' rows from tables with different column sets, so keep it on any
                                ' new read.
                                If argValRow.Table.Columns.Contains("saki_com_pc_id") Then
                                    ' Trim makes a value made only of spaces count as unset in the
                                    ' test below.
                                    SakiComPCId = UT.Core.ReplaceNullValueAsString(argValRow("saki_com_pc_id"), String.Empty).Trim()
                                End If
                                If argValRow.Table.Columns.Contains("syuka_renkei_kbn") Then
                                    SyukaRenkeiKbn = UT.Core.ReplaceNullValueAsString(argValRow("syuka_renkei_kbn"), "0").Trim()
                                End If

                                ' Either a destination PC id or a shipping link type other
                                ' than "0" marks the record as issued by the shipping
                                ' destination. A missing column counts as not set. A
                                ' whitespace-only value trims to empty and also counts as not
                                ' set.
                                If Not SakiComPCId.Equals(String.Empty) _
                                        OrElse _
                                    (Not SyukaRenkeiKbn.Equals(String.Empty) AndAlso Not SyukaRenkeiKbn.Equals("0")) Then
                                    '送り先PCID(saki_com_pc_id)が設定されている
                                    '出荷連携区分(syuka_renkei_kbn)が「1」である場合
                                    ConvertItemFixString = "出荷先発行"
                                End If
                            ' The output is the stored completion date as it stands after the
                            ' FormatDate call, followed by a fixed midnight time. The column
                            ' starts empty, so a row without a completion date gives a blank
                            ' column rather than the tag text.
                            Case argString.Equals("@@_eb配達完了日")
                                '配達完了日
                                ConvertItemFixString = String.Empty
                                ' The empty start value lets a missing haikan_sagyo_ymd column
                                ' take the same path as an empty date.
                                Dim HaiatsuKanryoYmd As String = String.Empty

                                If argValRow.Table.Columns.Contains("haikan_sagyo_ymd") Then
                                    HaiatsuKanryoYmd = UT.Core.ReplaceNullValueAsString(argValRow("haikan_sagyo_ymd"), String.Empty).Trim()
                                End If
                                ' FormatDate is called only for a non-empty date, and an empty
                                ' date leaves the column empty.
                                If HaiatsuKanryoYmd.Equals(String.Empty) Then
                                    'NOP
                                Else
                                    'YYYYMMDD=>YYYY/MM/DD
                                    FormatDate(HaiatsuKanryoYmd, "yyyy/MM/dd")
                                    ' The time part is always " 00:00"; only the date comes
                                    ' from the row.
                                    ConvertItemFixString = HaiatsuKanryoYmd & " 00:00"
                                End If
                            ' Builds a three-character key from three row columns and looks it up
                            ' in the Select Case below to choose the invoice type label.
                            Case argString.Equals("@@_eb送り状種類")
                                '送り状種類
                                ConvertItemFixString = "ゆうパック"
                                ' The three parts default to "0" and the key starts empty. Each
                                ' part is appended in a fixed position, so changing the order of
                                ' the appends below changes every mapping.
                                Dim MotochakuSbt As String = "0"
                                Dim SouiteiCd As String = String.Empty
                                Dim DaibikiSbt As String = "0"
                                Dim HoreiSbt As String = "0"
                                If argValRow.Table.Columns.Contains("motochaku_sbt") Then
                                    ' When the column exists, its trimmed value replaces the
                                    ' "0" default. An empty value therefore shortens the key
                                    ' below three characters, no case matches, and ゆうパック
                                    ' stays.
                                    MotochakuSbt = UT.Core.ReplaceNullValueAsString(argValRow("motochaku_sbt"), String.Empty).Trim()
                                End If
                                ' The invoice type key is three characters: the
                                ' cash-on-arrival type, then the COD type, then the
                                ' temperature type. Example: motochaku_sbt "1", daibiki_sbt
                                ' "0" and horei_sbt "2" build "102", which maps to 着払冷凍. Each
                                ' part keeps its "0" default only when its column is absent.
                                SouiteiCd = SouiteiCd & MotochakuSbt
                                ' daibiki_sbt is copied into the key as stored. A stored "2"
                                ' therefore also yields a 02x key without the bundled flag being
                                ' consulted, because that flag is read only for "1".
                                If argValRow.Table.Columns.Contains("daibiki_sbt") Then
                                    DaibikiSbt = UT.Core.ReplaceNullValueAsString(
                                                    argValRow("daibiki_sbt"), String.Empty).Trim()
                                    ' The bundled flag is checked only when the COD type is
                                    ' exactly "1". daibiki_matome_kbn "2" then turns the
                                    ' middle character into "2", so the 02x cases apply
                                    ' instead of the 01x ones.
                                    If DaibikiSbt = "1" Then
                                        '代引きの時
                                        If argValRow.Table.Columns.Contains(
                                                "daibiki_matome_kbn") Then
                                            ' The bundled flag is trimmed before the comparison,
                                            ' so a padded "2" still selects the bundled variant.
                                            If UT.Core.ReplaceNullValueAsString(
                                                    argValRow("daibiki_matome_kbn"), String.Empty
                                                    ).Trim().Equals("2") Then
                                                'まとめ代引
                                                DaibikiSbt = "2"
                                            End If
                                        End If
                                    End If
                                End If
                                ' The middle part is appended only after the bundled check, so the
                                ' key reflects a possible change from "1" to "2".
                                SouiteiCd = SouiteiCd & DaibikiSbt
                                If argValRow.Table.Columns.Contains("horei_sbt") Then
                                    HoreiSbt = UT.Core.ReplaceNullValueAsString(
                                                    argValRow("horei_sbt"), String.Empty).Trim()
                                End If
                                ' After this append the key normally holds three characters. A
                                ' part longer than one character, for example motochaku_sbt "10",
                                ' builds the four-character key "1000", which matches no Case.
                                SouiteiCd = SouiteiCd & HoreiSbt
                                ' Any key not listed, including "000" and combined values such
                                ' as "110" or "120", keeps the default ゆうパック set before the
                                ' columns are read.
                                Select Case SouiteiCd
                                    ' Keys starting with 00 differ only in the temperature part: 1
                                    ' gives チルド, 2 gives 冷凍, and 0 falls through to the default
                                    ' label.
                                    Case "001"
                                        ConvertItemFixString = "チルド"
                                    Case "002"
                                        ConvertItemFixString = "冷凍"
                                    ' Keys starting with 10 are the cash-on-arrival variants, and
                                    ' the temperature part selects the suffix in the same way as
                                    ' for the 00 keys.
                                    Case "100"
                                        ConvertItemFixString = "着払ゆうパック"
                                    Case "101"
                                        ConvertItemFixString = "着払チルド"
                                    Case "102"
                                        ConvertItemFixString = "着払冷凍"
                                    ' Keys whose middle character is 1 are the per-shipment COD
                                    ' variants, again split three ways by the temperature part.
                                    Case "010"
                                        ConvertItemFixString = "代引（都度送金）"
                                    Case "011"
                                        ConvertItemFixString = "代引チルド（都度送金）"
                                    Case "012"
                                        ConvertItemFixString = "代引冷凍（都度送金）"
                                    ' Keys whose middle character is 2 come either from
                                    ' daibiki_sbt "1" with daibiki_matome_kbn "2", or from
                                    ' daibiki_sbt stored directly as "2".
                                    Case "020"
                                        ConvertItemFixString = "代引まとめ"
                                    Case "021"
                                        ConvertItemFixString = "代引まとめチルド"
                                    Case "022"
                                        ConvertItemFixString = "代引まとめ冷凍"
                                End Select
                            ' Outputs セキュリティ or a blank column, depending on
                            ' kakitome_security_sbt. Starting from the empty string makes the
                            ' negative result a blank rather than the tag text.
                            Case argString.Equals("@@_ebセキュリティ")
                                'セキュリティ
                                ConvertItemFixString = String.Empty
                                Dim KakitomeSecuritySbt As String = "0"

                                If argValRow.Table.Columns.Contains("kakitome_security_sbt") Then
                                    ' The comparison below is textual, so values such as "00" or
                                    ' "1" both differ from "0" and produce セキュリティ.
                                    KakitomeSecuritySbt = _
                                        UT.Core.ReplaceNullValueAsString( _
                                            argValRow("kakitome_security_sbt"), String.Empty).Trim()

                                End If
                                ' The "0" default applies only when the column is absent. When
                                ' the column exists, its value replaces the default, so a
                                ' value that comes back empty is not "0" and also yields
                                ' セキュリティ.
                                If Not KakitomeSecuritySbt.Equals("0") Then
                                    ConvertItemFixString = "セキュリティ"
                                End If

                            ' Formats the parcel position as the branch number, a slash and the
                            ' total count. Both parts are taken as text, with no numeric
                            ' conversion.
                            Case argString.Equals("@@_eb個数")
                                '個数=枝番号/個数
                                Dim EdaNo As String = "1"
                                ' Each part falls back to "1" on its own, so a row that has only
                                ' yuso_kosu, holding 3, gives "1/3".
                                If argValRow.Table.Columns.Contains("yuso_kosu_eda_no") Then
                                    EdaNo = UT.Core.ReplaceNullValueAsString( _
                                        argValRow("yuso_kosu_eda_no"), "1").Trim()
                                End If
                                Dim TotalKosu As String = "1"
                                ' Because the values are not parsed, a stored count such as "03"
                                ' appears as written, giving "1/03" when the branch column is
                                ' absent.
                                If argValRow.Table.Columns.Contains("yuso_kosu") Then
                                    TotalKosu = UT.Core.ReplaceNullValueAsString( _
                                        argValRow("yuso_kosu"), "1").Trim()

                                End If

                                ' The column shows the branch number over the total. Example:
                                ' parcel 2 of 3 gives "2/3". When the columns are absent both
                                ' sides default to 1, giving "1/1". Neither value is checked
                                ' against the other.
                                ConvertItemFixString = EdaNo & "/" & TotalKosu

                            ' Outputs the tracking number, split into hyphenated groups when a
                            ' label configuration row exists for the row's print number. Every
                            ' path ends at the single assignment after the nested Ifs.
                            Case argString.Equals("@@_ebお問い合わせ番号")
                                'お問い合わせ番号
                                Dim TsuisekiNo As String = String.Empty
                                ' Without the tsuiseki_no column, TsuisekiNo stays empty, the
                                ' configuration lookup is skipped and the output is an empty
                                ' string.
                                If argValRow.Table.Columns.Contains("tsuiseki_no") Then
                                    TsuisekiNo = UT.Core.ReplaceNullValueAsString( _
                                        argValRow("tsuiseki_no"), String.Empty).Trim()
                                    If TsuisekiNo.Equals(String.Empty) Then
                                        'NOP
                                    Else
                                        'お問い合わせ番号存在時
                                        Dim PrintNo As String = String.Empty
                                        ' Without a print_no column, the filter below searches for
                                        ' an empty comprint_no, so it matches only configuration
                                        ' rows whose comprint_no equals empty text.
                                        If argValRow.Table.Columns.Contains("print_no") Then
                                            PrintNo = UT.Core.ReplaceNullValueAsString( _
                                                argValRow("print_no"), String.Empty).Trim()
                                        End If

                                        ' m_PrtLblCnfMstData must already hold a DataTable when
                                        ' this case runs, because Select is called on it directly.
                                        Dim ProkbnRow() As DataRow
                                        ' Single quotes are doubled so that a quote inside
                                        ' print_no stays part of the DataTable filter literal
                                        ' instead of ending it. The same escaping guards the
                                        ' invoice-code and delivery-status lookups.
                                        ProkbnRow = Me.m_PrtLblCnfMstData.Select("comprint_no = '" & PrintNo.Replace("'", "''") & "'")

                                        ' When no label configuration row matches the print
                                        ' number, the tracking number is output as read, with
                                        ' no hyphens. When several rows match, only the first
                                        ' is used.
                                        If ProkbnRow.Length > 0 Then
                                            '商品種類の取得(yobi2_kbnから取得)
                                            Dim ProKbn As String = UT.Core.ReplaceNullValueAsString( _
                                                ProkbnRow(0)("yobi2_kbn"), String.Empty).Trim()
                                            ' ProKbnYubin collects the hyphenated result. It
                                            ' starts empty so that the first group is appended
                                            ' without a leading separator.
                                            Dim ProKbnYubin As String = String.Empty
                                            ' TsuisekiNoYubin is a working copy that is cut down
                                            ' by each group. The original TsuisekiNo is
                                            ' overwritten only after the loop has finished.
                                            Dim TsuisekiNoYubin As String = TsuisekiNo
                                            Dim SplitYubin As String = String.Empty
                                            ' The hyphen-separated numbers in yobi2_kbn are
                                            ' group widths, and the tracking number is cut into
                                            ' those groups in order and rejoined with hyphens.
                                            ' Example: widths "4-4-4" and tracking number
                                            ' 123456789012 give "1234-5678-9012". Each width
                                            ' must parse as an integer, and the widths together
                                            ' must not exceed the tracking number's length;
                                            ' otherwise Integer.Parse or Substring throws. An
                                            ' empty yobi2_kbn still splits into one empty
                                            ' element, which Integer.Parse cannot read.
                                            ' Characters left over after the last group are not
                                            ' appended, so widths "4-4" on twelve digits give
                                            ' "1234-5678".
                                            For ProKbnSq As Integer = 0 To ProKbn.Split("-"c).Length - 1
                                                ' A width of zero appends an empty group. Example:
                                                ' widths "4-0-4" on 123456789012 give "1234--5678",
                                                ' because the separator is added again before the
                                                ' empty group.
                                                ProKbnYubin = ProKbnYubin & SplitYubin & TsuisekiNoYubin.Substring(0, Integer.Parse(ProKbn.Split("-"c)(ProKbnSq)))
                                                ' Drops the characters already emitted so that the
                                                ' next width is measured from the remainder, not
                                                ' from the start of the number.
                                                TsuisekiNoYubin = TsuisekiNoYubin.Substring(Integer.Parse(ProKbn.Split("-"c)(ProKbnSq)))
                                                ' The separator is set only after the first group,
                                                ' so the result never starts with a hyphen and holds
                                                ' exactly one hyphen between neighbouring groups.
                                                SplitYubin = "-"
                                            Next
                                            TsuisekiNo = ProKbnYubin
                                        End If
                                    End If
                                End If
                                ' Every path of this case reaches this assignment. The result is
                                ' empty when the tracking number is missing or blank, the number
                                ' as read when no configuration row matches, and the hyphenated
                                ' form otherwise.
                                ConvertItemFixString = TsuisekiNo

                            ' Totals up to five item price columns and outputs the sum as text.
                            ' When none of the five columns exist, the output is "0".
                            Case argString.Equals("@@_eb荷物価格")
                                '荷物価格
                                Dim WaremonoKakaku As Integer = 0
                                ' Price columns #1 to #5 are summed, and a column that does
                                ' not exist is skipped. The sum is an Integer, so under Visual
                                ' Basic's default overflow checking a total beyond the Int32
                                ' range throws OverflowException.
                                For Sq As Integer = 1 To 5
                                    ' Column names are built as shohin_kingaku#1 through
                                    ' shohin_kingaku#5, so a sixth price column is not included
                                    ' unless the loop bound changes.
                                    Dim ShohinKingakuName As String = _
                                        "shohin_kingaku#" & Sq.ToString
                                    If argValRow.Table.Columns.Contains(ShohinKingakuName) Then
                                        ' Each existing column is added through
                                        ' ReplaceNullValueAsInteger in Integer arithmetic.
                                        ' Example: columns #1 and #2 holding 1000 and 500, with #3
                                        ' to #5 absent, give "1500".
                                        WaremonoKakaku = WaremonoKakaku + _
                                            UT.Core.ReplaceNullValueAsInteger( _
                                                argValRow(ShohinKingakuName), 0)
                                    End If
                                Next
                                ConvertItemFixString = WaremonoKakaku.ToString

                            ' Produces a single digit from the fragile and perishable flags. Both
                            ' flags default to "0" when their column is absent.
                            Case argString.Equals("@@_eb荷扱い種別")
                                '荷扱い種別
                                Dim WaremonoKbn As String = "0"
                                ' The flag is compared with "0" as text, so a stored "00" counts
                                ' as set and contributes to the result.
                                If argValRow.Table.Columns.Contains("waremono_kbn") Then
                                    WaremonoKbn = UT.Core.ReplaceNullValueAsString( _
                                        argValRow("waremono_kbn"), String.Empty).Trim()
                                End If
                                Dim NamamonoKbn As String = "0"
                                If argValRow.Table.Columns.Contains("namamono_kbn") Then
                                    NamamonoKbn = UT.Core.ReplaceNullValueAsString( _
                                        argValRow("namamono_kbn"), String.Empty).Trim()
                                End If
                                ' The fragile and perishable flags combine like bits: fragile
                                ' adds 1 and perishable adds 2. Example: both set give "3";
                                ' perishable alone gives "2". Any value other than "0" counts
                                ' as set, including an empty one read from an existing column.
                                If WaremonoKbn.Equals("0") Then
                                    If NamamonoKbn.Equals("0") Then
                                        ConvertItemFixString = "0"
                                    Else
                                        ConvertItemFixString = "2"
                                    End If
                                Else
                                    If NamamonoKbn.Equals("0") Then
                                        ConvertItemFixString = "1"
                                    Else
                                        ConvertItemFixString = "3"
                                    End If
                                End If

                            ' Reads goirai_todokemail_kbn, the same flag that gates the completion
                            ' notice address, the DN completion mail address and the yu completion
                            ' mail flag. For one row these columns therefore agree with each
                            ' other.
                            Case argString.Equals("@@_eb配達完了通知")
                                '配達完了通知
                                ConvertItemFixString = "通知なし"
                                Dim GoiraiTodokemailKbn As String = "0"
                                If argValRow.Table.Columns.Contains("goirai_todokemail_kbn") Then
                                    GoiraiTodokemailKbn = _
                                        UT.Core.ReplaceNullValueAsString( _
                                            argValRow("goirai_todokemail_kbn"), String.Empty).Trim()
                                End If

                                ' Only "1" turns the notice on. A missing column, an empty
                                ' value or any other code keeps 通知なし.
                                If GoiraiTodokemailKbn.Equals("1") Then
                                    ConvertItemFixString = "通知あり"
                                End If

                            ' Shares its gate with the completion notice case: an address appears
                            ' only on rows where that case outputs 通知あり.
                            Case argString.Equals("@@_eb配達完了通知メールアドレス")
                                '配達完了通知メールアドレス
                                Dim GoiraiTodokemailKbn As String = "0"
                                ' In this case GoiraiMailriyoKbn holds the address text read from
                                ' goirai_mail1_adr. It starts empty so that the blank result needs
                                ' no extra branch.
                                Dim GoiraiMailriyoKbn As String = String.Empty

                                If argValRow.Table.Columns.Contains("goirai_todokemail_kbn") Then
                                    GoiraiTodokemailKbn = _
                                        UT.Core.ReplaceNullValueAsString( _
                                            argValRow("goirai_todokemail_kbn"), String.Empty).Trim()
                                End If
                                ' The address is output only when the completion notice flag
                                ' is "1". Otherwise the column is empty even when an address
                                ' is stored.
                                If GoiraiTodokemailKbn.Equals("1") Then
                                    ' goirai_mail1_adr is read only when the flag passes, so a
                                    ' stored address on a row with the flag off is not read at
                                    ' all.
                                    If argValRow.Table.Columns.Contains("goirai_mail1_adr") Then
                                        GoiraiMailriyoKbn = _
                                            UT.Core.ReplaceNullValueAsString( _
                                                argValRow("goirai_mail1_adr"), String.Empty).Trim()
                                    End If
                                End If
                                ConvertItemFixString = GoiraiMailriyoKbn

                            Case argString.Equals("@@_eb配達予定通知")
                                '配達予定通知
                                ConvertItemFixString = "通知なし"
                                Dim TodokeHaitatsumailKbn As String = "0"
                                If argValRow.Table.Columns.Contains("todoke_haitatsumail_kbn") Then
                                    TodokeHaitatsumailKbn = _
                                        UT.Core.ReplaceNullValueAsString( _
                                            argValRow("todoke_haitatsumail_kbn"), String.Empty).Trim()
                                End If

                                ' Only "1" turns the notice on; everything else keeps 通知なし.
                                If TodokeHaitatsumailKbn.Equals("1") Then
                                    ConvertItemFixString = "通知あり"
                                End If

                            Case argString.Equals("@@_eb配達予定通知メールアドレス")
                                '配達予定通知メールアドレス
                                Dim TodokeHaitatsumailKbn As String = "0"
                                Dim TodokeMailriyoKbn As String = String.Empty

                                If argValRow.Table.Columns.Contains("todoke_haitatsumail_kbn") Then
                                    TodokeHaitatsumailKbn = _
                                        UT.Core.ReplaceNullValueAsString( _
                                            argValRow("todoke_haitatsumail_kbn"), String.Empty).Trim()
                                End If
                                ' The address is output only when the delivery notice flag is
                                ' "1". Otherwise the column is empty even when an address is
                                ' stored.
                                If TodokeHaitatsumailKbn.Equals("1") Then
                                    If argValRow.Table.Columns.Contains("todoke_mail1_adr") Then
                                        TodokeMailriyoKbn = _
                                            UT.Core.ReplaceNullValueAsString( _
                                                argValRow("todoke_mail1_adr"), String.Empty).Trim()
                                    End If
                                End If
                                ConvertItemFixString = TodokeMailriyoKbn

                            ' Outputs the holding office name when the office-hold flag is "1",
                            ' and なし otherwise.
                            Case argString.Equals("@@_eb配達店止め")
                                '配達店止め
                                ConvertItemFixString = "なし"
                                ' The flag defaults to "0" for a missing column. It is trimmed
                                ' before the comparison, unlike in the DN zip and address cases,
                                ' which compare the same flag without Trim.
                                Dim TodokeKyokudomeKbn As String = "0"
                                If argValRow.Table.Columns.Contains("todoke_kyokudome_kbn") Then
                                    TodokeKyokudomeKbn = _
                                        UT.Core.ReplaceNullValueAsString( _
                                            argValRow("todoke_kyokudome_kbn"), String.Empty).Trim()
                                End If
                                ' When the hold flag is "1", the office name replaces なし. If
                                ' the name column is absent なし stays, and an empty name gives
                                ' an empty column.
                                If TodokeKyokudomeKbn.Equals("1") Then
                                    If argValRow.Table.Columns.Contains("todoke_kyokudome_shiten_nm") Then
                                        ' The office name is trimmed here, while the DN address
                                        ' case appends the same name untrimmed.
                                        ConvertItemFixString = _
                                            UT.Core.ReplaceNullValueAsString( _
                                                argValRow("todoke_kyokudome_shiten_nm"), String.Empty).Trim()
                                    End If
                                End If

                            ' Outputs the registration date with slash separators. The empty
                            ' string assigned at the start of the case is always overwritten by
                            ' the final assignment.
                            Case argString.Equals("@@_eb登録日")
                                '登録日
                                ConvertItemFixString = String.Empty
                                Dim TorokuYmd As String = String.Empty
                                If argValRow.Table.Columns.Contains("toroku_ymd") Then
                                    TorokuYmd = UT.Core.ReplaceNullValueAsString( _
                                        argValRow("toroku_ymd"), String.Empty).Trim()
                                End If
                                ' FormatDate is called only for a non-empty registration date.
                                ' An empty or missing one gives an empty column.
                                If TorokuYmd.Equals(String.Empty) Then
                                    'NOP
                                Else
                                    'YYYYMMDD=>YYYY/MM/DD
                                    FormatDate(TorokuYmd, "yyyy/MM/dd")
                                End If
                                ' Takes TorokuYmd as it stands after the FormatDate call, or the
                                ' empty string when no date was read.
                                ConvertItemFixString = TorokuYmd

                                '0630828 DN対応
                            Case argString.Equals("@@_dnファイル識別コード")
                                '配送ファイル識別コード
                                ConvertItemFixString = "DENFD"
                            ' Computes the DN planned shipping date in three steps: read the
                            ' planned date, raise it to the shipping date when that is later, then
                            ' undo the raise when the result reaches the designated delivery date.
                            Case argString.Equals("@@_dn発送予定日")
                                '発送予定日
                                Dim HaisoyoteiddYmd As String = String.Empty
                                Dim HassouYmd As String = String.Empty
                                ' Stays empty when the haitatsushitei_ymd column is absent, and in
                                ' that case the whole undo step below is skipped.
                                Dim HaitatsushiteiYmd As String = String.Empty

                                '発送予定日=発注基本M.認証機関指定発送予定日
                                If argValRow.Table.Columns.Contains("haisoyoteidd_ymd") Then
                                    HaisoyoteiddYmd = UT.Core.ReplaceNullValueAsString(argValRow("haisoyoteidd_ymd"), String.Empty).Trim()
                                    ' HassouYmd holds the original haisoyoteidd_ymd value, not
                                    ' the hassou_ymd column. The designated-date check below
                                    ' falls back to this unraised value, so it has to be
                                    ' captured before the comparison with hassou_ymd can
                                    ' overwrite HaisoyoteiddYmd.
                                    HassouYmd = HaisoyoteiddYmd
                                End If

                                ' Without a hassou_ymd column no raise happens, and the planned
                                ' date goes straight to the designated-date check.
                                If argValRow.Table.Columns.Contains("hassou_ymd") Then
                                    ' The dates are compared as text, which matches date order
                                    ' only while both values are eight-digit YYYYMMDD strings.
                                    ' An empty planned date sorts before any non-empty
                                    ' shipping date, so whenever hassou_ymd is set it replaces
                                    ' an empty planned date.
                                    If HaisoyoteiddYmd < UT.Core.ReplaceNullValueAsString(argValRow("hassou_ymd"), String.Empty).Trim Then
                                        '発送予定日<発注基本M.発送日の場合
                                        '発送予定日=発注基本M.発送日
                                        HaisoyoteiddYmd = UT.Core.ReplaceNullValueAsString(argValRow("hassou_ymd"), String.Empty).Trim
                                    End If

                                End If

                                If argValRow.Table.Columns.Contains("haitatsushitei_ymd") Then
                                    HaitatsushiteiYmd = UT.Core.ReplaceNullValueAsString(argValRow("haitatsushitei_ymd"), String.Empty).Trim()
                                End If

                                ' With no designated delivery date, the planned date after the
                                ' raise is output as it stands, even when that is the later
                                ' shipping date.
                                If Not HaitatsushiteiYmd.Equals(String.Empty) Then

                                    ' When the planned date, possibly raised to the shipping
                                    ' date, reaches or passes the designated delivery date,
                                    ' the raise is undone. Example with day numbers: planned
                                    ' 5, shipping 10 and designated 8 give 10 after the raise;
                                    ' 10 is not before 8, so the output goes back to 5. If the
                                    ' original planned date was empty, uketsuke_ymd is used
                                    ' instead. If that column is also absent, the raised value
                                    ' stays.
                                    If HaisoyoteiddYmd >= HaitatsushiteiYmd Then

                                        If Not HassouYmd.Equals(String.Empty) Then
                                            HaisoyoteiddYmd = HassouYmd
                                        ElseIf argValRow.Table.Columns.Contains("uketsuke_ymd") Then
                                            ' uketsuke_ymd is taken without being compared to the
                                            ' designated date, so it is output even when it also
                                            ' falls on or after that date.
                                            HaisoyoteiddYmd = UT.Core.ReplaceNullValueAsString(argValRow("uketsuke_ymd"), String.Empty).Trim()
                                        End If

                                    End If

                                End If

                                ' The date keeps its stored form here. Unlike the yu date cases,
                                ' this case makes no FormatDate call.
                                ConvertItemFixString = HaisoyoteiddYmd
                            ' Reads kamotsu_shohin_cd from m_PslClaCgoPdtRow, a row held on the
                            ' instance rather than taken from argValRow. The value is output
                            ' without Trim.
                            Case argString.Equals("@@_dn商品種別コード")
                                '商品種別コード

                                ConvertItemFixString = String.Empty

                                ' With no cargo product row the column is empty. Both
                                ' cargo-product cases depend on the same row.
                                If Not Me.m_PslClaCgoPdtRow Is Nothing Then
                                    '貨物商品マスタ.貨物商品コード
                                    ConvertItemFixString = UT.Core.ReplaceNullValueAsString( _
                                                                        Me.m_PslClaCgoPdtRow("kamotsu_shohin_cd"), String.Empty)
                                End If

                            ' Reads tyui_cd from the same instance row as the product type code,
                            ' and also outputs it without Trim.
                            Case argString.Equals("@@_dn注意コード")
                                '注意コード
                                ConvertItemFixString = String.Empty
                                If Not Me.m_PslClaCgoPdtRow Is Nothing Then
                                    '貨物商品マスタ.注意コード
                                    ConvertItemFixString = UT.Core.ReplaceNullValueAsString( _
                                                                        Me.m_PslClaCgoPdtRow("tyui_cd"), String.Empty)
                                End If
                            ' Unlike the eb parcel count, only the total count is output here,
                            ' with no branch number.
                            Case argString.Equals("@@_dn伝票個数")
                                '伝票個数
                                Dim Kosu As String = "1"
                                If argValRow.Table.Columns.Contains("yuso_kosu") Then
                                    ' The stored count is output as text with no range check.
                                    ' The default 1 applies only when the column is absent.
                                    Kosu = UT.Core.ReplaceNullValueAsString(argValRow("yuso_kosu"), "1").Trim
                                End If
                                ConvertItemFixString = Kosu
                            Case argString.Equals("@@_dnゆうびんビズカードお客さま番号")
                                'ゆうびんビズカードお客さま番号
                                ConvertItemFixString = String.Empty
                                ' The customer number is four master codes joined in a fixed
                                ' order with no separator. Changing the order changes the
                                ' number. With no master row the column is empty.
                                If Not Me.m_FarPdtDicRow Is Nothing Then
                                    ' Each master code is appended without Trim, so any padding
                                    ' stored in the master becomes part of the customer number.
                                    ConvertItemFixString = ConvertItemFixString & UT.Core.ReplaceNullValueAsString( _
                                                                        Me.m_FarPdtDicRow("ent_cod"), String.Empty)
                                    ConvertItemFixString = ConvertItemFixString & UT.Core.ReplaceNullValueAsString( _
                                                                       Me.m_FarPdtDicRow("bes_cod"), String.Empty)
                                    ConvertItemFixString = ConvertItemFixString & UT.Core.ReplaceNullValueAsString( _
                                                                       Me.m_FarPdtDicRow("dep001_cod"), String.Empty)
                                    ConvertItemFixString = ConvertItemFixString & UT.Core.ReplaceNullValueAsString( _
                                                                       Me.m_FarPdtDicRow("dep002_cod"), String.Empty)
                                End If
                            Case argString.Equals("@@_dn旧ＪＰＥｘ顧客コード")
                                '旧ＪＰＥｘ顧客コード
                                ConvertItemFixString = String.Empty
                            Case argString.Equals("@@_dnご依頼主名１") _
                                    Or argString.Equals("@@_dnご依頼主名２")
                                '配送DNデータで共通のご依頼主コードは提供しない
                                ConvertItemFixString = String.Empty
                            Case argString.Equals("@@_dnご依頼主住所１") _
                                    Or argString.Equals("@@_dnご依頼主住所２") _
                                    Or argString.Equals("@@_dnご依頼主住所３")
                                ConvertItemFixString = String.Empty
                            Case argString.Equals("@@_dnお届け先名１") _
                                    Or argString.Equals("@@_dnお届け先名２")
                                '配送DNデータではお客様名は提供しない
                                ConvertItemFixString = String.Empty
                            ' Starts from the recipient zip and switches to the holding office zip
                            ' when the office-hold flag is "1".
                            Case argString.Equals("@@_dnお届け先郵便番号")
                                'お届け先郵便番号
                                Dim ZipCode As String = String.Empty
                                ' The recipient zip, trimmed, is the result for every row that is
                                ' not switched to a holding office.
                                If argValRow.Table.Columns.Contains("todoke_kokyaku_zip") Then
                                    ZipCode = UT.Core.ReplaceNullValueAsString( _
                                        argValRow("todoke_kokyaku_zip"), String.Empty).Trim()
                                End If

                                ' Both the flag column and the office zip column must exist. When
                                ' only the flag column is present, the recipient zip is kept even
                                ' for a held parcel.
                                If argValRow.Table.Columns.Contains("todoke_kyokudome_kbn") AndAlso argValRow.Table.Columns.Contains("todoke_kyokudome_zip") Then
                                    ' The flag is not trimmed here, so " 1" or "1 " does not count
                                    ' as a hold in this case.
                                    If UT.Core.ReplaceNullValueAsString( _
                                        argValRow("todoke_kyokudome_kbn"), String.Empty). _
                                        Equals("1") Then
                                        ZipCode = UT.Core.ReplaceNullValueAsString( _
                                            argValRow("todoke_kyokudome_zip"), String.Empty).Trim()

                                    End If

                                End If
                                ConvertItemFixString = ZipCode
                            ' Builds one address string from an optional office-hold marker
                            ' followed by the three recipient address lines, joined without
                            ' separators.
                            Case argString.Equals("@@_dnお届け先住所")
                                'お届け先住所


                                Dim Jyusho As String = String.Empty

                                ' Requires both the flag column and the office name column, and
                                ' compares the flag untrimmed, as in the zip case.
                                If argValRow.Table.Columns.Contains("todoke_kyokudome_kbn") AndAlso argValRow.Table.Columns.Contains("todoke_kyokudome_shiten_nm") Then
                                    If UT.Core.ReplaceNullValueAsString( _
                                        argValRow("todoke_kyokudome_kbn"), String.Empty). _
                                        Equals("1") Then
                                        'お届け先住所=●」局・支店名」局留●
                                        '例）●○○局留●
                                        Jyusho = Jyusho & "●"
                                        ' The office name is appended without Trim, unlike the
                                        ' name output by the eb hold case.
                                        Jyusho = Jyusho & UT.Core.ReplaceNullValueAsString( _
                                            argValRow("todoke_kyokudome_shiten_nm"), String.Empty)
                                        Jyusho = Jyusho & "留●　"
                                    End If
                                End If

                                ' Each line is trimmed and appended directly, so no space is kept
                                ' between lines, and lines from absent columns are skipped.
                                If argValRow.Table.Columns.Contains("todoke_kokyaku_adr1") Then
                                    Jyusho = Jyusho & UT.Core.ReplaceNullValueAsString( _
                                        argValRow("todoke_kokyaku_adr1"), String.Empty).Trim()

                                End If
                                If argValRow.Table.Columns.Contains("todoke_kokyaku_adr2") Then
                                    Jyusho = Jyusho & UT.Core.ReplaceNullValueAsString( _
                                        argValRow("todoke_kokyaku_adr2"), String.Empty).Trim()
                                End If
                                If argValRow.Table.Columns.Contains("todoke_kokyaku_adr3") Then
                                    Jyusho = Jyusho & UT.Core.ReplaceNullValueAsString( _
                                        argValRow("todoke_kokyaku_adr3"), String.Empty).Trim()
                                End If
                                ConvertItemFixString = Jyusho

                            Case argString.Equals("@@_dnお届け先住所１") _
                                Or argString.Equals("@@_dnお届け先住所２") _
                                Or argString.Equals("@@_dnお届け先住所３")
                                'DNの住所は1項目のため、1,2,3を提供しない
                                ConvertItemFixString = String.Empty
                            Case argString.Equals("@@_dn以降配達コード")
                                '以降配達コード
                                ConvertItemFixString = "0"
                            ' Joins item names 1 to 5 into the single DN item name field.
                            Case argString.Equals("@@_dn品名")
                                '品名
                                Dim Hinmei As String = String.Empty
                                ' Each name is trimmed before the join, so padding between names
                                ' disappears from the combined text.
                                If argValRow.Table.Columns.Contains("shohin_nm#1") Then
                                    Hinmei = Hinmei & UT.Core.ReplaceNullValueAsString( _
                                                    argValRow("shohin_nm#1"), String.Empty).Trim()
                                End If
                                If argValRow.Table.Columns.Contains("shohin_nm#2") Then
                                    Hinmei = Hinmei & UT.Core.ReplaceNullValueAsString( _
                                                    argValRow("shohin_nm#2"), String.Empty).Trim()
                                End If
                                If argValRow.Table.Columns.Contains("shohin_nm#3") Then
                                    Hinmei = Hinmei & UT.Core.ReplaceNullValueAsString( _
                                                    argValRow("shohin_nm#3"), String.Empty).Trim()
                                End If
                                If argValRow.Table.Columns.Contains("shohin_nm#4") Then
                                    Hinmei = Hinmei & UT.Core.ReplaceNullValueAsString( _
                                                    argValRow("shohin_nm#4"), String.Empty).Trim()
                                End If
                                If argValRow.Table.Columns.Contains("shohin_nm#5") Then
                                    Hinmei = Hinmei & UT.Core.ReplaceNullValueAsString( _
                                                    argValRow("shohin_nm#5"), String.Empty).Trim()
                                End If
                                ' Names 1 to 5 are joined without separators and then cut to
                                ' 60 characters. The length is counted in .NET characters, not
                                ' bytes.
                                If Hinmei.Length > 60 Then
                                    Hinmei = Hinmei.Substring(0, 60)
                                End If
                                ConvertItemFixString = Hinmei

                                '0630828 DN対応END

                            Case argString.Equals("@@_dn品名１") _
                                    Or argString.Equals("@@_dn品名２") _
                                    Or argString.Equals("@@_dn品名３")
                                'DNの品名は1項目のため、1,2,3を提供しない
                                ConvertItemFixString = String.Empty
                            Case argString.Equals("@@_dn記事１") _
                                    Or argString.Equals("@@_dn記事２")
                                '記事
                                '0630828 DN対応：共通のため、未提供
                                ConvertItemFixString = String.Empty
                            Case argString.Equals("@@_dn復路集荷先電話番号")
                                '復路集荷先電話番号
                                '0630828 DN対応：共通のため、未提供
                                ConvertItemFixString = String.Empty
                            ' Reads shop_cop_cd from m_FarPdtDicRow, the same instance row used
                            ' for the customer number, and outputs it without Trim.
                            Case argString.Equals("@@_dn発送予定会社コード")
                                '発送予定会社コード

                                '0632118 ADD START
                                ConvertItemFixString = String.Empty

                                ' With no master row the column is empty. The company and
                                ' office codes come from the same row.
                                If Not Me.m_FarPdtDicRow Is Nothing Then
                                    '拠点機能別商品マスタ．出荷日報拠点会社コード
                                    ConvertItemFixString = UT.Core.ReplaceNullValueAsString( _
                                        Me.m_FarPdtDicRow("shop_cop_cd"), String.Empty)
                                End If
                                '0632118 ADD END

                            Case argString.Equals("@@_dn発送予定局コード")
                                '発送予定局コード

                                '0632118 ADD START
                                ConvertItemFixString = String.Empty

                                ' The office code comes from shop_cd on the same instance row and
                                ' is also output without Trim.
                                If Not Me.m_FarPdtDicRow Is Nothing Then
                                    '拠点機能別商品マスタ．出荷日報拠点コード
                                    ConvertItemFixString = UT.Core.ReplaceNullValueAsString( _
                                        Me.m_FarPdtDicRow("shop_cd"), String.Empty)
                                End If
                                '0632118 ADD END

                            Case argString.Equals("@@_dn配達予告メールアドレス")
                                '配達予告メールアドレス
                                ConvertItemFixString = String.Empty

                                ' Uses the same flag and address columns as the eb delivery notice
                                ' address, with the same trimming, so the two columns carry the
                                ' same value for a row.
                                If argValRow.Table.Columns.Contains("todoke_haitatsumail_kbn") Then
                                    ' The address is output only when the delivery notice flag
                                    ' is "1" and the address column exists.
                                    If UT.Core.ReplaceNullValueAsString(argValRow("todoke_haitatsumail_kbn"), String.Empty).Trim.Equals("1") Then
                                        If argValRow.Table.Columns.Contains("todoke_mail1_adr") Then
                                            ConvertItemFixString = UT.Core.ReplaceNullValueAsString(argValRow("todoke_mail1_adr"), String.Empty).Trim
                                        End If
                                    End If
                                End If

                            ' Uses goirai_todokemail_kbn and goirai_mail1_adr, trimmed, just as
                            ' the eb completion notice address does, so the two columns carry the
                            ' same value for a row.
                            Case argString.Equals("@@_dn配達完了メールアドレス１")
                                '配達完了メールアドレス１
                                ConvertItemFixString = String.Empty

                                If argValRow.Table.Columns.Contains("goirai_todokemail_kbn") Then
                                    ' The address is output only when the completion mail flag
                                    ' is "1".
                                    If UT.Core.ReplaceNullValueAsString(argValRow("goirai_todokemail_kbn"), String.Empty).Trim.Equals("1") Then
                                        If argValRow.Table.Columns.Contains("goirai_mail1_adr") Then
                                            ConvertItemFixString = UT.Core.ReplaceNullValueAsString(argValRow("goirai_mail1_adr"), String.Empty).Trim
                                        End If
                                    End If
                                End If

                            ' Completion addresses 2 to 5 are always empty; only address 1 is
                            ' filled from the row.
                            Case argString.Equals("@@_dn配達完了メールアドレス２")
                                '配達完了メールアドレス２
                                ConvertItemFixString = String.Empty

                            Case argString.Equals("@@_dn配達完了メールアドレス３")
                                '配達完了メールアドレス３
                                ConvertItemFixString = String.Empty

                            Case argString.Equals("@@_dn配達完了メールアドレス４")
                                '配達完了メールアドレス４
                                ConvertItemFixString = String.Empty

                            Case argString.Equals("@@_dn配達完了メールアドレス５")
                                '配達完了メールアドレス５
                                ConvertItemFixString = String.Empty

                            Case argString.Equals("@@_dn不在持戻通知先メールアドレス")
                                '不在持戻通知先メールアドレス
                                ConvertItemFixString = String.Empty

                                If argValRow.Table.Columns.Contains("todoke_saihaitatsumail_kbn") Then
                                    ' Uses the destination address but gates it on the
                                    ' redelivery mail flag, so the address alone is not
                                    ' enough.
                                    If UT.Core.ReplaceNullValueAsString(argValRow("todoke_saihaitatsumail_kbn"), String.Empty).Trim.Equals("1") Then
                                        If argValRow.Table.Columns.Contains("todoke_mail1_adr") Then
                                            ConvertItemFixString = UT.Core.ReplaceNullValueAsString(argValRow("todoke_mail1_adr"), String.Empty).Trim
                                        End If
                                    End If
                                End If


                            Case argString.Equals("@@_dn郵便局留め通知メールアドレス１")
                                '郵便局留め通知メールアドレス１
                                ConvertItemFixString = String.Empty

                                If argValRow.Table.Columns.Contains("todoke_kyokudomemail_kbn") Then
                                    ' Uses the destination address but gates it on the
                                    ' post-office-hold mail flag.
                                    If UT.Core.ReplaceNullValueAsString(argValRow("todoke_kyokudomemail_kbn"), String.Empty).Trim.Equals("1") Then
                                        If argValRow.Table.Columns.Contains("todoke_mail1_adr") Then
                                            ConvertItemFixString = UT.Core.ReplaceNullValueAsString(argValRow("todoke_mail1_adr"), String.Empty).Trim
                                        End If
                                    End If
                                End If

                            Case argString.Equals("@@_dn郵便局留め通知メールアドレス２")
                                '郵便局留め通知メールアドレス２
                                ConvertItemFixString = String.Empty

                            Case argString.Equals("@@_dn配達希望日前倒し")
                                '配達希望日前倒し
                                ConvertItemFixString = String.Empty

                            Case argString.Equals("@@_dn商品表示")
                                '商品表示
                                ConvertItemFixString = String.Empty

                            Case argString.Equals("@@_dn割引パターン")
                                '割引パターン
                                Dim Waribiki As String = String.Empty
                                ' The discount pattern is seven characters: five fixed zeros,
                                ' the flat-rate discount flag in the sixth position, and a
                                ' fixed zero for the multi-parcel discount. Example:
                                ' yupack_doitsuwari_kbn "1" gives "0000010". Any other value,
                                ' or a missing column, gives "0000000".
                                Waribiki = Waribiki & "0"
                                Waribiki = Waribiki & "0"
                                Waribiki = Waribiki & "0"
                                Waribiki = Waribiki & "0"
                                Waribiki = Waribiki & "0"
                                ' IIf evaluates both result expressions before it chooses, so
                                ' yupack_doitsuwari_kbn is read twice for each row. When the
                                ' trimmed value is "1", the text appended is the value as read,
                                ' without Trim.
                                If argValRow.Table.Columns.Contains("yupack_doitsuwari_kbn") Then
                                    'ゆうぱっく一律割
                                    Waribiki = Waribiki & IIf( _
                                        Not (UT.Core.ReplaceNullValueAsString( _
                                        argValRow("yupack_doitsuwari_kbn"), "0").Trim() = "1"), _
                                        "0", UT.Core.ReplaceNullValueAsString( _
                                        argValRow("yupack_doitsuwari_kbn"), "0")).ToString
                                Else
                                    ' Keeps the pattern at seven characters when the flat-rate
                                    ' column is absent.
                                    Waribiki = Waribiki & "0"
                                End If
                                'ゆうぱっく複数割
                                Waribiki = Waribiki & "0"
                                ConvertItemFixString = Waribiki

                            Case argString.Equals("@@_dn受付店控え")
                                '受付店控え
                                ConvertItemFixString = String.Empty

                            Case argString.Equals("@@_dn自由使用欄")
                                '0632118 ADD START
                                '自由使用欄
                                Dim Jiyu As String = String.Empty

                                ' free_biko01 and free_biko02 are each trimmed and then joined
                                ' with no separator.
                                If argValRow.Table.Columns.Contains("free_biko01") Then
                                    Jiyu = Jiyu & UT.Core.ReplaceNullValueAsString(argValRow("free_biko01"), String.Empty).Trim
                                End If

                                If argValRow.Table.Columns.Contains("free_biko02") Then
                                    Jiyu = Jiyu & UT.Core.ReplaceNullValueAsString(argValRow("free_biko02"), String.Empty).Trim
                                End If

                                ' The two free remark fields are joined and then cut to 100
                                ' characters. So when the first field already fills 100
                                ' characters, the second one does not appear.
                                If Jiyu.Length > 100 Then
                                    Jiyu = Jiyu.Substring(0, 100)
                                End If
                                '自由使用欄=自由使用欄作成区分=命令書ヘッダー．自由使用欄１
                                '＋命令書ヘッダー．自由使用欄２
                                ConvertItemFixString = Jiyu
                                '0632118 ADD END

                            Case argString.Equals("@@_yuレコード番号")
                                'レコード番号
                                ConvertItemFixString = "0"

                            Case argString.Equals("@@_yuユーザーコード")
                                'ユーザーコード
                                ConvertItemFixString = String.Empty

                                '0630834 start-
                                '項目変更
                                Dim ShukaRenkei As String = String.Empty
                                If argValRow.Table.Columns.Contains("login_user_id") Then
                                    ' login_user_id is output as the user code. A missing
                                    ' column gives an empty column.
                                    ShukaRenkei = UT.Core.ReplaceNullValueAsString(argValRow("login_user_id"), String.Empty).Trim
                                End If

                                '0630834 -end

                                ConvertItemFixString = ShukaRenkei
                            ' Outputs the text "True" or "False" according to whether
                            ' unchincalc_ymd holds a non-empty value.
                            Case argString.Equals("@@_yu料金計算区分")
                                '料金計算区分
                                ConvertItemFixString = String.Empty
                                Dim UnchincalcYmd As String = String.Empty
                                If argValRow.Table.Columns.Contains("unchincalc_ymd") Then
                                    UnchincalcYmd = UT.Core.ReplaceNullValueAsString( _
                                        argValRow("unchincalc_ymd"), String.Empty).Trim()
                                End If
                                If UnchincalcYmd.Equals(String.Empty) Then
                                    ' Only whether a fare calculation date exists matters; the
                                    ' date itself is not output. A missing column or an empty
                                    ' value gives False.
                                    ConvertItemFixString = "False"
                                Else
                                    ConvertItemFixString = "True"
                                End If
                            Case argString.Equals("@@_yu料金計算フラグ")
                                '料金計算フラグ
                                ConvertItemFixString = String.Empty
                                Dim UnchincalcYmd As String = String.Empty
                                If argValRow.Table.Columns.Contains("unchincalc_ymd") Then
                                    UnchincalcYmd = UT.Core.ReplaceNullValueAsString( _
                                        argValRow("unchincalc_ymd"), String.Empty).Trim()
                                End If
                                If UnchincalcYmd.Equals(String.Empty) Then
                                    ' Derived the same way as the fare calculation type. The
                                    ' two columns always carry the same True or False.
                                    ConvertItemFixString = "False"
                                Else
                                    ConvertItemFixString = "True"
                                End If
                            Case argString.Equals("@@_yu料金計算エラーフラグ")
                                '料金計算エラーフラグ
                                ConvertItemFixString = "0"
                            Case argString.Equals("@@_yuお届け先 郵便番号エラー")
                                'お届け先 郵便番号エラー
                                ConvertItemFixString = "0"

                                '0703035　START
                            Case argString.Equals("@@_yuお届け先 顧客コード")
                                'お届け先 顧客コード
                                ConvertItemFixString = String.Empty

                            ' Unlike the DN address, this address carries no office-hold marker.
                            ' It is built only from the three recipient address lines, trimmed and
                            ' joined without separators.
                            Case argString.Equals("@@_yuお届け先 住所")
                                'お届け先 住所
                                ConvertItemFixString = String.Empty
                                '0701448 ADD START
                                Dim Jyusho As String = String.Empty
                                If argValRow.Table.Columns.Contains("todoke_kokyaku_adr1") Then
                                    Jyusho = Jyusho & UT.Core.ReplaceNullValueAsString( _
                                        argValRow("todoke_kokyaku_adr1"), String.Empty).Trim
                                End If
                                If argValRow.Table.Columns.Contains("todoke_kokyaku_adr2") Then
                                    Jyusho = Jyusho & UT.Core.ReplaceNullValueAsString( _
                                        argValRow("todoke_kokyaku_adr2"), String.Empty).Trim
                                End If
                                If argValRow.Table.Columns.Contains("todoke_kokyaku_adr3") Then
                                    Jyusho = Jyusho & UT.Core.ReplaceNullValueAsString( _
                                        argValRow("todoke_kokyaku_adr3"), String.Empty).Trim
                                End If
                                ConvertItemFixString = Jyusho
                                '0701448 ADD END

                            Case argString.Equals("@@_yuお届け先 都道府県コード")
                                'お届け先 都道府県コード
                                ConvertItemFixString = String.Empty
                                Dim KenJis As String = String.Empty
                                If argValRow.Table.Columns.Contains("todoke_kokyaku_jis") Then
                                    KenJis = UT.Core.ReplaceNullValueAsString( _
                                        argValRow("todoke_kokyaku_jis"), String.Empty).Trim
                                    '0701448 MOD START
                                End If

                                ' Left returns the whole string when it is shorter than 2 and
                                ' returns empty for empty input, so a short or missing JIS
                                ' code does not throw. Example: "13101" gives "13".
                                ConvertItemFixString = Left(KenJis, 2)
                                '0701448 MOD END

                            Case argString.Equals("@@_yuお届け先 市区町村コード")
                                'お届け先 市区町村コード
                                ConvertItemFixString = String.Empty
                                '0701448 MOD START
                                'お届け先JIS
                                Dim KenJis As String = String.Empty
                                If argValRow.Table.Columns.Contains("todoke_kokyaku_jis") Then
                                    KenJis = UT.Core.ReplaceNullValueAsString( _
                                        argValRow("todoke_kokyaku_jis"), String.Empty).Trim
                                End If

                                ' Mid counts from 1 here, so it takes positions 3 to 5.
                                ' Example: "13101" gives "101". A value shorter than 3
                                ' characters gives empty without throwing.
                                ConvertItemFixString = Mid(KenJis, 3, 3)
                                '0701448 MOD END

                            Case argString.Equals("@@_yuお届け先 カスタマバーコード")
                                'お届け先 カスタマバーコード
                                ConvertItemFixString = String.Empty

                            ' Name parts 1 and 2 are trimmed and joined with no space between
                            ' them.
                            Case argString.Equals("@@_yuお届け先 氏名")
                                'お届け先 氏名
                                ConvertItemFixString = String.Empty
                                Dim Shimei As String = String.Empty
                                If argValRow.Table.Columns.Contains("todoke_kokyaku1_nm") Then
                                    Shimei = Shimei & UT.Core.ReplaceNullValueAsString( _
                                        argValRow("todoke_kokyaku1_nm"), String.Empty).Trim
                                End If
                                If argValRow.Table.Columns.Contains("todoke_kokyaku2_nm") Then
                                    Shimei = Shimei & UT.Core.ReplaceNullValueAsString( _
                                        argValRow("todoke_kokyaku2_nm"), String.Empty).Trim
                                End If
                                ConvertItemFixString = Shimei

                            ' The kana name parts are joined the same way as the name, with no
                            ' separator.
                            Case argString.Equals("@@_yuお届け先 カナ名称")
                                'お届け先 カナ名称
                                ConvertItemFixString = String.Empty
                                Dim KanaKokyakuNm As String = String.Empty
                                If argValRow.Table.Columns.Contains("todoke_kokyakukana1_kn") Then
                                    KanaKokyakuNm = KanaKokyakuNm & UT.Core.ReplaceNullValueAsString( _
                                        argValRow("todoke_kokyakukana1_kn"), String.Empty).Trim
                                End If
                                If argValRow.Table.Columns.Contains("todoke_kokyakukana2_kn") Then
                                    KanaKokyakuNm = KanaKokyakuNm & UT.Core.ReplaceNullValueAsString( _
                                        argValRow("todoke_kokyakukana2_kn"), String.Empty).Trim
                                End If
                                ConvertItemFixString = KanaKokyakuNm

                            Case argString.Equals("@@_yuお届け先 敬称")
                                'お届け先 敬称
                                ConvertItemFixString = String.Empty
                                Dim KeiShou As String = String.Empty
                                ' The code is trimmed, so a padded " 0" maps the same as "0".
                                If argValRow.Table.Columns.Contains("todoke_keisho_kbn") Then
                                    KeiShou = UT.Core.ReplaceNullValueAsString( _
                                        argValRow("todoke_keisho_kbn"), String.Empty).Trim()

                                End If
                                ' Honorific codes 0 to 5 shift up by one, and an empty code
                                ' becomes 9. Any other value leaves the column empty.
                                Select Case KeiShou
                                    Case "0"
                                        'お届け先 敬称=1
                                        ConvertItemFixString = "1"
                                    Case "1"
                                        'お届け先 敬称=2
                                        ConvertItemFixString = "2"
                                    Case "2"
                                        'お届け先 敬称=3
                                        ConvertItemFixString = "3"
                                    Case "3"
                                        'お届け先 敬称=4
                                        ConvertItemFixString = "4"
                                    Case "4"
                                        'お届け先 敬称=5
                                        ConvertItemFixString = "5"
                                    Case "5"
                                        'お届け先 敬称=6
                                        ConvertItemFixString = "6"
                                    Case ""
                                        'お届け先 敬称=9
                                        ConvertItemFixString = "9"
                                End Select

                            Case argString.Equals("@@_yuお届け先 会員番号")
                                'お届け先 会員番号
                                '0703035
                                ConvertItemFixString = String.Empty
                                Dim Code As String = String.Empty
                                If argValRow.Table.Columns.Contains("todoke_kokyaku_key_cd") Then
                                    Code = UT.Core.ReplaceNullValueAsString(argValRow("todoke_kokyaku_key_cd"), String.Empty).Trim
                                End If
                                'お客さまキーCD
                                ConvertItemFixString = Code

                                '0703035 ADD END
                            Case argString.Equals("@@_yuご依頼主 郵便番号エラー")
                                'ご依頼主 郵便番号エラー
                                ConvertItemFixString = "0"

                            Case argString.Equals("@@_yuご依頼主 顧客コード")
                                'ご依頼主 顧客コード
                                ConvertItemFixString = String.Empty

                            ' The requester address uses goirai_kokyaku_adr1 to 3, trimmed and
                            ' joined without separators, in the same way as the recipient address.
                            Case argString.Equals("@@_yuご依頼主 住所")
                                'ご依頼主 住所
                                ConvertItemFixString = String.Empty
                                Dim Jusho As String = String.Empty

                                If argValRow.Table.Columns.Contains("goirai_kokyaku_adr1") Then
                                    Jusho = Jusho & UT.Core.ReplaceNullValueAsString( _
                                        argValRow("goirai_kokyaku_adr1"), String.Empty).Trim
                                End If
                                If argValRow.Table.Columns.Contains("goirai_kokyaku_adr2") Then
                                    Jusho = Jusho & UT.Core.ReplaceNullValueAsString( _
                                        argValRow("goirai_kokyaku_adr2"), String.Empty).Trim
                                End If
                                If argValRow.Table.Columns.Contains("goirai_kokyaku_adr3") Then
                                    Jusho = Jusho & UT.Core.ReplaceNullValueAsString( _
                                        argValRow("goirai_kokyaku_adr3"), String.Empty).Trim
                                End If

                                ConvertItemFixString = Jusho

                            Case argString.Equals("@@_yuご依頼主 カスタマバーコード")
                                'ご依頼主 カスタマバーコード
                                ConvertItemFixString = String.Empty

                            ' The requester name parts are joined without a separator, as for the
                            ' recipient.
                            Case argString.Equals("@@_yuご依頼主 氏名")
                                'ご依頼主 氏名
                                ConvertItemFixString = String.Empty
                                Dim Shimei As String = String.Empty

                                If argValRow.Table.Columns.Contains("goirai_kokyaku1_nm") Then
                                    Shimei = Shimei & UT.Core.ReplaceNullValueAsString( _
                                        argValRow("goirai_kokyaku1_nm"), String.Empty).Trim
                                End If
                                If argValRow.Table.Columns.Contains("goirai_kokyaku2_nm") Then
                                    Shimei = Shimei & UT.Core.ReplaceNullValueAsString( _
                                        argValRow("goirai_kokyaku2_nm"), String.Empty).Trim
                                End If

                                ConvertItemFixString = Shimei

                            Case argString.Equals("@@_yuご依頼主 カナ名称")
                                'ご依頼主 カナ名称
                                ConvertItemFixString = String.Empty
                                Dim ShimeiKana As String = String.Empty

                                If argValRow.Table.Columns.Contains("goirai_kokyakukana1_kn") Then
                                    ShimeiKana = ShimeiKana & UT.Core.ReplaceNullValueAsString( _
                                        argValRow("goirai_kokyakukana1_kn"), String.Empty).Trim
                                End If
                                If argValRow.Table.Columns.Contains("goirai_kokyakukana2_kn") Then
                                    ShimeiKana = ShimeiKana & UT.Core.ReplaceNullValueAsString( _
                                        argValRow("goirai_kokyakukana2_kn"), String.Empty).Trim
                                End If

                                ConvertItemFixString = ShimeiKana

                            Case argString.Equals("@@_yuご依頼主 敬称")
                                'ご依頼主 敬称
                                ConvertItemFixString = String.Empty
                                Dim KeiShou As String = String.Empty

                                If argValRow.Table.Columns.Contains("goirai_keisho_kbn") Then
                                    KeiShou = UT.Core.ReplaceNullValueAsString( _
                                        argValRow("goirai_keisho_kbn"), String.Empty).Trim
                                End If

                                ' Same mapping as the destination honorific: codes 0 to 5
                                ' shift up by one, empty becomes 9, and any other value leaves
                                ' the column empty.
                                Select Case KeiShou
                                    Case "0"
                                        'ご依頼主 敬称=1
                                        ConvertItemFixString = "1"
                                    Case "1"
                                        'ご依頼主 敬称=2
                                        ConvertItemFixString = "2"
                                    Case "2"
                                        'ご依頼主 敬称=3
                                        ConvertItemFixString = "3"
                                    Case "3"
                                        'ご依頼主 敬称=4
                                        ConvertItemFixString = "4"
                                    Case "4"
                                        'ご依頼主 敬称=5
                                        ConvertItemFixString = "5"
                                    Case "5"
                                        'ご依頼主 敬称=6
                                        ConvertItemFixString = "6"
                                    ' As for the recipient honorific, an absent goirai_keisho_kbn
                                    ' column leaves KeiShou empty, and this case outputs "9".
                                    Case ""
                                        'ご依頼主 敬称=9
                                        ConvertItemFixString = "9"
                                End Select

                            Case argString.Equals("@@_yuご依頼主 メール利用フラグ")
                                'ご依頼主 メール利用フラグ
                                ConvertItemFixString = String.Empty
                                Dim GoiraiMailriyoKbn As String = String.Empty

                                If argValRow.Table.Columns.Contains("goirai_mailriyo_kbn") Then
                                    GoiraiMailriyoKbn = UT.Core.ReplaceNullValueAsString( _
                                        argValRow("goirai_mailriyo_kbn"), String.Empty).Trim
                                End If

                                ' Only "1" gives True. A missing column, an empty value or any
                                ' other code gives False, not just "0".
                                If GoiraiMailriyoKbn.Equals("1") Then
                                    'ご依頼主メール利用区分=1の場合
                                    'ご依頼主 メール利用フラグ=True
                                    ConvertItemFixString = "True"
                                Else
                                    'ご依頼主メール利用区分=0の場合
                                    'ご依頼主 メール利用フラグ=False
                                    ConvertItemFixString = "False"
                                End If

                            Case argString.Equals("@@_yuご依頼主 会員番号")
                                'ご依頼主 会員番号
                                ConvertItemFixString = String.Empty
                                Dim GoiraiKokyakuKeyCd As String = String.Empty

                                If argValRow.Table.Columns.Contains("goirai_kokyaku_key_cd") Then
                                    GoiraiKokyakuKeyCd = UT.Core.ReplaceNullValueAsString( _
                                        argValRow("goirai_kokyaku_key_cd"), String.Empty).Trim
                                End If
                                ConvertItemFixString = GoiraiKokyakuKeyCd

                            Case argString.Equals("@@_yuお届け先/ご依頼主同一フラグ")
                                'お届け先/ご依頼主同一フラグ
                                ConvertItemFixString = "False"

                            Case argString.Equals("@@_yuご依頼主/ユーザー同一フラグ")
                                'ご依頼主/ユーザー同一フラグ
                                ConvertItemFixString = String.Empty

                                '0630834 start ---

                                Dim GoiraiKbn As String = String.Empty
                                If argValRow.Table.Columns.Contains("goirai_riyo_doitsu_kbn") Then
                                    GoiraiKbn = UT.Core.ReplaceNullValueAsString(argValRow("goirai_riyo_doitsu_kbn"), String.Empty).Trim
                                End If

                                ' Only "1" gives True. A missing column or any other value
                                ' gives False.
                                If GoiraiKbn.Equals("1") Then
                                    ConvertItemFixString = "True"
                                Else
                                    ConvertItemFixString = "False"
                                End If
                                '0630834 -end

                            Case argString.Equals("@@_yu郵便種別")
                                '郵便種別
                                ConvertItemFixString = String.Empty
                                Dim YubinSbt As String = String.Empty

                                If argValRow.Table.Columns.Contains("yubin_sbt") Then
                                    YubinSbt = UT.Core.ReplaceNullValueAsString( _
                                            argValRow("yubin_sbt"), String.Empty).Trim()
                                End If

                                ' Codes 0 to 3 pass through unchanged. Source "5" becomes "4"
                                ' and "6" becomes "9". Source "4", empty and every unlisted
                                ' value fall to "8".
                                Select Case YubinSbt
                                    Case "0"
                                        '郵便種別=0(通常便)
                                        ConvertItemFixString = "0"
                                    Case "1"
                                        '郵便種別=1(冷蔵便)
                                        ConvertItemFixString = "1"
                                    Case "2"
                                        '郵便種別=2(冷凍便)
                                        ConvertItemFixString = "2"
                                    Case "3"
                                        '郵便種別=3(チルド便)
                                        ConvertItemFixString = "3"
                                    Case "5"
                                        '郵便種別=4(投函便)
                                        ConvertItemFixString = "4"
                                    Case "6"
                                        '郵便種別=9(デリバリー)
                                        ConvertItemFixString = "9"
                                    Case Else
                                        ConvertItemFixString = "8"
                                End Select

                            ' The initial "00" is always replaced below, either by CONSTANT02 from
                            ' the invoice code master or by "99".
                            Case argString.Equals("@@_yu送り状コード")
                                '送り状コード
                                ConvertItemFixString = "00"

                                Dim PrintNo As String = String.Empty

                                ' Without a print_no column the key is empty, and the lookup then
                                ' searches for an empty CONSTANT01.
                                If argValRow.Table.Columns.Contains("print_no") Then
                                    PrintNo = UT.Core.ReplaceNullValueAsString( _
                                        argValRow("print_no"), String.Empty).Trim
                                End If
                                ' Example: print_no "ABC#2" gives the key "ABC", and a print_no
                                ' without '#' is used whole.
                                Dim strConstant01 As String
                                ' Only the part of print_no before the first '#' is used as
                                ' the lookup key. An empty print_no still splits into one
                                ' empty element, so index 0 is always present.
                                strConstant01 = PrintNo.Trim.Split("#"c)(0)

                                '0632118 ADD START
                                '帳票NOが420107P02R08_2回目 or 420107P02R08_3回目の場合
                                If strConstant01.StartsWith("420107P02R08") Then
                                    ' Every print number that starts with this prefix is
                                    ' reduced to the prefix, so its variants share one invoice
                                    ' code row in the master.
                                    strConstant01 = "420107P02R08"
                                End If
                                '0632118 ADD END

                                '037:送り状コードマスタから取得

                                Dim foundRow() As DataRow = Nothing
                                ' m_dtSigStgOkurijyoh must already hold the invoice code table
                                ' when this case runs. The output is the trimmed CONSTANT02 of the
                                ' matching row, read through DBHelper.GetString.
                                foundRow = _
                                    Me.m_dtSigStgOkurijyoh.Select("CONSTANT01 = '" & strConstant01.Replace("'", "''") & "'")
                                If foundRow.Length > 0 Then
                                    '取得した値が送り状コードで返す
                                    ConvertItemFixString = DBHelper.GetString(foundRow(0)("CONSTANT02")).Trim
                                Else
                                    ' "99" is output when the invoice code master has no row
                                    ' for the key. When several rows match, only the first
                                    ' row's CONSTANT02 is used.
                                    ConvertItemFixString = "99"
                                End If
                            Case argString.Equals("@@_yuお届け通知ハガキ使用フラグ")
                                'お届け通知ハガキ使用フラグ
                                ConvertItemFixString = String.Empty
                                Dim GoiraiTodokehagakiKbn As String = String.Empty

                                If argValRow.Table.Columns.Contains("goirai_todokehagaki_kbn") Then
                                    GoiraiTodokehagakiKbn = UT.Core.ReplaceNullValueAsString( _
                                        argValRow("goirai_todokehagaki_kbn"), String.Empty).Trim
                                End If

                                ' Only "1" gives True; everything else gives False.
                                If GoiraiTodokehagakiKbn.Equals("1") Then
                                    ConvertItemFixString = "True"
                                Else
                                    ConvertItemFixString = "False"
                                End If

                            Case argString.Equals("@@_yuお届け通知メール使用フラグ")
                                'お届け通知メール使用フラグ
                                ConvertItemFixString = String.Empty
                                Dim GoiraiTodokemailKbn As String = String.Empty

                                If argValRow.Table.Columns.Contains("goirai_todokemail_kbn") Then
                                    GoiraiTodokemailKbn = UT.Core.ReplaceNullValueAsString( _
                                        argValRow("goirai_todokemail_kbn"), String.Empty).Trim
                                End If

                                ' Reads the same flag as the completion-notice columns, and
                                ' only "1" gives True.
                                If GoiraiTodokemailKbn.Equals("1") Then
                                    ConvertItemFixString = "True"
                                Else
                                    ConvertItemFixString = "False"
                                End If

                            ' Reads the single shohin_kingaku column, not the numbered
                            ' shohin_kingaku#1 to #5 columns that the eb package price adds up.
                            Case argString.Equals("@@_yu商品金額")
                                '商品金額
                                ConvertItemFixString = String.Empty
                                Dim ShohinKingaku As String = String.Empty

                                If argValRow.Table.Columns.Contains("shohin_kingaku") Then
                                    ShohinKingaku = UT.Core.ReplaceNullValueAsString( _
                                        argValRow("shohin_kingaku"), String.Empty).Trim
                                End If

                                ' An empty or missing amount is written as "0". Any other
                                ' value is passed through unvalidated.
                                If ShohinKingaku.Equals(String.Empty) Then
                                    'NOP(NULLの場合)
                                    ConvertItemFixString = "0"
                                Else
                                    ConvertItemFixString = ShohinKingaku
                                End If

                            ' The eb handling type treats any waremono_kbn other than "0" as
                            ' fragile, while this flag is True only for "1". A stored "2"
                            ' therefore counts as fragile there and gives False here.
                            Case argString.Equals("@@_yuこわれもの")
                                'こわれもの
                                ConvertItemFixString = String.Empty
                                Dim WaremonoKbn As String = String.Empty

                                If argValRow.Table.Columns.Contains("waremono_kbn") Then
                                    WaremonoKbn = UT.Core.ReplaceNullValueAsString( _
                                        argValRow("waremono_kbn"), String.Empty).Trim
                                End If

                                ' Only exactly "1" gives True. A missing column, an empty
                                ' value or any other code gives False.
                                If WaremonoKbn.Equals("1") Then
                                    'こわれもの=True
                                    ConvertItemFixString = "True"
                                Else
                                    'こわれもの=False
                                    ConvertItemFixString = "False"
                                End If

                            ' The same difference from the eb handling type applies to
                            ' namamono_kbn: only "1" gives True here, while any value other than
                            ' "0" counts as set there.
                            Case argString.Equals("@@_yuなまもの")
                                'なまもの
                                ConvertItemFixString = String.Empty
                                Dim NamamonoKbn As String = String.Empty

                                If argValRow.Table.Columns.Contains("namamono_kbn") Then
                                    NamamonoKbn = UT.Core.ReplaceNullValueAsString( _
                                       argValRow("namamono_kbn"), String.Empty).Trim
                                End If

                                ' Only exactly "1" gives True; everything else gives False.
                                If NamamonoKbn.Equals("1") Then
                                    'なまもの=True
                                    ConvertItemFixString = "True"
                                Else
                                    'なまもの=False
                                    ConvertItemFixString = "False"
                                End If

                            Case argString.Equals("@@_yuビン類")
                                'ビン類
                                ConvertItemFixString = String.Empty
                                Dim BinruiKbn As String = String.Empty

                                If argValRow.Table.Columns.Contains("binrui_kbn") Then
                                    BinruiKbn = UT.Core.ReplaceNullValueAsString( _
                                        argValRow("binrui_kbn"), String.Empty).Trim
                                End If

                                ' Only exactly "1" gives True; everything else gives False.
                                If BinruiKbn.Equals("1") Then
                                    'ビン類=True
                                    ConvertItemFixString = "True"
                                Else
                                    'ビン類=False
                                    ConvertItemFixString = "False"
                                End If

                            Case argString.Equals("@@_yu逆さま厳禁")
                                '逆さま厳禁
                                ConvertItemFixString = String.Empty
                                Dim SakasamaNgKbn As String = String.Empty

                                If argValRow.Table.Columns.Contains("sakasama_ng_kbn") Then
                                    SakasamaNgKbn = UT.Core.ReplaceNullValueAsString( _
                                        argValRow("sakasama_ng_kbn"), String.Empty).Trim
                                End If

                                ' Only exactly "1" gives True; everything else gives False.
                                If SakasamaNgKbn.Equals("1") Then
                                    '逆さま厳禁= True
                                    ConvertItemFixString = "True"
                                Else
                                    '逆さま厳禁= False
                                    ConvertItemFixString = "False"
                                End If

                            Case argString.Equals("@@_yu不在留め置き期間")
                                '不在留め置き期間
                                ConvertItemFixString = String.Empty
                                Dim TomeokiKikan As String = String.Empty

                                If argValRow.Table.Columns.Contains("tomeoki_kikan") Then
                                    TomeokiKikan = UT.Core.ReplaceNullValueAsString( _
                                        argValRow("tomeoki_kikan"), String.Empty).Trim
                                End If

                                ' An empty or missing holding period is written as "0", so the
                                ' column is never blank.
                                If TomeokiKikan.Equals(String.Empty) Then
                                    '不在留め置き期間=0
                                    ConvertItemFixString = "0"
                                Else
                                    '不在留め置き期間=不在留め置き期間
                                    ConvertItemFixString = TomeokiKikan
                                End If

                            Case argString.Equals("@@_yuサイズ")
                                'サイズ
                                ConvertItemFixString = String.Empty
                                Dim SizeKbn As String = String.Empty

                                If argValRow.Table.Columns.Contains("size_kbn") Then
                                    SizeKbn = UT.Core.ReplaceNullValueAsString( _
                                        argValRow("size_kbn"), String.Empty).Trim
                                End If
                                ' The three-digit size codes are output without the leading
                                ' zero, so only 060 and 080 change length. Empty gives "0",
                                ' while an unlisted non-empty code gives "00". The two must
                                ' stay distinct.
                                Select Case SizeKbn
                                    Case "060"
                                        'サイズ=60
                                        ConvertItemFixString = "60"
                                    Case "080"
                                        'サイズ=80
                                        ConvertItemFixString = "80"
                                    Case "100"
                                        'サイズ=100
                                        ConvertItemFixString = "100"
                                    Case "120"
                                        'サイズ=120
                                        ConvertItemFixString = "120"
                                    Case "140"
                                        'サイズ=140
                                        ConvertItemFixString = "140"
                                    Case "160"
                                        'サイズ=160
                                        ConvertItemFixString = "160"
                                    Case "170"
                                        'サイズ=170
                                        ConvertItemFixString = "170"
                                    ' This case also matches a missing size_kbn column, because
                                    ' SizeKbn starts empty.
                                    Case ""
                                        'サイズ=0
                                        ConvertItemFixString = "0"
                                    ' A code written without its leading zero, such as "60", also
                                    ' lands here, because only "060" is listed.
                                    Case Else
                                        'サイズ=00
                                        ConvertItemFixString = "00"
                                End Select

                            Case argString.Equals("@@_yu商品重量（単位:ｇ）")
                                '商品重量（単位:ｇ）
                                ConvertItemFixString = String.Empty
                                Dim ShohinJyuryoAmn As String = String.Empty

                                If argValRow.Table.Columns.Contains("shohin_jyuryo_amn") Then
                                    ShohinJyuryoAmn = UT.Core.ReplaceNullValueAsString( _
                                        argValRow("shohin_jyuryo_amn"), String.Empty).Trim
                                End If

                                ' An empty or missing weight gives "0". Otherwise the stored
                                ' text is passed through unchanged.
                                If ShohinJyuryoAmn.Equals(String.Empty) Then
                                    '商品重量（単位:ｇ）=0
                                    ConvertItemFixString = "0"
                                Else
                                    '商品重量（単位:ｇ）=商品重量
                                    ConvertItemFixString = ShohinJyuryoAmn
                                End If

                            Case argString.Equals("@@_yu閾値重量（単位:ｇ）")
                                '閾値重量（単位:ｇ）
                                ConvertItemFixString = String.Empty
                                Dim ShikiiJyuryo As String = String.Empty

                                If argValRow.Table.Columns.Contains("shikii_jyuryo") Then
                                    ShikiiJyuryo = UT.Core.ReplaceNullValueAsString( _
                                        argValRow("shikii_jyuryo"), String.Empty).Trim
                                End If

                                ' An empty or missing threshold weight gives "0". Otherwise
                                ' the stored text is passed through unchanged.
                                If ShikiiJyuryo.Equals(String.Empty) Then
                                    '閾値重量（単位:ｇ）=0
                                    ConvertItemFixString = "0"
                                Else
                                    '閾値重量（単位:ｇ）=閾値重量
                                    ConvertItemFixString = ShikiiJyuryo
                                End If

                            Case argString.Equals("@@_yu支払方法区分")
                                '支払方法区分
                                ConvertItemFixString = String.Empty
                                Dim ShiharaiKbn As String = String.Empty

                                If argValRow.Table.Columns.Contains("shiharai_kbn") Then
                                    ShiharaiKbn = UT.Core.ReplaceNullValueAsString( _
                                        argValRow("shiharai_kbn"), String.Empty).Trim
                                End If

                                ' Codes 0 to 2 shift up by one. Any other value, including
                                ' empty, gives an empty column.
                                Select Case ShiharaiKbn
                                    Case "0"
                                        '支払方法区分=1
                                        ConvertItemFixString = "1"
                                    Case "1"
                                        '支払方法区分=2
                                        ConvertItemFixString = "2"
                                    Case "2"
                                        '支払方法区分=3
                                        ConvertItemFixString = "3"
                                    Case Else
                                        '支払方法区分=
                                        ConvertItemFixString = ""
                                End Select

                            Case argString.Equals("@@_yu適用特別料金種別")
                                '適用特別料金種別
                                ConvertItemFixString = String.Empty
                                Dim TokuryokinSbt As String = String.Empty

                                If argValRow.Table.Columns.Contains("tokuryokin_sbt") Then
                                    TokuryokinSbt = UT.Core.ReplaceNullValueAsString( _
                                        argValRow("tokuryokin_sbt"), String.Empty).Trim
                                End If

                                ' Codes 1 to 3 map to 2 to 4, so output 1 is never produced.
                                ' Empty and unlisted values give 0.
                                Select Case TokuryokinSbt
                                    Case "0"
                                        '適用特別料金種別=0(無)
                                        ConvertItemFixString = "0"
                                    Case "1"
                                        '適用特別料金種別=2(スマート)
                                        ConvertItemFixString = "2"
                                    Case "2"
                                        '適用特別料金種別=3(もちこみ)
                                        ConvertItemFixString = "3"
                                    Case "3"
                                        '適用特別料金種別=4(まとめ)
                                        ConvertItemFixString = "4"
                                    Case Else
                                        '適用特別料金種別=0(無)
                                        ConvertItemFixString = "0"
                                End Select

                            Case argString.Equals("@@_yu料金体系")
                                '料金体系
                                ConvertItemFixString = String.Empty
                                Dim RyokinTaikeiKbn As String = String.Empty

                                If argValRow.Table.Columns.Contains("ryokin_taikei_kbn") Then
                                    RyokinTaikeiKbn = UT.Core.ReplaceNullValueAsString( _
                                        argValRow("ryokin_taikei_kbn"), String.Empty).Trim
                                End If

                                ' Codes 0 and 1 become 1 and 2. Anything else gives an empty
                                ' column.
                                Select Case RyokinTaikeiKbn
                                    Case "0"
                                        '料金体系=1
                                        ConvertItemFixString = "1"
                                    Case "1"
                                        '料金体系=2
                                        ConvertItemFixString = "2"
                                    Case Else
                                        '料金体系=
                                        ConvertItemFixString = ""
                                End Select
                            Case argString.Equals("@@_yu料金計算用サイズまたは重量")
                                '料金計算用サイズまたは重量
                                ConvertItemFixString = String.Empty
                                Dim RyokinSizeorjyuryo As String = String.Empty

                                If argValRow.Table.Columns.Contains("ryokin_sizeorjyuryo") Then
                                    RyokinSizeorjyuryo = UT.Core.ReplaceNullValueAsString( _
                                        argValRow("ryokin_sizeorjyuryo"), String.Empty).Trim
                                End If

                                ' Codes 0 and 1 become 1 and 2. Anything else gives an empty
                                ' column.
                                Select Case RyokinSizeorjyuryo
                                    Case "0"
                                        '料金計算用サイズまたは重量=1
                                        ConvertItemFixString = "1"
                                    Case "1"
                                        '料金計算用サイズまたは重量=2
                                        ConvertItemFixString = "2"
                                    Case Else
                                        '料金計算用サイズまたは重量=
                                        ConvertItemFixString = ""
                                End Select

                            Case argString.Equals("@@_yu郵便番号エラー")
                                '郵便番号エラー
                                ConvertItemFixString = "0"

                            Case argString.Equals("@@_yu差出／集荷地 都道府県コード")
                                '差出／集荷地 都道府県コード
                                ConvertItemFixString = String.Empty
                                Dim KenJis As String = String.Empty
                                If argValRow.Table.Columns.Contains("sashidashi_ken_jis") Then
                                    KenJis = UT.Core.ReplaceNullValueAsString( _
                                        argValRow("sashidashi_ken_jis"), String.Empty).Trim
                                End If

                                ' Same two-character prefix as the destination prefecture
                                ' code. A missing column gives empty.
                                ConvertItemFixString = Left(KenJis, 2)

                            ' Uses sashidashi_shiku_jis, a separate column from the
                            ' sashidashi_ken_jis read for the prefecture. The recipient cases
                            ' instead slice one column for both codes.
                            Case argString.Equals("@@_yu差出／集荷地 市区町村コード")
                                '差出／集荷地 市区町村コード
                                ConvertItemFixString = String.Empty
                                Dim Shikuchoson As String = String.Empty
                                If argValRow.Table.Columns.Contains("sashidashi_shiku_jis") Then
                                    Shikuchoson = UT.Core.ReplaceNullValueAsString( _
                                        argValRow("sashidashi_shiku_jis"), String.Empty).Trim
                                End If
                                ' Positions 3 to 5 of sashidashi_shiku_jis, counted from 1. A
                                ' value shorter than 3 characters gives empty.
                                ConvertItemFixString = Mid(Shikuchoson, 3, 3)

                            Case argString.Equals("@@_yu地帯番号")
                                '地帯番号
                                ConvertItemFixString = String.Empty
                                Dim Chitai As String = String.Empty
                                If argValRow.Table.Columns.Contains("chitai_kbn") Then
                                    Chitai = UT.Core.ReplaceNullValueAsString( _
                                        argValRow("chitai_kbn"), String.Empty).Trim
                                End If

                                ' An empty or missing zone gives "9" rather than "0". Any
                                ' other value passes through unmapped.
                                If Chitai.Equals(String.Empty) Then
                                    '地帯番号=9
                                    ConvertItemFixString = "9"
                                Else
                                    '地帯番号=地帯区分
                                    ConvertItemFixString = Chitai
                                End If

                            Case argString.Equals("@@_yu速達・配達日指定種別")
                                '速達・配達日指定種別
                                ConvertItemFixString = String.Empty
                                Dim HaitatsushiteiSbt As String = String.Empty
                                Dim HaitatsushiteiYmd As String = String.Empty

                                ' A non-empty designated delivery date overrides the mapped
                                ' type with "3" after the Select Case, whatever
                                ' haitatsushitei_sbt holds. So the date has to be read before
                                ' the mapping and checked after it.
                                If argValRow.Table.Columns.Contains("haitatsushitei_ymd") Then
                                    HaitatsushiteiYmd = UT.Core.ReplaceNullValueAsString( _
                                        argValRow("haitatsushitei_ymd"), String.Empty).Trim
                                End If

                                If argValRow.Table.Columns.Contains("haitatsushitei_sbt") Then
                                    HaitatsushiteiSbt = UT.Core.ReplaceNullValueAsString( _
                                        argValRow("haitatsushitei_sbt"), String.Empty).Trim
                                End If

                                ' Source codes 0, 1 and 6 map to 0, 1 and 2. Every other
                                ' value, including empty, becomes 9, unless a designated date
                                ' then replaces it with 3.
                                Select Case HaitatsushiteiSbt
                                    Case "0"
                                        '速達・配達日指定種別=なし
                                        ConvertItemFixString = "0"
                                    Case "1"
                                        '速達・配達日指定種別=速達
                                        ConvertItemFixString = "1"
                                    Case "6"
                                        '速達・配達日指定種別=日指定
                                        ConvertItemFixString = "2"
                                    Case Else
                                        '速達・配達日指定種別=速達・日指定なし
                                        ConvertItemFixString = "9"
                                End Select
                                '配達指定日がある場合
                                If Not (HaitatsushiteiYmd.Equals(String.Empty)) Then
                                    '速達・配達日指定種別=選択された日
                                    ConvertItemFixString = "3"
                                End If

                            ' Reads the same haitatsushitei_ymd that forces type "3" in the speed
                            ' and date type case. This case therefore formats a date exactly on
                            ' the rows where that case outputs "3".
                            Case argString.Equals("@@_yu配達指定日／希望日")
                                '配達指定日／希望日
                                ConvertItemFixString = String.Empty
                                Dim HaitatsushiteiYmd As String = String.Empty

                                If argValRow.Table.Columns.Contains("haitatsushitei_ymd") Then
                                    HaitatsushiteiYmd = UT.Core.ReplaceNullValueAsString( _
                                        argValRow("haitatsushitei_ymd"), String.Empty).Trim
                                End If
                                ' Only a non-empty designated date goes through FormatDate. An
                                ' empty one gives an empty column.
                                If Not HaitatsushiteiYmd.Equals(String.Empty) Then
                                    'YYYYMMDD=>YYYY/MM/DD
                                    FormatDate(HaitatsushiteiYmd, "yyyy/MM/dd")
                                End If
                                ConvertItemFixString = HaitatsushiteiYmd

                            Case argString.Equals("@@_yu配達希望時間")
                                '配達希望時間
                                ConvertItemFixString = String.Empty
                                Dim HaitatsushiteiZonKbn As String = String.Empty

                                If argValRow.Table.Columns.Contains("haitatsushitei_zon_kbn") Then
                                    HaitatsushiteiZonKbn = UT.Core.ReplaceNullValueAsString( _
                                        argValRow("haitatsushitei_zon_kbn"), String.Empty).Trim
                                End If

                                ' Codes 51 to 56 map to 60 and 62 to 66, so 61 is never
                                ' produced from them. 61, 62 and 63 all collapse to "00", and
                                ' "00" becomes "99". Unlisted codes, including empty, leave
                                ' the column empty.
                                Select Case HaitatsushiteiZonKbn
                                    Case "51"
                                        '配達希望時間=60
                                        ConvertItemFixString = "60"
                                    Case "52"
                                        '配達希望時間=62
                                        ConvertItemFixString = "62"
                                    Case "53"
                                        '配達希望時間=63
                                        ConvertItemFixString = "63"
                                    Case "54"
                                        '配達希望時間=64
                                        ConvertItemFixString = "64"
                                    Case "55"
                                        '配達希望時間=65
                                        ConvertItemFixString = "65"
                                    Case "56"
                                        '配達希望時間=66
                                        ConvertItemFixString = "66"
                                    Case "00"
                                        '配達希望時間=99
                                        ConvertItemFixString = "99"
                                    Case "61", "62", "63"
                                        '配達希望時間=00
                                        ConvertItemFixString = "00"
                                    ' Because HaitatsushiteiZonKbn starts empty, a missing column
                                    ' also lands in this case.
                                    Case ""
                                        '配達希望時間=
                                        ConvertItemFixString = ""
                                End Select

                            ' The cash-on-arrival type is passed through as stored. A missing
                            ' column gives an empty column, not the "0" default that the eb
                            ' invoice type case falls back to.
                            Case argString.Equals("@@_yu元／着払い種別")
                                '元／着払い種別
                                ConvertItemFixString = String.Empty
                                Dim MotochakuSbt As String = String.Empty

                                If argValRow.Table.Columns.Contains("motochaku_sbt") Then
                                    MotochakuSbt = UT.Core.ReplaceNullValueAsString( _
                                        argValRow("motochaku_sbt"), String.Empty).Trim()
                                End If
                                '元／着払い種別=着払い種別(元払い・着払い)
                                ConvertItemFixString = MotochakuSbt

                            ' And does not short-circuit, but both operands are plain string
                            ' comparisons, so evaluating both does not change the result.
                            Case argString.Equals("@@_yu割引区分")
                                '割引区分
                                ConvertItemFixString = String.Empty

                                Dim WaribikiKbnIchiritsu As String = String.Empty
                                Dim WaribikiKbnFukusu As String = String.Empty

                                'ゆうぱっく一律割引区分（グループ会社で利用）
                                If argValRow.Table.Columns.Contains("yupack_doitsuwari_kbn") Then
                                    WaribikiKbnIchiritsu = UT.Core.ReplaceNullValueAsString( _
                                        argValRow("yupack_doitsuwari_kbn"), String.Empty).Trim()
                                End If
                                'ゆうぱっく複数割区分（銘柄ID対応時に出力）
                                If argValRow.Table.Columns.Contains("yupack_fukusuwari_kbn") Then
                                    WaribikiKbnFukusu = UT.Core.ReplaceNullValueAsString( _
                                        argValRow("yupack_fukusuwari_kbn"), String.Empty).Trim()
                                End If
                                ' The flat-rate discount takes precedence: both flags "1" give
                                ' "1", the same as flat-rate alone. The multi-parcel code "2"
                                ' is produced only when the flat-rate flag is not "1".
                                If WaribikiKbnIchiritsu.Equals("1") And WaribikiKbnFukusu.Equals("1") Then
                                    '両方利用可の場合(「1」と「1」)
                                    '割引区分="1"
                                    ConvertItemFixString = "1"
                                ElseIf WaribikiKbnIchiritsu.Equals("1") Then
                                    '① 一律グループ会社利用可の場合(「1」と「0」)
                                    '割引区分="1"
                                    ConvertItemFixString = "1"
                                ElseIf WaribikiKbnFukusu.Equals("1") Then
                                    '② 複数枚可(郵便コース)の場合(「0」と「1」)
                                    '割引区分="2"
                                    ConvertItemFixString = "2"
                                Else
                                    '上記以外
                                    '割引区分="0"
                                    ConvertItemFixString = "0"
                                End If

                            Case argString.Equals("@@_yu書留/セキュリティ 損害要償額")
                                '書留/セキュリティ 損害要償額
                                ConvertItemFixString = String.Empty
                                Dim SongaiyosyoAmn As String = String.Empty

                                If argValRow.Table.Columns.Contains("songaiyosyo_amn") Then
                                    SongaiyosyoAmn = UT.Core.ReplaceNullValueAsString( _
                                        argValRow("songaiyosyo_amn"), String.Empty).Trim
                                End If

                                ' Empty or missing gives "0". Any other stored value passes
                                ' through.
                                If SongaiyosyoAmn.Equals(String.Empty) Then
                                    '書留/セキュリティ 損害要償額=0
                                    ConvertItemFixString = "0"
                                Else
                                    '書留/セキュリティ 損害要償額=損害要償額
                                    ConvertItemFixString = SongaiyosyoAmn
                                End If

                            Case argString.Equals("@@_yu速達・配達日指定料金")
                                '速達・配達日指定料金
                                ConvertItemFixString = String.Empty
                                Dim SokutatsushiteiAmn As String = String.Empty

                                If argValRow.Table.Columns.Contains("sokutatsushitei_amn") Then
                                    SokutatsushiteiAmn = UT.Core.ReplaceNullValueAsString( _
                                        argValRow("sokutatsushitei_amn"), String.Empty).Trim
                                End If

                                ' Empty or missing gives "0". Any other stored value passes
                                ' through.
                                If SokutatsushiteiAmn.Equals(String.Empty) Then
                                    '速達・配達日指定料金=0
                                    ConvertItemFixString = "0"
                                Else
                                    '速達・配達日指定料金=速達・配達日指定料金
                                    ConvertItemFixString = SokutatsushiteiAmn
                                End If

                            Case argString.Equals("@@_yu書留/セキュリティ料金")
                                '書留/セキュリティ料金
                                ConvertItemFixString = String.Empty
                                Dim KakitomeAmn As String = String.Empty

                                If argValRow.Table.Columns.Contains("kakitome_amn") Then
                                    KakitomeAmn = UT.Core.ReplaceNullValueAsString( _
                                        argValRow("kakitome_amn"), String.Empty).Trim
                                End If

                                ' Empty or missing gives "0". Any other stored value passes
                                ' through.
                                If KakitomeAmn.Equals(String.Empty) Then
                                    '書留/セキュリティ料金=0
                                    ConvertItemFixString = "0"
                                Else
                                    '書留/セキュリティ料金=書留料金
                                    ConvertItemFixString = KakitomeAmn
                                End If

                            Case argString.Equals("@@_yu代引利用区分")
                                '代引利用区分
                                ConvertItemFixString = String.Empty
                                Dim DaibikiSokinKbn As String = String.Empty

                                ' Only the first row of the COD remittance table is read.
                                ' m_dtPodStg must be assigned even when it holds no rows,
                                ' because Rows.Count is read on it. The same precondition
                                ' applies to every remittance-based case below.
                                If Me.m_dtPodStg.Rows.Count > 0 Then
                                    '代引送金先マスタの値があれば
                                    DaibikiSokinKbn = DBHelper.GetString(Me.m_dtPodStg.AsEnumerable().ElementAtOrDefault(0)("daibiki_sokin_kbn"))
                                End If

                                ' With no remittance row the value stays empty, which is not
                                ' "0", so the output is True. Only an explicit "0" gives
                                ' False.
                                If DaibikiSokinKbn.Equals("0") Then
                                    '代引利用区分=False
                                    ConvertItemFixString = "False"
                                Else
                                    '代引利用区分=True
                                    ConvertItemFixString = "True"
                                End If

                            Case argString.Equals("@@_yu消費税課税負担者フラグ")
                                '消費税課税負担者フラグ
                                ConvertItemFixString = String.Empty
                                Dim TaxRateKbn As String = String.Empty

                                ' tax_rate_kbn is trimmed, unlike daibiki_sokin_kbn in the COD use
                                ' flag, so a padded "0" still gives False here.
                                If Me.m_dtPodStg.Rows.Count > 0 Then
                                    '代引送金先マスタの値があれば
                                    TaxRateKbn = DBHelper.GetString(Me.m_dtPodStg.AsEnumerable().ElementAtOrDefault(0)("tax_rate_kbn")).Trim
                                End If

                                ' The same rule as the COD use flag applies: with no
                                ' remittance row the output is True, and only "0" gives False.
                                If TaxRateKbn.Equals("0") Then
                                    '消費税課税負担者フラグ=False
                                    ConvertItemFixString = "False"
                                Else
                                    '消費税課税負担者フラグ=True
                                    ConvertItemFixString = "True"
                                End If

                            ' Unlike tax_rate_kbn, tax_calc_kbn is output without Trim.
                            Case argString.Equals("@@_yu消費税計算区分")
                                '消費税計算区分
                                ConvertItemFixString = String.Empty
                                Dim TaxCalcKbn As String = String.Empty

                                If Me.m_dtPodStg.Rows.Count > 0 Then
                                    '代引送金先マスタの値があれば
                                    TaxCalcKbn = DBHelper.GetString(Me.m_dtPodStg.AsEnumerable().ElementAtOrDefault(0)("tax_calc_kbn"))
                                End If

                                ' The remittance value is passed through unmapped. With no
                                ' remittance row the column is empty.
                                ConvertItemFixString = TaxCalcKbn

                            Case argString.Equals("@@_yu交付種別")
                                '交付種別
                                ConvertItemFixString = String.Empty
                                Dim KofuSbt As String = String.Empty

                                If argValRow.Table.Columns.Contains("kofu_sbt") Then
                                    KofuSbt = UT.Core.ReplaceNullValueAsString( _
                                        argValRow("kofu_sbt"), String.Empty).Trim
                                End If

                                ' Codes 0 and 1 become 1 and 2. Anything else gives an empty
                                ' column.
                                Select Case KofuSbt
                                    Case "0"
                                        '交付種別=1
                                        ConvertItemFixString = "1"
                                    Case "1"
                                        '交付種別=2
                                        ConvertItemFixString = "2"
                                    Case Else
                                        '交付種別=
                                        ConvertItemFixString = ""
                                End Select

                            Case argString.Equals("@@_yu代引種別")
                                '代引種別
                                '引数を取らない

                                ConvertItemFixString = "False"

                            ' daibiki_sokin_kbn is read untrimmed, as in the COD use flag, so a
                            ' padded value matches none of the Cases and the column stays empty.
                            Case argString.Equals("@@_yu代引送金方法")
                                '代引送金方法
                                ConvertItemFixString = String.Empty
                                Dim DaibikiSokinKbn As String = String.Empty

                                If Me.m_dtPodStg.Rows.Count > 0 Then
                                    '代引送金先マスタの値があれば
                                    DaibikiSokinKbn = DBHelper.GetString(Me.m_dtPodStg.AsEnumerable().ElementAtOrDefault(0)("daibiki_sokin_kbn"))
                                End If

                                ' Source 0 and 1 pass through, and 2, 3 and 4 become 7, 8 and
                                ' 9. Any other value, including the empty value when there is
                                ' no remittance row, leaves the column empty.
                                Select Case DaibikiSokinKbn
                                    Case "0"
                                        '代引送金方法=0
                                        ConvertItemFixString = "0"
                                    Case "1"
                                        '代引送金方法=1
                                        ConvertItemFixString = "1"
                                    Case "2"
                                        '代引送金方法=7
                                        ConvertItemFixString = "7"
                                    Case "3"
                                        '代引送金方法=8
                                        ConvertItemFixString = "8"
                                    Case "4"
                                        '代引送金方法=9
                                        ConvertItemFixString = "9"
                                End Select

                            Case argString.Equals("@@_yu加入者名")
                                '加入者名
                                ConvertItemFixString = String.Empty
                                Dim KanyushaKn1 As String = String.Empty
                                Dim KanyushaKn2 As String = String.Empty

                                If Me.m_dtPodStg.Rows.Count > 0 Then
                                    '代引送金先マスタの値があれば
                                    KanyushaKn1 = DBHelper.GetString(Me.m_dtPodStg.AsEnumerable().ElementAtOrDefault(0)("kanyusha_kn1"))
                                    ' Both name parts come from the first remittance row, each
                                    ' through DBHelper.GetString and without Trim.
                                    KanyushaKn2 = DBHelper.GetString(Me.m_dtPodStg.AsEnumerable().ElementAtOrDefault(0)("kanyusha_kn2"))
                                End If

                                ' The two kana name parts are joined with no separator. With
                                ' no remittance row the result is empty.
                                ConvertItemFixString = KanyushaKn1 & KanyushaKn2

                            ' Each of the six account cases copies one field of the first
                            ' remittance row as text, without Trim. Each gives an empty column
                            ' when the remittance table has no rows.
                            Case argString.Equals("@@_yu振替口座1")
                                '振替口座1
                                ConvertItemFixString = String.Empty
                                Dim FurikaeAccount1 As String = String.Empty

                                If Me.m_dtPodStg.Rows.Count > 0 Then
                                    '代引送金先マスタの値があれば
                                    FurikaeAccount1 = DBHelper.GetString(Me.m_dtPodStg.AsEnumerable().ElementAtOrDefault(0)("furikae_account1"))
                                End If

                                ConvertItemFixString = FurikaeAccount1

                            Case argString.Equals("@@_yu振替口座2")
                                '振替口座2
                                ConvertItemFixString = String.Empty
                                Dim FurikaeAccount2 As String = String.Empty

                                If Me.m_dtPodStg.Rows.Count > 0 Then
                                    '代引送金先マスタの値があれば
                                    FurikaeAccount2 = DBHelper.GetString(Me.m_dtPodStg.AsEnumerable().ElementAtOrDefault(0)("furikae_account2"))
                                End If

                                ConvertItemFixString = FurikaeAccount2

                            Case argString.Equals("@@_yu振替口座3")
                                '振替口座3
                                ConvertItemFixString = String.Empty
                                Dim FurikaeAccount3 As String = String.Empty

                                If Me.m_dtPodStg.Rows.Count > 0 Then
                                    '代引送金先マスタの値があれば
                                    FurikaeAccount3 = DBHelper.GetString(Me.m_dtPodStg.AsEnumerable().ElementAtOrDefault(0)("furikae_account3"))
                                End If

                                ConvertItemFixString = FurikaeAccount3

                            Case argString.Equals("@@_yu総合口座1")
                                '総合口座1
                                ConvertItemFixString = String.Empty
                                Dim SogoAccount1 As String = String.Empty

                                If Me.m_dtPodStg.Rows.Count > 0 Then
                                    '代引送金先マスタの値があれば
                                    SogoAccount1 = DBHelper.GetString(Me.m_dtPodStg.AsEnumerable().ElementAtOrDefault(0)("sogo_account1"))
                                End If

                                ConvertItemFixString = SogoAccount1

                            Case argString.Equals("@@_yu総合口座2")
                                '総合口座2
                                ConvertItemFixString = String.Empty
                                Dim SogoAccount2 As String = String.Empty

                                If Me.m_dtPodStg.Rows.Count > 0 Then
                                    '代引送金先マスタの値があれば
                                    SogoAccount2 = DBHelper.GetString(Me.m_dtPodStg.AsEnumerable().ElementAtOrDefault(0)("sogo_account2"))
                                End If

                                ConvertItemFixString = SogoAccount2

                            Case argString.Equals("@@_yu総合口座3")
                                '総合口座3
                                ConvertItemFixString = String.Empty
                                Dim SogoAccount3 As String = String.Empty

                                If Me.m_dtPodStg.Rows.Count > 0 Then
                                    '代引送金先マスタの値があれば
                                    SogoAccount3 = DBHelper.GetString(Me.m_dtPodStg.AsEnumerable().ElementAtOrDefault(0)("sogo_account3"))
                                End If

                                ConvertItemFixString = SogoAccount3

                            Case argString.Equals("@@_yuデータ通知サービス利用区分")
                                'データ通知サービス利用区分
                                ConvertItemFixString = "False"

                            Case argString.Equals("@@_yuコマーシャルデータ")
                                'コマーシャルデータ
                                ConvertItemFixString = String.Empty

                            ' daibiki_matome_kbn is trimmed here, as it is in the invoice type
                            ' case.
                            Case argString.Equals("@@_yu代引まとめ利用区分")
                                '代引まとめ利用区分
                                ConvertItemFixString = String.Empty
                                Dim DaibikiMatomeKbn As String = String.Empty

                                If argValRow.Table.Columns.Contains("daibiki_matome_kbn") Then
                                    DaibikiMatomeKbn = UT.Core.ReplaceNullValueAsString( _
                                        argValRow("daibiki_matome_kbn"), String.Empty).Trim
                                End If

                                ' Bundled COD is identified by "2", not "1", matching the
                                ' invoice-type rule above.
                                If DaibikiMatomeKbn.Equals("2") Then
                                    '代引まとめ利用区分=True
                                    ConvertItemFixString = "True"
                                Else
                                    '代引まとめ利用区分=False
                                    ConvertItemFixString = "False"
                                End If

                            Case argString.Equals("@@_yu代引まとめバーコード")
                                '代引まとめバーコード
                                ConvertItemFixString = String.Empty

                            Case argString.Equals("@@_yu代引まとめ差出データ作成済フラグ")
                                '代引まとめ差出データ作成済フラグ
                                ConvertItemFixString = "False"


                            Case argString.Equals("@@_yu配達ステータス集約コード")
                                '配達ステータス集約コード
                                Dim HaiStatusSyuyakuCd As String = String.Empty
                                Dim HaiStatusMeisaiCd As String = String.Empty

                                If argValRow.Table.Columns.Contains("hai_statussyuyaku_cd") Then
                                    HaiStatusSyuyakuCd = UT.Core.ReplaceNullValueAsString( _
                                        argValRow("hai_statussyuyaku_cd"), String.Empty).Trim
                                End If
                                If argValRow.Table.Columns.Contains("hai_statusmeisai_cd") Then
                                    HaiStatusMeisaiCd = UT.Core.ReplaceNullValueAsString( _
                                        argValRow("hai_statusmeisai_cd"), String.Empty).Trim
                                End If

                                ' The lookup key is the summary code followed directly by the
                                ' detail code. Example: "12" and "345" give "12345". When no
                                ' master row matches, the output is "99". Either part may be
                                ' empty, in which case the key is just the other part.
                                HaiStatusSyuyakuCd = HaiStatusSyuyakuCd & HaiStatusMeisaiCd

                                '037:配達ステータスコードマスタから取得

                                Dim foundRow() As DataRow = Nothing
                                ' m_dtSigStgStatus must already hold the delivery status table
                                ' when this case runs, because Select is called on it directly.
                                foundRow = _
                                    Me.m_dtSigStgStatus.Select("CONSTANT01 = '" & HaiStatusSyuyakuCd.Replace("'", "''") & "'")
                                If foundRow.Length > 0 Then
                                    '取得した値で返す
                                    ConvertItemFixString = DBHelper.GetString(foundRow(0)("CONSTANT02")).Trim
                                Else
                                    ConvertItemFixString = "99"
                                End If

                            ' HaiStatusCd accumulates both codes in order. A missing column
                            ' contributes nothing, so the result may hold only one of the two
                            ' codes.
                            Case argString.Equals("@@_yu配達ステータス明細コード")
                                '配達ステータス明細コード
                                Dim HaiStatusCd As String = String.Empty

                                If argValRow.Table.Columns.Contains("hai_statussyuyaku_cd") Then
                                    '配達ステータス集約コード
                                    HaiStatusCd = HaiStatusCd & UT.Core.ReplaceNullValueAsString( _
                                        argValRow("hai_statussyuyaku_cd"), String.Empty).Trim
                                End If
                                If argValRow.Table.Columns.Contains("hai_statusmeisai_cd") Then
                                    '配達ステータス明細コード
                                    HaiStatusCd = HaiStatusCd & UT.Core.ReplaceNullValueAsString( _
                                        argValRow("hai_statusmeisai_cd"), String.Empty).Trim
                                End If
                                ' Outputs the same concatenation that the summary-code case
                                ' uses as its lookup key, without any master mapping.
                                ConvertItemFixString = HaiStatusCd

                            Case argString.Equals("@@_yu日付 出荷予定日")
                                '日付 出荷予定日
                                ConvertItemFixString = String.Empty
                                Dim SyukaYoteiymd As String = String.Empty

                                ' haisoyoteidd_ymd is used directly, without the raise to the
                                ' shipping date or the designated-date fallback of the DN
                                ' planned-date case.
                                If argValRow.Table.Columns.Contains("haisoyoteidd_ymd") Then
                                    '発送予定日
                                    SyukaYoteiymd = UT.Core.ReplaceNullValueAsString( _
                                        argValRow("haisoyoteidd_ymd"), String.Empty).Trim
                                End If

                                If SyukaYoteiymd.Equals(String.Empty) Then
                                    'NOP
                                Else
                                    'YYYYMMDD=>YYYY/MM/DD
                                    FormatDate(SyukaYoteiymd, "yyyy/MM/dd")
                                End If
                                ConvertItemFixString = SyukaYoteiymd

                            ' Here hassou_ymd is formatted with slashes, while the pay
                            ' shipping-date case formats the same column with hyphens.
                            Case argString.Equals("@@_yu日付 出荷日")
                                '日付 出荷日
                                ConvertItemFixString = String.Empty
                                Dim Syukaymd As String = String.Empty

                                If argValRow.Table.Columns.Contains("hassou_ymd") Then
                                    Syukaymd = UT.Core.ReplaceNullValueAsString( _
                                        argValRow("hassou_ymd"), String.Empty).Trim
                                End If

                                If Syukaymd.Equals(String.Empty) Then
                                    'NOP
                                Else
                                    'YYYYMMDD=>YYYY/MM/DD
                                    FormatDate(Syukaymd, "yyyy/MM/dd")
                                End If
                                ConvertItemFixString = Syukaymd

                            Case argString.Equals("@@_yu日付 出荷予定データ作成日")
                                '日付 出荷予定データ作成日
                                ConvertItemFixString = String.Empty
                            Case argString.Equals("@@_yu日付 大口FD出力日付")
                                '日付 大口FD出力日付
                                ConvertItemFixString = String.Empty
                            Case argString.Equals("@@_yu料金印刷指示フラグ")
                                '料金印刷指示フラグ
                                ConvertItemFixString = "False"
                            Case argString.Equals("@@_yu大口FD出力フラグ")
                                '大口FD出力フラグ
                                ConvertItemFixString = "False"
                            Case argString.Equals("@@_yuお届け先 メール作成済フラグ")
                                'お届け先 メール作成済フラグ
                                ConvertItemFixString = "False"
                            Case argString.Equals("@@_yuご依頼主 メール送信済フラグ")
                                'ご依頼主 メール送信済フラグ
                                ConvertItemFixString = "False"
                            Case argString.Equals("@@_yuテストＩＤフラグ")
                                'テストＩＤフラグ
                                ConvertItemFixString = "False"

                            Case argString.Equals("@@_yuデータ種別")
                                'データ種別
                                ConvertItemFixString = "0"

                            Case argString.Equals("@@_yu出荷予定データ作成日時")
                                '出荷予定データ作成日時
                                ConvertItemFixString = String.Empty
                                Dim SyukaYoteiDateTime As String = String.Empty

                                ' toroku_ymd is output as stored, without the FormatDate step
                                ' that the registration-date case applies.
                                If argValRow.Table.Columns.Contains("toroku_ymd") Then
                                    SyukaYoteiDateTime = UT.Core.ReplaceNullValueAsString( _
                                        argValRow("toroku_ymd"), String.Empty).Trim
                                End If

                                ConvertItemFixString = SyukaYoteiDateTime

                            Case argString.Equals("@@_yu下積み厳禁")
                                '下積み厳禁
                                ConvertItemFixString = String.Empty
                                Dim ShitadumiNgKbn As String = String.Empty

                                If argValRow.Table.Columns.Contains("shitadumi_ng_kbn") Then
                                    ShitadumiNgKbn = UT.Core.ReplaceNullValueAsString( _
                                        argValRow("shitadumi_ng_kbn"), String.Empty).Trim
                                End If

                                ' Only exactly "1" gives True; everything else gives False.
                                If ShitadumiNgKbn.Equals("1") Then
                                    '下積み厳禁= True
                                    ConvertItemFixString = "True"
                                Else
                                    '下積み厳禁= False
                                    ConvertItemFixString = "False"
                                End If

                                '*****************出力項目1件
                            Case argString.Equals("@@_Sdnyファイル識別コード")
                                'ファイル識別コード
                                '421160固定(発送予定通知メール)
                                ConvertItemFixString = "DENYOYAKU"
                            Case argString.Equals("@@_Sdnkファイル識別コード")
                                'ファイル識別コード
                                '421160固定(発送確定通知メール)
                                ConvertItemFixString = "DENKAKUTEI"
                            Case argString.Equals("@@_Sdn品名１")
                                '品名１
                                Dim Hinmei1 As String = String.Empty
                                ' Reads shohin_nm#1 only. When this name is short, the other names
                                ' do not spill into the field.
                                If argValRow.Table.Columns.Contains("shohin_nm#1") Then
                                    Hinmei1 = UT.Core.ReplaceNullValueAsString( _
                                        argValRow("shohin_nm#1"), String.Empty).Trim
                                End If
                                ' Each item name is capped at 20 characters on its own. Unlike
                                ' the combined DN item name, the names are not joined.
                                If Hinmei1.Length > 20 Then
                                    ' Substring counts .NET characters, so the cap is 20
                                    ' characters whatever their byte width.
                                    Hinmei1 = Hinmei1.Substring(0, 20)
                                End If

                                ConvertItemFixString = Hinmei1

                            Case argString.Equals("@@_Sdn品名２")
                                '品名２
                                Dim Hinmei2 As String = String.Empty
                                If argValRow.Table.Columns.Contains("shohin_nm#2") Then
                                    Hinmei2 = UT.Core.ReplaceNullValueAsString( _
                                        argValRow("shohin_nm#2"), String.Empty).Trim
                                End If

                                If Hinmei2.Length > 20 Then
                                    Hinmei2 = Hinmei2.Substring(0, 20)
                                End If
                                ConvertItemFixString = Hinmei2

                            Case argString.Equals("@@_Sdn品名３")
                                '品名３
                                Dim Hinmei3 As String = String.Empty
                                If argValRow.Table.Columns.Contains("shohin_nm#3") Then
                                    Hinmei3 = UT.Core.ReplaceNullValueAsString( _
                                        argValRow("shohin_nm#3"), String.Empty).Trim
                                End If
                                If Hinmei3.Length > 20 Then
                                    Hinmei3 = Hinmei3.Substring(0, 20)
                                End If
                                ConvertItemFixString = Hinmei3

                            ' Builds the free-use field from free_biko01 and, for some CVS codes,
                            ' free_biko02.
                            Case argString.Equals("@@_Sdn自由使用欄")
                                '自由使用欄
                                Dim JiyuShiyo As String = String.Empty
                                If argValRow.Table.Columns.Contains("free_biko01") Then
                                    JiyuShiyo = JiyuShiyo & UT.Core.ReplaceNullValueAsString( _
                                                    argValRow("free_biko01"), String.Empty).Trim()
                                End If

                                '（３）CVS判別コードが設定されている場合、自由記事2を返す
                                '東京、埼玉、諏訪の場合は,未提供（共通帳票FMTOUTではCVS判別コードを提供されないため）
                                '自由記事2
                                If argValRow.Table.Columns.Contains("cvs_hanbetsu_cd") AndAlso _
                                    Not UT.Core.ReplaceNullValueAsString(argValRow("cvs_hanbetsu_cd"), String.Empty).Trim() = String.Empty AndAlso _
                                   (UT.Core.ReplaceNullValueAsString(argValRow("cvs_hanbetsu_cd"), String.Empty).Trim.Equals("0") Or UT.Core.ReplaceNullValueAsString(argValRow("cvs_hanbetsu_cd"), String.Empty).Trim.Equals("6")) Then

                                    ' free_biko02 is appended only when cvs_hanbetsu_cd, trimmed,
                                    ' is "0" or "6". For any other code, or when the column is
                                    ' absent, the field holds free_biko01 alone.
                                    If argValRow.Table.Columns.Contains("free_biko02") Then
                                        JiyuShiyo = JiyuShiyo & UT.Core.ReplaceNullValueAsString( _
                                            argValRow("free_biko02"), String.Empty).Trim()
                                    End If
                                End If

                                ' The 100-character cap is applied after joining, so a long
                                ' first field can push the second one out entirely.
                                If JiyuShiyo.Length > 100 Then
                                    JiyuShiyo = JiyuShiyo.Substring(0, 100)
                                End If

                                ConvertItemFixString = JiyuShiyo

                            Case argString.Equals("@@_Sdn予備")
                                '予備
                                ConvertItemFixString = String.Empty

                            Case argString.Equals("@@_pay発送日ハイフン区切り")
                                '発送日ハイフン区切り
                                Dim HassouYmd As String = String.Empty

                                ' The date is formatted with hyphens here, unlike the slash
                                ' format of the other date cases.
                                If argValRow.Table.Columns.Contains("hassou_ymd") Then
                                    ' Unlike the slash-format date cases, FormatDate is called
                                    ' here without first checking for an empty value. The output
                                    ' is HassouYmd as it stands after the call.
                                    HassouYmd = UT.Core.ReplaceNullValueAsString(argValRow("hassou_ymd"), String.Empty).Trim

                                    FormatDate(HassouYmd, "yyyy-MM-dd")

                                End If
                                ' Without a hassou_ymd column, FormatDate is not called and the
                                ' output is an empty string.
                                ConvertItemFixString = HassouYmd

                            ' An @@_ tag with no matching case gives an empty column. A
                            ' misspelled tag therefore produces blank output without raising
                            ' an error.
                            Case Else
                                ConvertItemFixString = String.Empty
                        End Select
                    End If
                End If
            End If
        End If

        ' Returns argString unchanged whenever any of the outer checks fails, so text that is
        ' not a tag passes straight to the output.
        Return ConvertItemFixString

    End Function

#End Region

End Class
