''' <summary>
''' Edits the schedule and run settings of one ACH batch scheduled task, held in the ScheduleItem
''' passed to the constructor. The constructor hides the interval inputs, then LoadData fills the
''' interval list, reads banks and parameter rows from the database and copies each stored parameter
''' into a control. Selecting an interval type or a bank fires handlers that show the matching
''' inputs or rebuild the client check list. On save, btnSave_Click writes the controls back into
''' the same ScheduleItem's parameter list, appends any parameter type that is missing, flags
''' unchecked clients and removed emails as deleted, and calls Save. The state these methods share
''' is mSchedItem, whose Parameters list LoadData, cmbBanks_SelectedIndexChanged and btnSave_Click
''' all read or change.
''' </summary>
Public Class frmACHSchedulerSettings
    ''' <summary>
    ''' Receives the Banks and IP tables in LoadData; a new DataSet is created on each load, and no
    ''' other method in this class reads it.
    ''' </summary>
    Private mDS As DataSet
    ''' <summary>
    ''' The schedule item being edited, changed in place; after a successful save its fields and
    ''' Parameters hold the form's values.
    ''' </summary>
    Private mSchedItem As ScheduleItem

    ''' <summary>
    ''' All interval inputs start hidden so that cmbIntervalType_SelectedIndexChanged alone decides
    ''' which appear. That handler fires when LoadData selects the stored interval type.
    ''' </summary>
    Public Sub New(ByVal si As ScheduleItem)

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.Icon = SharedObjects.Globals.Favicon
        Me.pnlTimePicker.Visible = False
        Me.cmbDayOfMonth.Visible = False
        Me.cmbDayofWeek.Visible = False
        Me.nudInterval.Visible = False
        Me.lblTimeOfDay.Visible = False
        Me.lblDayOfMonth.Visible = False
        Me.lblDayOfWeek.Visible = False
        Me.lblInterval.Visible = False
        mSchedItem = si
        LoadData()
        ' Set after loading so that a single click on a client toggles its check box, rather than
        ' first selecting the row.
        Me.lstSelectedClients.CheckOnClick = True
    End Sub
    ''' <summary>
    ''' Fills the form in a fixed order: the interval list first, so that selecting an entry can
    ''' fire the layout handler, then the interval values, then the Banks and IP tables, then the
    ''' parameter list, and finally the controls. A failed query shows its message and stops
    ''' loading. Any exception is caught at the end and shown, leaving the form partly filled but
    ''' still open.
    ''' </summary>
    Private Sub LoadData()

        Try
            'set up schedule interval
            With Me
                ' Each entry's ID is compared with mSchedItem.IntervalType below and cast back to
                ' ScheduleIntervals on save, so every ID must equal the enum value of the interval
                ' its text describes.
                Me.cmbIntervalType.Items.Add(New SharedObjects.ComboObj(5, "Daily at specified time"))
                Me.cmbIntervalType.Items.Add(New SharedObjects.ComboObj(2, "Every 'x' day(s)"))
                Me.cmbIntervalType.Items.Add(New SharedObjects.ComboObj(3, "Every 'x' hour(s)"))
                Me.cmbIntervalType.Items.Add(New SharedObjects.ComboObj(4, "Every 'x' minute(s)"))
                Me.cmbIntervalType.Items.Add(New SharedObjects.ComboObj(0, "Every 'x' month(s)"))
                Me.cmbIntervalType.Items.Add(New SharedObjects.ComboObj(7, "Monthly at specified day/time"))
                Me.cmbIntervalType.Items.Add(New SharedObjects.ComboObj(1, "Every 'x' week(s)"))
                Me.cmbIntervalType.Items.Add(New SharedObjects.ComboObj(6, "Weekly at specified day/time"))

                ' Selecting the stored interval raises SelectedIndexChanged, which shows and
                ' places the inputs for that interval; DoEvents lets the form process those layout
                ' changes. If no ID matches, nothing is selected and every interval input stays
                ' hidden.
                For Each it As SharedObjects.ComboObj In Me.cmbIntervalType.Items
                    If mSchedItem.IntervalType = it.ID Then
                        Me.cmbIntervalType.SelectedItem = it
                        Application.DoEvents()
                    End If
                Next

                'get ID of the selected interval, then choose the correct interval...
                For Each i As SharedObjects.ComboObj In Me.cmbIntervalType.Items
                    If i.ID = mSchedItem.IntervalType Then
                        Me.cmbIntervalType.SelectedItem = i
                        Application.DoEvents()

                        Exit For
                    End If
                Next
                ' Puts the stored Interval into the input the type uses. The 'every x' types use
                ' the count box, Monthly uses the day list and Weekly uses the day index. The
                ' three types that run at a set time also restore the time picker from
                ' ScheduledTime.
                Select Case mSchedItem.IntervalType
                    Case AlmeVo.Enums.ScheduleIntervals.daily
                        'daily at specified time,: interval = none
                        SetTimePickerTime(mSchedItem.ScheduledTime)
                    Case AlmeVo.Enums.ScheduleIntervals.Days
                        'interval in days
                        Me.nudInterval.Value = mSchedItem.Interval
                    Case AlmeVo.Enums.ScheduleIntervals.Hours
                        'interval in hours
                        Me.nudInterval.Value = mSchedItem.Interval
                    Case AlmeVo.Enums.ScheduleIntervals.Minutes
                        'interval in minutes
                        Me.nudInterval.Value = mSchedItem.Interval
                    Case AlmeVo.Enums.ScheduleIntervals.Months
                        'interval in months
                        Me.nudInterval.Value = mSchedItem.Interval
                    Case AlmeVo.Enums.ScheduleIntervals.Monthly
                        'process on specified day of month
                        For Each i As String In Me.cmbDayOfMonth.Items
                            ' Day-of-month entries are strings, so each is converted to an integer
                            ' before comparing. With no match the list keeps no selection, and
                            ' btnSave_Click would then store 0, because CInt of Nothing is 0.
                            If AlmeVo.xNullFunctions.iNull(i, 0, True) = mSchedItem.Interval Then
                                Me.cmbDayOfMonth.SelectedItem = i
                                Exit For
                            End If
                        Next
                        SetTimePickerTime(mSchedItem.ScheduledTime)
                    Case AlmeVo.Enums.ScheduleIntervals.Weeks
                        ' A NumericUpDown throws when given a value outside its Minimum and
                        ' Maximum. The Catch below turns that into a message, and loading ends
                        ' before banks and parameters are read.
                        Me.nudInterval.Value = mSchedItem.Interval
                    Case AlmeVo.Enums.ScheduleIntervals.Weekly
                        'process on specified day of week
                        Me.cmbDayofWeek.SelectedIndex = mSchedItem.Interval
                        SetTimePickerTime(mSchedItem.ScheduledTime)
                End Select
                'set up grid
                Dim strSql As String = ""
                Dim strMsg As String = ""
                ' Both result tables go into this one DataSet under the names Banks and IP, which
                ' the loops below use to find them.
                mDS = New DataSet
                strSql = "EXEC LoadBanks"
                ' SelectFill reports failure through its return value and strMsg rather than an
                ' exception, so each call is checked and loading stops at the first query that
                ' fails.
                If Not Globals.DT.SelectFill(strSql, "Banks", mDS, strMsg) Then
                    MsgBox(strMsg, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
                    Exit Sub
                End If
                strSql = "EXEC LoadScheduleItemParams"
                If Not Globals.DT.SelectFill(strSql, "IP", mDS, strMsg) Then
                    MsgBox(strMsg, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
                    Exit Sub
                End If

                'populate bank list
                Dim al As New ArrayList
                ' Each Banks row becomes a Bank object, kept in the order LoadBanks returns; that
                ' is also the order of cmbBanks.
                For Each dr As DataRow In mDS.Tables("Banks").Rows
                    Dim bank As New Common_Objects.Bank(dr)
                    al.Add(bank)
                Next

                'now, read in all parameters for this schedule item
                Dim intBankID As Integer = 0
                Dim bnk As Bank = Nothing
                ' The item's parameters are replaced by the rows read now, so parameter changes
                ' held in memory from an earlier edit do not survive reloading.
                mSchedItem.Parameters.Clear()
                Dim schedItemParams As ArrayList = New ArrayList
                ' Keeps only IP rows for ACH batch tasks whose ParentID is this item. For example,
                ' an ItemID of 42 gives a filter ending in "AND ParentID = 42".
                For Each dr As DataRow In mDS.Tables("IP").Select("TaskTypeID = " & AlmeVo.xNullFunctions.iNull(AlmeVo.Enums.TaskTypes.ACH_Batch, 1, True) & " AND ParentID = " & AlmeVo.xNullFunctions.iNull(mSchedItem.ItemID, 1, True))
                    Dim intParamType As Integer = CInt(AlmeVo.xNullFunctions.iNull(dr("ParamType"), 0, True))
                    ' Only a BankToProcess row sets intBankID. If several exist, the last one read
                    ' wins; with none the ID stays 0, and no bank is matched unless one has BankID
                    ' 0.
                    If intParamType = AlmeVo.Enums.SchedulerParamTypes.BankToProcess Then
                        Dim prm As New SchedulerItemParameter(dr)
                        intBankID = AlmeVo.xNullFunctions.iNull(prm.ParamValue, 0, True)
                        schedItemParams.Add(prm)
                    Else
                        Dim prm As New SchedulerItemParameter(dr)
                        schedItemParams.Add(prm)
                    End If
                Next
                mSchedItem.Parameters = schedItemParams

                ' Attaches this schedule item to the matching Bank before the banks are added to
                ' the combo box.
                For Each b As Bank In al
                    If b.BankID = intBankID Then
                        b.SchedItem = mSchedItem
                    End If
                Next
                ' Adding items leaves the selection alone. The SelectedItem assignment below fires
                ' cmbBanks_SelectedIndexChanged, which reads the ClientToProcess rows just stored
                ' in mSchedItem.Parameters, so Parameters must be set before this point.
                For Each b As Bank In al
                    Me.cmbBanks.Items.Add(b)
                    If b.BankID = intBankID Then
                        bnk = b
                    End If
                Next
                If Not bnk Is Nothing Then
                    Me.cmbBanks.SelectedItem = bnk
                Else
                    ' With no bank selected, the client list stays empty, because only a selected
                    ' bank fills it.
                    Me.cmbBanks.SelectedIndex = -1
                End If
                ' Copies each stored parameter into its control. This runs after the bank
                ' selection, so lstSelectedClients already holds that bank's clients; a
                ' ClientToProcess value whose client is not in the list checks nothing.
                For Each prm As SchedulerItemParameter In mSchedItem.Parameters
                    Select Case prm.ParamType
                        ' A true value checks rdoAllOpenCharges and anything else checks
                        ' rdoOnlyPriorCharges. The DaysBackForCharges case tests that state.
                        Case AlmeVo.Enums.SchedulerParamTypes.IncludeAllCharges
                            If AlmeVo.xNullFunctions.bNull(prm.ParamValue, 0, True) Then
                                Me.rdoAllOpenCharges.Checked = True
                            Else
                                Me.rdoOnlyPriorCharges.Checked = True
                            End If
                        Case AlmeVo.Enums.SchedulerParamTypes.AlternatePaymentDescription
                            Me.txtAlternateDesc.Text = AlmeVo.xNullFunctions.sNull(prm.ParamValue, 0, True)
                        Case AlmeVo.Enums.SchedulerParamTypes.ClientToProcess
                            For Each item As SharedObjects.ComboObj In Me.lstSelectedClients.Items
                                If item.ID = AlmeVo.xNullFunctions.iNull(prm.ParamValue, 0, True) Then
                                    Me.lstSelectedClients.SetItemChecked(Me.lstSelectedClients.Items.IndexOf(item), True)
                                End If
                            Next
                        Case AlmeVo.Enums.SchedulerParamTypes.DaysBackForCharges
                            ' The days-back value is used only when prior charges were chosen, so
                            ' it depends on the IncludeAllCharges row being read first. If that
                            ' row comes later in the list, the radio may not yet be checked and 0
                            ' is set.
                            If Me.rdoOnlyPriorCharges.Checked Then
                                Me.nudDaysBackForCharges.Value = AlmeVo.xNullFunctions.iNull(prm.ParamValue, 0, True)
                            Else
                                Me.nudDaysBackForCharges.Value = 0
                            End If

                        Case AlmeVo.Enums.SchedulerParamTypes.EffectiveDateDaysFromFileDate
                            Me.nudEffectiveDateDays.Value = AlmeVo.xNullFunctions.iNull(prm.ParamValue, 0, True)
                        Case AlmeVo.Enums.SchedulerParamTypes.IncludeManuals : Me.chkIncludeManual.Checked = AlmeVo.xNullFunctions.bNull(prm.ParamValue, 0, True)
                        Case AlmeVo.Enums.SchedulerParamTypes.IncludeOnHold : Me.chkIncludeOnHold.Checked = AlmeVo.xNullFunctions.bNull(prm.ParamValue, 0, True)
                        Case AlmeVo.Enums.SchedulerParamTypes.OneTime : Me.rdoOneTime.Checked = AlmeVo.xNullFunctions.bNull(prm.ParamValue, 0, True)
                        Case AlmeVo.Enums.SchedulerParamTypes.OutputLocation : Me.txtOutputLocation.Text = AlmeVo.xNullFunctions.sNull(prm.ParamValue, 0, True)
                        Case AlmeVo.Enums.SchedulerParamTypes.OutputLocationUserName : Me.txtUsername.Text = AlmeVo.xNullFunctions.sNull(prm.ParamValue, 0, True)
                        Case AlmeVo.Enums.SchedulerParamTypes.OutputLocationPassword : Me.txtPassword.Text = AlmeVo.xNullFunctions.sNull(prm.ParamValue, 0, True)
                        Case AlmeVo.Enums.SchedulerParamTypes.EmailAddress
                            ' Passes each address to the email control together with its parameter
                            ' object. btnSave_Click treats a row whose Tag is a
                            ' SchedulerItemParameter as an existing row and updates that object. A
                            ' refused address stops loading with an error message.
                            If Not ucEmail.AddExternal(prm.ParamValue, prm, strMsg) Then
                                MessageBox.Show(strMsg, AlmeVo.Globals.gBrandName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                                Exit Sub
                            End If
                        Case AlmeVo.Enums.SchedulerParamTypes.UseFTPLocation
                            If AlmeVo.xNullFunctions.bNull(prm.ParamValue, 0, True) Then
                                Me.rdoUseFTP.Checked = True
                            Else
                                Me.rdoFileLocation.Checked = True
                            End If
                    End Select
                Next
                Me.ucEmail.SetProperties()
            End With
        Catch ex As Exception
            ' Errors from any step, including out-of-range control values, end loading here; the
            ' constructor still completes, so the form opens with whatever was filled so far.
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
        End Try
    End Sub
    ''' <summary>
    ''' Builds today's date at the picker's hour and minute, converting the 12-hour display to 24
    ''' hours. 12 AM gives 0 and 12 PM gives 12 because 12 Mod 12 is 0; 3 PM gives 3 + 12 = 15. With
    ''' nothing selected, the AM test fails and CInt of Nothing is 0, so the result is 12:00.
    ''' </summary>
    Private Function GetTimePickerTime() As DateTime
        Dim dt As DateTime
        Dim hr As Integer
        Dim mn As Integer
        If Me.cmbAMPM.SelectedItem = "AM" Then
            hr = CInt(Me.cmbHour.SelectedItem) Mod 12
        Else
            hr = (CInt(Me.cmbHour.SelectedItem) Mod 12) + 12
        End If

        mn = CInt(Me.cmbMinute.SelectedItem)
        ' Seconds are always zero and the date is the day of saving; only the hour and minute come
        ' from the form.
        dt = New DateTime(DateTime.Today.Year, DateTime.Today.Month, DateTime.Today.Day, hr, mn, 0)
        GetTimePickerTime = dt
    End Function

    ''' <summary>
    ''' Reverses GetTimePickerTime. Hours 0 to 11 select AM and 12 to 23 select PM, and hour 0 is
    ''' shown as 12, so 00:30 appears as 12:30 AM and 13:05 as 1:05 PM. The hour is selected by the
    ''' text sNull produces, while minutes are matched by number.
    ''' </summary>
    Private Sub SetTimePickerTime(dt As DateTime)
        Dim hr As Integer = 0
        Dim mn As Integer = 0
        mn = dt.Minute
        If dt.Hour >= 12 Then
            Me.cmbAMPM.SelectedItem = "PM"
            hr = dt.Hour - 12
        Else
            Me.cmbAMPM.SelectedItem = "AM"
            hr = dt.Hour
        End If
        If hr = 0 Then hr = 12
        Me.cmbHour.SelectedItem = AlmeVo.xNullFunctions.sNull(hr, 0, True)

        ' Minutes are compared as integers, so an entry such as "05" matches minute 5. If no entry
        ' equals the minute, the loop selects nothing.
        For Each s As String In Me.cmbMinute.Items
            If (AlmeVo.xNullFunctions.iNull(s, 0, True) = mn) Then
                Me.cmbMinute.SelectedItem = s
            End If
        Next
        ' Fallbacks for a picker left without a selection, so GetTimePickerTime has an hour and
        ' minute to read.
        If Me.cmbMinute.SelectedItem Is Nothing Then Me.cmbMinute.SelectedItem = "00"
        If Me.cmbHour.SelectedItem Is Nothing Then Me.cmbHour.SelectedItem = "12"
    End Sub

    ''' <summary>
    ''' Setting DialogResult closes the form when it is shown modally; no values are copied back or
    ''' saved here.
    ''' </summary>
    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        Me.DialogResult = DialogResult.Cancel
        Exit Sub

    End Sub

    ''' <summary>
    ''' Copies the form into mSchedItem in this order: interval type and value, time, fixed task
    ''' fields, each single-valued parameter, then clients and emails, and finally Save. Existing
    ''' parameter objects are updated in place and new ones are appended. Unchecked clients and
    ''' removed emails are only flagged IsDeleted, so Save receives the whole list. The form closes
    ''' with OK only when Save succeeds.
    ''' </summary>
    Private Sub btnSave_Click(sender As Object, e As EventArgs) Handles btnSave.Click
        Dim strMsg As String = ""

        'get interval type
        mSchedItem.IntervalType = CType(DirectCast(Me.cmbIntervalType.SelectedItem, SharedObjects.ComboObj).ID, AlmeVo.Enums.ScheduleIntervals)
        'get interval
        Dim intInterval As Integer = 0
        ' Interval holds a count for the 'every x' types, the day of month for Monthly, the
        ' zero-based day-of-week index for Weekly and 0 for Daily. LoadData reads it back the same
        ' way.
        Select Case mSchedItem.IntervalType
            Case AlmeVo.Enums.ScheduleIntervals.daily
                'daily at specified time,: interval = none
                intInterval = 0
            Case AlmeVo.Enums.ScheduleIntervals.Days
                'interval in days
                intInterval = Convert.ToInt32(Me.nudInterval.Value)
            Case AlmeVo.Enums.ScheduleIntervals.Hours
                'interval in hours
                intInterval = Convert.ToInt32(Me.nudInterval.Value)
            Case AlmeVo.Enums.ScheduleIntervals.Minutes
                'interval in minutes
                intInterval = Convert.ToInt32(Me.nudInterval.Value)
            Case AlmeVo.Enums.ScheduleIntervals.Months
                'interval in months
                intInterval = Convert.ToInt32(Me.nudInterval.Value)
            Case AlmeVo.Enums.ScheduleIntervals.Monthly
                'process on specified day of month
                intInterval = CInt(Me.cmbDayOfMonth.SelectedItem)
            Case AlmeVo.Enums.ScheduleIntervals.Weeks
                'number of weeks between runs
                intInterval = Convert.ToInt32(Me.nudInterval.Value)
            Case AlmeVo.Enums.ScheduleIntervals.Weekly
                'process on specified day of week
                intInterval = Me.cmbDayofWeek.SelectedIndex
        End Select
        mSchedItem.Interval = intInterval
        ' The time is stored for every interval type, including those whose picker is hidden, so
        ' the item always gets the picker's current hour and minute.
        mSchedItem.ScheduledTime = GetTimePickerTime()


        ' Fixed values for every item saved from this form, whatever task type the item had
        ' before.
        mSchedItem.ItemName = "ACH Output"
        mSchedItem.ProcessThisTask = True
        mSchedItem.TaskType = AlmeVo.Enums.TaskTypes.ACH_Batch
        ' One flag per single-valued parameter type records whether the list already has a row of
        ' that type. Any type not found gets a new row after the loop, so the saved list holds at
        ' least one row of each.
        Dim bBankExists As Boolean = False
        Dim bIncludeCharges As Boolean = False
        Dim bAltDesc As Boolean = False
        Dim bDaysBack As Boolean = False
        Dim bEffectiveDateDays As Boolean = False
        Dim bIncludeManual As Boolean = False
        Dim bIncludeOnHold As Boolean = False
        Dim bOneTime As Boolean = False
        Dim bOutputLocation As Boolean = False
        Dim bFTPUname As Boolean = False
        Dim bFTPPass As Boolean = False
        Dim bFTP As Boolean = False
        Dim prm As SchedulerItemParameter
        ' Updates existing parameter objects in place with the current control values and clears
        ' IsDeleted. ClientToProcess rows are flagged deleted here and revived further down for
        ' clients that are still checked; email rows are left to the later loop.
        For Each prm In mSchedItem.Parameters

            Select Case prm.ParamType
                Case AlmeVo.Enums.SchedulerParamTypes.IncludeAllCharges
                    bIncludeCharges = True
                    prm.ParamValue = AlmeVo.xNullFunctions.bNull(Me.rdoAllOpenCharges.Checked, 0, True)
                    prm.IsDeleted = False
                Case AlmeVo.Enums.SchedulerParamTypes.AlternatePaymentDescription
                    bAltDesc = True
                    prm.ParamValue = AlmeVo.xNullFunctions.sNull(Me.txtAlternateDesc.Text, 0, True)
                    prm.IsDeleted = False
                Case AlmeVo.Enums.SchedulerParamTypes.BankToProcess
                    bBankExists = True
                    ' With no bank selected the row keeps its stored bank value but is still
                    ' marked not deleted.
                    If Me.cmbBanks.SelectedItem IsNot Nothing Then prm.ParamValue = CType(Me.cmbBanks.SelectedItem, Bank).BankID
                    prm.IsDeleted = False
                Case AlmeVo.Enums.SchedulerParamTypes.ClientToProcess
                    prm.IsDeleted = True
                Case AlmeVo.Enums.SchedulerParamTypes.DaysBackForCharges
                    bDaysBack = True
                    prm.ParamValue = AlmeVo.xNullFunctions.iNull(Me.nudDaysBackForCharges.Value, 0, True)
                    prm.IsDeleted = False
                Case AlmeVo.Enums.SchedulerParamTypes.EffectiveDateDaysFromFileDate
                    bEffectiveDateDays = True
                    prm.ParamValue = AlmeVo.xNullFunctions.iNull(Me.nudEffectiveDateDays.Value, 0, True)
                    prm.IsDeleted = False
                Case AlmeVo.Enums.SchedulerParamTypes.IncludeManuals
                    bIncludeManual = True
                    prm.ParamValue = AlmeVo.xNullFunctions.bNull(chkIncludeManual.Checked, 0, True)
                    prm.IsDeleted = False
                Case AlmeVo.Enums.SchedulerParamTypes.IncludeOnHold
                    bIncludeOnHold = True
                    prm.ParamValue = AlmeVo.xNullFunctions.bNull(Me.chkIncludeOnHold.Checked, 0, True)
                    prm.IsDeleted = False
                Case AlmeVo.Enums.SchedulerParamTypes.OneTime
                    bOneTime = True
                    prm.ParamValue = AlmeVo.xNullFunctions.bNull(Me.rdoOneTime.Checked, 0, True)
                    prm.IsDeleted = False
                Case AlmeVo.Enums.SchedulerParamTypes.OutputLocation
                    bOutputLocation = True
                    prm.ParamValue = Me.txtOutputLocation.Text
                    prm.IsDeleted = False
                Case AlmeVo.Enums.SchedulerParamTypes.OutputLocationUserName
                    bFTPUname = True
                    prm.ParamValue = AlmeVo.xNullFunctions.sNull(Me.txtUsername.Text, 0, True)
                    prm.IsDeleted = False
                Case AlmeVo.Enums.SchedulerParamTypes.OutputLocationPassword
                    bFTPPass = True
                    ' An existing password row stores the trimmed text, while a new row created
                    ' below stores the text as typed.
                    prm.ParamValue = AlmeVo.xNullFunctions.sNull(Me.txtPassword.Text.Trim(), 0, True)
                    prm.IsDeleted = False
                Case AlmeVo.Enums.SchedulerParamTypes.UseFTPLocation
                    bFTP = True
                    prm.ParamValue = AlmeVo.xNullFunctions.bNull(Me.rdoUseFTP.Checked, 0, True)
                    prm.IsDeleted = False
            End Select
        Next
        ' New rows get only IsDeleted, type, value and task type; this form sets no ID or parent
        ' on them.
        If Not bIncludeCharges Then
            prm = New SchedulerItemParameter
            prm.IsDeleted = False
            prm.ParamType = AlmeVo.Enums.SchedulerParamTypes.IncludeAllCharges
            prm.ParamValue = AlmeVo.xNullFunctions.bNull(Me.rdoAllOpenCharges.Checked, 0, True)
            prm.TaskTypeID = AlmeVo.Enums.TaskTypes.ACH_Batch
            mSchedItem.Parameters.Add(prm)
        End If
        If Not bAltDesc Then
            prm = New SchedulerItemParameter
            prm.IsDeleted = False
            prm.ParamType = AlmeVo.Enums.SchedulerParamTypes.AlternatePaymentDescription
            prm.ParamValue = AlmeVo.xNullFunctions.sNull(Me.txtAlternateDesc.Text.Trim(), 0, True)
            prm.TaskTypeID = AlmeVo.Enums.TaskTypes.ACH_Batch
            mSchedItem.Parameters.Add(prm)
        End If
        If Not bDaysBack Then
            prm = New SchedulerItemParameter
            prm.IsDeleted = False
            prm.ParamType = AlmeVo.Enums.SchedulerParamTypes.DaysBackForCharges
            prm.ParamValue = AlmeVo.xNullFunctions.iNull(Me.nudDaysBackForCharges.Value, 0, True)
            prm.TaskTypeID = AlmeVo.Enums.TaskTypes.ACH_Batch
            mSchedItem.Parameters.Add(prm)
        End If
        If Not bEffectiveDateDays Then
            prm = New SchedulerItemParameter
            prm.IsDeleted = False
            prm.ParamType = AlmeVo.Enums.SchedulerParamTypes.EffectiveDateDaysFromFileDate
            prm.ParamValue = AlmeVo.xNullFunctions.iNull(Me.nudEffectiveDateDays.Value, 0, True)
            prm.TaskTypeID = AlmeVo.Enums.TaskTypes.ACH_Batch
            mSchedItem.Parameters.Add(prm)
        End If
        If Not bIncludeManual Then
            prm = New SchedulerItemParameter
            prm.IsDeleted = False
            prm.ParamType = AlmeVo.Enums.SchedulerParamTypes.IncludeManuals
            prm.ParamValue = AlmeVo.xNullFunctions.bNull(chkIncludeManual.Checked, 0, True)
            prm.TaskTypeID = AlmeVo.Enums.TaskTypes.ACH_Batch
            mSchedItem.Parameters.Add(prm)
        End If
        If Not bIncludeOnHold Then
            prm = New SchedulerItemParameter
            prm.IsDeleted = False
            prm.ParamType = AlmeVo.Enums.SchedulerParamTypes.IncludeOnHold
            prm.ParamValue = AlmeVo.xNullFunctions.bNull(Me.chkIncludeOnHold.Checked, 0, True)
            prm.TaskTypeID = AlmeVo.Enums.TaskTypes.ACH_Batch
            mSchedItem.Parameters.Add(prm)
        End If
        If Not bOneTime Then
            prm = New SchedulerItemParameter
            prm.IsDeleted = False
            prm.ParamType = AlmeVo.Enums.SchedulerParamTypes.OneTime
            prm.ParamValue = AlmeVo.xNullFunctions.bNull(Me.rdoOneTime.Checked, 0, True)
            prm.TaskTypeID = AlmeVo.Enums.TaskTypes.ACH_Batch
            mSchedItem.Parameters.Add(prm)
        End If
        ' A bank row is added only when a bank is selected, so an item saved without a bank has no
        ' BankToProcess row.
        If Not bBankExists AndAlso Me.cmbBanks.SelectedItem IsNot Nothing Then
            prm = New SchedulerItemParameter
            prm.IsDeleted = False
            prm.ParamType = AlmeVo.Enums.SchedulerParamTypes.BankToProcess
            prm.ParamValue = AlmeVo.xNullFunctions.iNull(CType(Me.cmbBanks.SelectedItem, Bank).BankID, 0, True)
            prm.TaskTypeID = AlmeVo.Enums.TaskTypes.ACH_Batch
            mSchedItem.Parameters.Add(prm)
        End If
        If Not bOutputLocation Then
            prm = New SchedulerItemParameter
            prm.IsDeleted = False
            prm.ParamType = AlmeVo.Enums.SchedulerParamTypes.OutputLocation
            prm.ParamValue = AlmeVo.xNullFunctions.sNull(Me.txtOutputLocation.Text, 0, True)
            prm.TaskTypeID = AlmeVo.Enums.TaskTypes.ACH_Batch
            mSchedItem.Parameters.Add(prm)
        End If
        If Not bFTPUname Then
            prm = New SchedulerItemParameter
            prm.IsDeleted = False
            prm.ParamType = AlmeVo.Enums.SchedulerParamTypes.OutputLocationUserName
            prm.ParamValue = AlmeVo.xNullFunctions.sNull(Me.txtUsername.Text, 0, True)
            prm.TaskTypeID = AlmeVo.Enums.TaskTypes.ACH_Batch
            mSchedItem.Parameters.Add(prm)
        End If
        If Not bFTPPass Then
            prm = New SchedulerItemParameter
            prm.IsDeleted = False
            prm.ParamType = AlmeVo.Enums.SchedulerParamTypes.OutputLocationPassword
            prm.ParamValue = AlmeVo.xNullFunctions.sNull(Me.txtPassword.Text, 0, True)
            prm.TaskTypeID = AlmeVo.Enums.TaskTypes.ACH_Batch
            mSchedItem.Parameters.Add(prm)
        End If
        If Not bFTP Then
            prm = New SchedulerItemParameter
            prm.IsDeleted = False
            prm.ParamType = AlmeVo.Enums.SchedulerParamTypes.UseFTPLocation
            prm.ParamValue = AlmeVo.xNullFunctions.bNull(Me.rdoUseFTP.Checked, 0, True)
            prm.TaskTypeID = AlmeVo.Enums.TaskTypes.ACH_Batch
            mSchedItem.Parameters.Add(prm)
        End If
        ' Every client row is flagged deleted first. A client that is no longer checked therefore
        ' stays deleted but remains in the list for Save.
        For Each prm In mSchedItem.Parameters
            If prm.ParamType = AlmeVo.Enums.SchedulerParamTypes.ClientToProcess Then prm.IsDeleted = True
        Next

        ' For each checked client, an existing row with the same ID is revived; otherwise a new
        ' row is added. For example, with rows for clients 3 and 8 and only 8 and 11 checked, 3
        ' stays deleted, 8 is revived and a row for 11 is appended.
        For Each it As SharedObjects.ComboObj In lstSelectedClients.CheckedItems
            Dim bExists As Boolean = False
            For Each prm In mSchedItem.Parameters
                If prm.ParamType = AlmeVo.Enums.SchedulerParamTypes.ClientToProcess _
                 AndAlso AlmeVo.xNullFunctions.iNull(prm.ParamValue, 0, True) = it.ID Then
                    prm.IsDeleted = False
                    bExists = True
                    Exit For
                End If
            Next
            If Not bExists Then
                prm = New SchedulerItemParameter
                prm.ParamType = AlmeVo.Enums.SchedulerParamTypes.ClientToProcess
                prm.ParamValue = it.ID
                prm.ParamValue2 = AlmeVo.xNullFunctions.iNull(it.Tag, 0, True)
                prm.TaskTypeID = AlmeVo.Enums.TaskTypes.ACH_Batch
                mSchedItem.Parameters.Add(prm)
            End If
        Next
        ' Emails follow the client pattern. All email rows are flagged deleted, then each row
        ' still in the email control either revives its Tag parameter with the current text or
        ' becomes a new parameter when it has no Tag.
        For Each prm In mSchedItem.Parameters
            If prm.ParamType = AlmeVo.Enums.SchedulerParamTypes.EmailAddress Then prm.IsDeleted = True
        Next
        For Each r As DataGridViewRow In Me.ucEmail.EmailRows
            If r.Tag IsNot Nothing Then
                CType(r.Tag, SchedulerItemParameter).IsDeleted = False
                ' Column 0 of each email row holds the address.
                CType(r.Tag, SchedulerItemParameter).ParamValue = AlmeVo.xNullFunctions.sNull(Me.ucEmail.GetCellValue(r, 0), 0, True)
            Else
                prm = New SchedulerItemParameter
                prm.ParamType = AlmeVo.Enums.SchedulerParamTypes.EmailAddress
                prm.ParamValue = AlmeVo.xNullFunctions.sNull(Me.ucEmail.GetCellValue(r, 0), 0, True)
                prm.TaskTypeID = AlmeVo.Enums.TaskTypes.ACH_Batch
                mSchedItem.Parameters.Add(prm)
            End If
        Next
        With mSchedItem
            ' Save reports failure through its return value and strMsg. DialogResult is left
            ' unset, so the form stays open for a retry, which starts from the parameter list as
            ' already updated above.
            If Not .Save(strMsg) Then
                MsgBox(strMsg, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
                Exit Sub
            End If
        End With
        ' Setting OK closes the modal form and tells the caller the item was saved.
        Me.DialogResult = DialogResult.OK


    End Sub

    ''' <summary>
    ''' Hides every interval input and label, then shows only those the selected type uses. The
    ''' first row goes at lblLoc1, and Monthly and Weekly put the time picker at lblSecondLoc as a
    ''' second row. All inputs take the left edge of cmbDayOfMonth as their column. This fires when
    ''' LoadData selects the stored type, so the layout is set before values are loaded.
    ''' </summary>
    Private Sub cmbIntervalType_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbIntervalType.SelectedIndexChanged
        Dim ComboItem As SharedObjects.ComboObj = CType(Me.cmbIntervalType.SelectedItem, SharedObjects.ComboObj)
        Me.pnlTimePicker.Visible = False
        Me.cmbDayOfMonth.Visible = False
        Me.cmbDayofWeek.Visible = False
        Me.nudInterval.Visible = False
        Me.lblTimeOfDay.Visible = False
        Me.lblDayOfMonth.Visible = False
        Me.lblDayOfWeek.Visible = False
        Me.lblInterval.Visible = False

        Select Case ComboItem.ID
            Case AlmeVo.Enums.ScheduleIntervals.daily
                'daily at specified time,: interval = none
                Me.lblTimeOfDay.Visible = True
                Me.pnlTimePicker.Visible = True
                Me.lblTimeOfDay.Location = lblLoc1.Location
                Me.pnlTimePicker.Location = New Point(Me.cmbDayOfMonth.Left, Me.lblLoc1.Bottom + 2)
            Case AlmeVo.Enums.ScheduleIntervals.Days
                'interval in days
                Me.nudInterval.Visible = True
                Me.lblInterval.Visible = True
                Me.lblInterval.Location = lblLoc1.Location
                Me.nudInterval.Location = New Point(Me.cmbDayOfMonth.Left, Me.lblLoc1.Bottom + 2)
            Case AlmeVo.Enums.ScheduleIntervals.Hours
                'interval in hours
                Me.nudInterval.Visible = True
                Me.lblInterval.Visible = True
                Me.lblInterval.Location = lblLoc1.Location
                Me.nudInterval.Location = New Point(Me.cmbDayOfMonth.Left, Me.lblLoc1.Bottom + 2)
            Case AlmeVo.Enums.ScheduleIntervals.Minutes
                'interval in minutes
                Me.nudInterval.Visible = True
                Me.lblInterval.Visible = True
                Me.lblInterval.Location = lblLoc1.Location
                Me.nudInterval.Location = New Point(Me.cmbDayOfMonth.Left, Me.lblLoc1.Bottom + 2)
            Case AlmeVo.Enums.ScheduleIntervals.Months
                'interval in months
                Me.nudInterval.Visible = True
                Me.lblInterval.Visible = True
                Me.lblInterval.Location = lblLoc1.Location
                Me.nudInterval.Location = New Point(Me.cmbDayOfMonth.Left, Me.lblLoc1.Bottom + 2)
            ' Monthly and Weekly need two rows: the day choice at the first position and the time
            ' picker at the second.
            Case AlmeVo.Enums.ScheduleIntervals.Monthly
                'process on specified day of month
                Me.lblDayOfMonth.Visible = True
                Me.cmbDayOfMonth.Visible = True
                Me.lblDayOfMonth.Location = lblLoc1.Location
                ' Only the top of cmbDayOfMonth moves here, because its left edge is the column
                ' position read from itself.
                Me.cmbDayOfMonth.Location = New Point(Me.cmbDayOfMonth.Left, Me.lblLoc1.Bottom + 2)
                Me.lblTimeOfDay.Visible = True
                Me.pnlTimePicker.Visible = True
                Me.lblTimeOfDay.Location = lblSecondLoc.Location
                Me.pnlTimePicker.Location = New Point(Me.cmbDayOfMonth.Left, Me.lblSecondLoc.Bottom + 2)
            Case AlmeVo.Enums.ScheduleIntervals.Weeks
                Me.nudInterval.Visible = True
                Me.lblInterval.Visible = True
                Me.lblInterval.Location = lblLoc1.Location
                Me.nudInterval.Location = New Point(Me.cmbDayOfMonth.Left, Me.lblLoc1.Bottom + 2)
            Case AlmeVo.Enums.ScheduleIntervals.Weekly

                'process on specified day of week
                Me.lblDayOfWeek.Visible = True
                Me.cmbDayofWeek.Visible = True
                Me.lblDayOfWeek.Location = lblLoc1.Location
                Me.cmbDayofWeek.Location = New Point(Me.cmbDayOfMonth.Left, Me.lblLoc1.Bottom + 2)
                Me.lblTimeOfDay.Visible = True
                Me.pnlTimePicker.Visible = True
                Me.lblTimeOfDay.Location = lblSecondLoc.Location
                Me.pnlTimePicker.Location = New Point(Me.cmbDayOfMonth.Left, Me.lblSecondLoc.Bottom + 2)
        End Select
    End Sub

    ''' <summary>
    ''' Rebuilds the client check list for the selected bank from GetClientIDsPerBank, sorted by
    ''' ClientName. Each client that has a ClientToProcess row not flagged deleted in
    ''' mSchedItem.Parameters is checked. Checks made by hand are lost when the bank changes,
    ''' because they reach Parameters only on save.
    ''' </summary>
    Private Sub cmbBanks_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbBanks.SelectedIndexChanged
        Dim strSql As String = ""
        Dim strMsg As String = ""
        If cmbBanks.SelectedItem Is Nothing Then Exit Sub
        Me.Cursor = Cursors.WaitCursor
        Application.DoEvents()
        Dim al As ArrayList = New ArrayList
        ' Collects the saved client IDs before the list is cleared; rows flagged IsDeleted are
        ' left out.
        For Each prm As SchedulerItemParameter In mSchedItem.Parameters
            If prm.IsDeleted Then Continue For
            If prm.ParamType = AlmeVo.Enums.SchedulerParamTypes.ClientToProcess Then al.Add(AlmeVo.xNullFunctions.iNull(prm.ParamValue, 0, True))
        Next
        Me.lstSelectedClients.Items.Clear()
        Dim ds As New DataSet
        strSql = ""
        strMsg = ""
        ' The bank ID is appended to the SQL text as the integer returned by iNull.
        strSql = "EXEC GetClientIDsPerBank " & AlmeVo.xNullFunctions.iNull(CType(cmbBanks.SelectedItem, Bank).BankID, 0, True)
        If Not Globals.DT.SelectFillDataset(strSql, "Clients", ds, strMsg) Then
            Me.Cursor = Cursors.Default
            Application.DoEvents()
            MsgBox(strMsg, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
            Exit Sub
        End If
        ' An empty filter selects every row, and the second argument sorts the rows by ClientName.
        For Each r As DataRow In ds.Tables("Clients").Select("", "ClientName")
            Dim i As New SharedObjects.ComboObj(AlmeVo.xNullFunctions.iNull(r("ClientID"), 0, True), AlmeVo.xNullFunctions.sNull(r("ClientName"), 0, True))
            If Not al Is Nothing Then
                If al.Contains(i.ID) Then
                    Me.lstSelectedClients.Items.Add(i, True)
                Else
                    Me.lstSelectedClients.Items.Add(i, False)
                End If
            Else
                Me.lstSelectedClients.Items.Add(i, True)
            End If
        Next
        Me.Cursor = Cursors.Default
        Application.DoEvents()
    End Sub

    ''' <summary>
    ''' Returns the box to checked on any change, so it never shows as unchecked; the Click handler
    ''' does the work.
    ''' </summary>
    Private Sub chkCheckAll_CheckedChanged(sender As Object, e As EventArgs) Handles chkCheckAll.CheckedChanged
        Me.chkCheckAll.Checked = True
        Exit Sub

    End Sub

    Private Sub chkCheckAll_Click(sender As Object, e As EventArgs) Handles chkCheckAll.Click
        If Me.chkCheckAll.Checked Then
            ' Only the check state changes, not the items or their order; btnSave_Click reads that
            ' state through CheckedItems.
            For intRowIndex As Integer = 0 To Me.lstSelectedClients.Items.Count - 1
                Me.lstSelectedClients.SetItemChecked(intRowIndex, True)
            Next
        End If

    End Sub

    ''' <summary>
    ''' Returns the box to unchecked on any change, so it never keeps a tick; the Click handler does
    ''' the work.
    ''' </summary>
    Private Sub chkUncheckAll_CheckedChanged(sender As Object, e As EventArgs) Handles chkUncheckAll.CheckedChanged
        Me.chkUncheckAll.Checked = False
        Exit Sub

    End Sub

    Private Sub chkUncheckAll_Click(sender As Object, e As EventArgs) Handles chkUncheckAll.Click
        If Me.chkCheckAll.Checked Then
            For intRowIndex As Integer = 0 To Me.lstSelectedClients.Items.Count - 1
                Me.lstSelectedClients.SetItemChecked(intRowIndex, False)
            Next
        End If

    End Sub

    ''' <summary>
    ''' Handles both radio buttons, because switching between them raises CheckedChanged on each.
    ''' FTP shows the user name and password boxes, while a server folder hides them. btnSave_Click
    ''' saves their values either way.
    ''' </summary>
    Private Sub rdoFileLocation_CheckedChanged(sender As Object, e As EventArgs) Handles rdoFileLocation.CheckedChanged, rdoUseFTP.CheckedChanged
        If Me.rdoFileLocation.Checked Then
            Me.lblFTPPassword.Visible = False
            Me.lblFTPUName.Visible = False
            Me.txtPassword.Visible = False
            Me.txtUsername.Visible = False
            Me.lblOutputLocation.Text = "Server Folder Path"
            Me.lblServerFileMessage.Visible = True
        ElseIf Me.rdoUseFTP.Checked Then
            Me.lblFTPPassword.Visible = True
            Me.lblFTPUName.Visible = True
            Me.txtPassword.Visible = True
            Me.txtUsername.Visible = True
            Me.lblOutputLocation.Text = "FTP Location"
            Me.lblServerFileMessage.Visible = False
        End If
    End Sub

    ''' <summary>
    ''' Paints the gradient background each time the form is repainted.
    ''' </summary>
    Private Sub frmACHSchedulerSettings_Paint(sender As Object, e As PaintEventArgs) Handles Me.Paint
        ThemeTools.Functions.PaintGradient(Me.ClientRectangle, e)
    End Sub
End Class
