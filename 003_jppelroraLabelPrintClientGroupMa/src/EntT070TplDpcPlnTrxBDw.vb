' Copies the template rows of T070TplDpcPlnTrxBDw, those with com_member_id and com_pc_id both
' '0', to the current client. The Get method reads every column of those rows. The Set method uses
' that result only to check that a template exists and to learn the column list. It then builds
' one INSERT ... SELECT that copies all template rows inside the database, overriding key,
' timestamp and updater columns.
Imports System.Text
Imports Byd
Imports jp.pelrora.LabelPrintClient.Z01I01V01

Public Class EntT070TplDpcPlnTrxBDw
	Inherits Z01I01V01.Entity.T070TplDpcPlnTrxBDw

	''' <summary>
	''' 雛形（com_member_id、com_pc_id が '0'）のレコードを取得する。
	''' </summary>
	''' <param name="dAccess"></param>
	''' <remarks></remarks>
	Public Function GetTplDpcPlnTrxBDwById(ByVal dAccess As Byd.Connection.DataAccess) As DataTable
		Dim dtbResult As DataTable
		Dim pQuery As Connection.PreparedQuery = Nothing
		Dim sb As New Text.StringBuilder

		Dim dr As DataRow = Nothing
		dtbResult = New DataTable

		'雛形抽出用SQL作成
		sb.AppendLine(" SELECT  *")
		sb.AppendLine(" FROM T070TplDpcPlnTrxBDw")
		sb.AppendLine(" WHERE 1=1  ")
		sb.AppendLine(" AND com_member_id = '" & "0" & "'")
		sb.AppendLine(" AND com_pc_id = '" & "0" & "'")

		Try
			'SQL実行
			pQuery = dAccess.CreatePreparedQuery(sb.ToString)
			pQuery.Fill(dtbResult)

		Catch ex As Exception
			Throw ex
		Finally
			If Not pQuery Is Nothing Then
				pQuery.Dispose()
			End If
		End Try
		Return dtbResult
	End Function

	''' <summary>
	''' 雛形のレコードを複写する。
	''' </summary>
	''' <param name="argUserId"></param>
	''' <param name="dAccess"></param>
	''' <remarks></remarks>
	Public Sub SetTplDpcPlnTrxBDwById(ByVal argUserId As String, ByVal dAccess As Byd.Connection.DataAccess)
		Dim dtTmpDw As New DataTable
		Dim dr As DataRow = Nothing
		Dim dtbDw As DataTable
		Dim pQuery As Connection.PreparedQuery = Nothing
		Dim sb As New Text.StringBuilder

		' 2013/06/04 差立用を複写する処理（新規立場台と同じため、統合）▽
		dtbDw = GetTplDpcPlnTrxBDwById(dAccess)
		If dtbDw.Rows.Count = 0 Then
			Exit Sub
		End If
		' 2013/06/04 差立用を複写する処理（新規立場台と同じため、統合）△
		Try
			'新規用（コピー用）INSERT文を作成
			sb = New Text.StringBuilder
			sb.AppendLine(" INSERT INTO T070TplDpcPlnTrxBDw")
			sb.AppendLine("  (")
			Dim strTmp As String = String.Empty
			' 2013/06/04 差立用を複写する処理（新規立場台と同じため、統合）▽
			For Each column As DataColumn In dtbDw.Columns

				' strTmp is empty for the first column only, so the list has no leading comma;
				' columns a and b give "a" then ",b".
				sb.AppendLine("  " & strTmp & column.ColumnName)
				strTmp = ","
			Next
			sb.AppendLine("  ) SELECT ")
			strTmp = String.Empty
			' The select list walks the same columns in the same order as the insert list, so each
			' item lines up with its target. Member and PC come from SystemContext, both dates
			' from ConvertSqlDate, the updater group from SystemContext.LoginGroupID and the
			' updater user from argUserId. Every other column names itself, copying the template
			' value.
			For Each column As DataColumn In dtbDw.Columns
				'置き換えるカラムの処理
				Select Case column.ColumnName
					Case "com_member_id"
						sb.AppendLine("  " & strTmp & Utility.SqlHelper.GetSqlCharForString(Configuration.SystemContext.ComMemberID))
					Case "com_pc_id"
						sb.AppendLine("  " & strTmp & Utility.SqlHelper.GetSqlCharForString(Configuration.SystemContext.ComPcID))
					Case "toroku_ymd"
						sb.AppendLine("  " & strTmp & Utility.SqlHelper.ConvertSqlDate())
					Case "koshin_ymd"
						sb.AppendLine("  " & strTmp & Utility.SqlHelper.ConvertSqlDate())
					Case "koshin_login_group_id"
						sb.AppendLine("  " & strTmp & Utility.SqlHelper.GetSqlCharForString(Configuration.SystemContext.LoginGroupID))
					Case "koshin_login_user_id"
						sb.AppendLine("  " & strTmp & Utility.SqlHelper.GetSqlCharForString(argUserId))
					Case Else
						sb.AppendLine("  " & strTmp & column.ColumnName)
				End Select
				strTmp = ","
			Next
			' 2013/06/04 差立用を複写する処理（新規立場台と同じため、統合）△
			sb.AppendLine(" FROM T070TplDpcPlnTrxBDw")
			sb.AppendLine(" WHERE 1=1  ")
			' This repeats the Get filter, so the rows copied are the template rows whose columns
			' were listed.
			sb.AppendLine(" AND com_member_id = '" & "0" & "'")
			sb.AppendLine(" AND com_pc_id = '" & "0" & "'")

			'SQL実行
			pQuery = dAccess.CreatePreparedQuery(sb.ToString)
			pQuery.ExecuteNoQuery()

		Catch ex As Exception
			Throw ex
		Finally
			If Not pQuery Is Nothing Then
				pQuery.Dispose()
			End If
		End Try
	End Sub

End Class
