Imports jp.pelrora.LabelPrintClient.Z01I01V01.Entity
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Utility

Namespace Z01I01V01.Biz

    ''' <summary>
    ''' 代引の業務判定 (入力区分ごと)。発送予定データの会員・PC・ユーザの差出事業所コードで、郵便・代引の種別の
    ''' 貨物商品が使えるかを BizCommon の判定で引く。判定の区分は貨物商品の代引まとめ区分
    ''' </summary>
    Public Class BizCommonEx

        ''' <summary>取得する内容</summary>
        Public Enum GETKIND
            SHOHIN = 0
            GET_ALL_DATA = 1
            NOTREPRINT = 2
        End Enum

        ''' <summary>最後に判定したユーザーの代引送金方法区分 (代引・郵便振替設定、なければ "0")</summary>
        Public daibiki_sokin_kbn As String = "0"

        ''' <summary>通常の入力</summary>
        Public Function GetDaibikiKbnStandard(ByVal data As T070DpcPlnTrxHer.T070DpcPlnTrxData, ByRef cargoRow As DataRow, ByRef table As DataTable,
                                              ByRef matomeKbn As String, ByVal kind As GETKIND) As Boolean
            ' Reads the remittance setting for the member, PC and login user in data.Head,
            ' ignoring rows whose del_kbn is not '0'. A missing row or a null value gives "0". The
            ' value is kept on this instance so the caller can read it after the call, and every
            ' call through this class overwrites it.
            daibiki_sokin_kbn = Core.ReplaceNullValueAsString(Scalar(Nothing, "SELECT daibiki_sokin_kbn FROM T070PodStg WHERE com_member_id = :member AND com_pc_id = :pc" &
                                                                     " AND login_user_id = :user AND del_kbn = '0'", "member", data.Head.com_member_id,
                                                                     "pc", data.Head.com_pc_id, "user", data.Head.login_user_id), "0")
            ' The decision itself comes from BizCommon.GetDaibikiKbnStandardUser, using the user's
            ' sender office code from FarCode. cargoRow, table and matomeKbn are passed ByRef, so
            ' whatever that call sets reaches the caller unchanged.
            Return BizCommon.GetDaibikiKbnStandardUser(data, FarCode(data), cargoRow, table, matomeKbn, BizCommon.GETKIND.Normal)
        End Function

        ''' <summary>集荷発送の入力</summary>
        Public Function GetDaibikiKbnSyukka(ByVal data As T070DpcPlnTrxHer.T070DpcPlnTrxData, ByRef cargoRow As DataRow, ByRef table As DataTable,
                                            ByRef matomeKbn As String, ByVal kind As GETKIND) As Boolean
            ' Pickup-shipping input takes exactly the same path as standard input, including the
            ' update of daibiki_sokin_kbn.
            Return GetDaibikiKbnStandard(data, cargoRow, table, matomeKbn, kind)
        End Function

        ''' <summary>
        ''' 支店連携 (直接): 通常の判定に加え、依頼先の連携店舗 (lin_shop_cop_cd) の差出事業所の商品台帳の行を shitenTable に返す
        ''' (ent_cod, bes_cod, dep001_cod, dep002_cod, shop_cop_cd, shop_cd, LbrCorCod, LbrOBsCod)
        ''' </summary>
        Public Function GetDaibikiKbnShitenCyokusetsu(ByVal data As T070DpcPlnTrxHer.T070DpcPlnTrxData, ByRef cargoRow As DataRow, ByRef table As DataTable,
                                                      ByRef shitenTable As DataTable, ByRef matomeKbn As String, ByVal kind As GETKIND) As Boolean
            ' If the standard decision fails, shitenTable is left as it was passed in. The query
            ' below depends on the cargoRow that the standard step returned.
            If Not GetDaibikiKbnStandard(data, cargoRow, table, matomeKbn, kind) Then Return False
            ' Joins the member's office ledger to its product ledger on member, PC and far_mot_cd.
            ' It keeps only rows for the linked shop (lin_shop_cop_cd) and the cargo product code
            ' from cargoRow; a null product code is sent as an empty string.
            shitenTable = Fill("SELECT fpd.ent_cod, fpd.bes_cod, fpd.dep001_cod, fpd.dep002_cod, fd.shop_cop_cd, fd.shop_cd, fd.LbrCorCod, fd.LbrOBsCod" &
                               " FROM T070MemberFarDic fd INNER JOIN T070MemberFarPdtDic fpd ON fpd.com_member_id = fd.com_member_id" &
                               " AND fpd.com_pc_id = fd.com_pc_id AND fpd.far_mot_cd = fd.far_mot_cd WHERE fd.com_member_id = :member" &
                               " AND fd.com_pc_id = :pc AND fd.shop_cop_cd = :shop AND fpd.kamotsu_sho_cd = :kamotsu",
                               "member", data.Head.com_member_id, "pc", data.Head.com_pc_id, "shop", data.Head.lin_shop_cop_cd,
                               "kamotsu", Core.ReplaceNullValueAsString(cargoRow("kamotsu_shohin_cd"), String.Empty))
            ' The result is false when no ledger row matches, even though the standard decision
            ' passed. In that case shitenTable still holds the empty result.
            Return shitenTable.Rows.Count > 0
        End Function

        ''' <summary>支店連携 (全国): 直接の判定に加え、その店舗の担当局 (InChrgCorCod, InChrgOBsCod) を zenkokuTable に返す</summary>
        Public Function GetDaibikiKbnZenkoku(ByVal data As T070DpcPlnTrxHer.T070DpcPlnTrxData, ByRef cargoRow As DataRow, ByRef table As DataTable,
                                             ByRef shitenTable As DataTable, ByRef zenkokuTable As DataTable, ByRef matomeKbn As String, ByVal kind As GETKIND) As Boolean
            ' Returns early on failure, so shitenTable is only read below when it has at least one
            ' row.
            If Not GetDaibikiKbnShitenCyokusetsu(data, cargoRow, table, shitenTable, matomeKbn, kind) Then Return False
            ' Only the first ledger row is used: its LbrCorCod and LbrOBsCod select the office,
            ' and the columns are renamed to InChrgCorCod and InChrgOBsCod. Rows(0) exists because
            ' the previous call returns true only when its row count is above zero.
            zenkokuTable = Fill("SELECT AllPfcCod AS InChrgCorCod, CtyDivWadTwnVlgCod AS InChrgOBsCod FROM T021Office WHERE CorCod = :cor AND OBsCod = :obs",
                                "cor", shitenTable.Rows(0)("LbrCorCod"), "obs", shitenTable.Rows(0)("LbrOBsCod"))
            ' The result does not depend on whether an office row was found. A caller that needs
            ' the office must check zenkokuTable.Rows.Count itself.
            Return True
        End Function

        ''' <summary>発送予定データのユーザの差出事業所コード (会員ログインユーザ台帳)</summary>
        Friend Shared Function FarCode(ByVal data As T070DpcPlnTrxHer.T070DpcPlnTrxData) As String
            ' Looks up far_mot_cd by member, PC and login user. A missing row or a null value
            ' gives an empty string. Being Shared, it can be called without an instance.
            Return Core.ReplaceNullValueAsString(Scalar(Nothing, "SELECT far_mot_cd FROM T070MemberLinDic WHERE com_member_id = :member AND com_pc_id = :pc AND login_user_id = :user",
                                                        "member", data.Head.com_member_id, "pc", data.Head.com_pc_id, "user", data.Head.login_user_id), String.Empty)
        End Function

    End Class

End Namespace
