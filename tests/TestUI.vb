'テスト用: 画面を動かし、開いたダイアログ (MsgBox を含む) を閉じる
Public Module TestUI

    Public Sub subEvents()
        ' Five passes let queued messages, such as pending timer ticks, be handled before
        ' returning.
        For intI As Integer = 1 To 5
            Application.DoEvents()
        Next
    End Sub

    'コントロールの保護されたメソッド (OnKeyDown, OnSelectionChangeCommitted など) を呼び、ユーザー操作の代わりとする
    Public Function FncOn(ByVal ctlTarget As Control, ByVal strMethod As String, ByVal ParamArray objArgs() As Object) As Object
        ' The lookup finds inherited protected methods but not public ones. A name that is
        ' overloaded or absent makes this throw.
        Return ctlTarget.GetType().GetMethod(strMethod, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance) _
                        .Invoke(ctlTarget, objArgs)
    End Function

    'キーを押す: 画面のコマンドキー処理 (ProcessCmdKey) へ、使わなければコントロールの KeyDown へ渡す
    Public Sub subKey(ByVal ctlTarget As Control, ByVal keyData As Keys)
        ' A True result means the key was used as a command key, so KeyDown is not raised.
        If CBool(FncOn(ctlTarget, "ProcessCmdKey", New Message, keyData)) Then Exit Sub
        FncOn(ctlTarget, "OnKeyDown", New KeyEventArgs(keyData))
    End Sub

    'MsgBox の本文 (Mono の MessageBoxForm の内部の値)
    Public Function FncMsgText(ByVal frmDialog As Form) As String
        Dim objField = frmDialog.GetType().GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
        If objField Is Nothing Then Return frmDialog.Text
        Return CStr(objField.GetValue(frmDialog))
    End Function

    '処理の間に開いたモーダル画面を、開くたびに subHandle へ渡す (既定は閉じるだけ)。開いた画面の本文を返す
    Public Function FncDialogs(ByVal subAction As Action, Optional ByVal subHandle As Action(Of Form) = Nothing) As List(Of String)
        Dim lstText As New List(Of String)
        Dim lstSeen As New List(Of Form)
        ' A forms timer ticks on the UI thread, even inside a modal dialog's message loop. This is
        ' how dialogs get handled while subAction is blocked in them.
        Dim tmrClose As New Timer With {.Interval = 50}
        AddHandler tmrClose.Tick, _
            Sub()
                ' The forms are copied first because closing one changes the collection. lstSeen
                ' stops a dialog that stays open from being reported again.
                For Each frmOpen As Form In Application.OpenForms.Cast(Of Form).ToList()
                    If frmOpen.Modal AndAlso frmOpen.Visible AndAlso Not lstSeen.Contains(frmOpen) Then
                        lstSeen.Add(frmOpen)
                        lstText.Add(FncMsgText(frmOpen))
                        If subHandle Is Nothing Then frmOpen.Close() Else subHandle(frmOpen)
                    End If
                Next
            End Sub
        tmrClose.Start()
        Try
            subAction()
            subEvents()
        Finally
            ' This stops the timer from touching forms in later tests, even when subAction throws.
            tmrClose.Stop()
            tmrClose.Dispose()
        End Try
        Return lstText
    End Function

End Module
