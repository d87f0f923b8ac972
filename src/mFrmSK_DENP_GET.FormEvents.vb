' Runs the lifecycle and function-key handling of a slip search form. Load either opens its own
' database connection or adopts one that a calling form already opened. It then shares that
' connection and the common DB object with every helper object, reads the server date and time,
' and copies the XML initial settings into globals. Shown sets up the function-key chips and fills
' the slip-type combo, then either waits for the user to pick a type (gintInMode 0) or preselects
' one from gintInDenpNo and searches at once. Function keys reach CntFP_cntFkey_Down through
' CntFP. FormClosed writes the settings back and closes the connection only when this form opened
' it.
Partial Public Class mFrmSK_DENP_GET
    Inherits System.Windows.Forms.Form

    '----- ver 003 ----- 
    Private Sub mFrmDENP_GET_FormClosed(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed

        ' The operator, operator level and last CSV write path are written back into the XML
        ' settings before the common shutdown call. Format pads the operator number, so 42 becomes
        ' "00042".
        gobjCommDB.Xml初期設定.Xml担当者 = Format(glngIni担当者, "00000")
        gobjCommDB.Xml初期設定.Xml担当Level = Format(gintIni担当Level, "0")
        gobjCommDB.Xml初期設定.XmlCSV_WRITE_PATHLast = gstrIniCSV_WRITE_PATHLast

        Call gobjCommDB.psb共通終了()

        ' mblnDBOpen is True only when Load opened the connection itself, so a connection lent by
        ' a calling form stays open for that caller.
        If mblnDBOpen = True Then
            gobjCommDB.mcnnMate.Close()
        End If

    End Sub

    Private Sub mfrm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        gstrVER = "Ver " & Me.ProductVersion
        '**** 共通項目 *****
        gstrAPL_PATH = Application.StartupPath

        gobjCommDB.mstrPATH = gstrAPL_PATH

        ' An already open mcnnMate means a caller supplied the connection, and it is reused rather
        ' than opened again. If the start routine or the DB open fails, a message is shown and the
        ' form closes, and Exit Sub skips all later setup.
        If mcnnMate.State = ConnectionState.Closed Then
            '*** オラクル開始処理 ***
            If gobjCommDB.pfc共通開始(Nothing) = False Then
                MsgBox("プログラム開始できませんでした。強制終了いたします。")
                Me.Close()
                Exit Sub
            End If

            If gobjCommDB.pfcDBOpen() = False Then
                MsgBox("データベースに接続できませんでした。強制終了いたします。")
                ' Only the database-open failure sets mbln強制終了. A start-routine failure closes the
                ' form without setting it.
                mbln強制終了 = True
                Me.Close()
                Exit Sub
            End If
            ' Both the form and the common object now hold the same connection, and mblnDBOpen
            ' records that this form owns it.
            mcnnMate = gobjCommDB.mcnnMate
            mblnDBOpen = True
        Else
            gobjCommDB.mcnnMate = mcnnMate
            ' The connection was adopted, so FormClosed must not close it.
            mblnDBOpen = False  'ADD VER.3 2008.08.03
        End If

        ' These assignments come after the If block so every helper object gets the connection
        ' chosen in either branch.
        gobjTenpo.mcnnMate = gobjCommDB.mcnnMate
        gobjTanto.mcnnMate = gobjCommDB.mcnnMate
        gobjSiire.mcnnMate = gobjCommDB.mcnnMate
        gobjKmf.mcnnMate = gobjCommDB.mcnnMate
        gobjBumon.mcnnMate = gobjCommDB.mcnnMate
        gobjSName.mcnnMate = gobjCommDB.mcnnMate
        gobjSystm.mcnnMate = gobjCommDB.mcnnMate
        gobjSyohn.mcnnMate = gobjCommDB.mcnnMate
        gobjMs_Get.mcnnMate = gobjCommDB.mcnnMate   'ADD 2008.08.03
        gobjTenpo.mobjcommDB = gobjCommDB   'ADD VER.3 2008.08.03
        gobjTanto.mobjcommDB = gobjCommDB   'ADD VER.3 2008.08.03
        gobjSiire.mobjcommDB = gobjCommDB   'ADD VER.3 2008.08.03
        gobjKmf.mobjcommDB = gobjCommDB     'ADD VER.3 2008.08.03
        gobjBumon.mobjcommDB = gobjCommDB   'ADD VER.3 2008.08.03
        gobjSName.mobjcommDB = gobjCommDB   'ADD VER.3 2008.08.03
        gobjSystm.mobjcommDB = gobjCommDB   'ADD VER.3 2008.08.03
        gobjSyohn.mobjcommDB = gobjCommDB   'ADD VER.3 2008.08.03

        gobjMs_Get.mobjCmn = gobjCommDB   'ADD 2008.08.03

        'オラクルサーバーより現在の日付を取得
        Call gobjCommDB.pfcGetSysdate()
        ' The start date and time come from the database server, not the local clock.
        gintSTART_Date = gobjCommDB.mintSYSDATE
        gintSTART_Time = gobjCommDB.mintSYSDATE_Time

        '*** 初期設定項目に値を設定 ***
        gintIni会社 = CInt(gobjCommDB.Xml初期設定.Xml会社)
        gintIni店舗 = CInt(gobjCommDB.Xml初期設定.Xml店舗)
        gstrIni名称 = gobjCommDB.Xml初期設定.Xml名称
        gintIni端末 = CInt(gobjCommDB.Xml初期設定.Xml端末)
        gstrIni端末名称 = gobjCommDB.Xml初期設定.Xml端末名称
        glngIni担当者 = CLng(gobjCommDB.Xml初期設定.Xml担当者)
        gintInt複数起動 = CInt(gobjCommDB.Xml初期設定.Xml複数起動)
        gstrIniオラクル = gobjCommDB.Xml初期設定.Xmlオラクル
        gstrIniCSV_READ_PATH = gobjCommDB.Xml初期設定.XmlCSV_READ_PATH
        gstrIniCSV_READ_PATHLast = gobjCommDB.Xml初期設定.XmlCSV_READ_PATHLast
        gintIniCSV_READ_Last = CInt(gobjCommDB.Xml初期設定.XmlCSV_READ_Last)
        gstrIniCSV_WRITE_PATH = gobjCommDB.Xml初期設定.XmlCSV_WRITE_PATH
        gstrIniCSV_WRITE_PATHLast = gobjCommDB.Xml初期設定.XmlCSV_WRITE_PATHLast
        gintIniCSV_WRITE_Last = CInt(gobjCommDB.Xml初期設定.XmlCSV_WRITE_Last)
        gstrIniEXCEL_PATH = gobjCommDB.Xml初期設定.XmlEXCEL_PATH
        gstrIniPDF_PATH = gobjCommDB.Xml初期設定.XmlPDF_PATH
        gstrIniLOG_PATH = gobjCommDB.Xml初期設定.XmlLOG_PATH
        gstrIniLOG = gobjCommDB.Xml初期設定.XmlLOG
        gintIni端末Level = CInt(gobjCommDB.Xml初期設定.Xml端末Level)    'ADD 2008.02.05
        gintIni担当Level = CInt(gobjCommDB.Xml初期設定.Xml担当Level)    'ADD 2008.02.05
        gintIniメンテMode = CInt(gobjCommDB.Xml初期設定.XmlメンテMode)  'ADD 2008.02.05
        gblnIni実行chk = CBool(gobjCommDB.Xml初期設定.Xml実行チェック)   'ADD 2008.02.05
        gintIniSuperPassWord = CInt(gobjCommDB.Xml初期設定.XmlSuperPassWord)  'ADD 2008.02.05
        gintIniPrintNo = CInt(gobjCommDB.Xml初期設定.XmlPrintNo)
        gintIni検索 = CInt(gobjCommDB.Xml初期設定.Xml検索)
        gintIni処理店舗 = CInt(gobjCommDB.Xml初期設定.Xml処理店舗) 'ADD 2009.12.01
        gintIni週開始曜日 = CInt(gobjCommDB.Xml初期設定.Xml週開始曜日)     'ADD 2017.08.09

        ' Form and grid layout is applied only after every global setting has been loaded.
        Call mfrm_Load_Sub()

    End Sub

    Private Sub mfrm_Load_Sub()

        With Me
            ' KeyPreview lets mfrm_KeyDown see F-keys and Home before the focused control does.
            .KeyPreview = True

            .StartPosition = FormStartPosition.CenterScreen 'フォームを画面中央に表示
            .MaximizeBox = False                            '最大化ボタン無し
            .MinimizeBox = False                            '最小化ボタン無し
            .FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D 'ループボーダー固定
        End With

        With mrsDENP
            .ColumnHeaders.AllowResize = GrapeCity.Win.ElTabelle.DirectionMode.None     '列サイズ変更不可
            .ScrollBars = System.Windows.Forms.ScrollBars.Vertical

            ' The two colours alternate by multi-row, so rows switch between white and light cyan.
            Dim arColor(1) As Drawing.Color
            arColor(0) = Color.White                '偶数行:白
            arColor(1) = Color.FromArgb(192, 255, 255)  '水色
            .AlternateMRowColor = True
            .MRowColorPattern = arColor

        End With

    End Sub

    'フォームオープン時の処理
    Private Sub mfrm_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown

        ' gstrVER was built in Load, so the title shows the product version.
        Me.Text = "伝票検索(" & gstrVER & ")"

        'cntrolの初期化
        Call CntFP.mcntFP_Init()

        ' Index 0 is also flagged, but the Fkey snapshot below copies only indexes 1 to 24.
        CntFP.mcntFPintF_FUNC(0) = True

        'F1のchip表示
        CntFP.mcntFPintF_FUNC(1) = True
        CntFP.mcntFPstrL_NAME(1) = "F1"
        ' In mode 0 the F1 chip reads as exit. When the form is called from another screen, it
        ' reads as back.
        If gintInMode = 0 Then
            '区分選択の場合
            CntFP.mcntFPstrB_NAME(1) = "終了"
        Else
            '伝票番号修正からの場合
            CntFP.mcntFPstrB_NAME(1) = "戻る"
        End If
        CntFP.mcntFPcolBColor(1) = Color.LightCoral
        CntFP.mcntFPcolFColor(1) = Color.Black

        'F3のchip表示
        CntFP.mcntFPintF_FUNC(3) = True
        CntFP.mcntFPstrL_NAME(3) = "F3"
        CntFP.mcntFPstrB_NAME(3) = "中止"
        CntFP.mcntFPcolBColor(3) = Color.LightPink
        CntFP.mcntFPcolFColor(3) = Color.Red

        'F5のchip表示
        CntFP.mcntFPintF_FUNC(5) = False
        ' F5 to F8 start disabled. Their handlers show only a message box or, for F8, do nothing.
        CntFP.mcntFPstrL_NAME(5) = "F5"
        CntFP.mcntFPstrB_NAME(5) = "表示"
        CntFP.mcntFPcolBColor(5) = Color.LightGray
        CntFP.mcntFPcolFColor(5) = Color.Black

        'F6のchip表示
        CntFP.mcntFPintF_FUNC(6) = False
        CntFP.mcntFPstrL_NAME(6) = "F6"
        CntFP.mcntFPstrB_NAME(6) = "即印字"
        CntFP.mcntFPcolBColor(6) = Color.LightGray
        CntFP.mcntFPcolFColor(6) = Color.Black

        'F7のchip表示
        CntFP.mcntFPintF_FUNC(7) = False
        CntFP.mcntFPstrL_NAME(7) = "F7"
        CntFP.mcntFPstrB_NAME(7) = "ＰＤＦ"
        CntFP.mcntFPcolBColor(7) = Color.LightGray
        CntFP.mcntFPcolFColor(7) = Color.Black

        'F8のchip表示
        CntFP.mcntFPintF_FUNC(8) = False
        CntFP.mcntFPstrL_NAME(8) = "F8"
        CntFP.mcntFPstrB_NAME(8) = "ＣＳＶ"
        CntFP.mcntFPcolBColor(8) = Color.LightGray
        CntFP.mcntFPcolFColor(8) = Color.Black

        'F11のchip表示
        CntFP.mcntFPintF_FUNC(C_検索) = False
        CntFP.mcntFPstrL_NAME(C_検索) = "F11"
        CntFP.mcntFPstrB_NAME(C_検索) = "検索"
        CntFP.mcntFPcolBColor(C_検索) = Color.LightGray
        CntFP.mcntFPcolFColor(C_検索) = Color.Black

        'F12のchip表示
        CntFP.mcntFPintF_FUNC(C_選択) = False
        CntFP.mcntFPstrL_NAME(C_選択) = "F12"
        CntFP.mcntFPstrB_NAME(C_選択) = "選択"
        CntFP.mcntFPcolBColor(C_選択) = Color.WhiteSmoke
        CntFP.mcntFPcolFColor(C_選択) = Color.DarkGreen

        ' Fkey keeps a copy of the chip enable flags, and subFkey_Function copies them back after
        ' a change such as F3.
        For Int_Index1 As Integer = 1 To 24
            Fkey(Int_Index1) = CntFP.mcntFPintF_FUNC(Int_Index1)
        Next

        ' subLOCAL_XML_Get runs before the loop that copies str種別 into the combo.
        Call subLOCAL_XML_Get()

        For i As Integer = 0 To C_検索
            ' Assigning Items(i) replaces existing entries, so the combo must already hold at
            ' least C_検索 + 1 items. Otherwise the indexer throws.
            cboDENP.Items(i) = str種別(i)
        Next

        Call CntFP.cntsubFP_Disp(1)

        ' Mode 0 lets the user pick the slip type. Any other mode means the caller has set
        ' gintInDenpNo and gintIn区分.
        If gintInMode = 0 Then

            Call subMF_Index_Get()
            Call subMF_Index_To_DENP_Disp()
            Call subCboTenpo_FT_Set()
            Call subCboTanto_FT_Set()

            cboDENP.Focus()

            Call subEnable_False()
            cboDENP.Enabled = True
        Else
            ' SK001,SK002,SK003の場合、SK004以降の前画面表示がなかったため追加を行う。
            Call subMF_Index_To_DENP_Disp()
            Call subCboTenpo_FT_Set()
            Call subCboTanto_FT_Set()

            'SK001,SK002,SK003の場合、すべてfalseだが呼び出し側にて制御を行っている。
            Call subEnable_True()

            '伝票IDに対する名称と区分の前頁表示はSK004以降未実装のため追加を行う。
            Select Case gintInDenpNo
                ' Each slip number maps to a combo index. For example, 38 with gintIn区分 11 selects
                ' index 5. Number 38 with any other 区分, or any unlisted number, leaves mint伝票No
                ' and the selection unchanged.
                Case 32 : mint伝票No = 8 : cboDENP.SelectedIndex = 8     '発注ファイル
                Case 33 : mint伝票No = 0 : cboDENP.SelectedIndex = 0     '発注伝票
                Case 35 : mint伝票No = 1 : cboDENP.SelectedIndex = 1     '売上伝票
                Case 37 : mint伝票No = 2 : cboDENP.SelectedIndex = 2     '仕入伝票
                Case 38                                                  '移動伝票
                    Select Case gintIn区分
                        Case 1 : mint伝票No = 3 : cboDENP.SelectedIndex = 3
                        Case 3 : mint伝票No = 4 : cboDENP.SelectedIndex = 4
                        Case 11 : mint伝票No = 5 : cboDENP.SelectedIndex = 5
                        Case 12 : mint伝票No = 6 : cboDENP.SelectedIndex = 6
                    End Select
                Case 39 : mint伝票No = 7 : cboDENP.SelectedIndex = 7     '棚卸伝票
                Case 40 : mint伝票No = 9 : cboDENP.SelectedIndex = 9     '売掛入金伝票
                Case 41 : mint伝票No = 10 : cboDENP.SelectedIndex = 10   '買掛支払伝票
                Case 83 : mint伝票No = C_検索 : cboDENP.SelectedIndex = C_検索   '移動入力データ
            End Select

            ' The slip type is locked because the caller fixed it.
            cboDENP.Enabled = False

            Call subCboKUBN_Set()

            Call subHEAD_項目_Set()
            Call subHEAD_Disp_Main()
            Call FncHead_Disp_禁止日付()

            ' Message 37 goes to the message area (slot 5) before the query runs.
            Call gobjCommDB.FncGET_MSG(37, 0)
            CntFP.mcntFPstrMsg = gobjCommDB.mstrMsg_1
            Call CntFP.cntsubFP_Disp(5)

            Call subSQL_Make()

            ' blnDataGrid_set is cleared before the search. On success focus moves to the grid;
            ' otherwise it returns to cboKUBN_F for new criteria.
            blnDataGrid_set = False
            If FncGet_Exec() = True Then
                mrsDENP.Select()
            Else
                cboKUBN_F.Focus()
            End If
        End If

    End Sub

    ''' <summary>
    ''' Pushes the saved Fkey flags back into the chips and redraws the key bar, so chip states
    ''' follow any edit made to Fkey.
    ''' </summary>
    Private Sub subFkey_Function()

        For Int_Index1 As Integer = 1 To 24
            CntFP.mcntFPintF_FUNC(Int_Index1) = Fkey(Int_Index1)
        Next
        Call CntFP.cntsubFP_Disp(1)

    End Sub

    Private Sub mfrm_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown

        Dim Index1 As Integer

        ' Keys.F1 is 112, so subtracting 111 maps F1 to F24 onto 1 to 24. For example, F11 (122)
        ' becomes 11. A function key never reaches the Home check.
        If e.KeyCode >= Keys.F1 And e.KeyCode <= Keys.F24 Then
            Call CntFP.cntFkey_Down_Chk(CInt(e.KeyCode) - 111)
            Exit Sub
        End If

        If Keys.Home = e.KeyCode Then
            ' Tag is converted to Integer implicitly. A control with no Tag gives 0 and is
            ' ignored, while a non-numeric Tag throws.
            Index1 = Me.ActiveControl.Tag
            If Index1 > 0 Then
                Call subHome_Key_Down(Index1)
            End If
        End If

    End Sub

    Private Sub mFrmDENP_GET_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.DoubleClick

        Dim Index1 As Integer
        ' A double-click takes the same path as Home, using the active control's Tag.
        Index1 = Me.ActiveControl.Tag
        If Index1 > 0 Then
            Call subHome_Key_Down(Index1)
        End If

    End Sub

    Private Sub CntFP_cntFkey_Down(ByVal e As Integer) Handles CntFP.cntFkey_Down

        Select Case e

            ' F1 empties the grid before closing.
            Case C_終了        'F1
                gblnOutFlag = False
                mrsDENP.MaxMRows = 0
                Me.Close()
            Case C_中止        'F3
                Call subProc_Cancel()
                ' After cancelling, F12 is disabled in the snapshot and the snapshot is reapplied,
                ' so selection is impossible until a new search.
                Fkey(C_選択) = False
                Call subFkey_Function()
            Case C_印刷        'F5
                MsgBox("プレヴュー印字")
            Case C_即印刷      'F6
                MsgBox("即印字")
            Case C_ＰＤＦ      'F7
                MsgBox("ＰＤＦ")
            Case C_ＣＳＶ      'F8
            Case C_検索        'F11
                ' F11 rebuilds the SQL for the current slip number and searches again. Unlike
                ' Shown, it ignores the search result and does not move focus.
                Call gobjCommDB.FncGET_MSG(37, 0)
                CntFP.mcntFPstrMsg = gobjCommDB.mstrMsg_1
                Call CntFP.cntsubFP_Disp(5)
                Call subSQL_Make()
                Call FncGet_Exec()
                e = 0
            Case C_選択        'F12
                Call subF12_Key_Syori()
        End Select
        e = 0

    End Sub

    Private Sub cmdExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        ' Ends the form the way F1 does, but leaves the grid rows as they are.
        gblnOutFlag = False
        Me.Close()

    End Sub

    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        Call subProc_Cancel()

    End Sub

    ''' <summary>
    ''' Empties and hides the grid and clears the message. Focus returns to the slip-type combo in
    ''' mode 0, or to cboKUBN_F when the type is fixed.
    ''' </summary>
    Private Sub subProc_Cancel()

        mrsDENP.MaxMRows = 0

        CntFP.mcntFPstrMsg = ""
        Call CntFP.cntsubFP_Disp(5)

        mrsDENP.Visible = False

        If gintInMode = 0 Then
            cboDENP.Enabled = True
            cboDENP.Focus()
        Else
            cboKUBN_F.Focus()
        End If

    End Sub

    Private Sub subSQL_Make()

        ' Picks the SQL builder by slip number. Number 83 reuses the movement-slip builder, and an
        ' unlisted number builds nothing.
        Select Case gintInDenpNo

            Case 32 : Call sub32発注ファイル_SQL_Make()
            Case 33 : Call sub33発注伝票_SQL_Make()
            Case 35 : Call sub35売上伝票_SQL_Make()
            Case 37 : Call sub37仕入伝票_SQL_Make()
            Case 38 : Call sub38移動伝票_SQL_Make()
            Case 39 : Call sub39棚卸伝票_SQL_Make()
            Case 40 : Call sub40売掛入金伝票_SQL_Make()
            Case 41 : Call sub41買掛支払伝票_SQL_Make()
            '移動入荷データを明細検索の検索元データとして利用する。
            Case 83 : Call sub38移動伝票_SQL_Make()
        End Select

    End Sub

End Class
