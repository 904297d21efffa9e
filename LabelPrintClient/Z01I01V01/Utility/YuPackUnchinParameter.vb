Namespace Z01I01V01.Utility

    ''' <summary>ゆうパックの運賃計算の条件 (区分はコードマスタのコード)</summary>
    Public Class YuPackUnchinParameter
        ''' <summary>
        ''' All fields are public with no checks, and the string conditions stay Nothing until
        ''' assigned, so an unset condition reaches the calculation as Nothing, not as an empty
        ''' code.
        ''' </summary>
        Public hassou_ymd, EntCod, BEsCod, Dep001Cod, Dep002Cod, sashidashi_ken_jis, sashidashi_shiku_jis, todoke_jis_cd As String
        Public kamotsushohin_cd, motochaku_sbt, oufuku_sbt, daibiki_sbt, tudodai_sbt, horei_sbt, kukoriyo_kbn, leisure_kbn As String
        Public kakitome_security_sbt, honnin_sbt, over_25kg_kbn, size_kbn, sashidashi_kbn, yupack_oufukuwari_kbn, yupack_suryowari_kbn As String
        Public yupack_fukusuwari_kbn, yupack_doitsuwari_kbn, yupack_seisakuwari_kbn As String
        ''' <summary>
        ''' The count and the cash-on-delivery amounts are integers and are 0 when left unset.
        ''' </summary>
        Public yuso_kosu, daibiki_shinadai_kingaku, daibiki_shinashohizei_kingaku As Integer
    End Class

End Namespace
