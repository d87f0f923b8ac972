Imports System.IO
Imports NUnit.Framework
Imports frmSK_DENP_GET

'伝票検索の仕事を、プログラムがつなぐとおりの画面で確かめる
<TestFixture>
Public Class FormTests
    Inherits DbTest

    ''' <summary>
    ''' The form under test, opened in each test by subOpen or FncOpen1 and closed in teardown.
    ''' </summary>
    Private mfrm As mFrmSK_DENP_GET
    ''' <summary>
    ''' The raw bytes of the settings file are restored in teardown, because exiting the form writes
    ''' settings back, as the 担当者 42 test shows.
    ''' </summary>
    Private mbytIni() As Byte
    ''' <summary>
    ''' Today as a yyyyMMdd integer, e.g. 20261201; it replaces {T} in seeded rows, and the form's
    ''' default dates must equal it.
    ''' </summary>
    Private ReadOnly mintToday As Integer = CInt(Format(Now, "yyyyMMdd"))

    <SetUp>
    Public Sub subSetUp()
        mbytIni = File.ReadAllBytes(FncIni())
        ' Every table the form reads is emptied and reseeded: two stores for company 1 plus one
        ' for company 2, so the form's store table has 2 rows; three SNAMF names, all of which are
        ' read; zero locks in SYSTM; and one product H1 with brand 5 at store 10.
        subExec("DELETE FROM TENMF", "DELETE FROM TANMF", "DELETE FROM SIRMF", "DELETE FROM BUMMF", "DELETE FROM SNAMF", _
                "DELETE FROM KMF", "DELETE FROM SYSTM", "DELETE FROM SYOHN", "DELETE FROM URTZT", "DELETE FROM URTZM", _
                "DELETE FROM SITZT", "DELETE FROM SITZM", "DELETE FROM HACYU", "DELETE FROM HACFL", "DELETE FROM IDOTZ", _
                "DELETE FROM TNATZ", _
                "INSERT INTO TENMF (KAISYA, CD, NM) VALUES (1, 10, '本店'), (1, 20, '駅前店'), (2, 10, '他社店')", _
                "INSERT INTO TANMF (KAISYA, CD, NM) VALUES (1, 7, '佐藤'), (1, 8, '田中')", _
                "INSERT INTO SIRMF (KAISYA, CD, NM) VALUES (1, 5, '山田商事'), (1, 6, '川口物産')", _
                "INSERT INTO BUMMF (KAISYA, CD, NM, BUNRUI) VALUES (1, 3, '衣料', 1)", _
                "INSERT INTO SNAMF (KAISYA, MAIN, SUB, NM) VALUES (1, 9, 1, '破損'), (1, 9, 2, '見本'), (1, 10, 1, '戻入')", _
                "INSERT INTO KMF (KAISYA, CD, CCD, NM) VALUES (1, 100, 9000, '鈴木')", _
                "INSERT INTO SYSTM (KAISYA, URILOCK, SIRLOCK) VALUES (1, 0, 0)", _
                "INSERT INTO SYOHN (KAISYA, TENPO, JAN, HINBAN, NM, BRAND) VALUES (1, 10, 4900000000001, 'H1', 'シャツ', 5)")
    End Sub

    <TearDown>
    Public Sub subTearDown()
        If mfrm IsNot Nothing AndAlso Not mfrm.IsDisposed Then
            'マウスを F1 に載せたときと同じく、離れるときの確認を止めてから閉じる
            FncOn(mfrm, "CntFP_cntFkey_Mouse", True, 1)
            mfrm.Close()
        End If
        ' Restores the Shared check flag in case a test or the closing form left it off, then
        ' restores the settings file byte for byte.
        NnsTextBox.NnsTextBox.NnsExitCheckSh = True
        File.WriteAllBytes(FncIni(), mbytIni)
    End Sub

    Private Shared Function FncIni() As String
        Return Path.Combine(TestContext.CurrentContext.TestDirectory, "INI", clsCommDB.mclsCommDB.C_XML_FILE)
    End Function

    '単独起動 (モード 0) で開き、伝票種別を選ぶ
    Private Sub subOpen(Optional ByVal intType As Integer = -1)
        ' Pumping events after Show lets Load and its start-up reads finish. Setting SelectedIndex
        ' switches the slip type, and a second pump lets the switch redraw the screen; with the
        ' default -1 no type is chosen.
        mfrm = New mFrmSK_DENP_GET
        mfrm.Show()
        subEvents()
        If intType >= 0 Then
            mfrm.cboDENP.SelectedIndex = intType
            subEvents()
        End If
    End Sub

    'F11 で検索し、出たメッセージを返す
    Private Function FncSearch() As List(Of String)
        ' Presses F11 through the panel's key check, the same path a key press takes; an empty
        ' result means the search showed no message box.
        Return FncDialogs(Sub() mfrm.CntFP.cntFkey_Down_Chk(11))
    End Function

    ''' <summary>
    ''' Cells are found by row and cell key and read as text, so numbers compare as strings such as
    ''' "200".
    ''' </summary>
    Private Function FncCell(ByVal intRow As Integer, ByVal strKey As String) As String
        Return CStr(mfrm.mrsDENP(intRow, strKey).Value)
    End Function

    <Test>
    Public Sub 起動で設定とマスタを読み画面を開く()
        subOpen()
        ' A standalone start gives company 1 from the settings file, start date today, an open
        ' connection, F1 labelled 終了, and range fields locked until a type is chosen.
        Assert.That(mfrm.Text, Does.StartWith("伝票検索("))
        Assert.That(mfrm.lblTITLE.Text, [Is].EqualTo("伝票検索"))
        Assert.That(mfrm.gintIni会社, [Is].EqualTo(1))
        Assert.That(mfrm.gintSTART_Date, [Is].EqualTo(mintToday))
        Assert.That(mfrm.mcnnMate.State, [Is].EqualTo(ConnectionState.Open))
        Assert.That(mfrm.gdtbTENPO.Rows.Count, [Is].EqualTo(2))
        Assert.That(mfrm.gdtbSNAME.Rows.Count, [Is].EqualTo(3))
        Assert.That(mfrm.CntFP.mcntFPstrB_NAME(1), [Is].EqualTo("終了"))
        Assert.That(mfrm.cboDENP.Enabled, [Is].True)
        Assert.That(mfrm.txtTenpo_F.Enabled, [Is].False)
    End Sub

    <Test>
    Public Sub 伝票種別で見出しと範囲が変わる()
        subOpen(2)
        Assert.That(mfrm.lblTITLE.Text, [Is].EqualTo("仕入伝票検索"))
        Assert.That(mfrm.lblCond1.Text, [Is].EqualTo("ブランド*:"))
        Assert.That(mfrm.mrsDENP.ColumnHeaders(2, 0).Caption, [Is].EqualTo("仕入事業部"))
        Assert.That(mfrm.mrsDENP.ColumnHeaders(2, 1).Caption, [Is].EqualTo("仕入ブランド"))
        ' Choosing type 2 fills its defaults: 999999 in the brand To field, today in slip date To,
        ' and F11 enabled.
        Assert.That(mfrm.txtCond1_T.Text, [Is].EqualTo("999999"))
        Assert.That(mfrm.txtSDate_T.Text, [Is].EqualTo(Format(Now, "yyyy/MM/dd")))
        Assert.That(mfrm.txtTenpo_F.Enabled, [Is].True)
        Assert.That(mfrm.CntFP.mcntFPintF_FUNC(11), [Is].True)

        '売上の一覧 (名称の列が狭い) のあとでも、棚卸は通常の一覧になる
        For Each intType As Integer In {1, 7}
            mfrm.cboDENP.SelectedIndex = intType
            subEvents()
        Next
        Assert.That(mfrm.lblTITLE.Text, [Is].EqualTo("棚卸伝票検索"))
        Assert.That(mfrm.txtHTNO_F.Visible, [Is].True)
        Assert.That(mfrm.txtDDate_F.Visible, [Is].False)
        Assert.That(mfrm.mrsDENP.ColumnHeaders(2, 1).Caption, [Is].EqualTo("端末番号"))
        Assert.That(mfrm.mrsDENP.Columns(3).Width, [Is].EqualTo(150))
    End Sub

    '呼出し元として (モード 1) 開く: 呼出し元の共通クラス・接続・マスタ表を渡す
    Private Function FncOpen1(ByVal intDenpNo As Integer, Optional ByVal subPreset As Action(Of mFrmSK_DENP_GET) = Nothing) As List(Of String)
        ' Mode 1 shares this fixture's common object and connection. gintInDenpNo picks the slip
        ' type (35 and 37 below), subPreset sets caller inputs before Show, and the extra Load
        ' handler calls subMF_Index_Get through FncOn. Messages are gathered around Show because
        ' mode 1 searches while opening.
        mfrm = New mFrmSK_DENP_GET With {.gintInMode = 1, .gintInDenpNo = intDenpNo, _
                                         .gobjCommDB = mobjCommDB, .mcnnMate = mobjCommDB.mcnnMate}
        If subPreset IsNot Nothing Then subPreset(mfrm)
        AddHandler mfrm.Load, Sub() FncOn(mfrm, "subMF_Index_Get")
        Return FncDialogs(Sub() mfrm.Show())
    End Function

    '種別ごとの伝票 (今日付け、店舗 10、担当者 7)
    Private Sub subSlips(ByVal intType As Integer)
        ' Seeds one slip of the given type for company 1 at store 10 by 担当者 7, dated {T}; the
        ' names expected in the test cases come from the masters seeded in setup.
        Dim astrSQL() As String = {}
        Select Case intType
            Case 0
                ' Two lines of the same order slip 100 are seeded, yet the search still lists one
                ' row.
                astrSQL = {"INSERT INTO HACYU (KAISYA, S_DATE, TENPO, KUBN, SIIRE, DENP, GYO, TANTO, HINBAN, KOSU, SIKOSU) VALUES " & _
                           "(1, {T}, 10, 1, 5, 100, 1, 7, 'H1', 3, 1), (1, {T}, 10, 1, 5, 100, 2, 7, 'H2', 4, 1)"}
            Case 1
                astrSQL = {"INSERT INTO URTZT (KAISYA, S_DATE, TENPO, KUBN, REGNO, DENP, CCD, KYAKU, DDATE, TANTO, DATA2, DATA3) VALUES " & _
                           "(1, {T}, 10, 1, 1, 200, 9000, 100, {T}, 7, 5, 1500)", _
                           "INSERT INTO URTZM (KAISYA, S_DATE, TENPO, KUBN, REGNO, DENP, CCD, DDATE, TANTO, HINBAN, KOSU, KINGAKU) VALUES " & _
                           "(1, {T}, 10, 1, 1, 200, 9000, {T}, 7, 'H1', 5, 1500)"}
            Case 2
                astrSQL = {"INSERT INTO SITZT (KAISYA, S_DATE, TENPO, KUBN, SIIRE, SEQ, DENP, DDATE, TANTO, TKOSU, TUKEIN) VALUES " & _
                           "(1, {T}, 10, 1, 6, 1, 300, {T}, 7, 2, 800)", _
                           "INSERT INTO SITZM (KAISYA, S_DATE, TENPO, KUBN, SIIRE, SEQ, DENP, DDATE, TANTO, HINBAN, KOSU, KINGAKU) VALUES " & _
                           "(1, {T}, 10, 1, 6, 1, 300, {T}, 7, 'H1', 2, 800)"}
            Case 3, 4, 5, 6, 11
                ' Types 3 to 6 and 11 each write one IDOTZ row that differs only in KUBN, ATEN,
                ' BUMON and FRKUBN. The index is intType - 3, except for 11, which reuses index 0,
                ' so 5 picks "11, 0, 0, 2" and 11 writes the same row as 3.
                Dim strKubn As String = {"1, 20, 0, 0", "3, 0, 3, 0", "11, 0, 0, 2", "12, 0, 0, 1"}(If(intType = 11, 0, intType - 3))
                astrSQL = {"INSERT INTO IDOTZ (KAISYA, S_DATE, TENPO, SEQ, DDATE, DENP, TANTO, HINBAN, KUBN, ATEN, BUMON, FRKUBN) VALUES " & _
                           "(1, {T}, 10, 1, {T}, 400, 7, 'H1', " & strKubn & ")"}
            Case 7
                astrSQL = {"INSERT INTO TNATZ (KAISYA, KUBN, SDATE, TENPO, HTNO, SEQ, DENP, TANTO, SKUBN, HINBAN) VALUES " & _
                           "(1, 1, {T}, 10, 3, 1, 500, 7, 1, 'H1')"}
            Case 8
                astrSQL = {"INSERT INTO HACFL (KAISYA, TENPO, SEQ, SDATE, NDATE, HAHOU, JAN, SIIRE, TANTO, KOSU) VALUES " & _
                           "(1, 10, 600, {T}, {T}, 0, 4900000000001, 5, 7, 12)"}
            Case 9
                astrSQL = {"INSERT INTO URTZT (KAISYA, S_DATE, TENPO, KUBN, DENP, KYAKU, TANTO, DATA1) VALUES (1, {T}, 10, 30, 800, 9000, 7, 1000)"}
            Case 10
                astrSQL = {"INSERT INTO SITZT (KAISYA, S_DATE, TENPO, KUBN, SEQ, DENP, TANTO, SKEI, TESURYO) VALUES " & _
                           "(1, {T}, 10, 30, 2, 700, 7, 5000, 100), (1, {T}, 10, 31, 2, 700, 7, 500, 0)"}
        End Select
        ' {T} is replaced in every statement before all of them run in one call.
        subExec(astrSQL.Select(Function(strSQL) strSQL.Replace("{T}", CStr(mintToday))).ToArray())
    End Sub

    ''' <summary>
    ''' The arguments are the slip type, the expected TENPONM and SUBNM of the single row, and a 品番
    ''' to filter by; an empty 品番 skips the filter step.
    ''' </summary>
    <TestCase(0, "本店", "山田商事", "H1")>
    <TestCase(1, "本店", "鈴木", "H1")>
    <TestCase(2, "本店", "川口物産", "H1")>
    <TestCase(3, "本店", "駅前店", "H1")>
    <TestCase(4, "本店", "衣料", "")>
    <TestCase(5, "本店", "見本", "")>
    <TestCase(6, "本店", "戻入", "")>
    <TestCase(7, "本店", "ＨＴ入力", "H1")>
    <TestCase(8, "シャツ", "山田商事", "")>
    <TestCase(9, "本店", "鈴木", "")>
    <TestCase(10, "本店", "", "")>
    <TestCase(11, "本店", "駅前店", "")>
    Public Sub 種別ごとに検索し名称と件数を出す(ByVal intType As Integer, ByVal strTenpoNm As String, ByVal strSubNm As String, ByVal strHinban As String)
        ' One seeded slip must give one row with names from the masters. The panel message puts
        ' the count between messages 45 and 46, and the type combo is locked after a search.
        subSlips(intType)
        subOpen(intType)
        Assert.That(FncSearch(), [Is].Empty)
        Assert.That(mfrm.mrsDENP.MaxMRows, [Is].EqualTo(1))
        Assert.That(FncCell(0, "TENPONM"), [Is].EqualTo(strTenpoNm))
        Assert.That(FncCell(0, "SUBNM"), [Is].EqualTo(strSubNm))
        Assert.That(FncCell(0, "TANTONM"), [Is].EqualTo("佐藤"))
        Assert.That(mfrm.CntFP.mcntFPstrMsg, [Is].EqualTo("抽出件数は 1件です。"))
        Assert.That(mfrm.cboDENP.Enabled, [Is].False)

        ' A matching 品番 keeps the row, while an unknown one shows the not-found message and
        ' empties the list.
        If strHinban <> "" Then
            mfrm.txtHinban.Text = strHinban
            Assert.That(FncSearch(), [Is].Empty)
            Assert.That(mfrm.mrsDENP.MaxMRows, [Is].EqualTo(1))
            mfrm.txtHinban.Text = "NONE"
            Assert.That(FncSearch(), [Is].EqualTo({"対象データは見つかりませんでした"}))
            Assert.That(mfrm.mrsDENP.MaxMRows, [Is].EqualTo(0))
        End If
    End Sub

    <Test>
    Public Sub 明細ボタンで伝票の明細を表示する()
        subSlips(1)
        subOpen(1)
        FncSearch()
        ' Column 6 is btnMEISAI, as the key test below shows. Enter there opens the detail dialog,
        ' whose grid holds the single line H1, and Escape closes it.
        mfrm.mrsDENP.ActivePosition = New GrapeCity.Win.ElTabelle.MPosition(0, 6)
        Dim dtbLine As DataTable = Nothing
        FncDialogs(Sub() subKey(mfrm.mrsDENP, Keys.Enter), _
                   Sub(frmOpen)
                       dtbLine = CType(frmOpen.Controls.OfType(Of DataGridView)().First().DataSource, DataTable)
                       subKey(frmOpen, Keys.Escape)
                   End Sub)
        Assert.That(dtbLine.Rows.Count, [Is].EqualTo(1))
        Assert.That(dtbLine.Rows(0)("品番"), [Is].EqualTo("H1"))
    End Sub

    <Test>
    Public Sub 選択で伝票のキーを返して閉じる()
        subSlips(2)
        FncOpen1(37)
        ' Mode 1 with 37 has already listed the SITZT slip. F12 on row 0 copies that slip's key
        ' fields in the order date, store, KUBN, SIIRE, SEQ, slip date and DENP, then hides the
        ' form rather than closing it.
        mfrm.mrsDENP.ActivePosition = New GrapeCity.Win.ElTabelle.MPosition(0, 7)
        mfrm.CntFP.cntFkey_Down_Chk(12)
        subEvents()
        Assert.That(mfrm.gblnOutFlag, [Is].True)
        Assert.That({mfrm.gintOut処理日付, mfrm.gintOut店舗, mfrm.gintOut区分, mfrm.gintOut仕入先, mfrm.gintOut連番, mfrm.gintOut伝票日付, mfrm.gintOut伝票番号}, _
                    [Is].EqualTo({mintToday, 10, 1, 6, 1, mintToday, 300}))
        Assert.That(mfrm.Visible, [Is].False)
    End Sub

    <Test>
    Public Sub 中止で一覧を消して隠す()
        subSlips(2)
        subOpen(2)
        FncSearch()
        ' F3 cancels: the list is emptied and hidden, the type combo is enabled again, and F12 is
        ' turned off.
        mfrm.CntFP.cntFkey_Down_Chk(3)
        Assert.That(mfrm.mrsDENP.MaxMRows, [Is].EqualTo(0))
        Assert.That(mfrm.mrsDENP.Visible, [Is].False)
        Assert.That(mfrm.cboDENP.Enabled, [Is].True)
        Assert.That(mfrm.CntFP.mcntFPintF_FUNC(12), [Is].False)
    End Sub

    <Test>
    Public Sub 終了で設定を書き戻し接続を閉じる()
        subOpen(2)
        ' In standalone mode, F1 writes 担当者 42 back as "00042", padded to five digits, which a
        ' fresh FncCommDB reads; no selection is reported, and the connection is closed.
        mfrm.glngIni担当者 = 42
        mfrm.CntFP.cntFkey_Down_Chk(1)
        subEvents()
        Assert.That(mfrm.gblnOutFlag, [Is].False)
        Assert.That(mfrm.mcnnMate.State, [Is].EqualTo(ConnectionState.Closed))
        Assert.That(FncCommDB().Xml初期設定.Xml担当者, [Is].EqualTo("00042"))
    End Sub

    <Test>
    Public Sub ホームで店舗を選び_コードと名称が入る()
        subOpen(2)
        mfrm.txtTenpo_F.Focus()
        subEvents()
        ' Home on the store From field opens the store picker; picking row 1 (store 20) fills the
        ' code, its name and also the To field.
        FncDialogs(Sub() subKey(mfrm, Keys.Home), _
                   Sub(frmOpen)
                       Dim dgvList As DataGridView = frmOpen.Controls.OfType(Of DataGridView)().First()
                       dgvList.CurrentCell = dgvList.Rows(1).Cells(0)
                       subKey(frmOpen, Keys.Enter)
                   End Sub)
        Assert.That(mfrm.txtTenpo_F.Text, [Is].EqualTo("20"))
        Assert.That(mfrm.lblTENPO_F_Nm.Text, [Is].EqualTo("駅前店"))
        Assert.That(mfrm.txtTenpo_T.Text, [Is].EqualTo("20"))
    End Sub

    <Test>
    Public Sub ホームで品番に商品が入り_店舗は変わらない()
        subOpen(1)
        Dim strTenpo As String = mfrm.txtTenpo_T.Text
        mfrm.txtHinban.Focus()
        subEvents()
        ' Enter on the product picker's default row gives H1, the only product, and leaves the
        ' store range untouched.
        FncDialogs(Sub() subKey(mfrm, Keys.Home), Sub(frmOpen) subKey(frmOpen, Keys.Enter))
        Assert.That(mfrm.txtHinban.Text, [Is].EqualTo("H1"))
        Assert.That(mfrm.txtTenpo_T.Text, [Is].EqualTo(strTenpo))

        '仕入ではブランドの範囲を渡す: 空の欄は範囲の端
        mfrm.cboDENP.SelectedIndex = 2
        subEvents()
        mfrm.txtCond1_F.Text = ""
        mfrm.txtCond1_T.Text = ""
        mfrm.txtHinban.Text = ""
        mfrm.txtHinban.Focus()
        subEvents()
        ' With both brand fields empty the picker gets the full range, so H1 with brand 5 is still
        ' found.
        FncDialogs(Sub() subKey(mfrm, Keys.Home), Sub(frmOpen) subKey(frmOpen, Keys.Enter))
        Assert.That(mfrm.txtHinban.Text, [Is].EqualTo("H1"))
    End Sub

    <Test>
    Public Sub ホームでカレンダーから日付が入る()
        subOpen(2)
        mfrm.txtSDate_F.Focus()
        subEvents()
        FncDialogs(Sub() subKey(mfrm, Keys.Home), _
                   Sub(frmOpen)
                       ' The calendar dialog is set directly with SetDate, and Enter returns the
                       ' date, shown as yyyy/MM/dd.
                       CType(frmOpen, mFrmMCalender).mclMCalender1.SetDate(New Date(2026, 1, 15))
                       subKey(frmOpen, Keys.Enter)
                   End Sub)
        Assert.That(mfrm.txtSDate_F.Text, [Is].EqualTo("2026/01/15"))
    End Sub

    <Test>
    Public Sub 細いコンボで振替種別のコードと名称が入る()
        subOpen(5)
        mfrm.cboCond1_F.SelectedIndex = 0
        ' Setting SelectedIndex in code does not raise SelectionChangeCommitted, so the handler is
        ' invoked by name; entry 0 fills code 1 and the name 破損.
        FncOn(mfrm.cboCond1_F, "OnSelectionChangeCommitted", EventArgs.Empty)
        Assert.That(mfrm.txtCond1_F.Text, [Is].EqualTo("1"))
        Assert.That(mfrm.lblCond1_F_Nm.Text, [Is].EqualTo("破損"))
    End Sub

    <Test>
    Public Sub 十桁を超える得意先と担当者のコードも出す()
        ' 30000000000 has eleven digits and is over the Integer maximum 2147483647, so customer
        ' and 担当者 codes this wide must reach the list and the combos unchanged.
        subExec("INSERT INTO KMF (KAISYA, CD, CCD, NM) VALUES (1, 101, 30000000000, '高橋')", _
                "INSERT INTO TANMF (KAISYA, CD, NM) VALUES (1, 30000000000, '大野')", _
                "INSERT INTO URTZT (KAISYA, S_DATE, TENPO, KUBN, DENP, KYAKU, TANTO, DATA1) VALUES (1, " & mintToday & ", 10, 30, 801, 30000000000, 7, 1000)")
        subOpen(9)
        FncSearch()
        Assert.That(FncCell(0, "SUB"), [Is].EqualTo("30000000000"))
        Assert.That(FncCell(0, "SUBNM"), [Is].EqualTo("高橋"))

        For Each cboTanto As ComboBox In {mfrm.cboTanto_F, mfrm.cboTanto_T}
            ' Index 2 is the newly added 大野 entry, as the assertions show; each combo is committed
            ' by invoking the handler.
            cboTanto.SelectedIndex = 2
            FncOn(cboTanto, "OnSelectionChangeCommitted", EventArgs.Empty)
        Next
        Assert.That({mfrm.txtTANTO_F.Text, mfrm.txtTANTO_T.Text}, [Is].EqualTo({"30000000000", "30000000000"}))
        Assert.That(mfrm.lblTANTO_T_Nm.Text, [Is].EqualTo("大野"))
    End Sub

    '入れて次へ移る
    Private Function FncLeave(ByVal txtBox As Control, ByVal strText As String, ByVal ctlNext As Control) As List(Of String)
        ' These are the same steps as the box test's helper: focus and pump first, then set the
        ' text, so the move to ctlNext is a real leave that runs the field's check.
        txtBox.Focus()
        subEvents()
        txtBox.Text = strText
        Return FncDialogs(Sub() ctlNext.Focus())
    End Function

    <Test>
    Public Sub 離れると名称を引き_空は範囲の端_逆順は知らせる()
        subOpen(2)
        ' Leaving From with 20 looks up 駅前店, and an empty To becomes the top of the range, 99999.
        ' A To of 10, below From 20, puts the label text, "の" and the text of message 16 into the
        ' panel.
        FncLeave(mfrm.txtTenpo_F, "20", mfrm.txtTenpo_T)
        Assert.That(mfrm.lblTENPO_F_Nm.Text, [Is].EqualTo("駅前店"))
        FncLeave(mfrm.txtTenpo_T, "", mfrm.txtCond1_F)
        Assert.That(mfrm.txtTenpo_T.Text, [Is].EqualTo("99999"))
        FncLeave(mfrm.txtTenpo_T, "10", mfrm.txtCond1_F)
        Assert.That(mfrm.CntFP.mcntFPstrMsg, [Is].EqualTo(mfrm.lblTENPO.Text & "のは不正な範囲指定です。"))
    End Sub

    <Test>
    Public Sub 伝票日付のFromは設定どおりToへ写る()
        subOpen(2)
        mfrm.txtDDate_F.Focus()
        subEvents()
        mfrm.txtDDate_F.Text = "2026/03/04"
        ' The date is confirmed with Enter in the From box itself, and the To field must then hold
        ' the same date.
        FncDialogs(Sub() subKey(mfrm.txtDDate_F, Keys.Enter))
        Assert.That(mfrm.txtDDate_T.Text, [Is].EqualTo("2026/03/04"))

        '棚卸の端末番号も同じ設定で写る。空の From は写さない
        mfrm.cboDENP.SelectedIndex = 7
        subEvents()
        mfrm.txtHTNO_F.Focus()
        subEvents()
        mfrm.txtHTNO_F.Text = ""
        FncDialogs(Sub() subKey(mfrm.txtHTNO_F, Keys.Enter))
        Assert.That(mfrm.txtHTNO_T.Text, [Is].EqualTo("9999"))
    End Sub

    <Test>
    Public Sub 呼出しでは締め日以前の日付を断る()
        ' SIRLOCK is set to yesterday and the form is opened as caller type 37. Entering a date
        ' equal to that lock is refused with the label text and the 締め日 message, so the lock date
        ' itself counts as closed.
        subExec("UPDATE SYSTM SET SIRLOCK = " & Format(Now.AddDays(-1), "yyyyMMdd"))
        FncOpen1(37)
        Dim lstMsg As List(Of String) = FncLeave(mfrm.txtSDate_F, Format(Now.AddDays(-1), "yyyy/MM/dd"), mfrm.txtSDate_T)
        Assert.That(lstMsg, [Is].EqualTo({mfrm.lblSDate.Text & "は仕入の締め日以前です。"}))
    End Sub

    <Test>
    Public Sub 一覧のキーで表示と選択のボタンを移る()
        subExec("INSERT INTO SITZT (KAISYA, S_DATE, TENPO, KUBN, SEQ, DENP, DDATE) VALUES " & _
                "(1, {T}, 10, 1, 1, 1, {T}), (1, {T}, 10, 1, 2, 2, {T}), (1, {T}, 10, 1, 3, 3, {T})".Replace("{T}", CStr(mintToday)))
        subOpen(2)
        FncSearch()
        mfrm.mrsDENP.ActivePosition = New GrapeCity.Win.ElTabelle.MPosition(0, 6)
        Dim lstPos As New List(Of String)
        ' From row 0 on btnMEISAI, Up and Down move one row and Right and Left switch between
        ' btnMEISAI and btnSELECT. Down on the last row stays there, and PageUp and PageDown jump
        ' to the first and last rows.
        For Each keyData As Keys In {Keys.Down, Keys.Right, Keys.Down, Keys.Down, Keys.PageUp, Keys.Left, Keys.PageDown, Keys.Up}
            subKey(mfrm.mrsDENP, keyData)
            lstPos.Add(mfrm.mrsDENP.ActiveMRowIndex & mfrm.mrsDENP.ActiveCellKey)
        Next
        Assert.That(lstPos, [Is].EqualTo({"1btnMEISAI", "1btnSELECT", "2btnSELECT", "2btnSELECT", "0btnSELECT", "0btnMEISAI", "2btnMEISAI", "1btnMEISAI"}))
    End Sub

    <Test>
    Public Sub 呼出し元の種別と条件で開いてすぐ検索する()
        subSlips(1)
        ' A second type 1 slip, 201 at store 20, must be left out when the caller passes store 10.
        subExec(("INSERT INTO URTZT (KAISYA, S_DATE, TENPO, KUBN, REGNO, DENP, DDATE, TANTO) VALUES " & _
                 "(1, {T}, 20, 1, 1, 201, {T}, 7)").Replace("{T}", CStr(mintToday)))
        FncOpen1(35, Sub(frm) frm.gintIn店舗 = 10)
        ' As a caller's dialog, F1 reads 戻る, the type combo and store field are locked, and the
        ' store name follows gintIn店舗.
        Assert.That(mfrm.CntFP.mcntFPstrB_NAME(1), [Is].EqualTo("戻る"))
        Assert.That(mfrm.cboDENP.Enabled, [Is].False)
        Assert.That(mfrm.txtTenpo_F.Enabled, [Is].False)
        Assert.That(mfrm.lblTENPO_F_Nm.Text, [Is].EqualTo("本店"))
        Assert.That(mfrm.mrsDENP.MaxMRows, [Is].EqualTo(1))
        Assert.That(FncCell(0, "DENP"), [Is].EqualTo("200"))
    End Sub

    <Test>
    Public Sub 呼出しで検索に失敗すると一覧でなく区分へ戻る()
        ' Renaming SITZT makes the opening search fail. Finally restores the name even if FncOpen1
        ' throws, so later tests still see the table, and focus must land on cboKUBN_F instead of
        ' the list.
        subExec("ALTER TABLE SITZT RENAME TO SITZT_X")
        Try
            FncOpen1(37)
        Finally
            subExec("ALTER TABLE SITZT_X RENAME TO SITZT")
        End Try
        Assert.That(mfrm.ActiveControl.Name, [Is].EqualTo("cboKUBN_F"))
    End Sub

    <Test>
    Public Sub 副モード541は呼出し元の範囲とレジ番号と顧客番号で探す()
        ' The three rows differ in REGNO and KYAKU, and only DENP 1 has both REGNO 2 and KYAKU
        ' 100, which the sub-mode 541 ranges select; the customer name comes from the KMF row with
        ' CD 100.
        subExec(("INSERT INTO URTZT (KAISYA, S_DATE, TENPO, KUBN, REGNO, DENP, KYAKU, DDATE) VALUES " & _
                 "(1, {T}, 10, 1, 2, 1, 100, 0), (1, {T}, 10, 1, 1, 2, 100, 0), (1, {T}, 10, 1, 2, 3, 101, 0)").Replace("{T}", CStr(mintToday)))
        FncOpen1(35, Sub(frm)
                         With frm
                             .gintInMode_Sub = 541
                             .gintInS_DATE_F = mintToday : .gintInS_DATE_T = mintToday
                             .gintInTENPO_F = 0 : .gintInTENPO_T = 99999
                             .glngInKYAKU_F = 100 : .glngInKYAKU_T = 100
                             .glngInTANTO_F = 0 : .glngInTANTO_T = 9999999999999
                             .gintInDENP_F = 0 : .gintInDENP_T = 99999999
                             .gintInREGNO_F = 2 : .gintInREGNO_T = 2
                         End With
                     End Sub)
        Assert.That(mfrm.lblDDate.Text, [Is].EqualTo("レジ番号"))
        Assert.That(mfrm.mrsDENP.ColumnHeaders(2, 1).Caption, [Is].EqualTo("得意先(顧客番号)"))
        Assert.That(mfrm.mrsDENP.MaxMRows, [Is].EqualTo(1))
        Assert.That(FncCell(0, "DENP"), [Is].EqualTo("1"))
        Assert.That(FncCell(0, "SUBNM"), [Is].EqualTo("鈴木"))
    End Sub

    <Test>
    Public Sub 二千件以上は表示の前に尋ねる()
        ' generate_series writes 2000 slips with DENP 1 to 2000. At this count the search asks
        ' before showing, with the count padded to seven digits as 0002000.
        subExec(("INSERT INTO URTZT (KAISYA, S_DATE, TENPO, KUBN, DENP, DDATE) " & _
                 "SELECT 1, {T}, 10, 1, N, {T} FROM generate_series(1, 2000) AS N").Replace("{T}", CStr(mintToday)))
        subOpen(1)
        For Each strAnswer As String In {"No", "Yes"}
            Dim lstMsg As List(Of String) = FncDialogs(Sub() mfrm.CntFP.cntFkey_Down_Chk(11), _
                Sub(frmOpen) frmOpen.Controls.OfType(Of Button)().First(Function(btn) btn.Text.Contains(strAnswer)).PerformClick())
            Assert.That(lstMsg.Single(), Does.StartWith("抽出データが多すぎます。").And.Contains("0002000"))
            Assert.That(mfrm.mrsDENP.MaxMRows, [Is].EqualTo(If(strAnswer = "No", 0, 2000)))
            Assert.That(mfrm.mrsDENP.Visible, [Is].EqualTo(strAnswer = "Yes"))
        Next
    End Sub

End Class
