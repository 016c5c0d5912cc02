Imports System.Globalization
Imports System.Threading
Imports Xunit

' The general ledger reports whose accounts and cost centers reach the data host as table inputs, run
' for the sample book through their own RunReport as frmReports_WinForms creates them (no layout of
' the user's, every source), from the point behind the edition check.
Public Class GLTableInputReportsJobTests
    Implements IClassFixture(Of LocalDatabase)

    Private ReadOnly mCP As CaliberData.ConnectionParameters
    Private Shared ReadOnly AllSources As New ArrayList From {0, 1, 2}
    Private Shared ReadOnly Operating As New SharedObjects.ComboObj(3, "1 - Operating")

    Public Sub New(db As LocalDatabase)
        Thread.CurrentThread.CurrentCulture = New CultureInfo("en-US")
        Reports.Globals.DT = db.Data
        Common_Objects.Globals.DT = db.Data
        SharedObjects.Globals.gUsr = New SharedObjects.Usr(1, AlmeVo.Enums.UserTypes.Employee, "manager", "")
        mCP = New CaliberData.ConnectionParameters(db.Data.ConnectionString, db.Data.URL, db.Data.ConnectionType, SharedObjects.Globals.gUsr)
    End Sub

    Private Shared Function Run(report As CommonClasses.ReportBase) As String
        Dim er As String = ""
        Assert.True(report.RunReport(er), er)
        ' These reports write their page to a file as they go (AddHTML), a line at a time.
        Return IO.File.ReadAllText(report.LocalFilePath).Replace(vbCr, "").Replace(vbLf, "")
    End Function

    ' GL detail: Willow Creek's operating cash from the 15th of January starts from the 150 paid on
    ' the 10th, then shows the 100 paid on the 15th and the 250 it leaves.
    <Fact>
    Public Sub GLReport_ShowsTheEntriesFromTheBalanceBroughtForward()
        Dim html = Run(New Reports.GLReport(mCP, 1, New ArrayList From {1}, #1/15/2026#, #1/31/2026#, "General Ledger Report", "Willow Creek HOA", False, False, AllSources, False))
        Assert.Contains("Beginning Balance</b></td><td align=""right"">$150.00</td>", html)
        Assert.Contains("WCH-0002 Payment", html)
        Assert.Contains("$250.00", html)
        Assert.DoesNotContain("WCH-0001 Payment", html)
    End Sub

    ' An account with a balance but no entries in the range still shows, with its balance: cash and
    ' the receivables in February.
    <Fact>
    Public Sub GLReportRefined_AnAccountWithoutEntriesInTheRange_ShowsItsBalance()
        Dim html = Run(New Reports.GLReportRefined(mCP, 1, New ArrayList From {1, 3, 8}, #2/1/2026#, #2/28/2026#, "General Ledger Report", "Willow Creek HOA", False, False, AllSources, False))
        Assert.Contains("1000 - Operating Cash", html)
        Assert.Contains("$250.00", html)
        Assert.Contains("1200 - Homeowner Receivables", html)
        Assert.Contains("($250.00)", html)
        Assert.DoesNotContain("5000 - Landscaping", html)
    End Sub

    ' By cost center: Harbor View's operating cash in January, the check of the 5th and the dues paid
    ' on the 8th, on the operating cost center.
    <Fact>
    Public Sub GLReportByCC_ShowsEachCostCentersEntries()
        Dim html = Run(New Reports.GLReportByCC(mCP, 2, New ArrayList From {10}, #1/1/2026#, #1/31/2026#, "General Ledger Report", "Harbor View Rentals", False,
                                                New ArrayList From {Operating}, False, AllSources, False, False))
        Assert.Contains("Check 2001 Bright Spark Electric", html)
        Assert.Contains("HVR-0101 Payment", html)
        Assert.Contains("$20.00", html)
    End Sub

    <Fact>
    Public Sub GLReportRefinedByCC_ShowsEachCostCentersEntries()
        Dim html = Run(New Reports.GLReportRefinedByCC(mCP, 2, New ArrayList From {12}, #1/1/2026#, #1/31/2026#, "General Ledger Report", "Harbor View Rentals", False,
                                                       New ArrayList From {Operating}, False, AllSources, False))
        Assert.Contains("HVR-0101 Payment", html)
        Assert.Contains("$200.00", html)
    End Sub

    ' Trial balance by cost center: Harbor View's receivables in January, 200 paid (its cash-basis dues
    ' post no GL), on the operating cost center.
    <Fact>
    Public Sub GLTrialBalanceCC_ShowsEachAccountsDebitsCreditsAndBalanceByCostCenter()
        Dim html = Run(New Reports.GLTrialBalanceCC(mCP, 2, New ArrayList From {12}, #1/1/2026#, #1/31/2026#, "General Ledger Trial Balance Report", "Harbor View Rentals", False,
                                                    New ArrayList From {Operating}))
        Assert.Contains("Owner Receivables</td><td align=""left"">1 - Operating</td><td align=""right"">$0.00</td><td align=""right"">$0.00</td><td align=""right"">$200.00</td><td align=""right"">($200.00)</td>", html)
    End Sub

    ' With zero balances, the year's income and expenses before the fiscal year start (July) close into
    ' retained earnings of their cost center (the 180 repair bill; the cash-basis dues post no GL), and the
    ' repairs account starts the year at nothing.
    <Fact>
    Public Sub GLTrialBalanceCC_ZeroBalances_CarriesThePriorYearsNetIntoRetainedEarnings()
        Dim html = Run(New Reports.GLTrialBalanceCC(mCP, 2, New ArrayList From {14, 17}, #7/1/2026#, #7/31/2026#, "General Ledger Trial Balance Report", "Harbor View Rentals", True,
                                                    New ArrayList From {Operating}))
        Assert.Contains("Retained Earnings</td><td align=""left"">1 - Operating</td><td align=""right"">$180.00</td>", html)
        Assert.Contains("Repairs and Maintenance</td><td align=""left"">1 - Operating</td><td align=""right"">$0.00</td>", html)
    End Sub
End Class
