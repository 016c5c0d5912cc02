' Shows the current customer's scheduled jobs from a task agent service in a grid, and lets the
' user add, edit, delete or immediately run them. The constructor builds one service client from
' the integration partner's base URL and token. Every service call here and every child form uses
' that client, so construction must succeed before Load runs. Load builds the New menu from the
' job type enum, fills the grid and sets default filters. Two unbound grid columns get their
' values from a lazily filled per-job history cache. Edits go through a dispatcher that opens a
' type-specific configuration form and reloads the grid when it returns OK.
Imports Caliber
Imports Caliber.TaskAgent
Imports Caliber.TaskAgent.Models
Imports Common_Objects
Imports DevExpress.Data
Imports DevExpress.LookAndFeel
Imports DevExpress.Utils
Imports DevExpress.Utils.Menu
Imports DevExpress.Data.Filtering
Imports DevExpress.XtraEditors.DXErrorProvider
Imports DevExpress.XtraEditors.Mask
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraGrid.Views.BandedGrid
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraGrid.Views.Grid.ViewInfo
Imports System.Drawing
Imports System.Linq.Expressions
Imports System.Windows.Forms
Imports System.Data
Imports Newtonsoft.Json
Imports System.ComponentModel
Imports DevExpress.XtraEditors
Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Columns

Namespace Global.Telmevia
Public Class frmTaskAgentJobs

#Region "Fields"

    ''' <summary>
    ''' Used only to look up the integration partner whose base URL and token build the service
    ''' client.
    ''' </summary>
    Private ReadOnly _taskAgentId As Integer
    ''' <summary>
    ''' Passed to every child form (configuration and history), so they all talk to the same
    ''' endpoint with the same token.
    ''' </summary>
    Private _taskAgent As Caliber.TaskAgent.TaskAgentClient
    ''' <summary>
    ''' Keyed by ScheduledJobId and filled by GetHistory. Entries are only ever added, so reloading
    ''' the grid after an edit or delete still shows history fetched earlier in the form's life.
    ''' </summary>
    Private _jobHistories As Dictionary(Of Integer, List(Of JobHistoryItem))
    Private _successRates As Dictionary(Of Integer, Object)

#End Region

#Region "Constructors"

    Public Sub New(ByVal integrationPartnerId As Integer)

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.Icon = SharedObjects.Globals.Favicon

        ' Stored before the Try so the id is set even when the partner lookup fails.
        Me._taskAgentId = integrationPartnerId
        Try
            Dim integrationPartner = CommonFunctions.GetIntegrationPartner(Me._taskAgentId)

            If integrationPartner Is Nothing Then
                ' Raising here sends a missing partner through the same message box as any other
                ' lookup failure.
                Throw New System.Exception("Error loading task agent client.")
            End If

            Me._taskAgent = New Caliber.TaskAgent.TaskAgentClient(integrationPartner.BaseUrl, integrationPartner.Token)
            Me._successRates = New Dictionary(Of Integer, Object)
        Catch ex As System.Exception
            DevExpress.XtraEditors.XtraMessageBox.Show(ex.Message, "Error Loading Jobs",
                                                       MessageBoxButtons.OK, MessageBoxIcon.Error)
            ' Construction ends here on failure, so the lines after the Try do not run.
            Return
        End Try

        Me._jobHistories = New Dictionary(Of Integer, List(Of JobHistoryItem))

    End Sub

#End Region

#Region "Form Event Handlers"

    ''' <summary>
    ''' Setting the lookup EditValues below raises their EditValueChanged handlers, so ApplyFilter
    ''' runs during Load and the grid opens already filtered.
    ''' </summary>
    Private Sub frmTaskAgentJobs_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        Dim taskMenuItems As New List(Of ToolStripMenuItem)
        Try

            ' None is skipped, and so are types IsJobTypeAllowed rejects. Tag keeps the enum
            ' value, so the click handler recovers the type without parsing menu text.
            For Each taskType As TaskAgentJobType In [Enum].GetValues(GetType(TaskAgentJobType))
                If taskType <> TaskAgentJobType.None AndAlso Me.IsJobTypeAllowed(taskType) Then
                    Dim item = New ToolStripMenuItem(CommonFunctions.GetEnumDescription(taskType), Nothing, AddressOf ContextMenuStrip_ItemClick)
                    item.Tag = taskType
                    Me.ContextMenuStrip1.Items.Add(item)
                End If
            Next

            ' Items are added in enum order and then reordered by ToolStripItemComparer.
            SortToolStripItemCollection(Me.ContextMenuStrip1.Items)
            ' The grid is filled before the filter values are assigned, so the filter triggered by
            ' those assignments applies to loaded rows.
            JobsGridControl.DataSource = GetScheduledJobs()
            Dim freqOptions As New List(Of String) From {"All", "Automated", "Manual"}
            Dim statusOptions As New List(Of String) From {"All", "Active", "Inactive"}
            lueFrequencyFilter.Properties.DataSource = freqOptions
            ' With Automated and then Active selected, the active filter becomes "[CronExpression]
            ' IS NOT NULL AND [Status] = 'Active'".
            lueFrequencyFilter.EditValue = "Automated"
            ' Making DropDownRows equal to the option count shows every option without scrolling.
            lueFrequencyFilter.Properties.DropDownRows = freqOptions.Count
            lueStatusFilter.Properties.DataSource = statusOptions
            lueStatusFilter.EditValue = "Active"
            lueStatusFilter.Properties.DropDownRows = statusOptions.Count
        Catch aex As System.AggregateException
            If aex.InnerException IsNot Nothing Then
                DevExpress.XtraEditors.XtraMessageBox.Show($"The Task Agent is unavailable. {aex.InnerException.Message}", "Error Getting Jobs", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Else
                DevExpress.XtraEditors.XtraMessageBox.Show($"The Task Agent is unavailable. {aex.Message}", "Error Getting Jobs", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If
            Me.Close()
        Catch ex As System.Exception
            DevExpress.XtraEditors.XtraMessageBox.Show(ex.Message, "Error Getting Jobs", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Me.Close()
        End Try

    End Sub

    Private Sub JobsGridView_DoubleClick(sender As Object, e As EventArgs) Handles JobsGridView.DoubleClick
        Dim mouse_eventArgs As MouseEventArgs = TryCast(e, MouseEventArgs)
        Dim View As GridView = TryCast(sender, GridView)
        ' The hit test uses the mouse position, so only a double-click on a row or one of its
        ' cells opens the editor; headers and empty space are ignored.
        Dim hi As GridHitInfo = View.CalcHitInfo(mouse_eventArgs.Location)

        If hi.InRow OrElse hi.InRowCell Then
            Dim job As ScheduledJob = CType(View.GetRow(hi.RowHandle), ScheduledJob)

            Try
                Me.OpenConfigurationForm(job)
            Catch ex As System.Exception
                DevExpress.XtraEditors.XtraMessageBox.Show(ex.Message, "Error Deleting Task",
                                                          MessageBoxButtons.OK, MessageBoxIcon.Error)
                Return
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Both unbound columns call GetHistory. The first paint of a row may make one service call;
    ''' the second column and later repaints hit the cache. Any other field name leaves e.Value
    ''' untouched.
    ''' </summary>
    Private Sub GridView_CustomUnboundColumnData(sender As Object, e As CustomColumnDataEventArgs) Handles JobsGridView.CustomUnboundColumnData
        If (e.IsGetData) Then
            Select Case e.Column.FieldName
                Case "History"
                    Dim job As ScheduledJob = TryCast(e.Row, ScheduledJob)
                    e.Value = Me.CalculateSuccessRate(job)
                Case "LastRunStatus"
                    Dim job As ScheduledJob = TryCast(e.Row, ScheduledJob)
                    If job IsNot Nothing Then
                        Dim history = Me.GetHistory(job)
                        If history IsNot Nothing AndAlso history.Any() Then
                            ' Only the fetched page (at most 10 items) is searched, and the item
                            ' with the latest StartTimeUtc supplies the status.
                            e.Value = history.OrderByDescending(Function(x) x.StartTimeUtc).FirstOrDefault.Status
                        End If
                    End If
                Case Else
                    'do nothing

            End Select

        End If
    End Sub

    ''' <summary>
    ''' A null value shows "Loading..." when the row isn't a ScheduledJob and "None" otherwise. A
    ''' numeric value gets a percent sign, e.g. 66.67 becomes "66.67%".
    ''' </summary>
    Private Sub JobsGridView_CustomColumnDisplayText(sender As Object, e As DevExpress.XtraGrid.Views.Base.CustomColumnDisplayTextEventArgs) Handles JobsGridView.CustomColumnDisplayText
        If e.Column.FieldName = "History" Then
            If e.Value Is Nothing Then
                If TypeOf JobsGridView.GetRow(e.ListSourceRowIndex) IsNot ScheduledJob Then
                    e.DisplayText = "Loading..."
                    Return
                Else
                    e.DisplayText = "None"
                    Return
                End If
            End If

            Dim value As Decimal
            ' Anything that does not parse as a decimal shows as "None".
            If Not Decimal.TryParse(e.Value.ToString(), value) Then
                e.DisplayText = "None"
                Return
            Else
                e.DisplayText = $"{e.Value}%"
            End If
        End If
    End Sub

    ''' <summary>
    ''' Focus moves to the row under the pointer on any button press. That way the toolbar Edit,
    ''' Delete and Run Now buttons act on the row just clicked.
    ''' </summary>
    Private Sub JobsGridView_MouseDown(sender As Object, e As MouseEventArgs) Handles JobsGridView.MouseDown
        Dim view As DevExpress.XtraGrid.Views.Grid.GridView = TryCast(sender, DevExpress.XtraGrid.Views.Grid.GridView)
        ' Get the hit-test information 
        Dim hitInfo As GridHitInfo = view.CalcHitInfo(New Point(e.X, e.Y))

        ' Get the column to check 
        Dim column = view.Columns.FirstOrDefault(Function(x) x.Name = "colViewHistory")
        Me.JobsGridView.FocusedRowHandle = hitInfo.RowHandle
        ' A left click on a cell in the colViewHistory column opens the history dialog, but only
        ' for saved jobs (id > 0). Any other click inside a row instead syncs the Run Now button
        ' with the job's AllowRunImmediately flag.
        If (hitInfo.InRowCell And hitInfo.Column Is column) And (e.Button = MouseButtons.Left) Then
            Dim job As ScheduledJob = Me.JobsGridView.GetFocusedRow()
            If (job.ScheduledJobId > 0) Then
                ' The history dialog is modal, shares this form's client and is disposed as soon
                ' as it closes.
                Dim frm As Form = New frmTaskAgentJobHistory(Me._taskAgent, job.ScheduledJobId)
                frm.StartPosition = FormStartPosition.CenterParent
                frm.ShowDialog()
                frm.Dispose()
            End If
        ElseIf hitInfo.InRow Then
            Dim job As ScheduledJob = Me.JobsGridView.GetFocusedRow()
            If job IsNot Nothing AndAlso (job.ScheduledJobId > 0) Then
                Me.tsbResetTask.Enabled = job.AllowRunImmediately
            End If
        End If

    End Sub

    Private Sub tsbNew_Click(sender As Object, e As EventArgs) Handles tsbNew.Click
        ' Calculate the Y location of the contextmenu to open the menu right below the selected item 
        Dim tsbRecurringItems As ToolStripButton = TryCast(sender, ToolStripButton)
        Dim loc As Point = New Point(0, tsbRecurringItems.Height)
        ' PointToScreen(Point.Empty) gives the screen position of this form's client origin.
        ' Adding the button height places the menu under the toolbar: an origin at (100, 200) with
        ' a 25 px button gives (100, 225).
        loc = PointToScreen(Point.Empty)
        loc.Y = loc.Y + tsbRecurringItems.Height

        Me.ContextMenuStrip1.Show(loc)

    End Sub

    Private Sub tsbEdit_Click(sender As Object, e As EventArgs) Handles tsbEdit.Click
        ' Failures from OpenConfigurationForm, including unrecognised job types, are shown as a
        ' message rather than propagated.
        Dim job As ScheduledJob = Me.JobsGridView.GetFocusedRow()

        If job IsNot Nothing Then
            Try
                Me.OpenConfigurationForm(job)
            Catch ex As System.Exception
                DevExpress.XtraEditors.XtraMessageBox.Show(ex.Message, "Error Configuring Task",
                                                           MessageBoxButtons.OK, MessageBoxIcon.Error)
                Return
            End Try
        End If
    End Sub

    Private Sub tsbDelete_Click(sender As Object, e As EventArgs) Handles tsbDelete.Click
        Dim job As ScheduledJob = CType(Me.JobsGridView.GetFocusedRow(), ScheduledJob)

        If job IsNot Nothing Then
            Me.DeleteTask(job)
        End If
    End Sub

    Private Sub tsbResetTask_Click(sender As Object, e As EventArgs) Handles tsbResetTask.Click
        Dim job As ScheduledJob = CType(Me.JobsGridView.GetFocusedRow(), ScheduledJob)

        If job IsNot Nothing Then
            Me.ResetTask(job)
        End If
    End Sub

    Private Sub btnClose_Click(sender As Object, e As EventArgs) Handles btnClose.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Both filter handlers rebuild the whole filter from both lookups, so changing one keeps the
    ''' other's selection in force.
    ''' </summary>
    Private Sub lueFrequencyFilter_EditValueChanged(sender As Object, e As EventArgs) Handles lueFrequencyFilter.EditValueChanged
        Me.Cursor = Cursors.WaitCursor
        Me.ApplyFilter()
        Me.Cursor = Cursors.Default
    End Sub

    Private Sub lueStatusFilter_EditValueChanged(sender As Object, e As EventArgs) Handles lueStatusFilter.EditValueChanged
        Me.Cursor = Cursors.WaitCursor
        Me.ApplyFilter()
        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Only row menus are replaced, with three items bound to the row under the pointer; menus for
    ''' headers and other areas keep the grid defaults.
    ''' </summary>
    Private Sub JobsGridView_PopupMenuShowing(sender As Object, e As PopupMenuShowingEventArgs) Handles JobsGridView.PopupMenuShowing
        Dim view As DevExpress.XtraGrid.Views.Grid.GridView = TryCast(sender, DevExpress.XtraGrid.Views.Grid.GridView)
        If e.MenuType = GridMenuType.Row Then
            Dim rowHandle As Integer = e.HitInfo.RowHandle
            e.Menu.Items.Clear()
            e.Menu.Items.Add(Me.CreateMenuItemResetTask(view, rowHandle))
            e.Menu.Items.Add(Me.CreateMenuItemOpenConfigurationForm(view, rowHandle))
            e.Menu.Items.Add(Me.CreateMenuItemDeleteTask(view, rowHandle))
        End If
    End Sub

    Private Sub ContextMenuStrip_ItemClick(ByVal sender As Object, ByVal e As EventArgs)
        ' Based on the selected menu item type open the appropriate form in the add new task mode 
        Dim item As ToolStripMenuItem = TryCast(sender, ToolStripMenuItem)
        Dim jobType As TaskAgentJobType = TaskAgentJobType.None

        ' Passing id 0 opens the form for a job that doesn't exist yet; elsewhere ScheduledJobId >
        ' 0 marks a saved job.
        jobType = CType(item.Tag, TaskAgentJobType)
        Try
            Me.OpenConfigurationForm(0, jobType)
        Catch ex As System.Exception
            DevExpress.XtraEditors.XtraMessageBox.Show(ex.Message, "Error Configuring Task",
                                                      MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return
        End Try
    End Sub

    ''' <summary>
    ''' The job is kept in Tag so OnTaskReset acts on the right-clicked row even if focus changes
    ''' before the click. The item is disabled when the job doesn't allow running immediately.
    ''' </summary>
    Private Function CreateMenuItemResetTask(ByVal view As DevExpress.XtraGrid.Views.Grid.GridView, ByVal rowHandle As Integer) As DXMenuItem
        Dim item As DXMenuItem = New DXMenuItem("Run Now", New EventHandler(AddressOf Me.OnTaskReset))
        Dim job As ScheduledJob = CType(Me.JobsGridView.GetRow(rowHandle), ScheduledJob)
        item.Tag = job
        item.Enabled = job.AllowRunImmediately
        item.ImageOptions.Image = Global.Caliber.My.Resources.DoubleNext_16x16
        Return item
    End Function

    Private Function CreateMenuItemOpenConfigurationForm(ByVal view As DevExpress.XtraGrid.Views.Grid.GridView, ByVal rowHandle As Integer) As DXMenuItem
        Dim item As DXMenuItem = New DXMenuItem("Edit Task", New EventHandler(AddressOf Me.OnConfigurationFormOpen))
        Dim job As ScheduledJob = CType(view.GetRow(rowHandle), ScheduledJob)
        item.Tag = job
        item.Enabled = True
        item.ImageOptions.Image = Global.Caliber.My.Resources.Edit_16x16
        Return item
    End Function

    Private Function CreateMenuItemDeleteTask(ByVal view As DevExpress.XtraGrid.Views.Grid.GridView, ByVal rowHandle As Integer) As DXMenuItem
        Dim item As DXMenuItem = New DXMenuItem("Delete Task", New EventHandler(AddressOf Me.OnTaskDelete))
        Dim job As ScheduledJob = CType(view.GetRow(rowHandle), ScheduledJob)
        item.Tag = job
        item.Enabled = True
        item.ImageOptions.Image = Global.Caliber.My.Resources.Delete_16x16
        Return item
    End Function

    ''' <summary>
    ''' Each menu handler ignores senders that aren't DXMenuItems and items with no job in their
    ''' Tag.
    ''' </summary>
    Private Sub OnTaskReset(ByVal sender As Object, ByVal e As EventArgs)
        Dim item As DXMenuItem = TryCast(sender, DXMenuItem)

        If item IsNot Nothing Then
            Dim job As ScheduledJob = TryCast(item.Tag, ScheduledJob)
            If job IsNot Nothing Then
                ResetTask(job)
            End If
        End If

    End Sub

    Private Sub OnConfigurationFormOpen(ByVal sender As Object, ByVal e As EventArgs)
        Dim item As DXMenuItem = TryCast(sender, DXMenuItem)

        If item IsNot Nothing Then
            Dim job As ScheduledJob = TryCast(item.Tag, ScheduledJob)
            If job IsNot Nothing Then
                Try
                    Me.OpenConfigurationForm(job)
                Catch ex As System.Exception
                    DevExpress.XtraEditors.XtraMessageBox.Show(ex.Message, "Error Configuring Task",
                                               MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Return
                End Try
            End If
        End If
    End Sub

    Private Sub OnTaskDelete(ByVal sender As Object, ByVal e As EventArgs)
        Dim item As DXMenuItem = TryCast(sender, DXMenuItem)

        If item IsNot Nothing Then
            Dim job As ScheduledJob = TryCast(item.Tag, ScheduledJob)
            If job IsNot Nothing Then
                DeleteTask(job)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Because this is an Async Sub, callers cannot await it or catch its failures, so every error,
    ''' including one from the awaited save, is handled here. Cancelling the input box returns
    ''' Nothing and leaves the job unchanged.
    ''' </summary>
    Private Async Sub ResetTask(ByVal job As ScheduledJob)
        Try
            Dim args As DevExpress.XtraEditors.XtraInputBoxArgs = New DevExpress.XtraEditors.XtraInputBoxArgs()
            args.Caption = "Run task immediately"
            args.Prompt = $"{job.Name} will run ASAP. Please select the start date for the task. The task will attempt to retrieve transactions from this date."
            args.DefaultButtonIndex = 0
            Dim textBox As New DevExpress.XtraEditors.DateEdit()
            textBox.Properties.CalendarView = DevExpress.XtraEditors.Repository.CalendarView.ClassicNew
            textBox.Properties.Mask.EditMask = "MM/dd/yyyy"
            ' The latest selectable date and the default are both yesterday: if today is the 10th,
            ' both are the 9th.
            textBox.Properties.MaxValue = Date.Now.Date.AddDays(-1)
            args.Editor = textBox
            args.DefaultResponse = Date.Now.Date.AddDays(-1)
            Dim result As Object = DevExpress.XtraEditors.XtraInputBox.Show(args)
            If result IsNot Nothing Then
                ' The grid's own ScheduledJob instance is changed in place before it is saved.
                job.StartDate = CType(result, Date)
                job.RunImmediately = True
                Await Me._taskAgent.SaveScheduledJobAsync(job)
                DevExpress.XtraEditors.XtraMessageBox.Show("The task has been re-queued and will run in the next 30 minutes.", "Task Queued Successfully", MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
        Catch ex As System.Exception
            DevExpress.XtraEditors.XtraMessageBox.Show(ex.Message, "Error Resetting Task",
                                                      MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return
        End Try
    End Sub

    ''' <summary>
    ''' The user must confirm before the soft delete. The reload goes through GetScheduledJobs,
    ''' which filters on IsDeleted, so the deleted job drops out of the grid.
    ''' </summary>
    Private Sub DeleteTask(ByVal job As ScheduledJob)
        Dim result As DialogResult = DevExpress.XtraEditors.XtraMessageBox.Show($"Are you sure you want to delete the {job.Name} task?", "Confirm Delete",
                                                                               MessageBoxButtons.YesNo, MessageBoxIcon.Question)
        If result = Windows.Forms.DialogResult.Yes Then
            Try
                Me._taskAgent.SoftDeleteScheduledJob(job.ScheduledJobId)

                JobsGridControl.DataSource = GetScheduledJobs()
                JobsGridControl.RefreshDataSource()
            Catch ex As System.Exception
                DevExpress.XtraEditors.XtraMessageBox.Show(ex.Message, "Error Deleting Task",
                                                           MessageBoxButtons.OK, MessageBoxIcon.Error)
                Return
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Enum.Parse matches member names, not descriptions. Any parse failure is turned into
    ''' NotImplementedException so callers show one consistent message.
    ''' </summary>
    Private Sub OpenConfigurationForm(ByVal job As Models.ScheduledJob)
        If job Is Nothing Then Throw New ArgumentNullException(NameOf(job))
        ' First check if the job type is implemented. Be warned that this does not work if the job type's display name and enum name are not the same 
        Dim jobType As TaskAgentJobType

        Try
            jobType = [Enum].Parse(GetType(TaskAgentJobType), job.JobType)
        Catch ex As Exception
            Throw New NotImplementedException($"Job type '{job.JobType}' is not implemented. Please contact Telmevia Support immediately.")
        End Try

        Me.OpenConfigurationForm(job.ScheduledJobId, jobType)
    End Sub

    ''' <summary>
    ''' Each listed type maps to its own configuration form, and every form receives the shared
    ''' client, the id and the type. Any other value throws before a form is created.
    ''' </summary>
    Private Sub OpenConfigurationForm(ByVal id As Integer, ByVal jobType As TaskAgentJobType)
        Dim form As frmTaskAgentJob

        Select Case jobType
            Case TaskAgentJobType.ApplicationOfPaymentsJob
                form = New frmTaskAgentPaymentsJob(Me._taskAgent, id, jobType)
            Case TaskAgentJobType.DownloadBankStatementJob
                form = New frmTaskAgentBankStatementJob(Me._taskAgent, id, jobType)
            Case TaskAgentJobType.ProcessLockboxTransactions
                form = New frmTaskAgentLockboxJob(Me._taskAgent, id, jobType)
            Case TaskAgentJobType.AutoRecJob
                form = New frmTaskAgentAutoRecJob(Me._taskAgent, id, jobType)
            Case TaskAgentJobType.GeneratePositivePayFileJob
                form = New frmTaskAgentPositivePayFileJob(Me._taskAgent, id, jobType)
            Case TaskAgentJobType.VeltalixJob
                form = New frmTaskAgentCsiJob(Me._taskAgent, id, jobType)
            Case TaskAgentJobType.GenerateValidationFileJob
                form = New frmTaskAgentValidationFileJob(Me._taskAgent, id, jobType)
            Case TaskAgentJobType.AvidJob
                form = New frmTaskAgentAvidJob(Me._taskAgent, id, jobType)
            Case TaskAgentJobType.CyratiaVendorPayJob
                form = New frmTaskAgentCYRATIAJob(Me._taskAgent, id, jobType)
            Case TaskAgentJobType.ChargeBacksJob
                form = New frmTaskAgentChargebacksJob(Me._taskAgent, id, jobType)
            Case Else
                Throw New NotImplementedException($"Job type '{CommonFunctions.GetEnumDescription(jobType)}' is not implemented. Please contact Telmevia Support immediately.")
        End Select

        If form IsNot Nothing Then
            form.StartPosition = FormStartPosition.CenterParent
            Try
                ' The grid is reloaded only when the dialog returns OK. The Finally disposes the
                ' form even if ShowDialog throws.
                If form.ShowDialog() = Windows.Forms.DialogResult.OK Then
                    JobsGridControl.DataSource = GetScheduledJobs()
                    JobsGridControl.RefreshDataSource()
                End If
            Finally
                form.Dispose()
            End Try
        End If

    End Sub

    ''' <summary>
    ''' The customer id comes from the management company setting for Caliber.Globals.DT, and the
    ''' service call is synchronous. Soft-deleted jobs are removed here, on the client side.
    ''' </summary>
    Private Function GetScheduledJobs() As List(Of Models.ScheduledJob)
        ' Get the list of tasks from the service 
        ' Retrieve the tasks configured for this customer 
        Dim mgmtCO = CommonFunctions.GetMgmtCoSetting(Caliber.Globals.DT)
        Dim jobs As List(Of Caliber.TaskAgent.Models.ScheduledJob) = Me._taskAgent.GetScheduledJobs(mgmtCO.CustomerId)

        Return jobs.Where(Function(x) x.IsDeleted = False).ToList()
    End Function

    ''' <summary>
    ''' Builds a grid criteria string from both lookups; a job with no cron expression counts as
    ''' Manual. "All", or any unlisted value, adds no clause. For example, Manual with Inactive
    ''' gives "[CronExpression] IS NULL AND [Status] = 'Inactive'".
    ''' </summary>
    Private Sub ApplyFilter()

        Dim statusFilterString As String = String.Empty
        Dim frequencyFilterString As String = String.Empty
        Dim combinedFilters As String = String.Empty

        If lueFrequencyFilter.EditValue IsNot Nothing Then
            Select Case lueFrequencyFilter.EditValue
                Case "Automated"
                    frequencyFilterString = "[CronExpression] IS NOT NULL"
                Case "Manual"
                    frequencyFilterString = "[CronExpression] IS NULL"
            End Select
        End If

        If lueStatusFilter.EditValue IsNot Nothing Then
            If lueStatusFilter.EditValue <> "All" Then
                statusFilterString = String.Format("[Status] = '{0}'", lueStatusFilter.EditValue)
            End If
        End If

        If frequencyFilterString <> String.Empty And statusFilterString <> String.Empty Then
            combinedFilters = $"{frequencyFilterString} AND {statusFilterString}"
        Else
            ' When only one clause is set, that clause is used. When neither is set, the result is
            ' an empty string, which clears the filter.
            combinedFilters = If(frequencyFilterString = String.Empty, statusFilterString, frequencyFilterString)
        End If


        Me.JobsGridView.ActiveFilterString = combinedFilters

    End Sub

    ''' <summary>
    ''' A cached list is returned when present; otherwise page 1 of 10 items is fetched and cached.
    ''' On failure Nothing is returned and nothing is cached, so the next call tries again.
    ''' </summary>
    Private Function GetHistory(job As ScheduledJob) As List(Of JobHistoryItem)
        If job Is Nothing Then Return Nothing

        If Me._jobHistories.ContainsKey(job.ScheduledJobId) Then
            Return Me._jobHistories.Item(job.ScheduledJobId)
        Else
            Dim parameters = New PagingParameters() With {.PageNumber = 1, .PageSize = 10}
            Try
                Dim results As PagedList(Of JobHistoryItem) = Me._taskAgent.GetPagedJobHistory(job.ScheduledJobId, parameters)

                Me._jobHistories.Add(job.ScheduledJobId, results.Items)
                Return results.Items
            Catch ex As Exception
                Return Nothing
            End Try
        End If
    End Function

    ''' <summary>
    ''' The rate is the share of successful items among the fetched history (at most 10), times 100.
    ''' It is rounded to two places by formatting and parsing back: 2 successes of 3 give 66.666…
    ''' and then 66.67.
    ''' </summary>
    Private Function CalculateSuccessRate(job As ScheduledJob) As Decimal

        If job Is Nothing Then Return "Error"

        Dim successRate As Decimal = 0.00
        Dim history As List(Of JobHistoryItem) = Me.GetHistory(job)
        Try
            Dim successes As Integer = 0
            ' With no history the rate stays 0. That value is not Nothing, so the History column
            ' shows "0.00%" rather than "None".
            If history IsNot Nothing AndAlso history.Any Then
                successes = history.Where(Function(x) x.IsSuccess).Count
                successRate = successes / history.Count * 100
            End If
        Catch ex As Exception
            successRate = 0
        End Try

        Return Convert.ToDecimal(successRate.ToString("F2"))
    End Function

    Private Sub SortToolStripItemCollection(coll As ToolStripItemCollection)
        ' The items are copied first because clearing the collection would otherwise lose them.
        ' They are re-added in the order the comparer gives.
        Dim arrLst As ArrayList = New ArrayList(coll)
        arrLst.Sort(New ToolStripItemComparer())
        coll.Clear()
        For Each _item As ToolStripItem In arrLst
            coll.Add(_item)
        Next
    End Sub


    ''' <summary>
    ''' Veltalix and Avid types are offered only when the management company settings allow them;
    ''' every other type is always allowed. This gates only the New menu, not existing jobs in the
    ''' grid.
    ''' </summary>
    Private Function IsJobTypeAllowed(ByVal jobType As TaskAgentJobType) As Boolean
        ' The management company flags are read when this is called, which is when Load builds the
        ' New menu.
        If jobType = TaskAgentJobType.VeltalixJob Then
            Return gMgmtCO.AllowVeltalixPayAutomation
        ElseIf jobType = TaskAgentJobType.AvidJob Then
            Return gMgmtCO.AllowAvidPayAutomation
        Else
            Return True
        End If
    End Function

#End Region


End Class
End Namespace
