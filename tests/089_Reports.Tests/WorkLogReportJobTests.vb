Imports System.Data.OleDb
Imports System.Globalization
Imports System.Threading
Imports Xunit

' The Work Log (frmWorkLogOptions, Next) on the local database's sample book, with the parameters
' its caller builds, from the point behind the edition check.
Public Class WorkLogReportJobTests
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

    ' Not grouped, with the Notes column checked: the notes go on a line under their work order, so
    ' the column heading row leaves Notes out.
    <Fact>
    Public Sub WorkLog_NotGrouped_HeadsOnlyTheColumnsItsRowsShow()
        Dim employeeID As Long = 0, er As String = ""
        Assert.True(mDB.Data.SelectScalarInteger("SELECT VContactID FROM VendorContacts WHERE Name = 'Omar Haddad'", employeeID, er), er)
        Dim params() As OleDbParameter = {
            New OleDbParameter("@ClientIDs", " AND (c.ClientID = 1) AND (vc.VContactID = " & employeeID & ")"),
            New OleDbParameter("@GroupBy", ""),
            New OleDbParameter("@Columns", "p.WorkOrderNumber AS [Work Order #], dbo.GetProblemNotes(p.ProblemID) AS Notes")}
        Dim report As New Reports.DataGridReportGroupedWithDetailLine(mCP, "LoadMaintCoWorkLogReport", params, "Work Log", "", "", Nothing, True, False, 0, "Notes", False)
        Assert.True(report.RunReport(er), er)
        Assert.Matches("WO-1001[\s\S]*Notes:[\s\S]*Vendor confirmed the mowing schedule", report.mHTML)
        Assert.DoesNotContain(">Notes</th>", report.mHTML)
    End Sub
End Class
