Imports System.Data
Imports Xunit

' The prepaid report for one ledger account (PrepaidByTAcct), over the rows its data procedures return.
Public Class PrepaidByTAcctJobTests
    ' The same report run a second time totals its credits once, not on top of the first run.
    <Fact>
    Public Sub PrepaidByTAcct_RunTwice_TotalsTheCreditsOnce()
        Dim report As New Reports.PrepaidByTAcct(ReportRun.Cp(), 1, "Prepaid", "Willow Creek HOA", #3/31/2026#, 1)
        Dim ds = ReportRun.Table("total", "UnitNumber,LotNumber,AccountNumber,DisplayName,Address1,balance",
            {"", "4", "WCH-0004", "Ann Lee", "4 Oak Ln", "-40"})
        ds.Tables.Add("refundbalance").Columns.AddRange({New DataColumn("TAcctID", GetType(Integer)), New DataColumn("Balance", GetType(Decimal))})
        ReportRun.Html(report, ds)
        Assert.Contains("<b>Totals:</b></td><td class=""total"" align=""right"">$40.00</td>", ReportRun.Html(report, ds))
    End Sub
End Class
