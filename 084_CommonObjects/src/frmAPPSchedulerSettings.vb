' Edits the settings of one scheduled "Application of Payments" task in a dialog. The constructor
' takes a ScheduleItem, hides every schedule-detail control and calls LoadData, which fills the
' interval-type list, restores the stored interval and time, loads active clients and the task's
' stored parameters from the database, then checks the matching clients and adds e-mail entries.
' Choosing an interval type shows and positions only the controls that type needs. Saving writes
' the interval, time, active flag and task type back to the same ScheduleItem, reconciles its
' client and e-mail parameters by flagging old ones IsDeleted and reviving or adding current ones,
' then calls Save and closes with OK.
Imports ControlsLib
Imports AlmeVo
Imports SharedObjects

Public Class frmAPPSchedulerSettings
    ''' <summary>
    ''' Holds the "IP" (stored parameters) and "Clients" tables that LoadData fills.
    ''' </summary>
    Private mDS As DataSet
    ''' <summary>
    ''' The item passed to the constructor; it is edited in place, so the caller's object reflects
    ''' the changes.
    ''' </summary>
    Private mSchedItem As ScheduleItem
    ''' <summary>
    ''' When True, the hourly and per-minute interval types are left out of cmbIntervalType.
    ''' </summary>
    Private mWebUser As Boolean = False
    Public Sub New(ByVal si As ScheduleItem)

        InitializeComponent()
        Me.Icon = SharedObjects.Globals.Favicon
        ' Every detail control and its label starts hidden; cmbIntervalType_SelectedIndexChanged
        ' shows the ones the selected type needs.
        pnlTimePicker.Visible = False
        cmbDayOfMonth.Visible = False
        cmbDayofWeek.Visible = False
        nudInterval.Visible = False

        lblTimeOfDay.Visible = False
        lblDayOfMonth.Visible = False
        lblDayOfWeek.Visible = False
        lblInterval.Visible = False

        ' mWebUser is set only for a server connection whose URL, compared in lower case, contains
        ' one of the three listed host names.
        If Globals.DT.ConnectionType = Enums.ConnectionTypes.Server Then
            If (Globals.DT.URL.ToLower.Contains("asp.hostone.example")) Or
                (Globals.DT.URL.ToLower.Contains("asp.hosttwo.example")) Or
                (Globals.DT.URL.ToLower.Contains("hostthree.example")) Then
                mWebUser = True
            End If
        End If
        ' Must be set before LoadData, which reads the interval settings and ItemID from it.
        mSchedItem = si


        LoadData()

        ' Runs after mSchedItem is assigned, so chkActive_CheckedChanged passes its Nothing check
        ' and writes the same value back.
        chkActive.Checked = mSchedItem.ProcessThisTask

        ' A single click toggles a client's check box instead of first selecting the row.
        lstSelectedClients.CheckOnClick = True
    End Sub
    Private Sub LoadData()

        Try
            Dim lsMessage As String = ""
            Dim SQLText As String = ""
            chkAllClients.Checked = False

            ' Each entry pairs a ScheduleIntervals value, as its ID, with display text; the IDs
            ' are cast back to that enum on save and on selection change.
            cmbIntervalType.Items.Add(New ComboObj(5, "Daily at specified time"))
            cmbIntervalType.Items.Add(New ComboObj(2, "Every 'x' day(s)"))
            If Not mWebUser Then cmbIntervalType.Items.Add(New ComboObj(3, "Every 'x' hour(s)"))
            If Not mWebUser Then cmbIntervalType.Items.Add(New ComboObj(4, "Every 'x' minute(s)"))
            cmbIntervalType.Items.Add(New ComboObj(0, "Every 'x' month(s)"))
            cmbIntervalType.Items.Add(New ComboObj(7, "Monthly at specified day/time"))
            cmbIntervalType.Items.Add(New ComboObj(1, "Every 'x' week(s)"))
            cmbIntervalType.Items.Add(New ComboObj(6, "Weekly at specified day/time"))

            ' Setting SelectedItem raises cmbIntervalType_SelectedIndexChanged, which shows the
            ' controls for the stored type. If that type was left out of the list (hourly or
            ' per-minute for a web user), nothing is selected and btnSave_Click keeps the stored
            ' type.
            For Each ci As ComboObj In cmbIntervalType.Items
                If mSchedItem.IntervalType = ci.ID Then
                    cmbIntervalType.SelectedItem = ci
                    Application.DoEvents()
                End If
            Next

            For Each ci As ComboObj In cmbIntervalType.Items
                If ci.ID = mSchedItem.IntervalType Then
                    cmbIntervalType.SelectedItem = ci
                    Application.DoEvents()
                    Exit For
                End If
            Next

            ' The meaning of Interval depends on the type: a count for the "every x" types, a day
            ' number for MonthlyAtDay, a day-of-week list index for WeeklyAtDay; the time picker
            ' is filled only for the types that show it.
            Select Case mSchedItem.IntervalType
                Case Enums.ScheduleIntervals.DailyAtTime
                    SetTimePickerTime(mSchedItem.ScheduledTime)
                Case Enums.ScheduleIntervals.EveryXDay
                    nudInterval.Value = mSchedItem.Interval
                Case Enums.ScheduleIntervals.EveryXHour
                    nudInterval.Value = mSchedItem.Interval
                Case Enums.ScheduleIntervals.EveryXMinute
                    nudInterval.Value = mSchedItem.Interval
                Case Enums.ScheduleIntervals.EveryXMonth
                    nudInterval.Value = mSchedItem.Interval
                Case Enums.ScheduleIntervals.MonthlyAtDay
                    For Each S As String In cmbDayOfMonth.Items
                        ' Day-of-month items are strings, so each is converted to an integer
                        ' before comparing it with Interval; if none matches, no day is selected.
                        If xNullFunctions.iNull(S, 0, True) = mSchedItem.Interval Then
                            cmbDayOfMonth.SelectedItem = S
                            Exit For
                        End If
                    Next
                    SetTimePickerTime(mSchedItem.ScheduledTime)
                Case Enums.ScheduleIntervals.EveryXWeek
                    nudInterval.Value = mSchedItem.Interval
                Case Enums.ScheduleIntervals.WeeklyAtDay
                    ' Interval is used directly as the list index, matching btnSave_Click, which
                    ' stores SelectedIndex.
                    cmbDayofWeek.SelectedIndex = mSchedItem.Interval
                    SetTimePickerTime(mSchedItem.ScheduledTime)
            End Select

            lsMessage = ""
            SQLText = ""
            mDS = New DataSet
            SQLText = "EXEC LoadScheduleItemParams"
            ' Each failed query shows the returned message and leaves the form with only what was
            ' loaded so far.
            If Not Globals.DT.SelectFill(SQLText, "IP", mDS, lsMessage) Then
                MsgBox(lsMessage, MsgBoxStyle.Exclamation, gBrandName)
                Exit Sub
            End If

            SQLText = "EXEC LoadClients " & xNullFunctions.iNull(gUsr.RefID, 1, True) & ", 0"
            If Not Globals.DT.SelectFill(SQLText, "Clients", mDS, lsMessage) Then
                MsgBox(lsMessage, MsgBoxStyle.Exclamation, gBrandName)
                Exit Sub
            End If
            ' Only clients not flagged Inactive are listed, each unchecked; ClientID becomes the
            ' item's ID and ClientName its text.
            For Each dr As DataRow In mDS.Tables("Clients").Rows
                If Not xNullFunctions.bNull(dr("Inactive"), 0, True) Then
                    lstSelectedClients.Items.Add(New ComboObj(xNullFunctions.iNull(dr("ClientID"), 0, True), xNullFunctions.sNull(dr("ClientName"), 0, True)), False)
                End If
            Next

            ' The item's parameter list is replaced by the rows stored for this task type whose
            ' ParentID equals the item's ItemID, so save starts from the database state.
            mSchedItem.Parameters.Clear()
            Dim ParamArr As New ArrayList

            Dim drArray() As DataRow
            drArray = mDS.Tables("IP").Select("TaskTypeID = " & xNullFunctions.iNull(Enums.TaskTypes.AppOfPayments, 1, True) &
                                         " AND ParentID = " & xNullFunctions.iNull(mSchedItem.ItemID, 1, True))

            For Each dr As DataRow In drArray
                Dim sip As New SchedulerItemParameter(dr)
                ParamArr.Add(sip)
            Next

            mSchedItem.Parameters = ParamArr

            ' A client parameter whose value is -1 means "all clients" and checks chkAllClients;
            ' any other value checks the listed client with that ID.
            For Each p As SchedulerItemParameter In mSchedItem.Parameters
                Select Case p.ParamType
                    Case Enums.SchedulerParamTypes.Client
                        For Each as2c As ComboObj In lstSelectedClients.Items
                            If xNullFunctions.iNull(p.ParamValue, 0, True) = -1 Then chkAllClients.Checked = True
                            If as2c.ID = xNullFunctions.iNull(p.ParamValue, 0, True) Then
                                lstSelectedClients.SetItemChecked(lstSelectedClients.Items.IndexOf(as2c), True)
                                Exit For
                            End If
                        Next
                    Case Enums.SchedulerParamTypes.Email
                        ' The parameter object itself is passed with the address; at save, grid
                        ' rows whose Tag is set are updated in place rather than added again.
                        If Not ucEmail.AddExternal(p.ParamValue, p, lsMessage) Then
                            MessageBox.Show(lsMessage, gBrandName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                            Exit Sub
                        End If

                End Select
            Next

            ' Runs only when every e-mail parameter was added, since a failed add exits first.
            ucEmail.SetProperties()
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, gBrandName)
            Exit Sub
        End Try
    End Sub
    ''' <summary>
    ''' Builds a time from the hour, minute and AM/PM combos on today's date, with seconds zero.
    ''' Hour "12" with AM gives 12 Mod 12 = 0; "3" with PM gives 3 + 12 = 15; "12" with PM gives 0 +
    ''' 12 = 12.
    ''' </summary>
    Private Function GetTimePickerTime() As Date
        Dim lHour, lMinute As Integer

        If cmbAMPM.SelectedItem = "AM" Then
            '12 AM is hour 0
            lHour = CInt(cmbHour.SelectedItem) Mod 12
        Else
            lHour = (CInt(cmbHour.SelectedItem) Mod 12) + 12
        End If

        lMinute = CInt(cmbMinute.SelectedItem)

        Dim dt As New Date(Date.Today.Year, Date.Today.Month, Date.Today.Day, lHour, lMinute, 0)
        Return dt
    End Function
    ''' <summary>
    ''' Reverse of GetTimePickerTime: hour 0 shows as 12 AM, 13 as 1 PM, 12 as 12 PM.
    ''' </summary>
    Private Sub SetTimePickerTime(dt As Date)
        'Set the hour
        Dim lHour As Integer = 0
        Dim lMinute As Integer = 0

        lMinute = dt.Minute

        If dt.Hour >= 12 Then
            '12 or later, so there is a PM
            cmbAMPM.SelectedItem = "PM"
            lHour = (dt.Hour - 12)
        Else
            'less than 12, we must be in the AM
            cmbAMPM.SelectedItem = "AM"
            lHour = dt.Hour
        End If
        ' Both midnight and noon reduce to 0 above and are shown as "12".
        If lHour = 0 Then lHour = 12
        cmbHour.SelectedItem = AlmeVo.xNullFunctions.sNull(lHour, 0, True)

        'Set the minute
        For Each S As String In cmbMinute.Items
            If xNullFunctions.iNull(S, 0, True) = lMinute Then
                cmbMinute.SelectedItem = S
            End If
        Next
        ' If the stored minute or hour has no matching item, "00" and "12" are used, so
        ' GetTimePickerTime always has values to convert.
        If cmbMinute.SelectedItem Is Nothing Then
            cmbMinute.SelectedItem = "00"
        End If
        If cmbHour.SelectedItem Is Nothing Then
            cmbHour.SelectedItem = "12"
        End If
    End Sub
    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        ' Setting DialogResult closes a modal form and reports Cancel; no changes are saved.
        Me.DialogResult = DialogResult.Cancel
    End Sub
    Private Sub btnSave_Click(sender As Object, e As EventArgs) Handles btnSave.Click
        Dim lsMessage As String = ""
        ' When no interval type is selected (a stored type not in the list), the stored type is kept.
        If cmbIntervalType.SelectedItem IsNot Nothing Then
            mSchedItem.IntervalType = CType(CType(cmbIntervalType.SelectedItem, ComboObj).ID, Enums.ScheduleIntervals)
        End If

        Dim lShInterval As Integer = 0
        Dim mSchedItemParam As SchedulerItemParameter

        Select Case mSchedItem.IntervalType
            Case Enums.ScheduleIntervals.DailyAtTime
                lShInterval = 0

            Case Enums.ScheduleIntervals.EveryXDay
                lShInterval = nudInterval.Value

            Case Enums.ScheduleIntervals.EveryXHour
                lShInterval = nudInterval.Value

            Case Enums.ScheduleIntervals.EveryXMinute
                lShInterval = nudInterval.Value

            Case Enums.ScheduleIntervals.EveryXMonth
                lShInterval = nudInterval.Value

            Case Enums.ScheduleIntervals.MonthlyAtDay
                ' MonthlyAtDay stores the selected day number and WeeklyAtDay the selected day's
                ' list index; DailyAtTime stores 0, since only the time matters for it.
                lShInterval = CInt(cmbDayOfMonth.SelectedItem)

            Case Enums.ScheduleIntervals.EveryXWeek
                lShInterval = nudInterval.Value


            Case Enums.ScheduleIntervals.WeeklyAtDay
                lShInterval = cmbDayofWeek.SelectedIndex

        End Select

        mSchedItem.Interval = lShInterval
        ' The time is taken for every interval type, including those whose time picker is hidden.
        mSchedItem.ScheduledTime = GetTimePickerTime()
        mSchedItem.ItemName = "Application of Payments"
        mSchedItem.ProcessThisTask = True
        mSchedItem.TaskType = Enums.TaskTypes.AppOfPayments
        ' chkActive decides the final ProcessThisTask value.
        If chkActive.Checked Then
            mSchedItem.ProcessThisTask = True
        Else
            mSchedItem.ProcessThisTask = False
        End If
        ' Every client parameter is first flagged IsDeleted; the steps below clear the flag on
        ' those still wanted, so unselected clients stay flagged rather than being removed from
        ' the list.
        For Each mSchedItemParam In mSchedItem.Parameters
            If mSchedItemParam.ParamType = Enums.SchedulerParamTypes.Client Then
                mSchedItemParam.IsDeleted = True
            End If
        Next
        ' "All clients" is stored as one parameter with value -1: an existing one is revived,
        ' otherwise a new one is added, and every other client parameter stays deleted.
        If chkAllClients.Checked Then
            'loop through and set everything to deleted
            Dim bAllSelected As Boolean = False
            For Each mSchedItemParam In mSchedItem.Parameters
                If mSchedItemParam.ParamType = Enums.SchedulerParamTypes.Client Then
                    If CDbl(mSchedItemParam.ParamValue) <> -1 Then
                        mSchedItemParam.IsDeleted = True
                    Else
                        bAllSelected = True
                        mSchedItemParam.IsDeleted = False
                    End If
                End If
            Next

            If bAllSelected = False Then
                mSchedItemParam = New SchedulerItemParameter
                mSchedItemParam.ParamType = Enums.SchedulerParamTypes.Client
                mSchedItemParam.ParamValue = CStr(-1)
                mSchedItemParam.TaskTypeID = Enums.TaskTypes.AppOfPayments
                mSchedItem.Parameters.Add(mSchedItemParam)
            End If

        Else

            ' Example: stored clients 5 and 9, checked clients 9 and 12. The parameter for 5 stays
            ' deleted, the one for 9 is revived, and a new one is added for 12. Inner Exit For
            ' stops at the first parameter matching a client.
            For Each item In lstSelectedClients.CheckedItems
                Dim foundClient As Boolean = False
                For Each mSchedItemParam In mSchedItem.Parameters
                    If mSchedItemParam.ParamType = Enums.SchedulerParamTypes.Client Then
                        If xNullFunctions.iNull(mSchedItemParam.ParamValue, 0, True) = item.ID Then
                            mSchedItemParam.IsDeleted = False
                            foundClient = True
                            Exit For
                        End If
                    End If
                Next
                If Not foundClient Then
                    mSchedItemParam = New SchedulerItemParameter
                    mSchedItemParam.ParamType = Enums.SchedulerParamTypes.Client
                    mSchedItemParam.ParamValue = CStr(item.ID)
                    mSchedItemParam.ParamValue2 = CStr(xNullFunctions.iNull(item.Tag, 0, True))
                    mSchedItemParam.TaskTypeID = Enums.TaskTypes.AppOfPayments
                    mSchedItem.Parameters.Add(mSchedItemParam)
                End If
            Next
        End If
        ' E-mail parameters follow the same pattern: all flagged deleted, then one revived or
        ' added for each row in the e-mail grid.
        For Each mSchedItemParam In mSchedItem.Parameters
            If mSchedItemParam.ParamType = Enums.SchedulerParamTypes.Email Then
                mSchedItemParam.IsDeleted = True
            End If
        Next
        For Each r As DataGridViewRow In ucEmail.EmailRows
            ' A row with a Tag holds an existing parameter, which is revived and given the address
            ' from the row's first cell; other rows get a new parameter.
            If r.Tag IsNot Nothing Then
                CType(r.Tag, SchedulerItemParameter).IsDeleted = False
                CType(r.Tag, SchedulerItemParameter).ParamValue = xNullFunctions.sNull(ucEmail.GetCellValue(r, 0), 0, True)
            Else
                mSchedItemParam = New SchedulerItemParameter
                mSchedItemParam.ParamType = Enums.SchedulerParamTypes.Email
                mSchedItemParam.ParamValue = xNullFunctions.sNull(ucEmail.GetCellValue(r, 0), 0, True)
                mSchedItemParam.TaskTypeID = Enums.TaskTypes.AppOfPayments
                mSchedItem.Parameters.Add(mSchedItemParam)
            End If
        Next
        ' On failure the message is shown and the form stays open with its edits, so the user can
        ' retry or cancel.
        If Not mSchedItem.Save(lsMessage) Then
            MsgBox(lsMessage, MsgBoxStyle.Exclamation, gBrandName)
            Exit Sub
        End If
        ' Setting DialogResult closes the modal form and reports OK to the caller.
        Me.DialogResult = DialogResult.OK
    End Sub
    Private Sub cmbIntervalType_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbIntervalType.SelectedIndexChanged
        Dim ci As ComboObj = CType(cmbIntervalType.SelectedItem, ComboObj)


        ' All detail controls are hidden first, so only the selected type's controls show after
        ' switching.
        pnlTimePicker.Visible = False
        cmbDayOfMonth.Visible = False
        cmbDayofWeek.Visible = False
        nudInterval.Visible = False

        lblTimeOfDay.Visible = False
        lblDayOfMonth.Visible = False
        lblDayOfWeek.Visible = False
        lblInterval.Visible = False


        Select Case CType(ci.ID, Enums.ScheduleIntervals)
            Case Enums.ScheduleIntervals.DailyAtTime
                lblTimeOfDay.Visible = True
                pnlTimePicker.Visible = True

                ' The first field's label goes to lblLoc1's position and its control just below
                ' it, aligned with cmbDayOfMonth's left edge.
                lblTimeOfDay.Location = lblLoc1.Location
                pnlTimePicker.Location = New Point(cmbDayOfMonth.Left, lblLoc1.Bottom + 2)

            Case Enums.ScheduleIntervals.EveryXDay
                nudInterval.Visible = True
                lblInterval.Visible = True

                lblInterval.Location = lblLoc1.Location
                nudInterval.Location = New Point(cmbDayOfMonth.Left, lblLoc1.Bottom + 2)

            Case Enums.ScheduleIntervals.EveryXHour
                nudInterval.Visible = True
                lblInterval.Visible = True

                lblInterval.Location = lblLoc1.Location
                nudInterval.Location = New Point(cmbDayOfMonth.Left, lblLoc1.Bottom + 2)
            Case Enums.ScheduleIntervals.EveryXMinute
                nudInterval.Visible = True
                lblInterval.Visible = True

                lblInterval.Location = lblLoc1.Location
                nudInterval.Location = New Point(cmbDayOfMonth.Left, lblLoc1.Bottom + 2)

            Case Enums.ScheduleIntervals.EveryXMonth
                nudInterval.Visible = True
                lblInterval.Visible = True

                lblInterval.Location = lblLoc1.Location
                nudInterval.Location = New Point(cmbDayOfMonth.Left, lblLoc1.Bottom + 2)

            Case Enums.ScheduleIntervals.MonthlyAtDay
                lblDayOfMonth.Visible = True
                cmbDayOfMonth.Visible = True

                lblDayOfMonth.Location = lblLoc1.Location
                cmbDayOfMonth.Location = New Point(cmbDayOfMonth.Left, lblLoc1.Bottom + 2)

                lblTimeOfDay.Visible = True
                pnlTimePicker.Visible = True
                ' Types with a second field (time of day) use lblSecondLoc the same way, placing
                ' the time picker below the first field.
                lblTimeOfDay.Location = lblSecondLoc.Location
                pnlTimePicker.Location = New Point(cmbDayOfMonth.Left, lblSecondLoc.Bottom + 2)

            Case Enums.ScheduleIntervals.EveryXWeek
                nudInterval.Visible = True
                lblInterval.Visible = True

                lblInterval.Location = lblLoc1.Location
                nudInterval.Location = New Point(cmbDayOfMonth.Left, lblLoc1.Bottom + 2)

            Case Enums.ScheduleIntervals.WeeklyAtDay
                lblDayOfWeek.Visible = True
                cmbDayofWeek.Visible = True

                lblDayOfWeek.Location = lblLoc1.Location
                cmbDayofWeek.Location = New Point(cmbDayOfMonth.Left, lblLoc1.Bottom + 2)
                lblTimeOfDay.Visible = True
                pnlTimePicker.Visible = True
                lblTimeOfDay.Location = lblSecondLoc.Location
                pnlTimePicker.Location = New Point(cmbDayOfMonth.Left, lblSecondLoc.Bottom + 2)

        End Select
    End Sub
    ''' <summary>
    ''' Any change of check state is forced back to checked.
    ''' </summary>
    Private Sub chkCheckAll_CheckedChanged(sender As Object, e As EventArgs) Handles chkCheckAll.CheckedChanged
        chkCheckAll.Checked = True
    End Sub
    Private Sub chkCheckAll_Click(sender As Object, e As EventArgs) Handles chkCheckAll.Click
        ' With the box checked, every listed client is checked.
        If chkCheckAll.Checked Then
            For i = 0 To lstSelectedClients.Items.Count - 1
                lstSelectedClients.SetItemChecked(i, True)
            Next
        End If
    End Sub

    ''' <summary>
    ''' Any change of check state is forced back to unchecked.
    ''' </summary>
    Private Sub chkUncheckAll_CheckedChanged(sender As Object, e As EventArgs) Handles chkUncheckAll.CheckedChanged
        chkUncheckAll.Checked = False
    End Sub

    Private Sub chkUncheckAll_Click(sender As Object, e As EventArgs) Handles chkUncheckAll.Click
        ' When chkCheckAll is checked, every listed client is unchecked.
        If chkCheckAll.Checked Then
            For i = 0 To lstSelectedClients.Items.Count - 1
                lstSelectedClients.SetItemChecked(i, False)
            Next
        End If
    End Sub

    Private Sub chkActive_CheckedChanged(sender As Object, e As EventArgs) Handles chkActive.CheckedChanged
        ' Guards the event that fires while InitializeComponent runs, before mSchedItem is set.
        If mSchedItem IsNot Nothing Then
            mSchedItem.ProcessThisTask = chkActive.Checked
        End If
    End Sub

    Private Sub frmAPPSchedulerSettings_Paint(sender As Object, e As PaintEventArgs) Handles Me.Paint
        ' Draws the gradient over the whole client area on each repaint.
        ThemeTools.Functions.PaintGradient(Me.ClientRectangle, e)
    End Sub

    Private Sub chkAllClients_CheckedChanged(sender As Object, e As EventArgs) Handles chkAllClients.CheckedChanged
        ' "All clients" clears every single selection and disables the list; unchecking it
        ' re-enables the list without restoring earlier checks.
        If chkAllClients.Checked Then
            For i = 0 To lstSelectedClients.Items.Count - 1
                lstSelectedClients.SetItemChecked(i, False)
            Next
        End If
        lstSelectedClients.Enabled = Not chkAllClients.Checked
    End Sub
End Class
