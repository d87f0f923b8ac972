' Fills the form's result grid (mrsDENP) with slips found by the search conditions, and provides
' the lookups that turn codes into display names. Query builders read the range text boxes and
' assemble SQL text into form-level string fields. They leave out any range that still spans its
' full default. The data routines then copy the rows of mdtbData into the grid one by one while
' updating the CntFP progress display, so mdtbData must already hold the query result. The meaning
' of the condition-1 range and the SUB columns depends on cboDENP.SelectedIndex: store for 3 and
' 11, department for 4, FRKUBN for 5 and 6.
Partial Public Class mFrmSK_DENP_GET
    Inherits System.Windows.Forms.Form

    '汎用プロシジャ・関数        ---------------------------------------------------

    '   Inmode  0 :通常起動
    '           1 :伝票入力画面からの表示処理

    '----------------------------------------------------------------------------

    '気付いた点、付け加えたい点があったら、管理者に言うこと
    '特に処理が汎用的になっていない部分

    'データセット
    '------------------------------
    '-- 伝票区分の定数　
    '------------------------------

    '------------------------------

    Public Structure XmlData
        Dim Xmlタイトル As String
        Dim Xml種別 As String
        Dim Xml伝票区分 As String
        Dim Xml処理日付 As String
        Dim Xml伝票日付 As String
        Dim Xml店舗 As String
        Dim Xmlその他 As String
        Dim Xml担当者 As String
        Dim Xml伝票番号 As String
        Dim xml品番 As String
        Dim XmlET_01 As String
        Dim XmlET_02 As String
        Dim XmlET_03 As String
        Dim XmlET_04 As String
        Dim XmlET_05 As String
        Dim XmlET_06 As String
        Dim XmlET_07 As String
        Dim XmlET_08 As String
        Dim XmlET_09 As String
        Dim XmlET_10 As String
        Dim XmlET_11 As String

    End Structure

    ''' <summary>
    ''' Builds a derived table Z that keeps only slip headers whose lines carry the given item code.
    ''' Both fragments are reset first, so each call replaces the previous filter. The FROM fragment
    ''' starts with a comma and the WHERE fragment with AND, so both must be appended after an
    ''' existing FROM list and WHERE clause that alias the header table as A. Grouping on S_DATE,
    ''' TENPO and SEQ gives one Z row per header, so a header with the item on several lines is not
    ''' repeated.
    ''' </summary>
    Private Sub sub移動品番条件追加(ByVal str品番 As String)

        mstrSQL_FromH = ""
        mstrSQL_WhereH = ""

        '明細の最新日付
        mstrSQL_FromH += " , ( SELECT "
        mstrSQL_FromH += "     NVL(Y.S_DATE  ,0) AS  ZSDATE "
        mstrSQL_FromH += "    ,NVL(Y.TENPO   ,0) AS  ZTENPO "
        mstrSQL_FromH += "    ,NVL(Y.SEQ     ,0) AS  ZSEQ  "

        mstrSQL_FromH += "     FROM IDOTZ Y "
        mstrSQL_FromH += "     WHERE "
        mstrSQL_FromH += "       Y.KAISYA   = " & gintIni会社
        mstrSQL_FromH += " " & "　AND Y.DELDATE  = 0 "
        mstrSQL_FromH += " " & "　AND Y.BGYO     = 0 "
        ' The stored KUBN value differs from the combo index, so the index is translated first;
        ' for example, index 4 becomes KUBN 3.
        mstrSQL_FromH += "   AND Y.KUBN     = " & Fnc38IDX_KUBN(Me.cboDENP.SelectedIndex)
        ' The date text is expected as yyyy/MM/dd. Removing the slashes gives an eight-digit
        ' yyyyMMdd integer that compares numerically. CInt throws if the box is empty or not
        ' numeric.
        mstrSQL_FromH += "   AND Y.S_DATE  BETWEEN " & CInt(Replace(Me.txtSDate_F.Text, "/", ""))
        mstrSQL_FromH += "       AND " & CInt(Replace(Me.txtSDate_T.Text, "/", ""))
        mstrSQL_FromH += "   AND Y.DDATE BETWEEN " & CInt(Replace(Me.txtDDate_F.Text, "/", ""))
        mstrSQL_FromH += "       AND " & CInt(Replace(Me.txtDDate_T.Text, "/", ""))
        ' A range from 0 up to at least 99999 counts as "all stores" and adds no condition. Both
        ' sides of And are always evaluated, so both boxes must hold numbers even when the test
        ' fails early.
        If CInt(Me.txtTenpo_F.Text) = 0 And CInt(Me.txtTenpo_T.Text) >= 99999 Then
            'スルー
        Else
            mstrSQL_FromH += "   AND Y.TENPO BETWEEN " & CInt(Me.txtTenpo_F.Text)
            mstrSQL_FromH += "       AND " & CInt(Me.txtTenpo_T.Text)
        End If
        ' Staff codes go up to 13 digits, which is more than Integer holds, so CLng is used here.
        If CLng(Me.txtTANTO_F.Text) = 0 And CLng(Me.txtTANTO_T.Text) >= 9999999999999 Then
            'スルー
        Else
            mstrSQL_FromH += "   AND Y.TANTO BETWEEN " & CLng(Me.txtTANTO_F.Text)
            mstrSQL_FromH += "       AND " & CLng(Me.txtTANTO_T.Text)
        End If
        If CInt(Me.txtDENP_F.Text) = 0 And CInt(Me.txtDENP_T.Text) >= 99999999 Then
            'スルー
        Else
            mstrSQL_FromH += "   AND Y.DENP  BETWEEN " & CInt(Me.txtDENP_F.Text)
            mstrSQL_FromH += "       AND " & CInt(Me.txtDENP_T.Text)
        End If

        ' The column that condition 1 filters on depends on the selected slip kind, and each kind
        ' has its own "all" threshold. Other indexes add no condition-1 filter.
        Select Case CInt(cboDENP.SelectedIndex)
            Case 3, 11
                If CInt(Me.txtCond1_F.Text) = 0 And CInt(Me.txtCond1_T.Text) >= 99999 Then
                    'スルー
                Else
                    mstrSQL_FromH += "   AND Y.ATEN BETWEEN " & CInt(Me.txtCond1_F.Text)
                    mstrSQL_FromH += "       AND " & CInt(Me.txtCond1_T.Text)
                End If
            Case 4
                If CInt(Me.txtCond1_F.Text) = 0 And CInt(Me.txtCond1_T.Text) >= 9999 Then
                    'スルー
                Else
                    mstrSQL_FromH += "   AND Y.BUMON BETWEEN " & CInt(Me.txtCond1_F.Text)
                    mstrSQL_FromH += "       AND " & CInt(Me.txtCond1_T.Text)
                End If
            Case 5, 6
                If CLng(Me.txtCond1_F.Text) = 0 And CLng(Me.txtCond1_T.Text) >= 9999999999 Then
                    'スルー
                Else
                    mstrSQL_FromH += "   AND Y.FRKUBN BETWEEN " & CLng(Me.txtCond1_F.Text)
                    mstrSQL_FromH += "       AND " & CLng(Me.txtCond1_T.Text)
                End If
            Case Else
        End Select

        ' Doubling single quotes keeps the code inside the SQL literal; for example, O'K becomes
        ' 'O''K'.
        mstrSQL_FromH += " AND Y.HINBAN = '" & Replace(str品番, "'", "''") & "'"

        mstrSQL_FromH += " GROUP BY Y.S_DATE , Y.TENPO , Y.SEQ "
        mstrSQL_FromH += " ) Z "

        ' Joins the header rows A to the matching Z rows on the full header key.
        mstrSQL_WhereH += " AND A.S_DATE = Z.ZSDATE "
        mstrSQL_WhereH += " AND A.TENPO  = Z.ZTENPO "
        mstrSQL_WhereH += " AND A.SEQ    = Z.ZSEQ  "
    End Sub

    ''' <summary>
    ''' Maps the combo index to the stored KUBN value. Indexes 3 and 11 share KUBN 1, and any index
    ''' not listed gives 0.
    ''' </summary>
    Private Function Fnc38IDX_KUBN(ByVal intIndex As Integer) As Integer

        Select Case intIndex
            Case 3, 11
                Return 1
            Case 4
                Return 3
            Case 5
                Return C_検索
            Case 6
                Return C_選択

        End Select

        Return 0

    End Function
    Private Function Fnc38KUBN_To_Name(ByVal intDenp As Integer) As String
        Dim strBuf As String = " "
        strBuf = str種別(intDenp)
        Return strBuf
    End Function
    ''' <summary>
    ''' Converts the input-source code to a label. Codes 0 to 2 have names; any other value leaves
    ''' the single space.
    ''' </summary>
    Private Function Fnc38SKUBN_To_Name(ByVal intKubn As Integer) As String
        Dim strBuf As String = " "

        Select Case intKubn
            Case 0
                strBuf = "伝票入力"
            Case 1
                strBuf = "ＨＴ入力"
            Case 2
                strBuf = "自動振替"
        End Select

        Return strBuf
    End Function
    ''' <summary>
    ''' Copies the rows of mdtbData into the grid for the slip kinds in the combo. intRecCnt is the
    ''' last row index, so an empty table gives -1 and the loop body never runs.
    ''' </summary>
    Private Sub sub38移動伝票_Data()

        'スプレッドへデータセット
        Dim intRecCnt As Integer
        Dim i As Integer

        Dim drwDENP As DataRow

        ' One editor instance per button type is shared by every row.
        Dim objBtn1 As GrapeCity.Win.ElTabelle.Editors.ButtonEditor = New GrapeCity.Win.ElTabelle.Editors.ButtonEditor()
        Dim objBtn2 As GrapeCity.Win.ElTabelle.Editors.ButtonEditor = New GrapeCity.Win.ElTabelle.Editors.ButtonEditor()
        With objBtn1
            .Text = "選択"
        End With
        With objBtn2
            .Text = "表示"
        End With
        intRecCnt = mdtbData.Rows.Count - 1

        ' The grid is hidden while it is rebuilt and shown again after the loop.
        mrsDENP.Visible = False

        '④処理中メッセージ設定() コメント時はメッセージ無し
        CntFP.mcntFPstrMsg = ""                         'メッセージエリア

        '⑤処理中画面表示(区分)                          '画面制御(表示 or 処理)
        CntFP.cntsubFP_Disp(5)                          'PROGRESS BAR表示

        ' Setting MaxMRows to 0 empties the grid. Adding rows is allowed only while the loop
        ' writes by row index, and it is switched off again afterwards.
        mrsDENP.MaxMRows = 0   'スプレッドの初期（クリア)

        mrsDENP.AllowUserToAddMRows = True

        '⑤-1プログレスバーの最大値設定
        '   開始値設定
        CntFP.mcntFPintPbar(0) = intRecCnt

        '⑥ＰＢ処理(区分)
        CntFP.mcntFPintPbar(1) = 0

        For i = 0 To intRecCnt                              'レコード件数分
            '⑤-2プログレスバー処理中の表示値変更
            CntFP.mcntFPintPbar(1) = i

            ' The progress display is redrawn once per row, with the current row index as its
            ' value.
            CntFP.cntsubFP_Disp(6)                  '画面制御(表示 or 処理)
            '   PROGRESS BAR表示

            drwDENP = mdtbData.Rows(i)

            'スプレッドへ
            mrsDENP(i, "KUBNNM").Value = Fnc38KUBN_To_Name(cboDENP.SelectedIndex)
            ' The integer yyyyMMdd value is shown as yyyy/MM/dd by the digit mask.
            mrsDENP(i, "SDATE").Value = Format(CInt(drwDENP("SDATE")), "0000/00/00")
            mrsDENP(i, "TENPO").Value = Format(CInt(drwDENP("TENPO")), "####0")
            mrsDENP(i, "TENPONM").Value = fncTENPO_Get(CInt(drwDENP("TENPO")))
            ' A zero NDATE leaves the KOSU cell blank instead of showing a zero date.
            If CInt(drwDENP("NDATE")) <> 0 Then
                mrsDENP(i, "KOSU").Value = Format(CInt(drwDENP("NDATE")), "0000/00/00")
            End If
            mrsDENP(i, "TANTONM").Value = FncTANTO_Get(CLng(drwDENP("TANTO")))
            mrsDENP(i, "DENP").Value = Format(CInt(drwDENP("DENP")), "#######0")
            mrsDENP(i, "DDATE").Value = Format(CInt(drwDENP("DDATE")), "0000/00/00")
            ' Indexes 5 and 6 also set the global gintIn区分 while filling. The value remains after
            ' this routine returns, so the last kind filled decides it.
            Select Case cboDENP.SelectedIndex
                Case 3, 11
                    mrsDENP(i, "SUB").Value = Format(CInt(drwDENP("ATEN")), "####0")
                    mrsDENP(i, "SUBNM").Value = fncTENPO_Get(CInt(drwDENP("ATEN")))
                Case 4
                    mrsDENP(i, "SUB").Value = Format(CInt(drwDENP("BUMON")), "####0")
                    mrsDENP(i, "SUBNM").Value = FncBUMON_Get(CInt(drwDENP("BUMON")))
                Case 5
                    gintIn区分 = C_検索
                    mrsDENP(i, "SUB").Value = Format(CInt(drwDENP("FRKUBN")), "####0")
                    mrsDENP(i, "SUBNM").Value = FncSName_Get(CInt(drwDENP("FRKUBN")))
                Case 6
                    gintIn区分 = C_選択
                    mrsDENP(i, "SUB").Value = Format(CInt(drwDENP("FRKUBN")), "####0")
                    mrsDENP(i, "SUBNM").Value = FncSName_Get(CInt(drwDENP("FRKUBN")))
                Case Else
            End Select

            ' The KEI column holds the input-source label in this routine, while the payment
            ' routine puts an amount there.
            mrsDENP(i, "KEI").Value = Fnc38SKUBN_To_Name(CInt(drwDENP("SKUBN")))
            mrsDENP(i, "BIKO").Value = CStr(drwDENP("MEMO"))

            mrsDENP(i, "btnMEISAI").Editor = objBtn2
            ' The select button is added only when the form was opened from the slip input screen
            ' (mode 1). Otherwise rows get only the detail button.
            If gintInMode = 1 Then
                mrsDENP(i, "btnSELECT").Editor = objBtn1
            End If
        Next
        mrsDENP.AllowUserToAddMRows = False
        mrsDENP.Visible = True
        mrsDENP.Focus()
        '⑧プログレスバー処理の完了(後処理)()
        '⑨プログレスバーの最大値を再設定()
        '⑩プログレスバー非表示()
        '   開始値初期化
        CntFP.mcntFPintPbar(0) = 0
        CntFP.cntsubFP_Disp(6)                          'PROGRESS BAR表示

    End Sub

    ''' <summary>
    ''' Builds the payment-slip query into mstrSQL from five parts, each starting with its keyword.
    ''' Rows are grouped per slip header. Amounts and fees are summed, and staff and memo take MAX
    ''' so that they fit the grouping.
    ''' </summary>
    Private Sub sub41買掛支払伝票_SQL_Make()

        mstrSQL = ""
        mstrSQL_Main = " " & "SELECT "
        mstrSQL_From = " " & "FROM "
        mstrSQL_Where = " " & "WHERE "
        mstrSQL_Group = " " & "GROUP BY "
        mstrSQL_Order = " " & "ORDER BY "

        mstrSQL_Main += " " & " NVL(A.S_DATE   , 0 ) AS SDATE "
        mstrSQL_Main += " " & ",NVL(A.TENPO    , 0 ) AS TENPO "
        mstrSQL_Main += " " & ",NVL(A.SEQ      , 0 ) AS SEQ "
        mstrSQL_Main += " " & ",NVL(A.DENP     , 0 ) AS DENP "
        mstrSQL_Main += " " & ",MAX(NVL(A.TANTO    , 0 )) AS TANTO "
        '2008011 MAXから SUMに変更
        mstrSQL_Main += " " & ",SUM(NVL(A.SKEI     , 0 )) AS SKEI "
        mstrSQL_Main += " " & ",SUM(NVL(A.TESURYO  , 0 )) AS TESURYO "
        mstrSQL_Main += " " & ",MAX(NVL(A.MEMO     ,' ')) AS MEMO  "
        '202333 MAXに変更
        mstrSQL_From += " " & "SITZT A "

        mstrSQL_Where += "       " & "A.KAISYA   = " & gintIni会社
        mstrSQL_Where += " " & "　AND A.DELDATE  = 0 "
        ' Only KUBN values 30 through 39 are payment slips for this query.
        mstrSQL_Where += " " & "　AND A.KUBN  BETWEEN 30 AND 39 "
        mstrSQL_Where += "   " & "AND A.S_DATE BETWEEN " & CInt(Replace(Me.txtSDate_F.Text, "/", ""))
        mstrSQL_Where += "       " & "AND " & CInt(Replace(Me.txtSDate_T.Text, "/", ""))

        ' The same full-range test as in the item filter decides whether the store, staff and
        ' slip-number ranges are added.
        If CInt(Me.txtTenpo_F.Text) = 0 And CInt(Me.txtTenpo_T.Text) >= 99999 Then
            'スルー
        Else
            mstrSQL_Where += "   " & "AND A.TENPO BETWEEN " & CInt(Me.txtTenpo_F.Text)
            mstrSQL_Where += "       " & "AND " & CInt(Me.txtTenpo_T.Text)
        End If
        If CLng(Me.txtTANTO_F.Text) = 0 And CLng(Me.txtTANTO_T.Text) >= 9999999999999 Then
            'スルー
        Else
            mstrSQL_Where += "   " & "AND A.TANTO BETWEEN " & CLng(Me.txtTANTO_F.Text)
            mstrSQL_Where += "       " & "AND " & CLng(Me.txtTANTO_T.Text)
        End If

        If CInt(Me.txtDENP_F.Text) = 0 And CInt(Me.txtDENP_T.Text) >= 99999999 Then
            'スルー
        Else
            mstrSQL_Where += "   " & "AND A.DENP  BETWEEN " & CInt(Me.txtDENP_F.Text)
            mstrSQL_Where += "       " & "AND " & CInt(Me.txtDENP_T.Text)
        End If

        ' The GROUP BY columns match every column selected without an aggregate.
        mstrSQL_Group += " " & "A.S_DATE  , A.TENPO , A.SEQ , A.DENP "
        ' Results are ordered newest date first, then by store ascending, and within a store by
        ' slip number descending.
        mstrSQL_Order += " " & "A.S_DATE  DESC , A.TENPO , A.DENP DESC "


        'SQL文完成形
        mstrSQL = mstrSQL_Main + mstrSQL_From + mstrSQL_Where + mstrSQL_Group + mstrSQL_Order


    End Sub

    ''' <summary>
    ''' Fills the grid for payment slips. It uses the same row loop as the other fill routine, but
    ''' its labels and columns are fixed instead of chosen by the combo index.
    ''' </summary>
    Private Sub sub買掛支払伝票_Data_41()

        'スプレッドへデータセット
        Dim intRecCnt As Integer
        Dim i As Integer

        Dim drwDENP As DataRow

        Dim objBtn1 As GrapeCity.Win.ElTabelle.Editors.ButtonEditor = New GrapeCity.Win.ElTabelle.Editors.ButtonEditor()
        Dim objBtn2 As GrapeCity.Win.ElTabelle.Editors.ButtonEditor = New GrapeCity.Win.ElTabelle.Editors.ButtonEditor()
        With objBtn1
            .Text = "選択"
        End With
        With objBtn2
            .Text = "表示"
        End With
        intRecCnt = mdtbData.Rows.Count - 1

        mrsDENP.Visible = False

        mrsDENP.MaxMRows = 0   'スプレッドの初期（クリア)

        mrsDENP.AllowUserToAddMRows = True

        '⑤-1プログレスバーの最大値設定
        '   開始値設定
        CntFP.mcntFPintPbar(0) = intRecCnt

        '⑥ＰＢ処理(区分)
        CntFP.mcntFPintPbar(1) = 0

        For i = 0 To intRecCnt                              'レコード件数分
            '⑤-2プログレスバー処理中の表示値変更
            CntFP.mcntFPintPbar(1) = i

            CntFP.cntsubFP_Disp(6)                  '画面制御(表示 or 処理)
            '   PROGRESS BAR表示

            drwDENP = mdtbData.Rows(i)

            'スプレッドへ
            mrsDENP(i, "KUBNNM").Value = "買掛支払"
            mrsDENP(i, "SDATE").Value = Format(CInt(drwDENP("SDATE")), "0000/00/00")
            mrsDENP(i, "TENPO").Value = Format(CInt(drwDENP("TENPO")), "####0")
            mrsDENP(i, "TENPONM").Value = fncTENPO_Get(CInt(drwDENP("TENPO")))
            ' For payment slips, the KOSU column shows the summed fee with thousands separators.
            mrsDENP(i, "KOSU").Value = Format(CInt(drwDENP("TESURYO")), "###,###,##0")
            mrsDENP(i, "TANTONM").Value = FncTANTO_Get(CLng(drwDENP("TANTO")))
            mrsDENP(i, "DENP").Value = Format(CInt(drwDENP("DENP")), "#######0")
            ' The date and SUB columns have no meaning for payments, so they are cleared.
            mrsDENP(i, "DDATE").Value = ""
            mrsDENP(i, "SUB").Value = ""
            mrsDENP(i, "SUBNM").Value = ""
            ' KEI holds the summed slip amount here.
            mrsDENP(i, "KEI").Value = Format(CInt(drwDENP("SKEI")), "###,###,##0")
            mrsDENP(i, "BIKO").Value = CStr(drwDENP("MEMO"))

            mrsDENP(i, "btnMEISAI").Editor = objBtn2
            If gintInMode = 1 Then
                mrsDENP(i, "btnSELECT").Editor = objBtn1
            End If
        Next
        '⑤処理中メッセージ設定() コメント時はメッセージ無し
        CntFP.mcntFPstrMsg = ""                         'メッセージエリア

        '⑤処理中画面表示(区分)                          '画面制御(表示 or 処理)
        CntFP.cntsubFP_Disp(5)                          'PROGRESS BAR表示
        mrsDENP.AllowUserToAddMRows = False
        mrsDENP.Visible = True
        mrsDENP.Focus()

        '⑧プログレスバー処理の完了(後処理)()
        '⑨プログレスバーの最大値を再設定()
        '⑩プログレスバー非表示()
        '   開始値初期化
        CntFP.mcntFPintPbar(0) = 0
        CntFP.cntsubFP_Disp(6)                          'PROGRESS BAR表示

    End Sub

    ''' <summary>
    ''' Sets the condition-1 range from the department passed in. A value of 0 gives 0 to 9999,
    ''' which the index-4 filter treats as "all". Any other value fixes both ends of the range to
    ''' that department and shows its name.
    ''' </summary>
    Private Sub subBUMON_SYORI()

        If gintIn部門 = 0 Then
            txtCond1_F.Text = Format(0, "####0")
            lblCond1_F_Nm.Text = ""
            txtCond1_T.Text = Format(9999, "####0")
            lblCond1_T_Nm.Text = ""
        Else
            txtCond1_F.Text = Format(gintIn部門, "####0")
            lblCond1_F_Nm.Text = FncBUMON_Get(gintIn部門)
            txtCond1_T.Text = Format(gintIn部門, "####0")
            lblCond1_T_Nm.Text = FncBUMON_Get(gintIn部門)

        End If

    End Sub

    ''' <summary>
    ''' Finds the department by primary key in gdtbBUMON, which therefore needs a primary key. A
    ''' missing code returns an empty string, and a found name is cut to 20 characters.
    ''' </summary>
    Private Function FncBUMON_Get(ByVal lngBUMON As Long) As String
        Dim drwBUMON As DataRow                    'DataRow(KMOKUデータ受取)
        FncBUMON_Get = ""
        Dim strKEY(0) As Object                            'データＳＥＴKEY値設定
        strKEY(0) = lngBUMON
        drwBUMON = gdtbBUMON.Rows.Find(strKEY(0))  'データＳＥＴ内容検索
        If drwBUMON Is Nothing Then
            FncBUMON_Get = ""
        Else
            FncBUMON_Get = Mid(CStr(drwBUMON("NM")), 1, 20)
        End If
    End Function

    ''' <summary>
    ''' Sets the condition-1 range from the customer passed in. A value of 0 gives 0 to
    ''' 9999999999999, which is at least the 9999999999 threshold, so the index 5 and 6 filter reads
    ''' it as "all". Otherwise both ends are fixed to that customer.
    ''' </summary>
    Private Sub subKMF_Syori()

        If glngIn顧客 = 0 Then
            txtCond1_F.Text = Format(0, "#############0")
            lblCond1_F_Nm.Text = ""
            txtCond1_T.Text = Format(9999999999999, "############0")
            lblCond1_T_Nm.Text = ""
        Else
            txtCond1_F.Text = Format(glngIn顧客, "############0")
            lblCond1_F_Nm.Text = FncKMF_Get(glngIn顧客)
            txtCond1_T.Text = Format(glngIn顧客, "############0")
            lblCond1_T_Nm.Text = FncKMF_Get(glngIn顧客)

        End If

    End Sub

    ''' <summary>
    ''' Writes mintKaisya and mlngCd onto the shared gobjKmf, and those values stay set after
    ''' return. Mode 541 looks the code up with fncKmf_Check_MAXCCD.
    ''' </summary>
    Private Function FncKMF_Get(ByVal lngKMF As Long) As String
        Dim blnKMFRtn As Boolean                'KMF取得戻り値

        Dim strKMFName As String = ""           'KMF名称

        FncKMF_Get = ""

        gobjKmf.mintKaisya = gintIni会社                    '項目マスタより名称取得
        gobjKmf.mlngCd = lngKMF

        ' Every mode other than 541 uses fncKmf_Check2.
        If gintInMode_Sub = 541 Then
            blnKMFRtn = gobjKmf.fncKmf_Check_MAXCCD()              'データ取得
        Else
            blnKMFRtn = gobjKmf.fncKmf_Check2()
        End If

        ' A found name is cut to its first 20 characters. A missing code returns a single space,
        ' unlike the department lookup, which returns an empty string.
        If blnKMFRtn = True Then                    'データ有？
            '   YES
            strKMFName = Mid(gobjKmf.mstrKmf_Name, 1, 20)
        Else
            '   NO                                  'データ無の時の処理
            strKMFName = " "
        End If
        Return strKMFName                           'KMFコードより名称取得

    End Function

End Class
