Namespace Z01I01V01.Entity

    ''' <summary>代引・郵便振替設定</summary>
    Public Class T070PodStg
    End Class

End Namespace
