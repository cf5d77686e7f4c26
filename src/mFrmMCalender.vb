Option Strict Off
Option Explicit On

''' <summary>
''' Calendar dialog. It opens on the date set into mclMCalender1; choosing a day (Enter or a double
''' click) sets mblnOutFlag and mdtmOutDate and closes it, Esc closes it without a date.
''' </summary>
Public Class mFrmMCalender
    Inherits System.Windows.Forms.Form

    Public WithEvents mclMCalender1 As New MonthCalendar
    Public mblnOutFlag As Boolean
    Public mdtmOutDate As Date
    ''' <summary>The day chosen so far, written out under the calendar.</summary>
    Private ReadOnly mlblDate As New Label With {.Dock = DockStyle.Bottom, .TextAlign = ContentAlignment.MiddleCenter}

    Public Sub New()
        mclMCalender1.MaxSelectionCount = 1
        mclMCalender1.Location = New Point(8, 8)
        Controls.Add(mclMCalender1)
        Controls.Add(mlblDate)
        ClientSize = New Size(mclMCalender1.Width + 16, mclMCalender1.Height + 16 + mlblDate.Height)
        FormBorderStyle = FormBorderStyle.FixedDialog
        StartPosition = FormStartPosition.CenterScreen
        MaximizeBox = False
        MinimizeBox = False
        KeyPreview = True
    End Sub

    Private Sub mFrmMCalender_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles Me.KeyDown
        Select Case e.KeyCode
            Case Keys.Enter
                subDate_Set()
            Case Keys.Escape
                Close()
        End Select
    End Sub

    Private Sub mclMCalender1_DateChanged(ByVal sender As Object, ByVal e As EventArgs) Handles mclMCalender1.DateChanged, MyBase.Shown
        mlblDate.Text = Format(mclMCalender1.SelectionEnd, "yyyy/MM/dd")
    End Sub

    Private Sub mclMCalender1_DoubleClick(ByVal sender As Object, ByVal e As MouseEventArgs) Handles mclMCalender1.MouseDown
        If e.Clicks >= 2 Then subDate_Set()
    End Sub

    Private Sub subDate_Set()
        mdtmOutDate = mclMCalender1.SelectionEnd
        mblnOutFlag = True
        Close()
    End Sub

End Class
