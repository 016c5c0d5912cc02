' Edits a scheduled lockbox job for the task agent. On load it fills the bank and provider
' lookups, binds the lockbox settings of the job's first configuration to the editors, and stops
' with an error when a saved job's provider is no longer offered. Picking a bank copies that
' bank's task-agent credential into the job and caches its username. Picking a provider decides
' whether the username comes from that cache or from an integration partner record. The
' credentials button opens an editor chosen by provider and by the bank's advanced-integration
' kind, and saving runs both lookup validators before the base form's save.
Imports Caliber.TaskAgent
Imports Common_Objects
Imports DevExpress.XtraEditors

Public Class frmTaskAgentLockboxJob
    Inherits frmTaskAgentJob

    ''' <summary>
    ''' Providers offered for this job's type, kept after load so the saved provider can be checked
    ''' against the same list.
    ''' </summary>
    Private _providers As IEnumerable(Of TaskAgent.Models.BankService)

    ''' <summary>
    ''' Provider id compared with the provider lookup's value to switch username display and
    ''' credential editing to the integration partner path.
    ''' </summary>
    Private Const SMARTSTREET_PROVIDER_ID As Integer = 4
    ''' <summary>
    ''' Partner id both looked up and edited on that path; GetSmartStreetPartner also rejects a
    ''' returned record that carries a different id.
    ''' </summary>
    Private Const SMARTSTREET_PARTNER_ID As Integer = 13
    ''' <summary>
    ''' Username of the credential tied to the currently picked bank, set in
    ''' lueBanks_EditValueChanged and the credentials editors, and shown by ShowUsername when the
    ''' partner path is not in use.
    ''' </summary>
    Private _bankUsername As String = String.Empty

    ''' <summary>
    ''' Parameterless constructor used by the designer; it sets no task agent client or job.
    ''' </summary>
    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()
        Icon = SharedObjects.Globals.Favicon
        ' Add any initialization after the InitializeComponent() call.
    End Sub

    Public Sub New(taskAgentClient As Caliber.TaskAgent.TaskAgentClient, scheduledJobId As Integer)

        ' Passes a fixed scheduling notice and False to the base form, which owns the client, the
        ' job and DT used throughout this form.
        MyBase.New(taskAgentClient, scheduledJobId, "Lockbox transactions are usually processed overnight between 2:00 and 4:00 AM.", False)

        ' This call is required by the designer.
        InitializeComponent()
        Icon = SharedObjects.Globals.Favicon
        ' Add any initialization after the InitializeComponent() call.
    End Sub

    Public Sub New(taskAgentClient As TaskAgentClient, scheduledJobId As Integer, jobType As TaskAgentJobType)
        ' Same as the constructor above, but passes the job type to the base form in place of the
        ' notice text.
        MyBase.New(taskAgentClient, scheduledJobId, jobType, False)

        ' This call is required by the designer.
        InitializeComponent()

        Icon = SharedObjects.Globals.Favicon
    End Sub


    Private Sub frmTaskAgentLockboxJob_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        ' Bank lookup keys are BankID values, so the bound TelmeviaBankId must hold a BankID for
        ' the editor to show a name.
        lueBanks.Properties.DataSource = CommonFunctions.GetBanks(DT).ToDictionary(Function(x) x.BankID, Function(y) y.Name)
        ' Keeps only providers whose ProviderJobs list contains this job type's name; a provider
        ' with a null ProviderJobs yields Nothing, which If turns into False, so it is dropped.
        _providers = TaskAgentClient.GetBankServicesLookup().Where(Function(x) If(x.ProviderJobs?.Select(Function(p) p.JobType).Contains(JobType.ToString()), False))
        ' Keyed by BankId, which therefore has to be unique among the kept providers, or
        ' ToDictionary throws and the load fails.
        lueBankServices.Properties.DataSource = _providers.ToDictionary(Function(x) x.BankId, Function(y) y.DisplayName)
        ' Sizes the drop-down to the number of providers so every one shows without scrolling.
        lueBankServices.Properties.DropDownRows = _providers.Count

        'Sometimes this is null and it has not been since it was being called within the base form but now it is location in the Load
        If Job.JobConfigurations(0).Lockbox Is Nothing Then
            ' The bindings below need a non-null lockbox object to read from and write to.
            Job.JobConfigurations(0).Lockbox = New TaskAgent.Models.LockboxConfig()
        End If

        ' OnPropertyChanged writes each edit straight into the lockbox config, so the config
        ' already holds the user's values when the base form saves.
        chkUsePriorAccountNumbers.DataBindings.Add(New Binding("Checked", Job.JobConfigurations(0).Lockbox, "UsePriorAccountNumbers", True, DataSourceUpdateMode.OnPropertyChanged))
        chkUseTodayAsPostingDate.DataBindings.Add(New Binding("Checked", Job.JobConfigurations(0).Lockbox, "UseTodayAsPostingDate", True, DataSourceUpdateMode.OnPropertyChanged))
        chkRunPaymentApplications.DataBindings.Add(New Binding("Checked", Job.JobConfigurations(0).Lockbox, "RunPaymentApplications", True, DataSourceUpdateMode.OnPropertyChanged))
        txtLockboxDescription.DataBindings.Add(New Binding("EditValue", Job.JobConfigurations(0).Lockbox, "Description", True, DataSourceUpdateMode.OnPropertyChanged))

        ' The lookups are bound only after their data sources are set above, so the saved ids can
        ' be matched to display text.
        lueBanks.DataBindings.Add(New Binding("EditValue", Job.JobConfigurations(0).Lockbox, "TelmeviaBankId", True, DataSourceUpdateMode.OnPropertyChanged))
        lueBankServices.DataBindings.Add(New Binding("EditValue", Job.JobConfigurations(0).Lockbox, "BankId", True, DataSourceUpdateMode.OnPropertyChanged))

        ' For an existing job (non-zero id), a saved BankId missing from the filtered providers
        ' means the job cannot be shown correctly. Example: a job saved with provider 5 when only
        ' providers 4 and 6 are offered for this job type.
        If Job.ScheduledJobId <> 0 And Job.JobConfigurations(0) IsNot Nothing AndAlso Not _providers.Any(Function(x) x.BankId = Job.JobConfigurations(0).Lockbox.BankId) Then
            'This would only happen when a valid provider was removed from the DB, which should never happen, so that's why I used a generic message
            'If for some reason we ever need to remove lockbox providers, this will have to be reimplemented so we don't show this message to everybody
            XtraMessageBox.Show("Unable to load the provider for auto-lockbox. Please contact Caliber Support immediately.", "Error Loading Provider", MessageBoxButtons.OK, MessageBoxIcon.Error)
            ' Setting DialogResult ends the dialog when the form was opened with ShowDialog, so
            ' the user cannot edit a job whose provider is gone.
            DialogResult = DialogResult.Cancel
        End If
    End Sub

    Protected Overrides Sub btnSave_Click(sender As Object, e As EventArgs)
        ' Validation runs before the base save, so an invalid bank or provider stops the save here
        ' with a single message.
        If Not IsTaskValid() Then
            XtraMessageBox.Show("Please correct the highlighted values.", "Save Cancelled", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return
        End If

        MyBase.btnSave_Click(sender, e)
    End Sub

    ''' <summary>
    ''' Uses And rather than AndAlso so every validator runs and each invalid lookup gets its error
    ''' text, even when the base checks already failed.
    ''' </summary>
    Protected Overrides Function IsTaskValid() As Boolean
        'So we can see validation in the UI even when the bank was not modified
        lueBanks.IsModified = True
        lueBankServices.IsModified = True
        Return MyBase.IsTaskValid() And lueBanks.DoValidate() And lueBankServices.DoValidate()
    End Function

    ''' <summary>
    ''' Runs on every bank change, including the value pushed in by the data binding at load.
    ''' </summary>
    Private Sub lueBanks_EditValueChanged(sender As Object, e As EventArgs) Handles lueBanks.EditValueChanged
        If TypeOf sender IsNot LookUpEdit Then Return

        Dim editor = DirectCast(sender, LookUpEdit)
        ' An empty editor converts to 0 and returns early, leaving the job's credential and the
        ' shown username untouched.
        Dim bankId = CType(editor.EditValue, Integer)
        If bankId = 0 Then Return

        Dim bank = CommonFunctions.GetBank(bankId, DT)
        ' Cleared first so a bank without a credential shows an empty username instead of the
        ' previous bank's.
        _bankUsername = String.Empty
        ' A saved job opening on its bank keeps its credential (CENTRASTATE's may not be the bank's).
        If editor.OldEditValue IsNot Nothing Then Job.JobConfigurations(0).ThirdPartyCredentialId = Nothing

        ' A TaskAgentCredentialID of 0 or less means the bank has no stored credential, so no
        ' lookup is made.
        If bank.TaskAgentCredentialID > 0 Then
            Dim credentials = TaskAgentClient.GetCredential(bank.TaskAgentCredentialID)
            ' The job takes the credential of whichever bank was picked last. If the new bank has
            ' no credential, a bank switch clears the job's id.
            Job.JobConfigurations(0).ThirdPartyCredentialId = credentials.ThirdPartyCredentialId
            _bankUsername = credentials.Username
        End If

        ' ShowUsername decides whether this cached username or the partner client id is displayed.
        ShowUsername()
    End Sub

    ''' <summary>
    ''' Only enables the credentials group and refreshes the username; the selected provider itself
    ''' reaches the job through the BankId binding.
    ''' </summary>
    Private Sub lueBankServices_EditValueChanged(sender As Object, e As EventArgs) Handles lueBankServices.EditValueChanged
        If TypeOf sender IsNot LookUpEdit Then Return

        Dim editor = DirectCast(sender, LookUpEdit)
        Dim bankId = CType(editor.EditValue, Integer)
        If bankId = 0 Then Return

        ' Provider id 9 disables the credentials group; every other id enables it.
        grpboxCredentials.Enabled = bankId <> 9

        ShowUsername()
    End Sub

    ''' <summary>
    ''' Parses the provider lookup's value through its string form. Example: EditValue 4 gives "4",
    ''' which parses to 4 and returns True; Nothing or a non-numeric value returns False.
    ''' </summary>
    Private Function IsSmartStreetProvider() As Boolean
        Dim bankId = 0

        If Not lueBankServices.EditValue Is Nothing AndAlso Integer.TryParse(lueBankServices.EditValue.ToString(), bankId) Then
            Return bankId = SMARTSTREET_PROVIDER_ID
        End If

        Return False
    End Function

    ''' <summary>
    ''' Returns Nothing both when no partner is found and when the lookup hands back a different
    ''' partner. Lookup exceptions are not caught here and go to the callers.
    ''' </summary>
    Private Function GetSmartStreetPartner() As Integrations.IntegrationPartner
        Dim partner = CommonFunctions.GetIntegrationPartner(SMARTSTREET_PARTNER_ID)
        If partner Is Nothing OrElse partner.IntegrationPartnerID <> SMARTSTREET_PARTNER_ID Then
            Return Nothing
        End If

        Return partner
    End Function

    ''' <summary>
    ''' The shown username depends on both lookups, so this is called after either one changes and
    ''' after credentials are edited.
    ''' </summary>
    Private Sub ShowUsername()
        If Not IsSmartStreetProvider() Then
            txtUsername.EditValue = _bankUsername
            Return
        End If

        Try
            Dim smartStreet = GetSmartStreetPartner()
            ' A missing partner record shows an empty username rather than stale text.
            txtUsername.EditValue = If(smartStreet Is Nothing, String.Empty, smartStreet.ClientId)
        Catch ex As Exception
            txtUsername.EditValue = String.Empty
        End Try
    End Sub

    ''' <summary>
    ''' Used in place of the bank-based editors whenever the partner-based provider is selected.
    ''' </summary>
    Private Sub EditSmartStreetCredentials()
        Dim smartStreet As Integrations.IntegrationPartner

        Try
            smartStreet = GetSmartStreetPartner()
        Catch ex As Exception
            ' A failed partner lookup is shown to the user, unlike ShowUsername, which hides it.
            XtraMessageBox.Show(ex.Message, "Error Loading Credentials", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return
        End Try

        If smartStreet Is Nothing Then
            XtraMessageBox.Show("The SmartStreet integration partner is not set up in this database, so its credentials can't be edited here. Please contact Caliber Support.", "SmartStreet Credentials", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Return
        End If

        Using frm As New frmIntegrationPartner(SMARTSTREET_PARTNER_ID, False)
            frm.StartPosition = FormStartPosition.CenterParent

            ' The username is refreshed only on OK, because the partner client id may have
            ' changed.
            If frm.ShowDialog(Me) = DialogResult.OK Then
                ShowUsername()
            End If
        End Using

    End Sub

    Private Sub btnEditCredentials_Click(sender As Object, e As EventArgs) Handles btnEditCredentials.Click
        ' The partner-based provider skips the bank checks, so its credentials can be edited
        ' before a bank is picked.
        If IsSmartStreetProvider() Then
            EditSmartStreetCredentials()
            Return
        End If

        ' A bank value of Nothing and a bank value of 0 both mean no bank is picked, and each gets
        ' the same message.
        If lueBanks.EditValue Is Nothing Then
            XtraMessageBox.Show("You must select a bank before you can view/edit the credentials.", "Select Bank", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Return
        End If

        If lueBanks.EditValue = 0 Then
            XtraMessageBox.Show("You must select a bank before you can view/edit the credentials.", "Select Bank", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Return
        End If

        Dim bank = CommonFunctions.GetBank(lueBanks.EditValue, DT)
        ' The editor is chosen by the bank's advanced-integration kind. Each case stores any new
        ' credential id on the bank record, but the cases differ in whether they save the bank,
        ' update the job's credential and refresh the username.
        Select Case bank.AdvancedIntegration
            Case AlmeVo.Enums.AdvancedIntegrationBanks.AmericanBankersAssociation
                Using frm = New frmELMENIASettings(bank.ELMENIAMgmtCoAuthKey, bank.MgmtCoID, bank.BankID, bank.TaskAgentCredentialID)
                    If frm.ShowDialog = DialogResult.OK Then
                        ' The new credential id is set on the bank before saving, and the job and
                        ' username are updated only after the save succeeds; a failed save is
                        ' turned into an exception so the catch below reports it.
                        bank.TaskAgentCredentialID = frm.CredentialID
                        Try
                            Dim message = ""
                            If Not bank.Save(message) Then
                                Throw New Exception(message)
                            End If
                            Dim credentials = TaskAgentClient.GetCredential(bank.TaskAgentCredentialID)
                            Job.JobConfigurations(0).ThirdPartyCredentialId = credentials.ThirdPartyCredentialId
                            _bankUsername = credentials.Username
                            txtUsername.EditValue = _bankUsername
                        Catch ex As Exception
                            XtraMessageBox.Show(ex.Message, "Error Updating Credentials", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        End Try
                    End If
                End Using

            Case AlmeVo.Enums.AdvancedIntegrationBanks.CitiBank
                Try
                    ' Builds a credential from the bank partner's client id and secret plus the
                    ' management company setting, and saves it through a separate client made from
                    ' partner 3's base URL and token.
                    Dim bankBoi = CommonFunctions.GetIntegrationPartner(bank.IntegrationPartnerID)
                    Dim citPartnerService = CommonFunctions.GetIntegrationPartner(3)
                    Dim citTaskAgentClient = New TaskAgentClient(citPartnerService.BaseUrl, citPartnerService.Token)
                    Dim setting = CommonFunctions.GetMgmtCoSetting(DT)

                    Dim smartCreds = New TaskAgent.Models.ThirdPartyCredential With {
                        .ThirdPartyCredentialId = bank.TaskAgentCredentialID,
                        .CustomerId = setting.CustomerId,
                        .ManagementCompanyIdentifier = bank.MgmtCoID,
                        .ApiKey = "",
                        .Username = bankBoi.ClientId,
                        .Password = bankBoi.ClientSecret
                    }

                    smartCreds = citTaskAgentClient.SaveCredential(smartCreds)
                    ' The id returned by the save is stored on the bank and saved. This case
                    ' leaves the job's credential id and the shown username as they were.
                    bank.TaskAgentCredentialID = smartCreds.ThirdPartyCredentialId
                    Dim message = ""
                    If Not bank.Save(message) Then
                        Throw New Exception(message)
                    End If
                    XtraMessageBox.Show("The bank credentials where correctly saved.", "CIT Credentials", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Catch ex As Exception
                    XtraMessageBox.Show(ex.Message, "Error Updating Credentials", MessageBoxButtons.OK, MessageBoxIcon.Error)
                End Try

            Case AlmeVo.Enums.AdvancedIntegrationBanks.UnionBank
                Using frm = New frmUnionBankSettings(bank.CABMOHuname, bank.CABMOHpword, bank.MgmtCoID, bank.TaskAgentCredentialID)
                    If frm.ShowDialog = DialogResult.OK Then
                        ' Credential id, username and password all come back from the settings
                        ' form and are stored on the bank before saving.
                        bank.TaskAgentCredentialID = frm.CredentialID
                        bank.CABMOHuname = frm.Uname
                        bank.CABMOHpword = frm.Password

                        Try
                            Dim message = ""
                            If Not bank.Save(message) Then
                                Throw New Exception(message)
                            End If
                        Catch ex As Exception
                            XtraMessageBox.Show(ex.Message, "Error Updating Credentials", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        End Try
                        ' This runs after the Try block, so the shown username updates even when
                        ' the bank save fails.
                        _bankUsername = bank.CABMOHuname
                        txtUsername.EditValue = _bankUsername
                    End If
                End Using
            Case AlmeVo.Enums.AdvancedIntegrationBanks.Truist
                ' Only the bank's integration partner id is passed in; the dialog result is
                ' ignored and nothing on this form is refreshed.
                Dim truistCredentials = bank.IntegrationPartnerID
                Using frm = New frmTruistBankSettings(truistCredentials)
                    frm.ShowDialog()
                End Using
            Case AlmeVo.Enums.AdvancedIntegrationBanks.CENTRASTATE
                ' When provider 6 is selected and the bank's partner is not 7, partner 7 is edited
                ' instead. Its credential goes to the job and the username, and the bank record is
                ' not saved.
                If lueBankServices.EditValue = 6 And Not (7 = bank.IntegrationPartnerID) Then
                    'can not change between Partner Id for CSB-Bank which has no Agent to CSB-DDA which has an agent
                    Using frm = New frmIntegrationPartner(7, True) With {.StartPosition = FormStartPosition.CenterParent}
                        If frm.ShowDialog() = DialogResult.OK Then
                            bank.TaskAgentCredentialID = frm.CredentialID
                            Dim credentials = TaskAgentClient.GetCredential(bank.TaskAgentCredentialID)
                            Job.JobConfigurations(0).ThirdPartyCredentialId = credentials.ThirdPartyCredentialId
                            _bankUsername = credentials.Username
                            txtUsername.EditValue = _bankUsername
                        End If
                    End Using
                Else
                    ' Otherwise the bank's own partner is edited and the bank saved; the job's
                    ' credential and username are left unchanged.
                    Using frm = New frmIntegrationPartner(bank.IntegrationPartnerID, True) With {.StartPosition = FormStartPosition.CenterParent}
                        If frm.ShowDialog() = DialogResult.OK Then
                            bank.TaskAgentCredentialID = frm.CredentialID
                            Try
                                Dim message = ""
                                If Not bank.Save(message) Then
                                    Throw New Exception(message)
                                End If
                            Catch ex As Exception
                                XtraMessageBox.Show(ex.Message, "Error Updating Credentials", MessageBoxButtons.OK, MessageBoxIcon.Error)
                            End Try
                        End If
                    End Using
                End If

            Case Else
                'NOTE: Editing the credentials in bank setup should be how we do it from now on.
                XtraMessageBox.Show("You must update the credentials for this bank in the master bank setup.", "Changing Credentials Not Supported", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Select
    End Sub

    ''' <summary>
    ''' A Nothing value cancels without error text. A non-numeric value or an id of 0 or less
    ''' cancels and sets the message. Example: EditValue "0" parses to 0, fails the check and shows
    ''' the error.
    ''' </summary>
    Private Sub lueBanks_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles lueBanks.Validating
        Dim editor = TryCast(sender, LookUpEdit)

        If editor.EditValue Is Nothing Then
            e.Cancel = True
            Return
        End If

        Dim bankId As Integer
        If Not Integer.TryParse(editor.EditValue, bankId) Then
            e.Cancel = True
            editor.ErrorText = "You must select a bank."
            Return
        End If

        If bankId <= 0 Then
            e.Cancel = True
            editor.ErrorText = "You must select a bank."
        End If
    End Sub

    ''' <summary>
    ''' Uses the same rules as the bank validator, with a provider message; IsTaskValid forces both
    ''' validators to run on save.
    ''' </summary>
    Private Sub lueBankServices_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles lueBankServices.Validating
        Dim editor = TryCast(sender, LookUpEdit)

        If editor.EditValue Is Nothing Then
            e.Cancel = True
            Return
        End If

        Dim bankId As Integer
        If Not Integer.TryParse(editor.EditValue, bankId) Then
            e.Cancel = True
            editor.ErrorText = "You must select a provider."
            Return
        End If

        If bankId <= 0 Then
            e.Cancel = True
            editor.ErrorText = "You must select a provider."
        End If
    End Sub
End Class
