Imports System.Data.OracleClient

'マスタ選択画面: 指定したマスタのコードと名称を一覧し、選んだ行を返す (Enter・ダブルクリックで選択、Esc で取消)
Public Class mfrmMASTER_GET
    Inherits Form

    '--- 入力
    Public mobjCmn As clsCommDB.mclsCommDB       '共通クラス
    Public mcnnMate As OracleConnection          'DB接続
    Public mintInKaisya As Integer               '会社
    ''' <summary>
    ''' Only 5 and 30 accept the Cond1 range, because only those cases set a range column in OnLoad.
    ''' </summary>
    Public mintInMaster As Integer               '3:店舗 5:部門 8:仕入先 13:名称 14:担当者 22:顧客(カード) 222:顧客(番号) 30:商品
    Public mintInMasterSub As Integer            '名称マスタの種別
    Public mblnInCond1_Flag As Boolean           '範囲条件 (部門の分類・商品のブランド)
    Public mstrInCond1_Name As String = ""
    Public mlngInCond1_From As Long
    Public mlngInCond1_To As Long
    Public mblnInCond2_Flag As Boolean
    Public mstrInCond2_Name As String = ""
    Public mlngInCond2_From As Long
    Public mlngInCond2_To As Long

    '--- 出力
    Public mblnOutFlag As Boolean                '選択した
    Public mlngOutCD As Long                     'コード
    Public mstrOutNM As String = ""              '名称
    ''' <summary>
    ''' This is filled only for products (30), from the HINBAN column.
    ''' </summary>
    Public mstrOutCD As String = ""              '品番 (商品)

    Private WithEvents dgvList As New DataGridView With {.Dock = DockStyle.Fill, .ReadOnly = True, .AllowUserToAddRows = False, _
                                                        .RowHeadersVisible = False, .SelectionMode = DataGridViewSelectionMode.FullRowSelect}
    Private ReadOnly lblCond As New Label With {.Dock = DockStyle.Top}

    Public Sub New()
        Text = "マスタ検索"
        Size = New Size(420, 480)
        StartPosition = FormStartPosition.CenterParent
        ' The grid is added before the label so that the top-docked label is laid out first and
        ' the grid fills the rest.
        Controls.Add(dgvList)
        Controls.Add(lblCond)
    End Sub

    Protected Overrides Sub OnLoad(ByVal e As EventArgs)
        MyBase.OnLoad(e)
        Dim strSQL As String = ""
        Dim strCond As String = ""
        ' The company is :P0, and each value added later becomes the next :P number.
        Dim lstValue As New List(Of Object) From {mintInKaisya}

        mblnOutFlag = False
        Select Case mintInMaster
            Case 3 : strSQL = "SELECT CD, NM FROM TENMF WHERE KAISYA = :P0"
            Case 5 : strSQL = "SELECT CD, NM FROM BUMMF WHERE KAISYA = :P0" : strCond = "BUNRUI"
            Case 8 : strSQL = "SELECT CD, NM FROM SIRMF WHERE KAISYA = :P0"
            ' For the name master, MAIN is bound as :P1 and SUB is returned as CD.
            Case 13 : strSQL = "SELECT SUB AS CD, NM FROM SNAMF WHERE KAISYA = :P0 AND MAIN = :P1" : lstValue.Add(mintInMasterSub)
            Case 14 : strSQL = "SELECT CD, NM FROM TANMF WHERE KAISYA = :P0"
            ' 22 lists customers by card code and 222 by customer number, both under the CD
            ' column.
            Case 22 : strSQL = "SELECT CCD AS CD, NM FROM KMF WHERE KAISYA = :P0"
            Case 222 : strSQL = "SELECT CD, NM FROM KMF WHERE KAISYA = :P0"
            ' Products are stored per store, so DISTINCT collapses rows that differ only by store.
            Case 30 : strSQL = "SELECT DISTINCT JAN AS CD, NM, HINBAN FROM SYOHN WHERE KAISYA = :P0" : strCond = "BRAND"
        End Select
        If mblnInCond1_Flag AndAlso strCond <> "" Then
            lblCond.Text = mstrInCond1_Name & " " & mlngInCond1_From & " ～ " & mlngInCond1_To
            ' Parameter numbers come from the list size; for departments the list holds only the
            ' company, so the range uses :P1 and :P2.
            strSQL &= " AND " & strCond & " BETWEEN :P" & lstValue.Count & " AND :P" & lstValue.Count + 1
            lstValue.Add(mlngInCond1_From)
            lstValue.Add(mlngInCond1_To)
        End If
        ' ORDER BY is added last so that it follows any range condition, and it sorts on the CD
        ' alias.
        dgvList.DataSource = mobjCmn.FncSQL_DataTable(mcnnMate, strSQL & " ORDER BY CD", lstValue.ToArray())
    End Sub

    Protected Overrides Function ProcessCmdKey(ByRef msg As Message, ByVal keyData As Keys) As Boolean
        Select Case keyData
            ' Enter is taken at form level, so it chooses the current row instead of moving the
            ' grid down.
            Case Keys.Enter
                subSelect()
                Return True
            Case Keys.Escape
                Close()
                Return True
        End Select
        Return MyBase.ProcessCmdKey(msg, keyData)
    End Function

    Private Sub dgvList_CellDoubleClick(ByVal sender As Object, ByVal e As DataGridViewCellEventArgs) Handles dgvList.CellDoubleClick
        ' RowIndex is -1 for the header row, so a double-click there chooses nothing.
        If e.RowIndex >= 0 Then subSelect()
    End Sub

    '==================================================
    ' 機能：選んだ行を返して閉じる
    '==================================================
    Private Sub subSelect()
        ' When the list is empty there is no current row, and the form stays open.
        If dgvList.CurrentRow Is Nothing Then Exit Sub
        ' The grid is bound to a DataTable, so each row's item is a DataRowView.
        Dim drvRow As DataRowView = CType(dgvList.CurrentRow.DataBoundItem, DataRowView)
        mlngOutCD = CLng(drvRow("CD"))
        mstrOutNM = CStr(drvRow("NM"))
        If mintInMaster = 30 Then mstrOutCD = CStr(drvRow("HINBAN"))
        ' The flag is set only after all outputs are filled and just before closing.
        mblnOutFlag = True
        Close()
    End Sub

End Class
