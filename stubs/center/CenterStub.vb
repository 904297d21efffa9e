' 郵便局様の中央（センター）サーバと会員サーバの代わり。CenterInterface の各クラスと Z02I01V01.CenterServiceAction が
' SystemContext.SysInfo.CenterUrl に送る要求に答える、127.0.0.1 だけで待ち受ける小さな HTTP サーバ。
'   mono CenterStub.exe [ポート (既定 55480)] [記録ファイル (既定 exe の隣の center.log)]
' 要求も応答も HTTP POST の本文で、DataSet の XML（スキーマなし、値はすべて文字列）。
'   要求: 表 Header の 1 行（Kind, ComMemberID, ComPcID, LoginUserID と種類ごとの項目）と、種類ごとのデータの表。
'   応答: 表 Result の 1 行（ReturnCD "0000" = 正常、それ以外は ErrorInfo に理由）と、種類ごとのデータの表。
' Kind ごとの処理:
'   SoftMemberInit  会員サーバ初期化。SessionID を払い出す。
'   SoftMemberUser  会員サーバ同期。SessionID と表 Users（会員・PC の現在のユーザー）を受け取り、会員・PC のユーザーとして持つ。
'   DENFD           送信データ（表 Rows）の必須項目チェック。SendKind ごとの項目が空の行があれば ReturnCD "0" と ColumnNm（項目名の一覧）。
'   VersionInfo     バージョン情報。表 VersionInfo とこのサーバのファイル日付を ZipVer に返す。
'   Send            発送予定データ（表 T070DpcPlnTrxHer_1/_2/_3, T070DpcPlnTrxBDw）の送信。Flag は送信の種類。
'                   ToMemberID/ToPcID/ToUserID があれば、その会員・PC・ユーザーあてに受信まで持つ。
'   Receive         要求した会員・PC・ユーザーあてに送られた発送予定データを返し、手元から消す。RowCount は T070DpcPlnTrxHer_1 の行数。
' 受け取った要求は本文のまま記録ファイルに追記する。持っている内容はメモリだけにある。
Imports System.IO
Imports System.Net

Module CenterStub

    ''' <summary>SessionID → 会員|PC</summary>
    Private ReadOnly Sessions As New Dictionary(Of String, String)
    ''' <summary>会員|PC → 同期されたユーザー</summary>
    Private ReadOnly Users As New Dictionary(Of String, DataTable)
    ''' <summary>会員|PC|ユーザー → あてに送られた発送予定データ</summary>
    Private ReadOnly Mailboxes As New Dictionary(Of String, DataSet)

    ''' <summary>DENFD チェックで SendKind（0:予約 1:実績 2:インデックス 3:集荷）ごとに必須の項目</summary>
    Private ReadOnly Required As String()() = {
        New String() {"kanri_no:管理番号", "print_no:送り状種類"},
        New String() {"kanri_no:管理番号", "print_no:送り状種類"},
        New String() {"kanri_no:管理番号"},
        New String() {"kanri_no:管理番号", "print_no:送り状種類", "syuka_ymd:集荷希望日"}}

    Sub Main(ByVal args() As String)
        Dim port As String = If(args.Length > 0, args(0), "55480")
        Dim logFile As String = If(args.Length > 1, args(1), Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "center.log"))
        Dim listener As New HttpListener
        listener.Prefixes.Add("http://127.0.0.1:" & port & "/")
        listener.Start()
        Do
            Dim context As HttpListenerContext = listener.GetContext()
            Dim body As String
            Using reader As New StreamReader(context.Request.InputStream, Text.Encoding.UTF8)
                body = reader.ReadToEnd()
            End Using
            Dim response As DataSet
            Try
                Dim request As New DataSet
                request.ReadXml(New StringReader(body))
                response = Answer(request)
            Catch ex As Exception
                response = Refuse("1000", "要求を読めません。" & ex.Message)
            End Try
            File.AppendAllText(logFile, "---- " & Now.ToString("yyyy/MM/dd HH:mm:ss") & " ReturnCD=" & response.Tables("Result").Rows(0)("ReturnCD").ToString() & vbLf & body & vbLf)
            Dim writer As New StringWriter
            response.WriteXml(writer)
            Dim bytes() As Byte = Text.Encoding.UTF8.GetBytes(writer.ToString())
            context.Response.ContentType = "text/xml; charset=utf-8"
            context.Response.OutputStream.Write(bytes, 0, bytes.Length)
            context.Response.Close()
        Loop
    End Sub

    ''' <summary>要求に答える（データの表を入れた DataSet に Result を付けて返す）</summary>
    Private Function Answer(ByVal request As DataSet) As DataSet
        Dim head As DataRow = request.Tables("Header").Rows(0)
        request.Tables.Remove("Header")
        Dim value As Func(Of String, String) = Function(name) If(head.Table.Columns.Contains(name), head(name).ToString().Trim(), String.Empty)
        Dim member As String = value("ComMemberID") & "|" & value("ComPcID")
        If value("ComMemberID") = String.Empty OrElse value("ComPcID") = String.Empty Then Return Refuse("1001", "会員ID・PC IDが指定されていません。")

        Dim response As New DataSet("Response")
        Dim result As New Dictionary(Of String, String) From {{"ReturnCD", "0000"}, {"ErrorInfo", String.Empty}}
        Select Case value("Kind")
            Case "SoftMemberInit"
                result("SessionID") = Guid.NewGuid().ToString()
                Sessions(result("SessionID")) = member
            Case "SoftMemberUser"
                If Not Sessions.ContainsKey(value("SessionID")) OrElse Sessions(value("SessionID")) <> member Then Return Refuse("1002", "会員サーバが初期化されていません（セッションIDが違います）。")
                Sessions.Remove(value("SessionID"))
                Users(member) = If(request.Tables("Users"), New DataTable)
                result("UserCount") = Users(member).Rows.Count.ToString()
            Case "DENFD"
                Dim kind As Integer
                If Not Integer.TryParse(value("SendKind"), kind) OrElse kind < 0 OrElse kind >= Required.Length Then Return Refuse("1003", "送信種別が正しくありません。")
                Dim rows As DataTable = If(request.Tables("Rows"), New DataTable)
                Dim missing As New List(Of String)
                For Each item As String In Required(kind)
                    Dim column As String = item.Split(":"c)(0)
                    If rows.Rows.Count = 0 OrElse Not rows.Columns.Contains(column) OrElse rows.Rows.Cast(Of DataRow).Any(Function(r) r(column).ToString().Trim() = String.Empty) Then missing.Add(item.Split(":"c)(1))
                Next
                If missing.Count > 0 Then
                    result("ReturnCD") = "0"
                    result("ColumnNm") = String.Join(vbCrLf, missing)
                    result("ErrorInfo") = "送信データの項目が正しく設定されていません。"
                End If
            Case "VersionInfo"
                Dim file As String = Reflection.Assembly.GetExecutingAssembly().Location
                response.Tables.Add("VersionInfo").Columns.Add("name")
                response.Tables("VersionInfo").Columns.Add("version")
                response.Tables("VersionInfo").Rows.Add("center", Reflection.Assembly.GetExecutingAssembly().GetName().Version.ToString())
                result("ZipVer") = IO.File.GetLastWriteTime(file).ToString("yyyyMMdd")
            Case "Send"
                If value("Flag") = String.Empty OrElse request.Tables.Count = 0 Then Return Refuse("1004", "送信する発送予定データがありません。")
                Dim address As String = value("ToMemberID") & "|" & value("ToPcID") & "|" & value("ToUserID")
                If value("Flag").StartsWith("SYUKKASAKI_RENKEI_") AndAlso address.Split("|"c).Contains(String.Empty) Then Return Refuse("1005", "送り先の会員・PC・ユーザーが指定されていません。")
                If address <> "||" Then
                    If Not Mailboxes.ContainsKey(address) Then Mailboxes(address) = New DataSet
                    Mailboxes(address).Merge(request)
                End If
            Case "Receive"
                Dim address As String = member & "|" & value("LoginUserID")
                If Mailboxes.ContainsKey(address) Then
                    response.Merge(Mailboxes(address))
                    Mailboxes.Remove(address)
                End If
                result("RowCount") = If(response.Tables("T070DpcPlnTrxHer_1") Is Nothing, 0, response.Tables("T070DpcPlnTrxHer_1").Rows.Count).ToString()
            Case Else
                Return Refuse("1000", "要求の種類が正しくありません。")
        End Select
        Dim table As DataTable = response.Tables.Add("Result")
        For Each key As String In result.Keys
            table.Columns.Add(key)
        Next
        table.Rows.Add(result.Values.ToArray())
        Return response
    End Function

    ''' <summary>拒否の応答（ErrorInfo の末尾に詳細コードを付ける）</summary>
    Private Function Refuse(ByVal code As String, ByVal info As String) As DataSet
        Dim response As New DataSet("Response")
        Dim table As DataTable = response.Tables.Add("Result")
        table.Columns.Add("ReturnCD")
        table.Columns.Add("ErrorInfo")
        table.Rows.Add(code, info & "（詳細コード:" & code & "）")
        Return response
    End Function

End Module
