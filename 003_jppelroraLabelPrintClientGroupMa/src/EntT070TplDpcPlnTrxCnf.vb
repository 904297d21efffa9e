' Copies template rows, those with com_member_id and com_pc_id both '0', of the two tables
' T070TplDpcPlnTrxCnf_1 and T070TplDpcPlnTrxCnf_2 to the current client. The Get method takes a
' table number and appends it to the table name. The Set method fetches both templates first, then
' builds one INSERT ... SELECT per table over that table's columns. It overrides key, timestamp
' and updater columns the same way as the T070TplDpcPlnTrxBDw copy.
Imports System.Text
Imports Byd
Imports jp.pelrora.LabelPrintClient.Z01I01V01

Public Class EntT070TplDpcPlnTrxCnf
	Inherits Z01I01V01.Entity.T070TplDpcPlnTrxCnf

	''' <summary>
	''' 雛形（com_member_id、com_pc_id が '0'）のレコードを、テーブル１または２から取得する。
	''' </summary>
	''' <param name="dAccess"></param>
	''' <param name="Pos"></param>
	''' <remarks></remarks>
	Public Function GetTplDpcPlnTrxCnfById(ByVal dAccess As Byd.Connection.DataAccess, _
										   ByVal Pos As Integer) As DataTable
		Dim dtbResult As DataTable
		Dim pQuery As Connection.PreparedQuery = Nothing
		Dim sb As New Text.StringBuilder

		Dim dr As DataRow = Nothing
		dtbResult = New DataTable

		' Pos 0 or 3 returns Nothing rather than an empty table, so a caller passing other values
		' must check for Nothing; SetTplDpcPlnTrxCnfById passes only 1 and 2.
		If Pos < 1 Or Pos > 2 Then
			Return Nothing
		End If
		'雛形抽出用SQL作成
		sb.AppendLine(" SELECT  *")
		' The number becomes the table suffix, so Pos 2 reads T070TplDpcPlnTrxCnf_2.
		sb.AppendLine(" FROM T070TplDpcPlnTrxCnf_" & Pos.ToString)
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
	''' 雛形のレコードをテーブル１、２それぞれに複写する。
	''' </summary>
	''' <param name="argUserId"></param>
	''' <param name="dAccess"></param>
	''' <remarks></remarks>
	Public Sub SetTplDpcPlnTrxCnfById(ByVal argUserId As String, ByVal dAccess As Byd.Connection.DataAccess)
		Dim dtTmpCnf As New DataTable
		Dim dr As DataRow = Nothing
		Dim dtbWK() As DataTable = New DataTable(1) {}
		Dim pQuery As Connection.PreparedQuery = Nothing
		Dim sb As New Text.StringBuilder

		dtbWK(0) = GetTplDpcPlnTrxCnfById(dAccess, 1)
		dtbWK(1) = GetTplDpcPlnTrxCnfById(dAccess, 2)

		' COL 0 handles table _1 and COL 1 handles table _2, through COL + 1 in both table names.
		For COL As Integer = 0 To 1
			' Exit Sub ends the whole method: with no template in table _1, table _2 is not
			' copied, and with an empty _2, the copy into _1 has already run and stays.
			If dtbWK(COL).Rows.Count = 0 Then
				Exit Sub
			End If

			'新規用（コピー用）INSERT文を作成

			Try
				sb = New Text.StringBuilder
				sb.AppendLine(" INSERT INTO T070TplDpcPlnTrxCnf_" & (COL + 1).ToString)
				sb.AppendLine("  (")
				Dim strTmp As String = String.Empty
				For Each column As DataColumn In dtbWK(COL).Columns

					sb.AppendLine("  " & strTmp & column.ColumnName)
					strTmp = ","
				Next
				sb.AppendLine("  ) SELECT ")
				strTmp = String.Empty
				' The column walk matches the insert list above, replacing the same six columns as
				' the single-table copy.
				For Each column As DataColumn In dtbWK(COL).Columns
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
				sb.AppendLine(" FROM T070TplDpcPlnTrxCnf_" & (COL + 1).ToString)
				sb.AppendLine(" WHERE 1=1  ")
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
		Next
	End Sub

End Class
