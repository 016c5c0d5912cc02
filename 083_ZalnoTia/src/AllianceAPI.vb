Imports System.Net.Http
Imports System.Text
Imports Newtonsoft.Json

''' <summary>
''' Client of the bank's account API, reached at the endpoint with the API key stored for the bank
''' account. A request goes out as JSON; a refusal comes back as a ResponseException carrying the
''' bank's errors.
''' </summary>
Public Class AllianceAPI
    Private ReadOnly mApiKey As String
    Private ReadOnly mEndPoint As String
    Private ReadOnly mUserID As Integer

    Public Sub New(ByVal apiKey As String, ByVal endPoint As String, ByVal userID As Integer)
        mApiKey = apiKey
        mEndPoint = endPoint
        mUserID = userID
    End Sub

    ''' <summary>Asks the bank to stop one check; the amount goes in whole units.</summary>
    Public Function StopPayment(ByVal accountNumber As Long, ByVal amount As Integer, ByVal checkNumber As Long, ByVal checkIssueDate As Date, ByVal payeeName As String, ByVal reason As String) As StopPaymentResponse
        Dim request As New StopPaymentRequest With {.AccountNumber = accountNumber, .Amount = amount, .CheckNumber = checkNumber,
            .EndingCheckNumber = checkNumber, .CheckIssueDate = checkIssueDate, .PayeeName = payeeName, .Reason = reason}
        Dim response As StopPaymentResponse = Post(Of StopPaymentResponse)("StopPayment", request)
        If response IsNot Nothing AndAlso response.Errors IsNot Nothing AndAlso response.Errors.Count > 0 Then Throw New ResponseException(response.Errors)
        Return response
    End Function

    Private Function Post(Of T)(ByVal operation As String, ByVal body As Object) As T
        If String.IsNullOrEmpty(mEndPoint) Then Throw New ResponseException(0, "No API endpoint is set up for this bank account.")
        Using client As New HttpClient()
            client.DefaultRequestHeaders.Add("ApiKey", mApiKey)
            client.DefaultRequestHeaders.Add("UserID", mUserID.ToString())
            Using content As New StringContent(JsonConvert.SerializeObject(body), Encoding.UTF8, "application/json")
                Dim reply As HttpResponseMessage = client.PostAsync(mEndPoint.TrimEnd("/"c) & "/" & operation, content).Result
                Dim text As String = reply.Content.ReadAsStringAsync().Result
                If Not reply.IsSuccessStatusCode Then Throw New ResponseException(CInt(reply.StatusCode), If(text, reply.ReasonPhrase))
                Return JsonConvert.DeserializeObject(Of T)(text)
            End Using
        End Using
    End Function
End Class
