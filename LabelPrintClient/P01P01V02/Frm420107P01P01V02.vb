Imports Byd.Connection
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Configuration
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Forms
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Utility

Namespace P01P01V02

    ''' <summary>
    ''' 420107P01P01V02 送り状の印刷プレビュー。渡された印刷データ (PrintData) を表示し、「印刷」でお問い合わせ番号を
    ''' 振って印刷済みにし、retResult = "IF" (センター連携へ進む。センター通信エラーのときは空) で閉じる
    ''' </summary>
    Public Class Frm420107P01P01V02
        Inherits HandOverForm

        ''' <summary>送り状種類</summary>
        Public Property ComPrintNo As String
        ''' <summary>
        ''' Used only to build the window title in OnLoad.
        ''' </summary>
        Public Property ReportName As String
        ''' <summary>印刷する発送予定データ (kanri_no, tsuiseki_no の列を持つ)</summary>
        Public Property PrintData As DataTable
        ''' <summary>センター通信エラーのあと (印刷のあとセンター連携しない)</summary>
        Public Property IfError As Boolean

        Public Sub New()
            ' No table is passed to the base, because PrintData is set by the caller after
            ' construction and bound in OnLoad.
            MyBase.New("印刷プレビュー", Nothing)
            Dim print As New Button With {.Text = "印刷", .Dock = DockStyle.Top}
            AddHandler print.Click, AddressOf Print_Click
            Controls.Add(print)
        End Sub

        ''' <summary>
        ''' Binding happens here rather than in the constructor, because the caller sets ReportName
        ''' and PrintData after New. The base OnLoad runs after the list has its data.
        ''' </summary>
        Protected Overrides Sub OnLoad(ByVal e As EventArgs)
            Text = "印刷プレビュー " & ReportName
            m_List.DataSource = PrintData
            MyBase.OnLoad(e)
        End Sub

        Private Sub Print_Click(ByVal sender As Object, ByVal e As EventArgs)
            ' Numbers are assigned and committed in their own transaction first. If the number
            ' range runs out, nothing gets a print date and the form stays open.
            If Not UpdateTsuisekiNo() Then Return
            ' The print date is set outside that transaction, one statement per row. The one
            ' prepared query is reused, so its parameters are set again on every pass.
            Using query As PreparedQuery = DataAccess.GetInstance().CreatePreparedQuery("UPDATE T070DpcPlnTrxHer_3 SET okuriprint_ymd = now()" &
                                                                                         " WHERE com_member_id = :member AND kanri_no = :kanri")
                For Each row As DataRow In PrintData.Rows
                    query.SetString("member", SystemContext.ComMemberID)
                    query.SetString("kanri", row("kanri_no").ToString())
                    query.ExecuteNoQuery()
                Next
            End Using
            ' "IF" tells the caller to go on to the center link. After a center communication
            ' error the result is empty, so the link is skipped.
            retResult = If(IfError, String.Empty, "IF")
            DialogResult = DialogResult.OK
        End Sub

        ''' <summary>
        ''' お問い合わせ番号のない行に、会員・PC のお問い合わせ番号の枠 (T070TsuisekiNo) から次の番号 (12 桁) を振り、
        ''' 送り状種類を ComPrintNo にする。枠が足りなければメッセージを出して何もせず False
        ''' </summary>
        Public Function UpdateTsuisekiNo() As Boolean
            ' All ranges and row updates share one transaction, so they commit together. Any
            ' exception rolls back and is rethrown unchanged.
            Dim dba As DataAccess = DataAccess.GetInstance()
            dba.BeginTransaction()
            Try
                For Each row As DataRow In PrintData.Rows
                    ' A row that already has a number keeps it. Only its print_no is rewritten
                    ' below.
                    Dim number As String = Core.ReplaceNullValueAsString(row("tsuiseki_no"), String.Empty).Trim()
                    If number = String.Empty Then
                        ' This takes the range with the lowest identification code that still has
                        ' room (tsuiseki_no_now < tsuisekinoto). Full ranges are skipped.
                        Dim range As DataRow = Z01I01V01.Entity.FillWith(dba, "SELECT * FROM T070TsuisekiNo WHERE com_member_id = :member AND com_pc_id = :pc" &
                                                                         " AND tsuiseki_no_now < tsuisekinoto ORDER BY tsuisekinoshikibetsucd",
                                                                         "member", SystemContext.ComMemberID, "pc", SystemContext.ComPcID).Rows.Cast(Of DataRow)().FirstOrDefault()
                        If range Is Nothing Then
                            ' The rollback also undoes the counter increments made for earlier
                            ' rows in this loop.
                            dba.Rollback()
                            MessageBox.Show("お問い合わせ番号の枠が足りません。", "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                            Return False
                        End If
                        ' For example, a counter of 123 gives 124. The counter is then stored back
                        ' as 124, so the next row in the same transaction gets 125.
                        Dim next_no As Long = CLng(range("tsuiseki_no_now")) + 1
                        Z01I01V01.Entity.Execute(dba, "UPDATE T070TsuisekiNo SET tsuiseki_no_now = :no WHERE com_member_id = :member AND com_pc_id = :pc" &
                                                 " AND tsuisekinoshikibetsucd = :cd", "no", next_no, "member", SystemContext.ComMemberID,
                                                 "pc", SystemContext.ComPcID, "cd", range("tsuisekinoshikibetsucd"))
                        ' The number is zero-padded to 12 digits, so 124 becomes "000000000124".
                        ' The value is also written into PrintData, which the list shows.
                        number = CLng(next_no).ToString("000000000000")
                        row("tsuiseki_no") = number
                    End If
                    ' This runs for every row, with either a new or an existing number, and sets
                    ' the invoice type to ComPrintNo.
                    Z01I01V01.Entity.Execute(dba, "UPDATE T070DpcPlnTrxHer_1 SET tsuiseki_no = :no, print_no = :print WHERE com_member_id = :member AND kanri_no = :kanri",
                                             "no", number, "print", ComPrintNo, "member", SystemContext.ComMemberID, "kanri", row("kanri_no"))
                Next
                dba.Commit()
                Return True
            Catch
                dba.Rollback()
                Throw
            End Try
        End Function

    End Class

End Namespace
