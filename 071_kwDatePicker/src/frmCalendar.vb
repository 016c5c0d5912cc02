' A drop-down form wrapping a month calendar that reports back to its creator only through events.
' Picking a date raises Date_Changed, while deactivation or Escape raises Lost_Focus; the form
' never closes itself, so hiding it is left to the listener.
Public Partial Class frmCalendar

    Public Event Date_Changed(ByVal newDate As Date)
    Public Event Lost_Focus()

    '------------------------------------------------------------------------------------------------------------------------
    Public Sub New(ByVal thisDate As Date)
        InitializeComponent()
        ' Setting both ends to the same date makes a one-day selection on open.
        calMain.SelectionStart = thisDate
        calMain.SelectionEnd = thisDate
    End Sub

    '------------------------------------------------------------------------------------------------------------------------
    Private Sub frmCalendar_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' Only shrinks the form to the calendar's width, never widens it.
        If calMain.Width < Me.Width Then Me.Width = calMain.Width
    End Sub

    '------------------------------------------------------------------------------------------------------------------------
    Private Sub frmCalendar_Deactivate(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Deactivate
        RaiseEvent Lost_Focus()
    End Sub

    '------------------------------------------------------------------------------------------------------------------------
    Private Sub calMain_DateSelected(ByVal sender As Object, ByVal e As System.Windows.Forms.DateRangeEventArgs) Handles calMain.DateSelected
        ' Only the range start is reported, so the end of a multi-day selection is dropped.
        RaiseEvent Date_Changed(e.Start)
    End Sub

    '------------------------------------------------------------------------------------------------------------------------
    Private Sub calMain_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles calMain.KeyDown
        ' Escape raises the same event as deactivation, so the listener handles both alike.
        If e.KeyCode = Windows.Forms.Keys.Escape Then RaiseEvent Lost_Focus()
    End Sub

End Class
