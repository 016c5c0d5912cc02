' Calls the CynoVia HTTP service using endpoint URLs and Basic credentials read from stored
' settings, where any unreadable setting raises a DataException carrying the returned error text.
' Each public call builds its own HttpClient with the Basic Authorization header and a one-hour
' timeout. QR validation posts JSON and returns the raw response, while scheduled payments checks
' the status and returns a deserialized list.
Imports AlmeVo.Enums
Imports SharedObjects
Imports Newtonsoft.Json
Public Class CynoViaApi

#Region "Authorization"
    Protected Shared Function GetCynoViaBasicToken() As String
        Dim Uservalue As String = "", Passvalue As String = "", errstr As String = ""
        If Not DT.GetSettingValue("CynoViaQRValidationUser", Uservalue, errstr) Then Throw New DataException(errstr)
        If Not DT.GetSettingValue("CynoViaQRValidationPass", Passvalue, errstr) Then Throw New DataException(errstr)
        ' Both setting values pass through DECRYPT64 and are joined as user:pass, and the UTF-8
        ' bytes of that text are Base64 encoded to form the HTTP Basic credential.
        Dim token As String = $"{SharedObjects.Functions.DECRYPT64(Uservalue)}:{SharedObjects.Functions.DECRYPT64(Passvalue)}"
        Return Convert.ToBase64String(Text.Encoding.UTF8.GetBytes(token))
    End Function
#End Region

#Region "Get URLs"
    Protected Shared Function GetQrCodeValidationUrl() As String
        Dim url As String = ""
        Dim errstr As String = ""

        If Not DT.GetSettingValue("CynoViaQRValidationURL", url, errstr) Then Throw New DataException(errstr)

        Return url
    End Function

    Protected Shared Function GetScheduledPaymentsUrl(MgmtCompanyId As Integer, ClientId As String) As String
        Dim url As String = ""
        Dim errstr As String = ""

        If Not DT.GetSettingValue("CynoViaScheduledPaymentsURL", url, errstr) Then Throw New DataException(errstr)
        ' The setting is a format string whose {0} takes MgmtCompanyId; a nonzero ClientId appends
        ' a caliberCommunityId filter as {1}, so company 7 with client "25" gives the URL
        ' formatted with 7 plus &caliberCommunityId=25, while the default "0" adds nothing. IIf
        ' evaluates both Format calls either way.
        url = IIf(CDbl(ClientId) <> 0, String.Format(url & "&caliberCommunityId={1}", MgmtCompanyId, ClientId), String.Format(url, MgmtCompanyId))

        Return url
    End Function

#End Region

#Region "QR Codes"
    Public Shared Async Function ValidateQrUrlCynoViaAsync(pRequest As List(Of QRRequest), qrCampaign As QrCampaigns) As Task(Of Net.Http.HttpResponseMessage)
        Using client As New Net.Http.HttpClient()
            client.DefaultRequestHeaders.Add("Authorization", "Basic " & GetCynoViaBasicToken())
            client.Timeout = TimeSpan.FromHours(1)

            Using Content As New Net.Http.StringContent(JsonConvert.SerializeObject(pRequest), Text.Encoding.UTF8, "application/json")
                Dim url As String = GetQrCodeValidationUrl()
                ' The response is returned without a status check, leaving success handling to the
                ' caller.
                Return Await client.PostAsync(url, Content)
            End Using
        End Using
    End Function
#End Region

#Region "Scheduled Payments"
    Public Shared Async Function GetScheduledPaymentsAsync(MgmtCompanyId As Integer, Optional ClientId As String = "0") As Task(Of List(Of ScheduledPayments))
        Using client As New Net.Http.HttpClient()
            client.DefaultRequestHeaders.Add("Authorization", "Basic " & GetCynoViaBasicToken())
            client.Timeout = TimeSpan.FromHours(1)

            Dim url As String = GetScheduledPaymentsUrl(MgmtCompanyId, ClientId)
            Dim response = Await client.GetAsync(url)

            ' A non-success status raises HttpRequestException whose message is the response body.
            If Not response.IsSuccessStatusCode Then Throw New Net.Http.HttpRequestException($"{response.Content.ReadAsStringAsync().Result}")

            Dim result = Await response.Content.ReadAsStringAsync()
            ' An empty body yields an empty list rather than Nothing.
            If Not String.IsNullOrEmpty(result) Then
                Return JsonConvert.DeserializeObject(Of List(Of ScheduledPayments))(result)
            End If

            Return New List(Of ScheduledPayments)()
        End Using
    End Function
#End Region

End Class
