' Provides a SOAP client proxy over SoapHttpClientProtocol for three remote operations, each in a
' blocking form and an event-based async form. The blocking methods pack their arguments into an
' object array for Invoke and unpack the returned array by position: slot 0 holds the return value
' and later slots hold the ByRef outputs in declaration order. The async forms pass the same array
' to InvokeAsync with a callback created on first use; that callback wraps the base
' InvokeCompletedEventArgs in a typed args class and raises the matching event. The constructor
' and the shadowing Url and UseDefaultCredentials properties share one flag, so default
' credentials switched on automatically for a localhost endpoint are dropped when the URL moves
' elsewhere, unless the caller set them.
Option Strict Off
Option Explicit On

Imports System
Imports System.ComponentModel
Imports System.Diagnostics
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace NaviApp
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3761.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Web.Services.WebServiceBindingAttribute(Name:="NaviAppSoap", [Namespace]:="http://obvalor.com/Navi/")>  _
    Partial Public Class NaviApp
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol
        
        ''' <summary>
        ''' Each operation has one completion callback, created on its first async call and reused
        ''' by later calls; it is handed to InvokeAsync.
        ''' </summary>
        Private DownloadDataOperationCompleted As System.Threading.SendOrPostCallback
        
        Private UploadEDTransactionOperationCompleted As System.Threading.SendOrPostCallback
        
        Private SendErrorOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' This flag is false only when the constructor itself switched default credentials on for
        ''' a local endpoint. It becomes true when the constructor finds a non-local URL or whenever
        ''' a caller sets UseDefaultCredentials.
        ''' </summary>
        Private useDefaultCredentialsSetExplicitly As Boolean
        
        '''<remarks/>
        Public Sub New()
            MyBase.New
            ' The endpoint comes from application settings and is assigned through the shadowing
            ' Url setter below rather than straight to the base property.
            Me.Url = Global.Caliber.My.MySettings.Default.Caliber_NaviApp_NaviApp
            ' Example: a URL whose host is localhost and whose port is 8080 passes this test, so
            ' default credentials are turned on and the flag stays false, leaving a later Url
            ' change free to undo them.
            If (Me.IsLocalFileSystemWebService(Me.Url) = true) Then
                ' The assignment goes through the shadowing setter, which marks the credentials as
                ' explicit, so the next line must come after it to put the flag back to false.
                Me.UseDefaultCredentials = true
                Me.useDefaultCredentialsSetExplicitly = false
            Else
                ' A non-local endpoint marks the credentials as explicit, so the Url setter will
                ' never clear them later.
                Me.useDefaultCredentialsSetExplicitly = true
            End If
        End Sub
        
        Public Shadows Property Url() As String
            Get
                Return MyBase.Url
            End Get
            Set
                ' All three conditions must hold: the old URL is local, the credentials were not
                ' set by a caller, and the new URL is not local. Moving from localhost port 8080
                ' to a remote host clears the credentials; moving between two localhost URLs keeps
                ' them.
                If (((Me.IsLocalFileSystemWebService(MyBase.Url) = true)  _
                            AndAlso (Me.useDefaultCredentialsSetExplicitly = false))  _
                            AndAlso (Me.IsLocalFileSystemWebService(value) = false)) Then
                    ' This writes the base property directly, so the explicit flag stays false.
                    MyBase.UseDefaultCredentials = false
                End If
                MyBase.Url = value
            End Set
        End Property
        
        Public Shadows Property UseDefaultCredentials() As Boolean
            Get
                Return MyBase.UseDefaultCredentials
            End Get
            Set
                MyBase.UseDefaultCredentials = value
                ' Any assignment counts as explicit, even one that repeats the current value, and
                ' after it the Url setter never touches the credentials.
                Me.useDefaultCredentialsSetExplicitly = true
            End Set
        End Property
        
        '''<remarks/>
        Public Event DownloadDataCompleted As DownloadDataCompletedEventHandler
        
        '''<remarks/>
        Public Event UploadEDTransactionCompleted As UploadEDTransactionCompletedEventHandler
        
        '''<remarks/>
        Public Event SendErrorCompleted As SendErrorCompletedEventHandler
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://obvalor.com/Navi/DownloadData", RequestNamespace:="http://obvalor.com/Navi/", ResponseNamespace:="http://obvalor.com/Navi/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function DownloadData(ByVal username As String, ByVal pwd As String, <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> ByRef bin() As Byte, ByRef eMsg As String) As Boolean
            ' The array order must match the service's parameter order. bin and eMsg are sent as
            ' inputs too because they are ByRef.
            Dim results() As Object = Me.Invoke("DownloadData", New Object() {username, pwd, bin, eMsg})
            ' The results array holds the Boolean return value at index 0, then bin at 1 and eMsg
            ' at 2.
            bin = CType(results(1),Byte())
            eMsg = CType(results(2),String)
            Return CType(results(0),Boolean)
        End Function
        
        '''<remarks/>
        Public Overloads Sub DownloadDataAsync(ByVal username As String, ByVal pwd As String, ByVal bin() As Byte, ByVal eMsg As String)
            Me.DownloadDataAsync(username, pwd, bin, eMsg, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub DownloadDataAsync(ByVal username As String, ByVal pwd As String, ByVal bin() As Byte, ByVal eMsg As String, ByVal userState As Object)
            ' The delegate is created only on the first async call; later calls reuse the stored
            ' one.
            If (Me.DownloadDataOperationCompleted Is Nothing) Then
                Me.DownloadDataOperationCompleted = AddressOf Me.OnDownloadDataOperationCompleted
            End If
            ' Here bin and eMsg are ByVal, so their returned values reach the caller only through
            ' DownloadDataCompletedEventArgs.
            Me.InvokeAsync("DownloadData", New Object() {username, pwd, bin, eMsg}, Me.DownloadDataOperationCompleted, userState)
        End Sub
        
        Private Sub OnDownloadDataOperationCompleted(ByVal arg As Object)
            ' The event is raised only if a handler is attached; otherwise the result, including
            ' any error, is dropped.
            If (Not (Me.DownloadDataCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The raw results array is passed on unchanged, so the event args read the same
                ' positions as the blocking call.
                RaiseEvent DownloadDataCompleted(Me, New DownloadDataCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://obvalor.com/Navi/UploadEDTransaction", RequestNamespace:="http://obvalor.com/Navi/", ResponseNamespace:="http://obvalor.com/Navi/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function UploadEDTransaction(ByVal CustomerID As Integer, ByVal MgmtCOName As String, ByVal pDocID As Integer, ByVal UnitAccountID As Integer, ByVal AccountNumber As String, ByVal UnitAddress As String, ByVal Preparer As String, ByVal TemplateID As Integer, ByVal TemplateName As String, ByVal TransactionDate As Date, ByVal LocalEDTransID As Integer, ByRef eMsg As String) As Boolean
            ' Twelve arguments go out. Only eMsg is ByRef, so it is the sole output and lands at
            ' index 1 after the return value.
            Dim results() As Object = Me.Invoke("UploadEDTransaction", New Object() {CustomerID, MgmtCOName, pDocID, UnitAccountID, AccountNumber, UnitAddress, Preparer, TemplateID, TemplateName, TransactionDate, LocalEDTransID, eMsg})
            eMsg = CType(results(1),String)
            Return CType(results(0),Boolean)
        End Function
        
        '''<remarks/>
        Public Overloads Sub UploadEDTransactionAsync(ByVal CustomerID As Integer, ByVal MgmtCOName As String, ByVal pDocID As Integer, ByVal UnitAccountID As Integer, ByVal AccountNumber As String, ByVal UnitAddress As String, ByVal Preparer As String, ByVal TemplateID As Integer, ByVal TemplateName As String, ByVal TransactionDate As Date, ByVal LocalEDTransID As Integer, ByVal eMsg As String)
            Me.UploadEDTransactionAsync(CustomerID, MgmtCOName, pDocID, UnitAccountID, AccountNumber, UnitAddress, Preparer, TemplateID, TemplateName, TransactionDate, LocalEDTransID, eMsg, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub UploadEDTransactionAsync(ByVal CustomerID As Integer, ByVal MgmtCOName As String, ByVal pDocID As Integer, ByVal UnitAccountID As Integer, ByVal AccountNumber As String, ByVal UnitAddress As String, ByVal Preparer As String, ByVal TemplateID As Integer, ByVal TemplateName As String, ByVal TransactionDate As Date, ByVal LocalEDTransID As Integer, ByVal eMsg As String, ByVal userState As Object)
            If (Me.UploadEDTransactionOperationCompleted Is Nothing) Then
                Me.UploadEDTransactionOperationCompleted = AddressOf Me.OnUploadEDTransactionOperationCompleted
            End If
            Me.InvokeAsync("UploadEDTransaction", New Object() {CustomerID, MgmtCOName, pDocID, UnitAccountID, AccountNumber, UnitAddress, Preparer, TemplateID, TemplateName, TransactionDate, LocalEDTransID, eMsg}, Me.UploadEDTransactionOperationCompleted, userState)
        End Sub
        
        Private Sub OnUploadEDTransactionOperationCompleted(ByVal arg As Object)
            If (Not (Me.UploadEDTransactionCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent UploadEDTransactionCompleted(Me, New UploadEDTransactionCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://obvalor.com/Navi/SendError", RequestNamespace:="http://obvalor.com/Navi/", ResponseNamespace:="http://obvalor.com/Navi/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Sub SendError(ByVal err As CaliberError)
            ' No results are read, because this operation returns nothing.
            Me.Invoke("SendError", New Object() {err})
        End Sub
        
        '''<remarks/>
        Public Overloads Sub SendErrorAsync(ByVal err As CaliberError)
            Me.SendErrorAsync(err, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub SendErrorAsync(ByVal err As CaliberError, ByVal userState As Object)
            If (Me.SendErrorOperationCompleted Is Nothing) Then
                Me.SendErrorOperationCompleted = AddressOf Me.OnSendErrorOperationCompleted
            End If
            ' The async form differs from the blocking one only by the callback and userState that
            ' InvokeAsync carries to completion.
            Me.InvokeAsync("SendError", New Object() {err}, Me.SendErrorOperationCompleted, userState)
        End Sub
        
        Private Sub OnSendErrorOperationCompleted(ByVal arg As Object)
            If (Not (Me.SendErrorCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' No typed args class exists here: plain AsyncCompletedEventArgs carries only the
                ' error, the cancellation flag and the user state.
                RaiseEvent SendErrorCompleted(Me, New System.ComponentModel.AsyncCompletedEventArgs(invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        Public Shadows Sub CancelAsync(ByVal userState As Object)
            ' This cancels the pending async call that was started with the same userState object.
            MyBase.CancelAsync(userState)
        End Sub
        
        Private Function IsLocalFileSystemWebService(ByVal url As String) As Boolean
            If ((url Is Nothing)  _
                        OrElse (url Is String.Empty)) Then
                Return false
            End If
            Dim wsUri As System.Uri = New System.Uri(url)
            If ((wsUri.Port >= 1024)  _
                        AndAlso (String.Compare(wsUri.Host, "localHost", System.StringComparison.OrdinalIgnoreCase) = 0)) Then
                Return true
            End If
            Return false
        End Function
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3761.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://obvalor.com/Navi/")>  _
    Partial Public Class CaliberError
        
        ''' <summary>
        ''' These fields back the public properties below; the XML serializer reads and writes the
        ''' properties, so the field names never appear in the message.
        ''' </summary>
        Private sourceField As CaliberSources
        
        Private companyIDField As Integer
        
        Private companyNameField As String
        
        Private userField As String
        
        Private exceptionMessageField As String
        
        Private exceptionField As String
        
        Private descriptionField As String
        
        Private continuedField As Boolean
        
        Private versionField As String
        
        '''<remarks/>
        Public Property Source() As CaliberSources
            Get
                Return Me.sourceField
            End Get
            Set
                Me.sourceField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property CompanyID() As Integer
            Get
                Return Me.companyIDField
            End Get
            Set
                Me.companyIDField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property CompanyName() As String
            Get
                Return Me.companyNameField
            End Get
            Set
                Me.companyNameField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property User() As String
            Get
                Return Me.userField
            End Get
            Set
                Me.userField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property ExceptionMessage() As String
            Get
                Return Me.exceptionMessageField
            End Get
            Set
                Me.exceptionMessageField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property [Exception]() As String
            Get
                Return Me.exceptionField
            End Get
            Set
                Me.exceptionField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property Description() As String
            Get
                Return Me.descriptionField
            End Get
            Set
                Me.descriptionField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property Continued() As Boolean
            Get
                Return Me.continuedField
            End Get
            Set
                Me.continuedField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property Version() As String
            Get
                Return Me.versionField
            End Get
            Set
                Me.versionField = value
            End Set
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3761.0"),  _
     System.SerializableAttribute(),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://obvalor.com/Navi/")>  _
    Public Enum CaliberSources
        
        '''<remarks/>
        Desktop
        
        '''<remarks/>
        Tablet
        
        '''<remarks/>
        Web
    End Enum
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3761.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Partial Class DownloadDataCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' The array comes from InvokeCompletedEventArgs.Results and keeps the same positional
        ''' layout as the blocking DownloadData call.
        ''' </summary>
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As Boolean
            Get
                ' RaiseExceptionIfNecessary throws when the call failed or was cancelled, so a
                ' failed call never returns a stale or default value here.
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),Boolean)
            End Get
        End Property
        
        '''<remarks/>
        Public ReadOnly Property bin() As Byte()
            Get
                Me.RaiseExceptionIfNecessary
                ' Index 1 is the byte array returned in place of the ByRef bin argument.
                Return CType(Me.results(1),Byte())
            End Get
        End Property
        
        '''<remarks/>
        Public ReadOnly Property eMsg() As String
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(2),String)
            End Get
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3761.0")>  _
    Public Delegate Sub DownloadDataCompletedEventHandler(ByVal sender As Object, ByVal e As DownloadDataCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3761.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Partial Public Class UploadEDTransactionCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' This array follows the UploadEDTransaction layout, which has only two slots.
        ''' </summary>
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As Boolean
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),Boolean)
            End Get
        End Property
        
        '''<remarks/>
        Public ReadOnly Property eMsg() As String
            Get
                Me.RaiseExceptionIfNecessary
                ' eMsg sits at index 1 here, unlike DownloadData, where bin comes first and eMsg
                ' is at index 2.
                Return CType(Me.results(1),String)
            End Get
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3761.0")>  _
    Public Delegate Sub UploadEDTransactionCompletedEventHandler(ByVal sender As Object, ByVal e As UploadEDTransactionCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3761.0")>  _
    Public Delegate Sub SendErrorCompletedEventHandler(ByVal sender As Object, ByVal e As System.ComponentModel.AsyncCompletedEventArgs)
    
End Namespace
