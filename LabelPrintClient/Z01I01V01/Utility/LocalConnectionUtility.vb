Imports Byd.Connection

Namespace Z01I01V01.Utility

    ''' <summary>
    ''' 共有の接続とは別の接続 (採番のように、取込のトランザクションの外で確定させる処理に使う)
    ''' </summary>
    Public Class LocalConnectionUtility

        ''' <summary>別の接続の設定 (接続文字列は共有の接続と同じ設定を使う)</summary>
        Public Shared Sub SetLocalDataAccessProperty()
            ' Only re-runs SystemContext initialization; there are no separate settings.
            Configuration.SystemContext.Initialize()
        End Sub

        ''' <summary>共有の接続とは別の新しい接続</summary>
        Public Shared Function GetLocalDataAccess() As DataAccess
            ' Makes a new DataAccess on every call, unlike DataAccess.GetInstance, so the caller
            ' holds its own connection object.
            Return New DataAccess()
        End Function

    End Class

End Namespace
