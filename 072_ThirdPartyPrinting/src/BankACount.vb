' Connects the generic third-party printing provider to a remote print service and wraps that
' service's order and status calls. The base URL of the service is read from the
' ThirdPartyPrinters table on first use and kept in a shared field. Each provider instance loads
' its credentials and return-address choice from name/value rows as soon as it is constructed. An
' Order is filled with credentials, product and a data file; NewOrder posts it and stores the
' returned Response, whose UID a later Status call needs. Orders can be restored from
' binary-serialized bytes through ReconstructOrder and passed as plain objects to GetOrderStatus.
Imports System.IO
Imports System.Net.Http
Imports System.Net.Http.Headers
Imports System.Runtime.Serialization.Formatters.Binary
Imports System.Web.Script.Serialization
Imports Telmevia.Exceptions
Imports Newtonsoft.Json
Imports xNullFunctions = AlmeVo.xNullFunctions
Public Class BankACount
    Inherits ThirdPartyPrinting.Provider

    Overrides ReadOnly Property PrinterProvider As AlmeVo.Enums.PrintingProviders
        Get
            Return AlmeVo.Enums.PrintingProviders.BankACount
        End Get
    End Property

    ''' <summary>
    ''' Shared by every instance, so the table lookup runs only until it first yields a non-empty
    ''' value; an empty string means the URL has not been loaded yet.
    ''' </summary>
    Private Shared mApiURL As String = ""
    ''' <summary>
    ''' Endpoint names are appended straight onto this value ("NewOrder", "Status"), so the stored
    ''' URL must already end with whatever separator the service path needs.
    ''' </summary>
    ReadOnly Property ApiURL() As String
        Get
            If mApiURL = "" Then
                Dim errMsg As String = ""


                Dim sqlSelectCmd As String = "SELECT StatusURL FROM ThirdPartyPrinters WHERE Name = 'Bank-A-Count'"
                Globals.DT.SelectScalarString(sqlSelectCmd, mApiURL, errMsg)
                ' Nothing is cached when the lookup comes back empty, so the next access queries
                ' the table again rather than reusing a failed result.
                If mApiURL = "" Then
                    Throw New ThirdPartyPrinterException("Unable to load the printer service URL. " & errMsg)
                End If
            End If
            Return mApiURL
        End Get
    End Property

    ''' <summary>
    ''' Both constructors load account information at once, so creating a provider always queries
    ''' the database.
    ''' </summary>
    Public Sub New()
        LoadAccountInformation()
    End Sub

    Public Sub New(dr As DataRow)
        MyBase.New(dr)
        ' Runs after the base constructor has consumed the row, so anything the base sets from it
        ' is in place before the account query.
        LoadAccountInformation()
    End Sub

    ''' <summary>
    ''' Result of a NewOrder call, filled from JSON by matching field names; the nullable amounts
    ''' and flag stay Nothing when the service omits them.
    ''' </summary>
    <Serializable>
    Public Class Response
        Public UID As String
        Public StatusCode As Integer
        Public StatusDetails As String
        Public Total As Decimal?
        Public Subtotal As Decimal?
        Public Tax As Decimal?
        Public Shipping As Decimal?
        Public OrderNumber As String
        Public HasQRCodes As Boolean?
    End Class
    ''' <summary>
    ''' Serializable so a submitted order, including its Response, can be stored as bytes and
    ''' rebuilt later by ReconstructOrder for status checks.
    ''' </summary>
    <Serializable>
    Public Class Order
        Public Const STATEMENT As String = "STATEMENT"
        Public Const COUPON As String = "COUPON"
        Public Const LETTER As String = "PDFLETTER"
        Public Const SUPPORT_EMAIL As String = "support@printsupport.example"
        Private mDevKey As String = "YOUR_DEV_KEY"
        Private mUserName As String
        Private mPassword As String
        Private mProduct As String
        Private mDataFile As String
        Private mDataContent As Byte()
        Private mFile1 As String
        Private mOrderedBy As String
        ''' <summary>
        ''' Proofs go to the SUPPORT_EMAIL constant unless a caller sets ProofEmail.
        ''' </summary>
        Private mProofEmail As String = SUPPORT_EMAIL
        Private mProofOrder As String
        Private mLetter1PrintColor As String
        Private mLetter1PrintOptions As String
        Private mLetter1PaperColor As String
        Private mResponse As Response
        Public Property DevKey() As String
            Get
                Return mDevKey
            End Get
            Set(ByVal Value As String)
                mDevKey = Value
            End Set
        End Property

        Public Property UserName() As String
            Get
                Return mUserName
            End Get
            Set(ByVal Value As String)
                mUserName = Value
            End Set
        End Property
        Public Property Password() As String
            Get
                Return mPassword
            End Get
            Set(ByVal Value As String)
                mPassword = Value
            End Set
        End Property
        Public Property Product() As String
            Get
                Return mProduct
            End Get
            Set(ByVal Value As String)
                mProduct = Value
            End Set
        End Property
        Public Property DataFile() As String
            Get
                Return mDataFile
            End Get
            Set(ByVal Value As String)
                mDataFile = Value
                ' Setting the path reads the whole file at once, so a missing or unreadable file
                ' fails here; DataContent is a snapshot, while NewOrder opens the file again by
                ' path.
                mDataContent = File.ReadAllBytes(mDataFile)
            End Set
        End Property
        Public ReadOnly Property DataContent() As Byte()
            Get
                Return mDataContent
            End Get
        End Property
        Public Property File1() As String
            Get
                Return mFile1
            End Get
            Set(ByVal Value As String)
                mFile1 = Value
            End Set
        End Property

        Public Property OrderedBy() As String
            Get
                Return mOrderedBy
            End Get
            Set(ByVal Value As String)
                mOrderedBy = Value
            End Set
        End Property

        Public Property ProofEmail() As String
            Get
                Return mProofEmail
            End Get
            Set(ByVal Value As String)
                mProofEmail = Value
            End Set
        End Property

        Public Property ProofOrder() As String
            Get
                Return mProofOrder
            End Get
            Set(ByVal Value As String)
                mProofOrder = Value
            End Set
        End Property

        Public Property Letter1PrintColor() As String
            Get
                Return mLetter1PrintColor
            End Get
            Set(ByVal Value As String)
                mLetter1PrintColor = Value
            End Set
        End Property

        Public Property Letter1PrintOptions() As String
            Get
                Return mLetter1PrintOptions
            End Get
            Set(ByVal Value As String)
                mLetter1PrintOptions = Value
            End Set
        End Property
        Public Property Letter1PaperColor() As String
            Get
                Return mLetter1PaperColor
            End Get
            Set(ByVal Value As String)
                mLetter1PaperColor = Value
            End Set
        End Property

        ''' <summary>
        ''' Left out of JSON output, but still part of binary serialization because Response is
        ''' itself Serializable.
        ''' </summary>
        <Newtonsoft.Json.JsonIgnoreAttribute>
        Public Property Response As Response
            Get
                Return mResponse
            End Get
            Set(value As Response)
                mResponse = value
            End Set
        End Property

        ''' <summary>
        ''' Posts a multipart form to the NewOrder endpoint: the data file under "DataFile" with
        ''' only its file name, then the credential, product, ordering and proof fields as text
        ''' parts. File1 and the Letter1 settings are not sent. Each text field must be non-null,
        ''' since StringContent rejects Nothing. On success the parsed reply is stored in Response
        ''' for later Status calls.
        ''' </summary>
        Public Sub NewOrder(provider As BankACount)
            Using client As New HttpClient
                Try

                    Using request As New HttpRequestMessage(HttpMethod.Post, provider.ApiURL & "NewOrder")

                    Using content As New MultipartFormDataContent()
                    content.Add(New StreamContent(File.OpenRead(mDataFile)), "DataFile", New FileInfo(mDataFile).Name)

                    content.Add(New StringContent(mDevKey), "DevKey")
                    content.Add(New StringContent(mUserName), "UserName")
                    content.Add(New StringContent(mPassword), "Password")
                    content.Add(New StringContent(mOrderedBy), "OrderedBy")
                    content.Add(New StringContent(mProduct), "Product")
                    content.Add(New StringContent(mProofEmail), "ProofEmail")
                    content.Add(New StringContent(mProofOrder), "ProofOrder")
                    request.Content = content
                    ' Blocks the calling thread until the reply arrives; a failure of the task
                    ' surfaces as an AggregateException, which the Catch below then rewraps.
                    Dim response = client.SendAsync(request).Result
                    ' The body is read before the status check so that an HTTP error message can
                    ' include the service's own text.
                    Dim responseBody = response.Content.ReadAsStringAsync().Result
                    If Not response.IsSuccessStatusCode Then

                        Throw New HttpRequestException("There was an error submitting your order to the printer: " & responseBody)

                    End If
                    Dim res As Response = JsonConvert.DeserializeObject(Of Response)(responseBody)
                    ' For this endpoint a StatusCode of 0 means the order was accepted; any other
                    ' value raises an error carrying StatusDetails.
                    If res.StatusCode <> 0 Then

                        Throw New ThirdPartyPrinterException(res.StatusDetails)

                    End If
                    Me.Response = res
                    Return
                    End Using
                    End Using
                Catch ex As Exception

                    ' Every exception raised inside the Try, including the
                    ' ThirdPartyPrinterException above, reaches callers as an HttpRequestException
                    ' holding only the inner message.
                    Throw New HttpRequestException("There was an error submitting your order to the printer: " & ex.Message)

                End Try
            End Using
        End Sub

        ''' <summary>
        ''' Asks the Status endpoint about the order identified by Response.UID, so Response must
        ''' already be set, either by NewOrder or by restoring a serialized order; otherwise reading
        ''' UID throws. The service's Message comes back through the ByRef status argument.
        ''' </summary>
        Public Sub Status(provider As BankACount, ByRef status As String)
            Using client As New HttpClient
                Dim request As New HttpRequestMessage(HttpMethod.Post, provider.ApiURL & "Status")

                Dim content = New MultipartFormDataContent()

                content.Add(New StringContent(mDevKey), "DevKey")
                content.Add(New StringContent(mUserName), "UserName")
                content.Add(New StringContent(mPassword), "Password")
                content.Add(New StringContent(mResponse.UID), "UID")
                request.Content = content
                Dim res = client.SendAsync(request).Result
                Dim responseBody = res.Content.ReadAsStringAsync().Result
                Try
                    ' An HTTP failure is turned into a ThirdPartyPrinterException whose message is
                    ' the raw response body.
                    res.EnsureSuccessStatusCode()
                Catch ex As Exception

                    Throw New ThirdPartyPrinterException(responseBody)
                End Try

                Dim statusResponse As OrderStatusResponse = JsonConvert.DeserializeObject(Of OrderStatusResponse)(responseBody)
                ' Unlike NewOrder, this endpoint signals success with a StatusCode of 1; any other
                ' code raises an HttpRequestException with the service's details.
                If statusResponse.StatusCode <> 1 Then

                    Throw New HttpRequestException("There was an error submitting your order to the printer: " & statusResponse.StatusDetails)

                End If
                status = statusResponse.Message
            End Using

        End Sub

    End Class
    ''' <summary>
    ''' Account settings for one provider, filled from name/value rows by LoadAccountInformation.
    ''' </summary>
    <Serializable>
    Public Class AccountInformation

        Private mUserName As String = String.Empty
        Private mPassword As String = String.Empty
        Private mOtherAddressLine1 As String
        Private mOtherAddressLine2 As String
        Private mOtherAddressLine3 As String
        Private mOtherAddressLine4 As String
        ''' <summary>
        ''' Stays at the management company address unless a flag row set to true selects another
        ''' option.
        ''' </summary>
        Private mReturnAddressOption As ReturnAddressOptions = ReturnAddressOptions.ManagementCompanyAddress
        Enum ReturnAddressOptions
            ManagementCompanyAddress = 0
            ClientNameCareOfManagementCompanyNameAndAddress = 1
            ClientOfficialAddress = 2
            ClientBillingAddress = 3
            OtherAddress = 4
        End Enum
        Public Property UserName() As String
            Get
                Return mUserName
            End Get
            Set(ByVal Value As String)
                mUserName = Value
            End Set
        End Property

        Public Property Password() As String
            Get
                Return mPassword
            End Get
            Set(ByVal Value As String)
                mPassword = Value
            End Set
        End Property


        Public Property OtherAddressLine1() As String
            Get
                Return mOtherAddressLine1
            End Get
            Set(ByVal Value As String)
                mOtherAddressLine1 = Value
            End Set
        End Property

        Public Property OtherAddressLine2() As String
            Get
                Return mOtherAddressLine2
            End Get
            Set(ByVal Value As String)
                mOtherAddressLine2 = Value
            End Set
        End Property

        Public Property OtherAddressLine3() As String
            Get
                Return mOtherAddressLine3
            End Get
            Set(ByVal Value As String)
                mOtherAddressLine3 = Value
            End Set
        End Property

        Public Property OtherAddressLine4() As String
            Get
                Return mOtherAddressLine4
            End Get
            Set(ByVal Value As String)
                mOtherAddressLine4 = Value
            End Set
        End Property
        Public Property ReturnAddressOption() As ReturnAddressOptions
            Get
                Return mReturnAddressOption
            End Get
            Set(ByVal Value As ReturnAddressOptions)
                mReturnAddressOption = Value
            End Set
        End Property

    End Class
    ''' <summary>
    ''' Calls the base load first, then replaces AccountInfo with a fresh object and fills it from
    ''' the rows returned by TPP_LoadProviderAccountInfo. Each row's Name selects the property that
    ''' its Value goes to, and unknown names are ignored. When SelectFill returns False, AccountInfo
    ''' keeps its defaults: an empty user name and password and the management company address.
    ''' </summary>
    Public Overrides Sub LoadAccountInformation()
        MyBase.LoadAccountInformation()
        Dim errMsg As String = ""

        Dim ds As New DataSet
        Dim sqlSelectCmd As String = ""
        AccountInfo = New AccountInformation
        ' PrinterID is converted and joined into the EXEC text as the procedure's only argument.
        sqlSelectCmd = "EXEC TPP_LoadProviderAccountInfo " & xNullFunctions.iNull(PrinterID)
        If Globals.DT.SelectFill(sqlSelectCmd, "AI", ds, errMsg) Then
            For Each dr As DataRow In ds.Tables("AI").Rows
                Select Case xNullFunctions.sNull(dr("Name"))
                    Case "BACUserName"
                        AccountInfo.UserName = xNullFunctions.sNull(dr("Value"))
                    Case "BACPassword"
                        ' The password is stored encoded; an empty value stays empty and any other
                        ' value is passed through DECRYPT64.
                        AccountInfo.Password = xNullFunctions.sNull(IIf(String.IsNullOrEmpty(xNullFunctions.sNull(dr("Value"))), "", SharedObjects.Functions.DECRYPT64(xNullFunctions.sNull(dr("Value")))))
                    Case "BACManagementCoAddress"
                        ' Each address flag that is true overwrites the option, so when several
                        ' are true the last one in row order wins. For example, with
                        ' BACClientOfficialAddress and then BACOtherAddress both true, the result
                        ' is OtherAddress. False flags leave the current choice unchanged.
                        If xNullFunctions.bNull(dr("Value")) Then
                            AccountInfo.ReturnAddressOption = AccountInformation.ReturnAddressOptions.ManagementCompanyAddress
                        End If
                    Case "BACClientNameMgmtCoAddress"
                        If xNullFunctions.bNull(dr("Value")) Then
                            AccountInfo.ReturnAddressOption = AccountInformation.ReturnAddressOptions.ClientNameCareOfManagementCompanyNameAndAddress
                        End If
                    Case "BACClientOfficialAddress"
                        If xNullFunctions.bNull(dr("Value")) Then
                            AccountInfo.ReturnAddressOption = AccountInformation.ReturnAddressOptions.ClientOfficialAddress
                        End If
                    Case "BACClientBillingAddress"
                        If xNullFunctions.bNull(dr("Value")) Then
                            AccountInfo.ReturnAddressOption = AccountInformation.ReturnAddressOptions.ClientBillingAddress
                        End If
                    Case "BACOtherAddress"
                        If xNullFunctions.bNull(dr("Value")) Then
                            AccountInfo.ReturnAddressOption = AccountInformation.ReturnAddressOptions.OtherAddress
                        End If
                    Case "BACOtherAddressLine1"
                        AccountInfo.OtherAddressLine1 = xNullFunctions.sNull(dr("Value"))
                    Case "BACOtherAddressLine2"
                        AccountInfo.OtherAddressLine2 = xNullFunctions.sNull(dr("Value"))
                    Case "BACOtherAddressLine3"
                        AccountInfo.OtherAddressLine3 = xNullFunctions.sNull(dr("Value"))
                    Case "BACOtherAddressLine4"
                        AccountInfo.OtherAddressLine4 = xNullFunctions.sNull(dr("Value"))
                End Select
            Next
        End If
    End Sub
    ''' <summary>
    ''' Rebuilds an Order from the bytes of a BinaryFormatter-serialized one, for example to check
    ''' the status of an order submitted earlier.
    ''' </summary>
    Public Function ReconstructOrder(bin As Byte()) As Order
        Dim ms As New System.IO.MemoryStream

        Dim bf As New BinaryFormatter()
        ms.Write(bin, 0, bin.Length)
        ' Writing leaves the position at the end of the data, so the stream is rewound to 0 before
        ' Deserialize reads from it.
        ms.Position = 0
        ' The result is converted to Order without a check, so bytes that hold another type throw
        ' InvalidCastException here.
        Dim obj As Order = bf.Deserialize(ms)
        ms.Close()
        Return obj
    End Function

    Overrides Function ContainOptions(printJobType As Assignment.PrintJobTypes) As Boolean
        ' No job type offers extra options with this provider.
        Return False
    End Function

    Overrides Function IsThisProviderAllowedByJobType(printJobType As Assignment.PrintJobTypes) As Boolean
        Select Case printJobType
            ' Only statement and coupon jobs are accepted; every other job type is refused.
            Case Assignment.PrintJobTypes.Statements, Assignment.PrintJobTypes.Coupons
                Return True
            Case Else
                Return False
        End Select
    End Function

    ''' <summary>
    ''' printorder must be a BankACount.Order that already holds a Response. The method returns True
    ''' only when the service reports a non-empty status; any exception is caught, its message goes
    ''' to eMsg and the result is False.
    ''' </summary>
    Public Overrides Function GetOrderStatus(printorder As Object, OrderNumber As String, ByRef Status As String, ByRef eMsg As String) As Boolean
        Dim rValue As Boolean = False
        Try
            Dim order As BankACount.Order = printorder
            order.Status(Me, Status)
            rValue = Not String.IsNullOrEmpty(Status)
        Catch ex As Exception
            eMsg = ex.Message
        End Try
        Return rValue
    End Function

End Class

''' <summary>
''' Shape of the Status endpoint's JSON reply; a StatusCode of 1 means success, and Message becomes
''' the status text returned to callers.
''' </summary>
Friend Class OrderStatusResponse
    Public UID As String
    Public StatusCode As Integer
    Public StatusDetails As String
    Public Message As String
End Class
