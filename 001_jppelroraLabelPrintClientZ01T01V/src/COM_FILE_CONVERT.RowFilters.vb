Imports jp.pelrora.LabelPrintClient.Z01I01V01.Utility

''' <summary>
''' 取込の補助 (項目表・キー表の行の絞り込みと値の取り出し)
''' </summary>
Partial Public Class COM_FILE_CONVERT

    ''' <summary>項目表の重複チェックの並び順に使う列 (項目の連番)</summary>
    Private Const INPUT_NM_RENBAN As String = "renban"

    ''' <summary>起動方法</summary>
    Private Enum StartMode
        ''' <summary>出荷先ユーザ (郵便専用の管理番号)</summary>
        kensu = 1
    End Enum

#Region "キー表"

    ''' <summary>注意 (同じ管理番号の取込済みデータあり) の行</summary>
    Private Shared Function IsCautionTarget(ByVal row As DataRow) As Boolean
        ' A DBNull flag never selects the row. Only a value that CBool turns into True does, so a
        ' row whose caution flag was never set counts as not cautioned.
        Return Not IsDBNull(row("has_meisai_caution")) AndAlso CBool(row("has_meisai_caution"))
    End Function

    ''' <summary>エラーの行 (取り込んだデータを消す)</summary>
    Private Shared Function IsDeleteTarget(ByVal row As DataRow) As Boolean
        ' Same null handling as the caution check. A DBNull has_error means the row is not an
        ' error row.
        Return Not IsDBNull(row("has_error")) AndAlso CBool(row("has_error"))
    End Function

    ''' <summary>キー表の列の値で絞り込む</summary>
    Private Class ColumnFilter
        Public ColumnName As String
        ''' <summary>
        ''' Held as Object so either a string or a database value can be given. It is turned into
        ''' text the same way as the row's value before comparing.
        ''' </summary>
        Public ColumnValue As Object

        Public Function Matches(ByVal row As DataRow) As Boolean
            ' Both sides get the same null replacement with String.Empty and are compared with =.
            ' Neither side is trimmed, so "A " does not match "A".
            Return Core.ReplaceNullValueAsString(row(ColumnName), String.Empty) = Core.ReplaceNullValueAsString(ColumnValue, String.Empty)
        End Function
    End Class

#End Region

#Region "項目表 (FIELD_NM ごとの行、値は INPUT_VALUE)"

    ''' <summary>項目名 (大文字小文字を区別しない) の行</summary>
    Private Class FieldNameFilter
        Public FieldName As String

        ''' <param name="previous">直前の項目の絞り込み (使わない)</param>
        Public Sub New(Optional ByVal previous As FieldNameFilter = Nothing)
        End Sub

        ''' <summary>
        ''' Only the row's FIELD_NM is trimmed; FieldName is not. "shohin_nm" matches " SHOHIN_NM ",
        ''' but a FieldName with surrounding spaces matches no row. While FieldName is Nothing,
        ''' String.Equals is false for every row.
        ''' </summary>
        Public Function MatchesFieldNameLower(ByVal row As DataRow) As Boolean
            Return String.Equals(Core.ReplaceNullValueAsString(row("FIELD_NM"), String.Empty).Trim(), FieldName, StringComparison.OrdinalIgnoreCase)
        End Function
    End Class

    ''' <summary>
    ''' The three derived filters differ only in names. Each property reads and writes the inherited
    ''' FieldName, and each test calls MatchesFieldNameLower, so all three accept the same rows.
    ''' </summary>
    Private Class FieldNameSearchFilter
        Inherits FieldNameFilter

        ''' <summary>
        ''' The previous argument is ignored. The base constructor is called with its default, so a
        ''' new instance has FieldName Nothing and matches nothing until the property is set.
        ''' </summary>
        Public Sub New(ByVal previous As FieldNameSearchFilter)
        End Sub

        Public Property FieldNameValue As String
            Get
                Return FieldName
            End Get
            Set(ByVal value As String)
                FieldName = value
            End Set
        End Property

        Public Function SearchesFieldName(ByVal row As DataRow) As Boolean
            Return MatchesFieldNameLower(row)
        End Function
    End Class

    Private Class FieldNameLookupFilter
        Inherits FieldNameFilter

        Public Sub New(ByVal previous As FieldNameLookupFilter)
        End Sub

        Public Property FieldNameText As String
            Get
                Return FieldName
            End Get
            Set(ByVal value As String)
                FieldName = value
            End Set
        End Property

        Public Function LooksUpFieldName(ByVal row As DataRow) As Boolean
            Return MatchesFieldNameLower(row)
        End Function
    End Class

    Private Class FieldNameSelectFilter
        Inherits FieldNameFilter

        Public Sub New(ByVal previous As FieldNameSelectFilter)
        End Sub

        Public Property FieldNameLabel As String
            Get
                Return FieldName
            End Get
            Set(ByVal value As String)
                FieldName = value
            End Set
        End Property

        Public Function SelectsFieldName(ByVal row As DataRow) As Boolean
            Return MatchesFieldNameLower(row)
        End Function
    End Class

    ''' <summary>項目名が一致する行</summary>
    Private Class FieldNameOnlyFilter
        Inherits FieldNameFilter

        ''' <summary>
        ''' Unlike MatchesFieldNameLower, this uses = without trimming either side. A FIELD_NM with
        ''' surrounding spaces never matches here.
        ''' </summary>
        Public Function Matches(ByVal row As DataRow) As Boolean
            Return Core.ReplaceNullValueAsString(row("FIELD_NM"), String.Empty) = FieldName
        End Function
    End Class

    ''' <summary>項目名が一致する項目 (項目名と行の組)</summary>
    Private Class RowNameFilter
        Public TargetRowName As String

        Public Function Matches(ByVal entry As ValueSet(Of String, DataRow)) As Boolean
            ' When the entry comes from ToFieldNameValueEntry, Item1 is the row's FIELD_NM after
            ' null replacement, untrimmed. It is compared exactly.
            Return entry.Item1 = TargetRowName
        End Function
    End Class

    ''' <summary>送り状番号 (項目名と値の組の値) と一致する送り状の行</summary>
    Private Class CommitNoFilter
        Public CommitNoPair As ValueSet(Of String, String)

        Public Function Matches(ByVal row As DataRow) As Boolean
            ' Both sides are trimmed. CommitNoPair and its Item2 must be set, or the Trim call
            ' throws.
            Return Core.ReplaceNullValueAsString(row("comprint_no"), String.Empty).Trim() = CommitNoPair.Item2.Trim()
        End Function
    End Class

    ''' <summary>データパターンの特別な検査 (種類, 項目名, データパターン)</summary>
    Private Class SpecialPatternFilter
        Public PatternCode As String

        Public Function MatchesPatternCode(ByVal pattern As ValueSet(Of SpecialPatternType, String, String)) As Boolean
            ' Only the third element is compared. The pattern type and field name in Item1 and
            ' Item2 play no part in this test.
            Return pattern.Item3 = PatternCode
        End Function

        ''' <summary>検査する項目の行</summary>
        Public Class PatternFieldFilter
            Public FieldName As String

            Public Function Matches(ByVal row As DataRow) As Boolean
                ' Untrimmed exact comparison, like FieldNameOnlyFilter. This nested class keeps
                ' its own FieldName, separate from the outer PatternCode.
                Return Core.ReplaceNullValueAsString(row("FIELD_NM"), String.Empty) = FieldName
            End Function
        End Class
    End Class

    Private Shared Function SelectSpecialPattern(ByVal pattern As ValueSet(Of SpecialPatternType, String, String)) As ValueSet(Of SpecialPatternType, String, String)
        ' Returns its argument unchanged. It can serve as a projection that keeps the whole tuple.
        Return pattern
    End Function

    Private Shared Function SelectDataRow(ByVal row As DataRow) As DataRow
        Return row
    End Function

    Private Shared Function ToFieldNameValueEntry(ByVal row As DataRow) As ValueSet(Of String, DataRow)
        ' Keys the row by its FIELD_NM and keeps the row itself, so RowNameFilter can test the
        ' name and SelectEntryRow can recover the row.
        Return New ValueSet(Of String, DataRow)(Core.ReplaceNullValueAsString(row("FIELD_NM"), String.Empty), row)
    End Function

    Private Shared Function SelectEntryRow(ByVal entry As ValueSet(Of String, DataRow)) As DataRow
        Return entry.Item2
    End Function

    Private Shared Function GetOrderNo(ByVal row As DataRow) As Integer
        ' A null ORDER_NO becomes 0, so such rows come before positive orders in an ascending
        ' sort.
        Return Core.ReplaceNullValueAsInteger(row("ORDER_NO"), 0)
    End Function

    Private Shared Function GetHerPart1Value(ByVal row As DataRow) As Object
        ' Returns the raw INPUT_VALUE with no null replacement, so callers may receive DBNull.
        ' GetHerPart2Value, GetHerPart3Value and GetBDwValue do the same.
        Return row("INPUT_VALUE")
    End Function

    Private Shared Function GetHerPart2Value(ByVal row As DataRow) As Object
        Return row("INPUT_VALUE")
    End Function

    Private Shared Function GetHerPart3Value(ByVal row As DataRow) As Object
        Return row("INPUT_VALUE")
    End Function

    Private Shared Function GetBDwValue(ByVal row As DataRow) As Object
        Return row("INPUT_VALUE")
    End Function

    ''' <summary>
    ''' 項目表の行から、値の表 (ItemNewDataTable_URTA と同じ列) の1行分の値を作る (空は Nothing)。最後の要素は取込行の値の位置 (CHECK_S)
    ''' </summary>
    Private Function ReturnItem(ByVal row As DataRow) As String()
        Dim values As New List(Of String)
        ' The array follows the column order of ItemNewDataTable_URTA, so index i holds the value
        ' for its column i.
        For Each column As DataColumn In ItemNewDataTable_URTA.Columns
            ' A column absent from the row's table, or holding DBNull, yields Nothing rather than
            ' an empty string.
            values.Add(If(row.Table.Columns.Contains(column.ColumnName) AndAlso Not IsDBNull(row(column.ColumnName)), row(column.ColumnName).ToString(), Nothing))
        Next
        ' CHECK_S is appended after all columns. With three columns in ItemNewDataTable_URTA the
        ' array has four elements, and CHECK_S is at index 3.
        values.Add(Core.ReplaceNullValueAsString(row("CHECK_S"), String.Empty))
        Return values.ToArray()
    End Function

#End Region

#Region "改行項目の並び"

    Private Shared Function IsHeaderBreakItem(ByVal row As DataRow) As Boolean
        ' Only the exact text "1" marks a break. " 1" or a null does not.
        Return Core.ReplaceNullValueAsString(row("HEADER_BREAK"), String.Empty) = "1"
    End Function

    Private Shared Function ItemPosKey(ByVal row As DataRow) As Integer
        ' A null ITEM_POS sorts as 0. RenbanKey treats a null renban the same way.
        Return Core.ReplaceNullValueAsInteger(row("ITEM_POS"), 0)
    End Function

    Private Shared Function FieldNameKeyOf(ByVal row As DataRow) As String
        Return Core.ReplaceNullValueAsString(row("FIELD_NM"), String.Empty)
    End Function

    Private Shared Function RenbanKey(ByVal row As DataRow) As Integer
        Return Core.ReplaceNullValueAsInteger(row("renban"), 0)
    End Function

#End Region

    ''' <summary>
    ''' タイ輸送キャンペーンの受付中 (CommonConst.IS_TAI_YUSO_ACCEPTION) に、取込の前に残った発送日・出荷希望時間・到着希望種別を消す
    ''' </summary>
    Private Sub resettaiyuso()
        ' All three stored values are set to String.Empty, not Nothing, so none of them carries
        ' over into the next import.
        m_argHassouYMD = String.Empty
        m_argSyukkaYMD = String.Empty
        m_argToutyakuYMD = String.Empty
    End Sub

End Class
