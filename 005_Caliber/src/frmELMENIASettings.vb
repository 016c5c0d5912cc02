Imports ControlsLib
Imports DevExpress.XtraEditors
Imports AlmeVo
Imports SharedObjects
Imports Caliber.TaskAgent.Models
Imports DataCore

Public Class frmELMENIASettings
    Private bIsLoading As Boolean = True

    ''' <summary>
    ''' Only the task agent client's BaseUrl and Token come from this partner. Keys and credentials
    ''' are written to _partner, which the constructor loads separately.
    ''' </summary>
    Private Const _integrationPartnerID As Integer = 3
    Private mBankID As Integer = 0
    Private mMgmtCoId As String
    Private mCredentialID As Integer
    Private _partner As Integrations.IntegrationPartner

    Public ReadOnly Property CredentialID As Integer
        Get
            Return mCredentialID
        End Get
    End Property

    Sub New(ByVal key As String, ByVal id As String, ByVal currentBankID As Integer, ByVal credentialId As Integer)
        InitializeComponent()

        Me.Icon = Globals.Favicon

        txtKey.Text = key
        mMgmtCoId = id
        mBankID = currentBankID
        ' Availability can only be checked when a bank id above zero was passed in.
        btnConnectLiveAvailability.Enabled = (mBankID > 0)
        mCredentialID = credentialId

        '  Get partner info for account hub
        _partner = Common_Objects.CommonFunctions.GetIntegrationPartner(15)
    End Sub

    Private Sub frmELMENIASettings_Load(sender As Object, e As EventArgs) Handles Me.Load
        bIsLoading = False

        Dim partnerTokenUpdated As Boolean = False

        '   Check for client id & client secret from account hub
        Dim hasClientCredentials = False
        ' Client id and secret on _partner take priority. The stored credential is read only when
        ' either one is empty.
        If _partner IsNot Nothing Then
            hasClientCredentials = Not String.IsNullOrEmpty(_partner.ClientId) AndAlso Not String.IsNullOrEmpty(_partner.ClientSecret)
        End If
        If hasClientCredentials Then
            txtUsername.EditValue = _partner.ClientId
            txtPassword.EditValue = _partner.ClientSecret
        Else
            ' Fallback to stored credential for backwards compatibility
            If CredentialID > 0 Then
                Dim partner = Common_Objects.CommonFunctions.GetIntegrationPartner(_integrationPartnerID)
                Dim client As TaskAgent.TaskAgentClient = New TaskAgent.TaskAgentClient(partner.BaseUrl, partner.Token)
                Try
                    ' On failure the message is shown, the editors stay empty, and Load goes on to
                    ' the key sync.
                    Dim credential As TaskAgent.Models.ThirdPartyCredential = client.GetCredential(CredentialID)
                    If credential IsNot Nothing Then
                        txtUsername.EditValue = credential.Username
                        txtPassword.EditValue = credential.Password
                        If _partner IsNot Nothing Then
                            '   Update partner object; it is synced back to account hub below
                            _partner.ClientId = credential.Username
                            _partner.ClientSecret = credential.Password
                            ' This overwrites any token already on _partner with the stored
                            ' ApiKey. The key sync below then copies it into txtKey if the form
                            ' key is empty.
                            _partner.Token = credential.ApiKey
                            partnerTokenUpdated = True
                        End If
                    End If
                Catch ex As Exception
                    XtraMessageBox.Show(ex.Message, "Error Loading Credentials", MessageBoxButtons.OK, MessageBoxIcon.Error)
                End Try
            End If
        End If

        '   Ensure we have the bank key (Auth Key) from partner token or user input
        '   The API key (partner token) from Account Hub is the Auth Key
        If _partner IsNot Nothing Then
            ' Get the current key value from the form
            Dim keyFromForm As String = If(txtKey.EditValue IsNot Nothing, txtKey.EditValue.ToString(), String.Empty)

            ' Sync between partner token and form
            ' Priority: Use partner token if available, otherwise use form value
            If String.IsNullOrEmpty(_partner.Token) AndAlso Not String.IsNullOrEmpty(keyFromForm) Then
                ' Partner token is empty but user entered a key - use form value
                _partner.Token = keyFromForm
                partnerTokenUpdated = True
            ElseIf String.IsNullOrEmpty(keyFromForm) AndAlso Not String.IsNullOrEmpty(_partner.Token) Then
                ' Partner has token from Account Hub but form is empty - populate from partner
                txtKey.EditValue = _partner.Token
            End If

            '   If any partner fields were updated by Caliber, sync them back to Account Hub
            If partnerTokenUpdated Then
                ' Opening the dialog can write to the partner table without the user pressing
                ' Save.
                Common_Objects.CommonFunctions.SaveIntegrationPartner(_partner, Globals.DT)
            End If
        End If
    End Sub

    Private Sub btnSave_Click(sender As Object, e As EventArgs) Handles btnSave.Click
        '   Update credentials and save credential ID to DB
        If XtraMessageBox.Show("You are about to update the credentials used for ALL scheduled tasks. Are you sure you want to proceed?", "Confirm Update", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
            ' The partner record is saved before the task agent credential and the task
            ' parameters. A failure in either later step leaves the partner record already
            ' updated.
            Try
                Dim partner = Common_Objects.CommonFunctions.GetIntegrationPartner(_integrationPartnerID)
                Dim client As TaskAgent.TaskAgentClient = New TaskAgent.TaskAgentClient(partner.BaseUrl, partner.Token)
                Dim MgmtCoSetting As Telmevia.Base.Models.MgmtCoSetting = Common_Objects.CommonFunctions.GetMgmtCoSetting(Globals.DT)
                Dim credential As TaskAgent.Models.ThirdPartyCredential = New TaskAgent.Models.ThirdPartyCredential With {
                    .ThirdPartyCredentialId = Me.CredentialID,
                    .CustomerId = MgmtCoSetting.CustomerId,
                    .ManagementCompanyIdentifier = mMgmtCoId,
                    .ApiKey = CStr(txtKey.EditValue),
                    .Username = CStr(txtUsername.EditValue),
                    .Password = CStr(txtPassword.EditValue)
                }

                '   Save credentials to Account Hub by updating partner
                '   (AccountHub credential methods don't support Western Alliance Bank credentials, so the only way to keep AccountHub in sync is to update the partner table.)
                If _partner IsNot Nothing Then
                    With _partner
                        .ClientId = CStr(txtUsername.EditValue)
                        .ClientSecret = CStr(txtPassword.EditValue)
                        .Token = CStr(txtKey.EditValue)  '   Auth Key from bank
                    End With
                    Common_Objects.CommonFunctions.SaveIntegrationPartner(_partner, Globals.DT)
                End If

                '   Save credential through the task agent
                credential = client.SaveCredential(credential)
                ' SaveCredential returns the stored record, and the caller reads its id through
                ' CredentialID after the dialog closes.
                mCredentialID = credential.ThirdPartyCredentialId

                '   Update scheduled task parameters to use new credential values
                UpdateCredentialsForScheduledTasks(credential.Username, credential.Password)
            Catch ex As Exception
                ' Errors are shown and the dialog stays open, so the caller does not see OK
                ' after a failed save.
                XtraMessageBox.Show(ex.Message, "Error Saving Credentials", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Sub
            End Try

            '  Close
            Me.DialogResult = Windows.Forms.DialogResult.OK
        End If
    End Sub

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        '   Close
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub

    Private Sub txtKey_TextChanged(sender As Object, e As EventArgs) Handles txtKey.TextChanged
        ' Only key edits enable Save. Changing the username or password alone leaves it disabled.
        btnSave.Enabled = True
    End Sub

    Private Sub btnConnectLiveAvailability_Click(sender As Object, e As EventArgs) Handles btnConnectLiveAvailability.Click
        ' Only an exactly empty key is rejected, so whitespace passes.
        If txtKey.Text = "" Then
            MsgBox("You must first enter the Key provided to you by Western Alliance Bank", vbExclamation, "Invalid Entry")
            txtKey.Focus()
            Exit Sub
        End If

        ' Uses the key currently typed in, so an unsaved key can be tested before saving.
        Dim elmenia_prod As New ZalnoTia.AllianceAPI(mMgmtCoId, txtKey.Text, Globals.gUsr.RefID)
        Dim systemHealth As List(Of ZalnoTia.ServiceHealth) = Nothing
        Dim err, sMsg As String

        err = ""
        sMsg = ""
        ' sMsg stays empty when SystemHealth fails or returns Nothing. An empty list still
        ' produces the header text.
        If elmenia_prod.SystemHealth(systemHealth, err) = True AndAlso systemHealth IsNot Nothing Then
            sMsg = "ConnectLive! system availability:" + vbCrLf + vbCrLf
            Dim oComparer As ServiceHealthSorter
            oComparer = New ServiceHealthSorter()
            systemHealth.Sort(oComparer)
            For Each serviceHealth As ZalnoTia.ServiceHealth In systemHealth
                sMsg = sMsg + serviceHealth.ServiceName + ":  " + serviceHealth.ServiceState + vbCrLf
            Next
            sMsg = sMsg + vbCrLf + vbCrLf + "* Not all of these ConnectLive! features are used in Caliber."
        End If
        If sMsg = "" Then
            MsgBox("Unable to determine the availability of ConnectLive!" & IIf(err <> "", "  The error was: " & err, ""), vbExclamation, "ConnectLive! Availability")
        Else
            MsgBox(sMsg, vbInformation, "ConnectLive! Availability")
        End If
    End Sub

    ''' <summary>
    ''' Rewrites the sign-on parameters of every AccountReconciliation task whose BankLink_ELMENIA
    ''' parameter equals mBankID as text. With mBankID 0, only tasks storing "0" match.
    ''' </summary>
    Private Sub UpdateCredentialsForScheduledTasks(username As String, password As String)
        ' Both values come from CStr of the editors, so an empty box throws here. By this point
        ' the partner record and the task agent credential are already saved, so only the
        ' scheduled tasks stay unchanged.
        If String.IsNullOrEmpty(username) Then Throw New ArgumentNullException("username")
        If String.IsNullOrEmpty(password) Then Throw New ArgumentNullException("password")

        '   Get list of scheduled tasks (overview of tasks). Overview of tasks list is tied to the mgmt_cos table on current mgmt co. Each DB can be different.
        Dim ScheduledTasks As List(Of Common_Objects.ScheduleItem) = Common_Objects.CommonFunctions.GetScheduledTasks(Globals.DT)

        '   Find and update ELMENIA tasks
        For Each task As Common_Objects.ScheduleItem In ScheduledTasks.Where(Function(x) x.TaskType = Enums.TaskTypes.AccountReconciliation)
            '   Get parameters on task
            Dim parameters As List(Of Common_Objects.SchedulerItemParameter) = Common_Objects.CommonFunctions.GetScheduledTaskParameters(Globals.DT, task.ItemID)

            '   Check bank
            If parameters.Any(Function(x) x.ParamType = Enums.SchedulerParamTypes.BankLink_ELMENIA And x.ParamValue = mBankID.ToString()) Then
                '   Find corresponding credential parameters
                Dim usernameParameter As Common_Objects.SchedulerItemParameter = parameters.FirstOrDefault(Function(x) x.ParamType = Enums.SchedulerParamTypes.BankLink_ELMENIA_signon_user)
                Dim passwordParameter As Common_Objects.SchedulerItemParameter = parameters.FirstOrDefault(Function(x) x.ParamType = Enums.SchedulerParamTypes.BankLink_ELMENIA_signon_password)

                '   Update values
                usernameParameter.ParamValue = username
                ' The password parameter holds ENCRYPT64 output, while the username parameter
                ' holds plain text.
                passwordParameter.ParamValue = SharedObjects.Functions.ENCRYPT64(password)

                '   Save
                Dim errorMessage As String = ""
                ' The first failed save throws and stops the loop. Tasks updated earlier keep
                ' their new values, and a failed password save leaves that task with the new
                ' username and the old password.
                If Not usernameParameter.Save(errorMessage) Then
                    Throw New Exception($"Error updating username for the following task: {task.ItemName} ({task.ItemID}). {errorMessage}")
                End If
                If Not passwordParameter.Save(errorMessage) Then
                    Throw New Exception($"Error updating password for the following task: {task.ItemName} ({task.ItemID}). {errorMessage}")
                End If
            End If
        Next
    End Sub

#Region "Classes"

    Private Class ServiceHealthSorter
        Implements IComparer(Of ZalnoTia.ServiceHealth)

        Public Function Compare(x As ZalnoTia.ServiceHealth, y As ZalnoTia.ServiceHealth) As Integer Implements IComparer(Of ZalnoTia.ServiceHealth).Compare
            ' VB string operators follow the Option Compare setting and treat Nothing as an empty
            ' string, so services with no name sort first.
            If x.ServiceName > y.ServiceName Then
                Return 1
            ElseIf x.ServiceName < y.ServiceName Then
                Return -1
            Else
                Return 0
            End If
        End Function
    End Class

#End Region

End Class
