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

    Private Function LoadArcProcess(name As String, clientID As Integer, typeID As Integer) As ArcClasses.ArchitecturalProcess
        Dim er As String = "", ds As New DataSet
        Assert.True(mDB.Data.SelectFill("EXEC LoadNotificationProcesses 2", "NP", ds, er), er)
        Dim p As New ArcClasses.ArchitecturalProcess(ds.Tables("NP").Select("ProcessName = '" & name & "'").Single(), 0, clientID)
        Assert.True(p.LoadStages(clientID, typeID, er), er)
        Return p
    End Function

    ' Architectural processes (fMasterArcProcess): a process saved with a stage for one request
    ' type and a step is read back in the process tree's load, and the stage is left out for
    ' requests of another type.
    <Fact>
    Public Sub ASavedArchitecturalProcess_IsLoadedWithItsStageAndStep()
        Dim er As String = ""
        Dim p As New ArcClasses.ArchitecturalProcess(0, 0) With {.ProcessName = "Fence requests", .ProcessType = Common_Objects.NotificationProcess.NotificationProcessTypes.Architectural}
        Assert.True(p.Save(er), er)
        Dim st As New ArcClasses.ArchitecturalStage(0, 0, 0) With {.ProcessID = p.ProcessID, .StageName = "Review", .NumberOfDays = 14, .AppliesToAll = False,
            .AppliesToTypes = New List(Of Integer) From {3}}
        Assert.True(st.Save(er), er)
        Dim stp As New ArcClasses.ArcStep(st.StageID, 0) With {.StepText = "Send to the committee", .NotifyBoard = True}
        Assert.True(stp.Save(0, er), er)

        Dim loaded = CType(LoadArcProcess("Fence requests", 0, 0).Stages.Cast(Of ArcClasses.ArchitecturalStage).Single(), ArcClasses.ArchitecturalStage)
        Assert.Equal({"Review", "14"}, {loaded.StageName, CStr(loaded.NumberOfDays)})
        Assert.Equal({3}, loaded.AppliesToTypes)
        Dim steps = loaded.Steps
        Assert.Equal("Send to the committee", steps.Single().StepText)
        Assert.True(steps.Single().NotifyBoard)
        Assert.Single(LoadArcProcess("Fence requests", 1, 3).Stages)
        Assert.Empty(LoadArcProcess("Fence requests", 1, 4).Stages)
    End Sub
End Class
