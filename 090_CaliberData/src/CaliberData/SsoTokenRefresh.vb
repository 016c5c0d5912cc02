' Recovers from an expired SSO access token by posting the refresh token to a refresh endpoint and
' reading a new token pair from the JSON reply. ShouldRetry decides whether a failed call
' qualifies. TryRefresh builds the request with BuildRequest, sends it, and parses the reply with
' ReadTokens. TryRefresh and ReadTokens return an empty SsoTokenPair on failure rather than
' throwing, so callers test Succeeded.
Imports System.Net
Imports System.Net.Http
Imports System.Net.Http.Headers
Imports System.Text
Imports Newtonsoft.Json
Imports Newtonsoft.Json.Linq

Namespace CaliberData
''' <summary>
''' Result from a refresh-token call. A successful result always carries an AccessToken.
''' </summary>
Public NotInheritable Class SsoTokenPair
    Public Property AccessToken As String = String.Empty
    Public Property RefreshToken As String = String.Empty

    Public ReadOnly Property Succeeded As Boolean
        Get
            Return Not String.IsNullOrEmpty(AccessToken)
        End Get
    End Property
End Class

''' <summary>
''' Builds and executes the refresh-token request used when the SSO session has expired.
''' </summary>
Public NotInheritable Class SsoTokenRefresh

    Private Const RefreshTokenProperty As String = "refreshToken"
    Private Const AccessTokenProperty As String = "accessToken"

    Private Sub New()
    End Sub

    ''' <summary>
    ''' Returns True only for 401 Unauthorized, and only when both the refresh token and the refresh
    ''' URL are non-blank; a 403 or a blank URL, for example, gives False.
    ''' </summary>
    Public Shared Function ShouldRetry(ByVal statusCode As HttpStatusCode, ByVal refreshToken As String, ByVal refreshTokenUrl As String) As Boolean
        If statusCode <> HttpStatusCode.Unauthorized Then Return False
        Return Not String.IsNullOrWhiteSpace(refreshToken) AndAlso Not String.IsNullOrWhiteSpace(refreshTokenUrl)
    End Function

    Public Shared Function BuildRequest(ByVal refreshTokenUrl As String, ByVal expiredAccessToken As String, ByVal refreshToken As String) As HttpRequestMessage
        Dim message As New HttpRequestMessage(HttpMethod.Post, refreshTokenUrl)
        message.Headers.Authorization = New AuthenticationHeaderValue("Bearer", expiredAccessToken)
        ' JsonConvert.ToString quotes and escapes the token, so a token of ab"c yields the body
        ' {"refreshToken":"ab\"c"}; the expired access token still travels in the Bearer header.
        Dim body As String = "{" & """refreshToken""" & ":" & JsonConvert.ToString(refreshToken) & "}"
        message.Content = New StringContent(body, Encoding.UTF8, "application/json")
        Return message
    End Function

    ''' <summary>
    ''' Missing or null properties become empty strings, and unparsable text or JSON that is not an
    ''' object yields an empty pair, so Succeeded depends only on a non-empty accessToken property.
    ''' </summary>
    Public Shared Function ReadTokens(ByVal responseBody As String) As SsoTokenPair
        Dim result As New SsoTokenPair()
        If String.IsNullOrWhiteSpace(responseBody) Then Return result

        Try
            Dim root As JObject = JObject.Parse(responseBody)
            result.AccessToken = ReadString(root, AccessTokenProperty)
            result.RefreshToken = ReadString(root, RefreshTokenProperty)
        Catch ex As Exception
            Return New SsoTokenPair()
        End Try

        Return result
    End Function

    Public Shared Function TryRefresh(ByVal client As HttpClient, ByVal refreshTokenUrl As String, ByVal expiredAccessToken As String, ByVal refreshToken As String) As SsoTokenPair
        If client Is Nothing OrElse String.IsNullOrWhiteSpace(refreshTokenUrl) OrElse String.IsNullOrWhiteSpace(refreshToken) Then
            Return New SsoTokenPair()
        End If

        Try
            Using request As HttpRequestMessage = BuildRequest(refreshTokenUrl, expiredAccessToken, refreshToken)
                ' Blocks the calling thread on .Result until the response arrives; a thrown
                ' network error and a non-success status both give an empty pair.
                Using response As HttpResponseMessage = client.SendAsync(request).Result
                    If Not response.IsSuccessStatusCode Then Return New SsoTokenPair()
                    Return ReadTokens(response.Content.ReadAsStringAsync().Result)
                End Using
            End Using
        Catch ex As Exception
            Return New SsoTokenPair()
        End Try
    End Function

    Private Shared Function ReadString(ByVal root As JObject, ByVal propertyName As String) As String
        Dim value As JToken = root(propertyName)
        If value Is Nothing OrElse value.Type = JTokenType.Null Then Return String.Empty
        Return value.ToString()
    End Function

End Class
End Namespace
