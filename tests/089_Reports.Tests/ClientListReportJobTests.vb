Imports System.Data.OleDb
Imports System.Globalization
Imports System.Threading
Imports Xunit

' The client list by manager of the report runner (frmReports_WinForms), on the local database's sample
' book, as its caller creates it, from the point behind the edition check.
Public Class ClientListReportJobTests
    Implements IClassFixture(Of LocalDatabase)

    Private ReadOnly mCP As CaliberData.ConnectionParameters

    Public Sub New(db As LocalDatabase)
        Thread.CurrentThread.CurrentCulture = New CultureInfo("en-US")
        Reports.Globals.DT = db.Data
        Common_Objects.Globals.DT = db.Data
        SharedObjects.Globals.gUsr = New SharedObjects.Usr(1, AlmeVo.Enums.UserTypes.Employee, "manager", "")
        mCP = New CaliberData.ConnectionParameters(db.Data.ConnectionString, db.Data.URL, db.Data.ConnectionType, SharedObjects.Globals.gUsr)
    End Sub

    ' The group column comes as "Manager:  ": the manager heads each group, and the rows under it
    ' leave the manager's column out.
    <Fact>
    Public Sub ClientListByManager_LeavesTheManagerColumnToTheHeadings()
        Dim prms() As OleDbParameter = {New OleDbParameter("@UserID", OleDbType.Integer) With {.Value = 1}}
        Dim report As New Reports.DataGridReportGrouped(mCP, "LoadAllClientsByManager", prms, "Client List by Manager", "Manager", "Manager:  ", "", Nothing, True, True, 0, True, 0)
        Dim er As String = ""
        Assert.True(report.RunReport(er), er)
        Assert.Contains("<b>Maria Lopez</b>", report.mHTML)
        Assert.Contains(">County</th>", report.mHTML)
        Assert.DoesNotContain(">Manager</th>", report.mHTML)
    End Sub
End Class
