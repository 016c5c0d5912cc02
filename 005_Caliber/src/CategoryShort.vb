''' <summary>
''' Holds a category name with untyped lists of category IDs, group IDs and items, each starting
''' empty; ToString returns the name.
''' </summary>
Public Class CategoryShort

    Public Property CategoryIDs As New ArrayList
    Public Property GroupIDs As New ArrayList
    Public Property CategoryName As String
    Public Property Items As New ArrayList

    Public Overrides Function ToString() As String
        Return CategoryName
    End Function

End Class
