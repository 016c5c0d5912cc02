' Provides a modal settings dialog for a scheduled lockbox coupon queue export task, editing the
' ScheduleItem handed to the constructor in place. The constructor fills the fixed option lists
' and decides whether the current connection is a restricted web user. It then calls LoadData,
' which loads the schedule and its stored parameters into the controls. Two selection handlers
' show or hide controls as the interval type and output type change. On Save, the control values
' are copied back into the item's parameter list, with existing rows updated and missing ones
' added, and ScheduleItem.Save writes the result.
Imports System.ComponentModel
Imports System.Windows.Forms.VisualStyles.VisualStyleElement
Imports CaliberData
Imports CaliberData.Integrations
Imports Common_Objects.Lockboxes
Imports ControlsLib
Imports DevExpress.Utils.Menu
Imports DevExpress.XtraBars
Imports AlmeVo
Imports SharedObjects
Partial Public Class FrmCouponQueueSchedulerSettings

    ''' <summary>
    ''' Holds the "IP" table of stored task parameters and the "Clients" table, both filled by
    ''' LoadData from stored procedures.
    ''' </summary>
    Dim mDS As DataSet
    ''' <summary>
    ''' The schedule item being edited; it is compared with Nothing below, so it is a reference
    ''' type, and every change made here lands on the caller's object.
    ''' </summary>
    Dim mSchedItem As ScheduleItem
    ''' <summary>
    ''' True only for a WEB connection whose URL matches one of the listed hosts; such users are not
    ''' offered server file output or the hour and minute interval types.
    ''' </summary>
    Dim mWebUser As Boolean = False


    ''' <summary>
    ''' The steps run in a fixed order: the output type items exist and one is selected before
    ''' LoadData, so a stored output type parameter can override that default. mSchedItem is also
    ''' assigned before LoadData reads it.
    ''' </summary>
    Public Sub New(ByVal si As ScheduleItem)
        MyBase.New
        'This call is required by the windows form designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call.

        Me.Icon = SharedObjects.Globals.Favicon

        ' Every interval-specific control starts hidden; cmbIntervalType_SelectedIndexChanged
        ' later shows the ones the selected interval type needs.
        pnlTimePicker.Visible = False
        cmbDayOfMonth.Visible = False
        cmbDayofWeek.Visible = False
        nudInterval.Visible = False
        lblTimeOfDay.Visible = False
        lblDayOfMonth.Visible = False
        lblDayOfWeek.Visible = False
        lblInterval.Visible = False

        'Fill Encryption Types
        cmbFTPEncryptionType.Items.Clear()
        cmbFTPEncryptionType.Items.Add(New ComboObj(CInt(Enums.FTPEncryptionTypes.None), "None"))
        cmbFTPEncryptionType.Items.Add(New ComboObj(CInt(Enums.FTPEncryptionTypes.EXPLICIT), "Require explicit FTP over TLS"))
        cmbFTPEncryptionType.Items.Add(New ComboObj(CInt(Enums.FTPEncryptionTypes.Implicit), "Require implicit FTP over TLS"))
        ' DropDownList stops free typing, so SelectedItem is always one of the three ComboObj
        ' entries and index 0 ("None") is the default.
        cmbFTPEncryptionType.DropDownStyle = ComboBoxStyle.DropDownList
        cmbFTPEncryptionType.SelectedIndex = 0

        ' Items are added in this order, so index 0, the default selected below, is the SFTP
        ' entry.
        cmbOutputType.Items.Add(New ComboObj(CInt(Enums.ScheduleItemOutputTypes.SFTPSSH), "SFTP over SSH"))

        cmbOutputType.Items.Add(New ComboObj(CInt(Enums.ScheduleItemOutputTypes.FTPS), "(FTPS) FTP over TLS with SSL"))

        ' The URL is lowercased before each Contains test, so the host match ignores case.
        If Globals.DT.ConnectionType = AlmeVo.Enums.ConnectionTypes.WEB Then
            If Globals.DT.URL.ToLower.Contains("portal.hostone.example") Or Globals.DT.URL.ToLower.Contains("portal.hosttwo.example") Or Globals.DT.URL.ToLower.Contains("hostthree.example") Then
                mWebUser = True
            End If
        End If

        If Not mWebUser Then
            cmbOutputType.Items.Add(New ComboObj(CInt(Enums.ScheduleItemOutputTypes.File), "Server File Location"))
        End If

        ' Moving the index from -1 to 0 raises SelectedIndexChanged, which runs
        ' rdoFileLocation_CheckedChanged and sets the field visibility for the default output
        ' type.
        cmbOutputType.SelectedIndex = 0

        mSchedItem = si
        LoadData()
        ' With CheckOnClick, one click toggles a client's check box instead of first selecting the
        ' row.
        lstSelectedClients.CheckOnClick = True
    End Sub

    ''' <summary>
    ''' Order matters here: select the interval type, fill its value controls, load both tables,
    ''' build the client list, then read the parameters back into the controls. Any exception,
    ''' including a NumericUpDown value outside its Minimum/Maximum, is caught at the end. It shows
    ''' a message and skips the remaining steps.
    ''' </summary>
    Private Sub LoadData()
        Try
            chkAllClients.Checked = False
            cmbIntervalType.Items.Add(New ComboObj(CInt(Enums.ScheduleIntervals.Daily_at_specified_time), "Daily at specified time"))
            cmbIntervalType.Items.Add(New ComboObj(CInt(Enums.ScheduleIntervals.Every_X_days), "Every 'x' day(s)"))

            ' If a stored item uses an hour or minute interval but the user is a web user, no item
            ' matches below. The interval combo stays unselected and IsValidated then blocks
            ' saving until one is chosen.
            If Not mWebUser Then
                cmbIntervalType.Items.Add(New ComboObj(CInt(Enums.ScheduleIntervals.Every_X_hours), "Every 'x' hour(s)"))
            End If
            If Not mWebUser Then
                cmbIntervalType.Items.Add(New ComboObj(CInt(Enums.ScheduleIntervals.Every_X_minutes), "Every 'x' minute(s)"))
            End If

            cmbIntervalType.Items.Add(New ComboObj(CInt(Enums.ScheduleIntervals.Every_X_months), "Every 'x' month(s)"))
            cmbIntervalType.Items.Add(New ComboObj(CInt(Enums.ScheduleIntervals.Every_X_month_at_specified_time), "Monthly at specified day/time"))
            cmbIntervalType.Items.Add(New ComboObj(CInt(Enums.ScheduleIntervals.Every_X_weeks), "Every 'x' week(s)"))
            cmbIntervalType.Items.Add(New ComboObj(CInt(Enums.ScheduleIntervals.Every_X_week_at_specified_time), "Weekly at specified day/time"))

            For Each cmb As ComboObj In cmbIntervalType.Items
                If mSchedItem.IntervalType = cmb.ID Then
                    cmbIntervalType.SelectedItem = cmb
                    Application.DoEvents()
                End If
            Next

            For Each cmb As ComboObj In cmbIntervalType.Items
                If cmb.ID = mSchedItem.IntervalType Then
                    cmbIntervalType.SelectedItem = cmb
                    Application.DoEvents()
                    Exit For
                End If
            Next

            ' Fills the control used by the stored interval type: the time picker for "specified
            ' time" types, nudInterval for the every-x types, and the day combos for monthly and
            ' weekly types.
            Select Case mSchedItem.IntervalType
                Case Enums.ScheduleIntervals.Daily_at_specified_time
                    SetTimePickerTime(mSchedItem.ScheduledTime)

                Case Enums.ScheduleIntervals.Every_X_days
                    nudInterval.Value = CDec(mSchedItem.Interval)


                Case Enums.ScheduleIntervals.Every_X_hours
                    nudInterval.Value = CDec(mSchedItem.Interval)


                Case Enums.ScheduleIntervals.Every_X_minutes
                    nudInterval.Value = mSchedItem.Interval


                Case Enums.ScheduleIntervals.Every_X_months
                    nudInterval.Value = mSchedItem.Interval


                Case Enums.ScheduleIntervals.Every_X_month_at_specified_time
                    For Each cmb As String In cmbDayOfMonth.Items
                        ' Day-of-month items are strings, so each one is parsed to an integer and
                        ' compared with Interval; for example the item "15" matches an Interval of
                        ' 15.
                        If AlmeVo.xNullFunctions.iNull(cmb, 0, True) = mSchedItem.Interval Then
                            Me.cmbDayOfMonth.SelectedItem = cmb
                            Exit For
                        End If
                    Next
                    SetTimePickerTime(mSchedItem.ScheduledTime)

                Case Enums.ScheduleIntervals.Every_X_weeks
                    nudInterval.Value = mSchedItem.Interval

                Case Enums.ScheduleIntervals.Every_X_week_at_specified_time
                    ' Interval is used directly as the day-of-week index. A value outside the item
                    ' range throws ArgumentOutOfRangeException, which is caught below.
                    cmbDayofWeek.SelectedIndex = mSchedItem.Interval
                    SetTimePickerTime(mSchedItem.ScheduledTime)
            End Select

            Dim sErMsg As String = ""
            mDS = New DataSet
            Dim sSQL As String = ""
            sSQL = "EXEC LoadScheduleItemParams"
            ' When SelectFill fails, it returns False and puts the reason in sErMsg; the dialog
            ' then stays open with no clients listed and no parameters loaded.
            If Not Globals.DT.SelectFill(sSQL, "IP", mDS, sErMsg) Then
                MsgBox(sErMsg, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
                Exit Sub
            End If

            sSQL = "EXEC LoadAllClients"
            If Not Globals.DT.SelectFill(sSQL, "Clients", mDS, sErMsg) Then
                MsgBox(sErMsg, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
                Exit Sub
            End If

            For Each dr As DataRow In mDS.Tables("Clients").Rows
                ' Inactive clients are left out of the list, so a stored parameter for an inactive
                ' client finds no item to check below.
                If Not AlmeVo.xNullFunctions.bNull(dr("Inactive"), 0, True) Then
                    Dim clID As New SharedObjects.ComboObj(CInt(AlmeVo.xNullFunctions.iNull(dr("ClientID"), 0, True)),
                                               AlmeVo.xNullFunctions.sNull(dr("ClientName"), 0, True))
                    lstSelectedClients.Items.Add(clID)
                End If
            Next

            chkActive.Checked = mSchedItem.ProcessThisTask

            ' The item's in-memory parameters are replaced by the rows just loaded, so the
            ' update-or-add pass in btnSave_Click compares against what is stored.
            mSchedItem.Parameters.Clear()
            Dim al As New ArrayList

            ' Only rows for the coupon queue task type whose ParentID equals this item's ItemID
            ' are used; the null helper turns either value into 1 when it is null.
            For Each dr As DataRow In mDS.Tables("IP").Select("TaskTypeID = " & AlmeVo.xNullFunctions.iNull(Enums.TaskTypes.LockboxCouponQueue, 1, True) & " AND ParentID = " & AlmeVo.xNullFunctions.iNull(mSchedItem.ItemID, 1, True))
                Dim pt As Enums.SchedulerParamTypes = CInt(AlmeVo.xNullFunctions.iNull(dr("ParamType"), 0, True))
                Dim si As New SchedulerItemParameter(dr)
                al.Add(si)
            Next

            mSchedItem.Parameters = al
            For Each sp As SchedulerItemParameter In mSchedItem.Parameters
                Select Case sp.ParamType
                    Case Enums.SchedulerParamTypes.LockboxClient
                        ' A LockboxClient value of -1 stands for all clients, matching the -1 row
                        ' btnSave_Click writes when chkAllClients is checked.
                        If AlmeVo.xNullFunctions.iNull(sp.ParamValue, 0, True) = -1 Then
                            chkAllClients.Checked = True
                        End If

                        For Each cbo As SharedObjects.ComboObj In lstSelectedClients.Items
                            If cbo.ID = AlmeVo.xNullFunctions.iNull(sp.ParamValue, 0, True) Then
                                lstSelectedClients.SetItemChecked(lstSelectedClients.Items.IndexOf(cbo), True)
                                Exit For
                            End If
                        Next
                    Case Enums.SchedulerParamTypes.FTPHostName
                        txtHostName.Text = AlmeVo.xNullFunctions.sNull(sp.ParamValue, 0, True)
                    Case Enums.SchedulerParamTypes.FTPLogin
                        txtUsername.Text = AlmeVo.xNullFunctions.sNull(sp.ParamValue, 0, True)
                    Case Enums.SchedulerParamTypes.FTPPassword
                        txtPassword.Text = AlmeVo.xNullFunctions.sNull(sp.ParamValue, 0, True)
                    Case Enums.SchedulerParamTypes.FTPPort
                        txtPort.Text = AlmeVo.xNullFunctions.sNull(sp.ParamValue, 0, True)
                    Case Enums.SchedulerParamTypes.Email
                        ' When AddExternal fails, the method stops here, so later parameters are
                        ' not shown and ucEmail.SetProperties is not called.
                        If Not ucEmail.AddExternal(sp.ParamValue, sp, sErMsg) Then
                            MessageBox.Show(sErMsg, AlmeVo.Globals.gBrandName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                            Exit Sub
                        End If

                    Case Enums.SchedulerParamTypes.ExportLetterFileValue
                        ' Values stored as "True" or "False" are first mapped to 1 or 0, so the
                        ' integer conversion that follows always sees a number.
                        If sp.ParamValue = "True" Then
                            sp.ParamValue = 1
                        ElseIf sp.ParamValue = "False" Then
                            sp.ParamValue = 0
                        End If
                        ' The stored number is matched against the IDs in cmbOutputType. When
                        ' nothing matches, as for server file output loaded by a web user, the
                        ' default selection stays.
                        Dim OutputType As AlmeVo.Enums.ScheduleItemOutputTypes = CInt(AlmeVo.xNullFunctions.iNull(sp.ParamValue, 0, True))
                        For Each cmb As ComboObj In cmbOutputType.Items
                            If cmb.ID = OutputType Then
                                cmbOutputType.SelectedItem = cmb
                                Exit For
                            End If
                        Next

                    Case Enums.SchedulerParamTypes.FTPEncryption
                        Dim EncryptionType As Enums.FTPEncryptionTypes = CInt(AlmeVo.xNullFunctions.iNull(sp.ParamValue, 0, True))
                        For Each cmb As ComboObj In cmbFTPEncryptionType.Items
                            If cmb.ID = EncryptionType Then
                                cmbFTPEncryptionType.SelectedItem = cmb
                                Exit For
                            End If
                        Next
                    Case Enums.SchedulerParamTypes.LockboxFilenameConvention
                        txtNamingConvention.Text = AlmeVo.xNullFunctions.sNull(sp.ParamValue, 0, True)
                    Case Enums.SchedulerParamTypes.FTPRemoteDirectory
                        txtOutputFileDirectory.Text = AlmeVo.xNullFunctions.sNull(sp.ParamValue, 0, True)
                    Case Enums.SchedulerParamTypes.LockboxDataFormatType
                End Select
            Next

            ucEmail.SetProperties()
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
        End Try

    End Sub

    ''' <summary>
    ''' Builds today's date at the picked hour and minute, turning 12-hour AM/PM into 24-hour time.
    ''' For example, 3 PM gives 3 + 12 = 15, and 12 PM gives 24, which is then set back to 12. AM
    ''' values are used as they are.
    ''' </summary>
    Private Function GetTimePickerTime() As DateTime
        Dim hh As Integer
        If Me.cmbAMPM.SelectedItem = "AM" Then
            hh = Me.cmbHour.SelectedItem
        Else
            hh = CInt(Me.cmbHour.SelectedItem) + 12
            If hh = 24 Then hh = 12
        End If
        Dim nn As Integer = Me.cmbMinute.SelectedItem
        Return New DateTime(Date.Today.Year, Date.Today.Month, Date.Today.Day, hh, nn, 0)
    End Function

    ''' <summary>
    ''' This is the reverse of GetTimePickerTime. For example, 15:30 gives PM, hour "3" and minute
    ''' 30, and reading that back gives 15:30 again. Hour 12 takes the AM branch with hour 12, which
    ''' GetTimePickerTime also turns back into 12.
    ''' </summary>
    Private Sub SetTimePickerTime(ByVal dt As DateTime)
        Dim Hour As Integer = 0
        Dim Minute As Integer = 0
        Minute = dt.Minute
        If dt.Hour > 12 Then
            Me.cmbAMPM.SelectedItem = "PM"
            Hour = dt.Hour - 12
        Else
            Me.cmbAMPM.SelectedItem = "AM"
            Hour = dt.Hour
        End If
        cmbHour.SelectedItem = AlmeVo.xNullFunctions.sNull(Hour, 0, True)
        ' Minute items are strings, so each is parsed before comparing, letting an item such as
        ' "05" match minute 5.
        For Each sVal As String In Me.cmbMinute.Items
            If AlmeVo.xNullFunctions.iNull(sVal, 0, True) = Minute Then
                Me.cmbMinute.SelectedItem = sVal
            End If
        Next
        ' If no hour or minute item matched, the pickers fall back to "12" and "00".
        If Me.cmbMinute.SelectedItem Is Nothing Then Me.cmbMinute.SelectedItem = "00"
        If Me.cmbHour.SelectedItem Is Nothing Then Me.cmbHour.SelectedItem = "12"
    End Sub

    Private Sub btnCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        ' Setting DialogResult on a form shown with ShowDialog closes it and returns Cancel to the
        ' caller.
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
    End Sub

    ''' <summary>
    ''' Validates first, then writes the schedule fields and then each group of parameters into
    ''' mSchedItem.Parameters, and calls Save. The dialog closes with OK only when Save succeeds; on
    ''' any failure a message is shown and the dialog stays open.
    ''' </summary>
    Private Sub btnSave_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnSave.Click
        Dim Er As String = ""
        If Not IsValidated(Er) Then
            MsgBox(Er, MsgBoxStyle.Information, AlmeVo.Globals.gBrandName)
            Exit Sub
        End If

        mSchedItem.IntervalType = CType(CType(cmbIntervalType.SelectedItem, ComboObj).ID, AlmeVo.Enums.ScheduleIntervals)
        Dim interval As Integer = 0

        ' Interval means something different for each type. It is 0 for daily, the NumericUpDown
        ' value for the every-x types, the parsed day number for monthly (item "15" stores 15),
        ' and the combo index for weekly (index 3 stores 3).
        Select Case mSchedItem.IntervalType
            Case Enums.ScheduleIntervals.Daily_at_specified_time
                interval = 0
            Case Enums.ScheduleIntervals.Every_X_days
                interval = Convert.ToInt32(nudInterval.Value)
            Case Enums.ScheduleIntervals.Every_X_hours
                interval = Convert.ToInt32(nudInterval.Value)
            Case Enums.ScheduleIntervals.Every_X_minutes
                interval = Convert.ToInt32(nudInterval.Value)
            Case Enums.ScheduleIntervals.Every_X_months
                interval = Convert.ToInt32(nudInterval.Value)
            Case Enums.ScheduleIntervals.Every_X_month_at_specified_time
                interval = CInt(cmbDayOfMonth.SelectedItem)
            Case Enums.ScheduleIntervals.Every_X_weeks
                interval = Convert.ToInt32(nudInterval.Value)
            Case Enums.ScheduleIntervals.Every_X_week_at_specified_time
                interval = cmbDayofWeek.SelectedIndex
        End Select
        mSchedItem.Interval = interval
        ' The picker time is stored for every interval type, even those that never show the
        ' picker, and its date part is today.
        mSchedItem.ScheduledTime = GetTimePickerTime()

        mSchedItem.ItemName = "CouponQueue Output"
        ' This value is replaced right away by the chkActive test below, so the check box decides
        ' the final setting.
        mSchedItem.ProcessThisTask = True

        mSchedItem.TaskType = Enums.TaskTypes.LockboxCouponQueue

        If chkActive.Checked Then
            mSchedItem.ProcessThisTask = True
        Else
            mSchedItem.ProcessThisTask = False
        End If

        If txtNamingConvention.Text.Trim = "" Then
            txtNamingConvention.Text = "LockboxCouponQueue.txt"
        End If

        Dim hasHost As Boolean = False
        Dim hasPort As Boolean = False
        Dim hasUsername As Boolean = False
        Dim hasPassword As Boolean = False
        Dim hasTypeSet As Boolean = False
        Dim hasEncryption As Boolean = False
        Dim hasNamingConvention As Boolean = False
        Dim hasOutPutFileDirectory As Boolean = False

        ' This first pass updates parameters that already exist and records each type it saw, so
        ' the blocks that follow add only the ones that are missing.
        For Each sp As SchedulerItemParameter In mSchedItem.Parameters
            Select Case sp.ParamType
                Case Enums.SchedulerParamTypes.LockboxClient
                    ' Every client row is flagged for deletion here; the client section further
                    ' down marks the ones still wanted as not deleted again.
                    sp.IsDeleted = True
                Case Enums.SchedulerParamTypes.FTPHostName
                    hasHost = True
                    sp.ParamValue = txtHostName.Text
                    sp.IsDeleted = False
                Case Enums.SchedulerParamTypes.FTPPort
                    hasPort = True
                    sp.ParamValue = txtPort.Text
                    sp.IsDeleted = False
                Case Enums.SchedulerParamTypes.FTPLogin
                    hasUsername = True
                    sp.ParamValue = AlmeVo.xNullFunctions.sNull(txtUsername.Text, 0, True)
                    sp.IsDeleted = False
                Case Enums.SchedulerParamTypes.FTPPassword
                    hasPassword = True
                    sp.ParamValue = AlmeVo.xNullFunctions.sNull(txtPassword.Text.Trim, 0, True)
                    sp.IsDeleted = False
                Case Enums.SchedulerParamTypes.FTPEncryption
                    ' The encryption row is kept only when the selected output type ID is 2. For
                    ' any other output it is flagged deleted, and hasEncryption is still set so
                    ' that no new row gets added.
                    If CType(cmbOutputType.SelectedItem, ComboObj).ID = 2 Then
                        hasEncryption = True
                        sp.ParamValue = AlmeVo.xNullFunctions.iNull(CType(cmbFTPEncryptionType.SelectedItem, ComboObj).ID, 0, True)
                        sp.IsDeleted = False
                    Else
                        hasEncryption = True
                        sp.IsDeleted = True
                    End If
                Case Enums.SchedulerParamTypes.LockboxFilenameConvention
                    hasNamingConvention = True
                    sp.ParamValue = AlmeVo.xNullFunctions.sNull(txtNamingConvention.Text.Trim, 0, True)
                    sp.IsDeleted = False
                Case Enums.SchedulerParamTypes.FTPRemoteDirectory
                    hasOutPutFileDirectory = True
                    sp.ParamValue = AlmeVo.xNullFunctions.sNull(txtOutputFileDirectory.Text.Trim, 0, True)
                    sp.IsDeleted = False
                Case Enums.SchedulerParamTypes.ExportLetterFileValue
                    hasTypeSet = True
                    sp.ParamValue = AlmeVo.xNullFunctions.iNull(CType(cmbOutputType.SelectedItem, ComboObj).ID, 0, True)
                    sp.IsDeleted = False
                ' Email rows are left unchanged here; the email section near the end handles them
                ' on its own.
                Case Enums.SchedulerParamTypes.Email
                Case Enums.SchedulerParamTypes.LockboxDataFormatType
            End Select
        Next

        If Not hasHost Then
            Dim sp As New SchedulerItemParameter
            sp.IsDeleted = False
            sp.ParamType = Enums.SchedulerParamTypes.FTPHostName
            sp.ParamValue = AlmeVo.xNullFunctions.sNull(txtHostName.Text, 0, True)
            sp.TaskTypeID = Enums.TaskTypes.LockboxCouponQueue
            mSchedItem.Parameters.Add(sp)
        End If
        If Not hasPort Then
            Dim sp As New SchedulerItemParameter
            sp.IsDeleted = False
            sp.ParamType = Enums.SchedulerParamTypes.FTPPort
            sp.ParamValue = AlmeVo.xNullFunctions.sNull(txtPort.Text, 0, True)
            sp.TaskTypeID = Enums.TaskTypes.LockboxCouponQueue
            mSchedItem.Parameters.Add(sp)
        End If
        If Not hasUsername Then
            Dim sp As New SchedulerItemParameter
            sp.IsDeleted = False
            sp.ParamType = Enums.SchedulerParamTypes.FTPLogin
            sp.ParamValue = AlmeVo.xNullFunctions.sNull((Me.txtUsername.Text), 0, True)
            sp.TaskTypeID = Enums.TaskTypes.LockboxCouponQueue
            mSchedItem.Parameters.Add(sp)

        End If
        If Not hasPassword Then
            Dim sp As New SchedulerItemParameter
            sp.IsDeleted = False
            sp.ParamType = Enums.SchedulerParamTypes.FTPPassword
            sp.ParamValue = AlmeVo.xNullFunctions.sNull((Me.txtPassword.Text), 0, True)
            sp.TaskTypeID = Enums.TaskTypes.LockboxCouponQueue
            mSchedItem.Parameters.Add(sp)
        End If
        If Not hasTypeSet Then
            Dim sp As New SchedulerItemParameter
            sp.IsDeleted = False
            sp.ParamType = Enums.SchedulerParamTypes.ExportLetterFileValue
            sp.ParamValue = AlmeVo.xNullFunctions.iNull(CType(cmbOutputType.SelectedItem, ComboObj).ID, 0, True)
            sp.TaskTypeID = Enums.TaskTypes.LockboxCouponQueue
            mSchedItem.Parameters.Add(sp)
        End If
        ' A new encryption row is needed only when none existed and the output type ID is 2.
        If Not hasEncryption And CType(cmbOutputType.SelectedItem, ComboObj).ID = 2 Then
            Dim sp As New SchedulerItemParameter
            sp.IsDeleted = False
            sp.ParamType = Enums.SchedulerParamTypes.FTPEncryption
            sp.ParamValue = AlmeVo.xNullFunctions.iNull(CType(cmbFTPEncryptionType.SelectedItem, ComboObj).ID, 0, True)
            sp.TaskTypeID = Enums.TaskTypes.LockboxCouponQueue
            mSchedItem.Parameters.Add(sp)
        End If
        If Not hasNamingConvention Then
            Dim sp As New SchedulerItemParameter
            sp.IsDeleted = False
            sp.ParamType = Enums.SchedulerParamTypes.LockboxFilenameConvention
            sp.ParamValue = AlmeVo.xNullFunctions.sNull(txtNamingConvention.Text.Trim, 0, True)
            sp.TaskTypeID = Enums.TaskTypes.LockboxCouponQueue
            mSchedItem.Parameters.Add(sp)
        End If
        If Not hasOutPutFileDirectory Then
            Dim sp As New SchedulerItemParameter
            sp.IsDeleted = False
            sp.ParamType = Enums.SchedulerParamTypes.FTPRemoteDirectory
            sp.ParamValue = AlmeVo.xNullFunctions.sNull(txtOutputFileDirectory.Text.Trim, 0, True)
            sp.TaskTypeID = Enums.TaskTypes.LockboxCouponQueue
            mSchedItem.Parameters.Add(sp)
        End If

        ' All client rows start as deleted. Each checked client then revives its matching row, or
        ' gets a new row when it has none.
        For Each sp As SchedulerItemParameter In mSchedItem.Parameters
            If sp.ParamType = Enums.SchedulerParamTypes.LockboxClient Then
                sp.IsDeleted = True
            End If
        Next
        For Each cbo As SharedObjects.ComboObj In lstSelectedClients.CheckedItems
            Dim booFound As Boolean = False
            For Each sp As SchedulerItemParameter In mSchedItem.Parameters
                If sp.ParamType = Enums.SchedulerParamTypes.LockboxClient Then
                    If AlmeVo.xNullFunctions.iNull(sp.ParamValue, 0, True) = cbo.ID Then
                        ' ParamValue2 takes the list item's Tag through the null helper, which
                        ' gives 0 when the Tag does not convert.
                        sp.ParamValue2 = AlmeVo.xNullFunctions.iNull(cbo.Tag, 0, True)
                        sp.IsDeleted = False
                        booFound = True
                        Exit For
                    End If
                End If
            Next

            If Not booFound Then
                Dim sp As New SchedulerItemParameter
                sp.ParamType = Enums.SchedulerParamTypes.LockboxClient
                sp.ParamValue = cbo.ID
                sp.ParamValue2 = AlmeVo.xNullFunctions.iNull(cbo.Tag, 0, True)
                sp.TaskTypeID = Enums.TaskTypes.LockboxCouponQueue
                mSchedItem.Parameters.Add(sp)
            End If
        Next
        ' All-clients mode keeps only one -1 row: every other client row is flagged deleted, and a
        ' -1 row is added when none exists.
        If chkAllClients.Checked Then
            Dim booFound As Boolean = False
            For Each sp As SchedulerItemParameter In mSchedItem.Parameters
                If sp.ParamType = Enums.SchedulerParamTypes.LockboxClient Then
                    If sp.ParamValue <> -1 Then
                        sp.IsDeleted = True
                    Else
                        booFound = True
                        sp.IsDeleted = False
                    End If
                End If
            Next
            If Not booFound Then
                Dim sp As New SchedulerItemParameter
                sp.ParamType = Enums.SchedulerParamTypes.LockboxClient
                sp.ParamValue = -1
                sp.TaskTypeID = Enums.TaskTypes.LockboxCouponQueue
                mSchedItem.Parameters.Add(sp)
            End If
        End If
        ' Email rows are handled the same way: all are flagged deleted, then each grid row either
        ' revives the parameter held in its Tag or adds a new parameter from cell 0.
        For Each sp As SchedulerItemParameter In mSchedItem.Parameters
            If sp.ParamType = Enums.SchedulerParamTypes.Email Then
                sp.IsDeleted = True
            End If
        Next

        For Each iRow As DataGridViewRow In ucEmail.EmailRows
            If Not iRow.Tag Is Nothing Then
                DirectCast(iRow.Tag, SchedulerItemParameter).IsDeleted = False
                DirectCast(iRow.Tag, SchedulerItemParameter).ParamValue = AlmeVo.xNullFunctions.sNull(ucEmail.GetCellValue(iRow, 0), 0, True)
            Else
                Dim sp As New SchedulerItemParameter
                sp.ParamType = Enums.SchedulerParamTypes.Email
                sp.ParamValue = AlmeVo.xNullFunctions.sNull(ucEmail.GetCellValue(iRow, 0), 0, True)
                sp.TaskTypeID = Enums.TaskTypes.LockboxCouponQueue
                mSchedItem.Parameters.Add(sp)
            End If
        Next

        ' Save reports failure through Er; the parameters changed above stay in memory, so the
        ' user can correct the input and press Save again.
        If Not mSchedItem.Save(Er) Then
            MsgBox(Er, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
            Exit Sub
        End If

        Me.DialogResult = System.Windows.Forms.DialogResult.OK
    End Sub


    ''' <summary>
    ''' Checks run in order and stop at the first failure, whose text goes into erMsg. The interval
    ''' type is checked first, then the day of month for monthly-at-time, then the naming
    ''' convention. After that, the fields the chosen output type needs are checked.
    ''' </summary>
    Private Function IsValidated(ByRef erMsg As String) As Boolean
        If cmbIntervalType.SelectedItem Is Nothing Then
            erMsg = "You must select an interval type output before proceeding."
            Return False
        ElseIf CType(cmbIntervalType.SelectedItem, ComboObj).ID = Enums.ScheduleIntervals.Every_X_month_at_specified_time AndAlso cmbDayOfMonth.SelectedItem Is Nothing Then
            erMsg = "You must select a day of the month before proceeding."
            Return False
        ElseIf Me.txtNamingConvention.Text.Trim = "" Then
            erMsg = "You must enter a CouponQueue naming convention before proceeding."
            Return False
        End If

        ' cmbOutputType is always given an item in the constructor, so this cast has a selected
        ' item to read.
        Select Case CType(Me.cmbOutputType.SelectedItem, ComboObj).ID
            Case Enums.ScheduleItemOutputTypes.FTPS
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
            Case Enums.ScheduleItemOutputTypes.File
                ' Server file output needs only the path typed into txtHostName, which the output
                ' type handler relabels for this case.
                If txtHostName.Text = "" Then
                    erMsg = "You must enter a server file location before proceeding."
                    Return False
                End If
            Case Enums.ScheduleItemOutputTypes.SFTPSSH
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
    ''' Hides every interval control, then shows and places only those the chosen type needs. Labels
    ''' go to the lblLoc1 or lblSecondLoc marker positions, and inputs go 2 pixels below the label,
    ''' at cmbDayOfMonth's left edge.
    ''' </summary>
    Private Sub cmbIntervalType_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbIntervalType.SelectedIndexChanged
        Dim cbo As ComboObj = CType(Me.cmbIntervalType.SelectedItem, ComboObj)

        pnlTimePicker.Visible = False
        cmbDayOfMonth.Visible = False
        cmbDayofWeek.Visible = False
        nudInterval.Visible = False
        lblTimeOfDay.Visible = False
        lblDayOfMonth.Visible = False
        lblDayOfWeek.Visible = False
        lblInterval.Visible = False

        Select Case CType(cbo.ID, Enums.ScheduleIntervals)
            Case Enums.ScheduleIntervals.Daily_at_specified_time
                lblTimeOfDay.Visible = True
                pnlTimePicker.Visible = True
                lblTimeOfDay.Location = Me.lblLoc1.Location
                pnlTimePicker.Location = New Point(Me.cmbDayOfMonth.Left, Me.lblLoc1.Bottom + 2)

            Case Enums.ScheduleIntervals.Every_X_days
                nudInterval.Visible = True
                lblInterval.Visible = True
                lblInterval.Location = lblLoc1.Location
                nudInterval.Location = New Point(Me.cmbDayOfMonth.Left, Me.lblLoc1.Bottom + 2)


            Case Enums.ScheduleIntervals.Every_X_hours
                nudInterval.Visible = True
                lblInterval.Visible = True
                lblInterval.Location = lblLoc1.Location
                nudInterval.Location = New Point(Me.cmbDayOfMonth.Left, Me.lblLoc1.Bottom + 2)


            Case Enums.ScheduleIntervals.Every_X_minutes
                nudInterval.Visible = True
                lblInterval.Visible = True
                lblInterval.Location = lblLoc1.Location
                nudInterval.Location = New Point(Me.cmbDayOfMonth.Left, Me.lblLoc1.Bottom + 2)


            Case Enums.ScheduleIntervals.Every_X_months
                nudInterval.Visible = True
                lblInterval.Visible = True
                lblInterval.Location = lblLoc1.Location
                nudInterval.Location = New Point(Me.cmbDayOfMonth.Left, Me.lblLoc1.Bottom + 2)


            ' Monthly-at-time needs two rows: the day combo at the first marker and the time
            ' picker at the second.
            Case Enums.ScheduleIntervals.Every_X_month_at_specified_time
                lblDayOfMonth.Visible = True
                cmbDayOfMonth.Visible = True
                lblDayOfMonth.Location = lblLoc1.Location
                cmbDayOfMonth.Location = New Point(Me.cmbDayOfMonth.Left, Me.lblLoc1.Bottom + 2)

                lblTimeOfDay.Visible = True
                pnlTimePicker.Visible = True
                lblTimeOfDay.Location = lblSecondLoc.Location
                pnlTimePicker.Location = New Point(Me.cmbDayOfMonth.Left, Me.lblSecondLoc.Bottom + 2)


            Case Enums.ScheduleIntervals.Every_X_weeks
                nudInterval.Visible = True
                lblInterval.Visible = True
                lblInterval.Location = lblLoc1.Location
                nudInterval.Location = New Point(Me.cmbDayOfMonth.Left, Me.lblLoc1.Bottom + 2)


            Case Enums.ScheduleIntervals.Every_X_week_at_specified_time
                lblDayOfWeek.Visible = True
                cmbDayofWeek.Visible = True
                lblDayOfWeek.Location = lblLoc1.Location
                cmbDayofWeek.Location = New Point(Me.cmbDayOfMonth.Left, Me.lblLoc1.Bottom + 2)

                lblTimeOfDay.Visible = True
                pnlTimePicker.Visible = True
                lblTimeOfDay.Location = lblSecondLoc.Location
                pnlTimePicker.Location = New Point(Me.cmbDayOfMonth.Left, Me.lblSecondLoc.Bottom + 2)

        End Select
    End Sub

    Private Sub chkCheckAll_CheckedChanged(sender As Object, e As EventArgs) Handles chkCheckAll.CheckedChanged
        chkCheckAll.Checked = True
    End Sub

    Private Sub chkCheckAll_Click(sender As Object, e As EventArgs) Handles chkCheckAll.Click
        ' Checks every client in the list when the box is checked.
        If chkCheckAll.Checked Then
            For index As Integer = 0 To lstSelectedClients.Items.Count - 1
                Me.lstSelectedClients.SetItemChecked(index, True)
            Next
        End If
    End Sub
    Private Sub chkUncheckAll_CheckedChanged(sender As Object, e As EventArgs) Handles chkUncheckAll.CheckedChanged
        chkUncheckAll.Checked = False
    End Sub

    Private Sub chkUncheckAll_Click(sender As Object, e As EventArgs) Handles chkUncheckAll.Click
        If chkCheckAll.Checked Then
            For index As Integer = 0 To lstSelectedClients.Items.Count - 1
                Me.lstSelectedClients.SetItemChecked(index, False)
            Next
        End If
    End Sub

    ''' <summary>
    ''' Runs when the output type changes, and once from the constructor. It shows the encryption
    ''' fields only for FTPS, username, password and port for both FTPS and SFTP, and the
    ''' server-path message only for file output.
    ''' </summary>
    Private Sub rdoFileLocation_CheckedChanged(sender As Object, e As EventArgs) Handles cmbOutputType.SelectedIndexChanged
        Select Case CType(cmbOutputType.SelectedItem, ComboObj).ID
            Case Enums.ScheduleItemOutputTypes.FTPS
                Me.lblEncryption.Visible = True
                Me.cmbFTPEncryptionType.Visible = True
                Me.lblFTPPassword.Visible = True
                Me.lblFTPUName.Visible = True
                Me.txtPassword.Visible = True
                Me.txtUsername.Visible = True
                Me.lblOutputLocation.Text = "FTP Host Name"
                Me.lblServerFileMessage.Visible = False
                Me.lblPort.Visible = True
                Me.txtPort.Visible = True
            Case Enums.ScheduleItemOutputTypes.File
                Me.lblEncryption.Visible = False
                Me.cmbFTPEncryptionType.Visible = False
                Me.lblFTPPassword.Visible = False
                Me.lblFTPUName.Visible = False
                Me.txtPassword.Visible = False
                Me.txtUsername.Visible = False
                Me.lblOutputLocation.Text = "Server Folder Path"
                Me.lblServerFileMessage.Visible = True
                Me.lblPort.Visible = False
                Me.txtPort.Visible = False
            Case Enums.ScheduleItemOutputTypes.SFTPSSH
                Me.lblEncryption.Visible = False
                Me.cmbFTPEncryptionType.Visible = False
                Me.lblFTPPassword.Visible = True
                Me.lblFTPUName.Visible = True
                Me.txtPassword.Visible = True
                Me.txtUsername.Visible = True
                Me.lblOutputLocation.Text = "SFTP Host Name"
                Me.lblServerFileMessage.Visible = False
                Me.lblPort.Visible = True
                Me.txtPort.Visible = True
        End Select

    End Sub

    Private Sub btnNamingHelp_Click(sender As Object, e As EventArgs) Handles btnNamingHelp.Click
        ' The help dialog is seeded with the current convention; its FileName replaces the text
        ' box only when it returns OK.
        Dim frmNH As New frmNamingConventionHelp(txtNamingConvention.Text.Trim)
        If frmNH.ShowDialog = DialogResult.OK Then
            txtNamingConvention.Text = frmNH.FileName
        End If
    End Sub

    Private Sub chkActive_CheckedChanged(sender As Object, e As EventArgs) Handles chkActive.CheckedChanged
        ' mSchedItem is Nothing until the constructor assigns it, so any change event raised
        ' before that is ignored.
        If Not mSchedItem Is Nothing Then
            mSchedItem.ProcessThisTask = chkActive.Checked
        End If
    End Sub
    Private Sub frmLockboxSchedulerSettings_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint
        ThemeTools.Functions.PaintGradient(Me.ClientRectangle, e)
    End Sub
    ''' <summary>
    ''' Turning on all clients clears every individual check and disables the list. Turning it off
    ''' only enables the list again.
    ''' </summary>
    Private Sub chkAllClients_CheckedChanged(sender As Object, e As EventArgs) Handles chkAllClients.CheckedChanged
        If chkAllClients.Checked Then
            For index As Integer = 0 To lstSelectedClients.Items.Count - 1
                Me.lstSelectedClients.SetItemChecked(index, False)
            Next
        End If

        lstSelectedClients.Enabled = Not chkAllClients.Checked

    End Sub
End Class
