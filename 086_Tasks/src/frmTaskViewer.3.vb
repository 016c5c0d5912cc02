' Loads the tasks to show for the selected day, lets the user add, edit or delete a task, and lays
' a task out on the day grid. Add, edit and delete each open a dialog, save the result, then call
' LoadTasks, which rebuilds the shared mTaskList from the GetTasks procedure and reloads task
' statuses. The shared state is mTaskList, whose IsSelected flags pick the task to act on, plus
' bAllDayClick, the user IDs and mTimePosList. Each method reports a failure by returning False
' with erMsg set. Anything escaping the inner handler is logged as a fault and rethrown, and every
' call logs its elapsed time under the same category.
Imports CaliberData
Imports DevExpress.XtraEditors
Imports System.Data.OleDb
Imports System.Reflection
Imports AlmeVo
Imports StaticObjects
Imports SharedObjects
Imports LoggingService

Partial Public Class frmTaskViewer
    Inherits XtraUserControl

#Region "LoadTasks and persistence"
    Private Function LoadTasks(ByRef erMsg As String, Optional bRefresh As Boolean = False) As Boolean
        MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "Toolboxes.Daily Tasks", New Object() {erMsg, bRefresh}, False)

        Dim sw As Stopwatch = Stopwatch.StartNew()

        Try
            Try
                ' The viewed user wins, but a zero or negative mViewUserID falls back to the
                ' logged-in user.
                Dim UserID As Integer = mViewUserID
                If UserID <= 0 Then UserID = mUserID
                ' GenerateDailyTasks runs before the query so its output is part of what GetTasks
                ' returns; if it fails, the load stops with its message.
                If Not GenerateDailyTasks(erMsg) Then
                    Return False
                End If

                Dim SelectedDate As Date = GetSelectedDate() ' this is the date in the future usually (>= today)
                Dim TodayDate As Date = GetTodayDate() ' valid for tasks that were done today, but due date is in the Past

                ' The list is replaced before the query runs, so a failed query leaves an empty
                ' list rather than the previous day's tasks.
                mTaskList = New List(Of Task)

                Dim dsTasks As New DataSet
                Dim iParams() As OleDbParameter = GetParamsForLoadTasks(UserID)

                Dim oData As New CaliberData.Data
                If Not oData.ExecuteSPFill("[GetTasks]", iParams, "Tasks", dsTasks, erMsg) Then
                    Return False
                End If
                ' Holds the TaskID of each shown recurring task and the TemplateTaskID of each
                ' shown child task, so only one member of a series is shown per date; which one
                ' wins depends on row order.
                Dim alreadyAdded As New ArrayList
                If dsTasks.Tables("Tasks") IsNot Nothing Then
                    For Each dr As DataRow In dsTasks.Tables("Tasks").Rows

                        Dim t As New Task(dr)

                        ' A TaskID seen earlier in the result set is skipped, so the first row for
                        ' an ID is the one kept.
                        If mTaskList.Find(Function(c) c.TaskID = t.TaskID) Is Nothing Then
                            Dim IsDateValid As Boolean = False
                            Dim IsDayValid As Boolean = False

                            ' AddToList has two parts, we have to add it based on the SelectDate AND the Status
                            ' first, the SelectedDate
                            If Not t.UntilCompleted Then ' UC can't do w/recur
                                ' And binds tighter than Or, so this reads (recurring and started
                                ' by the selected date) or (a non-recurring child of a template).
                                If t.IsRecurring And SelectedDate >= t.JustStartDate Or (t.TemplateTaskID > 0 And Not t.IsRecurring) Then
                                    ' only add it if we haven't added it already
                                    If Not alreadyAdded.Contains(t.TaskID) And Not alreadyAdded.Contains(t.TemplateTaskID) Then
                                        If t.Frequency = Enums.Frequency.Daily Or t.Frequency = Enums.Frequency.Weekly Then
                                            IsDayValid = IsTodayTheDay(t, SelectedDate)
                                        Else
                                            ' if the task is either due on or has a NextDisplayDate past Today (e.g. (>=), need to look for 1st or last day of month.)
                                            ' for monthly tasks, NextDisplayDate denotes when the next one is due 
                                            If t.NextDisplayDate = SelectedDate Then
                                                IsDayValid = True
                                            ElseIf t.NextDisplayDate < SelectedDate Or t.LastGenerated = dNull(Nothing, 0, True, Nothing) Then
                                                Dim IsSpecialDay As Boolean = False
                                                ' Built at midnight, so the comparison below only
                                                ' matches when SelectedDate carries no time of day;
                                                ' for FirstDay it stays on day 1.
                                                Dim TempCurMonth As New Date(SelectedDate.Year, SelectedDate.Month, 1)
                                                ' then it depends on what the selection is 
                                                If t.DaySelection = Enums.DaySelection.FirstDay Then
                                                    If SelectedDate.Day = 1 Then
                                                        IsSpecialDay = True
                                                    End If
                                                ElseIf t.DaySelection = Enums.DaySelection.FirstWeekDay Then
                                                    ' create the first date - then add up from there
                                                    If TempCurMonth.DayOfWeek = DayOfWeek.Saturday Then
                                                        ' Example: a month starting on Saturday the 1st
                                                        ' moves to Monday the 3rd; a Sunday start moves to
                                                        ' Monday the 2nd.
                                                        TempCurMonth = TempCurMonth.AddDays(2)
                                                    ElseIf TempCurMonth.DayOfWeek = DayOfWeek.Sunday Then
                                                        TempCurMonth = TempCurMonth.AddDays(1)
                                                    End If
                                                ElseIf t.DaySelection = Enums.DaySelection.LastDay Then
                                                    TempCurMonth = New Date(SelectedDate.Year, SelectedDate.Month, DateTime.DaysInMonth(SelectedDate.Year, SelectedDate.Month))
                                                ElseIf t.DaySelection = Enums.DaySelection.LastWeekDay Then
                                                    ' Example: if the 31st is a Saturday the result is
                                                    ' Friday the 30th; if it is a Sunday, Friday the
                                                    ' 29th.
                                                    TempCurMonth = New Date(SelectedDate.Year, SelectedDate.Month, DateTime.DaysInMonth(SelectedDate.Year, SelectedDate.Month))
                                                    If TempCurMonth.DayOfWeek = DayOfWeek.Saturday Then
                                                        TempCurMonth = TempCurMonth.AddDays(-1)
                                                    ElseIf TempCurMonth.DayOfWeek = DayOfWeek.Sunday Then
                                                        TempCurMonth = TempCurMonth.AddDays(-2)
                                                    End If
                                                ElseIf t.DaySelection = Nothing Then
                                                    ' we need to get the same day
                                                    Try
                                                        ' Nothing compares as the enum's zero value here,
                                                        ' and the task repeats on its start day of month; a
                                                        ' start day the month lacks throws, e.g. the 31st in
                                                        ' April.
                                                        TempCurMonth = New Date(SelectedDate.Year, SelectedDate.Month, t.StartDate.Day)
                                                    Catch ex As Exception
                                                        ' Falls back to the month's last day, so a task
                                                        ' started on January 31 lands on April 30.
                                                        TempCurMonth = New Date(SelectedDate.Year, SelectedDate.Month, DateTime.DaysInMonth(SelectedDate.Year, SelectedDate.Month))
                                                    End Try
                                                End If
                                                If SelectedDate = TempCurMonth Then
                                                    IsSpecialDay = True
                                                End If
                                                If IsSpecialDay Then
                                                    If t.Frequency = Enums.Frequency.Monthly Then
                                                        IsDayValid = True ' we should add it
                                                    ElseIf t.Frequency = Enums.Frequency.Quarterly Then
                                                        ' DateDiff counts month boundaries from SelectedDate
                                                        ' back to the start, so it is usually negative; e.g.
                                                        ' start January 15, selected April 15 gives -3, and
                                                        ' -3 Mod 3 = 0 shows it.
                                                        If CInt(DateDiff(DateInterval.Month, SelectedDate, t.JustStartDate)) Mod 3 = 0 Then
                                                            IsDayValid = True ' we should add this one
                                                        End If
                                                    ElseIf t.Frequency = Enums.Frequency.SemiAnnually Then
                                                        ' Same test every 6 months: start March 1, selected
                                                        ' September 1 gives -6, Mod 6 = 0; December 1 gives
                                                        ' -9, remainder -3, not shown.
                                                        If CInt(DateDiff(DateInterval.Month, SelectedDate, t.JustStartDate)) Mod 6 = 0 Then
                                                            IsDayValid = True ' we should add this one
                                                        End If
                                                    ElseIf t.Frequency = Enums.Frequency.Annually Then
                                                        If CInt(DateDiff(DateInterval.Month, SelectedDate, t.JustStartDate)) Mod 12 = 0 Then
                                                            IsDayValid = True ' we should add this one
                                                        End If
                                                    End If
                                                End If
                                            End If
                                        End If
                                    End If
                                ElseIf t.TemplateTaskID = 0 And Not t.IsRecurring Then
                                    ' a normal task
                                    IsDayValid = IsTodayTheDay(t, SelectedDate)
                                Else
                                    ' a task template that shouldn't be displayed at all.
                                    IsDayValid = False
                                End If
                                ' then second part of the ? is if the dates fall in between the Start and End select dates...
                                If Not t.JustEndDate <= dNull(Nothing, 0, True, Nothing) Then
                                    If SelectedDate >= t.JustStartDate And SelectedDate <= t.JustEndDate Then
                                        IsDateValid = True
                                    End If
                                Else
                                    If SelectedDate >= t.JustStartDate Then
                                        IsDateValid = True
                                    End If
                                End If
                            ElseIf t.UntilCompleted Then
                                ' if it's STILL an active task...
                                ' if it is active, and today is IsDayValid, and its today or later - add it...
                                If t.Status IsNot Nothing Then
                                    If t.Status.IsCompleting Then
                                        ' The completion date is cut to its date part, so the task
                                        ' still shows on the day it was completed whatever the
                                        ' time.
                                        If SelectedDate >= t.JustStartDate And SelectedDate <= dNull(New Date(t.CompletedDate.Year, t.CompletedDate.Month, t.CompletedDate.Day), 0, True, Nothing) Then
                                            IsDayValid = True
                                            IsDateValid = True
                                        End If
                                    End If
                                Else
                                    IsDayValid = True
                                    IsDateValid = True
                                End If
                            End If

                            ' Both the day rule and the date-range rule must pass; a failing
                            ' template or UntilCompleted task leaves both False.
                            If IsDateValid And IsDayValid Then
                                mTaskList.Add(t)
                                ' if it's a recurring task, then these child tasks are never shown in future dates
                                ' the templated task usually only occurs once, but this is the protection 
                                ' checking to add a daily/weekly task or not...
                                If t.IsRecurring Then
                                    alreadyAdded.Add(t.TaskID)
                                Else
                                    If t.TemplateTaskID > 0 Then
                                        alreadyAdded.Add(t.TemplateTaskID)
                                    End If
                                End If
                            End If
                        End If
                    Next
                End If
                ' The panels repaint with the rebuilt list before statuses load; a status failure
                ' still returns False after the repaint.
                pnlAllDay.Refresh()
                pnlTasks.Refresh()

                If Not LoadTaskStatuses(erMsg) Then
                    Return False
                End If
            Catch ex As Exception
                erMsg = ex.Message
                Return False
            End Try
            Return True

        Catch ex As Exception
            MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "Toolboxes.Daily Tasks")
        End Try
    End Function

    ''' <summary>
    ''' With no task given it opens the editor for a new task; otherwise it opens the editor on
    ''' gTask. Either way a saved result triggers a reload.
    ''' </summary>
    Private Function AddTask(ByRef erMsg As String, Optional gTask As Task = Nothing) As Boolean
        MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "Toolboxes.Daily Tasks", New Object() {erMsg, gTask}, False)

        Dim sw As Stopwatch = Stopwatch.StartNew()

        Try
            Try
                If gTask Is Nothing Then
                    ' The default start is the selected task's start; with no selection, or a null
                    ' start, it falls back to the selected date at 12:00.
                    Dim dateDefault As Date = dNull(Nothing, 0, True, Nothing)
                    Dim tSelected As Task = mTaskList.Find(Function(c) c.IsSelected)
                    If tSelected IsNot Nothing Then
                        dateDefault = tSelected.StartDate
                    End If

                    If dateDefault = dNull(Nothing, 0, True, Nothing) Then dateDefault = GetSelectedDate(12, 0)

                    ' Only an OK result with a non-null Task is saved; the Using block disposes
                    ' the dialog on every path, including the early returns.
                    Using frmNewTask As New frmAlterTask(mUserID, mBrandName, bAllDayClick, dateDefault, mTaskSettings)
                    If frmNewTask.ShowDialog = DialogResult.OK AndAlso frmNewTask.Task IsNot Nothing Then
                        If Not frmNewTask.Task.Save(erMsg) Then
                            Return False
                        End If
                        ' The reload rebuilds mTaskList, so any Task references held from before
                        ' the save no longer belong to the list.
                        If Not LoadTasks(erMsg) Then Return False
                    End If
                    End Using
                Else
                    Using frmNewTask As New frmAlterTask(gTask, mUserID, mBrandName, bAllDayClick, GetSelectedDate(), mTaskSettings)
                    If frmNewTask.ShowDialog = DialogResult.OK AndAlso frmNewTask.Task IsNot Nothing Then
                        If Not frmNewTask.Task.Save(erMsg) Then
                            Return False
                        End If
                        If Not LoadTasks(erMsg) Then Return False
                    End If
                    End Using
                End If
                ' Reset so the next add does not inherit an all-day click; a failed save or reload
                ' returns before this line and leaves the flag set.
                bAllDayClick = False
            Catch ex As Exception
                erMsg = ex.Message
                Return False
            End Try
            Return True

        Catch ex As Exception
            MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "Toolboxes.Daily Tasks")
        End Try
    End Function

    Private Function EditTask(ByRef erMsg As String) As Boolean
        MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "Toolboxes.Daily Tasks", New Object() {erMsg}, False)

        Dim sw As Stopwatch = Stopwatch.StartNew()

        Try
            Try
                ' Acts on the first task flagged IsSelected; with none selected nothing opens and
                ' the method returns True.
                Dim t As Task = mTaskList.Find(Function(c) c.IsSelected)
                If t IsNot Nothing Then
                    Using frmNewTask As New frmAlterTask(t, mUserID, mBrandName, bAllDayClick, GetSelectedDate(), mTaskSettings)
                    If frmNewTask.ShowDialog = DialogResult.OK AndAlso frmNewTask.Task IsNot Nothing Then
                        If Not frmNewTask.Task.Save(erMsg) Then
                            Return False
                        End If
                        If Not LoadTasks(erMsg) Then Return False
                    End If
                    End Using
                End If
                bAllDayClick = False
            Catch ex As Exception
                erMsg = ex.Message
                Return False
            End Try
            Return True

        Catch ex As Exception
            MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "Toolboxes.Daily Tasks")
        End Try
    End Function

    Private Function DeleteTask(ByRef erMsg As String) As Boolean
        MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "Toolboxes.Daily Tasks", New Object() {erMsg}, False)

        Dim sw As Stopwatch = Stopwatch.StartNew()

        Try
            Try
                Dim DeleteMe As Boolean = False

                Dim t As Task = mTaskList.Find(Function(c) c.IsSelected)
                If t IsNot Nothing Then
                    ' A task with a template belongs to a series, so the user chooses between the
                    ' whole series and this single occurrence.
                    If t.TemplateTaskID > 0 Then
                        ' this is a recurring task
                        Dim frm As New frmChangeSeries("Do you wish to delete the entire repeating series or this single task?")
                        Dim res As DialogResult = frm.ShowDialog
                        ' Disposed right after its result is read, since only the DialogResult is
                        ' needed.
                        frm.Dispose()
                        ' Yes deletes every task of the template for this user through
                        ' DeleteTaskSeries; No deletes just this task; any other result returns
                        ' False with a cancel message.
                        If res = DialogResult.Yes Then
                            ' delete the whole series
                            Dim params As OleDbParameter() = CType((New ArrayList From {
                                BuildParam.BuildParam(OleDbType.Integer, t.TemplateTaskID, "@TemplateID", ParameterDirection.Input, 0),
                                BuildParam.BuildParam(OleDbType.Integer, mUserID, "@UserID", ParameterDirection.Input, 0)
                            }).ToArray(GetType(OleDbParameter)), OleDbParameter())
                            Dim oData As New CaliberData.Data
                            If Not oData.ExecuteSP("[DeleteTaskSeries]", params, erMsg) Then Return False
                        ElseIf res = DialogResult.No Then
                            DeleteMe = True
                        Else
                            erMsg = "Cancelled by user."
                            Return False
                        End If
                    ElseIf MessageBox.Show("Are you sure you wish to delete this task?", "Delete Task", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
                        DeleteMe = True
                    End If
                    If DeleteMe Then
                        ' The flag is set before saving and cleared again if the save fails, so
                        ' the in-memory task matches what is stored.
                        t.IsDeleted = True
                        If Not t.Save(erMsg) Then
                            t.IsDeleted = False
                            Return False
                        End If
                    End If
                    ' The reload runs even when the user answered No to the plain confirmation, so
                    ' nothing changes but the list is refreshed.
                    If Not LoadTasks(erMsg) Then Return False
                End If
                bAllDayClick = False
            Catch ex As Exception
                erMsg = ex.Message
                Return False
            End Try
            Return True

        Catch ex As Exception
            MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "Toolboxes.Daily Tasks")
        End Try
    End Function

#End Region

#Region "Initial Dimension and Layout"

    Private Function InitialDimension(ByRef t As Task, iWidth As Integer, ByRef erMsg As String) As Boolean
        MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "Toolboxes.Daily Tasks", New Object() {t, iWidth, erMsg}, False)

        Dim sw As Stopwatch = Stopwatch.StartNew()

        Try
            Try
                ' Already plotted tasks keep their rectangle; only unplotted ones are sized here.
                If Not t.IsPlotted Then
                    ' The Y position used when no time slot matches the task's start time, or when
                    ' mTimePosList is Nothing.
                    Dim posY As Integer = 102
                    If mTimePosList IsNot Nothing Then
                        ' Time slots are keyed by time of day on a fixed date with seconds
                        ' dropped, so entries in mTimePosList must use the same base date to
                        ' match.
                        Dim dTimeSample As New Date(2000, 1, 1, t.StartDate.Hour, t.StartDate.Minute, 0)
                        For Each tp As TimePos In mTimePosList
                            If tp.PosTime = dTimeSample Then
                                posY = tp.Point.Y
                                Exit For
                            End If
                        Next
                    End If
                    ' Leaves a 4-pixel margin, and one more pixel comes off when the rectangle is
                    ' built.
                    Dim recWidth As Integer = iWidth - 4
                    ' Height counts 15-minute slots; a task with a null end date gets one slot.
                    Dim recHeight As Integer = 1
                    If Not t.EndDate = dNull(Nothing, 0, True, Nothing) Then

                        ' Both times are moved onto the selected date, so only their hours and
                        ' minutes take part in the duration.
                        Dim dateStart As Date = GetSelectedDate(t.StartDate.Hour, t.StartDate.Minute)
                        Dim dateEnd As Date = GetSelectedDate(t.EndDate.Hour, t.EndDate.Minute)

                        ' An end before the start is treated as one 15-minute slot rather than a
                        ' negative height.
                        If dateEnd < dateStart Then
                            dateEnd = dateStart.AddMinutes(15)
                        End If

                        Dim minDiff As Long = DateDiff(DateInterval.Minute, dateStart, dateEnd)
                        ' Durations must be whole 15-minute slots; e.g. 9:00 to 10:30 is 90
                        ' minutes, giving 6 slots and a height of 50 * 6 - 4 = 296 pixels.
                        If minDiff Mod 15 = 0 Then
                            ' The division yields a Double that is stored in an Integer; it is
                            ' exact because the remainder is zero.
                            recHeight = minDiff / 15
                        Else
                            erMsg = "Time is not in correct intervals."
                            Return False
                        End If

                    End If
                    t.Rec = New Rectangle(New Point(0, posY), New Size(recWidth - 1, 50 * recHeight - 4))
                End If
            Catch ex As Exception
                erMsg = ex.Message
                Return False
            End Try
            Return True

        Catch ex As Exception
            MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "Toolboxes.Daily Tasks")
        End Try
    End Function

    ''' <summary>
    ''' Picks through ByRef t the unplotted task with the greatest HowTall and removes it from
    ''' lTaskList, so repeated calls hand out tasks tallest first.
    ''' </summary>
    Private Function FindTallest(ByRef t As Task, ByRef lTaskList As List(Of Task), ByRef erMsg As String) As Boolean
        MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "Toolboxes.Daily Tasks", New Object() {t, lTaskList, erMsg}, False)

        Dim sw As Stopwatch = Stopwatch.StartNew()

        Try
            Try
                ' The whole list is scanned before anything is removed, so the For Each never sees
                ' the list change.
                For Each curTask As Task In lTaskList
                    If Not curTask.IsPlotted Then
                        If t Is Nothing Then
                            t = curTask
                        Else
                            ' The strict > keeps the unplotted task with the highest HowTall, and
                            ' on a tie the earlier one wins. A non-null task passed in is the
                            ' starting candidate even if it is plotted.
                            If curTask.HowTall > t.HowTall Then
                                t = curTask
                            End If
                        End If
                    End If
                Next
                ' With no unplotted task and t passed in as Nothing, t stays Nothing and this
                ' Remove finds nothing to remove.
                lTaskList.Remove(t)
            Catch ex As Exception
                erMsg = ex.Message
                Return False
            End Try
            Return True

        Catch ex As Exception
            MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "Toolboxes.Daily Tasks")
        End Try
    End Function

#End Region

End Class
