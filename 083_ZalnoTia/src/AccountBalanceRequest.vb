''' <summary>
''' Identifies one account, by type and number, for a balance lookup.
''' </summary>
Public Class AccountBalanceRequest

    Public Property AccountType As AccountTypes
    Public Property AccountNumber As Int64

End Class
