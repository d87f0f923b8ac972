Imports System.Globalization

'入力用テキストボックス: 離れるときに文字数・数値・日付を確かめる
Public Class NnsTextBox
    Inherits TextBox

    Public Enum CHAR_MODE
        指定無し = 0
    End Enum

    ''' <summary>
    ''' The mode selects which check FncCheck runs when focus leaves the box.
    ''' </summary>
    Public Enum USE_MODE
        文字 = 0
        数値 = 1
        日付 = 2
    End Enum

    '全ボックス共通: False の間は離れるときの確認をしない (中止・終了キーの上)
    Public Shared NnsExitCheckSh As Boolean = True

    Public Property NnsCharMode As CHAR_MODE
    Public Property NnsDecimal As Integer                  '小数桁数
    Public Property NnsDefault As String = ""
    ''' <summary>
    ''' This is recomputed on each checked focus loss, and it is True after a failed check.
    ''' </summary>
    Public Property NnsErrValue As Boolean                 '確認エラー
    Public Property NnsExitCheck As Boolean = True         '離れるときに確認する
    Public Property NnsFormat As String = ""
    ''' <summary>
    ''' Half-width characters count as 1 byte and full-width as 2, so a limit of 10 allows 5
    ''' full-width characters.
    ''' </summary>
    Public Property NnsMaxByte As Integer = 32767          '文字のバイト数 (Shift_JIS)
    ''' <summary>
    ''' The inclusive range is used only in numeric mode; with both bounds at their default of 0,
    ''' only zero or an empty box passes.
    ''' </summary>
    Public Property NnsMaxValue As Decimal
    Public Property NnsMinValue As Decimal
    Public Property NnsMode As USE_MODE
    Public Property NnsMsg As String = ""                  'エラーメッセージ
    Public Property NnsNextFocus As Boolean                'Enter で次へ
    Public Property NnsOnlyChar As String = ""
    Public Property NnsSelAll As Boolean                   '入るときに全選択
    Public Property Nnsﾏｲﾅｽ As Boolean

    Protected Overrides Sub OnEnter(ByVal e As EventArgs)
        MyBase.OnEnter(e)
        If NnsSelAll Then SelectAll()
    End Sub

    Protected Overrides Sub OnKeyDown(ByVal e As KeyEventArgs)
        MyBase.OnKeyDown(e)
        ' SuppressKeyPress keeps the Enter key from reaching the box itself, and the focus then
        ' moves forward through tab stops, including nested controls, wrapping at the end.
        If e.KeyCode = Keys.Enter AndAlso NnsNextFocus Then
            e.SuppressKeyPress = True
            FindForm().SelectNextControl(Me, True, True, True, True)
        End If
    End Sub

    Protected Overrides Sub OnLostFocus(ByVal e As EventArgs)
        ' The check runs only while both the box's own flag and the shared flag are True.
        If NnsExitCheck AndAlso NnsExitCheckSh Then
            NnsErrValue = Not FncCheck()
            If NnsErrValue Then
                MsgBox(NnsMsg)
                ' Focus is queued with BeginInvoke so that it runs after the current focus change
                ' has finished, returning the caret to this box.
                BeginInvoke(New MethodInvoker(Sub() Focus()))
            End If
        End If
        ' The base call comes after the check, so LostFocus handlers already see the new
        ' NnsErrValue.
        MyBase.OnLostFocus(e)
    End Sub

    '==================================================
    ' 機能：入力値の確認 (日付は yyyy/MM/dd に整える)
    '==================================================
    Private Function FncCheck() As Boolean
        Select Case NnsMode
            Case USE_MODE.数値
                Dim decValue As Decimal
                ' An empty box passes in numeric mode; in date mode it fails, because the parse
                ' below rejects it.
                If Text = "" Then Return True
                ' With NnsDecimal 0 only an optional sign and digits are accepted, so "12.5"
                ' fails; otherwise the decimal point and "," group separators are allowed. The
                ' number of decimal places is not checked.
                Return Decimal.TryParse(Text, If(NnsDecimal = 0, NumberStyles.Integer, NumberStyles.Number), _
                                        CultureInfo.InvariantCulture, decValue) _
                       AndAlso decValue >= NnsMinValue AndAlso decValue <= NnsMaxValue
            Case USE_MODE.日付
                Dim dtmDate As Date
                ' These two fixed texts pass unchanged without being parsed as dates.
                If Text = "0000/00/00" OrElse Text = "9999/99/99" Then Return True
                ' This accepts eight digits with no slashes, or slashed text with a one- or
                ' two-digit month and day.
                If Not Date.TryParseExact(Text, {"yyyy/M/d", "yyyyMMdd"}, CultureInfo.InvariantCulture, _
                                          DateTimeStyles.None, dtmDate) Then Return False
                ' Valid input is rewritten with a four-digit year and two-digit month and day, so
                ' the Text the caller reads is always in one form.
                Text = dtmDate.ToString("yyyy/MM/dd", CultureInfo.InvariantCulture)
                Return True
            Case Else
                ' Text mode and any other mode compare the Shift_JIS byte count with NnsMaxByte.
                Return System.Text.Encoding.GetEncoding("Shift_JIS").GetByteCount(Text) <= NnsMaxByte
        End Select
    End Function

End Class
