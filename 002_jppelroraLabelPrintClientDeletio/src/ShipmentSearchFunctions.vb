Imports jp.pelrora.LabelPrintClient.Z01I01V01.Entity
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Utility
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Configuration

''' <summary>
''' 発送予定データ一覧の共通関数 (コードマスタからグリッドの表示辞書、送り状種類の一覧、代引まとめ区分)
''' </summary>
Public Class ShipmentSearchFunctions

    ''' <param name="argForm">呼び出し元の画面</param>
    Public Sub New(ByVal argForm As Form)
    End Sub

    ''' <summary>コード区分のコード → 略称の辞書</summary>
    Public Function GetComboHash(ByVal codeNM As String) As Dictionary(Of String, String)
        ' Each code_no in the category becomes a key and its code_ryaku_nm the value, starting
        ' from an empty dictionary.
        Return ToHash(T070CodMst.GetCodeList(codeNM), "code_ryaku_nm", Nothing)
    End Function

    ''' <summary>二つのコード区分を合わせた辞書 (同じコードは先の区分の略称)</summary>
    Public Function GetComboHash_2(ByVal codeNM1 As String, ByVal codeNM2 As String) As Dictionary(Of String, String)
        ' codeNM1's dictionary is built first and passed in as the seed, so codeNM2 rows add only
        ' codes it lacks. For example, code "1" in both categories keeps codeNM1's short name.
        Return ToHash(T070CodMst.GetCodeList(codeNM2), "code_ryaku_nm", GetComboHash(codeNM1))
    End Function

    ''' <summary>二つのコード区分を合わせた辞書 (同じコードは先の区分の略称)</summary>
    Public Function GetComboHash_3(ByVal codeNM1 As String, ByVal codeNM2 As String) As Dictionary(Of String, String)
        ' Gives the same dictionary as GetComboHash_2 for the same two categories.
        Return GetComboHash_2(codeNM1, codeNM2)
    End Function

    ''' <summary>追加の条件 (例: "and code_no &lt;&gt; '8'") で絞ったコード区分の辞書。addBlank なら空のコードを先頭に足す</summary>
    Public Function GetComboHash_4(ByVal codeNM As String, ByVal addBlank As Boolean, ByVal condition As String) As Dictionary(Of String, String)
        Dim hash As New Dictionary(Of String, String)
        ' The empty key goes in before any code row. A row whose code_no is null or trims to empty
        ' is therefore skipped by ToHash instead of replacing the blank entry.
        If addBlank Then hash.Add(String.Empty, String.Empty)
        ' The condition text is passed to GetCodeList together with the category, so only the rows
        ' it lets through become entries.
        Return ToHash(T070CodMst.GetCodeList(codeNM, condition), "code_ryaku_nm", hash)
    End Function

    ''' <summary>コード区分のコード → 名称の辞書</summary>
    Public Function GetComboHash_CodeNm(ByVal codeNM As String) As Dictionary(Of String, String)
        Return ToHash(T070CodMst.GetCodeList(codeNM), "code_nm", Nothing)
    End Function

    ''' <summary>
    ''' Fills the given dictionary, or a new one when hash is Nothing, and returns that same
    ''' instance. On a duplicate code the first value wins and later rows are skipped, so Add never
    ''' throws.
    ''' </summary>
    Private Shared Function ToHash(ByVal codes As DataTable, ByVal nameColumn As String, ByVal hash As Dictionary(Of String, String)) As Dictionary(Of String, String)
        If hash Is Nothing Then hash = New Dictionary(Of String, String)
        For Each row As DataRow In codes.Rows
            ' A null code_no becomes an empty string, and the key is trimmed, so "1 " and "1"
            ' count as the same code.
            Dim key As String = Core.ReplaceNullValueAsString(row("code_no"), String.Empty).Trim()
            ' The name value is not trimmed; a null name becomes an empty string.
            If Not hash.ContainsKey(key) Then hash.Add(key, Core.ReplaceNullValueAsString(row(nameColumn), String.Empty))
        Next
        Return hash
    End Function

    ''' <summary>
    ''' 送り状種類の選択肢: 先頭に「すべて」(空のコード)、次に管理帳票、そのあと検索結果にある送り状種類 (送り状設定の順)
    ''' </summary>
    ''' <param name="printNos">検索結果の送り状種類 (重複可)</param>
    Public Function getOkurijyoGroupList(ByVal printNos() As String) As DataTable
        ' The rows keep the order of this table, which decides the order of the choices.
        Dim list As DataTable = T070PrtLblCnfMst.SelectPrintNoDropDownItems()
        ' Clone copies only the columns, so result starts with no rows.
        Dim result As DataTable = list.Clone()
        ' The values fill the first two columns by position: an empty code, then the label for
        ' "all".
        result.Rows.Add(String.Empty, "すべて")
        For Each row As DataRow In list.Rows
            Dim no As String = row("comprint_no").ToString().Trim()
            ' "0000000" is kept whether or not it was searched. Both sides are trimmed before
            ' comparing. Looping over list means duplicates in printNos never add a row twice, and
            ' an empty printNos leaves only the blank row and "0000000".
            If no = "0000000" OrElse printNos.Any(Function(p) p.Trim() = no) Then result.ImportRow(row)
        Next
        Return result
    End Function

    ''' <summary>
    ''' 代引まとめ区分 (0: まとめない, 1: まとめる, 2: 完全合算)。製品起動ではログインユーザーの代引設定 (T070PodStg) の
    ''' まとめ利用、出荷先発行・支店連携では印刷しないので "0"
    ''' </summary>
    Public Shared Function GetDaibikiMatome(ByVal argStartMode As Integer) As String
        ' Any start mode other than 0 returns "0" without reading the settings.
        If argStartMode <> 0 Then Return "0"
        ' The login user id is trimmed and has its single quotes escaped by ConvertSingleQuot
        ' before it goes into the DataTable.Select filter text.
        Dim rows As DataRow() = T070PodStg.GetPodStgList().Select("login_user_id = '" & SqlHelper.ConvertSingleQuot(SystemContext.LoginUserID.Trim()) & "'")
        ' With no settings row for the user, the result is "0".
        If rows.Length = 0 Then Return "0"
        ' Only the first matching row is read.
        Dim matome As String = Core.ReplaceNullValueAsString(rows(0)("matome_use"), String.Empty).Trim()
        ' A null or blank matome_use gives "0"; any other value is returned trimmed as stored, and
        ' is not checked against 0 to 2.
        Return If(matome = String.Empty, "0", matome)
    End Function

End Class
