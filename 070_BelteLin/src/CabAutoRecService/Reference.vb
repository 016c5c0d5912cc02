' Sends a daily reconciliation request to a remote service through a WCF client and returns the
' service's string reply. DRRequest holds the request text, user name and password. It serializes
' them as XML elements in a fixed order and raises a change notification on every assignment.
' DailyReconciliationClient.acceptBD wraps a DRRequest in an acceptBDRequest message and sends it
' through the channel for the IDailyReconciliation contract. It then returns the PropertyManager
' member of the acceptBDResponse.
Imports System.ComponentModel
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace CabAutoRecService
    
    ''' <summary>
    ''' AnonymousType means the type has no schema name of its own; its elements are written inside
    ''' the enclosing message element.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3761.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=true, [Namespace]:="http://www.fnbaonline.com/XML")>  _
    Public Class DRRequest
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        
        Private daily_Reconciliation_RequestField As String
        
        Private usernameField As String
        
        Private passwordField As String
        
        ''' <summary>
        ''' The Order values 0 to 2 fix the sequence on the wire: request, then Username, then
        ''' Password. Unqualified elements carry no namespace prefix.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=0)>  _
        Public Property Daily_Reconciliation_Request() As String
            Get
                Return Me.daily_Reconciliation_RequestField
            End Get
            Set
                Me.daily_Reconciliation_RequestField = value
                ' The event is raised even when the new value equals the old one.
                Me.RaisePropertyChanged("Daily_Reconciliation_Request")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=1)>  _
        Public Property Username() As String
            Get
                Return Me.usernameField
            End Get
            Set
                Me.usernameField = value
                Me.RaisePropertyChanged("Username")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, Order:=2)>  _
        Public Property Password() As String
            Get
                Return Me.passwordField
            End Get
            Set
                Me.passwordField = value
                Me.RaisePropertyChanged("Password")
            End Set
        End Property
        
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            ' Copying the delegate first means a handler removed on another thread between the
            ' check and the call cannot cause a null invocation.
            Dim handler As System.ComponentModel.PropertyChangedEventHandler = Me.PropertyChangedEvent
            If (Not (handler) Is Nothing) Then
                handler(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
            End If
        End Sub
    End Class
    
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")>  _
    Public Class DailyReconciliationClient
        Inherits System.ServiceModel.ClientBase(Of BelteLin.CabAutoRecService.IDailyReconciliation)
        Implements BelteLin.CabAutoRecService.IDailyReconciliation
        
        ''' <summary>
        ''' The parameterless constructor uses the single endpoint configured for this contract. The
        ''' binding overload needs no configuration entry at all.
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
        ''' This message-level form is hidden from IntelliSense. It forwards the wrapped request
        ''' unchanged to the channel proxy.
        ''' </summary>
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Function CabAutoRecService_IDailyReconciliation_acceptBD(ByVal request As BelteLin.CabAutoRecService.acceptBDRequest) As BelteLin.CabAutoRecService.acceptBDResponse Implements BelteLin.CabAutoRecService.IDailyReconciliation.acceptBD
            Return MyBase.Channel.acceptBD(request)
        End Function
        
        ''' <summary>
        ''' Calling through the interface cast reaches the message-level member above. Channel
        ''' faults and communication errors propagate to the caller unchanged.
        ''' </summary>
        Public Function acceptBD(ByVal DRRequest As BelteLin.CabAutoRecService.DRRequest) As String
            Dim inValue As BelteLin.CabAutoRecService.acceptBDRequest = New BelteLin.CabAutoRecService.acceptBDRequest()
            inValue.DRRequest = DRRequest
            Dim retVal As BelteLin.CabAutoRecService.acceptBDResponse = CType(Me,BelteLin.CabAutoRecService.IDailyReconciliation).acceptBD(inValue)
            ' Only this one member of the response message is returned to the caller.
            Return retVal.PropertyManager
        End Function
    End Class
End Namespace
