' Prints an error list report from the DataTable given to the constructor, which is bound as the
' data source when the report starts. While printing, the page header shrinks the title font for
' long titles. Each group footer shows a rejection message or a blank, based on the cntsu field.
Imports DataDynamics.ActiveReports
Imports DataDynamics.ActiveReports.Document

Public Class ErrorListShohin
    Inherits DataDynamics.ActiveReports.ActiveReport

#Region "メンバー変数"

    '帳票に表示するデータが格納されているテーブル
    Private m_argDataTable As New DataTable

#End Region

#Region "コンストラクタ"

    Public Sub New(ByVal argDataTable As DataTable)

        MyBase.new()

        '引数のDataTableをメンバ変数にコピー
        m_argDataTable = argDataTable

        '初期化
        InitializeComponent()

    End Sub

#End Region

#Region "「BeforePrint,Format,ReportStart」等のイベント"

    Private Sub ErrorList13_ReportStart(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.ReportStart
        ' Binding happens here, so whatever table was held since construction feeds this run.
        Me.DataSource = m_argDataTable
    End Sub

    Private Sub PageHeader_BeforePrint(ByVal sender As Object, ByVal e As System.EventArgs) Handles PageHeader.BeforePrint

        ' Any failure while encoding or creating the font is swallowed, leaving the title as
        ' designed.
        Try
            Dim sjisEnco As System.Text.Encoding = System.Text.Encoding.GetEncoding("shift-jis")
            Dim byteData() As Byte = sjisEnco.GetBytes(Me.LblTitle.Text)

            ' For example, 18 full-width characters make 36 Shift-JIS bytes and switch the title
            ' to 12-point bold.
            If byteData.Length >= 36 Then
                Me.LblTitle.Font = New Font("ＭＳ Ｐゴシック", 12, FontStyle.Bold)
            End If
        Catch ex As Exception
            ' 何もしない
        End Try

    End Sub

    ''' <summary>
    ''' Format時エラーメッセージを表示
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub GroupFooter1_Format(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GroupFooter1.Format

        ' If cntsu is absent or Nothing, TxtMessage keeps its previous text.
        If MyBase.Fields.Contains("cntsu") AndAlso MyBase.Fields("cntsu") IsNot Nothing Then
            Dim cntsu As Integer = 0

            ' Only a parsed count of error rows (syusei_kbn 3) above zero prints the note; an unparsable value clears
            ' it.
            If Integer.TryParse(MyBase.Fields("cntsu").ToString, System.Globalization.NumberStyles.Number, System.Globalization.CultureInfo.CurrentCulture, cntsu) AndAlso cntsu > 0 Then
                Me.TxtMessage.Text = "このレコードは取り込めませんでした。"
            Else
                Me.TxtMessage.Text = String.Empty
            End If
        End If
    End Sub

#End Region

End Class
