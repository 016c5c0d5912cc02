' A dialog for editing a scheduled positive-pay file job, built on the file-transfer job form. On
' load it narrows the bank services to those offering this job type and fills the provider,
' exchange-type, file-template and bank lookups. It picks the exchange type from the saved
' configuration, then binds provider, template, bank and naming convention to the first job
' configuration's FileTransfer. Changing the exchange type re-filters providers, and changing the
' provider shows or hides credential and SFTP controls by bank id. Save checks the three lookups
' together with the base validation before handing off to the base save.
Imports System.ComponentModel
Imports Caliber.Base
Imports Caliber.TaskAgent
Imports Caliber.TaskAgent.Models
Imports Caliber.Windows
Imports Common_Objects
Imports DevExpress.XtraEditors
Imports SharedObjects

Public Class frmTaskAgentPositivePayFileJob
    Inherits frmTaskAgentFileTransferJob

    ''' <summary>
    ''' Set in Load and reused by the change handlers. It is a lazy Where over a list fetched once,
    ''' so each Count, Any or ToDictionary runs the filter again.
    ''' </summary>
    Private _providers As IEnumerable(Of BankService)

    ''' <summary>
    ''' BankId values compared with the provider lookup's EditValue to decide which controls apply
    ''' to each provider.
    ''' </summary>
    Private Const ProviderSmartstreet As Integer = 4
    Private Const ProviderTruist As Integer = 7
    Private Const ProviderAxos As Integer = 8
    Private Const ProviderWebster As Integer = 9
    Private Const ProviderBankUnited As Integer = 10
    Private Const ProviderSouthstate As Integer = 13
    Private Const ProviderEnterprise As Integer = 14

    ''' <summary>
    ''' Only sets up the designer controls and icon; no client or job is passed to the base form.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
        Icon = SharedObjects.Globals.Favicon
    End Sub
    Public Sub New(taskAgentClient As TaskAgentClient, scheduledJobId As Integer, jobType As TaskAgentJobType)
        ' Forwards the client, job id and job type to the base form, which supplies the
        ' TaskAgentClient, Job and JobType members used throughout this class.
        MyBase.New(taskAgentClient, scheduledJobId, jobType, True)
        InitializeComponent()
        Icon = SharedObjects.Globals.Favicon
    End Sub

    Private Sub frmTaskAgentPositivePayFileJob_Load(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Load
        ' A service whose ProviderJobs is Nothing yields Nothing from the ?. chain, and If turns
        ' that into False, so it is dropped from the list.
        _providers = TaskAgentClient.GetBankServicesLookup.Where(
             Function(x) If(x.ProviderJobs?.Select(Function(p) p.JobType).Contains(JobType.ToString()), False))

        ' Load bank providers in the bank provider drop down, displaying bank name and returning bank Id
        lueBankProviders.Properties.DataSource = _providers.ToDictionary(Function(x) x.BankId, Function(y) y.DisplayName)
        ' Sizing the drop-down to the item count shows every provider without scrolling.
        lueBankProviders.Properties.DropDownRows = _providers.Count()

        ' Load drop down for data exchange type (File Transfer or API)
        Dim exchangeType = [Enum].GetValues(GetType(DataExchangeTypes)).Cast(Of DataExchangeTypes). _
            ToDictionary(Function(x) x, Function(y) y.ToString())
        lueDataExchangeType.Properties.DataSource = exchangeType
        lueDataExchangeType.Properties.ValueMember = "Key"
        lueDataExchangeType.Properties.DisplayMember = "Value"
        lueDataExchangeType.Properties.DropDownRows = exchangeType.Count

        ' The async call runs on the thread pool and is waited on there, so Wait does not block a
        ' continuation that needs the UI thread.
        Dim fileFtemplatesTask = Task.Run(Function() TaskAgentClient.GetFileTemplatesAsync)
        fileFtemplatesTask.Wait()
        Dim fileTemplates = fileFtemplatesTask.Result.Where(Function(x) x.TemplateTypeId = 4)

        lueFileTemplates.Properties.DataSource = fileTemplates.ToDictionary(Function(x) x.FileTemplateId, Function(y) y.DisplayName)
        lueFileTemplates.Properties.DropDownRows = fileTemplates.Count
        ' The template lookup is hidden but stays bound and validated. A new job with a single
        ' template still gets that template selected below.
        lueFileTemplates.Visible = False
        lblFileTemplates.Text = "Bank"

        Dim banks = CommonFunctions.GetBanks(Globals.DT)
        lueBankTemplates.Properties.DataSource = banks.ToDictionary(Function(x) x.BankID, Function(y) y.Name)
        lueBankTemplates.Properties.DropDownRows = banks.Count

        ' A saved BankId of 0 means no provider has been chosen yet, so the form starts in SFTP
        ' mode.
        If Job.JobConfigurations.ElementAtOrDefault(0)?.FileTransfer?.BankId = 0 Then
            lueDataExchangeType.EditValue = DataExchangeTypes.Sftp
        Else
            ' A saved provider that is not among the filtered services leaves the exchange type
            ' unset; the check at the end of Load reports that case.
            Dim bank = _providers.FirstOrDefault(Function(p) p.BankId = Job.JobConfigurations.ElementAtOrDefault(0).FileTransfer.BankId)
            If bank IsNot Nothing Then
                Dim providerJob = bank.ProviderJobs.FirstOrDefault
                If providerJob IsNot Nothing Then
                    ' For a configuration named "Positive Pay File", the exchange type comes from
                    ' the provider's GeneratePositivePayFileJob entry; any other name uses the
                    ' provider's first job.
                    If Job.JobConfigurations.ElementAtOrDefault(0).JobName = "Positive Pay File" Then
                        Dim jobQuery = bank.ProviderJobs.Where(
                        Function(x) x.JobType = TaskAgentJobType.GeneratePositivePayFileJob.ToString())
                        If jobQuery IsNot Nothing Then
                            lueDataExchangeType.EditValue = jobQuery.FirstOrDefault.DataExchangeType
                        End If
                    Else
                        lueDataExchangeType.EditValue = providerJob.DataExchangeType
                    End If
                End If
            End If
        End If
        ' These bindings are added after the exchange type is set, so its change handler has
        ' already narrowed the provider list before the saved BankId is pushed in.
        ' OnPropertyChanged writes each edit back to FileTransfer at once.
        lueBankProviders.DataBindings.Add(New Binding("EditValue", Job.JobConfigurations.ElementAtOrDefault(0).FileTransfer, "BankId", True, DataSourceUpdateMode.OnPropertyChanged))
        lueFileTemplates.DataBindings.Add(New Binding("EditValue", Job.JobConfigurations.ElementAtOrDefault(0).FileTransfer, "FileTemplateId", True, DataSourceUpdateMode.OnPropertyChanged))
        lueBankTemplates.DataBindings.Add(New Binding("EditValue", Job.JobConfigurations.ElementAtOrDefault(0).FileTransfer, "CustomerBankId", True, DataSourceUpdateMode.OnPropertyChanged))
        lblNamingConvention.DataBindings.Add(New Binding("Text", Job.JobConfigurations.ElementAtOrDefault(0).FileTransfer, "NamingConvention", True, DataSourceUpdateMode.OnPropertyChanged))

        ' With no saved naming convention, the label shows the default dated pattern in place of
        ' the empty bound value.
        If Job.JobConfigurations.ElementAtOrDefault(0).FileTransfer.NamingConvention Is Nothing Then
            lblNamingConvention.Text = "PP_[YYYY]_[MM]_[DD].txt"
        End If

        ' assign first provider if it is a new template and only 1 option
        If Job.ScheduledJobId = 0 Then
            ' ScheduledJobId 0 marks a new job. A single choice is preselected, and through the
            ' bindings it is written into FileTransfer.
            If _providers.Count = 1 Then
                lueBankProviders.EditValue = _providers.First.BankId
            End If

            If fileTemplates.Count = 1 Then
                lueFileTemplates.EditValue = fileTemplates.First.FileTemplateId
            End If
        End If

        ' For an existing job, a saved provider that no longer offers this job type cannot be
        ' edited. Setting DialogResult closes the modally shown form with Cancel.
        If Not Job.ScheduledJobId = 0 And Job.JobConfigurations.ElementAtOrDefault(0) IsNot Nothing Then
            If Not _providers.Any(Function(x) x.BankId = Job.JobConfigurations.ElementAtOrDefault(0).FileTransfer.BankId) Then
                XtraMessageBox.Show("Unable to load the provider for positive pay. " &
                                    "Please contact Caliber Support immediately.",
                                    "Error Loading Provider", MessageBoxButtons.OK, MessageBoxIcon.Error)
                DialogResult = DialogResult.Cancel
            End If
        End If
    End Sub

    Protected Overrides Sub btnSave_Click(sender As Object, e As EventArgs)
        ' For Bank United the host box is overwritten with a fixed name before validation and the
        ' base save; other providers keep the typed host.
        txtHostName.Text = If(lueBankProviders.EditValue = ProviderBankUnited, "Bank United, NA Integration", txtHostName.Text)
        ' The base save is reached only when every lookup and the base checks pass.
        If Not IsTaskValid() Then
            XtraMessageBox.Show("Please correct the highlighted values.", "Save Cancelled", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return
        End If
        MyBase.btnSave_Click(sender, e)
    End Sub

    Private Sub lueDataExchangeType_EditValueChanged(sender As Object, e As EventArgs) Handles lueDataExchangeType.EditValueChanged
        Dim cb = TryCast(sender, LookUpEdit)
        If cb IsNot Nothing Then
            ' ProviderJobs cannot be Nothing here because Load's filter dropped such services. For
            ' example, choosing Api keeps only providers with an Api job of this form's type.
            Dim providers = _providers. _
                Where(Function(x) x.ProviderJobs.Any(Function(y) y.DataExchangeType = cb.EditValue And y.JobType = JobType.ToString)). _
                ToDictionary(Function(x) x.BankId, Function(y) y.DisplayName)
            lueBankProviders.Properties.DataSource = providers
            lueBankProviders.Properties.DropDownRows = providers.Count
            lueBankTemplates.Visible = True
            ' SFTP clears the host for the user to type and shows the login and extra settings.
            ' API fills a fixed host label. A later provider change re-applies the per-provider
            ' visibility.
            If cb.EditValue = DataExchangeTypes.Sftp Then
                grpbxSftpExtraConfig.Visible = True
                btnTruistCreds.Visible = False
                ShowloginControls(True)
                txtHostName.Text = String.Empty
            Else
                grpbxSftpExtraConfig.Visible = False
                txtHostName.Text = "API Integration"
            End If
        End If
    End Sub

    Private Sub lueBankProviders_EditValueChanged(sender As Object, e As EventArgs) Handles lueBankProviders.EditValueChanged
        Dim cb = TryCast(sender, LookUpEdit)
        If cb IsNot Nothing Then
            ' CType turns a Nothing EditValue into 0, which matches no provider constant, so every
            ' control is shown.
            Dim id = CType(cb.EditValue, Integer)
            btnTruistCreds.Visible = (id = ProviderTruist)
            ' For example, Truist (7) hides the login fields but shows its credentials button,
            ' both SFTP groups, an enabled password box and the naming convention.
            ShowloginControls(Not {ProviderTruist, ProviderSouthstate, ProviderEnterprise}.Contains(id))
            grpboxSftpConfiguration.Visible = Not {ProviderAxos, ProviderSouthstate, ProviderEnterprise}.Contains(id)
            grpbxSftpExtraConfig.Visible = Not {ProviderAxos, ProviderBankUnited, ProviderSouthstate, ProviderEnterprise, ProviderSmartstreet}.Contains(id)

            txtPassword.Enabled = Not {ProviderWebster, ProviderBankUnited, ProviderSouthstate, ProviderEnterprise}.Contains(id)

            btnNamingConvention.Visible = Not {ProviderSmartstreet, ProviderSouthstate, ProviderEnterprise, ProviderSmartstreet}.Contains(id)
            lblNamingConvention.Visible = btnNamingConvention.Visible
        End If
    End Sub

    Private Sub lueBankTemplates_EditValueChanged(sender As Object, e As EventArgs) Handles lueBankTemplates.EditValueChanged
        Dim cb = TryCast(sender, LookUpEdit)
        ' A blank selection returns early so GetBank is never called without an id.
        If cb Is Nothing OrElse cb.EditValue Is Nothing OrElse String.IsNullOrEmpty(cb.EditValue.ToString) Then Return
        Dim bank = CommonFunctions.GetBank(CInt(cb.EditValue), Globals.DT)

        ' If the bank has credentials to login to FTP then load then for auto-fill
        If bank.TaskAgentCredentialID > 0 Then
            ' The bank's stored task-agent credential is looked up to obtain the third-party
            ' credential id kept on the configuration.
            Dim credential = TaskAgentClient.GetCredential(bank.TaskAgentCredentialID)
            Job.JobConfigurations.ElementAtOrDefault(0).ThirdPartyCredentialId = credential.ThirdPartyCredentialId
        ElseIf cb.OldEditValue IsNot Nothing Then
            ' Switched to a bank without credentials: the earlier bank's are dropped.
            Job.JobConfigurations.ElementAtOrDefault(0).ThirdPartyCredentialId = Nothing
        End If
    End Sub

    ''' <summary>
    ''' Username and password labels and boxes are always shown or hidden together.
    ''' </summary>
    Private Sub ShowloginControls(show As Boolean)
        lblUsername.Visible = show
        txtUsername.Visible = show
        lblPassword.Visible = show
        txtPassword.Visible = show
    End Sub

    Private Sub lueBankProviders_Validating(sender As Object, e As CancelEventArgs) Handles lueBankProviders.Validating
        Dim cb = TryCast(sender, LookUpEdit)
        If cb Is Nothing Then
            e.Cancel = True
            Return
        End If
        ' The error text is set before the checks so any rejection displays it; it is cleared only
        ' once all the checks pass.
        cb.ErrorText = "You must select a provider."
        If cb.EditValue Is Nothing Then
            e.Cancel = True
            Return
        End If
        ' Nothing and DBNull are rejected before the numeric comparison, so an empty selection
        ' never reaches the comparison with 0.
        If IsDBNull(cb.EditValue) Then
            e.Cancel = True
            Return
        End If
        If cb.EditValue = 0 Then
            e.Cancel = True
            Return
        End If
        cb.ErrorText = String.Empty
    End Sub

    Protected Overrides Function IsTaskValid() As Boolean
        ' Marking each editor modified makes DoValidate re-check it even when the user never
        ' touched it. The non-short-circuit And runs all validators, so every failing field shows
        ' its error at once.
        lueBankProviders.IsModified = True
        lueFileTemplates.IsModified = True
        lueBankTemplates.IsModified = True
        Return MyBase.IsTaskValid() And lueBankProviders.DoValidate _
        And lueFileTemplates.DoValidate _
        And lueBankTemplates.DoValidate
    End Function

    Private Sub btnTruistCreds_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnTruistCreds.Click
        Try
            ' Uses the bank chosen in the bank lookup, not the provider. A blank selection makes
            ' CInt throw, and that error is caught and shown below like any other.
            Dim bank = CommonFunctions.GetBank(CInt(lueBankTemplates.EditValue), Globals.DT)
            Using frmTruistBank = New frmTruistBankSettings(CStr(bank.IntegrationPartnerID))
                frmTruistBank.ShowDialog()
            End Using

        Catch ex As Exception
            XtraMessageBox.Show(ex.Message, "Truist Bank Settings", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub

    Private Sub btnNamingConvention_Click(sender As Object, e As EventArgs) Handles btnNamingConvention.Click
        ' The example pattern is passed to the help dialog. The name it returns goes into the
        ' label, whose binding writes it to NamingConvention; a Nothing result keeps the previous
        ' name.
        Using namingConvention As New frmNamingConventionHelp("PP_YYYY_MM_DD.txt")
            If namingConvention.ShowDialog() = DialogResult.OK Then
                If namingConvention.FileName Is Nothing Then
                    XtraMessageBox.Show("Please insert a correct naming format", "Invalid Naming Convention", MessageBoxButtons.OK,
                                        MessageBoxIcon.Error)
                    Return
                End If
                lblNamingConvention.Text = namingConvention.FileName
            End If
        End Using
    End Sub

    Private Sub lueFileTemplates_Validating(sender As Object, e As CancelEventArgs) Handles lueFileTemplates.Validating
        Dim cb = TryCast(sender, LookUpEdit)
        If cb Is Nothing Then
            e.Cancel = True
            Return
        End If
        ' Same checks as the provider lookup, applied to the file template with its own message.
        cb.ErrorText = "You must select a file format."
        If cb.EditValue Is Nothing Then
            e.Cancel = True
            Return
        End If
        If IsDBNull(cb.EditValue) Then
            e.Cancel = True
            Return
        End If
        If cb.EditValue = 0 Then
            e.Cancel = True
            Return
        End If
        cb.ErrorText = String.Empty
    End Sub

    Private Sub lueBankTemplates_Validating(sender As Object, e As CancelEventArgs) Handles lueBankTemplates.Validating
        Dim cb = TryCast(sender, LookUpEdit)
        If cb Is Nothing Then
            e.Cancel = True
            Return
        End If
        cb.ErrorText = "You must select a bank format."

        ' A bank must be chosen only for API exchange; in SFTP mode any value passes and the error
        ' is cleared.
        If lueDataExchangeType.EditValue = DataExchangeTypes.Api Then
            If cb.EditValue Is Nothing Then
                e.Cancel = True
                Return
            End If
            If IsDBNull(cb.EditValue) Then
                e.Cancel = True
                Return
            End If
            If cb.EditValue = 0 Then
                e.Cancel = True
                Return
            End If
        End If

        cb.ErrorText = String.Empty
    End Sub
End Class
