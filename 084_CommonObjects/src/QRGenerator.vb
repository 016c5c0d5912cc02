' Produces QR links for client accounts by posting requests to a remote QR service, checking the
' returned links through the base class's validation call, and replacing failed or missing links
' with a default built from a database setting. GetValidatedQrUrls drives the usual path:
' GetMultipleQRUrl generates, ValidateQRUrl checks and GetDefaultQrUrl fills the gaps. The
' synchronous methods run their async counterparts on the thread pool and block until they finish.
' Service failures are posted to the QR service's log endpoint, and an empty or unchanged list is
' returned. The remaining helpers read settings for each coupon type and map a coupon type to a
' campaign.
Imports System.Linq
Imports System.Net
Imports System.Net.Http
Imports System.Text
Imports CaliberData
Imports Caliber.TaskAgent
Imports Integrations
Imports AlmeVo
Imports AlmeVo.Enums
Imports Newtonsoft.Json

Public Class QRGenerator

  Inherits CynoViaApi

#Region "Public Methods"

  ''' <summary>
  ''' Runs the LoadSettings procedure and returns SettingValue from the first row. A reported
  ''' database error or an empty result throws, so callers never get an empty fallback. Each call
  ''' queries the database again.
  ''' </summary>
  Public Shared Function GetSetting(pSettingName As String) As String
    Dim mData As New CaliberData.Data
    Dim lDs As New DataSet
    Dim lErr As String = String.Empty
    Dim params() As System.Data.OleDb.OleDbParameter =
      (New ArrayList From {BuildParam.BuildParam(System.Data.OleDb.OleDbType.VarChar, pSettingName, "@SettingName", ParameterDirection.Input, 0)}).ToArray(GetType(System.Data.OleDb.OleDbParameter))
    mData.ExecuteSPFill("[LoadSettings]", params, "Settings", lDs, lErr)
    If Not String.IsNullOrEmpty(lErr) Then Throw New Exception(lErr)
    If lDs.Tables(0).Rows.Count = 0 Then Throw New Exception("There are no settings with name '" & pSettingName & "'.")
    Return lDs.Tables(0).Rows(0)("SettingValue").ToString
  End Function
  Public Shared Function GetSingleQRURL(pMgmtCoID As Integer, pClientID As Integer, pAccountID As Integer, Optional ByVal integrationPartnerId As Integer = (-1), Optional ByVal qrCampaign As QrCampaigns = QrCampaigns.Coupon) As String
    ' Task.Run moves the async work onto the thread pool, so its awaits do not need the caller's
    ' context while Wait blocks it. A failure surfaces as an AggregateException that wraps the
    ' original one.
    Dim lTask = System.Threading.Tasks.Task.Run(Function() GetSingleQRURLAsync(pMgmtCoID, pClientID, pAccountID, integrationPartnerId, qrCampaign))
    lTask.Wait()
    Return lTask.Result
  End Function

  Public Shared Function GetMultipleQRUrl(ByVal pRequest As List(Of QRRequest), Optional ByVal integrationPartnerId As Integer = -1, Optional ByVal qrCampaign As QrCampaigns = QrCampaigns.Coupon) As List(Of QRRequest)
    ' Same blocking pattern as GetSingleQRURL.
    Dim lTask = Task.Run(Function() GetMultipleQRUrlAsync(pRequest, integrationPartnerId, qrCampaign))
    lTask.Wait()
    Return lTask.Result
  End Function

  Public Shared Function ValidateQRUrl(ByVal pRequest As List(Of QRRequest), Optional ByVal qrCampaign As QrCampaigns = QrCampaigns.Coupon) As List(Of QRRequest)
    ' Same blocking pattern as GetSingleQRURL.
    Dim lTask = Task.Run(Function() ValidateQRUrlAsync(pRequest, qrCampaign))
    lTask.Wait()
    Return lTask.Result
  End Function

  Public Shared Function GetValidatedQrUrls(ByVal pRequest As List(Of QRRequest), Optional ByVal integrationPartnerId As Integer = -1, Optional ByVal customerId As Integer = -1, Optional ByVal qrCampaign As QrCampaigns = QrCampaigns.Coupon) As List(Of QRRequest)
    ' Loaded lazily, so the settings query runs at most once per call and only when some account
    ' needs the default.
    Dim defaultQrUrl As String = ""

    ' Call GetMultipleQRUrl function
    Dim result As List(Of QRRequest) = GetMultipleQRUrl(pRequest, integrationPartnerId, qrCampaign)
    ' An empty list means generation failed or returned nothing. The else branch then gives every
    ' requested account the default and returns the caller's own list, changed in place.
    If result.Count > 0 Then
      ' Call ValidateQRUrl function
      Dim validatedQrUrls As List(Of QRRequest) = ValidateQRUrl(result, qrCampaign)

      ' Check if ValidateQrUrl is not empty, then clear the failed urls
      If validatedQrUrls.Count > 0 Then
        ' ValidateQRUrlAsync returns its input unchanged when the service fails. In that case only
        ' accounts whose result already reads Fail get the default.
        For Each validatedClient In validatedQrUrls
          For Each failedAccount In validatedClient.Accounts.Where(Function(account) account.result = "Fail")
            ' Assumes every client and account returned by validation is also in result. Otherwise
            ' FirstOrDefault yields Nothing and this throws. Failed accounts get the settings default,
            ' which is loaded on the first failure.
            If String.IsNullOrEmpty(defaultQrUrl) Then defaultQrUrl = GetDefaultQrUrl(customerId, CInt(qrCampaign))
            result.FirstOrDefault(Function(qrUrlClient) qrUrlClient.ClientId = validatedClient.ClientId).Accounts.FirstOrDefault(Function(obj2) obj2.AccountId = failedAccount.AccountId).QrUrl = defaultQrUrl
          Next
        Next
      Else
        ' Validation succeeded but returned no body, so every generated account gets the default.
        defaultQrUrl = GetDefaultQrUrl(customerId, CInt(qrCampaign))

        For Each account In (From qrClient In result From acc In qrClient.Accounts Select acc)
          account.QrUrl = defaultQrUrl
        Next
      End If
    Else
      defaultQrUrl = GetDefaultQrUrl(customerId, CInt(qrCampaign))

      For Each account In (From qrClient In pRequest From acc In qrClient.Accounts Select acc)
        account.QrUrl = defaultQrUrl
      Next

      Return pRequest
    End If

    ' This is the list that generation deserialized, not the caller's list, with defaults written
    ' into its failed accounts.
    Return result
  End Function

  Public Shared Function GetDefaultQrUrl(ByVal customerId As Integer, ByVal campaignId As Integer) As String
    ' The setting is a format string: placeholder {0} receives customerId and {1} the campaign
    ' number. For example, customerId 42 with campaign 3 fills those slots with 42 and 3.
    Return String.Format(GetSetting("DefaultQRCodeURL"), customerId, campaignId)
  End Function

  Public Shared Function GetQrUrlTtlByFormat(ByVal couponType As CouponTypes) As Date?
    ' Stays Nothing when the procedure fails, when the group has no rows, or when the group has no
    ' QrUrlTtl row.
    Dim qrUrlTtl As Date? = Nothing
    Dim params() As System.Data.OleDb.OleDbParameter = (New ArrayList From {BuildParam.BuildParam(System.Data.OleDb.OleDbType.VarChar, couponType.ToString(), "@GroupName", ParameterDirection.Input, 0)}).ToArray(GetType(System.Data.OleDb.OleDbParameter))
    Dim lDs As New DataSet
    If Globals.DT.ExecuteSPFill("[LoadBulkSettingbyGroupName]", params, "CouponTypeSettings", lDs, "") Then
      If lDs.Tables("CouponTypeSettings").Rows.Count > 0 Then
        If lDs.Tables("CouponTypeSettings").Select("SettingName = 'QrUrlTtl'").Length > 0 Then
          ' SettingValue is a month count that is converted implicitly to Integer. A value of 6
          ' gives a time six months after the current UTC time. A non-numeric value throws.
          qrUrlTtl = Date.UtcNow.AddMonths(lDs.Tables("CouponTypeSettings").Select("SettingName = 'QrUrlTtl'")(0)("SettingValue").ToString())
        End If
      End If
    End If

    Return qrUrlTtl
  End Function

  ''' <summary>
  ''' Reads the coupon type's settings group (named after the type, as GetQrUrlTtlByFormat does):
  ''' Item1 is whether the format prints QR links (AllowQrUrl), Item2 whether it asks for
  ''' account-specific links (SupportSpecificUrl). Both False when the group or the setting is missing.
  ''' </summary>
  Public Shared Function IsFormatTypeAllowedForQrUrl(ByVal couponType As CouponTypes) As (Boolean, Boolean)
    ' The group name is the enum member's name, so renaming a CouponTypes member breaks the
    ' lookup.
    Dim params() As System.Data.OleDb.OleDbParameter = {BuildParam.BuildParam(System.Data.OleDb.OleDbType.VarChar, couponType.ToString(), "@GroupName", ParameterDirection.Input, 0)}
    Dim lDs As New DataSet
    Dim allowed As Boolean = False
    Dim specific As Boolean = False
    If Globals.DT.ExecuteSPFill("[LoadBulkSettingbyGroupName]", params, "CouponTypeSettings", lDs, "") Then
      For Each row As DataRow In lDs.Tables("CouponTypeSettings").Rows
        Select Case row("SettingName").ToString()
          ' Matching is trimmed and case-insensitive, so " TRUE " counts and any other text means
          ' False. If a setting appears twice, the last row wins.
          Case "AllowQrUrl" : allowed = row("SettingValue").ToString().Trim().ToLower() = "true"
          Case "SupportSpecificUrl" : specific = row("SettingValue").ToString().Trim().ToLower() = "true"
        End Select
      Next
    End If
    Return (allowed, specific)
  End Function

  Public Shared Function GetCampaignByCouponFormat(ByVal couponFormat As CouponTypes) As QrCampaigns

    Select Case couponFormat
      ' These coupon types use the SDNP campaign. Every other type falls back to Coupon.
      Case CouponTypes.Earn, CouponTypes.Redeem, CouponTypes.RedeemSnap, CouponTypes.DoItYourself, CouponTypes.Rebate, CouponTypes.RedeemRad, CouponTypes.OverrideGMessage, CouponTypes.SocialLike
        Return QrCampaigns.SDNP
      Case Else
        Return QrCampaigns.Coupon
    End Select
  End Function

  ''' <summary>
  ''' Reports a failed service response to the QR service's LogEntry endpoint. It returns True only
  ''' on 204 No Content, and callers here await it but ignore the value.
  ''' </summary>
  Private Shared Async Function LogEntry(ByVal statusCode As Integer, ByVal reasonPhrase As String, ByVal responseContent As String, ByVal campaign As QrCampaigns) As Task(Of Boolean)
    Dim success As Boolean = False
    Using client As New HttpClient()
      Dim body As String = String.Empty
      body &= "{"
      ' CStr on an enum yields its underlying number, so Integer.Parse succeeds and the id is
      ' written as a JSON number.
      body &= "   ""AnalyticalCampaignId"" : " & Integer.Parse(CStr(campaign)) & ","
      body &= "   ""SourceSystem"" : ""Caliber.Desktop"","
      body &= "   ""SessionGUID"" : """ & Guid.NewGuid().ToString() & ""","
      ' The response body is Base64-encoded so that quotes or braces in it cannot break the
      ' hand-built JSON. The status code is sent as a string.
      body &= "   ""Message"" : {""status_code"" : """ & statusCode & """, ""reason_phrase"" : """ & reasonPhrase & """, ""response_content"" : """ & Convert.ToBase64String(Encoding.UTF8.GetBytes(responseContent)) & """}"
      body &= "}"
      Using content As New StringContent(body, Encoding.UTF8, "application/json")
        Dim response As HttpResponseMessage = Await client.PostAsync(GetSetting("QuickPayQRcodeURL") & "/LogEntry", content)
        success = response.StatusCode = HttpStatusCode.NoContent
      End Using
    End Using
    Return success
  End Function

  Public Shared Async Function GetSingleQRURLAsync(ByVal pMgmtCoID As Integer, ByVal pClientID As Integer, ByVal pAccountID As Integer, ByVal integrationPartnerId As Integer, ByVal qrCampaign As QrCampaigns) As Task(Of String)
    ' Wraps one client with one account in the list shape the batch endpoint expects. IDs are sent
    ' as strings.
    Dim lRequest As New List(Of QRRequest)
    Dim lClient As New QRRequest
    lClient.MgmtId = pMgmtCoID
    lClient.ClientId = pClientID.ToString()
    Dim lAccount As New QRAccounts
    lAccount.AccountId = pAccountID.ToString()
    lClient.Accounts.Add(lAccount)
    lRequest.Add(lClient)
    Dim lResult As List(Of QRRequest) = Await GetMultipleQRUrlAsync(lRequest, integrationPartnerId, qrCampaign)
    ' Expects one client with one account back. If the service call fails, the list is empty and
    ' a descriptive error is thrown.
    If lResult.Count = 0 Then Throw New Exception("No QR URL was returned for account '" & pAccountID & "'.")
    Return lResult(0).Accounts(0).QrUrl
  End Function

  Public Shared Async Function GetMultipleQRUrlAsync(ByVal pRequest As List(Of QRRequest), ByVal integrationPartnerId As Integer, ByVal qrCampaign As QrCampaigns) As Task(Of List(Of QRRequest))
    Dim lResult As New List(Of QRRequest)
    Using client As New HttpClient()
      ' The partner for integrationPartnerId supplies the URL and token that the agent uses to
      ' obtain the bearer token for the QR service.
      Dim partner As IntegrationPartner = CommonFunctions.GetIntegrationPartner(integrationPartnerId)
      Dim agent As New TaskAgentClient(partner.BaseUrl, partner.Token)
      client.DefaultRequestHeaders.Add("Authorization", "Bearer " & agent.GetTokenOmni())
      Using content As New StringContent(JsonConvert.SerializeObject(pRequest), Encoding.UTF8, "application/json")
        Dim response As HttpResponseMessage = Await client.PostAsync(GetSetting("QuickPayQRcodeURL") & "/qrdata", content)
        ' A non-success status is logged and leaves the result empty, which GetValidatedQrUrls
        ' treats as a generation failure. Network errors are not caught here and propagate to the
        ' caller.
        If Not response.IsSuccessStatusCode Then
          Await LogEntry(CInt(response.StatusCode), response.ReasonPhrase, Await response.Content.ReadAsStringAsync(), qrCampaign)
        ElseIf response.Content IsNot Nothing Then
          Dim json As String = Await response.Content.ReadAsStringAsync()
          If Not String.IsNullOrEmpty(json) Then
            lResult = JsonConvert.DeserializeObject(Of List(Of QRRequest))(json)
          End If
        End If
      End Using
    End Using
    Return lResult
  End Function

  Public Shared Async Function ValidateQRUrlAsync(ByVal pRequest As List(Of QRRequest), ByVal qrCampaign As QrCampaigns) As Task(Of List(Of QRRequest))
    Dim lResult As New List(Of QRRequest)
    ' Any exception, including one from LogEntry, falls back to the input list, so validation
    ' problems never discard generated links.
    Try
      Dim response As HttpResponseMessage = Await CynoViaApi.ValidateQrUrlCynoViaAsync(pRequest, qrCampaign)
      If Not response.IsSuccessStatusCode Then
        Await LogEntry(CInt(response.StatusCode), response.ReasonPhrase, Await response.Content.ReadAsStringAsync(), qrCampaign)
        ' Returning the input rather than an empty list keeps GetValidatedQrUrls from replacing
        ' every link with the default.
        lResult = pRequest
      ElseIf response.Content IsNot Nothing Then
        Dim json As String = Await response.Content.ReadAsStringAsync()
        ' A success with an empty body leaves the result empty, which sends every account to the
        ' default.
        If Not String.IsNullOrEmpty(json) Then
          lResult = JsonConvert.DeserializeObject(Of List(Of QRRequest))(json)
        End If
      End If
    Catch ex As Exception
      lResult = pRequest
    End Try
    Return lResult
  End Function

#End Region

End Class
