Namespace CenterInterface

    ''' <summary>
    ''' センター連携用バージョン情報の取得要求
    ''' </summary>
    Public Class VersionInfoNewReq

        ''' <summary>
        ''' センターのバージョン情報を verInfo に、郵便番号データのバージョンを zipVer に返す。正常なら True。
        ''' res には ReturnCD ("0000" = 正常) と ErrorInfo が入る。
        ''' </summary>
        ''' <param name="reserved">呼び出し元は Nothing を渡す (使わない)</param>
        Public Function Request(ByRef verInfo As DataTable, ByVal reserved As Object, ByRef zipVer As String, ByRef res As Hashtable) As Boolean
            Dim response As DataSet = Post(res, Nothing, "Kind", "VersionInfo")
            If CStr(res("ReturnCD")) <> "0000" Then Return False
            If response.Tables.Contains("VersionInfo") Then verInfo = response.Tables("VersionInfo")
            zipVer = CStr(res("ZipVer"))
            Return True
        End Function

    End Class

End Namespace
