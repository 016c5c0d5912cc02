''' <summary>
''' Pairs an integer item ID and name with untyped lists of category and group IDs, each starting
''' empty; ToString returns the name.
''' </summary>
Public Class ItemShort

    Public Property ItemID As Integer
    Public Property CategoryIDs As New ArrayList
    Public Property ItemName As String
    Public Property GroupIDs As New ArrayList
    Public Overrides Function ToString() As String
        Return ItemName
    End Function

End Class
