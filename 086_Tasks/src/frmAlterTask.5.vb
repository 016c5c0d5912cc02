' Partial form logic for task editing that copies dates into the 12-hour start/end hour, minute
' and AM/PM combo boxes, fills the seven weekday check boxes from a day pattern, and enables or
' hides controls as the all-day, recurring and pattern options change. Every method follows the
' same shape: MethodTimeLogger.Enter, a Stopwatch, a Fault log plus rethrow, and a timing Log in
' Finally. Shared fields tie the pieces together. bManualDateChange is held True while dates are
' written programmatically, and bLoading suppresses series flags and date re-checks during
' loading. mTask and mTemplate decide whether the series flags are recorded at all.
Imports LoggingService
Imports System.Reflection

Partial Public Class frmAlterTask
    Inherits DevExpress.XtraEditors.XtraForm

#Region "Private Methods"

    ''' <summary>
    ''' Shows frmExplainTime only when end-time entry is enabled, settings exist and HideTimeMessage
    ''' is False; any exception in that flow is caught by the inner Try and discarded, so the outer
    ''' Fault branch is not reached from it.
    ''' </summary>
    Public Sub DisplayTimeMessage()
        ' GetMethod with an empty Type array selects the public parameterless overload; the same
        ' lookup is repeated for Fault and Log so all three entries name one method.
        MethodTimeLogger.Enter(GetType(frmAlterTask).GetMethod("DisplayTimeMessage", New Type() {}), "Toolboxes.Daily Tasks", False)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try

            Dim frmET As frmExplainTime
            Dim sErMsg As String

            Try

                'Only give the message if time is being entered
                If cboEndHour.Enabled Then

                    ' With no settings object the dialog is never shown and nothing can be
                    ' persisted.
                    If Not mTaskSettings Is Nothing Then
                        If Not mTaskSettings.HideTimeMessage Then
                            frmET = New frmExplainTime

                            ' DoNotShow is honoured only on an OK result, so cancelling the dialog
                            ' leaves the message enabled for next time.
                            If frmET.ShowDialog = Windows.Forms.DialogResult.OK Then
                                If frmET.DoNotShow Then
                                    mTaskSettings.HideTimeMessage = True

                                    ' Save signals failure by returning False; the message box
                                    ' then shows whatever sErMsg holds after the call.
                                    sErMsg = ""
                                    If Not mTaskSettings.Save(sErMsg) Then
                                        MessageBox.Show(sErMsg, mBrandname, MessageBoxButtons.OK, MessageBoxIcon.Stop)
                                    End If

                                End If
                            End If
                            ' A form shown with ShowDialog is not disposed when it closes, so it
                            ' is released here once its result and DoNotShow have been read.
                            frmET.Dispose()

                        End If
                    End If

                End If

            Catch ex As Exception
            End Try

        Catch ex As Exception
            ' Throw without an argument rethrows the same exception with its stack intact after
            ' the fault is logged.
            MethodTimeLogger.Fault(GetType(frmAlterTask).GetMethod("DisplayTimeMessage", New Type() {}), ex)
            Throw
        Finally
            ' Runs on success and failure alike, so every call gets a timing entry.
            sw.Stop()
            MethodTimeLogger.Log(GetType(frmAlterTask).GetMethod("DisplayTimeMessage", New Type() {}), sw.ElapsedMilliseconds, "Toolboxes.Daily Tasks")
        End Try
    End Sub


    ''' <summary>
    ''' Writes nDate into dtpStart and mirrors its time into the start combo boxes, but only while
    ''' cboStartHour is enabled; when the all-day box disables the time combos this method changes
    ''' nothing at all.
    ''' </summary>
    Private Sub SetStartDate(ByVal nDate As Date)
        ' The method is Private, so NonPublic Or Instance is needed for reflection to find it; the
        ' Type array pins the Date overload and nDate is passed along for the entry log.
        MethodTimeLogger.Enter(GetType(frmAlterTask).GetMethod("SetStartDate", BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {GetType(Date)}, Nothing), "Toolboxes.Daily Tasks", New Object() {nDate}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
            Dim sHour As String

            Try

                If cboStartHour.Enabled Then
                    ' Held True for the whole programmatic update and cleared at the end or in the
                    ' Catch, so it does not stay set after a failure.
                    bManualDateChange = True
                    dtpStart.Value = nDate

                    ' Converts the picker's 24-hour clock to the 12-hour combo text: hour 0
                    ' becomes "12", hour 13 becomes "1", 12 stays "12" and 9 stays "9"; the two
                    ' checks never both apply.
                    sHour = dtpStart.Value.Hour.ToString

                    If sHour = "0" Then
                        sHour = "12"
                    End If

                    If dtpStart.Value.Hour > 12 Then
                        sHour = (dtpStart.Value.Hour - 12).ToString
                    End If

                    ' Matching is exact string equality; if no item equals sHour the current
                    ' selection is left unchanged.
                    For Each s As String In cboStartHour.GetItems
                        If s = sHour Then
                            cboStartHour.SelectedItem = s
                            Exit For
                        End If
                    Next

                    ' Minute 0 selects the first item directly, while other minutes need an item
                    ' whose text matches exactly, so 5 matches "5" but not "05", and a minute
                    ' missing from the list keeps the old selection.
                    If dtpStart.Value.Minute = 0 Then
                        cboStartMinutes.SelectedIndex = 0
                    Else
                        For Each s As String In cboStartMinutes.GetItems
                            If s = dtpStart.Value.Minute.ToString Then
                                cboStartMinutes.SelectedIndex = cboStartMinutes.GetItems.IndexOf(s)
                                Exit For
                            End If
                        Next
                    End If

                    ' ToString("tt") yields the current culture's AM/PM designator, so a match
                    ' depends on the combo items using the same text as that culture.
                    For Each s As String In cboStartAMPM.GetItems
                        If s = dtpStart.Value.ToString("tt") Then
                            cboStartAMPM.SelectedItem = s
                            Exit For
                        End If
                    Next
                    bManualDateChange = False

                End If


            Catch ex As Exception
                ' Clears the flag on failure; the exception is swallowed here, so callers see a
                ' normal return.
                bManualDateChange = False
            End Try

        Catch ex As Exception
            MethodTimeLogger.Fault(GetType(frmAlterTask).GetMethod("SetStartDate", BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {GetType(Date)}, Nothing), ex)
            Throw
        Finally
            sw.Stop()
            MethodTimeLogger.Log(GetType(frmAlterTask).GetMethod("SetStartDate", BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {GetType(Date)}, Nothing), sw.ElapsedMilliseconds, "Toolboxes.Daily Tasks")
        End Try
    End Sub

    ''' <summary>
    ''' Stores the end time in mEndDate and mirrors it into the end combo boxes when end-time entry
    ''' is enabled, or unconditionally when bOverride is True.
    ''' </summary>
    Private Sub SetEndDate(ByVal nDate As Date, ByVal bOverride As Boolean)
        MethodTimeLogger.Enter(GetType(frmAlterTask).GetMethod("SetEndDate", BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {GetType(Date), GetType(Boolean)}, Nothing), "Toolboxes.Daily Tasks", New Object() {nDate, bOverride}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
            Dim sHour As String
            Dim bHasEnd As Boolean
            ' Captured before any control changes, so the Finally step uses the picker's state as
            ' it was on entry.
            bHasEnd = dtpEnd.Enabled And dtpEnd.Checked

            Try
                If cboEndHour.Enabled Or bOverride Then
                    bManualDateChange = True
                    ' Seconds are dropped, so an input of 14:35:47 is stored as 14:35:00; if the
                    ' guarding If is skipped, mEndDate keeps its previous value.
                    mEndDate = New DateTime(nDate.Year, nDate.Month, nDate.Day, nDate.Hour, nDate.Minute, 0)

                    For Each s As String In cboEndHour.GetItems
                        ' Uses the same 24-to-12-hour rule as SetStartDate (0 to "12", 13 to "1"),
                        ' recomputed on each pass with the same result each time.
                        sHour = mEndDate.Hour.ToString

                        If sHour = "0" Then
                            sHour = "12"
                        End If

                        If mEndDate.Hour > 12 Then
                            sHour = (mEndDate.Hour - 12).ToString
                        End If

                        If s = sHour Then
                            cboEndHour.SelectedItem = s
                            Exit For
                        End If
                    Next

                    ' Minute 0 picks the first item; other minutes need an exact text match such
                    ' as 45 to "45".
                    If mEndDate.Minute = 0 Then
                        cboEndMinutes.SelectedIndex = 0
                    Else
                        For Each s As String In cboEndMinutes.GetItems
                            If s = mEndDate.Minute.ToString Then
                                cboEndMinutes.SelectedIndex = cboEndMinutes.GetItems.IndexOf(s)
                                Exit For
                            End If
                        Next
                    End If

                    ' The end AM/PM item is chosen from the culture designator of mEndDate.
                    For Each s As String In cboEndAMPM.GetItems
                        If s = mEndDate.ToString("tt") Then
                            cboEndAMPM.SelectedItem = s
                            Exit For
                        End If
                    Next
                End If

            Catch ex As Exception
            Finally
                ' Runs even when the combo update failed or was skipped, and only touches the
                ' picker if it was enabled and checked on entry.
                If bHasEnd Then
                    ' Keeps only the date part so the comparisons below ignore the time of day.
                    Dim dTemp As DateTime = New DateTime(mEndDate.Year, mEndDate.Month, mEndDate.Day)
                    'Toolboxes sometimes set the end date to 1899 which negates all of the check
                    If dTemp > New DateTime(2000, 1, 1) Then
                        ' An end on the same calendar day as the start leaves the picker
                        ' untouched; only a later or earlier calendar day is written back as the
                        ' end value.
                        If dTemp <> New DateTime(dtpStart.Value.Year, dtpStart.Value.Month, dtpStart.Value.Day) Then
                            dtpEnd.Checked = True
                            dtpEnd.Value = mEndDate
                        End If
                    End If

                End If
                ' Cleared in Finally, so the flag is reset even after a swallowed exception.
                bManualDateChange = False
            End Try

        Catch ex As Exception
            MethodTimeLogger.Fault(GetType(frmAlterTask).GetMethod("SetEndDate", BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {GetType(Date), GetType(Boolean)}, Nothing), ex)
            Throw
        Finally
            sw.Stop()
            MethodTimeLogger.Log(GetType(frmAlterTask).GetMethod("SetEndDate", BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {GetType(Date), GetType(Boolean)}, Nothing), sw.ElapsedMilliseconds, "Toolboxes.Daily Tasks")
        End Try
    End Sub

    ''' <summary>
    ''' Reads sActiveDays as a seven-character pattern where position 0 is Sunday through position 6
    ''' Saturday and only "1" checks a box; "0111110" checks Monday to Friday. Text past seven
    ''' characters is ignored.
    ''' </summary>
    Private Function SelectDays(ByVal sActiveDays As String, ByRef erMsg As String) As Boolean
        ' MakeByRefType is required to match the ByRef erMsg parameter; without it the reflection
        ' lookup would not find this overload.
        MethodTimeLogger.Enter(GetType(frmAlterTask).GetMethod("SelectDays", BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {GetType(String), GetType(String).MakeByRefType()}, Nothing), "Toolboxes.Daily Tasks", New Object() {sActiveDays, erMsg}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew()

        Try

            Dim c() As Char

            Try

                ' A Nothing string makes ToArray raise ArgumentNullException, which the inner
                ' Catch turns into a False return.
                c = sActiveDays.AsEnumerable.ToArray

                ' An empty pattern leaves every box unchanged and still returns True. A non-empty
                ' pattern shorter than seven characters sets the earlier boxes, then raises an
                ' index error that returns False with erMsg filled.
                If c.Count > 0 Then
                    chkSunday.Checked = (c(0) = "1")
                    chkMonday.Checked = (c(1) = "1")
                    chkTuesday.Checked = (c(2) = "1")
                    chkWednesday.Checked = (c(3) = "1")
                    chkThursday.Checked = (c(4) = "1")
                    chkFriday.Checked = (c(5) = "1")
                    chkSaturday.Checked = (c(6) = "1")
                End If

            Catch ex As Exception
                erMsg = ex.Message
                Return False
            End Try

            Return True
        Catch ex As Exception
            MethodTimeLogger.Fault(GetType(frmAlterTask).GetMethod("SelectDays", BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {GetType(String), GetType(String).MakeByRefType()}, Nothing), ex)
            Throw
        Finally
            sw.Stop()
            MethodTimeLogger.Log(GetType(frmAlterTask).GetMethod("SelectDays", BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {GetType(String), GetType(String).MakeByRefType()}, Nothing), sw.ElapsedMilliseconds, "Toolboxes.Daily Tasks")
        End Try
    End Function

    ''' <summary>
    ''' Records bSet in bAskChangeSeries only outside loading, and only for a template or a
    ''' recurring task; otherwise the flag keeps its old value. When a template is present, mTask is
    ''' not consulted.
    ''' </summary>
    Private Sub SetAskChangeSeries(ByVal bSet As Boolean)
        MethodTimeLogger.Enter(GetType(frmAlterTask).GetMethod("SetAskChangeSeries", BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {GetType(Boolean)}, Nothing), "Toolboxes.Daily Tasks", New Object() {bSet}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try

            If Not bLoading Then
                If Not mTemplate Is Nothing Then
                    bAskChangeSeries = bSet
                Else
                    If Not mTask Is Nothing Then
                        If mTask.IsRecurring Then
                            bAskChangeSeries = bSet
                        End If
                    End If
                End If
            End If
        Catch ex As Exception
            MethodTimeLogger.Fault(GetType(frmAlterTask).GetMethod("SetAskChangeSeries", BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {GetType(Boolean)}, Nothing), ex)
            Throw
        Finally
            sw.Stop()
            MethodTimeLogger.Log(GetType(frmAlterTask).GetMethod("SetAskChangeSeries", BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {GetType(Boolean)}, Nothing), sw.ElapsedMilliseconds, "Toolboxes.Daily Tasks")
        End Try
    End Sub

    ''' <summary>
    ''' Same gating as SetAskChangeSeries, applied to bAutoChangeSeries: it is ignored while
    ''' bLoading is True or for a non-recurring task without a template.
    ''' </summary>
    Private Sub SetAutoChangeSeries(ByVal bSet As Boolean)
        MethodTimeLogger.Enter(GetType(frmAlterTask).GetMethod("SetAutoChangeSeries", BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {GetType(Boolean)}, Nothing), "Toolboxes.Daily Tasks", New Object() {bSet}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try

            If Not bLoading Then
                If Not mTemplate Is Nothing Then
                    bAutoChangeSeries = bSet
                Else
                    If Not mTask Is Nothing Then
                        If mTask.IsRecurring Then
                            bAutoChangeSeries = bSet
                        End If
                    End If
                End If
            End If
        Catch ex As Exception
            MethodTimeLogger.Fault(GetType(frmAlterTask).GetMethod("SetAutoChangeSeries", BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {GetType(Boolean)}, Nothing), ex)
            Throw
        Finally
            sw.Stop()
            MethodTimeLogger.Log(GetType(frmAlterTask).GetMethod("SetAutoChangeSeries", BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {GetType(Boolean)}, Nothing), sw.ElapsedMilliseconds, "Toolboxes.Daily Tasks")
        End Try
    End Sub

#End Region

    ''' <summary>
    ''' LoadForm fills the form; on failure its message is shown with a fixed caption rather than
    ''' mBrandname, and the form still opens.
    ''' </summary>
    Private Sub frmAlterTask_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        MethodTimeLogger.Enter(GetType(frmAlterTask).GetMethod("frmAlterTask_Load", BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {GetType(Object), GetType(EventArgs)}, Nothing), "Toolboxes.Daily Tasks", New Object() {sender, e}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
            Dim sErMsg As String

            sErMsg = ""
            If Not LoadForm(sErMsg) Then
                MsgBox(sErMsg, MsgBoxStyle.Exclamation, "Caliber")
            End If

        Catch ex As Exception
            MethodTimeLogger.Fault(GetType(frmAlterTask).GetMethod("frmAlterTask_Load", BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {GetType(Object), GetType(EventArgs)}, Nothing), ex)
            Throw
        Finally
            sw.Stop()
            MethodTimeLogger.Log(GetType(frmAlterTask).GetMethod("frmAlterTask_Load", BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {GetType(Object), GetType(EventArgs)}, Nothing), sw.ElapsedMilliseconds, "Toolboxes.Daily Tasks")
        End Try
    End Sub

    ''' <summary>
    ''' All six time combo boxes follow the all-day box. Because SetStartDate and SetEndDate test
    ''' cboStartHour and cboEndHour Enabled, checking all-day stops them from writing times, except
    ''' SetEndDate when bOverride is True.
    ''' </summary>
    Private Sub chkAllDay_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkAllDay.CheckedChanged
        MethodTimeLogger.Enter(GetType(frmAlterTask).GetMethod("chkAllDay_CheckedChanged", BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {GetType(Object), GetType(EventArgs)}, Nothing), "Toolboxes.Daily Tasks", New Object() {sender, e}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try


            cboStartHour.Enabled = Not chkAllDay.Checked
            cboStartMinutes.Enabled = Not chkAllDay.Checked
            cboStartAMPM.Enabled = Not chkAllDay.Checked

            cboEndHour.Enabled = Not chkAllDay.Checked
            cboEndMinutes.Enabled = Not chkAllDay.Checked
            cboEndAMPM.Enabled = Not chkAllDay.Checked

            ' CheckStartEndDates(True) runs only when all-day is turned off outside loading, so
            ' times restored by the user are re-examined.
            If Not chkAllDay.Checked And Not bLoading Then
                CheckStartEndDates(True)
            End If

        Catch ex As Exception
            MethodTimeLogger.Fault(GetType(frmAlterTask).GetMethod("chkAllDay_CheckedChanged", BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {GetType(Object), GetType(EventArgs)}, Nothing), ex)
            Throw
        Finally
            sw.Stop()
            MethodTimeLogger.Log(GetType(frmAlterTask).GetMethod("chkAllDay_CheckedChanged", BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {GetType(Object), GetType(EventArgs)}, Nothing), sw.ElapsedMilliseconds, "Toolboxes.Daily Tasks")
        End Try
    End Sub

    Private Sub chkUntilComplete_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkUntilComplete.CheckedChanged
        MethodTimeLogger.Enter(GetType(frmAlterTask).GetMethod("chkUntilComplete_CheckedChanged", BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {GetType(Object), GetType(EventArgs)}, Nothing), "Toolboxes.Daily Tasks", New Object() {sender, e}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try

            ' The end-date picker needs both recurrence on and until-complete off; for example,
            ' recurring checked with until-complete checked gives False.
            grpRecurring.Enabled = Not chkUntilComplete.Checked
            dtpEnd.Enabled = (Not chkUntilComplete.Checked) And (chkRecurring.Checked)
            ' Unchecking the disabled picker makes a later SetEndDate see bHasEnd as False, so it
            ' will not write the end date back.
            If dtpEnd.Enabled = False Then dtpEnd.Checked = False

        Catch ex As Exception
            MethodTimeLogger.Fault(GetType(frmAlterTask).GetMethod("chkUntilComplete_CheckedChanged", BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {GetType(Object), GetType(EventArgs)}, Nothing), ex)
            Throw
        Finally
            sw.Stop()
            MethodTimeLogger.Log(GetType(frmAlterTask).GetMethod("chkUntilComplete_CheckedChanged", BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {GetType(Object), GetType(EventArgs)}, Nothing), sw.ElapsedMilliseconds, "Toolboxes.Daily Tasks")
        End Try
    End Sub

    Private Sub chkRecurring_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkRecurring.CheckedChanged
        MethodTimeLogger.Enter(GetType(frmAlterTask).GetMethod("chkRecurring_CheckedChanged", BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {GetType(Object), GetType(EventArgs)}, Nothing), "Toolboxes.Daily Tasks", New Object() {sender, e}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try

            ' All three recurrence panels share the recurring state, whichever of basic or
            ' advanced is currently visible.
            pnlRepeating.Enabled = chkRecurring.Checked
            pnlAdvanced.Enabled = chkRecurring.Checked
            pnlBasic.Enabled = chkRecurring.Checked

            ' Here the picker follows chkRecurring alone, so turning recurrence on enables it even
            ' while chkUntilComplete is checked, until that box changes again.
            dtpEnd.Enabled = chkRecurring.Checked
            If dtpEnd.Enabled = False Then
                dtpEnd.Checked = False
            Else
                ' With a task loaded, the picker is restored from the task's stored end date.
                ' Without a task, its Checked state stays as it was.
                If Not mTask Is Nothing Then
                    If mTask.HasEndDate Then
                        dtpEnd.Checked = True
                        dtpEnd.EditValue = mTask.EndDate
                    Else
                        dtpEnd.Checked = False
                    End If
                End If
            End If

            ' Dates are re-checked only when recurrence is switched on outside loading.
            If chkRecurring.Checked And Not bLoading Then
                CheckStartEndDates(True)
            End If

        Catch ex As Exception
            MethodTimeLogger.Fault(GetType(frmAlterTask).GetMethod("chkRecurring_CheckedChanged", BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {GetType(Object), GetType(EventArgs)}, Nothing), ex)
            Throw
        Finally
            sw.Stop()
            MethodTimeLogger.Log(GetType(frmAlterTask).GetMethod("chkRecurring_CheckedChanged", BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {GetType(Object), GetType(EventArgs)}, Nothing), sw.ElapsedMilliseconds, "Toolboxes.Daily Tasks")
        End Try
    End Sub

    ''' <summary>
    ''' One handler serves five frequency radio buttons. Only rdoBasic decides which of the two
    ''' panels is visible, and any change marks the series as changed through SetAutoChangeSeries,
    ''' which itself ignores calls during loading.
    ''' </summary>
    Private Sub rdoBasic_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rdoYearly.CheckedChanged, rdoMonthly.CheckedChanged, rdoQuarterly.CheckedChanged, rdoBasic.CheckedChanged, rdoSemiAnnually.CheckedChanged
        MethodTimeLogger.Enter(GetType(frmAlterTask).GetMethod("rdoBasic_CheckedChanged", BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {GetType(Object), GetType(EventArgs)}, Nothing), "Toolboxes.Daily Tasks", New Object() {sender, e}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try


            pnlBasic.Visible = rdoBasic.Checked
            pnlAdvanced.Visible = Not rdoBasic.Checked

            SetAutoChangeSeries(True)
        Catch ex As Exception
            MethodTimeLogger.Fault(GetType(frmAlterTask).GetMethod("rdoBasic_CheckedChanged", BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {GetType(Object), GetType(EventArgs)}, Nothing), ex)
            Throw
        Finally
            sw.Stop()
            MethodTimeLogger.Log(GetType(frmAlterTask).GetMethod("rdoBasic_CheckedChanged", BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {GetType(Object), GetType(EventArgs)}, Nothing), sw.ElapsedMilliseconds, "Toolboxes.Daily Tasks")
        End Try
    End Sub

    ''' <summary>
    ''' Serves the three day-pattern radio buttons: Weekdays applies "0111110", EveryDay applies
    ''' "1111111", and Custom reloads the task's ActiveDays and unlocks the day boxes for editing.
    ''' The whole body is skipped while bLoading is True.
    ''' </summary>
    Private Sub shared_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rdoCustom.CheckedChanged, rdoEveryDay.CheckedChanged, rdoWeekdays.CheckedChanged
        MethodTimeLogger.Enter(GetType(frmAlterTask).GetMethod("shared_CheckedChanged", BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {GetType(Object), GetType(EventArgs)}, Nothing), "Toolboxes.Daily Tasks", New Object() {sender, e}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Dim sErMsg As String

        Try

            If Not bLoading Then

                ' The day boxes are editable only under Custom, so the fixed patterns cannot be
                ' altered by hand.
                chkSunday.Enabled = rdoCustom.Checked
                chkMonday.Enabled = rdoCustom.Checked
                chkTuesday.Enabled = rdoCustom.Checked
                chkWednesday.Enabled = rdoCustom.Checked
                chkThursday.Enabled = rdoCustom.Checked
                chkFriday.Enabled = rdoCustom.Checked
                chkSaturday.Enabled = rdoCustom.Checked

                ' Cleared before each SelectDays call so the message box shows only text produced
                ' by that call.
                sErMsg = ""
                If rdoWeekdays.Checked Then
                    If Not SelectDays("0111110", sErMsg) Then
                        MsgBox(sErMsg, MsgBoxStyle.Exclamation, mBrandname)
                        ' Exit Sub inside the Try still runs Finally, so the timing log is
                        ' written, but SetAutoChangeSeries is skipped when a pattern fails to
                        ' apply.
                        Exit Sub
                    End If
                ElseIf rdoEveryDay.Checked Then
                    If Not SelectDays("1111111", sErMsg) Then
                        MsgBox(sErMsg, MsgBoxStyle.Exclamation, mBrandname)
                        Exit Sub
                    End If
                Else
                    ' Under Custom with no task loaded, the day boxes keep whatever they already
                    ' show.
                    If Not mTask Is Nothing Then
                        If Not SelectDays(mTask.ActiveDays, sErMsg) Then
                            MsgBox(sErMsg, MsgBoxStyle.Exclamation, mBrandname)
                            Exit Sub
                        End If
                    End If
                End If

                ' Reached only after a pattern applied without error, marking the series as
                ' changed.
                SetAutoChangeSeries(True)
            End If

        Catch ex As Exception
            MethodTimeLogger.Fault(GetType(frmAlterTask).GetMethod("shared_CheckedChanged", BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {GetType(Object), GetType(EventArgs)}, Nothing), ex)
            Throw
        Finally
            sw.Stop()
            MethodTimeLogger.Log(GetType(frmAlterTask).GetMethod("shared_CheckedChanged", BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {GetType(Object), GetType(EventArgs)}, Nothing), sw.ElapsedMilliseconds, "Toolboxes.Daily Tasks")
        End Try
    End Sub
End Class
