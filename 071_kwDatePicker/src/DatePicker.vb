' Implements a date entry control that pairs a text box with a pop-up calendar form. Typed text is
' normalised into a date, or cleared, when the box loses focus. A calendar pick writes the backing
' value directly. Both paths compare the new value with initialValue to decide whether to raise
' ValueChanged, then make the new value the baseline. The calendar form lives in fCal:
' PopUpCalendar creates it, and the form's date-change or lost-focus events, or a second
' PopUpCalendar call, tear it down.
Imports ControlsLib
Public Class DatePicker

    Private WithEvents fCal As frmCalendar
    ''' <summary>
    ''' Last value treated as reported; any difference from mValue causes ValueChanged to be raised.
    ''' </summary>
    Private initialValue As Date
    Private mValue As Date

    Public Event ValueChanged(sender As Object, e As System.EventArgs)

    Private Sub ucMain_Load(sender As Object, e As System.EventArgs) Handles MyBase.Load
    End Sub

    Private Sub txtDate_BackColorChanged(sender As Object, e As System.EventArgs) Handles txtDate.BackColorChanged
        Me.BackColor = txtDate.BackColor
    End Sub

    Private Sub txtDate_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtDate.KeyUp
        If e.KeyCode = Keys.Down Then PopUpCalendar()
    End Sub

    Private Sub txtDate_Leave(sender As Object, e As System.EventArgs) Handles txtDate.Leave
        ' Passes True when mValue already differs from the baseline, for example after the Value
        ' setter changed it, so leaving still reports that change.
        ValidateTextEntry(initialValue <> mValue)
    End Sub

    Private Sub ValidateTextEntry(bRaiseEvent As Boolean)
        Dim sDate As String = txtDate.Text
        ' Digit-only text is split by its length into month, day and year, and two-digit years get
        ' a "20" prefix; for example "031524" becomes "03/15/2024" and "12524" becomes
        ' "1/25/2024". Other lengths go to IsDate unchanged.
        If Not sDate.Contains("/") AndAlso IsNumeric(sDate) Then
            Select Case sDate.Length
                Case 4
                    'M D YY
                    sDate = sDate.Substring(0, 1) & "/" & sDate.Substring(1, 1) & "/20" & _
                                                sDate.Substring(2)
                Case 5
                    'M DD YY
                    sDate = sDate.Substring(0, 1) & "/" & sDate.Substring(1, 2) & "/20" & _
                                                sDate.Substring(3)
                Case 6
                    'MM DD YY
                    sDate = sDate.Substring(0, 2) & "/" & sDate.Substring(2, 2) & "/20" & _
                                                sDate.Substring(4)
                Case 7
                    'M DD YYYY
                    sDate = sDate.Substring(0, 1) & "/" & sDate.Substring(1, 2) & "/" & _
                                                sDate.Substring(3)
                Case 8
                    'MM DD YYYY
                    sDate = sDate.Substring(0, 2) & "/" & sDate.Substring(2, 2) & "/" & _
                                                sDate.Substring(4)
                Case Else

            End Select

        End If
        ' Text that is not a date is cleared and the value becomes Nothing.
        If IsDate(sDate) Then
            txtDate.Text = sDate
            mValue = CDate(txtDate.Text)
        Else
            txtDate.Text = ""
            mValue = Nothing
        End If

        ' Maps 12/30/1899 to Nothing on both sides, so that date and an empty date compare as
        ' equal.
        If initialValue = #12/30/1899# Then initialValue = Nothing
        If mValue = #12/30/1899# Then mValue = Nothing
        ' A real change forces the event even when the caller passed False.
        If mValue <> initialValue Then bRaiseEvent = True
        initialValue = mValue
        If bRaiseEvent Then RaiseEvent ValueChanged(Me, New System.EventArgs())
    End Sub

    Private Sub pbCalendar_Click(sender As Object, e As System.EventArgs) Handles pbCalendar.Click
        PopUpCalendar()
    End Sub

    Private Sub PopUpCalendar()
        Try
            If fCal Is Nothing Then
                ValidateTextEntry(False)
                Dim dtCalDate As Date
                ' An empty value opens the calendar on today's date.
                If mValue.Equals(Nothing) Then
                    dtCalDate = Today()
                Else
                    dtCalDate = mValue
                End If
                fCal = New frmCalendar(dtCalDate)
                Dim calPoint As Point
                ' If the control's left edge plus 240 pixels passes the right edge of the screen's
                ' working area, the calendar is right-aligned with the control; otherwise it is
                ' left-aligned. Both positions place it just below the control.
                If Me.PointToScreen(Point.Empty).X + 240 > Screen.GetWorkingArea(Me.PointToScreen(Point.Empty)).Right Then
                    calPoint = New Point(Me.Width - fCal.Width, Me.Height)
                Else
                    calPoint = New Point(0, Me.Height)
                End If
                fCal.Location = Me.PointToScreen(calPoint)
                fCal.Show()
            ElseIf Not fCal Is Nothing Then
                fCal.Close()
                fCal.Dispose()
                fCal = Nothing
            End If
        Catch ex As Exception
            ' Drops the reference so the next call builds a fresh form.
            fCal = Nothing
        End Try
    End Sub

    Private Sub fCal_Date_Changed(ByVal newDate As System.DateTime) Handles fCal.Date_Changed
        ' A calendar pick sets the value directly and skips text validation.
        mValue = newDate
        txtDate.Text = newDate.ToShortDateString
        txtDate.SelectionStart = 0
        txtDate.SelectionLength = 0

        If mValue <> initialValue Then RaiseEvent ValueChanged(Me, New System.EventArgs())
        initialValue = mValue
        If Not fCal Is Nothing Then
            Try
                fCal.Hide()
                ' Dispose is queued via BeginInvoke rather than called while this event handler is
                ' still running.
                Me.BeginInvoke(New MethodInvoker(AddressOf fCal.Dispose))
            Catch ex As NullReferenceException

            Catch ioe As InvalidOperationException

            Catch ex As Exception

            End Try
        End If
        ' Cleared so the next PopUpCalendar creates a new form.
        fCal = Nothing
    End Sub

    Private Sub fCal_Lost_Focus() Handles fCal.Lost_Focus
        If Not fCal Is Nothing Then
            Try
                fCal.Hide()
                Me.BeginInvoke(New MethodInvoker(AddressOf fCal.Dispose))
            Catch npe As NullReferenceException

            Catch ioe As InvalidOperationException

            Catch ex As Exception

            End Try
        End If
        fCal = Nothing
    End Sub

    Public Property Value As Date
        Get
            ' Validates first, so typed text is counted before the box loses focus; this may raise
            ' ValueChanged.
            ValidateTextEntry(False)
            initialValue = mValue
            Return mValue
        End Get
        Set(ByVal value As Date)
            ' Leaves initialValue untouched, so the next Leave raises ValueChanged.
            mValue = value
            If mValue = Nothing Then
                txtDate.Text = ""
            Else
                txtDate.Text = value.ToShortDateString
            End If
        End Set
    End Property

    Public ReadOnly Property DateText As String
        Get
            ' Returns the raw text, which may not be validated yet.
            Return txtDate.Text
        End Get
    End Property
End Class
