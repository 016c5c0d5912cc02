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

    Private Function Scalar(sql As String, ParamArray values As Object()) As Integer
        Return CInt(mDB.Read(sql, values).Rows(0)(0))
    End Function

    ' Alerts (AlertEngine): an alert kind set up for one association hands a note alert of that
    ' association to the kind's subscribers, and one of another association to no one.
    <Fact>
    Public Sub AnAlertForTheConfiguredAssociation_ReachesTheSubscriber()
        Dim er As String = ""
        Const kind = AlmeVo.Enums.AlertEventTypes.NotificationForNoteInsertsWithOverridesForClientID
        Dim typeID = Scalar("EXEC SaveAlertType 0, ?, 'Notes of the first association', 1, 'Notes'", CInt(kind))
        Assert.True(mDB.Data.ExecuteSP("SaveAlertParameter", {AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.Integer, typeID, "@AlertTypeID"), AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.Integer, 0, "@ParameterID"),
            AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.VarChar, "ClientID", "@ParameterName"), AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.VarChar, "1", "@ParameterValue"), AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.Boolean, True, "@Active"), AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.Integer, 1, "@UserID")}, er), er)
        Assert.True(mDB.Data.ExecuteSP("SaveAlertSubscription", {AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.Integer, typeID, "@AlertTypeID"), AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.Integer, 1, "@UserID"),
            AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.Boolean, True, "@Active"), AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.Integer, 1, "@CreatedBy")}, er), er)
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

    ' Alerts (AlertEngine): of two alert kinds of one event, one set up for the alert's payee but
    ' another association and one for its association but another payee, neither hands the alert
    ' to the subscriber; an alert of the first kind's payee and association does.
    <Fact>
    Public Sub AnAlertMatchingNoKindWhole_ReachesNoSubscriber()
        Dim er As String = ""
        Const kind = AlmeVo.Enums.AlertEventTypes.ProviderNotesEntered
        For Each setting In {(5, 2), (6, 1)}
            Dim typeID = Scalar("EXEC SaveAlertType 0, ?, 'Provider notes', 1, 'Notes'", CInt(kind))
            For Each p In {("PayeeID", setting.Item1), ("ClientID", setting.Item2)}
                Assert.True(mDB.Data.ExecuteSP("SaveAlertParameter", {AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.Integer, typeID, "@AlertTypeID"), AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.Integer, 0, "@ParameterID"),
                    AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.VarChar, p.Item1, "@ParameterName"), AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.VarChar, CStr(p.Item2), "@ParameterValue"), AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.Boolean, True, "@Active"), AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.Integer, 1, "@UserID")}, er), er)
            Next
            Assert.True(mDB.Data.ExecuteSP("SaveAlertSubscription", {AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.Integer, typeID, "@AlertTypeID"), AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.Integer, 3, "@UserID"),
                AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.Boolean, True, "@Active"), AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.Integer, 1, "@CreatedBy")}, er), er)
        Next
        Dim engine As New Alerts.AlertEngine(mDB.Data.ConnectionString, mDB.Data.URL, mDB.Data.ConnectionType)
        Dim reached As New List(Of Integer)
        For Each client In {1, 2}
            Dim alt As New Alerts.Alert With {.AlertEventType = kind, .AlertText = "Provider note " & client, .AlertDate = Now, .ClientID = client,
                .AlertParameters = New ArrayList From {New Alerts.AlertExecuteParameter("PayeeID", 5), New Alerts.AlertExecuteParameter("ClientID", client)}}
            Assert.True(engine.ProcessAlertNonThreaded(alt, False))
            reached.Add(Scalar("SELECT count(*) FROM AlertLinks l JOIN Alerts a ON a.AlertID = l.AlertID WHERE a.AlertText = ? AND l.UserID = 3", alt.AlertText))
        Next
        Assert.Equal({0, 1}, reached.ToArray())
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
        Dim er As String = "", fence = "Fence requests " & Guid.NewGuid().ToString("N")
        Dim p As New ArcClasses.ArchitecturalProcess(0, 0) With {.ProcessName = fence, .ProcessType = Common_Objects.NotificationProcess.NotificationProcessTypes.Architectural}
        Assert.True(p.Save(er), er)
        Dim st As New ArcClasses.ArchitecturalStage(0, 0, 0) With {.ProcessID = p.ProcessID, .StageName = "Review", .NumberOfDays = 14, .AppliesToAll = False,
            .AppliesToTypes = New List(Of Integer) From {3}}
        Assert.True(st.Save(er), er)
        Dim stp As New ArcClasses.ArcStep(st.StageID, 0) With {.StepText = "Send to the committee", .NotifyBoard = True}
        Assert.True(stp.Save(0, er), er)

        Dim loaded = CType(LoadArcProcess(fence, 0, 0).Stages.Cast(Of ArcClasses.ArchitecturalStage).Single(), ArcClasses.ArchitecturalStage)
        Assert.Equal({"Review", "14"}, {loaded.StageName, CStr(loaded.NumberOfDays)})
        Assert.Equal({3}, loaded.AppliesToTypes)
        Dim steps = loaded.Steps
        Assert.Equal("Send to the committee", steps.Single().StepText)
        Assert.True(steps.Single().NotifyBoard)
        Assert.Single(LoadArcProcess(fence, 1, 3).Stages)
        Assert.Empty(LoadArcProcess(fence, 1, 4).Stages)
    End Sub

    Private Function LoadArcItem(id As Integer) As Caliber.ArchitecturalItem
        Dim er As String = "", ds As New DataSet
        Dim prm = New OleDb.OleDbParameter() {AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.Integer, id, "@ArchitecturalID")}
        Assert.True(mDB.Data.ExecuteSPFill("[LoadArchitecturalItem]", prm, "AI", ds, er), er)
        Return New Caliber.ArchitecturalItem(ds.Tables("AI").Rows.Cast(Of DataRow).Single())
    End Function

    ' Architectural requests (frmArchitectural, the viewer): a request saved on a home starts in
    ' the process's first stage; a step that advances it moves it to that step's stage, in the
    ' request's load and in the viewer's list, and taking the step back returns it.
    <Fact>
    Public Sub AnArchitecturalRequest_FollowsTheStepsTakenOnIt()
        Dim er As String = ""
        Dim p As New ArcClasses.ArchitecturalProcess(0, 0) With {.ProcessName = "Gate requests " & Guid.NewGuid().ToString("N"), .ProcessType = Common_Objects.NotificationProcess.NotificationProcessTypes.Architectural}
        Assert.True(p.Save(er), er)
        Dim stages As New List(Of Integer)
        For Each name In {"Submitted", "Committee"}
            Dim st As New ArcClasses.ArchitecturalStage(0, 0, 0) With {.ProcessID = p.ProcessID, .StageName = name, .NumberOfDays = 10, .DisplayOrder = stages.Count}
            Assert.True(st.Save(er), er)
            stages.Add(st.StageID)
        Next
        Dim item As New Caliber.ArchitecturalItem() With {.ProcessID = p.ProcessID, .ClientID = 1, .GroupID = 1, .UnitID = 1, .ProcessStartDate = Today}
        Assert.True(item.Save(er), er)
        Assert.Equal(stages(0), LoadArcItem(item.ID).CurrentStageID)

        Dim act As New ArcClasses.ArcStepAction() With {.ArcID = item.ID, .StageID = stages(1), .StepType = AlmeVo.Enums.ArcStepActions.AdvancedStage, .StepText = "Sent to the committee"}
        Assert.True(act.Save(er, mDB.Data.ConnectionString, mDB.Data.URL, mDB.Data.ConnectionType, 1), er)
        Dim loaded = LoadArcItem(item.ID)
        Assert.Equal(stages(1), loaded.CurrentStageID)
        Assert.Equal("Sent to the committee", loaded.StepActions.Single().StepText)
        Dim ds As New DataSet
        Assert.True(mDB.Data.SelectFill("EXEC LoadArchitecturalItems 0, 0, 0, 1, 0, 1", "A", ds, er), er)
        Assert.Equal("Committee", ds.Tables("A").Select("ArchitecturalID = " & item.ID).Single()("StageName"))

        Dim prm = New OleDb.OleDbParameter() {AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.Integer, loaded.StepActions.Single().ID, "@ActionID"),
            AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.Boolean, False, "@RemoveItems"), AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.Integer, 1, "@UserID")}
        Assert.True(mDB.Data.ExecuteSPFill("[Arc_RemoveStepAction]", prm, "Fees", New DataSet, er), er)
        Assert.Equal(stages(0), LoadArcItem(item.ID).CurrentStageID)
    End Sub

    ' Architectural stage setup and an association's own settings (frmConfigClientArchitectural):
    ' a stage's fee is the association's at its own amount once overridden, and a fee the
    ' association adds is its alone.
    <Fact>
    Public Sub AStageFee_TakesTheAssociationsOverride()
        Dim er As String = ""
        Dim st As New ArcClasses.ArchitecturalStage(0, 0, 0) With {.StageName = "Review fee"}
        Assert.True(st.Save(er), er)
        Dim fee As New ArcClasses.ArchitecturalFee() With {.StageID = st.StageID, .Amount = 50D, .Description = "Review"}
        Assert.True(fee.Save(er), er)
        Dim own As New ArcClasses.ArchitecturalFee() With {.ClientID = 1, .StageID = st.StageID, .Amount = 20D, .Description = "Inspection", .OverrideID = -1}
        Assert.True(own.Save(er), er)
        Dim changed As New ArcClasses.ArchitecturalFee() With {.ClientID = 1, .FeeID = fee.FeeID, .StageID = st.StageID, .Amount = 75D, .Description = "Review", .OverrideID = -1}
        Assert.True(changed.Save(er), er)

        Dim fees = Function(client As Integer) New ArcClasses.ArchitecturalStageOverride(client, st.StageID).Fees.Cast(Of ArcClasses.ArchitecturalFee).
            Select(Function(f) f.Description & " " & f.Amount.ToString("0")).ToArray()
        Assert.Equal({"Review 75", "Inspection 20"}, fees(1))
        Assert.Equal({"Review 50"}, fees(2))
        Assert.True(st.LoadFees(er), er)
        Assert.Equal({"Review"}, st.Fees.Cast(Of ArcClasses.ArchitecturalFee).Select(Function(f) f.Description).ToArray())
    End Sub

    ' An association's architectural settings (frmConfigClientArchitectural): a request type it
    ' leaves out of a process and a stage's own duration are what its settings read back; a
    ' second save of the type changes the one choice.
    <Fact>
    Public Sub AnAssociationsArchitecturalSettings_AreReadBack()
        Dim er As String = "", ds As New DataSet
        Dim ovr As New Caliber.ArcTypeOverride()
        Assert.True(ovr.Save(40, 2, 3, True, False, er), er)
        Assert.True(ovr.Save(40, 2, 3, False, False, er), er)
        Assert.True(ovr.Save(40, 2, 4, True, False, er), er)
        Assert.True(mDB.Data.SelectFill("EXEC [LoadClientArchitecturalAppliesToTypes] 2, 40", "T", ds, er), er)
        Assert.Equal({"3 False", "4 True"}, ds.Tables("T").Rows.Cast(Of DataRow).Select(Function(r) r("TypeID").ToString() & " " & r("Excluded").ToString()).ToArray())

        Dim stage As New ArcClasses.ArchitecturalStageOverride(2, 41) With {.ProcessID = 40, .NumberOfDays = 21, .Excluded = True}
        Assert.True(stage.Save(er), er)
        Assert.True(mDB.Data.SelectFill("EXEC [LoadClientArchitecturalOverrides] 2", "O", ds, er), er)
        Dim back As New ArcClasses.ArchitecturalStageOverride(ds.Tables("O").Select("StageID = 41").Last())
        Assert.Equal({21, stage.OverrideID}, {back.NumberOfDays, back.OverrideID})
        Assert.True(back.Excluded)
    End Sub

    ' E-mail reports (042 frmEmailReports, the bounce report): a report of sent statements is among
    ' the statement reports and its page reads back through its own load.
    <Fact>
    Public Sub ASavedEmailReport_IsListedAndReadBack()
        Dim er As String = "", subject = "Statements " & Guid.NewGuid().ToString("N").Substring(0, 6)
        Dim cp As New CaliberData.ConnectionParameters(mDB.Data.ConnectionString, mDB.Data.URL, mDB.Data.ConnectionType, SharedObjects.Globals.gUsr)
        Dim r As New CommonClasses.EmailAlertReportHelper(AlmeVo.Enums.EmailReportTypes.StatementEmails, True, True, "[]", "[]", 0, subject, "", False, "<p>3 sent</p>", "")
        Assert.True(r.Save(cp, er), er)
        Dim ds As New DataSet
        Assert.True(mDB.Data.SelectFill("EXEC [LoadEmailReports] 1", "Reports", ds, er), er)
        Dim listed = ds.Tables("Reports").Rows.Cast(Of DataRow).Select(Function(d) New CommonClasses.EmailAlertReportHelper(d)).Single(Function(x) x.Subject = subject)
        listed.HTML = Nothing
        listed.LoadReportData(cp)
        Assert.Equal("<p>3 sent</p>", listed.HTML)
    End Sub

    ' Time tracking (frmTimeEntries): a saved time entry is listed by the work log under the
    ' grid's column names and reads back into a time entry.
    <Fact>
    Public Sub ASavedTimeEntry_IsListedInTheWorkLog()
        Dim er As New Text.StringBuilder(), msg As String = "", text = "Board meeting " & Guid.NewGuid().ToString("N").Substring(0, 6)
        Dim t As New MCBClasses.TimeTracking.TimeEntry() With {.ClientID = 1, .TimeSpan = 3725, .EntryDate = Today, .WorkUserID = 1,
            .Description = text, .IsBillable = True, .Status = "Open"}
        Assert.True(t.Save(mDB.Data.ConnectionString, mDB.Data.URL, mDB.Data.ConnectionType, SharedObjects.Globals.gUsr, er), er.ToString())
        Dim ds As New DataSet
        Assert.True(mDB.Data.ExecuteSPFill("[TT_GetTimeEntries]", "TE", ds, msg), msg)
        Dim row = ds.Tables("TE").Rows.Cast(Of DataRow).Single(Function(r) CStr(r("Description")) = text)
        Assert.Equal("01:02:05", row("Time (hh:mm:ss)"))
        Assert.Contains("IsBillable", ds.Tables("TE").Columns.Cast(Of DataColumn).Select(Function(c) c.ColumnName))
        Dim back As New MCBClasses.TimeTracking.TimeEntry(row)
        Assert.Equal({"Willow Creek HOA", "Open"}, {back.ClientName, back.Status})
    End Sub
End Class
