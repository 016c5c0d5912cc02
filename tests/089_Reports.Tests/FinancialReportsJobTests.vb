Imports System.Globalization
Imports System.Threading
Imports Xunit

' The financial reports of the report runner on the local database's sample book, each run through
' its own data load (RunReport) as frmReports_WinForms runs it, from the point behind the edition check.
Public Class FinancialReportsJobTests
    Implements IClassFixture(Of LocalDatabase)

    Private ReadOnly mDB As LocalDatabase
    Private ReadOnly mCP As CaliberData.ConnectionParameters

    Public Sub New(db As LocalDatabase)
        mDB = db
        Thread.CurrentThread.CurrentCulture = New CultureInfo("en-US")
        Reports.Globals.DT = db.Data
        Common_Objects.Globals.DT = db.Data
        SharedObjects.Globals.gUsr = New SharedObjects.Usr(1, AlmeVo.Enums.UserTypes.Employee, "manager", "")
        mCP = New CaliberData.ConnectionParameters(db.Data.ConnectionString, db.Data.URL, db.Data.ConnectionType, SharedObjects.Globals.gUsr)
    End Sub

    Private Shared Function Run(report As CommonClasses.ReportBase) As String
        Dim er As String = ""
        Assert.True(report.RunReport(er), er)
        Return report.mHTML
    End Function

    ' AR aging: at the end of March Tom Baker's home owes its January assessment and late fee (175) on the
    ' assessments account; the homes owe 225 in all; James Carter's home, paid up, is left out.
    <Fact>
    Public Sub ARAging_ShowsEachHomesOpenBalanceByTransactionAccount()
        Dim html = Run(New Reports.ARAgingReport(mCP, 1, "Accounts Receivable Aging Report", "Willow Creek HOA", #3/31/2026#, False, False, False))
        Assert.Contains("<td>WCH-0003</td><td align=""left"">Assessments</td><td align=""right"">$175.00</td><td align=""right""></td><td align=""right""></td><td align=""right"">$175.00</td>", html)
        Assert.Contains("<b>Totals:</b></td><td class=""total"" align=""right"">$225.00</td>", html)
        Assert.DoesNotContain("WCH-0001", html)
    End Sub

    ' General ledger: the trial balance of January shows the receivables' credits (payments; the
    ' cash-basis charges post no GL), the cash they raised and the balance they leave.
    <Fact>
    Public Sub GLTrialBalance_ShowsTheMonthsDebitsCreditsAndEndingBalance()
        Dim ids As New ArrayList From {1, 2, 3, 4, 5, 6, 7, 8, 9}
        Dim html = Run(New Reports.GLTrialBalanceReport(mCP, 1, ids, #1/1/2026#, #1/31/2026#, "Trial Balance", "Willow Creek HOA", False))
        Assert.Contains("Homeowner Receivables", html)
        Assert.Contains("$250.00", html)
        Assert.Contains(FormatCurrency(-250, 2), html)
    End Sub

    ' Budget comparison: January's actuals against the approved 2026 budget, whose grounds maintenance
    ' line is 450 a month, 5,400 for the year.
    <Fact>
    Public Sub BudgetComparison_ShowsTheApprovedBudgetBesideTheActuals()
        Dim html = Run(New Reports.BudgetComparisonSummary(mCP, 1, "Willow Creek HOA", "Budget Comparison", #1/1/2026#, #1/31/2026#, "Net Income", True, Reports.BudgetComparisonSummary.VarianceTypes.Amount))
        Assert.Contains("align=""right"">$450.00</td>", html)
        Assert.Contains("$5,400.00", html)
    End Sub

    ' The full budget comparison sends its year-to-date and period ranges as dates the data host reads.
    <Fact>
    Public Sub BudgetComparisonReport_ShowsTheMonthsBudget()
        Dim html = Run(New Reports.BudgetComparisonReport(mCP, 1, "Willow Creek HOA", "Budget Comparison", #1/1/2026#, #1/31/2026#, "Net Income", True, Reports.BudgetComparisonReport.VarianceTypes.Amount))
        Assert.Contains("$450.00", html)
    End Sub

    ' Without an approved budget for the fiscal year the comparison is refused.
    <Fact>
    Public Sub BudgetComparison_WithoutAnApprovedBudget_IsRefused()
        Dim report As New Reports.BudgetComparisonSummary(mCP, 2, "Harbor View Rentals", "Budget Comparison", #1/1/2026#, #1/31/2026#, "Net Income", True, Reports.BudgetComparisonSummary.VarianceTypes.Amount)
        Dim er As String = ""
        Assert.False(report.RunReport(er))
        Assert.Contains("no approved budget", er)
    End Sub

    ' Bank balance: the operating account's balance at the end of March, by cost center (the
    ' January payments of 150 and 100).
    <Fact>
    Public Sub BankBalanceSummary_ShowsTheAccountsBalanceByCostCenter()
        Dim html = Run(New Reports.BankBalanceSummaryByCostCenter(mCP, 1, 1, New ArrayList From {1}, #3/31/2026#))
        Assert.Contains("Operating", html)
        Assert.Contains("$250.00", html)
    End Sub

    ' Check register: a check paying Bright Spark Electric's open bill, saved as the AP payment job
    ' saves it, is listed under the operating account with the bill and the expense account it paid.
    <Fact>
    Public Sub CheckRegister_ListsEachCheckWithTheBillsItPaid()
        Dim d As CaliberData.Data = mDB.Data, er As String = "", ds As New DataSet
        Assert.True(d.SelectFill("EXEC LoadInvoiceFromID 2", "Inv", ds, er), er)
        Assert.True(d.SelectFill("EXEC LoadInvoiceLineItems 2", "ILI", ds, er), er)
        Dim inv As New APClasses.Invoice(ds.Tables("Inv").Rows(0), d.ConnectionString, d.URL, d.ConnectionType, 1)
        Dim line As New APClasses.InvoiceLineItem(d.ConnectionString, d.URL, d.ConnectionType, 1, ds.Tables("ILI").Rows(0))
        Dim pmt As New APClasses.Payment(d.ConnectionString, d.URL, d.ConnectionType, 1, False, AlmeVo.Enums.PaymentTypes.Check)
        pmt.ClientID = 2
        pmt.PaymentGLAccountID1 = 10
        pmt.PayeeType = AlmeVo.Enums.ObjectTypes.Vendor
        pmt.PayeeID = 2
        pmt.PayeeName = "Bright Spark Electric"
        pmt.Amount = 275D
        pmt.PaymentDate = #2/3/2026#
        pmt.Invoices.Add(inv)
        Assert.True(pmt.SaveNoPost(d, er), er)
        Assert.True(New APClasses.AppliedPaymentAP(d.ConnectionString, d.URL, d.ConnectionType, 1) With {
            .PaymentID = pmt.PaymentID, .InvoiceID = inv.InvoiceID, .LineItemID = line.LineItemID, .PaymentGLAccount = 10, .CostCenterID = 3, .Amount = 275D}.Save(er), er)

        Dim html = Run(New Reports.CheckRegisterReport(mCP, 2, 10, "Operating Cash", #2/1/2026#, #2/28/2026#, "Check Register", "Harbor View Rentals", False))
        Assert.Contains(pmt.PostedCheckNumber.ToString(), html)
        Assert.Contains("BSE-2001", html)
        Assert.Contains("5200 Repairs and Maintenance", html)
        Assert.Contains("$275.00", html)
    End Sub
End Class
