Imports System.Globalization
Imports System.Threading
Imports Xunit

' The API change log report on the local database's sample book, run through its own data load
' (RunReport) with the dates frmReports_WinForms passes: an unchecked date is the dNull date.
Public Class APIChangeLogJobTests
    Implements IClassFixture(Of LocalDatabase)

    Private ReadOnly mCP As CaliberData.ConnectionParameters

    Public Sub New(db As LocalDatabase)
        Thread.CurrentThread.CurrentCulture = New CultureInfo("en-US")
        Reports.Globals.DT = db.Data
        SharedObjects.Globals.gUsr = New SharedObjects.Usr(1, AlmeVo.Enums.UserTypes.Employee, "manager", "")
        mCP = New CaliberData.ConnectionParameters(db.Data.ConnectionString, db.Data.URL, db.Data.ConnectionType, SharedObjects.Globals.gUsr)
    End Sub

    <Theory>
    <InlineData("3/1/2026", "After 3/1/2026")>
    <InlineData("", "All Dates")>
    Public Sub APIChangeLog_WithoutAnEndDate_NamesAnOpenRange(startDate As String, expected As String)
        Dim unset As Date = CDate(AlmeVo.xNullFunctions.dNull(Nothing, 0, True))
        Dim start As Date = If(startDate = "", unset, Date.Parse(startDate, New CultureInfo("en-US")))
        Dim report As New Reports.APIChangeLog(mCP, 1, start, unset, "API Change Log")
        Dim er As String = ""
        Assert.True(report.RunReport(er), er)
        Assert.Contains(">" & expected & "</td></tr>", report.mHTML)
    End Sub
End Class
