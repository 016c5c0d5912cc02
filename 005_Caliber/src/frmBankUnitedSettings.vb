' Hosts an authorization flow for a BankUnited integration partner inside a WebView2 window. A
' constructor loads the partner record, builds the banking client and reads the authorization URL
' parts and redirect URI from the partner's BaseUrl. Clicking Authorize enlarges the form and
' navigates to the authorization page. When the browser starts navigating to the redirect URI, the
' code value is exchanged for a token, and ProcessCredentials writes the refresh token to the
' partner record and, when a task agent client exists, to a stored third-party credential.
Imports Caliber.TaskAgent
Imports Caliber.TaskAgent.Models
Imports Common_Objects
Imports Integrations

Public Class frmBankUnitedSettings
    Public thirdPartyCredential As ThirdPartyCredential
    Private ReadOnly _taskAgentClient As TaskAgentClient
    Private _partner As IntegrationPartner
    Private _bankUnitedClient As BankingIntegration.Clients.BankUnitedClient
    Private _tokenInfo As BankingIntegration.Models.TokenResponse
    Private _redirectUri As String
    Private _baseUrl As String
    Private _apiUrlAuth As String
    ''' <summary>
    ''' Username that identifies the refresh-token credential in the task agent, used both to look
    ''' it up and to create it.
    ''' </summary>
    Private Const ThirdPartyCredentialUserName = "BankUnitedRefreshToken"

    ''' <summary>
    ''' Opens without a task agent client, so ProcessCredentials later saves only to the partner
    ''' record. An unknown id throws, and CInt throws first if the id is not numeric.
    ''' </summary>
    Public Sub New(integrationId As String)
        InitializeComponent()

        Icon = SharedObjects.Globals.Favicon

        _partner = GetIntegrationPartner(CInt(integrationId))
        If _partner Is Nothing Then
            Throw New ArgumentException("Invalid Integration Partner ID.")
        Else
            ' True when the partner has no stored token, which shows the error label and hides the
            ' success label.
            Dim blnHasToken = String.IsNullOrEmpty(_partner.Token) OrElse _partner.Token = ""

            lblAuthSuccess.Visible = Not blnHasToken
            lblAuthError.Visible = blnHasToken

            _bankUnitedClient = New BankingIntegration.Clients.BankUnitedClient(_partner)

            ' Create a TokenInfo object and assign the refresh token to it
            _tokenInfo = New BankingIntegration.Models.TokenResponse()
            _tokenInfo.RefreshToken = _partner.Token

            ' GetAuthUrlInfo and ExtractRedirectUri both read _partner.BaseUrl, so they run only
            ' after the partner is loaded.
            GetAuthUrlInfo()

            ExtractRedirectUri()
        End If
    End Sub

    ''' <summary>
    ''' Same setup as the other constructor, but also keeps the task agent client and preloads any
    ''' credential already stored under the refresh-token username. Label visibility is left
    ''' unchanged here.
    ''' </summary>
    Public Sub New(taskAgentClient As TaskAgentClient, integrationId As String)
        InitializeComponent()

        Icon = SharedObjects.Globals.Favicon

        _partner = GetIntegrationPartner(CInt(integrationId))
        If _partner Is Nothing Then
            Throw New ArgumentException("Invalid Integration Partner ID.")
        End If

        _taskAgentClient = taskAgentClient
        thirdPartyCredential = _taskAgentClient.GetCredentialByUsername(ThirdPartyCredentialUserName)

        _bankUnitedClient = New BankingIntegration.Clients.BankUnitedClient(_partner)

        ' Create a TokenInfo object and assign the refresh token to it
        _tokenInfo = New BankingIntegration.Models.TokenResponse()
        _tokenInfo.RefreshToken = _partner.Token

        GetAuthUrlInfo()

        ExtractRedirectUri()
    End Sub

    Private Sub GetAuthUrlInfo()
        Try
            ' BaseUrl holds the base and the auth path separated by ';', so "A;B" gives _baseUrl A
            ' and _apiUrlAuth B. With no ';', urls(1) throws, the message box is shown and
            ' _apiUrlAuth stays Nothing.
            Dim urls As String() = _partner.BaseUrl.Split(";"c)
            _baseUrl = urls(0)
            _apiUrlAuth = urls(1)
        Catch ex As Exception
            MessageBox.Show($"Error extracting redirect URI: {ex.Message}", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub ExtractRedirectUri()
        Try
            Dim urlString As String = _partner.BaseUrl
            Dim redirectUriKey As String = "redirect_uri="
            ' Takes the text between "redirect_uri=" and the next '&' (or the end of the string),
            ' then URL-decodes it, so "x?redirect_uri=abc%2Fdef&scope=s" yields "abc/def". If the
            ' key is absent, _redirectUri stays Nothing and the navigation handler never
            ' intercepts.
            Dim startIndex As Integer = urlString.IndexOf(redirectUriKey)

            If startIndex >= 0 Then
                startIndex += redirectUriKey.Length
                Dim endIndex As Integer = urlString.IndexOf("&", startIndex)

                If endIndex >= 0 Then
                    _redirectUri = urlString.Substring(startIndex, endIndex - startIndex)
                Else
                    _redirectUri = urlString.Substring(startIndex)
                End If

                _redirectUri = Net.WebUtility.UrlDecode(_redirectUri)
            End If
        Catch ex As Exception
            MessageBox.Show($"Error extracting redirect URI: {ex.Message}", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub frmBankUnitedSettings_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Creation properties take effect only if set before the WebView2 core is initialized, so
        ' they come before EnsureCoreWebView2Async.
        wvMain.CreationProperties = New Microsoft.Web.WebView2.WinForms.CoreWebView2CreationProperties With {
            .UserDataFolder = SharedObjects.Globals.WebView2UserDataFolder()
        }

        ' Not awaited, so CoreWebView2 may still be Nothing when Authorize is clicked; the Catch
        ' in btnAuthorize_Click then reports the error.
        wvMain.EnsureCoreWebView2Async(Nothing, Nothing)
        AddHandler wvMain.NavigationStarting, AddressOf wvMain_NavigationStarting
    End Sub

    Private Sub wvMain_NavigationStarting(sender As Object, e As Microsoft.Web.WebView2.Core.CoreWebView2NavigationStartingEventArgs)
        ' Intercepts any navigation to the redirect URI and cancels it, so the redirect page
        ' itself is never loaded.
        If _redirectUri IsNot Nothing AndAlso e.Uri.StartsWith(_redirectUri) Then
            Dim uri = e.Uri
            Dim parts = uri.Split("?"c)
            If parts.Length > 1 Then
                Dim queryParams = parts(1).Split("&"c)
                Dim codeParam = queryParams.FirstOrDefault(Function(p) p.StartsWith("code="))
                If Not String.IsNullOrEmpty(codeParam) Then
                    ' Drops the 5-character "code=" prefix, so for "?state=s&code=XYZ" the code is
                    ' "XYZ".
                    Dim authCode = codeParam.Substring(5)

                    lblAuthSuccess.Visible = True

                    _tokenInfo = _bankUnitedClient.GetTokenAsync(authCode)
                    ' The success label ends up reflecting ProcessCredentials, which returns False
                    ' when the token response carries no refresh token.
                    lblAuthSuccess.Visible = ProcessCredentials(_tokenInfo.RefreshToken, _taskAgentClient, "")

                    AdaptForm(Me, "default")
                End If
            End If
            e.Cancel = True
        End If
    End Sub

    ''' <summary>
    ''' Returns False without saving when the value is empty. Otherwise, when a client is given, it
    ''' updates or creates the credential keyed by the refresh-token username, then stores the value
    ''' as the partner token and saves the partner.
    ''' </summary>
    Public Function ProcessCredentials(authCode As String, taskAgentClient As TaskAgentClient, MgmtCoID As String) As Boolean
        If String.IsNullOrEmpty(authCode) Then
            Return False
        End If

        If taskAgentClient IsNot Nothing Then
            thirdPartyCredential = _taskAgentClient.GetCredentialByUsername(ThirdPartyCredentialUserName)
            If thirdPartyCredential Is Nothing Then
                thirdPartyCredential = New ThirdPartyCredential() With {
                            .Username = ThirdPartyCredentialUserName,
                            .CustomerId = gMgmtCO.CustomerID,
                            .ManagementCompanyIdentifier = MgmtCoID,
                            .ApiKey = authCode
                        }
            Else
                If Not authCode = thirdPartyCredential.ApiKey Then
                    thirdPartyCredential.ApiKey = authCode
                End If
            End If
            ' The credential returned by the client replaces the local copy.
            thirdPartyCredential = taskAgentClient.SaveCredential(thirdPartyCredential)
            lblTaskAgentSuccess.Visible = True
        End If

        _partner.Token = authCode
        SaveIntegrationPartner(_partner, DT)

        Return True
    End Function

    Private Sub btnAuthorize_Click(sender As Object, e As EventArgs) Handles btnAuthorize.Click
        Try
            btnAuthorize.Enabled = False
            lblAuthError.Visible = False

            lblAuthSuccess.Visible = False

            ' Switching to the browser layout before navigating makes the WebView visible.
            AdaptForm(Me, "browser")

            wvMain.CoreWebView2.Navigate($"{_baseUrl}{_apiUrlAuth}")
        Catch ex As Exception
            lblAuthError.Visible = True
            btnAuthorize.Enabled = True
            MessageBox.Show($"Error during authorization: {ex.Message}", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub wvMain_NavigationCompleted(sender As Object, e As Microsoft.Web.WebView2.Core.CoreWebView2NavigationCompletedEventArgs) Handles wvMain.NavigationCompleted
        Try
            Dim webView As Microsoft.Web.WebView2.WinForms.WebView2 = DirectCast(sender, Microsoft.Web.WebView2.WinForms.WebView2)
            Dim uriString As String = webView.Source.AbsoluteUri

            If uriString.StartsWith(_redirectUri) Then
            End If
        Catch ex As Exception
            'needed to perform Catch block for UI errors - this is a catchall rather than something in particular
            lblAuthError.Visible = True
            MessageBox.Show($"Error processing navigation: {ex.Message}", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            ' Authorize is re-enabled after every completed navigation, whether or not it
            ' succeeded.
            btnAuthorize.Enabled = True
        End Try
    End Sub

    Private Sub AdaptForm(frm As Control, mode As String)
        If mode = "browser" Then
            frm.Size = New Size(536, 750)
            ' Shifts the form by half its width, so at width 536 the top edge rises 268 pixels.
            ' The compact branch moves it back down by the same amount.
            frm.Location = New Point(frm.Location.X, CInt(frm.Location.Y - frm.Width / 2))
            frm.Show()
            pnlAuthorize.Visible = False
            wvMain.Visible = True
            btnAuthorize.Enabled = False

            ' Buttons sit 70 pixels above the form's bottom edge, which gives y = 680 at height
            ' 750 and y = 122 at height 192.
            btnAuthorize.Location = New Point(btnAuthorize.Location.X, frm.Size.Height - 70)
            btnClose.Location = New Point(btnClose.Location.X, frm.Size.Height - 70)
        Else
            frm.Size = New Size(536, 192)
            frm.Location = New Point(frm.Location.X, CInt(frm.Location.Y + frm.Width / 2))
            frm.Show()
            pnlAuthorize.Visible = True
            wvMain.Visible = False
            btnAuthorize.Enabled = True

            btnAuthorize.Location = New Point(btnAuthorize.Location.X, frm.Size.Height - 70)
            btnClose.Location = New Point(btnClose.Location.X, frm.Size.Height - 70)
        End If
    End Sub

    Private Sub btnClose_Click(sender As Object, e As EventArgs) Handles btnClose.Click
        ' Setting DialogResult closes a modally shown form and reports Cancel to the caller.
        DialogResult = DialogResult.Cancel
    End Sub
End Class
