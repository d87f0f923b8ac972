' Fills the slip grid mrsDENP from the rows of mdtbData and sets up the header range filters: the
' TENPO, TANTO and Cond1 from/to code boxes, the processing-date and slip-date boxes, and the HTNO
' terminal range. Each code filter pairs a from box and a to box with a name label, filled by a
' primary-key Find on gdtbTENPO, gdtbTANTO or gdtbSNAME, and with a drop-down combo bound to the
' same table. The LostFocus handlers share two form flags: mblnChk_Cancel skips parsing in the
' next handler, and mblnFromTo, set by Return or Tab in a from box, copies the from value into the
' to box. A blank from box becomes 0 and a blank to box becomes the field's maximum. A from value
' greater than the to value puts a message on the CntFP status line and sends focus back to the to
' box.
Option Strict Off
Option Explicit On

Imports GrapeCity.Win.ElTabelle
Imports GrapeCity.Win.ElTabelle.Editors

Partial Public Class mFrmSK_DENP_GET
    Inherits System.Windows.Forms.Form

    '================================================================================
    '機能：売掛入金入金データの表示
    '
    '   引数：　なし
    '   戻値：  なし
    '
    '   備考：  なし
    '
    '--------------------------------------------------------------------------------
    '   作成日: 2005/10/
    '================================================================================

    Private Sub sub売掛入金伝票_Data_40()
        Dim iRow As Integer
        Dim drRow As DataRow

        ' Both editors are created once, outside the loop, and assigned to the button cells of
        ' every row.
        Dim setei_btn As New ButtonEditor
        Dim disp_btn As New ButtonEditor
        setei_btn.Text = "選択"
        disp_btn.Text = "表示"

        Dim intMaxRow As Integer


        ' The grid stays hidden while rows are written and is shown again near the end of the
        ' method. It is emptied to zero rows, and row adding is allowed only while the loop writes
        ' cells by row index.
        mrsDENP.Visible = False

        mrsDENP.MaxMRows = 0
        mrsDENP.AllowUserToAddMRows = True


        ' With an empty table intMaxRow is -1, so the loop body never runs and the grid is left
        ' with no rows. With 3 rows, intMaxRow is 2 and the progress position runs 0, 1, 2.
        intMaxRow = mdtbData.Rows.Count - 1
        ' Slot 0 of mcntFPintPbar holds the last row index and slot 1 the current one.
        ' cntsubFP_Disp(6) redraws the progress from these values, and both are reset to 0 after
        ' the loop.
        CntFP.mcntFPintPbar(0) = intMaxRow
        CntFP.mcntFPintPbar(1) = 0

        For iRow = 0 To intMaxRow
            CntFP.mcntFPintPbar(1) = iRow
            Call CntFP.cntsubFP_Disp(6)

            drRow = mdtbData.Rows(iRow)

            mrsDENP(iRow, "KUBNNM").Value = "売掛入金"
            ' An integer stored as digits is formatted with literal slashes, so 12345678 becomes
            ' "1234/56/78".
            mrsDENP(iRow, "SDATE").Value = Format(CInt(drRow("SDATE")), "0000/00/00")
            mrsDENP(iRow, "TENPO").Value = Format(CInt(drRow("TENPO")), "####0")
            ' Names come from the lookup functions below, which return "" for a code that has no
            ' master row.
            mrsDENP(iRow, "TENPONM").Value = fncTENPO_Get(CInt(drRow("TENPO")))
            ' KOSU and DDATE have no source column for this slip kind, so they are written as
            ' empty strings.
            mrsDENP(iRow, "KOSU").Value = ""
            mrsDENP(iRow, "TANTONM").Value = FncTANTO_Get(CLng(drRow("TANTO")))
            mrsDENP(iRow, "DENP").Value = Format(CInt(drRow("DENP")), "#######0")
            mrsDENP(iRow, "DDATE").Value = ""
            mrsDENP(iRow, "SUB").Value = Format(CLng(drRow("KMF")), "############0")

            mrsDENP(iRow, "SUBNM").Value = FncKMF_Get(CLng(drRow("KMF")))
            ' The thousands pattern ends in a 0 placeholder, so 1234567 gives "1,234,567" and 0
            ' gives "0" rather than an empty cell.
            mrsDENP(iRow, "KEI").Value = Format(CInt(drRow("TDATA1")), "###,###,##0")
            mrsDENP(iRow, "BIKO").Value = CStr(drRow("MEMO"))

            mrsDENP(iRow, "btnMEISAI").Editor = disp_btn
            ' The select button is attached only when gintInMode is 1. In every other mode a row
            ' gets only the display button.
            If gintInMode = 1 Then mrsDENP(iRow, "btnSELECT").Editor = setei_btn
        Next

        ' Clears the status message and, after the grid is shown, zeroes the progress maximum so
        ' the bar is redrawn empty.
        CntFP.mcntFPstrMsg = ""
        Call CntFP.cntsubFP_Disp(5)

        mrsDENP.AllowUserToAddMRows = False

        mrsDENP.Visible = True

        mrsDENP.Focus()
        CntFP.mcntFPintPbar(0) = 0
        Call CntFP.cntsubFP_Disp(6)


    End Sub


#Region "店舗 項目コントロール"

    Private Sub subHead_Disp_店舗()
        '----------------------------------------------------------------------------
        '　機能：店舗コントロールの内容出力
        '戻り値：なし
        '　備考：
        '   店舗コントロール項目の内容出力
        '----------------------------------------------------------------------------
        If gintInMode = 0 Then
            ' Mode 0 uses only the gintIni処理店舗 setting. Any other mode goes to
            ' subTENPO_Syori_Mode1, which can override it with gintIn店舗.
            Call subTENPO_Syori_Mode0()
        Else
            Call subTENPO_Syori_Mode1()
        End If

    End Sub

    Private Sub subTENPO_Syori_Mode0()

        ' 99999 means no fixed store: the range is set to 0..99999 and the boxes stay editable.
        ' Any other value fills both ends with that one code and disables the boxes and combos.
        ' When gintInDenpNo is 83, that code goes to the Cond1 boxes instead of the TENPO boxes.
        If gintIni処理店舗 = 99999 Then

            txtTenpo_F.Text = Format$(0, "####0")
            lblTENPO_F_Nm.Text = ""
            txtTenpo_T.Text = Format$(99999, "####0")
            lblTENPO_T_Nm.Text = ""

            If gintInDenpNo = 83 Then
                txtCond1_F.Text = Format$(0, "####0")
                lblCond1_F_Nm.Text = ""
                txtCond1_T.Text = Format$(99999, "####0")
                lblCond1_T_Nm.Text = ""
            End If

        Else
            If gintInDenpNo = 83 Then
                txtCond1_F.Text = Format$(gintIni処理店舗, "####0")
                lblCond1_F_Nm.Text = fncTENPO_Get(gintIni処理店舗)
                txtCond1_F.Enabled = False
                cboCond1_F.Enabled = False
                txtCond1_T.Text = Format$(gintIni処理店舗, "####0")
                lblCond1_T_Nm.Text = fncTENPO_Get(gintIni処理店舗)
                txtCond1_T.Enabled = False
                cboCond1_T.Enabled = False
            Else
                txtTenpo_F.Text = Format$(gintIni処理店舗, "####0")
                lblTENPO_F_Nm.Text = fncTENPO_Get(gintIni処理店舗)
                txtTenpo_F.Enabled = False
                cboTenpo_F.Enabled = False
                txtTenpo_T.Text = Format$(gintIni処理店舗, "####0")
                lblTENPO_T_Nm.Text = fncTENPO_Get(gintIni処理店舗)
                txtTenpo_T.Enabled = False
                cboTenpo_T.Enabled = False
            End If

        End If

        '-------+---------+---------+---------+---------+---------+---------+---------+
    End Sub

    Private Sub subTENPO_Syori_Mode1()

        ' A nonzero gintIn店舗 locks the TENPO range to that code. Zero falls back to the mode-0
        ' rules.
        If gintIn店舗 <> 0 Then
            txtTenpo_F.Text = Format$(gintIn店舗, "####0")
            lblTENPO_F_Nm.Text = fncTENPO_Get(gintIn店舗)
            txtTenpo_F.Enabled = False
            cboTenpo_F.Enabled = False
            txtTenpo_T.Text = Format$(gintIn店舗, "####0")
            lblTENPO_T_Nm.Text = fncTENPO_Get(gintIn店舗)
            txtTenpo_T.Enabled = False
            cboTenpo_T.Enabled = False
        Else
            Call subTENPO_Syori_Mode0()
        End If

        ' For slip kind 83, the Cond1 range is set again after the TENPO part, so these rules
        ' replace whatever mode 0 wrote there.
        If gintInDenpNo = 83 Then
            If gintIni処理店舗 = 99999 Then
                ' With no fixed store and gintIn店舗in at 0, Cond1 is an open 0..99999 range and is
                ' explicitly re-enabled. A nonzero gintIn店舗in locks it to that code.
                If gintIn店舗in = 0 Then
                    txtCond1_F.Text = Format$(0, "####0")
                    lblCond1_F_Nm.Text = ""
                    txtCond1_F.Enabled = True
                    cboCond1_F.Enabled = True
                    txtCond1_T.Text = Format$(99999, "####0")
                    lblCond1_T_Nm.Text = ""
                    txtCond1_T.Enabled = True
                    cboCond1_T.Enabled = True
                Else
                    txtCond1_F.Text = Format$(gintIn店舗in, "####0")
                    lblCond1_F_Nm.Text = fncTENPO_Get(gintIn店舗in)
                    txtCond1_F.Enabled = False
                    cboCond1_F.Enabled = False
                    txtCond1_T.Text = Format$(gintIn店舗in, "####0")
                    lblCond1_T_Nm.Text = fncTENPO_Get(gintIn店舗in)
                    txtCond1_T.Enabled = False
                    cboCond1_T.Enabled = False
                End If
            Else
                txtCond1_F.Text = Format$(gintIni処理店舗, "####0")
                lblCond1_F_Nm.Text = fncTENPO_Get(gintIni処理店舗)
                txtCond1_F.Enabled = False
                cboCond1_F.Enabled = False
                txtCond1_T.Text = Format$(gintIni処理店舗, "####0")
                lblCond1_T_Nm.Text = fncTENPO_Get(gintIni処理店舗)
                txtCond1_T.Enabled = False
                cboCond1_T.Enabled = False
            End If
        End If
        '-------+---------+---------+---------+---------+---------+---------+---------
    End Sub

    Private Sub subTENPO_Out_Syori()
    End Sub


    Private Sub subTENPO_In_Syori()

        ' Same 0-means-open-range rule for Cond1, but the Enabled state of the boxes is left as it
        ' was.
        If gintIn店舗in = 0 Then
            txtCond1_F.Text = Format$(0, "####0")
            lblCond1_F_Nm.Text = ""
            txtCond1_T.Text = Format$(99999, "####0")
            lblCond1_T_Nm.Text = ""
        Else
            txtCond1_F.Text = Format$(gintIn店舗in, "####0")
            lblCond1_F_Nm.Text = fncTENPO_Get(gintIn店舗in)
            txtCond1_T.Text = Format$(gintIn店舗in, "####0")
            lblCond1_T_Nm.Text = fncTENPO_Get(gintIn店舗in)
        End If

    End Sub

    Private Sub txtTenpo_F_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtTenpo_F.GotFocus

    End Sub

    Private Sub txtTenpo_F_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtTenpo_F.KeyDown
        If e.KeyCode = System.Windows.Forms.Keys.Return Or e.KeyCode = System.Windows.Forms.Keys.Tab Then
            ' Return or Tab in the from box, when str店舗(8) is "1", marks the exit so the LostFocus
            ' that follows copies from into to. For example, typing 120 and pressing Tab sets both
            ' ends to 120.
            If str店舗(8) = "1" Then
                mblnFromTo = True
            End If
        End If
    End Sub

    Private Sub txtTenpo_F_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtTenpo_F.LostFocus


        ' Parsing is skipped when the previous handler asked to cancel or the box itself reports
        ' an error value.
        If Not (mblnChk_Cancel = True Or txtTenpo_F.NnsErrValue = True) Then
            Call subTENPO_F_IN()
        End If

        ' The cancel flag is consumed here and then set again only if txtDENP_F is in error, which
        ' tells the next LostFocus handler to skip its parsing.
        mblnChk_Cancel = False

        If txtDENP_F.NnsErrValue = True Then
            mblnChk_Cancel = True
        End If

        If mblnFromTo = True Then
            ' Val("0") is 0, so a from value of 0, meaning the whole range, never overwrites the
            ' to box.
            If Val(txtTenpo_F.Text) <> 0 Then
                txtTenpo_T.Text = txtTenpo_F.Text
                lblTENPO_T_Nm.Text = lblTENPO_F_Nm.Text
            End If
        End If
        ' Cleared on every exit, so only a keyed Return or Tab exit copies the value.
        mblnFromTo = False
    End Sub

    Private Sub subTENPO_F_IN()
        Dim intTENPO As Integer

        'ヌルの場合は変数にゼロをセットしてテキストボックスにはクリア値をセット
        'それ以外の場合は入力値をそのままセット

        If txtTenpo_F.Text = CStr(Nothing) Then
            intTENPO = 0
            lblTENPO_F_Nm.Text = ""
        Else
            ' The value is reformatted after parsing, so input such as "007" is shown as "7" with
            ' its name next to it.
            intTENPO = CInt(txtTenpo_F.Text)
        End If

        txtTenpo_F.Text = Format$(intTENPO, "####0")
        lblTENPO_F_Nm.Text = fncTENPO_Get(intTENPO)
    End Sub

    Private Sub txtTenpo_T_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtTenpo_T.LostFocus

        If mblnChk_Cancel = True Or txtTenpo_T.NnsErrValue = True Then
            mblnChk_Cancel = True
        Else
            Call subTENPO_T_In()
        End If

        mblnChk_Cancel = False

        If txtDENP_F.NnsErrValue = True Then
            mblnChk_Cancel = True
        End If

    End Sub

    Private Sub subTENPO_T_In()
        Dim intTENPO As Integer

        ' The status line is cleared first, so an earlier range message disappears once the range
        ' is valid again.
        CntFP.mcntFPstrMsg = ""
        Call CntFP.cntsubFP_Disp(5)

        ' A blank upper bound means up to the maximum: from 100 with a blank to box gives the
        ' range 100..99999.
        If txtTenpo_T.Text = CStr(Nothing) Then
            'ヌルの場合は変数に最大値をセット
            intTENPO = 99999
            lblTENPO_T_Nm.Text = ""
        Else
            'それ以外の場合は入力値をそのままセット
            intTENPO = CInt(txtTenpo_T.Text)
        End If

        txtTenpo_T.Text = Format$(intTENPO, "####0")
        lblTENPO_T_Nm.Text = fncTENPO_Get(intTENPO)

        '大小チェック

        'テキストの小＞大をチェック
        With gobjCommDB
            ' The check compares numbers, not text. As strings "9" would sort after "10", but CInt
            ' compares 9 with 10. The message is this field's caption plus "の" plus the text that
            ' FncGET_MSG(0, 16) leaves in mstrMsg_2.
            If CInt(txtTenpo_F.Text) > CInt(txtTenpo_T.Text) Then
                .FncGET_MSG(0, 16)
                CntFP.mcntFPstrMsg = Me.lblTENPO.Text & "の" & .mstrMsg_2
                Call CntFP.cntsubFP_Disp(5)
                txtTenpo_T.Focus()
            End If
        End With
    End Sub

    ''' <summary>
    ''' Rows.Find searches on gdtbTENPO's primary key, so that table must have one. A missing code
    ''' gives "", and a found name is cut to its first 20 characters by Mid, while shorter names are
    ''' returned whole.
    ''' </summary>
    Private Function fncTENPO_Get(ByVal intTENPO As Integer) As String
        Dim dbread_row(0) As Object
        Dim drRtn As DataRow

        dbread_row(0) = intTENPO

        drRtn = gdtbTENPO.Rows.Find(dbread_row(0))
        If drRtn Is Nothing Then
            fncTENPO_Get = ""
        Else
            fncTENPO_Get = Mid(CStr(drRtn("NM")), 1, 20)
        End If

    End Function

    Private Sub txtTenpo_F_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtTenpo_F.DoubleClick

        ' Each box passes its own code to subHome_Key_Down: 1 and 2 here, 5 and 6 for the TANTO
        ' boxes.
        Call subHome_Key_Down(1)

    End Sub
    Private Sub txtTenpo_T_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtTenpo_T.DoubleClick

        Call subHome_Key_Down(2)

    End Sub
    Private Sub subCboTenpo_FT_Set()
        ' Both combos list the NM column of the same master table that fncTENPO_Get searches.
        cboTenpo_F.DataSource = gdtbTENPO
        cboTenpo_F.DisplayMember = "NM"
        cboTenpo_T.DataSource = gdtbTENPO
        cboTenpo_T.DisplayMember = "NM"
    End Sub

    Private Sub cboTenpo_F_DropDown(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboTenpo_F.DropDown
        ' The combo is widened to 170 only while its list is open. On close it shrinks back to 20,
        ' leaving just the arrow beside the text box.
        cboTenpo_F.Width = 170
        cboTenpo_F.MaxDropDownItems = 10
    End Sub

    Private Sub cboTenpo_F_DropDownClosed(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboTenpo_F.DropDownClosed
        cboTenpo_F.Width = 20
        txtTenpo_T.Focus()
    End Sub

    Private Sub cboTenpo_F_SelectionChangeCommitted(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboTenpo_F.SelectionChangeCommitted
        Dim drwPUB As DataRow

        ' The selected index is used as a row position in gdtbTENPO. The name is written in full
        ' here, not cut to 20 characters as in fncTENPO_Get.
        drwPUB = gdtbTENPO.Rows(cboTenpo_F.SelectedIndex)
        cboTenpo_F.Width = 20
        txtTenpo_F.Text = Format$(CInt(drwPUB("CD")), "####0")
        lblTENPO_F_Nm.Text = CStr(drwPUB("NM"))
        txtTenpo_F.Focus()

    End Sub

    Private Sub cboTenpo_T_DropDown(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboTenpo_T.DropDown
        cboTenpo_T.Width = 170
        cboTenpo_T.MaxDropDownItems = 10
    End Sub

    Private Sub cboTenpo_T_DropDownClosed(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboTenpo_T.DropDownClosed
        cboTenpo_T.Width = 20
        txtTenpo_T.Focus()
    End Sub

    Private Sub cboTenpo_T_SelectionChangeCommitted(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboTenpo_T.SelectionChangeCommitted
        Dim drwPUB As DataRow

        drwPUB = gdtbTENPO.Rows(cboTenpo_T.SelectedIndex)
        cboTenpo_T.Width = 20
        txtTenpo_T.Text = Format$(CInt(drwPUB("CD")), "####0")
        lblTENPO_T_Nm.Text = CStr(drwPUB("NM"))

        '大小チェック
        'テキストの小＞大をチェック
        If CInt(txtTenpo_F.Text) > CInt(txtTenpo_T.Text) Then
            gobjCommDB.FncGET_MSG(0, 16)
            CntFP.mcntFPstrMsg = Me.lblTENPO.Text & "の" & gobjCommDB.mstrMsg_2
            Call CntFP.cntsubFP_Disp(5)
            txtTenpo_T.Focus()
        Else
            txtCond1_F.Focus()
        End If
    End Sub
#End Region

#Region "担当者 項目コントロ-ル"
    Private Sub subHead_Disp_担当者()
        '----------------------------------------------------------------------------
        '　機能：担当者コントロールの内容出力
        '戻り値：なし
        '　備考：
        '   担当者コントロール項目の内容出力
        '----------------------------------------------------------------------------
        If glngIn担当者 = 0 Then
            ' TANTO codes are up to 13 digits and held as Long. A gintIn担当者-style value of 0 gives
            ' the open range 0..9999999999999.
            txtTANTO_F.Text = Format$(0, "############0")
            lblTANTO_F_Nm.Text = ""
            txtTANTO_T.Text = Format$(9999999999999L, "############0")
            lblTANTO_T_Nm.Text = ""
        Else
            txtTANTO_F.Text = Format$(glngIn担当者, "############0")
            lblTANTO_F_Nm.Text = FncTANTO_Get(glngIn担当者)
            txtTANTO_T.Text = Format$(glngIn担当者, "############0")
            lblTANTO_T_Nm.Text = FncTANTO_Get(glngIn担当者)
        End If
    End Sub

    Private Sub txtTANTO_F_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtTANTO_F.KeyDown
        If e.KeyCode = System.Windows.Forms.Keys.Return Or e.KeyCode = System.Windows.Forms.Keys.Tab Then
            ' Same from-to copy rule as the TENPO from box, driven by str担当者(8).
            If str担当者(8) = "1" Then
                mblnFromTo = True
            End If
        End If
    End Sub

    Private Sub txtTANTO_F_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtTANTO_F.LostFocus

        ' Same cancel-flag handshake as txtTenpo_F_LostFocus.
        If Not (mblnChk_Cancel = True Or txtTANTO_F.NnsErrValue = True) Then
            Call subTANTO_F_IN()
        End If

        mblnChk_Cancel = False

        If txtDENP_F.NnsErrValue = True Then
            mblnChk_Cancel = True
        End If

        If mblnFromTo = True Then
            ' A from value of 0 leaves the to box alone, so the open upper bound is kept.
            If Val(txtTANTO_F.Text) <> 0 Then
                txtTANTO_T.Text = txtTANTO_F.Text
                lblTANTO_T_Nm.Text = lblTANTO_F_Nm.Text
            End If
        End If
        mblnFromTo = False


    End Sub

    Private Sub subTANTO_F_IN()
        Dim lngTANTO As Long

        'ヌルの場合は変数にゼロをセットしてテキストボックスにはクリア値をセット
        'それ以外の場合は入力値をそのままセット
        If txtTANTO_F.Text = CStr(Nothing) Then
            lngTANTO = 0
            lblTANTO_F_Nm.Text = ""
        Else
            lngTANTO = CLng(txtTANTO_F.Text)
        End If

        txtTANTO_F.Text = Format$(lngTANTO, "############0")
        lblTANTO_F_Nm.Text = FncTANTO_Get(lngTANTO)

    End Sub

    Private Sub txtTANTO_T_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtTANTO_T.LostFocus
        If Not (mblnChk_Cancel = True Or txtTANTO_T.NnsErrValue = True) Then
            Call subTANTO_T_In()
        End If

        mblnChk_Cancel = False

        If txtDENP_F.NnsErrValue = True Then
            mblnChk_Cancel = True
        End If

    End Sub

    Private Sub subTANTO_T_In()
        Dim lngTANTO As Long

        CntFP.mcntFPstrMsg = ""
        Call CntFP.cntsubFP_Disp(5)

        ' A blank upper bound becomes the 13-digit maximum, so that end of the range is unlimited.
        If txtTANTO_T.Text = CStr(Nothing) Then
            'ヌルの場合は変数に最大値をセット
            lngTANTO = 9999999999999L
            lblTANTO_T_Nm.Text = ""
        Else
            'それ以外の場合は入力値をそのままセット
            lngTANTO = CLng(txtTANTO_T.Text)
        End If

        txtTANTO_T.Text = Format$(lngTANTO, "############0")
        lblTANTO_T_Nm.Text = FncTANTO_Get(lngTANTO)

        '大小チェック
        'テキストの小＞大をチェック
        If CLng(txtTANTO_F.Text) > CLng(txtTANTO_T.Text) Then
            gobjCommDB.FncGET_MSG(0, 16)
            CntFP.mcntFPstrMsg = Me.lblTANTO.Text & "の" & gobjCommDB.mstrMsg_2
            Call CntFP.cntsubFP_Disp(5)
            txtTANTO_T.Focus()
        End If

    End Sub

    Private Function FncTANTO_Get(ByVal lngTANTO As Long) As String
        Dim dbread_row(0) As Object
        Dim drRtn As DataRow

        dbread_row(0) = lngTANTO

        ' The single Long code is the primary-key value searched in gdtbTANTO. The name follows
        ' the same empty-or-20-character rule as fncTENPO_Get.
        drRtn = gdtbTANTO.Rows.Find(dbread_row(0))
        If drRtn Is Nothing Then
            FncTANTO_Get = ""
        Else
            FncTANTO_Get = Mid(CStr(drRtn("NM")), 1, 20)
        End If

    End Function

    Private Sub txtTANTO_F_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtTANTO_F.DoubleClick
        Call subHome_Key_Down(5)
    End Sub
    Private Sub txtTANTO_T_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtTANTO_T.DoubleClick
        Call subHome_Key_Down(6)
    End Sub
    Private Sub subCboTanto_FT_Set()

        cboTanto_F.DataSource = gdtbTANTO
        cboTanto_F.DisplayMember = "NM"
        cboTanto_T.DataSource = gdtbTANTO
        cboTanto_T.DisplayMember = "NM"
    End Sub

    Private Sub cboTanto_F_DropDown(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboTanto_F.DropDown
        cboTanto_F.Width = 170
        cboTanto_F.MaxDropDownItems = 10

    End Sub

    Private Sub cboTanto_F_DropDownClosed(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboTanto_F.DropDownClosed
        cboTanto_F.Width = 20
        txtTANTO_T.Focus()
    End Sub

    Private Sub cboTanto_F_SelectionChangeCommitted(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboTanto_F.SelectionChangeCommitted
        Dim drwPUB As DataRow

        ' The index is used as a row position in gdtbTANTO, and focus then goes to the to box.
        drwPUB = gdtbTANTO.Rows(cboTanto_F.SelectedIndex)
        cboTanto_F.Width = 20
        txtTANTO_F.Text = Format$(CLng(drwPUB("CD")), "#############0")
        lblTANTO_F_Nm.Text = CStr(drwPUB("NM"))
        txtTANTO_T.Focus()

    End Sub

    Private Sub cboTanto_T_DropDown(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboTanto_T.DropDown
        cboTanto_T.Width = 170
        cboTanto_T.MaxDropDownItems = 10

    End Sub

    Private Sub cboTanto_T_DropDownClosed(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboTanto_T.DropDownClosed
        cboTanto_T.Width = 20
        txtTANTO_T.Focus()
    End Sub

    Private Sub cboTanto_T_SelectionChangeCommitted(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboTanto_T.SelectionChangeCommitted
        Dim drwPUB As DataRow

        drwPUB = gdtbTANTO.Rows(cboTanto_T.SelectedIndex)
        cboTanto_T.Width = 20
        txtTANTO_T.Text = Format$(CLng(drwPUB("CD")), "############0")
        lblTANTO_T_Nm.Text = CStr(drwPUB("NM"))

        '大小チェック
        If CLng(txtTANTO_F.Text) > CLng(txtTANTO_T.Text) Then
            gobjCommDB.FncGET_MSG(0, 16)
            CntFP.mcntFPstrMsg = Me.lblTANTO.Text & "の" & gobjCommDB.mstrMsg_2
            Call CntFP.cntsubFP_Disp(5)
            txtTANTO_T.Focus()
        Else
            txtDENP_F.Focus()
        End If

    End Sub

#End Region

#Region "振替Sub 項目コントロ-ル"
    Private Sub subFURIKAE_Syori()

        ' A glngIn振替Sub of 0 gives the open Cond1 range 0..9999999999. Any other value sets both
        ' ends to it, with the name from gdtbSNAME.
        If glngIn振替Sub = 0 Then
            txtCond1_F.Text = Format$(0, "####0")
            lblCond1_F_Nm.Text = ""
            txtCond1_T.Text = Format$(9999999999L, "#########0")
            lblCond1_T_Nm.Text = ""
        Else
            txtCond1_F.Text = Format$(glngIn振替Sub, "#########0")
            lblCond1_F_Nm.Text = FncSName_Get(glngIn振替Sub)
            txtCond1_T.Text = Format$(glngIn振替Sub, "#########0")
            lblCond1_T_Nm.Text = FncSName_Get(glngIn振替Sub)
        End If
    End Sub

    Private Function FncSName_Get(ByVal lngSUB As Long) As String
        Dim dbread_row(1) As Object
        Dim drRtn As DataRow
        Dim intFuriKbn As Integer

        ' The first key part is 9 for C_検索 and 10 for C_選択, and stays 0 for any other gintIn区分.
        ' For example, C_選択 with code 1234 searches the key (10, 1234).
        If gintIn区分 = C_検索 Then
            intFuriKbn = 9
        End If
        If gintIn区分 = C_選択 Then
            intFuriKbn = 10
        End If

        dbread_row(0) = intFuriKbn
        dbread_row(1) = lngSUB

        ' Find is given both key values at once, so gdtbSNAME's primary key must have two columns
        ' in this order.
        drRtn = gdtbSNAME.Rows.Find(dbread_row)
        If drRtn Is Nothing Then
            FncSName_Get = ""
        Else
            FncSName_Get = Mid(CStr(drRtn("NM")), 1, 20)
        End If

    End Function
#End Region

#Region " 処理日付 項目コントロ-ル"

    Private Sub subHead_Disp_処理日付()
        '----------------------------------------------------------------------------
        '　機能：処理日付項目の内容出力
        '戻り値：なし
        '　備考：
        '   処理日付の項目の内容出力
        '----------------------------------------------------------------------------

        If gintIn処理日付 = 99999999 Then
            txtSDate_F.Text = "0000/00/00"
            txtSDate_T.Text = "9999/99/99"

        ElseIf gintIn処理日付 = 0 Then
            txtSDate_F.Text = Format$(Now.AddMonths(-1), "yyyy/MM/dd")
            txtSDate_T.Text = Format$(Now, "yyyy/MM/dd")
        Else
            txtSDate_F.Text = Format$(gintIn処理日付, "0000/00/00")
            txtSDate_T.Text = Format$(gintIn処理日付, "0000/00/00")

        End If
    End Sub
#End Region

#Region "伝票日付 項目コントロール"
    Private Sub subHead_Disp_伝票日付()
        '----------------------------------------------------------------------------
        '　機能：伝票日付項目の内容出力
        '戻り値：なし
        '　備考：
        '   伝票日付項目の内容出力
        '----------------------------------------------------------------------------

        If gintInDenpNo = 39 Then

            If gintIn端末番号 = 0 Then
                txtHTNO_F.Text = "0"
                txtHTNO_T.Text = "9999"
            Else
                txtHTNO_F.Text = Format$(gintIn端末番号, "###0")
                txtHTNO_T.Text = Format$(gintIn端末番号, "###0")
            End If

        Else

            ' Same three cases as the processing date: 99999999 for everything, 0 for the last
            ' month, or a single day.
            If gintIn伝票日付 = 99999999 Then
                txtDDate_F.Text = "0000/00/00"
                txtDDate_T.Text = "9999/99/99"

            ElseIf gintIn伝票日付 = 0 Then
                txtDDate_F.Text = Format$(Now.AddMonths(-1), "yyyy/MM/dd")
                txtDDate_T.Text = Format$(Now, "yyyy/MM/dd")
            Else
                txtDDate_F.Text = Format$(gintIn伝票日付, "0000/00/00")
                txtDDate_T.Text = Format$(gintIn伝票日付, "0000/00/00")

            End If
        End If
    End Sub
#End Region

End Class
