''' <summary>
''' What the schedule settings dialogs of frmScheduleItems share, as the Common_Objects ones lay it
''' out: the task's name, whether it runs, when it runs (interval type with its count, day or time),
''' and the addresses told when it has run (one parameter each). A dialog for a task adds its own
''' fields with AddField and its own parameters in LoadParameters and SaveParameters. Save writes
''' the item and its parameters and closes with OK; a failed check or save keeps it open.
''' </summary>
Public Class ScheduleItemSettingsForm
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' Shared with the caller and with subclasses. OnLoad reads it and replaces its Parameters
    ''' list, and btnSave_Click writes every field back into it before calling Save.
    ''' </summary>
    Protected ReadOnly mSchedItem As ScheduleItem
    ''' <summary>
    ''' Selects which loaded parameters belong to this dialog, and is stamped on the item and on
    ''' each parameter SetParam adds.
    ''' </summary>
    Private ReadOnly mTaskType As Enums.TaskTypes
    ''' <summary>
    ''' The email addresses are stored under this parameter type, one parameter per address.
    ''' </summary>
    Private ReadOnly mEmailParamType As Enums.SchedulerParamTypes

    ''' <summary>
    ''' Two columns, label then editor. AddField adds one of each, so each pair fills one row, and
    ''' AutoScroll lets subclasses add more fields than the 460x420 client area holds.
    ''' </summary>
    Private ReadOnly layout As New TableLayoutPanel With {.Dock = DockStyle.Fill, .ColumnCount = 2, .AutoScroll = True, .Padding = New Padding(8)}
    Protected ReadOnly txtItemName As New TextBox
    Protected ReadOnly chkActive As New CheckBox With {.Text = "Active", .AutoSize = True}
    Private ReadOnly cmbIntervalType As New ComboBox With {.DropDownStyle = ComboBoxStyle.DropDownList}
    ''' <summary>
    ''' OnLoad clamps a stored interval into 1 to 999: a stored 0 shows as 1 and 1500 shows as 999.
    ''' </summary>
    Private ReadOnly nudInterval As New NumericUpDown With {.Minimum = 1, .Maximum = 999}
    Private ReadOnly cmbDayOfMonth As New ComboBox With {.DropDownStyle = ComboBoxStyle.DropDownList}
    Private ReadOnly cmbDayOfWeek As New ComboBox With {.DropDownStyle = ComboBoxStyle.DropDownList}
    ''' <summary>
    ''' Only its time of day is kept; both load and save put it on today's date.
    ''' </summary>
    Private ReadOnly dtpTime As New DateTimePicker With {.Format = DateTimePickerFormat.Time, .ShowUpDown = True}
    Protected ReadOnly txtEmails As New TextBox

    ''' <summary>
    ''' Subclasses call this, then AddField their own fields, which land below the email field
    ''' because fields are appended in order.
    ''' </summary>
    Protected Sub New(si As ScheduleItem, taskType As Enums.TaskTypes, defaultName As String, emailParamType As Enums.SchedulerParamTypes)
        mSchedItem = si
        mTaskType = taskType
        mEmailParamType = emailParamType
        Me.Icon = SharedObjects.Globals.Favicon
        Me.Text = defaultName & " Settings"
        Me.StartPosition = FormStartPosition.CenterParent
        Me.ClientSize = New Size(460, 420)

        layout.ColumnStyles.Add(New ColumnStyle(SizeType.AutoSize))
        layout.ColumnStyles.Add(New ColumnStyle(SizeType.Percent, 100))
        AddField("Name:", txtItemName)
        AddField("", chkActive)
        AddField("Run:", cmbIntervalType)
        AddField("Every:", nudInterval)
        AddField("Day of month:", cmbDayOfMonth)
        AddField("Day of week:", cmbDayOfWeek)
        AddField("Time of day:", dtpTime)
        AddField("Email when done (; between):", txtEmails)

        Dim buttons As New FlowLayoutPanel With {.Dock = DockStyle.Bottom, .FlowDirection = FlowDirection.RightToLeft, .Height = 36}
        ' Cancel closes the dialog through its DialogResult. Save has none, so the dialog stays
        ' open until btnSave_Click sets OK.
        Dim btnCancel As New Button With {.Text = "Cancel", .DialogResult = DialogResult.Cancel}
        Dim btnSave As New Button With {.Text = "Save"}
        AddHandler btnSave.Click, AddressOf btnSave_Click
        buttons.Controls.Add(btnCancel)
        buttons.Controls.Add(btnSave)
        ' Docking runs from the last-added control back, so the bottom button bar is placed first
        ' and layout fills what is left above it.
        Me.Controls.Add(layout)
        Me.Controls.Add(buttons)
        ' Lets Escape cancel the dialog.
        Me.CancelButton = btnCancel

        ' The interval ids are those of Enums.ScheduleIntervals.
        cmbIntervalType.Items.Add(New ComboObj(Enums.ScheduleIntervals.DailyAt, "Daily at specified time"))
        ' Each entry's ID is the value saved to IntervalType, and
        ' cmbIntervalType_SelectedIndexChanged reads it back.
        cmbIntervalType.Items.Add(New ComboObj(Enums.ScheduleIntervals.Day, "Every 'x' day(s)"))
        cmbIntervalType.Items.Add(New ComboObj(Enums.ScheduleIntervals.Hour, "Every 'x' hour(s)"))
        cmbIntervalType.Items.Add(New ComboObj(Enums.ScheduleIntervals.Minute, "Every 'x' minute(s)"))
        cmbIntervalType.Items.Add(New ComboObj(Enums.ScheduleIntervals.Month, "Every 'x' month(s)"))
        cmbIntervalType.Items.Add(New ComboObj(Enums.ScheduleIntervals.MonthlyAt, "Monthly at specified day/time"))
        cmbIntervalType.Items.Add(New ComboObj(Enums.ScheduleIntervals.Week, "Every 'x' week(s)"))
        cmbIntervalType.Items.Add(New ComboObj(Enums.ScheduleIntervals.WeeklyAt, "Weekly at specified day/time"))
        ' Index is the day minus one (index 0 is day 1), an offset that load and save both apply.
        For d As Integer = 1 To 31
            cmbDayOfMonth.Items.Add(d.ToString)
        Next
        ' The invariant day names run Sunday to Saturday, so the 0 to 6 index stored for a weekly
        ' item follows DayOfWeek's numbering.
        cmbDayOfWeek.Items.AddRange(Globalization.CultureInfo.InvariantCulture.DateTimeFormat.DayNames)
        ' This is attached after the lists are filled, so OnLoad's first selection fires it and
        ' sets which fields are enabled.
        AddHandler cmbIntervalType.SelectedIndexChanged, AddressOf cmbIntervalType_SelectedIndexChanged
    End Sub

    ''' <summary>Adds a labelled field below the ones there are.</summary>
    Protected Sub AddField(label As String, editor As Control)
        editor.Dock = DockStyle.Fill
        layout.Controls.Add(New Label With {.Text = label, .AutoSize = True, .Anchor = AnchorStyles.Left})
        layout.Controls.Add(editor)
    End Sub

    ''' <summary>Fills the fields from the item and its stored parameters (of this task type).</summary>
    Protected Overrides Sub OnLoad(e As EventArgs)
        MyBase.OnLoad(e)
        Try
            ' An unnamed item takes the dialog title less " Settings", which is the defaultName
            ' passed in.
            txtItemName.Text = If(mSchedItem.ItemName = "", Me.Text.Replace(" Settings", ""), mSchedItem.ItemName)
            ' A new item starts active.
            chkActive.Checked = mSchedItem.ProcessThisTask OrElse mSchedItem.ItemID = 0
            ' Falls back to the first entry (DailyAt) when the stored type matches none of the
            ' entries.
            cmbIntervalType.SelectedIndex = 0
            For Each cbo As ComboObj In cmbIntervalType.Items
                If cbo.ID = mSchedItem.IntervalType Then cmbIntervalType.SelectedItem = cbo
            Next
            Select Case mSchedItem.IntervalType
                Case Enums.ScheduleIntervals.MonthlyAt
                    ' Day 15 selects index 14. A day outside 1 to 31 leaves no selection, and Save
                    ' then asks for one.
                    If mSchedItem.Interval >= 1 AndAlso mSchedItem.Interval <= 31 Then cmbDayOfMonth.SelectedIndex = mSchedItem.Interval - 1
                Case Enums.ScheduleIntervals.WeeklyAt
                    If mSchedItem.Interval >= 0 AndAlso mSchedItem.Interval <= 6 Then cmbDayOfWeek.SelectedIndex = mSchedItem.Interval
                Case Enums.ScheduleIntervals.DailyAt
                Case Else
                    ' All count-based types keep their count in Interval.
                    nudInterval.Value = Math.Max(nudInterval.Minimum, Math.Min(nudInterval.Maximum, mSchedItem.Interval))
            End Select
            ' Date.MinValue means no time was stored, so the picker keeps its own value.
            If mSchedItem.ScheduledTime <> Date.MinValue Then dtpTime.Value = Date.Today.Add(mSchedItem.ScheduledTime.TimeOfDay)

            If mSchedItem.ItemID <> 0 Then
                Dim ds As New DataSet
                Dim erMsg As String = ""
                ' Loads every parameter row and filters it below. On failure the emails and
                ' LoadParameters are skipped.
                If Not Globals.DT.SelectFill("EXEC LoadScheduleItemParams", "IP", ds, erMsg) Then
                    MsgBox(erMsg, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
                    Exit Sub
                End If
                Dim params As New ArrayList
                For Each dr As DataRow In ds.Tables("IP").Rows
                    Dim p As New SchedulerItemParameter(dr)
                    If p.TaskTypeID = mTaskType AndAlso p.ParentID = mSchedItem.ItemID AndAlso Not p.IsDeleted Then params.Add(p)
                Next
                ' The list is replaced, so SetParam later updates these rows in place instead of
                ' adding duplicates.
                mSchedItem.Parameters = params
            End If
            ' Joined with "; ", the separator the save splits on.
            txtEmails.Text = String.Join("; ", ParamValues(mEmailParamType))
            ' Runs last, so subclasses read the parameters just loaded.
            LoadParameters()
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
        End Try
    End Sub

    ''' <summary>Shows the task's own parameters (read them with ParamValue).</summary>
    Protected Overridable Sub LoadParameters()
    End Sub

    ''' <summary>Checks and stores the task's own fields (with SetParam); False with erMsg keeps the dialog open.</summary>
    Protected Overridable Function SaveParameters(ByRef erMsg As String) As Boolean
        ' The base form has no fields of its own to check.
        Return True
    End Function

    Protected Function ParamValue(paramType As Enums.SchedulerParamTypes) As String
        Dim values = ParamValues(paramType)
        ' The first value, or "" when there is none.
        Return If(values.Count > 0, values(0), "")
    End Function

    Private Function ParamValues(paramType As Enums.SchedulerParamTypes) As List(Of String)
        Dim values As New List(Of String)
        For Each p As SchedulerItemParameter In mSchedItem.Parameters
            If p.ParamType = paramType AndAlso Not p.IsDeleted Then values.Add(p.ParamValue)
        Next
        Return values
    End Function

    ''' <summary>Sets the values of a parameter type: stored ones are reused in turn, extra ones marked deleted, missing ones added.</summary>
    Protected Sub SetParam(paramType As Enums.SchedulerParamTypes, ParamArray values As String())
        Dim i As Integer = 0
        ' Counts every stored parameter of the type, deleted or not. Stored A,B,C given X: A
        ' becomes X, and B and C are marked deleted. Stored A given X,Y: A becomes X and Y is
        ' added.
        For Each p As SchedulerItemParameter In mSchedItem.Parameters
            If p.ParamType = paramType Then
                p.IsDeleted = i >= values.Length
                If i < values.Length Then p.ParamValue = values(i)
                i += 1
            End If
        Next
        For j As Integer = i To values.Length - 1
            mSchedItem.Parameters.Add(New SchedulerItemParameter With {.ParamType = paramType, .ParamValue = values(j), .TaskTypeID = mTaskType, .IsDeleted = False})
        Next
    End Sub

    Private Sub cmbIntervalType_SelectedIndexChanged(sender As Object, e As EventArgs)
        Dim intervalType As Enums.ScheduleIntervals = CType(cmbIntervalType.SelectedItem, ComboObj).ID
        ' Count-based types use the spinner; the three "at" types use the day and time fields
        ' instead.
        nudInterval.Enabled = intervalType <> Enums.ScheduleIntervals.DailyAt AndAlso intervalType <> Enums.ScheduleIntervals.MonthlyAt AndAlso intervalType <> Enums.ScheduleIntervals.WeeklyAt
        cmbDayOfMonth.Enabled = intervalType = Enums.ScheduleIntervals.MonthlyAt
        cmbDayOfWeek.Enabled = intervalType = Enums.ScheduleIntervals.WeeklyAt
        ' Hour enables only the spinner; WeeklyAt enables the day of week and the time.
        dtpTime.Enabled = Not nudInterval.Enabled
    End Sub

    Private Sub btnSave_Click(sender As Object, e As EventArgs)
        Dim erMsg As String = ""
        Dim intervalType As Enums.ScheduleIntervals = CType(cmbIntervalType.SelectedItem, ComboObj).ID
        Dim emails = txtEmails.Text.Split({";"c}, StringSplitOptions.RemoveEmptyEntries).Select(Function(s) s.Trim).Where(Function(s) s <> "").ToArray
        If txtItemName.Text.Trim = "" Then
            erMsg = "You must enter a name before proceeding."
        ElseIf intervalType = Enums.ScheduleIntervals.MonthlyAt AndAlso cmbDayOfMonth.SelectedIndex < 0 Then
            erMsg = "You must select a day of the month before proceeding."
        ElseIf intervalType = Enums.ScheduleIntervals.WeeklyAt AndAlso cmbDayOfWeek.SelectedIndex < 0 Then
            erMsg = "You must select a day of the week before proceeding."
        Else
            ' Each invalid address replaces erMsg, so the last one found is reported.
            For Each address In emails
                Try
                    Dim parsed As New System.Net.Mail.MailAddress(address)
                Catch ex As FormatException
                    erMsg = address & " is not a valid email address."
                End Try
            Next
        End If
        ' SaveParameters runs only when the base checks pass. A False from it with no message gets
        ' the general one.
        If erMsg = "" AndAlso Not SaveParameters(erMsg) AndAlso erMsg = "" Then erMsg = "The settings could not be saved."
        If erMsg <> "" Then
            MsgBox(erMsg, MsgBoxStyle.Information, AlmeVo.Globals.gBrandName)
            Exit Sub
        End If

        ' The item is changed only once every check has passed.
        mSchedItem.ItemName = txtItemName.Text.Trim
        mSchedItem.ProcessThisTask = chkActive.Checked
        mSchedItem.TaskType = mTaskType
        mSchedItem.IntervalType = intervalType
        Select Case intervalType
            Case Enums.ScheduleIntervals.DailyAt
                ' DailyAt needs no count; only the time is used.
                mSchedItem.Interval = 0
            Case Enums.ScheduleIntervals.MonthlyAt
                mSchedItem.Interval = cmbDayOfMonth.SelectedIndex + 1
            Case Enums.ScheduleIntervals.WeeklyAt
                mSchedItem.Interval = cmbDayOfWeek.SelectedIndex
            Case Else
                mSchedItem.Interval = CInt(nudInterval.Value)
        End Select
        ' Stored for every interval type, on today's date.
        mSchedItem.ScheduledTime = Date.Today.Add(dtpTime.Value.TimeOfDay)
        ' An empty list marks all stored email parameters deleted.
        SetParam(mEmailParamType, emails)
        ' On failure the dialog stays open with the item already holding the new values.
        If Not mSchedItem.Save(erMsg) Then
            MsgBox(erMsg, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
            Exit Sub
        End If
        ' Setting this closes the modal dialog with OK.
        Me.DialogResult = DialogResult.OK
    End Sub

End Class
