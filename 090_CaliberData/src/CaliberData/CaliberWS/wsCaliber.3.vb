' Client methods for a SOAP web service. Each remote operation shown has a blocking call, two
' async overloads, and, for most, a private completion callback. The blocking call packs its
' arguments into an object array in parameter order and passes it to the inherited Invoke. It then
' unpacks the returned array: slot 0 is the return value and the later slots are the ByRef
' parameters in declaration order. The short async overload forwards to the userState overload,
' which creates a per-operation callback delegate on first use and starts InvokeAsync. When the
' call ends, the callback wraps the outcome in an event args object and raises the matching
' Completed event, but only if a handler is attached. Option Strict Off permits late binding and
' implicit narrowing conversions anywhere in this file.
Option Strict Off
Option Explicit On

Imports System
Imports System.ComponentModel
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace CaliberData.CaliberWS
    
    Partial Public Class wsCaliber
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/CheckTALBEROAccountRequestStatus", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function CheckTALBEROAccountRequestStatus(<System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> ByVal usrBin() As Byte, ByVal referenceid As String, ByVal ppbcid As String, ByVal ppbcs As String, ByVal btest As Boolean, ByRef accountnum As String, ByRef completed As Boolean, ByRef ermsg As String) As Boolean
            ' Invoke sends all eight arguments, including the current values of the three ByRef
            ' ones, and returns only the outputs. For example, results(0) is the Boolean return
            ' and results(1), results(2) and results(3) are accountnum, completed and ermsg. A
            ' SOAP fault from the service comes back as an exception thrown by Invoke, so the
            ' assignments below are skipped and the caller's ByRef variables keep their old
            ' values.
            Dim results() As Object = Me.Invoke("CheckTALBEROAccountRequestStatus", New Object() {usrBin, referenceid, ppbcid, ppbcs, btest, accountnum, completed, ermsg})
            ' The order of these reads must match the order of the ByRef parameters in the
            ' signature; adding or reordering a ByRef parameter shifts every index after it.
            accountnum = CType(results(1),String)
            completed = CType(results(2),Boolean)
            ermsg = CType(results(3),String)
            Return CType(results(0),Boolean)
        End Function
        
        '''<remarks/>
        Public Overloads Sub CheckTALBEROAccountRequestStatusAsync(ByVal usrBin() As Byte, ByVal referenceid As String, ByVal ppbcid As String, ByVal ppbcs As String, ByVal btest As Boolean, ByVal accountnum As String, ByVal completed As Boolean, ByVal ermsg As String)
            ' Passing Nothing as userState leaves the Completed handler unable to tell overlapping
            ' calls apart. The three output parameters are ByVal here and only supply request
            ' values; their new values reach the caller through the event args instead.
            Me.CheckTALBEROAccountRequestStatusAsync(usrBin, referenceid, ppbcid, ppbcs, btest, accountnum, completed, ermsg, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub CheckTALBEROAccountRequestStatusAsync(ByVal usrBin() As Byte, ByVal referenceid As String, ByVal ppbcid As String, ByVal ppbcs As String, ByVal btest As Boolean, ByVal accountnum As String, ByVal completed As Boolean, ByVal ermsg As String, ByVal userState As Object)
            ' The delegate is built on the first async call and stored, so later calls reuse the
            ' same instance.
            If (Me.CheckTALBEROAccountRequestStatusOperationCompleted Is Nothing) Then
                Me.CheckTALBEROAccountRequestStatusOperationCompleted = AddressOf Me.OnCheckTALBEROAccountRequestStatusOperationCompleted
            End If
            ' InvokeAsync returns at once, and the callback runs later with the response, an error
            ' or a cancellation. userState is carried unchanged into the event args, and nothing
            ' is written back to the arguments passed here.
            Me.InvokeAsync("CheckTALBEROAccountRequestStatus", New Object() {usrBin, referenceid, ppbcid, ppbcs, btest, accountnum, completed, ermsg}, Me.CheckTALBEROAccountRequestStatusOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' InvokeAsync calls this through the stored delegate once the call has finished, failed or
        ''' been cancelled; arg carries the outcome.
        ''' </summary>
        Private Sub OnCheckTALBEROAccountRequestStatusOperationCompleted(ByVal arg As Object)
            ' CheckTALBEROAccountRequestStatusCompletedEvent is the field Visual Basic keeps for the
            ' event's handlers. With no handler attached, the outcome, including any error, is
            ' dropped without notice.
            If (Not (Me.CheckTALBEROAccountRequestStatusCompletedEvent) Is Nothing) Then
                ' The arg handed to the callback by InvokeAsync is an InvokeCompletedEventArgs.
                ' Its Results array has the same layout that the blocking call unpacks: the return
                ' value first, then the outputs.
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent CheckTALBEROAccountRequestStatusCompleted(Me, New CheckTALBEROAccountRequestStatusCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/TestException", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Sub TestException()
            ' New Object(-1) {} is an empty array, so the request carries no parameters. The
            ' returned array is ignored because the operation returns nothing; the only observable
            ' effect is whether Invoke throws.
            Me.Invoke("TestException", New Object(-1) {})
        End Sub
        
        '''<remarks/>
        Public Overloads Sub TestExceptionAsync()
            ' Forwards with no userState, so handlers of TestExceptionCompleted receive Nothing as
            ' UserState.
            Me.TestExceptionAsync(Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub TestExceptionAsync(ByVal userState As Object)
            ' The delegate is created once and reused, as in the other async methods.
            If (Me.TestExceptionOperationCompleted Is Nothing) Then
                Me.TestExceptionOperationCompleted = AddressOf Me.OnTestExceptionOperationCompleted
            End If
            ' The empty parameter array matches the blocking call. Any service error is not thrown
            ' here; it arrives later in the Error property of the event args.
            Me.InvokeAsync("TestException", New Object(-1) {}, Me.TestExceptionOperationCompleted, userState)
        End Sub
        
        Private Sub OnTestExceptionOperationCompleted(ByVal arg As Object)
            If (Not (Me.TestExceptionCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' With no result to deliver, the plain AsyncCompletedEventArgs is used, carrying
                ' only Error, Cancelled and UserState. A handler must check Error to see what the
                ' service raised.
                RaiseEvent TestExceptionCompleted(Me, New System.ComponentModel.AsyncCompletedEventArgs(invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/Ping", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function Ping() As Boolean
            ' No arguments are sent and no ByRef parameters exist, so the reply array holds just
            ' the return value.
            Dim results() As Object = Me.Invoke("Ping", New Object(-1) {})
            ' CType converts results(0) to Boolean. Under Option Strict Off this conversion is
            ' resolved at run time.
            Return CType(results(0),Boolean)
        End Function
        
        '''<remarks/>
        Public Overloads Sub PingAsync()
            ' Forwards with userState Nothing.
            Me.PingAsync(Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub PingAsync(ByVal userState As Object)
            ' Creates the callback delegate on the first call only.
            If (Me.PingOperationCompleted Is Nothing) Then
                Me.PingOperationCompleted = AddressOf Me.OnPingOperationCompleted
            End If
            ' Completion is reported only through PingCompleted; nothing is returned from this
            ' Sub.
            Me.InvokeAsync("Ping", New Object(-1) {}, Me.PingOperationCompleted, userState)
        End Sub
        
        Private Sub OnPingOperationCompleted(ByVal arg As Object)
            If (Not (Me.PingCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' invokeArgs.Results is passed whole, so PingCompletedEventArgs receives the same
                ' array shape the blocking Ping reads from.
                RaiseEvent PingCompleted(Me, New PingCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/SSOLoginDesktop", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function SSOLoginDesktop(ByRef token As String) As SSOLoginResult
            ' token travels both ways: its current value goes in the request, and results(1) then
            ' replaces it with the value the service returned. results(0) is cast to
            ' SSOLoginResult, which the XmlSerializer used by the base class built from the
            ' response element.
            Dim results() As Object = Me.Invoke("SSOLoginDesktop", New Object() {token})
            ' Replaces the caller's token only after Invoke has succeeded; if Invoke threw, the
            ' caller's old token is untouched.
            token = CType(results(1),String)
            Return CType(results(0),SSOLoginResult)
        End Function
        
        '''<remarks/>
        Public Overloads Sub SSOLoginDesktopAsync(ByVal token As String)
            ' The token is ByVal here; the token the service returns is reachable only through
            ' SSOLoginDesktopCompletedEventArgs.
            Me.SSOLoginDesktopAsync(token, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub SSOLoginDesktopAsync(ByVal token As String, ByVal userState As Object)
            If (Me.SSOLoginDesktopOperationCompleted Is Nothing) Then
                Me.SSOLoginDesktopOperationCompleted = AddressOf Me.OnSSOLoginDesktopOperationCompleted
            End If
            ' The single-element array mirrors the blocking call's request.
            Me.InvokeAsync("SSOLoginDesktop", New Object() {token}, Me.SSOLoginDesktopOperationCompleted, userState)
        End Sub
        
        Private Sub OnSSOLoginDesktopOperationCompleted(ByVal arg As Object)
            If (Not (Me.SSOLoginDesktopCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Raised only when SSOLoginDesktopCompleted has a handler; otherwise the result
                ' and any error are dropped.
                RaiseEvent SSOLoginDesktopCompleted(Me, New SSOLoginDesktopCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/LoginDesktop", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function LoginDesktop(<System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> ByRef bin() As Byte, ByRef eMsg As String, ByVal bSuppressLog As Boolean) As Boolean
            ' The base64Binary attribute makes bin travel as base64 text. bin and eMsg are sent
            ' and then replaced by results(1) and results(2), while bSuppressLog is input only and
            ' has no slot in the reply.
            Dim results() As Object = Me.Invoke("LoginDesktop", New Object() {bin, eMsg, bSuppressLog})
            ' Assigns a new array to bin instead of filling the caller's existing array; other
            ' references to the old array still see the bytes that were sent.
            bin = CType(results(1),Byte())
            eMsg = CType(results(2),String)
            Return CType(results(0),Boolean)
        End Function
        
        '''<remarks/>
        Public Overloads Sub LoginDesktopAsync(ByVal bin() As Byte, ByVal eMsg As String, ByVal bSuppressLog As Boolean)
            ' Forwards with userState Nothing; bin and eMsg are inputs only in this form.
            Me.LoginDesktopAsync(bin, eMsg, bSuppressLog, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub LoginDesktopAsync(ByVal bin() As Byte, ByVal eMsg As String, ByVal bSuppressLog As Boolean, ByVal userState As Object)
            If (Me.LoginDesktopOperationCompleted Is Nothing) Then
                Me.LoginDesktopOperationCompleted = AddressOf Me.OnLoginDesktopOperationCompleted
            End If
            ' Argument order here must match the blocking call, because the service matches the
            ' values to parameters by position in this array.
            Me.InvokeAsync("LoginDesktop", New Object() {bin, eMsg, bSuppressLog}, Me.LoginDesktopOperationCompleted, userState)
        End Sub
        
        Private Sub OnLoginDesktopOperationCompleted(ByVal arg As Object)
            If (Not (Me.LoginDesktopCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The returned bytes and message reach handlers only through
                ' LoginDesktopCompletedEventArgs, built from the raw Results array.
                RaiseEvent LoginDesktopCompleted(Me, New LoginDesktopCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/LoginReturn", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function LoginReturn(<System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> ByVal usrBin() As Byte, ByRef lUSR As Usr, ByRef eMsg As String) As Boolean
            ' usrBin is input only, sent as base64 text. lUSR and eMsg are sent as well as
            ' returned, so a populated lUSR is serialized into the request; results(1) and
            ' results(2) replace them.
            Dim results() As Object = Me.Invoke("LoginReturn", New Object() {usrBin, lUSR, eMsg})
            ' The cast assumes the deserialized element has type Usr; a mismatch throws
            ' InvalidCastException after the remote call has already completed.
            lUSR = CType(results(1),Usr)
            eMsg = CType(results(2),String)
            Return CType(results(0),Boolean)
        End Function
        
        '''<remarks/>
        Public Overloads Sub LoginReturnAsync(ByVal usrBin() As Byte, ByVal lUSR As Usr, ByVal eMsg As String)
            ' Forwards with userState Nothing.
            Me.LoginReturnAsync(usrBin, lUSR, eMsg, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub LoginReturnAsync(ByVal usrBin() As Byte, ByVal lUSR As Usr, ByVal eMsg As String, ByVal userState As Object)
            If (Me.LoginReturnOperationCompleted Is Nothing) Then
                Me.LoginReturnOperationCompleted = AddressOf Me.OnLoginReturnOperationCompleted
            End If
            ' Outputs are delivered later in LoginReturnCompletedEventArgs; the lUSR passed here
            ' is not updated.
            Me.InvokeAsync("LoginReturn", New Object() {usrBin, lUSR, eMsg}, Me.LoginReturnOperationCompleted, userState)
        End Sub
        
        Private Sub OnLoginReturnOperationCompleted(ByVal arg As Object)
            If (Not (Me.LoginReturnCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Raised only when LoginReturnCompleted has handlers attached.
                RaiseEvent LoginReturnCompleted(Me, New LoginReturnCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetServerUpdateFiles", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetServerUpdateFiles(ByRef ds As System.Data.DataSet, ByRef UpdateFolderURL As String) As Boolean
            ' ds goes out in the request as well as coming back, so a DataSet that already holds
            ' data has its contents serialized and sent. results(1) replaces ds and results(2)
            ' replaces UpdateFolderURL.
            Dim results() As Object = Me.Invoke("GetServerUpdateFiles", New Object() {ds, UpdateFolderURL})
            ' ds is rebound to the DataSet deserialized from the response rather than merged into
            ' the caller's instance.
            ds = CType(results(1),System.Data.DataSet)
            UpdateFolderURL = CType(results(2),String)
            Return CType(results(0),Boolean)
        End Function
        
        '''<remarks/>
        Public Overloads Sub GetServerUpdateFilesAsync(ByVal ds As System.Data.DataSet, ByVal UpdateFolderURL As String)
            ' Forwards with userState Nothing; the DataSet argument only supplies the request
            ' value.
            Me.GetServerUpdateFilesAsync(ds, UpdateFolderURL, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub GetServerUpdateFilesAsync(ByVal ds As System.Data.DataSet, ByVal UpdateFolderURL As String, ByVal userState As Object)
            If (Me.GetServerUpdateFilesOperationCompleted Is Nothing) Then
                Me.GetServerUpdateFilesOperationCompleted = AddressOf Me.OnGetServerUpdateFilesOperationCompleted
            End If
            ' The DataSet given here is serialized as part of the request, just as in the blocking
            ' call.
            Me.InvokeAsync("GetServerUpdateFiles", New Object() {ds, UpdateFolderURL}, Me.GetServerUpdateFilesOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetServerUpdateFilesOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetServerUpdateFilesCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The returned DataSet and folder URL reach handlers only inside
                ' GetServerUpdateFilesCompletedEventArgs.
                RaiseEvent GetServerUpdateFilesCompleted(Me, New GetServerUpdateFilesCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/ExecuteSQL", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function ExecuteSQL(<System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> ByVal usrBin() As Byte, ByVal tSQL As String, ByRef eMsg As String) As Boolean
            ' tSQL is sent as given, with usrBin as base64 text. Only eMsg is returned, so the
            ' reply has two slots: results(0) is the Boolean return and results(1) is eMsg.
            Dim results() As Object = Me.Invoke("ExecuteSQL", New Object() {usrBin, tSQL, eMsg})
            eMsg = CType(results(1),String)
            Return CType(results(0),Boolean)
        End Function
        
        '''<remarks/>
        Public Overloads Sub ExecuteSQLAsync(ByVal usrBin() As Byte, ByVal tSQL As String, ByVal eMsg As String)
            ' Forwards with userState Nothing.
            Me.ExecuteSQLAsync(usrBin, tSQL, eMsg, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub ExecuteSQLAsync(ByVal usrBin() As Byte, ByVal tSQL As String, ByVal eMsg As String, ByVal userState As Object)
            If (Me.ExecuteSQLOperationCompleted Is Nothing) Then
                Me.ExecuteSQLOperationCompleted = AddressOf Me.OnExecuteSQLOperationCompleted
            End If
            ' eMsg is passed ByVal and only supplies the request value; the service's message
            ' comes back in the event args.
            Me.InvokeAsync("ExecuteSQL", New Object() {usrBin, tSQL, eMsg}, Me.ExecuteSQLOperationCompleted, userState)
        End Sub
        
        Private Sub OnExecuteSQLOperationCompleted(ByVal arg As Object)
            If (Not (Me.ExecuteSQLCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Raised only when ExecuteSQLCompleted has a handler.
                RaiseEvent ExecuteSQLCompleted(Me, New ExecuteSQLCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/Navi_ExecuteSPFillPRMS", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function Navi_ExecuteSPFillPRMS(ByVal pwd As String, ByVal spName As String, ByRef dsP As System.Data.DataSet, ByVal tName As String, ByRef ds As System.Data.DataSet, ByRef erMsg As String) As Boolean
            ' Six arguments go out but four values come back. For example, results(0) is the
            ' Boolean, results(1) is dsP, results(2) is ds and results(3) is erMsg, because pwd,
            ' spName and tName are ByVal and have no slot in the reply.
            Dim results() As Object = Me.Invoke("Navi_ExecuteSPFillPRMS", New Object() {pwd, spName, dsP, tName, ds, erMsg})
            ' dsP is sent and then replaced, so any values the service wrote into it reach the
            ' caller through this assignment.
            dsP = CType(results(1),System.Data.DataSet)
            ds = CType(results(2),System.Data.DataSet)
            erMsg = CType(results(3),String)
            Return CType(results(0),Boolean)
        End Function
        
        '''<remarks/>
        Public Overloads Sub Navi_ExecuteSPFillPRMSAsync(ByVal pwd As String, ByVal spName As String, ByVal dsP As System.Data.DataSet, ByVal tName As String, ByVal ds As System.Data.DataSet, ByVal erMsg As String)
            ' Forwards with userState Nothing; neither DataSet is updated through this call.
            Me.Navi_ExecuteSPFillPRMSAsync(pwd, spName, dsP, tName, ds, erMsg, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub Navi_ExecuteSPFillPRMSAsync(ByVal pwd As String, ByVal spName As String, ByVal dsP As System.Data.DataSet, ByVal tName As String, ByVal ds As System.Data.DataSet, ByVal erMsg As String, ByVal userState As Object)
            If (Me.Navi_ExecuteSPFillPRMSOperationCompleted Is Nothing) Then
                Me.Navi_ExecuteSPFillPRMSOperationCompleted = AddressOf Me.OnNavi_ExecuteSPFillPRMSOperationCompleted
            End If
            ' Both DataSets are serialized into the request, in the same positions as in the
            ' blocking call.
            Me.InvokeAsync("Navi_ExecuteSPFillPRMS", New Object() {pwd, spName, dsP, tName, ds, erMsg}, Me.Navi_ExecuteSPFillPRMSOperationCompleted, userState)
        End Sub
        
        Private Sub OnNavi_ExecuteSPFillPRMSOperationCompleted(ByVal arg As Object)
            If (Not (Me.Navi_ExecuteSPFillPRMSCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Handlers read the returned DataSets and message from the raw Results array
                ' wrapped in Navi_ExecuteSPFillPRMSCompletedEventArgs.
                RaiseEvent Navi_ExecuteSPFillPRMSCompleted(Me, New Navi_ExecuteSPFillPRMSCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/Navi_ExecuteSPFill", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function Navi_ExecuteSPFill(ByVal pwd As String, ByVal spName As String, ByVal tName As String, ByRef ds As System.Data.DataSet, ByRef erMsg As String) As Boolean
            ' Five arguments go out and three values return: results(0) is the Boolean return,
            ' results(1) is ds and results(2) is erMsg. tName is input only.
            Dim results() As Object = Me.Invoke("Navi_ExecuteSPFill", New Object() {pwd, spName, tName, ds, erMsg})
            ds = CType(results(1),System.Data.DataSet)
            erMsg = CType(results(2),String)
            Return CType(results(0),Boolean)
        End Function
        
        '''<remarks/>
        Public Overloads Sub Navi_ExecuteSPFillAsync(ByVal pwd As String, ByVal spName As String, ByVal tName As String, ByVal ds As System.Data.DataSet, ByVal erMsg As String)
            ' Forwards with userState Nothing.
            Me.Navi_ExecuteSPFillAsync(pwd, spName, tName, ds, erMsg, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub Navi_ExecuteSPFillAsync(ByVal pwd As String, ByVal spName As String, ByVal tName As String, ByVal ds As System.Data.DataSet, ByVal erMsg As String, ByVal userState As Object)
            If (Me.Navi_ExecuteSPFillOperationCompleted Is Nothing) Then
                Me.Navi_ExecuteSPFillOperationCompleted = AddressOf Me.OnNavi_ExecuteSPFillOperationCompleted
            End If
            ' Completion arrives through the callback stored in
            ' Navi_ExecuteSPFillOperationCompleted.
            Me.InvokeAsync("Navi_ExecuteSPFill", New Object() {pwd, spName, tName, ds, erMsg}, Me.Navi_ExecuteSPFillOperationCompleted, userState)
        End Sub
        
        Private Sub OnNavi_ExecuteSPFillOperationCompleted(ByVal arg As Object)
            If (Not (Me.Navi_ExecuteSPFillCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Raised only when Navi_ExecuteSPFillCompleted has a handler.
                RaiseEvent Navi_ExecuteSPFillCompleted(Me, New Navi_ExecuteSPFillCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/Navi_ExecuteSQL", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function Navi_ExecuteSQL(ByVal pwd As String, ByVal tSQL As String, ByRef eMsg As String) As Boolean
            ' pwd and tSQL are input only; eMsg is sent and then replaced by results(1).
            Dim results() As Object = Me.Invoke("Navi_ExecuteSQL", New Object() {pwd, tSQL, eMsg})
            eMsg = CType(results(1),String)
            Return CType(results(0),Boolean)
        End Function
        
        '''<remarks/>
        Public Overloads Sub Navi_ExecuteSQLAsync(ByVal pwd As String, ByVal tSQL As String, ByVal eMsg As String)
            ' Forwards with userState Nothing.
            Me.Navi_ExecuteSQLAsync(pwd, tSQL, eMsg, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub Navi_ExecuteSQLAsync(ByVal pwd As String, ByVal tSQL As String, ByVal eMsg As String, ByVal userState As Object)
            ' Stores the callback delegate on first use, so repeated calls share one instance.
            If (Me.Navi_ExecuteSQLOperationCompleted Is Nothing) Then
                Me.Navi_ExecuteSQLOperationCompleted = AddressOf Me.OnNavi_ExecuteSQLOperationCompleted
            End If
            ' Starts the call and returns at once; the outcome is reported through the callback
            ' delegate, not to the caller.
            Me.InvokeAsync("Navi_ExecuteSQL", New Object() {pwd, tSQL, eMsg}, Me.Navi_ExecuteSQLOperationCompleted, userState)
        End Sub
        
    End Class
    
End Namespace
