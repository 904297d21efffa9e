' 住所から郵便番号・JIS 住所コードを引くエンジン（SHRJIS_DLL）の代わり。
' 辞書は呼び出し側が渡すフォルダの SHRJIS.txt（UTF-8、1 行 1 件：住所<TAB>郵便番号 7 桁<TAB>JIS 住所コード 11 桁）。
' 住所 1～3 を空白を除いてつなぎ、前方一致する最も長い住所の行を返す（電話番号は使わない）。
Imports System.IO

Public Class SUB_SHRJIS
    ''' <summary>INIT 済みの種別（"ZIP"/"JIS"）ごとの辞書の行</summary>
    Private Shared ReadOnly _dic As New Dictionary(Of String, String()())

    ''' <summary>
    ''' kind は "ZIP" か "JIS"、mode は "INIT"（辞書を読む）/"FIN"（その種別を終える）/"END"（すべて終える）/"SHR"（引く）。
    ''' SHR は ZIP なら zipCd、JIS なら jisCd に結果を入れる。
    ''' </summary>
    ''' <returns>0 = 正常、1 = 該当なし、-1 = 辞書が読めない（INIT）か INIT 前の SHR</returns>
    Public Shared Function SUB_SHRJIS_SHR(dicDir As String, kind As String, mode As String, workDir As String, flag As String,
                                          tel As String, adr1 As String, adr2 As String, adr3 As String, opt1 As String,
                                          ByRef zipCd As String, ByRef jisCd As String, opt2 As String) As Long
        Select Case mode
            Case "INIT"
                Dim file As String = Path.Combine(dicDir.TrimEnd("\"c, "/"c), "SHRJIS.txt")
                If Not IO.File.Exists(file) Then Return -1
                _dic(kind) = IO.File.ReadAllLines(file).Select(Function(l) l.Split(ControlChars.Tab)).Where(Function(f) f.Length >= 3).ToArray()
            Case "FIN"
                _dic.Remove(kind)
            Case "END"
                _dic.Clear()
            Case "SHR"
                Dim rows As String()() = Nothing
                If Not _dic.TryGetValue(kind, rows) Then Return -1
                Dim adr As String = (adr1 & adr2 & adr3).Replace(" ", "").Replace("　", "")
                Dim hit As String() = rows.Where(Function(f) adr.StartsWith(f(0), StringComparison.Ordinal)).OrderByDescending(Function(f) f(0).Length).FirstOrDefault()
                If hit Is Nothing Then Return 1
                If kind = "ZIP" Then zipCd = hit(1) Else jisCd = hit(2)
        End Select
        Return 0
    End Function
End Class
