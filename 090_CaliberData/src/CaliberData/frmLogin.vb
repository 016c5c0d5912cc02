' Runs the login dialog for both password and single sign-on logins, and hands the resulting
' session to the caller. On load, a new Data instance reads the current connection. The saved user
' ID and the encrypted password are restored from a per-user registry key. A password login first
' writes the user's save preferences back to that key, then builds the global user and calls
' Data.Login. On success it loads the user's division assignments and records whether SSO should
' be offered next time. The SSO button runs the same steps after a frmWebSSO dialog returns a
' token. The clear-cache button wipes browser storage kept for the suite manager site. Callers
' read LoggedIn, DT and the token properties after the dialog closes with OK.
Imports AlmeVo

Namespace CaliberData
Partial Public Class frmLogin
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' Raised at load and after every login attempt, with the connection type of the Data instance
    ''' current at that moment.
    ''' </summary>
    Public Event GotConnectionType(ByVal cnType As Data.CurrentConnectionTypes)
    ''' <summary>
    ''' Raised only when the form was built with RunUpdate set. It fires after the global user is
    ''' created and before Data.Login runs.
    ''' </summary>
    Public Event LoginButtonClicked()

    ''' <summary>
    ''' Created at load and replaced by a fresh instance on each login attempt. It is set to Nothing
    ''' after a failed attempt, so members that read it assume a successful login or a fresh load.
    ''' </summary>
    Private mDT As Data
    Private mLoggedIn As Boolean = False
    Private mConnection As String = ""
    ''' <summary>
    ''' These three SSO values come only from the full constructor. The parameterless constructor
    ''' leaves them Nothing.
    ''' </summary>
    Private mSuiteManagerUrl As String
    Private mSuiteManagerSSOUrlEnding As String
    Private mRefreshTokenUrl As String
    Private mShowClearCache As Boolean = False

    ''' <summary>
    ''' The update arrays are stored as passed and handed back unchanged by the read-only properties
    ''' below.
    ''' </summary>
    Private mCurFile As String()
    Private mCurVer As String()
    Private mNewFile As String()
    Private mUpgradeFileIds As Integer()
    Private mRunUpdate As Boolean = False

    ''' <summary>
    ''' Drag state for moving the borderless form by its panel; it is set on left-button down and
    ''' cleared on mouse up.
    ''' </summary>
    Private bMouseDown As Boolean = False
    Private pStartLocation As Point
    Private pStartMouseLocation As Point


#Region "Constructors"

    ''' <summary>
    ''' This constructor leaves the update arrays Nothing and mRunUpdate False, so
    ''' LoginButtonClicked is never raised.
    ''' </summary>
    Public Sub New()
        Me.InitializeComponent()
        MyBase.Icon = SharedObjects.Globals.Favicon

    End Sub
    Public Sub New(ByRef sCurFile() As String, ByRef sCurVer() As String, ByRef sNewFile() As String, ByRef iUpgradeFileIDs() As Int32, ByVal RunUpdate As Boolean, ByVal suiteManagerUrl As String, ByVal suiteManagerSSOUrlEnding As String, ByVal refreshTokenUrl As String, ByVal showClearCache As Boolean)

        ' This call is required by the Windows Form Designer.
        Me.InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.
        MyBase.Icon = SharedObjects.Globals.Favicon

        mCurFile = sCurFile
        mCurVer = sCurVer
        mNewFile = sNewFile
        mUpgradeFileIds = iUpgradeFileIDs
        mRunUpdate = RunUpdate
        mSuiteManagerUrl = suiteManagerUrl
        mSuiteManagerSSOUrlEnding = suiteManagerSSOUrlEnding
        mRefreshTokenUrl = refreshTokenUrl
        mShowClearCache = showClearCache
    End Sub

#End Region

    Public Function IsCaliberExpress(ByRef bIsValidVersion As Boolean) As Boolean
        Return mDT.IsCaliberExpress(bIsValidVersion)
    End Function

    Public Function CustomerType() As AlmeVo.Enums.CustomerTypes
        Return mDT.CustomerType
    End Function

    Public ReadOnly Property IsASP() As Boolean
        Get
            ' True only for a web service connection whose lowercased URL contains one of three
            ' hosted domains. And and Or do not short-circuit, so every test is evaluated.
            If mDT.ConnectionType = Enums.ConnectionTypes.WebService And (mDT.URL.ToLower.Contains("asp.vendor-one.example") Or mDT.URL.ToLower.Contains("asp.vendor-two.example") Or mDT.URL.ToLower.Contains("vendor-cloud.example")) Then
                Return True
            Else
                Return False
            End If
        End Get
    End Property

    Public ReadOnly Property curFiles() As String()
        Get
            Return mCurFile
        End Get
    End Property


    Public ReadOnly Property curVer() As String()
        Get
            Return mCurVer
        End Get
    End Property

    Public ReadOnly Property newFile() As String()
        Get
            Return mNewFile
        End Get
    End Property
    Public ReadOnly Property UpgradeFileIds() As Integer()
        Get
            Return mUpgradeFileIds
        End Get

    End Property

    ''' <summary>
    ''' Queries in GetSetting and both login handlers go through this property, so they use
    ''' whichever Data instance was assigned last.
    ''' </summary>
    Public Property DT() As Data
        Get
            Return mDT
        End Get
        Set(value As Data)
            mDT = value
        End Set
    End Property

    Public Property LoggedIn() As Boolean
        Get
            Return mLoggedIn
        End Get
        Set(value As Boolean)
            mLoggedIn = value
        End Set
    End Property

    Private Sub frmLogin_Load(sender As Object, e As EventArgs) Handles Me.Load
        Dim mbSaveUserID As Boolean = False
        Dim mbSsoEnabled As Boolean = False

        mDT = New Data
        Dim cnType As Data.CurrentConnectionTypes
        cnType = mDT.CurrentConnectionType
        If mDT.ConnectionName <> "" Then
            ' Choose is 1-based, so adding 1 maps enum value 0 to the first text. For example,
            ' cnType 2 gives Choose(3, ...) = " (direct)".
            mConnection = mDT.ConnectionName & Choose(cnType + 1, " (none)", " (web)", " (direct)")
            lblConnection.Text = mConnection
        Else
            ' With no connection name, the descriptive text is still kept in mConnection, but the
            ' label is cleared.
            mConnection = Choose(cnType + 1, "No Connection", "Web Service Connection", "Direct Database Connection")
            lblConnection.Text = ""
        End If

        RaiseEvent GotConnectionType(cnType)

        Dim regKey As Microsoft.Win32.RegistryKey = Nothing
        Try
            ' If the key is missing, regKey is Nothing and GetValue throws. The empty Catch then
            ' leaves both flags False. A missing value converts to False, and the "True"/"False"
            ' text written at login converts back to Boolean.
            regKey = Microsoft.Win32.Registry.CurrentUser.OpenSubKey("Software\Reef Point Technology\" & AlmeVo.Globals.gBrandName)
            mbSaveUserID = CType(regKey.GetValue("SaveUserID"), Boolean)
            ' Fixes hidden control during login
            mbSsoEnabled = CType(regKey.GetValue("EnableSSO"), Boolean)
        Catch ex As Exception
        End Try
        If mbSaveUserID Then
            ' This branch is reached only when the key opened, so regKey is not Nothing here.
            txtUserName.Text = CType(regKey.GetValue("UserID"), String)
            txtPassword.Focus()

            ' Save User ID is checked first: its CheckedChanged handler enables Save Password,
            ' which must be enabled before it is checked below.
            chkSaveUserID.Checked = True

            If CType(regKey.GetValue("SavePassword"), Boolean) Then
                ' UnprotectSavedPassword returns the stored text as is when it cannot be decoded
                ' or decrypted.
                txtPassword.Text = UnprotectSavedPassword(CType(regKey.GetValue("Password"), String))
                chkSavePassword.Checked = True
            Else
                chkSavePassword.Checked = False
            End If
        Else
            chkSaveUserID.Checked = False
        End If
        If regKey IsNot Nothing Then regKey.Close()

        ' Fixes hidden control during login
        btnLoginSSO.Visible = mbSsoEnabled
        ' Clear Cache is shown only when SSO is enabled and the constructor asked for the button.
        btnClearCache.Visible = mbSsoEnabled AndAlso mShowClearCache

        ControlsLib.AutomationNameApplier.Apply(Me)

        ' Keep the login window in front of the parent window.
        Me.BringToFront()

    End Sub

    ''' <summary>
    ''' Checks if a binary service is availible if it's not already configured
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub CheckBinaryServiceAutoConfigure()
        Try
            If mDT Is Nothing Then Exit Sub
            ' Once auto-configuration has been prompted, no probe runs. A Cloud connection is
            ' switched to WebService and saved, and the login buttons are re-enabled.
            If mDT.ConnectionSettings.BinaryAutoConfigPrompted Then
                If mDT.ConnectionType = Enums.ConnectionTypes.Cloud Then
                    mDT.ConnectionSettings.ConnectionType = Enums.ConnectionTypes.WebService
                    Dim sSaveError As String = ""
                    mDT.ConnectionSettings.Save(sSaveError)
                End If
                Me.btnLogin.Enabled = True
                Me.btnLoginSSO.Enabled = True
                Exit Sub
            End If

            If mDT.ConnectionType <> Enums.ConnectionTypes.WebService Then Exit Sub

            Dim sVirtualDir As String = mDT.ConnectionSettings.WSVirtualDir

            If String.IsNullOrWhiteSpace(sVirtualDir) Then Exit Sub

            ' A leading "ws" of any case is dropped only when more text follows. For example,
            ' "wsabc" becomes "abc", while "ws" alone stays "ws".
            If sVirtualDir.Length > 2 AndAlso sVirtualDir.Substring(0, 2).ToLower = "ws" Then
                sVirtualDir = sVirtualDir.Substring(2)
            End If

            If String.IsNullOrWhiteSpace(sVirtualDir) Then Exit Sub
            mCandidateBinaryHost = String.Format("binary-server-{0}.hosting.example", sVirtualDir)

            ' Both login buttons stay disabled until RunWorkerCompleted re-enables them, so no
            ' login can start while the probe runs.
            Me.btnLogin.Enabled = False
            Me.btnLoginSSO.Enabled = False

            ' Assigning to the WithEvents field attaches the DoWork and RunWorkerCompleted
            ' handlers declared with Handles.
            Me.bwCheckBinaryAvailability = New System.ComponentModel.BackgroundWorker()
            Me.bwCheckBinaryAvailability.RunWorkerAsync()

        Catch ex As Exception
            Me.btnLogin.Enabled = True
            Me.btnLoginSSO.Enabled = True
        End Try
    End Sub

    Private Sub bwCheckBinaryAvailability_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles bwCheckBinaryAvailability.DoWork
        ' Runs on the worker thread; the Boolean result is read back in RunWorkerCompleted.
        e.Result = mDT.PingBS(mCandidateBinaryHost, cCandidateBinaryPort, 5000, 1)
    End Sub

    Private Sub bwCheckBinaryAvailability_RunWorkerCompleted(sender As Object, e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bwCheckBinaryAvailability.RunWorkerCompleted
        Try
            ' The form may have been closed while the probe ran.
            If mDT Is Nothing OrElse Me.IsDisposed Then Exit Sub
            ' Only a successful probe stores the host and port and sets the prompted flag.
            ' Otherwise the settings are saved unchanged and the flag stays unset, so a later call
            ' probes again.
            If e.Error Is Nothing AndAlso CBool(e.Result) Then
                Me.mDT.ConnectionSettings.BinaryServer = mCandidateBinaryHost
                Me.mDT.ConnectionSettings.BinaryServerPort = cCandidateBinaryPort

                'We found a service on this server -- we should assume this is the binary service for this user. This will result in RDS binary logins being used
                'However, if they should want to use a different binary server (such as by going back to webservice settings)
                'they'll be prompted again to automatically configure something (likely none found) -- and they'll either be able to override with the webserice
                'server    -or- manually edit the connection.config and pick one of their own                
                Me.mDT.ConnectionSettings.BinaryAutoConfigPrompted = True
            End If

            Dim sSaveError As String = ""
            Me.mDT.ConnectionSettings.Save(sSaveError)
        Catch ex As Exception
        Finally
            ' Finally also runs after the early Exit Sub. The IsDisposed check keeps it from
            ' touching controls of a closed form.
            If Not Me.IsDisposed Then
                Me.btnLogin.Enabled = True
                Me.btnLoginSSO.Enabled = True
            End If
        End Try
    End Sub
    Private Sub btnLogin_Click(sender As Object, e As EventArgs) Handles btnLogin.Click
        Dim ssql As String = ""
        Dim bRetVal As Boolean
        Dim sError As String = ""

        ' Hiding keeps the main form from being visible on top of the login
        ' form during login.
        Me.Hide()
        ' In VB, a string compared to Nothing equals the empty string, so a whitespace-only entry
        ' is rejected. The form is shown again because it was hidden above.
        If txtUserName.Text.Trim = Nothing Then
            MsgBox("Please enter a user id.", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, "Missing User ID")
            txtUserName.Focus()
            Me.Show()
            Exit Sub
        End If

        If txtPassword.Text.Trim = Nothing Then
            MsgBox("Please enter a password.", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, "Missing Password")
            txtPassword.Focus()
            Me.Show()
            Exit Sub
        End If


        ' Preferences are written before the login attempt, whatever its outcome. Registry errors
        ' are ignored.
        Try
            If Microsoft.Win32.Registry.CurrentUser.OpenSubKey("Software\ReefPointTechnology\" & AlmeVo.Globals.gBrandName) Is Nothing Then
                Microsoft.Win32.Registry.CurrentUser.CreateSubKey("Software\Reef Point Technology\" & AlmeVo.Globals.gBrandName).Close()
            End If

            Using regKey As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.CurrentUser.OpenSubKey("Software\Reef Point Technology\" & AlmeVo.Globals.gBrandName, True)
                If chkSaveUserID.Checked Then
                    regKey.SetValue("SaveUserID", True)
                    regKey.SetValue("UserID", txtUserName.Text.Trim)
                Else
                    regKey.SetValue("SaveUserID", False)
                    ' Unchecking an option also blanks the stored value, not just the flag.
                    regKey.SetValue("UserID", "")
                End If

                If chkSavePassword.Checked Then
                    regKey.SetValue("SavePassword", True)
                    ' The password is encrypted with DPAPI in current-user scope and stored as
                    ' Base64.
                    regKey.SetValue("Password", ProtectSavedPassword(txtPassword.Text))
                Else
                    regKey.SetValue("SavePassword", False)
                    regKey.SetValue("Password", "")
                End If
            End Using
        Catch ex As Exception
        End Try

        Try
            ' The global user starts with RefID 0. The check after Login treats a nonzero RefID as
            ' the user record having been found.
            SharedObjects.Globals.gUsr = New SharedObjects.Usr(0, Enums.UserTypes.Employee, txtUserName.Text, txtPassword.Text)
            If mRunUpdate Then
                RaiseEvent LoginButtonClicked()
            End If

            mDT = New Data
            mLoggedIn = False
            bRetVal = mDT.Login(sError)

            ' And does not short-circuit, so RefID and bRetVal are both evaluated.
            If SharedObjects.Globals.gUsr.RefID <> 0 And bRetVal Then

                Dim ds As New DataSet
                ssql = "EXEC LoadDivisionEmployeeAssignments " & xNullFunctions.iNull(SharedObjects.Globals.gUsr.RefID, 1, True)
                If DT.SelectFill(ssql, "Divs", ds, sError) Then
                    SharedObjects.Globals.gUsr.LoadDivisionAssignments(ds)
                End If
                sError = ""
                ' The EnableSSO flag read at the next load is written only here, after a
                ' successful login. It is True when the Settings table holds a non-empty
                ' SuiteManagerURL.
                Dim b As Boolean = Not String.IsNullOrEmpty(GetSetting("SuiteManagerURL"))
                Using regKey As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.CurrentUser.OpenSubKey("Software\Reef Point Technology\" & AlmeVo.Globals.gBrandName, True)
                    regKey.SetValue("EnableSSO", b)
                End Using
            End If
            ' Only WebException is caught here; any other exception leaves the handler with the
            ' form still hidden.
            RaiseEvent GotConnectionType(mDT.CurrentConnectionType)
        Catch ex As System.Net.WebException
            ' The error is passed on to the error and result handling below.
            sError = ex.Message
        End Try

        ' Any non-empty error is shown, except the one exact missing-procedure message, which is
        ' suppressed.
        If sError <> Nothing And sError <> "Data Exception: Could not find stored procedure 'UserLogin3'." Then
            MsgBox(sError, MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, "Login Error")
            sError = ""
        End If

        ' On success the dialog closes with OK. On failure the global user and mDT are dropped and
        ' the hidden form is shown again.
        If bRetVal Then
            mLoggedIn = True
            Globals.gUserLoggedin = True
            Me.DialogResult = System.Windows.Forms.DialogResult.OK
            Me.Close()
        Else
            mLoggedIn = False
            Globals.gUserLoggedin = False
            SharedObjects.Globals.gUsr = Nothing
            mDT = Nothing
            Me.Show()
        End If

    End Sub

    ''' <summary>
    ''' Checks Settings table for a setting with the provided SettingName
    ''' </summary>
    ''' <param name="SettingName"></param>
    ''' <returns>Returns value of the setting</returns>
    ''' <remarks></remarks>
    Private Function GetSetting(ByVal SettingName As String) As String
        ' Starts empty, and the query's error text is not checked, so the caller sees whatever
        ' SelectScalarString leaves in SettingValue.
        Dim SettingValue As String = ""
        Dim sError As String = ""
        Dim ssql As String = ""

        ' sNull formats the name as a quoted SQL literal.
        ssql = "SELECT SettingValue FROM Settings WHERE SettingName = " & xNullFunctions.sNull(SettingName, 1, True)
        DT.SelectScalarString(ssql, SettingValue, sError)

        Return SettingValue
    End Function

    Private Shared Function ProtectSavedPassword(ByVal sPassword As String) As String
        ' An empty password is stored as "", the same value written when saving is off.
        If String.IsNullOrEmpty(sPassword) Then Return ""
        Dim bytes As Byte() = System.Text.Encoding.UTF8.GetBytes(sPassword)
        Return Convert.ToBase64String(System.Security.Cryptography.ProtectedData.Protect(bytes, Nothing, System.Security.Cryptography.DataProtectionScope.CurrentUser))
    End Function

    Private Shared Function UnprotectSavedPassword(ByVal sStored As String) As String
        ' Empty input returns as is. Any Base64 or decryption failure also returns the stored text
        ' unchanged.
        If String.IsNullOrEmpty(sStored) Then Return sStored
        Try
            Dim bytes As Byte() = Convert.FromBase64String(sStored)
            Return System.Text.Encoding.UTF8.GetString(System.Security.Cryptography.ProtectedData.Unprotect(bytes, Nothing, System.Security.Cryptography.DataProtectionScope.CurrentUser))
        Catch ex As Exception
            Return sStored
        End Try
    End Function
    ''' <summary>
    ''' The password can be saved only together with the user ID. Unchecking the user ID also
    ''' unchecks and disables the password option.
    ''' </summary>
    Private Sub chkSaveUserID_CheckedChanged(sender As Object, e As EventArgs) Handles chkSaveUserID.CheckedChanged
        If chkSaveUserID.Checked Then
            chkSavePassword.Enabled = True
        Else
            chkSavePassword.Enabled = False
            chkSavePassword.Checked = False
        End If
    End Sub

    Private Sub pbExit_Click(sender As Object, e As EventArgs)
        ' Closing with Cancel leaves LoggedIn False.
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub Panel1_MouseDown(sender As Object, e As MouseEventArgs)
        bMouseDown = e.Button = Global.System.Windows.Forms.MouseButtons.Left
        pStartLocation = Me.Location
        ' Both positions are taken in screen coordinates, so later moves are measured from the
        ' same origin.
        pStartMouseLocation = Me.PointToScreen(New Drawing.Point(e.X, e.Y))
    End Sub

    Private Sub Panel1_MouseMove(sender As Object, e As MouseEventArgs)
        If bMouseDown Then
            Dim tmpPoint As Drawing.Point = Me.PointToScreen(New Drawing.Point(e.X, e.Y))
            ' The form moves by the mouse's screen delta. For example, start (100,100) with the
            ' mouse going from (300,200) to (310,195) gives (110,95).
            Me.Location = New Drawing.Point(pStartLocation.X - (pStartMouseLocation.X - tmpPoint.X), pStartLocation.Y - (pStartMouseLocation.Y - tmpPoint.Y))
        End If
    End Sub

    Private Sub Panel1_MouseUp(sender As Object, e As MouseEventArgs)
        bMouseDown = False
    End Sub

    Private Sub frmLogin_Resize(sender As Object, e As EventArgs) Handles Me.Resize
    End Sub



    Private Sub btnLoginSSO_Click(sender As Object, e As EventArgs) Handles btnLoginSSO.Click
        ' The web dialog is built from the suite manager URL and SSO ending passed to the
        ' constructor.
        Dim fWebSSO As New frmWebSSO(mSuiteManagerUrl, mSuiteManagerSSOUrlEnding)
        If fWebSSO.ShowDialog(Me) = System.Windows.Forms.DialogResult.OK Then
            mDT = New Data
            mLoggedIn = False
            ' Logs in with the token from the web dialog; the last two arguments are passed empty.
            Dim bRetVal As Boolean = mDT.SSOLoginDesktop(mSuiteManagerUrl, fWebSSO.Token, "", "")

            ' The global user is tested for Nothing here because this path does not create it
            ' before logging in.
            If bRetVal AndAlso SharedObjects.Globals.gUsr IsNot Nothing AndAlso SharedObjects.Globals.gUsr.RefID <> 0 Then
                Dim ds As New DataSet
                Dim sError As String = ""
                Dim ssql As String = "EXEC LoadDivisionEmployeeAssignments " & xNullFunctions.iNull(SharedObjects.Globals.gUsr.RefID, 1, True)
                If DT.SelectFill(ssql, "Divs", ds, sError) Then
                    SharedObjects.Globals.gUsr.LoadDivisionAssignments(ds)
                End If
                sError = ""
            End If

            ' Raised after every SSO attempt that got a token, successful or not.
            RaiseEvent GotConnectionType(mDT.CurrentConnectionType)

            If bRetVal Then
                mLoggedIn = True
                ' The tokens and refresh URL are stored only on success, for the caller to read
                ' through the properties below.
                mIsUsingSSO = True
                Globals.gUserLoggedin = True
                mSuiteManagerToken = fWebSSO.Token
                mSuiteManagerRefreshToken = fWebSSO.RefreshToken
                mSuiteManagerRefreshTokenUrl = mRefreshTokenUrl
                Me.DialogResult = System.Windows.Forms.DialogResult.OK
                Me.Close()
            Else
                ' On failure the form stays open, because this path never hides it.
                mLoggedIn = False
                Globals.gUserLoggedin = False
                SharedObjects.Globals.gUsr = Nothing
                mDT = Nothing
            End If
        End If
    End Sub

    ''' <summary>
    ''' Set only by a successful SSO login, and cleared by the clear-cache button.
    ''' </summary>
    Private mSuiteManagerToken As String

    Public ReadOnly Property SuiteManagerToken As String
        Get
            Return mSuiteManagerToken
        End Get
    End Property

    Private mSuiteManagerRefreshToken As String

    Public ReadOnly Property SuiteManagerRefreshToken As String
        Get
            Return mSuiteManagerRefreshToken
        End Get
    End Property

    Private mIsUsingSSO As Boolean = False

    Public ReadOnly Property IsUsingSSO As Boolean
        Get
            Return mIsUsingSSO
        End Get
    End Property

    Private mSuiteManagerRefreshTokenUrl As String

    Public ReadOnly Property SuiteManagerRefreshTokenUrl As String
        Get
            Return mSuiteManagerRefreshTokenUrl
        End Get
    End Property

    Private mCandidateBinaryHost As String = ""
    ''' <summary>
    ''' The same port is probed and then saved with the discovered host.
    ''' </summary>
    Private Const cCandidateBinaryPort As Integer = 5001

    ''' <summary>
    ''' Created in CheckBinaryServiceAutoConfigure; the WithEvents declaration is what binds its
    ''' handlers.
    ''' </summary>
    Private WithEvents bwCheckBinaryAvailability As System.ComponentModel.BackgroundWorker

    Private Async Sub btnClearCache_Click(sender As Object, e As EventArgs) Handles btnClearCache.Click
        Try
            ' Stored tokens are dropped first, before any browser work, even if a later step
            ' fails.
            Me.mSuiteManagerToken = Nothing
            Me.mSuiteManagerRefreshToken = Nothing

            If Not String.IsNullOrEmpty(Me.mSuiteManagerUrl) Then
                Try
                    Using webView As New Microsoft.Web.WebView2.WinForms.WebView2()
                    ' The temporary WebView2 uses the user data folder from Globals, so its
                    ' storage and cookies are the ones kept in that folder.
                    webView.CreationProperties = New Microsoft.Web.WebView2.WinForms.CoreWebView2CreationProperties() With {.UserDataFolder = SharedObjects.Globals.WebView2UserDataFolder()}

                    Await webView.EnsureCoreWebView2Async(Nothing)


                    ' The handler is attached before Navigate so completion cannot be missed.
                    ' NavigationCompleted fires on failed navigations too, so the await ends
                    ' either way.
                    Dim tcs As New TaskCompletionSource(Of Boolean)()
                    AddHandler webView.NavigationCompleted, Sub(sender2, args)
                                                                tcs.TrySetResult(True)
                                                            End Sub
                    webView.CoreWebView2.Navigate(Me.mSuiteManagerUrl)
                    Await tcs.Task

                    ' localStorage and sessionStorage belong to the page's origin, which is why
                    ' the site is loaded before these scripts run.
                    Await webView.CoreWebView2.ExecuteScriptAsync("localStorage.clear();")
                    Await webView.CoreWebView2.ExecuteScriptAsync("sessionStorage.clear();")

                    Try
                        Dim cookieManager = webView.CoreWebView2.CookieManager
                        ' Only cookies matching the suite manager URL are deleted.
                        Dim cookies = Await cookieManager.GetCookiesAsync(Me.mSuiteManagerUrl)
                        For Each cookie In cookies
                            cookieManager.DeleteCookie(cookie)
                        Next
                    Catch
                    End Try

                    End Using
                Catch
                End Try
            End If

            ' The inner Try blocks swallow their own errors, so this message appears whenever the
            ' URL is empty or the WebView steps end.
            MsgBox("Login cache has been cleared successfully. You can now perform a fresh login.", MsgBoxStyle.Information + MsgBoxStyle.OkOnly, "Cache Cleared")

        Catch ex As Exception
            MsgBox("Error clearing login cache: " & ex.Message, MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, "Error")
        End Try
    End Sub
End Class
End Namespace
