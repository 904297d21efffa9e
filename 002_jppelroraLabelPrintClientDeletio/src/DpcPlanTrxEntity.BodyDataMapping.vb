' Maps detail rows read from a data source into detail entities and builds the
' column-to-placeholder fragments used in parameterised SQL text. SetBodyData reads a fixed set of
' columns by name from a DataRow and passes each through DBHelper.GetString, so every field of the
' resulting detail row is held as text. The two builder functions turn a key/value pair into a
' "column = :placeholder" fragment, differing only in the placeholder prefix.
Imports Byd
Imports Byd.Connection
Imports System.Text
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Entity
Imports jp.pelrora.LabelPrintClient.H02P01V01.Dao
Imports jp.pelrora.LabelPrintClient.H02P01V01.Dto
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Common

Partial Public Class DpcPlanTrxEntity
    Inherits DpcPlanTrxHeader

#Region "明細データエンティティへの値設定"
    ''' <summary>
    ''' 明細情報を明細データエンティティに設定する
    ''' </summary>
    ''' <param name="bodyDr">明細データ</param>
    ''' <returns>明細データエンティティ</returns>
    Private Shared Function SetBodyData(ByVal bodyDr As DataRow) As DpcPlanTrxBodyEntity.DetailRow
        'ByD上の値を設定する
        Dim updRow As New DpcPlanTrxBodyEntity.DetailRow() With { _
            .com_member_id = DBHelper.GetString(bodyDr.Item("com_member_id")), _
            .com_pc_id = DBHelper.GetString(bodyDr.Item("com_pc_id")), _
            .login_group_id = DBHelper.GetString(bodyDr.Item("login_group_id")), _
            .login_user_id = DBHelper.GetString(bodyDr.Item("login_user_id")), _
            .kanri_no = DBHelper.GetString(bodyDr.Item("kanri_no")), _
            .meisai_no = DBHelper.GetString(bodyDr.Item("meisai_no")), _
            .syuyaku_kanri_no = DBHelper.GetString(bodyDr.Item("syuyaku_kanri_no")), _
            .shohin_cd = DBHelper.GetString(bodyDr.Item("shohin_cd")), _
            .shohin_nm = DBHelper.GetString(bodyDr.Item("shohin_nm")), _
            .shohin_suryo = DBHelper.GetString(bodyDr.Item("shohin_suryo")), _
            .shohin_jyuryo = DBHelper.GetString(bodyDr.Item("shohin_jyuryo")), _
            .shohin_tanka = DBHelper.GetString(bodyDr.Item("shohin_tanka")), _
            .tax_rate_kbn = DBHelper.GetString(bodyDr.Item("tax_rate_kbn")), _
            .shohin_kingaku = DBHelper.GetString(bodyDr.Item("shohin_kingaku")), _
            .shohin_biko01 = DBHelper.GetString(bodyDr.Item("shohin_biko01")), _
            .shohin_biko02 = DBHelper.GetString(bodyDr.Item("shohin_biko02")), _
            .shohin_biko03 = DBHelper.GetString(bodyDr.Item("shohin_biko03")), _
            .shohin_biko04 = DBHelper.GetString(bodyDr.Item("shohin_biko04")), _
            .shohin_biko05 = DBHelper.GetString(bodyDr.Item("shohin_biko05")), _
            .shohin_biko06 = DBHelper.GetString(bodyDr.Item("shohin_biko06")), _
            .shohin_biko07 = DBHelper.GetString(bodyDr.Item("shohin_biko07")), _
            .shohin_biko08 = DBHelper.GetString(bodyDr.Item("shohin_biko08")), _
            .shohin_biko09 = DBHelper.GetString(bodyDr.Item("shohin_biko09")), _
            .shohin_biko10 = DBHelper.GetString(bodyDr.Item("shohin_biko10")), _
            .torikomi_syori_kbn = DBHelper.GetString(bodyDr.Item("torikomi_syori_kbn")), _
            .toroku_ymd = DBHelper.GetString(bodyDr.Item("toroku_ymd")), _
            .koshin_ymd = DBHelper.GetString(bodyDr.Item("koshin_ymd")), _
            .koshin_login_group_id = DBHelper.GetString(bodyDr.Item("koshin_login_group_id")), _
            .koshin_login_user_id = DBHelper.GetString(bodyDr.Item("koshin_login_user_id")) _
            }
        ' The row is created from columns looked up by name, so any DataRow lacking one of these
        ' columns makes the DataRow indexer throw ArgumentException before anything is returned.
        Return updRow
    End Function
#End Region

    ''' <summary>
    ''' Produces one assignment fragment from the pair's key; the value is not read here and must be
    ''' bound by the caller under the generated placeholder name.
    ''' </summary>
    Private Shared Function BuildParameterAssignment(ByVal value As KeyValuePair(Of String, Object)) As String
        ' For key "kanri_no" this yields "kanri_no = :prm_kanri_no". The key is inserted verbatim,
        ' so it must already be a valid column name.
        Return String.Format("{0} = :prm_{0}", value.Key)
    End Function

    ''' <summary>
    ''' Same shape as BuildParameterAssignment but with the "cnd_" prefix, so a column used both as
    ''' an assignment and as a condition gets two distinct placeholder names.
    ''' </summary>
    Private Shared Function BuildConditionComparison(ByVal condition As KeyValuePair(Of String, Object)) As String
        ' For key "kanri_no" this yields "kanri_no = :cnd_kanri_no".
        Return String.Format("{0} = :cnd_{0}", condition.Key)
    End Function
End Class
