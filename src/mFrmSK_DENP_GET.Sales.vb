' Builds the SQL for the form's sales-slip list and payment-receipt list, and fills the ElTabelle
' grid mrsDENP from the result rows. The SQL is assembled in the shared form fields mstrSQL_Main,
' From, Where and Order, and the sales path also uses FromH and WhereH, which an item-number
' search fills with a grouped subquery joined back on slip keys. gintInMode_Sub 541 switches the
' customer column between KYAKU and CCD, and the third range between REGNO and DDATE. The fill
' routine reads the rows already held in mdtbData, formats each column and drives the CntFP
' progress display.
Option Strict Off
Option Explicit On

Imports GrapeCity.Win.ElTabelle
Imports System.Math

Partial Public Class mFrmSK_DENP_GET
    Inherits System.Windows.Forms.Form

    '-- 全体
    '-- 売上
    '-- FPﾎﾞﾀﾝ(F11)

    Private Sub sub35売上伝票_SQL_Make()

        ' Every part is reassigned from its keyword, so a repeated search starts from a fresh
        ' statement instead of appending to the last one.
        mstrSQL = ""
        '-- メイン ----------------------------------------------------------------------------------
        mstrSQL_Main = " SELECT "
        mstrSQL_From = " FROM "
        mstrSQL_Where = " WHERE "
        mstrSQL_Order = " ORDER BY "

        ' These must be cleared here because the final concatenation always includes them; left
        ' over from an earlier item-number search they would add the subquery join again.
        mstrSQL_FromH = "" '売上品番検索時に from , where, order by をセットする
        mstrSQL_WhereH = ""

        ' NVL turns nulls into 0 or a blank, so the CInt, CLng and CStr conversions in
        ' sub売上伝票_Data_35 never meet DBNull.
        mstrSQL_Main &= "  NVL(A.S_DATE   , 0 ) AS SDATE "
        mstrSQL_Main &= " ,NVL(A.TENPO    , 0 ) AS TENPO "
        mstrSQL_Main &= " ,NVL(A.KUBN     , 0 ) AS KUBN "
        mstrSQL_Main &= " ,NVL(A.REGNO    , 0 ) AS REG "
        ' Both branches use the alias KMF, so the grid fill reads one column whatever the mode.
        If gintInMode_Sub = 541 Then
            mstrSQL_Main &= " ,NVL(A.KYAKU    , 0 ) AS KMF   "
        Else    '★納品売上且は補正返品取り消し
            mstrSQL_Main &= " ,NVL(A.CCD      , 0 ) AS KMF   "
        End If
        mstrSQL_Main &= " ,NVL(A.DDATE    , 0 ) AS DDATE "
        mstrSQL_Main &= " ,NVL(A.DENP     , 0 ) AS DENP  "
        mstrSQL_Main &= " ,NVL(A.TANTO    , 0 ) AS TANTO "
        mstrSQL_Main &= " ,NVL(A.DATA2    , 0 ) AS TKOSU  "
        mstrSQL_Main &= " ,NVL(A.DATA3    , 0 ) AS TUKEIN "
        mstrSQL_Main &= " ,NVL(A.MEMO1    ,' ') AS MEMO  "

        mstrSQL_From &= " URTZT A "
        mstrSQL_Where &= "       A.KAISYA   = " & gintIni会社
        mstrSQL_Where &= " 　AND A.DELDATE  = 0 "
        mstrSQL_Where &= " 　AND A.DKUBN    = 0 "

        ' With no item number, every range filter goes on A directly; otherwise the ranges move
        ' into the subquery and A is limited only by company, DELDATE, DKUBN and the four-key
        ' join.
        If Me.txtHinban.Text.Trim = "" Then
            '-- 取引区分 --------------------------------------------
            mstrSQL_Where &= "   AND A.KUBN BETWEEN " & Fnc35IDX_KUBN(Me.cboKUBN_F.SelectedIndex)
            mstrSQL_Where &= "       AND " & Fnc35IDX_KUBN(Me.cboKUBN_T.SelectedIndex)
            mstrSQL_Where &= "   AND A.S_DATE BETWEEN " & CInt(Replace(Me.txtSDate_F.Text, "/", ""))
            mstrSQL_Where &= "       AND " & CInt(Replace(Me.txtSDate_T.Text, "/", ""))
            If gintInMode_Sub = 541 Then
                mstrSQL_Where &= "   AND A.REGNO BETWEEN " & CInt(Me.txtHTNO_F.Text)
                mstrSQL_Where &= "       AND " & CInt(Me.txtHTNO_T.Text)
            Else
                mstrSQL_Where &= "   AND A.DDATE BETWEEN " & CInt(Replace(Me.txtDDate_F.Text, "/", ""))
                mstrSQL_Where &= "       AND " & CInt(Replace(Me.txtDDate_T.Text, "/", ""))
            End If
            '-- 店舗 ----------------------------------------------
            If CInt(Me.txtTenpo_F.Text) = 0 And CInt(Me.txtTenpo_T.Text) >= 99999 Then
            Else
                mstrSQL_Where &= "   AND A.TENPO BETWEEN " & CInt(Me.txtTenpo_F.Text)
                mstrSQL_Where &= "       AND " & CInt(Me.txtTenpo_T.Text)
            End If
            '-- 得意先 --------------------------------------------
            If CLng(Me.txtCond1_F.Text) = 0 And CLng(Me.txtCond1_T.Text) >= 9999999999999 Then
            Else
                If gintInMode_Sub = 541 Then    '★●納品売上
                    mstrSQL_Where &= "   AND A.KYAKU BETWEEN " & CLng(Me.txtCond1_F.Text)
                    mstrSQL_Where &= "       AND " & CLng(Me.txtCond1_T.Text)
                Else    '補正返品・取消
                    mstrSQL_Where &= "   AND A.CCD BETWEEN " & CLng(Me.txtCond1_F.Text)
                    mstrSQL_Where &= "       AND " & CLng(Me.txtCond1_T.Text)
                End If
            End If
            '-- 担当者 --------------------------------------------
            If CLng(Me.txtTANTO_F.Text) = 0 And CLng(Me.txtTANTO_T.Text) >= 9999999999999 Then
            Else
                mstrSQL_Where &= "   AND A.TANTO BETWEEN " & CLng(Me.txtTANTO_F.Text)
                mstrSQL_Where &= "       AND " & CLng(Me.txtTANTO_T.Text)
            End If
            '-- 伝票NO --------------------------------------------
            If CInt(Me.txtDENP_F.Text) = 0 And CInt(Me.txtDENP_T.Text) >= 99999999 Then
                '全部
            Else
                mstrSQL_Where &= "   AND A.DENP  BETWEEN " & CInt(Me.txtDENP_F.Text)
                mstrSQL_Where &= "       AND " & CInt(Me.txtDENP_T.Text)
            End If
        Else
            ' Builds the subquery into mstrSQL_FromH and the join conditions into mstrSQL_WhereH.
            sub売上品番条件追加(Me.txtHinban.Text.Trim)
        End If

        ' Newest date first, then store ascending, then highest slip number first within each
        ' store.
        mstrSQL_Order &= "  A.S_DATE  DESC , A.TENPO , A.DENP DESC "  '日付降順,伝票番号降順

        ' FromH begins with a comma, so placed after the table it adds a second FROM source;
        ' WhereH begins with AND, so it must follow the WHERE conditions.
        mstrSQL = mstrSQL_Main & mstrSQL_From & mstrSQL_FromH & mstrSQL_Where & mstrSQL_WhereH & mstrSQL_Order

    End Sub

    ''' <summary>
    ''' The subquery repeats the screen filters on URTZM rows, adds the item number and groups by
    ''' the four slip keys, so a slip listing the item on several lines still joins to only one
    ''' header row in A.
    ''' </summary>
    Private Sub sub売上品番条件追加(ByVal str品番 As String)

        mstrSQL_FromH = ""
        mstrSQL_WhereH = ""
        mstrSQL_FromH &= " , ( SELECT "
        mstrSQL_FromH &= "     NVL(Y.S_DATE  ,0) AS  ZSDATE "
        mstrSQL_FromH &= "    ,NVL(Y.TENPO   ,0) AS  ZTENPO "
        mstrSQL_FromH &= "    ,NVL(Y.REGNO　 ,0) AS  ZREGNO "
        mstrSQL_FromH &= "    ,NVL(Y.DENP    ,0) AS  ZDENP  "
        mstrSQL_FromH &= "     FROM URTZM Y "

        mstrSQL_FromH &= " WHERE "
        mstrSQL_FromH &= "       Y.KAISYA   = " & gintIni会社
        mstrSQL_FromH &= " 　AND Y.DELDATE  = 0 "

        '-- 取引区分 -------------------------------
        mstrSQL_FromH &= "   AND Y.KUBN BETWEEN " & Fnc35IDX_KUBN(Me.cboKUBN_F.SelectedIndex)
        mstrSQL_FromH &= "       AND " & Fnc35IDX_KUBN(Me.cboKUBN_T.SelectedIndex)

        '-- 年月日 --------------------------------
        mstrSQL_FromH &= "   AND Y.S_DATE BETWEEN " & CInt(Replace(Me.txtSDate_F.Text, "/", ""))
        mstrSQL_FromH &= "       AND " & CInt(Replace(Me.txtSDate_T.Text, "/", ""))

        If gintInMode_Sub = 541 Then
            '-- 伝票No --------------------------------
            mstrSQL_FromH &= "   AND Y.REGNO BETWEEN " & CInt(Me.txtHTNO_F.Text)
            mstrSQL_FromH &= "       AND " & CInt(Me.txtHTNO_T.Text)
        Else
            '-- 年月日 --------------------------------
            mstrSQL_FromH &= "   AND Y.DDATE BETWEEN " & CInt(Replace(Me.txtDDate_F.Text, "/", ""))
            mstrSQL_FromH &= "       AND " & CInt(Replace(Me.txtDDate_T.Text, "/", ""))
        End If

        '-- 店舗 -----------------------------------
        If CInt(Me.txtTenpo_F.Text) = 0 And CInt(Me.txtTenpo_T.Text) >= 99999 Then
        Else
            mstrSQL_FromH &= "   AND Y.TENPO BETWEEN " & CInt(Me.txtTenpo_F.Text)
            mstrSQL_FromH &= "       AND " & CInt(Me.txtTenpo_T.Text)
        End If
        '-- 得意先 ---------------------------------
        If CLng(Me.txtCond1_F.Text) = 0 And CLng(Me.txtCond1_T.Text) >= 9999999999999 Then
        Else
            If gintInMode_Sub = 541 Then    '★●納品売上
                mstrSQL_FromH &= "   AND Y.KYAKU BETWEEN " & CLng(Me.txtCond1_F.Text)
                mstrSQL_FromH &= "       AND " & CLng(Me.txtCond1_T.Text)
            Else    '補正返品・取消
                mstrSQL_FromH &= "   AND Y.CCD BETWEEN " & CLng(Me.txtCond1_F.Text)
                mstrSQL_FromH &= "       AND " & CLng(Me.txtCond1_T.Text)
            End If
        End If
        '-- 担当者 ---------------------------------
        If CLng(Me.txtTANTO_F.Text) = 0 And CLng(Me.txtTANTO_T.Text) >= 9999999999999 Then
        Else
            mstrSQL_FromH &= "   AND Y.TANTO BETWEEN " & CLng(Me.txtTANTO_F.Text)
            mstrSQL_FromH &= "       AND " & CLng(Me.txtTANTO_T.Text)
        End If
        '-- 伝票NO ---------------------------------
        If CInt(Me.txtDENP_F.Text) = 0 And CInt(Me.txtDENP_T.Text) >= 99999999 Then
            '全部
        Else
            mstrSQL_FromH &= "   AND Y.DENP  BETWEEN " & CInt(Me.txtDENP_F.Text)
            mstrSQL_FromH &= "       AND " & CInt(Me.txtDENP_T.Text)
        End If

        ' Doubling single quotes keeps the typed item number inside the string literal.
        mstrSQL_FromH &= " AND Y.HINBAN = '" & Replace(str品番, "'", "''") & "'"

        mstrSQL_FromH &= " GROUP BY Y.S_DATE , Y.TENPO , Y.REGNO , Y.DENP "
        mstrSQL_FromH &= " ) Z "

        ' These four equalities join each header row to the matching grouped row of Z; headers
        ' with no matching row drop out.
        mstrSQL_WhereH &= " AND A.S_DATE = Z.ZSDATE "
        mstrSQL_WhereH &= " AND A.TENPO  = Z.ZTENPO "
        mstrSQL_WhereH &= " AND A.REGNO  = Z.ZREGNO "
        mstrSQL_WhereH &= " AND A.DENP   = Z.ZDENP  "

    End Sub

    ''' <summary>
    ''' Maps combo index to a KUBN code: 0 gives 1, 1 gives 2, 2 gives C_検索, 3 gives C_選択; any other
    ''' index, such as -1 with nothing selected, returns 0.
    ''' </summary>
    Private Function Fnc35IDX_KUBN(ByVal intIndex As Integer) As Integer
        Dim r As Integer
        Select Case intIndex
            Case 0 : r = 1
            Case 1 : r = 2
            Case 2 : r = C_検索
            Case 3 : r = C_選択
        End Select
        Return r

    End Function

    ''' <summary>
    ''' Codes 1 to 4 map to the four names; any other code returns a single space.
    ''' </summary>
    Private Function Fnc35KUBN_To_Name(ByVal intKubn As Integer) As String
        '区分名称の取得
        Dim strReturn As String = " "
        Select Case intKubn
            Case 1
                strReturn = "売上"
            Case 2
                strReturn = "返品"
            Case 3
                strReturn = "売上取消"
            Case 4
                strReturn = "返品取消"
        End Select
        Return (strReturn)

    End Function

    ''' <summary>
    ''' Copies each row of mdtbData into the grid row with the same index, formatting values and
    ''' looking up store, staff and customer names per row.
    ''' </summary>
    Private Sub sub売上伝票_Data_35()

        Dim intCntRec As Integer
        Dim intCntLoop As Integer
        Dim dr As DataRow
        Dim btnSELECT As New GrapeCity.Win.ElTabelle.Editors.ButtonEditor      '選択
        Dim btnMEISAI As New GrapeCity.Win.ElTabelle.Editors.ButtonEditor      '表示

        ' Upper loop bound; with zero rows this is -1 and the loop body does not run.
        intCntRec = mdtbData.Rows.Count - 1
        btnSELECT.Text = "選択"
        btnMEISAI.Text = "表示"

        '一覧表クリア
        mrsDENP.Visible = False
        ' Setting MaxMRows to 0 empties the grid; row adding stays enabled while the loop writes
        ' rows by index, and is switched off again after it.
        mrsDENP.MaxMRows = 0
        mrsDENP.AllowUserToAddMRows = True

        ' Element 0 is the progress maximum and element 1 the current position, which the loop
        ' updates before each cntsubFP_Disp(6) call.
        CntFP.mcntFPintPbar(0) = intCntRec
        CntFP.mcntFPintPbar(1) = 0

        For intCntLoop = 0 To intCntRec

            CntFP.mcntFPintPbar(1) = intCntLoop
            CntFP.cntsubFP_Disp(6)
            dr = mdtbData.Rows(intCntLoop)

            '区分                  KUBN/VARCHAR   60  *
            mrsDENP(intCntLoop, "KUBNNM").Value = Fnc35KUBN_To_Name(CInt(dr("KUBN")))
            '日付                  SDATE/NVARCHAR   80  **** / ** / **
            mrsDENP(intCntLoop, "SDATE").Value = Format(CInt(dr("SDATE")), "0000/00/00")
            '店番                  TENPO/VARCHAR   60  *****
            mrsDENP(intCntLoop, "TENPO").Value = Format(CInt(dr("TENPO")), "####0")
            '店名                  TENPONM/HSTEN　 110 (略称ｶﾅを表示)
            mrsDENP(intCntLoop, "TENPONM").Value = fncTENPO_Get(CInt(dr("TENPO")))
            '個数                  MEISAI/NVARCHAR   65  ####,##0
            mrsDENP(intCntLoop, "KOSU").Value = Format(CInt(dr("TKOSU")), "####,##0")
            '担者名                TANTONM/HSTANT   110  略称ｶﾅを表示
            mrsDENP(intCntLoop, "TANTONM").Value = FncTANTO_Get(CLng(dr("TANTO")))
            '伝票NO                DENP/VARCHAR   60  ########
            mrsDENP(intCntLoop, "DENP").Value = Format(CInt(dr("DENP")), "#######0")
            '納品日                DDate/NVARCHAR   80  **** / ** / **
            mrsDENP(intCntLoop, "DDATE").Value = Format(CInt(dr("DDATE")), "0000/00/00")
            '納品先NO              SUB/VARCHAR  130  ****************
            '納品先名              SUBNM/VARCHAR  180　**************************
            mrsDENP(intCntLoop, "SUB").Value = Format(CLng(dr("KMF")), "############0")

            ' The name comes from the same KMF value shown in SUB, so it is a KYAKU or a CCD
            ' depending on mode.
            mrsDENP(intCntLoop, "SUBNM").Value = FncKMF_Get(CLng(dr("KMF")))

            '計                    KEI/NVARCHAR  120  ###,###,###
            mrsDENP(intCntLoop, "KEI").Value = Format(CInt(dr("TUKEIN")), "###,###,##0")
            '備考
            mrsDENP(intCntLoop, "BIKO").Value = CStr(dr("MEMO"))

            ' The show button is set on every row; the select button is set only when gintInMode
            ' is 1.
            mrsDENP(intCntLoop, "btnMEISAI").Editor = btnMEISAI

            If gintInMode = 1 Then
                mrsDENP(intCntLoop, "btnSELECT").Editor = btnSELECT
            End If

        Next

        ' After the loop the message is cleared, row adding is disabled, the grid is shown and
        ' focused, and the progress maximum is reset to 0 and redrawn.
        CntFP.mcntFPstrMsg = ""

        CntFP.cntsubFP_Disp(5)
        mrsDENP.AllowUserToAddMRows = False
        mrsDENP.Visible = True
        mrsDENP.Focus()
        CntFP.mcntFPintPbar(0) = 0
        CntFP.cntsubFP_Disp(6)

    End Sub

    ''' <summary>
    ''' Builds the receipt query: only KUBN 30 rows, grouped so each date, store and slip gives one
    ''' row with DATA1 summed.
    ''' </summary>
    Private Sub sub40売掛入金伝票_SQL_Make()

        Dim lngKyakuF As Long
        Dim lngKyakuT As Long

        ' Must run first because the customer filter below uses the converted CD values rather
        ' than the typed text.
        Call sub顧客CCD_TO_CD(lngKyakuF, lngKyakuT)

        mstrSQL = ""

        '-- メイン ----------------------------------------------------------------------------------
        mstrSQL_Main = " SELECT "
        mstrSQL_From = " FROM "
        mstrSQL_Where = " WHERE "
        mstrSQL_Group = " GROUP BY "
        mstrSQL_Order = " ORDER BY "
        mstrSQL_Main &= "  NVL(A.S_DATE   , 0 ) AS SDATE "
        mstrSQL_Main &= " ,NVL(A.TENPO    , 0 ) AS TENPO "
        '********* 売上入金・同一得意先の場合高速化のため、種目順を入れ替える *********
        mstrSQL_Main &= " ,NVL(A.DENP     , 0 ) AS DENP "
        ' Columns outside the GROUP BY need an aggregate; MAX picks one value per slip while DATA1
        ' is summed.
        mstrSQL_Main &= " ,MAX(NVL(A.KYAKU    , 0 )) AS KMF "
        mstrSQL_Main &= " ,MAX(NVL(A.TANTO    , 0 )) AS TANTO "
        mstrSQL_Main &= " ,SUM(NVL(A.DATA1    , 0 )) AS TDATA1 "
        mstrSQL_Main &= " ,MAX(NVL(A.MEMO1    ,' ')) AS MEMO  "

        mstrSQL_From &= " URTZT A "
        mstrSQL_Where &= "       A.KAISYA   = " & gintIni会社
        mstrSQL_Where &= " 　AND A.DELDATE  = 0 "
        mstrSQL_Where &= " 　AND A.KUBN     = 30 "

        mstrSQL_Where &= "   AND A.S_DATE BETWEEN " & CInt(Replace(Me.txtSDate_F.Text, "/", ""))
        mstrSQL_Where &= "       AND " & CInt(Replace(Me.txtSDate_T.Text, "/", ""))
        If CInt(Me.txtTenpo_F.Text) = 0 And CInt(Me.txtTenpo_T.Text) >= 99999 Then
        Else
            mstrSQL_Where &= "   AND A.TENPO BETWEEN " & CInt(Me.txtTenpo_F.Text)
            mstrSQL_Where &= "       AND " & CInt(Me.txtTenpo_T.Text)
        End If
        ' The all-customers check uses the converted values; lngKyakuT keeps the thirteen-nines
        ' marker because the conversion skips it.
        If lngKyakuF = 0 And lngKyakuT >= 9999999999999 Then
        Else
            mstrSQL_Where &= "   AND A.CCD BETWEEN " & lngKyakuF
            mstrSQL_Where &= "       AND " & lngKyakuT
        End If
        If CLng(Me.txtTANTO_F.Text) = 0 And CLng(Me.txtTANTO_T.Text) >= 9999999999999 Then
        Else
            mstrSQL_Where &= "   AND A.TANTO BETWEEN " & CLng(Me.txtTANTO_F.Text)
            mstrSQL_Where &= "       AND " & CLng(Me.txtTANTO_T.Text)
        End If
        If CInt(Me.txtDENP_F.Text) = 0 And CInt(Me.txtDENP_T.Text) >= 99999999 Then
            '全部
        Else
            mstrSQL_Where &= "   AND A.DENP  BETWEEN " & CInt(Me.txtDENP_F.Text)
            mstrSQL_Where &= "       AND " & CInt(Me.txtDENP_T.Text)
        End If

        mstrSQL_Group &= " A.S_DATE  , A.TENPO , A.DENP "
        mstrSQL_Order &= " A.S_DATE  DESC , A.TENPO , A.DENP DESC "  '日付降順,伝票番号降順

        mstrSQL = mstrSQL_Main & mstrSQL_From & mstrSQL_Where & mstrSQL_Group & mstrSQL_Order

    End Sub

    ''' <summary>
    ''' Converts the typed customer range into CD values through gobjKmf: a nonzero From, and a To
    ''' below the marker, are each looked up by CCD and replaced by mlngCD of the first entry in
    ''' mudtKMF.
    ''' </summary>
    Private Sub sub顧客CCD_TO_CD(ByRef lngFrom As Long, ByRef lngTo As Long)

        lngFrom = CLng(Me.txtCond1_F.Text)
        lngTo = CLng(Me.txtCond1_T.Text)
        ' The company is set before any lookup, and each lookup is preceded by sub顧客_Clear_All so
        ' entry 0 holds that lookup's result.
        gobjKmf.mintKaisya = gintIni会社
        If lngFrom <> 0 Then
            gobjKmf.sub顧客_Clear_All()
            gobjKmf.fncGetByCCD(lngFrom)
            lngFrom = gobjKmf.mudtKMF(0).mlngCD
        End If
        If lngTo < 9999999999999L Then
            gobjKmf.sub顧客_Clear_All()
            gobjKmf.fncGetByCCD(lngTo)
            lngTo = gobjKmf.mudtKMF(0).mlngCD
        End If

    End Sub

End Class
