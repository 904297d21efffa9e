' Builds a transaction from the item table, fills in blank member, PC and login user IDs from the
' system context, then chooses a product lookup by input category and, for category "7", by
' shipping link category. The lookup may return a product row and a combined-shipment category. A
' category of "2" becomes "1" when the print configuration row for the print number has yobi9_kbn
' "1". Product and postal class codes are taken from the row only when the lookup succeeds and
' finds one.
Imports System
Imports System.Data
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Entity
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Biz
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Utility
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Configuration


Partial Public Class COM_FILE_CONVERT
#Region " 変数"

#End Region

	Friend Function canGetBiz32Code(ByVal ItemNewDataTable As DataTable, ByRef kamotsuShohinCode As String, ByRef matomeKubun As String, ByRef yuubinBunruiCode As String) As Boolean
		Dim kamotsuShohinCd As String
		Dim yuubinBunruiCd As String
		Dim trxData As T070DpcPlnTrxHer.T070DpcPlnTrxData
		Dim shohinRow As DataRow
		Dim matomeKbn As String
		Dim shohinTable As DataTable
		Dim result As Boolean = False

		' Working copies of the ByRef inputs, so the caller's codes come back unchanged unless a
		' product row is found.
		kamotsuShohinCd = kamotsuShohinCode
		yuubinBunruiCd = yuubinBunruiCode
		trxData = CreateTransactionStructure(ItemNewDataTable)
		If Core.ReplaceNullValueAsString(trxData.Head.com_member_id, String.Empty).Trim() = String.Empty Then
			trxData.Head.com_member_id = SystemContext.ComMemberID
		End If
		If Core.ReplaceNullValueAsString(trxData.Head.com_pc_id, String.Empty).Trim() = String.Empty Then
			trxData.Head.com_pc_id = SystemContext.ComPcID
		End If
		If Core.ReplaceNullValueAsString(trxData.Head.login_user_id, String.Empty).Trim() = String.Empty Then
			trxData.Head.login_user_id = SystemContext.LoginUserID
		End If

		shohinRow = Nothing
		shohinTable = New DataTable()
		matomeKbn = matomeKubun

		Select Case trxData.Head.input_kbn
			Case "1", "3", "2", "4"
				' Postal type "6" skips the lookup and counts as success, but shohinRow stays
				' Nothing, so both codes keep their passed-in values.
				If trxData.Head.yubin_sbt <> "6" Then
					result = BizEx.GetDaibikiKbnStandard(trxData, shohinRow, shohinTable, matomeKbn, BizCommonEx.GETKIND.SHOHIN)
				Else
					result = True
				End If
			Case "5"
				result = BizEx.GetDaibikiKbnSyukka(trxData, shohinRow, shohinTable, matomeKbn, BizCommonEx.GETKIND.SHOHIN)
			Case "7"
				Dim shitenTable As New DataTable()
				Dim syukaRenkeiKbn As String = GetFieldValue("syuka_renkei_kbn", ItemNewDataTable)
				' A syuka_renkei_kbn other than "1" or "2" leaves result False.
				Select Case syukaRenkeiKbn
					Case "1"
						result = BizEx.GetDaibikiKbnShitenCyokusetsu(trxData, shohinRow, shohinTable, shitenTable, matomeKbn, BizCommonEx.GETKIND.SHOHIN)
					Case "2"
						Dim zenkokuTable As New DataTable()
						result = BizEx.GetDaibikiKbnZenkoku(trxData, shohinRow, shohinTable, shitenTable, zenkokuTable, matomeKbn, BizCommonEx.GETKIND.SHOHIN)
				End Select
			Case Else
				result = False
		End Select

		' This runs whether or not the lookup succeeded. Doubling quotes keeps print_no literal in
		' the Select filter, so O'B becomes 'O''B'.
		If matomeKbn.Equals("2") AndAlso Not String.IsNullOrEmpty(trxData.Head.print_no) Then
			Dim cnfRows As DataRow() = m_PrtLblCnfMstData.Select("comprint_no = '" & trxData.Head.print_no.Replace("'", "''") & "'")
			If cnfRows.Length > 0 AndAlso Core.ReplaceNullValueAsString(cnfRows(0)("yobi9_kbn"), String.Empty).Trim().Equals("1") Then
				matomeKbn = "1"
			End If
		End If

		If result AndAlso shohinRow IsNot Nothing Then
			kamotsuShohinCd = Core.ReplaceNullValueAsString(shohinRow("kamotsu_shohin_cd"), String.Empty)
			yuubinBunruiCd = Core.ReplaceNullValueAsString(shohinRow("yuubin_bunrui_cd"), String.Empty)
		End If

		' All three ByRef parameters are written back even when result is False.
		kamotsuShohinCode = kamotsuShohinCd
		matomeKubun = matomeKbn
		yuubinBunruiCode = yuubinBunruiCd
		Return result
	End Function

End Class
