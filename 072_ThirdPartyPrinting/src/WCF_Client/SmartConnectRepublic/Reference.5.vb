' Wraps a remote printing-and-mailing service as a typed WCF client: the interface declares the
' service operations and the client class carries each one out over the channel that ClientBase
' supplies. Every operation accepts and returns the same message class, so one object goes out as
' the request and a filled-in object of that class comes back as the reply. The four order
' operations also get a convenience overload. It takes the fields as ByRef arguments, packs them
' into a new message object, sends it through the interface method and writes every reply field
' back into the caller's variables. The status, receipt, tracking, cancel and account operations
' have no such overload and take the message object directly. A client instance holds one channel,
' so all its calls share that channel's open or faulted state.
Option Strict On
Option Explicit On


Namespace WCF_Client.SmartConnectRepublic
    
    ''' <summary>
    ''' Endpoints in the application configuration must name this exact ConfigurationName string as
    ''' their contract, not the interface's full type name. If the string changes without the
    ''' configuration, the configuration-based constructors of the client cannot find an endpoint.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
     System.ServiceModel.ServiceContractAttribute(ConfigurationName:="WCF_Client.SmartConnectRepublic.ISmartConnect")>  _
    Public Interface ISmartConnect
        
        ''' <summary>
        ''' Each message is sent with its Action string, and its reply must carry the ReplyAction.
        ''' Both must match the service's own contract, or the service cannot dispatch the request.
        ''' In this operation and those below, the request and the reply share one message type.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/ISmartConnect/OrderFlexBill", ReplyAction:="http://tempuri.org/ISmartConnect/OrderFlexBillResponse")>  _
        Function OrderFlexBill(ByVal request As ThirdPartyPrinting.WCF_Client.SmartConnectRepublic.OrderFlexBillResponse) As ThirdPartyPrinting.WCF_Client.SmartConnectRepublic.OrderFlexBillResponse
        
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/ISmartConnect/OrderCertMail", ReplyAction:="http://tempuri.org/ISmartConnect/OrderCertMailResponse")>  _
        Function OrderCertMail(ByVal request As ThirdPartyPrinting.WCF_Client.SmartConnectRepublic.OrderCertMailResponse) As ThirdPartyPrinting.WCF_Client.SmartConnectRepublic.OrderCertMailResponse
        
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/ISmartConnect/OrderMailing", ReplyAction:="http://tempuri.org/ISmartConnect/OrderMailingResponse")>  _
        Function OrderMailing(ByVal request As ThirdPartyPrinting.WCF_Client.SmartConnectRepublic.OrderMailingResponse) As ThirdPartyPrinting.WCF_Client.SmartConnectRepublic.OrderMailingResponse
        
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/ISmartConnect/OrderNewsletters", ReplyAction:="http://tempuri.org/ISmartConnect/OrderNewslettersResponse")>  _
        Function OrderNewsletters(ByVal request As ThirdPartyPrinting.WCF_Client.SmartConnectRepublic.OrderNewsLettersResponse) As ThirdPartyPrinting.WCF_Client.SmartConnectRepublic.OrderNewsLettersResponse
        
        ''' <summary>
        ''' The parameter is named for what is being asked about, but it is still the same message
        ''' type that comes back as the result. The caller fills in the request fields and reads the
        ''' reply fields from the returned object, which is a newly deserialized instance, not the
        ''' one it passed.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/ISmartConnect/GetOrderStatus", ReplyAction:="http://tempuri.org/ISmartConnect/GetOrderStatusResponse")>  _
        Function GetOrderStatus(ByVal status As ThirdPartyPrinting.WCF_Client.SmartConnectRepublic.OrderStatusResponse) As ThirdPartyPrinting.WCF_Client.SmartConnectRepublic.OrderStatusResponse
        
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/ISmartConnect/GetBulkOrderStatus", ReplyAction:="http://tempuri.org/ISmartConnect/GetBulkOrderStatusResponse")>  _
        Function GetBulkOrderStatus(ByVal status As ThirdPartyPrinting.WCF_Client.SmartConnectRepublic.OrderBulkStatusResponse) As ThirdPartyPrinting.WCF_Client.SmartConnectRepublic.OrderBulkStatusResponse
        
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/ISmartConnect/GetBulkCertMailReceiptNumbers", ReplyAction:="http://tempuri.org/ISmartConnect/GetBulkCertMailReceiptNumbersResponse")>  _
        Function GetBulkCertMailReceiptNumbers(ByVal CertMailReceipt As ThirdPartyPrinting.WCF_Client.SmartConnectRepublic.CertMailBulkReceiptNumbersResponse) As ThirdPartyPrinting.WCF_Client.SmartConnectRepublic.CertMailBulkReceiptNumbersResponse
        
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/ISmartConnect/GetCertMailReceiptNumbers", ReplyAction:="http://tempuri.org/ISmartConnect/GetCertMailReceiptNumbersResponse")>  _
        Function GetCertMailReceiptNumbers(ByVal CertMailReceipt As ThirdPartyPrinting.WCF_Client.SmartConnectRepublic.CertMailReceiptNumbersResponse) As ThirdPartyPrinting.WCF_Client.SmartConnectRepublic.CertMailReceiptNumbersResponse
        
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/ISmartConnect/GetCertMailTrackingDetails", ReplyAction:="http://tempuri.org/ISmartConnect/GetCertMailTrackingDetailsResponse")>  _
        Function GetCertMailTrackingDetails(ByVal MailTracking As ThirdPartyPrinting.WCF_Client.SmartConnectRepublic.CertMailTrackingDetailsResponse) As ThirdPartyPrinting.WCF_Client.SmartConnectRepublic.CertMailTrackingDetailsResponse
        
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/ISmartConnect/GetCertMailSignaturePDF", ReplyAction:="http://tempuri.org/ISmartConnect/GetCertMailSignaturePDFResponse")>  _
        Function GetCertMailSignaturePDF(ByVal CertMailSignature As ThirdPartyPrinting.WCF_Client.SmartConnectRepublic.CertMailSignatureResponse) As ThirdPartyPrinting.WCF_Client.SmartConnectRepublic.CertMailSignatureResponse
        
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/ISmartConnect/GetBulkCertMailTrackingDetails", ReplyAction:="http://tempuri.org/ISmartConnect/GetBulkCertMailTrackingDetailsResponse")>  _
        Function GetBulkCertMailTrackingDetails(ByVal CertMailBulk As ThirdPartyPrinting.WCF_Client.SmartConnectRepublic.CertMailBulkTrackingDetailsResponse) As ThirdPartyPrinting.WCF_Client.SmartConnectRepublic.CertMailBulkTrackingDetailsResponse
        
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/ISmartConnect/GetCertMailDeliveryStatus", ReplyAction:="http://tempuri.org/ISmartConnect/GetCertMailDeliveryStatusResponse")>  _
        Function GetCertMailDeliveryStatus(ByVal DeliveryStatus As ThirdPartyPrinting.WCF_Client.SmartConnectRepublic.CertMailDeliveryStatusResponse) As ThirdPartyPrinting.WCF_Client.SmartConnectRepublic.CertMailDeliveryStatusResponse
        
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/ISmartConnect/CancelOrder", ReplyAction:="http://tempuri.org/ISmartConnect/CancelOrderResponse")>  _
        Function CancelOrder(ByVal Cancel As ThirdPartyPrinting.WCF_Client.SmartConnectRepublic.OrderResponse) As ThirdPartyPrinting.WCF_Client.SmartConnectRepublic.OrderResponse
        
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/ISmartConnect/GetCertMailReceipt", ReplyAction:="http://tempuri.org/ISmartConnect/GetCertMailReceiptResponse")>  _
        Function GetCertMailReceipt(ByVal Receipt As ThirdPartyPrinting.WCF_Client.SmartConnectRepublic.CertMailReceiptPDFResponse) As ThirdPartyPrinting.WCF_Client.SmartConnectRepublic.CertMailReceiptPDFResponse
        
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/ISmartConnect/VerifyAccountInfo", ReplyAction:="http://tempuri.org/ISmartConnect/VerifyAccountInfoResponse")>  _
        Function VerifyAccountInfo(ByVal Credentials As ThirdPartyPrinting.WCF_Client.SmartConnectRepublic.AccountInfoResponse) As ThirdPartyPrinting.WCF_Client.SmartConnectRepublic.AccountInfoResponse
        
    End Interface
    
    ''' <summary>
    ''' ClientBase creates and opens the channel on the first use of Channel, so constructing this
    ''' class does no network work. DebuggerStepThrough makes the debugger step over these wrapper
    ''' bodies. An instance should be closed or disposed when finished. Once its channel faults,
    ''' every later call on the same instance fails, and a new instance is needed.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")>  _
    Public Class SmartConnectClient
        Inherits System.ServiceModel.ClientBase(Of ThirdPartyPrinting.WCF_Client.SmartConnectRepublic.ISmartConnect)
        Implements ThirdPartyPrinting.WCF_Client.SmartConnectRepublic.ISmartConnect
        
        ''' <summary>
        ''' Takes the binding and address from the endpoint in the application configuration whose
        ''' contract matches the ConfigurationName above. It fails if there is no such endpoint or
        ''' if there is more than one.
        ''' </summary>
        Public Sub New()
            MyBase.New
        End Sub
        
        ''' <summary>
        ''' Picks the configured endpoint with this name, which is needed when the configuration
        ''' holds several endpoints for the same contract.
        ''' </summary>
        Public Sub New(ByVal endpointConfigurationName As String)
            MyBase.New(endpointConfigurationName)
        End Sub
        
        ''' <summary>
        ''' Uses the named endpoint's binding and behaviours but sends to this address string
        ''' instead of the configured address.
        ''' </summary>
        Public Sub New(ByVal endpointConfigurationName As String, ByVal remoteAddress As String)
            MyBase.New(endpointConfigurationName, remoteAddress)
        End Sub
        
        ''' <summary>
        ''' Same as the string overload, but the address arrives already built as an
        ''' EndpointAddress, which can also carry identity or headers.
        ''' </summary>
        Public Sub New(ByVal endpointConfigurationName As String, ByVal remoteAddress As System.ServiceModel.EndpointAddress)
            MyBase.New(endpointConfigurationName, remoteAddress)
        End Sub
        
        ''' <summary>
        ''' Needs no configuration file: the caller supplies both binding and address in code.
        ''' Settings such as message size limits or transfer mode must therefore be set on the
        ''' binding before it is passed here.
        ''' </summary>
        Public Sub New(ByVal binding As System.ServiceModel.Channels.Binding, ByVal remoteAddress As System.ServiceModel.EndpointAddress)
            MyBase.New(binding, remoteAddress)
        End Sub
        
        ''' <summary>
        ''' The Advanced attribute hides this overload from default IntelliSense, so callers
        ''' normally see the field-by-field overload below. It passes the message object straight to
        ''' the channel, which serializes it, waits for the reply and returns the deserialized reply
        ''' message.
        ''' </summary>
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Function OrderFlexBill(ByVal request As ThirdPartyPrinting.WCF_Client.SmartConnectRepublic.OrderFlexBillResponse) As ThirdPartyPrinting.WCF_Client.SmartConnectRepublic.OrderFlexBillResponse Implements ThirdPartyPrinting.WCF_Client.SmartConnectRepublic.ISmartConnect.OrderFlexBill
            ' A transport failure or a SOAP fault is raised here as an exception, and then no
            ' reply field, ReturnCode included, reaches the caller.
            Return MyBase.Channel.OrderFlexBill(request)
        End Function
        
        ''' <summary>
        ''' Every argument is ByRef because it both feeds the request and receives the matching
        ''' reply field. On return, the caller's variables hold the service's values, not their own.
        ''' For example, a caller that passes OrderNumber "A1" with ReturnCode 0 afterwards sees
        ''' whatever order number and code the reply carries. If the reply holds Nothing for a
        ''' field, the caller's variable becomes Nothing.
        ''' </summary>
        Public Sub OrderFlexBill(ByRef FileMappings() As ThirdPartyPrinting.WCF_Client.SmartConnectRepublic.FileMapping, ByRef OrderNumber As String, ByRef Password As String, ByRef ReturnCode As Integer, ByRef ReturnMessage As String, ByRef SoftwareKey As String, ByRef UserID As String, ByRef File As System.IO.Stream)
            ' A fresh message object is built on each call, so no field from an earlier order
            ' carries into this request.
            Dim inValue As ThirdPartyPrinting.WCF_Client.SmartConnectRepublic.OrderFlexBillResponse = New ThirdPartyPrinting.WCF_Client.SmartConnectRepublic.OrderFlexBillResponse()
            inValue.FileMappings = FileMappings
            inValue.OrderNumber = OrderNumber
            inValue.Password = Password
            inValue.ReturnCode = ReturnCode
            inValue.ReturnMessage = ReturnMessage
            inValue.SoftwareKey = SoftwareKey
            inValue.UserID = UserID
            inValue.File = File
            ' The cast routes the call through the Function implementation above, which forwards
            ' it to the channel. If that throws, the copy-back below never runs, and the caller's
            ' ByRef variables keep the values they passed in.
            Dim retVal As ThirdPartyPrinting.WCF_Client.SmartConnectRepublic.OrderFlexBillResponse = CType(Me,ThirdPartyPrinting.WCF_Client.SmartConnectRepublic.ISmartConnect).OrderFlexBill(inValue)
            ' The copy-back reads retVal field by field. A Nothing reply would throw
            ' NullReferenceException on this first line, before any argument is updated.
            FileMappings = retVal.FileMappings
            OrderNumber = retVal.OrderNumber
            Password = retVal.Password
            ReturnCode = retVal.ReturnCode
            ReturnMessage = retVal.ReturnMessage
            SoftwareKey = retVal.SoftwareKey
            UserID = retVal.UserID
            ' The caller's File variable now refers to the stream from the reply, not the one it
            ' sent. A caller that must close its original upload stream has to keep its own
            ' reference to it before calling.
            File = retVal.File
        End Sub
        
        ''' <summary>
        ''' Same pass-through as the message overload of OrderFlexBill, for the certified-mail order
        ''' message.
        ''' </summary>
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Function OrderCertMail(ByVal request As ThirdPartyPrinting.WCF_Client.SmartConnectRepublic.OrderCertMailResponse) As ThirdPartyPrinting.WCF_Client.SmartConnectRepublic.OrderCertMailResponse Implements ThirdPartyPrinting.WCF_Client.SmartConnectRepublic.ISmartConnect.OrderCertMail
            Return MyBase.Channel.OrderCertMail(request)
        End Function
        
        ''' <summary>
        ''' Follows the same pack, send and copy-back pattern as the OrderFlexBill overload, with
        ''' printing options and four return-address lines added.
        ''' </summary>
        Public Sub OrderCertMail(ByRef OrderNumber As String, ByRef Password As String, ByRef PrintDuplex As System.Nullable(Of Boolean), ByRef PrintInColor As System.Nullable(Of Boolean), ByRef ReturnAddress1 As String, ByRef ReturnAddress2 As String, ByRef ReturnAddress3 As String, ByRef ReturnAddress4 As String, ByRef ReturnCode As Integer, ByRef ReturnMessage As String, ByRef SendCopyFirstClass As System.Nullable(Of Boolean), ByRef SoftwareKey As String, ByRef UserID As String, ByRef File As System.IO.Stream)
            Dim inValue As ThirdPartyPrinting.WCF_Client.SmartConnectRepublic.OrderCertMailResponse = New ThirdPartyPrinting.WCF_Client.SmartConnectRepublic.OrderCertMailResponse()
            inValue.OrderNumber = OrderNumber
            inValue.Password = Password
            ' The three print flags are nullable and are copied as they are, so an argument
            ' without a value goes into the message as Nothing, not as False.
            inValue.PrintDuplex = PrintDuplex
            inValue.PrintInColor = PrintInColor
            inValue.ReturnAddress1 = ReturnAddress1
            inValue.ReturnAddress2 = ReturnAddress2
            inValue.ReturnAddress3 = ReturnAddress3
            inValue.ReturnAddress4 = ReturnAddress4
            inValue.ReturnCode = ReturnCode
            inValue.ReturnMessage = ReturnMessage
            ' SendCopyFirstClass appears only in this certified-mail overload; the otherwise
            ' matching OrderMailing overload below has no such field.
            inValue.SendCopyFirstClass = SendCopyFirstClass
            inValue.SoftwareKey = SoftwareKey
            inValue.UserID = UserID
            inValue.File = File
            ' As in OrderFlexBill, an exception here leaves every ByRef argument untouched,
            ' because the assignments that follow run only once a reply object exists.
            Dim retVal As ThirdPartyPrinting.WCF_Client.SmartConnectRepublic.OrderCertMailResponse = CType(Me,ThirdPartyPrinting.WCF_Client.SmartConnectRepublic.ISmartConnect).OrderCertMail(inValue)
            ' From here each argument is overwritten in turn, so the address lines and print flags
            ' hold the reply's values, which may differ from what was sent.
            OrderNumber = retVal.OrderNumber
            Password = retVal.Password
            PrintDuplex = retVal.PrintDuplex
            PrintInColor = retVal.PrintInColor
            ReturnAddress1 = retVal.ReturnAddress1
            ReturnAddress2 = retVal.ReturnAddress2
            ReturnAddress3 = retVal.ReturnAddress3
            ReturnAddress4 = retVal.ReturnAddress4
            ReturnCode = retVal.ReturnCode
            ReturnMessage = retVal.ReturnMessage
            SendCopyFirstClass = retVal.SendCopyFirstClass
            SoftwareKey = retVal.SoftwareKey
            UserID = retVal.UserID
            ' File again ends up as the reply's stream, replacing the reference the caller passed
            ' in.
            File = retVal.File
        End Sub
        
        ''' <summary>
        ''' Pass-through for the general mailing order message.
        ''' </summary>
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Function OrderMailing(ByVal request As ThirdPartyPrinting.WCF_Client.SmartConnectRepublic.OrderMailingResponse) As ThirdPartyPrinting.WCF_Client.SmartConnectRepublic.OrderMailingResponse Implements ThirdPartyPrinting.WCF_Client.SmartConnectRepublic.ISmartConnect.OrderMailing
            Return MyBase.Channel.OrderMailing(request)
        End Function
        
        ''' <summary>
        ''' Same fields as the certified-mail overload except SendCopyFirstClass. The same rule
        ''' applies: once the call returns, every ByRef argument is replaced by the reply's value.
        ''' </summary>
        Public Sub OrderMailing(ByRef OrderNumber As String, ByRef Password As String, ByRef PrintDuplex As System.Nullable(Of Boolean), ByRef PrintInColor As System.Nullable(Of Boolean), ByRef ReturnAddress1 As String, ByRef ReturnAddress2 As String, ByRef ReturnAddress3 As String, ByRef ReturnAddress4 As String, ByRef ReturnCode As Integer, ByRef ReturnMessage As String, ByRef SoftwareKey As String, ByRef UserID As String, ByRef File As System.IO.Stream)
            Dim inValue As ThirdPartyPrinting.WCF_Client.SmartConnectRepublic.OrderMailingResponse = New ThirdPartyPrinting.WCF_Client.SmartConnectRepublic.OrderMailingResponse()
            inValue.OrderNumber = OrderNumber
            inValue.Password = Password
            inValue.PrintDuplex = PrintDuplex
            inValue.PrintInColor = PrintInColor
            inValue.ReturnAddress1 = ReturnAddress1
            inValue.ReturnAddress2 = ReturnAddress2
            inValue.ReturnAddress3 = ReturnAddress3
            inValue.ReturnAddress4 = ReturnAddress4
            inValue.ReturnCode = ReturnCode
            inValue.ReturnMessage = ReturnMessage
            inValue.SoftwareKey = SoftwareKey
            inValue.UserID = UserID
            inValue.File = File
            Dim retVal As ThirdPartyPrinting.WCF_Client.SmartConnectRepublic.OrderMailingResponse = CType(Me,ThirdPartyPrinting.WCF_Client.SmartConnectRepublic.ISmartConnect).OrderMailing(inValue)
            OrderNumber = retVal.OrderNumber
            Password = retVal.Password
            PrintDuplex = retVal.PrintDuplex
            PrintInColor = retVal.PrintInColor
            ReturnAddress1 = retVal.ReturnAddress1
            ReturnAddress2 = retVal.ReturnAddress2
            ReturnAddress3 = retVal.ReturnAddress3
            ReturnAddress4 = retVal.ReturnAddress4
            ReturnCode = retVal.ReturnCode
            ReturnMessage = retVal.ReturnMessage
            SoftwareKey = retVal.SoftwareKey
            UserID = retVal.UserID
            File = retVal.File
        End Sub
        
        ''' <summary>
        ''' Pass-through for the newsletter order message, the largest of the order messages.
        ''' </summary>
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Function OrderNewsletters(ByVal request As ThirdPartyPrinting.WCF_Client.SmartConnectRepublic.OrderNewsLettersResponse) As ThirdPartyPrinting.WCF_Client.SmartConnectRepublic.OrderNewsLettersResponse Implements ThirdPartyPrinting.WCF_Client.SmartConnectRepublic.ISmartConnect.OrderNewsletters
            Return MyBase.Channel.OrderNewsletters(request)
        End Function
        
        ''' <summary>
        ''' Adds quantity, page count, colour, envelope and shipping fields to the mailing pattern.
        ''' BulkQuantity and NumberOfPages are nullable integers, so a missing count stays distinct
        ''' from a count of zero. The return-address and shipping-address lines are separate sets of
        ''' four and are copied independently, so filling one set does not populate the other.
        ''' </summary>
        Public Sub OrderNewsletters(ByRef BulkQuantity As System.Nullable(Of Integer), ByRef DeliveryMethod As String, ByRef NumberOfPages As System.Nullable(Of Integer), ByRef OrderNumber As String, ByRef Password As String, ByRef PrintInBlackAndWhite As System.Nullable(Of Boolean), ByRef ReturnAddress1 As String, ByRef ReturnAddress2 As String, ByRef ReturnAddress3 As String, ByRef ReturnAddress4 As String, ByRef ReturnCode As Integer, ByRef ReturnMessage As String, ByRef ShippingAddress1 As String, ByRef ShippingAddress2 As String, ByRef ShippingAddress3 As String, ByRef ShippingAddress4 As String, ByRef ShippingMethod As String, ByRef SoftwareKey As String, ByRef UseFlatEnvelope As System.Nullable(Of Boolean), ByRef UserID As String, ByRef File As System.IO.Stream)
            Dim inValue As ThirdPartyPrinting.WCF_Client.SmartConnectRepublic.OrderNewsLettersResponse = New ThirdPartyPrinting.WCF_Client.SmartConnectRepublic.OrderNewsLettersResponse()
            ' The order of these assignments carries no meaning. Each parameter must be assigned
            ' here and read back below, or its value silently never reaches the service or the
            ' caller.
            inValue.BulkQuantity = BulkQuantity
            inValue.DeliveryMethod = DeliveryMethod
            inValue.NumberOfPages = NumberOfPages
            inValue.OrderNumber = OrderNumber
            inValue.Password = Password
            inValue.PrintInBlackAndWhite = PrintInBlackAndWhite
            inValue.ReturnAddress1 = ReturnAddress1
            inValue.ReturnAddress2 = ReturnAddress2
            inValue.ReturnAddress3 = ReturnAddress3
            inValue.ReturnAddress4 = ReturnAddress4
            inValue.ReturnCode = ReturnCode
            inValue.ReturnMessage = ReturnMessage
            inValue.ShippingAddress1 = ShippingAddress1
            inValue.ShippingAddress2 = ShippingAddress2
            inValue.ShippingAddress3 = ShippingAddress3
            inValue.ShippingAddress4 = ShippingAddress4
            inValue.ShippingMethod = ShippingMethod
            inValue.SoftwareKey = SoftwareKey
            ' PrintInBlackAndWhite and UseFlatEnvelope are nullable flags copied as they are, so
            ' Nothing stays distinct from False.
            inValue.UseFlatEnvelope = UseFlatEnvelope
            inValue.UserID = UserID
            inValue.File = File
            ' Same send step as in the other order overloads: an exception here leaves all the
            ' ByRef arguments with their original values.
            Dim retVal As ThirdPartyPrinting.WCF_Client.SmartConnectRepublic.OrderNewsLettersResponse = CType(Me,ThirdPartyPrinting.WCF_Client.SmartConnectRepublic.ISmartConnect).OrderNewsletters(inValue)
            BulkQuantity = retVal.BulkQuantity
            DeliveryMethod = retVal.DeliveryMethod
            NumberOfPages = retVal.NumberOfPages
            OrderNumber = retVal.OrderNumber
            Password = retVal.Password
            PrintInBlackAndWhite = retVal.PrintInBlackAndWhite
            ReturnAddress1 = retVal.ReturnAddress1
            ReturnAddress2 = retVal.ReturnAddress2
            ReturnAddress3 = retVal.ReturnAddress3
            ReturnAddress4 = retVal.ReturnAddress4
            ReturnCode = retVal.ReturnCode
            ReturnMessage = retVal.ReturnMessage
            ShippingAddress1 = retVal.ShippingAddress1
            ShippingAddress2 = retVal.ShippingAddress2
            ShippingAddress3 = retVal.ShippingAddress3
            ShippingAddress4 = retVal.ShippingAddress4
            ShippingMethod = retVal.ShippingMethod
            SoftwareKey = retVal.SoftwareKey
            UseFlatEnvelope = retVal.UseFlatEnvelope
            UserID = retVal.UserID
            ' After this line the caller's File refers to the reply's stream, and the request
            ' stream it passed can no longer be reached through that variable.
            File = retVal.File
        End Sub
        
        ''' <summary>
        ''' The remaining operations have no field-by-field overload. The caller builds the message
        ''' object, and this method forwards it unchanged to the channel and returns the reply
        ''' object the channel deserializes. Unlike the order methods, they are not marked Advanced,
        ''' so they appear in IntelliSense by default.
        ''' </summary>
        Public Function GetOrderStatus(ByVal status As ThirdPartyPrinting.WCF_Client.SmartConnectRepublic.OrderStatusResponse) As ThirdPartyPrinting.WCF_Client.SmartConnectRepublic.OrderStatusResponse Implements ThirdPartyPrinting.WCF_Client.SmartConnectRepublic.ISmartConnect.GetOrderStatus
            Return MyBase.Channel.GetOrderStatus(status)
        End Function
        
        ''' <summary>
        ''' Bulk counterpart of GetOrderStatus with its own message type; the single-order and bulk
        ''' types cannot be swapped for each other here.
        ''' </summary>
        Public Function GetBulkOrderStatus(ByVal status As ThirdPartyPrinting.WCF_Client.SmartConnectRepublic.OrderBulkStatusResponse) As ThirdPartyPrinting.WCF_Client.SmartConnectRepublic.OrderBulkStatusResponse Implements ThirdPartyPrinting.WCF_Client.SmartConnectRepublic.ISmartConnect.GetBulkOrderStatus
            Return MyBase.Channel.GetBulkOrderStatus(status)
        End Function
        
        ''' <summary>
        ''' Bulk and single receipt-number lookups each have a distinct message type, and each is
        ''' passed through as is.
        ''' </summary>
        Public Function GetBulkCertMailReceiptNumbers(ByVal CertMailReceipt As ThirdPartyPrinting.WCF_Client.SmartConnectRepublic.CertMailBulkReceiptNumbersResponse) As ThirdPartyPrinting.WCF_Client.SmartConnectRepublic.CertMailBulkReceiptNumbersResponse Implements ThirdPartyPrinting.WCF_Client.SmartConnectRepublic.ISmartConnect.GetBulkCertMailReceiptNumbers
            Return MyBase.Channel.GetBulkCertMailReceiptNumbers(CertMailReceipt)
        End Function
        
        Public Function GetCertMailReceiptNumbers(ByVal CertMailReceipt As ThirdPartyPrinting.WCF_Client.SmartConnectRepublic.CertMailReceiptNumbersResponse) As ThirdPartyPrinting.WCF_Client.SmartConnectRepublic.CertMailReceiptNumbersResponse Implements ThirdPartyPrinting.WCF_Client.SmartConnectRepublic.ISmartConnect.GetCertMailReceiptNumbers
            Return MyBase.Channel.GetCertMailReceiptNumbers(CertMailReceipt)
        End Function
        
        Public Function GetCertMailTrackingDetails(ByVal MailTracking As ThirdPartyPrinting.WCF_Client.SmartConnectRepublic.CertMailTrackingDetailsResponse) As ThirdPartyPrinting.WCF_Client.SmartConnectRepublic.CertMailTrackingDetailsResponse Implements ThirdPartyPrinting.WCF_Client.SmartConnectRepublic.ISmartConnect.GetCertMailTrackingDetails
            Return MyBase.Channel.GetCertMailTrackingDetails(MailTracking)
        End Function
        
        ''' <summary>
        ''' The reply message is returned as deserialized. No document handling happens in the
        ''' client, so converting or saving the signature content is up to the caller.
        ''' </summary>
        Public Function GetCertMailSignaturePDF(ByVal CertMailSignature As ThirdPartyPrinting.WCF_Client.SmartConnectRepublic.CertMailSignatureResponse) As ThirdPartyPrinting.WCF_Client.SmartConnectRepublic.CertMailSignatureResponse Implements ThirdPartyPrinting.WCF_Client.SmartConnectRepublic.ISmartConnect.GetCertMailSignaturePDF
            Return MyBase.Channel.GetCertMailSignaturePDF(CertMailSignature)
        End Function
        
        Public Function GetBulkCertMailTrackingDetails(ByVal CertMailBulk As ThirdPartyPrinting.WCF_Client.SmartConnectRepublic.CertMailBulkTrackingDetailsResponse) As ThirdPartyPrinting.WCF_Client.SmartConnectRepublic.CertMailBulkTrackingDetailsResponse Implements ThirdPartyPrinting.WCF_Client.SmartConnectRepublic.ISmartConnect.GetBulkCertMailTrackingDetails
            Return MyBase.Channel.GetBulkCertMailTrackingDetails(CertMailBulk)
        End Function
        
        Public Function GetCertMailDeliveryStatus(ByVal DeliveryStatus As ThirdPartyPrinting.WCF_Client.SmartConnectRepublic.CertMailDeliveryStatusResponse) As ThirdPartyPrinting.WCF_Client.SmartConnectRepublic.CertMailDeliveryStatusResponse Implements ThirdPartyPrinting.WCF_Client.SmartConnectRepublic.ISmartConnect.GetCertMailDeliveryStatus
            Return MyBase.Channel.GetCertMailDeliveryStatus(DeliveryStatus)
        End Function
        
        ''' <summary>
        ''' CancelOrder sends the general OrderResponse message type, so the caller reads the
        ''' outcome from that object's fields rather than from a cancel-specific type.
        ''' </summary>
        Public Function CancelOrder(ByVal Cancel As ThirdPartyPrinting.WCF_Client.SmartConnectRepublic.OrderResponse) As ThirdPartyPrinting.WCF_Client.SmartConnectRepublic.OrderResponse Implements ThirdPartyPrinting.WCF_Client.SmartConnectRepublic.ISmartConnect.CancelOrder
            Return MyBase.Channel.CancelOrder(Cancel)
        End Function
        
        Public Function GetCertMailReceipt(ByVal Receipt As ThirdPartyPrinting.WCF_Client.SmartConnectRepublic.CertMailReceiptPDFResponse) As ThirdPartyPrinting.WCF_Client.SmartConnectRepublic.CertMailReceiptPDFResponse Implements ThirdPartyPrinting.WCF_Client.SmartConnectRepublic.ISmartConnect.GetCertMailReceipt
            Return MyBase.Channel.GetCertMailReceipt(Receipt)
        End Function
        
        ''' <summary>
        ''' Like every forwarding method here, this call opens the channel if it is not yet open. It
        ''' can therefore be the first call on a new client, and it raises any connection failure as
        ''' an exception.
        ''' </summary>
        Public Function VerifyAccountInfo(ByVal Credentials As ThirdPartyPrinting.WCF_Client.SmartConnectRepublic.AccountInfoResponse) As ThirdPartyPrinting.WCF_Client.SmartConnectRepublic.AccountInfoResponse Implements ThirdPartyPrinting.WCF_Client.SmartConnectRepublic.ISmartConnect.VerifyAccountInfo
            Return MyBase.Channel.VerifyAccountInfo(Credentials)
        End Function
    End Class
End Namespace
