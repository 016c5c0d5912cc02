''' <summary>
''' The calls the AP payment viewer (005 frmPaymentViewerDetails) and the pending bank transactions
''' list (005 frmPendingBankTransactions) make: whether the bank holds the image of a cleared check,
''' and an account's balance now.
''' </summary>
Partial Public Class AllianceAPI

    ''' <summary>True when the bank returns the image of the cleared check.</summary>
    Public Function ApCheckImageExists(ByVal accountNumber As Long, ByVal checkAmount As Decimal, ByVal postDate As Date, ByVal checkNumber As Integer, ByVal traceNumber As Long) As Boolean
        Dim front As Bitmap = Nothing
        Dim back As Bitmap = Nothing
        Dim errMsg As String = ""
        Return ViewCheckImage(accountNumber, checkAmount, postDate, checkNumber, traceNumber, front, back, errMsg)
    End Function

    ''' <summary>The checking account's current balance; a refusal throws a ResponseException with the bank's reason.</summary>
    Public Function GetRealTimeAccountBalance(ByVal accountNumber As Long) As Decimal
        Dim balance As Decimal = 0D
        Dim eMsg As String = ""
        If Not GetCurrentBalance(accountNumber.ToString, AccountTypes.Checking, balance, eMsg) Then Throw New ResponseException(0, eMsg)
        Return balance
    End Function

    ''' <summary>
    ''' Both sides of a cleared check (the GL viewer, 005 frmGLViewer); Nothing when the bank has no image.
    ''' A failed call throws, with the bank's reason.
    ''' </summary>
    Public Function GetCheck(ByVal accountNumber As Long, ByVal checkAmount As Decimal, ByVal postDate As String, ByVal checkNumber As Integer, ByVal traceNumber As Long) As Integrations.Banking.CheckImage
        Dim request As New CheckImagesRequest With {.AccountNumber = accountNumber, .CheckAmount = checkAmount,
            .PostDate = CDate(postDate).ToString("yyyy-MM-dd"), .CheckNumber = checkNumber, .TraceNumber = traceNumber}
        Dim response As CheckImagesResponse = Post(Of CheckImagesResponse)("CheckImages", request)
        If response Is Nothing OrElse Not response.IsSuccessful OrElse String.IsNullOrEmpty(response.FrontImage) Then Return Nothing
        Return New Integrations.Banking.CheckImage With {.FrontOfCheck = ToBitmap(response.FrontImage), .BackOfCheck = ToBitmap(response.BackImage)}
    End Function

    ''' <summary>
    ''' Fetches each lockbox document of the list and shows it (front and back) in frmCheck, titled with its
    ''' document ID. The reasons of those that fail are gathered in errMsg; False when any failed.
    ''' </summary>
    Public Function GetMultipleLockboxDocuments(ByVal requests As List(Of LockboxDocumentRequest), ByRef errMsg As String) As Boolean
        Dim allGood As Boolean = True
        For Each req As LockboxDocumentRequest In requests
            Dim front As Bitmap = Nothing
            Dim back As Bitmap = Nothing
            Dim err As String = ""
            If Not GetLockboxDocument(req.DocumentID, req.ManagementCompanyID, req.AssociationID, req.MemberID, front, back, err, True, "Document " & req.DocumentID) Then
                allGood = False
                If err <> "" Then errMsg &= If(errMsg = "", "", " ") & err
            End If
        Next
        Return allGood
    End Function

    ''' <summary>The state of each of the bank's services (the ConnectLive! availability check, 005 frmELMENIASettings).</summary>
    Public Function SystemHealth(ByRef services As List(Of ServiceHealth), ByRef errMsg As String) As Boolean
        Try
            Dim response As SystemHealthResponse = Post(Of SystemHealthResponse)("SystemHealth", New Object())
            If response Is Nothing OrElse Not response.IsSuccessful Then
                errMsg = If(response Is Nothing, "", response.StatusMessage)
                Return False
            End If
            services = response.ServiceHealthList
            Return True
        Catch ex As Exception
            errMsg = ex.Message
            Return False
        End Try
    End Function
End Class


