' Calls a remote daily reconciliation operation over SOAP/HTTP, synchronously or asynchronously,
' and passes each asynchronous result back through a completion event. The constructor takes the
' endpoint URL from application settings. The shadowed Url and UseDefaultCredentials properties
' share a flag that records whether credentials were chosen explicitly. The asynchronous path runs
' InvokeAsync, then the private completion callback, then the GetDailyReconciliationCompleted
' event, whose arguments wrap the raw results array.
Imports System.ComponentModel
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace AllianceAutoRecService
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3761.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Web.Services.WebServiceBindingAttribute(Name:="DailyReconciliationServiceSoap", [Namespace]:="http://www.bankofnevada.com/WALQuery")>  _
    Public Class DailyReconciliationService
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol
        
        ''' <summary>
        ''' Created on the first asynchronous call and reused for every later one, so each
        ''' completion goes to the same handler method.
        ''' </summary>
        Private GetDailyReconciliationOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Stays False only while default credentials were switched on automatically for a local
        ''' URL. Assigning UseDefaultCredentials, or a non-local starting URL, sets it to True.
        ''' </summary>
        Private useDefaultCredentialsSetExplicitly As Boolean
        
        Public Sub New()
            MyBase.New
            ' This assignment goes through the shadowed Url setter. MyBase.Url is still unset
            ' here, so the setter's local-URL check fails and the value is simply stored.
            Me.Url = Global.BelteLin.My.MySettings.Default.BelteLin_AllianceAutoRecService_DailyReconciliationService
            If (Me.IsLocalFileSystemWebService(Me.Url) = true) Then
                Me.UseDefaultCredentials = true
                Me.useDefaultCredentialsSetExplicitly = false
            Else
                Me.useDefaultCredentialsSetExplicitly = true
            End If
        End Sub
        
        Public Shadows Property Url() As String
            Get
                Return MyBase.Url
            End Get
            Set
                ' Default credentials that were enabled only because the old URL was local are
                ' switched off when the URL moves to a non-local address. Explicitly set
                ' credentials are left alone.
                If (((Me.IsLocalFileSystemWebService(MyBase.Url) = true)  _
                            AndAlso (Me.useDefaultCredentialsSetExplicitly = false))  _
                            AndAlso (Me.IsLocalFileSystemWebService(value) = false)) Then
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
                ' From now on, Url changes no longer reset the credential choice.
                Me.useDefaultCredentialsSetExplicitly = true
            End Set
        End Property
        
        Public Event GetDailyReconciliationCompleted As GetDailyReconciliationCompletedEventHandler
        
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://www.bankofnevada.com/WALQuery/GetDailyReconciliation", RequestNamespace:="http://www.bankofnevada.com/WALQuery", ResponseNamespace:="http://www.bankofnevada.com/WALQuery", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetDailyReconciliation(ByVal ReconciliationRequest As String, ByVal Password As String) As String
            ' The two strings are sent as wrapped, literal elements of the request. The first
            ' element of the returned array is the response string.
            Dim results() As Object = Me.Invoke("GetDailyReconciliation", New Object() {ReconciliationRequest, Password})
            Return CType(results(0),String)
        End Function
        
        Public Overloads Sub GetDailyReconciliationAsync(ByVal ReconciliationRequest As String, ByVal Password As String)
            Me.GetDailyReconciliationAsync(ReconciliationRequest, Password, Nothing)
        End Sub
        
        ''' <summary>
        ''' userState labels this call so it can be matched in the event arguments or passed to
        ''' CancelAsync.
        ''' </summary>
        Public Overloads Sub GetDailyReconciliationAsync(ByVal ReconciliationRequest As String, ByVal Password As String, ByVal userState As Object)
            If (Me.GetDailyReconciliationOperationCompleted Is Nothing) Then
                Me.GetDailyReconciliationOperationCompleted = AddressOf Me.OnGetDailyReconciliationOperationCompleted
            End If
            Me.InvokeAsync("GetDailyReconciliation", New Object() {ReconciliationRequest, Password}, Me.GetDailyReconciliationOperationCompleted, userState)
        End Sub
        
        Private Overloads Sub OnGetDailyReconciliationOperationCompleted(ByVal arg As Object)
            ' If no handler is subscribed, the completion, including any error it carries, is
            ' dropped without notice.
            If (Not (Me.GetDailyReconciliationCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetDailyReconciliationCompleted(Me, New GetDailyReconciliationCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        Public Shadows Sub CancelAsync(ByVal userState As Object)
            MyBase.CancelAsync(userState)
        End Sub
        
        Private Function IsLocalFileSystemWebService(ByVal serviceUrl As String) As Boolean
            ' Null or empty input returns False before parsing. Any other string that is not an
            ' absolute URI makes New Uri throw.
            If ((serviceUrl Is Nothing)  _
                        OrElse (serviceUrl Is String.Empty)) Then
                Return false
            End If
            Dim wsUri As System.Uri = New System.Uri(serviceUrl)
            If ((wsUri.Port >= 1024)  _
                        AndAlso (String.Compare(wsUri.Host, "localHost", System.StringComparison.OrdinalIgnoreCase) = 0)) Then
                Return true
            End If
            Return false
        End Function
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3761.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class GetDailyReconciliationCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Raw results array from the completed invocation; element 0 holds the response string.
        ''' </summary>
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As String
            Get
                ' Throws if the call failed or was cancelled, so a failed call never returns a
                ' misleading Nothing from results.
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),String)
            End Get
        End Property
    End Class
End Namespace
