' Edits one scheduled bank statement download task in a dialog. The constructor fills the
' output-type and FTP encryption lists and sets mWebUser from the customer type. It then stores
' the ScheduleItem and calls LoadData, which fills the interval list, restores the schedule and
' loads the item's stored parameters from the database into the controls. Selection-change
' handlers show, hide and place controls to match the chosen interval and output type, and the
' bank handler clears unsupported banks. btnSave_Click runs IsValidated, writes the controls back
' into mSchedItem and its Parameters list, then calls Save and sets DialogResult to OK.
Imports System.Windows.Forms.VisualStyles.VisualStyleElement
Imports ControlsLib
Imports Integrations.Banks
Imports Integrations.Classes
Imports AlmeVo
Imports Serilog.Events
Imports SharedObjects
Imports System.Security.Cryptography

''' <summary>
''' DialogResult becomes OK only after Save succeeds and Cancel only from btnCancel, so a caller
''' using ShowDialog can tell whether the item was stored.
''' </summary>
Public Class frmBankStatementSchedulerSettings
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' Holds the "IP" table returned by LoadScheduleItemParams; LoadData filters it down to this
    ''' item's rows and nothing else reads it.
    ''' </summary>
    Dim mDS As DataSet
    ''' <summary>
    ''' The schedule item being edited; LoadData may default its name and replaces its Parameters
    ''' list, and btnSave_Click writes every setting back into it before calling its Save.
    ''' </summary>
    Dim mSchedItem As ScheduleItem
    ''' <summary>
    ''' True for the two client portal customer types; such users get no "Server File Location"
    ''' output and no hourly or minute intervals, so both lists must be filled only after this is
    ''' set.
    ''' </summary>
    Dim mWebUser As Boolean = False

    ''' <summary>
    ''' The order matters: the combos and mWebUser must be ready before LoadData runs, because
    ''' LoadData selects stored values by ID in those lists.
    ''' </summary>
    Public Sub New(si As ScheduleItem)

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.Icon = SharedObjects.Globals.Favicon
        ' Every interval-specific control starts hidden; cmbIntervalType_SelectedIndexChanged
        ' shows only the ones the chosen interval type needs.
        pnlTimePicker.Visible = False
        cmbDayOfMonth.Visible = False
        cmbDayofWeek.Visible = False
        nudInterval.Visible = False
        lblTimeOfDay.Visible = False
        lblDayOfMonth.Visible = False
        lblDayOfWeek.Visible = False
        lblInterval.Visible = False

        ' IDs are out of display order (0, 2, 1) because items are matched by ID, never by
        ' position; IsValidated treats ID 1, implicit TLS, as the case for default port 990.
        cmbFTPEncryptionType.Items.Clear()
        cmbFTPEncryptionType.Items.Add(New ComboObj(0, "None"))
        cmbFTPEncryptionType.Items.Add(New ComboObj(2, "Require explicit FTP over TLS"))
        cmbFTPEncryptionType.Items.Add(New ComboObj(1, "Require implicit FTP over TLS"))
        cmbFTPEncryptionType.DropDownStyle = ComboBoxStyle.DropDownList
        ' Choosing "None" up front means a selection exists whenever IsValidated and btnSave_Click
        ' cast SelectedItem.
        cmbFTPEncryptionType.SelectedIndex = 0


        ' These IDs are what btnSave_Click stores as the Server_Type parameter and what LoadData
        ' matches when restoring it; btnSave_Click also treats ID 2 as the only output that keeps
        ' an encryption parameter.
        cmbOutputType.Items.Add(New ComboObj(1, "SFTP over SSH"))
        cmbOutputType.Items.Add(New ComboObj(2, "(FTPS) FTP over TLS with SSL"))
        mWebUser = Globals.DT.CustomerType = Enums.CustomerTypes.ClientPortal_Contact Or Globals.DT.CustomerType = Enums.CustomerTypes.ClientPortal_Member

        If mWebUser = False Then
            cmbOutputType.Items.Add(New ComboObj(0, "Server File Location"))
        End If

        ' Setting the index raises cmbOutputType.SelectedIndexChanged, so
        ' rdoFileLocation_CheckedChanged lays out the credential and port fields for the first
        ' entry; a stored Server_Type later overrides it.
        cmbOutputType.SelectedIndex = 0

        mSchedItem = si
        LoadData()

    End Sub

    ''' <summary>
    ''' Fills the interval list, restores interval, time and active flag from mSchedItem, lists all
    ''' bank types, then loads the stored parameters and maps each onto its control. Any exception
    ''' stops the rest of the load and is shown in a message box, leaving later controls at their
    ''' defaults.
    ''' </summary>
    Private Sub LoadData()
        Try
            Dim strerror As String = ""
            Dim strsql As String = ""
            Dim SchedParams As New ArrayList

            ' Same default name that IsValidated applies to an empty text box, so a new item shows
            ' and saves a name.
            If mSchedItem.ItemName = "" Then
                mSchedItem.ItemName = "Bank Statement Download"
            End If
            txtItemName.Text = mSchedItem.ItemName
            '''''''''''''''  Load combos

            cmbIntervalType.Items.Add(New ComboObj(5, "Daily at specified time"))
            ' IDs are compared with the stored IntervalType rather than taken from list order;
            ' every lookup below and in btnSave_Click works by ID.
            cmbIntervalType.Items.Add(New ComboObj(2, "Every 'x' day(s)"))
            ' Web users cannot pick hour or minute intervals; a stored item with one of these
            ' types finds no match in the loops below, so no interval is selected and IsValidated
            ' blocks saving until one is chosen.
            If mWebUser = False Then
                cmbIntervalType.Items.Add(New ComboObj(3, "Every 'x' hour(s)"))
            End If
            If mWebUser = False Then
                cmbIntervalType.Items.Add(New ComboObj(4, "Every 'x' minute(s)"))
            End If
            cmbIntervalType.Items.Add(New ComboObj(0, "Every 'x' month(s)"))
            cmbIntervalType.Items.Add(New ComboObj(7, "Monthly at specified day/time"))
            cmbIntervalType.Items.Add(New ComboObj(1, "Every 'x' week(s)"))
            cmbIntervalType.Items.Add(New ComboObj(6, "Weekly at specified day/time"))


            ' Selecting an item raises cmbIntervalType_SelectedIndexChanged, which shows the
            ' controls for that type; DoEvents lets pending window messages run right after.
            For Each cbi As ComboObj In cmbIntervalType.Items
                If CInt(mSchedItem.IntervalType) = cbi.ID Then
                    cmbIntervalType.SelectedItem = cbi
                    System.Windows.Forms.Application.DoEvents()
                End If
            Next

            For Each cbi As ComboObj In cmbIntervalType.Items
                If cbi.ID = mSchedItem.IntervalType Then
                    cmbIntervalType.SelectedItem = cbi
                    System.Windows.Forms.Application.DoEvents()
                    Exit For
                End If
            Next

            ' Interval means a count for the "after last run" types, a day-of-month entry for the
            ' monthly type and a day-of-week index for the weekly type; btnSave_Click writes it
            ' back the same way. Assigning a count outside nudInterval's Minimum and Maximum
            ' throws, which ends the load through the Catch below.
            Select Case mSchedItem.IntervalType
                Case Enums.ScheduleIntervals.DailyAtSpecificTime
                    SetTimePickerTime(mSchedItem.ScheduledTime)
                Case Enums.ScheduleIntervals.DaysAfterLastRun
                    nudInterval.Value = mSchedItem.Interval
                Case Enums.ScheduleIntervals.HoursAfterLastRun
                    nudInterval.Value = mSchedItem.Interval
                Case Enums.ScheduleIntervals.MinutesAfterLastRun
                    nudInterval.Value = mSchedItem.Interval
                Case Enums.ScheduleIntervals.MonthsAfterLastRun
                    nudInterval.Value = mSchedItem.Interval
                Case Enums.ScheduleIntervals.MonthlyAtSpecificTimeAndDay
                    ' Day entries are strings, so each is compared by number; a stored Interval of
                    ' 15 selects the entry that reads as 15, while no match leaves the day empty
                    ' and IsValidated will ask for one.
                    For Each strItem As String In cmbDayOfMonth.Items
                        If AlmeVo.xNullFunctions.iNull(strItem, 0, True) = mSchedItem.Interval Then
                            cmbDayOfMonth.SelectedItem = strItem
                            Exit For
                        End If
                    Next
                    SetTimePickerTime(mSchedItem.ScheduledTime)
                Case Enums.ScheduleIntervals.WeeksAfterLastRun
                    nudInterval.Value = mSchedItem.Interval
                Case Enums.ScheduleIntervals.WeeklyAtSpecificTimeAndDay
                    ' The stored value is used directly as a list index, 0 for the first entry in
                    ' cmbDayofWeek, matching the SelectedIndex saved by btnSave_Click; an index
                    ' outside the list throws and ends the load.
                    cmbDayofWeek.SelectedIndex = mSchedItem.Interval
                    SetTimePickerTime(mSchedItem.ScheduledTime)
            End Select

            ''''''    set default banks in combo        ''''''''''''''''''''
            mDS = New DataSet

            '''''''''''''''  Load combos
            For Each t As Integer In System.Enum.GetValues(GetType(Enums.BankTypes))
                ' Each enum member becomes an entry whose text is its name with underscores turned
                ' into spaces and whose value is the enum number.
                Dim cbStr As String = System.Enum.GetName(GetType(Enums.BankTypes), t).Replace("_", " ")
                Dim cbItm As New ListItem(cbStr, t)
                cmbBanks.Items.Add(cbItm)
            Next

            strsql = ""
            ' The procedure is called without arguments; the Select further down narrows its rows
            ' to this item.
            strsql = "EXEC LoadScheduleItemParams"

            ' On a failed query the message is shown and loading stops before the active flag and
            ' parameters are restored.
            If Not Globals.DT.SelectFill(strsql, "IP", mDS, strerror) Then
                MsgBox(strerror, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
                Exit Sub
            End If

            chkActive.Checked = mSchedItem.ProcessThisTask

            ' Parameters is rebuilt from the database rows, so any in-memory parameters are
            ' dropped; only rows with the download task type and a ParentID equal to ItemID are
            ' kept.
            mSchedItem.Parameters.Clear()
            For Each dr As DataRow In mDS.Tables("IP").Select("TaskTypeID = " & xNullFunctions.iNull(Enums.TaskTypes.DownloadStatement, 1, True) & " AND ParentID = " & xNullFunctions.iNull(mSchedItem.ItemID, 1, True))
                Dim schedparam As New SchedulerItemParameter(dr)
                SchedParams.Add(schedparam)
            Next
            mSchedItem.Parameters = SchedParams

            ' Each parameter type fills one control; types not listed stay in Parameters but are
            ' shown nowhere.
            For Each ptr As SchedulerItemParameter In mSchedItem.Parameters
                Select Case ptr.ParamType

                    Case Enums.SchedulerParamTypes.BankTypeID
                        For Each il As ListItem In cmbBanks.Items
                            ' Selecting a bank raises cmbBanks_SelectedIndexChanged, so a stored
                            ' bank other than Not_Set brings up its message and is cleared again.
                            If il.Value = AlmeVo.xNullFunctions.iNull(ptr.ParamValue, 0, True) Then
                                cmbBanks.SelectedItem = il
                                Exit For
                            End If
                        Next
                    Case Enums.SchedulerParamTypes.Server_Hostname
                        txtHostName.Text = AlmeVo.xNullFunctions.sNull(ptr.ParamValue, 0, True)
                    Case Enums.SchedulerParamTypes.Server_User_Name
                        txtUsername.Text = AlmeVo.xNullFunctions.sNull(ptr.ParamValue, 0, True)
                    Case Enums.SchedulerParamTypes.Server_User_Password
                        txtPassword.Text = AlmeVo.xNullFunctions.sNull(ptr.ParamValue, 0, True)
                    Case Enums.SchedulerParamTypes.Server_Port
                        txtPort.Text = AlmeVo.xNullFunctions.sNull(ptr.ParamValue, 0, True)

                    Case Enums.SchedulerParamTypes.Server_Upload_Directory_Path
                        txtFileDirectory.Text = AlmeVo.xNullFunctions.sNull(ptr.ParamValue, 0, True)

                    Case Enums.SchedulerParamTypes.Email_Notification
                        ' The parameter object is passed along with the address; in btnSave_Click,
                        ' grid rows whose Tag holds a parameter are updated in place instead of
                        ' added. An address AddExternal rejects stops the load, skipping the
                        ' remaining parameters and SetProperties.
                        Dim bsIsValid As Boolean = ucEmail.AddExternal(ptr.ParamValue, ptr, strerror)
                        If Not bsIsValid Then
                            MessageBox.Show(strerror, AlmeVo.Globals.gBrandName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                            Exit Sub
                        End If
                    Case Enums.SchedulerParamTypes.Server_Type
                        ' Boolean text is read as 0 or 1 before conversion, so "True" selects the
                        ' entry with ID 1 and "False" the entry with ID 0; for a web user ID 0 is
                        ' absent and the constructor's first entry stays selected.
                        If ptr.ParamValue = "True" Then
                            ptr.ParamValue = 1
                        ElseIf ptr.ParamValue = "False" Then
                            ptr.ParamValue = 0
                        End If

                        Dim ft As Enums.ScheduleItemOutputTypes = CType(xNullFunctions.iNull(ptr.ParamValue, 0, True), Enums.ScheduleItemOutputTypes)
                        For Each cio As ComboObj In cmbOutputType.Items
                            If cio.ID = ft Then
                                cmbOutputType.SelectedItem = cio
                                Exit For
                            End If
                        Next
                    Case Enums.SchedulerParamTypes.SFTP_Encryption_Type
                        ' Restored only on an ID match; with no match, the "None" entry chosen in
                        ' the constructor remains.
                        Dim ft As Enums.FTPEncryptionTypes = CType(xNullFunctions.iNull(ptr.ParamValue, 0, True), Enums.FTPEncryptionTypes)
                        For Each cio As ComboObj In cmbFTPEncryptionType.Items
                            If cio.ID = ft Then
                                cmbFTPEncryptionType.SelectedItem = cio
                                Exit For
                            End If
                        Next

                End Select
            Next
            ' Reached only when no email address was rejected above.
            ucEmail.SetProperties()
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
        End Try
    End Sub

    ''' <summary>
    ''' Converts the 12-hour picker to a time on today's date: AM takes hour Mod 12 and PM adds 12,
    ''' so 12 AM gives 0, 12 PM gives 12 and 3 PM gives 15. Seconds are always 0.
    ''' </summary>
    Private Function GetTimePickerTime() As DateTime
        Dim intHour As Integer
        If cmbAMPM.SelectedItem = "AM" Then
            intHour = CInt(cmbHour.SelectedItem) Mod 12
        Else
            intHour = CInt(cmbHour.SelectedItem) Mod 12 + 12
        End If
        ' CType reads minute entries such as "05" as the number 5.
        Dim intMinute As Integer = CType(cmbMinute.SelectedItem, Integer)
        Return New DateTime(DateTime.Today.Year, DateTime.Today.Month, DateTime.Today.Day, intHour, intMinute, 0)
    End Function

    ''' <summary>
    ''' Reverse of GetTimePickerTime: hour 0 shows as 12 AM, 12 as 12 PM and 13 as 1 PM, so 13:45
    ''' selects "1", "45" and "PM". Hour entries are matched as text, minute entries by number.
    ''' </summary>
    Private Sub SetTimePickerTime(dt As DateTime)
        Dim intHours As Integer = 0
        Dim intMinutes As Integer = 0
        intMinutes = dt.Minute
        If dt.Hour >= 12 Then
            cmbAMPM.SelectedItem = "PM"
            intHours = dt.Hour - 12
        Else
            cmbAMPM.SelectedItem = "AM"
            intHours = dt.Hour
        End If
        If intHours = 0 Then intHours = 12
        cmbHour.SelectedItem = xNullFunctions.sNull(intHours, 0, True)
        ' The loop has no early exit, so the last matching minute entry wins; a minute with no
        ' matching entry leaves the previous selection, or "00" when there was none.
        For Each cbi As String In cmbMinute.Items
            If AlmeVo.xNullFunctions.iNull(cbi, 0, True) = intMinutes Then
                cmbMinute.SelectedItem = cbi
            End If
        Next
        If cmbMinute.SelectedItem Is Nothing Then
            cmbMinute.SelectedItem = "00"
        End If
        ' Falls back to 12 when the hour text matched no entry and nothing was selected before.
        If cmbHour.SelectedItem Is Nothing Then
            cmbHour.SelectedItem = "12"
        End If
    End Sub

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        ' Setting DialogResult closes the dialog, leaving mSchedItem as LoadData left it.
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
    End Sub

    ''' <summary>
    ''' Validates, copies the controls into mSchedItem, updates or adds one parameter per setting
    ''' and calls Save; the dialog stays open on any validation or save failure.
    ''' </summary>
    Private Sub btnSave_Click(sender As Object, e As EventArgs) Handles btnSave.Click
        Dim strerror As String = ""

        Dim intInterval As Integer = 0
        ' IsValidated must run first. It fills in a default task name and may set a default port,
        ' and both are read below.
        If IsValidated(strerror) Then

            ' IsValidated has returned False when no interval is selected, so SelectedItem is set
            ' here.
            mSchedItem.IntervalType = CType(cmbIntervalType.SelectedItem, ComboObj).ID

            ' Encodes Interval as LoadData expects it: 0 for daily, the spinner count for the
            ' "after last run" types, the chosen day-of-month entry (so "15" becomes 15) for
            ' monthly, and the zero-based day index for weekly.
            Select Case mSchedItem.IntervalType
                Case Enums.ScheduleIntervals.DailyAtSpecificTime
                    intInterval = 0
                Case Enums.ScheduleIntervals.DaysAfterLastRun
                    intInterval = nudInterval.Value
                Case Enums.ScheduleIntervals.HoursAfterLastRun
                    intInterval = nudInterval.Value
                Case Enums.ScheduleIntervals.MinutesAfterLastRun
                    intInterval = nudInterval.Value
                Case Enums.ScheduleIntervals.MonthsAfterLastRun
                    intInterval = nudInterval.Value
                Case Enums.ScheduleIntervals.MonthlyAtSpecificTimeAndDay
                    intInterval = cmbDayOfMonth.SelectedItem
                Case Enums.ScheduleIntervals.WeeksAfterLastRun
                    intInterval = nudInterval.Value
                Case Enums.ScheduleIntervals.WeeklyAtSpecificTimeAndDay
                    intInterval = cmbDayofWeek.SelectedIndex
            End Select
            mSchedItem.Interval = intInterval
            ' The time is taken from the picker for every interval type, including those that hide
            ' it.
            mSchedItem.ScheduledTime = GetTimePickerTime()
            mSchedItem.ItemName = txtItemName.Text
            mSchedItem.ProcessThisTask = chkActive.Checked
            mSchedItem.TaskType = Enums.TaskTypes.DownloadStatement
            ' Each block below looks for the first parameter of its type, sets its value and
            ' clears IsDeleted, and only when none exists appends a new parameter tagged with the
            ' download task type.
            Dim bsFound As Boolean = False
            For Each item As SchedulerItemParameter In mSchedItem.Parameters
                If item.ParamType = Enums.SchedulerParamTypes.BankTypeID Then


                    item.ParamValue = xNullFunctions.iNull(CType(cmbBanks.SelectedItem, ListItem).Value, 0, True)
                    item.IsDeleted = False
                    bsFound = True
                    Exit For
                End If
            Next
            If Not bsFound Then
                Dim si As New SchedulerItemParameter
                si.ParamType = Enums.SchedulerParamTypes.BankTypeID
                si.ParamValue = xNullFunctions.iNull(CType(cmbBanks.SelectedItem, ListItem).Value, 0, True)
                si.IsDeleted = False
                si.TaskTypeID = Enums.TaskTypes.DownloadStatement
                mSchedItem.Parameters.Add(si)
            End If

            ' The flag is shared, so each block must reset it before searching.
            bsFound = False
            For Each item As SchedulerItemParameter In mSchedItem.Parameters
                If item.ParamType = Enums.SchedulerParamTypes.Server_Upload_Directory_Path Then


                    ' The folder path is stored whatever output type is chosen.
                    item.ParamValue = xNullFunctions.sNull(txtFileDirectory.Text, 0, True)
                    item.IsDeleted = False
                    bsFound = True
                    Exit For
                End If
            Next
            If Not bsFound Then
                Dim si As New SchedulerItemParameter
                si.ParamType = Enums.SchedulerParamTypes.Server_Upload_Directory_Path
                si.ParamValue = xNullFunctions.sNull(txtFileDirectory.Text, 0, True)
                si.IsDeleted = False
                si.TaskTypeID = Enums.TaskTypes.DownloadStatement
                mSchedItem.Parameters.Add(si)
            End If

            bsFound = False
            For Each item As SchedulerItemParameter In mSchedItem.Parameters
                If item.ParamType = Enums.SchedulerParamTypes.Server_Type Then


                    ' Stores the output combo's ID, which LoadData's Server_Type case reads back
                    ' through iNull.
                    item.ParamValue = xNullFunctions.iNull(CType(cmbOutputType.SelectedItem, ComboObj).ID, 0, True)
                    item.IsDeleted = False
                    bsFound = True
                    Exit For
                End If
            Next
            If Not bsFound Then
                Dim si As New SchedulerItemParameter
                si.ParamType = Enums.SchedulerParamTypes.Server_Type
                si.ParamValue = xNullFunctions.iNull(CType(cmbOutputType.SelectedItem, ComboObj).ID, 0, True)
                si.IsDeleted = False
                si.TaskTypeID = Enums.TaskTypes.DownloadStatement
                mSchedItem.Parameters.Add(si)
            End If

            bsFound = False
            For Each item As SchedulerItemParameter In mSchedItem.Parameters
                If item.ParamType = Enums.SchedulerParamTypes.Server_Hostname Then


                    ' IsValidated requires this field for every output type, including Server File
                    ' Location, where its message calls it the server file location.
                    item.ParamValue = xNullFunctions.sNull(txtHostName.Text, 0, True)
                    item.IsDeleted = False
                    bsFound = True
                    Exit For
                End If
            Next
            If Not bsFound Then
                Dim si As New SchedulerItemParameter
                si.ParamType = Enums.SchedulerParamTypes.Server_Hostname
                si.ParamValue = xNullFunctions.sNull(txtHostName.Text, 0, True)
                si.IsDeleted = False
                si.TaskTypeID = Enums.TaskTypes.DownloadStatement
                mSchedItem.Parameters.Add(si)
            End If

            bsFound = False
            For Each item As SchedulerItemParameter In mSchedItem.Parameters
                If item.ParamType = Enums.SchedulerParamTypes.Server_User_Password Then


                    ' Stored for every output type, including Server File Location where the field
                    ' is hidden; the same holds for the port and user name below.
                    item.ParamValue = xNullFunctions.sNull(txtPassword.Text, 0, True)
                    item.IsDeleted = False
                    bsFound = True
                    Exit For
                End If
            Next
            If Not bsFound Then
                Dim si As New SchedulerItemParameter
                si.ParamType = Enums.SchedulerParamTypes.Server_User_Password
                si.ParamValue = xNullFunctions.sNull(txtPassword.Text, 0, True)
                si.IsDeleted = False
                si.TaskTypeID = Enums.TaskTypes.DownloadStatement
                mSchedItem.Parameters.Add(si)
            End If

            bsFound = False
            For Each item As SchedulerItemParameter In mSchedItem.Parameters
                If item.ParamType = Enums.SchedulerParamTypes.Server_Port Then


                    ' For FTP and SFTP, IsValidated has already replaced a zero port with a default.
                    item.ParamValue = xNullFunctions.iNull(txtPort.Text, 0, True)
                    item.IsDeleted = False
                    bsFound = True
                    Exit For
                End If
            Next
            If Not bsFound Then
                Dim si As New SchedulerItemParameter
                si.ParamType = Enums.SchedulerParamTypes.Server_Port
                si.ParamValue = xNullFunctions.iNull(txtPort.Text, 0, True)
                si.IsDeleted = False
                si.TaskTypeID = Enums.TaskTypes.DownloadStatement
                mSchedItem.Parameters.Add(si)
            End If

            bsFound = False
            For Each item As SchedulerItemParameter In mSchedItem.Parameters
                If item.ParamType = Enums.SchedulerParamTypes.Server_User_Name Then


                    item.ParamValue = xNullFunctions.sNull(txtUsername.Text, 0, True)
                    item.IsDeleted = False
                    bsFound = True
                    Exit For
                End If
            Next
            If Not bsFound Then
                Dim si As New SchedulerItemParameter
                si.ParamType = Enums.SchedulerParamTypes.Server_User_Name
                si.ParamValue = xNullFunctions.sNull(txtUsername.Text, 0, True)
                si.IsDeleted = False
                si.TaskTypeID = Enums.TaskTypes.DownloadStatement
                mSchedItem.Parameters.Add(si)
            End If

            bsFound = False
            For Each item As SchedulerItemParameter In mSchedItem.Parameters
                If item.ParamType = Enums.SchedulerParamTypes.SFTP_Encryption_Type Then
                    ' ID 2 is the "(FTPS) FTP over TLS with SSL" entry; for any other output an
                    ' existing encryption parameter is flagged deleted rather than removed, and no
                    ' new one is created.
                    If CType(cmbOutputType.SelectedItem, ComboObj).ID = 2 Then
                        item.ParamValue = xNullFunctions.iNull(CType(cmbFTPEncryptionType.SelectedItem, ComboObj).ID, 0, True)
                        item.IsDeleted = False
                    Else
                        item.IsDeleted = True
                    End If
                    bsFound = True
                    Exit For
                End If
            Next
            If bsFound = False Then
                If CType(cmbOutputType.SelectedItem, ComboObj).ID = 2 Then
                    Dim si As New SchedulerItemParameter
                    si.ParamType = Enums.SchedulerParamTypes.SFTP_Encryption_Type
                    si.ParamValue = xNullFunctions.iNull(CType(cmbFTPEncryptionType.SelectedItem, ComboObj).ID, 0, True)
                    si.IsDeleted = False
                    si.TaskTypeID = Enums.TaskTypes.DownloadStatement
                    mSchedItem.Parameters.Add(si)
                End If
            End If

            ' Rows carrying a parameter in Tag were loaded from the database and are updated in
            ' place; rows without one get a new Email_Notification parameter, with the address
            ' taken from the first cell.
            For Each dr As DataGridViewRow In ucEmail.EmailRows
                If dr.Tag IsNot Nothing Then
                    CType(dr.Tag, SchedulerItemParameter).IsDeleted = False
                    CType(dr.Tag, SchedulerItemParameter).ParamValue = xNullFunctions.sNull(ucEmail.GetCellValue(dr, 0), 0, True)
                Else
                    Dim si As New SchedulerItemParameter
                    si.ParamType = Enums.SchedulerParamTypes.Email_Notification
                    si.ParamValue = xNullFunctions.sNull(ucEmail.GetCellValue(dr, 0), 0, True)
                    si.TaskTypeID = Enums.TaskTypes.DownloadStatement
                    mSchedItem.Parameters.Add(si)
                End If
            Next
            ' A failed Save shows its message and keeps the dialog open with the edits still in
            ' mSchedItem.
            If Not mSchedItem.Save(strerror) Then
                MsgBox(strerror, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
                Exit Sub
            End If
            ' Setting OK closes the dialog and tells the caller the item was stored.
            Me.DialogResult = DialogResult.OK
        Else
            ' Validation text is shown as information and the dialog stays open; an error reading
            ' exactly "User Canceled" is not shown.
            If strerror <> "User Canceled" Then
                MsgBox(strerror, MsgBoxStyle.Information, AlmeVo.Globals.gBrandName)
                Exit Sub
            End If
        End If
    End Sub

    ''' <summary>
    ''' Applies defaults and checks required fields in order (bank, interval, day of month, then the
    ''' fields for the chosen output type), returning False with erMsg set at the first failure. A
    ''' zero port is replaced by a default before True is returned, so btnSave_Click saves that
    ''' default.
    ''' </summary>
    Private Function IsValidated(ByRef erMsg As String) As Boolean
        If txtItemName.Text = "" Then txtItemName.Text = "Bank Statement Download"

        If cmbBanks.SelectedItem Is Nothing Then
            erMsg = "You must select a bank before proceeding."
            Return False
        ElseIf cmbIntervalType.SelectedItem Is Nothing Then
            erMsg = "You must select an interval type output before proceeding."
            Return False
        ElseIf CType(cmbIntervalType.SelectedItem, ComboObj).ID = Enums.ScheduleIntervals.MonthlyAtSpecificTimeAndDay AndAlso cmbDayOfMonth.SelectedItem Is Nothing Then
            erMsg = "You must select a day of the month before proceeding."
            Return False
        Else
            Select Case CType(cmbOutputType.SelectedItem, ComboObj).ID

                Case Enums.ScheduleItemOutputTypes.FTPFileLocation
                    If txtHostName.Text.Trim = "" Then
                        erMsg = "You must enter a FTP host name before proceeding."
                        Return False
                    ElseIf txtUsername.Text.Trim = "" Then
                        erMsg = "You must enter a FTP user name before proceeding."
                        Return False
                    ElseIf txtPassword.Text.Trim = "" Then
                        erMsg = "You must enter a FTP password before proceeding."
                        Return False
                    ElseIf AlmeVo.xNullFunctions.iNull(txtPort.Text, 0, True) = 0 Then
                        txtPort.Text = If(CType(cmbFTPEncryptionType.SelectedItem, ComboObj).ID = 1, 990, 21)
                    End If
                Case Enums.ScheduleItemOutputTypes.ServerFileLocation
                    ' Not trimmed, unlike the FTP and SFTP checks, so a host field holding only
                    ' spaces passes.
                    If txtHostName.Text = "" Then
                        erMsg = "You must enter a server file location before proceeding."
                        Return False
                    End If

                Case Enums.ScheduleItemOutputTypes.SFTPFileLocation
                    If txtHostName.Text.Trim = "" Then
                        erMsg = "You must enter a SFTP host name before proceeding."
                        Return False
                    ElseIf txtUsername.Text.Trim = "" Then
                        erMsg = "You must enter a SFTP user name before proceeding."
                        Return False
                    ElseIf txtPassword.Text.Trim = "" Then
                        erMsg = "You must enter a SFTP password before proceeding."
                        Return False
                    ElseIf AlmeVo.xNullFunctions.iNull(txtPort.Text, 0, True) = 0 Then
                        txtPort.Text = 22
                    End If
            End Select

            Return True
        End If

    End Function

    ''' <summary>
    ''' Hides every interval control, then shows the ones the selected type needs and stacks them.
    ''' The first label goes at lblLoc1 with its control 2 pixels below lblLoc1's bottom; for
    ''' monthly and weekly types the time label goes at lblSecondLoc with the picker 2 pixels below
    ''' that. All controls align to cmbDayOfMonth's left edge, so with lblLoc1.Bottom at 100 the
    ''' control's top becomes 102.
    ''' </summary>
    Private Sub cmbIntervalType_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbIntervalType.SelectedIndexChanged
        Dim intType As ComboObj = CType(cmbIntervalType.SelectedItem, ComboObj)
        pnlTimePicker.Visible = False
        cmbDayOfMonth.Visible = False
        cmbDayofWeek.Visible = False
        nudInterval.Visible = False
        lblTimeOfDay.Visible = False
        lblDayOfMonth.Visible = False
        lblDayOfWeek.Visible = False
        lblInterval.Visible = False
        Select Case CType(intType.ID, Enums.ScheduleIntervals)
            ' Daily needs no day or count, so its time picker takes the first row.
            Case Enums.ScheduleIntervals.DailyAtSpecificTime
                lblTimeOfDay.Visible = True
                pnlTimePicker.Visible = True
                lblTimeOfDay.Location = lblLoc1.Location
                pnlTimePicker.Location = New Point(cmbDayOfMonth.Left, lblLoc1.Bottom + 2)


            Case Enums.ScheduleIntervals.DaysAfterLastRun
                nudInterval.Visible = True
                lblInterval.Visible = True
                lblInterval.Location = lblLoc1.Location
                nudInterval.Location = New Point(cmbDayOfMonth.Left, lblLoc1.Bottom + 2)


            Case Enums.ScheduleIntervals.HoursAfterLastRun
                nudInterval.Visible = True
                lblInterval.Visible = True
                lblInterval.Location = lblLoc1.Location
                nudInterval.Location = New Point(cmbDayOfMonth.Left, lblLoc1.Bottom + 2)


            Case Enums.ScheduleIntervals.MinutesAfterLastRun
                nudInterval.Visible = True
                lblInterval.Visible = True
                lblInterval.Location = lblLoc1.Location
                nudInterval.Location = New Point(cmbDayOfMonth.Left, lblLoc1.Bottom + 2)


            Case Enums.ScheduleIntervals.MonthsAfterLastRun
                nudInterval.Visible = True
                lblInterval.Visible = True
                lblInterval.Location = lblLoc1.Location
                nudInterval.Location = New Point(cmbDayOfMonth.Left, lblLoc1.Bottom + 2)


            Case Enums.ScheduleIntervals.MonthlyAtSpecificTimeAndDay
                lblDayOfMonth.Visible = True
                cmbDayOfMonth.Visible = True
                lblDayOfMonth.Location = lblLoc1.Location
                cmbDayOfMonth.Location = New Point(cmbDayOfMonth.Left, lblLoc1.Bottom + 2)

                lblTimeOfDay.Visible = True
                pnlTimePicker.Visible = True
                lblTimeOfDay.Location = lblSecondLoc.Location
                pnlTimePicker.Location = New Point(cmbDayOfMonth.Left, lblSecondLoc.Bottom + 2)


            Case Enums.ScheduleIntervals.WeeksAfterLastRun
                nudInterval.Visible = True
                lblInterval.Visible = True
                lblInterval.Location = lblLoc1.Location
                nudInterval.Location = New Point(cmbDayOfMonth.Left, lblLoc1.Bottom + 2)


            Case Enums.ScheduleIntervals.WeeklyAtSpecificTimeAndDay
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
    ''' Every bank type except Not_Set shows a message and clears the selection, so Not_Set is the
    ''' only entry that can stay selected. Clearing raises this handler again with SelectedItem
    ''' Nothing, which the outer If skips.
    ''' </summary>
    Private Sub cmbBanks_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbBanks.SelectedIndexChanged
        If cmbBanks.SelectedItem IsNot Nothing Then
            Dim li As ListItem = CType(cmbBanks.SelectedItem, ListItem)


            Dim bankType As Enums.BankTypes = CType(li.Value, Enums.BankTypes)

            Select Case bankType
                Case Enums.BankTypes.Not_Set
                    Exit Sub
                ' One bank type gets a message of its own; all others share the generic
                ' unsupported message built from the entry's text.
                Case Enums.BankTypes.Columbia_Core_Solutions
                    MsgBox("If you are using Columbia Bank, you should have access to DataVault, which provides real-time lookups of bank statements. If you're not using DataVault, then contact your Columbia Bank representative for more details.", MsgBoxStyle.Exclamation, "Feature Included in DataVault")
                    cmbBanks.SelectedItem = Nothing
                Case Else
                    MsgBox(li.Text & " does not currently support the electronic retrieval of bank statements.", MsgBoxStyle.Exclamation, "Feature Not Supported")
                    cmbBanks.SelectedItem = Nothing
            End Select
        End If
    End Sub

    ''' <summary>
    ''' Handles cmbOutputType.SelectedIndexChanged. FTP shows encryption, credentials and port; SFTP
    ''' shows credentials and port but hides encryption; Server File Location hides all of these,
    ''' gives lblOutputLocation a folder-path caption and shows lblServerFileMessage.
    ''' </summary>
    Private Sub rdoFileLocation_CheckedChanged(sender As Object, e As EventArgs) Handles cmbOutputType.SelectedIndexChanged
        Select Case CType(cmbOutputType.SelectedItem, ComboObj).ID
            Case Enums.ScheduleItemOutputTypes.FTPFileLocation
                lblEncryption.Visible = True
                cmbFTPEncryptionType.Visible = True
                lblFTPPassword.Visible = True
                lblFTPUName.Visible = True
                txtPassword.Visible = True
                txtUsername.Visible = True
                lblOutputLocation.Text = "FTP Host Name"
                lblServerFileMessage.Visible = False
                lblPort.Visible = True
                txtPort.Visible = True
            Case Enums.ScheduleItemOutputTypes.ServerFileLocation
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
            Case Enums.ScheduleItemOutputTypes.SFTPFileLocation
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
    ''' Repaints the themed gradient over the whole client area on every paint.
    ''' </summary>
    Private Sub frmBankStatementSchedulerSettings_Paint(sender As Object, e As PaintEventArgs) Handles Me.Paint
        ThemeTools.Functions.PaintGradient(ClientRectangle, e)
    End Sub

End Class
