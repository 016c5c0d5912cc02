' Sends byte arrays and identifiers to operations of a remote SOAP web service and receives byte
' arrays, counts, IDs and messages back. Each of the thirteen operations has the same shape: a
' synchronous function packs its parameters in declared order into an object array for Invoke,
' then unpacks the returned array. In that returned array, index 0 is the Boolean result and the
' later indexes hold the ByRef parameters in their declared order. Two async overloads start the
' same call through InvokeAsync and create one completion callback per operation, once per
' instance. That callback raises a typed Completed event only when a handler is attached. Every
' operation takes usrBin first and returns a message through a string parameter.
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

        ''' <summary>
        ''' Calls UploadObject synchronously and blocks until the response arrives. The attribute
        ''' makes the message document/literal and wrapped, so the seven parameters become child
        ''' elements of one request element. The base64Binary setting sends usrBin and bin as base64
        ''' text. ID and erMsg are ByRef: their current values are sent, then overwritten from the
        ''' response. A SOAP fault surfaces as an exception from Invoke, not as a False return.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/UploadObject", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)> _
        Public Function UploadObject(<System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> ByVal usrBin() As Byte, <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> ByVal bin() As Byte, ByVal TableName As String, ByVal IDCol As String, ByVal BlobColumn As String, ByRef ID As Integer, ByRef erMsg As String) As Boolean
            ' The array must follow the declared parameter order, because Invoke maps each element
            ' to the parameter at the same position in this method's signature. Reordering only
            ' one side sends values under the wrong element names.
            Dim results() As Object = Me.Invoke("UploadObject", New Object() {usrBin, bin, TableName, IDCol, BlobColumn, ID, erMsg})
            ' Results holds only the return value and the ByRef parameters: results(0) is the
            ' Boolean, results(1) is ID and results(2) is erMsg. For a response of True, ID 42 and
            ' an empty message, ID becomes 42 and the function returns True. With Option Strict
            ' Off, these CType conversions are checked only at run time.
            ID = CType(results(1), Integer)
            erMsg = CType(results(2), String)
            Return CType(results(0), Boolean)
        End Function

        ''' <summary>
        ''' Async form without userState; it forwards Nothing. ID and erMsg are ByVal here, so the
        ''' returned values reach the caller only through the UploadObjectCompleted event args,
        ''' never through the caller's variables.
        ''' </summary>
        Public Overloads Sub UploadObjectAsync(ByVal usrBin() As Byte, ByVal bin() As Byte, ByVal TableName As String, ByVal IDCol As String, ByVal BlobColumn As String, ByVal ID As Integer, ByVal erMsg As String)
            Me.UploadObjectAsync(usrBin, bin, TableName, IDCol, BlobColumn, ID, erMsg, Nothing)
        End Sub

        Public Overloads Sub UploadObjectAsync(ByVal usrBin() As Byte, ByVal bin() As Byte, ByVal TableName As String, ByVal IDCol As String, ByVal BlobColumn As String, ByVal ID As Integer, ByVal erMsg As String, ByVal userState As Object)
            ' The delegate is created on the first async call and then reused by every later
            ' UploadObject async call on this instance, so all of them complete in
            ' OnUploadObjectOperationCompleted.
            If (Me.UploadObjectOperationCompleted Is Nothing) Then
                Me.UploadObjectOperationCompleted = AddressOf Me.OnUploadObjectOperationCompleted
            End If
            ' InvokeAsync returns at once and sends the same array as the synchronous path. A
            ' distinct userState lets CancelAsync target this call and lets a handler match the
            ' result to the call that started it.
            Me.InvokeAsync("UploadObject", New Object() {usrBin, bin, TableName, IDCol, BlobColumn, ID, erMsg}, Me.UploadObjectOperationCompleted, userState)
        End Sub

        ''' <summary>
        ''' Receives the completion of every UploadObject async call. The base class posts it
        ''' through the synchronization context captured when the call started, so a UI-thread
        ''' caller gets the event on that thread.
        ''' </summary>
        Private Sub OnUploadObjectOperationCompleted(ByVal arg As Object)
            ' UploadObjectCompletedEvent is the backing delegate VB creates for the
            ' UploadObjectCompleted event. When no handler is attached, the result and any error
            ' are discarded.
            If (Not (Me.UploadObjectCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg, System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The raw Results array keeps the synchronous indexes (0 Boolean, 1 ID, 2 erMsg)
                ' and is passed on with Error, Cancelled and UserState.
                RaiseEvent UploadObjectCompleted(Me, New UploadObjectCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        ''' <summary>
        ''' Calls UploadPlatImage synchronously. Only erMsg is ByRef, so four values are sent but
        ''' the response array holds just results(0), the Boolean, and results(1), erMsg. erMsg sits
        ''' between the two byte arrays, and the argument array keeps that position.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/UploadPlatImage", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)> _
        Public Function UploadPlatImage(<System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> ByVal usrBin() As Byte, ByRef erMsg As String, <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> ByVal bin() As Byte, ByVal GroupID As Integer) As Boolean
            Dim results() As Object = Me.Invoke("UploadPlatImage", New Object() {usrBin, erMsg, bin, GroupID})
            erMsg = CType(results(1), String)
            Return CType(results(0), Boolean)
        End Function

        ''' <summary>
        ''' Async form without userState. erMsg is ByVal, so the server's message reaches the caller
        ''' only in UploadPlatImageCompletedEventArgs.
        ''' </summary>
        Public Overloads Sub UploadPlatImageAsync(ByVal usrBin() As Byte, ByVal erMsg As String, ByVal bin() As Byte, ByVal GroupID As Integer)
            Me.UploadPlatImageAsync(usrBin, erMsg, bin, GroupID, Nothing)
        End Sub

        Public Overloads Sub UploadPlatImageAsync(ByVal usrBin() As Byte, ByVal erMsg As String, ByVal bin() As Byte, ByVal GroupID As Integer, ByVal userState As Object)
            ' Creates the shared callback once; later UploadPlatImage async calls on this instance
            ' reuse it.
            If (Me.UploadPlatImageOperationCompleted Is Nothing) Then
                Me.UploadPlatImageOperationCompleted = AddressOf Me.OnUploadPlatImageOperationCompleted
            End If
            Me.InvokeAsync("UploadPlatImage", New Object() {usrBin, erMsg, bin, GroupID}, Me.UploadPlatImageOperationCompleted, userState)
        End Sub

        Private Sub OnUploadPlatImageOperationCompleted(ByVal arg As Object)
            ' Without an attached handler, the outcome of the upload, including any error, is
            ' dropped. A handler sees index 0 as the Boolean and index 1 as erMsg.
            If (Not (Me.UploadPlatImageCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg, System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent UploadPlatImageCompleted(Me, New UploadPlatImageCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        ''' <summary>
        ''' Calls GetPlatImage synchronously for a GroupID. Both erMsg and bin are ByRef, so both
        ''' come back in the response. bin is also sent, so any bytes the caller leaves in it travel
        ''' to the server and enlarge the request.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetPlatImage", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)> _
        Public Function GetPlatImage(<System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> ByVal usrBin() As Byte, ByRef erMsg As String, <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> ByRef bin() As Byte, ByVal GroupID As Integer) As Boolean
            ' The ByRef outputs are ordered by declared position: erMsg, the second parameter, is
            ' at index 1 and bin, the third, is at index 2.
            Dim results() As Object = Me.Invoke("GetPlatImage", New Object() {usrBin, erMsg, bin, GroupID})
            erMsg = CType(results(1), String)
            ' A True response carrying 3 bytes gives results = {True, message, 3-byte array}. bin
            ' is then replaced by that new array, not filled in place.
            bin = CType(results(2), Byte())
            Return CType(results(0), Boolean)
        End Function

        ''' <summary>
        ''' Async form without userState. bin is ByVal here, so the downloaded bytes are available
        ''' only at results index 2 of GetPlatImageCompletedEventArgs.
        ''' </summary>
        Public Overloads Sub GetPlatImageAsync(ByVal usrBin() As Byte, ByVal erMsg As String, ByVal bin() As Byte, ByVal GroupID As Integer)
            Me.GetPlatImageAsync(usrBin, erMsg, bin, GroupID, Nothing)
        End Sub

        Public Overloads Sub GetPlatImageAsync(ByVal usrBin() As Byte, ByVal erMsg As String, ByVal bin() As Byte, ByVal GroupID As Integer, ByVal userState As Object)
            If (Me.GetPlatImageOperationCompleted Is Nothing) Then
                Me.GetPlatImageOperationCompleted = AddressOf Me.OnGetPlatImageOperationCompleted
            End If
            ' Starts the call without blocking; the callback field set just above receives its
            ' completion.
            Me.InvokeAsync("GetPlatImage", New Object() {usrBin, erMsg, bin, GroupID}, Me.GetPlatImageOperationCompleted, userState)
        End Sub

        Private Sub OnGetPlatImageOperationCompleted(ByVal arg As Object)
            ' With no handler attached, the downloaded bytes and any error are discarded.
            If (Not (Me.GetPlatImageCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg, System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetPlatImageCompleted(Me, New GetPlatImageCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        ''' <summary>
        ''' Calls GetSignature synchronously for a UserID. erMsg and bin are the ByRef outputs, and
        ''' erMsg is declared before bin. That puts erMsg at results(1) and bin at results(2), even
        ''' though bin is the last argument sent.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetSignature", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)> _
        Public Function GetSignature(<System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> ByVal usrBin() As Byte, ByRef erMsg As String, ByVal UserID As Integer, <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> ByRef bin() As Byte) As Boolean
            Dim results() As Object = Me.Invoke("GetSignature", New Object() {usrBin, erMsg, UserID, bin})
            erMsg = CType(results(1), String)
            bin = CType(results(2), Byte())
            Return CType(results(0), Boolean)
        End Function

        ''' <summary>
        ''' Forwards Nothing as userState. The returned bin and erMsg reach the caller only through
        ''' GetSignatureCompletedEventArgs.
        ''' </summary>
        Public Overloads Sub GetSignatureAsync(ByVal usrBin() As Byte, ByVal erMsg As String, ByVal UserID As Integer, ByVal bin() As Byte)
            Me.GetSignatureAsync(usrBin, erMsg, UserID, bin, Nothing)
        End Sub

        Public Overloads Sub GetSignatureAsync(ByVal usrBin() As Byte, ByVal erMsg As String, ByVal UserID As Integer, ByVal bin() As Byte, ByVal userState As Object)
            ' Creates the shared completion callback once for all GetSignature async calls on this
            ' instance.
            If (Me.GetSignatureOperationCompleted Is Nothing) Then
                Me.GetSignatureOperationCompleted = AddressOf Me.OnGetSignatureOperationCompleted
            End If
            Me.InvokeAsync("GetSignature", New Object() {usrBin, erMsg, UserID, bin}, Me.GetSignatureOperationCompleted, userState)
        End Sub

        Private Sub OnGetSignatureOperationCompleted(ByVal arg As Object)
            ' A handler reading the Results array sees 0 as the Boolean, 1 as erMsg and 2 as bin.
            If (Not (Me.GetSignatureCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg, System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetSignatureCompleted(Me, New GetSignatureCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        ''' <summary>
        ''' Calls DownloadTemplateFile synchronously for a TemplateID. Here the byte array is
        ''' declared before the message, so binfile is results(1) and erMsg is results(2).
        ''' GetPlatImage and GetSignature use the reverse order. Copying code between these methods
        ''' without changing the indexes would convert a string to a byte array and fail at run
        ''' time.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/DownloadTemplateFile", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)> _
        Public Function DownloadTemplateFile(<System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> ByVal usrBin() As Byte, <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> ByRef binfile() As Byte, ByVal TemplateID As Integer, ByRef erMsg As String) As Boolean
            Dim results() As Object = Me.Invoke("DownloadTemplateFile", New Object() {usrBin, binfile, TemplateID, erMsg})
            binfile = CType(results(1), Byte())
            erMsg = CType(results(2), String)
            Return CType(results(0), Boolean)
        End Function

        ''' <summary>
        ''' Async form without userState. binfile and erMsg are ByVal, so their returned values
        ''' appear only in DownloadTemplateFileCompletedEventArgs.
        ''' </summary>
        Public Overloads Sub DownloadTemplateFileAsync(ByVal usrBin() As Byte, ByVal binfile() As Byte, ByVal TemplateID As Integer, ByVal erMsg As String)
            Me.DownloadTemplateFileAsync(usrBin, binfile, TemplateID, erMsg, Nothing)
        End Sub

        Public Overloads Sub DownloadTemplateFileAsync(ByVal usrBin() As Byte, ByVal binfile() As Byte, ByVal TemplateID As Integer, ByVal erMsg As String, ByVal userState As Object)
            ' Creates the callback once; it is shared by all DownloadTemplateFile async calls on
            ' this instance.
            If (Me.DownloadTemplateFileOperationCompleted Is Nothing) Then
                Me.DownloadTemplateFileOperationCompleted = AddressOf Me.OnDownloadTemplateFileOperationCompleted
            End If
            Me.InvokeAsync("DownloadTemplateFile", New Object() {usrBin, binfile, TemplateID, erMsg}, Me.DownloadTemplateFileOperationCompleted, userState)
        End Sub

        Private Sub OnDownloadTemplateFileOperationCompleted(ByVal arg As Object)
            ' Raises the event only if a handler is attached. The handler finds binfile at index 1
            ' and erMsg at index 2.
            If (Not (Me.DownloadTemplateFileCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg, System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent DownloadTemplateFileCompleted(Me, New DownloadTemplateFileCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        ''' <summary>
        ''' Calls DownloadPicRecFile synchronously for a PicRecID. It has the same shape and result
        ''' indexes as DownloadTemplateFile: 0 is the Boolean, 1 is binfile and 2 is erMsg.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/DownloadPicRecFile", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)> _
        Public Function DownloadPicRecFile(<System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> ByVal usrBin() As Byte, <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> ByRef binfile() As Byte, ByVal PicRecID As Integer, ByRef erMsg As String) As Boolean
            Dim results() As Object = Me.Invoke("DownloadPicRecFile", New Object() {usrBin, binfile, PicRecID, erMsg})
            binfile = CType(results(1), Byte())
            erMsg = CType(results(2), String)
            Return CType(results(0), Boolean)
        End Function

        ''' <summary>
        ''' Forwards Nothing as userState; the file bytes and message arrive only through
        ''' DownloadPicRecFileCompletedEventArgs.
        ''' </summary>
        Public Overloads Sub DownloadPicRecFileAsync(ByVal usrBin() As Byte, ByVal binfile() As Byte, ByVal PicRecID As Integer, ByVal erMsg As String)
            Me.DownloadPicRecFileAsync(usrBin, binfile, PicRecID, erMsg, Nothing)
        End Sub

        Public Overloads Sub DownloadPicRecFileAsync(ByVal usrBin() As Byte, ByVal binfile() As Byte, ByVal PicRecID As Integer, ByVal erMsg As String, ByVal userState As Object)
            If (Me.DownloadPicRecFileOperationCompleted Is Nothing) Then
                Me.DownloadPicRecFileOperationCompleted = AddressOf Me.OnDownloadPicRecFileOperationCompleted
            End If
            Me.InvokeAsync("DownloadPicRecFile", New Object() {usrBin, binfile, PicRecID, erMsg}, Me.DownloadPicRecFileOperationCompleted, userState)
        End Sub

        Private Sub OnDownloadPicRecFileOperationCompleted(ByVal arg As Object)
            ' Without a handler, the downloaded bytes and any error are dropped.
            If (Not (Me.DownloadPicRecFileCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg, System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent DownloadPicRecFileCompleted(Me, New DownloadPicRecFileCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        ''' <summary>
        ''' Calls UploadTemplateFile synchronously. binfile is ByVal and only sent, so the response
        ''' holds two values: results(0), the Boolean, and results(1), erMsg.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/UploadTemplateFile", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)> _
        Public Function UploadTemplateFile(<System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> ByVal usrBin() As Byte, <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> ByVal binfile() As Byte, ByVal TemplateID As Integer, ByRef erMsg As String) As Boolean
            Dim results() As Object = Me.Invoke("UploadTemplateFile", New Object() {usrBin, binfile, TemplateID, erMsg})
            erMsg = CType(results(1), String)
            Return CType(results(0), Boolean)
        End Function

        ''' <summary>
        ''' Async form without userState. erMsg is ByVal, so the server's message returns only in
        ''' UploadTemplateFileCompletedEventArgs.
        ''' </summary>
        Public Overloads Sub UploadTemplateFileAsync(ByVal usrBin() As Byte, ByVal binfile() As Byte, ByVal TemplateID As Integer, ByVal erMsg As String)
            Me.UploadTemplateFileAsync(usrBin, binfile, TemplateID, erMsg, Nothing)
        End Sub

        Public Overloads Sub UploadTemplateFileAsync(ByVal usrBin() As Byte, ByVal binfile() As Byte, ByVal TemplateID As Integer, ByVal erMsg As String, ByVal userState As Object)
            If (Me.UploadTemplateFileOperationCompleted Is Nothing) Then
                Me.UploadTemplateFileOperationCompleted = AddressOf Me.OnUploadTemplateFileOperationCompleted
            End If
            Me.InvokeAsync("UploadTemplateFile", New Object() {usrBin, binfile, TemplateID, erMsg}, Me.UploadTemplateFileOperationCompleted, userState)
        End Sub

        Private Sub OnUploadTemplateFileOperationCompleted(ByVal arg As Object)
            If (Not (Me.UploadTemplateFileCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg, System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent UploadTemplateFileCompleted(Me, New UploadTemplateFileCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        ''' <summary>
        ''' Calls UploadPicRecFile synchronously, keyed by PicRecID. It has the same two-value
        ''' response as UploadTemplateFile, with erMsg at index 1.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/UploadPicRecFile", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)> _
        Public Function UploadPicRecFile(<System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> ByVal usrBin() As Byte, <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> ByVal binfile() As Byte, ByVal PicRecID As Integer, ByRef erMsg As String) As Boolean
            Dim results() As Object = Me.Invoke("UploadPicRecFile", New Object() {usrBin, binfile, PicRecID, erMsg})
            erMsg = CType(results(1), String)
            Return CType(results(0), Boolean)
        End Function

        ''' <summary>
        ''' Forwards Nothing as userState to the full overload below.
        ''' </summary>
        Public Overloads Sub UploadPicRecFileAsync(ByVal usrBin() As Byte, ByVal binfile() As Byte, ByVal PicRecID As Integer, ByVal erMsg As String)
            Me.UploadPicRecFileAsync(usrBin, binfile, PicRecID, erMsg, Nothing)
        End Sub

        Public Overloads Sub UploadPicRecFileAsync(ByVal usrBin() As Byte, ByVal binfile() As Byte, ByVal PicRecID As Integer, ByVal erMsg As String, ByVal userState As Object)
            If (Me.UploadPicRecFileOperationCompleted Is Nothing) Then
                Me.UploadPicRecFileOperationCompleted = AddressOf Me.OnUploadPicRecFileOperationCompleted
            End If
            Me.InvokeAsync("UploadPicRecFile", New Object() {usrBin, binfile, PicRecID, erMsg}, Me.UploadPicRecFileOperationCompleted, userState)
        End Sub

        Private Sub OnUploadPicRecFileOperationCompleted(ByVal arg As Object)
            If (Not (Me.UploadPicRecFileCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg, System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent UploadPicRecFileCompleted(Me, New UploadPicRecFileCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        ''' <summary>
        ''' Calls UploadCCRDocument synchronously, keyed by GroupID. binfile is only sent, and the
        ''' response holds the Boolean at index 0 and erMsg at index 1.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/UploadCCRDocument", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)> _
        Public Function UploadCCRDocument(<System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> ByVal usrBin() As Byte, <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> ByVal binfile() As Byte, ByVal GroupID As Integer, ByRef erMsg As String) As Boolean
            Dim results() As Object = Me.Invoke("UploadCCRDocument", New Object() {usrBin, binfile, GroupID, erMsg})
            erMsg = CType(results(1), String)
            Return CType(results(0), Boolean)
        End Function

        ''' <summary>
        ''' Async form without userState; erMsg comes back only in
        ''' UploadCCRDocumentCompletedEventArgs.
        ''' </summary>
        Public Overloads Sub UploadCCRDocumentAsync(ByVal usrBin() As Byte, ByVal binfile() As Byte, ByVal GroupID As Integer, ByVal erMsg As String)
            Me.UploadCCRDocumentAsync(usrBin, binfile, GroupID, erMsg, Nothing)
        End Sub

        Public Overloads Sub UploadCCRDocumentAsync(ByVal usrBin() As Byte, ByVal binfile() As Byte, ByVal GroupID As Integer, ByVal erMsg As String, ByVal userState As Object)
            If (Me.UploadCCRDocumentOperationCompleted Is Nothing) Then
                Me.UploadCCRDocumentOperationCompleted = AddressOf Me.OnUploadCCRDocumentOperationCompleted
            End If
            Me.InvokeAsync("UploadCCRDocument", New Object() {usrBin, binfile, GroupID, erMsg}, Me.UploadCCRDocumentOperationCompleted, userState)
        End Sub

        Private Sub OnUploadCCRDocumentOperationCompleted(ByVal arg As Object)
            If (Not (Me.UploadCCRDocumentCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg, System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent UploadCCRDocumentCompleted(Me, New UploadCCRDocumentCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        ''' <summary>
        ''' Calls UploadPrintedDocument synchronously. It has the widest request: two byte arrays
        ''' and six Integers before eMsg, nine arguments in all. Only eMsg is ByRef, so the response
        ''' is {Boolean, eMsg}. The six Integers are positional, so swapping two of them in a call
        ''' still compiles and sends each value under the other's element name.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/UploadPrintedDocument", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)> _
        Public Function UploadPrintedDocument(<System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> ByVal usrBin() As Byte, <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> ByVal binfile() As Byte, ByVal DocType As Integer, ByVal VorMID As Integer, ByVal CorVID As Integer, ByVal tmpID As Integer, ByVal RecipientType As Integer, ByVal UserID As Integer, ByRef eMsg As String) As Boolean
            ' The nine elements must stay in declared order: usrBin, binfile, DocType, VorMID,
            ' CorVID, tmpID, RecipientType, UserID, eMsg.
            Dim results() As Object = Me.Invoke("UploadPrintedDocument", New Object() {usrBin, binfile, DocType, VorMID, CorVID, tmpID, RecipientType, UserID, eMsg})
            eMsg = CType(results(1), String)
            Return CType(results(0), Boolean)
        End Function

        ''' <summary>
        ''' Async form without userState. eMsg is ByVal and returns only through
        ''' UploadPrintedDocumentCompletedEventArgs.
        ''' </summary>
        Public Overloads Sub UploadPrintedDocumentAsync(ByVal usrBin() As Byte, ByVal binfile() As Byte, ByVal DocType As Integer, ByVal VorMID As Integer, ByVal CorVID As Integer, ByVal tmpID As Integer, ByVal RecipientType As Integer, ByVal UserID As Integer, ByVal eMsg As String)
            Me.UploadPrintedDocumentAsync(usrBin, binfile, DocType, VorMID, CorVID, tmpID, RecipientType, UserID, eMsg, Nothing)
        End Sub

        Public Overloads Sub UploadPrintedDocumentAsync(ByVal usrBin() As Byte, ByVal binfile() As Byte, ByVal DocType As Integer, ByVal VorMID As Integer, ByVal CorVID As Integer, ByVal tmpID As Integer, ByVal RecipientType As Integer, ByVal UserID As Integer, ByVal eMsg As String, ByVal userState As Object)
            If (Me.UploadPrintedDocumentOperationCompleted Is Nothing) Then
                Me.UploadPrintedDocumentOperationCompleted = AddressOf Me.OnUploadPrintedDocumentOperationCompleted
            End If
            ' Sends the same nine-element array as the synchronous path, through the callback
            ' created once above.
            Me.InvokeAsync("UploadPrintedDocument", New Object() {usrBin, binfile, DocType, VorMID, CorVID, tmpID, RecipientType, UserID, eMsg}, Me.UploadPrintedDocumentOperationCompleted, userState)
        End Sub

        Private Sub OnUploadPrintedDocumentOperationCompleted(ByVal arg As Object)
            If (Not (Me.UploadPrintedDocumentCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg, System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent UploadPrintedDocumentCompleted(Me, New UploadPrintedDocumentCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        ''' <summary>
        ''' Calls DownloadPrintedDocument synchronously for a pDocID. results(1) is the downloaded
        ''' binfile and results(2) is eMsg, following the declared order of the two ByRef
        ''' parameters.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/DownloadPrintedDocument", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)> _
        Public Function DownloadPrintedDocument(<System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> ByVal usrBin() As Byte, <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> ByRef binfile() As Byte, ByVal pDocID As Integer, ByRef eMsg As String) As Boolean
            Dim results() As Object = Me.Invoke("DownloadPrintedDocument", New Object() {usrBin, binfile, pDocID, eMsg})
            binfile = CType(results(1), Byte())
            eMsg = CType(results(2), String)
            Return CType(results(0), Boolean)
        End Function

        ''' <summary>
        ''' Forwards Nothing as userState. The returned binfile and eMsg are available only through
        ''' DownloadPrintedDocumentCompletedEventArgs.
        ''' </summary>
        Public Overloads Sub DownloadPrintedDocumentAsync(ByVal usrBin() As Byte, ByVal binfile() As Byte, ByVal pDocID As Integer, ByVal eMsg As String)
            Me.DownloadPrintedDocumentAsync(usrBin, binfile, pDocID, eMsg, Nothing)
        End Sub

        Public Overloads Sub DownloadPrintedDocumentAsync(ByVal usrBin() As Byte, ByVal binfile() As Byte, ByVal pDocID As Integer, ByVal eMsg As String, ByVal userState As Object)
            If (Me.DownloadPrintedDocumentOperationCompleted Is Nothing) Then
                Me.DownloadPrintedDocumentOperationCompleted = AddressOf Me.OnDownloadPrintedDocumentOperationCompleted
            End If
            Me.InvokeAsync("DownloadPrintedDocument", New Object() {usrBin, binfile, pDocID, eMsg}, Me.DownloadPrintedDocumentOperationCompleted, userState)
        End Sub

        Private Sub OnDownloadPrintedDocumentOperationCompleted(ByVal arg As Object)
            If (Not (Me.DownloadPrintedDocumentCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg, System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent DownloadPrintedDocumentCompleted(Me, New DownloadPrintedDocumentCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        ''' <summary>
        ''' Calls UploadSignature synchronously for a UserID. binfile is declared before eMsg and is
        ''' only sent, so the response is {Boolean, eMsg}.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/UploadSignature", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)> _
        Public Function UploadSignature(<System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> ByVal usrBin() As Byte, <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> ByVal binfile() As Byte, ByVal UserID As Integer, ByRef eMsg As String) As Boolean
            Dim results() As Object = Me.Invoke("UploadSignature", New Object() {usrBin, binfile, UserID, eMsg})
            eMsg = CType(results(1), String)
            Return CType(results(0), Boolean)
        End Function

        ''' <summary>
        ''' Async form without userState; eMsg returns only in UploadSignatureCompletedEventArgs.
        ''' </summary>
        Public Overloads Sub UploadSignatureAsync(ByVal usrBin() As Byte, ByVal binfile() As Byte, ByVal UserID As Integer, ByVal eMsg As String)
            Me.UploadSignatureAsync(usrBin, binfile, UserID, eMsg, Nothing)
        End Sub

        Public Overloads Sub UploadSignatureAsync(ByVal usrBin() As Byte, ByVal binfile() As Byte, ByVal UserID As Integer, ByVal eMsg As String, ByVal userState As Object)
            If (Me.UploadSignatureOperationCompleted Is Nothing) Then
                Me.UploadSignatureOperationCompleted = AddressOf Me.OnUploadSignatureOperationCompleted
            End If
            Me.InvokeAsync("UploadSignature", New Object() {usrBin, binfile, UserID, eMsg}, Me.UploadSignatureOperationCompleted, userState)
        End Sub

        Private Sub OnUploadSignatureOperationCompleted(ByVal arg As Object)
            If (Not (Me.UploadSignatureCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg, System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent UploadSignatureCompleted(Me, New UploadSignatureCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        ''' <summary>
        ''' Calls DownloadObject synchronously. The target is addressed by the TableName, IDCol and
        ''' BlobColumn strings plus ID. It has the most outputs: bin, len, ID and erMsg are all
        ''' ByRef, so the response array has five entries. len is returned separately from bin, and
        ''' this code never compares it with bin's length.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/DownloadObject", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)> _
        Public Function DownloadObject(<System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> ByVal usrBin() As Byte, <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> ByRef bin() As Byte, ByRef len As Integer, ByVal TableName As String, ByVal IDCol As String, ByVal BlobColumn As String, ByRef ID As Integer, ByRef erMsg As String) As Boolean
            ' All eight parameters are sent, including the caller's current bin, len, ID and
            ' erMsg.
            Dim results() As Object = Me.Invoke("DownloadObject", New Object() {usrBin, bin, len, TableName, IDCol, BlobColumn, ID, erMsg})
            ' For a response {True, 4-byte array, 4, 7, message}, bin gets the 4 bytes, len
            ' becomes 4, ID becomes 7 and erMsg gets the message, and the function returns True.
            bin = CType(results(1), Byte())
            len = CType(results(2), Integer)
            ID = CType(results(3), Integer)
            erMsg = CType(results(4), String)
            Return CType(results(0), Boolean)
        End Function

        ''' <summary>
        ''' Async form without userState. All four outputs arrive only through
        ''' DownloadObjectCompletedEventArgs, at results indexes 1 to 4.
        ''' </summary>
        Public Overloads Sub DownloadObjectAsync(ByVal usrBin() As Byte, ByVal bin() As Byte, ByVal len As Integer, ByVal TableName As String, ByVal IDCol As String, ByVal BlobColumn As String, ByVal ID As Integer, ByVal erMsg As String)
            Me.DownloadObjectAsync(usrBin, bin, len, TableName, IDCol, BlobColumn, ID, erMsg, Nothing)
        End Sub

        Public Overloads Sub DownloadObjectAsync(ByVal usrBin() As Byte, ByVal bin() As Byte, ByVal len As Integer, ByVal TableName As String, ByVal IDCol As String, ByVal BlobColumn As String, ByVal ID As Integer, ByVal erMsg As String, ByVal userState As Object)
            ' Creates the callback once; all DownloadObject async calls on this instance share it.
            If (Me.DownloadObjectOperationCompleted Is Nothing) Then
                Me.DownloadObjectOperationCompleted = AddressOf Me.OnDownloadObjectOperationCompleted
            End If
            Me.InvokeAsync("DownloadObject", New Object() {usrBin, bin, len, TableName, IDCol, BlobColumn, ID, erMsg}, Me.DownloadObjectOperationCompleted, userState)
        End Sub

        Private Sub OnDownloadObjectOperationCompleted(ByVal arg As Object)
            ' Raises DownloadObjectCompleted only if a handler is attached. Otherwise the
            ' downloaded bytes, length, ID and any error are discarded.
            If (Not (Me.DownloadObjectCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg, System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent DownloadObjectCompleted(Me, New DownloadObjectCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

    End Class

End Namespace
