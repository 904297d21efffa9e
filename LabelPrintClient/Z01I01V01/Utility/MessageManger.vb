Imports System.IO

Namespace Z01I01V01.Utility

    ''' <summary>
    ''' メッセージ管理 (Configuration\Messages.txt の「コード[TAB]本文」からメッセージを作る)
    ''' </summary>
    Public Class MessageManger

        ''' <summary>
        ''' Nothing until the first GetMessage call; after that it is a cache for the life of the
        ''' process.
        ''' </summary>
        Private Shared m_Messages As Dictionary(Of String, String)

        ''' <summary>
        ''' コードのメッセージ本文に引数 ({0}, {1} ...) を埋め込んで返す
        ''' </summary>
        Public Shared Function GetMessage(ByVal code As String, ByVal ParamArray args() As String) As String
            If m_Messages Is Nothing Then
                Dim messages As New Dictionary(Of String, String)
                ' A missing file makes the call throw. Because the cache is still Nothing, the
                ' next call tries to read the file again.
                For Each line As String In File.ReadAllLines(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Configuration", "Messages.txt"))
                    Dim pos As Integer = line.IndexOf(ControlChars.Tab)
                    ' The code is the text before the first tab. Lines with no tab, or starting
                    ' with a tab, are skipped. A later duplicate code overwrites an earlier one,
                    ' and a literal \n becomes a line break.
                    If pos > 0 Then messages(line.Substring(0, pos)) = line.Substring(pos + 1).Replace("\n", Environment.NewLine)
                Next
                ' Assigned only after the whole file is read, so a failed read leaves no partial
                ' cache.
                m_Messages = messages
            End If
            Dim text As String = Nothing
            ' An unknown code is returned as the message text itself.
            If Not m_Messages.TryGetValue(code, text) Then Return code
            If args Is Nothing OrElse args.Length = 0 Then Return text
            ' Example: "{0} 件" with "3" gives "3 件". A placeholder with no matching argument
            ' throws FormatException.
            Return String.Format(text, args)
        End Function

    End Class

End Namespace
