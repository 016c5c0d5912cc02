' Gives the program a client for the SupportFxtns service. CompositeType carries a boolean and a
' string across the wire and notifies listeners when either changes. SupportFxtnsClient turns each
' service operation into a method call. Its constructors pick the endpoint, either by name from
' the application configuration or from an explicit binding and address. Every operation passes
' its arguments straight to the channel that ClientBase opens on first use and returns the reply.
' Callers create a client, call operations, then close or dispose it so the channel is released.
Option Strict On
Option Explicit On


Namespace CaliberSupportSVC
    
    ''' <summary>
    ''' Same data contract name and namespace as the PrisarixSupportService CompositeType, so both
    ''' match on the wire but are separate, non-interchangeable types in code.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"), _
     System.Runtime.Serialization.DataContractAttribute(Name:="CompositeType", [Namespace]:="http://schemas.datacontract.org/2004/07/SupportWS"), _
     System.SerializableAttribute(), _
     System.Diagnostics.DebuggerStepThroughAttribute()> _
    Public Class CompositeType
        Inherits Object
        Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged

        ''' <summary>
        ''' Holds incoming elements that match no member here, so a message that is read and then
        ''' sent back keeps them. NonSerialized excludes this field from runtime (binary)
        ''' serialization.
        ''' </summary>
        <System.NonSerialized()> _
        Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject

        ''' <summary>
        ''' OptionalField lets a binary stream written without this field still deserialize, leaving
        ''' the field False.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()> _
        Private BoolValueField As Boolean

        <System.Runtime.Serialization.OptionalFieldAttribute()> _
        Private StringValueField As String

        <Global.System.ComponentModel.BrowsableAttribute(False)> _
        Public Property ExtensionData() As System.Runtime.Serialization.ExtensionDataObject Implements System.Runtime.Serialization.IExtensibleDataObject.ExtensionData
            Get
                Return Me.extensionDataField
            End Get
            Set(ByVal value As System.Runtime.Serialization.ExtensionDataObject)
                Me.extensionDataField = value
            End Set
        End Property

        <System.Runtime.Serialization.DataMemberAttribute()> _
        Public Property BoolValue() As Boolean
            Get
                Return Me.BoolValueField
            End Get
            Set(ByVal value As Boolean)
                ' Raises PropertyChanged only on an actual change, so assigning the current value
                ' again notifies no one.
                If (Me.BoolValueField.Equals(value) <> True) Then
                    Me.BoolValueField = value
                    Me.RaisePropertyChanged("BoolValue")
                End If
            End Set
        End Property

        <System.Runtime.Serialization.DataMemberAttribute()> _
        Public Property StringValue() As String
            Get
                Return Me.StringValueField
            End Get
            Set(ByVal value As String)
                ' Compares references, not text. Assigning a different string instance with equal
                ' content still raises the event, while assigning Nothing over Nothing does not.
                If (Object.ReferenceEquals(Me.StringValueField, value) <> True) Then
                    Me.StringValueField = value
                    Me.RaisePropertyChanged("StringValue")
                End If
            End Set
        End Property

        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged

        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            ' The delegate is copied to a local first, so a handler removed on another thread
            ' between the check and the call cannot leave Nothing to invoke. PropertyChangedEvent
            ' is the field VB creates behind the PropertyChanged event.
            Dim handler As System.ComponentModel.PropertyChangedEventHandler = Me.PropertyChangedEvent
            If (Not (handler) Is Nothing) Then
                handler(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
            End If
        End Sub
    End Class

    ''' <summary>
    ''' Each constructor only chooses how ClientBase finds its endpoint. With no name given, the
    ''' configuration must hold exactly one endpoint for this contract.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThroughAttribute(), _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")> _
    Public Class SupportFxtnsClient
        Inherits System.ServiceModel.ClientBase(Of Caliber.CaliberSupportSVC.SupportFxtns)
        Implements Caliber.CaliberSupportSVC.SupportFxtns

        Public Sub New()
            MyBase.New()
        End Sub

        Public Sub New(ByVal endpointConfigurationName As String)
            MyBase.New(endpointConfigurationName)
        End Sub

        ''' <summary>
        ''' The remoteAddress here replaces the address from the named configuration entry, while
        ''' that entry's binding is kept.
        ''' </summary>
        Public Sub New(ByVal endpointConfigurationName As String, ByVal remoteAddress As String)
            MyBase.New(endpointConfigurationName, remoteAddress)
        End Sub

        Public Sub New(ByVal endpointConfigurationName As String, ByVal remoteAddress As System.ServiceModel.EndpointAddress)
            MyBase.New(endpointConfigurationName, remoteAddress)
        End Sub

        ''' <summary>
        ''' Builds the endpoint wholly in code, so no configuration entry is read.
        ''' </summary>
        Public Sub New(ByVal binding As System.ServiceModel.Channels.Binding, ByVal remoteAddress As System.ServiceModel.EndpointAddress)
            MyBase.New(binding, remoteAddress)
        End Sub

        Public Function GetData(ByVal value As Integer) As String Implements Caliber.CaliberSupportSVC.SupportFxtns.GetData
            Return MyBase.Channel.GetData(value)
        End Function

        Public Function GetDataUsingDataContract(ByVal composite As Caliber.CaliberSupportSVC.CompositeType) As Caliber.CaliberSupportSVC.CompositeType Implements Caliber.CaliberSupportSVC.SupportFxtns.GetDataUsingDataContract
            Return MyBase.Channel.GetDataUsingDataContract(composite)
        End Function

        ''' <summary>
        ''' ermsg is ByRef, so whatever the service returns for it replaces the caller's variable
        ''' after the call. Faults and transport failures surface as exceptions from the channel,
        ''' not as a False result.
        ''' </summary>
        Public Function UpdateSupportUser(ByVal hsh As String, ByVal customerid As Integer, ByVal calrefid As Integer, ByVal badmin As Boolean, ByVal supportuser As Boolean, ByVal email As String, ByVal name As String, ByVal phone As String, ByVal binactive As Boolean, ByRef ermsg As String) As Boolean Implements Caliber.CaliberSupportSVC.SupportFxtns.UpdateSupportUser
            Return MyBase.Channel.UpdateSupportUser(hsh, customerid, calrefid, badmin, supportuser, email, name, phone, binactive, ermsg)
        End Function

        ''' <summary>
        ''' Takes the same ten arguments as UpdateSupportUser but invokes a separate service
        ''' operation.
        ''' </summary>
        Public Function UpdateSupportUserCredential(ByVal hsh As String, ByVal customerid As Integer, ByVal calrefid As Integer, ByVal badmin As Boolean, ByVal supportuser As Boolean, ByVal email As String, ByVal name As String, ByVal phone As String, ByVal binactive As Boolean, ByRef ermsg As String) As Boolean Implements Caliber.CaliberSupportSVC.SupportFxtns.UpdateSupportUserCredential
            Return MyBase.Channel.UpdateSupportUserCredential(hsh, customerid, calrefid, badmin, supportuser, email, name, phone, binactive, ermsg)
        End Function
    End Class

End Namespace
