' Defines the reply types a WCF client receives from a remote service for account, receipt and
' order operations. The first two classes are data contracts. They send every property write
' through an equality check and RaisePropertyChanged, so bound views see each real change, and
' they keep any unrecognised incoming elements in ExtensionData so those elements survive a round
' trip. The remaining four classes are message contracts. These are plain field bags: WCF fills
' their public fields from SOAP headers and hands over the single body part as a Stream. No state
' is shared between the classes, and no call order is imposed beyond reading the stream after the
' reply arrives.
Imports System.CodeDom.Compiler
Imports System.ComponentModel
Imports System.Runtime.Serialization
Imports System.ServiceModel

Namespace WCF_Client.SmartConnectRepublic
	
	''' <summary>
	''' Reply carrying an order's receipt as raw bytes, plus the credentials and status fields
	''' echoed back. The DataContract name and namespace must match the service's schema exactly, or
	''' the serializer will not map incoming elements to these members.
	''' </summary>
	<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
	 System.Diagnostics.DebuggerStepThroughAttribute(),  _
	 System.Serializable(),  _
	 System.Runtime.Serialization.DataContractAttribute(Name:="CertMailReceiptPDFResponse", [Namespace]:="http://schemas.datacontract.org/2004/07/WcfSmartConnect")>  _
	Public Class CertMailReceiptPDFResponse
		Inherits Object
		Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged
		
		''' <summary>
		''' Excluded from binary serialization by NonSerialized, so only the data contract
		''' serializer round-trips this value; a binary-serialized copy comes back with it as
		''' Nothing.
		''' </summary>
		<System.NonSerializedAttribute()>  _
		Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject
		
		''' <summary>
		''' OptionalField lets a binary-serialized stream that lacks this field still deserialize,
		''' leaving it at its default (Nothing for strings, 0 for integers).
		''' </summary>
		<System.Runtime.Serialization.OptionalFieldAttribute()>  _
		Private OrderNumberField As String
		
		<System.Runtime.Serialization.OptionalFieldAttribute()>  _
		Private PasswordField As String
		
		''' <summary>
		''' Holds the whole receipt in memory; an absent or empty element in the reply leaves this
		''' Nothing or zero-length, so callers should check both before writing a file.
		''' </summary>
		<System.Runtime.Serialization.OptionalFieldAttribute()>  _
		Private ReceiptPDFField() As Byte
		
		<System.Runtime.Serialization.OptionalFieldAttribute()>  _
		Private ReturnCodeField As Integer
		
		<System.Runtime.Serialization.OptionalFieldAttribute()>  _
		Private ReturnMessageField As String
		
		<System.Runtime.Serialization.OptionalFieldAttribute()>  _
		Private SoftwareKeyField As String
		
		<System.Runtime.Serialization.OptionalFieldAttribute()>  _
		Private UserIDField As String
		
		''' <summary>
		''' Unknown elements from a newer schema land here during deserialization and are written
		''' back out on serialization; clearing it drops them silently.
		''' </summary>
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
				' The check is by reference, not by text: assigning a different String instance
				' with the same characters still raises PropertyChanged, while reassigning the
				' same instance does not. Going from Nothing to a value, or back, always counts as
				' a change.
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
				' Same reference check as OrderNumber, so "abc" built at run time and a literal
				' "abc" count as different values here.
				If (Object.ReferenceEquals(Me.PasswordField, value) <> true) Then
					Me.PasswordField = value
					Me.RaisePropertyChanged("Password")
				End If
			End Set
		End Property
		
		<System.Runtime.Serialization.DataMemberAttribute()>  _
		Public Property ReceiptPDF() As Byte()
			Get
				Return Me.ReceiptPDFField
			End Get
			Set
				' Array comparison is also by reference, so changing bytes inside the existing
				' array raises no notification; only assigning a new array instance, or Nothing,
				' does.
				If (Object.ReferenceEquals(Me.ReceiptPDFField, value) <> true) Then
					Me.ReceiptPDFField = value
					Me.RaisePropertyChanged("ReceiptPDF")
				End If
			End Set
		End Property
		
		<System.Runtime.Serialization.DataMemberAttribute()>  _
		Public Property ReturnCode() As Integer
			Get
				Return Me.ReturnCodeField
			End Get
			Set
				' Integer uses value equality, so setting 0 on a fresh instance raises nothing
				' (the field already defaults to 0), while 0 to 5 raises one event and a second 5
				' raises none.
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
				' Change check by reference, like the other string properties.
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
				' Change check by reference, like the other string properties.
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
				' Change check by reference, like the other string properties.
				If (Object.ReferenceEquals(Me.UserIDField, value) <> true) Then
					Me.UserIDField = value
					Me.RaisePropertyChanged("UserID")
				End If
			End Set
		End Property
		
		''' <summary>
		''' Raised synchronously on whichever thread runs the setter, including the serializer's
		''' thread while a reply is being read, so UI handlers may need to marshal to their own
		''' thread.
		''' </summary>
		Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
		
		''' <summary>
		''' RaiseEvent does nothing when no handler is attached, so setters are cheap before
		''' binding. Being Protected, a derived class can announce its own properties through the
		''' same event.
		''' </summary>
		Protected Sub RaisePropertyChanged(ByVal propertyName As String)
			RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
		End Sub
	End Class
	
	''' <summary>
	''' Reply for an account query: the echoed credentials plus a return code and message, with no
	''' payload. It has the same notification and extension-data behaviour as
	''' CertMailReceiptPDFResponse, but in a separate contract name, so the two are not
	''' interchangeable on the wire.
	''' </summary>
	<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
	 System.Diagnostics.DebuggerStepThroughAttribute(),  _
	 System.Serializable(),  _
	 System.Runtime.Serialization.DataContractAttribute(Name:="AccountInfoResponse", [Namespace]:="http://schemas.datacontract.org/2004/07/WcfSmartConnect")>  _
	Public Class AccountInfoResponse
		Inherits Object
		Implements System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged
		
		''' <summary>
		''' Kept out of binary serialization, matching the receipt reply's handling of extension
		''' data.
		''' </summary>
		<System.NonSerializedAttribute()>  _
		Private extensionDataField As System.Runtime.Serialization.ExtensionDataObject
		
		''' <summary>
		''' OptionalField gives the binary formatter version tolerance for this and the following
		''' fields.
		''' </summary>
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
		
		''' <summary>
		''' Stores elements the current contract does not declare, so a client built against an
		''' older schema can pass them back unchanged.
		''' </summary>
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
				' Reference comparison: an equal string held in a new instance still triggers a
				' notification.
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
				' Value comparison on Integer: repeated writes of the same code raise a single
				' event in total.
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
				' Reference comparison, as with the other string members.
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
				' Reference comparison, as with the other string members.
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
				' Reference comparison, as with the other string members.
				If (Object.ReferenceEquals(Me.UserIDField, value) <> true) Then
					Me.UserIDField = value
					Me.RaisePropertyChanged("UserID")
				End If
			End Set
		End Property
		
		''' <summary>
		''' Event implementing INotifyPropertyChanged; each setter that detects a change raises it
		''' with the property's name.
		''' </summary>
		Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
		
		''' <summary>
		''' Passes the name through unchecked; a misspelt name still raises the event, but listeners
		''' matching on the real property name will ignore it.
		''' </summary>
		Protected Sub RaisePropertyChanged(ByVal propertyName As String)
			RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
		End Sub
	End Class
	
	''' <summary>
	''' Wrapped message contract: every field except File travels as a SOAP header, and File alone
	''' forms the wrapped body. Because a Stream body member must be the only body part, any extra
	''' data has to go in a new header field, not a second body member.
	''' </summary>
	<System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
	 System.Diagnostics.DebuggerStepThroughAttribute(),  _
	 System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced),  _
	 System.ServiceModel.MessageContractAttribute(IsWrapped:=true, WrapperName:="OrderFlexBillResponse", WrapperNamespace:="http://tempuri.org/")>  _
	Public Class OrderFlexBillResponse
		
		''' <summary>
		''' Header array of FileMapping entries; it is Nothing when the header is absent, so check
		''' it before iterating.
		''' </summary>
		<System.ServiceModel.MessageHeaderAttribute([Namespace]:="http://tempuri.org/")>  _
		Public FileMappings() As FileMapping
		
		''' <summary>
		''' A missing string header leaves its field Nothing rather than empty, so callers should
		''' test for both.
		''' </summary>
		<System.ServiceModel.MessageHeaderAttribute([Namespace]:="http://tempuri.org/")>  _
		Public OrderNumber As String
		
		<System.ServiceModel.MessageHeaderAttribute([Namespace]:="http://tempuri.org/")>  _
		Public Password As String
		
		''' <summary>
		''' Integer header: if the service omits it, the field stays 0, which cannot be told apart
		''' from an explicit 0 return code.
		''' </summary>
		<System.ServiceModel.MessageHeaderAttribute([Namespace]:="http://tempuri.org/")>  _
		Public ReturnCode As Integer
		
		<System.ServiceModel.MessageHeaderAttribute([Namespace]:="http://tempuri.org/")>  _
		Public ReturnMessage As String
		
		<System.ServiceModel.MessageHeaderAttribute([Namespace]:="http://tempuri.org/")>  _
		Public SoftwareKey As String
		
		<System.ServiceModel.MessageHeaderAttribute([Namespace]:="http://tempuri.org/")>  _
		Public UserID As String
		
		''' <summary>
		''' The Stream is handed to the caller, who reads it forward from the start and is
		''' responsible for closing it. Order:=0 fixes its position as the only body member.
		''' </summary>
		<System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="http://tempuri.org/", Order:=0)>  _
		Public File As System.IO.Stream
		
		''' <summary>
		''' Needed so WCF can create the instance and then fill each field from the incoming
		''' message.
		''' </summary>
		Public Sub New()
			MyBase.New
		End Sub
		
		''' <summary>
		''' Parameters follow the alphabetical field order with File last. Positional callers depend
		''' on that order, so adding a header field changes this signature.
		''' </summary>
		Public Sub New(ByVal FileMappings() As FileMapping, ByVal OrderNumber As String, ByVal Password As String, ByVal ReturnCode As Integer, ByVal ReturnMessage As String, ByVal SoftwareKey As String, ByVal UserID As String, ByVal File As System.IO.Stream)
			MyBase.New
			Me.FileMappings = FileMappings
			Me.OrderNumber = OrderNumber
			Me.Password = Password
			Me.ReturnCode = ReturnCode
			Me.ReturnMessage = ReturnMessage
			Me.SoftwareKey = SoftwareKey
			Me.UserID = UserID
			Me.File = File
		End Sub
	End Class
	
	''' <summary>
	''' Certified-mail order reply. Its fields are those of OrderMailingResponse plus one extra
	''' header, SendCopyFirstClass.
	''' </summary>
	<System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
	 System.Diagnostics.DebuggerStepThroughAttribute(),  _
	 System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced),  _
	 System.ServiceModel.MessageContractAttribute(IsWrapped:=true, WrapperName:="OrderCertMailResponse", WrapperNamespace:="http://tempuri.org/")>  _
	Public Class OrderCertMailResponse
		
		<System.ServiceModel.MessageHeaderAttribute([Namespace]:="http://tempuri.org/")>  _
		Public OrderNumber As String
		
		<System.ServiceModel.MessageHeaderAttribute([Namespace]:="http://tempuri.org/")>  _
		Public Password As String
		
		''' <summary>
		''' Nullable header: HasValue is False when the service leaves the header out, which is
		''' distinct from an explicit False.
		''' </summary>
		<System.ServiceModel.MessageHeaderAttribute([Namespace]:="http://tempuri.org/")>  _
		Public PrintDuplex As System.Nullable(Of Boolean)
		
		''' <summary>
		''' Nullable like PrintDuplex, so test HasValue before reading Value, or Value throws on an
		''' absent header.
		''' </summary>
		<System.ServiceModel.MessageHeaderAttribute([Namespace]:="http://tempuri.org/")>  _
		Public PrintInColor As System.Nullable(Of Boolean)
		
		''' <summary>
		''' The four return-address lines are separate string headers. Each one can be Nothing on
		''' its own, so a two-line address leaves ReturnAddress3 and ReturnAddress4 as Nothing.
		''' </summary>
		<System.ServiceModel.MessageHeaderAttribute([Namespace]:="http://tempuri.org/")>  _
		Public ReturnAddress1 As String
		
		<System.ServiceModel.MessageHeaderAttribute([Namespace]:="http://tempuri.org/")>  _
		Public ReturnAddress2 As String
		
		<System.ServiceModel.MessageHeaderAttribute([Namespace]:="http://tempuri.org/")>  _
		Public ReturnAddress3 As String
		
		<System.ServiceModel.MessageHeaderAttribute([Namespace]:="http://tempuri.org/")>  _
		Public ReturnAddress4 As String
		
		''' <summary>
		''' Non-nullable, so an omitted code reads as 0, unlike the nullable flags above.
		''' </summary>
		<System.ServiceModel.MessageHeaderAttribute([Namespace]:="http://tempuri.org/")>  _
		Public ReturnCode As Integer
		
		<System.ServiceModel.MessageHeaderAttribute([Namespace]:="http://tempuri.org/")>  _
		Public ReturnMessage As String
		
		''' <summary>
		''' The only header this reply has that OrderMailingResponse lacks; it is nullable, so
		''' absence stays visible.
		''' </summary>
		<System.ServiceModel.MessageHeaderAttribute([Namespace]:="http://tempuri.org/")>  _
		Public SendCopyFirstClass As System.Nullable(Of Boolean)
		
		<System.ServiceModel.MessageHeaderAttribute([Namespace]:="http://tempuri.org/")>  _
		Public SoftwareKey As String
		
		<System.ServiceModel.MessageHeaderAttribute([Namespace]:="http://tempuri.org/")>  _
		Public UserID As String
		
		''' <summary>
		''' Sole body member, read as a stream; the caller closes it once finished.
		''' </summary>
		<System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="http://tempuri.org/", Order:=0)>  _
		Public File As System.IO.Stream
		
		''' <summary>
		''' Parameterless constructor for WCF to instantiate the reply before it sets the fields.
		''' </summary>
		Public Sub New()
			MyBase.New
		End Sub
		
		''' <summary>
		''' Fourteen positional parameters in field order, with SendCopyFirstClass between
		''' ReturnMessage and SoftwareKey; swapping two adjacent nullable Boolean arguments still
		''' compiles, so check their order.
		''' </summary>
		Public Sub New(ByVal OrderNumber As String, ByVal Password As String, ByVal PrintDuplex As System.Nullable(Of Boolean), ByVal PrintInColor As System.Nullable(Of Boolean), ByVal ReturnAddress1 As String, ByVal ReturnAddress2 As String, ByVal ReturnAddress3 As String, ByVal ReturnAddress4 As String, ByVal ReturnCode As Integer, ByVal ReturnMessage As String, ByVal SendCopyFirstClass As System.Nullable(Of Boolean), ByVal SoftwareKey As String, ByVal UserID As String, ByVal File As System.IO.Stream)
			MyBase.New
			Me.OrderNumber = OrderNumber
			Me.Password = Password
			Me.PrintDuplex = PrintDuplex
			Me.PrintInColor = PrintInColor
			Me.ReturnAddress1 = ReturnAddress1
			Me.ReturnAddress2 = ReturnAddress2
			Me.ReturnAddress3 = ReturnAddress3
			Me.ReturnAddress4 = ReturnAddress4
			Me.ReturnCode = ReturnCode
			Me.ReturnMessage = ReturnMessage
			Me.SendCopyFirstClass = SendCopyFirstClass
			Me.SoftwareKey = SoftwareKey
			Me.UserID = UserID
			Me.File = File
		End Sub
	End Class
	
	''' <summary>
	''' General mailing order reply: order identity, print flags, return address and status headers,
	''' plus the file as the stream body.
	''' </summary>
	<System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
	 System.Diagnostics.DebuggerStepThroughAttribute(),  _
	 System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced),  _
	 System.ServiceModel.MessageContractAttribute(IsWrapped:=true, WrapperName:="OrderMailingResponse", WrapperNamespace:="http://tempuri.org/")>  _
	Public Class OrderMailingResponse
		
		<System.ServiceModel.MessageHeaderAttribute([Namespace]:="http://tempuri.org/")>  _
		Public OrderNumber As String
		
		<System.ServiceModel.MessageHeaderAttribute([Namespace]:="http://tempuri.org/")>  _
		Public Password As String
		
		''' <summary>
		''' Nullable flag; an absent header leaves HasValue False.
		''' </summary>
		<System.ServiceModel.MessageHeaderAttribute([Namespace]:="http://tempuri.org/")>  _
		Public PrintDuplex As System.Nullable(Of Boolean)
		
		<System.ServiceModel.MessageHeaderAttribute([Namespace]:="http://tempuri.org/")>  _
		Public PrintInColor As System.Nullable(Of Boolean)
		
		<System.ServiceModel.MessageHeaderAttribute([Namespace]:="http://tempuri.org/")>  _
		Public ReturnAddress1 As String
		
		<System.ServiceModel.MessageHeaderAttribute([Namespace]:="http://tempuri.org/")>  _
		Public ReturnAddress2 As String
		
		<System.ServiceModel.MessageHeaderAttribute([Namespace]:="http://tempuri.org/")>  _
		Public ReturnAddress3 As String
		
		<System.ServiceModel.MessageHeaderAttribute([Namespace]:="http://tempuri.org/")>  _
		Public ReturnAddress4 As String
		
		''' <summary>
		''' Plain Integer header; defaults to 0 when missing from the reply.
		''' </summary>
		<System.ServiceModel.MessageHeaderAttribute([Namespace]:="http://tempuri.org/")>  _
		Public ReturnCode As Integer
		
		<System.ServiceModel.MessageHeaderAttribute([Namespace]:="http://tempuri.org/")>  _
		Public ReturnMessage As String
		
		<System.ServiceModel.MessageHeaderAttribute([Namespace]:="http://tempuri.org/")>  _
		Public SoftwareKey As String
		
		<System.ServiceModel.MessageHeaderAttribute([Namespace]:="http://tempuri.org/")>  _
		Public UserID As String
		
		''' <summary>
		''' Only body part of the wrapped reply, exposed as a Stream for the caller to read and
		''' dispose.
		''' </summary>
		<System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="http://tempuri.org/", Order:=0)>  _
		Public File As System.IO.Stream
		
		''' <summary>
		''' Used by WCF before it populates the headers and body.
		''' </summary>
		Public Sub New()
			MyBase.New
		End Sub
		
		''' <summary>
		''' Thirteen parameters in field order; PrintDuplex comes before PrintInColor, and both are
		''' nullable Booleans, so a swap would not be caught at compile time.
		''' </summary>
		Public Sub New(ByVal OrderNumber As String, ByVal Password As String, ByVal PrintDuplex As System.Nullable(Of Boolean), ByVal PrintInColor As System.Nullable(Of Boolean), ByVal ReturnAddress1 As String, ByVal ReturnAddress2 As String, ByVal ReturnAddress3 As String, ByVal ReturnAddress4 As String, ByVal ReturnCode As Integer, ByVal ReturnMessage As String, ByVal SoftwareKey As String, ByVal UserID As String, ByVal File As System.IO.Stream)
			MyBase.New
			Me.OrderNumber = OrderNumber
			Me.Password = Password
			Me.PrintDuplex = PrintDuplex
			Me.PrintInColor = PrintInColor
			Me.ReturnAddress1 = ReturnAddress1
			Me.ReturnAddress2 = ReturnAddress2
			Me.ReturnAddress3 = ReturnAddress3
			Me.ReturnAddress4 = ReturnAddress4
			Me.ReturnCode = ReturnCode
			Me.ReturnMessage = ReturnMessage
			Me.SoftwareKey = SoftwareKey
			Me.UserID = UserID
			Me.File = File
		End Sub
	End Class
	
	''' <summary>
	''' Newsletter order reply with the widest header set of the four message contracts: quantity,
	''' page count, delivery and shipping choices, and separate return and shipping address blocks,
	''' alongside the usual status headers and file body.
	''' </summary>
	<System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
	 System.Diagnostics.DebuggerStepThroughAttribute(),  _
	 System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced),  _
	 System.ServiceModel.MessageContractAttribute(IsWrapped:=true, WrapperName:="OrderNewsLettersResponse", WrapperNamespace:="http://tempuri.org/")>  _
	Public Class OrderNewsLettersResponse
		
		''' <summary>
		''' Nullable Integer: Nothing means the header was absent, which is distinct from a quantity
		''' of 0.
		''' </summary>
		<System.ServiceModel.MessageHeaderAttribute([Namespace]:="http://tempuri.org/")>  _
		Public BulkQuantity As System.Nullable(Of Integer)
		
		<System.ServiceModel.MessageHeaderAttribute([Namespace]:="http://tempuri.org/")>  _
		Public DeliveryMethod As String
		
		''' <summary>
		''' Nullable like BulkQuantity; read Value only when HasValue is True.
		''' </summary>
		<System.ServiceModel.MessageHeaderAttribute([Namespace]:="http://tempuri.org/")>  _
		Public NumberOfPages As System.Nullable(Of Integer)
		
		<System.ServiceModel.MessageHeaderAttribute([Namespace]:="http://tempuri.org/")>  _
		Public OrderNumber As String
		
		<System.ServiceModel.MessageHeaderAttribute([Namespace]:="http://tempuri.org/")>  _
		Public Password As String
		
		''' <summary>
		''' This reply carries a single black-and-white flag instead of the colour and duplex flags
		''' used by the mailing replies.
		''' </summary>
		<System.ServiceModel.MessageHeaderAttribute([Namespace]:="http://tempuri.org/")>  _
		Public PrintInBlackAndWhite As System.Nullable(Of Boolean)
		
		<System.ServiceModel.MessageHeaderAttribute([Namespace]:="http://tempuri.org/")>  _
		Public ReturnAddress1 As String
		
		<System.ServiceModel.MessageHeaderAttribute([Namespace]:="http://tempuri.org/")>  _
		Public ReturnAddress2 As String
		
		<System.ServiceModel.MessageHeaderAttribute([Namespace]:="http://tempuri.org/")>  _
		Public ReturnAddress3 As String
		
		<System.ServiceModel.MessageHeaderAttribute([Namespace]:="http://tempuri.org/")>  _
		Public ReturnAddress4 As String
		
		<System.ServiceModel.MessageHeaderAttribute([Namespace]:="http://tempuri.org/")>  _
		Public ReturnCode As Integer
		
		<System.ServiceModel.MessageHeaderAttribute([Namespace]:="http://tempuri.org/")>  _
		Public ReturnMessage As String
		
		''' <summary>
		''' The shipping address lines are separate headers from the return address lines; any of
		''' them can be Nothing on its own.
		''' </summary>
		<System.ServiceModel.MessageHeaderAttribute([Namespace]:="http://tempuri.org/")>  _
		Public ShippingAddress1 As String
		
		<System.ServiceModel.MessageHeaderAttribute([Namespace]:="http://tempuri.org/")>  _
		Public ShippingAddress2 As String
		
		<System.ServiceModel.MessageHeaderAttribute([Namespace]:="http://tempuri.org/")>  _
		Public ShippingAddress3 As String
		
		<System.ServiceModel.MessageHeaderAttribute([Namespace]:="http://tempuri.org/")>  _
		Public ShippingAddress4 As String
		
		<System.ServiceModel.MessageHeaderAttribute([Namespace]:="http://tempuri.org/")>  _
		Public ShippingMethod As String
		
		<System.ServiceModel.MessageHeaderAttribute([Namespace]:="http://tempuri.org/")>  _
		Public SoftwareKey As String
		
		''' <summary>
		''' Nullable Boolean header; absence leaves HasValue False rather than False.
		''' </summary>
		<System.ServiceModel.MessageHeaderAttribute([Namespace]:="http://tempuri.org/")>  _
		Public UseFlatEnvelope As System.Nullable(Of Boolean)
		
		<System.ServiceModel.MessageHeaderAttribute([Namespace]:="http://tempuri.org/")>  _
		Public UserID As String
		
		''' <summary>
		''' Sole body member; the caller reads the stream forward and then closes it.
		''' </summary>
		<System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="http://tempuri.org/", Order:=0)>  _
		Public File As System.IO.Stream
		
		''' <summary>
		''' Parameterless constructor that WCF calls before filling the fields from the message.
		''' </summary>
		Public Sub New()
			MyBase.New
		End Sub
		
		''' <summary>
		''' Twenty-one positional parameters in alphabetical field order with File last. Several
		''' adjacent parameters share a type (for example ShippingAddress1 to ShippingAddress4), so
		''' a misordered argument compiles but lands in the wrong header.
		''' </summary>
		Public Sub New(ByVal BulkQuantity As System.Nullable(Of Integer), ByVal DeliveryMethod As String, ByVal NumberOfPages As System.Nullable(Of Integer), ByVal OrderNumber As String, ByVal Password As String, ByVal PrintInBlackAndWhite As System.Nullable(Of Boolean), ByVal ReturnAddress1 As String, ByVal ReturnAddress2 As String, ByVal ReturnAddress3 As String, ByVal ReturnAddress4 As String, ByVal ReturnCode As Integer, ByVal ReturnMessage As String, ByVal ShippingAddress1 As String, ByVal ShippingAddress2 As String, ByVal ShippingAddress3 As String, ByVal ShippingAddress4 As String, ByVal ShippingMethod As String, ByVal SoftwareKey As String, ByVal UseFlatEnvelope As System.Nullable(Of Boolean), ByVal UserID As String, ByVal File As System.IO.Stream)
			MyBase.New
			Me.BulkQuantity = BulkQuantity
			Me.DeliveryMethod = DeliveryMethod
			Me.NumberOfPages = NumberOfPages
			Me.OrderNumber = OrderNumber
			Me.Password = Password
			Me.PrintInBlackAndWhite = PrintInBlackAndWhite
			Me.ReturnAddress1 = ReturnAddress1
			Me.ReturnAddress2 = ReturnAddress2
			Me.ReturnAddress3 = ReturnAddress3
			Me.ReturnAddress4 = ReturnAddress4
			Me.ReturnCode = ReturnCode
			Me.ReturnMessage = ReturnMessage
			Me.ShippingAddress1 = ShippingAddress1
			Me.ShippingAddress2 = ShippingAddress2
			Me.ShippingAddress3 = ShippingAddress3
			Me.ShippingAddress4 = ShippingAddress4
			Me.ShippingMethod = ShippingMethod
			Me.SoftwareKey = SoftwareKey
			Me.UseFlatEnvelope = UseFlatEnvelope
			Me.UserID = UserID
			Me.File = File
		End Sub
	End Class
End Namespace
