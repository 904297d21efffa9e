' Orders imported records for sorting by the fields described in a condition table, working as an
' IComparer over either fixed-length text lines or pre-split item lists. When DataForm is "3",
' each line is first cut by divideFixTextData into one string per condition row. Otherwise each
' record must be an ArrayList whose elements are addressed by ITEM_POS. Compare then walks the
' condition rows in ITEM_POS and field-name order and builds one value per field for each side. It
' compares each value as text, number or date according to field_type, and stops at the first
' field that differs.
Option Explicit On
Option Strict On
Imports System.Data.Common
Imports System.Globalization
Imports Byd.DataAccess
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Utility
Imports jp.pelrora.LabelPrintClient.Z01T01V02.ComonSystem
Imports SHRJIS


Partial Public Class COM_FILE_CONVERT

#Region "補助クラス"

    Partial Private Class ImportItemComparer
        Implements IComparer

        ''' <summary>
        '''      ソートタイトル情報に基づき固定長文字列を項目分割
        ''' </summary>
        ''' <param name="conditions">取込条件テーブル</param>
        Private Shared Function divideFixTextData(src As String,
                                                  conditions As  _
                                               EnumerableRowCollection(Of DataRow)) As ArrayList

            ' The result holds one string per entry of needFields, in the same order in which
            ' Compare walks its rows, so Compare can read the result by index.
            Dim retList As New ArrayList
            ' A missing ITEM_POS becomes Integer.MaxValue, so such fields sort after every
            ' positioned field, and ties on position fall back to the trimmed, lower-cased field
            ' name. Distinct is applied to the rows before the name is taken, so names are not
            ' deduplicated here.
            Dim needFields = From e In conditions.Distinct
                             Let fieldname = e("FIELD_NM").ToString.Trim.ToLower
                             Let itempos = Core.ReplaceNullValueAsInteger(
                                   e("ITEM_POS"), Integer.MaxValue)
                             Order By itempos, fieldname
                             Select fieldname

            Dim workData As New LpcString(src)
            For Each fieldname As String In needFields
                ' All rows that share the current field name are joined in renban order; a missing
                ' renban counts as 0 in this path, so it sorts before numbered parts.
                Dim workItems = From e In conditions
                           Let tmpfieldname = e("FIELD_NM").ToString.Trim.ToLower,
                               renban = Core.ReplaceNullValueAsInteger(
                                   e("renban"), 0)
                           Where tmpfieldname.Equals(fieldname)
                           Order By renban
                           Select e

                Dim retVal As String = String.Empty
                For Each item As DataRow In workItems
                    ' Rows with a zero or missing ITEM_POS add nothing, so a field made only of
                    ' such rows yields an empty string that still keeps its slot in the list.
                    If Math.Abs(Core.ReplaceNullValueAsLong(item("ITEM_POS"), 0)) > 0 Then
                        Dim pos As Integer = Convert.ToInt32(
                            Core.ReplaceNullValueAsLong(item("ITEM_POS"), 0))
                        Dim length As Integer = Convert.ToInt32(
                          Core.ReplaceNullValueAsLong(item("ITEM_LEN"), 0))

                        Dim split_srt As Integer =
                            Core.ReplaceNullValueAsInteger(item("split_srt"), 0)
                        Dim split_len As Integer =
                            Core.ReplaceNullValueAsInteger(item("split_len"), 0)
                        ' When both are positive, the split range is read from inside the item,
                        ' as in the delimited path. Example: ITEM_POS 10, ITEM_LEN 8, split_srt
                        ' 3, split_len 2 takes 2 characters from position 12 of the line.
                        If split_srt > 0 AndAlso split_len > 0 Then
                            pos = Math.Abs(pos) + split_srt - 1
                            length = split_len
                        End If

                        ' ITEM_POS is 1-based, so 1 is subtracted to get the zero-based start. A
                        ' negative position is read at its absolute value: ITEM_POS -5 with
                        ' ITEM_LEN 3 and ITEM_POS 5 with ITEM_LEN 3 both call substringB(4, 3).
                        If pos > 0 Then
                            retVal += workData.substringB(pos - 1, length)
                        Else
                            retVal += workData.substringB(Math.Abs(pos) - 1, length)
                        End If
                    End If
                Next
                retList.Add(retVal)
            Next

            Return retList
        End Function

        Public Function Compare(x As Object,
                                y As Object) As Integer Implements IComparer.Compare

            ' With no condition rows, every pair compares equal.
            If conditions.Count <= 0 Then
                Return 0
            End If

            Dim xValue As ArrayList = Nothing
            Dim yValue As ArrayList = Nothing
            ' Fixed-length records arrive as strings and are split again on every call. In any
            ' other form both sides must already be ArrayLists, and a pair that is not is treated
            ' as equal.
            If DataForm.Equals("3") Then
                xValue = divideFixTextData(CStr(x), conditions)
                yValue = divideFixTextData(CStr(y), conditions)
            ElseIf TypeOf x Is ArrayList AndAlso TypeOf y Is ArrayList Then
                xValue = CType(x, ArrayList)
                yValue = CType(y, ArrayList)
            Else
                Return 0
            End If

            ' Uses the same source and ordering keys as divideFixTextData, so a row's index here
            ' matches the index of the string that method produced for the same row.
            Dim needFields = From e In conditions.Distinct
                             Let fieldname = e("FIELD_NM").ToString.Trim.ToLower,
                                itempos = Core.ReplaceNullValueAsInteger(
                                   e("ITEM_POS"), Integer.MaxValue)
                             Order By itempos, fieldname
                             Select e

            Dim retOrder As Integer = 0
            For index As Integer = 0 To needFields.Count - 1 Step 1
                Dim curCondition As DataRow = needFields(index)
                Dim xOneValue As String = String.Empty
                Dim yOneValue As String = String.Empty
                If DataForm.Equals("3") Then
                    xOneValue = xValue.Item(index).ToString
                    yOneValue = yValue.Item(index).ToString
                Else
                    ' For pre-split records, each row of the field reads the list element at
                    ' ITEM_POS, which is 1-based here and must be at least 1. Parts are
                    ' concatenated in renban order, and a missing renban sorts last in this path.
                    Dim fieldname As String = curCondition("FIELD_NM").ToString.Trim.ToLower
                    Dim workItems = From tmprow In conditions
                               Where Core.ReplaceNullValueAsString(tmprow("FIELD_NM"), String.Empty).ToString.Trim.ToLower.Equals(fieldname)
                               Order By Core.ReplaceNullValueAsInteger(tmprow("renban"), Integer.MaxValue)
                               Select tmprow

                    For Each item As DataRow In workItems
                        Dim itempos As Integer =
                          Core.ReplaceNullValueAsInteger(item("ITEM_POS"), 0)
                        Dim bsitempos As Integer =
                          Core.ReplaceNullValueAsInteger(item("BS_ITEM_POS"), 0)
                        Dim spltsrt As Integer =
                          Core.ReplaceNullValueAsInteger(item("split_srt"), 0)
                        Dim spltlen As Integer =
                          Core.ReplaceNullValueAsInteger(item("split_len"), 0)

                        If spltsrt > 0 AndAlso spltlen > 0 Then
                            Dim workData As LpcString = Nothing
                            workData = New LpcString(xValue.Item(itempos - 1).ToString)
                            ' split_srt is 1-based, as in the fixed-length path, so 1 is
                            ' subtracted first.
                            xOneValue = xOneValue + workData.substringB(spltsrt - 1, spltlen)
                            workData = New LpcString(yValue.Item(itempos - 1).ToString)
                            yOneValue = yOneValue + workData.substringB(spltsrt - 1, spltlen)
                        Else
                            ' Without both a positive split_srt and a positive split_len, the
                            ' whole element is appended.
                            xOneValue = xOneValue + xValue.Item(itempos - 1).ToString
                            yOneValue = yOneValue + yValue.Item(itempos - 1).ToString
                        End If

                    Next
                End If

                Dim fieldtype As String =
                    Core.ReplaceNullValueAsString(curCondition("field_type"),
                                                  String.Empty)
                ' field_type "1" compares the joined strings with String.CompareTo, which uses the
                ' current culture. An unknown or missing type counts the field as equal, so the
                ' next field decides.
                Select Case fieldtype
                    Case "1"
                        retOrder = xOneValue.CompareTo(yOneValue)
                    Case "2"
                        Dim xN As Decimal = 0
                        Dim yN As Decimal = 0
                        ' Both sides are parsed as Decimal with NumberStyles.Any in the current
                        ' culture. A value that parses sorts before one that does not, so "12"
                        ' against "abc" gives -1, and two unparsable values tie.
                        Dim xPaseParam As Boolean =
                            Decimal.TryParse(xOneValue, NumberStyles.Any,
                                            CultureInfo.CurrentCulture, xN)
                        Dim yPaseParam As Boolean =
                            Decimal.TryParse(yOneValue, NumberStyles.Any,
                                            CultureInfo.CurrentCulture, yN)
                        If xPaseParam AndAlso yPaseParam Then
                            retOrder = xN.CompareTo(yN)
                        ElseIf xPaseParam Then
                            retOrder = -1
                        ElseIf yPaseParam Then
                            retOrder = 1
                        Else
                            retOrder = 0
                        End If
                    Case "3"
                        Dim xDt As Date = Date.Now()
                        Dim yDt As Date = Date.Now()
                        ' Dates follow the same rule as numbers: a parsable value sorts before an
                        ' unparsable one, and two failures tie. The Date.Now starting values are
                        ' overwritten by TryParse whether or not parsing succeeds.
                        Dim xPaseParam As Boolean =
                            Date.TryParse(xOneValue, CultureInfo.CurrentCulture,
                                           DateTimeStyles.AssumeLocal, xDt)
                        Dim yPaseParam As Boolean =
                            Date.TryParse(yOneValue, CultureInfo.CurrentCulture,
                                           DateTimeStyles.AssumeLocal, yDt)
                        If xPaseParam AndAlso yPaseParam Then
                            retOrder = xDt.CompareTo(yDt)
                        ElseIf xPaseParam Then
                            retOrder = -1
                        ElseIf yPaseParam Then
                            retOrder = 1
                        Else
                            retOrder = 0
                        End If
                    Case Else
                        retOrder = 0
                End Select

                ' The first field with a non-zero result decides the order. Later fields only
                ' break ties, and if every field ties the result is 0.
                If retOrder <> 0 Then
                    Exit For
                End If

            Next

            Return retOrder

        End Function
    End Class

#End Region


End Class
