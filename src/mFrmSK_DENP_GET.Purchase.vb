' Builds the search conditions and fills the result grid for a purchase-slip listing form.
' sub仕入品番条件追加 turns the header From/To fields and one item code into an inline subquery plus join
' conditions. It stores them in mstrSQL_FromH and mstrSQL_WhereH for use in a larger query.
' Fnc37IDX_KUBN maps combo indexes to category codes for that query, and Fnc37KUBN_To_Name maps
' codes back to labels when sub37仕入伝票_Data copies mdtbData rows into mrsDENP. The header setup
' routines seed the supplier, slip-number and category controls from global input values. The
' slip-number focus handlers normalise the text and check the range, sharing the flags
' mblnChk_Cancel and mblnFromTo between events.
Option Strict Off
Option Explicit On
Imports NnsTextBox.NnsTextBox
Imports System.Data.OracleClient
Imports clsTENPO
Imports clsTANTO
Imports clsSIIRE
Imports clsKMF
Imports clsBUMON
Imports clsSNAME
Imports clsSYSTM
Imports clsSYOHN
Imports clsCommDB

Partial Public Class mFrmSK_DENP_GET
    Inherits System.Windows.Forms.Form

    ' スプレッド

    '===================================================
    ' 機能：SQL更新(本体)(品番条件文)追加
    '===================================================
    Private Sub sub仕入品番条件追加(ByVal str品番 As String)

        ' Both strings are reset rather than appended to, so each call replaces any earlier item
        ' condition instead of stacking another subquery.
        mstrSQL_FromH = ""
        mstrSQL_WhereH = ""

        '======================================================
        '2006/03/31
        mstrSQL_FromH = mstrSQL_FromH & " , ( SELECT "
        ' NVL maps null key parts to 0. Grouping by S_DATE, TENPO and SEQ gives one row per slip
        ' key, so the join does not duplicate slip rows when the item appears on several lines of
        ' the same slip.
        mstrSQL_FromH = mstrSQL_FromH & "     NVL(Y.S_DATE  ,0) AS  ZSDATE "
        mstrSQL_FromH = mstrSQL_FromH & "    ,NVL(Y.TENPO   ,0) AS  ZTENPO "
        mstrSQL_FromH = mstrSQL_FromH & "    ,NVL(Y.SEQ     ,0) AS  ZSEQ   "
        mstrSQL_FromH = mstrSQL_FromH & "     FROM SITZM Y "
        mstrSQL_FromH = mstrSQL_FromH & " WHERE "
        mstrSQL_FromH = mstrSQL_FromH & "       Y.KAISYA   = " & gintIni会社
        mstrSQL_FromH = mstrSQL_FromH & " 　AND Y.DELDATE  = 0 "
        ' The category range comes from the two combo indexes through Fnc37IDX_KUBN. For example,
        ' From index 0 and To index 2 give BETWEEN 1 AND 3.
        mstrSQL_FromH = mstrSQL_FromH & "   AND Y.KUBN BETWEEN " & Fnc37IDX_KUBN(cboKUBN_F.SelectedIndex)
        mstrSQL_FromH = mstrSQL_FromH & "       AND " & Fnc37IDX_KUBN(cboKUBN_T.SelectedIndex)
        ' Date fields in yyyy/MM/dd form become yyyymmdd integers by removing the slashes. Empty
        ' or non-numeric text makes CInt throw here.
        mstrSQL_FromH = mstrSQL_FromH & "   AND Y.S_DATE BETWEEN " & CInt(Replace(txtSDate_F.Text, "/", ""))
        mstrSQL_FromH = mstrSQL_FromH & "       AND " & CInt(Replace(txtSDate_T.Text, "/", ""))
        mstrSQL_FromH = mstrSQL_FromH & "   AND Y.DDATE BETWEEN " & CInt(Replace(txtDDate_F.Text, "/", ""))
        mstrSQL_FromH = mstrSQL_FromH & "       AND " & CInt(Replace(txtDDate_T.Text, "/", ""))
        ' The range filter is skipped when From is 0 and To is at or above 99999, which are the
        ' full-range defaults. An untouched field therefore adds no condition.
        If CInt(txtTenpo_F.Text) = 0 And CInt(txtTenpo_T.Text) >= 99999 Then
            '処理なし
        Else
            mstrSQL_FromH = mstrSQL_FromH & "   AND Y.TENPO BETWEEN " & CInt(txtTenpo_F.Text)
            mstrSQL_FromH = mstrSQL_FromH & "       AND " & CInt(txtTenpo_T.Text)
        End If
        If CInt(txtCond1_F.Text) = 0 And CInt(txtCond1_T.Text) >= 999999 Then
            '処理なし
        Else
            mstrSQL_FromH = mstrSQL_FromH & "   AND Y.SIIRE BETWEEN " & CInt(txtCond1_F.Text)
            mstrSQL_FromH = mstrSQL_FromH & "       AND " & CInt(txtCond1_T.Text)
        End If
        ' CLng is used because the upper bound 9999999999999 does not fit in an Integer.
        If CLng(txtTANTO_F.Text) = 0 And CLng(txtTANTO_T.Text) >= 9999999999999 Then
            '処理なし
        Else
            mstrSQL_FromH = mstrSQL_FromH & "   AND Y.TANTO BETWEEN " & CLng(txtTANTO_F.Text)
            mstrSQL_FromH = mstrSQL_FromH & "       AND " & CLng(txtTANTO_T.Text)
        End If
        ' The full slip range 0..99999999 matches the defaults written by subHead_Disp_伝票番号 and
        ' the To handler, so those values leave the slip number unfiltered.
        If CInt(txtDENP_F.Text) = 0 And CInt(txtDENP_T.Text) >= 99999999 Then
            '処理なし
        Else
            mstrSQL_FromH = mstrSQL_FromH & "   AND Y.DENP  BETWEEN " & CInt(txtDENP_F.Text)
            mstrSQL_FromH = mstrSQL_FromH & "       AND " & CInt(txtDENP_T.Text)
        End If
        ' The item code is embedded as a quoted literal with single quotes doubled. For example,
        ' AB'1 becomes 'AB''1'.
        mstrSQL_FromH = mstrSQL_FromH & " AND Y.HINBAN = '" & Replace(str品番, "'", "''") & "'"
        mstrSQL_FromH = mstrSQL_FromH & " GROUP BY Y.S_DATE , Y.TENPO , Y.SEQ "
        ' The alias Z is the name that the join conditions below refer to.
        mstrSQL_FromH = mstrSQL_FromH & " ) Z "

        '2006/03/31
        mstrSQL_WhereH = mstrSQL_WhereH & " AND A.S_DATE = Z.ZSDATE "
        ' Each join condition starts with AND, so mstrSQL_WhereH has to be appended after an
        ' existing condition that uses table alias A.
        mstrSQL_WhereH = mstrSQL_WhereH & " AND A.TENPO  = Z.ZTENPO "
        mstrSQL_WhereH = mstrSQL_WhereH & " AND A.SEQ    = Z.ZSEQ  "

    End Sub

    '===================================================
    ' 機能：コンボの添字(仕入伝票)
    '       として返す
    '===================================================
    Private Function Fnc37IDX_KUBN(ByVal intIndex As Integer) As Integer

        ' Maps a combo index (0 to 5) to a stored category code. Any other index leaves the result
        ' at the Integer default of 0.
        Select Case intIndex
            Case 0  '0:仕入　→　1
                Fnc37IDX_KUBN = 1
            Case 1  '1:返品　→　2
                Fnc37IDX_KUBN = 2
            Case 2  '2:値引　→　3
                Fnc37IDX_KUBN = 3
            Case 3  '3:売変　→　4
                Fnc37IDX_KUBN = 4
            Case 4  '4:現金仕入　→　11
                ' Indexes 4 and 5 return the constants C_検索 and C_選択 rather than literal codes.
                Fnc37IDX_KUBN = C_検索
            Case 5  '5:現金返品　→　12
                Fnc37IDX_KUBN = C_選択
        End Select

    End Function

    '===================================================
    ' 機能：仕入伝票　区分名取得
    '===================================================
    Private Function Fnc37KUBN_To_Name(ByVal intKubn As Integer) As String

        ' Codes not listed below return a single space, so the grid cell gets a blank label
        ' instead of an error.
        Fnc37KUBN_To_Name = " "

        Select Case intKubn
            Case 1  '1:仕入　→　0
                Fnc37KUBN_To_Name = "仕入"
            Case 2  '2:返品　→　1
                Fnc37KUBN_To_Name = "返品"
            Case 3  '3:値引　→　2
                Fnc37KUBN_To_Name = "値引"
            Case 4  '4:売変　→　3
                Fnc37KUBN_To_Name = "売変"
            Case 11 '11:現金仕入　→　4
                Fnc37KUBN_To_Name = "現金仕入"
            Case 12 '12:現金返品　→　5
                Fnc37KUBN_To_Name = "現金返品"
        End Select

    End Function

    '===================================================
    ' 機能：仕入伝票表示
    '       1996/08/08
    '===================================================
    Private Sub sub37仕入伝票_Data()
        Dim intloopcnt2 As Integer
        Dim intloopcnt As Integer
        Dim dtw業者名 As DataRow
        Dim btnSELECT As GrapeCity.Win.ElTabelle.Editors.ButtonEditor = New GrapeCity.Win.ElTabelle.Editors.ButtonEditor
        Dim btnMEISAI As GrapeCity.Win.ElTabelle.Editors.ButtonEditor = New GrapeCity.Win.ElTabelle.Editors.ButtonEditor
        btnSELECT.Text = "選択"
        btnMEISAI.Text = "表示"

        ' This is the last row index. With an empty table it is -1, so the loop does not run and
        ' the grid is left empty.
        intloopcnt2 = mdtbData.Rows.Count() - 1

        CntFP.mcntFPstrMsg = ""
        CntFP.cntsubFP_Disp(5)
        ' The grid stays hidden while it is filled and is shown again and focused after the loop.
        ' The row limit is reset and row addition is allowed so rows can be written at index 0
        ' upward. Row addition is switched off again afterwards.
        mrsDENP.Visible = False
        mrsDENP.MaxMRows = 0 '2005/03/17 ADD
        mrsDENP.AllowUserToAddMRows = True 'ADD 2010/07/07

        ' The progress bar maximum is the last row index, and slot 1 tracks the current row on
        ' each pass.
        CntFP.mcntFPintPbar(0) = intloopcnt2
        CntFP.mcntFPintPbar(1) = 0

        For intloopcnt = 0 To intloopcnt2
            CntFP.mcntFPintPbar(1) = intloopcnt         'progress bar
            CntFP.cntsubFP_Disp(6)                  'progress bar

            dtw業者名 = mdtbData.Rows(intloopcnt)

            ' The stored category code is shown as its name through Fnc37KUBN_To_Name.
            mrsDENP(intloopcnt, "KUBNNM").Value = Fnc37KUBN_To_Name(CInt(dtw業者名.Item("KUBN")))
            ' Format with 0000/00/00 inserts slashes into a yyyymmdd integer. For example,
            ' 12345678 becomes 1234/56/78.
            mrsDENP(intloopcnt, "SDATE").Value = Format(CInt(dtw業者名.Item("SDATE")), "0000/00/00")
            mrsDENP(intloopcnt, "TENPO").Value = Format(CInt(dtw業者名.Item("TENPO")), "####0")
            ' The store, staff and supplier codes are shown next to names looked up by code.
            mrsDENP(intloopcnt, "TENPONM").Value = fncTENPO_Get(CInt(dtw業者名.Item("TENPO")))
            mrsDENP(intloopcnt, "KOSU").Value = Format(CInt(dtw業者名.Item("TKOSU")), "####,##0")
            mrsDENP(intloopcnt, "TANTONM").Value = FncTANTO_Get(CLng(dtw業者名.Item("TANTO")))
            mrsDENP(intloopcnt, "DENP").Value = Format(CInt(dtw業者名.Item("DENP")), "#######0")
            mrsDENP(intloopcnt, "DDATE").Value = Format(CInt(dtw業者名.Item("DDATE")), "0000/00/00")
            mrsDENP(intloopcnt, "SUB").Value = Format(CInt(dtw業者名.Item("SIIRE")), "#####0")
            mrsDENP(intloopcnt, "SUBNM").Value = FncSIIRE_Get(CInt(dtw業者名.Item("SIIRE")))
            ' TUKEIN is shown with thousands separators. For example, 1234567 becomes 1,234,567.
            mrsDENP(intloopcnt, "KEI").Value = Format(CInt(dtw業者名.Item("TUKEIN")), "###,###,##0")
            mrsDENP(intloopcnt, "BIKO").Value = CStr(dtw業者名.Item("MEMO"))
            ' Every row gets the detail button, but the select button is added only when
            ' gintInMode is 1. All rows share the same two editor instances.
            mrsDENP(intloopcnt, "btnMEISAI").Editor = btnMEISAI
            If gintInMode = 1 Then
                mrsDENP(intloopcnt, "btnSELECT").Editor = btnSELECT
            End If

        Next

        mrsDENP.AllowUserToAddMRows = False 'ADD 2010/07/07
        mrsDENP.Visible = True
        mrsDENP.Focus()

        ' Zeroing the maximum and redisplaying resets the progress bar after the fill.
        CntFP.mcntFPintPbar(0) = 0
        CntFP.cntsubFP_Disp(6)

    End Sub

    '===================================================
    ' 機能：仕入ｺｰﾄﾞｺﾝﾄﾛｰﾙ 更新
    '===================================================
    Private Sub subSIIRE_Syori()

        '仕入先ｺﾝﾄﾛｰﾙの操作と名称表示
        If gintIn仕入先 = 0 Then
            ' With no supplier given, the range becomes 0..999999. sub仕入品番条件追加 treats that range
            ' as no filter, and the name labels are cleared.
            txtCond1_F.Text = Format(0, "#####0")
            lblCond1_F_Nm.Text = ""
            txtCond1_T.Text = Format(999999, "#####0")
            lblCond1_T_Nm.Text = ""
        Else
            ' A given supplier fixes both ends of the range to that code and shows its name on
            ' both labels.
            txtCond1_F.Text = Format(gintIn仕入先, "#####0")
            lblCond1_F_Nm.Text = FncSIIRE_Get(gintIn仕入先)
            txtCond1_T.Text = Format(gintIn仕入先, "#####0")
            lblCond1_T_Nm.Text = FncSIIRE_Get(gintIn仕入先)
        End If

    End Sub

    '==================================================
    ' 機能：名称　の取得
    ' 型式：Function FncSIIRE_Get( [今終]仕入先 ) As String
    '==================================================
    Private Function FncSIIRE_Get(ByVal intSIIRE As Integer) As String
        Dim dtwSIIRE As DataRow

        Dim istrSIIRE(0) As Object
        istrSIIRE(0) = intSIIRE
        ' Rows.Find searches gdtbSIIRE by its primary key using the supplier code. If no row is
        ' found, an empty string is returned.
        dtwSIIRE = gdtbSIIRE.Rows.Find(istrSIIRE(0))
        If dtwSIIRE Is Nothing = True Then
            FncSIIRE_Get = ""
        Else
            ' The name is cut to its first 20 characters, so longer names are truncated in labels
            ' and grid cells.
            FncSIIRE_Get = Mid(CStr(dtwSIIRE("NM")), 1, 20)
        End If

    End Function
    '==================================================
    ' 機能：ヘッダー表示(伝票番号 From__To__)
    '==================================================
    Private Sub subHead_Disp_伝票番号()
        ' A zero slip number gives the full range 0..99999999. Any other value fixes both From and
        ' To to that number.
        If gintIn伝票番号 = 0 Then
            txtDENP_F.Text = Format(0, "#######0")
            txtDENP_T.Text = Format(99999999, "#######0")
        Else
            txtDENP_F.Text = Format(gintIn伝票番号, "#######0")
            txtDENP_T.Text = Format(gintIn伝票番号, "#######0")
        End If
    End Sub
    '===================================================
    ' 機能：*_KeyDown
    '       Enter key:=>Tab key
    '===================================================
    Private Sub txtDENP_F_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtDENP_F.KeyDown
        ' On Enter or Tab, when str伝票番号(8) is "1", mblnFromTo is set. The LostFocus handler then
        ' copies From into To.
        If e.KeyCode = Keys.Enter Or e.KeyCode = Keys.Tab Then
            If str伝票番号(8) = "1" Then
                mblnFromTo = True
            End If
        End If
    End Sub
    '===================================================
    ' 機能：*_LostFocus
    '       Ins
    '===================================================
    Private Sub txtDENP_F_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtDENP_F.LostFocus
        Dim i As Integer

        ' Normalisation is skipped while a cancel is pending or when the text box reports an
        ' invalid value.
        If mblnChk_Cancel = True Or txtDENP_F.NnsErrValue = True Then
        Else
            ' Empty text is treated as 0 and rewritten as "0".
            If txtDENP_F.Text = Nothing Then
                i = 0
            Else
                i = CInt(txtDENP_F.Text)
            End If

            txtDENP_F.Text = Format(i, "#######0")
        End If

        ' The cancel flag is cleared and then set again if this field is in error. The next
        ' LostFocus handler, such as the To field's, will then skip its normalisation.
        mblnChk_Cancel = False
        If txtDENP_F.NnsErrValue = True Then
            mblnChk_Cancel = True
        End If

        If mblnFromTo = True Then
            ' Only a non-zero From value is copied into To, so a From of 0 leaves To at its
            ' current bound. The flag is cleared afterwards so the copy happens only once per key
            ' press.
            If Val(txtDENP_F.Text) <> 0 Then
                txtDENP_T.Text = txtDENP_F.Text
            End If
        End If
        mblnFromTo = False

    End Sub
    Private Sub txtDENP_T_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtDENP_T.LostFocus
        Dim i As Integer

        ' Any earlier message is cleared before validating, so a stale range error disappears once
        ' the range is fixed.
        CntFP.mcntFPstrMsg = ""
        CntFP.cntsubFP_Disp(5)

        If mblnChk_Cancel = True Or txtDENP_T.NnsErrValue = True Then
        Else
            If txtDENP_T.Text = Nothing Then
                ' Empty To text becomes 99999999, which is the full-range upper bound.
                i = 99999999
            Else
                i = CInt(txtDENP_T.Text)
            End If
            txtDENP_T.Text = Format(i, "#######0")

            ' The two ends are compared as Long. When From exceeds To, message 0/16 is fetched and
            ' shown, prefixed with the slip-number label text.
            If CLng(txtDENP_F.Text) > CLng(txtDENP_T.Text) Then
                gobjCommDB.FncGET_MSG(0, 16)
                CntFP.mcntFPstrMsg = lblDENP.Text & "の" & gobjCommDB.mstrMsg_2
                CntFP.cntsubFP_Disp(5)
            End If
        End If
        mblnChk_Cancel = False
        If txtDENP_T.NnsErrValue = True Then
            mblnChk_Cancel = True
        End If
    End Sub
    '==================================================
    ' 機能：ヘッダー表示(区分の表示No2)
    '==================================================
    Private Sub subHead_Disp_区分()

        lbl_1.Visible = True
        cboKUBN_T.Visible = True
        lbl_1.Text = ""

        ' gintInDenpNo chooses which category sets the combos offer, and gintIn区分 chooses the
        ' preselected indexes. For screen 32, category 0 selects indexes 0 through 2, which is
        ' every listed category. Other categories narrow the range to a single one.
        Select Case gintInDenpNo
            Case 32
                cboKUBN_F.Enabled = True
                lbl_1.Text = "～"
                Select Case gintIn区分
                    Case 0
                        cboKUBN_F.SelectedIndex = 0
                        cboKUBN_T.SelectedIndex = 2
                    Case 1
                        cboKUBN_F.SelectedIndex = 0
                        cboKUBN_T.SelectedIndex = 0
                    Case 2
                        cboKUBN_F.SelectedIndex = 1
                        cboKUBN_T.SelectedIndex = 1
                    Case 3
                        cboKUBN_F.SelectedIndex = 2
                        cboKUBN_T.SelectedIndex = 2
                End Select
            Case 33
                cboKUBN_F.Enabled = True
                lbl_1.Text = "～"
                Select Case gintIn区分
                    Case 0
                        cboKUBN_F.SelectedIndex = 0
                        cboKUBN_T.SelectedIndex = 0
                    Case 1
                        cboKUBN_F.SelectedIndex = 0
                        cboKUBN_T.SelectedIndex = 0
                    Case 2
                        cboKUBN_F.SelectedIndex = 1
                        cboKUBN_T.SelectedIndex = 1
                End Select
            Case 35
                cboKUBN_F.Enabled = True
                lbl_1.Text = "～"
                Select Case gintIn区分
                    Case 0
                        cboKUBN_F.SelectedIndex = 0
                        cboKUBN_T.SelectedIndex = 3
                    Case 1
                        cboKUBN_F.SelectedIndex = 0
                        cboKUBN_T.SelectedIndex = 0
                    Case 2
                        cboKUBN_F.SelectedIndex = 1
                        cboKUBN_T.SelectedIndex = 1
                    Case 11
                        cboKUBN_F.SelectedIndex = 2
                        cboKUBN_T.SelectedIndex = 2
                    Case 12
                        cboKUBN_F.SelectedIndex = 3
                        cboKUBN_T.SelectedIndex = 3
                End Select
            Case 37
                cboKUBN_F.Enabled = True
                lbl_1.Text = "～"
                Select Case gintIn区分
                    Case 0
                        cboKUBN_F.SelectedIndex = 0
                        cboKUBN_T.SelectedIndex = 5
                    Case 1
                        cboKUBN_F.SelectedIndex = 0
                        cboKUBN_T.SelectedIndex = 0
                    Case 2
                        cboKUBN_F.SelectedIndex = 1
                        cboKUBN_T.SelectedIndex = 1
                    Case 3
                        cboKUBN_F.SelectedIndex = 2
                        cboKUBN_T.SelectedIndex = 2
                    Case 4
                        cboKUBN_F.SelectedIndex = 3
                        cboKUBN_T.SelectedIndex = 3
                    Case 11
                        cboKUBN_F.SelectedIndex = 4
                        cboKUBN_T.SelectedIndex = 4
                    Case 12
                        cboKUBN_F.SelectedIndex = 5
                        cboKUBN_T.SelectedIndex = 5
                End Select
            ' For screens 38 and 83, the From combo is disabled, and the tilde and To combo are
            ' hidden for the listed categories. Any other category leaves both combos as they
            ' were.
            Case 38, 83
                cboKUBN_F.Enabled = False
                Select Case gintIn区分
                    Case 1
                        lbl_1.Visible = False
                        cboKUBN_T.Visible = False
                        cboKUBN_F.SelectedIndex = 0
                    Case 2
                        lbl_1.Visible = False
                        cboKUBN_T.Visible = False
                        cboKUBN_F.SelectedIndex = 0
                    Case 3
                        lbl_1.Visible = False
                        cboKUBN_T.Visible = False
                        cboKUBN_F.SelectedIndex = 0
                    Case 11, 12
                        lbl_1.Visible = False
                        cboKUBN_T.Visible = False
                        cboKUBN_F.SelectedIndex = 0
                End Select
            ' For screens 39, 40 and 41, a single fixed category at index 0 is shown, and the To
            ' combo and tilde are hidden.
            Case 39, 40 '会社間,会社間返品
                cboKUBN_F.Enabled = False
                lbl_1.Visible = False
                cboKUBN_T.Visible = False
                cboKUBN_F.SelectedIndex = 0
            Case 41 '移動出庫
                cboKUBN_F.Enabled = False
                lbl_1.Visible = False
                cboKUBN_T.Visible = False
                cboKUBN_F.SelectedIndex = 0
        End Select
    End Sub
    '=====================================================================
    'ADD START 2002/01/08
    Private Sub txtHinban_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtHinban.DoubleClick
        ' Double-clicking the item-code field runs the same action as pressing key 7. Clicking its
        ' label does the same, but only while the field is enabled.
        subHome_Key_Down(7)
    End Sub
    Private Sub lblHinban_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblHinban.Click
        If txtHinban.Enabled = True Then
            subHome_Key_Down(7)
        End If
    End Sub
    'ADD END   2002/01/08
End Class
