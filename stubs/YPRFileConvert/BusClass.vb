' 取込ファイルの前変換（YPRFileConvert.BusClass）の代わり。
' 取込側は変換後の一時ファイルをフィルタの形式（テキスト・Excel・固定長）のまま読むので、
' 入力ファイルを同じ拡張子の一時ファイルへそのまま写す。
Imports System.IO

Public Class BusClass
    ''' <summary>
    ''' path を一時フォルダへ写し、そのパスを tempPath に返す（呼び出し側が読んだ後に消す）。
    ''' </summary>
    ''' <returns>"" = 正常、ほかは呼び出し側が表示するエラーメッセージ</returns>
    Public Shared Function Main(path As String, formatSbt As String, ByRef tempPath As String, noumu As String, headerUmu As String) As String
        Try
            tempPath = IO.Path.Combine(IO.Path.GetTempPath(), Guid.NewGuid().ToString("N") & IO.Path.GetExtension(path))
            File.Copy(path, tempPath)
            Return String.Empty
        Catch ex As Exception
            Return ex.Message
        End Try
    End Function
End Class
