Imports System.Globalization
Imports System.Threading
Imports Xunit

' Reports > Income Statement - Yearly Comparison on the local database's sample book, run through the
' report's own data load (RunReport), as frmReports_WinForms runs it, behind the edition check.
Public Class IncomeStatementYearlyComparisonJobTests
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

    ' Willow Creek paid 500 for painting from its reserve in February and had no reserve income: the
    ' reserve expense section lists the painting, and the reserve net income line shows the 500.
    <Fact>
    Public Sub YearlyComparison_ReserveExpenseWithoutReserveIncome_IsShown()
        Dim er As String = ""
        Assert.True(mDB.Data.ExecuteSQL(
            "INSERT INTO AccountTypes (AccountType, DebitPositive, DisplayOrder) VALUES ('Reserve Expense', true, 8);" &
            "INSERT INTO Accounts (ClientID, AccountNumber, AccountName, AccountTypeID, DisplayOrder, IsBankLink, BankID, Reserve, CheckNumberSeries, StartingCheckNumber) " &
            "SELECT 1, '7000', 'Reserve Painting', AccountTypeID, 20, false, 0, true, 0, 1 FROM AccountTypes WHERE AccountType = 'Reserve Expense';" &
            "INSERT INTO GeneralLedger (ClientID, TransactionID, AccountID, PostingDate, Source, Debit, Amount, CostCenterID, Description, CreatedBy) " &
            "SELECT 1, 9201, AccountID, '2026-02-10', 0, true, 500, 2, 'Painting', 1 FROM Accounts WHERE AccountNumber = '7000'", er), er)
        Dim report As New Reports.IncomeStatementYearlyComparison(mCP, 1, "Willow Creek HOA", "Income Statement - Yearly Comparison", #1/1/2026#, #3/31/2026#, "Net Income", True, 2025)
        Assert.True(report.RunReport(er), er)
        Assert.Contains("7000 - Reserve Painting", report.mHTML)
        Assert.Contains("<td>Reserve Net Income</td><td align=""right"">$0.00</td><td align=""right"">($500.00)</td>", report.mHTML)
    End Sub
End Class
