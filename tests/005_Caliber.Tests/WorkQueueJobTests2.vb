Imports System.Reflection
Imports System.Windows.Forms
Imports Xunit

' More work-queue jobs (alerts, architectural requests, violations, maintenance, templates) through
' the program's own forms and classes, on the local database, from the point behind the edition check.
Public Class WorkQueueJobTests2
    Implements IClassFixture(Of LocalDatabase)

    Private ReadOnly mDB As LocalDatabase

    Public Sub New(db As LocalDatabase)
        mDB = db
        Caliber.Globals.DT = mDB.Data
        Common_Objects.Globals.DT = mDB.Data
        SharedObjects.Globals.gUsr = New SharedObjects.Usr(1, AlmeVo.Enums.UserTypes.Employee, "manager", "")
    End Sub

    Private Function Scalar(sql As String) As Integer
        Dim er As String = "", v As Integer = 0
        Assert.True(mDB.Data.SelectScalarInteger(sql, v, er), er)
        Return v
    End Function

    ' Alerts (AlertEngine): an alert kind set up for one association hands a note alert of that
    ' association to the kind's subscribers, and one of another association to no one.
    <Fact>
    Public Sub AnAlertForTheConfiguredAssociation_ReachesTheSubscriber()
        Dim er As String = ""
        Const kind = AlmeVo.Enums.AlertEventTypes.NotificationForNoteInsertsWithOverridesForClientID
        Dim typeID = Scalar("EXEC SaveAlertType 0, " & CInt(kind) & ", 'Notes of the first association', 1, 'Notes'")
        Assert.True(mDB.Data.ExecuteSQL("EXEC SaveAlertParameter " & typeID & ", 0, 'ClientID', '1', true, 1", er), er)
        Assert.True(mDB.Data.ExecuteSQL("EXEC SaveAlertSubscription " & typeID & ", 1, true, 1", er), er)
        Dim engine As New Alerts.AlertEngine(mDB.Data.ConnectionString, mDB.Data.URL, mDB.Data.ConnectionType)
        Dim sent As New List(Of Integer)
        For Each client In {1, 2}
            Dim alt As New Alerts.Alert With {.AlertEventType = kind, .AlertText = "Note for " & client, .AlertDate = Now, .ClientID = client,
                .AlertParameters = New ArrayList From {New Alerts.AlertExecuteParameter("ClientID", client)}}
            Assert.True(engine.ProcessAlertNonThreaded(alt, False))
            Assert.True(alt.AlertID > 0)
            sent.Add(alt.AlertID)
        Next
        Dim ds As New DataSet
        Assert.True(mDB.Data.SelectFill("EXEC [GetNewUserAlerts] 1, '2000-01-01'", "A", ds, er), er)
        Dim ids = ds.Tables("A").Rows.Cast(Of DataRow).Select(Function(r) CInt(r("AlertID"))).ToList()
        Assert.Contains(sent(0), ids)
        Assert.DoesNotContain(sent(1), ids)
    End Sub
End Class
