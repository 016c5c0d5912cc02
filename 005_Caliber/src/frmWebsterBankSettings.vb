' Small dialog that edits a short name. It shows the name passed to the constructor, and when Save
' is clicked it keeps the text box value, returns DialogResult.OK and closes. The caller reads
' ShortName afterwards. A separate private routine copies a non-empty text box value into the
' integration partner's ClientId and saves the partner.
Imports Integrations
Imports DevExpress.XtraEditors

Public Class frmWebsterBankSettings
    Private _partner As Integrations.IntegrationPartner
    Private Const _taskAgentPartnerID As Integer = 3

    Private mCredentialID As Integer
    Private mUpdateTaskAgent As Boolean

    Public Property ShortName() As String
        Get
            ' Reads the text box live, so after the dialog closes the value is whatever was last
            ' typed, whether or not Save was clicked.
            Return txtShortName.Text
        End Get
        Set(ByVal value As String)
            txtShortName.Text = value
            mShortName = value
        End Set
    End Property

    Private mShortName As String

    Public Sub New(sShortName As String)
        ' This call is required by the designer.
        InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.
        Icon = SharedObjects.Globals.Favicon
        ShortName = sShortName
    End Sub

    Private Sub btnSave_Click(sender As Object, e As EventArgs) Handles btnSave.Click
        Try

            mShortName = txtShortName.Text

            ' Setting DialogResult lets the caller of ShowDialog tell a save apart from a cancel.
            Me.DialogResult = DialogResult.OK
            Me.Close()

        Catch ex As Exception
            XtraMessageBox.Show(ex.Message, "Error Saving short name", MessageBoxButtons.OK, MessageBoxIcon.Error)

        End Try
    End Sub

    Private Sub SaveIntegrationPartner()

        ' An empty text box leaves the partner's existing ClientId unchanged.
        If Not String.IsNullOrEmpty(txtShortName.EditValue) Then _partner.ClientId = txtShortName.EditValue
        Common_Objects.CommonFunctions.SaveIntegrationPartner(_partner, Globals.DT)

    End Sub

End Class
