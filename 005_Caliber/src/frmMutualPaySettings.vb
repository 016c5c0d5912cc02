' A dialog for editing a user name, a password and a list of credential settings held in mBCS. The
' constructor fills the text boxes by matching each setting's name to a credential type. On save,
' every existing setting is marked deleted, then the four edited values are written back. Matching
' entries are restored and missing ones are added, so only those four stay live. The caller reads
' DialogResult, Uname and Password, and finds the edits on mBCS.
Imports Common_Objects
Imports AlmeVo
Public Class frmMutualPaySettings

#Region "Variables"
    ''' <summary>
    ''' Settings object passed in at construction; the save handler marks, restores and adds entries
    ''' on it directly.
    ''' </summary>
    Private mBCS As Bank.BankCredentialSettings = Nothing
#End Region

    Public Sub New(ByVal uname As String, ByVal pword As String, ByVal bcs As Bank.BankCredentialSettings)
        InitializeComponent()
        Icon = SharedObjects.Globals.Favicon
        txtUserName.Text = uname
        txtPassword.Text = pword
        mBCS = bcs

        ' Settings whose name matches no case below leave their text box unchanged.
        For Each bcst As Bank.BankCredentialSettings.BankCredentialSetting In mBCS.CredentialSettings
            Select Case CType(iNull(bcst.SettingName, 0, True), Enums.AdvancedIntegrationCredentialTypes)
                Case Enums.AdvancedIntegrationCredentialTypes.ClientID
                    txtAAClientID.Text = SharedObjects.Functions.DECRYPT64(bcst.SettingValue)
                Case Enums.AdvancedIntegrationCredentialTypes.ClientSecret
                    txtAAClientSecret.Text = SharedObjects.Functions.DECRYPT64(bcst.SettingValue)
                Case Enums.AdvancedIntegrationCredentialTypes.BaseUrl
                    txtUrl.Text = bcst.SettingValue
                Case Enums.AdvancedIntegrationCredentialTypes.EnableVendorPayPaymentMethod
                    ' CBool accepts the "True"/"False" text written on save by CStr.
                    CheckEditPaymentType.Checked = CBool(bcst.SettingValue)
            End Select
        Next

    End Sub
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

    Private Sub btnSave_Click(sender As Object, e As EventArgs) Handles btnSave.Click
        ' Marking everything deleted first means any setting not rewritten below stays deleted.
        For Each bcst As Bank.BankCredentialSettings.BankCredentialSetting In mBCS.CredentialSettings
            bcst.IsDeleted = True
        Next

        SetCredentialSetting(Enums.AdvancedIntegrationCredentialTypes.ClientID, SharedObjects.Functions.ENCRYPT64(txtAAClientID.Text))
        SetCredentialSetting(Enums.AdvancedIntegrationCredentialTypes.ClientSecret, SharedObjects.Functions.ENCRYPT64(txtAAClientSecret.Text))
        SetCredentialSetting(Enums.AdvancedIntegrationCredentialTypes.EnableVendorPayPaymentMethod, CStr(CheckEditPaymentType.Checked))
        SetCredentialSetting(Enums.AdvancedIntegrationCredentialTypes.BaseUrl, txtUrl.Text)

        DialogResult = System.Windows.Forms.DialogResult.OK
    End Sub
    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        DialogResult = System.Windows.Forms.DialogResult.Cancel
    End Sub

    ''' <summary>
    ''' Reuses the first setting whose name matches aict and clears its deleted flag, or adds a new
    ''' one, then stores the value.
    ''' </summary>
    Private Sub SetCredentialSetting(ByVal aict As Enums.AdvancedIntegrationCredentialTypes, ByVal settingvalue As String)
        Dim bcst As Bank.BankCredentialSettings.BankCredentialSetting = Nothing

        For Each credentialSettings As Bank.BankCredentialSettings.BankCredentialSetting In mBCS.CredentialSettings
            If iNull(credentialSettings.SettingName, 0, True) = iNull(aict, 0, True) Then
                bcst = credentialSettings
                bcst.IsDeleted = False
                Exit For
            End If
        Next
        If bcst Is Nothing Then
            bcst = New Bank.BankCredentialSettings.BankCredentialSetting
            bcst.SettingName = CStr(iNull(aict, 0, True))
            mBCS.CredentialSettings.Add(bcst)
        End If

        bcst.SettingValue = settingvalue
    End Sub
End Class
