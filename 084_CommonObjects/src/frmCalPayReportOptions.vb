''' <summary>
''' A dialog that converts the chosen date-range option into a start and end date, which the caller
''' reads through the read-only properties after the dialog closes with OK. Each radio-button change
''' enables only the date pickers that option uses. Continue computes the range and ends it one
''' second before the next period starts, so the end value covers the whole last day. StartDate and
''' EndDate keep the Date default until Continue is clicked, while ExceptionsOnly reads the checkbox
''' live.
''' </summary>
Public Class frmCalPayReportOptions

    Private mExceptionsOnly As Boolean
    Private mStartDate As Date
    Private mEndDate As Date

    Public ReadOnly Property ExceptionsOnly() As Boolean
        Get
            ExceptionsOnly = chkExceptionsOnly.Checked
        End Get
    End Property
    Public ReadOnly Property StartDate() As Date
        Get
            StartDate = mStartDate
        End Get
    End Property
    Public ReadOnly Property EndDate() As Date
        Get
            EndDate = mEndDate
        End Get
    End Property

    Private Sub rDateAll_CheckedChanged(sender As Object, e As EventArgs) Handles rDateAll.CheckedChanged,
                                                                                  rDateThisYear.CheckedChanged,
                                                                                  rDateThisQuarter.CheckedChanged,
                                                                                  rDateThisMonth.CheckedChanged,
                                                                                  rDateThisWeek.CheckedChanged,
                                                                                  rDateBetween.CheckedChanged,
                                                                                  rDateSince.CheckedChanged,
                                                                                  rDateLastYear.CheckedChanged,
                                                                                  rDateLastQuarter.CheckedChanged,
                                                                                  rDateLastMonth.CheckedChanged,
                                                                                  rDateLastWeek.CheckedChanged,
                                                                                  rDateYesterday.CheckedChanged,
                                                                                  rDateToday.CheckedChanged

        ' All thirteen radio buttons share this handler, and it recomputes every picker's state
        ' from the current selection, so the order in which CheckedChanged events fire does not
        ' matter.
        dpSince.Enabled = rDateSince.Checked
        dpStart.Enabled = rDateBetween.Checked
        dpEnd.Enabled = rDateBetween.Checked
    End Sub

    Private Sub btnContinue_Click(sender As Object, e As EventArgs) Handles btnContinue.Click

        ' The default range is today. It is kept if no option is checked.
        mStartDate = Today
        ' Midnight tomorrow minus one second gives today at 23:59:59; for example, 3/5 00:00:00 to
        ' 3/5 23:59:59.
        mEndDate = DateAdd(DateInterval.Second, -1, DateAdd(DateInterval.Day, 1, mStartDate))

        If rDateAll.Checked Then
            mStartDate = #1/1/2000#
            mEndDate = #1/1/2100#
        ElseIf rDateToday.Checked Then
            mStartDate = Today
            mEndDate = DateAdd(DateInterval.Second, -1, DateAdd(DateInterval.Day, 1, mStartDate))
        ElseIf rDateThisWeek.Checked Then
            ' DayOfWeek counts Sunday as 0, so weeks run Sunday to Saturday. On a Wednesday (3),
            ' this steps back three days to Sunday.
            mStartDate = DateAdd(DateInterval.Day, -Today.DayOfWeek, mStartDate)
            mEndDate = DateAdd(DateInterval.Second, -1, DateAdd(DateInterval.Day, 7, mStartDate))
        ElseIf rDateThisMonth.Checked Then
            mStartDate = New Date(mStartDate.Year, mStartDate.Month, 1)
            mEndDate = DateAdd(DateInterval.Second, -1, DateAdd(DateInterval.Month, 1, mStartDate))
        ElseIf rDateThisQuarter.Checked Then
            ' Choose is 1-based on the month and returns that quarter's first month; for example,
            ' May (5) gives 4, so the range starts on April 1.
            mStartDate = New Date(mStartDate.Year, CInt(Choose(Today.Month, 1, 1, 1, 4, 4, 4, 7, 7, 7, 10, 10, 10)), 1)
            ' Adding one quarter adds three months, so April 1 becomes July 1, and minus one
            ' second gives June 30 23:59:59.
            mEndDate = DateAdd(DateInterval.Second, -1, DateAdd(DateInterval.Quarter, 1, mStartDate))
        ElseIf rDateThisYear.Checked Then
            mStartDate = New Date(mStartDate.Year, 1, 1)
            mEndDate = DateAdd(DateInterval.Second, -1, DateAdd(DateInterval.Year, 1, mStartDate))
        ElseIf rDateYesterday.Checked Then
            mStartDate = DateAdd(DateInterval.Day, -1, Today)
            mEndDate = DateAdd(DateInterval.Second, -1, DateAdd(DateInterval.Day, 1, mStartDate))
        ElseIf rDateLastWeek.Checked Then
            ' Steps back to this week's Sunday and then seven more days.
            mStartDate = DateAdd(DateInterval.Day, -Today.DayOfWeek - 7, mStartDate)
            mEndDate = DateAdd(DateInterval.Second, -1, DateAdd(DateInterval.Day, 7, mStartDate))
        ElseIf rDateLastMonth.Checked Then
            mStartDate = DateAdd(DateInterval.Month, -1, New Date(mStartDate.Year, mStartDate.Month, 1))
            mEndDate = DateAdd(DateInterval.Second, -1, DateAdd(DateInterval.Month, 1, mStartDate))
        ElseIf rDateLastQuarter.Checked Then
            ' Shifting back three months before taking the year handles the rollover; for example,
            ' in February this gives November of the previous year, so the range starts on October
            ' 1 of that year.
            Dim temp As Date = DateAdd(DateInterval.Quarter, -1, Today)
            mStartDate = New Date(temp.Year, CInt(Choose(temp.Month, 1, 1, 1, 4, 4, 4, 7, 7, 7, 10, 10, 10)), 1)
            mEndDate = DateAdd(DateInterval.Second, -1, DateAdd(DateInterval.Quarter, 1, mStartDate))
        ElseIf rDateLastYear.Checked Then
            mStartDate = New Date(DateAdd(DateInterval.Year, -1, mStartDate).Year, 1, 1)
            mEndDate = DateAdd(DateInterval.Second, -1, DateAdd(DateInterval.Year, 1, mStartDate))
        ElseIf rDateSince.Checked Then
            ' Round-tripping through the short date string drops the picker's time of day, leaving
            ' midnight.
            mStartDate = CDate(dpSince.Value.ToShortDateString)
            mEndDate = #1/1/2100#
        ElseIf rDateBetween.Checked Then
            mStartDate = CDate(dpStart.Value.ToShortDateString)
            ' The end day is included in full, up to 23:59:59.
            mEndDate = DateAdd(DateInterval.Second, -1, DateAdd(DateInterval.Day, 1, CDate(dpEnd.Value.ToShortDateString)))
        End If

        ' Setting DialogResult closes a modal dialog, so the properties are final once OK is
        ' returned.
        Me.DialogResult = DialogResult.OK
    End Sub

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        Me.DialogResult = DialogResult.Cancel
    End Sub
End Class
