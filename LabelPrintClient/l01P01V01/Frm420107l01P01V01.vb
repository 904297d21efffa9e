Imports jp.pelrora.LabelPrintClient.Z01I01V01.Configuration
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Forms

Namespace l01P01V01

    ''' <summary>420107l01P01V01 管理帳票 (渡された管理番号の発送予定データを表示する)</summary>
    Public Class Frm420107l01P01V01
        Inherits HandOverForm

        ''' <param name="kanriNos">管理番号</param>
        ''' <param name="screenId">呼び出し元の画面 ID</param>
        Public Sub New(ByVal kanriNos As List(Of String), ByVal screenId As String)
            ' The caller's screen ID goes into the title, and Nothing is passed as the base form's
            ' second argument.
            MyBase.New("管理帳票 (" & screenId & ")", Nothing)
            Dim records As New DataTable
            ' One query runs per managed number and the results are merged into a single table;
            ' the filter is by member only, not PC, and an empty list leaves a table with no
            ' columns.
            For Each kanriNo As String In kanriNos
                records.Merge(Z01I01V01.Entity.Fill("SELECT kanri_no, print_no, yubin_sbt, haisoyoteidd_ymd, todoke_kokyaku1_nm, todoke_kokyaku_adr1, tsuiseki_no" &
                                                    " FROM T070DpcPlnTrxHer_1 WHERE com_member_id = :member AND kanri_no = :kanri",
                                                    "member", SystemContext.ComMemberID, "kanri", kanriNo))
            Next
            ' The merged rows are bound to the inherited list control for display.
            m_List.DataSource = records
        End Sub

    End Class

End Namespace
