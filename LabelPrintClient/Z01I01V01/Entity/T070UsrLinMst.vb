Namespace Z01I01V01.Entity

    ''' <summary>ログインユーザマスタ</summary>
    Public Class T070UsrLinMst
    End Class

End Namespace
