Imports System.Globalization
Imports System.Threading
Imports Xunit

' The time tracking report as frmTimeEntries runs it, on the local database's sample book.
Public Class TimeTrackingReportJobTests
    Implements IClassFixture(Of LocalDatabase)

    Private ReadOnly mDB As LocalDatabase

    Public Sub New(db As LocalDatabase)
        Thread.CurrentThread.CurrentCulture = New CultureInfo("en-US")
        mDB = db
        Reports.Globals.DT = db.Data
        SharedObjects.Globals.gUsr = New SharedObjects.Usr(1, AlmeVo.Enums.UserTypes.Employee, "manager", "")
    End Sub

    ' With detail: Willow Creek's entries of 30 and 45 minutes each show their own time under the
    ' client's 75.
    <Fact>
    Public Sub TimeTrackingReport_WithDetail_ShowsEachEntrysOwnTime()
        Dim er As String = ""
        Assert.True(mDB.Data.ExecuteSQL("INSERT INTO TimeEntries (ClientID, TimeSpan, EntryDate, WorkUserID, Description) VALUES " &
                                        "(1, 30, '2026-03-02', 1, 'Board call'), (1, 45, '2026-03-03', 1, 'Site visit')", er), er)
        Dim report As New Reports.TimeTrackingReport(ReportRun.Cp(), "Time Tracking Report", #3/1/2026#, #3/31/2026#, True)
        Assert.True(report.RunReport(er), er)
        Assert.Contains(">75<", report.mHTML)
        Assert.Contains("3/2/2026-Maria Lopez  30<", report.mHTML)
        Assert.Contains("3/3/2026-Maria Lopez  45<", report.mHTML)
    End Sub
End Class
