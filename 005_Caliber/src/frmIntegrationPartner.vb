''' <summary>
''' Edits one integration partner record. The constructor loads the record by ID, throws
''' ArgumentException if none exists, relabels the two credential editors to suit the partner and
''' fills all four editors, and on load the credential editors are enabled only if the partner
''' allows credential edits. Saving writes the editors back to the record and, when the
''' constructor's flag asks for it, also sends the two credential values as a third-party credential
''' to the service set up under partner 3, keeping the returned credential ID for callers through
''' CredentialID. A successful save closes the form with DialogResult OK.
''' </summary>
Public Class frmIntegrationPartner

    Private _partner As Integrations.IntegrationPartner

    ''' <summary>
    ''' This partner's stored BaseUrl and Token address the service that receives credentials when
    ''' mUpdateTaskAgent is set.
    ''' </summary>
    Private Const _taskAgentPartnerID As Integer = 3
    Private Const _smartstreetPartnerID As Integer = 13
    Private Const _enterprisePartnerID As Integer = 14
    Private Const _hoaInvestPartnerID As Integer = 16

    ReadOnly Property CredentialID As Integer
        Get
            Return mCredentialID
        End Get
    End Property
    ''' <summary>
    ''' Starts at 0 and changes only after a credential save in SaveIntegrationPartner returns.
    ''' </summary>
    Private mCredentialID As Integer
    Private mUpdateTaskAgent As Boolean

    Sub New(ByVal id As Integer, updateTaskAgent As Boolean)
        InitializeComponent()
        Icon = SharedObjects.Globals.Favicon
        _partner = Common_Objects.CommonFunctions.GetIntegrationPartner(id)
        If _partner Is Nothing Then
            Throw New ArgumentException("Invalid Integration Partner ID.")
        End If
        ' Partners 13 and 14 take a username, 16 takes an email, and every other ID takes a client
        ' ID and secret. Only the captions change; the values still go to ClientId and
        ' ClientSecret.
        Select Case _partner.IntegrationPartnerID
            Case _smartstreetPartnerID, _enterprisePartnerID
                LabelControl2.Text = "Username:"
                LabelControl3.Text = "Password:"
            Case _hoaInvestPartnerID
                LabelControl2.Text = "Email:"
                LabelControl3.Text = "Password:"
            Case Else
                LabelControl2.Text = "Client ID:"
                LabelControl3.Text = "Client Secret:"
        End Select
        txtCompanyName.EditValue = _partner.CompanyName
        txtClientID.EditValue = _partner.ClientId
        txtClientSecret.EditValue = _partner.ClientSecret
        txtBaseUrl.EditValue = _partner.BaseUrl

        mUpdateTaskAgent = updateTaskAgent
    End Sub
    Private Sub SaveIntegrationPartner()

        _partner.CompanyName = CStr(txtCompanyName.EditValue)
        _partner.BaseUrl = CStr(txtBaseUrl.EditValue)
        ' A blank editor leaves the stored value as it was, so an empty field never clears an
        ' existing ClientId or ClientSecret in the saved record.
        If Not String.IsNullOrEmpty(CStr(txtClientID.EditValue)) Then _
            _partner.ClientId = CStr(txtClientID.EditValue)
        If Not String.IsNullOrEmpty(CStr(txtClientSecret.EditValue)) Then _
            _partner.ClientSecret = CStr(txtClientSecret.EditValue)

        Common_Objects.CommonFunctions.SaveIntegrationPartner(_partner, DT)

        If mUpdateTaskAgent Then

            Dim taIntegrationPartner = Common_Objects.CommonFunctions.GetIntegrationPartner(_taskAgentPartnerID)
            Dim taClient = New Caliber.TaskAgent.TaskAgentClient(taIntegrationPartner.BaseUrl, taIntegrationPartner.Token)
            Dim settings As Telmevia.Base.Models.MgmtCoSetting = Common_Objects.CommonFunctions.GetMgmtCoSetting(DT)
            ' Sent with the current CredentialID, then replaced by the object the service returns,
            ' whose ID is kept in mCredentialID.
            Dim credential = New Caliber.TaskAgent.Models.ThirdPartyCredential With
            {
                .ThirdPartyCredentialId = CredentialID,
                .CustomerId = settings.CustomerId,
                .ManagementCompanyIdentifier = CStr(0),
                .ApiKey = String.Empty,
                .Username = CStr(txtClientID.EditValue),
                .Password = CStr(txtClientSecret.EditValue)
            }
            credential = taClient.SaveCredential(credential)
            mCredentialID = credential.ThirdPartyCredentialId

        End If

    End Sub
    ''' <summary>
    ''' Any exception from saving, including the credential call, is shown to the user and leaves
    ''' the form open with its edits, so DialogResult is set only when every step succeeded.
    ''' </summary>
    Private Sub btnSave_Click(sender As Object, e As EventArgs) Handles btnSave.Click
        Try
            SaveIntegrationPartner()
            DialogResult = Windows.Forms.DialogResult.OK
            Close()
        Catch ex As Exception
            DevExpress.XtraEditors.XtraMessageBox.Show(ex.Message, "Error Saving Integration Partner", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub
    ''' <summary>
    ''' Runs after the constructor, so _partner is already loaded here.
    ''' </summary>
    Private Sub frmIntegrationPartner_Load(sender As Object, e As EventArgs) Handles Me.Load
        txtClientID.Enabled = _partner.AllowCredentialsEdit
        txtClientSecret.Enabled = _partner.AllowCredentialsEdit
    End Sub
End Class
