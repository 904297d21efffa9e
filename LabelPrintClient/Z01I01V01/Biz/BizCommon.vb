Imports jp.pelrora.LabelPrintClient.Z01I01V01.Entity
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Utility

Namespace Z01I01V01.Biz

    ''' <summary>
    ''' 代引の業務判定 (郵便種別・代引種別から貨物商品を求め、差出事業所の商品台帳を引く)
    ''' </summary>
    Public Class BizCommon

        ''' <summary>取得する内容</summary>
        Public Enum GETKIND
            Normal = 0
            標準名称 = 1
        End Enum

        ''' <summary>発送予定データの郵便・代引の種別に当たる貨物商品の変換行</summary>
        Friend Shared Function FindCargoProduct(ByVal data As T070DpcPlnTrxHer.T070DpcPlnTrxData) As DataRow
            ' A null postal type or cash-on-delivery type is treated as "0". When several
            ' conversion rows match, the lowest kamotsu_shohin_cd comes first. The caller treats
            ' Nothing as no match.
            Return FirstRow("SELECT * FROM T070ConvrnPslClaCgoPdt WHERE yubin_sbt = :yubin AND daibiki_sbt = :daibiki ORDER BY kamotsu_shohin_cd",
                            "yubin", Core.ReplaceNullValueAsString(data.Head.yubin_sbt, "0"), "daibiki", Core.ReplaceNullValueAsString(data.Head.daibiki_sbt, "0"))
        End Function

        ''' <summary>
        ''' 差出事業所コードで、発送予定データの種別の業務 (貨物商品) が使えるか判定する
        ''' </summary>
        ''' <param name="cargoRow">貨物商品の変換行</param>
        ''' <param name="table">差出事業所の商品台帳 (fd_ / fpd_ の列)</param>
        ''' <param name="matomeKbn">代引まとめ区分</param>
        Public Shared Function GetDaibikiKbnStandardUser(ByVal data As T070DpcPlnTrxHer.T070DpcPlnTrxData, ByVal farCd As String, ByRef cargoRow As DataRow,
                                                         ByRef table As DataTable, ByRef matomeKbn As String, ByVal kind As GETKIND) As Boolean
            cargoRow = FindCargoProduct(data)
            ' With no cargo product, the result is False, and table and matomeKbn keep whatever
            ' the caller passed in.
            If cargoRow Is Nothing Then Return False
            ' matomeKbn is set before the ledger lookup, so it is filled even when the result is
            ' False because the ledger has no rows.
            matomeKbn = Core.ReplaceNullValueAsString(cargoRow("daibiki_matome_kbn"), String.Empty)
            ' The ledger is looked up by the data's member, PC and login user, plus the given
            ' office code and the cargo product code. A null product code is passed as an empty
            ' string.
            table = New T070MemberFarPdtDic().GetMemberFarPdtDicDataFar(data.Head.com_member_id, data.Head.com_pc_id, data.Head.login_user_id, farCd,
                                                                        Core.ReplaceNullValueAsString(cargoRow("kamotsu_shohin_cd"), String.Empty))
            ' The service counts as usable when at least one ledger row exists for that office and
            ' product.
            Return table.Rows.Count > 0
        End Function

        ''' <summary>発送予定データのユーザの差出事業所コードで判定する</summary>
        Public Shared Function GetDaibikiKbnStandard(ByVal data As T070DpcPlnTrxHer.T070DpcPlnTrxData, ByRef cargoRow As DataRow, ByRef table As DataTable,
                                                     ByRef matomeKbn As String, ByVal kind As GETKIND) As Boolean
            ' The office code comes from the data through BizCommonEx.FarCode. Everything else
            ' matches GetDaibikiKbnStandardUser.
            Return GetDaibikiKbnStandardUser(data, BizCommonEx.FarCode(data), cargoRow, table, matomeKbn, kind)
        End Function

    End Class

End Namespace
