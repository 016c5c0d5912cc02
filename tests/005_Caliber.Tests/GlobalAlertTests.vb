' Tests that a system-message alert processed by the alert engine reaches each of three employees
' exactly once, and that one dated ahead is linked to each of them for that day. Each test builds
' its own engine and alert and processes it without threading. It then reads back what was stored,
' matched on the AlertID the alert holds after processing. The manager user is set globally in the
' constructor, which xUnit runs again for every test.
Imports Xunit

' Alerts > Create Global Alert: the global message reaches every employee's Alerts toolbox (their
' new alerts), once each: the manager, the assistant and those the sample book added later (Grace Hill).
Public Class GlobalAlertTests
    Implements IClassFixture(Of LocalDatabase)

    Private ReadOnly mDB As LocalDatabase

    Public Sub New(db As LocalDatabase)
        mDB = db
        Common_Objects.Globals.DT = mDB.Data
        SharedObjects.Globals.gUsr = New SharedObjects.Usr(1, AlmeVo.Enums.UserTypes.Employee, "manager", "Welcome1")
    End Sub

    <Fact>
    Public Sub GlobalAlert_ReachesEveryEmployeeOnce()
        Dim engine As New Alerts.AlertEngine(mDB.Data.ConnectionString, mDB.Data.URL, mDB.Data.ConnectionType)
        Dim alt As New Alerts.Alert With {.AlertDate = Now, .AlertText = "Office closed Monday", .AlertEventType = AlmeVo.Enums.AlertEventTypes.ev_SystemMessage}
        ' The checks below match rows on alt.AlertID, so this call must succeed and leave that ID
        ' set on the alert.
        Assert.True(engine.ProcessAlertNonThreaded(alt, False))
        Dim employees = mDB.Read("SELECT EmployeeID FROM Employees WHERE Email IN (?, ?, ?)", "maria.lopez@example.com", "daniel.kim@example.com", "grace.hill@example.com").Rows.Cast(Of DataRow)().Select(Function(r) CInt(r(0))).ToArray()
        ' All three addresses must resolve to employees, or the loop below would quietly check
        ' fewer people.
        Assert.Equal(3, employees.Length)
        For Each employee In employees
            Dim ds As New DataSet, er As String = ""
            ' A last-alert date of 1/1/2000 asks for everything newer than that, so the alert just
            ' created is included whatever today's date is.
            Dim p = {AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.Integer, employee, "@UserID"), AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.Date, New Date(2000, 1, 1), "@LastAlertDate")}
            Assert.True(mDB.Data.ExecuteSPFill("[GetNewUserAlerts]", p, "Alerts", ds, er), er)
            ' Assert.Single fails on both a missing row and a duplicate row for this alert, which
            ' is what proves each employee gets it once.
            Assert.Single(ds.Tables("Alerts").Rows.Cast(Of DataRow)(), Function(r) CInt(r("AlertID")) = alt.AlertID)
        Next
    End Sub

    ' A global message dated ahead reaches each employee's Alerts toolbox from that day on.
    <Fact>
    Public Sub GlobalAlertForALaterDay_ReachesEveryEmployeeThen()
        Dim engine As New Alerts.AlertEngine(mDB.Data.ConnectionString, mDB.Data.URL, mDB.Data.ConnectionType)
        Dim alt As New Alerts.Alert With {.AlertDate = Now, .DisplayOn = Today.AddDays(3), .AlertText = "Pool opens Friday", .AlertEventType = AlmeVo.Enums.AlertEventTypes.ev_SystemMessage}
        Assert.True(engine.ProcessAlertNonThreaded(alt, False))
        ' Counts the stored links directly: one link per employee carrying the DisplayOn date, so
        ' a count of 3 means all three get it on that day.
        Dim links = mDB.Read("SELECT count(*) FROM AlertLinks l JOIN Employees e ON e.EmployeeID = l.UserID WHERE l.AlertID = ? AND l.DisplayOn = ? AND e.Email IN (?, ?, ?)",
                             alt.AlertID, Today.AddDays(3), "maria.lopez@example.com", "daniel.kim@example.com", "grace.hill@example.com")
        Assert.Equal(3, CInt(links.Rows(0)(0)))
    End Sub
End Class
