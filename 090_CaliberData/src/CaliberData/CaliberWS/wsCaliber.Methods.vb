' Calls web methods on the wsCaliber proxy. Each synchronous one packs its arguments in parameter
' order into the array passed to Invoke, then copies the response back: the return value from slot
' 0, then each ByRef argument in its parameter order. The asynchronous pair for
' ExecuteMultipleSQLs starts the call through InvokeAsync with a completion delegate created on
' first use. That delegate's handler turns the invoke result into a typed completed-event argument
' only when a handler is attached. OnNavi_ExecuteSQLOperationCompleted does the same for its own
' event.
Option Strict Off
Option Explicit On

Imports System.ComponentModel
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace CaliberData.CaliberWS

    ''' <summary>
    ''' The web methods the data layer calls that no other piece of the proxy holds, written as the
    ''' others are: the request carries the arguments in order, and the response brings back the
    ''' result first, then each ByRef argument.
    ''' </summary>
    Partial Public Class wsCaliber

        ''' <summary>
        ''' Document/literal wrapped binding: the request element is named after the method and
        ''' holds one child per parameter. usrBin is written as base64 text because of its
        ''' XmlElement DataType.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/ExecuteScalar", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function ExecuteScalar(<System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> ByVal usrBin() As Byte, ByVal tSQL As String, ByRef eMsg As String) As Object
            ' eMsg is sent with its current value as well as read back, since the request array
            ' carries every parameter, ByRef ones included.
            Dim results() As Object = Me.Invoke("ExecuteScalar", New Object() {usrBin, tSQL, eMsg})
            ' Slot 1 is the first ByRef parameter. A Nothing slot leaves eMsg as Nothing.
            eMsg = CType(results(1), String)
            Return CType(results(0), Object)
        End Function

        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/Insert", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function Insert(<System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> ByVal usrBin() As Byte, ByVal tSQL As String, ByRef eMsg As String, ByRef newID As Integer) As Boolean
            Dim results() As Object = Me.Invoke("Insert", New Object() {usrBin, tSQL, eMsg, newID})
            eMsg = CType(results(1), String)
            ' newID follows eMsg because it is declared after it. A Nothing slot converts to 0
            ' here and to False for the Boolean below.
            newID = CType(results(2), Integer)
            Return CType(results(0), Boolean)
        End Function

        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/UpdateRA", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function UpdateRA(<System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> ByVal usrBin() As Byte, ByVal tSQL As String, ByRef eMsg As String, ByRef RA As Integer) As Boolean
            Dim results() As Object = Me.Invoke("UpdateRA", New Object() {usrBin, tSQL, eMsg, RA})
            eMsg = CType(results(1), String)
            RA = CType(results(2), Integer)
            Return CType(results(0), Boolean)
        End Function

        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/ExecuteMultipleSQLs", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function ExecuteMultipleSQLs(<System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> ByVal usrBin() As Byte, ByVal arSQLS() As Object, ByRef eMsg As String) As Boolean
            Dim results() As Object = Me.Invoke("ExecuteMultipleSQLs", New Object() {usrBin, arSQLS, eMsg})
            eMsg = CType(results(1), String)
            Return CType(results(0), Boolean)
        End Function

        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/ExecuteScalarSPInteger", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function ExecuteScalarSPInteger(<System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> ByVal usrBin() As Byte, ByVal spName As String, ByVal dsp As System.Data.DataSet, ByRef scal As Integer, ByRef eMsg As String) As Boolean
            ' Here scal is declared before eMsg, so the slots swap compared with Insert. With the
            ' response {True, 42, Nothing}, scal becomes 42 and eMsg becomes Nothing.
            Dim results() As Object = Me.Invoke("ExecuteScalarSPInteger", New Object() {usrBin, spName, dsp, scal, eMsg})
            scal = CType(results(1), Integer)
            eMsg = CType(results(2), String)
            Return CType(results(0), Boolean)
        End Function

        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/SelectFill", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function SelectFill(<System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> ByVal usrBin() As Byte, ByVal tSQL As String, ByVal tblName As String, ByRef erMsg As String) As System.Data.DataSet
            Dim results() As Object = Me.Invoke("SelectFill", New Object() {usrBin, tSQL, tblName, erMsg})
            ' Named erMsg rather than eMsg but still slot 1, since slots follow position, not
            ' name.
            erMsg = CType(results(1), String)
            Return CType(results(0), System.Data.DataSet)
        End Function

        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/SelectScalarIntegerMultiple", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function SelectScalarIntegerMultiple(<System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> ByVal usrBin() As Byte, ByVal tSQL() As String, ByRef scal() As Integer, ByRef eMsg As String) As Boolean
            Dim results() As Object = Me.Invoke("SelectScalarIntegerMultiple", New Object() {usrBin, tSQL, scal, eMsg})
            ' The whole array comes back in slot 1 and replaces the caller's scal reference. The
            ' array the caller passed in is not filled in place.
            scal = CType(results(1), Integer())
            eMsg = CType(results(2), String)
            Return CType(results(0), Boolean)
        End Function

        ''' <summary>
        ''' Passes Nothing as userState, so the completed event's UserState is Nothing and
        ''' overlapping calls cannot be told apart by it.
        ''' </summary>
        Public Overloads Sub ExecuteMultipleSQLsAsync(ByVal usrBin() As Byte, ByVal arSQLS() As Object, ByVal eMsg As String)
            Me.ExecuteMultipleSQLsAsync(usrBin, arSQLS, eMsg, Nothing)
        End Sub

        ''' <summary>
        ''' eMsg is ByVal here, so the server's message reaches the caller only through the
        ''' completed event's results array, at index 1.
        ''' </summary>
        Public Overloads Sub ExecuteMultipleSQLsAsync(ByVal usrBin() As Byte, ByVal arSQLS() As Object, ByVal eMsg As String, ByVal userState As Object)
            ' Creates the callback delegate on first use and reuses it afterwards, so all calls
            ' share one delegate instance.
            If (Me.ExecuteMultipleSQLsOperationCompleted Is Nothing) Then
                Me.ExecuteMultipleSQLsOperationCompleted = AddressOf Me.OnExecuteMultipleSQLsOperationCompleted
            End If
            ' Returns at once. The response arrives later through
            ' OnExecuteMultipleSQLsOperationCompleted, with userState handed back unchanged.
            Me.InvokeAsync("ExecuteMultipleSQLs", New Object() {usrBin, arSQLS, eMsg}, Me.ExecuteMultipleSQLsOperationCompleted, userState)
        End Sub

        Private Sub OnExecuteMultipleSQLsOperationCompleted(ByVal arg As Object)
            ' ExecuteMultipleSQLsCompletedEvent is the backing field VB generates for the
            ' ExecuteMultipleSQLsCompleted event. When it is Nothing, no handler is attached and
            ' no arguments are built.
            If (Not (Me.ExecuteMultipleSQLsCompletedEvent) Is Nothing) Then
                ' The callback argument is typed Object; the cast reaches Results, Error,
                ' Cancelled and UserState.
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg, System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Results passes straight through, so the handler's e.Result is slot 0, the
                ' Boolean.
                RaiseEvent ExecuteMultipleSQLsCompleted(Me, New ExecuteMultipleSQLsCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        ''' <summary>
        ''' Same shape as the ExecuteMultipleSQLs handler, for the Navi_ExecuteSQLCompleted event.
        ''' </summary>
        Private Sub OnNavi_ExecuteSQLOperationCompleted(ByVal arg As Object)
            If (Not (Me.Navi_ExecuteSQLCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg, System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent Navi_ExecuteSQLCompleted(Me, New Navi_ExecuteSQLCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
    End Class

End Namespace
