' Defines five serializable data contracts for exchanging certified-mail receipt and tracking data
' with a remote service: a bulk receipt record, a single receipt record, a receipt-numbers
' response, a tracking-details response and a single tracking event. The two response types carry
' UserID, Password, SoftwareKey, an integer ReturnCode and a ReturnMessage. They also carry arrays
' of the record types, so a reader checks the code and message and then walks ReceiptNumbers or
' TrackingInfo. Every class keeps its values in private fields behind properties, and each data
' property's setter raises PropertyChanged only when its comparison finds a difference. Each class
' also keeps unrecognised incoming members in ExtensionData, so they survive a read, change and
' resend through DataContractSerializer.
Imports System.Runtime.Serialization

Namespace WCF_Client.SmartConnectRepublic
    
    ''' <summary>
    ''' One bulk receipt record made of eleven strings: account, two name lines, two address lines,
    ''' city, state, zip, order, receipt number and tracking status. Its members match
    ''' CertMailReceiptNumbers one for one, but the contract Name differs, so the serializer treats
    ''' them as distinct types and neither can stand in for the other in a message. The Name and
    ''' Namespace in the DataContract attribute, not the VB class name, are what the wire format
    ''' uses. The class can be renamed locally only if these two stay unchanged.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
     System.Runtime.Serialization.DataContractAttribute(Name:="CertMailBulkReceiptNumbers", [Namespace]:="http://schemas.datacontract.org/2004/07/WcfSmartConnect"),  _
     System.SerializableAttribute()>  _
    Public Class CertMailBulkReceiptNumbers
        Inherits Object
        Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged
        
        ''' <summary>
        ''' Holds members of an incoming message that this contract does not declare.
        ''' DataContractSerializer fills it on read and writes it back on send through
        ''' IExtensibleDataObject. NonSerialized keeps it out of the SerializableAttribute formatter
        ''' path, so only the data contract path carries it.
        ''' </summary>
        <System.NonSerializedAttribute()>  _
        Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject
        
        ''' <summary>
        ''' OptionalField lets the SerializableAttribute formatter path read a stream that lacks
        ''' this field, leaving it Nothing instead of failing. The data contract path is governed by
        ''' the DataMember attribute on the matching property instead.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private AccountNumberField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private Address1Field As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private Address2Field As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private CityField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private Name1Field As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private Name2Field As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private OrderField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private StateField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private TrackingStatusField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private USPSReceiptNumberField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private ZipField As String
        
        ''' <summary>
        ''' Browsable(false) hides this member from property grids. Unlike the data properties
        ''' below, its setter replaces the stored object without any comparison and without raising
        ''' PropertyChanged.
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
        ''' DataMember with no arguments names the element after the property and does not make it
        ''' required. Members are ordered alphabetically by name, which is the order they are listed
        ''' in here. A message without an AccountNumber element leaves the field Nothing rather than
        ''' causing an error.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property AccountNumber() As String
            Get
                Return Me.AccountNumberField
            End Get
            Set
                ' ReferenceEquals compares object identity, not text. Assigning a separate String
                ' instance with the same characters, such as "1234" built at run time while the
                ' field holds another "1234", counts as a change and raises the event. Assigning
                ' the very same instance, or Nothing over Nothing, does not. Handlers must
                ' therefore tolerate notifications where the text is unchanged.
                If (Object.ReferenceEquals(Me.AccountNumberField, value) <> true) Then
                    Me.AccountNumberField = value
                    ' The field is written before the event is raised, so a handler that reads
                    ' AccountNumber inside the notification already sees the new value.
                    Me.RaisePropertyChanged("AccountNumber")
                End If
            End Set
        End Property
        
        ''' <summary>
        ''' When DataContractSerializer reads a message, it assigns these properties through their
        ''' setters, so the comparison and event run during reading as well. A freshly read object
        ''' has no handlers attached yet, so nothing listens at that point.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property Address1() As String
            Get
                Return Me.Address1Field
            End Get
            Set
                If (Object.ReferenceEquals(Me.Address1Field, value) <> true) Then
                    Me.Address1Field = value
                    Me.RaisePropertyChanged("Address1")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property Address2() As String
            Get
                Return Me.Address2Field
            End Get
            Set
                ' Nothing and an empty string are both accepted and stay distinct: the comparison
                ' treats them as different references, and the serializer writes Nothing as a nil
                ' element but an empty string as an empty element.
                If (Object.ReferenceEquals(Me.Address2Field, value) <> true) Then
                    Me.Address2Field = value
                    Me.RaisePropertyChanged("Address2")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property City() As String
            Get
                Return Me.CityField
            End Get
            Set
                If (Object.ReferenceEquals(Me.CityField, value) <> true) Then
                    Me.CityField = value
                    Me.RaisePropertyChanged("City")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property Name1() As String
            Get
                Return Me.Name1Field
            End Get
            Set
                If (Object.ReferenceEquals(Me.Name1Field, value) <> true) Then
                    Me.Name1Field = value
                    Me.RaisePropertyChanged("Name1")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property Name2() As String
            Get
                Return Me.Name2Field
            End Get
            Set
                If (Object.ReferenceEquals(Me.Name2Field, value) <> true) Then
                    Me.Name2Field = value
                    Me.RaisePropertyChanged("Name2")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property Order() As String
            Get
                Return Me.OrderField
            End Get
            Set
                ' Order is held as free text; nothing here checks its format, length or relation
                ' to any order number elsewhere.
                If (Object.ReferenceEquals(Me.OrderField, value) <> true) Then
                    Me.OrderField = value
                    Me.RaisePropertyChanged("Order")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property State() As String
            Get
                Return Me.StateField
            End Get
            Set
                If (Object.ReferenceEquals(Me.StateField, value) <> true) Then
                    Me.StateField = value
                    Me.RaisePropertyChanged("State")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property TrackingStatus() As String
            Get
                Return Me.TrackingStatusField
            End Get
            Set
                If (Object.ReferenceEquals(Me.TrackingStatusField, value) <> true) Then
                    Me.TrackingStatusField = value
                    Me.RaisePropertyChanged("TrackingStatus")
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
        Public Property Zip() As String
            Get
                Return Me.ZipField
            End Get
            Set
                ' Zip is kept as a String, so a value such as "02134" keeps its leading zero,
                ' where an Integer would become 2134. No format or length check is made.
                If (Object.ReferenceEquals(Me.ZipField, value) <> true) Then
                    Me.ZipField = value
                    Me.RaisePropertyChanged("Zip")
                End If
            End Set
        End Property
        
        ''' <summary>
        ''' In VB, RaiseEvent does nothing when no handler is attached, so setting a property on an
        ''' object nobody listens to only performs the comparison and assignment. Handlers run
        ''' synchronously on the thread that calls the setter, before the setter returns.
        ''' </summary>
        Public Event PropertyChanged(ByVal sender As Object, ByVal e As System.ComponentModel.PropertyChangedEventArgs) Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        ''' <summary>
        ''' Protected so that a derived class can raise notifications for its own properties. The
        ''' string passed must match the property name exactly, because listeners such as data
        ''' bindings match on that text.
        ''' </summary>
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class
    
    ''' <summary>
    ''' Top-level reply for a receipt-numbers request. It carries UserID, Password, SoftwareKey and
    ''' OrderNumber alongside ReturnCode, ReturnMessage and the array of CertMailReceiptNumbers
    ''' records. Nothing in this class ties any ReturnCode value to success or failure, and nothing
    ''' clears or fills ReceiptNumbers based on the code, so callers must decide that themselves.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
     System.Runtime.Serialization.DataContractAttribute(Name:="CertMailReceiptNumbersResponse", [Namespace]:="http://schemas.datacontract.org/2004/07/WcfSmartConnect"),  _
     System.SerializableAttribute()>  _
    Public Class CertMailReceiptNumbersResponse
        Inherits Object
        Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged
        
        <System.NonSerializedAttribute()>  _
        Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private OrderNumberField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private PasswordField As String
        
        ''' <summary>
        ''' The element type is CertMailReceiptNumbers, not CertMailBulkReceiptNumbers. If the
        ''' element is absent from the message, the field stays Nothing, so callers must test for
        ''' Nothing before looping. Length then gives the record count.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private ReceiptNumbersField() As CertMailReceiptNumbers
        
        ''' <summary>
        ''' An Integer defaults to 0, so after reading, an absent ReturnCode element cannot be told
        ''' apart from an explicit 0 sent by the service.
        ''' </summary>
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
        
        ''' <summary>
        ''' Password is held in an ordinary String field and written as a normal data member, so it
        ''' appears in every message this object is serialized into.
        ''' </summary>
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
        Public Property ReceiptNumbers() As CertMailReceiptNumbers()
            Get
                Return Me.ReceiptNumbersField
            End Get
            Set
                ' For arrays, ReferenceEquals means only assigning a different array object raises
                ' the event. Editing the current array in place, for example ReceiptNumbers(0) =
                ' other, changes the data with no notification.
                If (Object.ReferenceEquals(Me.ReceiptNumbersField, value) <> true) Then
                    Me.ReceiptNumbersField = value
                    Me.RaisePropertyChanged("ReceiptNumbers")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property ReturnCode() As Integer
            Get
                Return Me.ReturnCodeField
            End Get
            Set
                ' Integer.Equals compares by value, unlike the String setters. Setting ReturnCode
                ' to 5 when it already holds 5 raises nothing. On a fresh object, assigning 0
                ' raises nothing either, because the field already starts at 0.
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
        
        Public Event PropertyChanged(ByVal sender As Object, ByVal e As System.ComponentModel.PropertyChangedEventArgs) Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            ' Me is passed as the sender, so a single handler attached to several response objects
            ' can tell which one changed.
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class
    
    ''' <summary>
    ''' Single receipt record, used as the element type of
    ''' CertMailReceiptNumbersResponse.ReceiptNumbers. It has the same eleven string members as
    ''' CertMailBulkReceiptNumbers. The two share no base class or interface beyond those
    ''' implemented here, so moving data between them means copying each of the eleven properties
    ''' one by one, such as target.Zip = source.Zip.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
     System.Runtime.Serialization.DataContractAttribute(Name:="CertMailReceiptNumbers", [Namespace]:="http://schemas.datacontract.org/2004/07/WcfSmartConnect"),  _
     System.SerializableAttribute()>  _
    Public Class CertMailReceiptNumbers
        Inherits Object
        Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged
        
        ''' <summary>
        ''' Unknown members are kept per instance only. Copying the named properties into a new
        ''' object does not carry this field across, so members received with the original are lost
        ''' when the copy is sent.
        ''' </summary>
        <System.NonSerializedAttribute()>  _
        Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private AccountNumberField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private Address1Field As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private Address2Field As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private CityField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private Name1Field As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private Name2Field As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private OrderField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private StateField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private TrackingStatusField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private USPSReceiptNumberField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private ZipField As String
        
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
                ' Same identity rule as the other String setters: a different instance with equal
                ' text raises PropertyChanged, and Nothing over Nothing does not.
                If (Object.ReferenceEquals(Me.AccountNumberField, value) <> true) Then
                    Me.AccountNumberField = value
                    Me.RaisePropertyChanged("AccountNumber")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property Address1() As String
            Get
                Return Me.Address1Field
            End Get
            Set
                If (Object.ReferenceEquals(Me.Address1Field, value) <> true) Then
                    Me.Address1Field = value
                    Me.RaisePropertyChanged("Address1")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property Address2() As String
            Get
                Return Me.Address2Field
            End Get
            Set
                If (Object.ReferenceEquals(Me.Address2Field, value) <> true) Then
                    Me.Address2Field = value
                    Me.RaisePropertyChanged("Address2")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property City() As String
            Get
                Return Me.CityField
            End Get
            Set
                If (Object.ReferenceEquals(Me.CityField, value) <> true) Then
                    Me.CityField = value
                    Me.RaisePropertyChanged("City")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property Name1() As String
            Get
                Return Me.Name1Field
            End Get
            Set
                If (Object.ReferenceEquals(Me.Name1Field, value) <> true) Then
                    Me.Name1Field = value
                    Me.RaisePropertyChanged("Name1")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property Name2() As String
            Get
                Return Me.Name2Field
            End Get
            Set
                If (Object.ReferenceEquals(Me.Name2Field, value) <> true) Then
                    Me.Name2Field = value
                    Me.RaisePropertyChanged("Name2")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property Order() As String
            Get
                Return Me.OrderField
            End Get
            Set
                ' Order is a String here as well, so comparing it with a numeric order elsewhere
                ' needs an explicit conversion; nothing in this class performs one.
                If (Object.ReferenceEquals(Me.OrderField, value) <> true) Then
                    Me.OrderField = value
                    Me.RaisePropertyChanged("Order")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property State() As String
            Get
                Return Me.StateField
            End Get
            Set
                If (Object.ReferenceEquals(Me.StateField, value) <> true) Then
                    Me.StateField = value
                    Me.RaisePropertyChanged("State")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property TrackingStatus() As String
            Get
                Return Me.TrackingStatusField
            End Get
            Set
                If (Object.ReferenceEquals(Me.TrackingStatusField, value) <> true) Then
                    Me.TrackingStatusField = value
                    Me.RaisePropertyChanged("TrackingStatus")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property USPSReceiptNumber() As String
            Get
                Return Me.USPSReceiptNumberField
            End Get
            Set
                ' The receipt number is stored as received, with no trimming, format or
                ' check-digit validation. Leading zeros and spaces are kept exactly.
                If (Object.ReferenceEquals(Me.USPSReceiptNumberField, value) <> true) Then
                    Me.USPSReceiptNumberField = value
                    Me.RaisePropertyChanged("USPSReceiptNumber")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property Zip() As String
            Get
                Return Me.ZipField
            End Get
            Set
                If (Object.ReferenceEquals(Me.ZipField, value) <> true) Then
                    Me.ZipField = value
                    Me.RaisePropertyChanged("Zip")
                End If
            End Set
        End Property
        
        Public Event PropertyChanged(ByVal sender As Object, ByVal e As System.ComponentModel.PropertyChangedEventArgs) Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class
    
    ''' <summary>
    ''' Reply for a tracking-details request. It carries the same credential, ReturnCode and
    ''' ReturnMessage members as the receipt-numbers reply, plus one USPSReceiptNumber and an array
    ''' of tracking events. CertMailTrackingInfo has no receipt number of its own, so each event
    ''' belongs to the receipt number on the response that contains it. Splitting the array from its
    ''' response loses that link.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
     System.Runtime.Serialization.DataContractAttribute(Name:="CertMailTrackingDetailsResponse", [Namespace]:="http://schemas.datacontract.org/2004/07/WcfSmartConnect"),  _
     System.SerializableAttribute()>  _
    Public Class CertMailTrackingDetailsResponse
        Inherits Object
        Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged
        
        <System.NonSerializedAttribute()>  _
        Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private PasswordField As String
        
        ''' <summary>
        ''' Defaults to 0 like the other ReturnCode field, so a missing element reads as 0.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private ReturnCodeField As Integer
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private ReturnMessageField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private SoftwareKeyField As String
        
        ''' <summary>
        ''' Events keep the order in which they appear in the message. Nothing here sorts them by
        ''' EventDate or EventTime, and an absent element leaves the field Nothing rather than an
        ''' empty array.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private TrackingInfoField() As CertMailTrackingInfo
        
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
                ' Value comparison: assigning the code already stored raises no event, whatever
                ' that code is.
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
        Public Property TrackingInfo() As CertMailTrackingInfo()
            Get
                Return Me.TrackingInfoField
            End Get
            Set
                ' Only replacing the whole array raises the event. Changing an element's
                ' properties raises PropertyChanged on that element, not on this response.
                If (Object.ReferenceEquals(Me.TrackingInfoField, value) <> true) Then
                    Me.TrackingInfoField = value
                    Me.RaisePropertyChanged("TrackingInfo")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property USPSReceiptNumber() As String
            Get
                Return Me.USPSReceiptNumberField
            End Get
            Set
                ' Setting this does not touch TrackingInfo, so the two can be changed
                ' independently and may end up describing different receipts.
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
        
        Public Event PropertyChanged(ByVal sender As Object, ByVal e As System.ComponentModel.PropertyChangedEventArgs) Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class
    
    ''' <summary>
    ''' One tracking event, made of a date, a time, an event name and a scan facility, all held as
    ''' strings. No parsing happens here, so ordering events needs the strings converted first.
    ''' Compared as text, digits are ordered character by character, so "10" sorts before "9".
    ''' </summary>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
     System.Runtime.Serialization.DataContractAttribute(Name:="CertMailTrackingInfo", [Namespace]:="http://schemas.datacontract.org/2004/07/WcfSmartConnect"),  _
     System.SerializableAttribute()>  _
    Public Class CertMailTrackingInfo
        Inherits Object
        Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged
        
        <System.NonSerializedAttribute()>  _
        Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject
        
        ''' <summary>
        ''' The date arrives and is stored as plain text, in whatever format the service sends;
        ''' nothing here validates or converts it.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private EventDateField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private EventNameField As String
        
        ''' <summary>
        ''' Time is kept apart from EventDate, so building a full timestamp means combining and
        ''' parsing both strings.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private EventTimeField As String
        
        ''' <summary>
        ''' The facility is free text and may be Nothing when the message omits it.
        ''' </summary>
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
                ' The event name is stored as received, so code that branches on particular names
                ' depends on the exact text, including case and spacing.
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
        ''' Each event instance raises its own notifications. A handler on the enclosing response's
        ''' PropertyChanged does not hear changes made to individual events.
        ''' </summary>
        Public Event PropertyChanged(ByVal sender As Object, ByVal e As System.ComponentModel.PropertyChangedEventArgs) Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            ' The same event-raising pattern as in the other classes: sender is Me, and the
            ' property name is passed through unchanged.
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class
    
End Namespace
