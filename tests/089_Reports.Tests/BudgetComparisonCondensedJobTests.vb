Imports System.Globalization
Imports System.Text.RegularExpressions
Imports System.Threading
Imports Xunit

' The budget comparison with condensed figures (whole amounts, no currency sign), as frmReports_WinForms runs it when
' the option is ticked, on the sample book's approved 2026 budget: nothing spent on grounds maintenance (5000
' Landscaping) against 450 budgeted in January.
Public Class BudgetComparisonCondensedJobTests
    Implements IClassFixture(Of LocalDatabase)

    Private ReadOnly mCP As CaliberData.ConnectionParameters

    Public Sub New(db As LocalDatabase)
        Thread.CurrentThread.CurrentCulture = New CultureInfo("en-US")
        Reports.Globals.DT = db.Data
        Common_Objects.Globals.DT = db.Data
        SharedObjects.Globals.gUsr = New SharedObjects.Usr(1, AlmeVo.Enums.UserTypes.Employee, "manager", "")
        mCP = New CaliberData.ConnectionParameters(db.Data.ConnectionString, db.Data.URL, db.Data.ConnectionType, SharedObjects.Globals.gUsr)
    End Sub

    <Fact>
    Public Sub CondensedBudgetComparison_ShowsNothingSpentAsZero()
        Dim report As New Reports.BudgetComparisonReport(mCP, 1, "Willow Creek HOA", "Budget Comparison", #1/1/2026#, #1/31/2026#, "Net Income", True,
                                                         Reports.BudgetComparisonReport.VarianceTypes.Amount, True)
        Dim er As String = ""
        Assert.True(report.RunReport(er), er)
        Assert.Contains("<td>5000 - Landscaping</td><td align=""right"">0</td><td align=""right"">450</td>", Regex.Replace(report.mHTML, ">\s+<", "><"))
    End Sub
End Class
