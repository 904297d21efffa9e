Imports jp.pelrora.LabelPrintClient.Z01I01V01.Entity
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Utility

Namespace Z01I01V01.Biz

    ''' <summary>
    ''' 代引の業務判定 (入力区分ごと)。発送予定データの会員・PC・ユーザの差出事業所コードで、郵便・代引の種別の
    ''' 貨物商品が使えるかを BizCommon の判定で引く
    ''' </summary>
    Public Class BizCommonEx

        ''' <summary>取得する内容</summary>
        Public Enum GETKIND
            SHOHIN = 0
        End Enum

        ''' <summary>通常の入力</summary>
        Public Function GetDaibikiKbnStandard(ByVal data As T070DpcPlnTrxHer.T070DpcPlnTrxData, ByRef cargoRow As DataRow, ByRef table As DataTable,
                                              ByRef matomeKbn As String, ByVal kind As GETKIND) As Boolean
            Return BizCommon.GetDaibikiKbnStandardUser(data, FarCode(data), cargoRow, table, matomeKbn, BizCommon.GETKIND.Normal)
        End Function

        ''' <summary>集荷発送の入力</summary>
        Public Function GetDaibikiKbnSyukka(ByVal data As T070DpcPlnTrxHer.T070DpcPlnTrxData, ByRef cargoRow As DataRow, ByRef table As DataTable,
                                            ByRef matomeKbn As String, ByVal kind As GETKIND) As Boolean
            Return GetDaibikiKbnStandard(data, cargoRow, table, matomeKbn, kind)
        End Function

        ''' <summary>支店連携 (直接): 支店の表には差出事業所の商品台帳を返す</summary>
        Public Function GetDaibikiKbnShitenCyokusetsu(ByVal data As T070DpcPlnTrxHer.T070DpcPlnTrxData, ByRef cargoRow As DataRow, ByRef table As DataTable,
                                                      ByRef shitenTable As DataTable, ByRef matomeKbn As String, ByVal kind As GETKIND) As Boolean
            Dim result As Boolean = GetDaibikiKbnStandard(data, cargoRow, table, matomeKbn, kind)
            shitenTable = table
            Return result
        End Function

        ''' <summary>支店連携 (全国): 支店・全国の表には差出事業所の商品台帳を返す</summary>
        Public Function GetDaibikiKbnZenkoku(ByVal data As T070DpcPlnTrxHer.T070DpcPlnTrxData, ByRef cargoRow As DataRow, ByRef table As DataTable,
                                             ByRef shitenTable As DataTable, ByRef zenkokuTable As DataTable, ByRef matomeKbn As String, ByVal kind As GETKIND) As Boolean
            Dim result As Boolean = GetDaibikiKbnShitenCyokusetsu(data, cargoRow, table, shitenTable, matomeKbn, kind)
            zenkokuTable = table
            Return result
        End Function

        ''' <summary>発送予定データのユーザの差出事業所コード (会員ログインユーザ台帳)</summary>
        Friend Shared Function FarCode(ByVal data As T070DpcPlnTrxHer.T070DpcPlnTrxData) As String
            Return Core.ReplaceNullValueAsString(Scalar(Nothing, "SELECT far_mot_cd FROM T070MemberLinDic WHERE com_member_id = :member AND com_pc_id = :pc AND login_user_id = :user",
                                                        "member", data.Head.com_member_id, "pc", data.Head.com_pc_id, "user", data.Head.login_user_id), String.Empty)
        End Function

    End Class

End Namespace
