Imports jp.pelrora.LabelPrintClient.Z01I01V01.Configuration

Namespace Z01I01V01.Entity

    ''' <summary>
    ''' 会員差出事業所の商品台帳 (差出事業所 fd_ と商品 fpd_ の組み合わせ)
    ''' </summary>
    Public Class T070MemberFarPdtDic

        ''' <summary>差出事業所コードの商品の一覧 (kamotsuShoCd が空ならすべての商品)</summary>
        Public Function GetMemberFarPdtDicDataFar(ByVal member As String, ByVal pc As String, ByVal user As String, ByVal farCd As String,
                                                  ByVal kamotsuShoCd As String) As DataTable
            ' Columns are aliased with fd_ and fpd_ prefixes so that office and product fields
            ' share one flat DataTable without name clashes. An empty kamotsuShoCd makes ":kamotsu
            ' = ''" true and lists every product of the office, while a specific code such as "A"
            ' limits the result to that code's rows. The office window and the product window must
            ' both include today, with inclusive bounds, and rows are sorted by product code.
            Return Fill("SELECT fd.far_mot_cd AS fd_far_mot_cd, fd.LbrCorCod AS fd_LbrCorCod, fd.LbrOBsCod AS fd_LbrOBsCod," &
                        " fd.shop_cop_cd AS fd_shop_cop_cd, fd.shop_cd AS fd_shop_cd, fd.opt_fix_dat_kbn AS fd_opt_fix_dat_kbn," &
                        " fpd.kamotsu_sho_cd AS fpd_kamotsu_sho_cd, fpd.ent_cod AS fpd_ent_cod, fpd.bes_cod AS fpd_bes_cod," &
                        " fpd.dep001_cod AS fpd_dep001_cod, fpd.dep002_cod AS fpd_dep002_cod, fpd.shinnsei098 AS fpd_shinnsei098," &
                        " fpd.LblPrtMemberPytMtdCod AS fpd_LblPrtMemberPytMtdCod" &
                        " FROM T070MemberFarDic fd INNER JOIN T070MemberFarPdtDic fpd ON fpd.com_member_id = fd.com_member_id" &
                        " AND fpd.com_pc_id = fd.com_pc_id AND fpd.far_mot_cd = fd.far_mot_cd" &
                        " WHERE fd.com_member_id = :member AND fd.com_pc_id = :pc AND fd.far_mot_cd = :far" &
                        " AND (:kamotsu = '' OR fpd.kamotsu_sho_cd = :kamotsu)" &
                        " AND fd.apl_stt_ymd <= :today AND fd.apl_tmt_ymd >= :today AND fpd.apl_stt_ymd <= :today AND fpd.apl_tmt_ymd >= :today" &
                        " ORDER BY fpd.kamotsu_sho_cd",
                        "member", member, "pc", pc, "far", farCd, "kamotsu", kamotsuShoCd, "today", Today())
        End Function

    End Class

End Namespace
