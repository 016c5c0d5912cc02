''' <summary>
''' The deposit-account calls the bank transfer form (005 frmBankTransfer) makes: the current
''' balance of an account and a transfer between two accounts. Both answer False with the bank's
''' reason in eMsg when the bank refuses or the call fails.
''' </summary>
Partial Public Class AllianceAPI

    Public Function GetCurrentBalance(ByVal accountNumber As String, ByVal accountType As AccountTypes, ByRef balance As Decimal, ByRef eMsg As String) As Boolean
        Try
            Dim request = New With {.ManagementCompanyId = mMgmtCoId, .AccountNumber = accountNumber, .AccountType = accountType}
            Dim response As AccountBalanceResponse = Post(Of AccountBalanceResponse)("CurrentBalance", request)
            If response Is Nothing OrElse Not response.IsSuccessful Then
                eMsg = If(response Is Nothing, "", response.StatusMessage)
                Return False
            End If
            balance = response.CurrentBalance
            Return True
        Catch ex As Exception
            eMsg = ex.Message
            Return False
        End Try
    End Function

    Public Function TransferFunds(ByVal fromAccountNumber As String, ByVal fromAccountType As AccountTypes, ByVal toAccountNumber As String, ByVal toAccountType As AccountTypes,
                                  ByVal amount As Decimal, ByVal fromMemo As String, ByVal toMemo As String, ByRef eMsg As String) As Boolean
        Try
            Dim request = New With {.ManagementCompanyId = mMgmtCoId, .FromAccountNumber = fromAccountNumber, .FromAccountType = fromAccountType,
                                    .ToAccountNumber = toAccountNumber, .ToAccountType = toAccountType, .Amount = amount, .FromMemo = fromMemo, .ToMemo = toMemo}
            Dim response As APIResponse = Post(Of APIResponse)("TransferFunds", request)
            If response Is Nothing OrElse Not response.IsSuccessful Then
                eMsg = If(response Is Nothing, "", response.StatusMessage)
                Return False
            End If
            Return True
        Catch ex As Exception
            eMsg = ex.Message
            Return False
        End Try
    End Function
End Class
