Imports System.Globalization
Imports System.Threading
Imports Xunit

' The AR aging by posting code, page by cost center, on the local database's sample book, run through
' its own data load (RunReport) as frmReports_WinForms runs it, from the point behind the edition check.
Public Class ARAgingByPostingCodeJobTests
    Implements IClassFixture(Of LocalDatabase)

    Private ReadOnly mCP As CaliberData.ConnectionParameters

    Public Sub New(db As LocalDatabase)
        Thread.CurrentThread.CurrentCulture = New CultureInfo("en-US")
        Reports.Globals.DT = db.Data
        Common_Objects.Globals.DT = db.Data
        SharedObjects.Globals.gUsr = New SharedObjects.Usr(1, AlmeVo.Enums.UserTypes.Employee, "manager", "")
        mCP = New CaliberData.ConnectionParameters(db.Data.ConnectionString, db.Data.URL, db.Data.ConnectionType, SharedObjects.Globals.gUsr)
    End Sub

    ' Without counts in the headings each cost center's page ends with its counts row; Tom Baker's
    ' home, which owes its assessment and late fee on the operating cost center, is listed, and the
    ' page is closed.
    <Fact>
    Public Sub ARAgingByPostingCodeAndCostCenter_WithoutHeadingCounts_ListsTheHomesThatOwe()
        Dim report As New Reports.ARAgingReportByPostingCodeSelection(mCP, 1, "Accounts Receivable Aging Report", "Willow Creek HOA", #3/31/2026#, True, False, New ArrayList From {1, 2}, False)
        Dim er As String = ""
        Assert.True(report.RunReport(er), er)
        Assert.Contains("WCH-0003", report.mHTML)
        Assert.Contains("<b>Counts:</b>", report.mHTML)
        Assert.EndsWith("</body></html>", report.mHTML)
    End Sub
End Class
