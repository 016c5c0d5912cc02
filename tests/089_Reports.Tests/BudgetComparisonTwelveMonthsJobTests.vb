Imports System.Globalization
Imports System.Threading
Imports Xunit

' The twelve-month budget comparison of the report runner (frmReports_WinForms) on the sample book's
' approved 2026 budget of Willow Creek HOA, whose fiscal year starts in January.
Public Class BudgetComparisonTwelveMonthsJobTests
    Implements IClassFixture(Of LocalDatabase)

    Private ReadOnly mCP As CaliberData.ConnectionParameters

    Public Sub New(db As LocalDatabase)
        Thread.CurrentThread.CurrentCulture = New CultureInfo("en-US")
        Reports.Globals.DT = db.Data
        Common_Objects.Globals.DT = db.Data
        SharedObjects.Globals.gUsr = New SharedObjects.Usr(1, AlmeVo.Enums.UserTypes.Employee, "manager", "")
        mCP = New CaliberData.ConnectionParameters(db.Data.ConnectionString, db.Data.URL, db.Data.ConnectionType, SharedObjects.Globals.gUsr)
    End Sub

    ' The fiscal start month the runner passes (July) differs from the client's stored one: the
    ' approved budget is looked for in the client's fiscal year, the one whose budgets are loaded.
    <Fact>
    Public Sub TwelveMonths_LooksForTheApprovedBudgetOfTheClientsFiscalYear()
        Dim er As String = ""
        Dim report As New Reports.BudgetComparisonTwelveMonths(mCP, 1, "Willow Creek HOA", "Budget Comparison Report - 12 Months", #3/1/2026#, #3/31/2026#, True, False, "Net Income", 0, 7)
        Assert.True(report.RunReport(er), er)
        Assert.False(report.ContainsNonApprovedBudget)
        Assert.Contains("Landscaping", report.mHTML)
    End Sub
End Class
