''' <summary>
''' Takes a DataRow but reads nothing from it, holding no state.
''' </summary>
Public Class ClientArchitecturalProcessOverride
    Public Sub New(dr As DataRow)

    End Sub

End Class
