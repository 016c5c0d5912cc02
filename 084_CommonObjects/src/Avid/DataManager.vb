' Wraps a remote payment API: it reads connection settings, gets a bearer token and calls payment
' endpoints to void a payment or fetch its proof of payment. A token is first read back from the
' database through a stored procedure, and is only fetched with a password grant and saved again
' when no cached token is still valid. Every payment call goes through the same token step and
' sends the same three headers. The classes after AvidApi are plain property containers with no
' logic.
Imports CaliberData.Data
Imports System.Data.OleDb
Imports System.Net.Http
Imports Common_Objects.DBA
Imports DevExpress.Utils.Filtering

Namespace Avid

    Public Class AvidApi

        Public Property Url As String
        Public Property SubscriptionKey As String
        Public Property Host As String
        Public Property Username As String
        ''' <summary>
        ''' Kept in Base64 form; it is only decoded to UTF-8 text when the authorization form is
        ''' built.
        ''' </summary>
        Public Property Password As String

        Public Const TASK_AGENT_PARTNER_ID As Integer = 3

        ''' <summary>
        ''' Each setting lookup reports its error text through s. Any non-empty text overwrites
        ''' eMsg, so after construction eMsg holds the last failure seen, and the caller must check
        ''' it.
        ''' </summary>
        Public Sub New(ByRef eMsg As String)

            Dim s As String = String.Empty

            Dt.GetSettingValue("AvidUrl", Url, s)
            If s <> String.Empty Then eMsg = s
            Dt.GetSettingValue("AvidSubscriptionKey", SubscriptionKey, s)
            If s <> String.Empty Then eMsg = s
            Dt.GetSettingValue("AvidHost", Host, s)
            If s <> String.Empty Then eMsg = s
            Dt.GetSettingValue("AvidUsername", Username, s)
            If s <> String.Empty Then eMsg = s
            Dt.GetSettingValue("AvidPassword", Password, s)
            If s <> String.Empty Then eMsg = s

        End Sub

        ''' <summary>
        ''' Despite the name, this runs synchronously and blocks on .Result while a new token is
        ''' fetched. Exceptions from that fetch are not caught here, and an empty result is still
        ''' passed on to be saved.
        ''' </summary>
        Private Function GetAvidTokenAsync() As String

            Dim token As String = GetCachedAvidToken()
            If (token <> String.Empty) Then

                Return token

            End If

            token = GetNewAvidTokenAsync().Result
            SaveCachedAvidToken(token)

            Return token

        End Function

        ''' <summary>
        ''' Uses a cached token only if it expires more than five minutes from now, so a token never
        ''' expires partway through a request. For example, with now at 12:00 UTC, a token expiring
        ''' at 12:04 fails the test because 12:04 is not after 12:05. If several rows qualify, the
        ''' last one wins.
        ''' </summary>
        Private Function GetCachedAvidToken() As String

            Dim ds As New DataSet()
            Dim eMsg As String = String.Empty
            Dim sql As String = String.Empty

            sql = "EXEC GetApPartnerProviderToken Avid"
            If Not Dt.SelectFill(sql, "T", ds, eMsg) Then

                Return String.Empty
            End If

            Try

                Dim token As String = String.Empty
                For Each row As DataRow In ds.Tables("T").Rows

                    Dim ppt As New ApPartnerProviderToken(row)
                    If (ppt.ExpiresAt > DateTime.UtcNow.AddMinutes(5)) Then
                        ' Stored tokens are Base64 of UTF-8 text. A malformed value throws, and
                        ' the catch turns that into an empty result, which leads to a fresh fetch.
                        token = Text.Encoding.UTF8.GetString(Convert.FromBase64String(ppt.Token))
                    End If

                Next

                Return token

            Catch ex As Exception

                Return String.Empty

            End Try

        End Function

        Private Sub SaveCachedAvidToken(token As String)

            ' The expiry is fixed at one day from now rather than taken from the authorization
            ' response.
            Dim ppt As New ApPartnerProviderToken("Avid", token, DateTime.UtcNow.AddDays(1))
            Dim eMsg As String = String.Empty
            Dt.ExecuteSP("SaveApPartnerProviderToken", ppt.LoadDBParams(), eMsg)

        End Sub

        ''' <summary>
        ''' Returns False without any network call when either credential is empty. Otherwise it
        ''' returns True for any 2xx status, and False for other statuses or for exceptions thrown
        ''' while sending.
        ''' </summary>
        Public Async Function VoidAvidPaymentAsync(paymentId As Int32) As Task(Of Boolean)

            If Username = String.Empty OrElse Password = String.Empty Then

                Return False

            End If

            Dim avidToken As String = GetAvidTokenAsync()
            If (avidToken = String.Empty) Then

                Return False

            End If

            Using client As New HttpClient()
                ' The payment id goes into the externalPaymentIds query parameter, not into the
                ' path.
                Using request As New HttpRequestMessage(HttpMethod.Delete, $"{Url}/payments?externalPaymentIds={paymentId}")

                    ' Every API call sends the subscription key, the token in a custom
                    ' AvidAuthorization header rather than the standard Authorization header, and
                    ' an explicit Host value.
                    request.Headers.Add("Ocp-Apim-Subscription-Key", SubscriptionKey)
                    request.Headers.Add("AvidAuthorization", $"Bearer {avidToken}")
                    request.Headers.Add("Host", Host)

                    Try

                        Using response = Await client.SendAsync(request).ConfigureAwait(False)
                            If Not response.IsSuccessStatusCode Then

                                Return False

                            End If

                            Dim json = Await response.Content.ReadAsStringAsync().ConfigureAwait(False)

                            Return True
                        End Using

                    Catch ex As Exception

                        Return False
                    End Try
                End Using
            End Using

        End Function

        ''' <summary>
        ''' Has no credential check of its own. Missing credentials still give Nothing, because the
        ''' token fetch then returns an empty string. A bad status, a send failure or a
        ''' deserialization failure inside the Try also give Nothing.
        ''' </summary>
        Public Async Function GetProofOfPayment(paymentId As Int32) As Task(Of ProofOfPaymentModel)

            Dim avidToken As String = GetAvidTokenAsync()
            If (avidToken = String.Empty) Then

                Return Nothing

            End If

            Using client As New HttpClient()
                Using request As New HttpRequestMessage(HttpMethod.Get, $"{Url}/payments/{paymentId}/proofofpayment?code=")

                    request.Headers.Add("Ocp-Apim-Subscription-Key", SubscriptionKey)
                    request.Headers.Add("AvidAuthorization", $"Bearer {avidToken}")
                    request.Headers.Add("Host", Host)

                    Try

                        Using response = Await client.SendAsync(request).ConfigureAwait(False)
                            If Not response.IsSuccessStatusCode Then

                                Return Nothing

                            End If

                            Dim json = Await response.Content.ReadAsStringAsync().ConfigureAwait(False)

                            Return Newtonsoft.Json.JsonConvert.DeserializeObject(Of ProofOfPaymentModel)(json)
                        End Using

                    Catch ex As Exception

                        Return Nothing

                    End Try
                End Using
            End Using

        End Function

        ''' <summary>
        ''' Posts a form-encoded password grant and returns access_token from the JSON reply. A
        ''' non-success status gives an empty string, but network and parsing exceptions are not
        ''' caught here.
        ''' </summary>
        Private Async Function GetNewAvidTokenAsync() As Task(Of String)

            If (String.IsNullOrEmpty(Username) OrElse String.IsNullOrEmpty(Password)) Then

                Return String.Empty

            End If

            Using client As New HttpClient()
                Using request As New HttpRequestMessage(HttpMethod.Post, $"{Url}/authorizations")

                    request.Headers.Add("Ocp-Apim-Subscription-Key", SubscriptionKey)

                    Dim formContent As New List(Of KeyValuePair(Of String, String)) From {
                        New KeyValuePair(Of String, String)("grant_type", "password"),
                        New KeyValuePair(Of String, String)("username", Username),
                        New KeyValuePair(Of String, String)("password", System.Text.Encoding.UTF8.GetString(Convert.FromBase64String(Password)))
                    }

                    Dim encodedContent As New FormUrlEncodedContent(formContent)
                    request.Content = encodedContent

                    Using response = Await client.SendAsync(request).ConfigureAwait(False)
                        If Not response.IsSuccessStatusCode Then

                            Return String.Empty

                        End If

                        Dim json = Await response.Content.ReadAsStringAsync().ConfigureAwait(False)
                        Dim authResponse = Newtonsoft.Json.JsonConvert.DeserializeObject(Of AuthorizationResponseModel)(json)

                        Return authResponse.access_token
                    End Using
                End Using
            End Using

        End Function

    End Class

    Public Class Status

        Public Property Id As Integer
        Public Property Description As String

    End Class

    Public Class BankAccount

        Public Property Name As String
        Public Property RoutingNumber As String
        Public Property AccountNumber As String
        Public Property ClientIds As String()

    End Class

    Public Class Vendor

        Public Property Id As String
        Public Property Name As String

    End Class

    Public Class Payer

        Public Property Name As String
        Public Property ExternalId As String

    End Class

    Public Class PaymentMethod

        Public Property Id As Integer
        Public Property Description As String

    End Class

    Public Class ExternalPaymentId

        Public Property Value As String
        Public Property Scheme As Object

    End Class

    Public Class FlowType

        Public Property Id As Integer
        Public Property Description As String

    End Class

    ''' <summary>
    ''' Each Concatenated* string sits beside an untyped array of the same kind of items.
    ''' </summary>
    Public Class ExtendedProperties

        Public Property ConcatenatedStatuses As String
        Public Property Statuses As Object()
        Public Property ConcatenatedPaymentMethods As String
        Public Property PaymentMethods As Object()
        Public Property ConcatenatedFlowTypes As String
        Public Property FlowTypes As Object()
        Public Property PaymentIds As Object()

    End Class

End Namespace
