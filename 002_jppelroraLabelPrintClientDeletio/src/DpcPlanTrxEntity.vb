Option Explicit On

Imports jp.pelrora.LabelPrintClient.Z01I01V01.Entity
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Biz
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Define.CommonConst
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Util.Log
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Util
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Util.Convert
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Access
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Access.Base
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Define
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Define.ERRDef
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Define.MessageDef
Imports jp.pelrora.LabelPrintClient.Z02I01V01.Access
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Util.Convert.FormatUtility

Partial Public Class DpcPlanTrxEntity
    Inherits DpcPlanTrxHeader

#Region "メンバー変数"
    ''' <summary>共通ビジネスクラス【クラス内共通】</summary>
    Private Shared _commonBiz As BizCommonEx

    ''' <summary>タグ制御パラメータハッシュ(YUPACK)【クラス内共通】</summary>
    Private Shared m_hUnchinParamYupack As Hashtable = Nothing

    ''' <summary>タグ制御パラメータハッシュ(YuBIN)【クラス内共通】</summary>
    Private Shared m_hUnchinParamYubin As Hashtable = Nothing

    ''' <summary>温度種別マスタ【クラス内共通】</summary>
    Private Shared m_Atsusa As DataTable = Nothing

    ''' <summary>事業所データ【クラス内共通】</summary>
    Private Shared m_OfficeData As Hashtable = Nothing

    ''' <summary>スキャン受け領収書履歴番号管理テーブルデータ【クラス内共通】</summary>
    Private Shared m_PrintNoData As Hashtable = Nothing

    ''' <summary>事業所取次店区分情報ハッシュテーブル【クラス内共通】</summary>
    Private Shared m_JigyoshoShishobakoKbn As Hashtable = Nothing

    ''' <summary>支店連携マスタデータ情報【クラス内共通】</summary>
    Private Shared m_RpsSitenrenkei As DataRow = Nothing
    ''' <summary>支店連携マスタ:連携区分 0:基幹 1:MPS【クラス内共通】</summary>
    Private Shared m_RpsSitenrenkei_kbn As String = String.Empty

#End Region

End Class
