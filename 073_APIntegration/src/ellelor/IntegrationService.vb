' Defines a WCF service contract that a generated client proxy implements to exchange SOAP
' messages with a remote integration service for setting up accounts, sending batches, looking up
' dashboard URLs and emailing credentials. Each operation is declared twice, as a blocking call
' and as a Task-returning call. Both forms carry identical Action and ReplyAction URIs, so they
' map to a single operation on the wire. Callers choose either form, and the service receives the
' same message.
Option Strict On
Option Explicit On


Namespace ellelor
    
    ''' <summary>
    ''' ConfigurationName is the contract name that client endpoint configuration must reference, so
    ''' renaming it requires matching configuration changes.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
     System.ServiceModel.ServiceContractAttribute(Namespace:="http://nelcosolutions.com/", ConfigurationName:="ellelor.IntegrationService")>  _
    Public Interface IntegrationService
        
        <System.ServiceModel.OperationContractAttribute(Action:="http://nelcosolutions.com/IntegrationService/AccountSetup", ReplyAction:="http://nelcosolutions.com/IntegrationService/AccountSetupResponse")>  _
        Function AccountSetup(ByVal request As AccountRequest) As Integer

        ''' <summary>
        ''' Because the Action is shared with AccountSetup, this is not a separate service
        ''' operation, and the task completes with the same integer result.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://nelcosolutions.com/IntegrationService/AccountSetup", ReplyAction:="http://nelcosolutions.com/IntegrationService/AccountSetupResponse")>  _
        Function AccountSetupAsync(ByVal request As AccountRequest) As System.Threading.Tasks.Task(Of Integer)
        
        ''' <summary>
        ''' Unlike the integer-returning operations, the reply here is a BatchResponse object.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://nelcosolutions.com/IntegrationService/Transmit", ReplyAction:="http://nelcosolutions.com/IntegrationService/TransmitResponse")>  _
        Function Transmit(ByVal batch As Batch) As BatchResponse

        <System.ServiceModel.OperationContractAttribute(Action:="http://nelcosolutions.com/IntegrationService/Transmit", ReplyAction:="http://nelcosolutions.com/IntegrationService/TransmitResponse")>  _
        Function TransmitAsync(ByVal batch As Batch) As System.Threading.Tasks.Task(Of BatchResponse)
        
        <System.ServiceModel.OperationContractAttribute(Action:="http://nelcosolutions.com/IntegrationService/DashboardUrl", ReplyAction:="http://nelcosolutions.com/IntegrationService/DashboardUrlResponse")>  _
        Function DashboardUrl(ByVal request As DashboardUrlRequest) As DashboardUrlResponse

        <System.ServiceModel.OperationContractAttribute(Action:="http://nelcosolutions.com/IntegrationService/DashboardUrl", ReplyAction:="http://nelcosolutions.com/IntegrationService/DashboardUrlResponse")>  _
        Function DashboardUrlAsync(ByVal request As DashboardUrlRequest) As System.Threading.Tasks.Task(Of DashboardUrlResponse)
        
        <System.ServiceModel.OperationContractAttribute(Action:="http://nelcosolutions.com/IntegrationService/EmailCredentials", ReplyAction:="http://nelcosolutions.com/IntegrationService/EmailCredentialsResponse")>  _
        Function EmailCredentials(ByVal email As String) As Integer

        ''' <summary>
        ''' Async twin of EmailCredentials; it sends only the email string as its parameter.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://nelcosolutions.com/IntegrationService/EmailCredentials", ReplyAction:="http://nelcosolutions.com/IntegrationService/EmailCredentialsResponse")>  _
        Function EmailCredentialsAsync(ByVal email As String) As System.Threading.Tasks.Task(Of Integer)
        
    End Interface
    
End Namespace
