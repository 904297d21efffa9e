Imports System.Text
Imports Byd
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Utility

''' <summary>
''' Read access to the report setting records.
''' </summary>
Public Class EntT070SigStgMst
	Inherits Z01I01V01.Entity.T070SigStgMst

	''' <summary>
	'''  帳票設定マスタの取得
	''' </summary>
	''' <returns>取得されたデータ</returns>
	Public Function getSigStgMst(ByVal sys_code_id As String) As DataTable

		Dim dtbResult As New DataTable
		Dim dr As DataRow = Nothing

		Dim pQuery As Connection.PreparedQuery = Nothing
		Dim sb As New Text.StringBuilder
		' 2013/06/04 禁則文字チェック（定義ファイルID取得）的現行に合わせる意味での、追加
		sb.Append(" SELECT              ")
		sb.Append(" *                   ")
		sb.Append(" FROM                ")
		sb.Append(" T070SigStgMst       ")
		' WHERE 1 = 1 lets each filter that follows begin with AND.
		sb.Append(" WHERE 1 = 1         ")
		' The code value goes into the SQL text through SqlHelper.GetSqlCharForString.
		sb.Append(" AND SYS_CODE_ID = " & SqlHelper.GetSqlCharForString(sys_code_id))
		' 2013/06/04 禁則文字チェック（定義ファイルID取得）的現行に合わせる意味での、追加
		Try
			'SQL実行
			pQuery = Byd.Connection.DataAccess.GetInstance.CreatePreparedQuery(sb.ToString)
			' Fill loads the matching rows, with every column from SELECT *, into dtbResult.
			pQuery.Fill(dtbResult)

		Catch ex As Exception
			' Errors go back to the caller, and Finally still runs first.
			Throw ex
		Finally
			' pQuery is still Nothing if CreatePreparedQuery threw, so this check skips Dispose in
			' that case.
			If Not pQuery Is Nothing Then
				pQuery.Dispose()
			End If
		End Try
		Return dtbResult
	End Function
End Class
