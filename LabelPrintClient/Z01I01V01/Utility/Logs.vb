Imports System.IO

Namespace Z01I01V01.Utility

    ''' <summary>
    ''' エラーログ (プログラムのフォルダの Log\Error.log に追記する)
    ''' </summary>
    Public Class WriteErrLog

        Public Shared Sub WriteErrLog(ByVal ex As Exception)
            WriteErrLog(ex, False)
        End Sub

        Public Shared Sub WriteErrLog(ByVal ex As Exception, ByVal showDialog As Boolean)
            ' Logs the full ex.ToString (type, message, stack) before any dialog appears, while
            ' the dialog shows only ex.Message.
            WriteTraceLog.Append("Error.log", ex.ToString())
            If showDialog Then MessageBox.Show(ex.Message, "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Sub

    End Class

    ''' <summary>
    ''' トレースログ (プログラムのフォルダの Log\Trace.log に追記する)
    ''' </summary>
    Public Class WriteTraceLog

        Public Shared Sub WriteTraceLog(ByVal title As String, ByVal message As String)
            ' Title and message are joined by a single space.
            Append("Trace.log", title & " " & message)
        End Sub

        Friend Shared Sub Append(ByVal fileName As String, ByVal text As String)
            Try
                Dim folder As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Log")
                ' Runs on every write; it does nothing if the Log folder already exists.
                Directory.CreateDirectory(folder)
                ' Each entry is one line prefixed with a seconds-resolution timestamp. The file is
                ' created on first write and appended to afterwards.
                File.AppendAllText(Path.Combine(folder, fileName), Now.ToString("yyyy/MM/dd HH:mm:ss ") & text & Environment.NewLine)
            Catch
                ' ログが書けなくても処理は続ける
            End Try
        End Sub

    End Class

End Namespace
