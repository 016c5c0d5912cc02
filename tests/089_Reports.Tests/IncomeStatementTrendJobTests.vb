Imports System.Globalization
Imports System.Threading
Imports Xunit

' Reports > Income Statement Trend on the local database's sample book, without and with cost centers
' (IncomeStatementTrend, IncomeStatementTrendbyCC), run through the report's own data load
' (RunReport), as frmReports_WinForms runs it, behind the edition check.
Public Class IncomeStatementTrendJobTests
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

    ' A trend ending on March 15, with a late fee posted on March 10: the part of March gets a column of
    ' its own, headed by its dates, March 1 to 15; the whole months are headed by their names.
    <Fact>
    Public Sub IncomeStatementTrend_EndingMidMonth_ShowsThePartMonthInItsOwnColumn()
        Dim er As String = ""
        Assert.True(mDB.Data.ExecuteSQL("INSERT INTO GeneralLedger (ClientID, TransactionID, AccountID, PostingDate, Source, Debit, Amount, CostCenterID, Description, CreatedBy) VALUES (1, 9101, 7, '2026-03-10', 0, false, 12.34, 1, 'Late fee', 1)", er), er)
        Dim html = Run(New Reports.IncomeStatementTrend(mCP, 1, "Willow Creek HOA", "Income Statement", #1/1/2026#, #3/15/2026#, "Net Income", True))
        Assert.Contains(">Feb 2026<", html)
        Assert.Contains(">3/1/2026 - 3/15/2026<", html)
        Assert.DoesNotContain("Mar 2026", html)
    End Sub

    ' With cost centers, from February: Utilities is kept under Landscaping, which was paid only in
    ' January. Landscaping's year to date takes in Utilities' February bill, and Utilities is not listed
    ' a second time beside it.
    <Fact>
    Public Sub IncomeStatementTrendByCostCenter_ChildAccount_IsCountedOnceInTheYearToDate()
        Dim er As String = ""
        Assert.True(mDB.Data.ExecuteSQL(
            "UPDATE Accounts SET ParentID = 8 WHERE AccountID = 9;" &
            "INSERT INTO GeneralLedger (ClientID, TransactionID, AccountID, PostingDate, Source, Debit, Amount, CostCenterID, Description, CreatedBy) VALUES " &
            "(1, 9102, 8, '2026-01-12', 0, true, 300, 1, 'Mowing', 1), (1, 9103, 9, '2026-02-12', 0, true, 45.67, 1, 'Power', 1)", er), er)
        Dim html = Run(New Reports.IncomeStatementTrendbyCC(mCP, 1, "Willow Creek HOA", "Income Statement", #2/1/2026#, #3/31/2026#, "Net Income", True))
        Assert.Contains("5000 - Landscaping", html)
        Assert.DoesNotContain("5100 - Utilities", html)
    End Sub
End Class
