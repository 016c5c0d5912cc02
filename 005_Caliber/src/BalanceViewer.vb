''' <summary>
''' Holds a bank account's balance request and the integration partner's provider, so the
''' balance can be fetched on a worker thread: Task.Run(AddressOf view.GetBalance).
''' </summary>
Public Class BalanceViewer
    Public provider As Caliber.BankingIntegration.Clients.IBankAccountProvider
    Public request As Caliber.BankingIntegration.Models.BalanceRequest

    ''' <summary>Asks the provider for the balance and waits for it.</summary>
    Public Function GetBalance() As Caliber.BankingIntegration.Models.Balance
        Return provider.GetBalanceAsync(request).GetAwaiter().GetResult()
    End Function
End Class
