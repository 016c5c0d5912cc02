' Turns what an asynchronous web service call hands back into event arguments. One base type keeps
' the call's raw result array and exposes its first slot. Each subclass below only forwards a
' Friend constructor to that base, so each completed event gets its own argument type. The proxy's
' completion callbacks build these from the invoke arguments' Results, Error, Cancelled and
' UserState, as the ExecuteMultipleSQLs and Navi_ExecuteSQL handlers in wsCaliber show. Reading
' Result checks for an error or a cancellation first and throws, so a handler tests Error and
' Cancelled before it touches Result.
Namespace CaliberData.CaliberWS

    ''' <summary>
    ''' The outcome of an asynchronous web service call: the values the call returned (its result
    ''' first, then its ByRef arguments), or the error that ended it.
    ''' </summary>
    Public Class WebServiceCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        ''' <summary>
        ''' Kept by reference as passed, with no copy. Slot 0 is the call's return value and later
        ''' slots are the ByRef arguments in declaration order, as the synchronous methods in
        ''' wsCaliber read them. No member of this file exposes any slot past 0.
        ''' </summary>
        Private ReadOnly results() As Object

        ''' <summary>
        ''' Friend, so only code in this assembly can build one. exception, cancelled and userState
        ''' go to AsyncCompletedEventArgs, which serves them as Error, Cancelled and UserState;
        ''' reading those never throws.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        ''' <summary>The call's return value; throws the call's error, if it ended in one.</summary>
        Public ReadOnly Property Result() As Object
            Get
                ' The error is checked before the cancel flag. With exception set and cancelled
                ' True together, Result throws TargetInvocationException wrapping the error, not
                ' InvalidOperationException. The check runs on each read, so reading Result twice
                ' on a failed call throws twice.
                Me.RaiseExceptionIfNecessary()
                ' Indexes slot 0 directly and returns Object, leaving the cast to the caller. A
                ' results array that is empty makes this throw IndexOutOfRangeException even after
                ' a clean call.
                Return Me.results(0)
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Adds no members. Its handler reads Result, Error, Cancelled and UserState from the base, and
    ''' only its type sets it apart from its siblings.
    ''' </summary>
    Public Class CheckDesktopVersionCompletedEventArgs
        Inherits WebServiceCompletedEventArgs
        Friend Sub New(ByVal results() As Object, ByVal exception As Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            ' Passes all four values on unchanged, so Result here reads the same slot 0 as in any
            ' sibling type.
            MyBase.New(results, exception, cancelled, userState)
        End Sub
    End Class

    Public Class CheckTALBEROAccountRequestStatusCompletedEventArgs
        Inherits WebServiceCompletedEventArgs
        Friend Sub New(ByVal results() As Object, ByVal exception As Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(results, exception, cancelled, userState)
        End Sub
    End Class

    ''' <summary>
    ''' Same shape as the rest; a distinct type per operation lets a handler's signature name which
    ''' call finished, while the data layout stays the one the base defines.
    ''' </summary>
    Public Class CreateDMRootFolderCompletedEventArgs
        Inherits WebServiceCompletedEventArgs
        Friend Sub New(ByVal results() As Object, ByVal exception As Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(results, exception, cancelled, userState)
        End Sub
    End Class

    ''' <summary>
    ''' Being Friend, the constructor lets code outside this assembly receive this type but never
    ''' create it.
    ''' </summary>
    Public Class DeleteCompletedEventArgs
        Inherits WebServiceCompletedEventArgs
        Friend Sub New(ByVal results() As Object, ByVal exception As Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(results, exception, cancelled, userState)
        End Sub
    End Class

    Public Class DownloadCCRDocumentCompletedEventArgs
        Inherits WebServiceCompletedEventArgs
        Friend Sub New(ByVal results() As Object, ByVal exception As Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(results, exception, cancelled, userState)
        End Sub
    End Class

    Public Class DownloadFileCompletedEventArgs
        Inherits WebServiceCompletedEventArgs
        Friend Sub New(ByVal results() As Object, ByVal exception As Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(results, exception, cancelled, userState)
        End Sub
    End Class

    ''' <summary>
    ''' DownloadObject and the two segmented types after it are built alike and differ only by type.
    ''' </summary>
    Public Class DownloadObjectCompletedEventArgs
        Inherits WebServiceCompletedEventArgs
        Friend Sub New(ByVal results() As Object, ByVal exception As Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(results, exception, cancelled, userState)
        End Sub
    End Class

    Public Class DownloadObjectSegmentedCompletedEventArgs
        Inherits WebServiceCompletedEventArgs
        Friend Sub New(ByVal results() As Object, ByVal exception As Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(results, exception, cancelled, userState)
        End Sub
    End Class

    Public Class DownloadPicRecFileCompletedEventArgs
        Inherits WebServiceCompletedEventArgs
        Friend Sub New(ByVal results() As Object, ByVal exception As Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(results, exception, cancelled, userState)
        End Sub
    End Class

    Public Class DownloadPrintedDocumentCompletedEventArgs
        Inherits WebServiceCompletedEventArgs
        Friend Sub New(ByVal results() As Object, ByVal exception As Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(results, exception, cancelled, userState)
        End Sub
    End Class

    ''' <summary>
    ''' Error holds exactly the exception passed in, so a handler can log it without going through
    ''' Result's throw.
    ''' </summary>
    Public Class DownloadTemplateFileCompletedEventArgs
        Inherits WebServiceCompletedEventArgs
        Friend Sub New(ByVal results() As Object, ByVal exception As Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(results, exception, cancelled, userState)
        End Sub
    End Class

    ''' <summary>
    ''' Built by OnExecuteMultipleSQLsOperationCompleted in wsCaliber. That web method's response is
    ''' {Boolean, eMsg}, so Result gives the boxed Boolean, and the server's message sits at index
    ''' 1, which this type does not expose.
    ''' </summary>
    Public Class ExecuteMultipleSQLsCompletedEventArgs
        Inherits WebServiceCompletedEventArgs
        Friend Sub New(ByVal results() As Object, ByVal exception As Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(results, exception, cancelled, userState)
        End Sub
    End Class

    Public Class ExecuteQueryWithTableInputCompletedEventArgs
        Inherits WebServiceCompletedEventArgs
        Friend Sub New(ByVal results() As Object, ByVal exception As Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(results, exception, cancelled, userState)
        End Sub
    End Class

    ''' <summary>
    ''' The ExecuteSP types here and below share the base's rules. How each one's response slots are
    ''' laid out is not fixed by this file.
    ''' </summary>
    Public Class ExecuteSPCompletedEventArgs
        Inherits WebServiceCompletedEventArgs
        Friend Sub New(ByVal results() As Object, ByVal exception As Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(results, exception, cancelled, userState)
        End Sub
    End Class

    Public Class ExecuteSPFillCompletedEventArgs
        Inherits WebServiceCompletedEventArgs
        Friend Sub New(ByVal results() As Object, ByVal exception As Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(results, exception, cancelled, userState)
        End Sub
    End Class

    Public Class ExecuteSPFillWithTableInputCompletedEventArgs
        Inherits WebServiceCompletedEventArgs
        Friend Sub New(ByVal results() As Object, ByVal exception As Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(results, exception, cancelled, userState)
        End Sub
    End Class

    Public Class ExecuteSPWithTableInputsCompletedEventArgs
        Inherits WebServiceCompletedEventArgs
        Friend Sub New(ByVal results() As Object, ByVal exception As Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(results, exception, cancelled, userState)
        End Sub
    End Class

    Public Class ExecuteSPXMLScalarObjectCompletedEventArgs
        Inherits WebServiceCompletedEventArgs
        Friend Sub New(ByVal results() As Object, ByVal exception As Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(results, exception, cancelled, userState)
        End Sub
    End Class

    ''' <summary>
    ''' ExecuteSQL and Navi_ExecuteSQL are separate types, so the two operations raise separately
    ''' typed arguments even though they are built the same way.
    ''' </summary>
    Public Class ExecuteSQLCompletedEventArgs
        Inherits WebServiceCompletedEventArgs
        Friend Sub New(ByVal results() As Object, ByVal exception As Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(results, exception, cancelled, userState)
        End Sub
    End Class

    ''' <summary>
    ''' For the ExecuteScalar response, slot 0 is the scalar already typed Object and slot 1 is
    ''' eMsg. Result needs no cast to pass the scalar on, only to use it.
    ''' </summary>
    Public Class ExecuteScalarCompletedEventArgs
        Inherits WebServiceCompletedEventArgs
        Friend Sub New(ByVal results() As Object, ByVal exception As Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(results, exception, cancelled, userState)
        End Sub
    End Class

    ''' <summary>
    ''' ExecuteScalarSPInteger's response is {Boolean, scal, eMsg}. Result is the success flag, not
    ''' the integer, which sits at index 1 because scal is declared before eMsg among the ByRef
    ''' parameters.
    ''' </summary>
    Public Class ExecuteScalarSPIntegerCompletedEventArgs
        Inherits WebServiceCompletedEventArgs
        Friend Sub New(ByVal results() As Object, ByVal exception As Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(results, exception, cancelled, userState)
        End Sub
    End Class

    Public Class ExecuteXMLScalarObjectCompletedEventArgs
        Inherits WebServiceCompletedEventArgs
        Friend Sub New(ByVal results() As Object, ByVal exception As Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(results, exception, cancelled, userState)
        End Sub
    End Class

    ''' <summary>
    ''' Shaped like DownloadObjectSegmentedCompletedEventArgs; the two stay separate types.
    ''' </summary>
    Public Class FinalizeDownloadObjectSegmentedCompletedEventArgs
        Inherits WebServiceCompletedEventArgs
        Friend Sub New(ByVal results() As Object, ByVal exception As Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(results, exception, cancelled, userState)
        End Sub
    End Class

    Public Class GetAPIARTransactionsCompletedEventArgs
        Inherits WebServiceCompletedEventArgs
        Friend Sub New(ByVal results() As Object, ByVal exception As Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(results, exception, cancelled, userState)
        End Sub
    End Class

    Public Class GetPlatImageCompletedEventArgs
        Inherits WebServiceCompletedEventArgs
        Friend Sub New(ByVal results() As Object, ByVal exception As Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(results, exception, cancelled, userState)
        End Sub
    End Class

    ''' <summary>
    ''' Mirrors GetPlatImageCompletedEventArgs, just as UploadPlatImageSubMap mirrors
    ''' UploadPlatImage further down.
    ''' </summary>
    Public Class GetPlatImageSubMapCompletedEventArgs
        Inherits WebServiceCompletedEventArgs
        Friend Sub New(ByVal results() As Object, ByVal exception As Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(results, exception, cancelled, userState)
        End Sub
    End Class

    Public Class GetServerUpdateFilesCompletedEventArgs
        Inherits WebServiceCompletedEventArgs
        Friend Sub New(ByVal results() As Object, ByVal exception As Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(results, exception, cancelled, userState)
        End Sub
    End Class

    Public Class GetSignatureCompletedEventArgs
        Inherits WebServiceCompletedEventArgs
        Friend Sub New(ByVal results() As Object, ByVal exception As Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(results, exception, cancelled, userState)
        End Sub
    End Class

    Public Class GetStatsCompletedEventArgs
        Inherits WebServiceCompletedEventArgs
        Friend Sub New(ByVal results() As Object, ByVal exception As Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(results, exception, cancelled, userState)
        End Sub
    End Class

    ''' <summary>
    ''' Insert's response is {Boolean, eMsg, newID}. A handler that needs newID cannot get it
    ''' through Result, which gives only the Boolean; newID is in slot 2.
    ''' </summary>
    Public Class InsertCompletedEventArgs
        Inherits WebServiceCompletedEventArgs
        Friend Sub New(ByVal results() As Object, ByVal exception As Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(results, exception, cancelled, userState)
        End Sub
    End Class

    ''' <summary>
    ''' userState is the object given to the Async call that started the operation. With several
    ''' calls of one kind in flight, a handler uses it to pair each completion with its request.
    ''' </summary>
    Public Class LoginDesktopCompletedEventArgs
        Inherits WebServiceCompletedEventArgs
        Friend Sub New(ByVal results() As Object, ByVal exception As Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(results, exception, cancelled, userState)
        End Sub
    End Class

    Public Class LoginReturnCompletedEventArgs
        Inherits WebServiceCompletedEventArgs
        Friend Sub New(ByVal results() As Object, ByVal exception As Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(results, exception, cancelled, userState)
        End Sub
    End Class

    Public Class MigrateLoginCompletedEventArgs
        Inherits WebServiceCompletedEventArgs
        Friend Sub New(ByVal results() As Object, ByVal exception As Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(results, exception, cancelled, userState)
        End Sub
    End Class

    ''' <summary>
    ''' The Navi_ types share the base's rules. Navi_ExecuteSQL's is the one that wsCaliber's
    ''' OnNavi_ExecuteSQLOperationCompleted builds.
    ''' </summary>
    Public Class Navi_ExecuteSPFillCompletedEventArgs
        Inherits WebServiceCompletedEventArgs
        Friend Sub New(ByVal results() As Object, ByVal exception As Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(results, exception, cancelled, userState)
        End Sub
    End Class

    Public Class Navi_ExecuteSPFillPRMSCompletedEventArgs
        Inherits WebServiceCompletedEventArgs
        Friend Sub New(ByVal results() As Object, ByVal exception As Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(results, exception, cancelled, userState)
        End Sub
    End Class

    ''' <summary>
    ''' Built from InvokeCompletedEventArgs by OnNavi_ExecuteSQLOperationCompleted, which creates it
    ''' only when a handler is attached.
    ''' </summary>
    Public Class Navi_ExecuteSQLCompletedEventArgs
        Inherits WebServiceCompletedEventArgs
        Friend Sub New(ByVal results() As Object, ByVal exception As Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(results, exception, cancelled, userState)
        End Sub
    End Class

    Public Class Navi_FillDatasetCompletedEventArgs
        Inherits WebServiceCompletedEventArgs
        Friend Sub New(ByVal results() As Object, ByVal exception As Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(results, exception, cancelled, userState)
        End Sub
    End Class

    Public Class Navi_TestEmailCompletedEventArgs
        Inherits WebServiceCompletedEventArgs
        Friend Sub New(ByVal results() As Object, ByVal exception As Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(results, exception, cancelled, userState)
        End Sub
    End Class

    Public Class PingCompletedEventArgs
        Inherits WebServiceCompletedEventArgs
        Friend Sub New(ByVal results() As Object, ByVal exception As Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(results, exception, cancelled, userState)
        End Sub
    End Class

    Public Class PostGLEntriesCompletedEventArgs
        Inherits WebServiceCompletedEventArgs
        Friend Sub New(ByVal results() As Object, ByVal exception As Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(results, exception, cancelled, userState)
        End Sub
    End Class

    Public Class ReConstructUploadedObjectCompletedEventArgs
        Inherits WebServiceCompletedEventArgs
        Friend Sub New(ByVal results() As Object, ByVal exception As Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(results, exception, cancelled, userState)
        End Sub
    End Class

    Public Class RequestNewTALBEROAccountCompletedEventArgs
        Inherits WebServiceCompletedEventArgs
        Friend Sub New(ByVal results() As Object, ByVal exception As Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(results, exception, cancelled, userState)
        End Sub
    End Class

    ''' <summary>
    ''' When cancelled is True, Result throws InvalidOperationException even if a full results array
    ''' was passed in.
    ''' </summary>
    Public Class SSOLoginDesktopCompletedEventArgs
        Inherits WebServiceCompletedEventArgs
        Friend Sub New(ByVal results() As Object, ByVal exception As Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(results, exception, cancelled, userState)
        End Sub
    End Class

    ''' <summary>
    ''' SelectFill's response is {DataSet, erMsg}, so CType(e.Result, DataSet) gives the filled set,
    ''' and the error text travels in slot 1.
    ''' </summary>
    Public Class SelectFillCompletedEventArgs
        Inherits WebServiceCompletedEventArgs
        Friend Sub New(ByVal results() As Object, ByVal exception As Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(results, exception, cancelled, userState)
        End Sub
    End Class

    Public Class SelectFillTableCompletedEventArgs
        Inherits WebServiceCompletedEventArgs
        Friend Sub New(ByVal results() As Object, ByVal exception As Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(results, exception, cancelled, userState)
        End Sub
    End Class

    ''' <summary>
    ''' SelectScalar, SelectScalarInteger and SelectScalarIntegerMultiple are three types. Of their
    ''' responses, only the multiple one has its layout read in wsCaliber.
    ''' </summary>
    Public Class SelectScalarCompletedEventArgs
        Inherits WebServiceCompletedEventArgs
        Friend Sub New(ByVal results() As Object, ByVal exception As Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(results, exception, cancelled, userState)
        End Sub
    End Class

    Public Class SelectScalarIntegerCompletedEventArgs
        Inherits WebServiceCompletedEventArgs
        Friend Sub New(ByVal results() As Object, ByVal exception As Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(results, exception, cancelled, userState)
        End Sub
    End Class

    ''' <summary>
    ''' SelectScalarIntegerMultiple's response is {Boolean, Integer(), eMsg}. The integer array is
    ''' slot 1, and Result gives only the Boolean.
    ''' </summary>
    Public Class SelectScalarIntegerMultipleCompletedEventArgs
        Inherits WebServiceCompletedEventArgs
        Friend Sub New(ByVal results() As Object, ByVal exception As Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(results, exception, cancelled, userState)
        End Sub
    End Class

    Public Class UpdateCompletedEventArgs
        Inherits WebServiceCompletedEventArgs
        Friend Sub New(ByVal results() As Object, ByVal exception As Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(results, exception, cancelled, userState)
        End Sub
    End Class

    ''' <summary>
    ''' UpdateRA's response is {Boolean, eMsg, RA}. RA lands at index 2, behind the message, the
    ''' reverse of ExecuteScalarSPInteger, where the integer comes before eMsg.
    ''' </summary>
    Public Class UpdateRACompletedEventArgs
        Inherits WebServiceCompletedEventArgs
        Friend Sub New(ByVal results() As Object, ByVal exception As Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(results, exception, cancelled, userState)
        End Sub
    End Class

    Public Class UpdateWithParametersCompletedEventArgs
        Inherits WebServiceCompletedEventArgs
        Friend Sub New(ByVal results() As Object, ByVal exception As Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(results, exception, cancelled, userState)
        End Sub
    End Class

    Public Class UploadCCRDocumentCompletedEventArgs
        Inherits WebServiceCompletedEventArgs
        Friend Sub New(ByVal results() As Object, ByVal exception As Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(results, exception, cancelled, userState)
        End Sub
    End Class

    ''' <summary>
    ''' As with the download types, the constructor keeps the results array by reference. Result
    ''' reads slot 0 of the very array the callback passed in.
    ''' </summary>
    Public Class UploadObjectCompletedEventArgs
        Inherits WebServiceCompletedEventArgs
        Friend Sub New(ByVal results() As Object, ByVal exception As Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(results, exception, cancelled, userState)
        End Sub
    End Class

    Public Class UploadPicRecFileCompletedEventArgs
        Inherits WebServiceCompletedEventArgs
        Friend Sub New(ByVal results() As Object, ByVal exception As Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(results, exception, cancelled, userState)
        End Sub
    End Class

    Public Class UploadPlatImageCompletedEventArgs
        Inherits WebServiceCompletedEventArgs
        Friend Sub New(ByVal results() As Object, ByVal exception As Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(results, exception, cancelled, userState)
        End Sub
    End Class

    Public Class UploadPlatImageSubMapCompletedEventArgs
        Inherits WebServiceCompletedEventArgs
        Friend Sub New(ByVal results() As Object, ByVal exception As Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(results, exception, cancelled, userState)
        End Sub
    End Class

    Public Class UploadPrintedDocumentCompletedEventArgs
        Inherits WebServiceCompletedEventArgs
        Friend Sub New(ByVal results() As Object, ByVal exception As Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(results, exception, cancelled, userState)
        End Sub
    End Class

    Public Class UploadSignatureCompletedEventArgs
        Inherits WebServiceCompletedEventArgs
        Friend Sub New(ByVal results() As Object, ByVal exception As Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(results, exception, cancelled, userState)
        End Sub
    End Class

    ''' <summary>
    ''' Last of the per-operation types. Like the others, it relies wholly on the base for storage
    ''' and for the error check.
    ''' </summary>
    Public Class UploadTemplateFileCompletedEventArgs
        Inherits WebServiceCompletedEventArgs
        Friend Sub New(ByVal results() As Object, ByVal exception As Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            ' exception is Nothing on a call that succeeded and was not cancelled; only then does
            ' Result return slot 0.
            MyBase.New(results, exception, cancelled, userState)
        End Sub
    End Class

End Namespace
