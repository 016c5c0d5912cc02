' A dialog that edits a username and password held by a remote task agent service and reports the
' outcome through its DialogResult. The constructor seeds the text boxes and the credential ID. On
' load, a positive ID fetches the stored credential and overwrites the seeded values. Saving,
' after confirmation, sends the edited values and keeps the ID the service returns, which callers
' read through CredentialID along with Uname and Password. Load and save each build a fresh client
' from the integration partner record.
Imports Caliber.Base.Models
Imports Caliber.TaskAgent
Imports Caliber.TaskAgent.Models
Imports DevExpress.XtraEditors
Imports Integrations
Imports SharedObjects
Imports System.Windows.Forms

Public Class frmUnionBankSettings
    ''' <summary>
    ''' The partner record looked up with this constant supplies the base URL and token that both
    ''' load and save use to reach the service.
    ''' </summary>
    Private Const _integrationPartnerID As Integer = 3
    Private mMgmtCoId As Integer
    ''' <summary>
    ''' Starts as the ID passed to the constructor and is replaced only after a successful save.
    ''' </summary>
    Private mCredentialID As Integer
    Public ReadOnly Property CredentialID() As Integer
        Get
            Return mCredentialID
        End Get
    End Property

    Public ReadOnly Property Uname() As String
        Get
            Return txtUserName.Text
        End Get
    End Property

    Public ReadOnly Property Password() As String
        Get
            Return txtPassword.Text
        End Get
    End Property

    Public Sub New(ByVal uname As String, ByVal pword As String, ByVal mgmtCoId As Integer, taskAgentCredentialId As Integer)

        ' This call is required by the designer.
        InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.
        Icon = Globals.Favicon
        txtUserName.Text = uname
        txtPassword.Text = pword
        Me.mCredentialID = taskAgentCredentialId
        mMgmtCoId = mgmtCoId
    End Sub

    Private Sub btnSave_Click(sender As Object, e As EventArgs) Handles btnSave.Click
        ' Answering No leaves the form open with no result set.
        If XtraMessageBox.Show("You are about to update the credentials used for ALL advanced scheduled tasks. Are you sure you want to proceed?", "Confirm Update", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then


            Try
                Dim intergration = Common_Objects.CommonFunctions.GetIntegrationPartner(_integrationPartnerID)
                Dim taskAgentClient As New TaskAgentClient(intergration.BaseUrl, intergration.Token)
                Dim mgmtCoSetting As Telmevia.Base.Models.MgmtCoSetting = Common_Objects.CommonFunctions.GetMgmtCoSetting(DT)

                ' The current CredentialID goes with the request, and the management company ID is
                ' sent as text.
                Dim credential = New Caliber.TaskAgent.Models.ThirdPartyCredential With {
                .ThirdPartyCredentialId = CredentialID,
                .CustomerId = mgmtCoSetting.CustomerId,
                .ManagementCompanyIdentifier = CStr(mMgmtCoId),
                .ApiKey = "",
                .Username = CStr(txtUserName.EditValue),
                .Password = CStr(txtPassword.EditValue)
            }
                credential = taskAgentClient.SaveCredential(credential)
                ' Callers reading CredentialID after OK get whatever ID the service returned, not
                ' necessarily the one passed in.
                mCredentialID = credential.ThirdPartyCredentialId
            Catch ex As Exception
                XtraMessageBox.Show(ex.Message, "Error Saving Credentials", MessageBoxButtons.OK, MessageBoxIcon.Error)
                ' Exiting here skips setting DialogResult, so the dialog stays open and the
                ' previous ID is kept.
                Exit Sub
            End Try
            MyBase.DialogResult = Windows.Forms.DialogResult.OK
        End If

    End Sub

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        MyBase.DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub

    Private Sub frmUnionBankSettings_Load(sender As Object, e As EventArgs) Handles Me.Load
        ' With an ID of zero or below, nothing is fetched and the constructor's values stay in the
        ' boxes.
        If CredentialID > 0 Then
            Dim intergration = Common_Objects.CommonFunctions.GetIntegrationPartner(_integrationPartnerID)
            Dim taskAgentClient As New TaskAgentClient(intergration.BaseUrl, intergration.Token)
            Try
                Dim credential As Caliber.TaskAgent.Models.ThirdPartyCredential = taskAgentClient.GetCredential(CredentialID)
                txtUserName.EditValue = credential.Username
                txtPassword.EditValue = credential.Password
            Catch ex As Exception
                ' A failed fetch is only reported, and the form stays usable.
                XtraMessageBox.Show(ex.Message, "Error Loading Credentials", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End Try
        End If
    End Sub
End Class
