' Converts a stored email-address string (one or more semicolon-separated
' addresses) into a List(Of String).

''' <summary>
''' Private constructor, so only the shared method is used.
''' </summary>
Public NotInheritable Class EmailRecipientList
    Private Sub New()
    End Sub

    ''' <summary>
    ''' Splits a stored email string on ';' into a trimmed, de-blanked,
    ''' de-duplicated list. Returns an empty list for null/empty input.
    ''' </summary>
    Public Shared Function FromJoined(ByVal joinedAddresses As String) As List(Of String)
        Dim results As New List(Of String)
        If String.IsNullOrEmpty(joinedAddresses) Then
            Return results
        End If

        ' Only ';' separates addresses; a comma stays inside an address. The duplicate check
        ' is case-sensitive, so differently cased copies are both kept.
        For Each part In joinedAddresses.Split(";"c)
            Dim trimmed = part.Trim()
            If trimmed <> String.Empty AndAlso Not results.Contains(trimmed) Then
                results.Add(trimmed)
            End If
        Next

        Return results
    End Function
End Class
