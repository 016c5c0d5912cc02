' Dialog that edits one scheduled output task: its repeat interval and time, its bank and that
' bank's checked clients, the delivery target (SFTP, FTP over TLS, API or a server folder) with
' host, port, credentials and encryption, the output file naming pattern, a validation-file
' directory and email recipients. The constructor fills the fixed dropdowns, then LoadData reloads
' the item's parameters from the database and pushes them into the controls. Selection-changed
' handlers for interval type, bank and output type lay out fields, load the bank's clients and
' toggle connection fields. btnSave_Click validates through IsValidated, writes the controls back
' onto the shared ScheduleItem and its parameter list, flagging unwanted parameters as deleted
' rather than removing them, then calls the item's Save.
Imports ControlsLib
Imports AlmeVo
Imports AlmeVo.Enums
Imports SharedObjects
Imports DevExpress.Utils
Imports ThemeTools
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.XtraEditors.Repository
Imports Common_Objects.frmSchedulerItemFilters
Imports DevExpress.XtraGrid

Public Class frmPositivePaySchedulerSettings
    ''' <summary>
    ''' Holds the "Banks" and "IP" tables filled by LoadData; it is rebuilt on each load.
    ''' </summary>
    Private mDS As DataSet
    ''' <summary>
    ''' The item passed in by the caller; the dialog edits this same object in place, so changes
    ''' made here are seen by the caller.
    ''' </summary>
    Private mSchedItem As ScheduleItem
    ''' <summary>
    ''' Set once in the constructor, before LoadData runs, because LoadData reads it to decide which
    ''' interval choices to offer.
    ''' </summary>
    Private mWebUser As Boolean = False

    ''' <summary>
    ''' All interval input controls start hidden; cmbIntervalType_SelectedIndexChanged shows and
    ''' places only the ones the chosen interval type needs.
    ''' </summary>
    Sub New(si As ScheduleItem)

        ' This call is required by the designer.
        InitializeComponent()
        Icon = SharedObjects.Globals.Favicon


        ' Add any initialization after the InitializeComponent() call.
        pnlTimePicker.Visible = False
        cmbDayOfMonth.Visible = False
        cmbDayofWeek.Visible = False
        nudInterval.Visible = False
        lblTimeOfDay.Visible = False
        lblDayOfMonth.Visible = False
        lblDayOfWeek.Visible = False
        lblInterval.Visible = False

        ' Only the "None" encryption entry is pre-selected here; LoadData reselects the stored
        ' encryption type when the item has one.
        cmbFTPEncryptionType.Items.Clear()
        'default value needs to be first in list
        cmbFTPEncryptionType.Items.Add(New ComboObj(CInt(FTPEncryptionTypes.None), "None"))
        cmbFTPEncryptionType.Items.Add(New ComboObj(CInt(FTPEncryptionTypes.ExplicitTLS), "Require explicit FTP over TLS"))
        cmbFTPEncryptionType.Items.Add(New ComboObj(CInt(FTPEncryptionTypes.ImplicitTLS), "Require implicit FTP over TLS"))
        ' DropDownList stops free typing, so SelectedItem is always one of the ComboObj entries
        ' and the CType casts in btnSave_Click hold.
        cmbFTPEncryptionType.DropDownStyle = ComboBoxStyle.DropDownList
        cmbFTPEncryptionType.SelectedIndex = 0

        ' The IDs given to these entries are what btnSave_Click stores as the FileOutputType
        ' parameter, and ID 2 (the FTP over TLS entry) is the one that keeps an encryption
        ' parameter.
        cmbOutputType.Items.Add(New ComboObj(1, "SFTP over SSH")) 'always include this option
        cmbOutputType.Items.Add(New ComboObj(2, "(FTPS) FTP over TLS with SSL")) 'always include this option
        cmbOutputType.Items.Add(New ComboObj(5, "API")) 'always include this option
        ' A web connection whose URL contains any of the three listed host names marks the dialog
        ' as web-only; that hides the server folder output type and the hour and minute intervals.
        If Globals.DT.ConnectionType = ConnectionTypes.Web AndAlso (Globals.DT.URL.ToLower.Contains("asp.hostone.example") Or Globals.DT.URL.ToLower.Contains("asp.hosttwo.example") Or Globals.DT.URL.ToLower.Contains("portal.hostthree.example")) Then
            mWebUser = True 'web distros do not get the server file location option
        End If

        If Not mWebUser Then
            cmbOutputType.Items.Add(New ComboObj(0, "Server File Location"))
        End If

        ' Selecting the first entry raises cmbOutputType.SelectedIndexChanged, so the connection
        ' fields are laid out before any stored value is loaded.
        cmbOutputType.SelectedIndex = 0

        ' The item must be assigned before LoadData, which reads its interval, ItemID and
        ' parameters.
        mSchedItem = si
        LoadData()
        ' With CheckOnClick a single click toggles a client's check, instead of first selecting
        ' the row.
        lstSelectedClients.CheckOnClick = True
    End Sub

    ''' <summary>
    ''' Fills the interval list, restores the stored interval settings, reloads the item's
    ''' parameters from the database, selects its bank (which loads the client list) and copies each
    ''' parameter into its control. Any exception is shown in a message box and ends the load at
    ''' that point, leaving the remaining controls at their defaults.
    ''' </summary>
    Private Sub LoadData()
        Try
            ' The order added here is the order shown; the IDs are compared with
            ' mSchedItem.IntervalType below and saved back as the interval type.
            cmbIntervalType.Items.Add(New ComboObj(5, "Daily at specified time"))
            cmbIntervalType.Items.Add(New ComboObj(2, "Every 'x' day(s)"))
            ' Web-only users are never offered hour or minute intervals, so an item stored with
            ' one of those finds no matching entry below and no interval type is selected.
            If Not mWebUser Then
                cmbIntervalType.Items.Add(New ComboObj(3, "Every 'x' hour(s)"))
            End If
            If Not mWebUser Then
                cmbIntervalType.Items.Add(New ComboObj(4, "Every 'x' minute(s)"))
            End If
            cmbIntervalType.Items.Add(New ComboObj(0, "Every 'x' month(s)"))
            cmbIntervalType.Items.Add(New ComboObj(7, "Monthly at specified day/time"))
            cmbIntervalType.Items.Add(New ComboObj(1, "Every 'x' week(s)"))
            cmbIntervalType.Items.Add(New ComboObj(6, "Weekly at specified day/time"))

            ' Selecting the matching entry raises cmbIntervalType_SelectedIndexChanged, which
            ' shows and places the controls the restore step below writes into; DoEvents lets the
            ' form process that change before continuing.
            For Each cbo As ComboObj In cmbIntervalType.Items
                If mSchedItem.IntervalType = cbo.ID Then
                    cmbIntervalType.SelectedItem = cbo
                    Application.DoEvents()
                End If
            Next
            For Each cbo As ComboObj In cmbIntervalType.Items
                If cbo.ID = mSchedItem.IntervalType Then
                    cmbIntervalType.SelectedItem = cbo
                    Application.DoEvents()
                    Exit For
                End If
            Next

            ' Copies the stored Interval and ScheduledTime into whichever controls the interval
            ' type uses. For count-based types Interval is the count, for the monthly type it is
            ' the day number, and for the weekly type it is the list index of the day.
            Select Case mSchedItem.IntervalType
                Case ScheduleIntervals.DailyAtSpecificTime
                    SetTimePickerTime(mSchedItem.ScheduledTime)
                Case ScheduleIntervals.EveryXDay
                    ' Setting NumericUpDown.Value outside the control's Minimum..Maximum raises
                    ' ArgumentOutOfRangeException, which lands in the Catch below and stops the
                    ' rest of the load.
                    nudInterval.Value = mSchedItem.Interval
                Case ScheduleIntervals.EveryXHour
                    nudInterval.Value = mSchedItem.Interval
                Case ScheduleIntervals.EveryXMin
                    nudInterval.Value = mSchedItem.Interval
                Case ScheduleIntervals.EveryXMonth
                    nudInterval.Value = mSchedItem.Interval
                Case ScheduleIntervals.MonthlyAtSpecifiedTime
                    ' Day entries are strings, so each is converted to a number before comparing;
                    ' if no entry equals the stored day, the day box stays unselected and
                    ' IsValidated will ask for one.
                    For Each ddl As String In cmbDayOfMonth.Items
                        If xNullFunctions.iNull(ddl, 0, True) = mSchedItem.Interval Then
                            cmbDayOfMonth.SelectedItem = ddl
                            Exit For
                        End If
                    Next
                    SetTimePickerTime(mSchedItem.ScheduledTime)
                Case ScheduleIntervals.EveryXWeek
                    nudInterval.Value = mSchedItem.Interval
                Case ScheduleIntervals.WeeklyAtSpecificTime
                    ' The weekly Interval is the index into cmbDayofWeek, matching what
                    ' btnSave_Click stores, so the list order must not change without migrating
                    ' stored items.
                    cmbDayofWeek.SelectedIndex = mSchedItem.Interval
                    SetTimePickerTime(mSchedItem.ScheduledTime)
            End Select

            'Need to load ALL banks/clients
            Dim sSQL As String = ""
            Dim ErMsg As String = ""
            ' A fresh DataSet per load keeps tables from an earlier load from being appended to.
            mDS = New DataSet
            'Load all Banks
            sSQL = "EXEC LoadBanks"
            ' When SelectFill reports failure it leaves its text in ErMsg; the load stops here
            ' with no banks or parameters loaded.
            If Not Globals.DT.SelectFill(sSQL, "Banks", mDS, ErMsg) Then
                MsgBox(ErMsg, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
                Exit Sub
            End If

            'Need to load ALL the Item Parameters
            sSQL = "EXEC LoadScheduleItemParams"
            ' All schedule item parameters are fetched in one call and filtered in memory below.
            If Not Globals.DT.SelectFill(sSQL, "IP", mDS, ErMsg) Then
                MsgBox(ErMsg, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
                Exit Sub
            End If

            Dim alBanks As New ArrayList
            For Each dr As DataRow In mDS.Tables("Banks").Rows
                Dim b As New Bank(dr)
                alBanks.Add(b)
            Next

            ' intBnk stays 0 when the item has no bank parameter, so no bank gets selected below
            ' unless a bank really has ID 0.
            Dim intBnk As Integer = 0
            Dim bnk As Bank = Nothing
            ' The parameters already held on the item are discarded and replaced by the rows read
            ' from the database.
            mSchedItem.Parameters.Clear()
            Dim newSPIs As New ArrayList
            ' DataTable.Select keeps only this task type's rows whose ParentID is this item; for
            ' an ItemID of 42 the filter ends with "ParentID = 42".
            For Each dr As DataRow In mDS.Tables("IP").Select("TaskTypeID = " & xNullFunctions.iNull(Enums.TaskTypes.EUCMP_Output, 1, True) & " AND ParentID = " & xNullFunctions.iNull(mSchedItem.ItemID, 1, True))
                Dim spi As SchedulerItemParameter
                Select Case CInt(xNullFunctions.iNull(dr("ParamType"), 0, True))
                    Case SchedulerParamTypes.BankID
                        Dim spiBanks As New SchedulerItemParameter(dr)
                        ' The bank parameter's value is the bank ID; if several bank rows exist,
                        ' the last one read wins.
                        intBnk = CInt(xNullFunctions.iNull(spiBanks.ParamValue, 0, True))
                        newSPIs.Add(spiBanks)
                    Case Else
                        spi = New SchedulerItemParameter(dr)
                        newSPIs.Add(spi)
                End Select
            Next
            ' Parameters must be replaced before cmbBanks is selected below, because the bank
            ' handler reads the ClientID entries from this list to pre-check clients.
            mSchedItem.Parameters = newSPIs

            'Find out which bank is the selected bank for this item
            For Each b As Bank In alBanks
                ' Only the bank matching the stored bank ID is linked to this item.
                If b.BankID = intBnk Then b.SchedItem = mSchedItem
            Next

            'Add all banks to cmbBanks
            For Each b As Bank In alBanks
                ' Bank objects go into the list directly, so btnSave_Click and IsValidated cast
                ' SelectedItem back to Bank.
                cmbBanks.Items.Add(b)
                If b.BankID = intBnk Then
                    bnk = b
                End If
            Next
            ' Selecting a bank raises cmbBanks_SelectedIndexChanged, which fills
            ' lstSelectedClients; with no stored bank the index is -1 and the client list stays
            ' empty.
            If bnk IsNot Nothing Then
                cmbBanks.SelectedItem = bnk
            Else
                cmbBanks.SelectedIndex = -1
            End If
            ' Setting Checked also raises chkActive_CheckedChanged, which writes the same value
            ' back to the item.
            chkActive.Checked = mSchedItem.ProcessThisTask

            ' Runs after the client list has been filled by the bank selection, so each ClientID
            ' parameter can find its row to check.
            For Each spi As SchedulerItemParameter In mSchedItem.Parameters
                Select Case spi.ParamType
                    Case SchedulerParamTypes.ClientID
                        For Each cbo As ComboObj In lstSelectedClients.Items
                            ' Checks the first list row whose ID equals the stored client ID; a
                            ' client no longer returned for the bank is simply not shown.
                            If cbo.ID = xNullFunctions.iNull(spi.ParamValue, 0, True) Then
                                lstSelectedClients.SetItemChecked(lstSelectedClients.Items.IndexOf(cbo), True)
                                Exit For
                            End If
                        Next

                    Case SchedulerParamTypes.ServerFolderPath
                        ' The host name box also holds the server folder path when the output type
                        ' is a server file location.
                        txtHostName.Text = xNullFunctions.sNull(spi.ParamValue, 0, True)

                    Case SchedulerParamTypes.ServerUserName
                        txtUsername.Text = xNullFunctions.sNull(spi.ParamValue, 0, True)

                    Case SchedulerParamTypes.ServerPassword
                        txtPassword.Text = xNullFunctions.sNull(spi.ParamValue, 0, True)

                    Case SchedulerParamTypes.ServerPortNumber
                        txtPort.Text = xNullFunctions.sNull(spi.ParamValue, 0, True)

                    Case SchedulerParamTypes.EmailAddress
                        ' Each stored address becomes a row in the email control tied to its
                        ' parameter, so a later save updates that parameter instead of adding a
                        ' new one; a failure stops the load and skips SetProperties.
                        If Not ucEmail.AddExternal(spi.ParamValue, spi, ErMsg) Then
                            MessageBox.Show(ErMsg, AlmeVo.Globals.gBrandName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                            Exit Sub
                        End If

                    Case SchedulerParamTypes.FileOutputType
                        ' Older items may hold "True" or "False" here; these become 1 and 0 before
                        ' the numeric lookup.
                        If spi.ParamValue = "True" Then
                            spi.ParamValue = 1
                        ElseIf spi.ParamValue = "False" Then
                            spi.ParamValue = 0
                        End If
                        ' If no entry has this ID, for example the server folder type for a
                        ' web-only user, the output type stays at the first entry chosen in the
                        ' constructor.
                        Dim intOT As ScheduleItemOutputTypes = CInt(xNullFunctions.iNull(spi.ParamValue, 0, True))
                        For Each cbo As ComboObj In cmbOutputType.Items
                            If cbo.ID = intOT Then
                                cmbOutputType.SelectedItem = cbo
                                Exit For
                            End If
                        Next

                    Case SchedulerParamTypes.FTPEncryptionType
                        ' A missing or empty value converts to 0 before matching; if nothing
                        ' matches, the "None" entry chosen in the constructor stays selected.
                        Dim intFTPEncryption As FTPEncryptionTypes = CInt(xNullFunctions.iNull(spi.ParamValue, 0, True))
                        For Each cbo As ComboObj In cmbFTPEncryptionType.Items
                            If cbo.ID = intFTPEncryption Then
                                cmbFTPEncryptionType.SelectedItem = cbo
                                Exit For
                            End If
                        Next

                    Case SchedulerParamTypes.NamingConvention
                        txtNamingConvention.Text = xNullFunctions.sNull(spi.ParamValue, 0, True)

                    Case SchedulerParamTypes.PositivePayValidationFileDirectory
                        txtValidationFileDirectory.Text = xNullFunctions.sNull(spi.ParamValue, 0, True)
                End Select
            Next

            ' Called only after every email parameter has been added to the control.
            ucEmail.SetProperties()
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
        End Try
    End Sub

    ''' <summary>
    ''' Builds today's date with the hour and minute from the three time dropdowns, converting the
    ''' 12-hour picker to 24-hour time. Examples: 12 AM becomes hour 0, 3 PM becomes 15, and 12 PM
    ''' becomes 24 and is then wrapped back to 12.
    ''' </summary>
    Private Function GetTimePickerTime() As DateTime
        'need to convert hour
        Dim intHr As Integer = 0
        Dim intMin As Integer = 0
        If cmbAMPM.SelectedItem = "AM" Then
            intHr = CInt(cmbHour.SelectedItem)
            If intHr = 12 Then intHr = 0
        Else
            intHr = CInt(cmbHour.SelectedItem) + 12
            If intHr = 24 Then intHr = 12
        End If
        intMin = cmbMinute.SelectedItem
        ' Only the hour and minute matter to callers; the date part is today and seconds are
        ' always 0.
        Return New Date(DateTime.Today.Year, DateTime.Today.Month, DateTime.Today.Day, intHr, intMin, 0)
    End Function

    ''' <summary>
    ''' The reverse of GetTimePickerTime: splits a DateTime into hour, minute and AM/PM selections.
    ''' Hour 0 shows as 12 AM, hour 12 as 12 PM, and hour 13 as 1 PM.
    ''' </summary>
    Private Sub SetTimePickerTime(ByVal dt As DateTime)
        Dim intMinute As Integer = 0
        Dim intHour As Integer = 0

        intMinute = dt.Minute
        ' Hours 12 to 23 are PM and lose 12, so 12 becomes 0 here and is shown as 12 by the next
        ' step.
        If dt.Hour >= 12 Then
            cmbAMPM.SelectedItem = "PM"
            intHour = dt.Hour - 12
        Else
            cmbAMPM.SelectedItem = "AM"
            intHour = dt.Hour
        End If
        If intHour = 0 Then intHour = 12
        ' The hour list holds strings, so the number is turned into text before selecting.
        cmbHour.SelectedItem = xNullFunctions.sNull(intHour, 0, True)
        ' The stored minute is compared numerically with each minute entry, so "05" matches a
        ' minute of 5; if several entries match, the last one is selected.
        For Each sMin As String In cmbMinute.Items
            If xNullFunctions.iNull(sMin, 0, True) = intMinute Then
                cmbMinute.SelectedItem = sMin
            End If
        Next
        ' A minute or hour with no matching entry falls back to 12:00, keeping GetTimePickerTime
        ' from reading an empty selection.
        If cmbMinute.SelectedItem Is Nothing Then cmbMinute.SelectedItem = "00"
        If cmbHour.SelectedItem Is Nothing Then cmbHour.SelectedItem = "12"
    End Sub

    ''' <summary>
    ''' Returns Cancel without saving; changes already made to the item by chkActive_CheckedChanged
    ''' stay on the object.
    ''' </summary>
    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        DialogResult = DialogResult.Cancel
    End Sub

    ''' <summary>
    ''' Validates, copies the interval settings onto the item, updates or adds each parameter type,
    ''' rebuilds the client and email parameters, and calls the item's Save. The dialog closes with
    ''' OK only when Save succeeds; otherwise the message is shown and the dialog stays open.
    ''' </summary>
    Private Sub btnSave_Click(sender As Object, e As EventArgs) Handles btnSave.Click
        'Do validation
        Dim ErMsg As String = ""
        ' Validation runs first so the casts below can rely on a bank and an interval type being
        ' selected.
        If Not IsValidated(ErMsg) Then
            MsgBox(ErMsg, MsgBoxStyle.Information, AlmeVo.Globals.gBrandName)
            Exit Sub
        End If

        'For saving the main scheduleditem object
        'Interval information for main ScheduledItem
        mSchedItem.IntervalType = CType(cmbIntervalType.SelectedItem, ComboObj).ID

        ' intVal is the single Interval number the scheduler stores: 0 for daily, the up-down
        ' count for count-based types, the selected day for monthly and the day's list index for
        ' weekly.
        Dim intVal As Integer = 0
        Select Case mSchedItem.IntervalType
            Case ScheduleIntervals.DailyAtSpecificTime
                intVal = 0
            Case ScheduleIntervals.EveryXDay
                intVal = nudInterval.Value
            Case ScheduleIntervals.EveryXHour
                intVal = nudInterval.Value
            Case ScheduleIntervals.EveryXMin
                intVal = nudInterval.Value
            Case ScheduleIntervals.EveryXMonth
                intVal = nudInterval.Value
            Case ScheduleIntervals.MonthlyAtSpecifiedTime
                intVal = cmbDayOfMonth.SelectedItem
            Case ScheduleIntervals.EveryXWeek
                intVal = nudInterval.Value
            Case ScheduleIntervals.WeeklyAtSpecificTime
                intVal = cmbDayofWeek.SelectedIndex
        End Select
        mSchedItem.Interval = intVal

        ' The picker time is stored for every interval type, even ones that do not show the
        ' picker.
        mSchedItem.ScheduledTime = GetTimePickerTime()
        ' The name is fixed for this task type, and the task type is always set here, so a new
        ' item gets both on its first save.
        mSchedItem.ItemName = "PositivePay Output"
        mSchedItem.ProcessThisTask = True
        mSchedItem.TaskType = Enums.TaskTypes.EUCMP_Output

        ' ProcessThisTask was set to True just above; the checkbox decides its final value.
        If chkActive.Checked Then
            mSchedItem.ProcessThisTask = True
        Else
            mSchedItem.ProcessThisTask = False
        End If

        ' Fills in a default file name when the naming box is blank.
        If txtNamingConvention.Text.Trim = "" Then
            txtNamingConvention.Text = "PositivePay.txt"
        End If

        'save the required item parameters to this ScheduledItem
        Dim spi As SchedulerItemParameter
        ' Each flag records whether a parameter of one type already exists on the item; any type
        ' still unflagged after the loop gets a new parameter added below. This keeps one
        ' parameter per type instead of adding duplicates on every save.
        Dim bEntered As Boolean = False
        Dim bEntered2 As Boolean = False
        Dim bEntered3 As Boolean = False
        Dim bEntered4 As Boolean = False
        Dim bEntered5 As Boolean = False
        Dim bEntered6 As Boolean = False
        Dim bEntered7 As Boolean = False
        Dim bEntered8 As Boolean = False
        Dim bEntered9 As Boolean = False
        ' Updates the values of parameters that already exist and clears their deleted flag so
        ' they are saved again.
        For Each spi In mSchedItem.Parameters
            Select Case spi.ParamType
                Case SchedulerParamTypes.BankID
                    bEntered = True
                    spi.ParamValue = CType(cmbBanks.SelectedItem, Bank).BankID
                    spi.IsDeleted = False
                Case SchedulerParamTypes.ClientID
                    ' Client parameters are all marked deleted here; the client pass below revives
                    ' only the checked ones.
                    spi.IsDeleted = True
                Case SchedulerParamTypes.ServerFolderPath
                    bEntered2 = True
                    spi.ParamValue = txtHostName.Text
                    spi.IsDeleted = False
                Case SchedulerParamTypes.ServerPortNumber
                    bEntered3 = True
                    spi.ParamValue = txtPort.Text
                    spi.IsDeleted = False
                Case SchedulerParamTypes.ServerUserName
                    bEntered4 = True
                    spi.ParamValue = xNullFunctions.sNull(txtUsername.Text, 0, True)
                    spi.IsDeleted = False
                Case SchedulerParamTypes.ServerPassword
                    bEntered5 = True
                    ' The password is trimmed for an existing parameter but not when a new one is
                    ' created below.
                    spi.ParamValue = xNullFunctions.sNull(txtPassword.Text.Trim, 0, True)
                    spi.IsDeleted = False
                Case SchedulerParamTypes.FileOutputType
                    bEntered6 = True
                    spi.ParamValue = xNullFunctions.iNull(CType(cmbOutputType.SelectedItem, ComboObj).ID, 0, True)
                    spi.IsDeleted = False
                Case SchedulerParamTypes.FTPEncryptionType
                    ' The encryption setting applies only to the FTP over TLS entry (ID 2); for
                    ' any other output type an existing encryption parameter is marked deleted,
                    ' and its flag is set so no new one is added.
                    If CType(cmbOutputType.SelectedItem, ComboObj).ID = 2 Then
                        bEntered7 = True
                        spi.ParamValue = xNullFunctions.iNull(CType(cmbFTPEncryptionType.SelectedItem, ComboObj).ID, 0, True)
                        spi.IsDeleted = False
                    Else
                        bEntered7 = True
                        spi.IsDeleted = True
                    End If

                Case SchedulerParamTypes.NamingConvention
                    bEntered8 = True
                    spi.ParamValue = xNullFunctions.sNull(txtNamingConvention.Text.Trim, 0, True)
                    spi.IsDeleted = False

                Case SchedulerParamTypes.PositivePayValidationFileDirectory
                    bEntered9 = True
                    spi.ParamValue = xNullFunctions.sNull(txtValidationFileDirectory.Text.Trim, 0, True)
                    spi.IsDeleted = False
            End Select
        Next

        ' No bank parameter was found, so one is created from the selected bank; IsValidated has
        ' already ensured a bank is selected.
        If Not bEntered Then
            spi = New SchedulerItemParameter
            spi.IsDeleted = False
            spi.ParamType = SchedulerParamTypes.BankID
            spi.ParamValue = xNullFunctions.iNull(CType(cmbBanks.SelectedItem, Bank).BankID, 0, True)
            spi.TaskTypeID = Enums.TaskTypes.EUCMP_Output
            mSchedItem.Parameters.Add(spi)
        End If

        If Not bEntered2 Then
            spi = New SchedulerItemParameter
            spi.IsDeleted = False
            spi.ParamType = SchedulerParamTypes.ServerFolderPath
            spi.ParamValue = xNullFunctions.sNull(txtHostName.Text, 0, True)
            spi.TaskTypeID = Enums.TaskTypes.EUCMP_Output
            mSchedItem.Parameters.Add(spi)
        End If

        If Not bEntered3 Then
            spi = New SchedulerItemParameter
            spi.IsDeleted = False
            spi.ParamType = SchedulerParamTypes.ServerPortNumber
            spi.ParamValue = xNullFunctions.sNull(txtPort.Text, 0, True)
            spi.TaskTypeID = Enums.TaskTypes.EUCMP_Output
            mSchedItem.Parameters.Add(spi)
        End If

        If Not bEntered4 Then
            spi = New SchedulerItemParameter
            spi.IsDeleted = False
            spi.ParamType = SchedulerParamTypes.ServerUserName
            spi.ParamValue = xNullFunctions.sNull(txtUsername.Text, 0, True)
            spi.TaskTypeID = Enums.TaskTypes.EUCMP_Output
            mSchedItem.Parameters.Add(spi)
        End If

        If Not bEntered5 Then
            spi = New SchedulerItemParameter
            spi.IsDeleted = False
            spi.ParamType = SchedulerParamTypes.ServerPassword
            spi.ParamValue = xNullFunctions.sNull(txtPassword.Text, 0, True)
            spi.TaskTypeID = Enums.TaskTypes.EUCMP_Output
            mSchedItem.Parameters.Add(spi)
        End If

        If Not bEntered6 Then
            spi = New SchedulerItemParameter
            spi.IsDeleted = False
            spi.ParamType = SchedulerParamTypes.FileOutputType
            spi.ParamValue = xNullFunctions.iNull(CType(cmbOutputType.SelectedItem, ComboObj).ID, 0, True)
            spi.TaskTypeID = Enums.TaskTypes.EUCMP_Output
            mSchedItem.Parameters.Add(spi)
        End If

        ' A new encryption parameter is created only when none existed and the FTP over TLS entry
        ' (ID 2) is selected.
        If Not bEntered7 And CType(cmbOutputType.SelectedItem, ComboObj).ID = 2 Then
            spi = New SchedulerItemParameter
            spi.IsDeleted = False
            spi.ParamType = SchedulerParamTypes.FTPEncryptionType
            spi.ParamValue = xNullFunctions.iNull(CType(cmbFTPEncryptionType.SelectedItem, ComboObj).ID, 0, True)
            spi.TaskTypeID = Enums.TaskTypes.EUCMP_Output
            mSchedItem.Parameters.Add(spi)
        End If

        If Not bEntered8 Then
            spi = New SchedulerItemParameter
            spi.IsDeleted = False
            spi.ParamType = SchedulerParamTypes.NamingConvention
            spi.ParamValue = xNullFunctions.sNull(txtNamingConvention.Text.Trim, 0, True)
            spi.TaskTypeID = Enums.TaskTypes.EUCMP_Output
            mSchedItem.Parameters.Add(spi)
        End If

        ' A blank validation directory is still stored as a parameter, so the item always carries
        ' this type after a save.
        If Not bEntered9 Then
            spi = New SchedulerItemParameter
            spi.IsDeleted = False
            spi.ParamType = SchedulerParamTypes.PositivePayValidationFileDirectory
            spi.ParamValue = xNullFunctions.sNull(txtValidationFileDirectory.Text.Trim, 0, True)
            spi.TaskTypeID = Enums.TaskTypes.EUCMP_Output
            mSchedItem.Parameters.Add(spi)
        End If


        'Now save the itemparameters
        For Each spi1 As SchedulerItemParameter In mSchedItem.Parameters
            'set all client IDs to deleted so that unchecked clients will be deleted
            'on the next checked check-in below, the clients will be added/readded
            If spi1.ParamType = SchedulerParamTypes.ClientID Then
                ' Every client parameter, new or old, starts out deleted so that clients unchecked
                ' in the list are removed when the item is saved.
                spi1.IsDeleted = True
            End If
        Next

        'Add clients
        For Each cbo As ComboObj In lstSelectedClients.CheckedItems
            ' A checked client that already has a parameter is revived and its second value
            ' refreshed; otherwise a new parameter is added below, so a client never gets two
            ' parameters.
            Dim bClientExists As Boolean = False
            For Each spi1 As SchedulerItemParameter In mSchedItem.Parameters
                If spi1.ParamType = SchedulerParamTypes.ClientID Then
                    If xNullFunctions.iNull(spi1.ParamValue, 0, True) = cbo.ID Then
                        spi1.ParamValue2 = xNullFunctions.iNull(cbo.Tag, 0, True) 'add bank prefix to hidden parameter
                        spi1.IsDeleted = False
                        bClientExists = True
                        Exit For
                    End If
                End If
            Next

            ' New parameters do not set IsDeleted here; they rely on its initial value.
            If Not bClientExists Then
                spi = New SchedulerItemParameter
                spi.ParamType = SchedulerParamTypes.ClientID
                spi.ParamValue = cbo.ID
                ' The second value is taken from the list entry's Tag and converted to a number,
                ' falling back to 0.
                spi.ParamValue2 = xNullFunctions.iNull(cbo.Tag, 0, True) 'add bank prefix to hidden parameter
                spi.TaskTypeID = Enums.TaskTypes.EUCMP_Output
                mSchedItem.Parameters.Add(spi)
            End If
        Next

        'Add emails
        For Each spi1 As SchedulerItemParameter In mSchedItem.Parameters
            'set they're deleted first (if checked will save new parameters elsewhere)
            If spi1.ParamType = SchedulerParamTypes.EmailAddress Then
                ' As with clients, every email parameter starts out deleted, and only addresses
                ' still listed in the email control are revived or added.
                spi1.IsDeleted = True
            End If
        Next
        ' Rows tied to a parameter (set through AddExternal in LoadData) update that parameter;
        ' rows without one are new addresses and get new parameters.
        For Each dg As DataGridViewRow In ucEmail.EmailRows
            If dg.Tag IsNot Nothing Then
                CType(dg.Tag, SchedulerItemParameter).IsDeleted = False
                CType(dg.Tag, SchedulerItemParameter).ParamValue = xNullFunctions.sNull(ucEmail.GetCellValue(dg, eColumns.emailaddress), 0, True)
            Else
                spi = New SchedulerItemParameter
                spi.ParamType = SchedulerParamTypes.EmailAddress
                spi.ParamValue = xNullFunctions.sNull(ucEmail.GetCellValue(dg, eColumns.emailaddress), 0, True)
                spi.TaskTypeID = Enums.TaskTypes.EUCMP_Output
                mSchedItem.Parameters.Add(spi)
            End If
        Next

        ' On failure the dialog stays open with the edited item in memory, so the user can correct
        ' the problem and save again.
        If Not mSchedItem.Save(ErMsg) Then
            MsgBox(ErMsg, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
            Exit Sub
        End If

        ' Setting DialogResult closes the dialog when it is shown modally and tells the caller the
        ' item was saved.
        DialogResult = DialogResult.OK
    End Sub

    ''' <summary>
    ''' Checks the rules in a fixed order and stops at the first failure, putting its text in erMsg
    ''' and returning False. Bank, interval type, the day for monthly schedules and a non-blank
    ''' naming pattern are always required; host, user name and password depend on the output type.
    ''' </summary>
    Private Function IsValidated(ByRef erMsg As String) As Boolean
        If cmbBanks.SelectedItem Is Nothing Then
            erMsg = "You must select a bank before proceeding."
            Return False
        End If
        If cmbIntervalType.SelectedItem Is Nothing Then
            erMsg = "You must select an interval type output before proceeding."
            Return False
        End If
        ' Only the monthly interval needs a day of the month; the weekly day always has an index
        ' once an item has been selected.
        If CType(cmbIntervalType.SelectedItem, ComboObj).ID = ScheduleIntervals.MonthlyAtSpecifiedTime AndAlso cmbDayOfMonth.SelectedItem Is Nothing Then
            erMsg = "You must select a day of the month before proceeding."
            Return False
        End If
        If txtNamingConvention.Text.Trim = "" Then
            erMsg = "You must enter a PositivePay naming convention before proceeding."
            Return False
        End If

        ' Output types without a case here need no host or credentials; the port and validation
        ' directory are never required.
        Select Case CType(cmbOutputType.SelectedItem, ComboObj).ID
            Case ScheduleItemOutputTypes.FTPServer
                If txtHostName.Text.Trim = "" Then
                    erMsg = "You must enter a FTP host name before proceeding."
                    Return False
                End If
                If txtUsername.Text.Trim = "" Then
                    erMsg = "You must enter a FTP user name before proceeding."
                    Return False
                End If
                If txtPassword.Text.Trim = "" Then
                    erMsg = "You must enter a FTP password before proceeding."
                    Return False
                End If
            ' A server file location needs only the folder path, stored in the host name box.
            Case ScheduleItemOutputTypes.ServerFileLocation
                If txtHostName.Text = "" Then
                    erMsg = "You must enter a server file location before proceeding."
                    Return False
                End If
            Case ScheduleItemOutputTypes.SFTP
                If txtHostName.Text.Trim = "" Then
                    erMsg = "You must enter a SFTP host name before proceeding."
                    Return False
                End If
                If txtUsername.Text.Trim = "" Then
                    erMsg = "You must enter a SFTP user name before proceeding."
                    Return False
                End If
                If txtPassword.Text.Trim = "" Then
                    erMsg = "You must enter a SFTP password before proceeding."
                    Return False
                End If
        End Select
        Return True
    End Function

    ''' <summary>
    ''' Hides every interval control, then shows only the ones the chosen interval type uses and
    ''' moves them into fixed slots. The first control goes below lblLoc1 and a second one, the time
    ''' picker for monthly and weekly schedules, goes below lblSecondLoc.
    ''' </summary>
    Private Sub cmbIntervalType_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbIntervalType.SelectedIndexChanged
        Dim cbo As ComboObj = CType(cmbIntervalType.SelectedItem, ComboObj)
        ' Everything is hidden first so that controls from the previous interval type do not stay
        ' visible.
        pnlTimePicker.Visible = False
        cmbDayOfMonth.Visible = False
        cmbDayofWeek.Visible = False
        nudInterval.Visible = False
        lblTimeOfDay.Visible = False
        lblDayOfMonth.Visible = False
        lblDayOfWeek.Visible = False
        lblInterval.Visible = False
        ' Each input is placed at cmbDayOfMonth's left edge, 2 pixels below its slot label, so the
        ' layout depends on where the designer put lblLoc1 and lblSecondLoc.
        Select Case cbo.ID
            Case ScheduleIntervals.DailyAtSpecificTime
                lblTimeOfDay.Visible = True
                pnlTimePicker.Visible = True
                lblTimeOfDay.Location = lblLoc1.Location
                pnlTimePicker.Location = New Point(cmbDayOfMonth.Left, lblLoc1.Bottom + 2)
            Case ScheduleIntervals.EveryXDay
                nudInterval.Visible = True
                lblInterval.Visible = True
                lblInterval.Location = lblLoc1.Location
                nudInterval.Location = New Point(cmbDayOfMonth.Left, lblLoc1.Bottom + 2)
            Case ScheduleIntervals.EveryXHour
                nudInterval.Visible = True
                lblInterval.Visible = True
                lblInterval.Location = lblLoc1.Location
                nudInterval.Location = New Point(cmbDayOfMonth.Left, lblLoc1.Bottom + 2)
            Case ScheduleIntervals.EveryXMin
                nudInterval.Visible = True
                lblInterval.Visible = True
                lblInterval.Location = lblLoc1.Location
                nudInterval.Location = New Point(cmbDayOfMonth.Left, lblLoc1.Bottom + 2)
            Case ScheduleIntervals.EveryXMonth
                nudInterval.Visible = True
                lblInterval.Visible = True
                lblInterval.Location = lblLoc1.Location
                nudInterval.Location = New Point(cmbDayOfMonth.Left, lblLoc1.Bottom + 2)
            Case ScheduleIntervals.MonthlyAtSpecifiedTime
                lblDayOfMonth.Visible = True
                cmbDayOfMonth.Visible = True
                lblDayOfMonth.Location = lblLoc1.Location
                ' Only the vertical position changes here, since the x coordinate is the combo
                ' box's own Left.
                cmbDayOfMonth.Location = New Point(cmbDayOfMonth.Left, lblLoc1.Bottom + 2)
                lblTimeOfDay.Visible = True
                pnlTimePicker.Visible = True
                lblTimeOfDay.Location = lblSecondLoc.Location
                pnlTimePicker.Location = New Point(cmbDayOfMonth.Left, lblSecondLoc.Bottom + 2)
            Case ScheduleIntervals.EveryXWeek
                nudInterval.Visible = True
                lblInterval.Visible = True
                lblInterval.Location = lblLoc1.Location
                nudInterval.Location = New Point(cmbDayOfMonth.Left, lblLoc1.Bottom + 2)
            Case ScheduleIntervals.WeeklyAtSpecificTime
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
    ''' Reloads the client list for the selected bank and pre-checks clients that have a ClientID
    ''' parameter not marked deleted. The stored checks are collected before the list is cleared,
    ''' because clearing drops the user's current checks.
    ''' </summary>
    Private Sub cmbBanks_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbBanks.SelectedIndexChanged
        If cmbBanks.SelectedItem IsNot Nothing Then
            ' The wait cursor and DoEvents make the cursor change show before the database call
            ' blocks the form.
            Cursor = Cursors.WaitCursor
            Application.DoEvents()

            ' Only parameters not marked deleted count, so after a save the checks follow the
            ' clients revived in btnSave_Click.
            Dim lstChk As New ArrayList
            For Each spi As SchedulerItemParameter In mSchedItem.Parameters
                If Not spi.IsDeleted Then
                    If spi.ParamType = SchedulerParamTypes.ClientID Then
                        lstChk.Add(xNullFunctions.iNull(spi.ParamValue, 0, True))
                    End If
                End If
            Next

            ' Clearing here means a failed query leaves the client list empty rather than showing
            ' another bank's clients.
            lstSelectedClients.Items.Clear()

            Dim ds As DataSet = New DataSet
            Dim emsg As String = ""
            ' The bank ID is converted to a number and appended to the procedure call, so the
            ' query text only ever carries an integer.
            Dim sSQL As String = "EXEC GetClientIDsPerBank " & xNullFunctions.iNull(CType(cmbBanks.SelectedItem, Bank).BankID, 0, True)
            If Not Globals.DT.SelectFillDataset(sSQL, "Clients", ds, emsg) Then
                Cursor = Cursors.Default
                Application.DoEvents()
                MsgBox(emsg, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
                Exit Sub
            End If

            ' An empty filter keeps every row, and the rows come back sorted by client name for
            ' display.
            For Each dr As DataRow In ds.Tables("Clients").Select("", "ClientName")
                Dim pcCount As Integer = 0
                ' The count column is read only when the result has it; otherwise 0 is passed.
                If dr.Table.Columns.Contains("LockboxPCCount") Then pcCount = xNullFunctions.iNull(dr("LockboxPCCount"), 0, True)
                Dim cbo As New ComboObj(CInt(xNullFunctions.iNull(dr("ClientID"), 0, True)), xNullFunctions.sNull(dr("ClientName"), 0, True), pcCount)
                ' A client is checked when its ID was in the stored client list; clients of the
                ' new bank that were never saved start unchecked.
                If lstChk IsNot Nothing Then
                    If lstChk.Contains(cbo.ID) Then
                        lstSelectedClients.Items.Add(cbo, True)
                    Else
                        lstSelectedClients.Items.Add(cbo, False)
                    End If
                Else
                    lstSelectedClients.Items.Add(cbo, True)
                End If
            Next
            Cursor = Cursors.Default
            Application.DoEvents()

        End If
    End Sub

    ''' <summary>
    ''' Holds this box at checked, so it works like a button: each click runs chkCheckAll_Click to
    ''' check every client.
    ''' </summary>
    Private Sub chkCheckAll_CheckedChanged(sender As Object, e As EventArgs) Handles chkCheckAll.CheckedChanged
        chkCheckAll.Checked = True
    End Sub

    ''' <summary>
    ''' Checks every client currently in the list; clients loaded later by changing the bank are not
    ''' affected.
    ''' </summary>
    Private Sub chkCheckAll_Click(sender As Object, e As EventArgs) Handles chkCheckAll.Click
        If chkCheckAll.Checked Then
            For x = 0 To lstSelectedClients.Items.Count - 1
                lstSelectedClients.SetItemChecked(x, True)
            Next
        End If
    End Sub

    ''' <summary>
    ''' Holds this box at unchecked, so it also works like a button that is never left ticked.
    ''' </summary>
    Private Sub chkUncheckAll_CheckedChanged(sender As Object, e As EventArgs) Handles chkUncheckAll.CheckedChanged
        chkUncheckAll.Checked = False
    End Sub

    ''' <summary>
    ''' Unchecks every client, but only while chkCheckAll reports Checked, which its own handler
    ''' holds at True once it has changed.
    ''' </summary>
    Private Sub chkUncheckAll_Click(sender As Object, e As EventArgs) Handles chkUncheckAll.Click
        If chkCheckAll.Checked Then
            For x = 0 To lstSelectedClients.Items.Count - 1
                lstSelectedClients.SetItemChecked(x, False)
            Next
        End If
    End Sub

    ''' <summary>
    ''' Despite its name this handles output type changes: it shows or hides the encryption,
    ''' credential and port fields and relabels the host name box for the chosen type. Output types
    ''' with no case here, such as the API entry, leave the fields as the previous type set them.
    ''' </summary>
    Private Sub rdoFileLocation_CheckedChanged(sender As Object, e As EventArgs) Handles cmbOutputType.SelectedIndexChanged
        Select Case CType(cmbOutputType.SelectedItem, ComboObj).ID
            Case ScheduleItemOutputTypes.FTPServer
                lblEncryption.Visible = True
                cmbFTPEncryptionType.Visible = True
                lblFTPPassword.Visible = True
                lblFTPUName.Visible = True
                txtPassword.Visible = True
                txtUsername.Visible = True
                ' The same host name box is reused for every output type; only its label changes.
                lblOutputLocation.Text = "FTP Host Name"
                lblServerFileMessage.Visible = False

                lblPort.Visible = True
                txtPort.Visible = True

            ' A server folder needs no credentials, port or encryption, so those fields are hidden
            ' and an explanatory message is shown.
            Case ScheduleItemOutputTypes.ServerFileLocation
                lblEncryption.Visible = False
                cmbFTPEncryptionType.Visible = False
                lblFTPPassword.Visible = False
                lblFTPUName.Visible = False
                txtPassword.Visible = False
                txtUsername.Visible = False
                lblOutputLocation.Text = "Server Folder Path"
                lblServerFileMessage.Visible = True

                lblPort.Visible = False
                txtPort.Visible = False


            Case ScheduleItemOutputTypes.SFTP
                lblEncryption.Visible = False
                cmbFTPEncryptionType.Visible = False
                lblFTPPassword.Visible = True
                lblFTPUName.Visible = True
                txtPassword.Visible = True
                txtUsername.Visible = True
                lblOutputLocation.Text = "SFTP Host Name"
                lblServerFileMessage.Visible = False

                lblPort.Visible = True
                txtPort.Visible = True
        End Select
    End Sub

    ''' <summary>
    ''' Opens the naming help dialog with the current pattern and takes back its file name only when
    ''' that dialog returns OK.
    ''' </summary>
    Private Sub btnNamingHelp_Click(sender As Object, e As EventArgs) Handles btnNamingHelp.Click
        Dim frm As New frmNamingConventionHelp(txtNamingConvention.Text.Trim)
        If frm.ShowDialog = DialogResult.OK Then
            txtNamingConvention.Text = frm.FileName
        End If
    End Sub

    ''' <summary>
    ''' Writes the checkbox straight onto the shared item, so the change is on the object even if
    ''' the dialog is later cancelled.
    ''' </summary>
    Private Sub chkActive_CheckedChanged(sender As Object, e As EventArgs) Handles chkActive.CheckedChanged
        ' Guards against the event firing before the constructor has assigned the item.
        If mSchedItem IsNot Nothing Then
            mSchedItem.ProcessThisTask = chkActive.Checked
        End If
    End Sub

    ''' <summary>
    ''' Repaints the form's gradient background over the whole client area on every paint.
    ''' </summary>
    Private Sub frmPositivePaySchedulerSettings_Paint(sender As Object, e As PaintEventArgs) Handles Me.Paint
        ThemeTools.Functions.PaintGradient(ClientRectangle, e)
    End Sub

    Private Sub frmPositivePaySchedulerSettings_Load(sender As Object, e As EventArgs) Handles MyBase.Load
    End Sub
End Class
