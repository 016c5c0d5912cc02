''' <summary>
''' List of NameValuePair; FindValue returns the value of the first exact, case-sensitive name
''' match, or Nothing if none matches.
''' </summary>
Public Class NameValuePairs
    Inherits List(Of NameValuePair)

    Public Function FindValue(ByVal name As String) As Object
        For Each nvp As NameValuePair In Me.ToList()
            If nvp.Name = name Then
                Return nvp.Value
            End If
        Next
        Return Nothing
    End Function
End Class
