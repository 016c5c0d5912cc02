' Checks how QUAVENO wraps a pending transaction record from the SDK, and how Integration reports
' an account number it can't read.
Imports Xunit

Public Class PendingTransactionTests
    ''' <summary>
    ''' Only an exact uppercase "C" keeps the amount positive. "D" and a lowercase "c" are both
    ''' negated.
    ''' </summary>
    <Theory>
    <InlineData("C", 25)>
    <InlineData("D", -25)>
    <InlineData("c", -25)>
    Public Sub TransactionAmount_IsNegatedUnlessTheTypeIsCredit(type As String, expected As Decimal)
        Dim sdk As New TALBERO.DataVault.Sdk.PendingTransaction With {.TransactionAmount = 25D, .TransactionType = type, .AccountNumber = 123D, .CheckNumber = 7D, .TrancodeID = "4"}
        Assert.Equal(expected, New QUAVENO.PendingTransaction(sdk).TransactionAmount)
    End Sub

    <Fact>
    Public Sub ATransactionWithoutACheckNumber_IsWrappedWithCheckNumberZero()
        ' No CheckNumber is set on the SDK record here.
        Dim sdk As New TALBERO.DataVault.Sdk.PendingTransaction With {.TransactionAmount = 25D, .TransactionType = "D", .AccountNumber = 123D, .TrancodeID = "4"}
        Assert.Equal(0, New QUAVENO.PendingTransaction(sdk).CheckNumber)
    End Sub
End Class

Public Class IntegrationTests
    <Fact>
    Public Sub GetAccountBalance_ReportsAnAccountNumberThatIsNotANumber()
        Using i As New QUAVENO.Integration("1", "code", "secret")
            Dim balance As Decimal = 5D, asOf As Date = Date.Today, eMsg As String = ""
            ' "12-AB" can't be read as a number, so the call returns False with the general error
            ' text and leaves the balance the caller passed in (5) unchanged.
            Assert.False(i.GetAccountBalance("12-AB", balance, asOf, eMsg))
            Assert.StartsWith("An error occurred while attempting to retrieve the account balance.", eMsg)
            Assert.Equal(5D, balance)
        End Using
    End Sub
End Class
