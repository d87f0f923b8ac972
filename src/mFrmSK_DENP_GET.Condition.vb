' Handles the first From/To range condition on a slip search form and builds the SQL for the
' purchase-slip listing. When the To box loses focus, an empty entry is filled with an all-nines
' value and a name is looked up in a master chosen by mint伝票No; a From value above To shows a
' message and returns focus. The combo boxes are filled from gdtbSIIRE, gdtbTENPO or gdtbBUMON, or
' from gdtbSNAME rows with one MAIN value. Their commit handlers map the selected index back to a
' row through gintInDenpNo and gintIn区分, so those values must match the combo's filler.
' sub37仕入伝票_SQL_Make assembles mstrSQL from the shared mstrSQL_* fields.
Option Strict Off
Option Explicit On

Imports NnsTextBox
Imports clsCommDB
Imports clsTENPO
Imports clsTANTO
Imports clsSIIRE
Imports clsKMF
Imports clsBUMON
Imports clsSNAME
Imports clsSYSTM
Imports clsSYOHN
Imports frmMASTER_GET
Imports System
Imports System.Drawing

Partial Public Class mFrmSK_DENP_GET
    Inherits System.Windows.Forms.Form

#Region "本番用変数"
    '呼び出し元より受け取る

    'キャンセル時の入力チェックを止めるため
#End Region

#Region "条件処理"

    '20200908
    Private Sub txtCond1_T_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtCond1_T.LostFocus

        ' Validation is skipped when mblnChk_Cancel is set or txtTenpo_T is already in its error
        ' state; the flag is recomputed at the end of the handler in either case.
        If mblnChk_Cancel = True Or txtTenpo_T.NnsErrValue = True Then
        Else
            ' The message text is emptied and redisplayed before any check, so a message from an
            ' earlier check does not stay on screen.
            CntFP.mcntFPstrMsg = ""
            CntFP.cntsubFP_Disp(5)

            Dim lngCODE_M As Long

            ' mint伝票No picks the master the code belongs to. An empty To box becomes an all-nines
            ' value as wide as that master's code, making the range open-ended. For example, case
            ' 0 with an empty box sets the text to 999999 and clears the name label.
            Select Case mint伝票No
                Case 0, 2, 8, 10 '仕入伝票入力
                    '仕入先マスタ命令
                    If (txtCond1_T.Text = vbNullString) Then
                        lngCODE_M = 999999
                        lblCond1_T_Nm.Text = ""
                        txtCond1_T.Text = Format(999999, "#####0")
                    Else
                        lblCond1_T_Nm.Text = FncSIIRE_Get(CInt(txtCond1_T.Text))
                    End If

                Case 1, 9   '勘定科目
                    If (txtCond1_T.Text = vbNullString) Then
                        lngCODE_M = 9999999999999
                        lblCond1_T_Nm.Text = ""
                        txtCond1_T.Text = Format(9999999999999, "############0")
                    Else
                        lblCond1_T_Nm.Text = FncKMF_Get(CLng(txtCond1_T.Text))
                    End If

                Case 3, 11 '店マスタ
                    If (txtCond1_T.Text = vbNullString) Then
                        lngCODE_M = 99999
                        lblCond1_T_Nm.Text = ""
                        txtCond1_T.Text = Format(99999, "####0")
                    Else
                        lblCond1_T_Nm.Text = fncTENPO_Get(CInt(txtCond1_T.Text))
                    End If

                Case 4 '部門
                    If (txtCond1_T.Text = vbNullString) Then
                        lngCODE_M = 9999
                        lblCond1_T_Nm.Text = ""
                        txtCond1_T.Text = Format(9999, "###0")
                    Else
                        lblCond1_T_Nm.Text = FncBUMON_Get(CInt(txtCond1_T.Text))
                    End If

                Case 5, 6 '担当者 名称マスタ
                    If (txtCond1_T.Text = vbNullString) Then
                        lngCODE_M = 9999999999
                        lblCond1_T_Nm.Text = ""
                        txtCond1_T.Text = Format(9999999999, "#########0")
                    Else
                        lblCond1_T_Nm.Text = FncSName_Get(CLng(txtCond1_T.Text))
                    End If

                ' No name lookup exists for this case, so the label is cleared whether or not a
                ' code was entered.
                Case 7 '商品マスタ
                    If (txtCond1_T.Text = vbNullString) Then
                        lngCODE_M = 99999999
                        txtCond1_T.Text = Format(99999999, "#######0")
                    End If
                    lblCond1_T_Nm.Text = ""

            End Select

            ' Both boxes must hold numeric text here; the To box is guaranteed so by the filling
            ' above. For example, From 500 and To 300 shows the range message prefixed with
            ' lblCond1's caption and puts focus back in the To box.
            If CLng(txtCond1_F.Text) > CLng(txtCond1_T.Text) Then
                'C1"は不正な範囲指定です。"
                gobjCommDB.FncGET_MSG(0, 16)
                CntFP.mcntFPstrMsg = lblCond1.Text & "の" & gobjCommDB.mstrMsg_2
                CntFP.cntsubFP_Disp(5)
                txtCond1_T.Focus()
            End If
        End If

        ' The flag is reset on every leave and set again only while txtDENP_F is in its error
        ' state, so the next LostFocus skips validation in that case.
        mblnChk_Cancel = False
        If txtDENP_F.NnsErrValue = True Then
            mblnChk_Cancel = True
        End If

    End Sub
    ''' <summary>
    ''' Double-clicking the From box runs subHome_Key_Down with argument 3; the To box below uses
    ''' argument 4.
    ''' </summary>
    Private Sub txtCond1_F_DoubleClick(sender As Object, e As EventArgs) Handles txtCond1_F.DoubleClick

        subHome_Key_Down(3)

    End Sub
    Private Sub txtCond1_T_DoubleClick(sender As Object, e As EventArgs) Handles txtCond1_T.DoubleClick

        subHome_Key_Down(4)

    End Sub
    ''' <summary>
    ''' Both combos bind to gdtbSIIRE and show the NM column. A selected index therefore equals a
    ''' row index of that table, which the commit handlers use directly.
    ''' </summary>
    Private Sub subCond1_SIIRE_FT_Set()

        'cboCond1でコンボボックス表示
        cboCond1_F.DataSource = gdtbSIIRE
        cboCond1_F.DisplayMember = "NM"
        cboCond1_T.DataSource = gdtbSIIRE
        cboCond1_T.DisplayMember = "NM"

    End Sub
    Private Sub subCond1_Tenpo_FT_Set()   '20200731
        'cboCond1でコンボボックス表示
        cboCond1_F.DataSource = gdtbTENPO
        cboCond1_F.DisplayMember = "NM"
        cboCond1_T.DataSource = gdtbTENPO
        cboCond1_T.DisplayMember = "NM"
    End Sub
    Private Sub subCond1_Bumon_FT_Set()   '20200821
        'cboCond1でコンボボックス表示
        cboCond1_F.DataSource = gdtbBUMON
        cboCond1_F.DisplayMember = "NM"
        cboCond1_T.DataSource = gdtbBUMON
        cboCond1_T.DisplayMember = "NM"
    End Sub
    ''' <summary>
    ''' Bound combos must have DataSource set to Nothing before Items can be cleared or added to.
    ''' Only rows whose MAIN is 9 are added, in table order, so combo index n is the (n+1)-th such
    ''' row. The commit handlers recount the rows in the same way.
    ''' </summary>
    Private Sub subCond1_SName9_FT_Set()   '20200821
        Dim COL_Max1 As Integer = gdtbSNAME.Rows.Count - 1
        Dim i As Integer
        Dim drwS As DataRow

        cboCond1_F.DataSource = Nothing
        cboCond1_T.DataSource = Nothing

        cboCond1_F.Items.Clear()
        cboCond1_T.Items.Clear()
        For i = 0 To COL_Max1
            drwS = gdtbSNAME.Rows(i)

            If CInt(drwS.Item("MAIN")) = 9 Then
                cboCond1_F.Items.Add(CStr(drwS.Item("NM")))
                cboCond1_T.Items.Add(CStr(drwS.Item("NM")))
            End If

        Next i

    End Sub
    ''' <summary>
    ''' Same as the MAIN 9 filler above, but keeps rows whose MAIN is 10; the commit handlers pair
    ''' this with gintIn区分 12.
    ''' </summary>
    Private Sub subCond1_SName10_FT_Set()   '20200924
        Dim COL_Max1 As Integer = gdtbSNAME.Rows.Count - 1
        Dim i As Integer
        Dim drwS As DataRow

        cboCond1_F.DataSource = Nothing
        cboCond1_T.DataSource = Nothing

        cboCond1_F.Items.Clear()
        cboCond1_T.Items.Clear()
        For i = 0 To COL_Max1
            drwS = gdtbSNAME.Rows(i)

            If CInt(drwS.Item("MAIN")) = 10 Then
                cboCond1_F.Items.Add(CStr(drwS.Item("NM")))
                cboCond1_T.Items.Add(CStr(drwS.Item("NM")))
            End If

        Next i

    End Sub
    ''' <summary>
    ''' The combo is widened to 170 only while its list is open, showing at most 10 items.
    ''' </summary>
    Private Sub cboCond1_F_DropDown(sender As Object, e As EventArgs) Handles cboCond1_F.DropDown
        cboCond1_F.Width = 170
        cboCond1_F.MaxDropDownItems = 10
    End Sub

    ''' <summary>
    ''' Closing the list shrinks the combo back to 20 so that only its arrow shows, and moves focus
    ''' to the To box.
    ''' </summary>
    Private Sub cboCond1_F_DropDownClosed(sender As Object, e As EventArgs) Handles cboCond1_F.DropDownClosed

        cboCond1_F.Width = 20
        txtCond1_T.Focus()

    End Sub

    'コンボボックス選択完了後の処理
    Private Sub cboCond1_F_SelectionChangeCommitted(sender As Object, e As EventArgs) Handles cboCond1_F.SelectionChangeCommitted

        Dim selectIdx As Integer
        Dim cnt As Integer
        Dim counter As Integer

        Dim COL_Max1 As Integer = gdtbSNAME.Rows.Count - 1
        Dim drw As DataRow

        cboCond1_F.Width = 20

        Select Case gintInDenpNo
            Case 33  '発注伝票入力
                drw = gdtbSIIRE.Rows(cboCond1_F.SelectedIndex)
                txtCond1_F.Text = Format(CInt(drw.Item("CD")), "#########0")
                lblCond1_F_Nm.Text = CStr(drw.Item("NM"))

            Case 37 '仕入伝票入力
                drw = gdtbSIIRE.Rows(cboCond1_F.SelectedIndex)
                txtCond1_F.Text = Format(CInt(drw.Item("CD")), "#########0")
                lblCond1_F_Nm.Text = CStr(drw.Item("NM"))

            Case 41 '請求データー抽出
                drw = gdtbSIIRE.Rows(cboCond1_F.SelectedIndex)
                txtCond1_F.Text = Format(CInt(drw.Item("CD")), "#########0")
                lblCond1_F_Nm.Text = CStr(drw.Item("NM"))

            Case 38 '仕入伝票一覧
                Select Case gintIn区分
                    Case 0, 1, 2
                        drw = gdtbTENPO.Rows(cboCond1_F.SelectedIndex)  '20200731
                        txtCond1_F.Text = Format(CInt(drw.Item("CD")), "#########0")
                        lblCond1_F_Nm.Text = CStr(drw.Item("NM"))

                    Case 3
                        drw = gdtbBUMON.Rows(cboCond1_F.SelectedIndex)  '20200821
                        txtCond1_F.Text = Format(CInt(drw.Item("CD")), "#########0")
                        lblCond1_F_Nm.Text = CStr(drw.Item("NM"))

                    ' For name-master lists, the index counts only rows with MAIN 9. cnt starts at
                    ' -1 and increases for each matching row. For example, selected index 2 stops
                    ' at the third matching row, and the SUB column, not CD, gives the code.
                    Case 11
                        selectIdx = cboCond1_F.SelectedIndex
                        cnt = -1
                        For counter = 0 To COL_Max1
                            drw = gdtbSNAME.Rows(counter)

                            If CInt(drw.Item("MAIN")) = 9 Then
                                cnt = cnt + 1
                                If cnt = selectIdx Then
                                    txtCond1_F.Text = Format(CInt(drw.Item("SUB")), "#########0")
                                    lblCond1_F_Nm.Text = CStr(drw.Item("NM"))
                                    Exit For
                                End If
                            End If
                        Next counter

                    ' Same counting as above with MAIN 10, matching subCond1_SName10_FT_Set.
                    Case 12
                        selectIdx = cboCond1_F.SelectedIndex
                        cnt = -1
                        For counter = 0 To COL_Max1
                            drw = gdtbSNAME.Rows(counter)

                            If CInt(drw.Item("MAIN")) = 10 Then
                                cnt = cnt + 1
                                If cnt = selectIdx Then
                                    txtCond1_F.Text = Format(CInt(drw.Item("SUB")), "#########0")
                                    lblCond1_F_Nm.Text = CStr(drw.Item("NM"))
                                    Exit For
                                End If
                            End If
                        Next counter

                End Select

            Case 83 '仕入予定伝票
                drw = gdtbTENPO.Rows(cboCond1_F.SelectedIndex)  '20200924
                txtCond1_F.Text = Format(CInt(drw.Item("CD")), "#########0")
                lblCond1_F_Nm.Text = CStr(drw.Item("NM"))

        End Select

        txtCond1_T.Focus()

    End Sub

    Private Sub cboCond1_T_DropDown(sender As Object, e As EventArgs) Handles cboCond1_T.DropDown

        cboCond1_T.Width = 170
        cboCond1_T.MaxDropDownItems = 10

    End Sub

    Private Sub cboCond1_T_DropDownClosed(sender As Object, e As EventArgs) Handles cboCond1_T.DropDownClosed

        cboCond1_T.Width = 20

        txtCond1_T.Focus()

    End Sub
    ''' <summary>
    ''' Mirrors the From handler for the To box, then checks the range before moving on.
    ''' </summary>
    Private Sub cboCond1_T_SelectionChangeCommitted(sender As Object, e As EventArgs) Handles cboCond1_T.SelectionChangeCommitted
        Dim selectIdx As Integer
        Dim cnt As Integer
        Dim counter As Integer
        Dim COL_Max1 As Integer = gdtbSNAME.Rows.Count - 1
        Dim drw As DataRow

        cboCond1_T.Width = 20

        Select Case gintInDenpNo
            Case 33  '発注伝票入力
                drw = gdtbSIIRE.Rows(cboCond1_T.SelectedIndex)
                txtCond1_T.Text = Format(CInt(drw.Item("CD")), "#########0")
                lblCond1_T_Nm.Text = CStr(drw.Item("NM"))

            Case 37 '仕入伝票入力
                drw = gdtbSIIRE.Rows(cboCond1_T.SelectedIndex)
                txtCond1_T.Text = Format(CInt(drw.Item("CD")), "#########0")
                lblCond1_T_Nm.Text = CStr(drw.Item("NM"))

            Case 41 '仕入伝票入力
                drw = gdtbSIIRE.Rows(cboCond1_T.SelectedIndex)
                txtCond1_T.Text = Format(CInt(drw.Item("CD")), "#########0")
                lblCond1_T_Nm.Text = CStr(drw.Item("NM"))

            Case 38 '仕入伝票一覧
                Select Case gintIn区分
                    Case 0, 1, 2
                        drw = gdtbTENPO.Rows(cboCond1_T.SelectedIndex)  '20200731
                        txtCond1_T.Text = Format(CInt(drw.Item("CD")), "#########0")
                        lblCond1_T_Nm.Text = CStr(drw.Item("NM"))

                    Case 3
                        drw = gdtbBUMON.Rows(cboCond1_T.SelectedIndex)  '20200821
                        txtCond1_T.Text = Format(CInt(drw.Item("CD")), "#########0")
                        lblCond1_T_Nm.Text = CStr(drw.Item("NM"))

                    Case 11
                        selectIdx = cboCond1_T.SelectedIndex
                        cnt = -1
                        For counter = 0 To COL_Max1
                            drw = gdtbSNAME.Rows(counter)

                            If CInt(drw.Item("MAIN")) = 9 Then
                                cnt = cnt + 1
                                If cnt = selectIdx Then
                                    txtCond1_T.Text = Format(CInt(drw.Item("SUB")), "#########0")
                                    lblCond1_T_Nm.Text = CStr(drw.Item("NM"))
                                    Exit For
                                End If
                            End If
                        Next counter

                    Case 12
                        selectIdx = cboCond1_T.SelectedIndex
                        cnt = -1
                        For counter = 0 To COL_Max1
                            drw = gdtbSNAME.Rows(counter)

                            If CInt(drw.Item("MAIN")) = 10 Then
                                cnt = cnt + 1
                                If cnt = selectIdx Then
                                    txtCond1_T.Text = Format(CInt(drw.Item("SUB")), "#########0")
                                    lblCond1_T_Nm.Text = CStr(drw.Item("NM"))
                                    Exit For
                                End If
                            End If
                        Next counter

                End Select

            Case 83 '仕入予定伝票
                drw = gdtbTENPO.Rows(cboCond1_T.SelectedIndex)
                txtCond1_T.Text = Format(CInt(drw.Item("CD")), "#########0")
                lblCond1_T_Nm.Text = CStr(drw.Item("NM"))
        End Select

        ' On a bad range the message is shown and Return keeps focus in the To box. Only a valid
        ' range moves focus on to txtTANTO_F.
        If CLng(txtCond1_F.Text) > CLng(txtCond1_T.Text) Then
            'C1"は不正な範囲指定です。"
            gobjCommDB.FncGET_MSG(0, 16)
            CntFP.mcntFPstrMsg = lblCond1.Text & "の" & gobjCommDB.mstrMsg_2
            CntFP.cntsubFP_Disp(5)
            txtCond1_T.Focus()
            Return
        End If

        txtTANTO_F.Focus()
    End Sub

#End Region

#Region "仕入伝票入力" 'sub37

    ''' <summary>
    ''' Every part of the query is reset on each call, so repeated searches never append to a
    ''' previous query. mstrSQL_FromH and mstrSQL_WhereH start empty and are placed after the FROM
    ''' and WHERE parts when mstrSQL is assembled.
    ''' </summary>
    Private Sub sub37仕入伝票_SQL_Make()

        'SQL初期化
        mstrSQL = ""
        mstrSQL_Main = " SELECT "
        mstrSQL_From = " FROM "
        mstrSQL_Where = " WHERE "
        mstrSQL_Order = " ORDER BY "
        mstrSQL_FromH = ""
        mstrSQL_WhereH = ""

        ' NVL turns null columns into 0, or a single space for MEMO, so callers reading the result
        ' get no nulls in these columns.
        mstrSQL_Main = mstrSQL_Main & "  NVL(A.S_DATE   , 0 ) AS SDATE "
        mstrSQL_Main = mstrSQL_Main & " ,NVL(A.TENPO    , 0 ) AS TENPO "
        mstrSQL_Main = mstrSQL_Main & " ,NVL(A.KUBN     , 0 ) AS KUBN "
        mstrSQL_Main = mstrSQL_Main & " ,NVL(A.SIIRE    , 0 ) AS SIIRE "
        mstrSQL_Main = mstrSQL_Main & " ,NVL(A.SEQ      , 0 ) AS SEQ   "

        mstrSQL_Main = mstrSQL_Main & " ,NVL(A.DDATE    , 0 ) AS DDATE "
        mstrSQL_Main = mstrSQL_Main & " ,NVL(A.DENP     , 0 ) AS DENP  "
        mstrSQL_Main = mstrSQL_Main & " ,NVL(A.TANTO    , 0 ) AS TANTO "
        mstrSQL_Main = mstrSQL_Main & " ,NVL(A.TKOSU    , 0 ) AS TKOSU  "
        mstrSQL_Main = mstrSQL_Main & " ,NVL(A.TUKEIN   , 0 ) AS TUKEIN "
        mstrSQL_Main = mstrSQL_Main & " ,NVL(A.MEMO     ,' ') AS MEMO  "

        '条件指定の初期設定
        mstrSQL_From = mstrSQL_From & " SITZT A "

        ' Company and the DELDATE = 0 test are always applied, whichever filter branch follows.
        mstrSQL_Where = mstrSQL_Where & "       A.KAISYA   = " & gintIni会社

        mstrSQL_Where = mstrSQL_Where & " 　AND A.DELDATE  = 0 "

        ' With no item number, every range box becomes a filter. With an item number, the range
        ' boxes are ignored and only sub仕入品番条件追加 adds conditions, using the trimmed text.
        If txtHinban.Text.Trim = "" Then

            '区分
            mstrSQL_Where = mstrSQL_Where & "   AND A.KUBN BETWEEN " & Fnc37IDX_KUBN(cboKUBN_F.SelectedIndex)
            mstrSQL_Where = mstrSQL_Where & "       AND " & Fnc37IDX_KUBN(cboKUBN_T.SelectedIndex)

            '開始日
            mstrSQL_Where = mstrSQL_Where & "   AND A.S_DATE BETWEEN " & CInt(Replace(txtSDate_F.Text, "/", ""))
            mstrSQL_Where = mstrSQL_Where & "       AND " & CInt(Replace(txtSDate_T.Text, "/", ""))

            '売上日
            mstrSQL_Where = mstrSQL_Where & "   AND A.DDATE BETWEEN " & CInt(Replace(txtDDate_F.Text, "/", ""))
            mstrSQL_Where = mstrSQL_Where & "       AND " & CInt(Replace(txtDDate_T.Text, "/", ""))

            '店舗コード
            If CInt(txtTenpo_F.Text) = 0 And CInt(txtTenpo_T.Text) >= 99999 Then
            Else
                mstrSQL_Where = mstrSQL_Where & "   AND A.TENPO BETWEEN " & CInt(txtTenpo_F.Text)
                mstrSQL_Where = mstrSQL_Where & "       AND " & CInt(txtTenpo_T.Text)
            End If

            '仕入先コード
            If CInt(txtCond1_F.Text) = 0 And CInt(txtCond1_T.Text) >= 999999 Then
            Else
                mstrSQL_Where = mstrSQL_Where & "   AND A.SIIRE BETWEEN " & CInt(txtCond1_F.Text)
                mstrSQL_Where = mstrSQL_Where & "       AND " & CInt(txtCond1_T.Text)
            End If

            '担当者コード
            If CLng(txtTANTO_F.Text) = 0 And CLng(txtTANTO_T.Text) >= 9999999999999 Then
            Else
                mstrSQL_Where = mstrSQL_Where & "   AND A.TANTO BETWEEN " & CLng(txtTANTO_F.Text)
                mstrSQL_Where = mstrSQL_Where & "       AND " & CLng(txtTANTO_T.Text)
            End If

            '伝票払出番号
            If CInt(txtDENP_F.Text) = 0 And CInt(txtDENP_T.Text) >= 99999999 Then
            Else
                mstrSQL_Where = mstrSQL_Where & "   AND A.DENP  BETWEEN " & CInt(txtDENP_F.Text)
                mstrSQL_Where = mstrSQL_Where & "       AND " & CInt(txtDENP_T.Text)
            End If
        Else

            sub仕入品番条件追加(txtHinban.Text.Trim)

        End If

        'ソート条件
        mstrSQL_Order = mstrSQL_Order & "  A.S_DATE  DESC , A.TENPO , A.SEQ  DESC "

        ' The parts are joined in SELECT, FROM, extra FROM, WHERE, extra WHERE, ORDER BY order.
        ' Each part begins with a space, so the pieces do not run together.
        mstrSQL = mstrSQL_Main & mstrSQL_From & mstrSQL_FromH & mstrSQL_Where & mstrSQL_WhereH & mstrSQL_Order

    End Sub
#End Region

End Class
