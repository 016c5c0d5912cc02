Imports System.Data.SqlClient
Imports System.Data.Common
Imports SharedObjects
Imports System.Xml
Imports AlmeVo
Imports BinaryClient47
Imports BinarySerializer47
Imports StaticObjects
Imports System.Text.RegularExpressions

Namespace CaliberData
    Public Class ConnectionSettings


        Private mConnectionType As Enums.ConnectionTypes = Enums.ConnectionTypes.WebService
        Private mSettingsPath As String = Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) & "\" & gBrandName
        Private mSettingsXMLPath As String = mSettingsPath & "\ConnectionSettings.xml"

        Private mConnString As String = ""
        Private mServer As String = ""
        Private mPort As String = ""
        Private mBinaryServer As String
        Private mBinaryServerPort As Integer
        Private mBinaryAutoConfigPrompted As Boolean = False
        Private mVirtualDir As String = ""
        Private mSecureServer As Boolean = False
        Private mURL As String = ""
        Private mNC As System.Net.NetworkCredential
        Private mNCDomain As String = ""
        Private mNCUserName As String = ""
        Private mNCPassword As String = ""
        Private mPS As System.Net.WebProxy
        ''Pretty display name for Connection in the APP.
        Private mDisplayName As String
        ''XML saved ID insuring that we don't poision the mapping ledge and mistakenly overwrite a connection with the wrong one.
        Private mID As Int32
        Private mIsDefault As Boolean = False
        Private mIsTesting As Boolean = False
        Private mIsValidConnectionString As Boolean = False

        ''' <summary>
        ''' Determines if the current ConnString has User/Pass info embedded.
        ''' AKA: Is this from a .udl setting or a connection string typed in by the user?
        ''' </summary>
        Public ReadOnly Property IsValidConnectionString() As Boolean
            Get
                Return mIsValidConnectionString
            End Get
        End Property

        ''' <summary>
        ''' Contains a string defining the connection string for the target SQL server.
        ''' </summary>
        Public Property ConnectionString() As String
            Get
                Return mConnString
            End Get
            Set(ByVal value As String)
                'For Web Service projects that use domain account: **NOTE: Port does not work in URL. If inaccessible,
                ' verify your SQL server is setup with IP Protocol and port 1433 in 'SQL Server Network Configuration'
                'verifew firewall inbounds are allowed on those ports.
                ''verify SQL connection string indicates the port in the server:port format
                ''verify apache config file.

                If Environment.UserDomainName.Trim.ToLower = "telmevia" And value.Trim.ToLower.Contains("dbhost01") Then
                    'On the company domain, change to the short server name
                    Dim sqlRegex As New Regex("dbhost01", RegexOptions.IgnoreCase)
                    value = sqlRegex.Replace(value, "dbhost")
                End If


                Dim dbcsb As New DbConnectionStringBuilder
                dbcsb.ConnectionString = value
                mIsValidConnectionString = (CsValue(dbcsb, "Server", "Data Source", "Address", "Addr", "Network Address") <> String.Empty AndAlso
                CsValue(dbcsb, "Database", "Initial Catalog") <> String.Empty AndAlso
                CsValue(dbcsb, "UID", "User ID", "User") <> String.Empty AndAlso
                CsValue(dbcsb, "PWD", "Password") <> String.Empty)
                mConnString = value
            End Set
        End Property

        Public ReadOnly Property DatabaseName() As String
            Get
                Try
                    Dim dbcsb As New DbConnectionStringBuilder
                    dbcsb.ConnectionString = mConnString
                    Return CsValue(dbcsb, "Database", "Initial Catalog")
                Catch ex As Exception
                    Return [String].Empty
                End Try
            End Get
        End Property

        Public ReadOnly Property DatabaseServerName() As String
            Get
                Try
                    Dim dbcsb As New DbConnectionStringBuilder
                    dbcsb.ConnectionString = mConnString
                    Return CsValue(dbcsb, "Server", "Data Source", "Address", "Addr", "Network Address")
                Catch ex As Exception
                    Return [String].Empty
                End Try
            End Get
        End Property

        ''SET does not need to be used unless you want to create the object as a web service URL directly into the Web Service...
        ''THIS item is treated as exactly what its name implies"Connection", and it's used to assign which type of database
        ''connection will be used. In SPP, we used this to allow for switchover from Web Service to straight ODBC to the SQL 
        ''server over a extended vpn or Terminal Server connection rather then directly through the internet through a secured
        ''Web Service layer with a supporting user authentication layer.
        Public Property ConnectionType() As Enums.ConnectionTypes
            Get
                Return mConnectionType
            End Get
            Set(ByVal Value As Enums.ConnectionTypes)
                mConnectionType = Value
            End Set
        End Property


        Public Property DisplayName() As String
            Get
                Return mDisplayName
            End Get
            Set(ByVal value As String)
                mDisplayName = value
            End Set
        End Property

        Public Property ID() As Int32
            Get
                Return mID
            End Get
            Set(ByVal value As Int32)
                mID = value
            End Set
        End Property

        Public Property IsDefault() As Boolean
            Get
                Return mIsDefault
            End Get
            Set(ByVal value As Boolean)
                mIsDefault = value
            End Set
        End Property

        Public Property IsTesting() As Boolean
            Get
                Return mIsTesting
            End Get
            Set(ByVal value As Boolean)
                mIsTesting = value
            End Set
        End Property
        ''SET does not need to be used unless you want to create the object as a web service URL directly into the Web Service...
        Public Property WSServer() As String
            Get
                Return mServer
            End Get
            Set(ByVal Value As String)
                If mServer <> Value Then
                    mServer = Value
                    BuildURL()
                End If
            End Set
        End Property
        ''SET does not need to be used unless you want to create the object as a web service URL directly into the Web Service...
        Public Property WSPort() As String
            Get
                Return mPort
            End Get
            Set(ByVal Value As String)
                If mPort <> Value Then
                    mPort = Value
                    BuildURL()
                End If
            End Set
        End Property
        ''SET does not need to be used unless you want to create the object as a web service URL directly into the Web Service...
        Public Property SecureServer() As Boolean
            Get
                Return mSecureServer
            End Get
            Set(ByVal Value As Boolean)
                If mSecureServer <> Value Then
                    mSecureServer = Value
                    BuildURL()
                End If
            End Set
        End Property
        ''SET does not need to be used unless you want to create the object as a web service URL directly into the Web Service...
        Public Property WSVirtualDir() As String
            Get
                Return mVirtualDir
            End Get
            Set(ByVal Value As String)
                If mVirtualDir <> Value Then
                    mVirtualDir = Value
                    BuildURL()
                End If
            End Set
        End Property
        ''READ ONLY:
        Public ReadOnly Property URL() As String
            Get
                If mURL = "" Then BuildURL()
                Return mURL
            End Get
        End Property
        Public WriteOnly Property SetURL() As String
            Set(ByVal value As String)
                mURL = value
            End Set
        End Property

        ''' <summary>
        ''' Stores either a user specified Network Credential object for this connection or it's username/password or will be empty if not required (Uses the Login User by default).
        ''' </summary>
        Public Property UserNetworkCredentials() As System.Net.NetworkCredential
            Get
                If mNC Is Nothing AndAlso (mNCDomain <> "" Or mNCUserName <> "") Then
                    mNC = New System.Net.NetworkCredential(mNCUserName, mNCPassword, mNCDomain)
                End If
                Return mNC
            End Get
            Set(ByVal value As System.Net.NetworkCredential)
                mNC = value
                mNCDomain = If(mNC Is Nothing, "", mNC.Domain)
                mNCUserName = If(mNC Is Nothing, "", mNC.UserName)
                mNCPassword = If(mNC Is Nothing, "", mNC.Password)
            End Set
        End Property
        Public Property UserProxySettings() As System.Net.WebProxy
            ''Lets get the Proxy Server object for this connection for connecting through the Internet (Mostly):
            Get
                Return mPS
            End Get
            Set(ByVal value As System.Net.WebProxy)
                mPS = value
            End Set

        End Property

        ''' <summary>
        ''' Returns the currently assigned Binary Server.
        ''' </summary>
        Public Property BinaryServer() As String
            Get
                Return mBinaryServer
            End Get
            Set(ByVal value As String)
                mBinaryServer = value
            End Set
        End Property

        ''' <summary>
        ''' Returns the currently assigned Binary Server Port
        ''' </summary>
        Public Property BinaryServerPort() As Integer
            Get
                Return mBinaryServerPort
            End Get
            Set(ByVal value As Integer)
                mBinaryServerPort = value
            End Set
        End Property


        ''' <summary>
        ''' Stores a flag indicating that Binary Auto-configuration of server and port has been prompted to the user.
        ''' </summary>
        Public Property BinaryAutoConfigPrompted() As Boolean
            Get
                Return mBinaryAutoConfigPrompted
            End Get
            Set(ByVal value As Boolean)
                mBinaryAutoConfigPrompted = value
            End Set
        End Property

        Private Shared Function CsValue(ByVal dbcsb As DbConnectionStringBuilder, ByVal ParamArray keys() As String) As String
            For Each k As String In keys
                Dim v As Object = Nothing
                If dbcsb.TryGetValue(k, v) AndAlso v IsNot Nothing AndAlso v.ToString <> String.Empty Then Return v.ToString
            Next
            Return String.Empty
        End Function

        Private Sub BuildURL()
            mURL = If(mSecureServer OrElse mServer.EndsWith("cloudhost.example", True, Globalization.CultureInfo.InvariantCulture), "https://", "http://") & mServer & If(mPort.Trim = "", "", ":" & mPort) & If(String.IsNullOrWhiteSpace(mVirtualDir), "", "/" & mVirtualDir) & gASMXFileName
        End Sub
        ''' <summary>
        ''' This function injects the given url Into the Connection (overriding the automated one).
        ''' </summary>
        ''' <param name="url"></param>
        Public Function InjectURL(url As String)
            mURL = url
        End Function
        ''' <summary>
        ''' Save is used to save the ConnectionSettings object to disk.
        ''' </summary>
        ''' <param name="erMsg">If there is an error this will contain the error.</param>
        ''' <returns>True or False</returns>
        Public Function Save(ByRef erMsg As String) As Boolean
            Try
                Dim xmlDoc As New XmlDocument
                Dim settingsNode As XmlElement = xmlDoc.CreateElement("ConnectionSettings")
                xmlDoc.AppendChild(settingsNode)
                xmlDoc.InsertBefore(xmlDoc.CreateXmlDeclaration("1.0", "utf-8", String.Empty), xmlDoc.DocumentElement)

                Dim sNode As XmlNode = xmlDoc.CreateNode(System.Xml.XmlNodeType.Element, "DBConnString", "")
                sNode.InnerText = Me.ConnectionString
                settingsNode.AppendChild(sNode)

                sNode = xmlDoc.CreateNode(System.Xml.XmlNodeType.Element, "WSServer", "")
                sNode.InnerText = Me.WSServer
                settingsNode.AppendChild(sNode)

                sNode = xmlDoc.CreateNode(System.Xml.XmlNodeType.Element, "WSPort", "")
                sNode.InnerXml = Me.WSPort
                settingsNode.AppendChild(sNode)

                sNode = xmlDoc.CreateNode(System.Xml.XmlNodeType.Element, "WSVirtualDir", "")
                sNode.InnerXml = Me.WSVirtualDir
                settingsNode.AppendChild(sNode)

                sNode = xmlDoc.CreateNode(System.Xml.XmlNodeType.Element, "WSSecure", "")
                sNode.InnerXml = Me.SecureServer
                settingsNode.AppendChild(sNode)

                sNode = xmlDoc.CreateNode(System.Xml.XmlNodeType.Element, "BinaryServer", "")
                sNode.InnerText = Me.BinaryServer
                settingsNode.AppendChild(sNode)

                sNode = xmlDoc.CreateNode(System.Xml.XmlNodeType.Element, "BinaryServerPort", "")
                sNode.InnerXml = Me.BinaryServerPort
                settingsNode.AppendChild(sNode)

                sNode = xmlDoc.CreateNode(System.Xml.XmlNodeType.Element, "BinaryAutoConfigPrompted", "")
                sNode.InnerXml = Me.BinaryAutoConfigPrompted
                settingsNode.AppendChild(sNode)

                sNode = xmlDoc.CreateNode(System.Xml.XmlNodeType.Element, "ConnectionType", "")
                sNode.InnerXml = Me.mConnectionType
                settingsNode.AppendChild(sNode)


                If Me.UserNetworkCredentials IsNot Nothing Then

                    sNode = xmlDoc.CreateNode(System.Xml.XmlNodeType.Element, "NCDomain", "")
                    sNode.InnerXml = Me.mNCDomain
                    settingsNode.AppendChild(sNode)

                    sNode = xmlDoc.CreateNode(System.Xml.XmlNodeType.Element, "NCUserName", "")
                    sNode.InnerXml = Me.mNCUserName
                    settingsNode.AppendChild(sNode)

                    sNode = xmlDoc.CreateNode(System.Xml.XmlNodeType.Element, "NCPassword", "")
                    sNode.InnerText = Me.mNCPassword
                    settingsNode.AppendChild(sNode)

                End If

                sNode = xmlDoc.CreateNode(System.Xml.XmlNodeType.Element, "DisplayName", "")
                sNode.InnerXml = xNullFunctions.sNull(mDisplayName, 0, True)
                settingsNode.AppendChild(sNode)

                sNode = xmlDoc.CreateNode(System.Xml.XmlNodeType.Element, "ID", "")
                sNode.InnerXml = xNullFunctions.sNull(mID, 0, True)
                settingsNode.AppendChild(sNode)

                If Not (System.IO.Directory.Exists(mSettingsPath)) Then System.IO.Directory.CreateDirectory(mSettingsPath)
                Dim s As String = xmlDoc.InnerXml.Trim ' To string.
                Dim crypt As New Encryption.Symmetric(Encryption.Symmetric.Provider.Rijndael, True) ' Start a new instance of the "Symmetric Provider" Encryption.
                Dim key As New Encryption.Data(gBrandName) 'Create an encryption key.
                Dim data As New Encryption.Data 'Create some data.
                data.Text = s ' We will be encrypting a string. (Serialized Network Information).
                data = crypt.Encrypt(data, key) ' Here's how you encrypt our string into a byte array.
                Dim fs As IO.FileStream = New IO.FileStream(mSettingsXMLPath, IO.FileMode.Create, IO.FileAccess.ReadWrite)
                Dim sw As New IO.StreamWriter(fs) ' Set up a Stream Writer that will write to the FileStream.
                sw.Write(data.Hex) ' Write the encrypted data to the settings file.
                sw.Flush() ' Flush out everything currently in the buffer.
                fs.Flush() ' Flush out everything currently in the buffer.
                sw.Close() ' Close the stream.
                fs.Close() ' Close the stream.
                sw.Dispose() ' Dispose the stream object. It may be tempting to skip this step, but don't.
                fs.Dispose() ' Dispose the stream object. It may be tempting to skip this step, but don't.

            Catch ex As Exception
                erMsg = ex.Message
                Return False
            End Try

            Return True

        End Function

        ''' <summary>
        ''' Load loads the ConnectionSettings.xml file from disk and sets this connection's settings accordingly.
        ''' </summary>
        ''' <param name="erMsg"></param>
        Public Function Load(ByRef erMsg As String) As Boolean
            Dim fs As IO.FileStream = Nothing
            Dim sr As IO.StreamReader = Nothing
            Try
                If System.IO.File.Exists(mSettingsXMLPath) Then

                    fs = New System.IO.FileStream(mSettingsXMLPath, IO.FileMode.Open, IO.FileAccess.Read)
                    sr = New IO.StreamReader(fs)
                    Dim s As String = sr.ReadToEnd
                    Dim crypt As New Encryption.Symmetric(Encryption.Symmetric.Provider.Rijndael, True) ' Start a new instance of the "Symmetric Provider" Encryption.
                    Dim key As New Encryption.Data(gBrandName) 'Create an encryption key.
                    Dim data As New Encryption.Data 'Create some data.
                    data.Hex = s
                    data = crypt.Decrypt(data, key) ' Here's how you decrypt the result into our string variable.
                    Dim xmlDoc As New XmlDocument
                    xmlDoc.LoadXml(data.Text)
                    Dim settingsNode As XmlNode = xmlDoc.DocumentElement
                    For Each connstring As XmlNode In settingsNode.ChildNodes
                        Select Case connstring.Name.Trim.ToLower
                            Case "dbconnstring"
                                Me.ConnectionString = sNull(connstring.InnerText, 0, True)
                            Case "wsserver"
                                mServer = sNull(connstring.InnerText, 0, True)
                            Case "wsport"
                                mPort = sNull(connstring.InnerXml, 0, True)
                            Case "wsvirtualdir"
                                mVirtualDir = sNull(connstring.InnerXml, 0, True)
                            Case "wssecure"
                                mSecureServer = bNull(connstring.InnerXml, 0, True)
                            Case "connectiontype"
                                mConnectionType = iNull(connstring.InnerXml, 0, True)
                            Case "ncdomain"
                                mNCDomain = sNull(connstring.InnerXml, 0, True)
                            Case "ncusername"
                                mNCUserName = sNull(connstring.InnerXml, 0, True)
                            Case "ncpassword"
                                mNCPassword = sNull(connstring.InnerText, 0, True)
                            Case "displayname"
                                mDisplayName = sNull(connstring.InnerXml, 0, True)
                            Case "id"
                                mID = iNull(connstring.InnerXml, 0, True)
                            Case "binaryserver"
                                mBinaryServer = sNull(connstring.InnerText, 0, True)
                            Case "binaryserverport"
                                mBinaryServerPort = iNull(connstring.InnerXml, 0, True)
                            Case "binaryautoconfigprompted"
                                mBinaryAutoConfigPrompted = bNull(connstring.InnerXml, 0, True)
                        End Select
                    Next
                    BuildURL()
                End If
            Catch ex As Exception
                erMsg = ex.Message
                Return False
            Finally
                Try
                    If fs IsNot Nothing Then
                        fs.Flush()
                        fs.Close()
                        fs.Dispose()
                    End If
                Catch ex As Exception

                End Try

                Try
                    If sr IsNot Nothing Then
                        sr.Close()
                        sr.Dispose()
                    End If
                Catch ex As Exception

                End Try

            End Try


            Return True

        End Function


    End Class

End Namespace
