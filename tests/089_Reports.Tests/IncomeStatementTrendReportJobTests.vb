Imports System.Globalization
Imports System.Threading
Imports Xunit

' The income statement trend of the report runner (frmReports_WinForms) on the local database's
' sample book, as its caller creates it, from the point behind the edition check.
Public Class IncomeStatementTrendReportJobTests
    Implements IClassFixture(Of LocalDatabase)

    Private ReadOnly mCP As CaliberData.ConnectionParameters

    Public Sub New(db As LocalDatabase)
        Thread.CurrentThread.CurrentCulture = New CultureInfo("en-US")
        Reports.Globals.DT = db.Data
        Common_Objects.Globals.DT = db.Data
        SharedObjects.Globals.gUsr = New SharedObjects.Usr(1, AlmeVo.Enums.UserTypes.Employee, "manager", "")
        mCP = New CaliberData.ConnectionParameters(db.Data.ConnectionString, db.Data.URL, db.Data.ConnectionType, SharedObjects.Globals.gUsr)
    End Sub

    ' 1 January to 15 March: the whole months are headed by their names, the half month by its dates.
    <Fact>
    Public Sub IncomeStatementTrend_HeadsAPartMonthByItsDates()
        Dim report As New Reports.IncomeStatementTrend(mCP, 1, "Willow Creek HOA", "Income Statement", #1/1/2026#, #3/15/2026#, "Net Income", True)
        Dim er As String = ""
        Assert.True(report.RunReport(er), er)
        Assert.Contains(">Feb 2026<", report.mHTML)
        Assert.Contains(">3/1/2026 - 3/15/2026<", report.mHTML)
        Assert.DoesNotContain("Mar 2026", report.mHTML)
    End Sub
End Class
