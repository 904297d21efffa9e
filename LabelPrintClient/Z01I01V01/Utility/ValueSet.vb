Namespace Z01I01V01.Utility

    ''' <summary>値の組 (2 項目)</summary>
    Public Class ValueSet(Of T1, T2)
        ''' <summary>
        ''' Both items have public setters, so a pair stays changeable after either constructor.
        ''' </summary>
        Public Property Item1 As T1
        Public Property Item2 As T2

        ''' <summary>
        ''' Leaves Item1 and Item2 at their type defaults (Nothing or zero) until they are set.
        ''' </summary>
        Public Sub New()
        End Sub

        Public Sub New(ByVal value1 As T1, ByVal value2 As T2)
            Item1 = value1
            Item2 = value2
        End Sub
    End Class

    ''' <summary>値の組 (3 項目)</summary>
    Public Class ValueSet(Of T1, T2, T3)
        Inherits ValueSet(Of T1, T2)
        Public Property Item3 As T3

        Public Sub New()
        End Sub

        Public Sub New(ByVal value1 As T1, ByVal value2 As T2, ByVal value3 As T3)
            ' The base constructor sets Item1 and Item2 before Item3 is assigned here.
            MyBase.New(value1, value2)
            Item3 = value3
        End Sub
    End Class

End Namespace
