' Defines the response shape returned by the dashboard-URL operation and a WCF client proxy for
' the integration service. The proxy's methods hold no state or logic: each hands its argument to
' the channel that ClientBase builds from the chosen endpoint and returns whatever the service
' sends back. Every operation exists in a blocking form and a Task-returning form that reach the
' same remote call. DashboardUrlResponse is filled in by the DataContractSerializer when a
' DashboardUrl reply is read.
Namespace ellelor
    
    ''' <summary>
    ''' Carries a URL and an integer code back from the service; its property setters raise
    ''' PropertyChanged only when the stored value actually changes.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.Runtime.Serialization.DataContractAttribute(Name:="DashboardUrlResponse", [Namespace]:="http://schemas.datacontract.org/2004/07/FileTaxes.PartnerIntegratio"& _ 
        "n.DashboardUrl"),  _
     System.SerializableAttribute()>  _
    Public Class DashboardUrlResponse
        Inherits Object
        Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged
        
        ''' <summary>
        ''' Keeps any elements in the reply that this contract does not define, so they survive if
        ''' the object is serialized again; it is excluded from binary serialization.
        ''' </summary>
        <System.NonSerializedAttribute()>  _
        Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject
        
        ''' <summary>
        ''' Marked optional for binary-formatter versioning, so a serialized instance that lacks
        ''' this field can still be deserialized.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private DashboardUrlField As String
        
        Private ErrorCodeField As Integer
        
        <Global.System.ComponentModel.BrowsableAttribute(false)>  _
        Public Property ExtensionData() As System.Runtime.Serialization.ExtensionDataObject Implements System.Runtime.Serialization.IExtensibleDataObject.ExtensionData
            Get
                Return Me.extensionDataField
            End Get
            Set
                Me.extensionDataField = value
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property DashboardUrl() As String
            Get
                Return Me.DashboardUrlField
            End Get
            Set
                ' The comparison is by reference, so assigning a different string instance with
                ' the same text still raises the event, while assigning Nothing over Nothing does
                ' not.
                If (Object.ReferenceEquals(Me.DashboardUrlField, value) <> true) Then
                    Me.DashboardUrlField = value
                    Me.RaisePropertyChanged("DashboardUrl")
                End If
            End Set
        End Property
        
        ''' <summary>
        ''' Because IsRequired is true, the DataContractSerializer throws when reading a reply that
        ''' has no ErrorCode element, rather than defaulting it to 0.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute(IsRequired:=true)>  _
        Public Property ErrorCode() As Integer
            Get
                Return Me.ErrorCodeField
            End Get
            Set
                ' Integer equality here is by value; setting 5 when the field already holds 5
                ' changes nothing and raises no event.
                If (Me.ErrorCodeField.Equals(value) <> true) Then
                    Me.ErrorCodeField = value
                    Me.RaisePropertyChanged("ErrorCode")
                End If
            End Set
        End Property
        
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        ''' <summary>
        ''' RaiseEvent does nothing when no handler is attached, so calling this without subscribers
        ''' is harmless.
        ''' </summary>
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class
End Namespace

Namespace ellelor
    
    ''' <summary>
    ''' Every call goes through MyBase.Channel, so the endpoint, binding and timeouts come from
    ''' whichever constructor was used; the caller owns the proxy and should close or abort it when
    ''' finished.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute()>  _
    Public Class IntegrationServiceClient
        Inherits System.ServiceModel.ClientBase(Of APIntegration.ellelor.IntegrationService)
        Implements APIntegration.ellelor.IntegrationService
        
        ''' <summary>
        ''' Takes the endpoint for this contract from application configuration.
        ''' </summary>
        Public Sub New()
            MyBase.New
        End Sub
        
        Public Sub New(ByVal endpointConfigurationName As String)
            MyBase.New(endpointConfigurationName)
        End Sub
        
        ''' <summary>
        ''' Uses the named configuration entry but replaces its address with the one given.
        ''' </summary>
        Public Sub New(ByVal endpointConfigurationName As String, ByVal remoteAddress As String)
            MyBase.New(endpointConfigurationName, remoteAddress)
        End Sub
        
        Public Sub New(ByVal endpointConfigurationName As String, ByVal remoteAddress As System.ServiceModel.EndpointAddress)
            MyBase.New(endpointConfigurationName, remoteAddress)
        End Sub
        
        ''' <summary>
        ''' Builds the endpoint entirely from code, so no configuration entry is needed.
        ''' </summary>
        Public Sub New(ByVal binding As System.ServiceModel.Channels.Binding, ByVal remoteAddress As System.ServiceModel.EndpointAddress)
            MyBase.New(binding, remoteAddress)
        End Sub
        
        ''' <summary>
        ''' The blocking call waits for the service's integer reply; a fault or communication
        ''' failure arrives as an exception from the channel.
        ''' </summary>
        Public Function AccountSetup(ByVal request As APIntegration.ellelor.AccountRequest) As Integer Implements APIntegration.ellelor.IntegrationService.AccountSetup
            Return MyBase.Channel.AccountSetup(request)
        End Function
        
        ''' <summary>
        ''' Returns the channel's task directly, so faults surface when the task is awaited rather
        ''' than at the call.
        ''' </summary>
        Public Function AccountSetupAsync(ByVal request As APIntegration.ellelor.AccountRequest) As System.Threading.Tasks.Task(Of Integer) Implements APIntegration.ellelor.IntegrationService.AccountSetupAsync
            Return MyBase.Channel.AccountSetupAsync(request)
        End Function
        
        Public Function Transmit(ByVal batch As APIntegration.ellelor.Batch) As APIntegration.ellelor.BatchResponse Implements APIntegration.ellelor.IntegrationService.Transmit
            Return MyBase.Channel.Transmit(batch)
        End Function
        
        Public Function TransmitAsync(ByVal batch As APIntegration.ellelor.Batch) As System.Threading.Tasks.Task(Of APIntegration.ellelor.BatchResponse) Implements APIntegration.ellelor.IntegrationService.TransmitAsync
            Return MyBase.Channel.TransmitAsync(batch)
        End Function
        
        Public Function DashboardUrl(ByVal request As APIntegration.ellelor.DashboardUrlRequest) As APIntegration.ellelor.DashboardUrlResponse Implements APIntegration.ellelor.IntegrationService.DashboardUrl
            Return MyBase.Channel.DashboardUrl(request)
        End Function
        
        Public Function DashboardUrlAsync(ByVal request As APIntegration.ellelor.DashboardUrlRequest) As System.Threading.Tasks.Task(Of APIntegration.ellelor.DashboardUrlResponse) Implements APIntegration.ellelor.IntegrationService.DashboardUrlAsync
            Return MyBase.Channel.DashboardUrlAsync(request)
        End Function
        
        ''' <summary>
        ''' The address string is sent as given, without local validation.
        ''' </summary>
        Public Function EmailCredentials(ByVal email As String) As Integer Implements APIntegration.ellelor.IntegrationService.EmailCredentials
            Return MyBase.Channel.EmailCredentials(email)
        End Function
        
        Public Function EmailCredentialsAsync(ByVal email As String) As System.Threading.Tasks.Task(Of Integer) Implements APIntegration.ellelor.IntegrationService.EmailCredentialsAsync
            Return MyBase.Channel.EmailCredentialsAsync(email)
        End Function
    End Class
End Namespace
