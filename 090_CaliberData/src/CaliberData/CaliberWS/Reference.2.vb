' Wraps a set of SOAP web-service operations so the rest of the program can call them as ordinary
' methods, and defines two plain data classes used in those exchanges. Each operation has three
' entry points. The blocking method sends the arguments and copies the reply back into its ByRef
' parameters. The Async overloads start the same call without waiting. A private handler turns the
' finished call into a public Completed event. Each Async call lazily creates one callback
' delegate per operation and keeps it on the instance for reuse. Option Strict Off permits
' implicit narrowing conversions in this file, but every reply value is still cast explicitly with
' CType.
Option Strict Off
Option Explicit On

Imports System
Imports System.ComponentModel
Imports System.Data
Imports System.Diagnostics
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace CaliberData.CaliberWS
    
    Partial Public Class wsCaliber
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol
        
        '''<remarks/>
        Public Event DownloadObjectSegmentedCompleted As DownloadObjectSegmentedCompletedEventHandler
        
        '''<remarks/>
        Public Event FinalizeDownloadObjectSegmentedCompleted As FinalizeDownloadObjectSegmentedCompletedEventHandler
        
        '''<remarks/>
        Public Event DownloadCCRDocumentCompleted As DownloadCCRDocumentCompletedEventHandler
        
        '''<remarks/>
        Public Event PostGLEntriesCompleted As PostGLEntriesCompletedEventHandler
        
        '''<remarks/>
        Public Event CheckDesktopVersionCompleted As CheckDesktopVersionCompletedEventHandler
        
        '''<remarks/>
        Public Event DownloadFileCompleted As DownloadFileCompletedEventHandler
        
        '''<remarks/>
        Public Event ReConstructUploadedObjectCompleted As ReConstructUploadedObjectCompletedEventHandler
        
        '''<remarks/>
        Public Event GetStatsCompleted As GetStatsCompletedEventHandler
        
        '''<remarks/>
        Public Event GetAPIARTransactionsCompleted As GetAPIARTransactionsCompletedEventHandler
        
        '''<remarks/>
        Public Event RequestNewTALBEROAccountCompleted As RequestNewTALBEROAccountCompletedEventHandler
        
        '''<remarks/>
        Public Event UploadSigCardCompleted As UploadSigCardCompletedEventHandler
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/DownloadObjectSegmented", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function DownloadObjectSegmented(<System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> ByVal usrBin() As Byte, ByRef ds As System.Data.DataSet, ByVal TableName As String, ByVal IDCol As String, ByVal BlobColumn As String, ByRef ID As Integer, ByRef fileIdent As String, ByRef erMsg As String) As Boolean
            ' Invoke serialises all eight arguments, ByRef ones included, into the request. It
            ' returns an array holding the Boolean result at index 0, followed by each ByRef
            ' parameter in declaration order.
            Dim results() As Object = Me.Invoke("DownloadObjectSegmented", New Object() {usrBin, ds, TableName, IDCol, BlobColumn, ID, fileIdent, erMsg})
            ' ByVal parameters get no slot in the reply, so usrBin, TableName, IDCol and
            ' BlobColumn are skipped. That leaves ds at 1, ID at 2, fileIdent at 3 and erMsg at 4.
            ds = CType(results(1),System.Data.DataSet)
            ' If Invoke throws on a fault or network error, none of these assignments run, and the
            ' caller's ds, ID, fileIdent and erMsg keep the values they were passed with.
            ID = CType(results(2),Integer)
            fileIdent = CType(results(3),String)
            erMsg = CType(results(4),String)
            Return CType(results(0),Boolean)
        End Function
        
        '''<remarks/>
        Public Overloads Sub DownloadObjectSegmentedAsync(ByVal usrBin() As Byte, ByVal ds As System.Data.DataSet, ByVal TableName As String, ByVal IDCol As String, ByVal BlobColumn As String, ByVal ID As Integer, ByVal fileIdent As String, ByVal erMsg As String)
            ' Supplies Nothing as userState, so a Completed handler cannot use UserState to tell
            ' apart several calls started through this overload.
            Me.DownloadObjectSegmentedAsync(usrBin, ds, TableName, IDCol, BlobColumn, ID, fileIdent, erMsg, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub DownloadObjectSegmentedAsync(ByVal usrBin() As Byte, ByVal ds As System.Data.DataSet, ByVal TableName As String, ByVal IDCol As String, ByVal BlobColumn As String, ByVal ID As Integer, ByVal fileIdent As String, ByVal erMsg As String, ByVal userState As Object)
            ' The delegate is created only on the first asynchronous call and reused by every
            ' later one on this instance.
            If (Me.DownloadObjectSegmentedOperationCompleted Is Nothing) Then
                Me.DownloadObjectSegmentedOperationCompleted = AddressOf Me.OnDownloadObjectSegmentedOperationCompleted
            End If
            ' InvokeAsync returns immediately. The four outputs are taken ByVal here because their
            ' reply values arrive through the Completed event's Results, not through these
            ' parameters.
            Me.InvokeAsync("DownloadObjectSegmented", New Object() {usrBin, ds, TableName, IDCol, BlobColumn, ID, fileIdent, erMsg}, Me.DownloadObjectSegmentedOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Passed to InvokeAsync as the completion callback, and receives an
        ''' InvokeCompletedEventArgs boxed as Object.
        ''' </summary>
        Private Sub OnDownloadObjectSegmentedOperationCompleted(ByVal arg As Object)
            ' DownloadObjectSegmentedCompletedEvent is the backing field Visual Basic creates for
            ' the event. It stays Nothing while no handler is attached, and in that case the
            ' finished call's outcome is dropped without notice.
            If (Not (Me.DownloadObjectSegmentedCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Results has the same layout as the synchronous array above. Error, Cancelled and
                ' UserState are forwarded unchanged so a handler can tell failure, cancellation
                ' and which call finished.
                RaiseEvent DownloadObjectSegmentedCompleted(Me, New DownloadObjectSegmentedCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/FinalizeDownloadObjectSegmented", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function FinalizeDownloadObjectSegmented(<System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> ByVal usrBin() As Byte, ByVal fileIdent As String, ByRef erMsg As String) As Boolean
            ' Only erMsg is ByRef, so the reply array has two entries: the Boolean at 0 and erMsg
            ' at 1. fileIdent has the same name and type as the value DownloadObjectSegmented
            ' hands back by reference, so a caller can pass that value on here.
            Dim results() As Object = Me.Invoke("FinalizeDownloadObjectSegmented", New Object() {usrBin, fileIdent, erMsg})
            erMsg = CType(results(1),String)
            Return CType(results(0),Boolean)
        End Function
        
        '''<remarks/>
        Public Overloads Sub FinalizeDownloadObjectSegmentedAsync(ByVal usrBin() As Byte, ByVal fileIdent As String, ByVal erMsg As String)
            ' Delegates to the four-argument overload with a Nothing userState, following the same
            ' pattern as every other two-overload pair in this class.
            Me.FinalizeDownloadObjectSegmentedAsync(usrBin, fileIdent, erMsg, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub FinalizeDownloadObjectSegmentedAsync(ByVal usrBin() As Byte, ByVal fileIdent As String, ByVal erMsg As String, ByVal userState As Object)
            ' Each operation keeps its own callback field, so completions for different operations
            ' never share a handler.
            If (Me.FinalizeDownloadObjectSegmentedOperationCompleted Is Nothing) Then
                Me.FinalizeDownloadObjectSegmentedOperationCompleted = AddressOf Me.OnFinalizeDownloadObjectSegmentedOperationCompleted
            End If
            Me.InvokeAsync("FinalizeDownloadObjectSegmented", New Object() {usrBin, fileIdent, erMsg}, Me.FinalizeDownloadObjectSegmentedOperationCompleted, userState)
        End Sub
        
        Private Sub OnFinalizeDownloadObjectSegmentedOperationCompleted(ByVal arg As Object)
            ' Without an attached handler, neither the Boolean result nor erMsg from an
            ' asynchronous finalize call reaches the caller.
            If (Not (Me.FinalizeDownloadObjectSegmentedCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent FinalizeDownloadObjectSegmentedCompleted(Me, New FinalizeDownloadObjectSegmentedCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/DownloadCCRDocument", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function DownloadCCRDocument(<System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> ByVal usrBin() As Byte, <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> ByRef binfile() As Byte, ByVal GroupID As Integer, ByRef erMsg As String) As Boolean
            ' binfile is ByRef and marked base64Binary, so any bytes it already holds are encoded
            ' into the request as well as read from the reply. A large array passed in therefore
            ' enlarges the request.
            Dim results() As Object = Me.Invoke("DownloadCCRDocument", New Object() {usrBin, binfile, GroupID, erMsg})
            ' The reply gives binfile at 1 and erMsg at 2. GroupID is ByVal and has no slot in the
            ' reply.
            binfile = CType(results(1),Byte())
            erMsg = CType(results(2),String)
            Return CType(results(0),Boolean)
        End Function
        
        '''<remarks/>
        Public Overloads Sub DownloadCCRDocumentAsync(ByVal usrBin() As Byte, ByVal binfile() As Byte, ByVal GroupID As Integer, ByVal erMsg As String)
            Me.DownloadCCRDocumentAsync(usrBin, binfile, GroupID, erMsg, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub DownloadCCRDocumentAsync(ByVal usrBin() As Byte, ByVal binfile() As Byte, ByVal GroupID As Integer, ByVal erMsg As String, ByVal userState As Object)
            ' As with the other operations, the check only prevents re-creating the delegate and
            ' does not limit how many calls may run at once.
            If (Me.DownloadCCRDocumentOperationCompleted Is Nothing) Then
                Me.DownloadCCRDocumentOperationCompleted = AddressOf Me.OnDownloadCCRDocumentOperationCompleted
            End If
            Me.InvokeAsync("DownloadCCRDocument", New Object() {usrBin, binfile, GroupID, erMsg}, Me.DownloadCCRDocumentOperationCompleted, userState)
        End Sub
        
        Private Sub OnDownloadCCRDocumentOperationCompleted(ByVal arg As Object)
            ' The event's backing field is tested rather than the event itself, since Visual Basic
            ' does not allow an event to be compared with Nothing directly.
            If (Not (Me.DownloadCCRDocumentCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent DownloadCCRDocumentCompleted(Me, New DownloadCCRDocumentCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/PostGLEntries", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function PostGLEntries(<System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> ByVal usrBin() As Byte, ByRef dsEntries As System.Data.DataSet, ByRef erMsg As String) As Boolean
            ' dsEntries travels both ways: its current contents form part of the request, and the
            ' reply's DataSet at index 1 is assigned back to the caller's variable.
            Dim results() As Object = Me.Invoke("PostGLEntries", New Object() {usrBin, dsEntries, erMsg})
            dsEntries = CType(results(1),System.Data.DataSet)
            erMsg = CType(results(2),String)
            ' The Boolean at index 0 is the service's own result, separate from erMsg. A call can
            ' therefore return normally yet report False, and that case is seen only through the
            ' return value and erMsg.
            Return CType(results(0),Boolean)
        End Function
        
        '''<remarks/>
        Public Overloads Sub PostGLEntriesAsync(ByVal usrBin() As Byte, ByVal dsEntries As System.Data.DataSet, ByVal erMsg As String)
            Me.PostGLEntriesAsync(usrBin, dsEntries, erMsg, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub PostGLEntriesAsync(ByVal usrBin() As Byte, ByVal dsEntries As System.Data.DataSet, ByVal erMsg As String, ByVal userState As Object)
            ' The callback created here is stored on the instance, so it lives as long as this
            ' client object.
            If (Me.PostGLEntriesOperationCompleted Is Nothing) Then
                Me.PostGLEntriesOperationCompleted = AddressOf Me.OnPostGLEntriesOperationCompleted
            End If
            Me.InvokeAsync("PostGLEntries", New Object() {usrBin, dsEntries, erMsg}, Me.PostGLEntriesOperationCompleted, userState)
        End Sub
        
        Private Sub OnPostGLEntriesOperationCompleted(ByVal arg As Object)
            ' A handler attached after the call started but before it finished still receives the
            ' event, because the check runs only at completion.
            If (Not (Me.PostGLEntriesCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent PostGLEntriesCompleted(Me, New PostGLEntriesCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/CheckDesktopVersion", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function CheckDesktopVersion(ByVal curFilePath() As String, ByVal curFileVersion() As String, ByRef UpgradeFileIDs() As Integer, ByRef newFile() As String, ByRef UpgradesExist As Boolean, ByRef erMsg As String) As Boolean
            ' Four outputs come back in the reply: UpgradeFileIDs at 1, newFile at 2,
            ' UpgradesExist at 3 and erMsg at 4. curFilePath and curFileVersion are send-only
            ' arrays.
            Dim results() As Object = Me.Invoke("CheckDesktopVersion", New Object() {curFilePath, curFileVersion, UpgradeFileIDs, newFile, UpgradesExist, erMsg})
            UpgradeFileIDs = CType(results(1),Integer())
            newFile = CType(results(2),String())
            ' UpgradesExist is returned separately from the method's Boolean at index 0, so the
            ' two values can differ. For example, True with UpgradesExist False means the call
            ' succeeded and reported no upgrades.
            UpgradesExist = CType(results(3),Boolean)
            erMsg = CType(results(4),String)
            Return CType(results(0),Boolean)
        End Function
        
        '''<remarks/>
        Public Overloads Sub CheckDesktopVersionAsync(ByVal curFilePath() As String, ByVal curFileVersion() As String, ByVal UpgradeFileIDs() As Integer, ByVal newFile() As String, ByVal UpgradesExist As Boolean, ByVal erMsg As String)
            Me.CheckDesktopVersionAsync(curFilePath, curFileVersion, UpgradeFileIDs, newFile, UpgradesExist, erMsg, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub CheckDesktopVersionAsync(ByVal curFilePath() As String, ByVal curFileVersion() As String, ByVal UpgradeFileIDs() As Integer, ByVal newFile() As String, ByVal UpgradesExist As Boolean, ByVal erMsg As String, ByVal userState As Object)
            ' The callback field is filled once, so later calls skip straight to InvokeAsync.
            If (Me.CheckDesktopVersionOperationCompleted Is Nothing) Then
                Me.CheckDesktopVersionOperationCompleted = AddressOf Me.OnCheckDesktopVersionOperationCompleted
            End If
            Me.InvokeAsync("CheckDesktopVersion", New Object() {curFilePath, curFileVersion, UpgradeFileIDs, newFile, UpgradesExist, erMsg}, Me.CheckDesktopVersionOperationCompleted, userState)
        End Sub
        
        Private Sub OnCheckDesktopVersionOperationCompleted(ByVal arg As Object)
            ' The test and the RaiseEvent both use the same backing field. RaiseEvent itself does
            ' nothing when that field is Nothing, so the test mainly avoids building the event
            ' arguments for no one.
            If (Not (Me.CheckDesktopVersionCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent CheckDesktopVersionCompleted(Me, New CheckDesktopVersionCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/DownloadFile", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function DownloadFile(ByVal UpgradeFileID As Integer, <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> ByRef binFile() As Byte, ByRef erMsg As String) As Boolean
            ' UpgradeFileID is a single Integer of the same type as the elements of
            ' CheckDesktopVersion's UpgradeFileIDs array, so each of those values can be passed
            ' here one at a time.
            Dim results() As Object = Me.Invoke("DownloadFile", New Object() {UpgradeFileID, binFile, erMsg})
            ' The reply gives binFile at 1 and erMsg at 2. binFile is overwritten with whatever
            ' byte array the service returned.
            binFile = CType(results(1),Byte())
            erMsg = CType(results(2),String)
            Return CType(results(0),Boolean)
        End Function
        
        '''<remarks/>
        Public Overloads Sub DownloadFileAsync(ByVal UpgradeFileID As Integer, ByVal binFile() As Byte, ByVal erMsg As String)
            Me.DownloadFileAsync(UpgradeFileID, binFile, erMsg, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub DownloadFileAsync(ByVal UpgradeFileID As Integer, ByVal binFile() As Byte, ByVal erMsg As String, ByVal userState As Object)
            ' Same lazy delegate setup as the other operations, keyed to DownloadFile.
            If (Me.DownloadFileOperationCompleted Is Nothing) Then
                Me.DownloadFileOperationCompleted = AddressOf Me.OnDownloadFileOperationCompleted
            End If
            Me.InvokeAsync("DownloadFile", New Object() {UpgradeFileID, binFile, erMsg}, Me.DownloadFileOperationCompleted, userState)
        End Sub
        
        Private Sub OnDownloadFileOperationCompleted(ByVal arg As Object)
            ' Handlers of DownloadFileCompleted receive only what the reply carried. Without a
            ' handler, the downloaded bytes from an asynchronous call are discarded.
            If (Not (Me.DownloadFileCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent DownloadFileCompleted(Me, New DownloadFileCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/ReConstructUploadedObject", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function ReConstructUploadedObject(<System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> ByVal usrBin() As Byte, ByVal fileIdent As String, ByVal TableName As String, ByVal IDCol As String, ByVal BlobColumn As String, ByRef ID As Integer, ByRef erMsg As String) As Boolean
            ' Of the seven arguments only ID and erMsg are ByRef. The reply array is therefore
            ' Boolean at 0, ID at 1 and erMsg at 2.
            Dim results() As Object = Me.Invoke("ReConstructUploadedObject", New Object() {usrBin, fileIdent, TableName, IDCol, BlobColumn, ID, erMsg})
            ' ID is sent with the caller's value and then replaced by the value in the reply.
            ID = CType(results(1),Integer)
            erMsg = CType(results(2),String)
            Return CType(results(0),Boolean)
        End Function
        
        '''<remarks/>
        Public Overloads Sub ReConstructUploadedObjectAsync(ByVal usrBin() As Byte, ByVal fileIdent As String, ByVal TableName As String, ByVal IDCol As String, ByVal BlobColumn As String, ByVal ID As Integer, ByVal erMsg As String)
            Me.ReConstructUploadedObjectAsync(usrBin, fileIdent, TableName, IDCol, BlobColumn, ID, erMsg, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub ReConstructUploadedObjectAsync(ByVal usrBin() As Byte, ByVal fileIdent As String, ByVal TableName As String, ByVal IDCol As String, ByVal BlobColumn As String, ByVal ID As Integer, ByVal erMsg As String, ByVal userState As Object)
            ' The callback field is shared by every ReConstructUploadedObjectAsync call on this
            ' instance.
            If (Me.ReConstructUploadedObjectOperationCompleted Is Nothing) Then
                Me.ReConstructUploadedObjectOperationCompleted = AddressOf Me.OnReConstructUploadedObjectOperationCompleted
            End If
            Me.InvokeAsync("ReConstructUploadedObject", New Object() {usrBin, fileIdent, TableName, IDCol, BlobColumn, ID, erMsg}, Me.ReConstructUploadedObjectOperationCompleted, userState)
        End Sub
        
        Private Sub OnReConstructUploadedObjectOperationCompleted(ByVal arg As Object)
            ' The args are cast from Object because InvokeAsync hands the callback a plain Object.
            If (Not (Me.ReConstructUploadedObjectCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent ReConstructUploadedObjectCompleted(Me, New ReConstructUploadedObjectCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetStats", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetStats(ByVal pwd As String, ByRef ds As System.Data.DataSet, ByRef eMsg As String) As Boolean
            ' pwd is sent as a plain string element, unlike most operations here, which take a
            ' usrBin byte array.
            Dim results() As Object = Me.Invoke("GetStats", New Object() {pwd, ds, eMsg})
            ' The reply gives ds at 1 and eMsg at 2, and ds is replaced by the returned DataSet.
            ds = CType(results(1),System.Data.DataSet)
            eMsg = CType(results(2),String)
            Return CType(results(0),Boolean)
        End Function
        
        '''<remarks/>
        Public Overloads Sub GetStatsAsync(ByVal pwd As String, ByVal ds As System.Data.DataSet, ByVal eMsg As String)
            Me.GetStatsAsync(pwd, ds, eMsg, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub GetStatsAsync(ByVal pwd As String, ByVal ds As System.Data.DataSet, ByVal eMsg As String, ByVal userState As Object)
            ' The lazy setup is repeated per operation rather than shared, since each callback
            ' raises a different event.
            If (Me.GetStatsOperationCompleted Is Nothing) Then
                Me.GetStatsOperationCompleted = AddressOf Me.OnGetStatsOperationCompleted
            End If
            Me.InvokeAsync("GetStats", New Object() {pwd, ds, eMsg}, Me.GetStatsOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetStatsOperationCompleted(ByVal arg As Object)
            ' Uses the backing field of GetStatsCompleted. A call made with no handler attached
            ' completes without any visible effect.
            If (Not (Me.GetStatsCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetStatsCompleted(Me, New GetStatsCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetAPIARTransactions", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetAPIARTransactions(ByVal pwd As String, ByVal dtUntilDate As Date, ByRef ds As System.Data.DataSet, ByRef eMsg As String) As Boolean
            ' dtUntilDate is a ByVal Date, so it is only sent. The reply then holds ds at 1 and
            ' eMsg at 2.
            Dim results() As Object = Me.Invoke("GetAPIARTransactions", New Object() {pwd, dtUntilDate, ds, eMsg})
            ds = CType(results(1),System.Data.DataSet)
            eMsg = CType(results(2),String)
            ' As in the other operations, a thrown exception from Invoke leaves ds and eMsg as the
            ' caller passed them.
            Return CType(results(0),Boolean)
        End Function
        
        '''<remarks/>
        Public Overloads Sub GetAPIARTransactionsAsync(ByVal pwd As String, ByVal dtUntilDate As Date, ByVal ds As System.Data.DataSet, ByVal eMsg As String)
            Me.GetAPIARTransactionsAsync(pwd, dtUntilDate, ds, eMsg, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub GetAPIARTransactionsAsync(ByVal pwd As String, ByVal dtUntilDate As Date, ByVal ds As System.Data.DataSet, ByVal eMsg As String, ByVal userState As Object)
            ' The callback delegate is kept on the instance after the first asynchronous call.
            If (Me.GetAPIARTransactionsOperationCompleted Is Nothing) Then
                Me.GetAPIARTransactionsOperationCompleted = AddressOf Me.OnGetAPIARTransactionsOperationCompleted
            End If
            Me.InvokeAsync("GetAPIARTransactions", New Object() {pwd, dtUntilDate, ds, eMsg}, Me.GetAPIARTransactionsOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetAPIARTransactionsOperationCompleted(ByVal arg As Object)
            ' Results, Error, Cancelled and UserState are copied into the event's own argument
            ' type before raising.
            If (Not (Me.GetAPIARTransactionsCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetAPIARTransactionsCompleted(Me, New GetAPIARTransactionsCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/RequestNewTALBEROAccount", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function RequestNewTALBEROAccount(<System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> ByVal usrBin() As Byte, ByVal referenceid As String, ByVal filedata As String, ByVal ppbcid As String, ByVal ppbcs As String, ByVal btest As Boolean, ByRef ermsg As String) As Boolean
            ' btest and the five other inputs are ByVal. Only ermsg is ByRef, so the reply is
            ' Boolean at 0 and ermsg at 1.
            Dim results() As Object = Me.Invoke("RequestNewTALBEROAccount", New Object() {usrBin, referenceid, filedata, ppbcid, ppbcs, btest, ermsg})
            ermsg = CType(results(1),String)
            Return CType(results(0),Boolean)
        End Function
        
        '''<remarks/>
        Public Overloads Sub RequestNewTALBEROAccountAsync(ByVal usrBin() As Byte, ByVal referenceid As String, ByVal filedata As String, ByVal ppbcid As String, ByVal ppbcs As String, ByVal btest As Boolean, ByVal ermsg As String)
            Me.RequestNewTALBEROAccountAsync(usrBin, referenceid, filedata, ppbcid, ppbcs, btest, ermsg, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub RequestNewTALBEROAccountAsync(ByVal usrBin() As Byte, ByVal referenceid As String, ByVal filedata As String, ByVal ppbcid As String, ByVal ppbcs As String, ByVal btest As Boolean, ByVal ermsg As String, ByVal userState As Object)
            ' The delegate is created once and reused for every later asynchronous call of this
            ' operation.
            If (Me.RequestNewTALBEROAccountOperationCompleted Is Nothing) Then
                Me.RequestNewTALBEROAccountOperationCompleted = AddressOf Me.OnRequestNewTALBEROAccountOperationCompleted
            End If
            Me.InvokeAsync("RequestNewTALBEROAccount", New Object() {usrBin, referenceid, filedata, ppbcid, ppbcs, btest, ermsg}, Me.RequestNewTALBEROAccountOperationCompleted, userState)
        End Sub
        
        Private Sub OnRequestNewTALBEROAccountOperationCompleted(ByVal arg As Object)
            ' No handler means the outcome of an asynchronous request is lost.
            If (Not (Me.RequestNewTALBEROAccountCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent RequestNewTALBEROAccountCompleted(Me, New RequestNewTALBEROAccountCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/UploadSigCard", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function UploadSigCard(<System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> ByVal usrBin() As Byte, ByVal referenceid As String, ByVal filedata As String, ByVal filename As String, ByVal ppbcid As String, ByVal ppbcs As String, ByVal btest As Boolean, ByRef ermsg As String) As Boolean
            ' This call carries the same inputs as RequestNewTALBEROAccount plus filename, placed
            ' after filedata. The reply again has only the Boolean at 0 and ermsg at 1.
            Dim results() As Object = Me.Invoke("UploadSigCard", New Object() {usrBin, referenceid, filedata, filename, ppbcid, ppbcs, btest, ermsg})
            ermsg = CType(results(1),String)
            Return CType(results(0),Boolean)
        End Function
        
        '''<remarks/>
        Public Overloads Sub UploadSigCardAsync(ByVal usrBin() As Byte, ByVal referenceid As String, ByVal filedata As String, ByVal filename As String, ByVal ppbcid As String, ByVal ppbcs As String, ByVal btest As Boolean, ByVal ermsg As String)
            Me.UploadSigCardAsync(usrBin, referenceid, filedata, filename, ppbcid, ppbcs, btest, ermsg, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub UploadSigCardAsync(ByVal usrBin() As Byte, ByVal referenceid As String, ByVal filedata As String, ByVal filename As String, ByVal ppbcid As String, ByVal ppbcs As String, ByVal btest As Boolean, ByVal ermsg As String, ByVal userState As Object)
            ' As elsewhere, the stored callback is reused by every later UploadSigCardAsync call.
            If (Me.UploadSigCardOperationCompleted Is Nothing) Then
                Me.UploadSigCardOperationCompleted = AddressOf Me.OnUploadSigCardOperationCompleted
            End If
            Me.InvokeAsync("UploadSigCard", New Object() {usrBin, referenceid, filedata, filename, ppbcid, ppbcs, btest, ermsg}, Me.UploadSigCardOperationCompleted, userState)
        End Sub
        
        Private Sub OnUploadSigCardOperationCompleted(ByVal arg As Object)
            ' The backing field of UploadSigCardCompleted decides whether anything is raised.
            If (Not (Me.UploadSigCardCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent UploadSigCardCompleted(Me, New UploadSigCardCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        Public Shadows Sub CancelAsync(ByVal userState As Object)
            ' Shadows the base method and simply forwards userState to it. Only a pending
            ' asynchronous call started with that same userState is targeted.
            MyBase.CancelAsync(userState)
        End Sub
        
        ''' <summary>
        ''' Returns True only when the given URL names the local host on a port of 1024 or above.
        ''' </summary>
        Private Function IsLocalFileSystemWebService(ByVal url As String) As Boolean
            ' Nothing or String.Empty returns False before any Uri is built.
            If ((url Is Nothing)  _
                        OrElse (url Is String.Empty)) Then
                Return false
            End If
            ' Any other non-empty string that is not an absolute URI makes the Uri constructor
            ' throw, so malformed input raises instead of returning False.
            Dim wsUri As System.Uri = New System.Uri(url)
            ' The host match ignores case, and the port must be at least 1024. For example,
            ' localhost on port 8080 gives True, while localhost on the default HTTP port 80 gives
            ' False.
            If ((wsUri.Port >= 1024)  _
                        AndAlso (String.Compare(wsUri.Host, "localHost", System.StringComparison.OrdinalIgnoreCase) = 0)) Then
                Return true
            End If
            Return false
        End Function
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9037.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute(Namespace:="http://tempuri.org/")>  _
    Public Class SSOLoginResult
        
        ''' <summary>
        ''' Each private field backs exactly one public property of the same name. The XmlSerializer
        ''' reads and writes the properties, not the fields.
        ''' </summary>
        Private userNameField As String
        
        Private passwordField As String
        
        ''' <summary>
        ''' A Boolean defaults to False, so a reply that omits this element leaves the result
        ''' unauthenticated.
        ''' </summary>
        Private isAuthenticatedField As Boolean
        
        ''' <summary>
        ''' ErrorMessage stays Nothing unless a value is set or read from XML.
        ''' </summary>
        Private errorMessageField As String
        
        '''<remarks/>
        Public Property UserName() As String
            Get
                ' Plain getter with no validation, so whatever was deserialised or assigned is
                ' returned as is.
                Return Me.userNameField
            End Get
            Set
                Me.userNameField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property Password() As String
            Get
                Return Me.passwordField
            End Get
            Set
                Me.passwordField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property IsAuthenticated() As Boolean
            Get
                Return Me.isAuthenticatedField
            End Get
            Set
                ' Setting this property changes only this object and performs no check against the
                ' other fields.
                Me.isAuthenticatedField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property ErrorMessage() As String
            Get
                Return Me.errorMessageField
            End Get
            Set
                Me.errorMessageField = value
            End Set
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9037.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute(Namespace:="http://tempuri.org/")>  _
    Public Class Usr
        
        ''' <summary>
        ''' A flag kept beside AssignedCostCenters. No code here links the two, so both can be set
        ''' at once.
        ''' </summary>
        Private allCostCentersField As Boolean
        
        ''' <summary>
        ''' The array may be Nothing, and callers must check before indexing.
        ''' </summary>
        Private assignedCostCentersField() As Integer
        
        ''' <summary>
        ''' Holds a UserTypes value and defaults to that enum's zero value when unset.
        ''' </summary>
        Private userTypeField As UserTypes
        
        Private refIDField As Integer
        
        Private roleIDField As Integer
        
        Private usernameField As String
        
        Private passwordField As String
        
        Private firstNameField As String
        
        Private lastNameField As String
        
        Private divisionIDField As Integer
        
        ''' <summary>
        ''' Typed as Object(), so elements may be of any type, and each must be cast by the reader.
        ''' </summary>
        Private divisionIDsField() As Object
        
        ''' <summary>
        ''' Also an untyped Object() array, with no checking of element types on get or set.
        ''' </summary>
        Private allowedRolePropertiesField() As Object
        
        '''<remarks/>
        Public Property AllCostCenters() As Boolean
            Get
                Return Me.allCostCentersField
            End Get
            Set
                Me.allCostCentersField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property AssignedCostCenters() As Integer()
            Get
                ' Returns the stored array reference itself, so changing an element through it
                ' changes this object's contents.
                Return Me.assignedCostCentersField
            End Get
            Set
                Me.assignedCostCentersField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property UserType() As UserTypes
            Get
                Return Me.userTypeField
            End Get
            Set
                Me.userTypeField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property RefID() As Integer
            Get
                Return Me.refIDField
            End Get
            Set
                Me.refIDField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property RoleID() As Integer
            Get
                Return Me.roleIDField
            End Get
            Set
                Me.roleIDField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property Username() As String
            Get
                Return Me.usernameField
            End Get
            Set
                ' Username and Password are stored as ordinary strings, with no transformation on
                ' get or set.
                Me.usernameField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property Password() As String
            Get
                Return Me.passwordField
            End Get
            Set
                Me.passwordField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property FirstName() As String
            Get
                Return Me.firstNameField
            End Get
            Set
                Me.firstNameField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property LastName() As String
            Get
                Return Me.lastNameField
            End Get
            Set
                Me.lastNameField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property DivisionID() As Integer
            Get
                ' DivisionID is a single Integer stored independently of the DivisionIDs array.
                ' Nothing here keeps the two in agreement.
                Return Me.divisionIDField
            End Get
            Set
                Me.divisionIDField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property DivisionIDs() As Object()
            Get
                Return Me.divisionIDsField
            End Get
            Set
                ' Assigning Nothing is accepted and clears the array.
                Me.divisionIDsField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property AllowedRoleProperties() As Object()
            Get
                Return Me.allowedRolePropertiesField
            End Get
            Set
                ' The setter stores the reference as given, so later changes by the caller to that
                ' array are seen here.
                Me.allowedRolePropertiesField = value
            End Set
        End Property
    End Class
    
End Namespace
