' Connects the program to a third-party print service. A provider object loads its service URLs,
' printer ID and account settings from the database. Nested Order objects then send PDF files or a
' homeowner data file to the service as blocking HTTP posts and read back order numbers and
' per-recipient results. Name, Email and ApiKey in AccountInfo must be filled before either
' multipart post, and both posts reach the service through ApiURL. The two URLs are cached in
' shared fields, so the first successful lookup serves every instance. The remaining nested
' classes are payload shapes that JavaScriptSerializer or Json.NET turn into request bodies or
' fill from replies, and GetOrderStatus later polls the status URL with an order number.
Imports CaliberData
Imports CaliberData.Classes
Imports AlmeVo
Imports AlmeVo.Enums
Imports AlmeVo.xNullFunctions
Imports Newtonsoft.Json
Imports System.Drawing.Printing
Imports System.IO
Imports System.Net
Imports System.Net.Http
Imports System.ServiceModel.Configuration
Imports System.Web.Script.Serialization

''' <summary>
''' This class is used for Page-per-Page third party printing
''' </summary>
''' <remarks></remarks>
Public Class PagePerPage
    Inherits Provider

#Region "------ Construction/Destruction ------"

    ''' <summary>
    ''' Loads account settings at once, so AccountInfo is filled before any order is built; reading
    ''' PrinterID inside LoadAccountInformation may itself query the database on first use.
    ''' </summary>
    Public Sub New()
        LoadAccountInformation()
    End Sub

    ''' <summary>
    ''' The base constructor takes its values from the row first; if it leaves PrinterID nonzero,
    ''' that ID selects the settings returned by the stored procedure and the lookup by name is
    ''' skipped.
    ''' </summary>
    Public Sub New(dr As DataRow)
        MyBase.New(dr)
        LoadAccountInformation()
    End Sub
#End Region

#Region "------ Variables ------"
    ''' <summary>
    ''' Orders collected by GenerateOrder when batch is True; stays Nothing until the first batched
    ''' order is added.
    ''' </summary>
    Private mOrders As List(Of Order)
    ''' <summary>
    ''' Shared cache for the status endpoint; an empty string means not loaded yet, so all instances
    ''' share one lookup.
    ''' </summary>
    Private Shared mStatusURL As String = ""
    ''' <summary>
    ''' Shared cache for the order-posting endpoint, filled on the first successful read of ApiURL
    ''' and kept for the life of the process.
    ''' </summary>
    Private Shared mApiURL As String = ""
#End Region

#Region "------ Properties ------"
    ''' <summary>
    ''' Reads the status URL once from the ThirdPartyPrinters row chosen by name and caches it. If
    ''' the query returns nothing, the getter throws with the database error text appended, and the
    ''' next read tries again because the cache is still empty.
    ''' </summary>
    Public Shared ReadOnly Property StatusURL As String
        Get
            If mStatusURL = "" Then
                Dim strError As String = ""
                Dim SQL = "SELECT StatusURL FROM ThirdPartyPrinters WHERE Name = 'Page-per-Page'"
                DT.SelectScalarString(SQL, mStatusURL, strError)
                If mStatusURL = "" Then Throw New ThirdPartyPrinterException("Unable to load the printer service URL. " & strError)
            End If
            Return mStatusURL
        End Get
    End Property

    ''' <summary>
    ''' Lazily fills the base ID from the same printer row while it is still 0. MyBase.PrinterID is
    ''' passed ByRef, so the fetched value is copied back into the base property after the call. If
    ''' the query fails, the ID stays 0 and the lookup repeats on the next read.
    ''' </summary>
    Public Overrides Property PrinterID As Integer
        Get
            If MyBase.PrinterID = 0 Then
                Dim SQL = "SELECT PrinterID FROM ThirdPartyPrinters WHERE Name = 'Page-per-Page'"
                Dim strError As String = ""
                DT.SelectScalarInteger(SQL, MyBase.PrinterID, strError)
            End If

            Return MyBase.PrinterID
        End Get
        Set(ByVal value As Integer)
            MyBase.PrinterID = value
        End Set
    End Property

    ''' <summary>
    ''' Never returns Nothing, because a fresh empty AccountInformation is created on first read.
    ''' The value is typed Object, so callers reach its members by late binding or by casting to
    ''' AccountInformation, as the Post methods do.
    ''' </summary>
    Public Overrides Property AccountInfo As Object
        Get
            If MyBase.AccountInfo Is Nothing Then
                MyBase.AccountInfo = New AccountInformation()
            End If
            Return MyBase.AccountInfo
        End Get
        Set(value As Object)
            MyBase.AccountInfo = value
        End Set
    End Property

    ''' <summary>
    ''' Same caching pattern as StatusURL, but reads the URL column. The property belongs to each
    ''' instance while its cache is shared, so a new provider built only to read it, as PostOrder
    ''' does, still reuses a value that is already loaded.
    ''' </summary>
    Public ReadOnly Property ApiURL As String
        Get
            If mApiURL = "" Then
                Dim strError As String = ""
                Dim SQL = "SELECT URL FROM ThirdPartyPrinters WHERE Name = 'Page-per-Page'"
                DT.SelectScalarString(SQL, mApiURL, strError)
                If mApiURL = "" Then Throw New ThirdPartyPrinterException("Unable to load the printer service URL. " & strError)
            End If
            Return mApiURL
        End Get
    End Property

    ''' <summary>
    ''' The batch list itself; setting it replaces whatever GenerateOrder has gathered so far.
    ''' </summary>
    Public Property Orders() As List(Of [Order])
        Get
            Return mOrders
        End Get

        Set(ByVal value As List(Of [Order]))
            mOrders = value
        End Set
    End Property

    ''' <summary>
    ''' Fixed provider kind that lets callers tell this provider apart from other printing
    ''' providers.
    ''' </summary>
    Public Overrides ReadOnly Property PrinterProvider As PrintingProviders
        Get
            Return PrintingProviders.PagePerPage
        End Get
    End Property
#End Region

#Region "Account Information"
    ''' <summary>
    ''' Rebuilds the account settings from name/value rows returned by TPP_LoadProviderAccountInfo
    ''' for the current PrinterID. Each row's Name picks one field, unknown names are ignored, and
    ''' when a name repeats the last row wins. A fresh AccountInformation with an empty User and
    ''' Company replaces any previous one, so a reload discards edits made in memory. If no company
    ''' name comes back, the company fields fall back to the management company settings.
    ''' </summary>
    Public Overrides Sub LoadAccountInformation()
        ' Base settings load first, before this provider's own account fields are replaced.
        MyBase.LoadAccountInformation()
        AccountInfo = New AccountInformation
        Dim strError As String = ""
        Dim ds As DataSet = New DataSet()
        Dim SQL As String = ""

        ' Both objects must exist before the loop because the rows assign straight into their
        ' members; a new Company already carries an empty address object.
        AccountInfo.User = New User
        AccountInfo.Company = New Company

        ' Reading PrinterID here may run its own lookup when the base ID is still 0.
        SQL = "EXEC TPP_LoadProviderAccountInfo " & xNullFunctions.iNull(PrinterID, 1, True)
        ' When the fill fails, strError is not passed on and AccountInfo keeps the empty defaults
        ' set above.
        If DT.SelectFill(SQL, "AI", ds, strError) Then
            For Each dr As DataRow In ds.Tables("AI").Rows
                Select Case xNullFunctions.sNull(dr("Name"), , True)
                    ' UseUserSettings starts True, so the user rows below are stored only after a
                    ' row here has set it False; a user row read before this one is skipped.
                    Case "PPPUseCurrentUser"
                        AccountInfo.UseUserSettings = xNullFunctions.bNull(dr("Value"), , True)
                    Case "PPPCompanyName"
                        AccountInfo.Company.name = xNullFunctions.sNull(dr("Value"), , True)
                    Case "PPPCompanyAddress1"
                        AccountInfo.Company.address.street1 = xNullFunctions.sNull(dr("Value"), , True)
                    Case "PPPCompanyAddress2"
                        AccountInfo.Company.address.street2 = xNullFunctions.sNull(dr("Value"), , True)
                    Case "PPPCompanyCity"
                        AccountInfo.Company.address.city = xNullFunctions.sNull(dr("Value"), , True)
                    Case "PPPCompanyState"
                        AccountInfo.Company.address.state = xNullFunctions.sNull(dr("Value"), , True)
                    Case "PPPCompanyZipcode"
                        AccountInfo.Company.address.zip = xNullFunctions.sNull(dr("Value"), , True)
                    Case "PPPUserFirstName"
                        ' Stored user details apply only when the account is set not to use the
                        ' current user's settings.
                        If Not AccountInfo.UseUserSettings Then
                            AccountInfo.User.fname = xNullFunctions.sNull(dr("Value"), , True)
                        End If
                    Case "PPPUserLastName"
                        If Not AccountInfo.UseUserSettings Then
                            AccountInfo.User.lname = xNullFunctions.sNull(dr("Value"), , True)
                        End If
                    Case "PPPUserPhone"
                        If Not AccountInfo.UseUserSettings Then
                            AccountInfo.User.phone = xNullFunctions.sNull(dr("Value"), , True)
                        End If
                    Case "PPPUserEmail"
                        If Not AccountInfo.UseUserSettings Then
                            AccountInfo.User.email = xNullFunctions.sNull(dr("Value"), , True)
                        End If
                    ' The value is sent as-is after the word Basic in the Authorization header by
                    ' GetOrderStatus, Post and UploadFile.
                    Case "PPPAuthorizationHeader"
                        AccountInfo.AuthorizationHeader = xNullFunctions.sNull(dr("Value"), , True)
                    Case "PPApiKey"
                        AccountInfo.ApiKey = xNullFunctions.sNull(dr("Value"), , True)
                    Case "PPName"
                        AccountInfo.Name = xNullFunctions.sNull(dr("Value"), , True)
                    Case "PPEmail"
                        AccountInfo.Email = xNullFunctions.sNull(dr("Value"), , True)
                    ' Each of the five return-address flags sets the option only when true. If
                    ' several are true, the one read last wins, and if none is, the default
                    ' ManagementCompanyAddress remains.
                    Case "PPManagementCoAddress"
                        If xNullFunctions.bNull(dr("Value"), , True) Then AccountInfo.ReturnAddressOption = AccountInformation.ReturnAddressOptions.ManagementCompanyAddress
                    Case "PPClientNameMgmtCoAddress"
                        If xNullFunctions.bNull(dr("Value"), , True) Then AccountInfo.ReturnAddressOption = AccountInformation.ReturnAddressOptions.ClientNameCareOfManagementCompanyNameAndAddress
                    Case "PPClientOfficialAddress"
                        If xNullFunctions.bNull(dr("Value"), , True) Then AccountInfo.ReturnAddressOption = AccountInformation.ReturnAddressOptions.ClientOfficialAddress
                    Case "PPClientBillingAddress"
                        If xNullFunctions.bNull(dr("Value"), , True) Then AccountInfo.ReturnAddressOption = AccountInformation.ReturnAddressOptions.ClientBillingAddress
                    Case "PPOtherAddress"
                        If xNullFunctions.bNull(dr("Value"), , True) Then AccountInfo.ReturnAddressOption = AccountInformation.ReturnAddressOptions.OtherAddress

                    ' Sender fields and OtherAddressLine1-4 are stored whatever the option is;
                    ' GenerateFileRequest reads the four OtherAddressLine values, and only when
                    ' the option is OtherAddress.
                    Case "PPOtherName1"
                        AccountInfo.SenderName1 = xNullFunctions.sNull(dr("Value"), , True)
                    Case "PPOtherName2"
                        AccountInfo.SenderName2 = xNullFunctions.sNull(dr("Value"), , True)
                    Case "PPOtherAddr1"
                        AccountInfo.SenderAddr1 = xNullFunctions.sNull(dr("Value"), , True)
                    Case "PPOtherAddr2"
                        AccountInfo.SenderAddr2 = xNullFunctions.sNull(dr("Value"), , True)
                    Case "PPOtherCity"
                        AccountInfo.SenderCity = xNullFunctions.sNull(dr("Value"), , True)
                    Case "PPOtherState"
                        AccountInfo.SenderState = xNullFunctions.sNull(dr("Value"), , True)
                    Case "PPOtherZip"
                        AccountInfo.SenderZip = xNullFunctions.sNull(dr("Value"), , True)
                    Case "PPOtherAddressLine1"
                        AccountInfo.OtherAddressLine1 = xNullFunctions.sNull(dr("Value"), , True)
                    Case "PPOtherAddressLine2"
                        AccountInfo.OtherAddressLine2 = xNullFunctions.sNull(dr("Value"), , True)
                    Case "PPOtherAddressLine3"
                        AccountInfo.OtherAddressLine3 = xNullFunctions.sNull(dr("Value"), , True)
                    Case "PPOtherAddressLine4"
                        AccountInfo.OtherAddressLine4 = xNullFunctions.sNull(dr("Value"), , True)
                End Select
            Next
            ' An empty company name, including one that was never sent, triggers the fallback; a
            ' name that was sent keeps its own address rows even if they are blank.
            If AccountInfo.Company.name = "" Then
                'Fall back to the management company settings - each management company
                'is a company entered in the mgmt company table.
                ds = New DataSet
                ' A new DataSet keeps the management company table M apart from the earlier AI
                ' table.
                SQL = "EXEC LoadMgmtCoSettings"
                If DT.SelectFill(SQL, "M", ds, strError) Then
                    ' Each row overwrites the company fields, so when several management companies
                    ' come back, the last row returned is kept.
                    For Each dr As DataRow In ds.Tables("M").Rows
                        AccountInfo.Company.name = xNullFunctions.sNull(dr("Name"), , True)
                        AccountInfo.Company.address.street1 = xNullFunctions.sNull(dr("Address1"), , True)
                        AccountInfo.Company.address.street2 = xNullFunctions.sNull(dr("Address2"), , True)
                        AccountInfo.Company.address.city = xNullFunctions.sNull(dr("City"), , True)
                        AccountInfo.Company.address.state = xNullFunctions.sNull(dr("State"), , True)
                        AccountInfo.Company.address.zip = xNullFunctions.sNull(dr("ZipCode"), , True)
                    Next
                End If
            End If
        End If
    End Sub
#End Region

#Region "Orders"
    ''' <summary>
    ''' Builds an Order from the given user, company and HOA, with postage defaulting to
    ''' first-class. When batch is True the same object is also appended to Orders, so later changes
    ''' to the returned order show up in the batch too.
    ''' </summary>
    Public Function GenerateOrder(usr As User, comp As Company,
                                  h As HOA,
                                  batch As Boolean,
                                  Optional rush As Boolean = False,
                                  Optional post As String = "first-class",
                                  Optional instr As String = "") As [Order]

        Dim o As New [Order](usr, comp, h, rush, post, instr)
        If batch Then
            If mOrders Is Nothing Then mOrders = New List(Of [Order])
            mOrders.Add(o)
        End If
        Return o
    End Function

    ''' <summary>
    ''' Restores an Order from bytes written by BinaryFormatter. OrderBinder limits which types the
    ''' stream may name, and a disallowed type raises SerializationException when the formatter asks
    ''' for it.
    ''' </summary>
    Public Function ReconstructOrder(bin As Byte()) As [Order]
        Dim s As New MemoryStream
        Dim f As New Runtime.Serialization.Formatters.Binary.BinaryFormatter
        f.Binder = New OrderBinder()
        s.Write(bin, 0, bin.Length)
        ' Rewinding is needed: after Write the position sits at the end of the stream, and
        ' Deserialize would find no data.
        s.Position = 0
        Dim ord As [Order] = CType(f.Deserialize(s), [Order])
        s.Close()
        Return ord
    End Function

    ''' <summary>
    ''' Type filter for ReconstructOrder: it resolves each type name the stream asks for and rejects
    ''' any type that fails IsPermitted.
    ''' </summary>
    Private NotInheritable Class OrderBinder
        Inherits Runtime.Serialization.SerializationBinder

        Public Overrides Function BindToType(assemblyName As String, typeName As String) As Type
            ' Assembly.Load runs before the check, so an assembly name that cannot be loaded
            ' throws its own load exception rather than the SerializationException below. GetType
            ' with False returns Nothing for an unknown type instead of throwing.
            Dim t As Type = System.Reflection.Assembly.Load(assemblyName).GetType(typeName, False)
            If t Is Nothing OrElse Not IsPermitted(t) Then
                Throw New Runtime.Serialization.SerializationException("Unexpected type in order data: " & typeName)
            End If
            Return t
        End Function

        ''' <summary>
        ''' Accepts arrays and List(Of T) only when their element types are accepted, and otherwise
        ''' types from the assembly that defines Order, primitives, String, Decimal and DateTime.
        ''' For example, List(Of OrderPostResponse) passes the generic branch and then the assembly
        ''' check for its argument, while Dictionary(Of String, String) fails the generic-definition
        ''' test, as does every generic type other than List.
        ''' </summary>
        Private Shared Function IsPermitted(t As Type) As Boolean
            If t.IsArray Then Return IsPermitted(t.GetElementType())
            If t.IsGenericType Then
                If t.GetGenericTypeDefinition() IsNot GetType(List(Of )) Then Return False
                For Each arg As Type In t.GetGenericArguments()
                    If Not IsPermitted(arg) Then Return False
                Next
                Return True
            End If
            ' Everything in the Order assembly is accepted, which covers the nested payload
            ' classes such as User, Company and HOA.
            Return t.Assembly Is GetType([Order]).Assembly OrElse t.IsPrimitive OrElse
                   t Is GetType(String) OrElse t Is GetType(Decimal) OrElse t Is GetType(DateTime)
        End Function
    End Class

    ''' <summary>
    ''' Fetches one order's status with a GET to StatusURL plus the order number and returns the
    ''' JSON field Current Status in Status. Any exception, including one raised when the server
    ''' answers with an error code, is reported through Status with a False result.
    ''' </summary>
    Public Overrides Function GetOrderStatus(printorder As Object, OrderNumber As String, ByRef Status As String, ByRef eMsg As String) As Boolean
        Dim result As Boolean = False
        Try
            ' A slash is added only when StatusURL lacks one: a base ending in status plus order
            ' A1 gives status/A1, and a base ending in status/ gives the same.
            Dim request As HttpWebRequest = CType(System.Net.WebRequest.CreateHttp(StatusURL + IIf(StatusURL.EndsWith("/"), "", "/") + OrderNumber), HttpWebRequest)

            ' The cast requires AccountInfo to hold an AccountInformation; any other object makes
            ' the cast throw, and the Catch turns that into a failed status.
            request.Headers.Add("Authorization", "Basic " & CType(Me.AccountInfo, AccountInformation).AuthorizationHeader)

            request.Method = "GET"
            request.ContentType = "application/json"

            ' HttpWebRequest.GetResponse throws a WebException for error status codes, so error
            ' replies usually reach the Catch below rather than the status test.
            Using response As HttpWebResponse = request.GetResponse()
                Using responseStream As Stream = response.GetResponseStream()
                    Using reader As StreamReader = New StreamReader(responseStream)
                        Dim responseString As String = reader.ReadToEnd()
                        ' Without a target type Json.NET returns a JObject for an object body, and
                        ' the lookup by key further down is late-bound on it.
                        Dim dataObject = JsonConvert.DeserializeObject(responseString)

                        ' Handle errors
                        If response.StatusCode <> HttpStatusCode.OK Then
                            Status = "Error with HTTP Status Code: " & response.StatusCode & Environment.NewLine
                            Status = Status & "Response: " & responseString
                            Return False
                        End If

                        ' A body without a Current Status key gives Nothing here, and the method
                        ' still returns True.
                        Status = dataObject("Current Status")

                        Return True
                    End Using
                End Using
            End Using
        Catch ex As Exception
            ' Exception text goes into Status, so callers read one message field on both failure
            ' paths.
            Status = "Unable to get response: " & ex.Message
            Return False
        End Try

        Return result
    End Function

    ''' <summary>
    ''' True for AllTypes, Maintenance and Miscellaneous jobs only; every other job type gets False.
    ''' </summary>
    Public Overrides Function ContainOptions(ByVal printJobType As Assignment.PrintJobTypes) As Boolean
        Return printJobType = Assignment.PrintJobTypes.AllTypes OrElse
               printJobType = Assignment.PrintJobTypes.Maintenance OrElse
           printJobType = Assignment.PrintJobTypes.Miscellaneous
    End Function

    ''' <summary>
    ''' Every job type except Delinquency may use this provider.
    ''' </summary>
    Public Overrides Function IsThisProviderAllowedByJobType(ByVal printJobType As Assignment.PrintJobTypes) As Boolean
        Return Not printJobType = Assignment.PrintJobTypes.Delinquency
    End Function
#End Region

#Region "Payloads"
    ''' <summary>
    ''' Settings for one print-service account, filled by LoadAccountInformation and read when
    ''' orders are posted and file requests built. Name, Email and ApiKey must all be non-empty
    ''' before either multipart post, and AuthorizationHeader goes into the Basic Authorization
    ''' header.
    ''' </summary>
    Public Class AccountInformation
        Private mAuthorizationHeader As String
        Private mApiKey As String
        Private mName As String
        Private mEmail As String
        ''' <summary>
        ''' Picks where return address lines come from; GenerateFileRequest treats OtherAddress
        ''' specially and handles every other value alike, using the lines its caller passes.
        ''' </summary>
        Public Enum ReturnAddressOptions
            ManagementCompanyAddress
            ClientNameCareOfManagementCompanyNameAndAddress
            ClientOfficialAddress
            ClientBillingAddress
            OtherAddress
        End Enum
        ''' <summary>
        ''' Default option kept when no return-address flag is set true.
        ''' </summary>
        Private mReturnAddressOption As ReturnAddressOptions = ReturnAddressOptions.ManagementCompanyAddress
        Private mSenderName1 As String
        Private mSenderName2 As String
        Private mSenderAddr1 As String
        Private mSenderAddr2 As String
        Private mSenderCity As String
        Private mSenderState As String
        Private mSenderZip As String
        Private mOtherAddressLine1 As String
        Private mOtherAddressLine2 As String
        Private mOtherAddressLine3 As String
        Private mOtherAddressLine4 As String
        ''' <summary>
        ''' Defaults to True, so stored user name, phone and email are ignored unless the settings
        ''' turn this off.
        ''' </summary>
        Private mUseUserSettings As Boolean = True
        Private mCompany As Company
        Private mUser As User
        ''' <summary>
        ''' LoadAccountInformation sets neither of these two choices, so they keep their defaults
        ''' after a load.
        ''' </summary>
        Public Enum ClientNameOptions
            ClientName
            ClientLegalName
        End Enum
        Private mClientNameOption As ClientNameOptions = ClientNameOptions.ClientName
        Public Enum ClientCodeOptions
            ClientCode
            Other
        End Enum
        Private mClientCodeOption As ClientCodeOptions = ClientCodeOptions.ClientCode

        Public Property AuthorizationHeader As String
            Get
                Return mAuthorizationHeader
            End Get
            Set(value As String)
                mAuthorizationHeader = value
            End Set
        End Property

        Public Property ApiKey As String
            Get
                Return mApiKey
            End Get
            Set(value As String)
                mApiKey = value
            End Set
        End Property

        Public Property Name As String
            Get
                Return mName
            End Get
            Set(value As String)
                mName = value
            End Set
        End Property

        Public Property Email As String
            Get
                Return mEmail
            End Get
            Set(value As String)
                mEmail = value
            End Set
        End Property

        Public Property ReturnAddressOption() As ReturnAddressOptions
            Get
                Return mReturnAddressOption
            End Get
            Set(ByVal value As ReturnAddressOptions)
                mReturnAddressOption = value
            End Set
        End Property

        Public Property SenderName1() As String
            Get
                Return mSenderName1
            End Get
            Set(ByVal value As String)
                mSenderName1 = value
            End Set
        End Property

        Public Property SenderName2() As String
            Get
                Return mSenderName2
            End Get
            Set(ByVal value As String)
                mSenderName2 = value
            End Set
        End Property

        Public Property SenderAddr1() As String
            Get
                Return mSenderAddr1
            End Get
            Set(ByVal value As String)
                mSenderAddr1 = value
            End Set
        End Property

        Public Property SenderAddr2() As String
            Get
                Return mSenderAddr2
            End Get
            Set(ByVal value As String)
                mSenderAddr2 = value
            End Set
        End Property

        Public Property SenderCity() As String
            Get
                Return mSenderCity
            End Get
            Set(ByVal value As String)
                mSenderCity = value
            End Set
        End Property

        Public Property SenderState() As String
            Get
                Return mSenderState
            End Get
            Set(ByVal value As String)
                mSenderState = value
            End Set
        End Property

        Public Property SenderZip() As String
            Get
                Return mSenderZip
            End Get
            Set(ByVal value As String)
                mSenderZip = value
            End Set
        End Property

        Public Property OtherAddressLine1() As String
            Get
                Return mOtherAddressLine1
            End Get
            Set(ByVal value As String)
                mOtherAddressLine1 = value
            End Set
        End Property

        Public Property OtherAddressLine2() As String
            Get
                Return mOtherAddressLine2
            End Get
            Set(ByVal value As String)
                mOtherAddressLine2 = value
            End Set
        End Property

        Public Property OtherAddressLine3() As String
            Get
                Return mOtherAddressLine3
            End Get
            Set(ByVal value As String)
                mOtherAddressLine3 = value
            End Set
        End Property

        Public Property OtherAddressLine4() As String
            Get
                Return mOtherAddressLine4
            End Get
            Set(ByVal value As String)
                mOtherAddressLine4 = value
            End Set
        End Property

        Public Property UseUserSettings As Boolean
            Get
                Return mUseUserSettings
            End Get
            Set(value As Boolean)
                mUseUserSettings = value
            End Set
        End Property

        Public Property Company As Company
            Get
                Return mCompany
            End Get
            Set(value As Company)
                mCompany = value
            End Set
        End Property

        Public Property User As User
            Get
                Return mUser
            End Get
            Set(value As User)
                mUser = value
            End Set
        End Property

        Public Property ClientNameOption() As ClientNameOptions
            Get
                Return mClientNameOption
            End Get
            Set(ByVal value As ClientNameOptions)
                mClientNameOption = value
            End Set
        End Property

        Public Property ClientCodeOption() As ClientCodeOptions
            Get
                Return mClientCodeOption
            End Get
            Set(ByVal value As ClientCodeOptions)
                mClientCodeOption = value
            End Set
        End Property

        Public Sub Save()
        End Sub
    End Class

    ''' <summary>
    ''' Serializable so ReconstructOrder can rebuild it from BinaryFormatter bytes; BinaryFormatter
    ''' needs every object it holds to be serializable as well, as the nested payload classes are.
    ''' </summary>
    <Serializable()> _
    Public Class Order
        ''' <summary>
        ''' Starts at 1 for every new order.
        ''' </summary>
        Private mSoftwareVendorID As Integer = 1
        Public Property SoftwareVendorID() As Integer
            Get
                Return mSoftwareVendorID
            End Get
            Set(ByVal value As Integer)
                mSoftwareVendorID = value
            End Set
        End Property


        Private mQuantity As Integer
        Public Property Quantity() As Integer
            Get
                Return mQuantity
            End Get
            Set(ByVal value As Integer)
                mQuantity = value
            End Set
        End Property

        ''' <summary>
        ''' User, company, HOA and files start as new empty objects, so an order made with the
        ''' parameterless constructor has no Nothing in these fields; the second constructor
        ''' replaces the first three with whatever the caller passes, Nothing included.
        ''' </summary>
        Private mUser As New [User]
        Public Property user() As [User]
            Get
                Return mUser
            End Get
            Set(ByVal value As [User])
                mUser = value
            End Set
        End Property

        Private mCompany As New [Company]
        Public Property company() As [Company]
            Get
                Return mCompany
            End Get
            Set(ByVal value As [Company])
                mCompany = value
            End Set
        End Property

        Private mHOA As New [HOA]
        Public Property hoa() As [HOA]
            Get
                Return mHOA
            End Get
            Set(ByVal value As [HOA])
                mHOA = value
            End Set
        End Property

        ''' <summary>
        ''' File list that AddFile appends to; both Post overloads send nothing while it is empty.
        ''' </summary>
        Private mFiles As New Files
        Public Property files() As Files
            Get
                Return mFiles
            End Get
            Set(ByVal value As Files)
                mFiles = value
            End Set
        End Property

        Private mIsRush As Boolean
        Public Property isRush() As Boolean
            Get
                Return mIsRush
            End Get
            Set(ByVal value As Boolean)
                mIsRush = value
            End Set
        End Property

        Private mPostage As String
        Public Property postage() As String
            Get
                Return mPostage
            End Get
            Set(ByVal value As String)
                mPostage = value
            End Set
        End Property

        Private mInstructions As String
        Public Property instructions() As String
            Get
                Return mInstructions
            End Get
            Set(ByVal value As String)
                mInstructions = value
            End Set
        End Property

        ''' <summary>
        ''' Per-recipient results from the service, set on the PrintOrder's order by Post or
        ''' UploadFile after a Received reply.
        ''' </summary>
        Private mOrders As List(Of PagePerPage.OrderPostResponse) = Nothing
        Public Property Orders() As List(Of PagePerPage.OrderPostResponse)
            Get
                Return mOrders
            End Get
            Set(value As List(Of PagePerPage.OrderPostResponse))
                mOrders = value
            End Set
        End Property

        Public Sub New()
        End Sub

        ''' <summary>
        ''' Keeps references to the passed objects rather than copies, and sets the rush, postage
        ''' and instructions fields that the parameterless constructor leaves at their defaults.
        ''' </summary>
        Public Sub New(usr As [User], comp As [Company], h As [HOA], _
                       Optional rush As Boolean = False, _
                       Optional post As String = "first-class", _
                       Optional instr As String = "")

            mUser = usr
            mCompany = comp
            mHOA = h
            mIsRush = rush
            mPostage = post
            mInstructions = instr

        End Sub

        ''' <summary>
        ''' Only the company name is set, read by late binding from the assignment provider's
        ''' account Name; user, HOA and files keep their empty defaults.
        ''' </summary>
        Public Sub New(a As Assignment)
            Dim c As New PagePerPage.Company
            c.name = a.Provider.AccountInfo.Name
            mCompany = c
        End Sub


        ''' <summary>
        ''' Adds one file entry whose data is the content read by GetFile from the given path,
        ''' passed through ConvertByteArrayToHexString.
        ''' </summary>
        Public Sub AddFile(name As String, papercolor As String, iscolorink As Boolean, istwosided As Boolean, instructions As String, filename As String)
            Dim f As New File
            f.name = name
            f.paperColor = papercolor
            f.isColorInk = iscolorink
            f.isTwoSided = istwosided
            f.instructions = instructions
            f.data = ConvertByteArrayToHexString(GetFile(filename))
            Me.mFiles.Add(f)
        End Sub

        ''' <summary>
        ''' Sends every file plus one JSON body describing the documents as a multipart POST to
        ''' ApiURL/caliber, blocking until the reply arrives. On a Received status it sets the order
        ''' date, number and per-recipient results on po and returns True; a failing HTTP code or
        ''' any other status throws with the service's message. With no files nothing is sent and
        ''' False is returned.
        ''' </summary>
        Public Function Post(ByVal request As OrderRequest, ByRef po As PrintOrder, ByVal provider As PagePerPage) As Boolean
            ' An order with no files is never sent; the Else branch falls through to the final
            ' False.
            If mFiles.Count > 0 Then
                ' Client setup
                If String.IsNullOrEmpty(CType(provider.AccountInfo, AccountInformation).Name) Or
                   String.IsNullOrEmpty(CType(provider.AccountInfo, AccountInformation).Email) Or
                   String.IsNullOrEmpty(CType(provider.AccountInfo, AccountInformation).ApiKey) Then
                    ' The check runs before any network call, so missing credentials fail at once
                    ' with this message.
                    Throw New Exception("Name/Email/ApiKey must be filled in Third Party Printer Settings form")
                End If

                ' Results are written into the order already attached to po, which may be a
                ' different object from Me.
                Dim po_order As [Order] = po.Order

                Dim serializer As JavaScriptSerializer = New JavaScriptSerializer
                ' The request is serialized with JavaScriptSerializer, so its property names, such
                ' as documents and doc_id, become the JSON keys of the pdf_json part.
                Dim JSONStr As String = serializer.Serialize(request)


                Using client = New HttpClient()
                    ' The endpoint is ApiURL with /caliber appended, and reading ApiURL may query
                    ' the database on first use.
                    Dim message = New HttpRequestMessage(HttpMethod.Post, $"{provider.ApiURL}/caliber")
                    message.Headers.Add("Authorization", $"Basic {CType(provider.AccountInfo, AccountInformation).AuthorizationHeader}")

                    Dim content = New MultipartFormDataContent()
                    content.Add(New StringContent("pdf"), "product_type")

                    ' Every file submitted within this request
                    For Each pdfFile As File In Me.mFiles
                        ' Each file's data string is decoded from Base64 into a stream and sent
                        ' under the repeated field pdf_files[], with the file's name as the part's
                        ' filename.
                        content.Add(New StreamContent(New MemoryStream(Convert.FromBase64String(pdfFile.data))), "pdf_files[]", pdfFile.name)
                    Next pdfFile

                    content.Add(New StringContent(JSONStr), "pdf_json")
                    ' file_count is the number of files in this request, matching the pdf_files[]
                    ' parts added above.
                    content.Add(New StringContent(CStr(mFiles.Count)), "file_count")
                    content.Add(New StringContent(CType(provider.AccountInfo, AccountInformation).Name), "user_name")
                    content.Add(New StringContent(CType(provider.AccountInfo, AccountInformation).Email), "user_email")
                    content.Add(New StringContent(CType(provider.AccountInfo, AccountInformation).ApiKey), "ppp_client_api_key")
                    message.Content = content
                    ' Wait blocks the calling thread until the response arrives.
                    Dim responseMessage = client.SendAsync(message)
                    responseMessage.Wait()
                    Dim response = responseMessage.Result
                    Dim t = response.Content.ReadAsStringAsync

                    Try
                        ' On a failure status the body is parsed and its Request ID and Message
                        ' are joined into a new exception; a body that is not JSON makes
                        ' DeserializeObject throw instead.
                        response.EnsureSuccessStatusCode()
                    Catch ex As Exception
                        Dim jsonObject = JsonConvert.DeserializeObject(t.Result)
                        Throw New Exception("Request ID: " & jsonObject("Request ID") & Environment.NewLine & jsonObject("Message"))
                    End Try
                    ' The body may already have been read through t.Result in the error path;
                    ' waiting here makes sure it is complete before parsing.
                    t.Wait()

                    ' Parse the response
                    Dim dataObject = JsonConvert.DeserializeObject(t.Result)
                    ' Only the exact text Received counts as success; any other status throws with
                    ' the reply's Message.
                    If dataObject("Status") = "Received" Then
                        ' Timestamp is taken as seconds since the Unix epoch, so a value of 3600
                        ' gives one hour past the epoch's midnight; the resulting DateTime has
                        ' unspecified Kind.
                        po.OrderDate = New DateTime(1970, 1, 1, 0, 0, 0, 0).AddSeconds(CType(dataObject("Timestamp"), Double))
                        ' A reply without an Orders array is a single-order reply whose fields sit
                        ' at the top level and are copied one by one; otherwise the array is
                        ' re-serialized and read back into typed OrderPostResponse objects through
                        ' their JsonProperty names.
                        If dataObject("Orders") Is Nothing Then
                            Dim o As New OrderPostResponse
                            o.OrderNumber = dataObject("Order Number")
                            o.HOAId = dataObject("HOA ID")
                            o.HOAName = dataObject("HOA Name")
                            o.RecipientName = dataObject("Recipient Name")
                            o.RecipientAddress = dataObject("Recipient Address")
                            o.PostageMethod = dataObject("Postage Method")
                            o.ProductSkuDetails = dataObject("Product Sku Details")
                            o.HomeownerCount = dataObject("Homeowner Count")
                            o.OrderDetails = dataObject("Order Details (URL)")
                            po_order.Orders = New List(Of PagePerPage.OrderPostResponse)
                            po_order.Orders.Add(o)
                        Else
                            po_order.Orders = JsonConvert.DeserializeObject(Of List(Of PagePerPage.OrderPostResponse))(JsonConvert.SerializeObject(dataObject("Orders")))
                        End If
                        ' The order number kept on po is the service's Request ID, not a
                        ' per-recipient Order Number.
                        po.OrderNumber = CStr(dataObject("Request ID"))
                        po.Order = po_order
                        Return True
                    Else
                        ' Handle exception
                        Throw New Exception(dataObject("Message"))
                    End If
                End Using
            Else
                '' No files included in the order, return failure
            End If

            Return False
        End Function

        ''' <summary>
        ''' Alternative JSON route: serializes this whole order and posts it through PostOrder, then
        ''' on success marks po as accepted, with the response's name as order number and order_date
        ''' as order date. OrderErrorMessage carries the reason on failure.
        ''' </summary>
        Public Function Post(ByRef Response As OrderResponse, ByRef OrderErrorMessage As String, ByRef po As PrintOrder) As Boolean
            If mFiles.Count > 0 Then
                Dim json As New JavaScriptSerializer

                ' Client setup
                Dim orderJson = json.Serialize(Me)
                Dim Posted = PostOrder(orderJson, Response, OrderErrorMessage)
                If Posted Then
                    With po
                        .OrderAccepted = True
                        .OrderDate = Response.order_date
                        ' OrderID is reset to 0 on each accepted post.
                        .OrderID = 0
                        .OrderNumber = Response.name
                        .Order = po.Order
                    End With
                End If
                Return Posted
            Else
                '' No files included in the order, return failure
                Return False
            End If
        End Function

        ''' <summary>
        ''' Posts the JSON text to ApiURL and parses the reply into an OrderResponse. Request
        ''' creation, writing, fetching the response, reading it and parsing each have their own Try
        ''' that returns False with a stage-specific message, so failures normally come back as
        ''' False with OrderErrorMessage set rather than as exceptions.
        ''' </summary>
        Private Function PostOrder(json As String,
                               ByRef Response As OrderResponse,
                               ByRef OrderErrorMessage As String) As Boolean
            Dim Request As HttpWebRequest
            Dim ResponseStream As Stream
            Dim returnStr As String = ""
            OrderErrorMessage = ""
            Response = Nothing

            ' Client setup
            Try
                ' A new provider is built just to read ApiURL; its constructor runs
                ' LoadAccountInformation, and a missing URL throws from ApiURL and is caught here.
                Request = DirectCast(WebRequest.Create(New PagePerPage().ApiURL), HttpWebRequest)
                Request.ContentType = "application/json"
                Request.Method = "POST"
            Catch ex As Exception
                OrderErrorMessage = "Unable to create web request - " & ex.Message
                Return False
            End Try

            Try
                ' Disposing the writer closes the request stream, which completes the body before
                ' GetResponse is called.
                Using s As New StreamWriter(Request.GetRequestStream())
                    s.Write(json)
                End Using
            Catch ex As Exception
                OrderErrorMessage = "Unable to get request stream - " & ex.Message
                Return False
            End Try

            Dim MyWebResponse As HttpWebResponse = Nothing
            Try
                MyWebResponse = DirectCast(Request.GetResponse(), HttpWebResponse)
                ResponseStream = MyWebResponse.GetResponseStream()
            Catch ex As Exception
                ' If GetResponse itself throws, MyWebResponse is still Nothing and there is
                ' nothing to close.
                If MyWebResponse IsNot Nothing Then MyWebResponse.Close()
                OrderErrorMessage = "Unable to get response stream - " & ex.Message
                Return False
            End Try

            Try
                Using s As New StreamReader(ResponseStream)
                    returnStr = s.ReadToEnd()
                End Using
                ResponseStream.Close()
            Catch ex As Exception
                OrderErrorMessage = "Unable to read response - " & ex.Message
                Return False
            Finally
                ' The response is closed whether or not reading succeeded.
                MyWebResponse.Close()
            End Try

            ' A body containing the text Fatal error is passed back whole as the error message
            ' instead of being parsed.
            If returnStr.Contains("Fatal error") Then
                '' Error occurred
                Response = Nothing
                OrderErrorMessage = returnStr
                Return False
            Else
                Try
                    Response = New JavaScriptSerializer().Deserialize(Of OrderResponse)(returnStr)
                    ' A body such as null deserializes to Nothing; raising here routes it to the
                    ' same parse-failure message.
                    If Response Is Nothing Then Throw New FormatException("Empty order response")
                Catch ex As Exception
                    OrderErrorMessage = "Unable to parse response - " & ex.Message
                    Return False
                End Try
                Return True
            End If
        End Function

        ''' <summary>
        ''' Uploads a homeowner data file as a statement or coupon book order and returns the
        ''' service's number as a boxed Integer. Credentials are checked first, the request blocks
        ''' until answered, and a failing status or a reply other than Received throws with the
        ''' service's Message. On success the file is also added to this order's file list.
        ''' </summary>
        Public Function UploadFile(fileName As String, lines As Integer, provider As PagePerPage, eJobType As Assignment.PrintJobTypes, ByRef po As PrintOrder) As Object
            If String.IsNullOrEmpty(CType(provider.AccountInfo, AccountInformation).Name) Or
               String.IsNullOrEmpty(CType(provider.AccountInfo, AccountInformation).Email) Or
               String.IsNullOrEmpty(CType(provider.AccountInfo, AccountInformation).ApiKey) Then
                Throw New Exception("Name/Email/ApiKey must be filled in Third Party Printer Settings form")
            End If

            Using client = New HttpClient
                Dim message = New HttpRequestMessage(HttpMethod.Post, $"{provider.ApiURL}/caliber")

                message.Headers.Add("Authorization", $"Basic {CType(provider.AccountInfo, AccountInformation).AuthorizationHeader}")
                Dim fi As New FileInfo(fileName)
                Dim content = New MultipartFormDataContent()

                ' Statements map to product type statement with product ID 315; every other job
                ' type maps to coupon_book with 319.
                content.Add(New StringContent(IIf(eJobType = Assignment.PrintJobTypes.Statements,
                                                  "statement",
                                                  "coupon_book")), "product_type")
                content.Add(New StringContent(IIf(eJobType = Assignment.PrintJobTypes.Statements,
                                                  "315", "319")), "product_id")
                ' The file is opened for reading and streamed as homeowner_file, named by the path
                ' exactly as passed, while homeowner_file_id carries only the file's name.
                content.Add(New StreamContent(System.IO.File.OpenRead(fi.FullName)), "homeowner_file", fileName)
                content.Add(New StringContent(fi.Name), "homeowner_file_id")
                ' The lines argument is sent as the homeowner count.
                content.Add(New StringContent(lines.ToString()), "homeowner_count")
                ' hoa_ids is always the JSON array text holding the single string 100.
                content.Add(New StringContent("[""100""]"), "hoa_ids")
                content.Add(New StringContent(CType(provider.AccountInfo, AccountInformation).Name), "user_name")
                content.Add(New StringContent(CType(provider.AccountInfo, AccountInformation).Email), "user_email")
                content.Add(New StringContent(CType(provider.AccountInfo, AccountInformation).ApiKey), "ppp_client_api_key")

                message.Content = content

                Dim responseMessage = client.SendAsync(message)
                responseMessage.Wait()
                Dim response = responseMessage.Result
                Dim t = response.Content.ReadAsStringAsync
                t.Wait()
                ' The body is parsed before the status check so an error reply's Message can be
                ' quoted; a body that is not JSON throws here first.
                Dim dataObject = JsonConvert.DeserializeObject(t.Result)

                Try
                    response.EnsureSuccessStatusCode()
                Catch ex As Exception
                    Throw New Exception("There was an error submitting your order to the printer: " & dataObject("Message"))
                End Try

                If dataObject("Status") = "Received" Then
                    ' AddFile reads the same file again to store its data on this order.
                    AddFile(fi.Name, "", False, False, "", fi.FullName)
                    ' A single-order reply returns its Order Number at once and leaves po
                    ' untouched; Integer.Parse throws for a non-numeric number.
                    If dataObject("Order Number") IsNot Nothing Then Return Integer.Parse(dataObject("Order Number"))

                    With po.Order
                        ' For a multi-order reply the Orders array is copied into po's order and
                        ' the Request ID is returned instead.
                        .Orders = JsonConvert.DeserializeObject(Of List(Of PagePerPage.OrderPostResponse))(JsonConvert.SerializeObject(dataObject("Orders")))
                    End With
                    Return Integer.Parse(dataObject("Request ID"))
                Else
                    Throw New Exception("There was an error submitting your order to the printer: " & dataObject("Message"))
                End If
            End Using
        End Function
    End Class

    ''' <summary>
    ''' Root of the pdf_json body in the multipart Post overload; it holds one FileRequest per
    ''' document.
    ''' </summary>
    <Serializable()>
    Public Class OrderRequest
        Private mDocuments As New List(Of FileRequest)
        Public Property documents() As List(Of FileRequest)
            Get
                Return mDocuments
            End Get
            Set(value As List(Of FileRequest))
                mDocuments = value
            End Set
        End Property

        Sub New()
        End Sub
    End Class

    ''' <summary>
    ''' One recipient's result from a Received reply. The JsonProperty names match the reply's keys,
    ''' so Json.NET can fill a list of these straight from the Orders array; it is serializable so
    ''' it survives in a binary-saved Order.
    ''' </summary>
    <Serializable>
    Public Class OrderPostResponse
        Private mOrderNumber As String
        Private mHOAId As String
        Private mHOAName As String
        Private mRecipientName As String
        Private mRecipientAddress As String
        Private mPostageMethod As String
        Private mProductSkuDetails As String
        Private mHomeownerCount As Integer
        Private mOrderDetails As String

        <JsonProperty("Order Number")>
        Public Property OrderNumber As String
            Get
                Return mOrderNumber
            End Get
            Set(value As String)
                mOrderNumber = value
            End Set
        End Property

        <JsonProperty("HOA ID")>
        Public Property HOAId As String
            Get
                Return mHOAId
            End Get
            Set(value As String)
                mHOAId = value
            End Set
        End Property

        <JsonProperty("HOA Name")>
        Public Property HOAName As String
            Get
                Return mHOAName
            End Get
            Set(value As String)
                mHOAName = value
            End Set
        End Property

        <JsonProperty("Recipient Name")>
        Public Property RecipientName As String
            Get
                Return mRecipientName
            End Get
            Set(value As String)
                mRecipientName = value
            End Set
        End Property

        <JsonProperty("Recipient Address")>
        Public Property RecipientAddress As String
            Get
                Return mRecipientAddress
            End Get
            Set(value As String)
                mRecipientAddress = value
            End Set
        End Property

        <JsonProperty("Postage Method")>
        Public Property PostageMethod As String
            Get
                Return mPostageMethod
            End Get
            Set(value As String)
                mPostageMethod = value
            End Set
        End Property

        <JsonProperty("Product Sku Details")>
        Public Property ProductSkuDetails As String
            Get
                Return mProductSkuDetails
            End Get
            Set(value As String)
                mProductSkuDetails = value
            End Set
        End Property

        <JsonProperty("Homeowner Count")>
        Public Property HomeownerCount As Integer
            Get
                Return mHomeownerCount
            End Get
            Set(value As Integer)
                mHomeownerCount = value
            End Set
        End Property

        <JsonProperty("Order Details (URL)")>
        Public Property OrderDetails As String
            Get
                Return mOrderDetails
            End Get
            Set(value As String)
                mOrderDetails = value
            End Set
        End Property

        Public Sub New()
        End Sub
    End Class

    ''' <summary>
    ''' One document's entry in the order request, joining the document, its HOA with return
    ''' address, the recipient and mail options; GenerateFileRequest fills all of them except
    ''' actionItem.
    ''' </summary>
    <Serializable()>
    Public Class FileRequest
        Private mdoc As Document = Nothing
        Public Property doc() As Document
            Get
                Return mdoc
            End Get
            Set(ByVal value As Document)
                mdoc = value
            End Set
        End Property

        Private mHOA As HOA = Nothing
        Public Property hoa() As HOA
            Get
                Return mHOA
            End Get
            Set(ByVal value As HOA)
                mHOA = value
            End Set
        End Property

        Private mResident As Resident = Nothing
        Public Property resident() As Resident
            Get
                Return mResident
            End Get
            Set(ByVal value As Resident)
                mResident = value
            End Set
        End Property

        Private mMailOptions As MailOptions = Nothing
        Public Property mail_options() As MailOptions
            Get
                Return mMailOptions
            End Get
            Set(ByVal value As MailOptions)
                mMailOptions = value
            End Set
        End Property

        Private mActionItem As ActionItem = Nothing
        Public Property actionItem() As ActionItem
            Get
                Return mActionItem
            End Get
            Set(ByVal value As ActionItem)
                mActionItem = value
            End Set
        End Property
        Sub New()

        End Sub
    End Class
    ''' <summary>
    ''' Document details held as strings, so GenerateFileRequest's integer page count and ID are
    ''' converted to text when assigned.
    ''' </summary>
    <Serializable()> _
    Public Class Document
        Private mdoc_id As String = String.Empty
        Public Property doc_id() As String
            Get
                Return mdoc_id
            End Get
            Set(ByVal value As String)
                mdoc_id = value
            End Set
        End Property

        Private mdoc_filename As String = String.Empty
        Public Property doc_filename() As String
            Get
                Return mdoc_filename
            End Get
            Set(ByVal value As String)
                mdoc_filename = value
            End Set
        End Property

        Private mdoc_number_of_pages As String = String.Empty
        Public Property doc_number_of_pages() As String
            Get
                Return mdoc_number_of_pages
            End Get
            Set(ByVal value As String)
                mdoc_number_of_pages = value
            End Set
        End Property
    End Class
    ''' <summary>
    ''' Recipient details copied from a contact by GenerateFileRequest; the key is the contact ID as
    ''' text.
    ''' </summary>
    <Serializable()> _
    Public Class Resident
        Private mKey As String = Nothing
        Public Property resident_key() As String
            Get
                Return mKey
            End Get
            Set(ByVal value As String)
                mKey = value
            End Set
        End Property

        Private mEmail As String
        Public Property resident_email() As String
            Get
                Return mEmail
            End Get
            Set(ByVal value As String)
                mEmail = value
            End Set
        End Property

        Private mNameLine1 As String
        Public Property resident_name_line_1() As String
            Get
                Return mNameLine1
            End Get
            Set(ByVal value As String)
                mNameLine1 = value
            End Set
        End Property

        Private mNameLine2 As String
        Public Property resident_name_line_2() As String
            Get
                Return mNameLine2
            End Get
            Set(ByVal value As String)
                mNameLine2 = value
            End Set
        End Property

        Private mAddressLine1 As String
        Public Property resident_mail_address_line_1() As String
            Get
                Return mAddressLine1
            End Get
            Set(ByVal value As String)
                mAddressLine1 = value
            End Set
        End Property

        Private mAddressLine2 As String
        Public Property resident_mail_address_line_2() As String
            Get
                Return mAddressLine2
            End Get
            Set(ByVal value As String)
                mAddressLine2 = value
            End Set
        End Property
        Private mCity As String
        Public Property resident_mail_city() As String
            Get
                Return mCity
            End Get
            Set(ByVal value As String)
                mCity = value
            End Set
        End Property
        Private mState As String
        Public Property resident_mail_state() As String
            Get
                Return mState
            End Get
            Set(ByVal value As String)
                mState = value
            End Set
        End Property
        Private mZip As String
        Public Property resident_mail_zip() As String
            Get
                Return mZip
            End Get
            Set(ByVal value As String)
                mZip = value
            End Set
        End Property

        Private mCountry As String = Nothing
        Public Property resident_mail_country() As String
            Get
                Return mCountry
            End Get
            Set(ByVal value As String)
                mCountry = value
            End Set
        End Property

        Public Sub New()
        End Sub
    End Class
    ''' <summary>
    ''' Mail flags kept as Booleans but exposed as strings, so they serialize as the text true or
    ''' false.
    ''' </summary>
    <Serializable()> _
    Public Class MailOptions

        Private mFirstClass As Boolean
        Public Property first_class() As String
            Get
                ' Lowercased so the getter yields true or false rather than True or False.
                Return mFirstClass.ToString.ToLower
            End Get
            Set(ByVal value As String)
                ' Any text that Boolean.TryParse rejects, such as yes or an empty string, leaves
                ' the flag False; True and true both give True.
                mFirstClass = False
                Boolean.TryParse(value, mFirstClass)
            End Set
        End Property

        Private mCertified As Boolean
        Public Property certified() As String
            Get
                Return mCertified.ToString.ToLower
            End Get
            Set(ByVal value As String)
                ' Same parsing as first_class: only text that Boolean.TryParse reads as true sets
                ' the flag.
                mCertified = False
                Boolean.TryParse(value, mCertified)
            End Set
        End Property
    End Class

    ''' <summary>
    ''' Optional task data attached to a file request; GenerateFileRequest leaves it Nothing.
    ''' </summary>
    <Serializable()> _
    Public Class ActionItem
        Private mCategory As String
        Public Property category() As String
            Get
                Return mCategory
            End Get
            Set(ByVal value As String)
                mCategory = value
            End Set
        End Property
        Private mType As String
        Public Property [type]() As String
            Get
                Return mType
            End Get
            Set(ByVal value As String)
                mType = value
            End Set
        End Property
        Private mStep As String
        ''' <summary>
        ''' Step is a Visual Basic keyword; the attribute gives Json.NET the name step for this
        ''' property.
        ''' </summary>
        <JsonProperty(PropertyName:="step")>
        Public Property StepProperty() As String
            Get
                Return mStep
            End Get
            Set(ByVal value As String)
                mStep = value
            End Set
        End Property
        Private mSubject As String
        Public Property subject() As String
            Get
                Return mSubject
            End Get
            Set(ByVal value As String)
                mSubject = value
            End Set
        End Property
    End Class

    ''' <summary>
    ''' Reply to the JSON order post. The properties have no declared type, so they are Object and
    ''' accept whatever JavaScriptSerializer produces; each setter passes the value through sNull,
    ''' iNull, dNull or decNull before storing it in a typed field.
    ''' </summary>
    <Serializable()> _
    Public Class OrderResponse
        Private mName As String
        Public Property name
            Get
                Return mName
            End Get
            Set(ByVal value)
                mName = sNull(value)
            End Set
        End Property
        Private mClientID As Integer
        Public Property client_id
            Get
                Return mClientID
            End Get
            Set(ByVal value)
                mClientID = iNull(value)
            End Set
        End Property
        Private mUserID As Integer
        Public Property user_id
            Get
                Return mUserID
            End Get
            Set(ByVal value)
                mUserID = iNull(value)
            End Set
        End Property

        Private mProductID As Integer
        Public Property product_id
            Get
                Return mProductID
            End Get
            Set(ByVal value)
                mProductID = iNull(value)
            End Set
        End Property

        Private mHOAID As String
        Public Property hoa_id
            Get
                Return mHOAID
            End Get
            Set(ByVal value)
                mHOAID = sNull(value)
            End Set
        End Property
        Private mHOAName As String
        Public Property hoa_name
            Get
                Return mHOAName
            End Get
            Set(ByVal value)
                mHOAName = sNull(value)
            End Set
        End Property
        Private mPropertyManager As String
        Public Property property_manager
            Get
                Return mPropertyManager
            End Get
            Set(ByVal value)
                mPropertyManager = sNull(value)
            End Set
        End Property

        Private mOrderDate As Date
        Public Property order_date
            Get
                Return mOrderDate
            End Get
            Set(ByVal value)
                mOrderDate = dNull(value)
            End Set
        End Property

        Private mHomeownerFilePath As String
        Public Property homeowner_filepath
            Get
                Return mHomeownerFilePath
            End Get
            Set(ByVal value)
                mHomeownerFilePath = sNull(value)
            End Set
        End Property

        Private mHomeownerFileName As String
        Public Property homeowner_file_name
            Get
                Return mHomeownerFileName
            End Get
            Set(ByVal value)
                mHomeownerFileName = sNull(value)
            End Set
        End Property

        Private mHomeownerCount As Integer
        Public Property homeowner_count
            Get
                Return mHomeownerCount
            End Get
            Set(ByVal value)
                mHomeownerCount = iNull(value)
            End Set
        End Property

        Private mSpecialInstructions As String
        Public Property special_instructions
            Get
                Return mSpecialInstructions
            End Get
            Set(ByVal value)
                mSpecialInstructions = sNull(value)
            End Set
        End Property

        Private mPrice As Decimal
        Public Property price
            Get
                Return mPrice
            End Get
            Set(ByVal value)
                mPrice = decNull(value)
            End Set
        End Property

        Public Sub New()
        End Sub

        ''' <summary>
        ''' Builds a response from raw text by deserializing into a temporary instance and copying
        ''' its fields. If parsing fails, the raw text is written to temp\PPPResponse.htm under the
        ''' unified user settings path and opened with the shell, and every field keeps its default.
        ''' </summary>
        Public Sub New(response As String)
            Try
                Dim json As JavaScriptSerializer = New JavaScriptSerializer
                Dim r As OrderResponse = json.Deserialize(Of OrderResponse)(response)
                mName = r.name
                mClientID = r.client_id
                mUserID = r.user_id
                mProductID = r.product_id
                mHOAID = r.hoa_id
                mHOAName = r.hoa_name
                mPropertyManager = r.property_manager
                mOrderDate = r.order_date
                mHomeownerFilePath = r.homeowner_filepath
                mHomeownerFileName = r.homeowner_file_name
                mHomeownerCount = r.homeowner_count
                mSpecialInstructions = r.special_instructions
                mPrice = r.price
                r = Nothing
            Catch ex As Exception
                Dim appPath = StaticObjects.Classes.UnifiedUserSettingsPath.gUnifiedUserSettingsPath
                System.IO.File.WriteAllText(appPath + "temp\PPPResponse.htm", response)
                Process.Start(appPath + "temp\PPPResponse.htm")
            End Try

        End Sub
    End Class

    ''' <summary>
    ''' Status query shape holding a reduced user and an order ID.
    ''' </summary>
    <Serializable()> _
    Public Class OrderStatusRequest
        Private mUser As StatusUser
        Public Property user() As StatusUser
            Get
                Return mUser
            End Get
            Set(ByVal value As StatusUser)
                mUser = value
            End Set
        End Property
        Private mID As String
        Public Property id() As String
            Get
                Return mID
            End Get
            Set(ByVal value As String)
                mID = value
            End Set
        End Property

        Public Sub New()
        End Sub
    End Class

    ''' <summary>
    ''' Parsed status reply holding the order and its status text.
    ''' </summary>
    <Serializable()> _
    Public Class OrderStatusResponse
        Private morder As String
        Public Property order() As String
            Get
                Return morder
            End Get
            Set(ByVal value As String)
                morder = value
            End Set
        End Property
        Private mstatus As String
        Public Property status() As String
            Get
                Return mstatus
            End Get
            Set(ByVal value As String)
                mstatus = value
            End Set
        End Property
        Public Sub New()
            '{"order":"123-ABC","status":"succeed"}
        End Sub
        ''' <summary>
        ''' Same parse-and-copy pattern as OrderResponse, with the same fallback of writing the raw
        ''' text to temp\PPPResponse.htm and opening it when parsing fails.
        ''' </summary>
        Public Sub New(statResponse As String)
            Try
                Dim json As JavaScriptSerializer = New JavaScriptSerializer
                Dim r As OrderStatusResponse = json.Deserialize(Of OrderStatusResponse)(statResponse)
                morder = r.order
                mstatus = r.status
                r = Nothing
            Catch ex As Exception
                Dim appPath = StaticObjects.Classes.UnifiedUserSettingsPath.gUnifiedUserSettingsPath
                System.IO.File.WriteAllText(appPath + "temp\PPPResponse.htm", statResponse)
                Process.Start(appPath + "temp\PPPResponse.htm")
            End Try
        End Sub
    End Class
    ''' <summary>
    ''' Contact person for an order or account; LoadAccountInformation fills it from stored settings
    ''' only when user settings are turned off.
    ''' </summary>
    <Serializable()> _
    Public Class User
        Private mEmail As String
        Public Property email() As String
            Get
                Return mEmail
            End Get
            Set(ByVal value As String)
                mEmail = value
            End Set
        End Property

        Private mFName As String
        Public Property fname() As String
            Get
                Return mFName
            End Get
            Set(ByVal value As String)
                mFName = value
            End Set
        End Property
        Private mLName As String
        Public Property lname() As String
            Get
                Return mLName
            End Get
            Set(ByVal value As String)
                mLName = value
            End Set
        End Property
        Private mPhone As String
        Public Property phone() As String
            Get
                Return mPhone
            End Get
            Set(ByVal value As String)
                mPhone = value
            End Set
        End Property

        Public Sub New()
        End Sub
    End Class
    ''' <summary>
    ''' Reduced user without a phone, for status queries.
    ''' </summary>
    <Serializable()> _
    Public Class StatusUser
        Private mEmail As String
        Public Property email() As String
            Get
                Return mEmail
            End Get
            Set(ByVal value As String)
                mEmail = value
            End Set
        End Property

        Private mFName As String
        Public Property fname() As String
            Get
                Return mFName
            End Get
            Set(ByVal value As String)
                mFName = value
            End Set
        End Property
        Private mLName As String
        Public Property lname() As String
            Get
                Return mLName
            End Get
            Set(ByVal value As String)
                mLName = value
            End Set
        End Property


        Public Sub New()
        End Sub
        ''' <summary>
        ''' usr must not be Nothing, since its email and names are read directly.
        ''' </summary>
        Public Sub New(usr As [User])
            mEmail = usr.email
            mFName = usr.fname
            mLName = usr.lname
        End Sub
    End Class
    ''' <summary>
    ''' Company name and address; the address object exists from construction, so code can set
    ''' address fields on a new Company at once, as LoadAccountInformation does.
    ''' </summary>
    <Serializable()>
    Public Class Company
        Private mName As String
        Public Property name() As String
            Get
                Return mName
            End Get
            Set(ByVal value As String)
                mName = value
            End Set
        End Property

        <Serializable()>
        Public Class CompanyAddress

            Private mStreet1 As String
            Public Property street1() As String
                Get
                    Return mStreet1
                End Get
                Set(ByVal value As String)
                    mStreet1 = value
                End Set
            End Property

            Private mStreet2 As String
            Public Property street2() As String
                Get
                    Return mStreet2
                End Get
                Set(ByVal value As String)
                    mStreet2 = value
                End Set
            End Property

            Private mCity As String
            Public Property city() As String
                Get
                    Return mCity
                End Get
                Set(ByVal value As String)
                    mCity = value
                End Set
            End Property

            Private mState As String
            Public Property state() As String
                Get
                    Return mState
                End Get
                Set(ByVal value As String)
                    mState = value
                End Set
            End Property

            Private mZip As String
            Public Property zip() As String
                Get
                    Return mZip
                End Get
                Set(ByVal value As String)
                    mZip = value
                End Set
            End Property

            Public Sub New()
            End Sub
        End Class

        Private mAddress As New CompanyAddress
        Public Property address() As CompanyAddress
            Get
                Return mAddress

            End Get
            Set(ByVal value As CompanyAddress)
                mAddress = value
            End Set
        End Property

        Public Sub New()
        End Sub
    End Class

    ''' <summary>
    ''' HOA identity and four return address lines, each line starting as an empty string rather
    ''' than Nothing.
    ''' </summary>
    <Serializable()> _
    Public Class HOA
        Private mName As String
        Public Property hoa_name() As String
            Get
                Return mName
            End Get
            Set(ByVal value As String)
                mName = value
            End Set
        End Property

        Private mID As String
        Public Property hoa_id() As String
            Get
                Return mID
            End Get
            Set(ByVal value As String)
                mID = value
            End Set
        End Property

        Private mReturnAdress1 As String = String.Empty
        Public Property hoa_return_address_1() As String
            Get
                Return mReturnAdress1
            End Get
            Set(ByVal value As String)
                mReturnAdress1 = value
            End Set
        End Property
        Private mReturnAdress2 As String = String.Empty
        Public Property hoa_return_address_2() As String
            Get
                Return mReturnAdress2
            End Get
            Set(ByVal value As String)
                mReturnAdress2 = value
            End Set
        End Property
        Private mReturnAdress3 As String = String.Empty
        Public Property hoa_return_address_3() As String
            Get
                Return mReturnAdress3
            End Get
            Set(ByVal value As String)
                mReturnAdress3 = value
            End Set
        End Property
        Private mReturnAdress4 As String = String.Empty
        Public Property hoa_return_address_4() As String
            Get
                Return mReturnAdress4
            End Get
            Set(ByVal value As String)
                mReturnAdress4 = value
            End Set
        End Property
    End Class
#End Region

    ''' <summary>
    ''' Builds one document entry for pdf_json from a contact and the account settings. Mail flags
    ''' go through MailOptions parsing, and recipient fields are copied from the contact. The return
    ''' address comes from the account's four OtherAddressLine values when the option is
    ''' OtherAddress and from the caller's four lines for any other option.
    ''' </summary>
    Public Shared Function GenerateFileRequest(ByVal pDocId As Integer, ByVal pPageCount As Integer, pFileName As String, _
                       pCertified As String, pFirstClass As String, pAccountInfo As AccountInformation, contact As CommonClasses.Contact, _
                       hoaId As String, hoaName As String,
                       pLine1 As String, pLine2 As String,
                       pLine3 As String, pLine4 As String) As FileRequest

        Dim fr As New FileRequest
        fr.doc = New Document()
        fr.doc.doc_number_of_pages = pPageCount
        fr.doc.doc_filename = pFileName
        ' Every request built here gets document ID 1, stored as the text 1.
        fr.doc.doc_id = 1
        fr.mail_options = New MailOptions
        fr.mail_options.certified = pCertified
        fr.mail_options.first_class = pFirstClass
        fr.hoa = New HOA
        ' With ReturnAddressOption left at ManagementCompanyAddress, for example, the caller's
        ' pLine1-4 are used; only OtherAddress switches to the stored lines.
        Select Case pAccountInfo.ReturnAddressOption
            Case AccountInformation.ReturnAddressOptions.OtherAddress
                fr.hoa.hoa_return_address_1 = pAccountInfo.OtherAddressLine1
                fr.hoa.hoa_return_address_2 = pAccountInfo.OtherAddressLine2
                fr.hoa.hoa_return_address_3 = pAccountInfo.OtherAddressLine3
                fr.hoa.hoa_return_address_4 = pAccountInfo.OtherAddressLine4
            Case Else
                fr.hoa.hoa_return_address_1 = pLine1
                fr.hoa.hoa_return_address_2 = pLine2
                fr.hoa.hoa_return_address_3 = pLine3
                fr.hoa.hoa_return_address_4 = pLine4
        End Select
        fr.hoa.hoa_id = hoaId
        fr.hoa.hoa_name = hoaName
        fr.resident = New Resident
        fr.resident.resident_name_line_1 = contact.DisplayName
        ' The second name line is always sent empty.
        fr.resident.resident_name_line_2 = ""
        ' Only the first email address is used, and resident_email stays Nothing when the contact
        ' has none.
        If contact.EmailAddresses.Count > 0 Then
            fr.resident.resident_email = contact.EmailAddresses(0).Email
        End If
        fr.resident.resident_mail_address_line_1 = contact.Address1
        fr.resident.resident_mail_address_line_2 = contact.Address2
        fr.resident.resident_mail_state = contact.State
        fr.resident.resident_mail_zip = contact.ZipCode
        fr.resident.resident_mail_country = contact.Country
        fr.resident.resident_mail_city = contact.City
        ' The contact ID as text becomes the resident key.
        fr.resident.resident_key = contact.ContactID.ToString
        Return fr
    End Function

End Class
