'カレンダー画面: 選んだ日付を mdtmOutDate に返す (クリック・Enter で選択、Esc で取消)
Public Class mFrmMCalender
    Inherits Form

    ''' <summary>
    ''' With one selectable day, the start and end of the selection are the same date, so reading
    ''' the end gives the chosen day.
    ''' </summary>
    Friend WithEvents mclMCalender1 As New MonthCalendar With {.MaxSelectionCount = 1}
    ''' <summary>
    ''' This stays False when the form is closed with Escape or the close box, so callers should
    ''' check it before reading mdtmOutDate.
    ''' </summary>
    Public mblnOutFlag As Boolean = False
    Public mdtmOutDate As Date

    Public Sub New()
        Text = "カレンダー"
        StartPosition = FormStartPosition.Manual
        FormBorderStyle = FormBorderStyle.FixedToolWindow
        Controls.Add(mclMCalender1)
        ClientSize = mclMCalender1.Size
    End Sub

    Private Sub mclMCalender1_DateSelected(ByVal sender As Object, ByVal e As DateRangeEventArgs) Handles mclMCalender1.DateSelected
        Call subOut(e.End)
    End Sub

    ''' <summary>
    ''' Returning True marks Enter and Escape as handled, so the calendar does not process them as
    ''' well.
    ''' </summary>
    Protected Overrides Function ProcessCmdKey(ByRef msg As Message, ByVal keyData As Keys) As Boolean
        Select Case keyData
            Case Keys.Enter
                Call subOut(mclMCalender1.SelectionEnd)
                Return True
            Case Keys.Escape
                Close()
                Return True
        End Select
        Return MyBase.ProcessCmdKey(msg, keyData)
    End Function

    Private Sub subOut(ByVal dtmDate As Date)
        mdtmOutDate = dtmDate
        mblnOutFlag = True
        Close()
    End Sub

End Class
