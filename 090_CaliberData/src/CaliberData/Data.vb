' Manages how the data layer reaches its database: directly through an OLE DB connection string,
' through the web-service client in ws, or through the binary socket client in bc. Every
' constructor loads the stored ConnectionSettings and then overrides the connection string,
' web-service URL and connection type from its arguments; the binary host and port always come
' from the stored settings. CurrentConnectionType probes the preferred channel and falls back to
' the web service when the configured type allows it. The web-service Ping helpers prompt for
' network or proxy credentials on 401 or 407 replies and retry once. A failed probe against either
' of two older hosts moves the saved URL to a newer host, and the edition and customer type come
' from a version value read through a stored procedure.
Imports AlmeVo.Enums
Imports SharedObjects
Imports BinaryClient
Imports AlmeVo
Imports UpgradePackager
Imports Serilog
Imports Newtonsoft.Json
Imports LoggingService
Imports EventFactory
Imports System.Net.Http
Imports System.Net
Imports System.Threading
Imports CaliberData.CaliberWS

Namespace CaliberData
    Partial Public Class Data
        Implements IDisposable
#Region "  Properties  "
        ''' <summary>
        ''' Every constructor creates and loads this, so members that dereference it assume
        ''' construction has finished; only URL and ReadyToLogin check it for Nothing.
        ''' </summary>
        Private mSettings As ConnectionSettings
        Private SQL As String
        Private ws As New wsCaliber
        Private bc As New BinClient
        Private mAppPath As String = ""
        Private mCompanyName As String = ""
        ''' <summary>
        ''' Seeded from the constructor's connection type and overwritten by each read of
        ''' CurrentConnectionType. For a configured type outside the four handled there, that read
        ''' returns this stored value unchanged.
        ''' </summary>
        Private mCurrentConnectionType As CurrentConnectionTypes
        Public Event GLEntriesPosted As GLEntriesPostedEventHandler
        Public Event GotConnectionType As GotConnectionTypeEventHandler
        Private mMaxWebChunkLength As Integer = 3000000
#End Region
#Region "  IDisposable  "
        Dim disposedValue As Boolean = False

        Private _logger As ILogger = LogService.GetLogger(Me.GetType(), Nothing)

        Private Const KillValueSettingName As String = "RpcmKVS"
        Private Const KilledValueSetting As String = "Application is dead"
#End Region
#Region "   Property Settings "

#Region "      ConnectionSettings "
        Public ReadOnly Property ConnectionSettings() As ConnectionSettings
            Get
                Return mSettings
            End Get
        End Property

        ''' <summary>
        ''' Runs live probes on every read rather than returning a cached answer. Direct types try
        ''' the OLE DB connection first and BinaryService types try the socket server first. Only
        ''' the combined types fall back to the web service, and the result is NoConnection when
        ''' every permitted probe fails. For example, DirectOrWebService with an unreachable
        ''' database but a responding service yields WebService.
        ''' </summary>
        Public ReadOnly Property CurrentConnectionType As CurrentConnectionTypes
            Get
                Dim testCn As New OleDb.OleDbConnection(ConnectionString)
                If mSettings.ConnectionType = ConnectionTypes.Direct Or mSettings.ConnectionType = ConnectionTypes.DirectOrWebService Then
                    If TestConnection(testCn, False) Then
                        mCurrentConnectionType = CurrentConnectionTypes.Direct
                    ElseIf mSettings.ConnectionType = ConnectionTypes.DirectOrWebService AndAlso TestWebServiceConnection() Then
                        mCurrentConnectionType = CurrentConnectionTypes.WebService
                    Else
                        mCurrentConnectionType = CurrentConnectionTypes.NoConnection
                    End If
                ElseIf mSettings.ConnectionType = ConnectionTypes.BinaryService Or mSettings.ConnectionType = ConnectionTypes.BinaryServiceOrWebService Then
                    If TestBinaryServiceConnection() Then
                        mCurrentConnectionType = CurrentConnectionTypes.BinaryService
                    ElseIf mSettings.ConnectionType = ConnectionTypes.BinaryServiceOrWebService AndAlso TestWebServiceConnection() Then
                        mCurrentConnectionType = CurrentConnectionTypes.WebService
                    Else
                        mCurrentConnectionType = CurrentConnectionTypes.NoConnection
                    End If
                End If
                Return mCurrentConnectionType
            End Get
        End Property

        Public ReadOnly Property ConnectionType As ConnectionTypes
            Get
                Return mSettings.ConnectionType
            End Get
        End Property

        Public ReadOnly Property ConnectionString() As String
            Get
                Return mSettings.ConnectionString
            End Get
        End Property

        ''' <summary>The security service the main window hands on to Common_Objects.Globals after
        ''' login. This data layer holds none, so it is Nothing until one is set.</summary>
        Public Property SecurityService As Object

        Public ReadOnly Property IsValidConnectionString() As Boolean
            Get
                Return mSettings.IsValidConnectionString
            End Get
        End Property

        Public ReadOnly Property ConnectionName() As String
            Get
                Return mSettings.DisplayName
            End Get
        End Property

        Public ReadOnly Property ConnectionID() As Integer
            Get
                Return mSettings.ID
            End Get
        End Property

        ''' <summary>
        ''' Reading re-applies mSettings.URL to ws before returning it. A value assigned through the
        ''' setter is therefore replaced on the next read, unless the stored URL equals the fixed
        ''' value skipped here. Exceptions from the assignment are swallowed and the current ws.Url
        ''' is returned.
        ''' </summary>
        Public Property URL() As String
            Get
                If ws Is Nothing Then
                    ws = New wsCaliber
                End If
                If mSettings IsNot Nothing Then
                    Try
                        If mSettings.URL <> "http:////wsCaliber.asmx" Then
                            ws.Url = mSettings.URL
                        End If
                    Catch ex As Exception
                    End Try
                End If
                Return ws.Url
            End Get
            Set(Value As String)
                Try
                    If Value <> "http:////wsCaliber.asmx" Then
                        ws.Url = Value
                    End If
                Catch ex As Exception
                End Try
            End Set
        End Property

        ''' <summary>
        ''' Keeps everything before the service file name and appends the desktop upgrades folder,
        ''' so a URL ending in .../app/wsCaliber.asmx gives .../app/Upgrades/Desktop/. The match is
        ''' case-sensitive. A URL without that name makes IndexOf return -1, and Substring then
        ''' throws ArgumentOutOfRangeException.
        ''' </summary>
        Public Function URLPath() As String
            Return URL.Substring(0, URL.IndexOf("wsCaliber.asmx")) & "Upgrades/Desktop/"
        End Function

        ''' <summary>
        ''' Checks only that the setting the configured type needs is non-empty, without contacting
        ''' anything: a connection string for direct types, a URL for web-service types and a binary
        ''' server name for binary types. BinaryServiceOrWebService matches the URL branch first, so
        ''' its binary server is checked only when the URL is empty. Missing settings give False.
        ''' </summary>
        Public Function ReadyToLogin() As Boolean
            Dim bRtnVal As Boolean = False
            If mSettings IsNot Nothing Then
                If (mSettings.ConnectionType = ConnectionTypes.DirectOrWebService OrElse mSettings.ConnectionType = ConnectionTypes.Direct) AndAlso mSettings.ConnectionString <> "" Then
                    bRtnVal = True
                ElseIf (mSettings.ConnectionType = ConnectionTypes.WebService OrElse mSettings.ConnectionType = ConnectionTypes.BinaryServiceOrWebService) AndAlso mSettings.URL <> "" Then
                    bRtnVal = True
                ElseIf (mSettings.ConnectionType = ConnectionTypes.BinaryService OrElse mSettings.ConnectionType = ConnectionTypes.BinaryServiceOrWebService) AndAlso mSettings.BinaryServer <> "" Then
                    bRtnVal = True
                Else
                    bRtnVal = False
                End If
            Else
                bRtnVal = False
            End If
            Return bRtnVal
        End Function
#End Region

#End Region
#Region "  New  "
        Private debugvar As Boolean = False
        ''' <summary>
        ''' Uses the stored settings unchanged and copies their URL and binary host and port into
        ''' the clients; a failing URL assignment is ignored.
        ''' </summary>
        Public Sub New()
            Dim Pwd As String = ""
            mSettings = New ConnectionSettings
            mSettings.Load(Pwd)
            Try
                ws.Url = mSettings.URL
            Catch ex As Exception
            End Try
            bc.HostName = mSettings.BinaryServer
            bc.PortNumber = mSettings.BinaryServerPort

        End Sub

        ''' <summary>
        ''' Stored settings are loaded first, so the binary host and port come from them, while the
        ''' connection string, URL and type passed in override them in memory. A URL equal to the
        ''' fixed value compared below is neither stored nor applied, so the loaded one is kept.
        ''' </summary>
        Public Sub New(cnSTR As String, wsURL As String, connType As ConnectionTypes)
            Dim Pwd As String
            mCurrentConnectionType = connType
            mSettings = New ConnectionSettings
            mSettings.Load(Pwd)
            mSettings.ConnectionString = cnSTR
            If wsURL <> "http:////wsCaliber.asmx" Then
                mSettings.SetURL = wsURL
            End If
            Try
                If wsURL <> "http:////wsCaliber.asmx" Then
                    ws.Url = wsURL
                End If
            Catch ex As Exception
            End Try
            mSettings.ConnectionType = connType
            bc.HostName = mSettings.BinaryServer
            bc.PortNumber = mSettings.BinaryServerPort
        End Sub

        ''' <summary>
        ''' Builds an employee user from the given id and credentials only when no global user
        ''' exists yet. If gUsr is already set it is kept, and these three arguments go unused.
        ''' </summary>
        Public Sub New(cnSTR As String, wsURL As String, connType As ConnectionTypes, iUserID As Integer, sUsername As String, sPassword As String)
            Dim Pwd As String
            mCurrentConnectionType = connType
            If gUsr Is Nothing Then
                gUsr = New SharedObjects.Usr(iUserID, AlmeVo.Enums.UserTypes.Employee, sUsername, sPassword)
                LoadUserRoleProperties()
            End If
            mSettings = New ConnectionSettings
            mSettings.Load(Pwd)
            mSettings.ConnectionString = cnSTR
            If wsURL <> "http:////wsCaliber.asmx" Then
                mSettings.SetURL = wsURL
            End If
            Try
                If wsURL <> "http:////wsCaliber.asmx" Then
                    ws.Url = wsURL
                End If
            Catch ex As Exception
            End Try
            mSettings.ConnectionType = connType
            bc.HostName = mSettings.BinaryServer
            bc.PortNumber = mSettings.BinaryServerPort
        End Sub

        ''' <summary>
        ''' Unlike the other overloads, this one always replaces the global user with uusr, even
        ''' when one is already set.
        ''' </summary>
        Public Sub New(cnSTR As String, wsURL As String, connType As ConnectionTypes, uusr As SharedObjects.Usr)
            Dim Pwd As String
            mCurrentConnectionType = connType
            gUsr = uusr
            mSettings = New ConnectionSettings
            mSettings.Load(Pwd)
            mSettings.ConnectionString = cnSTR
            If wsURL <> "http:////wsCaliber.asmx" Then
                mSettings.SetURL = wsURL
            End If
            Try
                If wsURL <> "http:////wsCaliber.asmx" Then
                    ws.Url = wsURL
                End If
            Catch ex As Exception
            End Try
            mSettings.ConnectionType = connType
            bc.HostName = mSettings.BinaryServer
            bc.PortNumber = mSettings.BinaryServerPort
        End Sub

        ''' <summary>
        ''' Adopts cp.User as the global user when none exists or the current one has RefID 0; a
        ''' user with any other RefID is kept.
        ''' </summary>
        Public Sub New(cp As ConnectionParameters)
            Dim Pwd As String
            mCurrentConnectionType = cp.ConnectionType
            If gUsr Is Nothing Then
                gUsr = cp.User
            ElseIf gUsr.RefID = 0 Then
                gUsr = cp.User
            End If
            mSettings = New ConnectionSettings
            mSettings.Load(Pwd)
            mSettings.ConnectionString = cp.ConnectionString
            If cp.WebServiceURL <> "http:////wsCaliber.asmx" Then

                mSettings.SetURL = cp.WebServiceURL

            End If
            Try
                If cp.WebServiceURL <> "http:////wsCaliber.asmx" Then
                    ws.Url = cp.WebServiceURL
                End If
            Catch ex As Exception

            End Try

            mSettings.ConnectionType = cp.ConnectionType
            bc.HostName = mSettings.BinaryServer
            bc.PortNumber = mSettings.BinaryServerPort

        End Sub
#End Region
#Region "  Functions  "

        ''' <summary>
        ''' Applies mSettings.URL without the fixed-value check or exception guard used by the URL
        ''' property, so any exception from the assignment reaches the caller.
        ''' </summary>
        Public Sub RefreshUrl()
            ws.Url = mSettings.URL
        End Sub

        Public Function UserRoleProperties(iRoleID As Integer) As ArrayList


        End Function

        Public Sub LoadUserRoleProperties()

        End Sub

        ''' <summary>
        ''' Loads the Company_Name setting through the LoadSettingValue procedure, reads it from the
        ''' output parameter and caches it in mCompanyName. Only a non-empty value is cached, so an
        ''' empty setting is queried again on every read. A failing call shows a message box and
        ''' returns an empty string without caching.
        ''' </summary>
        Public ReadOnly Property CompanyName As String
            Get
                If mCompanyName = "" Then
                    ' An upper bound of 1 gives two parameters: the setting name going in and the
                    ' value coming out, each VarChar of size 255.
                    Dim spParams(1) As OleDb.OleDbParameter
                    spParams(0) = New OleDb.OleDbParameter("@SettingName", "Company_Name")
                    spParams(0).OleDbType = OleDb.OleDbType.VarChar
                    spParams(0).Size = 255
                    spParams(1) = New OleDb.OleDbParameter
                    spParams(1).ParameterName = "@SettingValue"
                    spParams(1).OleDbType = OleDb.OleDbType.VarChar
                    spParams(1).Size = 255
                    spParams(1).Direction = ParameterDirection.Output
                    Dim errstr As String = ""
                    If Not (ExecuteSP("LoadSettingValue", spParams, errstr)) Then
                        MsgBox(errstr, MsgBoxStyle.Exclamation, "Save Error")
                        Return ""
                    End If
                    mCompanyName = sNull(spParams(1).Value, 0, True)
                End If
                Return mCompanyName
            End Get
        End Property

        ''' <summary>
        ''' The return value and bIsValidVersion together encode four outcomes from the decrypted
        ''' version value. One recognized value gives valid and False, and the other gives valid and
        ''' True. An empty stored value is replaced by a fixed encoded default and reported as valid
        ''' and False, and any other value gives invalid and False. A failing query returns False
        ''' with bIsValidVersion left False.
        ''' </summary>
        Public Function IsCaliberExpress(ByRef bIsValidVersion As Boolean) As Boolean
            Dim decryptedResult As String = ""
            Dim version As String = ""
            Dim err As String = ""
            bIsValidVersion = False
            Dim sSQL As String = "EXEC GetCaliberVersion"
            If SelectScalarString(sSQL, version, err) Then
                decryptedResult = DECRYPT64(version)

                If decryptedResult = "Caliber" Then
                    bIsValidVersion = True
                    Return False
                ElseIf decryptedResult = "Caliber Express" Then
                    bIsValidVersion = True
                    Return True
                Else
                    ' Only an empty raw value triggers the reset. The delete runs before the
                    ' insert so the insert does not add a second row under that setting name.
                    If version = "" Then
                        sSQL = "DELETE FROM Settings WHERE SettingName = 'Software Version'"
                        Delete(sSQL, err, 0)
                        sSQL = "INSERT INTO Settings (SettingName, SettingValue) VALUES ('Software Version', 'NzBk9//InFA=')"
                        Insert(sSQL, err)
                        bIsValidVersion = True
                        Return False
                    Else
                        bIsValidVersion = False
                        Return False
                    End If
                End If
            Else
                Return False
            End If
        End Function

        ''' <summary>
        ''' Returns Unknown when the version value is not recognized. Otherwise a connection counts
        ''' as hosted only when its configured type is exactly WebService and its lower-cased URL
        ''' contains one of four listed host names. DirectOrWebService and BinaryServiceOrWebService
        ''' connections are therefore always treated as on-premise. The hosted and express flags
        ''' then pick one of four customer types.
        ''' </summary>
        Public Function CustomerType() As CustomerTypes
            Dim bValidString As Boolean
            Dim bIsExpress As Boolean = IsCaliberExpress(bValidString)
            Dim bIsCB As Boolean = False
            If bValidString Then
                If Me.ConnectionType = ConnectionTypes.WebService AndAlso Me.URL <> "" AndAlso ((Me.URL.ToLower.Contains("oldhost1.example")) Or (Me.URL.ToLower.Contains("oldhost2.example")) Or (Me.URL.ToLower.Contains("newhost.example")) Or (Me.URL.ToLower.Contains("partnerhost.example"))) Then
                    bIsCB = True
                End If

                If bIsCB Then
                    If bIsExpress Then
                        Return CustomerTypes.CaliberExpressCB
                    Else
                        Return CustomerTypes.CaliberCB
                    End If
                Else
                    If bIsExpress Then
                        Return CustomerTypes.CaliberExpressOnPremise
                    Else
                        Return CustomerTypes.CaliberOnPremise
                    End If
                End If
            Else
                Return CustomerTypes.Unknown
            End If
        End Function

        ''' <summary>
        ''' Points ws at the given URL permanently, not just for this call, and leaves its timeout
        ''' at 100 seconds afterwards. On the first try, success means Ping returned without
        ''' throwing; its Boolean result is not consulted there. A WebException whose message
        ''' contains 401 or 407 opens the matching credentials dialog and retries once, even if the
        ''' dialog was cancelled, and returns the retry's result.
        ''' </summary>
        Public Function Ping(URL As String) As Boolean
            Try
                If ws Is Nothing Then
                    ws = New wsCaliber
                End If
                ws.Url = URL
                ' When there is no proxy or default credentials are off, default credentials are
                ' switched on and a fresh WebProxy is given the current credentials, replacing any
                ' proxy set earlier.
                If ws.Proxy Is Nothing Or Not ws.UseDefaultCredentials Then
                    ws.UseDefaultCredentials = True
                    ws.Proxy = New WebProxy()
                    ws.Proxy.Credentials = ws.Credentials
                End If
                ws.Timeout = 100000
                ws.Ping()
                Return True
            Catch wex As WebException
                If InStr(wex.Message, "401") > 0 Then
                    Dim Display As New frmNetworkCredentials(mSettings.UserNetworkCredentials)
                    If Display.ShowDialog = Windows.Forms.DialogResult.OK Then
                        mSettings.UserNetworkCredentials = Display.CreatedCredentials
                        ws.Credentials = mSettings.UserNetworkCredentials
                    End If
                    Display.Dispose()
                    Display = Nothing
                    Try
                        If ws.Ping Then
                            Return True
                        Else
                            Return False
                        End If
                    Catch ex As Exception
                        Return False
                    End Try
                ElseIf InStr(wex.Message, "407") > 0 Then
                    Dim Display As New frmProxyCredentials(mSettings.UserProxySettings, mSettings.UserNetworkCredentials)
                    If Display.ShowDialog = Windows.Forms.DialogResult.OK Then
                        mSettings.UserProxySettings = Display.CreatedCredentials
                        ws.Proxy = mSettings.UserProxySettings
                    End If
                    Display.Dispose()
                    Display = Nothing
                    Try
                        If ws.Ping Then
                            Return True
                        Else
                            Return False
                        End If
                    Catch ex As Exception
                        Return False
                    End Try
                Else
                    Return False
                End If
            Catch ex As Exception
                Return False
            End Try

        End Function

        ''' <summary>
        ''' Uses a local client that shadows the bc field, so probing another host leaves the
        ''' field's host and port untouched. Any exception, such as one from an unreachable host,
        ''' becomes False.
        ''' </summary>
        Public Function PingBS(URL As String, port As Integer, Optional timeoutMs As Integer = 100000, Optional retryCount As Integer = 3) As Boolean
            Try
                Dim bc As BinaryClient.BinClient = New BinaryClient.BinClient
                bc.HostName = URL
                bc.PortNumber = port
                bc.RetryCount = retryCount
                Return bc.Ping(timeoutMs)
            Catch ex As Exception
                Return False
            End Try
        End Function

        ''' <summary>
        ''' Follows the same credential and retry flow as Ping(URL) but against the current URL,
        ''' first applying any saved network credentials. It restores the caller's timeout on every
        ''' exit path, so the 100-second limit applies only while probing.
        ''' </summary>
        Public Function Ping() As Boolean
            Dim originalTimeout As Integer = ws.Timeout
            Try
                If mSettings.UserNetworkCredentials IsNot Nothing Then
                    ws.Credentials = mSettings.UserNetworkCredentials
                End If
                If ws.Proxy Is Nothing Or Not ws.UseDefaultCredentials Then
                    ws.UseDefaultCredentials = True
                    ws.Proxy = New WebProxy()
                    ws.Proxy.Credentials = ws.Credentials
                End If
                ws.Timeout = 100000
                ws.Ping()
                ws.Timeout = originalTimeout
                Return True
            Catch wex As WebException
                If InStr(wex.Message, "401") > 0 Then
                    Dim Display As New frmNetworkCredentials(mSettings.UserNetworkCredentials)
                    If Display.ShowDialog() = Windows.Forms.DialogResult.OK Then
                        mSettings.UserNetworkCredentials = Display.CreatedCredentials
                        ws.Credentials = mSettings.UserNetworkCredentials
                    End If
                    Display.Close()
                    Display.Dispose()
                    Try
                        If ws.Ping Then
                            ws.Timeout = originalTimeout
                            Return True
                        Else
                            ws.Timeout = originalTimeout
                            Return False
                        End If
                    Catch ex As Exception
                        ws.Timeout = originalTimeout
                        Return False
                    End Try
                ElseIf InStr(wex.Message, "407") > 0 Then
                    Dim Display As New frmProxyCredentials(mSettings.UserProxySettings, mSettings.UserNetworkCredentials)
                    If Display.ShowDialog = Windows.Forms.DialogResult.OK Then
                        mSettings.UserProxySettings = Display.CreatedCredentials
                        ws.Proxy = mSettings.UserProxySettings
                    End If
                    Display.Dispose()
                    Display = Nothing
                    Try
                        If ws.Ping Then
                            ws.Timeout = originalTimeout
                            Return True
                        Else
                            ws.Timeout = originalTimeout
                            Return False
                        End If
                    Catch ex As Exception
                        ws.Timeout = originalTimeout
                        Return False
                    End Try
                Else
                    ws.Timeout = originalTimeout
                    Return False
                End If
            Catch ex As Exception
                ws.Timeout = originalTimeout
                Return False
            End Try

        End Function

        ''' <summary>
        ''' Returns the service's own Ping result when the call completes. Only an exception starts
        ''' the host migration below, so a False reply returns False without trying another host.
        ''' </summary>
        Public Function TestWebServiceConnection() As Boolean
            Try
                Return ws.Ping
            Catch ex As Exception
                ' When the URL names either of two older hosts, both names are rewritten to the
                ' newer host and tried once. On success the new server name and URL are saved and
                ' the upgrade event is raised. On failure ws is pointed back at the original URL,
                ' so later calls keep using it.
                If ws.Url.Trim.ToLower.Contains("oldhost1.example") Or ws.Url.Trim.ToLower.Contains("oldhost2.example") Then
                    Dim currentURL As String = ws.Url
                    Dim newURL As String = ws.Url.Replace("oldhost1.example", "newhost.example").Replace("oldhost2.example", "newhost.example")

                    Try
                        ws.Url = newURL
                        ws.Ping()
                        mSettings.WSServer = "newhost.example"
                        UpdateToNewServerSettingsAutomated()
                        EventFactory.Factory.RaiseUpgradedToCaliberCloud()
                        Return True
                    Catch ex2 As Exception
                        ws.Url = currentURL
                        Return False
                    End Try
                Else
                    Return False
                End If
            End Try

        End Function

        ''' <summary>
        ''' Refreshes host and port from the settings before testing, so changes made to the
        ''' settings after construction are picked up.
        ''' </summary>
        Public Function TestBinaryServiceConnection() As Boolean
            Try
                bc.HostName = mSettings.BinaryServer
                bc.PortNumber = mSettings.BinaryServerPort
                Return bc.IsBinaryServerAvailable()
            Catch ex As Exception
                Return False
            End Try
        End Function

        ''' <summary>
        ''' Copies the live ws URL into the settings and saves them. A save error is captured only
        ''' in a local string, and True is returned either way.
        ''' </summary>
        Private Function UpdateToNewServerSettingsAutomated() As Object
            mSettings.SetURL() = ws.Url
            Dim connSettingsSaveError As String = ""
            mSettings.Save(connSettingsSaveError)
            Return True
        End Function
#End Region
    End Class
End Namespace
