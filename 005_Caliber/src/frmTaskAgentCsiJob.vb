' Extends the base job form with a username and password saved as a third-party credential and a
' hold-for-funding check box kept in a named setting. The constructor reads the flag. Loading a
' job disables client selection and fills the credential fields from the first job configuration's
' credential id. Saving requires both fields and stores the credential through the task-agent
' client. It then writes the returned id into that first configuration before the base save runs,
' and stores the flag afterwards.
Imports DevExpress.XtraEditors
Imports Caliber.TaskAgent
Imports Caliber.TaskAgent.Models

Public Class frmTaskAgentCsiJob : Inherits frmTaskAgentJob

    Private Const VELTALIX_HOLD_FOR_FUNDING_SETTING_NAME As String = "CsiHoldForFunding"

    Public Sub New()
        ' This call is required by the designer.
        InitializeComponent()
    End Sub

    Public Sub New(taskAgentClient As TaskAgentClient, scheduledJobId As Integer, jobType As TaskAgentJobType)
        MyBase.New(taskAgentClient, scheduledJobId, jobType, True)

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.Icon = SharedObjects.Globals.Favicon
        GetVeltalixHoldForFunding()
    End Sub

    Private Sub GetVeltalixHoldForFunding()
        Dim holdForFunding = ""
        Globals.DT.GetSettingValue(VELTALIX_HOLD_FOR_FUNDING_SETTING_NAME, holdForFunding)
        ' An empty or missing setting reads as False; any other stored text must parse as True or
        ' False, or Boolean.Parse throws.
        chkHoldForFunding.Checked = Boolean.Parse(If(Not String.IsNullOrEmpty(holdForFunding),holdForFunding,"False"))
    End Sub
    
    Private Sub UnableClientSelection()
        lueAllClients.Enabled = False
    End Sub

    Protected Overrides Sub btnSave_Click(sender As Object, e As EventArgs)
        If String.IsNullOrWhiteSpace(txtUsername.Text) OrElse
           String.IsNullOrWhiteSpace(txtPassword.Text)
            
           MessageBox.Show("You must insert the username and password.", "Invalid parameters", MessageBoxButtons.OK, MessageBoxIcon.Warning)
           Return
        End If
        
        If (IsTaskValid()) Then
            ' Both this call and the next line use FirstOrDefault with no null check, so the job
            ' must have at least one configuration.
            Dim thirdPartyCredentialsId = InsertThirdPartyCredentials(txtUsername.Text, txtPassword.Text, Job.JobConfigurations.FirstOrDefault().ThirdPartyCredentialId)

            ' Set before the base save so the job is stored pointing at the saved credential,
            ' including one created on this save.
            Job.JobConfigurations.FirstOrDefault().ThirdPartyCredentialId = thirdPartyCredentialsId
            MyBase.btnSave_Click(sender, e)
            Globals.DT.SetSetting(VELTALIX_HOLD_FOR_FUNDING_SETTING_NAME,chkHoldForFunding.Checked)
        End If
    End Sub

    Protected Overrides Sub LoadScheduledJobUI(id As Integer)
        MyBase.LoadScheduledJobUI(id)
        UnableClientSelection()

        If (Job.JobConfigurations.FirstOrDefault().ThirdPartyCredentialId.HasValue) Then
            Dim credentials As ThirdPartyCredential = TaskAgentClient.GetCredential(Job.JobConfigurations.FirstOrDefault().ThirdPartyCredentialId.Value)

            If (credentials IsNot Nothing) Then
                txtUsername.Text = credentials.Username
                txtPassword.Text = credentials.Password
            End If
        End If

    End Sub

    Private Function InsertThirdPartyCredentials(userName As String, password As String, credentialsId As Integer?) As Integer
        Dim mgmtSettings = Common_Objects.CommonFunctions.GetMgmtCoSetting(Globals.DT)

        ' A missing id is sent as 0, as on a first save; an existing id is sent unchanged.
        Dim credentials As New ThirdPartyCredential With {.ThirdPartyCredentialId = IIf(Not credentialsId.HasValue, 0, credentialsId),
            .CustomerId = mgmtSettings.CustomerId,
            .ManagementCompanyIdentifier = mgmtSettings.MgmtCoId,
            .Username = userName,
            .Password = password
            }

        Dim result = TaskAgentClient.SaveCredential(credentials)
        Return result.ThirdPartyCredentialId
    End Function

    Private Sub grpboxSftpConfiguration_Enter(sender As Object, e As EventArgs) Handles grpboxSftpConfiguration.Enter

    End Sub
End Class
