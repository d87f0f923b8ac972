' Builds Oracle SELECT text for two searches and fills the result sheet for one of them.
' sub32発注ファイル_SQL_Make reads order rows from HACFL, and sub38移動伝票_SQL_Make reads one summary row
' per movement slip from IDOTZ. Both assemble the shared mstrSQL_* pieces from the screen's range
' fields and leave the finished text in mstrSQL. sub発注ファイル_Data_32 expects mdtbData to already
' hold rows with the aliases chosen in sub32, and copies them into mrsDENP with lookups for names.
Option Strict Off
Option Explicit On

Imports GrapeCity.Win.ElTabelle
Imports GrapeCity.Win.ElTabelle.Editors


Partial Public Class mFrmSK_DENP_GET
    Inherits System.Windows.Forms.Form

    '-- モード定数テーブル --
    '-- 外部設定用追加用
                                                                        '-- 1 : 呼出し検索・選択（エラー報告用）

    '伝票データＳＱＬ用

    '**********
    '*SQL作成
    '**********
    Private Sub sub32発注ファイル_SQL_Make()
        ' Every SQL piece is a form-level field shared with sub38, so each builder resets all of
        ' them before appending; otherwise clauses from an earlier search would carry over.
        mstrSQL = ""
        mstrSQL_Main = " SELECT "
        mstrSQL_From = " " + "FROM "
        mstrSQL_Where = " " + "WHERE "
        mstrSQL_Order = " " + "ORDER BY "

        ' NVL turns a null into 0 or a space, because the display loop runs CInt, CLng and CStr on
        ' these columns and would throw on DBNull.
        mstrSQL_Main = mstrSQL_Main + "  NVL(A.TENPO    , 0 ) AS TENPO "
        mstrSQL_Main = mstrSQL_Main + " ,NVL(A.SEQ      , 0 ) AS SEQ  "
        mstrSQL_Main = mstrSQL_Main + " ,NVL(A.SDATE    , 0 ) AS SDATE "
        mstrSQL_Main = mstrSQL_Main + " ,NVL(A.NDATE    , 0 ) AS NDATE "
        mstrSQL_Main = mstrSQL_Main + " ,NVL(A.HAHOU    , 0 ) AS HAHOU "
        mstrSQL_Main = mstrSQL_Main + " ,NVL(A.JAN      , 0 ) AS JAN "
        mstrSQL_Main = mstrSQL_Main + " ,NVL(A.SIIRE    , 0 ) AS SIIRE "
        mstrSQL_Main = mstrSQL_Main + " ,NVL(A.TANTO    , 0 ) AS TANTO "
        mstrSQL_Main = mstrSQL_Main + " ,NVL(A.KOSU     , 0 ) AS KOSU  " +
                                      " "
        mstrSQL_Main = mstrSQL_Main + " ,NVL(A.KUBN     , 0 ) AS KUBN "
        mstrSQL_Main = mstrSQL_Main + " ,NVL(A.IKUBN    , 0 ) AS IKUBN "
        ' MEMO1 is renamed MEMO, which is the name the display loop reads.
        mstrSQL_Main = mstrSQL_Main + " ,NVL(A.MEMO1    ,' ') AS MEMO "

        'ＦＲＯＭの設定
        mstrSQL_From = mstrSQL_From + " " + "HACFL A "

        'ＷＨＥＲＥの設定
        mstrSQL_Where = mstrSQL_Where +
                        "       " + "A.KAISYA   = " & gintIni会社
        ' Company and KOSI = 0 are applied on every search; the range filters that follow are
        ' appended after them with AND.
        mstrSQL_Where = mstrSQL_Where +
                        " 　AND A.KOSI    = 0 "
        '区分 開始

        mstrSQL_Where = mstrSQL_Where +
                         "   AND A.HAHOU BETWEEN " & cboKUBN_F.SelectedIndex
        ' The HAHOU bounds are the raw SelectedIndex values of the two combos, so combo item order
        ' must match the HAHOU codes; selecting index 0 through 2 covers all three methods named
        ' in Fnc32KUBN_To_Name.
        mstrSQL_Where = mstrSQL_Where +
                         "       AND " & cboKUBN_T.SelectedIndex
        '作成開始
        mstrSQL_Where = mstrSQL_Where +
                         "   AND A.SDATE BETWEEN " & CInt(Replace(txtSDate_F.Text, "/", ""))
        ' Slashes are stripped and the rest is read as an integer, so text like 1234/56/78 becomes
        ' 12345678 to compare with SDATE; text that is empty or not numeric makes CInt throw.
        mstrSQL_Where = mstrSQL_Where +
                         "       AND " & CInt(Replace(txtSDate_T.Text, "/", ""))
        ''作成終了
        mstrSQL_Where = mstrSQL_Where +
                         "   AND A.NDATE BETWEEN " & CInt(Replace(txtDDate_F.Text, "/", ""))
        mstrSQL_Where = mstrSQL_Where +
                         "       AND " & CInt(Replace(txtDDate_T.Text, "/", ""))


        '店
        If CInt(txtTenpo_F.Text) = 0 And CInt(txtTenpo_T.Text) >= 99999 Then
        Else
            ' When the range is 0 to 99999 or above, it means all stores and no condition is
            ' added. Any narrower range adds an inclusive BETWEEN; for example 1 to 99999 adds
            ' BETWEEN 1 AND 99999.
            mstrSQL_Where = mstrSQL_Where +
               "   AND A.TENPO BETWEEN " & CInt(txtTenpo_F.Text)
            mstrSQL_Where = mstrSQL_Where +
               "       AND " & CInt(txtTenpo_T.Text)
        End If

        '仕入先コード
        If CInt(txtCond1_F.Text) = 0 And CInt(txtCond1_T.Text) >= 999999 Then
        Else
            ' The same skip rule applies to the supplier range, with 999999 as the all-suppliers
            ' ceiling.
            mstrSQL_Where = mstrSQL_Where +
                             "   AND A.SIIRE BETWEEN " & CInt(txtCond1_F.Text)
            mstrSQL_Where = mstrSQL_Where +
                             "       AND " & CInt(txtCond1_T.Text)
        End If

        '担当者コード
        If CLng(txtTANTO_F.Text) = 0 And CLng(txtTANTO_T.Text) >= 9999999999999 Then
        Else
            ' Staff codes use CLng because the 9999999999999 ceiling is beyond Integer range.
            mstrSQL_Where = mstrSQL_Where +
                             "   AND A.TANTO BETWEEN " & CLng(txtTANTO_F.Text)
            mstrSQL_Where = mstrSQL_Where +
                             "       AND " & CLng(txtTANTO_T.Text)
        End If

        '伝票№
        If CInt(txtDENP_F.Text) = 0 And CInt(txtDENP_T.Text) >= 99999999 Then
        Else
            ' The slip-number range filters SEQ here, while sub38 filters the DENP column instead.
            mstrSQL_Where = mstrSQL_Where +
                             "   AND A.SEQ  BETWEEN " & CInt(txtDENP_F.Text)
            mstrSQL_Where = mstrSQL_Where +
                             "       AND " & CInt(txtDENP_T.Text)
        End If

        'ＯＲＤＥＲの設定
        mstrSQL_Order = mstrSQL_Order + " " + "A.SDATE  DESC , A.TENPO , A.SEQ DESC "

        'ＳＱＬの設定
        mstrSQL = mstrSQL_Main + mstrSQL_From + mstrSQL_Where + mstrSQL_Order

    End Sub

    '**********
    '*表示順 区分文字列
    '**********
    Private Function Fnc32KUBN_To_Name(ByVal intKubn As Integer) As String
        Dim strRet As String

        ' Codes other than 0, 1 and 2 return a single space, so an unknown method shows as blank.
        strRet = " "
        Select Case intKubn
            Case 0
                strRet = "発注(伝票)"
            Case 1
                strRet = "発注(ＥＯＳ)"
            Case 2
                strRet = "発注(ＦＡＸ)"
        End Select

        Return strRet
    End Function

    '**********
    '*画面表示
    '**********
    '発注ファイル用
    Private Sub sub発注ファイル_Data_32()
        Dim rowData As DataRow                                  '-- 行データ
        Dim intRow As Integer                                   '-- 対象行
        Dim MaxRow As Integer
        Dim btnEditor_Sentaku As New ButtonEditor               'ボタンエディタ
        Dim btnEditor_Set As New ButtonEditor                   'ボタンエディタ

        ' MaxRow is the last index; an empty table gives -1, so the loop is skipped and the sheet
        ' is left with zero rows.
        MaxRow = mdtbData.Rows.Count - 1
        btnEditor_Sentaku.Text = "選択"
        btnEditor_Set.Text = "表示"

        ' The sheet is hidden while rows are written and shown again after the loop.
        mrsDENP.Visible = False

        CntFP.mcntFPstrMsg = ""
        CntFP.cntsubFP_Disp(5)                                  '-- メッセージ表示

        ' Rows are cleared first; adding rows is switched on only for the fill and switched off
        ' again at the end.
        mrsDENP.MaxMRows = 0                                    '-- 行数クリア
        mrsDENP.AllowUserToAddMRows = True
        ' The bar maximum is the last row index and the current value is intRow, so the bar
        ' reaches full on the final row.
        CntFP.mcntFPintPbar(0) = MaxRow                        '最大件数
        CntFP.mcntFPintPbar(1) = 0                             'UPDATE件数

        For intRow = 0 To MaxRow

            CntFP.mcntFPintPbar(1) = intRow
            CntFP.cntsubFP_Disp(6)                               'プログレスバー表示

            rowData = mdtbData.Rows(intRow)                     '-- データ設定

            ' With Option Strict Off, the Object value of HAHOU is converted to Integer implicitly
            ' when it is passed in.
            mrsDENP(intRow, "KUBNNM").Value = Fnc32KUBN_To_Name(rowData("HAHOU"))     '区分
            ' The "0000/00/00" format puts slashes back into an eight-digit integer, for example
            ' 12345678 becomes 1234/56/78.
            mrsDENP(intRow, "SDATE").Value = Format(CInt(rowData("SDATE")), "0000/00/00")   '作成日
            ' The sheet column named TENPO receives the JAN code, not the store number.
            mrsDENP(intRow, "TENPO").Value = Format(CLng(rowData("JAN")), "####0")    '発注店（ＪＡＮ）
            ' gobjSyohn is one shared object. Company, store and JAN must be set before
            ' fncSyohn_Check, and mstrSyohn_Name is read after it; each row overwrites the
            ' previous row's values.
            gobjSyohn.mintKaisya = gintIni会社
            gobjSyohn.mintTenpo = CInt(rowData("TENPO"))
            gobjSyohn.mlngCd = CLng(rowData("JAN"))
            gobjSyohn.fncSyohn_Check()
            mrsDENP(intRow, "TENPONM").Value = gobjSyohn.mstrSyohn_Name '商品名
            mrsDENP(intRow, "SUB").Value = Format(CInt(rowData("SIIRE")), "#####0")   '仕入先
            mrsDENP(intRow, "SUBNM").Value = FncSIIRE_Get(CInt(rowData("SIIRE")))     '仕入先
            ' The KOSU column gets the text returned by fncTENPO_Get for the store, while the
            ' ordered quantity goes to KEI.
            mrsDENP(intRow, "KOSU").Value = fncTENPO_Get(CInt(rowData("TENPO")))
            ' "####,##0" adds thousands separators, so 1234 shows as 1,234 and 0 shows as 0.
            mrsDENP(intRow, "KEI").Value = Format(CInt(rowData("KOSU")), "####,##0")  '発注個数
            mrsDENP(intRow, "TANTONM").Value = FncTANTO_Get(CLng(rowData("TANTO")))    '担当者
            mrsDENP(intRow, "DENP").Value = Format(CInt(rowData("SEQ")), "#######0")  '伝票№
            mrsDENP(intRow, "DDATE").Value = Format(CInt(rowData("NDATE")), "0000/00/00") '納品日
            mrsDENP(intRow, "BIKO").Value = CStr(rowData("MEMO"))                '備考

            ' The select button appears only in mode 1. The same ButtonEditor instance is assigned
            ' to every row.
            If gintInMode = 1 Then      '-- 呼出し検索からの直接呼出しは、状態セット
                'ボタンにセット
                mrsDENP(intRow, "btnSELECT").Editor = btnEditor_Sentaku
            End If
        Next

        mrsDENP.AllowUserToAddMRows = False                     '-- 行追加不可
        mrsDENP.Visible = True                                  '-- 画面（シート）再表示

        mrsDENP.Focus()
        ' The bar is reset to zero and redrawn once the sheet is shown.
        CntFP.mcntFPintPbar(0) = 0                             '-- プログレスバークリア
        CntFP.cntsubFP_Disp(6)                                  '-- プログレスバー表示
    End Sub
    '**********
    '*SQL作成
    '**********
    Private Sub sub38移動伝票_SQL_Make()
        '
        mstrSQL = ""                                            'ＳＱＬ
        ' Like sub32, this resets every shared piece. It also uses mstrSQL_Group, which sub32
        ' neither sets nor uses.
        mstrSQL_Main = " SELECT "                               'ＳＱＬメイン
        mstrSQL_From = " " + "FROM "                            'ＳＱＬＦＲＯＭ
        mstrSQL_Where = " " + "WHERE "                          'ＳＱＬＷＨＥＲＥ
        mstrSQL_Group = " " + "GROUP BY "
        mstrSQL_Order = " " + "ORDER BY "                       'ＳＱＬＯＲＤＥＲ

        ' These two pieces start empty. The final concatenation places them right after From and
        ' Where.
        mstrSQL_FromH = ""                                      'ＳＱＬＨＦＲＯＭ
        mstrSQL_WhereH = ""                                     'ＳＱＬＨＷＨＥＲＥ

        'ＭＡＩＮのＳＥＬＥＣＴ項目
        mstrSQL_Main = mstrSQL_Main + "  NVL(A.S_DATE   , 0 ) AS SDATE "
        mstrSQL_Main = mstrSQL_Main + " ,NVL(A.TENPO    , 0 ) AS TENPO "
        mstrSQL_Main = mstrSQL_Main + " ,NVL(A.SEQ      , 0 ) AS SEQ   "
        ' The query groups by S_DATE, TENPO and SEQ, so each slip's detail lines collapse into one
        ' row. The other columns take MIN or MAX so each has a single value per slip.
        mstrSQL_Main = mstrSQL_Main + " ,MIN(NVL(A.KUBN     , 0 )) AS KUBN "
        mstrSQL_Main = mstrSQL_Main + " ,MIN(NVL(A.DDATE    , 0 )) AS DDATE "
        mstrSQL_Main = mstrSQL_Main + " ,MIN(NVL(A.DENP     , 0 )) AS DENP  "
        mstrSQL_Main = mstrSQL_Main + " ,MIN(NVL(A.TANTO    , 0 )) AS TANTO "
        mstrSQL_Main = mstrSQL_Main + " ,MIN(NVL(A.ATEN     , 0 )) AS ATEN  "
        mstrSQL_Main = mstrSQL_Main + " ,MIN(NVL(A.BUMON    , 0 )) AS BUMON "
        mstrSQL_Main = mstrSQL_Main + " ,MIN(NVL(A.SKUBN    , 0 )) AS SKUBN "
        mstrSQL_Main = mstrSQL_Main + " ,MIN(NVL(A.FRKUBN   , 0 )) AS FRKUBN "
        mstrSQL_Main = mstrSQL_Main + " ,Max(NVL(A.MEMO     ,' ')) AS MEMO "
        mstrSQL_Main = mstrSQL_Main + " ,Max(NVL(A.NDATE    , 0 )) AS NDATE "

        'ＦＲＯＭの設定
        mstrSQL_From = mstrSQL_From + " " + "IDOTZ A "

        'ＷＨＥＲＥの設定
        mstrSQL_Where = mstrSQL_Where +
                        "       " + "A.KAISYA   = " & gintIni会社
        ' DELDATE = 0 and BGYO = 0 are fixed filters applied to every movement search.
        mstrSQL_Where = mstrSQL_Where +
                        " 　" + "AND A.DELDATE  = 0 "
        mstrSQL_Where = mstrSQL_Where +
                        " 　" + "AND A.BGYO     = 0 "

        ' When an item number is typed, the category, date and range filters below are all
        ' skipped. Only sub移動品番条件追加 adds conditions in that case.
        If txtHinban.Text.Trim = "" Then                                'かつ品番
            ' The slip category comes from Fnc38IDX_KUBN applied to the cboDENP index, not from
            ' the index itself.
            mstrSQL_Where = mstrSQL_Where +
            "   " + "AND A.KUBN     = " & Fnc38IDX_KUBN(cboDENP.SelectedIndex)  '区分
            mstrSQL_Where = mstrSQL_Where +
            "   " + "AND A.S_DATE  BETWEEN " & CInt(Replace(txtSDate_F.Text, "/", ""))   '作成日
            mstrSQL_Where = mstrSQL_Where +
            "       " + "AND " & CInt(Replace(txtSDate_T.Text, "/", ""))
            ' Movement slips filter the delivery range on DDATE, whereas the order-file query uses
            ' NDATE.
            mstrSQL_Where = mstrSQL_Where +
            "   " + "AND A.DDATE BETWEEN " & CInt(Replace(txtDDate_F.Text, "/", "")) '納品日
            mstrSQL_Where = mstrSQL_Where +
            "       " + "AND " & CInt(Replace(txtDDate_T.Text, "/", ""))

            '店
            If CInt(txtTenpo_F.Text) = 0 And CInt(txtTenpo_T.Text) >= 99999 Then
            Else
                mstrSQL_Where = mstrSQL_Where +
                   "   AND A.TENPO BETWEEN " & CInt(txtTenpo_F.Text)
                mstrSQL_Where = mstrSQL_Where +
                   "       AND " & CInt(txtTenpo_T.Text)
            End If

            '担当者コード
            If CLng(txtTANTO_F.Text) = 0 And CLng(txtTANTO_T.Text) >= 9999999999999 Then
            Else
                mstrSQL_Where = mstrSQL_Where +
                                 "   AND A.TANTO BETWEEN " & CLng(txtTANTO_F.Text)
                mstrSQL_Where = mstrSQL_Where +
                                 "       AND " & CLng(txtTANTO_T.Text)
            End If

            '伝票№
            If CInt(txtDENP_F.Text) = 0 And CInt(txtDENP_T.Text) >= 99999999 Then
            Else
                mstrSQL_Where = mstrSQL_Where +
                                 "   AND A.DENP  BETWEEN " & CInt(txtDENP_F.Text)
                mstrSQL_Where = mstrSQL_Where +
                                 "       AND " & CInt(txtDENP_T.Text)
            End If

            '店名
            Select Case cboDENP.SelectedIndex
                Case 3, 11
                    ' The cboDENP index decides what txtCond1 means. For 3 and 11 it is the ATEN
                    ' destination, with 99999 as the no-filter ceiling.
                    If CInt(txtCond1_F.Text) = 0 And CInt(txtCond1_T.Text) >= 99999 Then
                    Else
                        mstrSQL_Where = mstrSQL_Where +
                        "   " + "AND A.ATEN BETWEEN " & CInt(txtCond1_F.Text)   '納品先
                        mstrSQL_Where = mstrSQL_Where +
                        "       " + "AND " & CInt(txtCond1_T.Text)
                    End If
                ' Index 4 treats txtCond1 as a department code, with 9999 as the no-filter
                ' ceiling.
                Case 4  '部門コード
                    If CInt(txtCond1_F.Text) = 0 And CInt(txtCond1_T.Text) >= 9999 Then
                    Else
                        mstrSQL_Where = mstrSQL_Where +
                        "   " + "AND A.BUMON BETWEEN " & CInt(txtCond1_F.Text)   '部門コード
                        mstrSQL_Where = mstrSQL_Where +
                        "       " + "AND " & CInt(txtCond1_T.Text)
                    End If
                Case 5, 6
                    ' Indices 5 and 6 filter FRKUBN. They use CLng because the 9999999999 ceiling
                    ' exceeds Integer range.
                    If CLng(txtCond1_F.Text) = 0 And CLng(txtCond1_T.Text) >= 9999999999 Then
                    Else
                        mstrSQL_Where = mstrSQL_Where +
                        "   " + "AND A.FRKUBN BETWEEN " & CLng(txtCond1_F.Text)
                        mstrSQL_Where = mstrSQL_Where +
                        "       " + "AND " & CLng(txtCond1_T.Text)
                    End If
                ' Indices 7 through 10, and any index not listed, add no txtCond1 condition.
                Case 7, 8, 9, 10
            End Select
        Else
            ' The item number is passed trimmed, matching the trimmed test that chose this branch.
            sub移動品番条件追加(txtHinban.Text.Trim)
        End If

        'ＧＲＯＵＰの設定
        mstrSQL_Group = mstrSQL_Group + " " + "A.S_DATE , A.TENPO , A.SEQ "

        'ＯＲＤＥＲの設定
        mstrSQL_Order = mstrSQL_Order + " " + " A.S_DATE DESC , A.TENPO , A.SEQ DESC "

        'ＳＱＬの設定
        mstrSQL = mstrSQL_Main + mstrSQL_From + mstrSQL_FromH + mstrSQL_Where + mstrSQL_WhereH + mstrSQL_Group + mstrSQL_Order

    End Sub
End Class
