' Pulls SSO tokens out of launch arguments that carry a URL-style query string, such as a deep
' link passed on the command line. SsoDeepLink.Parse fills an SsoDeepLinkPayload whose TokenFound
' flag is set only when a non-empty token value is seen.
Imports System.Collections.Generic

Namespace CaliberData
''' <summary>
''' Result of parsing SSO deep-link tokens from command-line arguments.
''' </summary>
Public NotInheritable Class SsoDeepLinkPayload
    Public Property TokenFound As Boolean
    Public Property AccessToken As String = String.Empty
    Public Property RefreshToken As String = String.Empty
End Class

''' <summary>
''' Parses SSO deep-link parameters from command-line arguments.
''' </summary>
Public NotInheritable Class SsoDeepLink

    Private Const TokenParameter As String = "token"
    Private Const RefreshTokenParameter As String = "refreshToken"

    Private Sub New()
    End Sub

    Public Shared Function Parse(ByVal commandLineArgs As IEnumerable(Of String)) As SsoDeepLinkPayload
        Dim result As New SsoDeepLinkPayload()
        If commandLineArgs Is Nothing Then Return result

        For Each arg As String In commandLineArgs
            If String.IsNullOrEmpty(arg) Then Continue For
            Dim questionIndex As Integer = arg.IndexOf("?"c)
            If questionIndex < 0 Then Continue For

            Dim query As String = arg.Substring(questionIndex + 1)
            For Each pair As String In query.Split("&"c)
                Dim separatorIndex As Integer = pair.IndexOf("="c)
                ' Pairs with no "=" or with an empty key are skipped.
                If separatorIndex <= 0 Then Continue For

                Dim key As String = pair.Substring(0, separatorIndex)
                Dim values As String = pair.Substring(separatorIndex + 1)
                If values.Length = 0 Then Continue For

                If String.Equals(key, TokenParameter, StringComparison.OrdinalIgnoreCase) Then
                    result.AccessToken = values
                    result.TokenFound = True
                ElseIf String.Equals(key, RefreshTokenParameter, StringComparison.OrdinalIgnoreCase) Then
                    result.RefreshToken = values
                End If
            Next
        Next

        Return result
    End Function

End Class
End Namespace
