' Handles the slip search screen's result grid (mrsDENP) and its selection combos. A chosen grid
' row opens a detail dialog with that row's keys and copies of the master tables. The key handlers
' keep the grid cursor in columns 6 and 7. Picking a slip type in cboDENP sets mint伝票No,
' gintInDenpNo and gintIn区分 and then rebuilds the header; the category combos then refine
' gintIn区分. subHead_Disp_その他 sizes the condition boxes from gintInDenpNo and gintIn区分, and
' txtCond1_F's key and focus handlers share mblnFromTo to look up a name and copy the From value
' into To.
Option Strict Off
Option Explicit On

Imports clsTENPO
Imports clsTANTO
Imports clsSYSTM
Imports clsCommDB
Imports clsSIIRE
Imports clsKMF

Partial Public Class mFrmSK_DENP_GET
    Inherits System.Windows.Forms.Form

    'キャンセル時はTrue
    'from toフラグ

    Private Sub sub表示処理(ByVal intGyo As Integer)
        Dim drw As DataRow
        Dim drvTENPO As DataRowView

        ' -1 means no grid row is current, so no dialog is opened.
        If intGyo = -1 Then
            Exit Sub
        End If

        'ユーザー入力されたデータを取得するため変数にセットする（グリッドからの取得）
        With mrsDENP
            ' intGyo indexes mdtbData directly, so grid row N must be data table row N; an index
            ' past the table's end throws here.
            drw = mdtbData.Rows(intGyo)

            ' A new dialog is built on each call and disposed after it closes, so no state carries
            ' over between openings.
            Dim frmDetail As New FrmSK_DENP_DISP.mFrmSK_DENP_DISP

            ' The dialog shares this form's connection and DB object, not copies of them.
            frmDetail.mcnnMate = gobjCommDB.mcnnMate
            frmDetail.gobjCommDB = gobjCommDB

            ' Clone copies only the schema, and the loop imports just the rows visible through
            ' DefaultView. Any filter or sort on a master table's default view therefore decides
            ' what the dialog receives; for example, a view filtered to 5 of 200 stores passes 5
            ' rows. The same pattern repeats for the supplier, staff, department and SNAME tables
            ' below.
            frmDetail.gdtbTENPO = gdtbTENPO.Clone()
            For Each drvTENPO In gdtbTENPO.DefaultView
                frmDetail.gdtbTENPO.ImportRow(drvTENPO.Row)
            Next
            frmDetail.gdtbSIIRE = gdtbSIIRE.Clone()
            For Each drv仕入先 As DataRowView In gdtbSIIRE.DefaultView
                frmDetail.gdtbSIIRE.ImportRow(drv仕入先.Row)
            Next
            frmDetail.gdtbTANTO = gdtbTANTO.Clone()
            For Each drv担当 As DataRowView In gdtbTANTO.DefaultView
                frmDetail.gdtbTANTO.ImportRow(drv担当.Row)
            Next
            frmDetail.gdtbBUMON = gdtbBUMON.Clone()
            For Each drv部門 As DataRowView In gdtbBUMON.DefaultView
                frmDetail.gdtbBUMON.ImportRow(drv部門.Row)
            Next
            frmDetail.gdtbSNAME = gdtbSNAME.Clone()
            For Each drvSNAME As DataRowView In gdtbSNAME.DefaultView
                frmDetail.gdtbSNAME.ImportRow(drvSNAME.Row)
            Next


            With frmDetail
                ' The dialog always gets mode 1, while this form's own cboDENP handler acts only
                ' in mode 0.
                .gintInMode = 1
                .gintInKaisya = gintIni会社
                '伝票タイプごとに値を設定し、それぞれを受渡クラスの
                '該当項目にセットする
                Select Case gintInDenpNo
                    Case 33     '設置
                        .gintInDenpNo = 33
                        ' drw.Item returns Object and Option Strict Off converts it implicitly; a
                        ' DBNull in any of these columns fails at this assignment.
                        .gintInSdate = drw.Item("SDATE")
                        .gintInTenpo = drw.Item("TENPO")
                        .gintInKubn = drw.Item("KUBN")
                        .gintInSiire = drw.Item("SIIRE")
                        .gintInDenp = drw.Item("DENP")
                    Case 35     '移設
                        .gintInDenpNo = 34
                        .gintInSdate = drw.Item("SDATE")
                        .gintInTenpo = drw.Item("TENPO")
                        .gintInKubn = drw.Item("KUBN")
                        .gintInDenp = drw.Item("DENP")
                        .gintInREGNO = drw.Item("REG")
                    Case 37     '筐体
                        .gintInDenpNo = 36
                        .gintInSdate = drw.Item("SDATE")
                        .gintInTenpo = drw.Item("TENPO")
                        .gintInKubn = drw.Item("KUBN")
                        .gintInSiire = drw.Item("SIIRE")
                        .gintInDenp = drw.Item("DENP")
                        .gintInSEQ = drw.Item("SEQ")
                    Case 38, 83 '振替
                        .gintInDenpNo = 38
                        .gintInSdate = drw.Item("SDATE")
                        .gintInTenpo = drw.Item("TENPO")
                        .gintInSEQ = drw.Item("SEQ")
                        ' For transfer rows the category comes from the slip combo, not the row.
                        ' Index 3 or 11 gives 1, 4 gives 3, 5 gives C_検索 and 6 gives C_選択; indexes
                        ' 7–10 set nothing, so the dialog keeps whatever default it has.
                        Select Case cboDENP.SelectedIndex
                            Case 3, 11
                                .gintInKubn = 1
                            Case 4
                                .gintInKubn = 3
                            Case 5
                                .gintInKubn = C_検索
                            Case 6
                                .gintInKubn = C_選択
                            Case 7, 8, 9, 10

                        End Select

                    Case 39     'その他捨押さえ
                        .gintInDenpNo = 39
                        .gintInSdate = drw.Item("SDATE")
                        .gintInTenpo = drw.Item("TENPO")
                        .gintInKubn = drw.Item("KUBN")
                        .gintInHtno = drw.Item("HTNO")
                        .gintInDenp = drw.Item("DENP")
                        .gintInSEQ = drw.Item("SEQ")
                    Case 40     '筐体(その他)
                        .gintInDenpNo = 40
                        .gintInSdate = drw.Item("SDATE")
                        .gintInTenpo = drw.Item("TENPO")
                        ' This type always sends category 30 instead of reading KUBN from the row.
                        .gintInKubn = 30
                        .gintInDenp = drw.Item("DENP")
                    Case 41     '設置(その他)
                        .gintInDenpNo = 41
                        .gintInSdate = drw.Item("SDATE")
                        .gintInTenpo = drw.Item("TENPO")
                        .gintInDenp = drw.Item("DENP")
                        .gintInSEQ = drw.Item("SEQ")
                End Select
                'formの表示
                .ShowDialog()
            End With

            '変更ボタンが押された時は情報が書き換わっている可能性があるのでリロードする必要がある
            .ActivePosition = New GrapeCity.Win.ElTabelle.MPosition(intGyo, 6)
            ' A form shown with ShowDialog is not disposed on close, so it is released explicitly
            ' here.
            frmDetail.Dispose()
            frmDetail = Nothing
        End With
    End Sub

    '***********************************************************************
    '*　Page  Up key での動作処理                                           *
    '***********************************************************************
    Private Sub subPageUp_syori()

        Dim inRow As Integer

        With mrsDENP
            inRow = .ActiveMRowIndex
            ' Moves nine rows up and clamps at the first row; for example, row 4 becomes -5 and
            ' then 0.
            inRow = inRow - 9

            If inRow < 0 Then
                inRow = 0
            End If
            ' The cursor keeps its column: it stays on 7 when on the button cell (btnSELECT) and
            ' otherwise lands on 6.
            If .ActiveCellKey = "btnSELECT" Then
                .ActivePosition = New GrapeCity.Win.ElTabelle.MPosition(inRow, 7)
            Else
                .ActivePosition = New GrapeCity.Win.ElTabelle.MPosition(inRow, 6)
            End If
        End With

    End Sub

    '***********************************************************************
    '*　Page Down  key での動作処理                                         *
    '***********************************************************************
    Private Sub subPageDown_syori()

        Dim inRow As Integer
        Dim inRowMAX As Integer

        With mrsDENP
            inRow = .ActiveMRowIndex
            ' Moves nine rows down and clamps at the last row; with 100 rows, row 95 becomes 104
            ' and then 99.
            inRow = inRow + 9

            ' MaxMRows counts rows, so the last valid index is one less.
            inRowMAX = mrsDENP.MaxMRows - 1

            If inRow > inRowMAX Then
                inRow = inRowMAX
            End If
            If .ActiveCellKey = "btnSELECT" Then
                .ActivePosition = New GrapeCity.Win.ElTabelle.MPosition(inRow, 7)
            Else
                .ActivePosition = New GrapeCity.Win.ElTabelle.MPosition(inRow, 6)
            End If
        End With

    End Sub

    '***********************************************************************
    '*　Up  key での動作処理                                                *
    '***********************************************************************
    Private Sub subUp_syori()

        Dim inRow As Integer

        With mrsDENP
            ' Up on the first row stays on row 0 rather than wrapping.
            inRow = .ActiveMRowIndex - 1
            If inRow < 0 Then
                inRow = 0
            End If
            If .ActiveCellKey = "btnSELECT" Then
                .ActivePosition = New GrapeCity.Win.ElTabelle.MPosition(inRow, 7)
            Else
                .ActivePosition = New GrapeCity.Win.ElTabelle.MPosition(inRow, 6)
            End If
        End With

    End Sub

    '***********************************************************************
    '*　Down key での動作処理                                               *
    '***********************************************************************
    Private Sub subDown_syori()

        Dim inRow As Integer
        Dim inRowMAX As Integer

        With mrsDENP
            ' Down on the last row is clamped back to MaxMRows - 1, so it stays put.
            inRow = .ActiveMRowIndex + 1

            inRowMAX = mrsDENP.MaxMRows - 1

            If inRow > inRowMAX Then
                inRow = inRowMAX
            End If
            If .ActiveCellKey = "btnSELECT" Then
                .ActivePosition = New GrapeCity.Win.ElTabelle.MPosition(inRow, 7)
            Else
                .ActivePosition = New GrapeCity.Win.ElTabelle.MPosition(inRow, 6)
            End If
        End With

    End Sub

    '***********************************************************************
    '*　LEFT  key での動作処理                                              *
    '***********************************************************************
    Private Sub subLeft_syori()

        With mrsDENP
            ' Only columns 6 and 7 are reachable, so Left just toggles between them, and Right
            ' below does exactly the same.
            If .ActiveCellKey = "btnSELECT" Then
                .ActivePosition = New GrapeCity.Win.ElTabelle.MPosition(.ActiveMRowIndex, 6)
            Else
                .ActivePosition = New GrapeCity.Win.ElTabelle.MPosition(.ActiveMRowIndex, 7)
            End If
        End With
    End Sub

    '***********************************************************************
    '*　RIGHT  key での動作処理                                             *
    '***********************************************************************
    Private Sub subRIGHT_syori()

        With mrsDENP
            If .ActiveCellKey = "btnSELECT" Then
                .ActivePosition = New GrapeCity.Win.ElTabelle.MPosition(.ActiveMRowIndex, 6)
            Else
                .ActivePosition = New GrapeCity.Win.ElTabelle.MPosition(.ActiveMRowIndex, 7)
            End If
        End With

    End Sub

    Private Sub cboDENP_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cboDENP.KeyDown
        ' Enter moves to the next tab-stop control only once an item is chosen, so an empty combo
        ' keeps focus. The last True wraps the search around to the first control.
        If e.KeyCode = Windows.Forms.Keys.Enter AndAlso Me.cboDENP.SelectedIndex <> -1 Then
            SelectNextControl(cboDENP, True, True, True, True)
        End If
    End Sub

    Private Sub cboKUBN_F_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cboKUBN_F.KeyDown
        If e.KeyCode = Windows.Forms.Keys.Enter AndAlso Me.cboKUBN_F.SelectedIndex <> -1 Then
            SelectNextControl(cboKUBN_F, True, True, True, True)
        End If
    End Sub

    Private Sub cboKUBN_T_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cboKUBN_T.KeyDown
        If e.KeyCode = Windows.Forms.Keys.Enter AndAlso Me.cboKUBN_T.SelectedIndex <> -1 Then
            SelectNextControl(cboKUBN_T, True, True, True, True)
        End If
    End Sub

    Private Sub cboDENP_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboDENP.SelectedIndexChanged

        ' Header rebuilding happens only in mode 0; the Focus call at the end runs in every mode.
        If gintInMode = 0 Then
            '中断処理用イベント処理
            '画面デザイン
            With cboDENP

                ' mint伝票No always equals the combo index, and the slip code and starting category
                ' are fixed per index. For example, index 4 gives code 38 with category 3, and
                ' index 11 gives code 83 with category 2. Several indexes share code 38 and differ
                ' only by category.
                Select Case .SelectedIndex

                    Case 0      '設置
                        mint伝票No = 0
                        gintInDenpNo = 33
                        gintIn区分 = 0

                    Case 1      '移設
                        mint伝票No = 1
                        gintInDenpNo = 35
                        gintIn区分 = 0

                    Case 2      '筐体
                        mint伝票No = 2
                        gintInDenpNo = 37
                        gintIn区分 = 0

                    Case 3      '振替(設置⇒その他引当)
                        mint伝票No = 3
                        gintInDenpNo = 38
                        gintIn区分 = 1
                    Case 4      '振替(その他捨⇒移設)
                        mint伝票No = 4
                        gintInDenpNo = 38
                        gintIn区分 = 3

                    Case 5      '振替(検索)
                        mint伝票No = 5
                        gintInDenpNo = 38
                        gintIn区分 = C_検索

                    Case 6      '振替(POS部門選択)
                        mint伝票No = 6
                        gintInDenpNo = 38
                        gintIn区分 = C_選択

                    Case 7      'その他
                        mint伝票No = 7
                        gintInDenpNo = 39
                        gintIn区分 = 1
                    Case 8      '設置(その他)
                        mint伝票No = 8
                        gintInDenpNo = 32
                        gintIn区分 = 0
                    Case 9      '筐体(その他)
                        mint伝票No = 9
                        gintInDenpNo = 40
                        gintIn区分 = 1
                    Case 10     '統合
                        mint伝票No = 10
                        gintInDenpNo = 41
                        gintIn区分 = 1
                    Case 11
                        mint伝票No = 11
                        gintInDenpNo = 83
                        gintIn区分 = 2
                End Select

                '区分区分ｺﾝﾎﾞ設定
                Call subCboKUBN_Set()

                '非表示if文
                Call subHEAD_項目_Set()

                '活性
                Call subEnable_True()
                '伝票情報表示
                Call subHEAD_Disp_Main()
            End With
        End If
        '最後に項目フォーカス入力へ
        cboDENP.Focus()
    End Sub

    Private Sub cboKUBN_F_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) _
                               Handles cboKUBN_F.SelectedIndexChanged


        ' Turns the From category combo index into gintIn区分, with meanings that depend on the slip
        ' type. Types 0 and 1 map 0→1 and 1→2. Type 2 adds 2→3, 3→4, 4→C_検索 and 5→C_選択. Types 3–7
        ' accept only index 0 and give it the same category the slip combo set. Type 8 maps 0→1,
        ' 1→2 and 2→3. Types 9–11 leave gintIn区分 unchanged.
        Select Case Me.cboDENP.SelectedIndex    '伝票選択
            Case 0  '設置伝票
                Select Case Me.cboKUBN_F.SelectedIndex
                    Case 0
                        gintIn区分 = 1
                    Case 1
                        gintIn区分 = 2
                End Select
            Case 1  '移設伝票
                Select Case Me.cboKUBN_F.SelectedIndex
                    Case 0
                        gintIn区分 = 1
                    Case 1
                        gintIn区分 = 2
                End Select
            Case 2  '筐体伝票
                Select Case Me.cboKUBN_F.SelectedIndex
                    Case 0
                        gintIn区分 = 1
                    Case 1
                        gintIn区分 = 2
                    Case 2
                        gintIn区分 = 3
                    Case 3
                        gintIn区分 = 4
                    Case 4
                        gintIn区分 = C_検索
                    Case 5
                        gintIn区分 = C_選択
                End Select

            Case 3
                Select Case Me.cboKUBN_F.SelectedIndex
                    Case 0
                        gintIn区分 = 1
                End Select
            Case 4
                Select Case Me.cboKUBN_F.SelectedIndex
                    Case 0
                        gintIn区分 = 3
                End Select
            Case 5
                Select Case Me.cboKUBN_F.SelectedIndex
                    Case 0
                        gintIn区分 = C_検索
                End Select
            Case 6
                Select Case Me.cboKUBN_F.SelectedIndex
                    Case 0
                        gintIn区分 = C_選択
                End Select
            Case 7
                Select Case Me.cboKUBN_F.SelectedIndex
                    Case 0
                        gintIn区分 = 1
                End Select

            Case 8 '設置(その他)
                Select Case Me.cboKUBN_F.SelectedIndex
                    Case 0
                        gintIn区分 = 1
                    Case 1
                        gintIn区分 = 2
                    Case 2
                        gintIn区分 = 3             ' 仕入先
                End Select

            Case Else

        End Select

        'フォーカス移動
        cboKUBN_F.Focus()

    End Sub

    Private Sub cboKUBN_T_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) _
                             Handles cboKUBN_T.SelectedIndexChanged

        ' Mirrors the From mapping for types 0, 1, 2 and 8 only; other types leave gintIn区分 as it
        ' is. Both combos write the same field, so whichever changed last decides the category.
        Select Case Me.cboDENP.SelectedIndex    '伝票選択
            Case 0
                Select Case Me.cboKUBN_T.SelectedIndex
                    Case 0
                        gintIn区分 = 1
                    Case 1
                        gintIn区分 = 2
                End Select
            Case 1
                Select Case Me.cboKUBN_T.SelectedIndex
                    Case 0
                        gintIn区分 = 1
                    Case 1
                        gintIn区分 = 2
                End Select
            Case 2
                Select Case Me.cboKUBN_T.SelectedIndex
                    Case 0
                        gintIn区分 = 1
                    Case 1
                        gintIn区分 = 2
                    Case 2
                        gintIn区分 = 3
                    Case 3
                        gintIn区分 = 4
                    Case 4
                        gintIn区分 = C_検索
                    Case 5
                        gintIn区分 = C_選択
                End Select

            Case 8 '設置(その他)
                Select Case Me.cboKUBN_T.SelectedIndex
                    Case 0
                        gintIn区分 = 1
                    Case 1
                        gintIn区分 = 2
                    Case 2
                        gintIn区分 = 3             ' 仕入先
                End Select

            Case Else

        End Select

        'フォーカス移動
        cboKUBN_T.Focus()

    End Sub

    Private Sub subHead_Disp_その他()

        ' Gives both condition boxes the same digit limit and matching maximum, for example 6
        ' digits with a maximum of 999999. Each branch then calls the setup helper for the master
        ' that code uses.
        Select Case gintInDenpNo
            Case 32, 33, 37, 41    '設置(その他)・設置・筐体・統合
                txtCond1_F.NnsMaxValue = 999999
                txtCond1_T.NnsMaxValue = 999999
                txtCond1_F.MaxLength = 6
                txtCond1_T.MaxLength = 6

                subSIIRE_Syori()
            Case 35, 40    '移設・筐体(その他)
                txtCond1_F.NnsMaxValue = 9999999999999
                txtCond1_T.NnsMaxValue = 9999999999999
                txtCond1_F.MaxLength = 13
                txtCond1_T.MaxLength = 13

                subKMF_Syori()
            Case 38
                ' Transfer code 38 sizes the boxes by category: 1 or 2 gives 5 digits, 3 or 4
                ' gives 4, and C_検索 or C_選択 gives 10. Categories 5–10 and any others change
                ' nothing.
                Select Case gintIn区分
                    Case 1, 2
                        txtCond1_F.NnsMaxValue = 99999 '金額
                        txtCond1_T.NnsMaxValue = 99999 '金額
                        txtCond1_F.MaxLength = 5 '金額
                        txtCond1_T.MaxLength = 5 '金額

                        subTENPO_In_Syori()

                    Case 3, 4
                        txtCond1_F.NnsMaxValue = 9999 '金額
                        txtCond1_T.NnsMaxValue = 9999 '金額
                        txtCond1_F.MaxLength = 4 '金額
                        txtCond1_T.MaxLength = 4 '金額

                        subBUMON_SYORI()

                    Case C_検索, C_選択
                        txtCond1_F.NnsMaxValue = 9999999999 '金額
                        txtCond1_T.NnsMaxValue = 9999999999 '金額
                        txtCond1_F.MaxLength = 10 '金額
                        txtCond1_T.MaxLength = 10 '金額

                        subFURIKAE_Syori()
                    Case 5, 6, 7, 8, 9, 10 '区分
                    Case Else
                End Select
            Case 39
                txtCond1_F.NnsMaxValue = 99999999
                txtCond1_T.NnsMaxValue = 99999999
                txtCond1_F.MaxLength = 8
                txtCond1_T.MaxLength = 8

                ' Code 39 hides both name labels, matching the focus handler, which shows no name
                ' for slip index 7.
                lblCond1_F_Nm.Visible = False
                lblCond1_T_Nm.Visible = False

                subTna_SYORI()

            Case 83
                ' Code 83 only sets the limits and calls no setup helper, unlike the other
                ' branches.
                txtCond1_F.NnsMaxValue = 99999 '金額
                txtCond1_T.NnsMaxValue = 99999 '金額
                txtCond1_F.MaxLength = 5 '金額
                txtCond1_T.MaxLength = 5 '金額
            Case Else


        End Select

    End Sub

    Private Sub txtCond1_F_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtCond1_F.KeyDown
        ' Enter or Tab turns the copy-to-To flag on only when strその他(8) is "1". LostFocus consumes
        ' the flag and clears it.
        If e.KeyCode = Windows.Forms.Keys.Enter Or e.KeyCode = Windows.Forms.Keys.Tab Then
            If strその他(8) = "1" Then
                mblnFromTo = True
            End If
        End If
    End Sub

    Private Sub txtCond1_F_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtCond1_F.LostFocus
        Dim lngCol As Long

        ' The name lookup is skipped when the cancel flag is set from an earlier focus loss, or
        ' when txtTenpo_T reports an error value.
        If Not (mblnChk_Cancel Or Me.txtTenpo_T.NnsErrValue) Then

            '対象入力値から連想をとるものを選択・名称をセット
            Select Case mint伝票No
                Case 0, 2, 8, 10
                    ' An empty box is filled with "0" and its name label cleared, so later code
                    ' always sees a number.
                    If txtCond1_F.Text = Nothing Then
                        lngCol = 0
                        lblCond1_F_Nm.Text = ""

                        txtCond1_F.Text = Format(0, "0")
                    Else
                        lblCond1_F_Nm.Text = FncSIIRE_Get(txtCond1_F.Text)
                    End If
                Case 1, 9
                    If txtCond1_F.Text = Nothing Then
                        lngCol = 0
                        lblCond1_F_Nm.Text = ""

                        txtCond1_F.Text = Format(0, "0")
                    Else
                        lblCond1_F_Nm.Text = FncKMF_Get(txtCond1_F.Text)
                    End If
                Case 3, 11
                    If txtCond1_F.Text = Nothing Then
                        lngCol = 0
                        lblCond1_F_Nm.Text = ""

                        txtCond1_F.Text = Format(0, "0")
                    Else
                        lblCond1_F_Nm.Text = fncTENPO_Get(txtCond1_F.Text)
                    End If
                Case 4
                    If txtCond1_F.Text = Nothing Then
                        lngCol = 0
                        lblCond1_F_Nm.Text = ""

                        txtCond1_F.Text = Format(0, "0")
                    Else
                        lblCond1_F_Nm.Text = FncBUMON_Get(txtCond1_F.Text)
                    End If
                Case 5, 6
                    If txtCond1_F.Text = Nothing Then
                        lngCol = 0
                        lblCond1_F_Nm.Text = ""

                        txtCond1_F.Text = Format(0, "0")
                    Else
                        lblCond1_F_Nm.Text = FncSName_Get(txtCond1_F.Text)
                    End If
                Case 7
                    'FROM-TO印を押した場合入力不可である。
                    If txtCond1_F.Text = Nothing Then
                        lngCol = 0
                        txtCond1_F.Text = Format(0, "0")
                    End If
                    lblCond1_F_Nm.Text = ""

                Case Else

            End Select
        End If

        '中身のある場合は
        'AND…
        'コードタイプ・名称タイプによる処理を行います。

        '***************************************************
        'フラグのリセット
        mblnChk_Cancel = False

        'キャンセルされていればフラグをTureにする
        If txtDENP_F.NnsErrValue Then mblnChk_Cancel = True

        'From-Toバージョン
        If mblnFromTo Then
            'Fromに入力された場合toへコピー
            '空の場合は処理を行わない
            If Val(txtCond1_F.Text) <> 0 Then
                txtCond1_T.Text = txtCond1_F.Text
                lblCond1_T_Nm.Text = lblCond1_F_Nm.Text
            End If

        End If
        ' Clearing the flag here limits the copy to the focus loss that directly follows Enter or
        ' Tab.
        mblnFromTo = False
    End Sub

End Class
