Imports System.IO
Imports System.Net.Http
Imports System.Text
Imports Newtonsoft.Json

''' <summary>
''' Client of the bank's account API for one management company (its ID and authorization key).
''' A request goes out as JSON to BaseUrl; a refusal comes back as a ResponseException carrying the
''' bank's errors. BaseUrl starts from the CALIBER_ALLIANCE_API_URL setting (this machine when unset)
''' and callers may set it from the Alliance.API.BaseUrl setting.
''' </summary>
Public Class AllianceAPI
    Private ReadOnly mMgmtCoId As String
    Private ReadOnly mAuthKey As String
    Private ReadOnly mUserID As Integer
    Private mUserName As String
    Private mPassword As String

    ''' <summary>Raised once a lockbox document is fetched (before it is shown) or not found, so a caller's wait display can close.</summary>
    Public Event CancelWaitThread()

    Public Property BaseUrl As String = If(Environment.GetEnvironmentVariable("CALIBER_ALLIANCE_API_URL"), "http://localhost/alliance/")

    Public Sub New(ByVal mgmtCoId As String, ByVal authKey As String, ByVal userID As Integer)
        mMgmtCoId = mgmtCoId
        mAuthKey = authKey
        mUserID = userID
    End Sub

    ''' <summary>For the lockbox connection, which also signs in with the ConnectLive user name and password.</summary>
    Public Sub New(ByVal mgmtCoId As String, ByVal authKey As String, ByVal userName As String, ByVal password As String)
        mMgmtCoId = mgmtCoId
        mAuthKey = authKey
        mUserName = userName
        mPassword = password
    End Sub

    ''' <summary>Forgets the sign-in; each call opens and closes its own connection.</summary>
    Public Sub Dispose()
        mUserName = Nothing
        mPassword = Nothing
    End Sub

    ''' <summary>Asks the bank to stop one check; the amount goes in whole units.</summary>
    Public Function StopPayment(ByVal accountNumber As Long, ByVal amount As Integer, ByVal checkNumber As Long, ByVal checkIssueDate As Date, ByVal payeeName As String, ByVal reason As String) As StopPaymentResponse
        Dim request As New StopPaymentRequest With {.AccountNumber = accountNumber, .Amount = amount, .CheckNumber = checkNumber,
            .EndingCheckNumber = checkNumber, .CheckIssueDate = checkIssueDate, .PayeeName = payeeName, .Reason = reason}
        Dim response As StopPaymentResponse = Post(Of StopPaymentResponse)("StopPayment", request)
        If response IsNot Nothing AndAlso response.Errors IsNot Nothing AndAlso response.Errors.Count > 0 Then Throw New ResponseException(response.Errors)
        Return response
    End Function

    ''' <summary>
    ''' Fetches both sides of a cleared check. False, with the reason in errMsg, when the bank has no
    ''' image or the call fails.
    ''' </summary>
    Public Function ViewCheckImage(ByVal accountNumber As Long, ByVal checkAmount As Decimal, ByVal postDate As Date, ByVal checkNumber As Integer, ByVal traceNumber As Long,
                                   ByRef front As Bitmap, ByRef back As Bitmap, ByRef errMsg As String) As Boolean
        Try
            Dim request As New CheckImagesRequest With {.AccountNumber = accountNumber, .CheckAmount = checkAmount,
                .PostDate = postDate.ToString("yyyy-MM-dd"), .CheckNumber = checkNumber, .TraceNumber = traceNumber}
            Dim response As CheckImagesResponse = Post(Of CheckImagesResponse)("CheckImages", request)
            If response Is Nothing OrElse Not response.IsSuccessful Then
                errMsg = If(response Is Nothing, "", response.StatusMessage)
                Return False
            End If
            front = ToBitmap(response.FrontImage)
            back = ToBitmap(response.BackImage)
            Return True
        Catch ex As Exception
            errMsg = ex.Message
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Fetches the statement that covers statementDate and writes it to a temp .pdf, whose path goes
    ''' to filePath. False, with the reason in errMsg, when the bank has no statement or the call fails.
    ''' </summary>
    Public Function ViewBankStatement(ByVal accountNumber As Long, ByVal statementDate As Date, ByRef filePath As String, ByRef errMsg As String) As Boolean
        Try
            Dim request As New BankStatementsRequest With {.AccountNumber = accountNumber.ToString(), .StatementDate = statementDate.ToString("yyyy-MM-dd")}
            Dim response As BankStatementsResponse = Post(Of BankStatementsResponse)("BankStatements", request)
            If response Is Nothing OrElse Not response.IsSuccessful Then
                errMsg = If(response Is Nothing, "", response.StatusMessage)
                Return False
            End If
            filePath = response.View()
            Return True
        Catch ex As Exception
            errMsg = ex.Message
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Fetches both sides of one lockbox document (a check or a coupon) into front and back; with
    ''' showImage set they are shown in frmCheck under title. False, with the reason in errMsg, when the
    ''' bank has no image or the call fails. CancelWaitThread is raised in every case.
    ''' </summary>
    Public Function GetLockboxDocument(ByVal documentID As Long, ByVal managementCompanyID As String, ByVal associationID As String, ByVal memberID As String,
                                       ByRef front As Bitmap, ByRef back As Bitmap, ByRef errMsg As String, ByVal showImage As Boolean, ByVal title As String) As Boolean
        Try
            Dim request As New LockboxDocumentRequest With {.DocumentID = documentID, .ManagementCompanyID = managementCompanyID,
                .AssociationID = associationID, .MemberID = memberID}
            Dim response As LockboxDocumentResponse = Post(Of LockboxDocumentResponse)("LockboxDocument", request)
            If response Is Nothing OrElse Not response.IsSuccessful Then
                errMsg = If(response Is Nothing, "", response.StatusMessage)
                RaiseEvent CancelWaitThread()
                Return False
            End If
            front = ToBitmap(response.FrontImage)
            back = ToBitmap(response.BackImage)
            RaiseEvent CancelWaitThread()
            If showImage AndAlso front IsNot Nothing Then
                Using f As New frmCheck(front, back, True, 0D, title)
                    f.ShowDialog()
                End Using
            End If
            Return True
        Catch ex As Exception
            errMsg = ex.Message
            RaiseEvent CancelWaitThread()
            Return False
        End Try
    End Function

    ''' <summary>The management company's authorization key this client signs its requests with.</summary>
    Public ReadOnly Property ManagementCompanyAuthKey As String
        Get
            Return mAuthKey
        End Get
    End Property

    ''' <summary>The account's balance as of the date (0 when the bank reports none); a refusal throws a ResponseException.</summary>
    Public Function GetAccountBalance(ByVal accountNumber As Long, ByVal asOfDate As Date) As Decimal
        Dim request As New AccountBalanceAsOfDateRequest With {.ManagementCompanyId = mMgmtCoId, .FromDate = asOfDate, .ToDate = asOfDate}
        request.AccountNumbers.Add(accountNumber)
        Dim response As AccountBalanceResponse = Post(Of AccountBalanceResponse)("AccountBalanceAsOfDate", request)
        If response IsNot Nothing AndAlso Not response.IsSuccessful AndAlso Not String.IsNullOrEmpty(response.StatusMessage) Then Throw New ResponseException(0, response.StatusMessage)
        Return If(response Is Nothing, 0D, response.CurrentBalance)
    End Function

    ''' <summary>
    ''' Loads the dates of the account's statements into dates. False, with the bank's reason in
    ''' responseDescription, when the bank refuses or the call fails.
    ''' </summary>
    Public Function GetStatementDates(ByVal accountType As AccountTypes, ByVal accountNumber As String, ByRef dates As List(Of String), ByRef responseDescription As String) As Boolean
        Try
            Dim request As New StatementDatesRequest With {.AccountType = accountType, .AccountNumber = accountNumber}
            Dim response As StatementDatesResponse = Post(Of StatementDatesResponse)("StatementDates", request)
            If response Is Nothing OrElse Not response.IsSuccessful Then
                responseDescription = If(response Is Nothing, "", response.StatusMessage)
                Return False
            End If
            dates = response.StatementDates
            Return True
        Catch ex As Exception
            responseDescription = ex.Message
            Return False
        End Try
    End Function

    ''' <summary>The kinds of account the bank opens; a refusal throws a ResponseException.</summary>
    Public Function GetAccountTypes() As AccountTypesResponse
        Dim response As AccountTypesResponse = Post(Of AccountTypesResponse)("AccountTypes", New AccountTypesRequest())
        If response IsNot Nothing AndAlso Not response.IsSuccessful AndAlso Not String.IsNullOrEmpty(response.StatusMessage) Then Throw New ResponseException(0, response.StatusMessage)
        Return If(response, New AccountTypesResponse())
    End Function

    ''' <summary>Asks the bank to open an account; returns the opened account, and a refusal throws a ResponseException with the bank's errors.</summary>
    Public Function GetNewAccount(ByVal request As OpenAccountRequest) As AccountRecord
        Dim response As OpenAccountResponse = Post(Of OpenAccountResponse)("OpenAccount", request)
        If response IsNot Nothing AndAlso response.Errors IsNot Nothing AndAlso response.Errors.Count > 0 Then Throw New ResponseException(response.Errors)
        Return response?.Account
    End Function

    ''' <summary>Serializes a record (a lockbox line, a chargeback ...) as JSON, the form it is stored in ExtraData.</summary>
    Public Function GetJSON(ByVal value As Object) As String
        Return JsonConvert.SerializeObject(value)
    End Function

    ''' <summary>Returns the payments returned against the accounts between the dates; a refusal throws a ResponseException.</summary>
    Public Function GetChargebacks(ByVal fromDate As Date, ByVal toDate As Date, ByVal accountNumbers() As Long, ByVal includeDoc As Boolean) As ChargebackResponse
        Dim request As New ChargebackRequest With {.FromDate = fromDate, .ToDate = toDate, .AccountNumbers = accountNumbers, .IncludeDoc = includeDoc}
        Dim response As ChargebackResponse = Post(Of ChargebackResponse)("Chargebacks", request)
        If response IsNot Nothing AndAlso response.Errors IsNot Nothing AndAlso response.Errors.Count > 0 Then Throw New ResponseException(response.Errors)
        Return response
    End Function

    ''' <summary>Returns the accounts' ledger and intraday lines between the dates; a refusal throws a ResponseException.</summary>
    Public Function GetTransactions(ByVal accountNumbers As List(Of Long), ByVal fromDate As Date, ByVal toDate As Date) As List(Of AccountHistoryRecord)
        Dim response As AccountHistoryResponse = Post(Of AccountHistoryResponse)("v2/accounts/accountHistoryWithIntraday", HistoryRequest(accountNumbers, fromDate, toDate))
        If response IsNot Nothing AndAlso response.Errors IsNot Nothing AndAlso response.Errors.Count > 0 Then Throw New ResponseException(response.Errors)
        Return If(response?.AccountHistory, New List(Of AccountHistoryRecord))
    End Function

    ''' <summary>
    ''' The older account-history call. False, with the reason in errMsg, when the bank refuses or the
    ''' call fails; history then stays as it was.
    ''' </summary>
    Public Function GetAccountHistoryAsOfDate(ByVal accountNumbers As List(Of Long), ByVal fromDate As Date, ByVal toDate As Date, ByRef history As List(Of AccountHistoryRecord), ByRef errMsg As String) As Boolean
        Try
            Dim response As AccountHistoryResponse = Post(Of AccountHistoryResponse)("json/reply/AccountHistory", HistoryRequest(accountNumbers, fromDate, toDate))
            If response IsNot Nothing AndAlso response.Errors IsNot Nothing AndAlso response.Errors.Count > 0 Then Throw New ResponseException(response.Errors)
            history = If(response?.AccountHistory, New List(Of AccountHistoryRecord))
            Return True
        Catch ex As Exception
            errMsg = ex.Message
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Loads the management company's lockbox documents between the dates (optionally of one
    ''' association or member) into records. False, with the reason in errMsg, when the call fails.
    ''' </summary>
    Public Function GetMemberLockboxTransactions(ByVal managementCompanyID As String, ByRef records As List(Of LockboxDocumentTransaction), ByRef errMsg As String, ByVal fromDate As Date, ByVal toDate As Date, ByVal associationID As String, ByVal memberID As String) As Boolean
        Try
            Dim request As New MemberLockboxTransactionsRequest With {.ManagementCompanyID = managementCompanyID, .FromDate = fromDate, .ToDate = toDate,
                .AssociationID = associationID, .MemberID = memberID}
            Dim response As MemberLockboxTransactionsResponse = Post(Of MemberLockboxTransactionsResponse)("MemberLockboxTransactions", request)
            records = If(response?.LockboxDocumentTransactions, New List(Of LockboxDocumentTransaction))
            Return True
        Catch ex As Exception
            errMsg = ex.Message
            Return False
        End Try
    End Function

    Private Function HistoryRequest(ByVal accountNumbers As List(Of Long), ByVal fromDate As Date, ByVal toDate As Date) As AcccountHistoryRequest
        Dim request As New AcccountHistoryRequest With {.ManagementCompanyId = mMgmtCoId, .FromDate = fromDate, .ToDate = toDate}
        If accountNumbers IsNot Nothing Then request.AccountNumbers.AddRange(accountNumbers)
        Return request
    End Function

    Private Shared Function ToBitmap(ByVal base64 As String) As Bitmap
        If String.IsNullOrEmpty(base64) Then Return Nothing
        Using ms As New MemoryStream(Convert.FromBase64String(base64))
            Using img As New Bitmap(ms)
                Return New Bitmap(img)
            End Using
        End Using
    End Function

    Private Function Post(Of T)(ByVal operation As String, ByVal body As Object) As T
        If String.IsNullOrEmpty(BaseUrl) Then Throw New ResponseException(0, "No address is set up for the bank's API.")
        Using client As New HttpClient()
            client.DefaultRequestHeaders.Add("MgmtCoId", mMgmtCoId)
            client.DefaultRequestHeaders.Add("AuthKey", mAuthKey)
            client.DefaultRequestHeaders.Add("UserID", mUserID.ToString())
            If Not String.IsNullOrEmpty(mUserName) Then client.DefaultRequestHeaders.Add("UserName", mUserName)
            If Not String.IsNullOrEmpty(mPassword) Then client.DefaultRequestHeaders.Add("Password", mPassword)
            Using content As New StringContent(JsonConvert.SerializeObject(body), Encoding.UTF8, "application/json")
                Dim reply As HttpResponseMessage = client.PostAsync(BaseUrl.TrimEnd("/"c) & "/" & operation, content).Result
                Dim text As String = reply.Content.ReadAsStringAsync().Result
                If Not reply.IsSuccessStatusCode Then Throw New ResponseException(CInt(reply.StatusCode), If(text, reply.ReasonPhrase))
                Return JsonConvert.DeserializeObject(Of T)(text)
            End Using
        End Using
    End Function
End Class
