' Stores a data form string and a filtered, sorted view of condition rows taken from a DataTable,
' and reports how many rows that view holds.
Imports Byd.Connection
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Utility
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Connection
Imports System
Imports Microsoft.Office.Interop

Partial Public Class COM_FILE_CONVERT

    Partial Private Class ImportItemComparer
        Implements IComparer

        Private _DataForm As String
        Private conditions As EnumerableRowCollection(Of DataRow)

        ''' <summary>
        ''' The parameter named conditions hides the field, so the field is set through Me. Rows are
        ''' kept only if IsHeaderBreakItem accepts them, and are ordered by ItemPosKey, then
        ''' FieldNameKeyOf, then RenbanKey.
        ''' </summary>
        Public Sub New(dataForm As String, conditions As DataTable)
            _DataForm = dataForm
            ' データを絞り込む
            Me.conditions = From row In conditions Where IsHeaderBreakItem(row) Order By ItemPosKey(row), FieldNameKeyOf(row), RenbanKey(row) Select row
        End Sub

        Public Property DataForm() As String
            Get
                Return _DataForm
            End Get
            Private Set(value As String)
                _DataForm = value
            End Set
        End Property

        ''' <summary>
        ''' The LINQ query runs lazily, so each read repeats the filter over the table's current
        ''' rows rather than a copy taken in the constructor.
        ''' </summary>
        Public ReadOnly Property ConditionCount() As Integer
            Get
                Return Me.conditions.Count
            End Get
        End Property
    End Class
End Class
