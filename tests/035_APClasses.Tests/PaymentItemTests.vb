Imports AlmeVo.Enums
Imports Common_Objects
Imports Xunit

Public Class PaymentItemTests

    Public Sub New()
        If Not LoggingService.LogService.IsInitialized Then LoggingService.LogService.InitSerilog("tests", Function(k) Nothing)
    End Sub

    ' The payment amount nets the invoice balances in list order: a credit that would take the total
    ' below zero is cut to cancel it, and the invoices after it still count. Sorting first puts a
    ' client's credits after its charges.
    <Theory>
    <InlineData(False, "100,40,-200", 0, "100,40,-140")>
    <InlineData(False, "-50,80", 80, "0,80")>
    <InlineData(True, "-50,80", 30, "80,-50")>
    Public Sub Amount_NetsCreditsAgainstTheChargesBeforeThem(sort As Boolean, balances As String, expected As Decimal, after As String)
        Dim item As New APClasses.PaymentItem("", "", ConnectionTypes.DirectOnly, 1)
        Dim n As Integer = 0
        For Each b As String In balances.Split(","c)
            n += 1
            item.AddToInvoiceArray(New InvoiceViewerRecord With {.ClientCode = "C1", .InvoiceNumber = "I" & n, .RemainingBalance = CDec(b), .InvoiceAmount = CDec(b)})
        Next

        Assert.Equal(expected, item.Amount(sort))
        Assert.Equal(after, String.Join(",", item.Invoices.Cast(Of InvoiceViewerRecord).Select(Function(i) i.RemainingBalance.ToString("0"))))
    End Sub

End Class
