' Declares the callback signatures that a web service client uses to report finished asynchronous
' calls, one delegate per remote operation listed here. It also declares a serializable user kind
' enumeration, the completion arguments for the signature card upload, and three lookup contracts
' that return integer keyed names. When an asynchronous call ends, the client raises its
' completion event through the matching delegate. It passes an arguments object built from the
' response value array together with any error, the cancellation flag and the caller's user state.
' Reading a result property on that object first rethrows the failure or cancellation, so callers
' should check Error and Cancelled before reading results.
Imports System
Imports System.CodeDom.Compiler
Imports System.Xml.Serialization
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.ComponentModel
Imports System.Web.Services.Description
Imports System.Diagnostics


Namespace CaliberData.CaliberWS
    
    ''' <summary>
    ''' Each completion delegate follows the same pattern: the sender is the client that raised the
    ''' event, and the typed arguments expose the call's outputs. Subscribers should test e.Error
    ''' and e.Cancelled before reading result properties, because those properties throw when the
    ''' call failed or was cancelled.
    ''' </summary>
    <GeneratedCodeAttribute("System.Web.Services", "4.8.9037.0")>  _
    Public Delegate Sub CheckDesktopVersionCompletedEventHandler(ByVal sender As Object, ByVal e As CheckDesktopVersionCompletedEventArgs)
    
    <GeneratedCodeAttribute("System.Web.Services", "4.8.9037.0")>  _
    Public Delegate Sub CheckTALBEROAccountRequestStatusCompletedEventHandler(ByVal sender As Object, ByVal e As CheckTALBEROAccountRequestStatusCompletedEventArgs)
    
    <GeneratedCodeAttribute("System.Web.Services", "4.8.9037.0")>  _
    Public Delegate Sub CreateDMRootFolderCompletedEventHandler(ByVal sender As Object, ByVal e As CreateDMRootFolderCompletedEventArgs)
    
    <GeneratedCodeAttribute("System.Web.Services", "4.8.9037.0")>  _
    Public Delegate Sub DeleteCompletedEventHandler(ByVal sender As Object, ByVal e As DeleteCompletedEventArgs)
    
    <GeneratedCodeAttribute("System.Web.Services", "4.8.9037.0")>  _
    Public Delegate Sub DownloadCCRDocumentCompletedEventHandler(ByVal sender As Object, ByVal e As DownloadCCRDocumentCompletedEventArgs)
    
    <GeneratedCodeAttribute("System.Web.Services", "4.8.9037.0")>  _
    Public Delegate Sub DownloadFileCompletedEventHandler(ByVal sender As Object, ByVal e As DownloadFileCompletedEventArgs)
    
    <GeneratedCodeAttribute("System.Web.Services", "4.8.9037.0")>  _
    Public Delegate Sub DownloadObjectCompletedEventHandler(ByVal sender As Object, ByVal e As DownloadObjectCompletedEventArgs)
    
    <GeneratedCodeAttribute("System.Web.Services", "4.8.9037.0")>  _
    Public Delegate Sub DownloadObjectSegmentedCompletedEventHandler(ByVal sender As Object, ByVal e As DownloadObjectSegmentedCompletedEventArgs)
    
    <GeneratedCodeAttribute("System.Web.Services", "4.8.9037.0")>  _
    Public Delegate Sub DownloadPicRecFileCompletedEventHandler(ByVal sender As Object, ByVal e As DownloadPicRecFileCompletedEventArgs)
    
    <GeneratedCodeAttribute("System.Web.Services", "4.8.9037.0")>  _
    Public Delegate Sub DownloadPrintedDocumentCompletedEventHandler(ByVal sender As Object, ByVal e As DownloadPrintedDocumentCompletedEventArgs)
    
    <GeneratedCodeAttribute("System.Web.Services", "4.8.9037.0")>  _
    Public Delegate Sub DownloadTemplateFileCompletedEventHandler(ByVal sender As Object, ByVal e As DownloadTemplateFileCompletedEventArgs)
    
    ''' <summary>
    ''' Receives the outcome of a call that sends several SQL statements at once. The statements and
    ''' their results travel inside the arguments type named here.
    ''' </summary>
    <GeneratedCodeAttribute("System.Web.Services", "4.8.9037.0")>  _
    Public Delegate Sub ExecuteMultipleSQLsCompletedEventHandler(ByVal sender As Object, ByVal e As ExecuteMultipleSQLsCompletedEventArgs)
    
    <GeneratedCodeAttribute("System.Web.Services", "4.8.9037.0")>  _
    Public Delegate Sub ExecuteQueryWithTableInputCompletedEventHandler(ByVal sender As Object, ByVal e As ExecuteQueryWithTableInputCompletedEventArgs)
    
    <GeneratedCodeAttribute("System.Web.Services", "4.8.9037.0")>  _
    Public Delegate Sub ExecuteSPCompletedEventHandler(ByVal sender As Object, ByVal e As ExecuteSPCompletedEventArgs)
    
    <GeneratedCodeAttribute("System.Web.Services", "4.8.9037.0")>  _
    Public Delegate Sub ExecuteSPFillCompletedEventHandler(ByVal sender As Object, ByVal e As ExecuteSPFillCompletedEventArgs)
    
    <GeneratedCodeAttribute("System.Web.Services", "4.8.9037.0")>  _
    Public Delegate Sub ExecuteSPFillWithTableInputCompletedEventHandler(ByVal sender As Object, ByVal e As ExecuteSPFillWithTableInputCompletedEventArgs)
    
    <GeneratedCodeAttribute("System.Web.Services", "4.8.9037.0")>  _
    Public Delegate Sub ExecuteSPWithTableInputsCompletedEventHandler(ByVal sender As Object, ByVal e As ExecuteSPWithTableInputsCompletedEventArgs)
    
    <GeneratedCodeAttribute("System.Web.Services", "4.8.9037.0")>  _
    Public Delegate Sub ExecuteSPXMLScalarObjectCompletedEventHandler(ByVal sender As Object, ByVal e As ExecuteSPXMLScalarObjectCompletedEventArgs)
    
    <GeneratedCodeAttribute("System.Web.Services", "4.8.9037.0")>  _
    Public Delegate Sub ExecuteSQLCompletedEventHandler(ByVal sender As Object, ByVal e As ExecuteSQLCompletedEventArgs)
    
    <GeneratedCodeAttribute("System.Web.Services", "4.8.9037.0")>  _
    Public Delegate Sub ExecuteScalarCompletedEventHandler(ByVal sender As Object, ByVal e As ExecuteScalarCompletedEventArgs)
    
    <GeneratedCodeAttribute("System.Web.Services", "4.8.9037.0")>  _
    Public Delegate Sub ExecuteScalarSPIntegerCompletedEventHandler(ByVal sender As Object, ByVal e As ExecuteScalarSPIntegerCompletedEventArgs)
    
    <GeneratedCodeAttribute("System.Web.Services", "4.8.9037.0")>  _
    Public Delegate Sub ExecuteXMLScalarObjectCompletedEventHandler(ByVal sender As Object, ByVal e As ExecuteXMLScalarObjectCompletedEventArgs)
    
    <GeneratedCodeAttribute("System.Web.Services", "4.8.9037.0")>  _
    Public Delegate Sub FinalizeDownloadObjectSegmentedCompletedEventHandler(ByVal sender As Object, ByVal e As FinalizeDownloadObjectSegmentedCompletedEventArgs)
    
    <GeneratedCodeAttribute("System.Web.Services", "4.8.9037.0")>  _
    Public Delegate Sub GetAPIARTransactionsCompletedEventHandler(ByVal sender As Object, ByVal e As GetAPIARTransactionsCompletedEventArgs)
    
    <GeneratedCodeAttribute("System.Web.Services", "4.8.9037.0")>  _
    Public Delegate Sub GetPlatImageCompletedEventHandler(ByVal sender As Object, ByVal e As GetPlatImageCompletedEventArgs)
    
    <GeneratedCodeAttribute("System.Web.Services", "4.8.9037.0")>  _
    Public Delegate Sub GetPlatImageSubMapCompletedEventHandler(ByVal sender As Object, ByVal e As GetPlatImageSubMapCompletedEventArgs)
    
    <GeneratedCodeAttribute("System.Web.Services", "4.8.9037.0")>  _
    Public Delegate Sub GetServerUpdateFilesCompletedEventHandler(ByVal sender As Object, ByVal e As GetServerUpdateFilesCompletedEventArgs)
    
    <GeneratedCodeAttribute("System.Web.Services", "4.8.9037.0")>  _
    Public Delegate Sub GetSignatureCompletedEventHandler(ByVal sender As Object, ByVal e As GetSignatureCompletedEventArgs)
    
    <GeneratedCodeAttribute("System.Web.Services", "4.8.9037.0")>  _
    Public Delegate Sub GetStatsCompletedEventHandler(ByVal sender As Object, ByVal e As GetStatsCompletedEventArgs)
    
    <GeneratedCodeAttribute("System.Web.Services", "4.8.9037.0")>  _
    Public Delegate Sub InsertCompletedEventHandler(ByVal sender As Object, ByVal e As InsertCompletedEventArgs)
    
    <GeneratedCodeAttribute("System.Web.Services", "4.8.9037.0")>  _
    Public Delegate Sub LoginDesktopCompletedEventHandler(ByVal sender As Object, ByVal e As LoginDesktopCompletedEventArgs)
    
    <GeneratedCodeAttribute("System.Web.Services", "4.8.9037.0")>  _
    Public Delegate Sub LoginReturnCompletedEventHandler(ByVal sender As Object, ByVal e As LoginReturnCompletedEventArgs)
    
    <GeneratedCodeAttribute("System.Web.Services", "4.8.9037.0")>  _
    Public Delegate Sub MigrateLoginCompletedEventHandler(ByVal sender As Object, ByVal e As MigrateLoginCompletedEventArgs)
    
    ''' <summary>
    ''' The Navi_ prefixed handlers form their own group of operations. Like the rest, each one
    ''' depends on a matching arguments type of the same base name.
    ''' </summary>
    <GeneratedCodeAttribute("System.Web.Services", "4.8.9037.0")>  _
    Public Delegate Sub Navi_ExecuteSPFillCompletedEventHandler(ByVal sender As Object, ByVal e As Navi_ExecuteSPFillCompletedEventArgs)
    
    <GeneratedCodeAttribute("System.Web.Services", "4.8.9037.0")>  _
    Public Delegate Sub Navi_ExecuteSPFillPRMSCompletedEventHandler(ByVal sender As Object, ByVal e As Navi_ExecuteSPFillPRMSCompletedEventArgs)
    
    <GeneratedCodeAttribute("System.Web.Services", "4.8.9037.0")>  _
    Public Delegate Sub Navi_ExecuteSQLCompletedEventHandler(ByVal sender As Object, ByVal e As Navi_ExecuteSQLCompletedEventArgs)
    
    <GeneratedCodeAttribute("System.Web.Services", "4.8.9037.0")>  _
    Public Delegate Sub Navi_FillDatasetCompletedEventHandler(ByVal sender As Object, ByVal e As Navi_FillDatasetCompletedEventArgs)
    
    <GeneratedCodeAttribute("System.Web.Services", "4.8.9037.0")>  _
    Public Delegate Sub Navi_TestEmailCompletedEventHandler(ByVal sender As Object, ByVal e As Navi_TestEmailCompletedEventArgs)
    
    <GeneratedCodeAttribute("System.Web.Services", "4.8.9037.0")>  _
    Public Delegate Sub PingCompletedEventHandler(ByVal sender As Object, ByVal e As PingCompletedEventArgs)
    
    <GeneratedCodeAttribute("System.Web.Services", "4.8.9037.0")>  _
    Public Delegate Sub PostGLEntriesCompletedEventHandler(ByVal sender As Object, ByVal e As PostGLEntriesCompletedEventArgs)
    
    <GeneratedCodeAttribute("System.Web.Services", "4.8.9037.0")>  _
    Public Delegate Sub ReConstructUploadedObjectCompletedEventHandler(ByVal sender As Object, ByVal e As ReConstructUploadedObjectCompletedEventArgs)
    
    <GeneratedCodeAttribute("System.Web.Services", "4.8.9037.0")>  _
    Public Delegate Sub RequestNewTALBEROAccountCompletedEventHandler(ByVal sender As Object, ByVal e As RequestNewTALBEROAccountCompletedEventArgs)
    
    <GeneratedCodeAttribute("System.Web.Services", "4.8.9037.0")>  _
    Public Delegate Sub SSOLoginDesktopCompletedEventHandler(ByVal sender As Object, ByVal e As SSOLoginDesktopCompletedEventArgs)
    
    <GeneratedCodeAttribute("System.Web.Services", "4.8.9037.0")>  _
    Public Delegate Sub SelectFillCompletedEventHandler(ByVal sender As Object, ByVal e As SelectFillCompletedEventArgs)
    
    <GeneratedCodeAttribute("System.Web.Services", "4.8.9037.0")>  _
    Public Delegate Sub SelectFillTableCompletedEventHandler(ByVal sender As Object, ByVal e As SelectFillTableCompletedEventArgs)
    
    <GeneratedCodeAttribute("System.Web.Services", "4.8.9037.0")>  _
    Public Delegate Sub SelectScalarCompletedEventHandler(ByVal sender As Object, ByVal e As SelectScalarCompletedEventArgs)
    
    <GeneratedCodeAttribute("System.Web.Services", "4.8.9037.0")>  _
    Public Delegate Sub SelectScalarIntegerCompletedEventHandler(ByVal sender As Object, ByVal e As SelectScalarIntegerCompletedEventArgs)
    
    <GeneratedCodeAttribute("System.Web.Services", "4.8.9037.0")>  _
    Public Delegate Sub SelectScalarIntegerMultipleCompletedEventHandler(ByVal sender As Object, ByVal e As SelectScalarIntegerMultipleCompletedEventArgs)
    
    ''' <summary>
    ''' This handler takes the base AsyncCompletedEventArgs instead of a dedicated type, so
    ''' subscribers get only Error, Cancelled and UserState and no return values. A failure on the
    ''' service side shows up as e.Error and is not thrown.
    ''' </summary>
    <GeneratedCodeAttribute("System.Web.Services", "4.8.9037.0")>  _
    Public Delegate Sub TestExceptionCompletedEventHandler(ByVal sender As Object, ByVal e As System.ComponentModel.AsyncCompletedEventArgs)
    
    <GeneratedCodeAttribute("System.Web.Services", "4.8.9037.0")>  _
    Public Delegate Sub UpdateCompletedEventHandler(ByVal sender As Object, ByVal e As UpdateCompletedEventArgs)
    
    <GeneratedCodeAttribute("System.Web.Services", "4.8.9037.0")>  _
    Public Delegate Sub UpdateRACompletedEventHandler(ByVal sender As Object, ByVal e As UpdateRACompletedEventArgs)
    
    <GeneratedCodeAttribute("System.Web.Services", "4.8.9037.0")>  _
    Public Delegate Sub UpdateWithParametersCompletedEventHandler(ByVal sender As Object, ByVal e As UpdateWithParametersCompletedEventArgs)
    
    <GeneratedCodeAttribute("System.Web.Services", "4.8.9037.0")>  _
    Public Delegate Sub UploadCCRDocumentCompletedEventHandler(ByVal sender As Object, ByVal e As UploadCCRDocumentCompletedEventArgs)
    
    <GeneratedCodeAttribute("System.Web.Services", "4.8.9037.0")>  _
    Public Delegate Sub UploadObjectCompletedEventHandler(ByVal sender As Object, ByVal e As UploadObjectCompletedEventArgs)
    
    <GeneratedCodeAttribute("System.Web.Services", "4.8.9037.0")>  _
    Public Delegate Sub UploadPicRecFileCompletedEventHandler(ByVal sender As Object, ByVal e As UploadPicRecFileCompletedEventArgs)
    
    <GeneratedCodeAttribute("System.Web.Services", "4.8.9037.0")>  _
    Public Delegate Sub UploadPlatImageCompletedEventHandler(ByVal sender As Object, ByVal e As UploadPlatImageCompletedEventArgs)
    
    <GeneratedCodeAttribute("System.Web.Services", "4.8.9037.0")>  _
    Public Delegate Sub UploadPlatImageSubMapCompletedEventHandler(ByVal sender As Object, ByVal e As UploadPlatImageSubMapCompletedEventArgs)
    
    <GeneratedCodeAttribute("System.Web.Services", "4.8.9037.0")>  _
    Public Delegate Sub UploadPrintedDocumentCompletedEventHandler(ByVal sender As Object, ByVal e As UploadPrintedDocumentCompletedEventArgs)
    
    ''' <summary>
    ''' Matches UploadSigCardCompletedEventArgs below. That is the one completion arguments type in
    ''' this file whose result layout can be checked.
    ''' </summary>
    <GeneratedCodeAttribute("System.Web.Services", "4.8.9037.0")>  _
    Public Delegate Sub UploadSigCardCompletedEventHandler(ByVal sender As Object, ByVal e As UploadSigCardCompletedEventArgs)
    
    <GeneratedCodeAttribute("System.Web.Services", "4.8.9037.0")>  _
    Public Delegate Sub UploadSignatureCompletedEventHandler(ByVal sender As Object, ByVal e As UploadSignatureCompletedEventArgs)
    
    <GeneratedCodeAttribute("System.Web.Services", "4.8.9037.0")>  _
    Public Delegate Sub UploadTemplateFileCompletedEventHandler(ByVal sender As Object, ByVal e As UploadTemplateFileCompletedEventArgs)
    
    ''' <summary>
    ''' Values of this enumeration are written as XML under the service's declared namespace. The
    ''' member names, not the numbers, become the element text, so renaming a member breaks the
    ''' exchange with the service while renumbering does not change the XML.
    ''' </summary>
    <GeneratedCodeAttribute("System.Xml", "4.8.9037.0"),  _
     Serializable(),  _
     XmlType([Namespace]:="http://tempuri.org/")>  _
    Public Enum UserTypes
        
        ''' <summary>
        ''' The explicit values run from 0 to 3 with no gaps. Code that casts stored integers to
        ''' this type depends on these exact numbers.
        ''' </summary>
        Employee = 0
        
        Contact = 1
        
        Vendor = 2
        
        ''' <summary>
        ''' A value outside 0 to 3 can still be cast to this type in code. However, it has no member
        ''' name, so XML serialization cannot write it.
        ''' </summary>
        ClientContact = 3
    End Enum
    
    ''' <summary>
    ''' Carries the outcome of the signature card upload. It holds the raw response values and
    ''' exposes them as typed properties that are guarded against failed or cancelled calls.
    ''' </summary>
    <GeneratedCodeAttribute("System.Web.Services", "4.8.9037.0"),  _
     System.Diagnostics.DebuggerStepThrough(),  _
     System.ComponentModel.DesignerCategory("code")>  _
    Public Class UploadSigCardCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' The positional response values from the service: index 0 holds the Boolean outcome and
        ''' index 1 holds the message string. The order is fixed by the two properties below, so a
        ''' change in the response shape must be mirrored there.
        ''' </summary>
        Private results() As Object
        
        ''' <summary>
        ''' Declared Friend, so only code inside this assembly can build instances. Subscribers
        ''' receive them through the completion event and cannot create their own.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            ' The base class stores the exception, the cancellation flag and the user state. This
            ' is what Error, Cancelled, UserState and RaiseExceptionIfNecessary read later.
            MyBase.New(exception, cancelled, userState)
            ' Keeps a reference to the array as passed; it is not copied. When the call failed,
            ' the array may not hold usable values, which is why every read goes through the guard
            ' first.
            Me.results = results
        End Sub
        
        ''' <summary>
        ''' Yields the Boolean outcome of the upload. For example, a results array of {True, "done"}
        ''' gives True here and "done" from ermsg.
        ''' </summary>
        Public ReadOnly Property Result() As Boolean
            Get
                ' Throws a TargetInvocationException that wraps Error when the call failed, or an
                ' InvalidOperationException when it was cancelled. Either way, the array is never
                ' indexed in those cases.
                Me.RaiseExceptionIfNecessary
                ' If element 0 is Nothing, the Visual Basic conversion yields False. A non-Boolean
                ' value such as the string "yes" throws an InvalidCastException, and an array with
                ' no elements throws IndexOutOfRangeException.
                Return CType(Me.results(0),Boolean)
            End Get
        End Property
        
        ''' <summary>
        ''' Returns the message text sent back with the upload outcome. It stays Nothing when the
        ''' service sent no message.
        ''' </summary>
        Public ReadOnly Property ermsg() As String
            Get
                ' Applies the same guard as Result, so reading only the message after a failed
                ' call still throws rather than returning stale or missing data.
                Me.RaiseExceptionIfNecessary
                ' Converting Nothing to String leaves Nothing, so callers must allow for a null
                ' message. An array shorter than two elements throws IndexOutOfRangeException
                ' here.
                Return CType(Me.results(1),String)
            End Get
        End Property
    End Class
    
End Namespace


Namespace CaliberData
    
    ''' <summary>
    ''' Contract for a source that lists named items inside one category. Any implementation can be
    ''' swapped in without changing the callers.
    ''' </summary>
    Public Interface IItemsData
        ''' <summary>
        ''' Returns names keyed by integer id for the given categoryId. Because dictionary keys are
        ''' unique, each id appears at most once in the result. The contract does not say whether an
        ''' unknown category gives an empty dictionary or Nothing, so callers should handle both.
        ''' </summary>
        Function GetItems(ByVal categoryId As Integer) As IDictionary(Of Integer, String)
    End Interface
    
End Namespace
Namespace CaliberData
    
    ''' <summary>
    ''' Contract for a source of inspector names, kept separate from the item and category lookups
    ''' so each can be implemented or mocked on its own.
    ''' </summary>
    Public Interface IInspectorData
        ''' <summary>
        ''' Maps inspector ids to names for the supplied refID. As with the other lookups, keys are
        ''' unique and the order of entries is not guaranteed by IDictionary.
        ''' </summary>
        Function GetInspectors(ByVal refID As Integer) As IDictionary(Of Integer, String)
    End Interface
    
End Namespace
Namespace CaliberData
    
    ''' <summary>
    ''' Contract for the top level list of categories. Its keys are the kind of value a caller can
    ''' pass as categoryId to GetItems.
    ''' </summary>
    Public Interface ICategoryData
        ''' <summary>
        ''' Takes no arguments and returns every category as id and name pairs. A caller that loads
        ''' categories first and then items per category needs this call before GetItems.
        ''' </summary>
        Function GetCategories() As IDictionary(Of Integer, String)
    End Interface
    
End Namespace
