Imports System.IO
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Configuration

Namespace CenterInterface

    ''' <summary>
    ''' センターへ送るデータの種類 (DENFDReq.CheckDENFD に渡し、DpcPlanTrxHeader.GetSosinData には ToString("D") で渡す)
    ''' </summary>
    Public Enum SendKind
        ''' <summary>予約送信</summary>
        ReserveSend = 0
        ''' <summary>実績送信</summary>
        RealSend = 1
        ''' <summary>発送予定インデックス</summary>
        DpcPlnTrxHerIndex = 2
        ''' <summary>集荷依頼送信</summary>
        CollectionSend = 3
    End Enum

    ''' <summary>
    ''' センター・会員サーバ (SystemContext.SysInfo.CenterUrl) との通信。要求も応答も DataSet の XML を HTTP POST でやりとりする。
    ''' 要求は表 Header の 1 行 (Kind, ComMemberID, ComPcID と種類ごとの項目) とデータの表、
    ''' 応答は表 Result の 1 行 (ReturnCD "0000" = 正常、それ以外は ErrorInfo に理由) とデータの表。
    ''' </summary>
    Friend Module CenterClient

        ''' <summary>
        ''' 要求を送り、応答の Result の各項目を res に入れて応答を返す。
        ''' 通信できなければ ReturnCD "9999" と ErrorInfo (詳細コード:9) を入れて Nothing を返す。
        ''' </summary>
        ''' <param name="tables">送るデータの表 (表の名前で送る)</param>
        ''' <param name="header">Header の項目 (名前, 値 の組)</param>
        Friend Function Post(ByVal res As Hashtable, ByVal tables As IEnumerable(Of DataTable), ByVal ParamArray header() As String) As DataSet
            Dim request As New DataSet("Request")
            Dim head As DataTable = request.Tables.Add("Header")
            header = New String() {"ComMemberID", SystemContext.ComMemberID, "ComPcID", SystemContext.ComPcID}.Concat(header).ToArray()
            For i As Integer = 0 To header.Length - 2 Step 2
                head.Columns.Add(header(i))
            Next
            head.Rows.Add(Enumerable.Range(0, head.Columns.Count).Select(Function(i) If(header(2 * i + 1), String.Empty).Trim()).ToArray())
            For Each table As DataTable In If(tables, New DataTable() {})
                request.Tables.Add(table.Copy())
            Next

            res.Clear()
            Try
                Dim body As New StringWriter
                request.WriteXml(body)
                Dim response As New DataSet
                Using client As New Net.WebClient With {.Encoding = Text.Encoding.UTF8}
                    response.ReadXml(New StringReader(client.UploadString(SystemContext.SysInfo.CenterUrl, body.ToString())))
                End Using
                For Each column As DataColumn In response.Tables("Result").Columns
                    res(column.ColumnName) = response.Tables("Result").Rows(0)(column).ToString()
                Next
                Return response
            Catch ex As Exception
                res("ReturnCD") = "9999"
                res("ErrorInfo") = "センターと通信できませんでした。" & ex.Message & "（詳細コード:9）"
                Return Nothing
            End Try
        End Function

    End Module

End Namespace
