Imports System.Globalization
Imports System.Threading
Imports Xunit

' The corporate accounts receivable aging as frmReports_WinForms runs it (not by cost center), on the sample book's
' association through the end of March.
Public Class CorporateAccountARAgingJobTests
    Implements IClassFixture(Of LocalDatabase)

    Private ReadOnly mCP As CaliberData.ConnectionParameters

    Public Sub New(db As LocalDatabase)
        Thread.CurrentThread.CurrentCulture = New CultureInfo("en-US")
        Reports.Globals.DT = db.Data
        Common_Objects.Globals.DT = db.Data
        SharedObjects.Globals.gUsr = New SharedObjects.Usr(1, AlmeVo.Enums.UserTypes.Employee, "manager", "")
        mCP = New CaliberData.ConnectionParameters(db.Data.ConnectionString, db.Data.URL, db.Data.ConnectionType, SharedObjects.Globals.gUsr)
    End Sub

    Private Function Aging(showCounts As Boolean) As Reports.CorporateAccountARAgingReport
        Return New Reports.CorporateAccountARAgingReport(mCP, 1, "Corporate Accounts Receivable Aging Report", "Willow Creek HOA", #3/31/2026#, False, showCounts, False)
    End Function

    ' "Show counts in column header": the counts stand beside the age headings.
    <Fact>
    Public Sub CorporateAging_ShowsCountsInTheColumnHeadings()
        Dim er As String = ""
        Dim report = Aging(True)
        Assert.True(report.RunReport(er), er)
        Assert.Contains("Current<span id=""sCur""> (", report.mHTML)
        Assert.DoesNotContain("Counts:", report.mHTML)
    End Sub

    ' Run again, the report shows the same totals.
    <Fact>
    Public Sub CorporateAging_RunTwiceShowsTheSameTotals()
        Dim er As String = ""
        Dim report = Aging(False)
        Assert.True(report.RunReport(er), er)
        Dim first = report.mHTML
        Assert.True(report.RunReport(er), er)
        Assert.Equal(first, report.mHTML)
    End Sub

    ' "Split report by cost center": the aging is run by cost center.
    <Fact>
    Public Sub CorporateAging_ByCostCenterRuns()
        Dim er As String = ""
        Dim report As New Reports.CorporateAccountARAgingReport(mCP, 1, "Corporate Accounts Receivable Aging Report", "Willow Creek HOA", #3/31/2026#, True, False, False)
        Assert.True(report.RunReport(er), er)
        Assert.Contains("Operating", report.mHTML)
    End Sub
End Class
