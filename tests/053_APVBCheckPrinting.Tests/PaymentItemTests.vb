Imports AlmeVo.Enums
Imports Common_Objects
Imports Xunit

' The amount a combined check pays: credits net against the balances before them, never below zero.
Public Class PaymentItemTests
    Shared Sub New()
        If Not LoggingService.LogService.IsInitialized Then LoggingService.LogService.InitSerilog("test", Function(k) Nothing)
    End Sub

    Private Shared Function Item(ParamArray balances() As Object) As APVBCheckPrinting.PaymentItem
        Dim p As New APVBCheckPrinting.PaymentItem("", "", ConnectionTypes.Direct, 0)
        For i As Integer = 0 To balances.Length - 1 Step 2
            p.AddToInvoiceArray(New InvoiceViewerRecord With {.ClientCode = "C1", .InvoiceNumber = CStr(balances(i)), .RemainingBalance = CDec(balances(i + 1)), .InvoiceAmount = CDec(balances(i + 1))})
        Next
        Return p
    End Function

    <Theory>
    <InlineData(True, 110)>   ' sorted: 80 and 50 come before the credit of -20
    <InlineData(False, 130)>  ' unsorted: the leading credit meets a total of 0 and is cut to 0
    Public Sub Amount_NetsCreditsAgainstEarlierBalances(sort As Boolean, expected As Decimal)
        Dim p = Item("C", -20, "A", 80, "B", 50)
        Assert.Equal(expected, p.Amount(sort))
    End Sub

    <Fact>
    Public Sub Amount_CutsACreditThatWouldGoBelowZero()
        Dim p = Item("A", 100, "B", -150)
        Assert.Equal(0D, p.Amount(False))
        Dim credit = CType(p.Invoices(1), InvoiceViewerRecord)
        Assert.Equal(-100D, credit.RemainingBalance)
        Assert.Equal(-100D, credit.InvoiceAmount)
    End Sub

    <Fact>
    Public Sub Row_ListsInvoiceNumbersAndTheNettedAmount()
        Dim p = Item("B", 50, "A", 80)
        p.Payee = "Acme"
        Dim r = p.Row
        Assert.Equal("Acme", r(0))
        Assert.Equal("B" & vbNewLine & "A", r(1))
        Assert.Equal(FormatCurrency(130D), r(2))
    End Sub
End Class
