' Edits a scheduled task-agent job whose first configuration's FileTransfer holds the provider
' (BankId), the file format (FileTemplateId) and the customer bank format (CustomerBankId). Load
' fills the lookup editors, picks the data exchange type and then binds the editors to
' FileTransfer. Changes to the exchange type or provider repopulate the provider list and show or
' hide the SFTP and login controls. Saving validates every lookup first, and for BANK_UNITED_ID it
' also checks credentials before handing off to the base form's save.
Imports Common_Objects

Public Class frmTaskAgentAutoRecJob : Inherits Caliber.frmTaskAgentFileTransferJob
    ''' <summary>
    ''' Filled in Load with the providers that offer the current job type, and reused by the
    ''' handlers. The Where is deferred, so each Count, Any or FirstOrDefault reruns the filter.
    ''' </summary>
    Private _providers As IEnumerable(Of TaskAgent.Models.BankService)
    ''' <summary>
    ''' Bank ids compared against the provider editor's value in the save, visibility and credential
    ''' logic.
    ''' </summary>
    Private Const BANK_UNITED_ID As Integer = 10
    Private Const SMARTSTREET_ID As Integer = 4
    Private Const NORTHRIM_ID As Integer = 18

    Sub New()
        InitializeComponent()
        Icon = SharedObjects.Globals.Favicon
    End Sub

    Sub New(taskAgentClient As TaskAgent.TaskAgentClient, scheduledJobId As Integer, jobType As TaskAgentJobType)
        ' The base form receives the client, job id and job type before this form's own components
        ' are created.
        MyBase.New(taskAgentClient, scheduledJobId, jobType, True)
        InitializeComponent()
        Icon = SharedObjects.Globals.Favicon
    End Sub

    Private Sub frmTaskAgentAutoRecJob_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        '' This filters the providers based on the current job type.

        _providers = TaskAgentClient.GetBankServicesLookup(). _
                      Where(Function(x)
                                ' When ProviderJobs is Nothing, the ?. chain yields Nothing
                                ' instead of a Boolean.
                                Dim filter As Boolean? = x.ProviderJobs?.Select(Function(p) p.JobType).Contains(JobType.ToString())
                                ' Turns that Nothing into False, so a provider with no
                                ' ProviderJobs is dropped. A provider whose jobs include the
                                ' current JobType name gives True.
                                filter = If(x.ProviderJobs IsNot Nothing, filter, False)
                                Return filter
                            End Function)
        ' Keyed by BankId, so a duplicate BankId makes ToDictionary throw. DropDownRows equal to
        ' the count lists every provider without scrolling.
        lueBankProviders.Properties.DataSource = _providers.ToDictionary(Function(x) x.BankId, Function(x) x.DisplayName)
        lueBankProviders.Properties.DropDownRows = _providers.Count()

        ' Every enum member becomes a Key/Value pair of the value and its name, which the
        ' ValueMember and DisplayMember below rely on.
        Dim values As IEnumerable(Of TaskAgent.Models.DataExchangeTypes) = [Enum].GetValues(GetType(TaskAgent.Models.DataExchangeTypes)).Cast(Of TaskAgent.Models.DataExchangeTypes)()
        Dim dictionary As Dictionary(Of TaskAgent.Models.DataExchangeTypes, String) = values.ToDictionary(Function(x) x, Function(y) y.ToString())
        Dim fileTemplates As IEnumerable(Of TaskAgent.Models.FileTemplate)
        Dim bankNames As List(Of Bank)

        lueDataExchangeType.Properties.DataSource = dictionary
        lueDataExchangeType.Properties.ValueMember = "Key"
        lueDataExchangeType.Properties.DisplayMember = "Value"
        lueDataExchangeType.Properties.DropDownRows = dictionary.Count

        ' Starting the async call on the thread pool keeps its continuations off the UI thread,
        ' which Wait then blocks until the templates arrive. Any failure surfaces from Wait as an
        ' AggregateException.
        Dim t As Task(Of IEnumerable(Of TaskAgent.Models.FileTemplate)) = Task.Run(Function() TaskAgentClient.GetFileTemplatesAsync())
        t.Wait()
        fileTemplates = t.Result
        ' We need a filtered list of file templates with template type set to Bank Formats.
        Dim fmts = fileTemplates.Where(Function(x) x.TemplateTypeId = 2)

        ' Keyed by FileTemplateId, matching the FileTemplateId binding set after Skip.
        lueFileTemplates.Properties.DataSource = fmts.ToDictionary(Function(x) x.FileTemplateId, Function(y) y.DisplayName)
        lueFileTemplates.Properties.DropDownRows = fmts.Count()
        ' Hidden, but still bound and still validated in IsTaskValid. A new job with exactly one
        ' format gets it auto-selected further down, so validation can pass without the user ever
        ' seeing this editor.
        lueFileTemplates.Visible = False

        ' Bank formats keyed by BankID feed lueBankTemplates, which binds to CustomerBankId.
        bankNames = CommonFunctions.GetBanks(Globals.DT)

        lueBankTemplates.Properties.DataSource = bankNames.ToDictionary(Function(x) x.BankID, Function(y) y.Name)
        lueBankTemplates.Properties.DropDownRows = bankNames.Count()

        ' A BankId of 0 means no provider is chosen yet, so SFTP is the default. Otherwise the
        ' exchange type is taken from the saved provider's jobs. Setting EditValue here fires
        ' lueDataExchangeType_EditValueChanged, which narrows the provider list before the
        ' bindings below are added.
        If Job.JobConfigurations(0)?.FileTransfer?.BankId = 0 Then
            lueDataExchangeType.EditValue = TaskAgent.Models.DataExchangeTypes.SFTP
        Else
            'Use the old Data Exchange Type if not on the task agent.
            Dim bankService = _providers.FirstOrDefault(Function(p) p.BankId = Job.JobConfigurations(0).FileTransfer.BankId)

            ' Jumping to Skip leaves the exchange type unset and goes straight to binding.
            If bankService Is Nothing Then GoTo Skip
            Dim providerJob = bankService.ProviderJobs.FirstOrDefault()


            If providerJob Is Nothing Then GoTo Skip
            ' For an "Auto-Rec" job the provider job matching AutoRecJob is used instead of the
            ' provider's first job.
            If Job.JobConfigurations(0).JobName = "Auto-Rec" Then

                Dim providerJobs As IEnumerable(Of TaskAgent.Models.ProviderJob) = bankService.ProviderJobs.Where(Function(x) x.JobType = TaskAgentJobType.AutoRecJob.ToString())
                If providerJobs Is Nothing Then GoTo Skip
                Dim t2 As TaskAgent.Models.ProviderJob = providerJobs.FirstOrDefault()
                lueDataExchangeType.EditValue = t2.DataExchangeType
            Else
                lueDataExchangeType.EditValue = providerJob.DataExchangeType

            End If

        End If

Skip:
        ' Two-way bindings with OnPropertyChanged write each selection straight into the job's
        ' FileTransfer as it changes.
        lueBankProviders.DataBindings.Add(New Binding("EditValue", Job.JobConfigurations(0).FileTransfer, "BankId", True, DataSourceUpdateMode.OnPropertyChanged))
        lueFileTemplates.DataBindings.Add(New Binding("EditValue", Job.JobConfigurations(0).FileTransfer, "FileTemplateId", True, DataSourceUpdateMode.OnPropertyChanged))
        lueBankTemplates.DataBindings.Add(New Binding("EditValue", Job.JobConfigurations(0).FileTransfer, "CustomerBankId", True, DataSourceUpdateMode.OnPropertyChanged))


        ' For a new job, a list with exactly one option is preselected. For example, a single
        ' matching provider has its BankId set, and the binding pushes it into FileTransfer.
        If Job.ScheduledJobId = 0 Then
            If _providers.Count() = 1 Then
                lueBankProviders.EditValue = _providers.First().BankId
            End If
            If fmts.Count() = 1 Then
                lueFileTemplates.EditValue = fmts.First().FileTemplateId
            End If
        End If

        ' When editing, a saved BankId that is not among the filtered providers means the job
        ' cannot run, so the form reports it and sets DialogResult to Cancel.
        If Job.ScheduledJobId <> 0 = True Then
            ' Is Edit

            If Job.JobConfigurations(0) IsNot Nothing Then
                'Without a provider, the job will fail.
                If Not _providers.Any(Function(x) x.BankId = Job.JobConfigurations(0).FileTransfer.BankId) Then
                    DevExpress.XtraEditors.XtraMessageBox.Show("Unable to load the provider for auto-rec. Please contact Caliber Support immediately.", "Error Loading Provider", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    DialogResult = DialogResult.Cancel

                End If
            End If
        End If

    End Sub
    ''' <summary>
    ''' Validation runs first and only shows a message on failure. For a valid job, a provider other
    ''' than BANK_UNITED_ID saves at once; with BANK_UNITED_ID, the base save runs only when the
    ''' credential check returns True. A False result silently skips saving.
    ''' </summary>
    Protected Overrides Sub btnSave_Click(sender As Object, e As EventArgs)
        If Not IsTaskValid() Then
            DevExpress.XtraEditors.XtraMessageBox.Show("Please correct the highlighted values.", "Save Cancelled", MessageBoxButtons.OK, MessageBoxIcon.Error)
        ElseIf (Not lueBankProviders.EditValue = BANK_UNITED_ID OrElse BankUnitedCredentialsVerification()) Then
            MyBase.btnSave_Click(sender, e)
        End If
    End Sub

    ''' <summary>
    ''' Works on the bank selected in lueBankTemplates and its integration partner. With no token,
    ''' it shows the settings dialog, reloads the partner and returns whether a token now exists,
    ''' without calling ProcessCredentials. With a token, it returns ProcessCredentials' result. Any
    ''' credential produced is stored on both the bank and the job, and the bank is saved, throwing
    ''' with its error text if saving fails.
    ''' </summary>
    Private Function BankUnitedCredentialsVerification() As Boolean
        Dim bank As Bank = CommonFunctions.GetBank(lueBankTemplates.EditValue, Globals.DT)
        Dim integrationPartner As Integrations.IntegrationPartner = CommonFunctions.GetIntegrationPartner(bank.IntegrationPartnerID)
        Dim bankUnitedSeetings = New frmBankUnitedSettings(TaskAgentClient, bank.IntegrationPartnerID)
        If String.IsNullOrEmpty(integrationPartner.Token) OrElse integrationPartner.Token = "" Then
            bankUnitedSeetings.ShowDialog()
            integrationPartner = CommonFunctions.GetIntegrationPartner(bank.IntegrationPartnerID)
            Return Not String.IsNullOrEmpty(integrationPartner.Token)
        End If

        Dim response As Boolean = bankUnitedSeetings.ProcessCredentials(integrationPartner.Token, TaskAgentClient, bank.MgmtCoID)

        If bankUnitedSeetings.thirdPartyCredential IsNot Nothing Then
            bank.TaskAgentCredentialID = bankUnitedSeetings.thirdPartyCredential.ThirdPartyCredentialId
            Job.JobConfigurations(0).ThirdPartyCredentialId = bankUnitedSeetings.thirdPartyCredential.ThirdPartyCredentialId
            Dim ErrorMessage = ""
            If Not bank.Save(ErrorMessage) Then
                Throw New Exception(ErrorMessage)
            End If
        End If

        Return response
    End Function

    ''' <summary>
    ''' Rebuilds the provider list to those having a job that matches both the chosen exchange type
    ''' and the current job type. Replacing the DataSource does not clear the provider's current
    ''' EditValue.
    ''' </summary>
    Private Sub lueDataExchangeType_EditValueChanged(sender As Object, e As EventArgs) Handles lueDataExchangeType.EditValueChanged
        Dim editor As DevExpress.XtraEditors.LookUpEdit = TryCast(sender, DevExpress.XtraEditors.LookUpEdit)
        If editor Is Nothing Then Return
        Dim providers = _providers.Where(Function(x)
                                             Return x.ProviderJobs.Any(Function(y)
                                                                           Return y.DataExchangeType = editor.EditValue And y.JobType = JobType.ToString()
                                                                       End Function)
                                         End Function)
        Dim oProviders = providers.ToDictionary(Function(x) x.BankId, Function(y) y.DisplayName)
        lueBankProviders.Properties.DataSource = oProviders
        lueBankProviders.Properties.DropDownRows = oProviders.Count

        If editor.EditValue = TaskAgent.Models.DataExchangeTypes.SFTP Then
            ' The SFTP groups and login fields follow ShouldShowLoginControls for the current
            ' provider. With no provider selected, they are shown.
            grpboxSftpConfiguration.Visible = ShouldShowLoginControls(lueBankProviders?.EditValue)
            grpbxSftpExtraConfig.Visible = ShouldShowLoginControls(lueBankProviders?.EditValue)
            btnTruistCreds.Visible = False
            ShowloginControls(ShouldShowLoginControls(lueBankProviders?.EditValue))
            txtHostName.Text = String.Empty
        Else
            grpbxSftpExtraConfig.Visible = False
            ' For non-SFTP exchange types the host field is filled with a fixed label instead of a
            ' host name.
            txtHostName.Text = "API Integration"
        End If
    End Sub

    ''' <summary>
    ''' Returns True for Nothing or DBNull, so an empty form shows the login fields. For example, 4
    ''' (SMARTSTREET_ID) gives False, while an id outside the list gives True.
    ''' </summary>
    Private Function ShouldShowLoginControls(bankId As Object) As Boolean
        If bankId Is Nothing OrElse IsDBNull(bankId) Then Return True
        Dim bankInt = Convert.ToInt32(bankId)
        Return Not {SMARTSTREET_ID, NORTHRIM_ID, 7, BANK_UNITED_ID, 12, 13, 14, 16}.Contains(bankInt)
    End Function
    Private Sub lueBankProviders_EditValueChanged(sender As Object, e As EventArgs) Handles lueBankProviders.EditValueChanged
        Dim bankProviderLookUp As DevExpress.XtraEditors.LookUpEdit = TryCast(sender, DevExpress.XtraEditors.LookUpEdit)

        If bankProviderLookUp IsNot Nothing Then

            ' The credentials button is shown only when the provider value is 7.
            btnTruistCreds.Visible = bankProviderLookUp.EditValue = 7

            ShowloginControls(ShouldShowLoginControls(bankProviderLookUp.EditValue))
            ' This exclusion list differs from ShouldShowLoginControls: it includes 8 and 17 but
            ' not 7. Provider 7 therefore hides the login fields but keeps this group, while
            ' provider 8 shows the login fields but hides the group.
            grpboxSftpConfiguration.Visible = Not {SMARTSTREET_ID, NORTHRIM_ID, 8, BANK_UNITED_ID, 12, 13, 14, 16, 17}.Contains(bankProviderLookUp.EditValue)
            ' True only when an exchange type is set and it is API. Either that or a listed
            ' provider hides the extra SFTP settings.
            Dim combineLogic = lueDataExchangeType.EditValue IsNot Nothing AndAlso Not IsDBNull(lueDataExchangeType.EditValue) AndAlso lueDataExchangeType.EditValue = TaskAgent.Models.DataExchangeTypes.API
            grpbxSftpExtraConfig.Visible = Not combineLogic AndAlso Not {SMARTSTREET_ID, NORTHRIM_ID, BANK_UNITED_ID, 12, 13, 14, 16, 17}.Contains(bankProviderLookUp.EditValue)
            ' The password box stays visible but is disabled for provider 9.
            txtPassword.Enabled = bankProviderLookUp.EditValue <> 9
        End If
    End Sub

    Private Sub lueBankTemplates_EditValueChanged(sender As Object, e As EventArgs) Handles lueBankTemplates.EditValueChanged
        Dim bankTemplateLookUp As DevExpress.XtraEditors.LookUpEdit = TryCast(sender, DevExpress.XtraEditors.LookUpEdit)

        ' An empty or missing bank format selection leaves the job's credential unchanged.
        If bankTemplateLookUp Is Nothing OrElse String.IsNullOrEmpty(Convert.ToString(bankTemplateLookUp.EditValue)) Then

        Else
            Dim selectedBank As Bank = Common_Objects.CommonFunctions.GetBank(bankTemplateLookUp.EditValue, Globals.DT)
            ' A bank with a positive TaskAgentCredentialID replaces the job's credential; switching
            ' to a bank without one clears it.
            If selectedBank.TaskAgentCredentialID > 0 Then
                ' The job's credential id is taken from the fetched credential record rather than
                ' copied from the bank field.
                Dim credential As TaskAgent.Models.ThirdPartyCredential = TaskAgentClient.GetCredential(selectedBank.TaskAgentCredentialID)
                Job.JobConfigurations(0).ThirdPartyCredentialId = credential.ThirdPartyCredentialId
            ElseIf bankTemplateLookUp.OldEditValue IsNot Nothing Then
                Job.JobConfigurations(0).ThirdPartyCredentialId = Nothing
            End If
        End If

    End Sub

    ''' <summary>
    ''' The username and password labels and boxes are always shown or hidden together.
    ''' </summary>
    Private Sub ShowloginControls(show As Boolean)
        lblUsername.Visible = show
        txtUsername.Visible = show
        lblPassword.Visible = show
        txtPassword.Visible = show
    End Sub



    ''' <summary>
    ''' A provider is required: Nothing, DBNull or 0 cancels. ErrorText is set first and cleared
    ''' only on success, so the error appears only for failing values. Cancelling keeps focus on the
    ''' editor.
    ''' </summary>
    Private Sub lueBankProviders_Validating(sender As Object, e As ComponentModel.CancelEventArgs) Handles lueBankProviders.Validating
        Dim bankPaymentTypeLookupEdit As DevExpress.XtraEditors.LookUpEdit = TryCast(sender, DevExpress.XtraEditors.LookUpEdit)
        Dim errorText = "You must select a provider."
        If bankPaymentTypeLookupEdit Is Nothing Then
            e.Cancel = True
        Else
            bankPaymentTypeLookupEdit.ErrorText = errorText
            If bankPaymentTypeLookupEdit.EditValue Is Nothing Then
                e.Cancel = True
            ElseIf IsDBNull(bankPaymentTypeLookupEdit.EditValue) Then
                e.Cancel = True
            ElseIf bankPaymentTypeLookupEdit.EditValue = 0 Then
                e.Cancel = True
            Else
                bankPaymentTypeLookupEdit.ErrorText = String.Empty
            End If
        End If
    End Sub

    ''' <summary>
    ''' Forcing IsModified makes DoValidate run the Validating handlers even on untouched editors.
    ''' Using And rather than AndAlso evaluates every check, so all invalid editors get highlighted
    ''' at once.
    ''' </summary>
    Protected Overrides Function IsTaskValid() As Boolean
        lueBankProviders.IsModified = True
        lueFileTemplates.IsModified = True
        lueBankTemplates.IsModified = True
        Return (
            MyBase.IsTaskValid() And
            lueBankProviders.DoValidate() And
            lueFileTemplates.DoValidate() And
            lueBankTemplates.DoValidate()
        )
    End Function

    Private Sub btnTruistCreds_Click(sender As Object, e As EventArgs) Handles btnTruistCreds.Click
        ' Opening the dialog fails when no bank format is selected; the catch reports that instead
        ' of letting it escape. Using disposes the dialog after it closes.
        Try
            Dim bank As Bank = CommonFunctions.GetBank(lueBankTemplates.EditValue, Globals.DT)
            Using truistSettings As New frmTruistBankSettings(bank.IntegrationPartnerID)
                truistSettings.ShowDialog()
            End Using
        Catch ex As Exception
            DevExpress.XtraEditors.XtraMessageBox.Show("Unable to open the bank settings. Please select a bank format." & Environment.NewLine & ex.Message, "Error Loading Bank", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub

    ''' <summary>
    ''' Same rule as the provider check: Nothing, DBNull or 0 fails with the file format message.
    ''' </summary>
    Private Sub lueFileTemplates_Validating(sender As Object, e As ComponentModel.CancelEventArgs) Handles lueFileTemplates.Validating
        Dim fileTemplateLookupEdit As DevExpress.XtraEditors.LookUpEdit = TryCast(sender, DevExpress.XtraEditors.LookUpEdit)
        Dim errorText = "You must select a file format."
        If fileTemplateLookupEdit Is Nothing Then
            e.Cancel = True
        Else
            fileTemplateLookupEdit.ErrorText = errorText
            If fileTemplateLookupEdit.EditValue Is Nothing Then
                e.Cancel = True
            ElseIf IsDBNull(fileTemplateLookupEdit.EditValue) Then
                e.Cancel = True
            ElseIf fileTemplateLookupEdit.EditValue = 0 Then
                e.Cancel = True
            Else
                fileTemplateLookupEdit.ErrorText = String.Empty
            End If
        End If
    End Sub
    ''' <summary>
    ''' A bank format is required only when the exchange type is API. With SFTP, an empty value
    ''' clears ErrorText and passes.
    ''' </summary>
    Private Sub lueBankTemplates_Validating(sender As Object, e As ComponentModel.CancelEventArgs) Handles lueBankTemplates.Validating
        Dim fileTemplateLookupEdit As DevExpress.XtraEditors.LookUpEdit = TryCast(sender, DevExpress.XtraEditors.LookUpEdit)
        Dim errorText = "You must select a bank format."
        If fileTemplateLookupEdit Is Nothing Then
            e.Cancel = True
        Else
            fileTemplateLookupEdit.ErrorText = errorText
            ' And evaluates both comparisons even when the first is False.
            If fileTemplateLookupEdit.EditValue Is Nothing And lueDataExchangeType.EditValue = TaskAgent.Models.DataExchangeTypes.API Then
                e.Cancel = True
            ElseIf IsDBNull(fileTemplateLookupEdit.EditValue) And lueDataExchangeType.EditValue = TaskAgent.Models.DataExchangeTypes.API Then
                e.Cancel = True
            ElseIf lueDataExchangeType.EditValue = TaskAgent.Models.DataExchangeTypes.API AndAlso fileTemplateLookupEdit.EditValue = 0 Then
                e.Cancel = True
            Else
                fileTemplateLookupEdit.ErrorText = String.Empty
            End If
        End If
    End Sub



End Class
