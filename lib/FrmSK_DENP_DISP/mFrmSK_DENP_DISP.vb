Imports System.Data.OracleClient

'伝票明細表示画面: 検索で選んだ伝票の見出しと明細を表示する (F1・Esc で閉じる)
Public Class mFrmSK_DENP_DISP
    Inherits Form

    ''' <summary>
    ''' These public fields are set by the caller before the form is shown; FncName looks names up
    ''' in gdtbTENPO and gdtbSIIRE, so those two tables need a one-column primary key.
    ''' </summary>
    Public mcnnMate As OracleConnection          'DB接続
    Public gobjCommDB As clsCommDB.mclsCommDB    '共通クラス
    Public gdtbTENPO As DataTable                '名称用マスタの写し
    Public gdtbSIIRE As DataTable
    Public gdtbTANTO As DataTable
    Public gdtbBUMON As DataTable
    Public gdtbSNAME As DataTable

    Public gintInMode As Integer                 '1:参照
    Public gintInKaisya As Integer               '会社
    ''' <summary>
    ''' The slip number decides which table OnLoad reads and which of the key fields below are used.
    ''' </summary>
    Public gintInDenpNo As Integer               '33:発注 34:売上 36:仕入 38:移動 39:棚卸 40:売掛入金 41:買掛支払
    ''' <summary>
    ''' Only some of these keys are used for each slip type; for example, 39 uses no date but uses
    ''' gintInHtno, and 38 uses gintInSEQ instead of the slip number.
    ''' </summary>
    Public gintInSdate As Integer                '--- 伝票のキー
    Public gintInTenpo As Integer
    Public gintInKubn As Integer
    Public gintInSiire As Integer
    Public gintInDenp As Integer
    Public gintInREGNO As Integer
    Public gintInSEQ As Integer
    Public gintInHtno As Integer

    Private ReadOnly lblHead As New Label With {.Dock = DockStyle.Top, .Height = 40}
    Private ReadOnly dgvLine As New DataGridView With {.Dock = DockStyle.Fill, .ReadOnly = True, .AllowUserToAddRows = False, _
                                                       .RowHeadersVisible = False}

    Public Sub New()
        Text = "伝票明細"
        Size = New Size(640, 480)
        StartPosition = FormStartPosition.CenterParent
        ' The grid is added before the label because docking works from the last-added control
        ' back; this way the label takes the top strip and the Fill grid gets only the space left
        ' below it.
        Controls.Add(dgvLine)
        Controls.Add(lblHead)
    End Sub

    Protected Overrides Sub OnLoad(ByVal e As EventArgs)
        MyBase.OnLoad(e)
        Dim strSQL As String = ""
        Dim objValues() As Object = {}

        ' Each case picks the line table, its key columns and its sort order; objValues lists the
        ' values in :P0, :P1 … order, because FncSQL_DataTable names each parameter by its
        ' position in the array.
        Select Case gintInDenpNo
            Case 33
                strSQL = "SELECT GYO AS 行, HINBAN AS 品番, KOSU AS 発注数, SIKOSU AS 仕入数 FROM HACYU WHERE KAISYA = :P0 AND DELDATE = 0" & _
                         " AND S_DATE = :P1 AND TENPO = :P2 AND KUBN = :P3 AND SIIRE = :P4 AND DENP = :P5 ORDER BY GYO"
                objValues = {gintInKaisya, gintInSdate, gintInTenpo, gintInKubn, gintInSiire, gintInDenp}
            Case 34
                strSQL = "SELECT GYO AS 行, HINBAN AS 品番, KOSU AS 数量, KINGAKU AS 金額 FROM URTZM WHERE KAISYA = :P0 AND DELDATE = 0" & _
                         " AND S_DATE = :P1 AND TENPO = :P2 AND KUBN = :P3 AND REGNO = :P4 AND DENP = :P5 ORDER BY GYO"
                objValues = {gintInKaisya, gintInSdate, gintInTenpo, gintInKubn, gintInREGNO, gintInDenp}
            Case 36
                strSQL = "SELECT GYO AS 行, HINBAN AS 品番, KOSU AS 数量, KINGAKU AS 金額 FROM SITZM WHERE KAISYA = :P0 AND DELDATE = 0" & _
                         " AND S_DATE = :P1 AND TENPO = :P2 AND KUBN = :P3 AND SIIRE = :P4 AND DENP = :P5 AND SEQ = :P6 ORDER BY GYO"
                objValues = {gintInKaisya, gintInSdate, gintInTenpo, gintInKubn, gintInSiire, gintInDenp, gintInSEQ}
            Case 38
                ' Moves are keyed by the sequence number instead of a slip number, and only rows
                ' with BGYO 0 are read.
                strSQL = "SELECT GYO AS 行, HINBAN AS 品番, KOSU AS 数量 FROM IDOTZ WHERE KAISYA = :P0 AND DELDATE = 0 AND BGYO = 0" & _
                         " AND S_DATE = :P1 AND TENPO = :P2 AND SEQ = :P3 AND KUBN = :P4 ORDER BY GYO"
                objValues = {gintInKaisya, gintInSdate, gintInTenpo, gintInSEQ, gintInKubn}
            Case 39
                strSQL = "SELECT GYO AS 行, HINBAN AS 品番, KOSU AS 数量 FROM TNATZ WHERE KAISYA = :P0 AND DELDATE = 0 AND BGYO = 0" & _
                         " AND TENPO = :P1 AND HTNO = :P2 AND SEQ = :P3 AND KUBN = :P4 ORDER BY GYO"
                objValues = {gintInKaisya, gintInTenpo, gintInHtno, gintInSEQ, gintInKubn}
            Case 40
                strSQL = "SELECT GYO AS 行, DATA1 AS 入金金額 FROM URTZT WHERE KAISYA = :P0 AND DELDATE = 0" & _
                         " AND S_DATE = :P1 AND TENPO = :P2 AND KUBN = :P3 AND DENP = :P4 ORDER BY GYO"
                objValues = {gintInKaisya, gintInSdate, gintInTenpo, gintInKubn, gintInDenp}
            Case 41
                strSQL = "SELECT KUBN AS 区分, SKEI AS 支払金額, TESURYO AS 手数料 FROM SITZT WHERE KAISYA = :P0 AND DELDATE = 0" & _
                         " AND S_DATE = :P1 AND TENPO = :P2 AND SEQ = :P3 AND DENP = :P4 AND KUBN BETWEEN 30 AND 39 ORDER BY KUBN"
                objValues = {gintInKaisya, gintInSdate, gintInTenpo, gintInSEQ, gintInDenp}
        End Select

        ' The date mask splits eight digits into 4/2/2 with slashes, so 12345678 would show as
        ' 1234/56/78; FncName gives an empty name when the store is not in the table.
        lblHead.Text = "処理日付 " & Format(gintInSdate, "0000/00/00") & "   店舗 " & gintInTenpo & " " & FncName(gdtbTENPO, gintInTenpo)
        If gintInDenpNo = 38 Then       '移動は伝票番号でなく連番で渡される
            lblHead.Text &= "   連番 " & gintInSEQ
        Else
            lblHead.Text &= "   伝票番号 " & gintInDenp
        End If
        ' Only orders and purchases are keyed by supplier, so only they show a supplier line.
        If gintInDenpNo = 33 OrElse gintInDenpNo = 36 Then
            lblHead.Text &= vbCrLf & "仕入先 " & gintInSiire & " " & FncName(gdtbSIIRE, gintInSiire)
        End If
        ' The grid's column headers come from the Japanese aliases in the chosen query.
        dgvLine.DataSource = gobjCommDB.FncSQL_DataTable(mcnnMate, strSQL, objValues)
    End Sub

    Protected Overrides Function ProcessCmdKey(ByRef msg As Message, ByVal keyData As Keys) As Boolean
        ' Returning True keeps F1 and Escape from reaching the grid after the form has been
        ' closed.
        If keyData = Keys.F1 OrElse keyData = Keys.Escape Then
            Close()
            Return True
        End If
        Return MyBase.ProcessCmdKey(msg, keyData)
    End Function

    Private Function FncName(ByVal dtbMaster As DataTable, ByVal intCD As Integer) As String
        ' Rows.Find searches the table's primary key, so the table must have a one-column key such
        ' as the CD key built by subIndex.
        Dim drwName As DataRow = dtbMaster.Rows.Find(intCD)
        If drwName Is Nothing Then Return ""
        Return CStr(drwName("NM"))
    End Function

End Class
