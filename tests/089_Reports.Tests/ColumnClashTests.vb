Imports System.Globalization
Imports System.Threading
Imports Xunit

' Reports that add a working column of their own (Adj, Used) to the table a procedure filled: the
' procedure doesn't hand that column back, so the report's Columns.Add doesn't clash with it. Run
' through each report's own data load (RunReport) as frmReports_WinForms runs it, on the sample book.
Public Class ColumnClashTests
    Implements IClassFixture(Of LocalDatabase)

    Private ReadOnly mCP As CaliberData.ConnectionParameters

    Public Sub New(db As LocalDatabase)
        Thread.CurrentThread.CurrentCulture = New CultureInfo("en-US")
        Reports.Globals.DT = db.Data
        Common_Objects.Globals.DT = db.Data
        SharedObjects.Globals.gUsr = New SharedObjects.Usr(1, AlmeVo.Enums.UserTypes.Employee, "manager", "")
        mCP = New CaliberData.ConnectionParameters(db.Data.ConnectionString, db.Data.URL, db.Data.ConnectionType, SharedObjects.Globals.gUsr)
    End Sub

    ' Homeowner activity laid out by a user report definition (account, adjustments, balance): each
    ' home's balance on the assessments account in the first quarter (Tom Baker's home owes 175).
    <Fact>
    Public Sub HomeownerActivityByDefinition_ListsEachHomesAdjustmentsAndBalance()
        Dim urd As New Reports.UserReportDefinition() With {.ReportName = "Activity", .BaseType = AlmeVo.Enums.ReportTypes.HomeownerActivityTAcct}
        urd.URDColumns1.Add(New Reports.UserReportDefinition.URDCol("AccountNumber", "Account", 0, True, Reports.UserReportDefinition.ColumnTypes.HomeownerActivityAccountNumber))
        urd.URDColumns1.Add(New Reports.UserReportDefinition.URDCol("Adj", "Adjustments", 1, True, Reports.UserReportDefinition.ColumnTypes.HomeownerActivityAdj))
        urd.URDColumns1.Add(New Reports.UserReportDefinition.URDCol("Balance", "Balance", 2, True, Reports.UserReportDefinition.ColumnTypes.HomeownerActivityBalance))
        Dim report As New Reports.HomeownerActivityReport(mCP, 1, "Willow Creek HOA", #1/1/2026#, #3/31/2026#, New ArrayList From {1}, urd)
        Dim er As String = ""
        Assert.True(report.RunReport(er), er)
        Assert.Contains("WCH-0003", report.mHTML)
        Assert.Contains("$175.00", report.mHTML)
    End Sub

    ' Cash statement: the operating account's January receipts (the payments of 150 and 100).
    <Fact>
    Public Sub CashStatement_ShowsTheAccountsReceipts()
        Dim report As New Reports.CashStatement(mCP, 1, New ArrayList From {1}, New ArrayList From {"Operating Cash"}, #1/1/2026#, #3/31/2026#, "Cash Statement", "Willow Creek HOA")
        Dim er As String = ""
        Assert.True(report.RunReport(er), er)
        Assert.True(report.RunHTMLReport(er), er)
        Assert.Contains("$150.00", report.mHTML)
        Assert.Contains("$100.00", report.mHTML)
    End Sub

    ' Security Deposits (the client's report list): with the assessments account made a security deposit account, as Master
    ' Transaction Accounts saves it, each home's balance on it through the as-of date, by cost center (the report passed its date
    ' unquoted, which divides as numbers, and read CostCenterName, which the procedure lacked).
    <Fact>
    Public Sub SecurityDeposits_ListEachHomesBalance()
        Assert.True(New Common_Objects.TransactionAccount() With {.TAcctID = 1, .TAcctName = "Assessments", .Description = "Regular assessments",
                                                                 .IsDefault = True, .SecurityDepositAccount = True}.Save())
        Dim report As New Reports.SecurityDepositReport(mCP, 1, "Security Deposits", "Willow Creek HOA", #3/31/2026#)
        Dim er As String = ""
        Assert.True(report.RunReport(er), er)
        Assert.Matches("(?s)Ana Silva.*50\.00.*Tom Baker.*175\.00", report.mHTML)
    End Sub
End Class
