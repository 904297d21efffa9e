' Fills in error-table codes for imported records and computes the consumption tax contained in a
' billing amount. The three GetImportableDataResultCode variants each take a print number and
' return, through ByRef parameters, an insert flag plus error type, correction category and
' response-content codes; they differ only in which print-number values pick which code set.
' SetSeikyuAmn reads the shared rate table m_dtExciseRate and the logged-in user's row from
' T070UsrLinMst.GetUserLinMstData, then picks a rounding mode from that row's tax calculation
' category.
Option Strict Off
Option Explicit On

Imports Byd.Connection
Imports System.Data

Imports jp.pelrora.LabelPrintClient.Z01I01V01.Configuration

Imports jp.pelrora.LabelPrintClient.Z01I01V01.Entity
Partial Public Class COM_FILE_CONVERT
    '-----------------------------------------------------------------------------------------------------
    '１．機能
    '　　ＣＳＶファイル読み込みのロジッククラス。
    '２．備考
    '-----------------------------------------------------------------------------------------------------

    '---------------------------------------------------------------------------------
    '機能：一般向け郵便物（エラー無し）に使用するエラー情報を設定する
    '
    '備考：
    '
    '---------------------------------------------------------------------------------
    Friend Shared Sub GetImportableDataResultCode(ByVal comPrintNo As String _
                                              , ByRef insertErrorRecord As Boolean _
                                              , ByRef ErrorSyubetsu As String _
                                              , ByRef SyuseiKubun As String _
                                              , ByRef TaiouNaiyouSyubetsu As String _
                                              )
        '-----------------------------------------------------------
        'エラーテーブルに格納する値
        '-----------------------------------------------------------
        Dim l_insertErrorRecord As Boolean = insertErrorRecord
        Dim l_strErrorSyubetsu As String = String.Empty  'エラー種別
        Dim l_strSyuseiKubun As String = String.Empty    '修正区分
        Dim l_strTaiouNaiyouSyubetsu As String = String.Empty  '対応内容種別

        ' The flag is forced to True on every call, so the incoming value copied above never
        ' reaches the caller.
        l_insertErrorRecord = True
        ' Equals is case-sensitive, so only an exact "SHITENRENKEI", or a null or empty number,
        ' takes the "2"/"1"/empty branch; any other value, e.g. "A001", gets "3"/"3"/"04".
        If String.IsNullOrEmpty(comPrintNo) OrElse comPrintNo.Equals("SHITENRENKEI") = True Then
            '完納
            '修正区分
            l_strSyuseiKubun = "2"
            'エラー種別
            l_strErrorSyubetsu = "1"
            'エラーテーブルから取得する内容
            l_strTaiouNaiyouSyubetsu = String.Empty   '対応内容種別

        Else
            '一部納入可
            l_strSyuseiKubun = "3"
            l_strErrorSyubetsu = "3"
            l_strTaiouNaiyouSyubetsu = "04"
        End If

        '値をセット
        insertErrorRecord = l_insertErrorRecord
        ' All four ByRef outputs are assigned together here, replacing whatever the caller passed
        ' in.
        ErrorSyubetsu = l_strErrorSyubetsu
        SyuseiKubun = l_strSyuseiKubun
        TaiouNaiyouSyubetsu = l_strTaiouNaiyouSyubetsu

    End Sub

    '---------------------------------------------------------------------------------
    '機能：一般向け郵便物（一体物）に使用するエラー情報を設定する
    '
    '備考：
    '
    '---------------------------------------------------------------------------------
    Friend Shared Sub GetImportableDataResultCode_ittai(ByVal comPrintNo As String _
                                                        , ByRef insertErrorRecord As Boolean _
                                                        , ByRef ErrorSyubetsu As String _
                                                        , ByRef SyuseiKubun As String _
                                                        , ByRef TaiouNaiyouSyubetsu As String _
                                                    )
        '-----------------------------------------------------------
        'エラーテーブルに格納する値
        '-----------------------------------------------------------
        Dim l_insertErrorRecord As Boolean = insertErrorRecord
        Dim l_strErrorSyubetsu As String = String.Empty  'エラー種別
        Dim l_strSyuseiKubun As String = String.Empty    '修正区分
        Dim l_strTaiouNaiyouSyubetsu As String = String.Empty  '対応内容種別

        l_insertErrorRecord = True
        ' The test is the reverse of GetImportableDataResultCode: a non-empty number gives
        ' "2"/"1"/empty, and only null or empty gives "3"/"3"/"04"; "SHITENRENKEI" gets no special
        ' case here.
        If Not String.IsNullOrEmpty(comPrintNo) Then
            '完納
            '修正区分
            l_strSyuseiKubun = "2"
            'エラー種別
            l_strErrorSyubetsu = "1"
            'エラーテーブルから取得する内容
            l_strTaiouNaiyouSyubetsu = String.Empty   '対応内容種別

        Else
            '一部納入可
            l_strSyuseiKubun = "3"
            l_strErrorSyubetsu = "3"
            l_strTaiouNaiyouSyubetsu = "04"
        End If

        '値をセット
        insertErrorRecord = l_insertErrorRecord
        ' As in the other variants, the caller's ByRef variables are overwritten only at this
        ' point, all four together.
        ErrorSyubetsu = l_strErrorSyubetsu
        SyuseiKubun = l_strSyuseiKubun
        TaiouNaiyouSyubetsu = l_strTaiouNaiyouSyubetsu

    End Sub

    '---------------------------------------------------------------------------------
    '機能：一般向け郵便物（商品名）に使用するエラー情報を設定する
    '
    '備考：
    '
    '---------------------------------------------------------------------------------
    Friend Shared Sub GetImportableDataResultCode_shohin_nm(ByVal comPrintNo As String _
                                                        , ByRef insertErrorRecord As Boolean _
                                                        , ByRef ErrorSyubetsu As String _
                                                        , ByRef SyuseiKubun As String _
                                                        , ByRef TaiouNaiyouSyubetsu As String _
                                                    )
        '-----------------------------------------------------------
        'エラーテーブルに格納する値
        '-----------------------------------------------------------
        Dim l_insertErrorRecord As Boolean = insertErrorRecord
        Dim l_strErrorSyubetsu As String = String.Empty  'エラー種別
        Dim l_strSyuseiKubun As String = String.Empty    '修正区分
        Dim l_strTaiouNaiyouSyubetsu As String = String.Empty  '対応内容種別

        ' comPrintNo is never read here, so every call returns True with "2"/"1"/empty regardless
        ' of the print number.
        l_insertErrorRecord = True
        '完納
        l_strSyuseiKubun = "2"
        l_strErrorSyubetsu = "1"
        l_strTaiouNaiyouSyubetsu = String.Empty


        '値をセット
        insertErrorRecord = l_insertErrorRecord
        ErrorSyubetsu = l_strErrorSyubetsu
        SyuseiKubun = l_strSyuseiKubun
        TaiouNaiyouSyubetsu = l_strTaiouNaiyouSyubetsu

    End Sub
    '---------------------------------------------------------------------------------
    '機能：外税の場合消費税額を以下にて算出する
    '
    '備考：
    '
    '---------------------------------------------------------------------------------
    Friend Shared Function SetSeikyuAmn(ByVal DecSeikyu_kingaku As Decimal) As Decimal
        ' m_dtExciseRate is class-level state shared by all callers; only its first row is used
        ' for the rate.
        Dim l_dtExciseRate As DataTable = m_dtExciseRate
        DecSeikyu_kingaku = DBHelper.GetDecimal(DecSeikyu_kingaku)

        ' The result stays 0 when there is no rate row, no matching user row, or a calculation
        ' category other than "0", "1" or "2".
        SetSeikyuAmn = 0

        '消費税得率を取得
        If l_dtExciseRate.Rows.Count > 0 Then
            Dim drSeikyu As DataRow = Nothing         '請求情報取得用DataRow
            ' The stored rate is scaled by 100 so the formulas below work in percent, e.g. a
            ' stored 0.1 becomes 10.
            Dim DecCspTaxRat As Decimal = DBHelper.GetDecimal(l_dtExciseRate.Rows(0)("CspTaxRat")) * 100

            '請求データを取得
            Dim usrLogin As String = SystemContext.LoginUserID
            Dim drUser() As DataRow
            Dim drUserLinMst As DataTable = Nothing
            drUserLinMst = T070UsrLinMst.GetUserLinMstData
            ' Single quotes in the login ID are doubled so the DataTable.Select filter expression
            ' stays well formed; only the first matching row is used.
            drUser = drUserLinMst.Select("login_user_id = '" & Replace(usrLogin, "'", "''") & "'")
            If drUser.Length > 0 Then
                drSeikyu = drUser(0)

                '請求ファイル情報を取得する。
                Dim Str_Taxumu = String.Empty
                Dim Str_Taxcal = String.Empty
                Str_Taxumu = DBHelper.GetString(drSeikyu("seikyu_tax_kbn"))
                Str_Taxcal = DBHelper.GetString(drSeikyu("seikyu_tax_calc_kbn"))               '税計算区分

                If Str_Taxcal = "0" Then
                    ' The amount is treated as tax-inclusive: tax = amount × rate / (100 + rate).
                    ' With rate 10 and amount 1050 that is 95.4545…, which Int floors to 95; Int
                    ' floors toward negative infinity for negative amounts.
                    SetSeikyuAmn = Int(DecSeikyu_kingaku * DecCspTaxRat / (100 + DecCspTaxRat))
                End If
                If Str_Taxcal = "1" Then
                    ' Adding 0.5 before Int rounds half up: 1050 gives 95.4545 + 0.5 → 95, while
                    ' 1055 gives 95.909 + 0.5 → 96.
                    SetSeikyuAmn = Int(DecSeikyu_kingaku * DecCspTaxRat / (100 + DecCspTaxRat) + 0.5D)
                End If
                If Str_Taxcal = "2" Then
                    ' Adding 0.999 before Int rounds up any fraction of at least 0.001: 95.4545
                    ' becomes 96.
                    SetSeikyuAmn = Int(DecSeikyu_kingaku * DecCspTaxRat / (100 + DecCspTaxRat) + 0.999D)
                End If

                ' No earlier branch ran for category "3", so SetSeikyuAmn is still 0 here and both
                ' paths return 0.
                If Str_Taxcal = "3" Then
                    If Str_Taxumu = "1" Then
                        SetSeikyuAmn = SetSeikyuAmn
                    Else
                        SetSeikyuAmn = 0
                    End If
                End If
            Else
                ' A login ID with no user row yields 0 even when a tax rate exists.
                SetSeikyuAmn = 0
            End If
        End If
    End Function

End Class
