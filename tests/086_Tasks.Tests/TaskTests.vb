Imports System.Reflection
Imports Xunit
Imports F = Tasks.Enums.Frequency
Imports D = Tasks.Enums.DaySelection

Public Class RecurrenceTests
    Private Shared Function Invoke(target As Object, name As String, ParamArray args() As Object) As Object
        Return target.GetType().GetMethod(name, BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(target, args)
    End Function

    ' Saving a recurring task moves its next display date on by one period from the start date,
    ' then snaps it (and the start date) to the chosen day of the month; weekly ignores the day rule.
    <Theory>
    <InlineData(F.Monthly, D.Today, "2024-01-31", "2024-02-29", "2024-01-31")>
    <InlineData(F.Weekly, D.LastDay, "2024-05-01", "2024-05-08", "2024-05-01")>
    <InlineData(F.Quarterly, D.FirstWeekDay, "2024-03-15", "2024-06-03", "2024-03-01")>
    <InlineData(F.SemiAnnually, D.LastDay, "2024-01-10", "2024-07-31", "2024-01-31")>
    <InlineData(F.Annually, D.LastWeekDay, "2023-08-10", "2024-08-30", "2023-08-31")>
    <InlineData(F.Monthly, D.FirstDay, "2024-04-20", "2024-05-01", "2024-04-01")>
    Public Sub NextDisplayDate_AdvancesOnePeriodAndSnapsToTheDay(freq As F, day As D, start As String, nextDate As String, newStart As String)
        Dim t As New Tasks.Task With {.IsRecurring = True, .Frequency = freq, .DaySelection = day, .StartDate = Date.Parse(start)}
        Assert.True(CBool(Invoke(t, "CalculateNextDisplayDate", "")))
        Assert.Equal({Date.Parse(nextDate), Date.Parse(newStart)}, {t.NextDisplayDate, t.StartDate})
    End Sub

    <Fact>
    Public Sub NextDisplayDate_StillAheadIsKept()
        Dim ahead As Date = Date.Today.AddDays(10)
        Dim t As New Tasks.Task With {.Frequency = F.Monthly, .StartDate = #1/1/2024#, .NextDisplayDate = ahead}
        Assert.True(CBool(Invoke(t, "CalculateNextDisplayDate", "")))
        Assert.Equal(ahead, t.NextDisplayDate)
    End Sub

    ' A daily task shows on the weekdays its seven-character ActiveDays pattern (Sunday first) marks.
    <Theory>
    <InlineData("0111110", "2024-06-03", True)>
    <InlineData("0111110", "2024-06-08", False)>
    <InlineData("1000000", "2024-06-09", True)>
    Public Sub Viewer_ShowsADailyTaskOnItsActiveDays(days As String, d As String, expected As Boolean)
        Using v As New Tasks.frmTaskViewer(1, False, "Caliber", False)
            Assert.Equal(expected, CBool(Invoke(v, "IsTodayTheDay", New Tasks.Task With {.ActiveDays = days}, Date.Parse(d))))
        End Using
    End Sub
End Class

Public Class LayoutTests
    ' Height in 15-minute slots: 100 minutes round to 7; a start alone takes one slot.
    <Theory>
    <InlineData("2024-06-03 09:00", "2024-06-03 10:40", 7)>
    <InlineData("2024-06-03 09:00", Nothing, 1)>
    Public Sub HowTall_CountsQuarterHours(start As String, [end] As String, expected As Integer)
        Dim t As New Tasks.Task With {.StartDate = Date.Parse(start)}
        If [end] IsNot Nothing Then t.EndDate = Date.Parse([end])
        Assert.Equal(expected, t.HowTall)
    End Sub

    ' A time slot counts each task whose block overlaps it once; a block that only touches its edge is not counted.
    <Fact>
    Public Sub TimeSlot_CountsOverlappingTasksOnce()
        Dim slot As New Tasks.TimePos("9:00AM", New Point(0, 0)) With {.Size = New Size(100, 20)}
        Dim tasks As New List(Of Tasks.Task) From {
            New Tasks.Task With {.TaskID = 1, .Rec = New Rectangle(0, 10, 50, 30)},
            New Tasks.Task With {.TaskID = 1, .Rec = New Rectangle(0, 5, 50, 5)},
            New Tasks.Task With {.TaskID = 2, .Rec = New Rectangle(0, 20, 50, 30)}}
        Assert.True(slot.CountTasks(tasks, ""))
        Assert.Equal(1, slot.TaskCount)
    End Sub
End Class
