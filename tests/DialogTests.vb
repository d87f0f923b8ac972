Imports NUnit.Framework

''' <summary>
''' mobjCommDB and its open connection come from DbTest; each test seeds one master or slip table
''' and then reads what the dialog showed.
''' </summary>
<TestFixture>
Public Class DialogTests
    Inherits DbTest

    ''' <summary>
    ''' Builds the picker over the shared common object and connection for company 1; the master
    ''' number picks which list it shows (3, 30 and 14 below).
    ''' </summary>
    Private Function FncPicker(ByVal intMaster As Integer) As frmMASTER_GET.mfrmMASTER_GET
        Return New frmMASTER_GET.mfrmMASTER_GET With {.mobjCmn = mobjCommDB, .mcnnMate = mobjCommDB.mcnnMate, _
                                                     .mintInKaisya = 1, .mintInMaster = intMaster}
    End Function

    '一覧の表を見て、指定した行へ移りキーを押す
    Private Function FncPick(ByVal frmPicker As Form, ByVal intRow As Integer, ByVal keyData As Keys) As DataTable
        ' FncDialogs runs ShowDialog and passes the open form to the handler, which captures the
        ' grid's DataTable, moves to the wanted row and presses the key; a negative row keeps the
        ' current selection.
        Dim dtbList As DataTable = Nothing
        FncDialogs(Sub() frmPicker.ShowDialog(), _
                   Sub(frmOpen)
                       Dim dgvList As DataGridView = frmOpen.Controls.OfType(Of DataGridView)().First()
                       dtbList = CType(dgvList.DataSource, DataTable)
                       If intRow >= 0 Then dgvList.CurrentCell = dgvList.Rows(intRow).Cells(0)
                       subKey(frmOpen, keyData)
                   End Sub)
        Return dtbList
    End Function

    <Test>
    Public Sub 店舗を選ぶとコードと名称を返す()
        ' The company 2 row is left out, so the list has two rows, and row 1 is store 20.
        subExec("DELETE FROM TENMF", "INSERT INTO TENMF (KAISYA, CD, NM) VALUES (1, 10, '本店'), (1, 20, '駅前店'), (2, 15, '他社')")
        Dim frmPicker As frmMASTER_GET.mfrmMASTER_GET = FncPicker(3)
        Dim dtbList As DataTable = FncPick(frmPicker, 1, Keys.Enter)

        Assert.That(dtbList.Rows.Count, [Is].EqualTo(2))
        Assert.That(frmPicker.mblnOutFlag, [Is].True)
        Assert.That(frmPicker.mlngOutCD, [Is].EqualTo(20))
        Assert.That(frmPicker.mstrOutNM, [Is].EqualTo("駅前店"))
    End Sub

    <Test>
    Public Sub 商品はブランドの範囲で選び品番を返す()
        ' The brand range 1 to 6 keeps only the shirt (brand 5). Its JAN 4900000000001 exceeds the
        ' Integer range, so the code comes back in the Long mlngOutCD and the 品番 in mstrOutCD.
        subExec("DELETE FROM SYOHN", "INSERT INTO SYOHN (KAISYA, TENPO, JAN, HINBAN, NM, BRAND) VALUES " & _
                "(1, 1, 4900000000001, 'A-1', 'シャツ', 5), (1, 1, 4900000000002, 'B-2', '靴', 8)")
        Dim frmPicker As frmMASTER_GET.mfrmMASTER_GET = FncPicker(30)
        With frmPicker
            .mblnInCond1_Flag = True
            .mstrInCond1_Name = "ブランド:"
            .mlngInCond1_From = 1
            .mlngInCond1_To = 6
        End With
        Dim dtbList As DataTable = FncPick(frmPicker, 0, Keys.Enter)

        Assert.That(dtbList.Rows.Count, [Is].EqualTo(1))
        Assert.That(frmPicker.mlngOutCD, [Is].EqualTo(4900000000001))
        Assert.That(frmPicker.mstrOutNM, [Is].EqualTo("シャツ"))
        Assert.That(frmPicker.mstrOutCD, [Is].EqualTo("A-1"))
    End Sub

    <Test>
    Public Sub 取消では何も返さない()
        subExec("DELETE FROM TANMF", "INSERT INTO TANMF (KAISYA, CD, NM) VALUES (1, 7, '佐藤')")
        Dim frmPicker As frmMASTER_GET.mfrmMASTER_GET = FncPicker(14)
        ' Escape closes without a choice, so the flag stays False and the name stays empty.
        FncPick(frmPicker, 0, Keys.Escape)
        Assert.That(frmPicker.mblnOutFlag, [Is].False)
        Assert.That(frmPicker.mstrOutNM, [Is].EqualTo(""))
    End Sub

    '明細画面を開き、表示した明細の表を返す
    Private Function FncDetail(ByVal frmDetail As FrmSK_DENP_DISP.mFrmSK_DENP_DISP, Optional ByRef strHead As String = "") As DataTable
        ' Supplies a one-row store table so the header can name store 3 as 本店, opens the form in
        ' mode 1, captures the grid table and the first label's text, and closes with F1.
        Dim dtbLine As DataTable = Nothing
        Dim dtbTenpo As New DataTable
        ' Columns.Add returns the new column, so it becomes the primary key in the same statement.
        dtbTenpo.PrimaryKey = {dtbTenpo.Columns.Add("CD", GetType(Integer))}
        dtbTenpo.Columns.Add("NM", GetType(String))
        dtbTenpo.Rows.Add(3, "本店")
        With frmDetail
            .mcnnMate = mobjCommDB.mcnnMate
            .gobjCommDB = mobjCommDB
            .gdtbTENPO = dtbTenpo
            .gintInMode = 1
            .gintInKaisya = 1
        End With
        Dim lstHead As New List(Of String)
        FncDialogs(Sub() frmDetail.ShowDialog(), _
                   Sub(frmOpen)
                       dtbLine = CType(frmOpen.Controls.OfType(Of DataGridView)().First().DataSource, DataTable)
                       lstHead.Add(frmOpen.Controls.OfType(Of Label)().First().Text)
                       subKey(frmOpen, Keys.F1)
                   End Sub)
        Assert.That(lstHead(0), Does.Contain("本店"))
        strHead = lstHead(0)
        Return dtbLine
    End Function

    <Test>
    Public Sub 売上伝票の明細だけを表示する()
        subExec("DELETE FROM URTZM", "INSERT INTO URTZM (KAISYA, S_DATE, TENPO, KUBN, REGNO, DENP, GYO, HINBAN, KOSU, KINGAKU) VALUES " & _
                "(1, 20261201, 3, 1, 2, 100, 2, 'B', 1, 500), (1, 20261201, 3, 1, 2, 100, 1, 'A', 2, 300), " & _
                "(1, 20261201, 3, 1, 2, 101, 1, 'C', 9, 900)")
        Dim dtbLine As DataTable = FncDetail(New FrmSK_DENP_DISP.mFrmSK_DENP_DISP With { _
            .gintInDenpNo = 34, .gintInSdate = 20261201, .gintInTenpo = 3, .gintInKubn = 1, .gintInREGNO = 2, .gintInDenp = 100})

        Assert.That(dtbLine.Rows.Count, [Is].EqualTo(2))
        Assert.That(dtbLine.Rows(0)("品番"), [Is].EqualTo("A"))
        Assert.That(dtbLine.Rows(1)("金額"), [Is].EqualTo(500))
    End Sub

    <Test>
    Public Sub 移動伝票の明細だけを表示する()
        ' Only the row with SEQ 5 and KUBN 1 matches, because Y has another SEQ and Z another
        ' KUBN; the header shows the 連番 and no 伝票番号.
        subExec("DELETE FROM IDOTZ", "INSERT INTO IDOTZ (KAISYA, S_DATE, TENPO, SEQ, GYO, KUBN, DENP, HINBAN, KOSU) VALUES " & _
                "(1, 20261201, 3, 5, 1, 1, 50, 'X', 4), (1, 20261201, 3, 6, 1, 1, 51, 'Y', 8), (1, 20261201, 3, 5, 1, 3, 52, 'Z', 1)")
        Dim strHead As String = ""
        Dim dtbLine As DataTable = FncDetail(New FrmSK_DENP_DISP.mFrmSK_DENP_DISP With { _
            .gintInDenpNo = 38, .gintInSdate = 20261201, .gintInTenpo = 3, .gintInSEQ = 5, .gintInKubn = 1}, strHead)

        Assert.That(strHead, Does.Contain("連番 5").And.Not.Contain("伝票番号"))

        Assert.That(dtbLine.Rows.Count, [Is].EqualTo(1))
        Assert.That(dtbLine.Rows(0)("品番"), [Is].EqualTo("X"))
        Assert.That(dtbLine.Rows(0)("数量"), [Is].EqualTo(4))
    End Sub

End Class
