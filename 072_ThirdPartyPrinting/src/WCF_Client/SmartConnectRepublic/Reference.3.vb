' These five WCF data contracts, all in the WcfSmartConnect schema namespace, define the shapes of
' values exchanged with a service: four reply records, plus CertMailBulkTrackingDetails, which
' serves as the element type of CertMailBulkTrackingDetailsResponse.TrackingDetails. Every class
' follows one pattern: a private backing field per value, a DataMember property over that field,
' an ExtensionData slot for unknown elements, and a PropertyChanged event raised through
' RaisePropertyChanged whenever a setter sees a new value. The data contract serializer fills an
' instance by calling these property setters, so each incoming member passes through the same
' change check as a caller's assignment. No class validates, converts or cross-checks its values;
' each holds exactly what the wire or the caller puts in it.
Option Strict On
Option Explicit On

Imports System
Imports System.ComponentModel
Imports System.Diagnostics
Imports System.Runtime.Serialization
Imports System.ServiceModel

Namespace WCF_Client.SmartConnectRepublic
    
    ''' <summary>
    ''' The DataContract Name and Namespace fix the XML element names, so renaming the class leaves
    ''' the wire format alone, but editing either attribute value stops matching the service's
    ''' messages. Serializable also allows field-based binary serialization, which is why every
    ''' backing field carries its own serialization attribute. DebuggerStepThrough makes the
    ''' debugger step over these accessors.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.Runtime.Serialization.DataContractAttribute(Name:="CertMailSignatureResponse", [Namespace]:="http://schemas.datacontract.org/2004/07/WcfSmartConnect"),  _
     System.SerializableAttribute()>  _
    Public Class CertMailSignatureResponse
        Inherits Object
        Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged
        
        ''' <summary>
        ''' This holds elements the serializer read but had no DataMember for, so writing the object
        ''' back out reproduces them. NonSerialized keeps it out of the field-based binary path, so
        ''' that path drops those unknown elements.
        ''' </summary>
        <System.NonSerializedAttribute()>  _
        Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject
        
        ''' <summary>
        ''' OptionalField lets a binary stream that lacks this field still deserialize, leaving the
        ''' field at its default (Nothing for strings and arrays). The same applies to every
        ''' OptionalField in this file.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private PasswordField As String
        
        ''' <summary>
        ''' An Integer defaults to 0, so if a reply omits ReturnCode, the property reads 0 and
        ''' cannot be told apart from a 0 that was actually sent.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private ReturnCodeField As Integer
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private ReturnMessageField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private SignaturePDFField() As Byte
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private SoftwareKeyField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private USPSReceiptNumberField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private UserIDField As String
        
        ''' <summary>
        ''' Browsable(false) hides this from property grids. Unlike the data properties, the setter
        ''' stores the value without raising PropertyChanged, so replacing the extension data
        ''' notifies no listener.
        ''' </summary>
        <Global.System.ComponentModel.BrowsableAttribute(false)>  _
        Public Property ExtensionData() As System.Runtime.Serialization.ExtensionDataObject Implements System.Runtime.Serialization.IExtensibleDataObject.ExtensionData
            Get
                Return Me.extensionDataField
            End Get
            Set
                Me.extensionDataField = value
            End Set
        End Property
        
        ''' <summary>
        ''' The value is stored and returned exactly as given, with no trimming, masking or length
        ''' check.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property Password() As String
            Get
                Return Me.PasswordField
            End Get
            Set
                ' ReferenceEquals compares string identity, not text. Assigning "abc" when the
                ' field holds a different "abc" instance built at run time counts as a change and
                ' raises the event. Assigning the same instance, or Nothing over Nothing, raises
                ' nothing. Every string and array setter in this file uses this check.
                If (Object.ReferenceEquals(Me.PasswordField, value) <> true) Then
                    Me.PasswordField = value
                    Me.RaisePropertyChanged("Password")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property ReturnCode() As Integer
            Get
                Return Me.ReturnCodeField
            End Get
            Set
                ' Value types are compared with Equals, so the check is by value: setting 5 over 5
                ' is silent, while setting 5 over the default 0 raises "ReturnCode" once.
                If (Me.ReturnCodeField.Equals(value) <> true) Then
                    Me.ReturnCodeField = value
                    ' The string passed must match the property name exactly, because binding
                    ' clients look the property up by this text. Renaming the property without
                    ' updating the string leaves listeners watching a name that no longer exists.
                    Me.RaisePropertyChanged("ReturnCode")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property ReturnMessage() As String
            Get
                Return Me.ReturnMessageField
            End Get
            Set
                If (Object.ReferenceEquals(Me.ReturnMessageField, value) <> true) Then
                    Me.ReturnMessageField = value
                    Me.RaisePropertyChanged("ReturnMessage")
                End If
            End Set
        End Property
        
        ''' <summary>
        ''' The getter returns the stored array itself, not a copy. A caller that edits its elements
        ''' changes this object without any PropertyChanged. Because of the identity check in the
        ''' setter, only a different array instance raises the event, even when it holds identical
        ''' bytes.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property SignaturePDF() As Byte()
            Get
                Return Me.SignaturePDFField
            End Get
            Set
                If (Object.ReferenceEquals(Me.SignaturePDFField, value) <> true) Then
                    Me.SignaturePDFField = value
                    Me.RaisePropertyChanged("SignaturePDF")
                End If
            End Set
        End Property
        
        ''' <summary>
        ''' This string and the Password and UserID strings travel with the reply as plain
        ''' DataMembers; nothing here relates them to each other.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property SoftwareKey() As String
            Get
                Return Me.SoftwareKeyField
            End Get
            Set
                If (Object.ReferenceEquals(Me.SoftwareKeyField, value) <> true) Then
                    Me.SoftwareKeyField = value
                    Me.RaisePropertyChanged("SoftwareKey")
                End If
            End Set
        End Property
        
        ''' <summary>
        ''' This string is passed through unchanged; it has no format check or length limit here.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property USPSReceiptNumber() As String
            Get
                Return Me.USPSReceiptNumberField
            End Get
            Set
                If (Object.ReferenceEquals(Me.USPSReceiptNumberField, value) <> true) Then
                    Me.USPSReceiptNumberField = value
                    Me.RaisePropertyChanged("USPSReceiptNumber")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property UserID() As String
            Get
                Return Me.UserIDField
            End Get
            Set
                If (Object.ReferenceEquals(Me.UserIDField, value) <> true) Then
                    Me.UserIDField = value
                    Me.RaisePropertyChanged("UserID")
                End If
            End Set
        End Property
        
        ''' <summary>
        ''' In Visual Basic, RaiseEvent with no subscribers does nothing, so setters called during
        ''' deserialization, before any handler is attached, raise no error.
        ''' </summary>
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        ''' <summary>
        ''' This is Protected so derived classes can raise it for their own members. It sends Me as
        ''' the sender and does not check that the name belongs to a real property.
        ''' </summary>
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class
    
    ''' <summary>
    ''' This class follows the same pattern as CertMailSignatureResponse but adds OrderNumber and a
    ''' TrackingDetails array instead of a byte payload. With no Order set on any DataMember, the
    ''' serializer writes the members in alphabetical order, which matches the field order here.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.Runtime.Serialization.DataContractAttribute(Name:="CertMailBulkTrackingDetailsResponse", [Namespace]:="http://schemas.datacontract.org/2004/07/WcfSmartConnect"),  _
     System.SerializableAttribute()>  _
    Public Class CertMailBulkTrackingDetailsResponse
        Inherits Object
        Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged
        
        <System.NonSerializedAttribute()>  _
        Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private OrderNumberField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private PasswordField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private ReturnCodeField As Integer
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private ReturnMessageField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private SoftwareKeyField As String
        
        ''' <summary>
        ''' This array is Nothing when the reply omits it. An empty array is a separate state, so
        ''' callers should test both Nothing and Length = 0 before indexing.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private TrackingDetailsField() As CertMailBulkTrackingDetails
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private UserIDField As String
        
        <Global.System.ComponentModel.BrowsableAttribute(false)>  _
        Public Property ExtensionData() As System.Runtime.Serialization.ExtensionDataObject Implements System.Runtime.Serialization.IExtensibleDataObject.ExtensionData
            Get
                Return Me.extensionDataField
            End Get
            Set
                Me.extensionDataField = value
            End Set
        End Property
        
        ''' <summary>
        ''' OrderNumber is a string in both this class and OrderResponse, and nothing here links the
        ''' two values.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property OrderNumber() As String
            Get
                Return Me.OrderNumberField
            End Get
            Set
                If (Object.ReferenceEquals(Me.OrderNumberField, value) <> true) Then
                    Me.OrderNumberField = value
                    Me.RaisePropertyChanged("OrderNumber")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property Password() As String
            Get
                Return Me.PasswordField
            End Get
            Set
                If (Object.ReferenceEquals(Me.PasswordField, value) <> true) Then
                    Me.PasswordField = value
                    Me.RaisePropertyChanged("Password")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property ReturnCode() As Integer
            Get
                Return Me.ReturnCodeField
            End Get
            Set
                ' This uses the same value comparison as the other ReturnCode setters: a repeated
                ' code raises no event.
                If (Me.ReturnCodeField.Equals(value) <> true) Then
                    Me.ReturnCodeField = value
                    Me.RaisePropertyChanged("ReturnCode")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property ReturnMessage() As String
            Get
                Return Me.ReturnMessageField
            End Get
            Set
                If (Object.ReferenceEquals(Me.ReturnMessageField, value) <> true) Then
                    Me.ReturnMessageField = value
                    Me.RaisePropertyChanged("ReturnMessage")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property SoftwareKey() As String
            Get
                Return Me.SoftwareKeyField
            End Get
            Set
                If (Object.ReferenceEquals(Me.SoftwareKeyField, value) <> true) Then
                    Me.SoftwareKeyField = value
                    Me.RaisePropertyChanged("SoftwareKey")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property TrackingDetails() As CertMailBulkTrackingDetails()
            Get
                Return Me.TrackingDetailsField
            End Get
            Set
                ' Only replacing the whole array raises "TrackingDetails". Changing a property on
                ' one element raises PropertyChanged on that element, not on this response, so a
                ' listener that needs both must also subscribe to each item.
                If (Object.ReferenceEquals(Me.TrackingDetailsField, value) <> true) Then
                    Me.TrackingDetailsField = value
                    Me.RaisePropertyChanged("TrackingDetails")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property UserID() As String
            Get
                Return Me.UserIDField
            End Get
            Set
                If (Object.ReferenceEquals(Me.UserIDField, value) <> true) Then
                    Me.UserIDField = value
                    Me.RaisePropertyChanged("UserID")
                End If
            End Set
        End Property
        
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class
    
    ''' <summary>
    ''' This class holds one tracking row: account, receipt number, event name, event date, event
    ''' time and scan facility, all as strings. It has no Password, SoftwareKey, UserID or
    ''' ReturnCode of its own; those live on the enclosing response.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.Runtime.Serialization.DataContractAttribute(Name:="CertMailBulkTrackingDetails", [Namespace]:="http://schemas.datacontract.org/2004/07/WcfSmartConnect"),  _
     System.SerializableAttribute()>  _
    Public Class CertMailBulkTrackingDetails
        Inherits Object
        Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged
        
        <System.NonSerializedAttribute()>  _
        Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private AccountNumberField As String
        
        ''' <summary>
        ''' The date and time are kept as two separate strings, exactly as received, with no
        ''' parsing. Sorting or comparing events therefore needs both strings parsed by the caller,
        ''' in whatever format the service sends.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private EventDateField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private EventNameField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private EventTimeField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private ReceiptNumberField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private ScanFacilityField As String
        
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
        Public Property AccountNumber() As String
            Get
                Return Me.AccountNumberField
            End Get
            Set
                ' The identity check applies here too: reassigning an equal but separate string
                ' raises "AccountNumber" again.
                If (Object.ReferenceEquals(Me.AccountNumberField, value) <> true) Then
                    Me.AccountNumberField = value
                    Me.RaisePropertyChanged("AccountNumber")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property EventDate() As String
            Get
                Return Me.EventDateField
            End Get
            Set
                If (Object.ReferenceEquals(Me.EventDateField, value) <> true) Then
                    Me.EventDateField = value
                    Me.RaisePropertyChanged("EventDate")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property EventName() As String
            Get
                Return Me.EventNameField
            End Get
            Set
                If (Object.ReferenceEquals(Me.EventNameField, value) <> true) Then
                    Me.EventNameField = value
                    Me.RaisePropertyChanged("EventName")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property EventTime() As String
            Get
                Return Me.EventTimeField
            End Get
            Set
                If (Object.ReferenceEquals(Me.EventTimeField, value) <> true) Then
                    Me.EventTimeField = value
                    Me.RaisePropertyChanged("EventTime")
                End If
            End Set
        End Property
        
        ''' <summary>
        ''' ReceiptNumber here is a plain string set per row; nothing ties it to the
        ''' USPSReceiptNumber members of the other responses.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property ReceiptNumber() As String
            Get
                Return Me.ReceiptNumberField
            End Get
            Set
                If (Object.ReferenceEquals(Me.ReceiptNumberField, value) <> true) Then
                    Me.ReceiptNumberField = value
                    Me.RaisePropertyChanged("ReceiptNumber")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property ScanFacility() As String
            Get
                Return Me.ScanFacilityField
            End Get
            Set
                If (Object.ReferenceEquals(Me.ScanFacilityField, value) <> true) Then
                    Me.ScanFacilityField = value
                    Me.RaisePropertyChanged("ScanFacility")
                End If
            End Set
        End Property
        
        ''' <summary>
        ''' Each element has its own PropertyChanged event, independent of the event on the response
        ''' that contains it.
        ''' </summary>
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class
    
    ''' <summary>
    ''' This class has the same members as CertMailSignatureResponse except that a Status string
    ''' replaces the SignaturePDF bytes.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.Runtime.Serialization.DataContractAttribute(Name:="CertMailDeliveryStatusResponse", [Namespace]:="http://schemas.datacontract.org/2004/07/WcfSmartConnect"),  _
     System.SerializableAttribute()>  _
    Public Class CertMailDeliveryStatusResponse
        Inherits Object
        Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged
        
        <System.NonSerializedAttribute()>  _
        Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private PasswordField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private ReturnCodeField As Integer
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private ReturnMessageField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private SoftwareKeyField As String
        
        ''' <summary>
        ''' Status is free text with no fixed set of values here. Comparisons against it are plain
        ''' string comparisons that the caller must make.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private StatusField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private USPSReceiptNumberField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private UserIDField As String
        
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
        Public Property Password() As String
            Get
                Return Me.PasswordField
            End Get
            Set
                If (Object.ReferenceEquals(Me.PasswordField, value) <> true) Then
                    Me.PasswordField = value
                    Me.RaisePropertyChanged("Password")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property ReturnCode() As Integer
            Get
                Return Me.ReturnCodeField
            End Get
            Set
                ' A ReturnCode left at its default 0 and then set to 0 raises no event; only a
                ' different number does.
                If (Me.ReturnCodeField.Equals(value) <> true) Then
                    Me.ReturnCodeField = value
                    Me.RaisePropertyChanged("ReturnCode")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property ReturnMessage() As String
            Get
                Return Me.ReturnMessageField
            End Get
            Set
                If (Object.ReferenceEquals(Me.ReturnMessageField, value) <> true) Then
                    Me.ReturnMessageField = value
                    Me.RaisePropertyChanged("ReturnMessage")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property SoftwareKey() As String
            Get
                Return Me.SoftwareKeyField
            End Get
            Set
                If (Object.ReferenceEquals(Me.SoftwareKeyField, value) <> true) Then
                    Me.SoftwareKeyField = value
                    Me.RaisePropertyChanged("SoftwareKey")
                End If
            End Set
        End Property
        
        ''' <summary>
        ''' Like the other strings, Status fires PropertyChanged when its reference changes, not
        ''' only when its text changes.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property Status() As String
            Get
                Return Me.StatusField
            End Get
            Set
                If (Object.ReferenceEquals(Me.StatusField, value) <> true) Then
                    Me.StatusField = value
                    Me.RaisePropertyChanged("Status")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property USPSReceiptNumber() As String
            Get
                Return Me.USPSReceiptNumberField
            End Get
            Set
                If (Object.ReferenceEquals(Me.USPSReceiptNumberField, value) <> true) Then
                    Me.USPSReceiptNumberField = value
                    Me.RaisePropertyChanged("USPSReceiptNumber")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property UserID() As String
            Get
                Return Me.UserIDField
            End Get
            Set
                If (Object.ReferenceEquals(Me.UserIDField, value) <> true) Then
                    Me.UserIDField = value
                    Me.RaisePropertyChanged("UserID")
                End If
            End Set
        End Property
        
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class
    
    ''' <summary>
    ''' OrderResponse is the only class here with a Boolean Result alongside ReturnCode and
    ''' ReturnMessage. The three are independent fields, and no code keeps them consistent with each
    ''' other.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.Runtime.Serialization.DataContractAttribute(Name:="OrderResponse", [Namespace]:="http://schemas.datacontract.org/2004/07/WcfSmartConnect"),  _
     System.SerializableAttribute()>  _
    Public Class OrderResponse
        Inherits Object
        Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged
        
        <System.NonSerializedAttribute()>  _
        Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private OrderNumberField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private PasswordField As String
        
        ''' <summary>
        ''' A Boolean defaults to False, so a reply that omits Result reads as False, the same as an
        ''' explicit False.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private ResultField As Boolean
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private ReturnCodeField As Integer
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private ReturnMessageField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private SoftwareKeyField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private UserIDField As String
        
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
        Public Property OrderNumber() As String
            Get
                Return Me.OrderNumberField
            End Get
            Set
                If (Object.ReferenceEquals(Me.OrderNumberField, value) <> true) Then
                    Me.OrderNumberField = value
                    Me.RaisePropertyChanged("OrderNumber")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property Password() As String
            Get
                Return Me.PasswordField
            End Get
            Set
                If (Object.ReferenceEquals(Me.PasswordField, value) <> true) Then
                    Me.PasswordField = value
                    Me.RaisePropertyChanged("Password")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property Result() As Boolean
            Get
                Return Me.ResultField
            End Get
            Set
                ' Boolean Equals compares by value: setting False on a fresh instance is silent,
                ' while setting True raises "Result" once.
                If (Me.ResultField.Equals(value) <> true) Then
                    Me.ResultField = value
                    Me.RaisePropertyChanged("Result")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property ReturnCode() As Integer
            Get
                Return Me.ReturnCodeField
            End Get
            Set
                If (Me.ReturnCodeField.Equals(value) <> true) Then
                    Me.ReturnCodeField = value
                    Me.RaisePropertyChanged("ReturnCode")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property ReturnMessage() As String
            Get
                Return Me.ReturnMessageField
            End Get
            Set
                If (Object.ReferenceEquals(Me.ReturnMessageField, value) <> true) Then
                    Me.ReturnMessageField = value
                    Me.RaisePropertyChanged("ReturnMessage")
                End If
            End Set
        End Property
        
        ''' <summary>
        ''' SoftwareKey is stored and returned unchanged, like the matching member on every other
        ''' response in this file.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property SoftwareKey() As String
            Get
                Return Me.SoftwareKeyField
            End Get
            Set
                If (Object.ReferenceEquals(Me.SoftwareKeyField, value) <> true) Then
                    Me.SoftwareKeyField = value
                    Me.RaisePropertyChanged("SoftwareKey")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property UserID() As String
            Get
                Return Me.UserIDField
            End Get
            Set
                ' This is the last data setter in the file, and it uses the same identity check:
                ' Nothing over Nothing raises nothing.
                If (Object.ReferenceEquals(Me.UserIDField, value) <> true) Then
                    Me.UserIDField = value
                    Me.RaisePropertyChanged("UserID")
                End If
            End Set
        End Property
        
        ''' <summary>
        ''' PropertyChanged is raised only from the data property setters, never from the
        ''' ExtensionData setter.
        ''' </summary>
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        ''' <summary>
        ''' This helper is identical in every class here, so a change to how notification is raised
        ''' has to be made in all five classes.
        ''' </summary>
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class
    
End Namespace
