'ファンクションキーパネル: メッセージ・プログレスバー・F1～F24 のキー
Public Class cntFkeyPanel86
    Inherits UserControl

    ''' <summary>
    ''' The event is raised only for keys marked usable, and it carries the key number 1 to 24.
    ''' </summary>
    Public Event cntFkey_Down(ByVal e As Integer)                       'キー押下
    Public Event cntFkey_Mouse(ByVal e As Boolean, ByVal intI As Integer) 'True:キーに入った False:出た

    ''' <summary>
    ''' Each array has 25 elements so that the index equals the F-key number; element 0 is not used
    ''' by the buttons.
    ''' </summary>
    Public mcntFPintF_FUNC(24) As Boolean        '使用可
    Public mcntFPstrL_NAME(24) As String         'キー名 (F1)
    Public mcntFPstrB_NAME(24) As String         'キーの表示名
    Public mcntFPcolBColor(24) As Color          '背景色
    Public mcntFPcolFColor(24) As Color          '文字色
    Public mcntFPstrMsg As String = ""           'メッセージ
    ''' <summary>
    ''' Element 0 holds the maximum and element 1 the current value; cntsubFP_Disp(6) clamps both.
    ''' </summary>
    Public mcntFPintPbar(1) As Integer           'プログレスバー (0:最大 1:現在)

    Private ReadOnly mbtnKey(24) As Button
    Private ReadOnly mlblMsg As New Label
    Private ReadOnly mpgbBar As New ProgressBar

    Public Sub New()
        Size = New Size(788, 92)
        mlblMsg.SetBounds(2, 0, 784, 20)
        mpgbBar.SetBounds(2, 22, 784, 14)
        Controls.Add(mlblMsg)
        Controls.Add(mpgbBar)
        For intI As Integer = 1 To 24
            mbtnKey(intI) = New Button With {.Tag = intI, .TabStop = False}
            ' Keys are laid out 12 to a row, 65 px apart; key 13 gives column 0 and row 1, so it
            ' is placed at x 2, y 65.
            mbtnKey(intI).SetBounds(2 + ((intI - 1) Mod 12) * 65, 38 + ((intI - 1) \ 12) * 27, 64, 26)
            ' The Tag holds the key number, and clicks go through cntFkey_Down_Chk so that
            ' unusable keys raise nothing.
            AddHandler mbtnKey(intI).Click, Sub(sender, e) cntFkey_Down_Chk(CInt(sender.Tag))
            AddHandler mbtnKey(intI).MouseEnter, Sub(sender, e) RaiseEvent cntFkey_Mouse(True, CInt(sender.Tag))
            AddHandler mbtnKey(intI).MouseLeave, Sub(sender, e) RaiseEvent cntFkey_Mouse(False, CInt(sender.Tag))
            Controls.Add(mbtnKey(intI))
        Next
        mcntFP_Init()
    End Sub

    '==================================================
    ' 機能：全キーを未使用に戻し、表示を消す
    '==================================================
    Public Sub mcntFP_Init()
        ' ReDim without Preserve resets every key to unusable, with no names and empty colours.
        ReDim mcntFPintF_FUNC(24), mcntFPstrL_NAME(24), mcntFPstrB_NAME(24), mcntFPcolBColor(24), mcntFPcolFColor(24)
        mcntFPstrMsg = ""
        ReDim mcntFPintPbar(1)
        ' After changing the arrays, callers must call cntsubFP_Disp with the matching mode; the
        ' screen does not follow the arrays by itself.
        cntsubFP_Disp(1)
        cntsubFP_Disp(5)
        cntsubFP_Disp(6)
    End Sub

    '==================================================
    ' 機能：表示 (1:キー 5:メッセージ 6:プログレスバー)
    '==================================================
    Public Sub cntsubFP_Disp(ByVal intMode As Integer)
        Select Case intMode
            Case 1
                For intI As Integer = 1 To 24
                    With mbtnKey(intI)
                        .Text = mcntFPstrL_NAME(intI) & " " & mcntFPstrB_NAME(intI)
                        .Enabled = mcntFPintF_FUNC(intI)
                        .BackColor = mcntFPcolBColor(intI)
                        .ForeColor = mcntFPcolFColor(intI)
                    End With
                Next
            Case 5
                mlblMsg.Text = mcntFPstrMsg
            Case 6
                ' Maximum is set before Value so that the clamp uses the new maximum; a maximum of
                ' 100 with a current value of 120 shows 100, and negative values become 0.
                mpgbBar.Maximum = Math.Max(mcntFPintPbar(0), 0)
                mpgbBar.Value = Math.Min(Math.Max(mcntFPintPbar(1), 0), mpgbBar.Maximum)
        End Select
        ' Update repaints at once, so the message and the bar stay visible even while the caller
        ' keeps the UI thread busy.
        Update()
    End Sub

    '==================================================
    ' 機能：使用可のキーなら押下を知らせる
    '==================================================
    Public Sub cntFkey_Down_Chk(ByVal intKey As Integer)
        If mcntFPintF_FUNC(intKey) Then RaiseEvent cntFkey_Down(intKey)
    End Sub

End Class
