''' <summary>
''' Adds a Decimal current balance to the shared APIResponse fields.
''' </summary>
Public Class AccountBalanceResponse
    Inherits APIResponse

    Public Property CurrentBalance As Decimal

End Class
