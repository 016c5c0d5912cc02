Imports Caliber.TaskAgent
Imports Caliber.TaskAgent.Models
Imports DevExpress.XtraEditors

''' <summary>
''' Base dialog of the task agent's job forms. It loads one scheduled job (or starts a new one of the
''' given type), shows its name, schedule and clients, and on Save writes them back to the job and
''' sends it to the task agent. The forms built on it add the settings of their job type, bound to
''' Job.JobConfigurations(0), and extend IsTaskValid, btnSave_Click and LoadScheduledJobUI.
''' The schedule is kept as a Quartz cron expression whose hour and minute are in UTC; the time editor
''' shows local time.
''' </summary>
Public Class frmTaskAgentJob

    Private ReadOnly _enableClientControls As Boolean = True

    Protected ReadOnly Property TaskAgentClient As TaskAgentClient
    Protected ReadOnly Property ScheduledJobId As Integer
    Protected Property JobType As TaskAgentJobType
    Protected Property Job As ScheduledJob

    Public Sub New()
        ' This call is required by the designer.
        InitializeComponent()
        LoadChoices()
    End Sub

    Public Sub New(ByVal taskAgentClient As TaskAgentClient, ByVal scheduledJobId As Integer, ByVal jobType As TaskAgentJobType, ByVal enableClientControls As Boolean)
        InitializeComponent()
        LoadChoices()
        Me.TaskAgentClient = taskAgentClient
        Me.ScheduledJobId = scheduledJobId
        Me.JobType = jobType
        _enableClientControls = enableClientControls
    End Sub

    ''' <summary>
    ''' For a form that names no job type: the note is shown beside the schedule, and the type is
    ''' taken from the loaded job.
    ''' </summary>
    Public Sub New(ByVal taskAgentClient As TaskAgentClient, ByVal scheduledJobId As Integer, ByVal note As String, ByVal enableClientControls As Boolean)
        Me.New(taskAgentClient, scheduledJobId, TaskAgentJobType.None, enableClientControls)
        lblNote.Text = note
        lblNote.Visible = True
    End Sub

    ''' <summary>
    ''' The job is loaded before the Load event, so the handlers of the derived forms find Job and its
    ''' first configuration in place. When it cannot be loaded the dialog closes as cancelled.
    ''' </summary>
    Protected Overrides Sub OnLoad(ByVal e As EventArgs)
        If Not DesignMode Then
            Try
                LoadScheduledJobUI(ScheduledJobId)
            Catch ex As Exception
                XtraMessageBox.Show(ex.Message, "Error Loading Task", MessageBoxButtons.OK, MessageBoxIcon.Error)
                DialogResult = DialogResult.Cancel
                Return
            End Try
        End If
        MyBase.OnLoad(e)
    End Sub

    ''' <summary>
    ''' Loads the job with the given id from the task agent (id 0 starts a new one) and shows it.
    ''' </summary>
    Protected Overridable Sub LoadScheduledJobUI(ByVal id As Integer)
        If id <> 0 Then
            Dim response As ScheduledJobGetResponse = TaskAgentClient.GetScheduledJob(id)
            If response Is Nothing OrElse response.ScheduledJob Is Nothing Then Throw New InvalidOperationException($"Task {id} could not be found.")
            Job = response.ScheduledJob
            Dim loadedType As TaskAgentJobType
            If JobType = TaskAgentJobType.None AndAlso [Enum].TryParse(Job.JobType, loadedType) Then JobType = loadedType
        Else
            Job = NewJob()
        End If
        If Job.JobConfigurations Is Nothing OrElse Job.JobConfigurations.Count = 0 Then
            Job.JobConfigurations = New List(Of JobConfig) From {NewJobConfig()}
        End If

        Me.Text = If(String.IsNullOrEmpty(Job.Name), Job.JobTypeDisplayText, Job.Name)
        txtName.EditValue = Job.Name
        chkInactive.Checked = Job.Inactive

        Dim cron As QuartzCron = Job.GetQuartzCron()
        If cron Is Nothing Then
            cboIntervalTypes.EditValue = TaskIntervals.OnDemand
        Else
            cboIntervalTypes.EditValue = cron.GetInterval()
            If cron.HasTime() Then timeEditSchedule.EditValue = cron.ScheduledTimeLocal
            If cron.DayOfWeek.IsSet() Then lueDaysOfWeek.EditValue = CInt(cron.DayOfWeek.Value)
            If cron.DayOfMonth.IsSet() Then lueDaysOfMonth.EditValue = CInt(cron.DayOfMonth.Value)
        End If
        UpdateScheduleEditors()

        Dim config As JobConfig = Job.JobConfigurations.First()
        lueAllClients.EditValue = config.IncludeAllClients
        LoadClients(config)
        lueAllClients.Enabled = _enableClientControls
        clbClients.Enabled = _enableClientControls AndAlso Not config.IncludeAllClients
    End Sub

    ''' <summary>
    ''' Checks the name, the schedule (a time unless on demand, the day for weekly and monthly runs)
    ''' and, when only some clients are chosen, that at least one is. Each failing editor shows why.
    ''' </summary>
    Protected Overridable Function IsTaskValid() As Boolean
        Dim valid As Boolean = True
        txtName.ErrorText = ""
        timeEditSchedule.ErrorText = ""
        lueDaysOfWeek.ErrorText = ""
        lueDaysOfMonth.ErrorText = ""
        lueAllClients.ErrorText = ""
        errorProvider.Clear()

        If String.IsNullOrWhiteSpace(Convert.ToString(txtName.EditValue)) Then valid = SetError(txtName, "A task name is required.")
        Dim interval As TaskIntervals = SelectedInterval()
        If interval <> TaskIntervals.OnDemand AndAlso Not TypeOf timeEditSchedule.EditValue Is Date Then valid = SetError(timeEditSchedule, "A time is required.")
        If interval = TaskIntervals.Weekly AndAlso Not TypeOf lueDaysOfWeek.EditValue Is Integer Then valid = SetError(lueDaysOfWeek, "A day of the week is required.")
        If interval = TaskIntervals.Monthly AndAlso Not TypeOf lueDaysOfMonth.EditValue Is Integer Then valid = SetError(lueDaysOfMonth, "A day of the month is required.")
        If Not IncludeAllClients() AndAlso clbClients.CheckedItems.Count = 0 Then valid = SetError(lueAllClients, "Select at least one client.")
        Return valid
    End Function

    ''' <summary>
    ''' Writes the editors back to Job and saves it through the task agent; the dialog then closes
    ''' with OK. A failed save leaves the dialog open with the reason shown.
    ''' </summary>
    Protected Overridable Sub btnSave_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnSave.Click
        If Not IsTaskValid() Then
            XtraMessageBox.Show("Please correct the highlighted values.", "Save Cancelled", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return
        End If
        Try
            Job.Name = Convert.ToString(txtName.EditValue).Trim()
            Job.Inactive = chkInactive.Checked
            If JobType <> TaskAgentJobType.None Then Job.JobType = JobType.ToString()
            If Job.CustomerId = 0 Then Job.CustomerId = Common_Objects.CommonFunctions.GetMgmtCoSetting(Globals.DT).CustomerId
            ApplySchedule()

            Dim config As JobConfig = Job.JobConfigurations.First()
            config.IncludeAllClients = IncludeAllClients()
            config.Clients = New List(Of JobClient)
            If Not config.IncludeAllClients Then
                For Each item As Common_Objects.ListItem In clbClients.CheckedItems
                    config.Clients.Add(New JobClient With {.ClientId = CInt(item.Value)})
                Next
            End If

            TaskAgentClient.SaveScheduledJob(Job)
            DialogResult = DialogResult.OK
        Catch ex As Exception
            XtraMessageBox.Show(ex.Message, "Error Saving Task", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub btnCancel_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnCancel.Click
        DialogResult = DialogResult.Cancel
    End Sub

    Private Sub cboIntervalTypes_EditValueChanged(ByVal sender As Object, ByVal e As EventArgs) Handles cboIntervalTypes.EditValueChanged
        UpdateScheduleEditors()
    End Sub

    Private Sub lueAllClients_EditValueChanged(ByVal sender As Object, ByVal e As EventArgs) Handles lueAllClients.EditValueChanged
        clbClients.Enabled = lueAllClients.Enabled AndAlso Not IncludeAllClients()
    End Sub

    ''' <summary>
    ''' Daily, weekly and monthly runs are rebuilt from the editors; on demand clears the expression.
    ''' Any other schedule the job came with (hourly, custom ...) is kept as it was.
    ''' </summary>
    Private Sub ApplySchedule()
        Dim interval As TaskIntervals = SelectedInterval()
        If interval = TaskIntervals.OnDemand Then
            Job.CronExpression = Nothing
            Return
        End If
        If interval <> TaskIntervals.Daily AndAlso interval <> TaskIntervals.Weekly AndAlso interval <> TaskIntervals.Monthly Then Return

        Dim utc As Date = CDate(timeEditSchedule.EditValue).ToUniversalTime()
        Dim dayOfMonth As String = If(interval = TaskIntervals.Monthly, CInt(lueDaysOfMonth.EditValue).ToString(), If(interval = TaskIntervals.Weekly, "?", "*"))
        Dim dayOfWeek As String = If(interval = TaskIntervals.Weekly, CInt(lueDaysOfWeek.EditValue).ToString(), "?")
        Job.CronExpression = New QuartzCron("0", utc.Minute.ToString(), utc.Hour.ToString(), dayOfMonth, "*", dayOfWeek).ToString()
    End Sub

    Private Function NewJob() As ScheduledJob
        Dim newScheduledJob As New ScheduledJob With {.Name = TypeDescription(), .JobType = JobType.ToString(), .StartDate = Date.Today}
        newScheduledJob.JobConfigurations = New List(Of JobConfig) From {NewJobConfig()}
        Return newScheduledJob
    End Function

    Private Function NewJobConfig() As JobConfig
        Return New JobConfig With {.JobName = TypeDescription(), .Sequence = 1, .Clients = New List(Of JobClient)}
    End Function

    ''' <summary>The job type's Description (e.g. "Auto-Rec"); the member name when it has none.</summary>
    Private Function TypeDescription() As String
        If JobType = TaskAgentJobType.None Then Return ""
        Dim field As Reflection.FieldInfo = GetType(TaskAgentJobType).GetField(JobType.ToString())
        Dim attr = TryCast(System.Attribute.GetCustomAttribute(field, GetType(System.ComponentModel.DescriptionAttribute)), System.ComponentModel.DescriptionAttribute)
        Return If(attr Is Nothing, JobType.ToString(), attr.Description)
    End Function

    Private Function SelectedInterval() As TaskIntervals
        If TypeOf cboIntervalTypes.EditValue Is TaskIntervals Then Return CType(cboIntervalTypes.EditValue, TaskIntervals)
        Return TaskIntervals.OnDemand
    End Function

    Private Function IncludeAllClients() As Boolean
        Return Not TypeOf lueAllClients.EditValue Is Boolean OrElse CBool(lueAllClients.EditValue)
    End Function

    Private Function SetError(ByVal editor As BaseEdit, ByVal message As String) As Boolean
        editor.ErrorText = message
        errorProvider.SetError(editor, message)
        Return False
    End Function

    Private Sub UpdateScheduleEditors()
        Dim interval As TaskIntervals = SelectedInterval()
        timeEditSchedule.Enabled = interval <> TaskIntervals.OnDemand
        lueDaysOfWeek.Enabled = interval = TaskIntervals.Weekly
        lueDaysOfMonth.Enabled = interval = TaskIntervals.Monthly
    End Sub

    Private Sub LoadChoices()
        cboIntervalTypes.Properties.DataSource = New Dictionary(Of TaskIntervals, String) From {
            {TaskIntervals.OnDemand, "On Demand"}, {TaskIntervals.Daily, "Daily"}, {TaskIntervals.Weekly, "Weekly"}, {TaskIntervals.Monthly, "Monthly"}}
        cboIntervalTypes.Properties.ValueMember = "Key"
        cboIntervalTypes.Properties.DisplayMember = "Value"

        Dim days As New Dictionary(Of Integer, String)
        For d As Integer = 0 To 6
            days.Add(d, CType(d, DayOfWeek).ToString())
        Next
        lueDaysOfWeek.Properties.DataSource = days
        lueDaysOfWeek.Properties.ValueMember = "Key"
        lueDaysOfWeek.Properties.DisplayMember = "Value"

        Dim monthDays As New Dictionary(Of Integer, String)
        For d As Integer = 1 To 31
            monthDays.Add(d, d.ToString())
        Next
        lueDaysOfMonth.Properties.DataSource = monthDays
        lueDaysOfMonth.Properties.ValueMember = "Key"
        lueDaysOfMonth.Properties.DisplayMember = "Value"

        lueAllClients.Properties.DataSource = New Dictionary(Of Boolean, String) From {{True, "All Clients"}, {False, "Selected Clients"}}
        lueAllClients.Properties.ValueMember = "Key"
        lueAllClients.Properties.DisplayMember = "Value"
    End Sub

    ''' <summary>Lists the clients, checking those the configuration names.</summary>
    Private Sub LoadClients(ByVal config As JobConfig)
        clbClients.Items.Clear()
        If Globals.gCore Is Nothing OrElse Globals.gCore.Clients Is Nothing Then Return
        Dim chosen As New HashSet(Of Integer)
        If config.Clients IsNot Nothing Then
            For Each jc As JobClient In config.Clients
                chosen.Add(jc.ClientId)
            Next
        End If
        For Each c As Common_Objects.Client In Globals.gCore.Clients
            clbClients.Items.Add(New Common_Objects.ListItem(c.Name, c.ClientID), chosen.Contains(c.ClientID))
        Next
    End Sub

End Class
