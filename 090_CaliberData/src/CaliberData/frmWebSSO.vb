' Signs the user in through a WebView2 browser and captures the access and refresh tokens that the
' web page keeps in localStorage. On load the form sets the browser's user data folder, deletes
' cookies and opens the suite manager URL. Every completed navigation clears local and session
' storage. Each source change away from that URL and from login pages reads both tokens back and
' closes the form once an access token exists. Callers read Token and RefreshToken after the
' dialog closes.
Imports System.Threading
Imports Microsoft.Web.WebView2.Core
Imports Timer = System.Windows.Forms.Timer

Namespace CaliberData
Public Class frmWebSSO
    Private mSuiteManagerUrl As String
    Private mSuiteManagerSSOUrlEnding As String

    Sub New(ByVal suiteManagerUrl As String, ByVal suiteManagerSSOUrlEnding As String)
        Me.mSuiteManagerUrl = suiteManagerUrl
        Me.mSuiteManagerSSOUrlEnding = suiteManagerSSOUrlEnding
        InitializeComponent()
        Me.Icon = SharedObjects.Globals.Favicon
        ' Starts as Abort, so the result stays a failure unless the source-change handler finds a
        ' non-empty token.
        Me.DialogResult = DialogResult.Abort
    End Sub
    Private Sub frmEmployeeAssignments_Paint(sender As Object, e As PaintEventArgs) Handles Me.Paint
        ThemeTools.Functions.PaintGradient(Me.ClientRectangle, e)

    End Sub

    Private mToken As String

    ReadOnly Property Token() As String
        Get
            Return mToken
        End Get
    End Property
    Private mRefreshToken As String

    ReadOnly Property RefreshToken() As String
        Get
            Return mRefreshToken
        End Get
    End Property

    Private Async Sub WebView_SourceChanged(sender As Object, e As Microsoft.Web.WebView2.Core.CoreWebView2SourceChangedEventArgs) Handles WebView.SourceChanged
        Dim url As String = Me.WebView.CoreWebView2.Source.ToString()
        ' The match is case-insensitive, so the start page and any URL ending in login are
        ' skipped.
        If String.Compare(mSuiteManagerUrl, url, True) <> 0 AndAlso Not url.EndsWith("login", StringComparison.InvariantCultureIgnoreCase) Then

            Dim accessToken As String = Await WebView.CoreWebView2.ExecuteScriptAsync("localStorage.getItem('accessToken');")
            Dim refreshToken As String = Await WebView.CoreWebView2.ExecuteScriptAsync("localStorage.getItem('refreshToken');")
            ' ExecuteScriptAsync returns JSON, so a stored string comes back quoted and trimming
            ' strips the quotes; a quoted abc becomes abc.
            mToken = accessToken.Trim(""""c)
            mRefreshToken = refreshToken.Trim(""""c)
            ' The untrimmed result is "null" when the key is unset; the form then stays open for a
            ' later source change.
            If accessToken.ToLower() <> "null" Then
                If Not String.IsNullOrEmpty(mToken) Then
                    Me.DialogResult = DialogResult.OK
                Else
                    Me.DialogResult = DialogResult.Abort
                End If
                Me.Close()
            End If
        End If
    End Sub

    Private Async Sub frmWebSSO_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Me.WebView.CreationProperties = New Microsoft.Web.WebView2.WinForms.CoreWebView2CreationProperties With {
            .UserDataFolder = SharedObjects.Globals.WebView2UserDataFolder()
        }
        Await WebView.EnsureCoreWebView2Async(Nothing)
        ' Deleting cookies keeps an earlier session in the shared data folder from signing in
        ' silently.
        Me.WebView.CoreWebView2.CookieManager.DeleteAllCookies()
        WebView.CoreWebView2.Navigate(mSuiteManagerUrl)
    End Sub


    Private Async Sub WebView_NavigationCompleted(ByVal sender As Object, ByVal e As Microsoft.Web.WebView2.Core.CoreWebView2NavigationCompletedEventArgs) Handles WebView.NavigationCompleted
        Await WebView.CoreWebView2.ExecuteScriptAsync("localStorage.clear();")
        Await WebView.CoreWebView2.ExecuteScriptAsync("sessionStorage.clear();")
    End Sub

End Class
End Namespace
