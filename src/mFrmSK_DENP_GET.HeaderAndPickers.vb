' Sets up the header area of a slip search form and fills its range fields through picker dialogs.
' It sets the label text and which inputs show, chooses the grid template and column captions for
' each slip type, and decides which picker combos are enabled. subHEAD_項目_Set reads label arrays
' indexed by mint伝票No and branches on the global slip type gintInDenpNo. subHEAD_Disp_Main fills
' the field names, and in sub-mode 541 it prefills every range from global search values.
' subHome_Key_Down opens a new master lookup dialog or calendar for each key press and copies the
' chosen code and name back into the From/To boxes. Both setup methods write the visibility of the
' date and register-number boxes, so whichever runs last decides it.
Option Strict Off
Option Explicit On

Imports GrapeCity.Win.ElTabelle

Imports clsCommDB
Imports clsTENPO
Imports clsTANTO
Imports clsSIIRE
Imports clsKMF
Imports clsBUMON
Imports clsSNAME
Imports clsSYSTM
Imports clsSYOHN

Imports System.Data.OracleClient

Partial Public Class mFrmSK_DENP_GET
    Inherits System.Windows.Forms.Form

    '検索条件Global変数

    'Prj_16030追加
    'Prj_16030End
#Region " Windows フォーム デザイナによって生成されたコード "
    ''' <summary>
    ''' Fills the header labels from arrays indexed by mint伝票No, then resets the date,
    ''' register-number and customer inputs to visible before the slip-type branch runs. The
    ''' branches only hide or swap inputs, so this reset gives every call the same starting state.
    ''' Calling it again for another slip type therefore does not keep controls hidden by the
    ''' previous type.
    ''' </summary>
    Private Sub subHEAD_項目_Set()

        lblTITLE.Text = strタイトル(mint伝票No).TrimStart
        lblSDate.Text = str処理日付(mint伝票No).TrimStart
        lblDDate.Text = str伝票日付(mint伝票No).TrimStart
        lblTENPO.Text = str店舗(mint伝票No).TrimStart
        lblCond1.Text = strその他(mint伝票No).TrimStart
        lblTANTO.Text = str担当者(mint伝票No).TrimStart
        lblDENP.Text = str伝票番号(mint伝票No).TrimStart
        'ADD START 2007/08/09
        '購入日
        txtDDate_F.Visible = True
        txtDDate_T.Visible = True
        txtHTNO_F.Visible = False
        txtHTNO_T.Visible = False
        lblDDate.Visible = True         '2008.11.26 "なし"となる場合をケア #1892
        txtDDate_F.Visible = True
        Label2.Visible = True
        txtDDate_T.Visible = True
        'ADD START 2008/06/25
        '顧客
        lblCond1.Visible = True
        txtCond1_F.Visible = True
        cboCond1_F.Visible = True
        lblCond1_F_Nm.Visible = True

        Label7.Visible = True
        txtCond1_T.Visible = True
        cboCond1_T.Visible = True
        lblCond1_T_Nm.Visible = True
        'ADD END 2008/06/25
        'ADD END 2007/08/09
        If str品番(mint伝票No).Trim = "" Then
            ' A blank product code entry for this slip index hides both the product code label and
            ' its box. Otherwise the label shows the trimmed code.
            lblHinban.Visible = False
            txtHinban.Visible = False
        Else
            'ADD START 2007/10/10
            lblHinban.Visible = True
            lblHinban.Text = str品番(mint伝票No).Trim
            'ADD END 2007/10/10
            txtHinban.Visible = True
            ' The box is cleared on every call, so a product code typed for an earlier slip type
            ' does not carry over.
            txtHinban.Text = ""
        End If

        '伝票No別にアプローチ情報を変更する
        Select Case gintInDenpNo
            'Prj_16030_SIMPLE_SK_DENP_LIST_KYAKUFL
            Case 32
                ' The branches below map captions the same way. Array entries 0 to 7 go to header
                ' row 0, columns 0 to 7. Entries 8 to 13 go to header row 1, columns 0 to 5, so
                ' entry 10 lands in row 1, column 2. A slip type not listed here loads no
                ' template, writes no captions and leaves the combo enabled states unchanged.
                mrsDENP.LoadTemplate("INI\FrmSK_DENP_GET_HCYFL.tbt")
                Dim idx As Integer
                For idx = 0 To 7
                    mrsDENP.ColumnHeaders(idx, 0).Caption = strET_08(idx)
                Next
                For idx = 8 To 13
                    mrsDENP.ColumnHeaders(idx - 8, 1).Caption = strET_08(idx)
                Next
                'ADD START 2008/06/25
                '顧客
                subCBO_Display_1()
                ' The customer range is prepared only after all combos are enabled by
                ' subCBO_Display_1.
                subCond1_SIIRE_FT_Set()
                'ADD END 2008/06/25
                '2008.09.18 ADD
            Case 33
                '伝票種別*[33:締め伝票]
                mrsDENP.LoadTemplate("INI\FrmSK_DENP_GET_通常.tbt")
                Dim idx As Integer
                For idx = 0 To 7
                    mrsDENP.ColumnHeaders(idx, 0).Caption = strET_01(idx)
                Next
                For idx = 8 To 13
                    mrsDENP.ColumnHeaders(idx - 8, 1).Caption = strET_01(idx)
                Next
                'ADD 2008.11.26 購入日は非対象
                '購入日
                lblDDate.Visible = False
                ' Slip type 33 has no purchase date condition, so the date label, both boxes and
                ' the separator label are hidden.
                txtDDate_F.Visible = False
                Label2.Visible = False
                txtDDate_T.Visible = False
                subCBO_Display_1()
                'ADD START 2008/06/25
                '顧客
                subCond1_SIIRE_FT_Set()
                'ADD END 2008/06/25
            Case 35
                ' Slip type 35 uses the sales template. subCBO_Display_2 disables the customer
                ' combos, and no customer range setup is called.
                mrsDENP.LoadTemplate("INI\FrmSK_DENP_GET_売上.tbt")
                'ADD　2007/08/08
                Dim idx As Integer
                For idx = 0 To 7
                    mrsDENP.ColumnHeaders(idx, 0).Caption = strET_02(idx)
                Next
                For idx = 8 To 13
                    mrsDENP.ColumnHeaders(idx - 8, 1).Caption = strET_02(idx)
                Next

                subCBO_Display_2()
            Case 37
                mrsDENP.LoadTemplate("INI\FrmSK_DENP_GET_通常.tbt")
                'ADD　2007/08/09
                Dim idx As Integer
                For idx = 0 To 7
                    mrsDENP.ColumnHeaders(idx, 0).Caption = strET_03(idx)
                Next
                For idx = 8 To 13
                    mrsDENP.ColumnHeaders(idx - 8, 1).Caption = strET_03(idx)
                Next

                subCBO_Display_1()
                'ADD START 2008/06/25
                '顧客
                subCond1_SIIRE_FT_Set()
                'ADD END 2008/06/25
            Case 38, 83     '2008.10.09 耐久データ作成した事項がないため83を追加
                ' Slip types 38 and 83 share one template, but the captions and the kind of range
                ' in the Cond1 row depend on gintIn区分.
                mrsDENP.LoadTemplate("INI\FrmSK_DENP_GET_通常.tbt")

                Select Case gintIn区分
                    Case 0, 1, 2    '店舗
                        ' Groupings 0, 1 and 2 use store captions and turn the Cond1 row into a
                        ' store range.
                        Dim idx As Integer
                        For idx = 0 To 7
                            mrsDENP.ColumnHeaders(idx, 0).Caption = strET_04(idx)
                        Next
                        For idx = 8 To 13
                            mrsDENP.ColumnHeaders(idx - 8, 1).Caption = strET_04(idx)
                        Next

                        subCond1_Tenpo_FT_Set()
                    Case 3          '部門
                        ' Grouping 3 uses department captions and a department range in the Cond1
                        ' row.
                        Dim idx As Integer
                        For idx = 0 To 7
                            mrsDENP.ColumnHeaders(idx, 0).Caption = strET_05(idx)
                        Next
                        For idx = 8 To 13
                            mrsDENP.ColumnHeaders(idx - 8, 1).Caption = strET_05(idx)
                        Next

                        subCond1_Bumon_FT_Set()
                    Case 11, 12        'ADD　2008/06/25
                        '担当者
                        Dim idx As Integer
                        ' Groupings 11 and 12 use strET_06 captions. The Cond1 range comes from
                        ' subCond1_SName9_FT_Set when gintIn区分 equals C_検索, and from
                        ' subCond1_SName10_FT_Set otherwise.
                        For idx = 0 To 7
                            mrsDENP.ColumnHeaders(idx, 0).Caption = strET_06(idx)
                        Next
                        For idx = 8 To 13
                            mrsDENP.ColumnHeaders(idx - 8, 1).Caption = strET_06(idx)
                        Next

                        '2009/03/26 新規顧客 MODIFY START
                        If gintIn区分 = C_検索 Then subCond1_SName9_FT_Set() Else subCond1_SName10_FT_Set()
                        '2009/03/26 新規顧客 MODIFY E N D

                    Case Else
                        ' Any other grouping reuses the store captions but fills only entries 8 to
                        ' 11, into row 1 columns 0 to 3. It sets up no Cond1 range.
                        Dim idx As Integer
                        For idx = 0 To 7
                            mrsDENP.ColumnHeaders(idx, 0).Caption = strET_04(idx)
                        Next
                        For idx = 8 To 11         '2009/05/29 シート改版
                            mrsDENP.ColumnHeaders(idx - 8, 1).Caption = strET_04(idx)
                        Next

                End Select

                ' Every grouping of 38/83 ends with all combos enabled.
                subCBO_Display_1()
            Case 39
                ' Slip type 39 swaps the purchase date boxes for register number boxes. lblDDate
                ' stays visible, and the customer combos are disabled by subCBO_Display_2.
                mrsDENP.LoadTemplate("INI\FrmSK_DENP_GET_通常.tbt")
                'ADD　2007/08/08
                Dim idx As Integer
                For idx = 0 To 7
                    mrsDENP.ColumnHeaders(idx, 0).Caption = strET_07(idx)
                Next
                For idx = 8 To 13
                    mrsDENP.ColumnHeaders(idx - 8, 1).Caption = strET_07(idx)
                Next
                'ADD START 2007/08/09
                '購入日
                txtDDate_F.Visible = False
                txtDDate_T.Visible = False
                'レジ番号
                txtHTNO_F.Visible = True
                txtHTNO_T.Visible = True
                'ADD END 2007/08/09
                subCBO_Display_2()
            Case 40
                ' Slip type 40 uses the sales template, hides the purchase date row and disables
                ' the customer combos.
                mrsDENP.LoadTemplate("INI\FrmSK_DENP_GET_売上.tbt")
                'ADD START 2007/01/05 定型分設定
                Dim idx As Integer
                For idx = 0 To 7
                    mrsDENP.ColumnHeaders(idx, 0).Caption = strET_09(idx)
                Next
                For idx = 8 To 13
                    mrsDENP.ColumnHeaders(idx - 8, 1).Caption = strET_09(idx)
                Next
                'ADD END 2007/01/05 定型分設定
                '2008.10.09
                '購入日
                lblDDate.Visible = False
                txtDDate_F.Visible = False
                Label2.Visible = False
                txtDDate_T.Visible = False
                subCBO_Display_2()
            Case 41     '2008.09.30 ADD 伝票種別部門別

                ' Slip type 41 hides both the purchase date row and the whole customer range row.
                ' It still enables the combos and runs the customer range setup, so those controls
                ' are prepared while hidden.
                mrsDENP.LoadTemplate("INI\FrmSK_DENP_GET_通常.tbt")

                Dim idx2 As Integer
                For idx2 = 0 To 7
                    mrsDENP.ColumnHeaders(idx2, 0).Caption = strET_10(idx2)
                Next
                For idx2 = 8 To 13
                    mrsDENP.ColumnHeaders(idx2 - 8, 1).Caption = strET_10(idx2)
                Next

                lblDDate.Visible = False
                txtDDate_F.Visible = False
                Label2.Visible = False
                txtDDate_T.Visible = False

                lblCond1.Visible = False
                txtCond1_F.Visible = False
                cboCond1_F.Visible = False
                lblCond1_F_Nm.Visible = False

                Label7.Visible = False
                txtCond1_T.Visible = False
                cboCond1_T.Visible = False
                lblCond1_T_Nm.Visible = False

                subCBO_Display_1()      'ADD 2008.12.16 部門を使わなかったため顧客に変換
                subCond1_SIIRE_FT_Set() 'ADD 2008.12.16 部門を使わなかったため顧客に変換
                'ADD 2008.09.30 ここまで
        End Select
    End Sub
    ''' <summary>
    ''' Runs every field-name display routine first. The 541 branch then overrides some of that
    ''' text, such as the date label and the customer label.
    ''' </summary>
    Private Sub subHEAD_Disp_Main()

        '項目名表示
        subHead_Disp_区分()
        subHead_Disp_処理日付()
        subHead_Disp_伝票日付()
        subHead_Disp_店舗()
        subHead_Disp_その他()
        subHead_Disp_担当者()
        subHead_Disp_伝票番号()

        ' In sub-mode 541, the date row is reused for register numbers. Each range is prefilled
        ' from the global search values, and the store, customer and staff names are looked up for
        ' each code.
        If gintInMode_Sub = 541 Then
            txtDDate_F.Visible = False
            txtDDate_T.Visible = False
            txtHTNO_F.Visible = True
            txtHTNO_T.Visible = True
            lblDDate.Text = "レジ番号"

            '顧客*
            lblCond1.Text = "顧客*:"

            'ADD START 2007/01/04
            'KEY変更
            cboKUBN_F.SelectedIndex = 0
            cboKUBN_T.SelectedIndex = 1
            'ADD END 2007/01/04

            '処理日
            txtSDate_F.Text = Format(gintInS_DATE_F, "0000/00/00")
            txtSDate_T.Text = Format(gintInS_DATE_T, "0000/00/00")

            '店舗
            txtTenpo_F.Text = Format(gintInTENPO_F, "#0")
            lblTENPO_F_Nm.Text = fncTENPO_Get(gintInTENPO_F)
            txtTenpo_T.Text = Format(gintInTENPO_T, "#0")
            lblTENPO_T_Nm.Text = fncTENPO_Get(gintInTENPO_T)

            ' Any processing store setting other than 99999 locks both store boxes against typing
            ' and hides the From store combo.
            If gintIni処理店舗 <> 99999 Then
                txtTenpo_F.ReadOnly = True
                txtTenpo_T.ReadOnly = True
                cboTenpo_F.Visible = False
            End If

            '顧客
            txtCond1_F.Text = Format(glngInKYAKU_F, "#0")   'Prj_16030対応
            lblCond1_F_Nm.Text = FncKMF_Get(glngInKYAKU_F)  'Prj_16030対応

            txtCond1_T.Text = Format(glngInKYAKU_T, "#0")   'Prj_16030対応
            lblCond1_T_Nm.Text = FncKMF_Get(glngInKYAKU_T)  'Prj_16030対応

            '担当者
            txtTANTO_F.Text = Format(glngInTANTO_F, "#0")   'Prj_16030対応
            lblTANTO_F_Nm.Text = FncTANTO_Get(glngInTANTO_F)

            txtTANTO_T.Text = Format(glngInTANTO_T, "#0")   'Prj_16030対応
            lblTANTO_T_Nm.Text = FncTANTO_Get(glngInTANTO_T)

            txtDENP_F.Text = Format(gintInDENP_F, "#0")     'ADD 2008.09.30  伝票種別
            txtDENP_T.Text = Format(gintInDENP_T, "#0")     'ADD 2008.09.30  伝票種別

            txtHTNO_F.Text = Format(gintInREGNO_F, "#0")     'ADD 2008.12.16 レジ№
            txtHTNO_T.Text = Format(gintInREGNO_T, "#0")     'ADD 2008.12.16 レジ№

        End If

    End Sub
    ''' <summary>
    ''' Enables every picker combo (store, customer and staff, From and To) for slip types whose
    ''' Cond1 row takes a customer or similar range.
    ''' </summary>
    Private Sub subCBO_Display_1()

        cboTenpo_F.Enabled = True
        cboTenpo_T.Enabled = True
        cboCond1_F.Enabled = True
        cboCond1_T.Enabled = True
        cboTanto_F.Enabled = True
        cboTanto_T.Enabled = True

    End Sub
    ''' <summary>
    ''' Same as subCBO_Display_1, except that the customer combos are disabled so that row cannot be
    ''' picked from a list.
    ''' </summary>
    Private Sub subCBO_Display_2()

        cboTenpo_F.Enabled = True
        cboTenpo_T.Enabled = True
        cboCond1_F.Enabled = False
        cboCond1_T.Enabled = False
        cboTanto_F.Enabled = True
        cboTanto_T.Enabled = True


    End Sub

    ''' <summary>
    ''' Opens the lookup for the field given by intTag. Tags 1 to 7 use the master lookup dialog and
    ''' 81 to 84 use the calendar. A From pick also copies its code and name to To, so one pick
    ''' gives a single-value range. A To pick changes only To. After a confirmed pick, focus moves
    ''' to the next control.
    ''' </summary>
    Private Sub subHome_Key_Down(ByVal intTag As Integer)

        ' A new dialog is built on each call and disposed at the end, so no search condition or
        ' result carries over between picks.
        Dim objTen As frmMASTER_GET.mfrmMASTER_GET = New frmMASTER_GET.mfrmMASTER_GET
        With objTen
            .mobjCmn = gobjCommDB
            .mcnnMate = gobjCommDB.mcnnMate
            '検索条件
            .mblnInCond1_Flag = False
            .mstrInCond1_Name = ""
            .mlngInCond1_From = 0
            .mlngInCond1_To = 0

            .mblnInCond2_Flag = False
            .mstrInCond2_Name = ""
            .mlngInCond2_From = 0
            .mlngInCond2_To = 0
            .mintInKaisya = gintIni会社

            ' This flag is set for every tag, including the calendar tags, before any dialog
            ' opens.
            mblnChk_Cancel = True
            Select Case intTag
                Case 1
                    '取消
                    .mintInMaster = 3
                    .ShowDialog()

                    If .mblnOutFlag = True Then
                        ' The "####0" pattern shows the store code without padding, with zero as
                        ' "0".
                        txtTenpo_F.Text = Format(.mlngOutCD, "####0")
                        lblTENPO_F_Nm.Text = .mstrOutNM
                        txtTenpo_T.Text = txtTenpo_F.Text
                        lblTENPO_T_Nm.Text = lblTENPO_F_Nm.Text
                        SelectNextControl(ActiveControl, True, True, True, True)
                    End If
                Case 2
                    '終了
                    .mintInMaster = 3
                    .ShowDialog()

                    If .mblnOutFlag = True Then
                        txtTenpo_T.Text = Format(.mlngOutCD, "####0")
                        lblTENPO_T_Nm.Text = .mstrOutNM
                        SelectNextControl(ActiveControl, True, True, True, True)
                    End If

                Case 3
                    '取消
                    Select Case mint伝票No
                        ' The master used for the Cond1 range depends on the slip index. An index
                        ' from 0 to 6 selects one below, and any other index sets none.
                        Case 0
                            .mintInMaster = 8
                        Case 1
                            ' Slip index 1 uses master 222 in sub-mode 541 and master 22
                            ' otherwise.
                            If gintInMode_Sub = 541 Then
                                .mintInMaster = 222
                            Else
                                .mintInMaster = 22
                            End If
                        Case 2
                            .mintInMaster = 8
                        Case 3
                            .mintInMaster = 3
                        Case 4
                            ' Slip index 4 limits the classification condition to codes 0 through
                            ' 9999.
                            .mintInMaster = 5
                            .mblnInCond1_Flag = True
                            .mstrInCond1_Name = "分類:"
                            .mlngInCond1_From = 0
                            .mlngInCond1_To = 9999

                        Case 5  '仕入先
                            ' Slip indexes 5 and 6 both use master 13 and differ only in the
                            ' sub-master, 9 or 10. Each allows codes up to ten digits.
                            .mintInMaster = 13
                            .mintInMasterSub = 9
                            .mlngInCond1_From = 0
                            .mlngInCond1_To = 9999999999

                        Case 6  '仕入先
                            .mintInMaster = 13
                            .mintInMasterSub = 10
                            .mlngInCond1_From = 0
                            .mlngInCond1_To = 9999999999
                    End Select
                    .ShowDialog()

                    If .mblnOutFlag = True Then
                        ' The thirteen-place pattern holds customer codes as long as the ten-digit
                        ' limit above, printed without padding.
                        txtCond1_F.Text = Format(.mlngOutCD, "############0")
                        lblCond1_F_Nm.Text = .mstrOutNM
                        txtCond1_T.Text = txtCond1_F.Text
                        lblCond1_T_Nm.Text = lblCond1_F_Nm.Text
                        SelectNextControl(ActiveControl, True, True, True, True)
                    End If
                Case 4
                    '終了
                    Select Case mint伝票No
                        Case 0
                            .mintInMaster = 8
                        Case 1
                            If gintInMode_Sub = 541 Then
                                .mintInMaster = 222
                            Else
                                .mintInMaster = 22
                            End If
                        Case 2
                            .mintInMaster = 8
                        Case 3
                            .mintInMaster = 3
                        Case 4
                            .mintInMaster = 5
                            .mblnInCond1_Flag = True
                            .mstrInCond1_Name = "分類:"
                            .mlngInCond1_From = 0
                            .mlngInCond1_To = 9999

                        Case 5  '仕入先
                            .mintInMaster = 13
                            .mintInMasterSub = 9
                            .mlngInCond1_From = 0
                            .mlngInCond1_To = 9999999999

                        Case 6  '仕入先
                            .mintInMaster = 13
                            .mintInMasterSub = 10
                            .mlngInCond1_From = 0
                            .mlngInCond1_To = 9999999999
                    End Select
                    .ShowDialog()

                    If .mblnOutFlag = True Then
                        txtCond1_T.Text = Format(.mlngOutCD, "############0")
                        lblCond1_T_Nm.Text = .mstrOutNM
                        SelectNextControl(ActiveControl, True, True, True, True)
                    End If
                Case 5  '終了
                    ' Tags 5 and 6 use master 14 for the staff range.
                    .mintInMaster = 14
                    .ShowDialog()

                    If .mblnOutFlag = True Then
                        txtTANTO_F.Text = Format(.mlngOutCD, "############0")
                        lblTANTO_F_Nm.Text = .mstrOutNM
                        txtTANTO_T.Text = txtTANTO_F.Text
                        lblTANTO_T_Nm.Text = lblTANTO_F_Nm.Text
                        SelectNextControl(ActiveControl, True, True, True, True)
                    End If
                Case 6  '終了
                    .mintInMaster = 14
                    .ShowDialog()

                    If .mblnOutFlag = True Then
                        txtTANTO_T.Text = Format(.mlngOutCD, "############0")
                        lblTANTO_T_Nm.Text = .mstrOutNM
                        SelectNextControl(ActiveControl, True, True, True, True)
                    End If
                Case 7
                    '商品
                    .mblnInCond1_Flag = True
                    .mstrInCond1_Name = "ブランド:"
                    ' For slip index 0 or 2 the brand range comes from the Cond1 text boxes. An
                    ' empty box stands for its end of the range, as when the box is left.
                    If mint伝票No = 0 Or mint伝票No = 2 Then
                        .mlngInCond1_From = Val(txtCond1_F.Text)
                        .mlngInCond1_To = If(txtCond1_T.Text = "", 999999, txtCond1_T.Text)
                    Else
                        .mlngInCond1_From = 0
                        .mlngInCond1_To = 999999
                    End If
                    ' Master 30 returns the product code as text in mstrOutCD rather than as a
                    ' number, and only txtHinban is filled.
                    .mintInMaster = 30
                    .ShowDialog()
                    If .mblnOutFlag = True Then
                        txtHinban.Text = .mstrOutCD
                        SelectNextControl(ActiveControl, True, True, True, True)
                    End If
                Case 81     '処理日付
                    ' Slashes are removed, the rest is read as an integer and reformatted with
                    ' slashes. A valid date is written back; anything else is replaced by
                    ' gintSTART_Date. For example, "1/23" becomes 123, then "0000/01/23", which is
                    ' not a date, so the start date is used. The calendar then opens on the box's
                    ' date and reports back with tag 81.
                    If IsDate(Format(CInt(Replace(txtSDate_F.Text, "/", "")), "0000/00/00")) = True Then
                        txtSDate_F.Text = Format(Format(CInt(Replace(txtSDate_F.Text, "/", "")), "0000/00/00"), "")
                    Else
                        txtSDate_F.Text = Format(gintSTART_Date, "0000/00/00")
                    End If
                    subCalender_Syori(4, 304, CDate(txtSDate_F.Text), 81)
                Case 82     '処理日付
                    ' Same normalisation as tag 81, for the To processing date. The calendar
                    ' reports back with tag 82.
                    If IsDate(Format(CInt(Replace(txtSDate_T.Text, "/", "")), "0000/00/00")) = True Then
                        txtSDate_T.Text = Format(Format(CInt(Replace(txtSDate_T.Text, "/", "")), "0000/00/00"), "")
                    Else
                        txtSDate_T.Text = Format(gintSTART_Date, "0000/00/00")
                    End If
                    subCalender_Syori(4, 440, CDate(txtSDate_T.Text), 82)

                Case 83     '購入日
                    ' Same normalisation for the From purchase date, reporting back with tag 83.
                    If IsDate(Format(CInt(Replace(txtDDate_F.Text, "/", "")), "0000/00/00")) = True Then
                        txtDDate_F.Text = Format(Format(CInt(Replace(txtDDate_F.Text, "/", "")), "0000/00/00"), "")
                    Else
                        txtDDate_F.Text = Format(gintSTART_Date, "0000/00/00")
                    End If
                    subCalender_Syori(4, 452, CDate(txtDDate_F.Text), 83)
                Case 84     '購入日
                    ' Same normalisation for the To purchase date, reporting back with tag 84.
                    If IsDate(Format(CInt(Replace(txtDDate_T.Text, "/", "")), "0000/00/00")) = True Then
                        txtDDate_T.Text = Format(Format(CInt(Replace(txtDDate_T.Text, "/", "")), "0000/00/00"), "")
                    Else
                        txtDDate_T.Text = Format(gintSTART_Date, "0000/00/00")
                    End If
                    subCalender_Syori(4, 564, CDate(txtDDate_T.Text), 84)

            End Select
        End With
        ' The dialog is disposed after every tag, including the calendar tags that never showed
        ' it.
        objTen.Dispose()
        objTen = Nothing
    End Sub
#End Region

End Class
