' Copies rows of T070SepDefLdgShtMstHer from one key set to another, where the key is company
' member, PC, login group and login user. One pair of methods reads the template rows, whose four
' key columns are all '0'. It inserts a copy of each under the current SystemContext member and
' PC, a one-space group id and a given user id. The other pair reads one member/PC/user/group's
' rows, deletes that member, PC and user's rows, and reinserts the rows it read under a new group
' id. Each Set method writes from the in-memory DataTable its Get method returned, so it copies
' the rows as they stood at the time of the read.
Imports System.Text
Imports Byd
Imports jp.pelrora.LabelPrintClient.Z01I01V01
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Utility

Public Class EntT070SepDefLdgShtMstHer
	Inherits Z01I01V01.Entity.T070SepDefLdgShtMstHer
	Public Sub New()
	End Sub

	''' <summary>
	''' 雛形（各キーが '0'）のレコードを取得する。
	''' </summary>
	''' <param name="dAccess"></param>
	''' <remarks></remarks>
	Public Function GetSepDefLdgShtMstHerById(ByVal dAccess As Byd.Connection.DataAccess) As DataTable
		Dim dtbResult As New DataTable
		Dim dr As DataRow = Nothing
		Dim pQuery As Connection.PreparedQuery = Nothing
		Dim sb As New Text.StringBuilder
		'雛形抽出用SQL作成
		sb.AppendLine(" SELECT                         ")
		sb.AppendLine("   T070SepDefLdgShtMstHer.com_member_id  ")
		sb.AppendLine("  ,T070SepDefLdgShtMstHer.com_pc_id  ")
		sb.AppendLine("  ,T070SepDefLdgShtMstHer.login_group_id  ")
		sb.AppendLine("  ,T070SepDefLdgShtMstHer.login_user_id  ")
		sb.AppendLine("  ,T070SepDefLdgShtMstHer.comprint_no  ")
		sb.AppendLine("  ,T070SepDefLdgShtMstHer.comprint_eda_no  ")
		sb.AppendLine("  ,T070SepDefLdgShtMstHer.copy_no  ")
		sb.AppendLine("  ,T070SepDefLdgShtMstHer.report_nm  ")
		sb.AppendLine("  ,T070SepDefLdgShtMstHer.report_file_nm  ")
		sb.AppendLine("  ,T070SepDefLdgShtMstHer.edit_kbn  ")
		sb.AppendLine("  ,T070SepDefLdgShtMstHer.item_cnt  ")
		sb.AppendLine("  ,T070SepDefLdgShtMstHer.ins_ymd  ")
		sb.AppendLine("  ,T070SepDefLdgShtMstHer.upd_ymd  ")
		sb.AppendLine(" FROM T070SepDefLdgShtMstHer")
		sb.AppendLine(" WHERE 1=1  ")
		' All four key columns are compared with the literal '0', so only template rows come back;
		' no caller value reaches this SQL.
		sb.AppendLine(" AND T070SepDefLdgShtMstHer.com_member_id = '" & "0" & "'")
		sb.AppendLine(" AND T070SepDefLdgShtMstHer.com_pc_id = '" & "0" & "'")
		sb.AppendLine(" AND T070SepDefLdgShtMstHer.login_group_id = '" & "0" & "'")
		sb.AppendLine(" AND T070SepDefLdgShtMstHer.login_user_id = '" & "0" & "'")

		Try
			'SQL実行
			pQuery = dAccess.CreatePreparedQuery(sb.ToString)
			' Fill loads the rows into dtbResult; the Finally block disposes the query whether or
			' not Fill throws.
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
	''' 雛形をユーザー用にコピーする。
	''' </summary>
	''' <param name="argUserId"></param>
	''' <param name="dAccess"></param>
	''' <remarks></remarks>
	Public Sub SetSepDefLdgShtMstHerById(ByVal argUserId As String, ByVal dAccess As Byd.Connection.DataAccess)

		Dim dtbTmp As New DataTable
		Dim dr As DataRow = Nothing
		Dim dtbResult As DataTable
		Dim sb As New Text.StringBuilder
		Dim pQuery As Connection.PreparedQuery = Nothing

		' With no template rows the method returns at once, writing nothing and raising no error.
		dtbResult = GetSepDefLdgShtMstHerById(dAccess)
		If dtbResult.Rows.Count = 0 Then
			Exit Sub
		End If
		Try
			' One INSERT is built and run per template row; if one fails the exception propagates,
			' and rows already inserted by earlier passes are not removed here.
			For Each dr In dtbResult.Rows
				sb = New Text.StringBuilder
				sb.AppendLine(" INSERT INTO T070SepDefLdgShtMstHer                        ")
				sb.AppendLine("  (com_member_id  ")
				sb.AppendLine("  ,com_pc_id  ")
				sb.AppendLine("  ,login_group_id  ")
				sb.AppendLine("  ,login_user_id  ")
				sb.AppendLine("  ,comprint_no  ")
				sb.AppendLine("  ,comprint_eda_no  ")
				sb.AppendLine("  ,copy_no  ")
				sb.AppendLine("  ,report_nm  ")
				sb.AppendLine("  ,report_file_nm  ")
				sb.AppendLine("  ,edit_kbn  ")
				sb.AppendLine("  ,item_cnt  ")
				sb.AppendLine("  ,ins_ymd  ")
				sb.AppendLine("  ,upd_ymd  ")
				sb.AppendLine("  )VALUES(   ")
				' Member and PC keys come from SystemContext, not from the template row, so the
				' copy belongs to the running client.
				sb.AppendLine(SqlHelper.GetSqlCharForString(Configuration.SystemContext.ComMemberID))
				sb.AppendLine("," & SqlHelper.GetSqlCharForString(Configuration.SystemContext.ComPcID))
				' The login group is stored as a single space; GetSepDefLdgShtMstHer compares this
				' column through RTRIM, so trailing blanks stored here are ignored by that lookup.
				sb.AppendLine("," & SqlHelper.GetSqlCharForString(Space(1))) ' 2013/04/25
				sb.AppendLine("," & SqlHelper.GetSqlCharForString(argUserId)) ' 2013/04/25
				' Non-key columns are copied from the template row; each value goes through
				' GetSqlCharForString and is concatenated into the SQL text.
				sb.AppendLine("," & SqlHelper.GetSqlCharForString(dr("comprint_no")))
				sb.AppendLine("," & SqlHelper.GetSqlCharForString(dr("comprint_eda_no")))
				sb.AppendLine("," & SqlHelper.GetSqlCharForString(dr("copy_no")))
				sb.AppendLine("," & SqlHelper.GetSqlCharForString(dr("report_nm")))
				sb.AppendLine("," & SqlHelper.GetSqlCharForString(dr("report_file_nm")))
				sb.AppendLine("," & SqlHelper.GetSqlCharForString(dr("edit_kbn")))
				sb.AppendLine("," & SqlHelper.GetSqlCharForString(dr("item_cnt")))
				' Both ins_ymd and upd_ymd take ConvertSqlDate's value, so the copy carries this
				' insert's timestamps, not the template's.
				sb.AppendLine("," & SqlHelper.ConvertSqlDate())
				sb.AppendLine("," & SqlHelper.ConvertSqlDate())
				sb.AppendLine("  )   ")

				pQuery = dAccess.CreatePreparedQuery(sb.ToString)
				pQuery.ExecuteNoQuery()
				' The query is set to Nothing after disposal so the Finally block does not dispose
				' it twice; if ExecuteNoQuery throws first, it is still set and Finally disposes
				' it.
				pQuery.Dispose()
				pQuery = Nothing
			Next
		Catch ex As Exception
			Throw ex
		Finally
			If Not pQuery Is Nothing Then
				pQuery.Dispose()
			End If
		End Try
	End Sub


	''' <summary>
	''' アウトパラ作成におけるデータ取得処理
	''' </summary>
	''' <returns>取得されたデータ</returns>
	''' <remarks></remarks>
	Public Function GetSepDefLdgShtMstHer(ByVal argMemberId As String, _
										  ByVal argPcId As String, _
										  ByVal argLoginUserId As String, _
										  ByVal argLoginGroupId As String, _
										  ByVal dDataAccess As Byd.Connection.DataAccess) As DataTable

		' Parameters come in the order member, PC, user, group, unlike the column order in the
		' SQL, so callers must pass the user id before the group id.
		Dim dtbResult As New DataTable
		Dim dr As DataRow = Nothing
		Dim pQuery As Connection.PreparedQuery = Nothing
		Dim sb As New Text.StringBuilder

		sb.AppendLine(" SELECT                         ")
		sb.AppendLine("   T070SepDefLdgShtMstHer.com_member_id  ")
		sb.AppendLine("  ,T070SepDefLdgShtMstHer.com_pc_id  ")
		sb.AppendLine("  ,T070SepDefLdgShtMstHer.login_group_id  ")
		sb.AppendLine("  ,T070SepDefLdgShtMstHer.login_user_id  ")
		sb.AppendLine("  ,T070SepDefLdgShtMstHer.comprint_no  ")
		sb.AppendLine("  ,T070SepDefLdgShtMstHer.comprint_eda_no  ")
		sb.AppendLine("  ,T070SepDefLdgShtMstHer.copy_no  ")
		sb.AppendLine("  ,T070SepDefLdgShtMstHer.report_nm  ")
		sb.AppendLine("  ,T070SepDefLdgShtMstHer.report_file_nm  ")
		sb.AppendLine("  ,T070SepDefLdgShtMstHer.edit_kbn  ")
		sb.AppendLine("  ,T070SepDefLdgShtMstHer.item_cnt  ")
		sb.AppendLine("  ,T070SepDefLdgShtMstHer.ins_ymd  ")
		sb.AppendLine("  ,T070SepDefLdgShtMstHer.upd_ymd  ")
		sb.AppendLine(" FROM T070SepDefLdgShtMstHer")
		sb.AppendLine(" WHERE 1=1  ")
		sb.AppendLine(" AND T070SepDefLdgShtMstHer.com_member_id = " & SqlHelper.GetSqlCharForString(argMemberId))
		sb.AppendLine(" AND T070SepDefLdgShtMstHer.com_pc_id = " & SqlHelper.GetSqlCharForString(argPcId))
		' Only login_group_id is RTRIMmed before comparison, so trailing blanks stored in that
		' column are ignored; the other three keys must match exactly.
		sb.AppendLine(" AND RTRIM(T070SepDefLdgShtMstHer.login_group_id) = " & SqlHelper.GetSqlCharForString(argLoginGroupId))  ' 2014/05/13
		sb.AppendLine(" AND T070SepDefLdgShtMstHer.login_user_id = " & SqlHelper.GetSqlCharForString(argLoginUserId))

		Try
			'SQL実行
			pQuery = dDataAccess.CreatePreparedQuery(sb.ToString)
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
	''' アウトパラ作成におけるデータ作成処理
	''' </summary>
	''' <remarks></remarks>
	Public Sub SetSepDefLdgShtMstHer(ByVal argMemberId As String, _
									 ByVal argPcId As String, _
									 ByVal argLoginUserId As String, _
									 ByVal argLoginGroupId As String, _
									 ByVal argUpdateLoginGroupId As String, _
									 ByVal dDataAccess As Byd.Connection.DataAccess)

		Dim dtbCopy As New DataTable
		Dim dr As DataRow = Nothing
		Dim dtbResult As DataTable
		Dim pQuery As Connection.PreparedQuery = Nothing
		Dim sb As New Text.StringBuilder

		' The rows are read before the delete below, because the insert loop rebuilds them from
		' this DataTable.
		dtbResult = GetSepDefLdgShtMstHer(argMemberId, _
								  argPcId, _
								  argLoginUserId, _
								  argLoginGroupId, _
								  dDataAccess)
		' With no matching rows nothing is deleted, and existing rows for this member, PC and user
		' are kept.
		If dtbResult.Rows.Count = 0 Then
			Exit Sub
		End If

		' The delete matches member, PC and user only, so rows of every group for that user go.
		' Example: the user has rows under groups G1 and G2, and the call passes group G1 and
		' update group G3. The G1 rows are read, G1 and G2 rows are deleted, and the G1 rows are
		' reinserted under G3.
		DeleteSepDefLdgShtMstHer(argMemberId, _
								 argPcId, _
								 argLoginUserId, _
								 dDataAccess)

		Try

			For Each dr In dtbResult.Rows

				sb = New Text.StringBuilder
				sb.AppendLine(" INSERT INTO T070SepDefLdgShtMstHer                        ")
				sb.AppendLine("  (com_member_id  ")
				sb.AppendLine("  ,com_pc_id  ")
				sb.AppendLine("  ,login_group_id  ")
				sb.AppendLine("  ,login_user_id  ")
				sb.AppendLine("  ,comprint_no  ")
				sb.AppendLine("  ,comprint_eda_no  ")
				sb.AppendLine("  ,copy_no  ")
				sb.AppendLine("  ,report_nm  ")
				sb.AppendLine("  ,report_file_nm  ")
				sb.AppendLine("  ,edit_kbn  ")
				sb.AppendLine("  ,item_cnt  ")
				sb.AppendLine("  ,ins_ymd  ")
				sb.AppendLine("  ,upd_ymd  ")
				sb.AppendLine("  )VALUES(   ")
				sb.AppendLine(SqlHelper.GetSqlCharForString(argMemberId))
				sb.AppendLine("," & SqlHelper.GetSqlCharForString(argPcId))
				' The group key takes argUpdateLoginGroupId, while member, PC and user keep the
				' values the rows were read with.
				sb.AppendLine("," & SqlHelper.GetSqlCharForString(argUpdateLoginGroupId))
				sb.AppendLine("," & SqlHelper.GetSqlCharForString(argLoginUserId))
				sb.AppendLine("," & SqlHelper.GetSqlCharForString(dr("comprint_no")))
				sb.AppendLine("," & SqlHelper.GetSqlCharForString(dr("comprint_eda_no")))
				sb.AppendLine("," & SqlHelper.GetSqlCharForString(dr("copy_no")))
				sb.AppendLine("," & SqlHelper.GetSqlCharForString(dr("report_nm")))
				sb.AppendLine("," & SqlHelper.GetSqlCharForString(dr("report_file_nm")))
				sb.AppendLine("," & SqlHelper.GetSqlCharForString(dr("edit_kbn")))
				sb.AppendLine("," & SqlHelper.GetSqlCharForString(dr("item_cnt")))
				' Both timestamps are reset through ConvertSqlDate instead of being copied from
				' the read rows.
				sb.AppendLine("," & SqlHelper.ConvertSqlDate())
				sb.AppendLine("," & SqlHelper.ConvertSqlDate())
				sb.AppendLine("  )   ")

				pQuery = dDataAccess.CreatePreparedQuery(sb.ToString)
				pQuery.ExecuteNoQuery()
				pQuery.Dispose()
				pQuery = Nothing
			Next

		Catch ex As Exception
			Throw ex
		Finally
			If Not pQuery Is Nothing Then
				pQuery.Dispose()
			End If
		End Try
	End Sub

	Private Sub DeleteSepDefLdgShtMstHer(ByVal argMemberId As String, _
									   ByVal argPcId As String, _
									   ByVal argLoginUserId As String, _
									   ByVal dDataAccess As Byd.Connection.DataAccess)

		Dim pQuery As Connection.PreparedQuery = Nothing
		Dim sb As New Text.StringBuilder

		'削除用SQL作成
		sb.AppendLine(" DELETE FROM T070SepDefLdgShtMstHer  ")
		' Each key value is quoted by GetSqlCharForString and concatenated into the DELETE text;
		' there is no group condition.
		sb.AppendLine(" WHERE com_member_id = " & Utility.SqlHelper.GetSqlCharForString(argMemberId))
		sb.AppendLine(" AND com_pc_id = " & Utility.SqlHelper.GetSqlCharForString(argPcId))
		sb.AppendLine(" AND login_user_id = " & Utility.SqlHelper.GetSqlCharForString(argLoginUserId))

		Try
			'SQL実行
			pQuery = dDataAccess.CreatePreparedQuery(sb.ToString)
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
