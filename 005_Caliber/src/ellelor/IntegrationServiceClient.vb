' Client for the ellelor integration service. Each operation comes as a blocking method and an
' Async twin that returns a Task, and both forward directly to the ClientBase channel. Request and
' response types come from APIntegration.ellelor, while the contract interface lives under
' Caliber.ellelor. A constructor picks the endpoint from configuration or from an explicit binding
' and address, and the caller closes the client when done.
Option Strict On
Option Explicit On


Namespace ellelor
   
   <System.Diagnostics.DebuggerStepThroughAttribute(),  _
    System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")>  _
   Public Class IntegrationServiceClient
       Inherits System.ServiceModel.ClientBase(Of Caliber.ellelor.IntegrationService)
       Implements Caliber.ellelor.IntegrationService
       
       ''' <summary>
       ''' With no configuration name, ClientBase needs exactly one endpoint for this contract in
       ''' the configuration.
       ''' </summary>
       Public Sub New()
           MyBase.New
       End Sub
       
       Public Sub New(ByVal endpointConfigurationName As String)
           MyBase.New(endpointConfigurationName)
       End Sub
       
       Public Sub New(ByVal endpointConfigurationName As String, ByVal remoteAddress As String)
           MyBase.New(endpointConfigurationName, remoteAddress)
       End Sub
       
       Public Sub New(ByVal endpointConfigurationName As String, ByVal remoteAddress As System.ServiceModel.EndpointAddress)
           MyBase.New(endpointConfigurationName, remoteAddress)
       End Sub
       
       Public Sub New(ByVal binding As System.ServiceModel.Channels.Binding, ByVal remoteAddress As System.ServiceModel.EndpointAddress)
           MyBase.New(binding, remoteAddress)
       End Sub
       
       ''' <summary>
       ''' Global. starts name lookup at the root, so the request types resolve to
       ''' APIntegration.ellelor and not to anything under Caliber.
       ''' </summary>
       Public Function AccountSetup(ByVal request As Global.APIntegration.ellelor.AccountRequest) As Integer Implements Caliber.ellelor.IntegrationService.AccountSetup
           Return MyBase.Channel.AccountSetup(request)
       End Function
       
       Public Function AccountSetupAsync(ByVal request As Global.APIntegration.ellelor.AccountRequest) As System.Threading.Tasks.Task(Of Integer) Implements Caliber.ellelor.IntegrationService.AccountSetupAsync
           ' Returns the channel's Task without awaiting it. Faults therefore surface when the
           ' caller awaits the Task or reads its result, not here.
           Return MyBase.Channel.AccountSetupAsync(request)
       End Function
       
       Public Function Transmit(ByVal batch As Global.APIntegration.ellelor.Batch) As Global.APIntegration.ellelor.BatchResponse Implements Caliber.ellelor.IntegrationService.Transmit
           ' Sends a whole Batch in one call and returns the service's BatchResponse as received.
           Return MyBase.Channel.Transmit(batch)
       End Function
       
       Public Function TransmitAsync(ByVal batch As Global.APIntegration.ellelor.Batch) As System.Threading.Tasks.Task(Of Global.APIntegration.ellelor.BatchResponse) Implements Caliber.ellelor.IntegrationService.TransmitAsync
           Return MyBase.Channel.TransmitAsync(batch)
       End Function
       
       Public Function DashboardUrl(ByVal request As Global.APIntegration.ellelor.DashboardUrlRequest) As Global.APIntegration.ellelor.DashboardUrlResponse Implements Caliber.ellelor.IntegrationService.DashboardUrl
           Return MyBase.Channel.DashboardUrl(request)
       End Function
       
       Public Function DashboardUrlAsync(ByVal request As Global.APIntegration.ellelor.DashboardUrlRequest) As System.Threading.Tasks.Task(Of Global.APIntegration.ellelor.DashboardUrlResponse) Implements Caliber.ellelor.IntegrationService.DashboardUrlAsync
           Return MyBase.Channel.DashboardUrlAsync(request)
       End Function
       
       ''' <summary>
       ''' Blocks until the service replies with its Integer result. EmailCredentialsAsync below is
       ''' the non-blocking form of the same operation.
       ''' </summary>
       Public Function EmailCredentials(ByVal email As String) As Integer Implements Caliber.ellelor.IntegrationService.EmailCredentials
           Return MyBase.Channel.EmailCredentials(email)
       End Function
       
       Public Function EmailCredentialsAsync(ByVal email As String) As System.Threading.Tasks.Task(Of Integer) Implements Caliber.ellelor.IntegrationService.EmailCredentialsAsync
           Return MyBase.Channel.EmailCredentialsAsync(email)
       End Function
   End Class
   
End Namespace
