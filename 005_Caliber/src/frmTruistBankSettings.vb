' Runs an OAuth authorization-code sign-in for a Truist integration partner inside an embedded
' WebView2 and stores the returned refresh token on the partner record. The constructor loads the
' partner, builds a TruistClient from it and seeds the token state from the stored token. The
' Authorize button checks the credentials and opens the authorize URL. Each finished navigation is
' then inspected: sign-in pages switch the form to a tall browser layout. A redirect carrying a
' code is exchanged for tokens by a Basic-authenticated POST, and the refresh token is saved.
' AdaptForm switches between the compact and browser layouts and records the current one in
' frmMode.
Imports System.IO
Imports System.Net
Imports System.Text
Imports Integrations
Imports Common_Objects.CommonFunctions
Imports Caliber.BankingIntegration.Clients
Imports Caliber.BankingIntegration.Models

Public Class frmTruistBankSettings
    Private _partner As IntegrationPartner
    Private _truistClient As TruistClient
    Private _tokenInfo As TokenResponse
    ''' <summary>
    ''' Holds the current layout so AdaptForm resizes and moves the form only when the mode actually
    ''' changes; it starts as "default" to match the compact designer layout.
    ''' </summary>
    Private frmMode As String = "default" 'default or browser
    Private appDataFolder As String = (Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData)) + "\Caliber\"
    Private credFile As String = ""

    Public Sub New(integrationId As String)
        InitializeComponent()

        Me.Icon = SharedObjects.Globals.Favicon

        ' CInt throws on a non-numeric ID before the Nothing check is reached.
        _partner = GetIntegrationPartner(CInt(integrationId))
        If _partner Is Nothing Then
            Throw New ArgumentException("Invalid Integration Partner ID.")
        End If

        _truistClient = New TruistClient(_partner)
        _tokenInfo = New TokenResponse()
        ' Only the refresh token is seeded, and Load uses its presence to show the success label
        ' for an earlier authorization.
        _tokenInfo.RefreshToken = _partner.Token
    End Sub

    Private Sub frmTruistBankSettings_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        wvMain.CreationProperties = New Microsoft.Web.WebView2.WinForms.CoreWebView2CreationProperties() With {
            .UserDataFolder = SharedObjects.Globals.WebView2UserDataFolder()
            }
        ' The initialization is not awaited; if it has not finished when Authorize is clicked,
        ' CoreWebView2 is Nothing, and the Navigate call throws into that handler's Catch.
        wvMain.EnsureCoreWebView2Async(Nothing, Nothing)

        lblAuthSuccess.Visible = Not String.IsNullOrEmpty(_tokenInfo.RefreshToken)
        lblAuthError.Visible = False

    End Sub

    Private Sub btnAuthorize_Click(sender As Object, e As EventArgs) Handles btnAuthorize.Click

        ' This check sits before the Try, so missing credentials give a warning and leave the
        ' buttons and labels untouched.
        If String.IsNullOrEmpty(_partner.ClientId) OrElse String.IsNullOrEmpty(_partner.ClientSecret) Then
            MessageBox.Show("The Truist integration partner has no Client ID or Client Secret. Enter them on the integration partner before authorizing.", "Truist Bank Settings", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Exit Sub
        End If

        Try
            btnAuthorize.Enabled = False
            lblAuthError.Visible = False
            lblAuthSuccess.Visible = False
            lblTaskAgentSuccess.Visible = False

            If String.IsNullOrEmpty(_truistClient.AuthorizeUrl) OrElse String.IsNullOrEmpty(_truistClient.RedirectUri) Then
                Throw New Exception("The Truist integration partner BaseUrl has no authorize url with a redirect_uri (expected baseUrl;authorize?...;authorization_code;refresh_token).")
            End If
            ' The button stays disabled from here; it is re-enabled by the layout switch back to
            ' default, by a finished token exchange or by an error.
            wvMain.CoreWebView2.Navigate(_truistClient.AuthorizeUrl)

        Catch ex As Exception
            lblAuthError.Visible = True
            btnAuthorize.Enabled = True
        End Try
    End Sub

    ''' <summary>
    ''' Has no return type, so it returns the WebResponse as Object, and the caller disposes it.
    ''' GetResponse throws a WebException on an error status, which the caller's Catch handles.
    ''' </summary>
    Private Function TruistHTTPCall(url As String, body As String, authInfo As String, method As String)
        Dim httpRequest As HttpWebRequest = WebRequest.Create(url)
        Dim postBytes As Byte() = (New UTF8Encoding()).GetBytes(body)
        httpRequest.Method = method
        httpRequest.ContentType = "application/x-www-form-urlencoded"
        httpRequest.ContentLength = postBytes.Length
        ' The "id:secret" string is Base64-encoded to form HTTP Basic credentials.
        httpRequest.Headers("Authorization") = "Basic " & Convert.ToBase64String(System.Text.Encoding.Default.GetBytes(authInfo))
        Using requestStream As System.IO.Stream = httpRequest.GetRequestStream()
            requestStream.Write(postBytes, 0, postBytes.Length)
        End Using
        Return httpRequest.GetResponse
    End Function


    Private Sub btnClose_Click(sender As Object, e As EventArgs) Handles btnClose.Click
        Me.DialogResult = DialogResult.Cancel
    End Sub


    Private Sub wvMain_NavigationCompleted(sender As Object, e As Microsoft.Web.WebView2.Core.CoreWebView2NavigationCompletedEventArgs) Handles wvMain.NavigationCompleted
        Dim frm As Control
        Try
            frm = CType(sender, Microsoft.Web.WebView2.WinForms.WebView2).Parent
            Dim currUrl As String = CType(sender, Microsoft.Web.WebView2.WinForms.WebView2).Source.AbsoluteUri

            If currUrl.Contains("forgotpassword") Then
                AdaptForm(frm, "default")
                Return
            End If

            ' Parsed case-insensitively, with the first value kept for a repeated key and pieces
            ' without "=" skipped. For example, "?code=a%2Fb&state=x" gives code "a/b".
            Dim query As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)
            For Each p As String In CType(sender, Microsoft.Web.WebView2.WinForms.WebView2).Source.Query.TrimStart("?"c).Split("&"c)
                Dim pair = p.Split(New Char() {"="c}, 2)
                If pair.Length = 2 AndAlso Not query.ContainsKey(pair(0)) Then
                    query.Add(pair(0), Uri.UnescapeDataString(pair(1)))
                End If
            Next

            ' Any page that is not the redirect URI with a code or errorCode is treated as part of
            ' the sign-in and shown in the browser layout.
            If Not (currUrl.StartsWith(_truistClient.RedirectUri, StringComparison.OrdinalIgnoreCase) AndAlso
            (query.ContainsKey("code") OrElse query.ContainsKey("errorCode"))) Then
                AdaptForm(frm, "browser")
                Return
            End If

            If query.ContainsKey("errorCode") Then
                ' Throwing routes to the Catch, which shows only the generic error label; the
                ' message text is not displayed.
                Select Case query("errorCode")
                    Case "107"
                        Throw New Exception("Invalid User for Truist.")
                    Case Else
                        Throw New Exception($"Truist returned error code {query("errorCode")}.")
                End Select
            End If

            AdaptForm(frm, "default")
            Dim authCode As String = query("code")
            Dim tokenUrl As String = _truistClient.TokenUrl
            ' The code and redirect URI are escaped again because the query values were unescaped
            ' during parsing.
            Dim body As String = $"code={Uri.EscapeDataString(authCode)}" +
                $"&redirect_uri={Uri.EscapeDataString(_truistClient.RedirectUri)}" +
                $"&grant_type={_truistClient.GrantTypeAuthorization}"
            Dim authInfo As String = $"{_partner.ClientId}:{_partner.ClientSecret}"
            Dim tokenInfoResponse As List(Of Newtonsoft.Json.Linq.JToken)
            Using response As WebResponse = Me.TruistHTTPCall(tokenUrl, body, authInfo, "POST")
                Using dataStream As Stream = response.GetResponseStream()
                    Using reader As New StreamReader(dataStream)
                        tokenInfoResponse = Newtonsoft.Json.Linq.JObject.Parse(reader.ReadToEnd).Children.ToList()
                    End Using
                End Using
            End Using
            ' Cleared first so that a response without refresh_token saves nothing and leaves the
            ' success label hidden.
            _tokenInfo.RefreshToken = Nothing
            ' Each child of a JObject is a JProperty, so the cast holds; the access token and TTL
            ' are kept only in memory.
            For Each item As Newtonsoft.Json.Linq.JProperty In tokenInfoResponse
                If item.Name.Equals("refresh_token") Then _tokenInfo.RefreshToken = CStr(item.Value)
                If item.Name.Equals("access_token") Then _tokenInfo.AccessToken = CStr(item.Value)
                If item.Name.Equals("refresh_token_expires_in") Then _tokenInfo.RefreshTokenTTL = CStr(item.Value)
            Next

            If _tokenInfo.RefreshToken IsNot Nothing Then
                _partner.Token = _tokenInfo.RefreshToken
                SaveIntegrationPartner(_partner, Globals.DT)
                lblAuthSuccess.Visible = True
            End If
            btnAuthorize.Enabled = True

        Catch ex As Exception
            ' Uses Me rather than frm, because frm may be unassigned if the failure came before
            ' its cast.
            AdaptForm(Me, "default")
            lblAuthError.Visible = True
            btnAuthorize.Enabled = True
        End Try
    End Sub

    Private Sub AdaptForm(frm As Control, mode As String)

        If mode <> frmMode Then
            frmMode = mode
            If mode = "browser" Then
                frm.Size = New Size(536, 935)
                ' After the resize the width is 536, so the form moves up by 268 px. The default
                ' branch moves it down by the same amount, so alternating modes restores the
                ' position.
                frm.Location = New Point(frm.Location.X, frm.Location.Y - frm.Width / 2)
                frm.Show()
                pnlAuthorize.Visible = False
                wvMain.Visible = True
                btnAuthorize.Enabled = False
                ' The buttons sit 70 px above the bottom edge, at y 865 in the browser layout and
                ' y 140 in the default one.
                btnAuthorize.Location = New Point(btnAuthorize.Location.X, frm.Size.Height - 70)
                btnClose.Location = New Point(btnClose.Location.X, frm.Size.Height - 70)
            Else
                frm.Size = New Size(536, 210)
                frm.Location = New Point(frm.Location.X, frm.Location.Y + frm.Width / 2)
                frm.Show()
                pnlAuthorize.Visible = True
                wvMain.Visible = False
                btnAuthorize.Enabled = True
                btnAuthorize.Location = New Point(btnAuthorize.Location.X, frm.Size.Height - 70)
                btnClose.Location = New Point(btnClose.Location.X, frm.Size.Height - 70)
            End If
        End If

    End Sub
End Class
