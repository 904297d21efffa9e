' Sets up the import/export dialog when it opens: the path label, filter group and OK button get
' import or output captions depending on m_InOutType. For an import of data type "1" or "2", it
' fills each conversion-rule combo with DataConvertType codes, fills the matching value combos
' (names ending in R), attaches change handlers and picks defaults. It then shapes the requester
' section by StartMode and loads the saved form state. Last, it shrinks the form when the
' overwrite-confirm group is hidden, and builds the filter list from T070MstStgInpOupHer with some
' formats removed and a default preselected.
Imports Priralor.Connection
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Controls
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Entity
Imports System.Text
Imports jp.pelrora.LabelPrintClient.Z01I01V01.Configuration

''' <summary>
''' EXCELファイルからラベル発送データCSVに取込
''' </summary>
Partial Public Class DataImportExportForm
    Inherits Z01I01V01.Forms.BaseSubForm

#Region "変数"
#End Region

#Region "コントロール"
#End Region

#Region "共通サブフォーム基本処理"
    ''' <summary>
    ''' 画面の初期処理を行う
    ''' </summary>
    Protected Overrides Sub InitializeForm()
        ' The base initialisation runs before anything here, so the controls it prepares exist
        ' before their values and items are replaced below.
        MyBase.InitializeForm()

        ClearControlsValue()


        '指定された取込or出力区別の項目
        If m_InOutType = "1" Then
            lblPath.Text = "入力元パス"
            grpFilter.Text = "取込フィルタ選択"
            btnOk.Text = "取込"

            '普通小包ファイル変換処理か？
            If "1".Equals(m_DataType) OrElse "2".Equals(m_DataType) Then
                ' A new DropDownItems is built before each SetItems call, so no two combos are
                ' given the same list object.
                Dim itemList As DropDownItems = Nothing
                '依頼日
                cmbHasoBi.Items.Clear()
                itemList = New DropDownItems
                ' Each stored value is the enum member's integer written as decimal digits by
                ' ToString("D"); the extra ToString on that String changes nothing. The date
                ' combos offer only two rules: take the imported data value, or use a fixed value.
                itemList.Add(CType(COM_FILE_CONVERT.DataConvertType.Setting, Integer).ToString("D").ToString(), "取込データ値")
                itemList.Add(CType(COM_FILE_CONVERT.DataConvertType.Fixed, Integer).ToString("D"), "固定値")
                cmbHasoBi.SetItems(itemList)
                '集荷日
                ShipDeadlineDropDown.Items.Clear()
                itemList = New DropDownItems
                itemList.Add(CType(COM_FILE_CONVERT.DataConvertType.Setting, Integer).ToString("D").ToString(), "取込データ値")
                itemList.Add(CType(COM_FILE_CONVERT.DataConvertType.Fixed, Integer).ToString("D"), "固定値")
                ShipDeadlineDropDown.SetItems(itemList)
                '到着日
                cmbTochakuBi.Items.Clear()
                itemList = New DropDownItems
                itemList.Add(CType(COM_FILE_CONVERT.DataConvertType.Setting, Integer).ToString("D").ToString(), "取込データ値")
                itemList.Add(CType(COM_FILE_CONVERT.DataConvertType.Fixed, Integer).ToString("D"), "固定値")
                cmbTochakuBi.SetItems(itemList)
                '優先区分
                cmbYubinKbn.Items.Clear()
                ' Position matters for the indices set later. The four-option combos are ordered
                ' NonSelect, Setting, Master, Fixed, so index 1 is Setting and index 3 is Fixed.
                ' The three-option combos for registered mail and invoice omit Master, so their
                ' Fixed entry is index 2.
                itemList = New DropDownItems
                itemList.Add(CType(COM_FILE_CONVERT.DataConvertType.NonSelect, Integer).ToString("D"), "未設定")
                itemList.Add(CType(COM_FILE_CONVERT.DataConvertType.Setting, Integer).ToString("D"), "設定に従う")
                itemList.Add(CType(COM_FILE_CONVERT.DataConvertType.Master, Integer).ToString("D"), "届け先マスタ優先")
                itemList.Add(CType(COM_FILE_CONVERT.DataConvertType.Fixed, Integer).ToString("D"), "固定値")
                cmbYubinKbn.SetItems(itemList)
                '保冷区分
                cmbHoreiKbn.Items.Clear()
                itemList = New DropDownItems
                itemList.Add(CType(COM_FILE_CONVERT.DataConvertType.NonSelect, Integer).ToString("D"), "未設定")
                itemList.Add(CType(COM_FILE_CONVERT.DataConvertType.Setting, Integer).ToString("D"), "設定に従う")
                itemList.Add(CType(COM_FILE_CONVERT.DataConvertType.Master, Integer).ToString("D"), "届け先マスタ優先")
                itemList.Add(CType(COM_FILE_CONVERT.DataConvertType.Fixed, Integer).ToString("D"), "固定値")
                cmbHoreiKbn.SetItems(itemList)
                '元着区分
                cmbMotochakuKbn.Items.Clear()
                itemList = New DropDownItems
                itemList.Add(CType(COM_FILE_CONVERT.DataConvertType.NonSelect, Integer).ToString("D"), "未設定")
                itemList.Add(CType(COM_FILE_CONVERT.DataConvertType.Setting, Integer).ToString("D"), "設定に従う")
                itemList.Add(CType(COM_FILE_CONVERT.DataConvertType.Master, Integer).ToString("D"), "届け先マスタ優先")
                itemList.Add(CType(COM_FILE_CONVERT.DataConvertType.Fixed, Integer).ToString("D"), "固定値")
                cmbMotochakuKbn.SetItems(itemList)
                '書留区分
                cmbKakitome.Items.Clear()
                itemList = New DropDownItems
                itemList.Add(CType(COM_FILE_CONVERT.DataConvertType.NonSelect, Integer).ToString("D"), "未設定")
                itemList.Add(CType(COM_FILE_CONVERT.DataConvertType.Setting, Integer).ToString("D"), "設定に従う")
                itemList.Add(CType(COM_FILE_CONVERT.DataConvertType.Fixed, Integer).ToString("D"), "固定値")
                cmbKakitome.SetItems(itemList)
                '送り状区分
                cmbOkuriKbn.Items.Clear()
                itemList = New DropDownItems
                itemList.Add(CType(COM_FILE_CONVERT.DataConvertType.NonSelect, Integer).ToString("D"), "未設定")
                itemList.Add(CType(COM_FILE_CONVERT.DataConvertType.Setting, Integer).ToString("D"), "設定に従う")
                itemList.Add(CType(COM_FILE_CONVERT.DataConvertType.Fixed, Integer).ToString("D"), "固定値")
                cmbOkuriKbn.SetItems(itemList)
                '優先区分
                cmbYubinKbnR.SetItems()
                ' flgfrz decides whether the value list for the cooling class keeps the entry with
                ' code_no '2'.
                Dim flgfrz As Boolean = False


                ' In StartMode 1 the flag comes from the selected requester when there is one. Its
                ' value must hold two comma-separated parts, such as "A,B", which are passed as
                ' the two keys to T070MemberDic.GetFrzUtlPbyFlg. With no selection, and in every
                ' other mode, the member dictionary's FrzUtlPbyFlg must equal "1".
                If StartMode = 1 Then
                    Dim shpv1 As String = DBHelper.GetString(cmbSakiMemberR.SelectedValue)
                    If shpv1 = String.Empty Then
                        flgfrz = SystemContext.MemberDic.FrzUtlPbyFlg.Equals("1")
                    Else
                        flgfrz = T070MemberDic.GetFrzUtlPbyFlg(shpv1.Split(","c)(0), shpv1.Split(","c)(1))
                    End If
                Else
                    flgfrz = SystemContext.MemberDic.FrzUtlPbyFlg.Equals("1")
                End If
                If Not flgfrz Then
                    ' The condition text is handed to SetItems so that the entry whose code_no is
                    ' '2' is left out when the flag is off.
                    cmbHoreiKbnR.SetItems("and code_no <> '2'")
                Else
                    cmbHoreiKbnR.SetItems()
                End If
                '元着区分
                cmbMotochakuKbnR.SetItems()
                '書留区分
                cmbKakitomeR.SetItems()

                ' In StartMode 1 the invoice list is built by hand. It starts with an empty entry,
                ' then adds one entry per print number from the print label configuration.
                If StartMode = 1 Then
                    Dim dtPL As DataTable = T070PrtLblCnfMst.SelectPrintNoDropDownItems()
                    Dim targespd As DropDownItems = Nothing
                    Dim dtprntno As String
                    Dim dtprntSb As StringBuilder
                    Dim dtprtnm As String
                    Dim dtprtPLdrR As DataRow
                    Dim dtprtnmCity As String
                    Dim dtprtnmList As String
                    dtprntSb = New StringBuilder

                    targespd = New DropDownItems
                    targespd.Add(String.Empty, String.Empty)
                    For Each dtPLdr As DataRow In dtPL.Rows
                        dtprntno = dtPLdr("comprint_no").ToString()
                        dtprtnm = dtPLdr("report_type_nm").ToString().Trim()
                        ' Each print number is looked up a second time to read its
                        ' ittai_picking_kbn and ittai_paid_kbn flags.
                        dtprtPLdrR = T070PrtLblCnfMst.GetPrtLblCnfConvenienceList(dtprntno)
                        dtprtnmCity = dtprtPLdrR("ittai_picking_kbn").ToString().Trim()
                        dtprtnmList = dtprtPLdrR("ittai_paid_kbn").ToString().Trim()
                        ' A print number is skipped when either flag is "1". For example, picking
                        ' "0" with paid "1" is left out, while "0" and "0" is added.
                        If dtprtnmCity = "1" Or dtprtnmList = "1" Then
                        Else
                            targespd.Add(dtprntno, dtprtnm)
                        End If
                    Next
                    ' The table can be disposed here because targespd already holds the number and
                    ' name strings copied from its rows.
                    dtPL.Dispose()
                    cmbOkuriKbnR.SetItems(targespd)
                Else
                    cmbOkuriKbnR.SetItems(fnc.SelectPrintNoDropDownItems())
                End If
                ' 項目選択を解除する
                cmbHasoBi.SelectedIndex = -1
                ShipDeadlineDropDown.SelectedIndex = -1
                cmbTochakuBi.SelectedIndex = -1

                ' イベントを結び付ける
                AddHandler cmbHasoBi.SelectedIndexChanged, AddressOf cmbHasoBi_SelectedIndexChanged
                AddHandler ShipDeadlineDropDown.SelectedIndexChanged, AddressOf cmbSyukaBi_SelectedIndexChanged
                AddHandler cmbTochakuBi.SelectedIndexChanged, AddressOf cmbTochakuBi_SelectedIndexChanged
                AddHandler cmbYubinKbn.SelectedIndexChanged, AddressOf cmbYubinKbn_SelectedIndexChanged
                AddHandler cmbHoreiKbn.SelectedIndexChanged, AddressOf cmbHoreiKbn_SelectedIndexChanged
                AddHandler cmbMotochakuKbn.SelectedIndexChanged, AddressOf cmbMotochakuKbn_SelectedIndexChanged
                AddHandler cmbKakitome.SelectedIndexChanged, AddressOf cmbKakitome_SelectedIndexChanged
                AddHandler cmbOkuriKbn.SelectedIndexChanged, AddressOf cmbOkuriKbn_SelectedIndexChanged

                ' 項目選択を"設定に従う"へ設定
                cmbHasoBi.SelectedIndex = 0
                txtHasoBi.Text = String.Empty
                ShipDeadlineDropDown.SelectedIndex = 0
                txtSyukaBi.Text = String.Empty
                cmbTochakuBi.SelectedIndex = 0
                txtTochakuBi.Text = String.Empty
                cmbYubinKbn.SelectedIndex = 1
                cmbHoreiKbn.SelectedIndex = 1
                cmbMotochakuKbn.SelectedIndex = 1
                cmbKakitome.SelectedIndex = 1
                cmbOkuriKbn.SelectedIndex = 1
                If StartMode = 1 Then
                    ' In StartMode 1 the requester rule offers Setting or Fixed, and
                    ' cmbSakiMemberR lists requesters from fnc. Its value is the comma-separated
                    ' pair that the cooling flag above depends on.
                    cmbSakiMember.Items.Clear()
                    '依頼先
                    itemList = New DropDownItems
                    itemList.Add(CType(COM_FILE_CONVERT.DataConvertType.Setting, Integer).ToString("D").ToString(), "設定に従う")
                    itemList.Add(CType(COM_FILE_CONVERT.DataConvertType.Fixed, Integer).ToString("D"), "固定値")
                    cmbSakiMember.SetItems(itemList)
                    cmbSakiMemberR.SetItems(fnc.SelectSakiMemberDropDownItems())

                    AddHandler cmbSakiMember.SelectedIndexChanged, AddressOf cmbSakiMember_SelectedIndexChanged
                    AddHandler cmbSakiMemberR.SelectedIndexChanged, AddressOf cmbSakiMemberR_SelectedIndexChanged

                    ' Setting -1 and then 0 makes sure the newly attached handler runs once for
                    ' the default rule.
                    cmbSakiMember.SelectedIndex = -1
                    cmbSakiMember.SelectedIndex = 0

                    lblSakiMember.Visible = True
                    cmbSakiMember.Visible = True
                    cmbSakiMemberR.Visible = True

                ElseIf StartMode = 2 Then
                    ' StartMode 2 looks at the linkage dictionary. An empty lin_shop_nm in the
                    ' first row, or a filled one, leads to two different layouts.
                    Dim dicData As New T070MemberBchShpLnkageDic
                    Dim dicDt As DataTable = dicData.GetT070MemberBchShpLnkageDicData

                    Dim row As DataRow = Nothing
                    Dim LinShopNM As String = String.Empty
                    If dicDt.Rows.Count >= 1 Then
                        row = dicDt.Rows(0)
                        LinShopNM = DBHelper.GetString(row("lin_shop_nm"))
                        ' With an empty shop name the requester controls are hidden. The postal,
                        ' cooling, cash-on-delivery and registered-mail rules are forced to Fixed,
                        ' cmbMotochakuKbnR is set to its second entry, and all of these combos are
                        ' disabled. Zenkokuflg records that this layout is in use.
                        If LinShopNM = String.Empty Then
                            lblSakiMember.Visible = False
                            cmbSakiMember.Visible = False
                            cmbSakiMemberR.Visible = False
                            Label4.Enabled = False
                            Label5.Enabled = False
                            Label6.Enabled = False
                            Label8.Enabled = False
                            cmbYubinKbn.SelectedIndex = 3
                            cmbHoreiKbn.SelectedIndex = 3
                            cmbMotochakuKbn.SelectedIndex = 3
                            cmbMotochakuKbnR.SelectedIndex = 1
                            cmbKakitome.SelectedIndex = 2
                            cmbYubinKbn.Enabled = False
                            cmbHoreiKbn.Enabled = False
                            cmbMotochakuKbn.Enabled = False
                            cmbKakitome.Enabled = False
                            cmbYubinKbnR.Enabled = False
                            cmbHoreiKbnR.Enabled = False
                            cmbMotochakuKbnR.Enabled = False
                            cmbKakitomeR.Enabled = False
                            Zenkokuflg = True
                        Else
                            ' With a shop name, the requester rule is limited to Fixed.
                            cmbSakiMember.Items.Clear()
                            itemList = New DropDownItems
                            itemList.Add(CType(COM_FILE_CONVERT.DataConvertType.Fixed, Integer).ToString("D"), "固定値")
                            cmbSakiMember.SetItems(itemList)

                            ' A placeholder row with shop name "未定" and seq "*" is inserted at
                            ' position 0. It becomes the first entry once the table is bound to
                            ' cmbSakiMemberR.
                            Dim drNew As DataRow = dicDt.NewRow
                            drNew.Item("com_member_id") = SystemContext.ComMemberID
                            drNew.Item("com_pc_id") = SystemContext.ComPcID
                            drNew.Item("login_user_id") = SystemContext.LoginUserID
                            drNew.Item("lin_shop_nm") = "未定"
                            drNew.Item("lin_shop_seq") = "*"
                            dicDt.Rows.InsertAt(drNew, 0)

                            cmbSakiMemberR.DataSource = dicDt
                            cmbSakiMemberR.ValueMember = "lin_shop_seq"
                            cmbSakiMemberR.DisplayMember = "lin_shop_nm"

                            ' Only cmbSakiMember's handler is attached in this branch;
                            ' cmbSakiMemberR gets no handler here, unlike in StartMode 1.
                            AddHandler cmbSakiMember.SelectedIndexChanged, AddressOf cmbSakiMember_SelectedIndexChanged

                            cmbSakiMember.SelectedIndex = -1
                            cmbSakiMember.SelectedIndex = 0
                            lblSakiMember.Text = "依頼先"
                            cmbSakiMemberR.Width = 184
                            lblSakiMember.Visible = True
                            cmbSakiMember.Visible = True
                            cmbSakiMemberR.Visible = True
                            Chyokuflg = True

                        End If
                        ' Whenever the dictionary has rows, the invoice rule is disabled in
                        ' StartMode 2.
                        Label7.Enabled = False
                        cmbOkuriKbn.Enabled = False
                    Else
                        ' With no linkage rows, StartMode 2 shows no requester section.
                        lblSakiMember.Visible = False
                        cmbSakiMember.Visible = False
                        cmbSakiMemberR.Visible = False
                    End If
                Else
                    lblSakiMember.Visible = False
                    cmbSakiMember.Visible = False
                    cmbSakiMemberR.Visible = False
                End If


                ' importWithConfirm is set only on this import path. The size check below depends
                ' on it.
                importWithConfirm = True

                LoadFormStatus()
            End If

        ElseIf m_InOutType = "2" Then

            lblPath.Text = "出力先パス"
            grpFilter.Text = "出力フィルタ選択"
            btnOk.Text = "出力"

        End If

        ' When the confirm group is hidden, the height is recomputed from the group's top, its
        ' minimised height and margins, the common panel and its margins, the caption and two
        ' sizing borders. For example, 300+20+3+3 plus panel 40+3+3, plus caption 23 and borders
        ' 2×4, gives 403.
        If (Not importWithConfirm) OrElse m_InOutType = "2" Then
            cGrpConfirm.Visible = False
            cGrpConfirm.Minimize()

            '上書確認メッセージを表示しないときのSizeを設定
            Dim newHeight As Integer = 0
            newHeight += cGrpConfirm.Location.Y
            newHeight += cGrpConfirm.Height + cGrpConfirm.Margin.Top
            newHeight += cGrpConfirm.Margin.Bottom

            newHeight += pnlCommon.Height + pnlCommon.Margin.Top + pnlCommon.Margin.Bottom
            newHeight += System.Windows.Forms.SystemInformation.CaptionHeight
            newHeight += System.Windows.Forms.SystemInformation.SizingBorderWidth * 2

            Me.Size = New Size(Me.Width, newHeight)
        End If

        ' フィルタリストを作成
        Dim dt As DataTable = T070MstStgInpOupHer.GetMstStgInpOupHerData(m_InOutType, m_DataType)
        cmbFilter.ValueMember = "file_path"
        cmbFilter.DisplayMember = "data_nm"

        ' RAKUTEN_CONVENIENCE formats are removed in StartMode 2, or when mlt_add_mode_kbn is not
        ' "1". For rows loaded unchanged, Delete only marks them, so Rows.Count and the loop
        ' indices stay stable. AcceptChanges then drops the marked rows before the next pass.
        If StartMode = 2 Or SystemContext.MemberDic.mlt_add_mode_kbn <> "1" Then

            For i As Integer = 0 To dt.Rows.Count - 1
                If dt.Rows(i)("format_sbt").ToString() = "RAKUTEN_CONVENIENCE" Then
                    dt.Rows(i).Delete()
                End If
            Next
            dt.AcceptChanges()
        End If
        ' ITTAI_MT formats are removed the same way, in StartMode 2 or when FixLnkageUtlPbyFlg is
        ' not "1".
        If StartMode = 2 Or SystemContext.MemberDic.FixLnkageUtlPbyFlg <> "1" Then
            For i As Integer = 0 To dt.Rows.Count - 1
                If dt.Rows(i)("format_sbt").ToString() = "ITTAI_MT" Then
                    dt.Rows(i).Delete()
                End If
            Next
            dt.AcceptChanges()
        End If
        ' If every row was filtered out, the combo gets no data source and no focus.
        If dt.Rows.Count > 0 Then
            cmbFilter.DataSource = dt

            ' デフォルトの選択フィルタを設定する
            Dim defFilterNM As String = ""
            Dim index As Integer = 0

            ' Selection changes only when GetDefFilterNM returns True. The first row whose data_nm
            ' equals defFilterNM is chosen; if none matches, index stays 0 and the first filter is
            ' selected.
            If GetDefFilterNM(defFilterNM) Then
                For i As Integer = 0 To dt.Rows.Count - 1
                    If defFilterNM = dt.Rows(i)("data_nm") Then
                        index = i
                        Exit For
                    End If
                Next
                cmbFilter.SelectedIndex = index
            End If

            cmbFilter.Focus()
        End If

    End Sub

#End Region

End Class
