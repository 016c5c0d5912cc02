' Edits a scheduled validation-file job by binding lookup editors to the first job configuration's
' FileTransfer and ValidationFile settings. Load fills the lookups, picks a data exchange type for
' the stored provider and then adds two-way bindings. Changing the exchange type filters the
' provider list, and changing the provider shows or hides login and SFTP controls. The selected
' customer bank in `_currBank` supplies the credential id and the advanced options. Save validates
' the editors, creates a third-party credential when the job has none, and then hands off to the
' base form's save.
Imports System.ComponentModel
Imports Caliber.Base.Models
Imports Caliber.TaskAgent
Imports Caliber.TaskAgent.Models
Imports CaliberData
Imports Common_Objects
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Controls

Public Class frmTaskAgentValidationFileJob
    Inherits frmTaskAgentFileTransferJob


    ''' <summary>
    ''' Providers that have at least one provider job whose JobType matches this form's job type;
    ''' providers with no ProviderJobs list are dropped here, so later lambdas can read ProviderJobs
    ''' without a null check.
    ''' </summary>
    Private _providers As IEnumerable(Of BankService)
    ''' <summary>
    ''' Customer bank chosen in lueBankTemplates; read by save and by the advanced settings dialog,
    ''' so it must be set before either runs.
    ''' </summary>
    Private _currBank As Bank
#Region "Constructors"
    Public Sub New()
        InitializeComponent()
        Icon = SharedObjects.Globals.Favicon
    End Sub
    Public Sub New(taskAgentClient As TaskAgentClient, scheduledJobId As Integer, jobType As TaskAgentJobType)
        MyBase.New(taskAgentClient, scheduledJobId, jobType, True)
        InitializeComponent()
        Icon = SharedObjects.Globals.Favicon
    End Sub

#End Region

    Private Sub frmTaskAgentValidationFileJob_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        _providers = TaskAgentClient.GetBankServicesLookup().Where(Function(x) x.ProviderJobs IsNot Nothing AndAlso x.ProviderJobs.Select(Function(p) p.JobType).Contains(JobType.ToString()))
        lueBankProviders.Properties.DataSource = _providers.ToDictionary(Function(x) x.BankId, Function(y) y.DisplayName)
        lueBankProviders.Properties.DropDownRows = _providers.Count

        ' Each DataExchangeTypes member becomes a key with its own name as display text, so
        ' EditValue holds the enum value itself.
        Dim type = [Enum].GetValues(GetType(DataExchangeTypes)).Cast(Of DataExchangeTypes)()
        Dim dict = type.ToDictionary(Function(x) x, Function(y) y.ToString())

        lueDataExchangeType.Properties.DataSource = dict
        lueDataExchangeType.Properties.ValueMember = "Key"
        lueDataExchangeType.Properties.DisplayMember = "Value"

        lueDataExchangeType.Properties.DropDownRows = dict.Count


        ' The async call runs on the thread pool and Load blocks on Wait, so the awaited work does
        ' not need the UI thread that is waiting.
        Dim dl = Task.Run(Function() TaskAgentClient.GetFileTemplatesAsync)
        dl.Wait()
        Dim fileTemp As IEnumerable(Of FileTemplate) = dl.Result

        Dim fileTemplatesFILTER As IEnumerable(Of FileTemplate) = fileTemp.Where(Function(x) x.TemplateTypeId = 4)
        lueFileTemplates.Properties.DataSource = fileTemplatesFILTER.ToDictionary(Function(x) x.FileTemplateId, Function(y) y.DisplayName)
        lueFileTemplates.Properties.DropDownRows = fileTemplatesFILTER.Count


        ' The bank lookup sits at the same location and takes over this label. The hidden template
        ' editor is not validated in IsTaskValid.
        lueFileTemplates.Visible = False
        lblFileTemplates.Text = "Bank"

        Dim bankList = GetBanks(Globals.DT)
        lueBankTemplates.Properties.DataSource = bankList.ToDictionary(Function(x) x.BankID, Function(y) y.Name)
        lueBankTemplates.Properties.DropDownRows = bankList.Count
        btnAdvancedSettings.Enabled = False

        ' A BankId of 0 marks a configuration with no provider chosen yet: it gets the default
        ' exchange type and a fresh ValidationFileConfig that the advanced settings dialog later
        ' writes into.
        If Job.JobConfigurations(0)?.FileTransfer?.BankId = 0 Then
            ' Setting EditValue raises lueDataExchangeType_EditValueChanged, which replaces the
            ' provider list with the filtered one before the bindings below are added.
            lueDataExchangeType.EditValue = DataExchangeTypes.Sftp
            Job.JobConfigurations(0).ValidationFile = New ValidationFileConfig()
        Else
            btnAdvancedSettings.Enabled = True
            Dim changing = _providers.FirstOrDefault(Function(p) p.BankId = Job.JobConfigurations(0).FileTransfer.BankId)
            If changing IsNot Nothing Then
                Dim providerJob = changing.ProviderJobs.FirstOrDefault()
                If providerJob IsNot Nothing Then
                    ' Jobs whose name is exactly "Validation File" take the exchange type from the
                    ' provider's GenerateValidationFileJob entry; all others take it from the
                    ' provider's first job.
                    If Job.JobConfigurations(0).JobName = "Validation File" Then ' this is so we populate the DET for old jobs
                        Dim existingVal = changing.ProviderJobs.Where(Function(x) x.JobType = TaskAgentJobType.GenerateValidationFileJob.ToString())
                        If existingVal IsNot Nothing Then
                            lueDataExchangeType.EditValue = existingVal.FirstOrDefault().DataExchangeType
                        End If
                    Else
                        lueDataExchangeType.EditValue = providerJob.DataExchangeType
                    End If
                End If
            End If
        End If


        ' OnPropertyChanged pushes each editor change straight into FileTransfer, so the
        ' selections made below and in the handlers update the job without a separate copy step on
        ' save.
        lueBankProviders.DataBindings.Add(New Binding("EditValue", Job.JobConfigurations(0).FileTransfer, "BankId", True, DataSourceUpdateMode.OnPropertyChanged))
        lueFileTemplates.DataBindings.Add(New Binding("EditValue", Job.JobConfigurations(0).FileTransfer, "FileTemplateId", True, DataSourceUpdateMode.OnPropertyChanged))
        lueBankTemplates.DataBindings.Add(New Binding("EditValue", Job.JobConfigurations(0).FileTransfer, "CustomerBankId", True, DataSourceUpdateMode.OnPropertyChanged))
        lblNamingConvention.DataBindings.Add(New Binding("Text", Job.JobConfigurations(0).FileTransfer, "NamingConvention", True, DataSourceUpdateMode.OnPropertyChanged))

        Dim namingConvention As String = Job.JobConfigurations(0).FileTransfer.NamingConvention

        ' For a new job, a list with exactly one entry is preselected; through the binding above
        ' this also writes the id into FileTransfer.
        If Job.ScheduledJobId = 0 Then
            If _providers.Count = 1 Then
                lueBankProviders.EditValue = _providers.First.BankId
            End If
            If fileTemplatesFILTER.Count = 1 Then
                lueFileTemplates.EditValue = fileTemplatesFILTER.First.FileTemplateId
            End If
        End If

        ' An existing job whose stored BankId is not among the loaded providers cannot be edited,
        ' so the form closes with Cancel.
        If Not Job.ScheduledJobId = New Integer() _
            And Job.JobConfigurations(0) IsNot Nothing _
            AndAlso Not _providers.Any(Function(x) x.BankId = Job.JobConfigurations(0).FileTransfer.BankId) Then

            XtraMessageBox.Show("Unable to load the provider for validation file. Please contact Caliber Support immediately.", "Error Loading Provider", MessageBoxButtons.OK, MessageBoxIcon.Error)
            DialogResult = DialogResult.Cancel
            Return
        End If


    End Sub

    Protected Overrides Sub btnSave_Click(sender As Object, e As EventArgs)
        If Not IsTaskValid() Then
            XtraMessageBox.Show("Please correct the highlighted values.", "Save Cancelled", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Else
            ' A credential id already set by lueBankTemplates_EditValueChanged is kept; otherwise
            ' a new credential is saved through a separate client built from integration partner
            ' 3.
            If Not Job.JobConfigurations(0).ThirdPartyCredentialId.HasValue Then
                _currBank = GetBank(lueBankTemplates.EditValue, Globals.DT)
                Dim integration = GetIntegrationPartner(3)
                Dim tAgentClient As TaskAgentClient = New TaskAgentClient(integration.BaseUrl, integration.Token)
                Dim coreSetting = GetMgmtCoSetting(Globals.DT)
                Dim credential As ThirdPartyCredential = New ThirdPartyCredential With {
                        .CustomerId = coreSetting.CustomerId,
                        .ManagementCompanyIdentifier = _currBank.MgmtCoID,
                        .ApiKey = "",
                        .Username = If(txtUsername.Visible, txtUsername.EditValue, String.Empty),
                        .Password = If(txtPassword.Visible, txtPassword.EditValue, String.Empty)
                        }

                credential = tAgentClient.SaveCredential(credential)
                Job.JobConfigurations(0).ThirdPartyCredentialId = credential.ThirdPartyCredentialId
            End If


            ' Runs only after the credential id is in place, so the base save sees it.
            MyBase.btnSave_Click(sender, e)
        End If
    End Sub

    Private Sub lueDataExchangeType_EditValueChanged(sender As Object, e As EventArgs) Handles lueDataExchangeType.EditValueChanged
        Dim lue = TryCast(sender, LookUpEdit)
        If lue IsNot Nothing Then
            ' Keeps providers with a job that matches both the chosen exchange type and this
            ' form's job type; for example, a provider whose only job has another exchange type
            ' drops out of the list.
            Dim existingProv = _providers.Where(Function(x) x.ProviderJobs.Any(Function(y) y.DataExchangeType = lue.EditValue And y.JobType = JobType.ToString())).ToDictionary(Function(x) x.BankId, Function(y) y.DisplayName)

            lueBankProviders.Properties.DataSource = existingProv
            lueBankProviders.Properties.DropDownRows = existingProv.Count

            lueBankTemplates.Visible = True
            ' SFTP clears the host name for the user to enter; any other type fills it with a
            ' fixed marker text and hides the extra SFTP group.
            If lue.EditValue = DataExchangeTypes.Sftp Then
                'FILE is SFTP
                grpbxSftpExtraConfig.Visible = True
                btnTruistCreds.Visible = False
                ShowloginControls(True)
                txtHostName.Text = String.Empty
            Else
                'FILE is API
                grpbxSftpExtraConfig.Visible = False
                txtHostName.Text = "API Integration"
            End If
        End If
    End Sub

    Private Sub lueBankProviders_EditValueChanged(sender As Object, e As EventArgs) Handles lueBankProviders.EditValueChanged
        Dim lue = TryCast(sender, LookUpEdit)

        ' Provider-specific layout applies only while the exchange type equals 2; otherwise the
        ' controls stay as the exchange-type handler left them.
        If lue IsNot Nothing AndAlso lueDataExchangeType.EditValue = CType(2, DataExchangeTypes) Then
            btnNamingConvention.Enabled = True
            ' The naming convention button starts enabled and is disabled only for the ids listed
            ' below; the extra SFTP group is hidden only for 12 and 4.
            Select Case lue.EditValue
                Case 7
                    btnTruistCreds.Visible = True
                    ShowloginControls(False)
                    grpboxSftpConfiguration.Visible = True

                Case 8
                    btnTruistCreds.Visible = False
                    ShowloginControls(True)
                    grpboxSftpConfiguration.Visible = False

                Case 3
                    btnNamingConvention.Enabled = False
                    ShowloginControls(True)
                    grpboxSftpConfiguration.Visible = True
                Case 11
                    btnNamingConvention.Enabled = False
                    ShowloginControls(False)
                    grpboxSftpConfiguration.Visible = False
                Case 12
                    btnNamingConvention.Enabled = False
                    ShowloginControls(False)
                    grpboxSftpConfiguration.Visible = False
                    grpbxSftpExtraConfig.Visible = False
                Case 15
                    btnNamingConvention.Enabled = False
                    ShowloginControls(False)
                    grpboxSftpConfiguration.Visible = False
                Case 4
                    btnTruistCreds.Visible = False
                    btnNamingConvention.Enabled = False
                    ShowloginControls(False)
                    grpboxSftpConfiguration.Visible = False
                    grpbxSftpExtraConfig.Visible = False
                Case Else
                    btnTruistCreds.Visible = False
                    ShowloginControls(True)
                    grpboxSftpConfiguration.Visible = True

            End Select

        End If

    End Sub

    Private Sub lueBankTemplates_EditValueChanged(sender As Object, e As EventArgs) Handles lueBankTemplates.EditValueChanged
        Dim lue = TryCast(sender, LookUpEdit)

        ' With no bank chosen the advanced settings button is disabled, because its dialog reads
        ' `_currBank`.
        If lue Is Nothing OrElse String.IsNullOrEmpty(lue.EditValue?.ToString()) Then
            btnAdvancedSettings.Enabled = False
            Return
        End If

        ' The previous bank is kept to tell whether the current credential id came from a bank.
        Dim prevBank = _currBank
        _currBank = GetBank(lue.EditValue, Globals.DT)

        ' A bank with its own task agent credential supplies the id. Moving away from such a bank
        ' clears the id, so save creates a new credential instead of reusing the old bank's.
        If _currBank.TaskAgentCredentialID > 0 Then
            Dim credential = TaskAgentClient.GetCredential(_currBank.TaskAgentCredentialID)
            Job.JobConfigurations(0).ThirdPartyCredentialId = credential.ThirdPartyCredentialId
        ElseIf prevBank IsNot Nothing AndAlso prevBank.TaskAgentCredentialID > 0 Then
            Job.JobConfigurations(0).ThirdPartyCredentialId = Nothing
        End If

        btnAdvancedSettings.Enabled = True


    End Sub

    ''' <summary>
    ''' Visibility here also decides whether save sends the typed username and password.
    ''' </summary>
    Private Sub ShowloginControls(show As Boolean)
        lblUsername.Visible = show
        txtUsername.Visible = show
        lblPassword.Visible = show
        txtPassword.Visible = show

    End Sub

    ''' <summary>
    ''' ErrorText is set before the checks and cleared only when all pass; Nothing, DBNull and 0
    ''' each count as no selection.
    ''' </summary>
    Private Sub lueBankProviders_Validating(sender As Object, e As CancelEventArgs) Handles lueBankProviders.Validating
        Dim lue = TryCast(sender, LookUpEdit)

        If lue Is Nothing Then
            e.Cancel = True
            Exit Sub
        End If

        lue.ErrorText = "You must select a provider."

        If lue.EditValue Is Nothing Then
            e.Cancel = True
            Exit Sub
        End If

        If IsDBNull(lue.EditValue) Then
            e.Cancel = True
            Exit Sub
        End If

        If lue.EditValue = 0 Then
            e.Cancel = True
            Exit Sub
        End If

        lue.ErrorText = String.Empty
    End Sub
    Protected Overrides Function IsTaskValid() As Boolean
        ' Marking the editors modified makes DoValidate raise Validating even when the user never
        ' touched them.
        lueBankProviders.IsModified = True
        lueBankTemplates.IsModified = True

        ' The non-short-circuit And runs all three validations, so every invalid editor shows its
        ' error at once.
        Return MyBase.IsTaskValid() And lueBankProviders.DoValidate() And lueBankTemplates.DoValidate()
    End Function


    Private Sub btnTruistCreds_Click(sender As Object, e As EventArgs) Handles btnTruistCreds.Click
        Try
            ' Opens the settings dialog for the selected bank's integration partner; any
            ' exception, including one from an empty selection, is shown in a message box instead
            ' of escaping the handler.
            Dim bank = GetBank(lueBankTemplates.EditValue, Globals.DT)
            Using frmTruistBankSettings As New frmTruistBankSettings(bank.IntegrationPartnerID)
                frmTruistBankSettings.ShowDialog()
            End Using
        Catch ex As Exception
            XtraMessageBox.Show(ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub
    Private Sub btnNamingConvention_Click(sender As Object, e As EventArgs) Handles btnNamingConvention.Click
        ' The string passed in is the example pattern the help dialog starts from.
        Using frm As New frmNamingConventionHelp("PP_YYYY_MM_DD.txt")
            If frm.ShowDialog() = DialogResult.OK Then
                If frm.FileName Is Nothing Then
                    XtraMessageBox.Show("Please insert a correct naming format", "Invalid Naming Convention", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Return
                End If
                ' The label's Text binding carries the chosen name into
                ' FileTransfer.NamingConvention.
                lblNamingConvention.Text = frm.FileName
            End If
        End Using
    End Sub

    Private Sub btnAdvancedSettings_Click(sender As Object, e As EventArgs) Handles btnAdvancedSettings.Click
        ' The flag is true only when the selected provider id is 3.
        Dim isPangaeaProvider = If(lueBankProviders.EditValue = 3, True, False)
        Dim frm As New frmTaskAgentValidationFileOptions(_currBank.RemoveTAcctExtensionFromCoupons, lueBankProviders.EditValue, _currBank.CustomFileID, isPangaeaProvider, Job)
        ' Cancelling the dialog leaves the ValidationFile settings unchanged; OK copies all six
        ' values back.
        If frm.ShowDialog() = DialogResult.OK Then
            Job.JobConfigurations(0).ValidationFile.Include10DigitAccountNumber = frm.IncludeTenDigit
            Job.JobConfigurations(0).ValidationFile.Include9DigitAccountNumber = frm.IncludeNineDigit
            Job.JobConfigurations(0).ValidationFile.IncludeCurrentAccountNumbers = frm.IncludeCurrent
            Job.JobConfigurations(0).ValidationFile.IncludeSecondOwner = frm.IncludeBothOwners
            Job.JobConfigurations(0).ValidationFile.UsePriorAccountNumbers = frm.IncludePrior
            Job.JobConfigurations(0).ValidationFile.ValidationOutputId = frm.CustomFileID
        End If
    End Sub

    ''' <summary>
    ''' Uses the same checks as the provider editor.
    ''' </summary>
    Private Sub lueFileTemplates_Validating(sender As Object, e As CancelEventArgs) Handles lueFileTemplates.Validating
        Dim lue = TryCast(sender, LookUpEdit)

        If lue Is Nothing Then
            e.Cancel = True
            Exit Sub
        End If

        lue.ErrorText = "You must select a file format."

        If lue.EditValue Is Nothing Then
            e.Cancel = True
            Exit Sub
        End If

        If IsDBNull(lue.EditValue) Then
            e.Cancel = True
            Exit Sub
        End If

        If lue.EditValue = 0 Then
            e.Cancel = True
            Exit Sub
        End If

        lue.ErrorText = String.Empty
    End Sub

    Private Sub lueBankTemplates_Validating(sender As Object, e As CancelEventArgs) Handles lueBankTemplates.Validating
        Dim lue = TryCast(sender, LookUpEdit)

        If lue Is Nothing Then
            e.Cancel = True
            Exit Sub
        End If

        'RT- 26100 - Error message on saving almost empty Validation File job
        lue.ErrorText = "You must select a bank format."

        ' A bank is required only when the exchange type equals 2; for other types the editor
        ' passes even when empty and its error text is cleared.
        If lueDataExchangeType.EditValue = CType(2, DataExchangeTypes) Then
            If lue.EditValue Is Nothing Then
                e.Cancel = True
                Exit Sub
            End If

            If IsDBNull(lue.EditValue) Then
                e.Cancel = True
                Exit Sub
            End If

            If lue.EditValue = 0 Then
                e.Cancel = True
                Exit Sub
            End If
        End If


        lue.ErrorText = String.Empty
    End Sub
End Class
