Namespace CenterInterface

    ''' <summary>
    ''' 送信データの項目チェック要求 (センターの電文定義で必須の項目が設定されているか)
    ''' </summary>
    Public Class DENFDReq

        ''' <summary>
        ''' 送信データ data を種類 kind としてセンターにチェックさせる。問題がなければ True。
        ''' 項目の不足は errors("ReturnCD") = "0" と errors("ColumnNm") (項目名を改行でつないだもの)、
        ''' それ以外の失敗は errors("ReturnCD") と errors("ErrorInfo") で返す。
        ''' </summary>
        Public Function CheckDENFD(ByVal kind As SendKind, ByVal data As DataTable, ByVal errors As Hashtable) As Boolean
            Dim rows As DataTable = data.Copy()
            rows.TableName = "Rows"
            Post(errors, {rows}, "Kind", "DENFD", "SendKind", kind.ToString("D"))
            Return CStr(errors("ReturnCD")) = "0000"
        End Function

    End Class

End Namespace
