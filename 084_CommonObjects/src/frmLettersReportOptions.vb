' Collects options for a letters report: a date range picked with radio buttons and date pickers,
' and a set of checkboxes. The caller shows the form modally and checks the DialogResult set by
' the OK and Cancel buttons. It then reads StartDate, EndDate and the Boolean properties.
' StartDate and EndDate call ComputeDates, which asks DateOption which radio button is checked and
' fills the two date fields from the clock or the pickers. The Boolean properties read and write
' the checkboxes directly, so they can be preset before the form is shown.
Imports ThemeTools

Public Class frmLettersReportOptions
    Private mMode As ViewerSettings.ViewerTypes = ViewerSettings.ViewerTypes.Violation

    ''' <summary>
    ''' Start and end of the range; ComputeDates overwrites both on each read of StartDate or
    ''' EndDate, so these initial values of Today stay only when no date case matches.
    ''' </summary>
    Private dt_Start As Date = Today
    Private dt_End As Date = Today


    Private Sub frmLettersReportOptions_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        dpSince.Value = Today
        dpBetween1.Value = Today
        ' Today's short date string plus the late-evening time is implicitly converted to a Date,
        ' so the second picker starts at today 11:59:59 PM.
        dpBetween2.Value = Today.ToShortDateString & " 11:59:59 PM"
    End Sub

    ''' <summary>
    ''' Recomputes on every read from the current radio state and clock, so the value reflects the
    ''' form as it is when read, not when OK was pressed.
    ''' </summary>
    Public ReadOnly Property StartDate() As Date
        Get
            ComputeDates()
            Return dt_Start
        End Get
    End Property

    Public ReadOnly Property EndDate() As Date
        Get
            ComputeDates()
            Return dt_End
        End Get
    End Property

    ''' <summary>
    ''' Each case gets the start of a day by converting a date to a short date string and back,
    ''' which drops the time. It builds the end by appending " 11:59:59 PM" to a date string, which
    ''' Visual Basic converts to Date under the current culture. A Date with a zero time converts to
    ''' a string holding only the date, so appending the time also works on the DateAdd results.
    ''' </summary>
    Private Sub ComputeDates()
        Select Case DateOption()
            Case ViewerSettings.DateOptions.All
                ' The result of dNull is converted to a date and truncated to its day; the end is
                ' fixed at 31 December 2100 23:59:59.
                dt_Start = CDate(AlmeVo.xNullFunctions.dNull(Nothing, 0, True)).ToShortDateString
                dt_End = New Date(2100, 12, 31, 23, 59, 59)
            Case ViewerSettings.DateOptions.Today
                dt_Start = Now.ToShortDateString
                dt_End = dt_Start & " 11:59:59 PM"
            Case ViewerSettings.DateOptions.Yesterday
                dt_Start = DateAdd(DateInterval.Day, -1, Now).ToShortDateString
                dt_End = dt_Start & " 11:59:59 PM"
            Case ViewerSettings.DateOptions.ThisWeek
                ' Weekday counts Sunday as day 1, so adding 1 - Weekday steps back to Sunday; on a
                ' Wednesday (4) that is -3 days, and the end is that Sunday plus 6 days, Saturday
                ' 11:59:59 PM.
                dt_Start = DateAdd(DateInterval.Day, 1 - Weekday(Now), Now).ToShortDateString
                dt_End = DateAdd(DateInterval.Day, -1, DateAdd(DateInterval.Day, 7, dt_Start)) & " 11:59:59 PM"
            Case ViewerSettings.DateOptions.LastWeek
                ' The same Sunday as ThisWeek, moved back 7 days; the end again adds 6 days.
                dt_Start = DateAdd(DateInterval.Day, -7, DateAdd(DateInterval.Day, 1 - Weekday(Now), Now)).ToShortDateString
                dt_End = DateAdd(DateInterval.Day, -1, DateAdd(DateInterval.Day, 7, dt_Start)) & " 11:59:59 PM"
            Case ViewerSettings.DateOptions.ThisMonth
                dt_Start = New Date(Now.Year, Now.Month, 1).ToShortDateString
                ' The first of next month minus one day gives the last day, so February and leap
                ' years come out right.
                dt_End = DateAdd(DateInterval.Day, -1, DateAdd(DateInterval.Month, 1, dt_Start)) & " 11:59:59 PM"
            Case ViewerSettings.DateOptions.LastMonth
                ' Going back one month from the first of the month crosses years: in January this
                ' gives 1 December of the prior year and an end of 31 December.
                dt_Start = DateAdd(DateInterval.Month, -1, New Date(Now.Year, Now.Month, 1)).ToShortDateString
                dt_End = DateAdd(DateInterval.Day, -1, DateAdd(DateInterval.Month, 1, dt_Start)) & " 11:59:59 PM"
            Case ViewerSettings.DateOptions.ThisQuarter
                ' Choose maps months 1 to 12 onto the first month of their quarter; in May (5) it
                ' picks 4, so the start is 1 April and the end is 1 July minus a day, 30 June
                ' 11:59:59 PM.
                dt_Start = New Date(Now.Year, CInt(Choose(Now.Month, 1, 1, 1, 4, 4, 4, 7, 7, 7, 10, 10, 10)), 1).ToShortDateString
                dt_End = DateAdd(DateInterval.Day, -1, DateAdd(DateInterval.Quarter, 1, dt_Start)) & " 11:59:59 PM"
            Case ViewerSettings.DateOptions.LastQuarter
                ' In February the quarter start is 1 January, and one quarter back gives 1 October
                ' of the prior year, ending 31 December.
                dt_Start = DateAdd(DateInterval.Quarter, -1, New Date(Now.Year, CInt(Choose(Now.Month, 1, 1, 1, 4, 4, 4, 7, 7, 7, 10, 10, 10)), 1)).ToShortDateString
                dt_End = DateAdd(DateInterval.Day, -1, DateAdd(DateInterval.Quarter, 1, dt_Start)) & " 11:59:59 PM"
            Case ViewerSettings.DateOptions.ThisYear
                dt_Start = New Date(Now.Year, 1, 1).ToShortDateString
                dt_End = New Date(Now.Year, 12, 31) & " 11:59:59 PM"
            Case ViewerSettings.DateOptions.LastYear
                dt_Start = New Date(Now.Year - 1, 1, 1).ToShortDateString
                dt_End = New Date(Now.Year - 1, 12, 31) & " 11:59:59 PM"
            Case ViewerSettings.DateOptions.Since
                dt_Start = Me.dpSince.Value.ToShortDateString
                ' Only the picker's date is used; the range runs through the end of today.
                dt_End = Now.ToShortDateString & " 11:59:59 PM"
            Case ViewerSettings.DateOptions.Between
                dt_Start = Me.dpBetween1.Value.ToShortDateString
                ' The times on both pickers are dropped, and the end date is used as picked, with
                ' no comparison against the start.
                dt_End = Me.dpBetween2.Value.ToShortDateString & " 11:59:59 PM"
        End Select
    End Sub

    ''' <summary>
    ''' Checks the radio buttons in a fixed order and returns the first one that is checked. If none
    ''' is checked, the function ends without a Return and yields the enum's default zero value.
    ''' </summary>
    Private Function DateOption() As ViewerSettings.DateOptions
        If rdAll.Checked = True Then
            Return ViewerSettings.DateOptions.All
        ElseIf rdToday.Checked = True Then
            Return ViewerSettings.DateOptions.Today
        ElseIf rdYesterday.Checked = True Then
            Return ViewerSettings.DateOptions.Yesterday
        ElseIf rdThisWeek.Checked = True Then
            Return ViewerSettings.DateOptions.ThisWeek
        ElseIf rdLastWeek.Checked = True Then
            Return ViewerSettings.DateOptions.LastWeek
        ElseIf rdThisMonth.Checked = True Then
            Return ViewerSettings.DateOptions.ThisMonth
        ElseIf rdLastMonth.Checked = True Then
            Return ViewerSettings.DateOptions.LastMonth
        ElseIf rdThisQuarter.Checked = True Then
            Return ViewerSettings.DateOptions.ThisQuarter
        ElseIf rdLastQuarter.Checked = True Then
            Return ViewerSettings.DateOptions.LastQuarter
        ElseIf rdThisYear.Checked = True Then
            Return ViewerSettings.DateOptions.ThisYear
        ElseIf rdLastYear.Checked = True Then
            Return ViewerSettings.DateOptions.LastYear
        ElseIf rdSince.Checked = True Then
            Return ViewerSettings.DateOptions.Since
        ElseIf rdBetween.Checked = True Then
            Return ViewerSettings.DateOptions.Between
        End If
    End Function


    ''' <summary>
    ''' Each picker can be used only while its radio button is checked.
    ''' </summary>
    Private Sub rdSince_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rdSince.CheckedChanged
        dpSince.Enabled = rdSince.Checked
    End Sub

    Private Sub rdBetween_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rdBetween.CheckedChanged
        dpBetween1.Enabled = rdBetween.Checked
        dpBetween2.Enabled = rdBetween.Checked
    End Sub

    Private Sub rdAll_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rdAll.CheckedChanged, rdLastMonth.CheckedChanged, rdThisMonth.CheckedChanged, rdToday.CheckedChanged, rdLastWeek.CheckedChanged, rdThisWeek.CheckedChanged, rdYesterday.CheckedChanged, rdLastQuarter.CheckedChanged, rdThisQuarter.CheckedChanged, rdLastYear.CheckedChanged, rdThisYear.CheckedChanged, dpBetween2.CloseUp, dpBetween1.CloseUp, dpSince.CloseUp

    End Sub

    ''' <summary>
    ''' Fills the client area with a gradient on every repaint.
    ''' </summary>
    Private Sub frmDateFilter_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles MyBase.Paint
        Functions.PaintGradient(ClientRectangle, e)
    End Sub

    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        ' Setting DialogResult on a form shown modally closes it and returns this value to the
        ' caller.
        DialogResult = Windows.Forms.DialogResult.OK
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub

    ''' <summary>
    ''' Each of these properties passes straight through to one checkbox, so a value set before
    ''' ShowDialog is what the user first sees, and a read afterwards gives the user's final choice.
    ''' </summary>
    Public Property Violations() As Boolean
        Get
            Return chkViolation.Checked
        End Get
        Set(ByVal value As Boolean)
            chkViolation.Checked = value
        End Set
    End Property
    Public Property Maint() As Boolean
        Get
            Return chkMaintenance.Checked
        End Get
        Set(ByVal value As Boolean)
            chkMaintenance.Checked = value
        End Set
    End Property
    Public Property Misc() As Boolean
        Get
            Return chkMiscellaneous.Checked
        End Get
        Set(ByVal value As Boolean)
            chkMiscellaneous.Checked = value
        End Set
    End Property

    Public Property Del() As Boolean
        Get
            Return chkDelinquency.Checked
        End Get
        Set(ByVal value As Boolean)
            chkDelinquency.Checked = value
        End Set
    End Property
    Public Property Arc() As Boolean
        Get
            Return chkArchitectural.Checked
        End Get
        Set(ByVal value As Boolean)
            chkArchitectural.Checked = value
        End Set
    End Property
    Public Property Statements() As Boolean
        Get
            Return chkStatements.Checked
        End Get
        Set(ByVal value As Boolean)
            chkStatements.Checked = value
        End Set
    End Property

    ''' <summary>
    ''' This and the next two properties follow the same pass-through pattern for the lot number,
    ''' unit number and second address checkboxes.
    ''' </summary>
    Public Property IncludeLotNumbers() As Boolean
        Get
            Return chkLotNumber.Checked
        End Get
        Set(ByVal value As Boolean)
            chkLotNumber.Checked = value
        End Set
    End Property

    Public Property IncludeUnitNumbers() As Boolean
        Get
            Return chkUnitNumber.Checked
        End Get
        Set(ByVal value As Boolean)
            chkUnitNumber.Checked = value
        End Set
    End Property

    Public Property IncludeAddr2Numbers() As Boolean
        Get
            Return chkAddress2.Checked
        End Get
        Set(ByVal value As Boolean)
            chkAddress2.Checked = value
        End Set
    End Property

End Class
