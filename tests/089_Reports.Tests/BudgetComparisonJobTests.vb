Imports System.Globalization
Imports System.Text.RegularExpressions
Imports System.Threading
Imports Xunit

' The budget comparisons of the report runner (frmReports_WinForms: Budget Comparison, by cost center, and
' the summary) on the sample book's approved 2026 budget of Willow Creek HOA: grounds maintenance
' (5000 Landscaping) at 450 a month, with no spending posted to it.
Public Class BudgetComparisonJobTests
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

    ' The report's HTML with the white space between its tags taken out.
    Private Shared Function Run(report As CommonClasses.ReportBase) As String
        Dim er As String = ""
        Assert.True(report.RunReport(er), er)
        Return Regex.Replace(report.mHTML, ">\s+<", "><")
    End Function

    ' A fiscal year from July: a range from March to August 2026 budgets the fiscal year's July and
    ' August (900), in the period columns as in the year-to-date ones.
    <Fact>
    Public Sub ARangeStartingBeforeTheFiscalYear_BudgetsItsFiscalMonths()
        Dim er As String = ""
        Assert.True(mDB.Data.ExecuteSQL("UPDATE Clients SET FYStartMonth = 7 WHERE ClientID = 1", er), er)
        Try
            Dim row As String = "<td>5000 - Landscaping</td><td align=""right"">$0.00</td><td align=""right"">$900.00</td><td align=""right"">$900.00</td><td>&nbsp;</td>" &
                                "<td align=""right"">$0.00</td><td align=""right"">$900.00</td><td align=""right"">$900.00</td>"
            Assert.Contains(row, Run(New Reports.BudgetComparisonReport(mCP, 1, "Willow Creek HOA", "Budget Comparison", #3/1/2026#, #8/31/2026#, "Net Income", True, Reports.BudgetComparisonReport.VarianceTypes.Amount)))
            Assert.Contains(row, Run(New Reports.BudgetComparisonReportCC(mCP, 1, "Willow Creek HOA", "Budget Comparison", #3/1/2026#, #8/31/2026#, "Net Income", True, New ArrayList From {1})))
            Assert.Contains("<td>Other</td><td class="""" align=""right"">$0.00</td><td class="""" align=""right"">$900.00</td><td class="""" align=""right"">$900.00</td><td>&nbsp;</td>" &
                            "<td class="""" align=""right"">$0.00</td><td class="""" align=""right"">$900.00</td>",
                            Run(New Reports.BudgetComparisonSummary(mCP, 1, "Willow Creek HOA", "Budget Comparison", #3/1/2026#, #8/31/2026#, "Net Income", True, Reports.BudgetComparisonSummary.VarianceTypes.Amount)))
        Finally
            mDB.Data.ExecuteSQL("UPDATE Clients SET FYStartMonth = 1 WHERE ClientID = 1", er)
        End Try
    End Sub

    ' A user layout with the period percent: nothing spent against a budget is 100% in favour, on the
    ' account's row and on its category's total row alike.
    <Fact>
    Public Sub AnUnspentBudget_IsInFavourOnTheCategoryTotalAsOnTheAccount()
        Dim urd As New Reports.UserReportDefinition() With {.ReportName = "Budget Comparison", .HideZeroBalances = True}
        Dim types = {Reports.UserReportDefinition.ColumnTypes.BudgetComparisonAccounts, Reports.UserReportDefinition.ColumnTypes.BudgetComparisonPeriodActual,
                     Reports.UserReportDefinition.ColumnTypes.BudgetComparisonPeriodBudget, Reports.UserReportDefinition.ColumnTypes.BudgetComparisonPeriodVarianceByPercent}
        For i As Integer = 0 To types.Length - 1
            urd.URDColumns1.Add(New Reports.UserReportDefinition.URDCol(types(i).ToString(), types(i).ToString(), i, True, types(i)))
        Next
        Dim html = Run(New Reports.BudgetComparisonReport(mCP, 1, "Willow Creek HOA", "Budget Comparison", #1/1/2026#, #1/31/2026#, "Net Income", True, urd, Reports.BudgetComparisonReport.VarianceTypes.ActualVsBudget, False))
        Dim expense = html.Substring(html.IndexOf("Landscaping"))
        Assert.Matches("^Landscaping</td>(<td[^>]*>[^<]*</td>){2}<td[^>]*>100\.00%</td>", expense)
        Assert.Matches("^[^%]*Total Other</u></td>(<td[^>]*>[^<]*</td>){2}<td[^>]*>100\.00%</td>", expense.Substring(expense.IndexOf("</tr>")))
    End Sub

    ' By cost center: a cost center with nothing to report is left out, and the first one reported
    ' starts the report without a page break before it.
    <Fact>
    Public Sub ByCostCenter_TheFirstCostCenterReportedHasNoPageBreakBeforeIt()
        Dim er As String = ""
        Assert.True(mDB.Data.ExecuteSQL("INSERT INTO CostCenters (ClientID, CostCenterName, CostCenterNumber, Description) VALUES (1, 'Administration', 0, 'Office')", er), er)
        Try
            Dim html = Run(New Reports.BudgetComparisonReportCC(mCP, 1, "Willow Creek HOA", "Budget Comparison", #1/1/2026#, #1/31/2026#, "Net Income", True, New ArrayList()))
            Assert.DoesNotContain("Budget Comparison - Administration", html)
            Assert.Contains("Budget Comparison - Operating", html)
            Assert.DoesNotContain("class=""break""", html)
        Finally
            mDB.Data.ExecuteSQL("DELETE FROM CostCenters WHERE ClientID = 1 AND CostCenterName = 'Administration'", er)
        End Try
    End Sub
End Class
