Imports Xunit

' The AP aging report over the bills as its data procedure returns them, in its fixed layout and in a
' user layout.
Public Class APAgingReportJobTests
    Const Cols = "InvoiceID,InvoiceNumber,PayeeName,InvoiceDate,DueDate,Description,ExpenseGLAccount,Amount,AmountPaid,VendorCredit,Voided,VoidDate,DaysLate,CostCenterID"

    Private Shared Function Bill(invoice As Integer, amount As Decimal, Optional voidDate As Object = Nothing, Optional costCenter As Integer = 0) As Object()
        Return {invoice, "INV" & invoice, "Acme", #1/1/2024#, #2/1/2024#, "", "", amount, 0D, False, voidDate IsNot Nothing, If(voidDate, DBNull.Value), 10, costCenter}
    End Function

    ' A bill voided before the as-of date is left out, with no total line of its own; the bills
    ' around it keep theirs.
    <Fact>
    Public Sub APAging_ABillVoidedBeforeTheAsOfDate_GetsNoTotalLine()
        Dim report As New Reports.APAgingReport(ReportRun.Cp(), 1, "AP Aging", "Client", #3/1/2024#, Nothing, False, False, Nothing)
        Dim html = ReportRun.Html(report, ReportRun.Table("ReportData", Cols, Bill(7, 100D), Bill(8, 40D, #2/15/2024#), Bill(9, 60D)))
        Assert.DoesNotContain("INV8", html)
        Assert.Contains("INV7 Total:", html)
        Assert.Contains("INV9 Total:", html)
        Assert.Contains("<b>Totals:</b></td><td class=""total"" align=""right"">$160.00</td>", html)
    End Sub

    ' A user layout by cost center: each cost center's totals row sums only its own bills.
    <Fact>
    Public Sub APAgingByUserLayout_EachCostCentersTotalsHoldItsOwnBills()
        Dim urd As New Reports.UserReportDefinition()
        urd.URDColumns1.Add(New Reports.UserReportDefinition.URDCol("InvoiceNumber", "Invoice", 0, True, Reports.UserReportDefinition.ColumnTypes.APAgingInvoice))
        urd.URDColumns1.Add(New Reports.UserReportDefinition.URDCol("Total", "Total", 1, True, Reports.UserReportDefinition.ColumnTypes.APAgingTotal))
        Dim costCenters As New ArrayList From {New SharedObjects.ComboObj(1, "Operating"), New SharedObjects.ComboObj(2, "Reserve")}
        Dim report As New Reports.APAgingReport(ReportRun.Cp(), 1, "AP Aging", "Client", #3/1/2024#, Nothing, True, False, costCenters, urd)
        Dim html = ReportRun.Html(report, ReportRun.Table("ReportData", Cols, Bill(7, 100D, costCenter:=1), Bill(8, 40D, costCenter:=2)))
        Dim cells = html.Split({"<td class=""totalAPAgingTotal"""}, StringSplitOptions.None).Skip(1)
        Assert.Equal({"$100.00", "$40.00"}, cells.Select(Function(c) c.Substring(c.IndexOf(">"c) + 1, c.IndexOf("</td>") - c.IndexOf(">"c) - 1)))
    End Sub
End Class
