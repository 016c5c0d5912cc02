' Declares a WCF client contract for an external integration service with four operations, each
' declared twice: a blocking method and a Task-returning Async twin. Each pair shares the same
' Action and ReplyAction, so both forms send the same message and the caller picks whichever suits
' it.
Option Strict On
Option Explicit On


Namespace ellelor
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
     System.ServiceModel.ServiceContractAttribute([Namespace]:="http://nelcosolutions.com/", ConfigurationName:="ellelor.IntegrationService")>  _
    Public Interface IntegrationService
        
        <System.ServiceModel.OperationContractAttribute(Action:="http://nelcosolutions.com/IntegrationService/AccountSetup", ReplyAction:="http://nelcosolutions.com/IntegrationService/AccountSetupResponse")>  _
        Function AccountSetup(ByVal request As APIntegration.ellelor.AccountRequest) As Integer
        
        ''' <summary>
        ''' The pairing with AccountSetup rests on the Async name suffix and the matching Action. It
        ''' yields the same Integer reply, wrapped in a Task that completes when the reply arrives.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://nelcosolutions.com/IntegrationService/AccountSetup", ReplyAction:="http://nelcosolutions.com/IntegrationService/AccountSetupResponse")>  _
        Function AccountSetupAsync(ByVal request As APIntegration.ellelor.AccountRequest) As System.Threading.Tasks.Task(Of Integer)
        
        ''' <summary>
        ''' The request and response types come from APIntegration.ellelor, not this namespace.
        ''' Changing those types changes the messages sent through this contract.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://nelcosolutions.com/IntegrationService/Transmit", ReplyAction:="http://nelcosolutions.com/IntegrationService/TransmitResponse")>  _
        Function Transmit(ByVal batch As APIntegration.ellelor.Batch) As APIntegration.ellelor.BatchResponse
        
        ''' <summary>
        ''' Awaiting the Task yields the same BatchResponse that the blocking Transmit returns. A
        ''' fault surfaces when the Task is awaited rather than at the call itself.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://nelcosolutions.com/IntegrationService/Transmit", ReplyAction:="http://nelcosolutions.com/IntegrationService/TransmitResponse")>  _
        Function TransmitAsync(ByVal batch As APIntegration.ellelor.Batch) As System.Threading.Tasks.Task(Of APIntegration.ellelor.BatchResponse)
        
        ''' <summary>
        ''' Request and response are wrapped in DashboardUrlRequest and DashboardUrlResponse
        ''' objects, unlike AccountSetup's plain Integer reply and EmailCredentials' plain string
        ''' argument.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://nelcosolutions.com/IntegrationService/DashboardUrl", ReplyAction:="http://nelcosolutions.com/IntegrationService/DashboardUrlResponse")>  _
        Function DashboardUrl(ByVal request As APIntegration.ellelor.DashboardUrlRequest) As APIntegration.ellelor.DashboardUrlResponse
        
        <System.ServiceModel.OperationContractAttribute(Action:="http://nelcosolutions.com/IntegrationService/DashboardUrl", ReplyAction:="http://nelcosolutions.com/IntegrationService/DashboardUrlResponse")>  _
        Function DashboardUrlAsync(ByVal request As APIntegration.ellelor.DashboardUrlRequest) As System.Threading.Tasks.Task(Of APIntegration.ellelor.DashboardUrlResponse)
        
        ''' <summary>
        ''' This takes only an email string and returns an Integer, so this contract carries no
        ''' further detail about the outcome.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://nelcosolutions.com/IntegrationService/EmailCredentials", ReplyAction:="http://nelcosolutions.com/IntegrationService/EmailCredentialsResponse")>  _
        Function EmailCredentials(ByVal email As String) As Integer
        
        <System.ServiceModel.OperationContractAttribute(Action:="http://nelcosolutions.com/IntegrationService/EmailCredentials", ReplyAction:="http://nelcosolutions.com/IntegrationService/EmailCredentialsResponse")>  _
        Function EmailCredentialsAsync(ByVal email As String) As System.Threading.Tasks.Task(Of Integer)
        
    End Interface
    
End Namespace
