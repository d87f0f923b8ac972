' Builds search SQL for order slips and fills the mrsDENP grid from mdtbData for either
' stocktaking slips or order slips. The SQL is assembled in shared string fields (Main, From,
' FromH, Where, WhereH, Group, Order) and joined into mstrSQL. When a product number is entered,
' the search filters move into a grouped subquery Z on the same table, and Z is joined to alias A
' so only slips holding that product come back. A range left at its full span (0 up to all nines)
' adds no filter. The fill routines read mdtbData row by row and report progress through CntFP.
Partial Public Class mFrmSK_DENP_GET
    Inherits System.Windows.Forms.Form

    'SQL文＆パラメータ

#Region "       棚卸伝票   "
    ''' <summary>
    ''' Builds derived table Z of distinct TENPO, DENP and SEQ keys from TNATZ rows that match the
    ''' company, are not deleted, have BGYO 0 and KUBN 1, fall in the date and optional ranges, and
    ''' hold this exact product number. It also builds the join of A to Z. Both strings are reset
    ''' first. FromH starts with a comma so it can follow the caller's FROM table list directly.
    ''' </summary>
    Private Sub sUB棚卸品番条件追加(str品番 As String)

        mstrSQL_FromH = ""
        mstrSQL_WhereH = ""

        mstrSQL_FromH = mstrSQL_FromH & " , ( SELECT "
        mstrSQL_FromH = mstrSQL_FromH & "     NVL(Y.TENPO   ,0) AS  ZTENPO "
        mstrSQL_FromH = mstrSQL_FromH & "    ,NVL(Y.DENP    ,0) AS  ZDENP "
        mstrSQL_FromH = mstrSQL_FromH & "    ,NVL(Y.SEQ     ,0) AS  ZSEQ  "
        mstrSQL_FromH = mstrSQL_FromH & "     FROM TNATZ Y "

        mstrSQL_FromH = mstrSQL_FromH & "     WHERE "
        mstrSQL_FromH = mstrSQL_FromH & "       Y.KAISYA   = " & gintIni会社
        mstrSQL_FromH = mstrSQL_FromH & " 　AND Y.DELDATE  = 0 "
        mstrSQL_FromH = mstrSQL_FromH & " 　AND Y.BGYO     = 0 "
        mstrSQL_FromH = mstrSQL_FromH & " 　AND Y.KUBN     = 1 "
        ' Slashes are stripped so the typed date compares as a plain integer with SDATE. CInt
        ' throws if the remaining text is not numeric.
        mstrSQL_FromH = mstrSQL_FromH & "   AND Y.SDATE  BETWEEN " & CInt(Replace(txtSDate_F.Text, "/", ""))
        mstrSQL_FromH = mstrSQL_FromH & "       AND " & CInt(Replace(txtSDate_T.Text, "/", ""))
        ' A range of 0 to 9999 or more counts as all and adds nothing. For example, 0 and 9999 is
        ' skipped, while 1 and 9999 gives BETWEEN 1 AND 9999. Because And evaluates both sides,
        ' both boxes must hold numbers.
        If CInt(txtHTNO_F.Text) = 0 And CInt(txtHTNO_T.Text) >= 9999 Then

        Else
            mstrSQL_FromH = mstrSQL_FromH & "   AND Y.HTNO  BETWEEN " & CInt(txtHTNO_F.Text)
            mstrSQL_FromH = mstrSQL_FromH & "       AND " & CInt(txtHTNO_T.Text)
        End If
        If CInt(txtTenpo_F.Text) = 0 And CInt(txtTenpo_T.Text) >= 99999 Then

        Else
            mstrSQL_FromH = mstrSQL_FromH & "   AND Y.TENPO BETWEEN " & CInt(txtTenpo_F.Text)
            mstrSQL_FromH = mstrSQL_FromH & "       AND " & CInt(txtTenpo_T.Text)
        End If
        ' Cond1 filters TANA here, with an eight-digit all value. The order-slip code uses the
        ' same boxes for SIIRE, with a six-digit all value.
        If CInt(txtCond1_F.Text) = 0 And CInt(txtCond1_T.Text) >= 99999999 Then
        Else
            mstrSQL_FromH = mstrSQL_FromH & "   AND Y.TANA  BETWEEN " & CInt(txtCond1_F.Text)
            mstrSQL_FromH = mstrSQL_FromH & "       AND " & CInt(txtCond1_T.Text)
        End If

        ' Staff codes use CLng because the thirteen-digit upper bound exceeds the Integer range.
        If CLng(txtTANTO_F.Text) = 0 And CLng(txtTANTO_T.Text) >= 9999999999999 Then

        Else
            mstrSQL_FromH = mstrSQL_FromH & "   AND Y.TANTO BETWEEN " & CLng(txtTANTO_F.Text)
            mstrSQL_FromH = mstrSQL_FromH & "       AND " & CLng(txtTANTO_T.Text)
        End If

        If CInt(txtDENP_F.Text) = 0 And CInt(txtDENP_T.Text) >= 99999999 Then
        Else
            mstrSQL_FromH = mstrSQL_FromH & "   AND Y.DENP  BETWEEN " & CInt(txtDENP_F.Text)
            mstrSQL_FromH = mstrSQL_FromH & "       AND " & CInt(txtDENP_T.Text)
        End If

        ' Single quotes are doubled so the product number stays inside the SQL string literal.
        mstrSQL_FromH = mstrSQL_FromH & " AND Y.HINBAN = '" & Replace(str品番, "'", "''") & "'"

        ' Grouping gives each slip line key once, even when several TNATZ rows match, so the join
        ' does not repeat rows of A.
        mstrSQL_FromH = mstrSQL_FromH & " GROUP BY Y.TENPO , Y.DENP , Y.SEQ "
        mstrSQL_FromH = mstrSQL_FromH & " ) Z "

        ' These are appended after the caller's WHERE conditions, so each begins with AND.
        mstrSQL_WhereH = mstrSQL_WhereH & " AND A.TENPO  = Z.ZTENPO "
        mstrSQL_WhereH = mstrSQL_WhereH & " AND A.DENP   = Z.ZDENP  "
        mstrSQL_WhereH = mstrSQL_WhereH & " AND A.SEQ    = Z.ZSEQ  "

    End Sub

    ''' <summary>
    ''' Index 0 maps to division 1. Any other index leaves the default result of 0.
    ''' </summary>
    Private Function Fnc39IDX_KUBN(ByVal intIndex As Integer) As Integer
        Select Case intIndex
            Case 0
                Fnc39IDX_KUBN = 1
        End Select
    End Function
    ''' <summary>
    ''' Unknown codes yield a single space rather than Nothing.
    ''' </summary>
    Private Function Fnc39KUBN_To_Name(ByVal intKubn As Integer) As String
        Fnc39KUBN_To_Name = " "
        Select Case intKubn
            Case 1
                Fnc39KUBN_To_Name = "通常棚卸"
        End Select
    End Function
    ''' <summary>
    ''' SKUBN 0, 1 and 2 map to their entry-source names. Other values give a space.
    ''' </summary>
    Private Function Fnc39SKUBN_To_Name(ByVal intKubn As Integer) As String
        Fnc39SKUBN_To_Name = " "
        Select Case intKubn
            Case 0
                Fnc39SKUBN_To_Name = "棚卸伝票入力"
            Case 1
                Fnc39SKUBN_To_Name = "ＨＴ入力"
            Case 2
                Fnc39SKUBN_To_Name = "棚卸記入表入力"
        End Select
    End Function

    ''' <summary>
    ''' Copies each mdtbData row into the grid row with the same index, showing names for division,
    ''' store, staff and entry source. The grid is hidden during the fill and shown and focused at
    ''' the end.
    ''' </summary>
    Private Sub sub39棚卸伝票_Data()

        Dim intRow As Integer
        Dim intRtn As Integer
        Dim dcr As DataRow
        Dim mebMEISAI As GrapeCity.Win.ElTabelle.Editors.ButtonEditor
        Dim mebSELECT As GrapeCity.Win.ElTabelle.Editors.ButtonEditor

        ' intRtn is the last row index. For an empty table it is -1, so the loop does not run and
        ' the grid stays empty.
        intRtn = mdtbData.Rows.Count - 1
        ' One editor of each button kind is shared by every row.
        mebSELECT = New GrapeCity.Win.ElTabelle.Editors.ButtonEditor
        mebSELECT.Text = "選択"
        mebMEISAI = New GrapeCity.Win.ElTabelle.Editors.ButtonEditor
        mebMEISAI.Text = "表示"

        Me.mrsDENP.Visible = False
        Me.CntFP.mcntFPstrMsg = ""
        ' CntFP is driven by codes: 5 after its message is cleared, and 6 after each change to
        ' mcntFPintPbar, where index 0 holds the total and index 1 the current row.
        Me.CntFP.cntsubFP_Disp(5)

        ' MaxMRows 0 clears earlier results. Adding rows is allowed only while the fill runs and
        ' is switched off afterwards.
        Me.mrsDENP.MaxMRows = 0
        Me.mrsDENP.AllowUserToAddMRows = True

        Me.CntFP.mcntFPintPbar(0) = intRtn
        Me.CntFP.mcntFPintPbar(1) = 0

        For intRow = 0 To intRtn
            Me.CntFP.mcntFPintPbar(1) = intRow '行数カウント
            Me.CntFP.cntsubFP_Disp(6)

            dcr = mdtbData.Rows(intRow)

            Me.mrsDENP(intRow, "KUBNNM").Value = Me.Fnc39KUBN_To_Name(CInt(dcr.Item("KUBN"))) '区分

            ' The integer is shown with slashes inserted, for example 12345678 becomes 1234/56/78.
            Me.mrsDENP(intRow, "SDATE").Value = Format(CInt(dcr.Item("SDATE")), "0000/00/00")
            Me.mrsDENP(intRow, "TENPO").Value = Format(CInt(dcr.Item("TENPO")), "####0")
            Me.mrsDENP(intRow, "TENPONM").Value = Me.fncTENPO_Get(CInt(dcr.Item("TENPO")))
            Me.mrsDENP(intRow, "TANTONM").Value = Me.FncTANTO_Get(CLng(dcr.Item("TANTO")))
            Me.mrsDENP(intRow, "DENP").Value = Format(CInt(dcr.Item("DENP")), "#######0")
            ' For stocktaking slips the SUB column shows the HT number. The order-slip fill puts
            ' the supplier code here instead.
            Me.mrsDENP(intRow, "SUB").Value = Format(CInt(dcr.Item("HTNO")), "#####0")
            Me.mrsDENP(intRow, "SUBNM").Value = Me.Fnc39SKUBN_To_Name(CInt(dcr.Item("SKUBN")))

            Me.mrsDENP(intRow, "btnMEISAI").Editor = mebMEISAI
            ' The select button is attached only when gintInMode is 1. Otherwise rows get only the
            ' detail button.
            If gintInMode = 1 Then
                Me.mrsDENP(intRow, "btnSELECT").Editor = mebSELECT
            End If
        Next

        Me.mrsDENP.AllowUserToAddMRows = False
        Me.mrsDENP.Visible = True
        Me.mrsDENP.Focus()

        ' Setting the total back to 0 and redrawing ends the progress display.
        Me.CntFP.mcntFPintPbar(0) = 0
        Me.CntFP.cntsubFP_Disp(6)

    End Sub

#End Region

#Region "発注伝票"

    '=======================================================================
    'ＳＱＬ生成
    '=======================================================================
    Private Sub sub33発注伝票_SQL_Make()

        ' Resets every SQL part and builds one row per slip, grouped by date, store, division,
        ' supplier and slip number. End date, staff and memo are taken as maximums and quantities
        ' as sums. The finished text is left in mstrSQL.
        mstrSQL = ""
        mstrSQL_Main = " SELECT "
        mstrSQL_From = " FROM "
        mstrSQL_Where = " WHERE "
        mstrSQL_Group = " GROUP BY "
        mstrSQL_Order = " ORDER BY "

        mstrSQL_FromH = ""
        mstrSQL_WhereH = ""

        mstrSQL_Main = mstrSQL_Main & "  NVL(A.S_DATE   , 0 ) AS SDATE "
        mstrSQL_Main = mstrSQL_Main & " ,NVL(A.TENPO    , 0 ) AS TENPO "
        mstrSQL_Main = mstrSQL_Main & " ,NVL(A.KUBN     , 0 ) AS KUBN "
        mstrSQL_Main = mstrSQL_Main & " ,NVL(A.SIIRE    , 0 ) AS SIIRE "
        mstrSQL_Main = mstrSQL_Main & " ,NVL(A.DENP     , 0 ) AS DENP  "
        mstrSQL_Main = mstrSQL_Main & " ,MAX(NVL(A.SIENDDATE, 0 )) AS SIENDDATE "
        mstrSQL_Main = mstrSQL_Main & " ,MAX(NVL(A.TANTO    , 0 )) AS TANTO "
        mstrSQL_Main = mstrSQL_Main & " ,SUM(NVL(A.KOSU     , 0 )) AS KOSU   "
        mstrSQL_Main = mstrSQL_Main & " ,SUM(NVL(A.SIKOSU   , 0 )) AS SIKOSU "
        mstrSQL_Main = mstrSQL_Main & " ,MAX(NVL(A.MEMO1    ,' ')) AS MEMO "

        mstrSQL_From = mstrSQL_From & "  HACYU A "

        mstrSQL_Where = mstrSQL_Where & "       A.KAISYA   = " & gintIni会社
        mstrSQL_Where = mstrSQL_Where & " 　AND A.DELDATE  = 0 "

        ' With a blank product number the filters apply to A directly. Otherwise they apply only
        ' inside Z, and A rows survive through the join on S_DATE, TENPO and DENP.
        If txtHinban.Text.Trim = "" Then
            ' Each combo index is mapped to a code, so indexes 0 and 1 give BETWEEN 1 AND 2.
            mstrSQL_Where = mstrSQL_Where & "   AND A.KUBN BETWEEN " & Fnc33IDX_KUBN(cboKUBN_F.SelectedIndex)
            mstrSQL_Where = mstrSQL_Where & "       AND " & Fnc33IDX_KUBN(cboKUBN_T.SelectedIndex)

            mstrSQL_Where = mstrSQL_Where & "   AND A.S_DATE BETWEEN " & CInt(Replace(txtSDate_F.Text, "/", ""))
            mstrSQL_Where = mstrSQL_Where & "       AND " & CInt(Replace(txtSDate_T.Text, "/", ""))

            If CInt(txtTenpo_F.Text) = 0 And CInt(txtTenpo_T.Text) >= 99999 Then

            Else
                mstrSQL_Where = mstrSQL_Where & "   AND A.TENPO BETWEEN " & CInt(txtTenpo_F.Text)
                mstrSQL_Where = mstrSQL_Where & "       AND " & CInt(txtTenpo_T.Text)
            End If
            ' For suppliers, the all range is 0 to 999999.
            If CInt(txtCond1_F.Text) = 0 And CInt(txtCond1_T.Text) >= 999999 Then
            Else
                mstrSQL_Where = mstrSQL_Where & "   AND A.SIIRE BETWEEN " & CInt(txtCond1_F.Text)
                mstrSQL_Where = mstrSQL_Where & "       AND " & CInt(txtCond1_T.Text)
            End If
            If CLng(txtTANTO_F.Text) = 0 And CLng(txtTANTO_T.Text) >= 9999999999999 Then
            Else
                mstrSQL_Where = mstrSQL_Where & "   AND A.TANTO BETWEEN " & CLng(txtTANTO_F.Text)
                mstrSQL_Where = mstrSQL_Where & "       AND " & CLng(txtTANTO_T.Text)
            End If
            If CInt(txtDENP_F.Text) = 0 And CInt(txtDENP_T.Text) >= 99999999 Then

            Else
                mstrSQL_Where = mstrSQL_Where & "   AND A.DENP  BETWEEN " & CInt(txtDENP_F.Text)
                mstrSQL_Where = mstrSQL_Where & "       AND " & CInt(txtDENP_T.Text)
            End If
        Else
            sub発注品番条件追加(txtHinban.Text.Trim)

        End If

        ' These keys must match the non-aggregated SELECT columns or the statement fails.
        mstrSQL_Group = mstrSQL_Group & " A.S_DATE , A.TENPO , A.KUBN , A.SIIRE , A.DENP "
        ' Newest dates come first, then stores ascending, then slip numbers descending.
        mstrSQL_Order = mstrSQL_Order & "  A.S_DATE  DESC , A.TENPO , A.DENP DESC "

        ' FromH follows From because it begins with a comma, and WhereH follows Where because it
        ' begins with AND. Both are empty when no product number is given.
        mstrSQL = mstrSQL_Main & mstrSQL_From & mstrSQL_FromH & mstrSQL_Where & mstrSQL_WhereH & mstrSQL_Group & mstrSQL_Order

    End Sub
    ''' <summary>
    ''' Builds Z of distinct S_DATE, TENPO and DENP keys from HACYU rows that pass the same filters
    ''' as the plain search and carry this product number, plus the join of A to Z on those three
    ''' keys.
    ''' </summary>
    Private Sub sub発注品番条件追加(ByVal str品番 As String)

        mstrSQL_FromH = ""
        mstrSQL_WhereH = ""

        mstrSQL_FromH = mstrSQL_FromH & " , ( SELECT "
        mstrSQL_FromH = mstrSQL_FromH & "     NVL(Y.S_DATE  ,0) AS  ZSDATE "
        mstrSQL_FromH = mstrSQL_FromH & "    ,NVL(Y.TENPO   ,0) AS  ZTENPO "
        mstrSQL_FromH = mstrSQL_FromH & "    ,NVL(Y.DENP    ,0) AS  ZDENP  "
        mstrSQL_FromH = mstrSQL_FromH & "     FROM HACYU Y "

        mstrSQL_FromH = mstrSQL_FromH & " WHERE "
        mstrSQL_FromH = mstrSQL_FromH & "       Y.KAISYA   = " & gintIni会社
        mstrSQL_FromH = mstrSQL_FromH & " 　AND Y.DELDATE  = 0 "

        ' Division and date are always filtered here, since in product mode the outer query
        ' applies only company and deletion conditions.
        mstrSQL_FromH = mstrSQL_FromH & "   AND Y.KUBN BETWEEN " & Fnc33IDX_KUBN(cboKUBN_F.SelectedIndex)
        mstrSQL_FromH = mstrSQL_FromH & "       AND " & Fnc33IDX_KUBN(cboKUBN_T.SelectedIndex)

        mstrSQL_FromH = mstrSQL_FromH & "   AND Y.S_DATE BETWEEN " & CInt(Replace(txtSDate_F.Text, "/", ""))
        mstrSQL_FromH = mstrSQL_FromH & "       AND " & CInt(Replace(txtSDate_T.Text, "/", ""))

        If CInt(txtTenpo_F.Text) = 0 And CInt(txtTenpo_T.Text) >= 99999 Then

        Else
            mstrSQL_FromH = mstrSQL_FromH & "   AND Y.TENPO BETWEEN " & CInt(txtTenpo_F.Text)
            mstrSQL_FromH = mstrSQL_FromH & "       AND " & CInt(txtTenpo_T.Text)
        End If
        If CInt(txtCond1_F.Text) = 0 And CInt(txtCond1_T.Text) >= 999999 Then
        Else
            mstrSQL_FromH = mstrSQL_FromH & "   AND Y.SIIRE BETWEEN " & CInt(txtCond1_F.Text)
            mstrSQL_FromH = mstrSQL_FromH & "       AND " & CInt(txtCond1_T.Text)
        End If
        If CLng(txtTANTO_F.Text) = 0 And CLng(txtTANTO_T.Text) >= 9999999999999 Then
        Else
            mstrSQL_FromH = mstrSQL_FromH & "   AND Y.TANTO BETWEEN " & CLng(txtTANTO_F.Text)
            mstrSQL_FromH = mstrSQL_FromH & "       AND " & CLng(txtTANTO_T.Text)
        End If
        If CInt(txtDENP_F.Text) = 0 And CInt(txtDENP_T.Text) >= 99999999 Then

        Else
            mstrSQL_FromH = mstrSQL_FromH & "   AND Y.DENP  BETWEEN " & CInt(txtDENP_F.Text)
            mstrSQL_FromH = mstrSQL_FromH & "       AND " & CInt(txtDENP_T.Text)
        End If

        mstrSQL_FromH = mstrSQL_FromH & " AND Y.HINBAN = '" & Replace(str品番, "'", "''") & "'"

        ' One key per slip keeps the outer SUM of KOSU and SIKOSU from being multiplied when the
        ' product appears on several lines.
        mstrSQL_FromH = mstrSQL_FromH & " GROUP BY Y.S_DATE , Y.TENPO , Y.DENP "
        mstrSQL_FromH = mstrSQL_FromH & " ) Z "

        mstrSQL_WhereH = mstrSQL_WhereH & " AND A.S_DATE = Z.ZSDATE "
        mstrSQL_WhereH = mstrSQL_WhereH & " AND A.TENPO  = Z.ZTENPO  "
        mstrSQL_WhereH = mstrSQL_WhereH & " AND A.DENP   = Z.ZDENP   "

    End Sub
    ''' <summary>
    ''' Index 0 maps to 1 and index 1 maps to 2. Any other index returns 0.
    ''' </summary>
    Private Function Fnc33IDX_KUBN(ByVal intIndex As Integer) As Integer
        Select Case intIndex
            Case 0
                Fnc33IDX_KUBN = 1
            Case 1
                Fnc33IDX_KUBN = 2
        End Select
    End Function
    ''' <summary>
    ''' Only division 1 has a name. Division 2 and any other value show a space.
    ''' </summary>
    Private Function Fnc33KUBN_To_Name(ByVal intKubn As Integer) As String
        Fnc33KUBN_To_Name = " "
        Select Case intKubn
            Case 1
                Fnc33KUBN_To_Name = "仕入（単品）"
        End Select
    End Function

    ''' <summary>
    ''' Follows the same fill pattern as the stocktaking grid, and adds quantity, end date,
    ''' supplier, ordered total and memo columns.
    ''' </summary>
    Private Sub sub発注伝票_Data_33()

        Dim intRow As Integer
        Dim intRtn As Integer
        Dim dcr As DataRow
        Dim mebMEISAI As GrapeCity.Win.ElTabelle.Editors.ButtonEditor
        Dim mebSELECT As GrapeCity.Win.ElTabelle.Editors.ButtonEditor

        intRtn = mdtbData.Rows.Count - 1
        mebSELECT = New GrapeCity.Win.ElTabelle.Editors.ButtonEditor
        mebSELECT.Text = "選択"
        mebMEISAI = New GrapeCity.Win.ElTabelle.Editors.ButtonEditor
        mebMEISAI.Text = "表示"

        Me.mrsDENP.Visible = False
        Me.CntFP.mcntFPstrMsg = ""
        Me.CntFP.cntsubFP_Disp(5)

        Me.mrsDENP.MaxMRows = 0
        Me.mrsDENP.AllowUserToAddMRows = True

        Me.CntFP.mcntFPintPbar(0) = intRtn
        Me.CntFP.mcntFPintPbar(1) = 0

        For intRow = 0 To intRtn
            Me.CntFP.mcntFPintPbar(1) = intRow '行数カウント
            Me.CntFP.cntsubFP_Disp(6)

            dcr = mdtbData.Rows(intRow)

            Me.mrsDENP(intRow, "KUBNNM").Value = Me.Fnc33KUBN_To_Name(CInt(dcr.Item("KUBN")))

            Me.mrsDENP(intRow, "SDATE").Value = Format(CInt(dcr.Item("SDATE")), "0000/00/00")
            Me.mrsDENP(intRow, "TENPO").Value = Format(CInt(dcr.Item("TENPO")), "####0")
            Me.mrsDENP(intRow, "TENPONM").Value = Me.fncTENPO_Get(CInt(dcr.Item("TENPO")))
            ' Thousands separators are added, so 12345 shows as 12,345.
            Me.mrsDENP(intRow, "KOSU").Value = Format(CInt(dcr.Item("KOSU")), "####,##0")
            Me.mrsDENP(intRow, "TANTONM").Value = Me.FncTANTO_Get(CLng(dcr.Item("TANTO")))
            Me.mrsDENP(intRow, "DENP").Value = Format(CInt(dcr.Item("DENP")), "#######0")
            ' An end date of 0, the NVL default, leaves DDATE unset instead of showing zeros.
            If CInt(dcr.Item("SIENDDATE")) <> 0 Then
                Me.mrsDENP(intRow, "DDATE").Value = Format(CInt(dcr.Item("SIENDDATE")), "0000/00/00")
            End If
            Me.mrsDENP(intRow, "SUB").Value = Format(CInt(dcr.Item("SIIRE")), "#####0")
            Me.mrsDENP(intRow, "SUBNM").Value = Me.FncSIIRE_Get(CInt(dcr.Item("SIIRE")))
            ' The summed SIKOSU is shown with separators, for example 1234567 as 1,234,567.
            Me.mrsDENP(intRow, "KEI").Value = Format(CInt(dcr.Item("SIKOSU")), "###,###,##0")
            ' MEMO is NVL'd to a space in the query, so CStr gets text rather than a null.
            Me.mrsDENP(intRow, "BIKO").Value = CStr(dcr.Item("MEMO"))
            Me.mrsDENP(intRow, "btnMEISAI").Editor = mebMEISAI
            If gintInMode = 1 Then
                Me.mrsDENP(intRow, "btnSELECT").Editor = mebSELECT
            End If
        Next

        Me.mrsDENP.AllowUserToAddMRows = False
        Me.mrsDENP.Visible = True
        Me.mrsDENP.Focus()

        Me.CntFP.mcntFPintPbar(0) = 0
        Me.CntFP.cntsubFP_Disp(6)

    End Sub

#End Region

End Class
