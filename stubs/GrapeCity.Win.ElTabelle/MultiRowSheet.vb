'スタンドイン: 他社製の複数行グリッド MultiRowSheet の代わり。WinForms の DataGridView の上で、
'1 レコード (MRow) をテンプレートの行数ぶんのグリッド行で表す。
'テンプレートはこのスタンドイン独自の文字列: 1 行に 1 セルを「キー,列,行,幅,見出し」で書く (' で始まる行は注釈)。
Imports System.IO

Public Class MultiRowSheet
    Inherits DataGridView

    Public Shadows Event KeyDown As KeyEventHandler
    Public Shadows Event CellClick(ByVal sender As Object, ByVal e As MClickEventArgs)
    Public Shadows Event CellDoubleClick(ByVal sender As Object, ByVal e As MClickEventArgs)
    Public Event CellNotify(ByVal sender As Object, ByVal e As MCellNotifyEventArgs)   'ボタンセルの押下

    ''' <summary>
    ''' In this stub, ActiveBorder, SelectionType and VScrollUnit are only stored and never read, so
    ''' setting them changes nothing on screen, unlike the library, where they shape the active cell
    ''' and the selection.
    ''' </summary>
    Public Property ActiveBorder As BorderLine
    Public Property AlternateMRowColor As Boolean
    Public Property MRowColorPattern As Color() = {Color.White}
    Public Shadows Property ProcessTabKey As Boolean
    Public Property SelectionType As SelectionType
    Public Property VScrollUnit As VScrollUnit
    Public Property AllowUserToAddMRows As Boolean
    Public ReadOnly Property ColumnHeaders As ColumnHeaders
    Public ReadOnly Property RowHeaders As New RowHeaders
    Public ReadOnly Property RowFooters As New RowFooters

    Friend mdicCaption As New Dictionary(Of Point, String)         '見出し (列, 行)
    Private mdicCell As New Dictionary(Of String, Point)           'セルのキー → (列, 行)
    Private mintRows As Integer = 1                                '1 レコードの行数
    Private mobjData As TemplateData

    Public Sub New()
        ColumnHeaders = New ColumnHeaders(Me)
        AllowUserToAddRows = False
        AllowUserToDeleteRows = False
        [ReadOnly] = True
        RowHeadersVisible = False
        MultiSelect = False
        ColumnHeadersHeight = 40
        ColumnHeadersDefaultCellStyle.WrapMode = DataGridViewTriState.True
    End Sub

    '==================================================
    ' 機能：テンプレート (列・セルのキー・見出し)
    '==================================================
    Public Property Data As TemplateData
        Get
            Return mobjData
        End Get
        Set(ByVal value As TemplateData)
            mobjData = value
            Rows.Clear()
            Columns.Clear()
            mdicCell.Clear()
            mdicCaption.Clear()
            mintRows = 1
            For Each strLine As String In value.mstrText.Split({vbCr, vbLf}, StringSplitOptions.RemoveEmptyEntries)
                If strLine.Trim = "" OrElse strLine.StartsWith("'") Then Continue For
                Dim astrItem() As String = strLine.Split(","c)
                Dim ptCell As New Point(CInt(astrItem(1)), CInt(astrItem(2)))
                mdicCell(astrItem(0).Trim) = ptCell
                mdicCaption(ptCell) = astrItem(4)
                mintRows = Math.Max(mintRows, ptCell.Y + 1)
                Do While Columns.Count <= ptCell.X
                    Columns.Add(New DataGridViewTextBoxColumn With {.SortMode = DataGridViewColumnSortMode.NotSortable})
                Loop
                Columns(ptCell.X).Width = Math.Max(Columns(ptCell.X).Width, CInt(astrItem(3)))
                subHeader_Disp(ptCell.X)
            Next
        End Set
    End Property

    Public Sub LoadTemplate(ByVal strPath As String)
        Data = New TemplateData(File.ReadAllText(strPath))
    End Sub

    Friend Sub subHeader_Disp(ByVal intColumn As Integer)
        Dim lstCaption As New List(Of String)
        For intRow As Integer = 0 To mintRows - 1
            Dim strCaption As String = ""
            mdicCaption.TryGetValue(New Point(intColumn, intRow), strCaption)
            lstCaption.Add(strCaption)
        Next
        Columns(intColumn).HeaderText = String.Join(vbLf, lstCaption)
    End Sub

    '==================================================
    ' 機能：レコード数 (0 で全消去)
    '==================================================
    Public Property MaxMRows As Integer
        Get
            Return RowCount \ mintRows
        End Get
        Set(ByVal value As Integer)
            If value = 0 Then
                Rows.Clear()
                Exit Property
            End If
            Dim intOld As Integer = RowCount
            RowCount = value * mintRows
            For intRow As Integer = intOld To RowCount - 1
                Rows(intRow).DefaultCellStyle.BackColor = _
                    If(AlternateMRowColor, MRowColorPattern((intRow \ mintRows) Mod MRowColorPattern.Length), MRowColorPattern(0))
            Next
        End Set
    End Property

    '行の追加を許す間は、書込んだレコードまで行を増やす
    Default Public Overloads ReadOnly Property Item(ByVal intMRow As Integer, ByVal strKey As String) As Cell
        Get
            If AllowUserToAddMRows AndAlso intMRow >= MaxMRows Then MaxMRows = intMRow + 1
            Dim ptCell As Point = mdicCell(strKey)
            Return New Cell(Me, intMRow * mintRows + ptCell.Y, ptCell.X)
        End Get
    End Property

    Public ReadOnly Property ActiveMRowIndex As Integer
        Get
            If CurrentCell Is Nothing Then Return -1
            Return CurrentCell.RowIndex \ mintRows
        End Get
    End Property

    Public ReadOnly Property ActiveCellKey As String
        Get
            If CurrentCell Is Nothing Then Return ""
            Return FncKey(FncPosition(CurrentCell.RowIndex, CurrentCell.ColumnIndex))
        End Get
    End Property

    Public Property ActivePosition As MPosition
        Get
            If CurrentCell Is Nothing Then Return Nothing
            Return FncPosition(CurrentCell.RowIndex, CurrentCell.ColumnIndex)
        End Get
        Set(ByVal value As MPosition)
            CurrentCell = Rows(value.MRow * mintRows + value.Row).Cells(value.Column)
        End Set
    End Property

    Private Function FncPosition(ByVal intGridRow As Integer, ByVal intColumn As Integer) As MPosition
        Return New MPosition(intGridRow \ mintRows, intColumn, intGridRow Mod mintRows)
    End Function

    Private Function FncKey(ByVal objPosition As MPosition) As String
        For Each kvCell As KeyValuePair(Of String, Point) In mdicCell
            If kvCell.Value = New Point(objPosition.Column, objPosition.Row) Then Return kvCell.Key
        Next
        Return ""
    End Function

    '==================================================
    ' イベント
    '==================================================
    Protected Overrides Sub OnKeyDown(ByVal e As KeyEventArgs)
        RaiseEvent KeyDown(Me, e)
        If Not e.Handled Then MyBase.OnKeyDown(e)
    End Sub

    Protected Overrides Function ProcessDialogKey(ByVal keyData As Keys) As Boolean
        If keyData = Keys.Enter Then
            OnKeyDown(New KeyEventArgs(keyData))
            Return True
        End If
        Return MyBase.ProcessDialogKey(keyData)
    End Function

    Protected Overrides Sub OnCellClick(ByVal e As DataGridViewCellEventArgs)
        MyBase.OnCellClick(e)
        If e.RowIndex >= 0 Then RaiseEvent CellClick(Me, New MClickEventArgs(FncPosition(e.RowIndex, e.ColumnIndex)))
    End Sub

    Protected Overrides Sub OnCellDoubleClick(ByVal e As DataGridViewCellEventArgs)
        MyBase.OnCellDoubleClick(e)
        If e.RowIndex >= 0 Then RaiseEvent CellDoubleClick(Me, New MClickEventArgs(FncPosition(e.RowIndex, e.ColumnIndex)))
    End Sub

    Protected Overrides Sub OnCellContentClick(ByVal e As DataGridViewCellEventArgs)
        MyBase.OnCellContentClick(e)
        If e.RowIndex >= 0 AndAlso TypeOf Rows(e.RowIndex).Cells(e.ColumnIndex) Is DataGridViewButtonCell Then
            RaiseEvent CellNotify(Me, New MCellNotifyEventArgs(FncPosition(e.RowIndex, e.ColumnIndex)))
        End If
    End Sub

End Class
