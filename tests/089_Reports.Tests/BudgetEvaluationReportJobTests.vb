Imports System.Globalization
Imports System.Threading
Imports Xunit

' Reports > Budget Evaluation on the local database's sample book: the two budgets chosen in the
' budget selection (as frmSelectBudgets lists them from LoadBudgets) run through the report's own
' data load (RunReport), as frmReports_WinForms runs it, behind the edition check.
Public Class BudgetEvaluationReportJobTests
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

    ' Willow Creek's expenses in two categories: Grounds holds only Landscaping, Utilities holds
    ' Utilities (100 a month in both budgets). Each category closes with its own total, the
    ' one-account Grounds too.
    <Fact>
    Public Sub BudgetEvaluation_TotalsEachCategory_AlsoOneOfASingleAccount()
        Dim er As String = ""
        Assert.True(mDB.Data.ExecuteSQL(
            "INSERT INTO AccountCategories (ClientID, CategoryName, DisplayOrder) VALUES (1, 'Grounds', 1), (1, 'Utilities', 2);" &
            "UPDATE Accounts SET AcctCategoryID = (SELECT AcctCategoryID FROM AccountCategories WHERE CategoryName = 'Grounds') WHERE AccountID = 8;" &
            "UPDATE Accounts SET AcctCategoryID = (SELECT AcctCategoryID FROM AccountCategories WHERE CategoryName = 'Utilities') WHERE AccountID = 9;" &
            "INSERT INTO BudgetLines (BudgetID, AccountID, CostCenterID) SELECT BudgetID, 9, 1 FROM Budgets WHERE ClientID = 1;" &
            "INSERT INTO BudgetItems (BudgetID, BudgetLineID, AccountID, Month, Amount) SELECT l.BudgetID, l.BudgetLineID, 9, m, 100 FROM BudgetLines l, generate_series(0, 11) m WHERE l.AccountID = 9", er), er)
        Dim ds As New DataSet
        Assert.True(mDB.Data.SelectFill("EXEC [LoadBudgets] 1", "Budgets", ds, er), er)
        Dim budgets = ds.Tables("Budgets").Rows.Cast(Of DataRow)().Select(Function(r) New Common_Objects.Budget(r)).ToList()
        Dim current = budgets.Single(Function(b) b.Year = 2026), projection = budgets.Single(Function(b) b.Year = 2027)

        Dim report As New Reports.BudgetActualComparison(mCP, 1, "Willow Creek HOA", "Budget Evaluation Report", current, projection, False, False, False, False)
        Assert.True(report.RunReport(er), er)

        Dim totalRow = Function(name As String) "<td class=""total"" colspan=""3"">Total " & name & "</td>"
        Assert.Contains(totalRow("Grounds"), report.mHTML)
        Assert.Contains(totalRow("Utilities"), report.mHTML)
        Assert.True(report.mHTML.IndexOf(totalRow("Grounds")) < report.mHTML.IndexOf(">Utilities</td>"))
    End Sub
End Class
