' Carries the outcome of asynchronous web-service calls to their completion handlers, one class
' per operation. Each class takes a positional object array plus the exception, cancelled flag and
' user state that the base AsyncCompletedEventArgs stores. Each typed property reads one fixed
' slot of that array. Index 0 backs Result, and any further slots back the other named values in a
' fixed order. Every getter first asks the base class to throw if the call failed or was
' cancelled, so a handler must check Error or Cancelled before reading values. The Friend
' constructors mean only code in the same assembly can build these objects.
Imports System.ComponentModel
Imports System.Diagnostics
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace com.mysmartstreet.www

	<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9032.0")>
	<System.Diagnostics.DebuggerStepThroughAttribute()>
	<System.ComponentModel.DesignerCategoryAttribute("code")>
	Partial Public Class UploadHomeownerFileCompletedEventArgs
		Inherits System.ComponentModel.AsyncCompletedEventArgs

		''' <summary>
		''' Positional results. Slot 0 feeds Result and slot 1 feeds uploadStatus, so whoever fills
		''' the array must keep that order or the getters return the wrong value.
		''' </summary>
		Private results() As Object

		''' <summary>
		''' Error, Cancelled and UserState are handed to the base class, which exposes them. Only
		''' the results array is kept here.
		''' </summary>
		Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
			MyBase.New(exception, cancelled, userState)
			' Stores the caller's array reference without copying it or checking its length. A
			' Nothing array is accepted here and fails later, with a NullReferenceException, on
			' the first property read.
			Me.results = results
		End Sub

		Public ReadOnly Property Result() As String
			Get
				' RaiseExceptionIfNecessary throws InvalidOperationException when the call was
				' cancelled, and TargetInvocationException wrapping Error when it failed. The
				' array is read only after both checks pass.
				Me.RaiseExceptionIfNecessary
				' A Nothing element converts to Nothing, so an empty answer and a missing one look
				' the same to the caller.
				Return CType(Me.results(0),String)
			End Get
		End Property

		Public ReadOnly Property uploadStatus() As String
			Get
				Me.RaiseExceptionIfNecessary
				' Needs at least two elements. With a one-element array this line throws
				' IndexOutOfRangeException, and only when the property is read, never at
				' construction.
				Return CType(Me.results(1),String)
			End Get
		End Property
	End Class

	<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9032.0")>
	<System.Diagnostics.DebuggerStepThroughAttribute()>
	<System.ComponentModel.DesignerCategoryAttribute("code")>
	Partial Public Class UploadStopFileCompletedEventArgs
		Inherits System.ComponentModel.AsyncCompletedEventArgs

		''' <summary>
		''' Same two-slot layout as the homeowner upload arguments: Result at index 0 and
		''' uploadStatus at index 1.
		''' </summary>
		Private results() As Object

		Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
			MyBase.New(exception, cancelled, userState)
			Me.results = results
		End Sub

		Public ReadOnly Property Result() As String
			Get
				Me.RaiseExceptionIfNecessary
				Return CType(Me.results(0),String)
			End Get
		End Property

		Public ReadOnly Property uploadStatus() As String
			Get
				Me.RaiseExceptionIfNecessary
				' Reading uploadStatus before Result is allowed, because each getter runs the
				' failure check on its own and the array never changes.
				Return CType(Me.results(1),String)
			End Get
		End Property
	End Class

	<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9032.0")>
	<System.Diagnostics.DebuggerStepThroughAttribute()>
	<System.ComponentModel.DesignerCategoryAttribute("code")>
	Partial Public Class TranRqCompletedEventArgs
		Inherits System.ComponentModel.AsyncCompletedEventArgs

		''' <summary>
		''' Only slot 0 is read. Any extra elements in the array are ignored.
		''' </summary>
		Private results() As Object

		Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
			MyBase.New(exception, cancelled, userState)
			Me.results = results
		End Sub

		Public ReadOnly Property Result() As String
			Get
				Me.RaiseExceptionIfNecessary
				' A single-value operation still goes through the array, so the same failure and
				' cancellation checks apply as for the multi-value classes.
				Return CType(Me.results(0),String)
			End Get
		End Property
	End Class

	<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9032.0")>
	<System.Diagnostics.DebuggerStepThroughAttribute()>
	<System.ComponentModel.DesignerCategoryAttribute("code")>
	Partial Public Class TranRqDateRangeCompletedEventArgs
		Inherits System.ComponentModel.AsyncCompletedEventArgs

		''' <summary>
		''' Same single-slot shape as TranRqCompletedEventArgs: only index 0 is read, through
		''' Result.
		''' </summary>
		Private results() As Object

		Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
			MyBase.New(exception, cancelled, userState)
			Me.results = results
		End Sub

		Public ReadOnly Property Result() As String
			Get
				Me.RaiseExceptionIfNecessary
				Return CType(Me.results(0),String)
			End Get
		End Property
	End Class

	<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9032.0")>
	<System.Diagnostics.DebuggerStepThroughAttribute()>
	<System.ComponentModel.DesignerCategoryAttribute("code")>
	Partial Public Class DownloadPaymentFileCompletedEventArgs
		Inherits System.ComponentModel.AsyncCompletedEventArgs

		''' <summary>
		''' Four slots in fixed order: the file bytes at 0, then message, fileName and fileExtension
		''' at 1 to 3.
		''' </summary>
		Private results() As Object

		Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
			MyBase.New(exception, cancelled, userState)
			Me.results = results
		End Sub

		Public ReadOnly Property Result() As Byte()
			Get
				Me.RaiseExceptionIfNecessary
				' Casts the stored object straight to a byte array. Nothing stays Nothing, so
				' check the result before reading its Length. A non-array element throws
				' InvalidCastException.
				Return CType(Me.results(0),Byte())
			End Get
		End Property

		''' <summary>
		''' Slot 1. The byte payload is at 0 here, unlike most classes, where slot 0 is a string.
		''' </summary>
		Public ReadOnly Property message() As String
			Get
				Me.RaiseExceptionIfNecessary
				Return CType(Me.results(1),String)
			End Get
		End Property

		Public ReadOnly Property fileName() As String
			Get
				Me.RaiseExceptionIfNecessary
				' fileName and fileExtension come back as separate slots. Joining them into a path
				' is up to the caller.
				Return CType(Me.results(2),String)
			End Get
		End Property

		Public ReadOnly Property fileExtension() As String
			Get
				Me.RaiseExceptionIfNecessary
				' Index 3 is the highest read, so the array needs at least four elements.
				Return CType(Me.results(3),String)
			End Get
		End Property
	End Class

	<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9032.0")>
	<System.Diagnostics.DebuggerStepThroughAttribute()>
	<System.ComponentModel.DesignerCategoryAttribute("code")>
	Partial Public Class GetCheckImageDataCompletedEventArgs
		Inherits System.ComponentModel.AsyncCompletedEventArgs

		''' <summary>
		''' Slot 0 is a string Result, and slots 1 and 2 hold the front and rear images as byte
		''' arrays.
		''' </summary>
		Private results() As Object

		Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
			MyBase.New(exception, cancelled, userState)
			Me.results = results
		End Sub

		Public ReadOnly Property Result() As String
			Get
				Me.RaiseExceptionIfNecessary
				Return CType(Me.results(0),String)
			End Get
		End Property

		Public ReadOnly Property checkFront() As Byte()
			Get
				Me.RaiseExceptionIfNecessary
				' Returns the stored array object itself. Every read yields the same instance, so
				' changing its bytes changes what later reads of checkFront return.
				Return CType(Me.results(1),Byte())
			End Get
		End Property

		Public ReadOnly Property checkRear() As Byte()
			Get
				Me.RaiseExceptionIfNecessary
				' Either image can be Nothing independently of the other. Test each one before
				' use.
				Return CType(Me.results(2),Byte())
			End Get
		End Property
	End Class

	<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9032.0")>
	<System.Diagnostics.DebuggerStepThroughAttribute()>
	<System.ComponentModel.DesignerCategoryAttribute("code")>
	Partial Public Class GetPaymentImageDataCompletedEventArgs
		Inherits System.ComponentModel.AsyncCompletedEventArgs

		''' <summary>
		''' Same three-slot layout as GetCheckImageDataCompletedEventArgs: string Result, then front
		''' bytes at 1 and rear bytes at 2.
		''' </summary>
		Private results() As Object

		Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
			MyBase.New(exception, cancelled, userState)
			Me.results = results
		End Sub

		Public ReadOnly Property Result() As String
			Get
				Me.RaiseExceptionIfNecessary
				Return CType(Me.results(0),String)
			End Get
		End Property

		Public ReadOnly Property checkFront() As Byte()
			Get
				Me.RaiseExceptionIfNecessary
				Return CType(Me.results(1),Byte())
			End Get
		End Property

		Public ReadOnly Property checkRear() As Byte()
			Get
				Me.RaiseExceptionIfNecessary
				' Slot 2. An array with only two elements makes this getter throw even when
				' checkFront reads fine.
				Return CType(Me.results(2),Byte())
			End Get
		End Property
	End Class

	<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9032.0")>
	<System.Diagnostics.DebuggerStepThroughAttribute()>
	<System.ComponentModel.DesignerCategoryAttribute("code")>
	Partial Public Class GetStatementFileDataCompletedEventArgs
		Inherits System.ComponentModel.AsyncCompletedEventArgs

		''' <summary>
		''' Four slots: Result at 0, then the file bytes, fileName and fileExtension at 1 to 3. The
		''' byte payload sits one slot later than in the payment-file download arguments.
		''' </summary>
		Private results() As Object

		Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
			MyBase.New(exception, cancelled, userState)
			Me.results = results
		End Sub

		Public ReadOnly Property Result() As String
			Get
				Me.RaiseExceptionIfNecessary
				Return CType(Me.results(0),String)
			End Get
		End Property

		Public ReadOnly Property statementFile() As Byte()
			Get
				Me.RaiseExceptionIfNecessary
				' The bytes are returned by reference, so callers share one array instance.
				Return CType(Me.results(1),Byte())
			End Get
		End Property

		Public ReadOnly Property fileName() As String
			Get
				Me.RaiseExceptionIfNecessary
				Return CType(Me.results(2),String)
			End Get
		End Property

		Public ReadOnly Property fileExtension() As String
			Get
				Me.RaiseExceptionIfNecessary
				' Reads index 3, so a short array fails here first.
				Return CType(Me.results(3),String)
			End Get
		End Property
	End Class

	<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9032.0")>
	<System.Diagnostics.DebuggerStepThroughAttribute()>
	<System.ComponentModel.DesignerCategoryAttribute("code")>
	Partial Public Class GetNodocImageDataCompletedEventArgs
		Inherits System.ComponentModel.AsyncCompletedEventArgs

		''' <summary>
		''' Same string-then-two-images layout as the check and payment image classes.
		''' </summary>
		Private results() As Object

		Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
			MyBase.New(exception, cancelled, userState)
			Me.results = results
		End Sub

		Public ReadOnly Property Result() As String
			Get
				Me.RaiseExceptionIfNecessary
				Return CType(Me.results(0),String)
			End Get
		End Property

		Public ReadOnly Property checkFront() As Byte()
			Get
				Me.RaiseExceptionIfNecessary
				Return CType(Me.results(1),Byte())
			End Get
		End Property

		Public ReadOnly Property checkRear() As Byte()
			Get
				Me.RaiseExceptionIfNecessary
				' Rear image at index 2. Both image getters are independent, and either may return
				' Nothing.
				Return CType(Me.results(2),Byte())
			End Get
		End Property
	End Class

	<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9032.0")>
	<System.Diagnostics.DebuggerStepThroughAttribute()>
	<System.ComponentModel.DesignerCategoryAttribute("code")>
	Partial Public Class GetReturnsFileDataCompletedEventArgs
		Inherits System.ComponentModel.AsyncCompletedEventArgs

		''' <summary>
		''' Two string slots: Result at 0 and xmlData at 1.
		''' </summary>
		Private results() As Object

		Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
			MyBase.New(exception, cancelled, userState)
			Me.results = results
		End Sub

		Public ReadOnly Property Result() As String
			Get
				Me.RaiseExceptionIfNecessary
				Return CType(Me.results(0),String)
			End Get
		End Property

		Public ReadOnly Property xmlData() As String
			Get
				Me.RaiseExceptionIfNecessary
				' Handed back as a raw string. Any parsing of it is up to the caller.
				Return CType(Me.results(1),String)
			End Get
		End Property
	End Class

	<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9032.0")>
	<System.Diagnostics.DebuggerStepThroughAttribute()>
	<System.ComponentModel.DesignerCategoryAttribute("code")>
	Partial Public Class UploadACHFileCompletedEventArgs
		Inherits System.ComponentModel.AsyncCompletedEventArgs

		''' <summary>
		''' Result at 0 and an Integer achFileNo at 1.
		''' </summary>
		Private results() As Object

		Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
			MyBase.New(exception, cancelled, userState)
			Me.results = results
		End Sub

		Public ReadOnly Property Result() As String
			Get
				Me.RaiseExceptionIfNecessary
				Return CType(Me.results(0),String)
			End Get
		End Property

		Public ReadOnly Property achFileNo() As Integer
			Get
				Me.RaiseExceptionIfNecessary
				' The VB conversion turns a Nothing element into 0, so a zero here cannot be told
				' apart from a missing value. A numeric string converts, and a non-numeric one
				' throws InvalidCastException.
				Return CType(Me.results(1),Integer)
			End Get
		End Property
	End Class

	<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9032.0")>
	<System.Diagnostics.DebuggerStepThroughAttribute()>
	<System.ComponentModel.DesignerCategoryAttribute("code")>
	Partial Public Class GetACHFileUploadStatusCompletedEventArgs
		Inherits System.ComponentModel.AsyncCompletedEventArgs

		''' <summary>
		''' Three string slots: Result, then achFileStatus at 1 and achFileSummary at 2.
		''' </summary>
		Private results() As Object

		Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
			MyBase.New(exception, cancelled, userState)
			Me.results = results
		End Sub

		Public ReadOnly Property Result() As String
			Get
				Me.RaiseExceptionIfNecessary
				Return CType(Me.results(0),String)
			End Get
		End Property

		Public ReadOnly Property achFileStatus() As String
			Get
				Me.RaiseExceptionIfNecessary
				' Each getter casts independently, so a wrong type in one slot does not stop the
				' other slots from being read.
				Return CType(Me.results(1),String)
			End Get
		End Property

		Public ReadOnly Property achFileSummary() As String
			Get
				Me.RaiseExceptionIfNecessary
				' Index 2 is the last slot read, so the array needs at least three elements.
				Return CType(Me.results(2),String)
			End Get
		End Property
	End Class

	<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9032.0")>
	<System.Diagnostics.DebuggerStepThroughAttribute()>
	<System.ComponentModel.DesignerCategoryAttribute("code")>
	Partial Public Class UpdateNoDocsNoUploadCompletedEventArgs
		Inherits System.ComponentModel.AsyncCompletedEventArgs

		''' <summary>
		''' Result at 0 and ptyCode at 1, both strings.
		''' </summary>
		Private results() As Object

		Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
			MyBase.New(exception, cancelled, userState)
			Me.results = results
		End Sub

		Public ReadOnly Property Result() As String
			Get
				Me.RaiseExceptionIfNecessary
				Return CType(Me.results(0),String)
			End Get
		End Property

		Public ReadOnly Property ptyCode() As String
			Get
				Me.RaiseExceptionIfNecessary
				' Slot 1. The same name appears at slot 2 in the Jenark no-upload classes, so the
				' index is not shared across operations.
				Return CType(Me.results(1),String)
			End Get
		End Property
	End Class

	<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9032.0")>
	<System.Diagnostics.DebuggerStepThroughAttribute()>
	<System.ComponentModel.DesignerCategoryAttribute("code")>
	Partial Public Class UpdateNoDocsCompletedEventArgs
		Inherits System.ComponentModel.AsyncCompletedEventArgs

		''' <summary>
		''' Single-slot class: only Result at index 0 is read.
		''' </summary>
		Private results() As Object

		Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
			MyBase.New(exception, cancelled, userState)
			Me.results = results
		End Sub

		Public ReadOnly Property Result() As String
			Get
				Me.RaiseExceptionIfNecessary
				Return CType(Me.results(0),String)
			End Get
		End Property
	End Class

	<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9032.0")>
	<System.Diagnostics.DebuggerStepThroughAttribute()>
	<System.ComponentModel.DesignerCategoryAttribute("code")>
	Partial Public Class FileDownloadNoDocsCompletedEventArgs
		Inherits System.ComponentModel.AsyncCompletedEventArgs

		''' <summary>
		''' Result at 0 and xmlDS at 1.
		''' </summary>
		Private results() As Object

		Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
			MyBase.New(exception, cancelled, userState)
			Me.results = results
		End Sub

		Public ReadOnly Property Result() As String
			Get
				Me.RaiseExceptionIfNecessary
				Return CType(Me.results(0),String)
			End Get
		End Property

		Public ReadOnly Property xmlDS() As String
			Get
				Me.RaiseExceptionIfNecessary
				' Returned unparsed, as the service supplied it.
				Return CType(Me.results(1),String)
			End Get
		End Property
	End Class

	<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9032.0")>
	<System.Diagnostics.DebuggerStepThroughAttribute()>
	<System.ComponentModel.DesignerCategoryAttribute("code")>
	Partial Public Class ReconCompletedEventArgs
		Inherits System.ComponentModel.AsyncCompletedEventArgs

		''' <summary>
		''' Same Result and xmlDS layout as FileDownloadNoDocsCompletedEventArgs.
		''' </summary>
		Private results() As Object

		Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
			MyBase.New(exception, cancelled, userState)
			Me.results = results
		End Sub

		Public ReadOnly Property Result() As String
			Get
				Me.RaiseExceptionIfNecessary
				Return CType(Me.results(0),String)
			End Get
		End Property

		Public ReadOnly Property xmlDS() As String
			Get
				Me.RaiseExceptionIfNecessary
				' Slot 1. A single-element array makes this throw IndexOutOfRangeException.
				Return CType(Me.results(1),String)
			End Get
		End Property
	End Class

	<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9032.0")>
	<System.Diagnostics.DebuggerStepThroughAttribute()>
	<System.ComponentModel.DesignerCategoryAttribute("code")>
	Partial Public Class UploadHomeownerFileJenarkNoUploadCompletedEventArgs
		Inherits System.ComponentModel.AsyncCompletedEventArgs

		''' <summary>
		''' Result at 0, an Integer newHofID at 1 and ptyCode at 2. The integer sits between the two
		''' strings.
		''' </summary>
		Private results() As Object

		Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
			MyBase.New(exception, cancelled, userState)
			Me.results = results
		End Sub

		Public ReadOnly Property Result() As String
			Get
				Me.RaiseExceptionIfNecessary
				Return CType(Me.results(0),String)
			End Get
		End Property

		Public ReadOnly Property newHofID() As Integer
			Get
				Me.RaiseExceptionIfNecessary
				' A Nothing element converts to 0, the same as the other Integer getters.
				Return CType(Me.results(1),Integer)
			End Get
		End Property

		Public ReadOnly Property ptyCode() As String
			Get
				Me.RaiseExceptionIfNecessary
				' ptyCode is at index 2 here, not at index 1 as in
				' UpdateNoDocsNoUploadCompletedEventArgs.
				Return CType(Me.results(2),String)
			End Get
		End Property
	End Class

	<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9032.0")>
	<System.Diagnostics.DebuggerStepThroughAttribute()>
	<System.ComponentModel.DesignerCategoryAttribute("code")>
	Partial Public Class UploadHomeownerFileJenarkCompletedEventArgs
		Inherits System.ComponentModel.AsyncCompletedEventArgs

		''' <summary>
		''' Single-slot class: only Result is exposed.
		''' </summary>
		Private results() As Object

		Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
			MyBase.New(exception, cancelled, userState)
			Me.results = results
		End Sub

		Public ReadOnly Property Result() As String
			Get
				Me.RaiseExceptionIfNecessary
				Return CType(Me.results(0),String)
			End Get
		End Property
	End Class

	<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9032.0")>
	<System.Diagnostics.DebuggerStepThroughAttribute()>
	<System.ComponentModel.DesignerCategoryAttribute("code")>
	Partial Public Class UploadStopFileJenarkNoUploadCompletedEventArgs
		Inherits System.ComponentModel.AsyncCompletedEventArgs

		''' <summary>
		''' Same shape as the homeowner Jenark no-upload arguments: string, Integer newBhofID,
		''' string ptyCode.
		''' </summary>
		Private results() As Object

		Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
			MyBase.New(exception, cancelled, userState)
			Me.results = results
		End Sub

		Public ReadOnly Property Result() As String
			Get
				Me.RaiseExceptionIfNecessary
				Return CType(Me.results(0),String)
			End Get
		End Property

		Public ReadOnly Property newBhofID() As Integer
			Get
				Me.RaiseExceptionIfNecessary
				' A missing element reads as 0 after the VB conversion.
				Return CType(Me.results(1),Integer)
			End Get
		End Property

		Public ReadOnly Property ptyCode() As String
			Get
				Me.RaiseExceptionIfNecessary
				' Index 2, so the array needs at least three elements.
				Return CType(Me.results(2),String)
			End Get
		End Property
	End Class

	<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9032.0")>
	<System.Diagnostics.DebuggerStepThroughAttribute()>
	<System.ComponentModel.DesignerCategoryAttribute("code")>
	Partial Public Class UploadStopFileJenarkCompletedEventArgs
		Inherits System.ComponentModel.AsyncCompletedEventArgs

		''' <summary>
		''' Single-slot class: Result only.
		''' </summary>
		Private results() As Object

		Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
			MyBase.New(exception, cancelled, userState)
			Me.results = results
		End Sub

		Public ReadOnly Property Result() As String
			Get
				Me.RaiseExceptionIfNecessary
				Return CType(Me.results(0),String)
			End Get
		End Property
	End Class

	<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9032.0")>
	<System.Diagnostics.DebuggerStepThroughAttribute()>
	<System.ComponentModel.DesignerCategoryAttribute("code")>
	Partial Public Class GetViewImageDataCompletedEventArgs
		Inherits System.ComponentModel.AsyncCompletedEventArgs

		''' <summary>
		''' Result at 0, an Integer imgCount at 1 and a single image's bytes at 2.
		''' </summary>
		Private results() As Object

		Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
			MyBase.New(exception, cancelled, userState)
			Me.results = results
		End Sub

		Public ReadOnly Property Result() As String
			Get
				Me.RaiseExceptionIfNecessary
				Return CType(Me.results(0),String)
			End Get
		End Property

		Public ReadOnly Property imgCount() As Integer
			Get
				Me.RaiseExceptionIfNecessary
				' The count is returned as stored. Nothing here ties it to the image slot, so it
				' may not match the number of images the bytes hold.
				Return CType(Me.results(1),Integer)
			End Get
		End Property

		Public ReadOnly Property image() As Byte()
			Get
				Me.RaiseExceptionIfNecessary
				' One byte array is returned by reference, and it may be Nothing.
				Return CType(Me.results(2),Byte())
			End Get
		End Property
	End Class

	<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9032.0")>
	<System.Diagnostics.DebuggerStepThroughAttribute()>
	<System.ComponentModel.DesignerCategoryAttribute("code")>
	Partial Public Class GetReconTXTAcctsCompletedEventArgs
		Inherits System.ComponentModel.AsyncCompletedEventArgs

		''' <summary>
		''' Result at 0 and a DataTable at 1.
		''' </summary>
		Private results() As Object

		Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
			MyBase.New(exception, cancelled, userState)
			Me.results = results
		End Sub

		Public ReadOnly Property Result() As String
			Get
				Me.RaiseExceptionIfNecessary
				Return CType(Me.results(0),String)
			End Get
		End Property

		Public ReadOnly Property dtAccts() As System.Data.DataTable
			Get
				Me.RaiseExceptionIfNecessary
				' The DataTable object itself is returned, so rows the caller adds or removes
				' change the table that later reads of dtAccts return.
				Return CType(Me.results(1),System.Data.DataTable)
			End Get
		End Property
	End Class

	<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9032.0")>
	<System.Diagnostics.DebuggerStepThroughAttribute()>
	<System.ComponentModel.DesignerCategoryAttribute("code")>
	Partial Public Class GetReconTXTTransCompletedEventArgs
		Inherits System.ComponentModel.AsyncCompletedEventArgs

		''' <summary>
		''' Same string-plus-DataTable layout as GetReconTXTAcctsCompletedEventArgs.
		''' </summary>
		Private results() As Object

		Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
			MyBase.New(exception, cancelled, userState)
			Me.results = results
		End Sub

		Public ReadOnly Property Result() As String
			Get
				Me.RaiseExceptionIfNecessary
				Return CType(Me.results(0),String)
			End Get
		End Property

		Public ReadOnly Property dtTrans() As System.Data.DataTable
			Get
				Me.RaiseExceptionIfNecessary
				' A wrong element type throws InvalidCastException. Nothing yields Nothing, so
				' test for it before reading rows.
				Return CType(Me.results(1),System.Data.DataTable)
			End Get
		End Property
	End Class

	<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9032.0")>
	<System.Diagnostics.DebuggerStepThroughAttribute()>
	<System.ComponentModel.DesignerCategoryAttribute("code")>
	Partial Public Class UploadPositivePayFileCompletedEventArgs
		Inherits System.ComponentModel.AsyncCompletedEventArgs

		''' <summary>
		''' Single-slot class: Result only.
		''' </summary>
		Private results() As Object

		Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
			MyBase.New(exception, cancelled, userState)
			Me.results = results
		End Sub

		Public ReadOnly Property Result() As String
			Get
				Me.RaiseExceptionIfNecessary
				Return CType(Me.results(0),String)
			End Get
		End Property
	End Class

	<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9032.0")>
	<System.Diagnostics.DebuggerStepThroughAttribute()>
	<System.ComponentModel.DesignerCategoryAttribute("code")>
	Partial Public Class RequestStopPaymentCompletedEventArgs
		Inherits System.ComponentModel.AsyncCompletedEventArgs

		''' <summary>
		''' Single-slot class. Cancellation or failure surfaces only as an exception from Result.
		''' </summary>
		Private results() As Object

		Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
			MyBase.New(exception, cancelled, userState)
			Me.results = results
		End Sub

		Public ReadOnly Property Result() As String
			Get
				Me.RaiseExceptionIfNecessary
				Return CType(Me.results(0),String)
			End Get
		End Property
	End Class

	<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9032.0")>
	<System.Diagnostics.DebuggerStepThroughAttribute()>
	<System.ComponentModel.DesignerCategoryAttribute("code")>
	Partial Public Class RequestTransferFundsCompletedEventArgs
		Inherits System.ComponentModel.AsyncCompletedEventArgs

		''' <summary>
		''' Same single-slot shape: any read of Result rethrows a stored error, wrapped, or reports
		''' cancellation.
		''' </summary>
		Private results() As Object

		Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
			MyBase.New(exception, cancelled, userState)
			Me.results = results
		End Sub

		Public ReadOnly Property Result() As String
			Get
				Me.RaiseExceptionIfNecessary
				Return CType(Me.results(0),String)
			End Get
		End Property
	End Class

	<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9032.0")>
	<System.Diagnostics.DebuggerStepThroughAttribute()>
	<System.ComponentModel.DesignerCategoryAttribute("code")>
	Partial Public Class UploadACHFilewParamsCompletedEventArgs
		Inherits System.ComponentModel.AsyncCompletedEventArgs

		''' <summary>
		''' Same layout as UploadACHFileCompletedEventArgs: Result at 0 and an Integer achFileNo at
		''' 1.
		''' </summary>
		Private results() As Object

		Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
			MyBase.New(exception, cancelled, userState)
			Me.results = results
		End Sub

		Public ReadOnly Property Result() As String
			Get
				Me.RaiseExceptionIfNecessary
				Return CType(Me.results(0),String)
			End Get
		End Property

		Public ReadOnly Property achFileNo() As Integer
			Get
				Me.RaiseExceptionIfNecessary
				' Zero is returned both for a stored 0 and for a Nothing element, so callers
				' cannot tell them apart from this value.
				Return CType(Me.results(1),Integer)
			End Get
		End Property
	End Class
End Namespace
