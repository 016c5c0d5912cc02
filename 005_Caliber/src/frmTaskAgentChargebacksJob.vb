' Edits a scheduled chargebacks job on a base form that supplies TaskAgentClient, Job, JobType and
' DT. On load, the form fills two lookups and binds both two-way to the first job configuration's
' FileTransfer. The provider lookup lists providers whose ProviderJobs include this form's job
' type, and the template lookup lists the banks from DT. On save, the form validates the provider
' choice and, for provider 5, creates and stores a third-party credential once before the base
' save runs.
Imports System.ComponentModel
Imports Caliber.TaskAgent
Imports Caliber.TaskAgent.Models
Imports Common_Objects

Public Class frmTaskAgentChargebacksJob

    Private _providers As IEnumerable(Of BankService)

    Public Sub New(taskAgentClient As TaskAgentClient, scheduledJobId As Integer, jobType As TaskAgentJobType)
        MyBase.New(taskAgentClient, scheduledJobId, jobType, False)

        InitializeComponent()
        Icon = Favicon

    End Sub

    Private Sub frmTaskAgentChargebacksJob_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        ' The null-conditional yields Nothing when ProviderJobs is missing, and If(..., False)
        ' turns that into exclusion; the query is lazy, so each later enumeration reruns the
        ' filter.
        _providers = TaskAgentClient.GetBankServicesLookup().Where(Function(x) If(x.ProviderJobs?.Select(Function(p) p.JobType).Contains(Me.JobType.ToString()), False))
        ' ToDictionary throws if two providers share a BankId.
        lueBankProviders.Properties.DataSource = _providers.ToDictionary(Function(x) x.BankId, Function(y) y.DisplayName)
        ' Setting DropDownRows to the item count lets the whole list show without scrolling.
        lueBankProviders.Properties.DropDownRows = _providers.Count()

        Dim banks = Common_Objects.CommonFunctions.GetBanks(DT)
        lueBankTemplates.Properties.DataSource = banks.ToDictionary(Function(x) x.BankID, Function(y) y.Name)
        lueBankTemplates.Properties.DropDownRows = banks.Count()


        ' Creating FileTransfer here lets the BankId lookup and both bindings below dereference
        ' it.
        If Job.JobConfigurations.ElementAtOrDefault(0)?.FileTransfer Is Nothing Then
            Job.JobConfigurations.ElementAtOrDefault(0).FileTransfer = New FileTransferConfig
            Job.JobConfigurations.ElementAtOrDefault(0).FileTransfer.Url = ""
        End If

        ' The stored BankId is preselected only if it is among the filtered providers; otherwise
        ' the lookup stays empty and validation demands a choice.
        If _providers.FirstOrDefault(Function(p) p.BankId = Job.JobConfigurations.ElementAtOrDefault(0).FileTransfer.BankId) IsNot Nothing Then
            lueBankProviders.EditValue = Job.JobConfigurations.ElementAtOrDefault(0).FileTransfer.BankId
        End If

        'FileTransfer can't be null at this point
        lueBankTemplates.DataBindings.Add(New Binding("EditValue", Job.JobConfigurations.ElementAtOrDefault(0).FileTransfer, "CustomerBankId", True, DataSourceUpdateMode.OnPropertyChanged))
        ' OnPropertyChanged writes each selection straight into FileTransfer, so the base save
        ' sees it without further copying.
        lueBankProviders.DataBindings.Add(New Binding("EditValue", Job.JobConfigurations.ElementAtOrDefault(0).FileTransfer, "BankId", True, DataSourceUpdateMode.OnPropertyChanged))
    End Sub

    Protected Overrides Function IsTaskValid() As Boolean
        ' Marking the editor modified makes DoValidate raise Validating even if the user never
        ' touched it.
        lueBankProviders.IsModified = True
        ' And, unlike AndAlso, still runs DoValidate when base validation fails, so the provider
        ' error text appears too.
        Return MyBase.IsTaskValid() And lueBankProviders.DoValidate()
    End Function
    Protected Overrides Sub btnSave_Click(sender As Object, e As EventArgs)
        If Not IsTaskValid() Then
            DevExpress.XtraEditors.XtraMessageBox.Show("Please correct the highlighted values.", "Save Cancelled", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If

        If lueBankProviders.EditValue = 5 Then
            Dim credential As ThirdPartyCredential
            ' A credential is saved only while no id is stored, so repeated saves reuse the first
            ' credential.
            If Not Job.JobConfigurations.ElementAtOrDefault(0).ThirdPartyCredentialId.HasValue Then
                Dim bank = GetBank(CInt(lueBankProviders.EditValue), DT)
                Dim integrationPartner = GetIntegrationPartner(3)
                ' This client uses the integration partner's BaseUrl and Token, not the form's
                ' TaskAgentClient.
                Dim client = New TaskAgent.TaskAgentClient(integrationPartner.BaseUrl, integrationPartner.Token)
                Dim mgmtCo = GetMgmtCoSetting(DT)
                Dim newCredential = New ThirdPartyCredential() With {.CustomerId = mgmtCo.CustomerId, .ManagementCompanyIdentifier = bank.MgmtCoID, .ApiKey = "", .Username = bank.PPBIAPICode, .Password = bank.PPBIPWD}
                credential = client.SaveCredential(newCredential)
                ' The new id goes onto the configuration before the base save persists the job.
                Job.JobConfigurations.ElementAtOrDefault(0).ThirdPartyCredentialId = credential.ThirdPartyCredentialId

            End If
        End If
        MyBase.btnSave_Click(sender, e)

    End Sub

    Private Sub lueBankProviders_EditValueChanged(sender As Object, e As EventArgs) Handles lueBankProviders.EditValueChanged
        Dim lue = TryCast(sender, DevExpress.XtraEditors.LookUpEdit)
        If lue IsNot Nothing AndAlso lue.EditValue = 12 Then
            'Set sensible Default times and ensure day of month is enabled as a pre-selected day.
            cboIntervalTypes.EditValue = TaskIntervals.Monthly
            ' This is 1:00 AM on today's date.
            timeEditSchedule.EditValue = New DateTime(DateTime.Now.Year, DateTime.Now.Month, DateTime.Now.Day, 1, 0, 0)
            lueDaysOfMonth.EditValue = 1
            lueDaysOfMonth.Enabled = True
        End If
    End Sub

    Private Sub lueBankProviders_Validating(sender As Object, e As CancelEventArgs) Handles lueBankProviders.Validating
        Dim lue = TryCast(sender, DevExpress.XtraEditors.LookUpEdit)

        If lue Is Nothing Then
            e.Cancel = True
            Exit Sub
        End If

        ' The error text is set before the checks so any cancel shows it, and it is cleared only
        ' when every check passes.
        lue.ErrorText = "You must select a provider."

        If lue.EditValue Is Nothing Then
            e.Cancel = True
            Exit Sub
        End If

        If IsDBNull(lue.EditValue) Then
            e.Cancel = True
            Exit Sub
        End If

        ' Zero counts as no selection, just like Nothing and DBNull.
        If lue.EditValue = 0 Then
            e.Cancel = True
            Exit Sub
        End If

        lue.ErrorText = ""
    End Sub


End Class
