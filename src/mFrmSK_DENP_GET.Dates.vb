' Checks and links the processing-date, slip-date and slip-number From/To boxes of a search form,
' and builds a grouped SELECT on TNATZ from the form's ranges. FncHead_Disp_禁止日付 reads the lock
' date from the system master into gintUri_LockDate or gintSiire_LockDate, which the date
' LostFocus handlers then read. So it must run first; while those fields stay 0 no lock check
' happens. A KeyDown on a From box sets mblnFromTo; the matching LostFocus copies From into To and
' clears the flag. mblnChk_Cancel, set when a box leaves with an error value, makes the next date
' LostFocus skip its checks.
Imports System.Data.OracleClient

Partial Public Class mFrmSK_DENP_GET
    Inherits System.Windows.Forms.Form

    '-- 2010/09/28 ヒントSQLを作る
    '-- 要注意）
    '-- 複数表の場合の結合条件は顧客マスタ、係数マスタ、コード汎用にかぎる。

    'From先　処理日付　NnsTextBox取得用

#Region "Windows フォーム デザイナで必要です。"
#End Region

    ''' <summary>
    ''' Returns the first date after the lock date as a yyyyMMdd integer, and stores the raw lock
    ''' date for the LostFocus checks. Slip number 35 reads URILOCK (sales); any other number reads
    ''' SIRLOCK (purchase). For example, a lock value of 20140531 becomes 2014/05/31, one day is
    ''' added, and the function returns 20140601. A value that is not a valid date, such as 0,
    ''' returns 0.
    ''' </summary>
    Private Function FncHead_Disp_禁止日付() As Integer
        ' 禁止日付を求める
        Dim dateHead As Date
        Dim int_dateHead As Integer

        ''2014/05/21 ロック日付の規約変更
        ''----------------------------------------------------------
        With Me.gobjSystm
            ' Clears the system object before the company code is set and the lookup runs, so no
            ' record from an earlier call remains.
            .subシステム_Clear_All()

            '---------------------------------------------------------------
            '　SYSTEMマスタを検索
            '---------------------------------------------------------------
            .mudtSYSTM(0).mintKAISYA = Me.gintIni会社
            .fncシステム_get()
            If Me.gintInDenpNo = 35 Then
                ' The unincremented lock date is kept. The LostFocus checks reject dates equal to
                ' or before it.
                Me.gintUri_LockDate = .mudtSYSTM(0).mintURILOCK
                ' Formats the integer as yyyy/MM/dd text, so IsDate can tell whether it is a real
                ' calendar date before CDate converts it.
                If IsDate(Format(.mudtSYSTM(0).mintURILOCK, "0000/00/00")) Then
                    dateHead = CDate(Format(.mudtSYSTM(0).mintURILOCK, "0000/00/00"))
                    int_dateHead = CInt(Format(dateHead.AddDays(1), "yyyyMMdd"))
                Else
                    int_dateHead = 0
                End If
            Else '仕入の場合㊤
                Me.gintSiire_LockDate = .mudtSYSTM(0).mintSIRLOCK
                If IsDate(Format(.mudtSYSTM(0).mintSIRLOCK, "0000/00/00")) Then
                    dateHead = CDate(Format(.mudtSYSTM(0).mintSIRLOCK, "0000/00/00"))
                    int_dateHead = CInt(Format(dateHead.AddDays(1), "yyyyMMdd"))
                Else
                    int_dateHead = 0
                End If
            End If
        End With
        ''----------------------------------------------------------
        Return int_dateHead

    End Function


    '--------------------------------------------------------------------------------
    '   処理日付
    '--------------------------------------------------------------------------------
    Private Sub txtSDate_F_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtSDate_F.KeyDown
        ' Both Enter and Tab count as confirming the From value. The copy into To is only armed
        ' when the element at C_選択 of str処理日付 is "1".
        If e.KeyCode = Windows.Forms.Keys.Enter Or e.KeyCode = Windows.Forms.Keys.Tab Then
            If str処理日付(C_選択) = "1" Then
                mblnFromTo = True
            End If
        End If
    End Sub

    '--------------------------------------------------------------------------------
    '   処理日付From
    '--------------------------------------------------------------------------------
    Private Sub txtSDate_F_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtSDate_F.LostFocus
        Dim int_Lockdate As Integer

        ' No lock check runs when the previous field left with an error (mblnChk_Cancel) or when
        ' the To box reports an error value.
        If mblnChk_Cancel = True Or txtSDate_T.NnsErrValue = True Then
        Else
            ''----------------------------------------------------------
            ''2014/05/21 ロック日付の規約変更
            ''----------------------------------------------------------
            If Me.gintInMode = 1 Then
                If Me.gintInDenpNo = 35 Then
                    '--売上
                    If Me.gintUri_LockDate <> 0 Then
                        ' Strips the slashes so the text can be compared as a yyyyMMdd integer.
                        ' For example, 2014/05/21 becomes 20140521.
                        int_Lockdate = CInt(Replace(txtSDate_F.Text, "/", ""))
                        ' With a lock date of 20140520, an entry of 20140520 or earlier is
                        ' rejected and 20140521 is accepted.
                        If int_Lockdate <= Me.gintUri_LockDate Then
                            ' Message 51 is the sales lock message and 52 the purchase one. The
                            ' text is read from mstrMsg_2 after the call.
                            Me.gobjCommDB.FncGET_MSG(0, 51)
                            MsgBox(Me.lblSDate.Text & "は" & Me.gobjCommDB.mstrMsg_2, , "注意")
                            ' Clears the flag so that a rejected From date is not copied into To
                            ' below.
                            mblnFromTo = False
                            Me.txtSDate_F.Focus()
                        End If
                    End If
                Else '仕入の場合㊤
                    If Me.gintSiire_LockDate <> 0 Then
                        int_Lockdate = CInt(Replace(txtSDate_F.Text, "/", ""))
                        If int_Lockdate <= Me.gintSiire_LockDate Then
                            Me.gobjCommDB.FncGET_MSG(0, 52)
                            MsgBox(Me.lblSDate.Text & "は" & Me.gobjCommDB.mstrMsg_2, , "注意")
                            mblnFromTo = False
                            Me.txtSDate_F.Focus()
                        End If
                    End If
                End If
            End If
            ''----------------------------------------------------------
        End If

        ' Resets the cancel flag, then sets it again only if this box has an error value. That
        ' makes the next date handler skip its checks.
        mblnChk_Cancel = False
        If txtSDate_F.NnsErrValue = True Then mblnChk_Cancel = True

        If mblnFromTo = True Then
            ' Copies only text that forms a valid date, so an incomplete entry never overwrites
            ' To.
            If IsDate(Format(CInt(Replace(txtSDate_F.Text, "/", "")), "0000/00/00")) Then
                Me.txtSDate_T.Text = Me.txtSDate_F.Text
            End If
        End If
        ' Cleared every time, so the copy happens only once per Enter or Tab.
        mblnFromTo = False
    End Sub

    '--------------------------------------------------------------------------------
    '   処理日付To
    '--------------------------------------------------------------------------------
    Private Sub txtSDate_T_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtSDate_T.GotFocus


    End Sub
    Private Sub txtSDate_T_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtSDate_T.LostFocus
        Dim int_Lockdate As Integer

        If mblnChk_Cancel = True Or txtSDate_T.NnsErrValue = True Then
        Else
            ''----------------------------------------------------------
            ''2014/05/21 ロック日付の規約変更
            ''----------------------------------------------------------
            If Me.gintInMode = 1 Then
                If Me.gintInDenpNo = 35 Then
                    '--売上
                    If Me.gintUri_LockDate <> 0 Then
                        ' Same lock rule as the From box. Here Exit Sub leaves the handler on a
                        ' violation, so the From/To order check below does not run.
                        int_Lockdate = CInt(Replace(txtSDate_T.Text, "/", ""))
                        If int_Lockdate <= Me.gintUri_LockDate Then
                            Me.gobjCommDB.FncGET_MSG(0, 51)
                            MsgBox(Me.lblSDate.Text & "は" & Me.gobjCommDB.mstrMsg_2, , "注意")
                            mblnFromTo = False
                            Me.txtSDate_T.Focus()
                            Exit Sub
                        End If
                    End If
                Else '仕入の場合㊤
                    If Me.gintSiire_LockDate <> 0 Then
                        int_Lockdate = CInt(Replace(txtSDate_T.Text, "/", ""))
                        If int_Lockdate <= Me.gintSiire_LockDate Then
                            Me.gobjCommDB.FncGET_MSG(0, 52)
                            MsgBox(Me.lblSDate.Text & "は" & Me.gobjCommDB.mstrMsg_2, , "注意")
                            mblnFromTo = False
                            Me.txtSDate_T.Focus()
                            Exit Sub
                        End If
                    End If
                End If
            End If
            ''----------------------------------------------------------


            CntFP.mcntFPstrMsg = ""
            ' Clears the message area first, so an earlier order message disappears once the range
            ' has been corrected.
            CntFP.cntsubFP_Disp(5)

            With (Me.gobjCommDB)
                ' Compares both dates as yyyyMMdd integers. A From of 20140601 with a To of
                ' 20140531 shows message 16 in the message area, not a MsgBox, and sends focus
                ' back to To.
                If CInt(Replace(txtSDate_F.Text, "/", "")) > CInt(Replace(txtSDate_T.Text, "/", "")) Then
                    gobjCommDB.FncGET_MSG(0, 16)

                    CntFP.mcntFPstrMsg = Me.lblSDate.Text & "の" & gobjCommDB.mstrMsg_2

                    CntFP.cntsubFP_Disp(5)
                    Me.txtSDate_T.Focus()
                End If
            End With
        End If

        mblnChk_Cancel = False
        ' If the To box has an error value, the flag makes the next date handler skip its checks.
        If txtSDate_T.NnsErrValue = True Then mblnChk_Cancel = True : Exit Sub

    End Sub

    '--------------------------------------------------------------------------------
    '   伝票日付
    '--------------------------------------------------------------------------------
    Private Sub txtDDate_F_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtDDate_F.GotFocus


    End Sub

    Private Sub txtdDate_F_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtDDate_F.KeyDown
        If e.KeyCode = Windows.Forms.Keys.Enter Or e.KeyCode = Windows.Forms.Keys.Tab Then
            ' The slip-date copy is armed by the C_選択 element of str伝票日付.
            If str伝票日付(C_選択) = "1" Then
                mblnFromTo = True
            End If
        End If
    End Sub

    Private Sub txtDDate_F_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtDDate_F.LostFocus
        Dim int_Lockdate As Integer

        ' Works the same way as the processing-date From handler, but uses the slip-date boxes and
        ' the lblDDate label in its messages.
        If mblnChk_Cancel = True Or txtDDate_T.NnsErrValue = True Then
        Else
            ''----------------------------------------------------------
            ''2014/05/21 ロック日付の規約変更
            ''----------------------------------------------------------
            If Me.gintInMode = 1 Then
                If Me.gintInDenpNo = 35 Then
                    '--売上
                    If Me.gintUri_LockDate <> 0 Then
                        int_Lockdate = CInt(Replace(txtDDate_F.Text, "/", ""))
                        If int_Lockdate <= Me.gintUri_LockDate Then
                            Me.gobjCommDB.FncGET_MSG(0, 51)
                            MsgBox(Me.lblDDate.Text & "は" & Me.gobjCommDB.mstrMsg_2, , "注意")
                            mblnFromTo = False
                            Me.txtDDate_F.Focus()
                        End If
                    End If
                Else '仕入の場合㊤
                    If Me.gintSiire_LockDate <> 0 Then
                        int_Lockdate = CInt(Replace(txtDDate_F.Text, "/", ""))
                        If int_Lockdate <= Me.gintSiire_LockDate Then
                            Me.gobjCommDB.FncGET_MSG(0, 52)
                            MsgBox(Me.lblDDate.Text & "は" & Me.gobjCommDB.mstrMsg_2, , "注意")
                            mblnFromTo = False
                            Me.txtDDate_F.Focus()
                        End If
                    End If
                End If
            End If
            ''----------------------------------------------------------
        End If

        mblnChk_Cancel = False
        If txtDDate_F.NnsErrValue = True Then mblnChk_Cancel = True

        If mblnFromTo = True Then
            ' Copies From into To only when the From text is a valid date.
            If IsDate(Format(CInt(Replace(txtDDate_F.Text, "/", "")), "0000/00/00")) Then
                Me.txtDDate_T.Text = Me.txtDDate_F.Text
            End If
        End If
        mblnFromTo = False

    End Sub

    Private Sub txtDDate_T_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtDDate_T.GotFocus

    End Sub
    Private Sub txtdDate_T_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtDDate_T.LostFocus
        Dim int_Lockdate As Integer

        ' Lock rule and order check for the slip-date To box. A lock violation exits before the
        ' order comparison.
        If mblnChk_Cancel = True Or txtDDate_T.NnsErrValue = True Then
        Else
            ''----------------------------------------------------------
            ''2014/05/21 ロック日付の規約変更
            ''----------------------------------------------------------
            If Me.gintInMode = 1 Then
                If Me.gintInDenpNo = 35 Then
                    '--売上
                    If Me.gintUri_LockDate <> 0 Then
                        int_Lockdate = CInt(Replace(txtDDate_T.Text, "/", ""))
                        If int_Lockdate <= Me.gintUri_LockDate Then
                            Me.gobjCommDB.FncGET_MSG(0, 51)
                            MsgBox(Me.lblDDate.Text & "は" & Me.gobjCommDB.mstrMsg_2, , "注意")
                            Me.txtDDate_T.Focus()
                            Exit Sub
                        End If
                    End If
                Else '仕入の場合㊤
                    If Me.gintSiire_LockDate <> 0 Then
                        int_Lockdate = CInt(Replace(txtDDate_T.Text, "/", ""))
                        If int_Lockdate <= Me.gintSiire_LockDate Then
                            Me.gobjCommDB.FncGET_MSG(0, 52)
                            MsgBox(Me.lblDDate.Text & "は" & Me.gobjCommDB.mstrMsg_2, , "注意")
                            Me.txtDDate_T.Focus()
                            Exit Sub
                        End If
                    End If
                End If
            End If
            ''----------------------------------------------------------


            CntFP.mcntFPstrMsg = ""
            CntFP.cntsubFP_Disp(5)

            With (Me.gobjCommDB)
                ' Compares slip dates as integers. Message 16 goes to the message area and focus
                ' returns to To.
                If CInt(Replace(txtDDate_F.Text, "/", "")) > CInt(Replace(txtDDate_T.Text, "/", "")) Then
                    .FncGET_MSG(0, 16)

                    CntFP.mcntFPstrMsg = Me.lblDDate.Text & "の" & .mstrMsg_2

                    CntFP.cntsubFP_Disp(5)
                    Me.txtDDate_T.Focus()
                End If
            End With
        End If

        mblnChk_Cancel = False
        ' Sets the cancel flag when this box has an error value, so the next date handler skips
        ' its checks.
        If txtDDate_T.NnsErrValue = True Then mblnChk_Cancel = True : Exit Sub

    End Sub

#Region " 伝票処理番号 "

    '--------------------------------------------------------------------------------
    '   伝票処理番号From
    '--------------------------------------------------------------------------------
    Private Sub txtHTNO_F_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtHTNO_F.KeyDown
        If e.KeyCode = Windows.Forms.Keys.Enter Or e.KeyCode = Windows.Forms.Keys.Tab Then
            ' The slip-number copy is controlled by the same str伝票日付 selection element as the
            ' slip-date copy.
            If str伝票日付(C_選択) = "1" Then
                mblnFromTo = True
            End If
        End If
    End Sub
    Private Sub txtHTNO_F_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtHTNO_F.LostFocus
        ' Add&Comment 2010/08/20 伝票処理番号From To

        If mblnFromTo = True Then

            '入力があった場合　転送
            If Val(txtHTNO_F.Text) <> 0 Then
                ' Only a non-zero number is copied. A 0 or an empty text leaves the To value as it
                ' is.
                txtHTNO_T.Text = txtHTNO_F.Text
            End If
        End If
        ' Clears the flag on every exit, so one Enter or Tab arms at most one copy.
        mblnFromTo = False
    End Sub

    '--------------------------------------------------------------------------------
    '   伝票処理番号To
    '--------------------------------------------------------------------------------
    Private Sub txtHTNO_T_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtHTNO_T.LostFocus
        ' Add&Comment 2010/08/20 伝票処理番号toよりfromが大きいとき 
        With Me.gobjCommDB
            ' Both slip numbers are compared as integers. The message is built with the slip-date
            ' label text.
            If CInt(txtHTNO_F.Text) > CInt(txtHTNO_T.Text) Then
                .FncGET_MSG(0, 16)

                CntFP.mcntFPstrMsg = Me.lblDDate.Text & "の" & .mstrMsg_2

                CntFP.cntsubFP_Disp(5)
                Me.txtHTNO_T.Focus()
            End If
        End With

    End Sub

#End Region

#Region " 処理日付 From「START」日付連動　全転送 "
    Private Sub txtSDate_F_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtSDate_F.DoubleClick
        ' Passes code 81 to subHome_Key_Down, which does the actual transfer. The other
        ' double-click handlers pass 82, 83 and 84.
        Call Me.subHome_Key_Down(81)
    End Sub
#End Region

#Region " 処理日付 TO「START」日付連動　全転送 "
    Private Sub txtSDate_T_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtSDate_T.DoubleClick
        subHome_Key_Down(82)
    End Sub
#End Region

#Region " 伝票日付 From「START」日付連動　全転送 "
    ''2015/05/08 棚卸対応 追加 ↓ここから
    Private Sub txtDDate_F_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtDDate_F.DoubleClick
        Call Me.subHome_Key_Down(83)
    End Sub
#End Region

#Region " 伝票日付 To「START」日付連動　全転送 "
    Private Sub txtDDate_T_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtDDate_T.DoubleClick
        Call Me.subHome_Key_Down(84)
    End Sub
    ''2015/05/08 棚卸対応 追加 ↑ここまで

#End Region

#Region " 棚卸処理　追加 "
    Private Sub subTna_SYORI()

        ' A shelf number of 0 sets the full range 0 to 99999999 and clears both name labels.
        ' sub39棚卸伝票_SQL_Make then leaves out the shelf condition for that range. Any other number
        ' fixes both ends to that one shelf.
        If Me.gintIn棚番号 = 0 Then
            Me.txtCond1_F.Text = Format(0, "#######0")
            Me.lblCond1_F_Nm.Text = ""
            Me.txtCond1_T.Text = Format(99999999, "#######0")
            Me.lblCond1_T_Nm.Text = ""
        Else
            Me.txtCond1_F.Text = Format(Me.gintIn棚番号, "#######0")
            Me.txtCond1_T.Text = Format(Me.gintIn棚番号, "#######0")
        End If

    End Sub
#End Region

#Region "　39棚卸伝票　SQL作成　 "
    ''' <summary>
    ''' Builds the query in separate SELECT, FROM, WHERE, GROUP BY and ORDER BY strings and joins
    ''' them into mstrSQL at the end. Each call starts from fresh strings, so conditions from an
    ''' earlier call are never carried over.
    ''' </summary>
    Private Sub sub39棚卸伝票_SQL_Make()

        ''************** 2010/09/28 待機データ取得!!

        '-- ヒントSQLを作る
        mstrSQL = ""               '-- SQL文
        ' Each fragment starts with its keyword, so every later addition only appends columns or
        ' conditions.
        mstrSQL_Main = " SELECT "     '-- 〃　SELECT文
        mstrSQL_From = " FROM "       '-- 〃　FROM 文
        mstrSQL_Where = " WHERE "     '-- 〃　WHER 文
        mstrSQL_Group = " GROUP BY "  '-- 〃　GROUP文
        mstrSQL_Order = " ORDER BY "  '-- 〃　ODER文
        ' These stay empty here. They are joined in right after the FROM and WHERE parts.
        mstrSQL_FromH = ""
        mstrSQL_WhereH = ""

        ' 主キー出力項目セット

        mstrSQL_Main += "  NVL(A.TENPO    , 0 ) AS TENPO "
        ' Rows are grouped by TENPO, HTNO and SEQ. Every other column is wrapped in MIN so that
        ' each group returns one row, and NVL turns nulls into 0.
        mstrSQL_Main += " ,NVL(A.HTNO     , 0 ) AS HTNO  "    '伝票処理番号
        mstrSQL_Main += " ,NVL(A.SEQ      , 0 ) AS SEQ   "
        mstrSQL_Main += " ,MIN(NVL(A.SDATE    , 0 )) AS SDATE "
        '売上入力区分
        mstrSQL_Main += " ,MIN(NVL(A.KUBN     , 0 )) AS KUBN "
        '売上伝票№
        mstrSQL_Main += " ,MIN(NVL(A.DENP     , 0 )) AS DENP  "
        '売上担当者
        mstrSQL_Main += " ,MIN(NVL(A.TANTO    , 0 )) AS TANTO "
        mstrSQL_Main += " ,MIN(NVL(A.SKUBN    , 0 )) AS SKUBN  "

        '-- ヒントSQLを作る
        '-----　棚卸ワーク
        mstrSQL_From += " TNATZ A "

        ' The company code is joined into the text as a number.
        mstrSQL_Where += "       A.KAISYA   = " & gintIni会社                '会社コード
        ' Fixed filters: rows with DELDATE 0, BGYO 0 and KUBN 1 only.
        mstrSQL_Where += " 　AND A.DELDATE  = 0 "               '削除フラグ
        mstrSQL_Where += " 　AND A.BGYO     = 0 "               '行No(ダミー)
        mstrSQL_Where += " 　AND A.KUBN     = 1 "               '区分(1.入力 2.指定)

        '--------------------------------------------------------------------------
        If txtHinban.Text.Trim = "" Then
            '処理日付　自動繰りの場合、最終日時のデータを表示してしまう。

            '処理日付
            mstrSQL_Where += "   AND A.SDATE  BETWEEN " & CInt(Replace(Me.txtSDate_F.Text, "/", ""))
            ' BETWEEN includes both ends. The dates are compared as yyyyMMdd integers, the same
            ' form the date boxes use.
            mstrSQL_Where += "       AND " & CInt(Replace(Me.txtSDate_T.Text, "/", ""))
            '伝票処理番号
            If CInt(txtHTNO_F.Text) = 0 And CInt(txtHTNO_T.Text) >= 9999 Then

            Else
                mstrSQL_Where += "   AND A.HTNO  BETWEEN " & CInt(txtHTNO_F.Text)
                mstrSQL_Where += "       AND " & CInt(txtHTNO_T.Text)
            End If

            '店舗コード
            If CInt(txtTenpo_F.Text) = 0 And CInt(txtTenpo_T.Text) >= 99999 Then

            Else
                ' The store range is left out when it is 0 to 99999 or wider.
                mstrSQL_Where += "   AND A.TENPO BETWEEN " & CInt(txtTenpo_F.Text)
                mstrSQL_Where += "       AND " & CInt(txtTenpo_T.Text)
            End If

            '棚番号
            If CInt(txtCond1_F.Text) = 0 And CInt(txtCond1_T.Text) >= 99999999 Then

            Else
                ' The shelf range is left out for 0 to 99999999, which is exactly the range
                ' subTna_SYORI sets for shelf number 0.
                mstrSQL_Where += "   AND A.TANA  BETWEEN " & CInt(txtCond1_F.Text)
                mstrSQL_Where += "       AND " & CInt(txtCond1_T.Text)
            End If

            '担当者コード
            If CLng(Me.txtTANTO_F.Text) = 0 And CLng(Me.txtTANTO_T.Text) >= 9999999999999 Then

            Else
                mstrSQL_Where += "   AND A.TANTO BETWEEN " & CLng(Me.txtTANTO_F.Text)
                mstrSQL_Where += "       AND " & CLng(Me.txtTANTO_T.Text)
            End If
            ' The slip-number range is left out when it is 0 to 99999999 or wider.
            If CInt(txtDENP_F.Text) = 0 And CInt(txtDENP_T.Text) >= 99999999 Then
            Else
                mstrSQL_Where += "   AND A.DENP  BETWEEN " & CInt(txtDENP_F.Text)
                mstrSQL_Where += "       AND " & CInt(txtDENP_T.Text)
            End If
        Else

            ' When a part number is entered, none of the date or range conditions above are added.
            ' Only what sUB棚卸品番条件追加 appends for that part number applies.
            Call Me.sUB棚卸品番条件追加(txtHinban.Text.Trim)
        End If

        mstrSQL_Group += " A.TENPO , A.HTNO , A.SEQ "

        ' MIN(A.SDATE) is used because SDATE is not a grouping column. Results come newest date
        ' first, then by store ascending and SEQ descending.
        mstrSQL_Order += "  MIN(A.SDATE)  DESC , A.TENPO , A.SEQ DESC "


        '-- SQL文確定
        mstrSQL = mstrSQL_Main & mstrSQL_From & mstrSQL_FromH & mstrSQL_Where & mstrSQL_WhereH & mstrSQL_Group & mstrSQL_Order

    End Sub
#End Region

End Class
