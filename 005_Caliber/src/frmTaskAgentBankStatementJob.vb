' Edits a scheduled bank-statement download job on top of the inherited file-transfer job form. On
' load it fills the provider lookup with bank services that list this job type, and binds the
' chosen BankId to the first job configuration's file-transfer settings. When an existing job's
' bank is not among those providers, it warns the user and cancels the dialog. Picking a provider
' hides the SFTP groups for some bank IDs and presets the schedule for one of them. Saving checks
' the lookup together with the base form's checks before the base save runs.
Imports Caliber.TaskAgent
Imports Caliber.TaskAgent.Models
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Repository

Public Partial Class frmTaskAgentBankStatementJob
    Inherits frmTaskAgentFileTransferJob

    Private _providers As IEnumerable(Of BankService)

    Public Sub New(taskAgentClient As TaskAgentClient, scheduledJobId As Integer, jobType As TaskAgentJobType)
        MyBase.New(taskAgentClient, scheduledJobId, jobType, False)
        InitializeComponent()
        Icon = SharedObjects.Globals.Favicon
    End Sub

    Private Sub frmTaskAgentBankStatementJob_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        ' A service whose ProviderJobs is Nothing makes the null-conditional chain return Nothing,
        ' which If turns into False, so that service is left out instead of throwing.
        _providers = TaskAgentClient.GetBankServicesLookup().Where(Function(x) If(x.ProviderJobs?.Select(Function(p) p.JobType).Contains(JobType.ToString()), False))
        ' BankId is the key, so two services with the same BankId would make ToDictionary throw.
        lueBankProviders.Properties.DataSource = _providers.ToDictionary(Function(x) x.BankId, Function(y) y.DisplayName)
        lueBankProviders.Properties.DropDownRows = _providers.Count
        lueBankProviders.DataBindings.Add(New Binding("EditValue", Job.JobConfigurations(0).FileTransfer, "BankId", True, DataSourceUpdateMode.OnPropertyChanged))

        If Job.ScheduledJobId <> Nothing And Job.JobConfigurations(0) IsNot Nothing Then
            If Not (_providers.Any(Function(x) x.BankId = Job.JobConfigurations(0).FileTransfer.BankId)) Then
                XtraMessageBox.Show($"Unable to load the provider for downloading bank statements. Please contact Caliber Support immediately.", "Error Loading Provider", MessageBoxButtons.OK, MessageBoxIcon.Error)
                DialogResult = DialogResult.Cancel
            End If
        End If
    End Sub

    Protected Overrides Function IsTaskValid() As Boolean
        ' Flagging the editor as modified makes DoValidate raise Validating even when the user
        ' never touched the lookup.
        lueBankProviders.IsModified = True
        ' And, unlike AndAlso, runs both sides, so the lookup is still checked and highlighted
        ' when the base checks fail.
        Return MyBase.IsTaskValid And lueBankProviders.DoValidate()
    End Function

    Protected Overrides Sub btnSave_Click(sender As Object, e As EventArgs)
        ' For bank ID 9 the host box gets fixed text before validation; any other selection keeps
        ' what was typed.
        txtHostName.Text = If(lueBankProviders.EditValue <> 9, txtHostName.Text, "Webster Integration")
        If Not IsTaskValid() Then
            XtraMessageBox.Show("Please correct the highlighted values.", "Save Cancelled", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return
        End If
        MyBase.btnSave_Click(sender, e)
    End Sub

    Private Sub lueBankProviders_EditValueChanged(sender As Object, e As EventArgs) Handles lueBankProviders.EditValueChanged
        Dim providerLookup As LookUpEdit = TryCast(sender, LookUpEdit)
        If providerLookup IsNot Nothing Then
            Dim unsupportedSftpProvidersIds As Integer() = {
                9,
                12,
                13,
                14,
                17
                }
            ' Bank IDs in this list hide both SFTP groups; any other value shows them.
            grpboxSftpConfiguration.Visible = Not unsupportedSftpProvidersIds.Contains(providerLookup.EditValue)
            grpbxSftpExtraConfig.Visible = Not unsupportedSftpProvidersIds.Contains(providerLookup.EditValue)
            ' Bank ID 12 presets a daily run at 01:00 with day-of-month 1 enabled, and the user
            ' can still change these afterwards.
            If providerLookup.EditValue = 12 Then
                cboIntervalTypes.EditValue = TaskIntervals.Daily
                timeEditSchedule.EditValue = New DateTime(Date.Now.Year, Date.Now.Month, Date.Now.Day, 1, 0, 0)
                lueDaysOfMonth.EditValue = 1
                lueDaysOfMonth.Enabled = True
            End If
        End If
    End Sub

    Private Sub lueBankProviders_Validating(sender As Object, e As ComponentModel.CancelEventArgs) Handles lueBankProviders.Validating
        Dim validateModel As LookUpEdit = TryCast(sender, LookUpEdit)

        If validateModel Is Nothing Then
            e.Cancel = True
            Return
        End If

        ' The error text is set first so every cancel path below shows it, and it is cleared only
        ' after Nothing, DBNull and 0 have all been ruled out.
        validateModel.ErrorText = "You must select a provider."

        If validateModel.EditValue Is Nothing Then
            e.Cancel = True
            Return
        End If

        If IsDBNull(validateModel.EditValue) Then
            e.Cancel = True
            Return
        End If

        If validateModel.EditValue = 0 Then
            e.Cancel = True
            Return
        End If

        validateModel.ErrorText = ""

    End Sub
End Class
