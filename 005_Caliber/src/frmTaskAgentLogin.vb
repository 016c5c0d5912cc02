' Shows a credentials dialog for one integration partner, chosen by an id given to the
' constructor. Save checks that username and password are filled in. It then loads the partner
' record, puts the two values into its ClientId and ClientSecret, and saves it through
' SaveIntegrationPartner. The caller learns the outcome from DialogResult. ImportLookUpItem is a
' small lookup row keyed by provider and ID.
Imports Caliber.Common_Objects.CommonFunctions
Imports Caliber.Integrations
Imports Caliber.TaskAgent
Imports DevExpress.XtraEditors
Imports SharedObjects.Globals

Class ImportLookUpItem
    Public ReadOnly Property Key() As String
        Get
            ' Key joins Provider and ID with a dot, so Provider "A" with ID 7 gives "A.7".
            Return $"{Provider}.{ID}"
        End Get
    End Property

    Property DisplayName As String
    Property Provider As String
    Property ID As Integer
End Class

Public Class frmTaskAgentLogin
    Private _integrationPartnerId As Integer

    Public Sub New(integrationPartnerId As Integer)
        ' Zero or negative ids are rejected before the form is built, so the save handler can
        ' always look up a partner.
        If integrationPartnerId <= 0 Then
            Throw New ArgumentException("integrationPartnerId")
        End If

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.Icon = Favicon
        _integrationPartnerId = integrationPartnerId
    End Sub

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        Me.DialogResult = DialogResult.Cancel
    End Sub

    Private Async Sub btnSave_Click(sender As Object, e As EventArgs) Handles btnSave.Click
        ' CStr of an empty editor gives Nothing, which IsNullOrEmpty also catches.
        If String.IsNullOrEmpty(CStr(txtUsername.EditValue)) Then
            XtraMessageBox.Show("Please enter a username.", "Username Required", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Return
        End If

        If String.IsNullOrEmpty(CStr(txtPassword.EditValue)) Then
            XtraMessageBox.Show("Please enter a password", "Password Required", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Return
        End If

        Dim integrationPartner = GetIntegrationPartner(_integrationPartnerId)
        Dim taskAgent As New TaskAgentClient(integrationPartner.BaseUrl, "")

        Dim username As String = txtUsername.EditValue
        Dim password As String = txtPassword.EditValue
        ' Only the partner object in memory changes here; nothing is stored until
        ' SaveIntegrationPartner runs.
        integrationPartner.ClientId = username
        integrationPartner.ClientSecret = password

        Try
            SaveIntegrationPartner(integrationPartner, DT)
        Catch ex As Exception
            ' On failure DialogResult stays unset, so the dialog remains open for another try.
            XtraMessageBox.Show(ex.Message, "Login Failed", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return
        End Try

        XtraMessageBox.Show("Credentials updated successfully.", "Login Successful", MessageBoxButtons.OK, MessageBoxIcon.Information)
        ' Setting DialogResult closes the modal dialog and gives the caller OK.
        Me.DialogResult = DialogResult.OK
    End Sub

End Class
