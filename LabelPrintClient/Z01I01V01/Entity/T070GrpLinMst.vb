Namespace Z01I01V01.Entity

    ''' <summary>ログイングループマスタ</summary>
    Public Class T070GrpLinMst
    End Class

End Namespace
