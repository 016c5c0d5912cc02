' Exposes the operations of a remote SOAP web service as ordinary methods, covering queries,
' stored procedures, table-valued inputs, a login migration, a folder creation, and image upload
' and download. Each operation has a blocking method that sends its arguments through the base
' class Invoke and copies the returned array back into its ByRef parameters. Each also has two
' Async overloads that start the same call through InvokeAsync. On the first async call, a
' per-operation callback field is filled in; that callback later turns the base class's
' InvokeCompletedEventArgs into an operation-specific Completed event. Every operation here except
' CreateDMRootFolder sends usrBin first, as base64.
Option Strict Off
Option Explicit On

Imports System
Imports System.ComponentModel
Imports System.Data
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace CaliberData.CaliberWS
    
    Partial Public Class wsCaliber
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol
        
        ''' <summary>
        ''' Completion callback for the SelectScalarIntegerMultiple asynchronous call. The base
        ''' class hands over the finished call's state as a plain Object, so it is cast back before
        ''' the operation-specific event args are built.
        ''' </summary>
        Private Sub OnSelectScalarIntegerMultipleOperationCompleted(ByVal arg As Object)
            ' SelectScalarIntegerMultipleCompletedEvent is the delegate field Visual Basic creates
            ' behind the event. When nobody has subscribed it is Nothing, and the reply, including
            ' any error it carries, is dropped without notice.
            If (Not (Me.SelectScalarIntegerMultipleCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Results, Error, Cancelled and UserState pass through unchanged, so a subscriber
                ' can tell a failure or a cancellation apart from a real result and can match the
                ' reply to its request through UserState.
                RaiseEvent SelectScalarIntegerMultipleCompleted(Me, New SelectScalarIntegerMultipleCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' The attribute names the SOAP action and the request and response namespaces. Literal use
        ''' with Wrapped style puts every parameter, ByRef ones included, as a child element inside
        ''' one element named after the method, so the parameter names and order in this signature
        ''' have to agree with the service description.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/SelectFillTable", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function SelectFillTable(<System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> ByVal usrBin() As Byte, ByVal tSQL As String, ByVal tblName As String, ByRef ds As System.Data.DataSet, ByRef eMsg As String) As Boolean
            ' Invoke sends every argument, including the current values of the ByRef ds and eMsg.
            ' It returns an array with the return value first and then each ByRef parameter in
            ' declaration order, which here is {Boolean, ds, eMsg}.
            Dim results() As Object = Me.Invoke("SelectFillTable", New Object() {usrBin, tSQL, tblName, ds, eMsg})
            ' Replaces the caller's DataSet reference with the one built from the reply, rather
            ' than filling the object that was passed in.
            ds = CType(results(1),System.Data.DataSet)
            eMsg = CType(results(2),String)
            ' Index 0 holds the method's own result. If the reply leaves it empty, CType of
            ' Nothing to Boolean gives False.
            Return CType(results(0),Boolean)
        End Function
        
        ''' <summary>
        ''' Overload without user state. Concurrent SelectFillTable calls started this way cannot be
        ''' told apart by UserState in the Completed handler.
        ''' </summary>
        Public Overloads Sub SelectFillTableAsync(ByVal usrBin() As Byte, ByVal tSQL As String, ByVal tblName As String, ByVal ds As System.Data.DataSet, ByVal eMsg As String)
            Me.SelectFillTableAsync(usrBin, tSQL, tblName, ds, eMsg, Nothing)
        End Sub
        
        ''' <summary>
        ''' Here ds and eMsg are ByVal, so their values are only sent; the service's replacements
        ''' reach the caller only through SelectFillTableCompleted.
        ''' </summary>
        Public Overloads Sub SelectFillTableAsync(ByVal usrBin() As Byte, ByVal tSQL As String, ByVal tblName As String, ByVal ds As System.Data.DataSet, ByVal eMsg As String, ByVal userState As Object)
            ' The delegate is created once per instance and then reused by every later
            ' SelectFillTable async call.
            If (Me.SelectFillTableOperationCompleted Is Nothing) Then
                Me.SelectFillTableOperationCompleted = AddressOf Me.OnSelectFillTableOperationCompleted
            End If
            ' InvokeAsync returns at once. The base class later calls
            ' OnSelectFillTableOperationCompleted through the SynchronizationContext captured at
            ' this point, so a UI caller receives the event on its own thread.
            Me.InvokeAsync("SelectFillTable", New Object() {usrBin, tSQL, tblName, ds, eMsg}, Me.SelectFillTableOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Runs when the SelectFillTable reply arrives. The Results array it forwards has the same
        ''' layout as in the blocking method: {Boolean, ds, eMsg}.
        ''' </summary>
        Private Sub OnSelectFillTableOperationCompleted(ByVal arg As Object)
            If (Not (Me.SelectFillTableCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent SelectFillTableCompleted(Me, New SelectFillTableCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Takes only a stored procedure name and no SQL text or table name. The ds argument
        ''' travels in the request as well as in the reply, so passing a large DataSet in makes the
        ''' request larger.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/ExecuteSP", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function ExecuteSP(<System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> ByVal usrBin() As Byte, ByVal spName As String, ByRef ds As System.Data.DataSet, ByRef eMsg As String) As Boolean
            ' Reply layout is {Boolean, ds, eMsg}: results(1) is the DataSet and results(2) the
            ' message.
            Dim results() As Object = Me.Invoke("ExecuteSP", New Object() {usrBin, spName, ds, eMsg})
            ds = CType(results(1),System.Data.DataSet)
            eMsg = CType(results(2),String)
            Return CType(results(0),Boolean)
        End Function
        
        ''' <summary>
        ''' Starts ExecuteSP with no user state; its outputs come back only through
        ''' ExecuteSPCompleted.
        ''' </summary>
        Public Overloads Sub ExecuteSPAsync(ByVal usrBin() As Byte, ByVal spName As String, ByVal ds As System.Data.DataSet, ByVal eMsg As String)
            Me.ExecuteSPAsync(usrBin, spName, ds, eMsg, Nothing)
        End Sub
        
        Public Overloads Sub ExecuteSPAsync(ByVal usrBin() As Byte, ByVal spName As String, ByVal ds As System.Data.DataSet, ByVal eMsg As String, ByVal userState As Object)
            ' The subscriber check happens at completion time, not here, so a handler added after
            ' the call starts still receives that call's reply.
            If (Me.ExecuteSPOperationCompleted Is Nothing) Then
                Me.ExecuteSPOperationCompleted = AddressOf Me.OnExecuteSPOperationCompleted
            End If
            Me.InvokeAsync("ExecuteSP", New Object() {usrBin, spName, ds, eMsg}, Me.ExecuteSPOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Forwards the ExecuteSP reply as ExecuteSPCompletedEventArgs, or drops it when the event
        ''' has no subscriber.
        ''' </summary>
        Private Sub OnExecuteSPOperationCompleted(ByVal arg As Object)
            If (Not (Me.ExecuteSPCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent ExecuteSPCompleted(Me, New ExecuteSPCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Both dsP and ds are ByRef, so two DataSets go out with the request and two come back,
        ''' along with erMsg.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/ExecuteSPFill", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function ExecuteSPFill(<System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> ByVal usrBin() As Byte, ByVal spName As String, ByRef dsP As System.Data.DataSet, ByVal tName As String, ByRef ds As System.Data.DataSet, ByRef erMsg As String) As Boolean
            ' The array is {Boolean, dsP, ds, erMsg}. ByRef parameters keep their declaration
            ' order and ByVal ones take no slot, so tName, although it sits between dsP and ds,
            ' does not appear.
            Dim results() As Object = Me.Invoke("ExecuteSPFill", New Object() {usrBin, spName, dsP, tName, ds, erMsg})
            ' These indexes follow the signature's ByRef order; reordering the parameters would
            ' shift them, so both must change together.
            dsP = CType(results(1),System.Data.DataSet)
            ds = CType(results(2),System.Data.DataSet)
            erMsg = CType(results(3),String)
            Return CType(results(0),Boolean)
        End Function
        
        ''' <summary>
        ''' No-state overload that forwards to the full ExecuteSPFillAsync.
        ''' </summary>
        Public Overloads Sub ExecuteSPFillAsync(ByVal usrBin() As Byte, ByVal spName As String, ByVal dsP As System.Data.DataSet, ByVal tName As String, ByVal ds As System.Data.DataSet, ByVal erMsg As String)
            Me.ExecuteSPFillAsync(usrBin, spName, dsP, tName, ds, erMsg, Nothing)
        End Sub
        
        ''' <summary>
        ''' All outputs are ByVal here; the returned dsP, ds and erMsg arrive only in
        ''' ExecuteSPFillCompletedEventArgs.
        ''' </summary>
        Public Overloads Sub ExecuteSPFillAsync(ByVal usrBin() As Byte, ByVal spName As String, ByVal dsP As System.Data.DataSet, ByVal tName As String, ByVal ds As System.Data.DataSet, ByVal erMsg As String, ByVal userState As Object)
            If (Me.ExecuteSPFillOperationCompleted Is Nothing) Then
                Me.ExecuteSPFillOperationCompleted = AddressOf Me.OnExecuteSPFillOperationCompleted
            End If
            ' The argument array must list the values in the same order as the blocking method,
            ' because the service reads them by position.
            Me.InvokeAsync("ExecuteSPFill", New Object() {usrBin, spName, dsP, tName, ds, erMsg}, Me.ExecuteSPFillOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Hands the four-slot ExecuteSPFill Results array, unchanged, to the Completed event.
        ''' </summary>
        Private Sub OnExecuteSPFillOperationCompleted(ByVal arg As Object)
            If (Not (Me.ExecuteSPFillCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent ExecuteSPFillCompleted(Me, New ExecuteSPFillCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' xdoc is declared As Object, so it is serialized as an untyped element. Its runtime type
        ''' after the call depends on what the reply contains.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/ExecuteSPXMLScalarObject", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function ExecuteSPXMLScalarObject(<System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> ByVal usrBin() As Byte, ByVal spName As String, ByRef dsP As System.Data.DataSet, ByRef xdoc As Object, ByRef erMsg As String) As Boolean
            ' The array comes back as {Boolean, dsP, xdoc, erMsg}.
            Dim results() As Object = Me.Invoke("ExecuteSPXMLScalarObject", New Object() {usrBin, spName, dsP, xdoc, erMsg})
            dsP = CType(results(1),System.Data.DataSet)
            ' Unlike the other outputs, xdoc needs no cast because it is already Object, so
            ' callers have to test its type before using it.
            xdoc = results(2)
            erMsg = CType(results(3),String)
            Return CType(results(0),Boolean)
        End Function
        
        ''' <summary>
        ''' No-state overload of ExecuteSPXMLScalarObjectAsync.
        ''' </summary>
        Public Overloads Sub ExecuteSPXMLScalarObjectAsync(ByVal usrBin() As Byte, ByVal spName As String, ByVal dsP As System.Data.DataSet, ByVal xdoc As Object, ByVal erMsg As String)
            Me.ExecuteSPXMLScalarObjectAsync(usrBin, spName, dsP, xdoc, erMsg, Nothing)
        End Sub
        
        ''' <summary>
        ''' dsP, xdoc and erMsg are ByVal, so the values passed are only sent.
        ''' </summary>
        Public Overloads Sub ExecuteSPXMLScalarObjectAsync(ByVal usrBin() As Byte, ByVal spName As String, ByVal dsP As System.Data.DataSet, ByVal xdoc As Object, ByVal erMsg As String, ByVal userState As Object)
            If (Me.ExecuteSPXMLScalarObjectOperationCompleted Is Nothing) Then
                Me.ExecuteSPXMLScalarObjectOperationCompleted = AddressOf Me.OnExecuteSPXMLScalarObjectOperationCompleted
            End If
            ' Starts the call; the reply reaches OnExecuteSPXMLScalarObjectOperationCompleted
            ' later.
            Me.InvokeAsync("ExecuteSPXMLScalarObject", New Object() {usrBin, spName, dsP, xdoc, erMsg}, Me.ExecuteSPXMLScalarObjectOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Forwards the ExecuteSPXMLScalarObject outcome to subscribers, or discards it when there
        ''' are none.
        ''' </summary>
        Private Sub OnExecuteSPXMLScalarObjectOperationCompleted(ByVal arg As Object)
            If (Not (Me.ExecuteSPXMLScalarObjectCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent ExecuteSPXMLScalarObjectCompleted(Me, New ExecuteSPXMLScalarObjectCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Same as ExecuteSPXMLScalarObject without dsP, so the reply shrinks to {Boolean, xdoc,
        ''' erMsg} and each output index moves down by one.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/ExecuteXMLScalarObject", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function ExecuteXMLScalarObject(<System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> ByVal usrBin() As Byte, ByVal spName As String, ByRef xdoc As Object, ByRef erMsg As String) As Boolean
            Dim results() As Object = Me.Invoke("ExecuteXMLScalarObject", New Object() {usrBin, spName, xdoc, erMsg})
            ' xdoc is taken from index 1 uncast, for the same reason as in
            ' ExecuteSPXMLScalarObject.
            xdoc = results(1)
            erMsg = CType(results(2),String)
            Return CType(results(0),Boolean)
        End Function
        
        ''' <summary>
        ''' No-state overload of ExecuteXMLScalarObjectAsync.
        ''' </summary>
        Public Overloads Sub ExecuteXMLScalarObjectAsync(ByVal usrBin() As Byte, ByVal spName As String, ByVal xdoc As Object, ByVal erMsg As String)
            Me.ExecuteXMLScalarObjectAsync(usrBin, spName, xdoc, erMsg, Nothing)
        End Sub
        
        ''' <summary>
        ''' The callback field is filled on the first call only.
        ''' </summary>
        Public Overloads Sub ExecuteXMLScalarObjectAsync(ByVal usrBin() As Byte, ByVal spName As String, ByVal xdoc As Object, ByVal erMsg As String, ByVal userState As Object)
            If (Me.ExecuteXMLScalarObjectOperationCompleted Is Nothing) Then
                Me.ExecuteXMLScalarObjectOperationCompleted = AddressOf Me.OnExecuteXMLScalarObjectOperationCompleted
            End If
            Me.InvokeAsync("ExecuteXMLScalarObject", New Object() {usrBin, spName, xdoc, erMsg}, Me.ExecuteXMLScalarObjectOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Wraps the ExecuteXMLScalarObject result for the Completed event.
        ''' </summary>
        Private Sub OnExecuteXMLScalarObjectOperationCompleted(ByVal arg As Object)
            If (Not (Me.ExecuteXMLScalarObjectCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent ExecuteXMLScalarObjectCompleted(Me, New ExecuteXMLScalarObjectCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' dt, paramname, spName, tablename and userid are ByVal and only sent. userid is an
        ''' Integer, so it can never be Nothing and always has a value in the request.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/ExecuteQueryWithTableInput", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function ExecuteQueryWithTableInput(<System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> ByVal usrBin() As Byte, ByVal dt As System.Data.DataTable, ByVal paramname As String, ByVal spName As String, ByVal tablename As String, ByVal userid As Integer, ByRef ds As System.Data.DataSet, ByRef erMsg As String) As Boolean
            ' Eight arguments go out, but only three values come back: {Boolean, ds, erMsg}.
            Dim results() As Object = Me.Invoke("ExecuteQueryWithTableInput", New Object() {usrBin, dt, paramname, spName, tablename, userid, ds, erMsg})
            ds = CType(results(1),System.Data.DataSet)
            erMsg = CType(results(2),String)
            Return CType(results(0),Boolean)
        End Function
        
        ''' <summary>
        ''' Convenience overload passing Nothing as userState.
        ''' </summary>
        Public Overloads Sub ExecuteQueryWithTableInputAsync(ByVal usrBin() As Byte, ByVal dt As System.Data.DataTable, ByVal paramname As String, ByVal spName As String, ByVal tablename As String, ByVal userid As Integer, ByVal ds As System.Data.DataSet, ByVal erMsg As String)
            Me.ExecuteQueryWithTableInputAsync(usrBin, dt, paramname, spName, tablename, userid, ds, erMsg, Nothing)
        End Sub
        
        ''' <summary>
        ''' ds and erMsg are sent as given; the service's replacements arrive through
        ''' ExecuteQueryWithTableInputCompleted.
        ''' </summary>
        Public Overloads Sub ExecuteQueryWithTableInputAsync(ByVal usrBin() As Byte, ByVal dt As System.Data.DataTable, ByVal paramname As String, ByVal spName As String, ByVal tablename As String, ByVal userid As Integer, ByVal ds As System.Data.DataSet, ByVal erMsg As String, ByVal userState As Object)
            If (Me.ExecuteQueryWithTableInputOperationCompleted Is Nothing) Then
                Me.ExecuteQueryWithTableInputOperationCompleted = AddressOf Me.OnExecuteQueryWithTableInputOperationCompleted
            End If
            ' Same argument order as the blocking call, so a parameter added to one must be added
            ' to both.
            Me.InvokeAsync("ExecuteQueryWithTableInput", New Object() {usrBin, dt, paramname, spName, tablename, userid, ds, erMsg}, Me.ExecuteQueryWithTableInputOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Forwards the ExecuteQueryWithTableInput outcome to subscribers.
        ''' </summary>
        Private Sub OnExecuteQueryWithTableInputOperationCompleted(ByVal arg As Object)
            If (Not (Me.ExecuteQueryWithTableInputCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent ExecuteQueryWithTableInputCompleted(Me, New ExecuteQueryWithTableInputCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' oDataTables holds a single DataTable, as its type shows. oDataSet comes before sSPName
        ''' in the signature but is the first ByRef value, so it lands at index 1.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/ExecuteSPWithTableInputs", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function ExecuteSPWithTableInputs(<System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> ByVal usrBin() As Byte, ByVal oDataTables As System.Data.DataTable, ByRef oDataSet As System.Data.DataSet, ByVal sSPName As String, ByRef sErrMsg As String) As Boolean
            ' Reply layout is {Boolean, oDataSet, sErrMsg}.
            Dim results() As Object = Me.Invoke("ExecuteSPWithTableInputs", New Object() {usrBin, oDataTables, oDataSet, sSPName, sErrMsg})
            oDataSet = CType(results(1),System.Data.DataSet)
            sErrMsg = CType(results(2),String)
            Return CType(results(0),Boolean)
        End Function
        
        ''' <summary>
        ''' No-state overload of ExecuteSPWithTableInputsAsync.
        ''' </summary>
        Public Overloads Sub ExecuteSPWithTableInputsAsync(ByVal usrBin() As Byte, ByVal oDataTables As System.Data.DataTable, ByVal oDataSet As System.Data.DataSet, ByVal sSPName As String, ByVal sErrMsg As String)
            Me.ExecuteSPWithTableInputsAsync(usrBin, oDataTables, oDataSet, sSPName, sErrMsg, Nothing)
        End Sub
        
        ''' <summary>
        ''' oDataSet and sErrMsg are ByVal here and are only sent.
        ''' </summary>
        Public Overloads Sub ExecuteSPWithTableInputsAsync(ByVal usrBin() As Byte, ByVal oDataTables As System.Data.DataTable, ByVal oDataSet As System.Data.DataSet, ByVal sSPName As String, ByVal sErrMsg As String, ByVal userState As Object)
            If (Me.ExecuteSPWithTableInputsOperationCompleted Is Nothing) Then
                Me.ExecuteSPWithTableInputsOperationCompleted = AddressOf Me.OnExecuteSPWithTableInputsOperationCompleted
            End If
            ' Starts ExecuteSPWithTableInputs; completion goes to
            ' OnExecuteSPWithTableInputsOperationCompleted.
            Me.InvokeAsync("ExecuteSPWithTableInputs", New Object() {usrBin, oDataTables, oDataSet, sSPName, sErrMsg}, Me.ExecuteSPWithTableInputsOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Wraps the ExecuteSPWithTableInputs reply for the Completed event.
        ''' </summary>
        Private Sub OnExecuteSPWithTableInputsOperationCompleted(ByVal arg As Object)
            If (Not (Me.ExecuteSPWithTableInputsCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent ExecuteSPWithTableInputsCompleted(Me, New ExecuteSPWithTableInputsCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' oDataTables and oParams are both ByVal DataTables, so any changes the service makes to
        ''' them are not returned; only oDataSet and sErrMsg come back.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/ExecuteSPFillWithTableInput", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function ExecuteSPFillWithTableInput(<System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> ByVal usrBin() As Byte, ByVal oDataTables As System.Data.DataTable, ByVal oParams As System.Data.DataTable, ByVal sSPName As String, ByRef oDataSet As System.Data.DataSet, ByRef sErrMsg As String) As Boolean
            ' Reply layout is {Boolean, oDataSet, sErrMsg}, even though oDataSet is the fifth
            ' parameter.
            Dim results() As Object = Me.Invoke("ExecuteSPFillWithTableInput", New Object() {usrBin, oDataTables, oParams, sSPName, oDataSet, sErrMsg})
            oDataSet = CType(results(1),System.Data.DataSet)
            sErrMsg = CType(results(2),String)
            Return CType(results(0),Boolean)
        End Function
        
        ''' <summary>
        ''' No-state overload of ExecuteSPFillWithTableInputAsync.
        ''' </summary>
        Public Overloads Sub ExecuteSPFillWithTableInputAsync(ByVal usrBin() As Byte, ByVal oDataTables As System.Data.DataTable, ByVal oParams As System.Data.DataTable, ByVal sSPName As String, ByVal oDataSet As System.Data.DataSet, ByVal sErrMsg As String)
            Me.ExecuteSPFillWithTableInputAsync(usrBin, oDataTables, oParams, sSPName, oDataSet, sErrMsg, Nothing)
        End Sub
        
        ''' <summary>
        ''' All six values are sent as given; outputs arrive only through the Completed event.
        ''' </summary>
        Public Overloads Sub ExecuteSPFillWithTableInputAsync(ByVal usrBin() As Byte, ByVal oDataTables As System.Data.DataTable, ByVal oParams As System.Data.DataTable, ByVal sSPName As String, ByVal oDataSet As System.Data.DataSet, ByVal sErrMsg As String, ByVal userState As Object)
            If (Me.ExecuteSPFillWithTableInputOperationCompleted Is Nothing) Then
                Me.ExecuteSPFillWithTableInputOperationCompleted = AddressOf Me.OnExecuteSPFillWithTableInputOperationCompleted
            End If
            Me.InvokeAsync("ExecuteSPFillWithTableInput", New Object() {usrBin, oDataTables, oParams, sSPName, oDataSet, sErrMsg}, Me.ExecuteSPFillWithTableInputOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Raises ExecuteSPFillWithTableInputCompleted when there is a subscriber.
        ''' </summary>
        Private Sub OnExecuteSPFillWithTableInputOperationCompleted(ByVal arg As Object)
            If (Not (Me.ExecuteSPFillWithTableInputCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent ExecuteSPFillWithTableInputCompleted(Me, New ExecuteSPFillWithTableInputCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Unlike the other operations, ds is ByVal here, so the DataSet is only uploaded and the
        ''' reply holds just {Boolean, eMsg}.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/MigrateLogin", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function MigrateLogin(<System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> ByVal usrBin() As Byte, ByVal ds As System.Data.DataSet, ByRef eMsg As String) As Boolean
            Dim results() As Object = Me.Invoke("MigrateLogin", New Object() {usrBin, ds, eMsg})
            ' eMsg is at index 1 because it is the only ByRef parameter.
            eMsg = CType(results(1),String)
            Return CType(results(0),Boolean)
        End Function
        
        ''' <summary>
        ''' No-state overload of MigrateLoginAsync.
        ''' </summary>
        Public Overloads Sub MigrateLoginAsync(ByVal usrBin() As Byte, ByVal ds As System.Data.DataSet, ByVal eMsg As String)
            Me.MigrateLoginAsync(usrBin, ds, eMsg, Nothing)
        End Sub
        
        ''' <summary>
        ''' The callback field is set once and shared by all MigrateLogin async calls on this
        ''' instance.
        ''' </summary>
        Public Overloads Sub MigrateLoginAsync(ByVal usrBin() As Byte, ByVal ds As System.Data.DataSet, ByVal eMsg As String, ByVal userState As Object)
            If (Me.MigrateLoginOperationCompleted Is Nothing) Then
                Me.MigrateLoginOperationCompleted = AddressOf Me.OnMigrateLoginOperationCompleted
            End If
            Me.InvokeAsync("MigrateLogin", New Object() {usrBin, ds, eMsg}, Me.MigrateLoginOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Forwards the MigrateLogin outcome, or drops it when nobody listens.
        ''' </summary>
        Private Sub OnMigrateLoginOperationCompleted(ByVal arg As Object)
            If (Not (Me.MigrateLoginCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent MigrateLoginCompleted(Me, New MigrateLoginCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' The only operation here without usrBin. pwd and path are sent as strings in the SOAP
        ''' body, and only the Boolean and eMsg come back.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/CreateDMRootFolder", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function CreateDMRootFolder(ByVal pwd As String, ByVal path As String, ByRef eMsg As String) As Boolean
            ' Reply layout is {Boolean, eMsg}.
            Dim results() As Object = Me.Invoke("CreateDMRootFolder", New Object() {pwd, path, eMsg})
            eMsg = CType(results(1),String)
            Return CType(results(0),Boolean)
        End Function
        
        ''' <summary>
        ''' No-state overload of CreateDMRootFolderAsync.
        ''' </summary>
        Public Overloads Sub CreateDMRootFolderAsync(ByVal pwd As String, ByVal path As String, ByVal eMsg As String)
            Me.CreateDMRootFolderAsync(pwd, path, eMsg, Nothing)
        End Sub
        
        ''' <summary>
        ''' Starts CreateDMRootFolder asynchronously, with the same argument order as the blocking
        ''' call.
        ''' </summary>
        Public Overloads Sub CreateDMRootFolderAsync(ByVal pwd As String, ByVal path As String, ByVal eMsg As String, ByVal userState As Object)
            If (Me.CreateDMRootFolderOperationCompleted Is Nothing) Then
                Me.CreateDMRootFolderOperationCompleted = AddressOf Me.OnCreateDMRootFolderOperationCompleted
            End If
            Me.InvokeAsync("CreateDMRootFolder", New Object() {pwd, path, eMsg}, Me.CreateDMRootFolderOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Wraps the CreateDMRootFolder reply for its Completed event.
        ''' </summary>
        Private Sub OnCreateDMRootFolderOperationCompleted(ByVal arg As Object)
            If (Not (Me.CreateDMRootFolderCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent CreateDMRootFolderCompleted(Me, New CreateDMRootFolderCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Both usrBin and bin go out as base64 text, which takes about four characters for every
        ''' three bytes; for example, a 300,000-byte bin becomes 400,000 characters in the request.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/UploadPlatImageSubMap", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function UploadPlatImageSubMap(<System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> ByVal usrBin() As Byte, ByRef eMsg As String, <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> ByVal bin() As Byte, ByVal MLOID As Integer) As Boolean
            ' eMsg is declared before bin and is the only ByRef value, so results is {Boolean,
            ' eMsg}. MLOID is sent as an Integer.
            Dim results() As Object = Me.Invoke("UploadPlatImageSubMap", New Object() {usrBin, eMsg, bin, MLOID})
            eMsg = CType(results(1),String)
            Return CType(results(0),Boolean)
        End Function
        
        ''' <summary>
        ''' No-state overload of UploadPlatImageSubMapAsync.
        ''' </summary>
        Public Overloads Sub UploadPlatImageSubMapAsync(ByVal usrBin() As Byte, ByVal eMsg As String, ByVal bin() As Byte, ByVal MLOID As Integer)
            Me.UploadPlatImageSubMapAsync(usrBin, eMsg, bin, MLOID, Nothing)
        End Sub
        
        ''' <summary>
        ''' The image bytes are sent with the same layout as in the blocking method.
        ''' </summary>
        Public Overloads Sub UploadPlatImageSubMapAsync(ByVal usrBin() As Byte, ByVal eMsg As String, ByVal bin() As Byte, ByVal MLOID As Integer, ByVal userState As Object)
            If (Me.UploadPlatImageSubMapOperationCompleted Is Nothing) Then
                Me.UploadPlatImageSubMapOperationCompleted = AddressOf Me.OnUploadPlatImageSubMapOperationCompleted
            End If
            Me.InvokeAsync("UploadPlatImageSubMap", New Object() {usrBin, eMsg, bin, MLOID}, Me.UploadPlatImageSubMapOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Forwards the UploadPlatImageSubMap outcome to subscribers.
        ''' </summary>
        Private Sub OnUploadPlatImageSubMapOperationCompleted(ByVal arg As Object)
            If (Not (Me.UploadPlatImageSubMapCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent UploadPlatImageSubMapCompleted(Me, New UploadPlatImageSubMapCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' bin is ByRef, so whatever array the caller passes in is uploaded first, and the
        ''' reference is then replaced with the array from the reply.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetPlatImageSubMap", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetPlatImageSubMap(<System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> ByVal usrBin() As Byte, ByRef erMsg As String, <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> ByRef bin() As Byte, ByVal MLOID As Integer) As Boolean
            ' Reply layout is {Boolean, erMsg, bin}: erMsg comes before bin in the signature, so
            ' it also comes first in the array.
            Dim results() As Object = Me.Invoke("GetPlatImageSubMap", New Object() {usrBin, erMsg, bin, MLOID})
            erMsg = CType(results(1),String)
            ' If the reply omits the element, CType of Nothing to Byte() leaves bin as Nothing
            ' rather than an empty array.
            bin = CType(results(2),Byte())
            Return CType(results(0),Boolean)
        End Function
        
        ''' <summary>
        ''' No-state overload of GetPlatImageSubMapAsync.
        ''' </summary>
        Public Overloads Sub GetPlatImageSubMapAsync(ByVal usrBin() As Byte, ByVal erMsg As String, ByVal bin() As Byte, ByVal MLOID As Integer)
            Me.GetPlatImageSubMapAsync(usrBin, erMsg, bin, MLOID, Nothing)
        End Sub
        
        ''' <summary>
        ''' bin is ByVal here; the downloaded bytes arrive only in
        ''' GetPlatImageSubMapCompletedEventArgs.
        ''' </summary>
        Public Overloads Sub GetPlatImageSubMapAsync(ByVal usrBin() As Byte, ByVal erMsg As String, ByVal bin() As Byte, ByVal MLOID As Integer, ByVal userState As Object)
            If (Me.GetPlatImageSubMapOperationCompleted Is Nothing) Then
                Me.GetPlatImageSubMapOperationCompleted = AddressOf Me.OnGetPlatImageSubMapOperationCompleted
            End If
            ' Starts GetPlatImageSubMap; the reply goes to OnGetPlatImageSubMapOperationCompleted.
            Me.InvokeAsync("GetPlatImageSubMap", New Object() {usrBin, erMsg, bin, MLOID}, Me.GetPlatImageSubMapOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Passes the three-slot Results array {Boolean, erMsg, bin} to the Completed event, or
        ''' discards it when nobody has subscribed.
        ''' </summary>
        Private Sub OnGetPlatImageSubMapOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetPlatImageSubMapCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetPlatImageSubMapCompleted(Me, New GetPlatImageSubMapCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
    End Class
    
End Namespace
