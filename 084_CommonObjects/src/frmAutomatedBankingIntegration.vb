' Edits one automated banking integration schedule item in a dialog. The constructor hides all
' interval-specific controls and calls LoadData. LoadData fills the interval and bank lists, loads
' this item's stored parameter rows and copies each into its control; selecting list items raises
' the SelectedIndexChanged handlers, which show only the controls the chosen interval type or bank
' needs. btnSave_Click validates the form, writes the control values back into the ScheduleItem's
' Parameters list through FindOrCreateParameter and saves the item. For one bank type it also
' writes a flag onto a separate Data Vault validation schedule item. DialogResult becomes OK only
' after every save step succeeds.
Option Explicit On

Imports SharedObjects.Functions
Imports SharedObjects
Imports SharedObjects.Globals
Imports Common_Objects.ucEmail
Imports AlmeVo.Enums
Imports AlmeVo.Globals
Imports xNullFunctions = AlmeVo.xNullFunctions

Public Class frmAutomatedBankingIntegration


    ''' <summary>
    ''' Holds the "IP" table that LoadData fills from LoadScheduleItemParams; only that table is
    ''' read from it.
    ''' </summary>
    Private mDS As DataSet
    ''' <summary>
    ''' The item being edited, passed in by the caller. LoadData replaces its Parameters list and
    ''' may set a default ItemName, and btnSave_Click copies the form back into it before calling
    ''' its Save.
    ''' </summary>
    Private mSchedItem As ScheduleItem
    ''' <summary>
    ''' Nothing in this class sets this to True, so the hour and minute interval options are always
    ''' added.
    ''' </summary>
    Private mWebUser As Boolean = False
    ''' <summary>
    ''' Lower bound for the processing start date. LoadData sets it from the stored start-date
    ''' parameter, and dpProcessingStartDate_ValueChanged compares picks against it.
    ''' </summary>
    Private mOrigProcessingStartDate As Date = Today

    ''' <summary>
    ''' The controls are hidden before LoadData runs because selecting the interval type inside
    ''' LoadData raises cmbIntervalType_SelectedIndexChanged, which turns on only the controls for
    ''' that type. si must not be Nothing, since LoadData reads its fields at once.
    ''' </summary>
    Public Sub New(ByVal si As ScheduleItem)
        InitializeComponent()
        Me.Icon = Globals.Favicon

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

    End Sub

    ''' <summary>
    ''' Both nested Try blocks show any exception in a message box and stop loading, so the form can
    ''' be left partly filled; erMsg receives error text from the data calls, and al collects the
    ''' rebuilt parameter list.
    ''' </summary>
    Private Sub LoadData()
        Dim erMsg As String = ""
        Dim al As New ArrayList

        Try
            Dim mySchedItem As SharedObjects.ComboObj
            Dim mySchedItem2 As AlmeVo.Enums.ScheduleIntervals
            Try
                ' An empty name gets the same default that IsValidated applies on save.
                If mSchedItem.ItemName = "" Then
                    mSchedItem.ItemName = "Automated Banking Integration"
                End If
                Me.txtItemName.Text = mSchedItem.ItemName

                ' Each ComboObj ID is a ScheduleIntervals value: LoadData compares it with
                ' IntervalType, cmbIntervalType_SelectedIndexChanged switches on it, and
                ' btnSave_Click casts it back. The resulting list order is IDs 5, 2, 3, 4, 0, 7,
                ' 1, 6.
                Me.cmbIntervalType.Items.Add(New ComboObj(5, "Daily at specified time"))
                Me.cmbIntervalType.Items.Add(New ComboObj(2, "Every 'x' day(s)"))
                If mWebUser = False Then
                    Me.cmbIntervalType.Items.Add(New ComboObj(3, "Every 'x' hour(s)"))
                End If
                If mWebUser = False Then
                    Me.cmbIntervalType.Items.Add(New ComboObj(4, "Every 'x' minute(s)"))
                End If

                Me.cmbIntervalType.Items.Add(New ComboObj(0, "Every 'x' month(s)"))
                Me.cmbIntervalType.Items.Add(New ComboObj(7, "Monthly at specified day/time"))
                Me.cmbIntervalType.Items.Add(New ComboObj(1, "Every 'x' week(s)"))
                Me.cmbIntervalType.Items.Add(New ComboObj(6, "Weekly at specified day/time"))
                ' Selecting the matching item raises cmbIntervalType_SelectedIndexChanged to lay
                ' out the controls, and DoEvents lets pending UI messages run. If no ID matches
                ' the stored IntervalType, nothing is selected and IsValidated rejects a save
                ' until the user picks one.
                For Each mySchedItem In Me.cmbIntervalType.Items
                    If mSchedItem.IntervalType = mySchedItem.ID Then
                        Me.cmbIntervalType.SelectedItem = mySchedItem
                        System.Windows.Forms.Application.DoEvents()
                    End If
                Next

                For Each mySchedItem In Me.cmbIntervalType.Items
                    If mySchedItem.ID = mSchedItem.IntervalType Then
                        Me.cmbIntervalType.SelectedItem = mySchedItem
                        System.Windows.Forms.Application.DoEvents()
                        Exit For
                    End If
                Next

                ' Each interval type restores its own field: a time, a count in nudInterval, a day
                ' of month plus time, or a weekday index plus time. If Interval falls outside
                ' nudInterval's Minimum to Maximum range, NumericUpDown throws, the outer Catch
                ' shows the message, and the rest of the load is skipped.
                mySchedItem2 = mSchedItem.IntervalType
                Select Case mySchedItem2
                    Case ScheduleIntervals.DailyAt
                        SetTimePickerTime(mSchedItem.ScheduledTime)
                    Case ScheduleIntervals.Day
                        nudInterval.Value = mSchedItem.Interval
                    Case ScheduleIntervals.Hour
                        nudInterval.Value = mSchedItem.Interval
                    Case ScheduleIntervals.Minute
                        nudInterval.Value = mSchedItem.Interval
                    Case ScheduleIntervals.Month
                        nudInterval.Value = mSchedItem.Interval
                    Case ScheduleIntervals.MonthlyAt
                        ' Day-of-month items are strings, so each is converted with iNull and
                        ' compared numerically; a stored Interval of 15 selects the item "15".
                        ' With no match nothing is selected, and IsValidated then blocks saving
                        ' for this interval type.
                        For Each sDay As String In cmbDayOfMonth.Items
                            If xNullFunctions.iNull(sDay, 0) = mSchedItem.Interval Then
                                Me.cmbDayOfMonth.SelectedItem = sDay
                                Exit For
                            End If
                        Next
                        SetTimePickerTime(mSchedItem.ScheduledTime)
                    Case ScheduleIntervals.Week
                        nudInterval.Value = mSchedItem.Interval
                    Case ScheduleIntervals.WeeklyAt
                        ' Interval holds cmbDayofWeek's SelectedIndex, the same value
                        ' btnSave_Click writes for this type.
                        Me.cmbDayofWeek.SelectedIndex = mSchedItem.Interval
                        SetTimePickerTime(mSchedItem.ScheduledTime)
                End Select

                Dim sSQL As String = ""
                Dim oDS As DataSet

                ' mDS receives the parameter table, and the local oDS is used only to build the
                ' bank list.
                mDS = New DataSet
                oDS = New DataSet

                '****** Authorized Bank Integration Banks ******
                sSQL = "EXEC LoadBanks"
                ' On failure, Exit Try skips the rest of the load: no parameters are read, and the
                ' controls keep their current values.
                If Not Globals.DT.SelectFill(sSQL, "Banks", oDS, erMsg) Then
                    MsgBox(erMsg, MsgBoxStyle.Information, gBrandName)
                    Exit Try
                End If
                ' Only banks with UseAdvancedIntegration above zero or a nonzero
                ' IntegrationPartnerID are offered. ISNULL in a DataTable filter counts a null
                ' partner ID as 0.
                Dim drList() As DataRow = oDS.Tables("Banks").Select("UseAdvancedIntegration > 0 OR ISNULL(IntegrationPartnerID, 0) > 0")

                Dim dr As DataRow
                For Each dr In drList
                    ' The display text is Name, followed by " (Branch)" when the branch is not
                    ' empty. Value holds BankID, which is matched against the stored bank
                    ' parameter. Tag holds UseAdvancedIntegration, which
                    ' cmbBanks_SelectedIndexChanged switches on to choose the visible options.
                    Dim li As ListItem = New ListItem(xNullFunctions.sNull(dr.Item("Name")) & IIf(xNullFunctions.sNull(dr.Item("Branch")) = "", "", " (" & xNullFunctions.sNull(dr.Item("Branch")) & ")"), xNullFunctions.iNull(dr.Item("BankID")), xNullFunctions.iNull(dr.Item("UseAdvancedIntegration")))
                    Me.cmbBanks.Items.Add(li)

                Next

                '****** Schedule Parameters ******
                sSQL = "EXEC LoadScheduleItemParams"
                If Not Globals.DT.SelectFill(sSQL, "IP", mDS, erMsg) Then
                    MsgBox(erMsg, MsgBoxStyle.Exclamation, gBrandName)
                    Exit Try
                End If
                chkActive.Checked = mSchedItem.ProcessThisTask
                ' Today is the default; it is replaced only when a start-date parameter row
                ' exists.
                Me.dpProcessingStartDate.Value = Today
                ' The list is rebuilt from the database rows, so the objects that btnSave_Click
                ' updates through FindOrCreateParameter are the ones that were loaded here.
                mSchedItem.Parameters.Clear()

                ' Keeps only rows of this task type whose ParentID is this item's ItemID.
                Dim drs() As DataRow = mDS.Tables("IP").Select(("TaskTypeID = " & xNullFunctions.iNull(TaskTypes.AutomatedBankingIntegration, 1)) &
                                                               (" AND ParentID = " & xNullFunctions.iNull(mSchedItem.ItemID, 1)))

                Dim dr2 As DataRow
                Dim oPe As SchedulerItemParameter
                For Each dr2 In drs
                    oPe = New SchedulerItemParameter(dr2)
                    al.Add(oPe)
                Next
                mSchedItem.Parameters = al

                ' Each parameter is routed by ParamType to its control. Types with no case stay in
                ' Parameters untouched and go back to Save as they are. If two rows share a type,
                ' the later one sets the control, while FindOrCreateParameter later updates only
                ' the first.
                For Each sip As SchedulerItemParameter In mSchedItem.Parameters

                    Select Case sip.ParamType

                        ' Selecting the bank raises cmbBanks_SelectedIndexChanged, which sets
                        ' which options are visible. If the stored bank is no longer in the
                        ' filtered list, nothing is selected and IsValidated blocks saving.
                        Case SchedulerParamTypes.AutoBankInt_Bank
                            For Each li As ListItem In Me.cmbBanks.Items
                                If li.Value = xNullFunctions.iNull(sip.ParamValue) Then
                                    Me.cmbBanks.SelectedItem = li
                                    Exit For
                                End If
                            Next

                        Case SchedulerParamTypes.ABIPPRequireValidForAutoRec
                            chkTALBEROPriorAccountValidation.Checked = xNullFunctions.bNull(sip.ParamValue)
                        Case SchedulerParamTypes.AutoBankInt_Lockbox_Process
                            chkProcessLockbox.Checked = xNullFunctions.bNull(sip.ParamValue)
                        Case SchedulerParamTypes.AutoBankInt_Lockbox_UsePriorAccountNumbers
                            chkUsePriorAccountNumbers.Checked = xNullFunctions.bNull(sip.ParamValue)
                        Case SchedulerParamTypes.AutoBankInt_Lockbox_UseTodayAsPostingDate
                            chkUseTodayAsPostingDate.Checked = xNullFunctions.bNull(sip.ParamValue)
                        Case SchedulerParamTypes.AutoBankInt_Lockbox_UseCustomDefinition
                            chkUseCustomDescription.Checked = xNullFunctions.bNull(sip.ParamValue)
                        Case SchedulerParamTypes.AutoBankInt_Lockbox_CustomDefinitionText
                            txtCustomDescription.Text = xNullFunctions.sNull(sip.ParamValue)
                        Case SchedulerParamTypes.AutoBankInt_Transactions_Process
                            chkProcessTransactions.Checked = xNullFunctions.bNull(sip.ParamValue)
                        Case SchedulerParamTypes.AutoBankInt_Transactions_AlertForNSF
                            chkAlertForNSF.Checked = xNullFunctions.bNull(sip.ParamValue)
                        Case SchedulerParamTypes.AutoBankInt_Statements_AlertForNew
                            chkAlertForNewStatements.Checked = xNullFunctions.bNull(sip.ParamValue)
                        Case SchedulerParamTypes.AutoBankInt_Deadline_SendAlert
                            chkAlertIfProcessNotComplete.Checked = xNullFunctions.bNull(sip.ParamValue)
                        Case SchedulerParamTypes.AutoBankInt_Deadline_Time
                            ' The deadline is stored as a short time string (see btnSave_Click).
                            ' Prefixing today's date lets dNull parse a full date-time, so "5:30
                            ' PM" becomes today at 17:30.
                            dpAlertIfProcessNotComplete.Value = xNullFunctions.dNull(Today.ToShortDateString & " " & sip.ParamValue)
                        Case SchedulerParamTypes.EmailNoteUponProcessing
                            ' Each email row is handed to ucEmail together with its parameter
                            ' object. btnSave_Click later finds that object in the row's Tag and
                            ' updates it instead of adding a new one. Any failure stops the rest
                            ' of the load.
                            If Not Me.ucEmail.AddExternal(sip.ParamValue, sip, erMsg) Then
                                MessageBox.Show(erMsg, gBrandName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                                Exit Try
                            End If
                        Case SchedulerParamTypes.AutoBankInt_Processing_StartDate
                            ' The stored text "12:00 AM" is treated as having no date and becomes
                            ' today; any other value is parsed as the saved short date. Both the
                            ' lower bound and the picker receive the same value.
                            mOrigProcessingStartDate = xNullFunctions.dNull(IIf(sip.ParamValue = "12:00 AM", Today, sip.ParamValue))
                            dpProcessingStartDate.Value = xNullFunctions.dNull(IIf(sip.ParamValue = "12:00 AM", Today, sip.ParamValue))
                        Case SchedulerParamTypes.AutoBankInt_ConnectLive_Username
                            txtConnectLiveUsername.Text = xNullFunctions.sNull(sip.ParamValue)
                        Case SchedulerParamTypes.AutoBankInt_ConnectLive_Password
                            ' The password is saved through ENCRYPT64 in btnSave_Click and turned
                            ' back into text here with DECRYPT64.
                            txtConnectLivePassword.Text = DECRYPT64(xNullFunctions.sNull(sip.ParamValue))
                        Case SchedulerParamTypes.AutoBankInt_Chargebacks_Process
                            chkProcessChargebacks.Checked = xNullFunctions.bNull(sip.ParamValue)
                        Case SchedulerParamTypes.qbFTPHost
                            'no longer used
                        Case SchedulerParamTypes.qbFTPPort
                            'no longer used
                        Case SchedulerParamTypes.qbFTPUsername
                            'no longer used
                        Case SchedulerParamTypes.qbFTPPassword
                            'no longer used
                        Case SchedulerParamTypes.qbUseSFTP
                            'no longer used
                    End Select
                Next

                ' Called only after all email rows have been added by AddExternal.
                Me.ucEmail.SetProperties()

                ' This inner Try ignores every exception, so if the lookup below fails, the
                ' checkbox keeps the value read from this item's own parameter.
                Try
                    Dim dList As ListItem = TryCast(cmbBanks.SelectedItem, ListItem)

                    If Not dList Is Nothing Then
                        ' For this one bank value, the checkbox is reloaded from the Data Vault
                        ' item's parameter row with ParamType 5, overriding the value read above;
                        ' btnSave_Click writes to that same row. If no such item exists, siID
                        ' stays 0 and the checkbox is left alone.
                        If dList.Tag = AdvancedIntegrationBanks.pentegra Then
                            Dim siID As Integer = 0

                            Globals.DT.SelectScalarObject("SELECT ItemID FROM ScheduleItems WHERE TaskType = " & TaskTypes.GenerateDataVaultAutomatedValidations, siID, "i", erMsg)

                            If siID <> 0 Then
                                Dim bValue As Boolean = False
                                Globals.DT.SelectScalarObject("SELECT ParamValue FROM ScheduleItemParams WHERE ParamType = 5 AND ParentID = " & siID, bValue, "b", erMsg)
                                chkTALBEROPriorAccountValidation.Checked = bValue
                            End If
                        End If
                    End If
                Catch ex As Exception
                End Try
            Catch ex As Exception
                MsgBox(ex.Message, MsgBoxStyle.Exclamation, gBrandName)
                Exit Try
            End Try
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, gBrandName)
            Exit Try
        End Try
    End Sub

    ''' <summary>
    ''' Converts the 12-hour pickers to a DateTime on today's date: AM 12 gives hour 0, AM 7 gives
    ''' 7, PM 12 gives 12 (12 Mod 12 + 12), and PM 5 gives 17. btnSave_Click calls this for every
    ''' interval type, so a time is stored even for count-based intervals.
    ''' </summary>
    Private Function GetTimePickerTime() As DateTime
        Dim iHour As Integer
        If Me.cmbAMPM.SelectedItem = "AM" Then
            iHour = CInt(Me.cmbHour.SelectedItem) Mod 12
        Else
            iHour = CInt(Me.cmbHour.SelectedItem) Mod 12 + 12
        End If
        ' The selected minute string is converted implicitly, so "30" becomes 30.
        Dim iMinute As Integer = Me.cmbMinute.SelectedItem

        Return New DateTime(DateTime.Today.Year, DateTime.Today.Month, DateTime.Today.Day, iHour, iMinute, 0)

    End Function

    ''' <summary>
    ''' Does the inverse of GetTimePickerTime: 0:15 shows 12:15 AM, 12:00 shows 12:00 PM, and 13:45
    ''' shows 1:45 PM. The hour item is selected by its exact text, such as "1". If either picker
    ''' ends up with no selection, it falls back to "12" or "00".
    ''' </summary>
    Private Sub SetTimePickerTime(ByVal dt As DateTime)
        Dim iHour As Integer = 0
        Dim iMinute As Integer = 0

        iMinute = dt.Minute
        If dt.Hour >= 12 Then
            Me.cmbAMPM.SelectedItem = "PM"
            iHour = dt.Hour - 12
        Else
            Me.cmbAMPM.SelectedItem = "AM"
            iHour = dt.Hour
        End If
        If iHour = 0 Then iHour = 12

        Me.cmbHour.SelectedItem = xNullFunctions.sNull(iHour)

        ' Minutes are compared numerically, so "05" matches 5. There is no Exit For, so the last
        ' matching item wins.
        For Each sMinute As String In Me.cmbMinute.Items
            If xNullFunctions.iNull(sMinute) = iMinute Then
                Me.cmbMinute.SelectedItem = sMinute
            End If
        Next
        If Me.cmbMinute.SelectedItem Is Nothing Then Me.cmbMinute.SelectedItem = "00"
        If Me.cmbHour.SelectedItem Is Nothing Then Me.cmbHour.SelectedItem = "12"
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        ' LoadData has already replaced mSchedItem.Parameters and may have set a default name, so
        ' the caller's object is changed even when the dialog is canceled.
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
    End Sub

    Private Sub btnSave_Click(sender As Object, e As EventArgs) Handles btnSave.Click
        Dim erMsg As String = ""
        Dim iPeriod As Integer = 0

        ' A message of "User Canceled" is not shown; any other validation message is shown, and
        ' nothing is saved.
        If Not Me.IsValidated(erMsg) Then
            If erMsg <> "User Canceled" Then
                MsgBox(erMsg, MsgBoxStyle.Information, gBrandName)
            End If
            Exit Sub
        End If

        ' How Interval is filled depends on the type: 0 for daily-at, the nudInterval count for
        ' day, hour, minute, month and week, the day number for monthly-at, and the weekday index
        ' for weekly-at. For example, monthly-at with "15" selected stores Interval 15.
        mSchedItem.IntervalType = CType(CType(cmbIntervalType.SelectedItem, ComboObj).ID, ScheduleIntervals)
        Select Case mSchedItem.IntervalType
            Case ScheduleIntervals.DailyAt
                iPeriod = 0
            Case ScheduleIntervals.Day
                iPeriod = nudInterval.Value
            Case ScheduleIntervals.Hour
                iPeriod = nudInterval.Value
            Case ScheduleIntervals.Minute
                iPeriod = nudInterval.Value
            Case ScheduleIntervals.Month
                iPeriod = nudInterval.Value
            Case ScheduleIntervals.MonthlyAt
                ' The selected string is converted implicitly to an Integer. IsValidated has
                ' already made sure a day is selected for this type.
                iPeriod = cmbDayOfMonth.SelectedItem
            Case ScheduleIntervals.Week
                iPeriod = nudInterval.Value
            Case ScheduleIntervals.WeeklyAt
                iPeriod = cmbDayofWeek.SelectedIndex
        End Select

        mSchedItem.Interval = iPeriod
        mSchedItem.ScheduledTime = Me.GetTimePickerTime

        mSchedItem.ItemName = txtItemName.Text

        mSchedItem.ProcessThisTask = chkActive.Checked
        mSchedItem.TaskType = TaskTypes.AutomatedBankingIntegration

        ' Each call updates the first parameter of that type or appends a new one, so saving again
        ' never adds duplicates. Boolean values are stored as their ToString text.
        FindOrCreateParameter(mSchedItem.Parameters, TaskTypes.AutomatedBankingIntegration, SchedulerParamTypes.AutoBankInt_Lockbox_Process, chkProcessLockbox.Checked)
        FindOrCreateParameter(mSchedItem.Parameters, TaskTypes.AutomatedBankingIntegration, SchedulerParamTypes.AutoBankInt_Lockbox_UsePriorAccountNumbers, chkUsePriorAccountNumbers.Checked)
        FindOrCreateParameter(mSchedItem.Parameters, TaskTypes.AutomatedBankingIntegration, SchedulerParamTypes.AutoBankInt_Lockbox_UseTodayAsPostingDate, chkUseTodayAsPostingDate.Checked)
        FindOrCreateParameter(mSchedItem.Parameters, TaskTypes.AutomatedBankingIntegration, SchedulerParamTypes.AutoBankInt_Lockbox_UseCustomDefinition, chkUseCustomDescription.Checked)
        FindOrCreateParameter(mSchedItem.Parameters, TaskTypes.AutomatedBankingIntegration, SchedulerParamTypes.AutoBankInt_Lockbox_CustomDefinitionText, txtCustomDescription.Text)
        FindOrCreateParameter(mSchedItem.Parameters, TaskTypes.AutomatedBankingIntegration, SchedulerParamTypes.AutoBankInt_Transactions_Process, chkProcessTransactions.Checked)
        FindOrCreateParameter(mSchedItem.Parameters, TaskTypes.AutomatedBankingIntegration, SchedulerParamTypes.AutoBankInt_Transactions_AlertForNSF, chkAlertForNSF.Checked)
        FindOrCreateParameter(mSchedItem.Parameters, TaskTypes.AutomatedBankingIntegration, SchedulerParamTypes.AutoBankInt_Statements_AlertForNew, chkAlertForNewStatements.Checked)
        FindOrCreateParameter(mSchedItem.Parameters, TaskTypes.AutomatedBankingIntegration, SchedulerParamTypes.AutoBankInt_Deadline_SendAlert, chkAlertIfProcessNotComplete.Checked)
        ' The deadline is saved as a short time string; LoadData puts today's date in front of it
        ' when reading it back.
        FindOrCreateParameter(mSchedItem.Parameters, TaskTypes.AutomatedBankingIntegration, SchedulerParamTypes.AutoBankInt_Deadline_Time, Me.dpAlertIfProcessNotComplete.Value.ToShortTimeString)
        ' Stores the selected bank's BankID; IsValidated has already made sure a bank is selected.
        FindOrCreateParameter(mSchedItem.Parameters, TaskTypes.AutomatedBankingIntegration, SchedulerParamTypes.AutoBankInt_Bank, CType(Me.cmbBanks.SelectedItem, ListItem).Value)
        FindOrCreateParameter(mSchedItem.Parameters, TaskTypes.AutomatedBankingIntegration, SchedulerParamTypes.AutoBankInt_Processing_StartDate, Me.dpProcessingStartDate.Value.ToShortDateString)
        ' grpConnectLive is visible only for the bank tag that shows it in
        ' cmbBanks_SelectedIndexChanged. For any other bank the stored username and password are
        ' overwritten with empty text.
        If grpConnectLive.Visible Then
            FindOrCreateParameter(mSchedItem.Parameters, TaskTypes.AutomatedBankingIntegration, SchedulerParamTypes.AutoBankInt_ConnectLive_Username, Me.txtConnectLiveUsername.Text)
            FindOrCreateParameter(mSchedItem.Parameters, TaskTypes.AutomatedBankingIntegration, SchedulerParamTypes.AutoBankInt_ConnectLive_Password, ENCRYPT64(Me.txtConnectLivePassword.Text))
        Else
            FindOrCreateParameter(mSchedItem.Parameters, TaskTypes.AutomatedBankingIntegration, SchedulerParamTypes.AutoBankInt_ConnectLive_Username, "")
            FindOrCreateParameter(mSchedItem.Parameters, TaskTypes.AutomatedBankingIntegration, SchedulerParamTypes.AutoBankInt_ConnectLive_Password, "")
        End If
        ' For banks where the checkbox is hidden, the chargeback flag is always saved as False.
        If chkProcessChargebacks.Visible Then
            FindOrCreateParameter(mSchedItem.Parameters, TaskTypes.AutomatedBankingIntegration, SchedulerParamTypes.AutoBankInt_Chargebacks_Process, chkProcessChargebacks.Checked)
        Else
            FindOrCreateParameter(mSchedItem.Parameters, TaskTypes.AutomatedBankingIntegration, SchedulerParamTypes.AutoBankInt_Chargebacks_Process, False)
        End If

        Dim p As DataGridViewRow
        Dim oPe As SchedulerItemParameter


        ' Rows loaded in LoadData carry their SchedulerItemParameter in Tag and are updated in
        ' place, with cell 0 as the value. Rows added by the user have no Tag and become new email
        ' parameters of this task type.
        For Each p In ucEmail.EmailRows
            If Not p.Tag Is Nothing Then
                CType(p.Tag, SchedulerItemParameter).IsDeleted = False
                CType(p.Tag, SchedulerItemParameter).ParamValue = xNullFunctions.sNull(Me.ucEmail.GetCellValue(p, 0))
            Else
                oPe = New SchedulerItemParameter
                With oPe
                    .ParamType = SchedulerParamTypes.EmailNoteUponProcessing
                    .ParamValue = xNullFunctions.sNull(ucEmail.GetCellValue(p, 0))
                    .TaskTypeID = TaskTypes.AutomatedBankingIntegration
                    mSchedItem.Parameters.Add(oPe)
                End With
            End If
        Next

        ' The task is saved before the Data Vault step below. If that step fails, the task stays
        ' saved. An error there is reported, and the dialog stays open.
        If Not mSchedItem.Save(erMsg) Then
            MsgBox(erMsg, MsgBoxStyle.Exclamation, gBrandName)
            Exit Sub
        End If

        Try
            erMsg = ""

            ' Only for this one bank value, the Data Vault validation schedule item is found, or
            ' created when it is missing, and the prior-account checkbox is written to it.
            If CType(Me.cmbBanks.SelectedItem, ListItem).Tag = AdvancedIntegrationBanks.pentegra Then
                Dim id As Integer = 0

                Globals.DT.SelectScalarObject("SELECT ItemID FROM ScheduleItems WHERE TaskType = " & TaskTypes.GenerateDataVaultAutomatedValidations, id, "i", erMsg)

                ' When no item exists, a row is inserted and then looked up again to get its
                ' ItemID.
                If id = 0 Then
                    Globals.DT.ExecuteSQL("INSERT INTO ScheduleItems (ItemName, TaskType, IntervalType, Interval, TaskID, SchedTime, Inactive) VALUES ('Data Vault Automated Validation', " & TaskTypes.GenerateDataVaultAutomatedValidations & ", 5, 0, 0, '2017-02-14 23:00:00.000', 0)", erMsg)
                    Globals.DT.SelectScalarObject("SELECT ItemID FROM ScheduleItems WHERE TaskType = " & TaskTypes.GenerateDataVaultAutomatedValidations, id, "i", erMsg)
                End If
                ' erMsg was cleared before this block, so any text here comes from the lookup or
                ' insert above.
                If erMsg <> "" Then
                    MsgBox(erMsg, MsgBoxStyle.Exclamation, gBrandName)
                    Exit Sub
                End If


                If id <> 0 Then
                    Dim oEma As New SchedulerItemParameter
                    With oEma
                        .ParamType = SchedulerParamTypes.ABIPPRequireValidForAutoRec
                        .ParamValue = chkTALBEROPriorAccountValidation.Checked
                        .ParentID = id

                        ' The lookup writes the existing parameter row's ItemID into id. SetID
                        ' then points the new object at that row, so Save writes to the same
                        ' ParamType 5 row that LoadData reads.
                        Globals.DT.SelectScalarObject("SELECT ItemID FROM ScheduleItemParams WHERE ParamType = 5 AND ParentID = " & id, id, "i", erMsg)
                        If erMsg <> "" Then
                            MsgBox(erMsg, MsgBoxStyle.Exclamation, gBrandName)
                            Exit Sub
                        End If
                        .SetID(id)

                        If Not .Save(erMsg) Then
                            MsgBox(erMsg, MsgBoxStyle.Exclamation, gBrandName)
                            Exit Sub
                        End If
                    End With

                End If
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, gBrandName)
            Exit Sub
        End Try

        ' Reached only when the item save and any Data Vault step have succeeded.
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
    End Sub

    ''' <summary>
    ''' Updates the first entry in the list with a matching ParamType, clearing IsDeleted so a
    ''' previously deleted entry comes back; if none matches, a new entry tagged with taskType is
    ''' appended. value must not be Nothing, since ToString is called on it.
    ''' </summary>
    Private Sub FindOrCreateParameter(ByRef parameters As ArrayList, taskType As TaskTypes, paramType As SchedulerParamTypes, value As Object)
        Dim foundParam As Boolean = False
        For Each sip As SchedulerItemParameter In parameters
            If sip.ParamType = paramType Then
                sip.ParamValue = value.ToString
                sip.IsDeleted = False
                foundParam = True
                Exit For
            End If
        Next

        If Not foundParam Then
            Dim sip As New SchedulerItemParameter
            With sip
                .ParamType = paramType
                .ParamValue = value.ToString
                .IsDeleted = False
                .TaskTypeID = taskType
            End With
            parameters.Add(sip)
        End If
    End Sub

    ''' <summary>
    ''' Has a side effect: an empty name is filled with the default. The checks run in order and the
    ''' first failure sets erMsg. Success needs a bank, an interval type, a day of month when the
    ''' type is monthly-at, and at least one of the three process checkboxes. Hidden checkboxes keep
    ''' their Checked state and still count.
    ''' </summary>
    Private Function IsValidated(ByRef erMsg As String) As Boolean
        Dim b As Boolean

        If txtItemName.Text = "" Then
            txtItemName.Text = "Automated Banking Integration"
        End If

        If Me.cmbBanks.SelectedItem Is Nothing Then
            erMsg = "You must select a bank before proceeding."
            b = False
        ElseIf Me.cmbIntervalType.SelectedItem Is Nothing Then
            erMsg = "You must select an interval type output before proceeding."
            b = False
        ElseIf CType(Me.cmbIntervalType.SelectedItem, ComboObj).ID = ScheduleIntervals.MonthlyAt AndAlso Me.cmbDayOfMonth.SelectedItem Is Nothing Then
            erMsg = "You must select a day of the month before proceeding."
            b = False
        ElseIf chkProcessLockbox.Checked = False And chkProcessTransactions.Checked = False And chkAlertForNewStatements.Checked = False Then
            erMsg = "You must select at least one of the processes (Lockbox, Transactions, Bank Statement Alerts) before proceeding."
            b = False
        Else
            b = True
        End If

        Return b
    End Function

    ''' <summary>
    ''' Hides every interval control, then shows the set for the selected ID. ID 5 shows only the
    ''' time picker; IDs 2, 3, 4, 0 and 1 show the count box. ID 7 shows the day of month with the
    ''' time below it, and ID 6 shows the weekday with the time below it. lblLoc1 and lblSecondLoc
    ''' mark the first and second rows.
    ''' </summary>
    Private Sub cmbIntervalType_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbIntervalType.SelectedIndexChanged
        Dim selItem As ComboObj = Me.cmbIntervalType.SelectedItem
        Me.pnlTimePicker.Visible = False
        Me.cmbDayOfMonth.Visible = False
        Me.cmbDayofWeek.Visible = False
        Me.nudInterval.Visible = False
        Me.lblTimeOfDay.Visible = False
        Me.lblDayOfMonth.Visible = False
        Me.lblDayOfWeek.Visible = False
        Me.lblInterval.Visible = False

        Select Case selItem.ID
            Case 5
                Me.lblTimeOfDay.Visible = True
                Me.pnlTimePicker.Visible = True
                Me.lblTimeOfDay.Location = lblLoc1.Location
                ' Controls line up at cmbDayOfMonth's left edge, 2 pixels below the marker label's
                ' bottom.
                Me.pnlTimePicker.Location = New System.Drawing.Point(cmbDayOfMonth.Left, lblLoc1.Bottom + 2)
            Case 2
                Me.nudInterval.Visible = True
                Me.lblInterval.Visible = True
                Me.lblInterval.Location = lblLoc1.Location
                Me.nudInterval.Location = New System.Drawing.Point(cmbDayOfMonth.Left, lblLoc1.Bottom + 2)
            Case 3
                Me.nudInterval.Visible = True
                Me.lblInterval.Visible = True
                Me.lblInterval.Location = lblLoc1.Location
                Me.nudInterval.Location = New System.Drawing.Point(cmbDayOfMonth.Left, lblLoc1.Bottom + 2)
            Case 4
                Me.nudInterval.Visible = True
                Me.lblInterval.Visible = True
                Me.lblInterval.Location = lblLoc1.Location
                Me.nudInterval.Location = New System.Drawing.Point(cmbDayOfMonth.Left, lblLoc1.Bottom + 2)
            Case 0
                Me.nudInterval.Visible = True
                Me.lblInterval.Visible = True
                Me.lblInterval.Location = lblLoc1.Location
                Me.nudInterval.Location = New System.Drawing.Point(cmbDayOfMonth.Left, lblLoc1.Bottom + 2)
            Case 7
                Me.lblDayOfMonth.Visible = True
                Me.cmbDayOfMonth.Visible = True
                Me.lblDayOfMonth.Location = lblLoc1.Location
                Me.cmbDayOfMonth.Location = New System.Drawing.Point(cmbDayOfMonth.Left, lblLoc1.Bottom + 2)
                Me.lblTimeOfDay.Visible = True
                Me.pnlTimePicker.Visible = True
                Me.lblTimeOfDay.Location = lblSecondLoc.Location
                Me.pnlTimePicker.Location = New System.Drawing.Point(cmbDayOfMonth.Left, lblSecondLoc.Bottom + 2)
            Case 1
                Me.nudInterval.Visible = True
                Me.lblInterval.Visible = True
                Me.lblInterval.Location = lblLoc1.Location
                Me.nudInterval.Location = New System.Drawing.Point(cmbDayOfMonth.Left, lblLoc1.Bottom + 2)
            Case 6
                Me.lblDayOfWeek.Visible = True
                Me.cmbDayofWeek.Visible = True
                Me.lblDayOfWeek.Location = lblLoc1.Location
                Me.cmbDayofWeek.Location = New System.Drawing.Point(cmbDayOfMonth.Left, lblLoc1.Bottom + 2)
                Me.lblTimeOfDay.Visible = True
                Me.pnlTimePicker.Visible = True
                Me.lblTimeOfDay.Location = lblSecondLoc.Location
                Me.pnlTimePicker.Location = New System.Drawing.Point(cmbDayOfMonth.Left, lblSecondLoc.Bottom + 2)
        End Select
    End Sub
    ''' <summary>
    ''' Resets every bank-dependent control to its default, then changes it by the selected bank's
    ''' Tag. Tag 1 shows the prior-account validation checkbox. Tag 2 shows the credentials group
    ''' and the chargebacks checkbox. Tag 4 hides the transaction, NSF, statement and deadline
    ''' options and changes two labels. btnSave_Click reads the visibility of grpConnectLive and
    ''' chkProcessChargebacks to decide what to store.
    ''' </summary>
    Private Sub cmbBanks_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbBanks.SelectedIndexChanged
        chkProcessTransactions.Visible = True
        chkAlertForNSF.Visible = True
        chkAlertForNewStatements.Visible = True
        chkProcessLockbox.Text = "Process Lockbox and ePayments"
        grpConnectLive.Visible = False
        chkAlertIfProcessNotComplete.Visible = True
        dpAlertIfProcessNotComplete.Visible = True
        chkProcessTransactions.Text = "Process all transactions (for auto-rec and other purposes)"
        chkProcessChargebacks.Visible = False
        chkTALBEROPriorAccountValidation.Visible = False

        If Me.cmbBanks.SelectedItem IsNot Nothing Then
            Select Case xNullFunctions.iNull(CType(Me.cmbBanks.SelectedItem, ListItem).Tag)
                Case 1
                    Me.chkTALBEROPriorAccountValidation.Visible = True
                Case 2
                    grpConnectLive.Visible = True
                    chkProcessChargebacks.Visible = True
                Case 4
                    chkProcessTransactions.Visible = False
                    chkAlertForNSF.Visible = False
                    chkAlertForNewStatements.Visible = False
                    chkProcessLockbox.Text = "Process Lockbox Transactions"
                    chkAlertIfProcessNotComplete.Visible = False
                    dpAlertIfProcessNotComplete.Visible = False
                    chkProcessTransactions.Text = "Process Auto-Reconciliation Items"
            End Select

        End If
    End Sub
    Private Sub frmAutomatedBankingIntegration_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint
        ' Repaints the whole client area with a gradient on every Paint event.
        ThemeTools.Functions.PaintGradient(Me.ClientRectangle, e)
    End Sub

    Private Sub chkAlertIfProcessNotComplete_CheckedChanged(sender As Object, e As System.EventArgs) Handles chkAlertIfProcessNotComplete.CheckedChanged
        ' Disabling only blocks editing; btnSave_Click still saves the picker's time.
        Me.dpAlertIfProcessNotComplete.Enabled = chkAlertIfProcessNotComplete.Checked
    End Sub

    Private Sub chkUseCustomDescription_CheckedChanged(sender As Object, e As System.EventArgs) Handles chkUseCustomDescription.CheckedChanged
        Me.txtCustomDescription.Enabled = chkUseCustomDescription.Checked
        ' Unchecking clears the text, so an empty description is saved.
        If chkUseCustomDescription.Checked = False Then
            txtCustomDescription.Text = ""
        End If
    End Sub

    Private Sub chkProcessTransactions_CheckedChanged(sender As Object, e As System.EventArgs) Handles chkProcessTransactions.CheckedChanged
        Me.chkAlertForNSF.Enabled = chkProcessTransactions.Checked
        ' Unchecking transactions also unchecks the NSF alert, so both are saved as False.
        If chkProcessTransactions.Checked = False Then
            chkAlertForNSF.Checked = False
        End If
    End Sub

    Private Sub chkProcessLockbox_CheckedChanged(sender As Object, e As EventArgs) Handles chkProcessLockbox.CheckedChanged
        ' Disabling the panel blocks editing of its child controls, but their values are still
        ' saved.
        Me.pnlLockbox.Enabled = Me.chkProcessLockbox.Checked
    End Sub

    Private Sub dpProcessingStartDate_ValueChanged(sender As Object, e As EventArgs)
        ' A date earlier than mOrigProcessingStartDate is set back to that date and a message
        ' explains the limit; later dates are accepted.
        If dpProcessingStartDate.Value < mOrigProcessingStartDate Then
            dpProcessingStartDate.Value = mOrigProcessingStartDate
            MsgBox("You cannot select a processing start date prior to " & dpProcessingStartDate.Value.ToShortDateString & ".  Please try again.", MsgBoxStyle.Exclamation, "Invalid Processing Start Date")
        End If
    End Sub

End Class
