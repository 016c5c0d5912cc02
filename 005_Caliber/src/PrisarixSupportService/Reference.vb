' Client side of the support service for this namespace. CompositeType is a change-notifying
' message body holding a boolean and a string. SupportFxtnsClient exposes three operations, and
' each passes its arguments straight to the ClientBase channel and returns the reply. The contract
' name and namespace on CompositeType match the same-named type in the CaliberSupportSVC
' namespace, so the wire format agrees while the two stay distinct types in code.
Option Strict On
Option Explicit On


Namespace PrisarixSupportService

    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"), _
     System.Runtime.Serialization.DataContractAttribute(Name:="CompositeType", [Namespace]:="http://schemas.datacontract.org/2004/07/SupportWS"), _
     System.SerializableAttribute(), _
     System.Diagnostics.DebuggerStepThroughAttribute()> _
    Public Class CompositeType
        Inherits Object
        Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged

        ''' <summary>
        ''' Keeps elements this type does not recognise, so they are sent back unchanged on a round
        ''' trip. The field is excluded from binary serialization.
        ''' </summary>
        <System.NonSerialized()> _
        Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject

        ''' <summary>
        ''' OptionalField allows binary data saved before this field existed to deserialize, with
        ''' the field left at its default of False.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()> _
        Private BoolValueField As Boolean

        ''' <summary>
        ''' The same rule applies to the string, which then stays Nothing.
        ''' </summary>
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
                ' Notifies only when the value actually changes. For example, setting True over
                ' False raises one event, and setting True again raises none.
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
                ' Reference comparison: a new string instance with equal text still counts as a
                ' change and raises the event.
                If (Object.ReferenceEquals(Me.StringValueField, value) <> True) Then
                    Me.StringValueField = value
                    Me.RaisePropertyChanged("StringValue")
                End If
            End Set
        End Property

        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged

        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            ' The local copy guards against a handler being removed on another thread after the
            ' Nothing check.
            Dim handler As System.ComponentModel.PropertyChangedEventHandler = Me.PropertyChangedEvent
            If (Not (handler) Is Nothing) Then
                handler(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
            End If
        End Sub
    End Class

    ''' <summary>
    ''' The chosen constructor decides where the endpoint comes from: configuration by name,
    ''' configuration plus an overriding address, or a binding and address built in code.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThroughAttribute(), _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")> _
    Public Class SupportFxtnsClient
        Inherits System.ServiceModel.ClientBase(Of Caliber.PrisarixSupportService.SupportFxtns)
        Implements Caliber.PrisarixSupportService.SupportFxtns

        Public Sub New()
            MyBase.New()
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

        Public Function GetData(ByVal value As Integer) As String Implements Caliber.PrisarixSupportService.SupportFxtns.GetData
            Return MyBase.Channel.GetData(value)
        End Function

        Public Function GetDataUsingDataContract(ByVal composite As Caliber.PrisarixSupportService.CompositeType) As Caliber.PrisarixSupportService.CompositeType Implements Caliber.PrisarixSupportService.SupportFxtns.GetDataUsingDataContract
            Return MyBase.Channel.GetDataUsingDataContract(composite)
        End Function

        ''' <summary>
        ''' ermsg comes back through ByRef and replaces the caller's value after the call. Faults
        ''' and transport errors are thrown as exceptions, not reported through the Boolean.
        ''' </summary>
        Public Function UpdateSupportUser(ByVal hsh As String, ByVal customerid As Integer, ByVal calrefid As Integer, ByVal badmin As Boolean, ByVal supportuser As Boolean, ByVal email As String, ByVal name As String, ByVal phone As String, ByVal binactive As Boolean, ByRef ermsg As String) As Boolean Implements Caliber.PrisarixSupportService.SupportFxtns.UpdateSupportUser
            Return MyBase.Channel.UpdateSupportUser(hsh, customerid, calrefid, badmin, supportuser, email, name, phone, binactive, ermsg)
        End Function
    End Class

End Namespace
