' Data contracts for a WCF service: FileMapping describes one file's print options,
' OrderStatusResponse reports one order's status, and OrderBulkStatusResponse and
' CertMailBulkReceiptNumbersResponse carry arrays of order numbers with per-order results. Each
' class serializes under the WcfSmartConnect data contract namespace, keeps unrecognised incoming
' members in ExtensionData so they go back out on a round trip, and raises PropertyChanged from
' each data member setter only when the stored value changes. Value-typed members are compared
' with Equals, while strings and arrays are compared by reference, so assigning an equal but
' separate instance still raises the event.
Option Strict On
Option Explicit On


Namespace WCF_Client.SmartConnectRepublic
    
    ''' <summary>
    ''' The Name and Namespace in DataContractAttribute fix the element names on the wire
    ''' independently of the class name; Serializable also allows formatter-based serialization, and
    ''' DebuggerStepThrough makes the debugger step over these members.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
     System.Runtime.Serialization.DataContractAttribute(Name:="FileMapping", [Namespace]:="http://schemas.datacontract.org/2004/07/WcfSmartConnect"),  _
     System.SerializableAttribute()>  _
    Public Class FileMapping
        Inherits Object
        Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged
        
        ''' <summary>
        ''' Holds members found in incoming data that this contract does not declare; NonSerialized
        ''' keeps it out of formatter-based serialization, while data contract serialization reaches
        ''' it through the ExtensionData property.
        ''' </summary>
        <System.NonSerialized()>  _
        Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject
        
        ''' <summary>
        ''' Nullable, so a Color element missing from the data leaves Nothing rather than False.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private ColorField As System.Nullable(Of Boolean)
        
        ''' <summary>
        ''' Same three states as Color: Nothing, True or False.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private DuplexField As System.Nullable(Of Boolean)
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private FileNameField As String
        
        ''' <summary>
        ''' Plain Boolean, unlike Color and Duplex, so an absent Letter element cannot be told apart
        ''' from an explicit False.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private LetterField As Boolean
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private PaperColorField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private SDIField As String
        
        ''' <summary>
        ''' Browsable(False) hides this from property grids; unlike the data members, its setter
        ''' stores the value unconditionally and raises no PropertyChanged.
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
        ''' DataMember has no Name argument here, so the wire name is the property name and renaming
        ''' Color changes the element the service reads. Nullable Equals treats two Nothing values
        ''' as equal, so setting Nothing over Nothing raises no event, while Nothing to False does.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property Color() As System.Nullable(Of Boolean)
            Get
                Return Me.ColorField
            End Get
            Set
                If (Me.ColorField.Equals(value) = false) Then
                    Me.ColorField = value
                    Me.RaisePropertyChanged("Color")
                End If
            End Set
        End Property
        
        ''' <summary>
        ''' Same rules as Color: renaming changes the wire name, and the change check compares the
        ''' nullable values.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property Duplex() As System.Nullable(Of Boolean)
            Get
                Return Me.DuplexField
            End Get
            Set
                If (Me.DuplexField.Equals(value) = false) Then
                    Me.DuplexField = value
                    Me.RaisePropertyChanged("Duplex")
                End If
            End Set
        End Property
        
        ''' <summary>
        ''' ReferenceEquals compares string instances, not text: assigning a new string with the
        ''' same characters still raises PropertyChanged, and only the identical instance, or
        ''' Nothing over Nothing, is skipped.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property FileName() As String
            Get
                Return Me.FileNameField
            End Get
            Set
                If (Object.ReferenceEquals(Me.FileNameField, value) = false) Then
                    Me.FileNameField = value
                    Me.RaisePropertyChanged("FileName")
                End If
            End Set
        End Property
        
        ''' <summary>
        ''' Boolean.Equals compares values, so setting False on a fresh instance, where the field is
        ''' already False, raises no event.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property Letter() As Boolean
            Get
                Return Me.LetterField
            End Get
            Set
                If (Me.LetterField.Equals(value) = false) Then
                    Me.LetterField = value
                    Me.RaisePropertyChanged("Letter")
                End If
            End Set
        End Property
        
        ''' <summary>
        ''' Compared by reference like FileName; Nothing when the element is absent.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property PaperColor() As String
            Get
                Return Me.PaperColorField
            End Get
            Set
                If (Object.ReferenceEquals(Me.PaperColorField, value) = false) Then
                    Me.PaperColorField = value
                    Me.RaisePropertyChanged("PaperColor")
                End If
            End Set
        End Property
        
        ''' <summary>
        ''' Compared by reference like FileName; the property name doubles as the wire element name.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property SDI() As String
            Get
                Return Me.SDIField
            End Get
            Set
                If (Object.ReferenceEquals(Me.SDIField, value) = false) Then
                    Me.SDIField = value
                    Me.RaisePropertyChanged("SDI")
                End If
            End Set
        End Property
        
        ''' <summary>
        ''' Raised with the property name after a data member setter stores a changed value;
        ''' ExtensionData never raises it.
        ''' </summary>
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        ''' <summary>
        ''' RaiseEvent does nothing when no handler is attached, so setters need no Nothing check;
        ''' the name passed must match the property name exactly for bound listeners to refresh the
        ''' right member.
        ''' </summary>
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class
    
    ''' <summary>
    ''' Reply for a single order's status, with the same serialization and change rules as
    ''' FileMapping under its own contract Name.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
     System.Runtime.Serialization.DataContractAttribute(Name:="OrderStatusResponse", [Namespace]:="http://schemas.datacontract.org/2004/07/WcfSmartConnect"),  _
     System.SerializableAttribute()>  _
    Public Class OrderStatusResponse
        Inherits Object
        Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged
        
        ''' <summary>
        ''' Same role as in FileMapping: keeps undeclared incoming members for the next send.
        ''' </summary>
        <System.NonSerialized()>  _
        Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private OrderNumberField As String
        
        ''' <summary>
        ''' String members default to Nothing when their element is absent from the reply.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private PasswordField As String
        
        ''' <summary>
        ''' Integer defaults to 0 when absent, so a missing ReturnCode reads the same as an explicit
        ''' 0.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private ReturnCodeField As Integer
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private ReturnMessageField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private SoftwareKeyField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private StatusField As String
        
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
                If (Object.ReferenceEquals(Me.OrderNumberField, value) = false) Then
                    Me.OrderNumberField = value
                    Me.RaisePropertyChanged("OrderNumber")
                End If
            End Set
        End Property
        
        ''' <summary>
        ''' Reference comparison: even the same text in a new string instance raises Password.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property Password() As String
            Get
                Return Me.PasswordField
            End Get
            Set
                If (Object.ReferenceEquals(Me.PasswordField, value) = false) Then
                    Me.PasswordField = value
                    Me.RaisePropertyChanged("Password")
                End If
            End Set
        End Property
        
        ''' <summary>
        ''' Integer.Equals compares values: assigning the current code again raises nothing, any
        ''' different number raises ReturnCode.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property ReturnCode() As Integer
            Get
                Return Me.ReturnCodeField
            End Get
            Set
                If (Me.ReturnCodeField.Equals(value) = false) Then
                    Me.ReturnCodeField = value
                    Me.RaisePropertyChanged("ReturnCode")
                End If
            End Set
        End Property
        
        ''' <summary>
        ''' Nothing when the reply carries no message element.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property ReturnMessage() As String
            Get
                Return Me.ReturnMessageField
            End Get
            Set
                If (Object.ReferenceEquals(Me.ReturnMessageField, value) = false) Then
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
                If (Object.ReferenceEquals(Me.SoftwareKeyField, value) = false) Then
                    Me.SoftwareKeyField = value
                    Me.RaisePropertyChanged("SoftwareKey")
                End If
            End Set
        End Property
        
        ''' <summary>
        ''' Compared by reference, so assigning a freshly deserialized status with identical text to
        ''' an existing instance still counts as a change.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property Status() As String
            Get
                Return Me.StatusField
            End Get
            Set
                If (Object.ReferenceEquals(Me.StatusField, value) = false) Then
                    Me.StatusField = value
                    Me.RaisePropertyChanged("Status")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property UserID() As String
            Get
                Return Me.UserIDField
            End Get
            Set
                If (Object.ReferenceEquals(Me.UserIDField, value) = false) Then
                    Me.UserIDField = value
                    Me.RaisePropertyChanged("UserID")
                End If
            End Set
        End Property
        
        ''' <summary>
        ''' Listeners attached here see changes to this response's own members only.
        ''' </summary>
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class
    
    ''' <summary>
    ''' Bulk status reply: OrderNumbers lists order numbers and Orders holds Order entries; each
    ''' Order carries its own OrderNumber, so a result can be identified without relying on its
    ''' array position.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
     System.Runtime.Serialization.DataContractAttribute(Name:="OrderBulkStatusResponse", [Namespace]:="http://schemas.datacontract.org/2004/07/WcfSmartConnect"),  _
     System.SerializableAttribute()>  _
    Public Class OrderBulkStatusResponse
        Inherits Object
        Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged
        
        <System.NonSerialized()>  _
        Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject
        
        ''' <summary>
        ''' Arrays default to Nothing, not empty, when the element is absent, so code iterating them
        ''' needs a Nothing check.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private OrderNumbersField() As String
        
        ''' <summary>
        ''' Element type is Order, declared further down in this namespace.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private OrdersField() As Order
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private PasswordField As String
        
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
        
        ''' <summary>
        ''' Arrays are compared by reference: changing elements inside the current array raises no
        ''' event, whereas assigning a new array raises OrderNumbers even with identical contents.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property OrderNumbers() As String()
            Get
                Return Me.OrderNumbersField
            End Get
            Set
                If (Object.ReferenceEquals(Me.OrderNumbersField, value) = false) Then
                    Me.OrderNumbersField = value
                    Me.RaisePropertyChanged("OrderNumbers")
                End If
            End Set
        End Property
        
        ''' <summary>
        ''' Same reference rule as OrderNumbers; edits made through an element's own setters raise
        ''' that Order's PropertyChanged, not this one.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property Orders() As Order()
            Get
                Return Me.OrdersField
            End Get
            Set
                If (Object.ReferenceEquals(Me.OrdersField, value) = false) Then
                    Me.OrdersField = value
                    Me.RaisePropertyChanged("Orders")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property Password() As String
            Get
                Return Me.PasswordField
            End Get
            Set
                If (Object.ReferenceEquals(Me.PasswordField, value) = false) Then
                    Me.PasswordField = value
                    Me.RaisePropertyChanged("Password")
                End If
            End Set
        End Property
        
        ''' <summary>
        ''' Value comparison as in OrderStatusResponse; 0 both when absent and when explicitly sent.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property ReturnCode() As Integer
            Get
                Return Me.ReturnCodeField
            End Get
            Set
                If (Me.ReturnCodeField.Equals(value) = false) Then
                    Me.ReturnCodeField = value
                    Me.RaisePropertyChanged("ReturnCode")
                End If
            End Set
        End Property
        
        ''' <summary>
        ''' Nothing when the reply carries no message element.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property ReturnMessage() As String
            Get
                Return Me.ReturnMessageField
            End Get
            Set
                If (Object.ReferenceEquals(Me.ReturnMessageField, value) = false) Then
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
                If (Object.ReferenceEquals(Me.SoftwareKeyField, value) = false) Then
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
                If (Object.ReferenceEquals(Me.UserIDField, value) = false) Then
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
    ''' Element type of OrderBulkStatusResponse.Orders, pairing an order number with its status text
    ''' under its own contract Name.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
     System.Runtime.Serialization.DataContractAttribute(Name:="Order", [Namespace]:="http://schemas.datacontract.org/2004/07/WcfSmartConnect"),  _
     System.SerializableAttribute()>  _
    Public Class Order
        Inherits Object
        Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged
        
        ''' <summary>
        ''' Keeps undeclared members of each order element so they survive a round trip.
        ''' </summary>
        <System.NonSerialized()>  _
        Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private OrderNumberField As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private StatusField As String
        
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
        ''' Compared by reference as elsewhere; both members of Order default to Nothing if missing
        ''' from the data.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property OrderNumber() As String
            Get
                Return Me.OrderNumberField
            End Get
            Set
                If (Object.ReferenceEquals(Me.OrderNumberField, value) = false) Then
                    Me.OrderNumberField = value
                    Me.RaisePropertyChanged("OrderNumber")
                End If
            End Set
        End Property
        
        ''' <summary>
        ''' A new string instance with the same text still raises Status.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property Status() As String
            Get
                Return Me.StatusField
            End Get
            Set
                If (Object.ReferenceEquals(Me.StatusField, value) = false) Then
                    Me.StatusField = value
                    Me.RaisePropertyChanged("Status")
                End If
            End Set
        End Property
        
        ''' <summary>
        ''' Raised only for this order's own members, independently of the response that contains
        ''' it.
        ''' </summary>
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class
    
    ''' <summary>
    ''' Bulk certified-mail receipt reply, shaped like OrderBulkStatusResponse but with
    ''' ReceiptNumbers in place of Orders.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
     System.Runtime.Serialization.DataContractAttribute(Name:="CertMailBulkReceiptNumbersResponse", [Namespace]:="http://schemas.datacontract.org/2004/07/WcfSmartConnect"),  _
     System.SerializableAttribute()>  _
    Public Class CertMailBulkReceiptNumbersResponse
        Inherits Object
        Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged
        
        <System.NonSerialized()>  _
        Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject
        
        ''' <summary>
        ''' Nothing, not an empty array, when the element is absent.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private OrderNumbersField() As String
        
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private PasswordField As String
        
        ''' <summary>
        ''' Holds the per-order receipt entries; Nothing if the element is absent.
        ''' </summary>
        <System.Runtime.Serialization.OptionalFieldAttribute()>  _
        Private ReceiptNumbersField() As CertMailBulkReceiptNumbers
        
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
        
        ''' <summary>
        ''' Reference comparison: only assigning a different array raises OrderNumbers.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property OrderNumbers() As String()
            Get
                Return Me.OrderNumbersField
            End Get
            Set
                If (Object.ReferenceEquals(Me.OrderNumbersField, value) = false) Then
                    Me.OrderNumbersField = value
                    Me.RaisePropertyChanged("OrderNumbers")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property Password() As String
            Get
                Return Me.PasswordField
            End Get
            Set
                If (Object.ReferenceEquals(Me.PasswordField, value) = false) Then
                    Me.PasswordField = value
                    Me.RaisePropertyChanged("Password")
                End If
            End Set
        End Property
        
        ''' <summary>
        ''' Reference comparison: assign a new array to publish a change, since filling the existing
        ''' array raises nothing here.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property ReceiptNumbers() As CertMailBulkReceiptNumbers()
            Get
                Return Me.ReceiptNumbersField
            End Get
            Set
                If (Object.ReferenceEquals(Me.ReceiptNumbersField, value) = false) Then
                    Me.ReceiptNumbersField = value
                    Me.RaisePropertyChanged("ReceiptNumbers")
                End If
            End Set
        End Property
        
        ''' <summary>
        ''' 0 both when absent and when explicitly sent, compared by value.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property ReturnCode() As Integer
            Get
                Return Me.ReturnCodeField
            End Get
            Set
                If (Me.ReturnCodeField.Equals(value) = false) Then
                    Me.ReturnCodeField = value
                    Me.RaisePropertyChanged("ReturnCode")
                End If
            End Set
        End Property
        
        ''' <summary>
        ''' Nothing when the reply carries no message element.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property ReturnMessage() As String
            Get
                Return Me.ReturnMessageField
            End Get
            Set
                If (Object.ReferenceEquals(Me.ReturnMessageField, value) = false) Then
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
                If (Object.ReferenceEquals(Me.SoftwareKeyField, value) = false) Then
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
                If (Object.ReferenceEquals(Me.UserIDField, value) = false) Then
                    Me.UserIDField = value
                    Me.RaisePropertyChanged("UserID")
                End If
            End Set
        End Property
        
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        ''' <summary>
        ''' Each class declares its own copy of this helper, so a listener attached to a response is
        ''' not told about changes inside the elements of its arrays.
        ''' </summary>
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class
    
End Namespace
