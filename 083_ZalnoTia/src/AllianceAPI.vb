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

    Public Property BaseUrl As String = If(Environment.GetEnvironmentVariable("CALIBER_ALLIANCE_API_URL"), "http://localhost/alliance/")

    Public Sub New(ByVal mgmtCoId As String, ByVal authKey As String, ByVal userID As Integer)
        mMgmtCoId = mgmtCoId
        mAuthKey = authKey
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
            Using content As New StringContent(JsonConvert.SerializeObject(body), Encoding.UTF8, "application/json")
                Dim reply As HttpResponseMessage = client.PostAsync(BaseUrl.TrimEnd("/"c) & "/" & operation, content).Result
                Dim text As String = reply.Content.ReadAsStringAsync().Result
                If Not reply.IsSuccessStatusCode Then Throw New ResponseException(CInt(reply.StatusCode), If(text, reply.ReasonPhrase))
                Return JsonConvert.DeserializeObject(Of T)(text)
            End Using
        End Using
    End Function
End Class
