' Turns the task editor's controls into values on Task objects and saves recurring series through
' their template. SaveTask is the entry point: it runs ValidateForm, builds start and end times
' with GetStartDate and GetEndDate (or midnight values for all-day tasks), then either copies
' fields onto mTask or hands off to SaveChangesToSeries when the task or its template is
' recurring. SaveChangesToSeries reads the form fields bAskChangeSeries and bAutoChangeSeries and
' may ask through frmChangeSeries whether to edit the whole series or split off a single task; it
' calls SetRepeatingSettings to fill recurrence fields from the radio buttons and check boxes.
' LoadTypes fills the type combo that ValidateForm and the save paths read. CheckStartEndDates
' keeps the start time before the end time as either one is edited. Every method wraps its body in
' the same MethodTimeLogger Enter, Fault and Log calls around a Stopwatch.
Imports CaliberData
Imports SharedObjects

Partial Public Class frmAlterTask
    Inherits DevExpress.XtraEditors.XtraForm

#Region "Methods"

    ''' <summary>
    ''' Builds the start timestamp from the date part of dtpStart plus the hour, minute and AM/PM
    ''' combos, converting 12-hour to 24-hour time. A missing hour or minute selection counts as 0.
    ''' For example, 12 AM gives hour 0, 12 PM stays 12, and 3 PM gives 15. Any exception in the
    ''' inner block returns the value xNullFunctions.dNull gives for these arguments instead of
    ''' raising.
    ''' </summary>
    Private Function GetStartDate() As Date
        ' Purpose:  Get the appropriate Start Date from the form controls.

        Dim dResult As Date

        Const sPROCEDURE_NAME As String = "GetStartDate"
        ' The MethodInfo is found by name and an empty parameter type array, so sPROCEDURE_NAME
        ' and that array must match this parameterless declaration. The same lookup is repeated
        ' for Fault and Log.
        LoggingService.MethodTimeLogger.Enter(GetType(frmAlterTask).GetMethod(sPROCEDURE_NAME, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, New Type() {}, Nothing), "Toolboxes.Daily Tasks", False)
        Dim stpw As Stopwatch = Stopwatch.StartNew
        ' The outer Try only logs and rethrows. The inner Try turns failures into a fallback
        ' value, so errors inside the control reading never reach the outer catch.
        Try
            Try
                Dim iHour As Integer = 0
                Dim iMinutes As Integer = 0

                ' Pick up hour
                If Me.cboStartHour.SelectedItem IsNot Nothing Then
                    iHour = CInt(Me.cboStartHour.SelectedItem)
                End If

                If Me.cboStartAMPM.SelectedItem IsNot Nothing Then
                    ' SelectedItem is compared as text. An item that is neither "AM" nor "PM"
                    ' leaves the hour as picked.
                    If Me.cboStartAMPM.SelectedItem = "AM" Then
                        If iHour = 12 Then iHour = 0
                    ElseIf Me.cboStartAMPM.SelectedItem = "PM" Then
                        ' 12 PM is noon and stays 12, while 1 PM through 11 PM gain 12, so 1 PM
                        ' becomes 13.
                        If Not iHour = 12 Then iHour += 12
                    End If
                End If

                If Me.cboStartMinutes.SelectedItem IsNot Nothing Then
                    iMinutes = CInt(Me.cboStartMinutes.SelectedItem)
                End If

                ' Seconds are always zero. An hour above 23 or minute above 59 makes the Date
                ' constructor throw, which lands in the catch below.
                dResult = New Date(Me.dtpStart.Value.Year, Me.dtpStart.Value.Month, Me.dtpStart.Value.Day, iHour, iMinutes, 0)

            Catch ex As Exception
                dResult = CDate(xNullFunctions.dNull(Nothing, 0, True, Nothing))
            End Try

            Return dResult

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(GetType(frmAlterTask).GetMethod(sPROCEDURE_NAME, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, New Type() {}, Nothing), ex)
            Throw

        Finally
            stpw.Stop()
            LoggingService.MethodTimeLogger.Log(GetType(frmAlterTask).GetMethod(sPROCEDURE_NAME, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, New Type() {}, Nothing), stpw.ElapsedMilliseconds, "Toolboxes.Daily Tasks")
        End Try
    End Function
    ''' <summary>
    ''' Works like GetStartDate, but the date part comes from dtpEnd only when that picker is
    ''' enabled and ticked. Otherwise the result is dated 1 January 2000, which CheckStartEndDates
    ''' detects by its year and moves onto the start day. For example, 5:30 PM with the end picker
    ''' unticked gives 2000-01-01 17:30.
    ''' </summary>
    Private Function GetEndDate() As Date
        ' Purpose:  Get the appropriate End Date from the form controls.

        Dim dResult As Date

        Const sPROCEDURE_NAME As String = "GetEndDate"
        LoggingService.MethodTimeLogger.Enter(GetType(frmAlterTask).GetMethod(sPROCEDURE_NAME, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, New Type() {}, Nothing), "Toolboxes.Daily Tasks", False)
        Dim stpw As Stopwatch = Stopwatch.StartNew
        Try
            Try
                Dim iHour As Integer = 0
                Dim iMinutes As Integer = 0

                ' Pick up hour
                If Me.cboEndHour.SelectedItem IsNot Nothing Then
                    iHour = CInt(Me.cboEndHour.SelectedItem)
                End If

                If Me.cboEndAMPM.SelectedItem IsNot Nothing Then
                    If Me.cboEndAMPM.SelectedItem = "AM" Then
                        If iHour = 12 Then iHour = 0
                    ElseIf Me.cboEndAMPM.SelectedItem = "PM" Then
                        If Not iHour = 12 Then iHour += 12
                    End If
                End If

                If Me.cboEndMinutes.SelectedItem IsNot Nothing Then
                    iMinutes = CInt(Me.cboEndMinutes.SelectedItem)
                End If

                ' Default value.
                dResult = New Date(2000, 1, 1, iHour, iMinutes, 0)

                ' Both conditions are needed because a disabled picker can still hold a ticked
                ' state. Only then is the placeholder date replaced with the chosen end day.
                If Me.dtpEnd.Enabled AndAlso Me.dtpEnd.Checked Then
                    dResult = New Date(Me.dtpEnd.Value.Year, Me.dtpEnd.Value.Month, Me.dtpEnd.Value.Day, iHour, iMinutes, 0)
                End If

            Catch ex As Exception
                dResult = CDate(xNullFunctions.dNull(Nothing, 0, True, Nothing))
            End Try

            Return dResult

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(GetType(frmAlterTask).GetMethod(sPROCEDURE_NAME, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, New Type() {}, Nothing), ex)
            Throw

        Finally
            stpw.Stop()
            LoggingService.MethodTimeLogger.Log(GetType(frmAlterTask).GetMethod(sPROCEDURE_NAME, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, New Type() {}, Nothing), stpw.ElapsedMilliseconds, "Toolboxes.Daily Tasks")
        End Try
    End Function
    ''' <summary>
    ''' Requires a task type. For a recurring task with an end date, it compares calendar days only.
    ''' Equal days ask the user to confirm: Yes clears chkRecurring so the later save produces a
    ''' single task, and No fails with "User cancelled." An end day before the start day fails.
    ''' erMsg is written only on failure.
    ''' </summary>
    Private Function ValidateForm(ByRef erMsg As String) As Boolean
        ' Purpose:  Ensure that the values selected on the form are valid.

        Dim dResult As Boolean

        Const sPROCEDURE_NAME As String = "ValidateForm"
        ' MakeByRefType is needed so the lookup matches the ByRef String parameter. Enter receives
        ' erMsg's value at entry.
        LoggingService.MethodTimeLogger.Enter(GetType(frmAlterTask).GetMethod(sPROCEDURE_NAME, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, New Type() {GetType(String).MakeByRefType()}, Nothing), "Toolboxes.Daily Tasks", New Object() {erMsg}, False)
        Dim stpw As Stopwatch = Stopwatch.StartNew
        Try
            Try
                Dim dStart As Date
                Dim dEnd As Date

                ' Check the Task Type
                If Me.cboTypes.SelectedItem Is Nothing Then
                    erMsg = "Please select a type."
                    dResult = False
                    ' Exit Try skips the success assignment and goes straight to Return, so the
                    ' False set just above is what the caller gets.
                    Exit Try
                End If

                ' If recurring then dates must be further apart
                If (Me.chkRecurring.Enabled And Me.chkRecurring.Checked) AndAlso (Me.dtpEnd.Enabled And Me.dtpEnd.Checked) Then
                    ' Time of day is dropped, so 9:00 and 17:00 on the same day count as equal
                    ' dates.
                    dStart = New Date(Me.dtpStart.Value.Year, Me.dtpStart.Value.Month, Me.dtpStart.Value.Day)
                    dEnd = New Date(Me.dtpEnd.Value.Year, Me.dtpEnd.Value.Month, Me.dtpEnd.Value.Day)
                    If dEnd = dStart Then
                        Dim responseEquals As DialogResult = MessageBox.Show("You are attempting to create a Repeating Task with equal start and end dates. " & vbCrLf &
                                                                             "If these values are the same, the end result will be a single Task. " & vbCrLf &
                                                                             "Do you wish to proceed?", "Create Repeating Task", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                        If responseEquals <> DialogResult.Yes Then
                            erMsg = "User cancelled."
                            dResult = False
                            Exit Try
                        Else
                            ' Unticking here changes form state that SetRepeatingSettings and
                            ' SaveTask read later, so the save becomes non-recurring.
                            Me.chkRecurring.Checked = False
                        End If
                    ElseIf dEnd < dStart Then
                        erMsg = "The end date cannot be set before the start date for Repeating Tasks."
                        dResult = False
                        Exit Try
                    End If
                End If

                dResult = True

            Catch ex As Exception
                erMsg = ex.ToString
                dResult = False
            End Try

            Return dResult

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(GetType(frmAlterTask).GetMethod(sPROCEDURE_NAME, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, New Type() {GetType(String).MakeByRefType()}, Nothing), ex)
            Throw

        Finally
            stpw.Stop()
            LoggingService.MethodTimeLogger.Log(GetType(frmAlterTask).GetMethod(sPROCEDURE_NAME, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, New Type() {GetType(String).MakeByRefType()}, Nothing), stpw.ElapsedMilliseconds, "Toolboxes.Daily Tasks")
        End Try
    End Function
    ''' <summary>
    ''' Copies recurrence choices onto the task, and does nothing at all when UntilCompleted is set.
    ''' ActiveDays is a seven-character mask starting with Sunday: weekdays is "0111110", every day
    ''' is "1111111", and a custom choice is built from the day boxes. For example, Monday and
    ''' Wednesday only gives "0101000". Any property whose radio group has nothing checked keeps its
    ''' previous value.
    ''' </summary>
    Private Sub SetRepeatingSettings(ByRef t As Task)
        ' Purpose:  Set the repeating settings on the Task object.

        Const sPROCEDURE_NAME As String = "SetRepeatingSettings"
        LoggingService.MethodTimeLogger.Enter(GetType(frmAlterTask).GetMethod(sPROCEDURE_NAME, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, New Type() {GetType(Task).MakeByRefType()}, Nothing), "Toolboxes.Daily Tasks", New Object() {t}, False)
        Dim stpw As Stopwatch = Stopwatch.StartNew
        Try

            Dim sTemp As String

            If Not t.UntilCompleted Then
                If Me.chkRecurring.Checked Then
                    t.IsRecurring = True

                    ' Set basic options
                    If Me.rdoBasic.Checked Then
                        If Me.rdoWeekdays.Checked Then
                            t.ActiveDays = "0111110"
                        ElseIf Me.rdoEveryDay.Checked Then
                            t.ActiveDays = "1111111"
                        ElseIf Me.rdoCustom.Checked Then
                            ' Positions are appended in order Sunday through Saturday, so each
                            ' character's index matches its day in the mask.
                            sTemp = ""
                            If Me.chkSunday.Checked Then
                                sTemp = "1"
                            Else
                                sTemp = "0"
                            End If
                            If Me.chkMonday.Checked Then
                                sTemp &= "1"
                            Else
                                sTemp &= "0"
                            End If
                            If Me.chkTuesday.Checked Then
                                sTemp &= "1"
                            Else
                                sTemp &= "0"
                            End If
                            If Me.chkWednesday.Checked Then
                                sTemp &= "1"
                            Else
                                sTemp &= "0"
                            End If
                            If Me.chkThursday.Checked Then
                                sTemp &= "1"
                            Else
                                sTemp &= "0"
                            End If
                            If Me.chkFriday.Checked Then
                                sTemp &= "1"
                            Else
                                sTemp &= "0"
                            End If
                            If Me.chkSaturday.Checked Then
                                sTemp &= "1"
                            Else
                                sTemp &= "0"
                            End If
                            t.ActiveDays = sTemp
                        End If
                    ElseIf Me.rdoMonthly.Checked Then
                        t.Frequency = Enums.Frequency.Monthly
                    ElseIf Me.rdoQuarterly.Checked Then
                        t.Frequency = Enums.Frequency.Quarterly
                    ElseIf Me.rdoSemiAnnually.Checked Then
                        t.Frequency = Enums.Frequency.SemiAnnually
                    ElseIf Me.rdoYearly.Checked Then
                        t.Frequency = Enums.Frequency.Annually
                    End If

                    ' Set day selection option
                    If Me.rdoToday.Checked Then
                        t.DaySelection = Enums.DaySelection.Today
                    ElseIf Me.rdoFirstDay.Checked Then
                        t.DaySelection = Enums.DaySelection.FirstDay
                    ElseIf Me.rdoFirstWeekday.Checked Then
                        t.DaySelection = Enums.DaySelection.FirstWeekDay
                    ElseIf Me.rdoLastDay.Checked Then
                        t.DaySelection = Enums.DaySelection.LastDay
                    ElseIf Me.rdoLastWeekday.Checked Then
                        t.DaySelection = Enums.DaySelection.LastWeekDay
                    End If
                Else
                    ' Clearing the recurrence flag leaves ActiveDays, Frequency and DaySelection
                    ' untouched.
                    t.IsRecurring = False
                End If
            End If

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(GetType(frmAlterTask).GetMethod(sPROCEDURE_NAME, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, New Type() {GetType(Task).MakeByRefType()}, Nothing), ex)
            Throw

        Finally
            stpw.Stop()
            LoggingService.MethodTimeLogger.Log(GetType(frmAlterTask).GetMethod(sPROCEDURE_NAME, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, New Type() {GetType(Task).MakeByRefType()}, Nothing), stpw.ElapsedMilliseconds, "Toolboxes.Daily Tasks")
        End Try
    End Sub
    ''' <summary>
    ''' Applies edits to a recurring task or its template. If neither bAskChangeSeries nor
    ''' bAutoChangeSeries is set, nothing is saved and the result is True. A series edit closes the
    ''' old template on the day before the clicked date, then saves the edited values as a new
    ''' series starting on the clicked day. A single-task edit saves a non-recurring copy linked to
    ''' the template through TemplateTaskID.
    ''' </summary>
    Private Function SaveChangesToSeries(ByRef template As Task, sDate As Date, eDate As Date, ByRef erMsg As String) As Boolean
        ' Purpose:   Save Changes to Task series.

        Dim dResult As Boolean

        Const sPROCEDURE_NAME As String = "SaveChangesToSeries"
        LoggingService.MethodTimeLogger.Enter(GetType(frmAlterTask).GetMethod(sPROCEDURE_NAME, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, New Type() {GetType(Task).MakeByRefType(), GetType(Date), GetType(Date), GetType(String).MakeByRefType()}, Nothing), "Toolboxes.Daily Tasks", New Object() {template, sDate, eDate, erMsg}, False)
        Dim stpw As Stopwatch = Stopwatch.StartNew
        Try
            Try
                Dim bSeriesEdit As Boolean = True

                If Me.bAskChangeSeries Or Me.bAutoChangeSeries Then
                    ' Seeing as how we are inputting the changes into the template 
                    ' AND creating a new Task that is NOT TIED to the template in any way
                    ' we just need to put up the dialog and take their input
                    If Me.bAskChangeSeries AndAlso Me.bAutoChangeSeries Then
                        ' When both flags are set, the automatic choice wins. The dialog is
                        ' skipped and bSeriesEdit keeps its True default.
                        Me.bAskChangeSeries = False
                    End If

                    If Me.bAskChangeSeries Then
                        ' Ask Series or no series
                        Dim seriesForm As New frmChangeSeries
                        Dim responseSeries As DialogResult = seriesForm.ShowDialog()
                        ' The result is read before disposing, so the dialog can be released at
                        ' once. Yes means series, No means single task, and anything else cancels
                        ' the save.
                        seriesForm.Dispose()
                        If responseSeries = DialogResult.Yes Then
                            bSeriesEdit = True
                        ElseIf responseSeries = DialogResult.No Then
                            bSeriesEdit = False
                        Else
                            erMsg = "Save cancelled by user."
                            dResult = False
                            Exit Try
                        End If
                    End If

                    If bSeriesEdit Then
                        Me.bAlteredSeries = True

                        ' A non-recurring template under a series edit is left as it is, and the
                        ' method still returns True.
                        If template.IsRecurring Then
                            ' The ending date will be based on the day before the one we clicked on.
                            Dim sDoNotUpdateRoot As Boolean = False
                            ' Example: clicking 10 March when mTask ends at 17:00 gives eRoot of 9
                            ' March 17:00. With a template that starts 1 March, that is after the
                            ' start, so the old series ends there and the new one begins on 10
                            ' March.
                            Dim ewCalculate As Date = Me.mStartDateFromClick.AddDays(-1)
                            Dim eRoot As Date = New Date(ewCalculate.Year, ewCalculate.Month, ewCalculate.Day, Me.mTask.EndDate.Hour, Me.mTask.EndDate.Minute, 0)
                            ' Clicking on or before the template's first day would end it before
                            ' it starts. So the end is first moved to the template's start day
                            ' with its own end time.
                            If eRoot < template.StartDate Then
                                ' Will my end date be the start date?
                                eRoot = New Date(template.StartDate.Year, template.StartDate.Month, template.StartDate.Day, template.EndDate.Hour, template.EndDate.Minute, 0)
                                ' Example: a 9:00 start with an 8:00 end time is still too early,
                                ' so the end becomes 9:15 and the template is not closed.
                                If eRoot < template.StartDate Then
                                    ' We need to add 15 minutes to my current day instead from the root
                                    eRoot = template.StartDate.AddMinutes(15)
                                    sDoNotUpdateRoot = True
                                Else
                                    ' If eRoot is the same day as my root...
                                    Dim dEndRoot As Date = New Date(eRoot.Year, eRoot.Month, eRoot.Day)
                                    ' An end that lands on the template's own start day would
                                    ' leave a zero-length series. The template is not closed, and
                                    ' the single Save below overwrites the existing record instead
                                    ' of splitting it.
                                    If dEndRoot = New Date(template.StartDate.Year, template.StartDate.Month, template.StartDate.Day) Then
                                        ' do not save
                                        sDoNotUpdateRoot = True
                                    End If
                                End If
                            End If

                            ' With sDoNotUpdateRoot set, TaskID is kept, so the Save further down
                            ' writes over the original template rather than adding a second one.
                            If Not sDoNotUpdateRoot Then
                                ' End the template.
                                template.EndDate = eRoot
                                If Not template.Save(erMsg) Then
                                    dResult = False
                                    Exit Try
                                End If

                                ' Insert a new record
                                template.TaskID = 0
                                template.LastGenerated = CDate(xNullFunctions.dNull(Nothing, 0, True, Nothing))
                            End If

                            template.AllDay = Me.chkAllDay.Checked
                            template.UntilCompleted = Me.chkUntilComplete.Checked

                            ' Only put the new start date in if they did not check All Day
                            If Not template.AllDay Then
                                ' An all-day task keeps the template's existing start. Otherwise
                                ' the start moves to the clicked day with the new hour and minute.
                                template.StartDate = New Date(Me.mStartDateFromClick.Year, Me.mStartDateFromClick.Month, Me.mStartDateFromClick.Day, sDate.Hour, sDate.Minute, 0)
                            End If
                            template.TaskName = Me.txtTitle.Text
                            template.TaskDesc = Me.txtBody.Text
                            template.TaskType = CType(Me.cboTypes.SelectedItem, TaskType)
                            ' An until-completed task skips the recurrence settings and keeps
                            ' whatever EndDate it had at this point, which is eRoot if the
                            ' template was closed above.
                            If Not template.UntilCompleted Then
                                Me.SetRepeatingSettings(template)
                                template.EndDate = eDate
                            Else
                                ' Turn off recurring
                                template.IsRecurring = False
                            End If

                            If Not template.Save(erMsg) Then
                                dResult = False
                                Exit Try
                            End If
                        End If
                    Else
                        ' Create New Task.
                        template.IsRecurring = False
                        ' The copy remembers its template through TemplateTaskID and gets TaskID
                        ' 0. Its start moves to the clicked day even when All Day is ticked.
                        template.TemplateTaskID = template.TaskID
                        template.TaskID = 0
                        template.TaskName = Me.txtTitle.Text
                        template.TaskType = CType(Me.cboTypes.SelectedItem, TaskType)
                        template.TaskDesc = Me.txtBody.Text
                        template.AllDay = Me.chkAllDay.Checked
                        template.UntilCompleted = Me.chkUntilComplete.Checked
                        template.StartDate = New Date(Me.mStartDateFromClick.Year, Me.mStartDateFromClick.Month, Me.mStartDateFromClick.Day, sDate.Hour, sDate.Minute, 0)
                        template.EndDate = eDate

                        If Not template.Save(erMsg) Then
                            dResult = False
                            Exit Try
                        End If
                    End If
                End If

                ' This is also reached when neither series flag was set, in which case no Save
                ' ran.
                dResult = True

            Catch ex As Exception
                erMsg = ex.ToString
                dResult = False
            End Try

            Return dResult

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(GetType(frmAlterTask).GetMethod(sPROCEDURE_NAME, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, New Type() {GetType(Task).MakeByRefType(), GetType(Date), GetType(Date), GetType(String).MakeByRefType()}, Nothing), ex)
            Throw

        Finally
            stpw.Stop()
            LoggingService.MethodTimeLogger.Log(GetType(frmAlterTask).GetMethod(sPROCEDURE_NAME, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, New Type() {GetType(Task).MakeByRefType(), GetType(Date), GetType(Date), GetType(String).MakeByRefType()}, Nothing), stpw.ElapsedMilliseconds, "Toolboxes.Daily Tasks")
        End Try
    End Function
    ''' <summary>
    ''' Validates the form, creates mTask if needed, and computes the new start and end. Recurring
    ''' tasks go through SaveChangesToSeries. Other tasks get their fields copied, and a task linked
    ''' to a loaded template also updates that template's series. It returns False with erMsg filled
    ''' whenever validation, a series save or an exception stops it.
    ''' </summary>
    Private Function SaveTask(ByRef erMsg As String) As Boolean
        ' Purpose:  Save the Task and Series.

        Dim dResult As Boolean

        Const sPROCEDURE_NAME As String = "SaveTask"
        LoggingService.MethodTimeLogger.Enter(GetType(frmAlterTask).GetMethod(sPROCEDURE_NAME, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, New Type() {GetType(String).MakeByRefType()}, Nothing), "Toolboxes.Daily Tasks", New Object() {erMsg}, False)
        Dim stpw As Stopwatch = Stopwatch.StartNew
        Try
            Try
                ' Check values.
                If Not Me.ValidateForm(erMsg) Then
                    dResult = False
                    Exit Try
                End If

                ' Both values start at the dNull result, so all-day branches that leave the end
                ' unset still pass a defined value onward.
                Dim dNewStart As Date = CDate(xNullFunctions.dNull(Nothing, 0, True, Nothing))
                Dim dNewEnd As Date = CDate(xNullFunctions.dNull(Nothing, 0, True, Nothing))

                ' Update Task object.
                If Me.mTask Is Nothing Then Me.mTask = New Task
                If Not Me.chkAllDay.Checked Then
                    dNewStart = Me.GetStartDate
                    dNewEnd = Me.GetEndDate

                    ' Sets the End Date to be after the Start Date if the End Date comes before it
                    If Me.dtpEnd.Enabled And Me.dtpEnd.Checked Then
                        ' Full timestamps are compared, but only when an end date is in use.
                        ' Example: start 3 PM and end 2 PM on the same day gives an end of 3:15
                        ' PM.
                        If dNewStart > dNewEnd Then dNewEnd = dNewStart.AddMinutes(15)
                    End If
                Else
                    ' Set the start value to the date with an AllDay Label and the end date if not set to until complete
                    dNewStart = New Date(Me.dtpStart.Value.Year, Me.dtpStart.Value.Month, Me.dtpStart.Value.Day, 0, 0, 0)
                    If Not Me.chkUntilComplete.Checked Then
                        If Me.dtpEnd.Enabled AndAlso Me.dtpEnd.Checked Then
                            dNewEnd = New Date(Me.dtpEnd.Value.Year, Me.dtpEnd.Value.Month, Me.dtpEnd.Value.Day, 0, 0, 0)
                        End If
                    End If
                End If

                If Me.mTask.IsRecurring Then
                    ' Save new info based on user input.
                    If Not Me.SaveChangesToSeries(Me.mTask, dNewStart, dNewEnd, erMsg) Then
                        dResult = False
                        Exit Try
                    End If
                Else
                    ' Update actual task properties.
                    Me.mTask.TaskName = Me.txtTitle.Text
                    Me.mTask.TaskType = CType(Me.cboTypes.SelectedItem, TaskType)
                    Me.mTask.TaskDesc = Me.txtBody.Text
                    Me.mTask.AllDay = Me.chkAllDay.Checked
                    If Not Me.mTask.AllDay Then
                        ' An existing task keeps its stored calendar day, and only the hour and
                        ' minute change. The end is placed on that same day.
                        Me.mTask.StartDate = New Date(Me.mTask.StartDate.Year, Me.mTask.StartDate.Month, Me.mTask.StartDate.Day, dNewStart.Hour, dNewStart.Minute, 0)
                        Me.mTask.EndDate = New Date(Me.mTask.StartDate.Year, Me.mTask.StartDate.Month, Me.mTask.StartDate.Day, dNewEnd.Hour, dNewEnd.Minute, 0)
                    End If
                    ' Status is read only when the combo is shown, so a hidden combo leaves the
                    ' stored status unchanged.
                    If Me.cboStatuses.Visible Then
                        Me.mTask.Status = CType(Me.cboStatuses.SelectedItem, TaskStatus)
                    End If
                    If Not Me.mTask.IsRecurring Then
                        Me.mTask.UntilCompleted = Me.chkUntilComplete.Checked
                    End If

                    ' If this is a new task or you set it to be recurring, set the settings.
                    If Me.mTask.TaskID = 0 Then
                        Me.mTask.StartDate = dNewStart
                        Me.mTask.EndDate = dNewEnd
                        SetRepeatingSettings(Me.mTask)
                    ElseIf Me.mTask.TemplateTaskID > 0 And Me.mTemplate IsNot Nothing Then
                        If Not Me.SaveChangesToSeries(Me.mTemplate, dNewStart, dNewEnd, erMsg) Then
                            dResult = False
                            Exit Try
                        End If
                        Me.mTask.TemplateTaskID = Me.mTemplate.TaskID
                    End If
                End If

                dResult = True

            Catch ex As Exception
                erMsg = ex.ToString
                dResult = False
            End Try

            Return dResult

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(GetType(frmAlterTask).GetMethod(sPROCEDURE_NAME, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, New Type() {GetType(String).MakeByRefType()}, Nothing), ex)
            Throw

        Finally
            stpw.Stop()
            LoggingService.MethodTimeLogger.Log(GetType(frmAlterTask).GetMethod(sPROCEDURE_NAME, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, New Type() {GetType(String).MakeByRefType()}, Nothing), stpw.ElapsedMilliseconds, "Toolboxes.Daily Tasks")
        End Try
    End Function
    ''' <summary>
    ''' Clears the type combo, runs GetTaskTypes for the user RefID held in Globals.gUsr, and adds a
    ''' TaskType for each row that has Display set and is not a system type. It then selects the
    ''' first type marked IsDefault. On failure it returns False with the exception's Message, not
    ''' the full text used elsewhere.
    ''' </summary>
    Private Function LoadTypes(ByRef erMsg As String) As Boolean
        ' Purpose:  Call the stored procedure to load the different Task Types.

        Dim dResult As Boolean

        Const sPROCEDURE_NAME As String = "LoadTypes"
        LoggingService.MethodTimeLogger.Enter(GetType(frmAlterTask).GetMethod(sPROCEDURE_NAME, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, New Type() {GetType(String).MakeByRefType()}, Nothing), "Toolboxes.Daily Tasks", New Object() {erMsg}, False)
        Dim stpw As Stopwatch = Stopwatch.StartNew
        Try
            Try
                Me.cboTypes.ClearItems()

                ' Execute SP and fill with data.
                Dim cData As New CaliberData.Data
                Dim tmpDS As New DataSet
                Dim sParamList() As OleDb.OleDbParameter
                Dim pList As New ArrayList
                pList.Add(AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.Integer, Globals.gUsr.RefID, "@UserID", ParameterDirection.Input, 0))
                ' The ArrayList is converted to a typed OleDbParameter array because ExecuteSPFill
                ' takes an array.
                sParamList = CType(pList.ToArray(GetType(OleDb.OleDbParameter)), OleDb.OleDbParameter())
                ' The result table is named "Types", and the loop below reads it back under that
                ' name.
                If Not cData.ExecuteSPFill("[GetTaskTypes]", sParamList, "Types", tmpDS, erMsg) Then
                    dResult = False
                    Exit Try
                End If

                ' Load data into the form.
                For Each cRow As DataRow In tmpDS.Tables("Types").Rows
                    Dim tmpType As New TaskType(cRow)
                    If tmpType.Display And Not tmpType.SystemType Then
                        Me.cboTypes.AddItem(tmpType)
                    End If
                Next

                ' Select the default type.
                If Me.cboTypes.GetItems.Count > 0 Then
                    ' Index 0 is selected first, so a type is chosen even when none is flagged
                    ' default. The loop then switches to the first default it meets.
                    Me.cboTypes.SelectedIndex = 0
                    For Each i As TaskType In Me.cboTypes.GetItems
                        If i.IsDefault Then
                            Me.cboTypes.SelectedItem = i
                            Exit For
                        End If
                    Next
                End If

                dResult = True

            Catch ex As Exception
                erMsg = ex.Message
                dResult = False
            End Try

            Return dResult

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(GetType(frmAlterTask).GetMethod(sPROCEDURE_NAME, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, New Type() {GetType(String).MakeByRefType()}, Nothing), ex)
            Throw

        Finally
            stpw.Stop()
            LoggingService.MethodTimeLogger.Log(GetType(frmAlterTask).GetMethod(sPROCEDURE_NAME, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, New Type() {GetType(String).MakeByRefType()}, Nothing), stpw.ElapsedMilliseconds, "Toolboxes.Daily Tasks")
        End Try
    End Function
    ''' <summary>
    ''' Keeps start before end after one side is edited. When the start changed and the end is at or
    ''' before it, the end becomes start plus 15 minutes. When the end changed and the start is at
    ''' or after it, the start becomes end minus 15 minutes. Example: a 10:00 start with a 9:45 end
    ''' after editing the start gives 10:15. Exceptions inside the body are caught and dropped.
    ''' </summary>
    Private Sub CheckStartEndDates(ByVal bChangedStart As Boolean)
        ' Purpose:  Manually validating that the start date is before the end date

        Const sPROCEDURE_NAME As String = "CheckStartEndDates"
        LoggingService.MethodTimeLogger.Enter(GetType(frmAlterTask).GetMethod(sPROCEDURE_NAME, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, New Type() {GetType(Boolean)}, Nothing), "Toolboxes.Daily Tasks", New Object() {bChangedStart}, False)
        Dim stpw As Stopwatch = Stopwatch.StartNew
        Try
            Try
                Dim dStart, dEnd As Date

                dStart = Me.GetStartDate
                dEnd = Me.GetEndDate
                ' The year-2000 placeholder from GetEndDate carries only a time, so it is moved
                ' onto the start day to make the comparison meaningful.
                If dEnd.Year = 2000 Then dEnd = New Date(dStart.Year, dStart.Month, dStart.Day, dEnd.Hour, dEnd.Minute, 0)

                ' Compare values
                If bChangedStart Then
                    ' Start Date was changed, compare End Date
                    If dEnd <= dStart Then
                        ' Set value.
                        dEnd = dStart.AddMinutes(15)
                        ' The message appears only when an adjustment was made. SetEndDate below
                        ' runs either way, even with the end unchanged.
                        Me.DisplayTimeMessage()
                    End If
                    Me.SetEndDate(dEnd, False)
                Else
                    ' End Date was changed, compare start date.
                    If dStart >= dEnd Then
                        ' Set Value
                        dStart = dEnd.AddMinutes(-15)
                        Me.DisplayTimeMessage()
                    End If
                    ' The start is written back even when it was not adjusted.
                    Me.SetStartDate(dStart)
                End If

            Catch ex As Exception
            End Try

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(GetType(frmAlterTask).GetMethod(sPROCEDURE_NAME, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, New Type() {GetType(Boolean)}, Nothing), ex)
            Throw

        Finally
            stpw.Stop()
            LoggingService.MethodTimeLogger.Log(GetType(frmAlterTask).GetMethod(sPROCEDURE_NAME, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, New Type() {GetType(Boolean)}, Nothing), stpw.ElapsedMilliseconds, "Toolboxes.Daily Tasks")
        End Try

    End Sub

#End Region

End Class
