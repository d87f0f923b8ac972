Imports NUnit.Framework

''' <summary>
''' Each test shows a form with two boxes; leaving the first box runs its check, which reports
''' through the message "エラー".
''' </summary>
<TestFixture>
Public Class ControlTests

    Private mfrmHost As Form
    Private mtxtBox As NnsTextBox.NnsTextBox
    Private mtxtNext As NnsTextBox.NnsTextBox

    <SetUp>
    Public Sub subSetUp()
        mfrmHost = New Form
        mtxtBox = New NnsTextBox.NnsTextBox With {.NnsMsg = "エラー", .NnsNextFocus = True, .NnsSelAll = True}
        mtxtNext = New NnsTextBox.NnsTextBox With {.Top = 30}
        mfrmHost.Controls.AddRange({mtxtBox, mtxtNext})
        mfrmHost.Show()
        subEvents()
        NnsTextBox.NnsTextBox.NnsExitCheckSh = True
    End Sub

    <TearDown>
    Public Sub subTearDown()
        ' The check flag is Shared, so it is switched off while the form closes and the first box
        ' loses focus with possibly bad text, then switched back on for the next test.
        NnsTextBox.NnsTextBox.NnsExitCheckSh = False
        mfrmHost.Close()
        NnsTextBox.NnsTextBox.NnsExitCheckSh = True
    End Sub

    '値を入れて次のボックスへ移り、出たメッセージを返す
    Private Function FncLeave(ByVal strText As String) As List(Of String)
        ' Focus is moved and events pumped before the text is set, so that moving focus to the
        ' second box is a real leave that runs the check; FncDialogs returns the messages shown.
        mtxtBox.Focus()
        subEvents()
        mtxtBox.Text = strText
        Return FncDialogs(Sub() mtxtNext.Focus())
    End Function

    <Test>
    Public Sub 文字はShiftJISのバイト数で確かめる()
        ' Bytes count in Shift_JIS: "あいう" is 6 bytes and fails against 4, while "あab" is 2+1+1 = 4
        ' and passes.
        mtxtBox.NnsMaxByte = 4
        Assert.That(FncLeave("あいう"), [Is].EqualTo({"エラー"}))
        Assert.That(mtxtBox.NnsErrValue, [Is].True)
        Assert.That(FncLeave("あab"), [Is].Empty)
        Assert.That(mtxtBox.NnsErrValue, [Is].False)
    End Sub

    <Test>
    Public Sub 数値は数字と上下限で確かめる()
        mtxtBox.NnsMode = NnsTextBox.NnsTextBox.USE_MODE.数値
        mtxtBox.NnsMaxValue = 99999
        Assert.That(FncLeave("100000"), [Is].EqualTo({"エラー"}))
        ' Non-digits and a minus sign fail just as values over the maximum do, and 99999, equal to
        ' the maximum, passes.
        Assert.That(FncLeave("12a"), [Is].EqualTo({"エラー"}))
        Assert.That(FncLeave("-1"), [Is].EqualTo({"エラー"}))
        Assert.That(FncLeave("99999"), [Is].Empty)
        Assert.That(mtxtBox.NnsErrValue, [Is].False)
    End Sub

    <Test>
    Public Sub 日付は整えて表示し_日付でなければエラー()
        mtxtBox.NnsMode = NnsTextBox.NnsTextBox.USE_MODE.日付
        Assert.That(FncLeave("20260105"), [Is].Empty)
        Assert.That(mtxtBox.Text, [Is].EqualTo("2026/01/05"))
        Assert.That(FncLeave("2026/2/3"), [Is].Empty)
        Assert.That(mtxtBox.Text, [Is].EqualTo("2026/02/03"))
        Assert.That(FncLeave("9999/99/99"), [Is].Empty)
        ' February 30 does not exist, so the error flag is set and focus goes back to the box.
        Assert.That(FncLeave("2026/02/30"), [Is].EqualTo({"エラー"}))
        Assert.That(mtxtBox.NnsErrValue, [Is].True)
        subEvents()
        Assert.That(mtxtBox.Focused, [Is].True)
    End Sub

    <Test>
    Public Sub 共通の確認オフの間は確かめない()
        mtxtBox.NnsMaxByte = 1
        NnsTextBox.NnsTextBox.NnsExitCheckSh = False
        Assert.That(FncLeave("abc"), [Is].Empty)
        Assert.That(mtxtBox.NnsErrValue, [Is].False)
    End Sub

    <Test>
    Public Sub パネルは使用可のキーだけ知らせる()
        Dim objPanel As New cntFkeyPanel86.cntFkeyPanel86
        Dim lstKeys As New List(Of Integer)
        AddHandler objPanel.cntFkey_Down, Sub(intKey) lstKeys.Add(intKey)
        objPanel.mcntFPintF_FUNC(11) = True
        objPanel.cntsubFP_Disp(1)

        ' Only key 11 is enabled, so 12 raises no event; after mcntFP_Init key 11 is silent too,
        ' and the list stays {11}.
        objPanel.cntFkey_Down_Chk(11)
        objPanel.cntFkey_Down_Chk(12)
        Assert.That(lstKeys, [Is].EqualTo({11}))

        objPanel.mcntFP_Init()
        objPanel.cntFkey_Down_Chk(11)
        Assert.That(lstKeys, [Is].EqualTo({11}))
    End Sub

End Class
