Imports System.Reflection
Imports System.Windows.Forms
Imports Xunit

' An association's violation letter setup, work order numbers and an
' architectural request's stage, through the program's own forms and classes.
Public Class LetterSetupAndWorkOrderTests
    Implements IClassFixture(Of LocalDatabase)

    Private Const Any As BindingFlags = BindingFlags.NonPublic Or BindingFlags.Public Or BindingFlags.Instance
    Private ReadOnly mDB As LocalDatabase

    Public Sub New(db As LocalDatabase)
        mDB = db
        Caliber.Globals.DT = mDB.Data
        Common_Objects.Globals.DT = mDB.Data
        SharedObjects.Globals.gUsr = New SharedObjects.Usr(0, AlmeVo.Enums.UserTypes.Employee, "manager", "Welcome1")
        Dim er As String = ""
        Assert.True(mDB.Data.Login(er), er)
        Caliber.Globals.gCore = New DataCore.Core(mDB.Data)
        Caliber.Globals.gCore.LoadStubs()
        Caliber.Globals.gMgmtCO = New Common_Objects.MgmtCo(SharedObjects.Globals.gUsr)
    End Sub

    Private Function Scalar(sql As String, id As Integer) As String
        Using cn As New OleDb.OleDbConnection(mDB.Data.ConnectionString), cmd As New OleDb.OleDbCommand(sql, cn)
            cmd.Parameters.Add(AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.Integer, id, "@ID"))
            cn.Open()
            Return CStr(cmd.ExecuteScalar())
        End Using
    End Function

    ' Client Info > Management Setup: it opens and saves with the portal's violation
    ' setting, and the association's letter process is chosen from the violation letter processes.
    <Fact>
    Public Sub ManagementSetup_SetsTheLetterProcessAndThePortalSetting()
        Caliber.Globals.gCore.SetCurrentDataHierarchyObjects(Caliber.Globals.gCore.GetObjectFromIDFull(DataCore.Core.MainObjectTypes.Client, 1))
        Sta.Run(Sub()
                    Using f As New Caliber.frmChangeClientDetailsInfo(Caliber.Globals.gCore.CurrentClientFull)
                        f.Show()
                        Member(f, "cboNPCompliance").Text = "Courtesy letters"
                        Member(f, "cbPortalViolationsViewable").Checked = True
                        Click(f, "btnSave")
                    End Using
                    Caliber.Globals.gCore.SetCurrentDataHierarchyObjects(Caliber.Globals.gCore.GetObjectFromIDFull(DataCore.Core.MainObjectTypes.Client, 1))
                    Using f As New Caliber.frmChangeClientDetailsInfo(Caliber.Globals.gCore.CurrentClientFull)
                        f.Show()
                        Assert.Equal("Courtesy letters", Member(f, "cboNPCompliance").Text)
                        Assert.True(Member(f, "cbPortalViolationsViewable").Checked)
                    End Using
                End Sub)
    End Sub

    ' New work order: the number the form shows is the number saved, in the
    ' association's form (client code, group code, year, sequence).
    <Fact>
    Public Sub NewWorkOrder_SavesTheNumberItShows()
        Sta.Run(Sub()
                    Caliber.Globals.fMain = New Caliber.frmMain()
                    GetType(Caliber.frmMain).GetProperty("mAdmin", Any).SetValue(Caliber.Globals.fMain, New Caliber.ucAdmin())
                    Using f As New Caliber.frmProblem()
                        f.Client = Caliber.Globals.gCore.GetObjectFromIDFull(DataCore.Core.MainObjectTypes.Client, 1)
                        f.Group = Caliber.Globals.gCore.GetObjectFromID(DataCore.Core.MainObjectTypes.Group, 1)
                        f.Unit = New Common_Objects.Unit(1)
                        f.Show()
                        Member(f, "cboCategories").Text = "Plumbing"
                        Member(f, "cboItems").Text = "Leaking pipe"
                        Click(f, "btnSave")
                        Dim shown = CType(Member(f, "txtWorkOrderNumber"), Control).Text
                        Assert.StartsWith("WCH-WCH-" & Now.Year & "-", shown)
                        Dim id = CType(f.GetType().GetField("curProblem", Any).GetValue(f), Common_Objects.MaintenanceProblem).ProblemID
                        Assert.Equal(shown, Scalar("SELECT WorkOrderNumber FROM MaintenanceProblems WHERE ProblemID = @ID", id))
                    End Using
                End Sub)
    End Sub

    ' A work order's labour charge (frmMCTime): a cost worked out from rate and hours goes when the
    ' hours are then set to zero, so the charge can't be entered with the old cost.
    <Fact>
    Public Sub LabourCharge_HoursSetToZero_ClearTheCost()
        Dim cost As String = Nothing
        Sta.Run(Sub()
                    Using f As New Caliber.frmMCTime(0, Nothing)
                        f.Show()
                        Member(f, "txtRate").Text = "10"
                        Member(f, "txtHours").Text = "2"
                        Invoke(f, "txtHours_Leave")
                        Member(f, "txtHours").Text = "0"
                        Invoke(f, "txtHours_Leave")
                        cost = CType(Member(f, "txtCost"), Control).Text
                    End Using
                End Sub)
        Assert.Equal("", cost)
    End Sub

    ' Architectural request: the "Advanced to" action the processing saves moves the
    ' request's own StageID to that stage.
    <Fact>
    Public Sub AdvancingARequest_WritesItsStage()
        Dim er As String = ""
        Dim item As New Caliber.ArchitecturalItem() With {.ProcessID = CInt(Scalar("SELECT ProcessID FROM NotificationProcesses WHERE ProcessName = 'Architectural review' AND ProcessType = @ID", 2)),
            .ClientID = 1, .GroupID = 1, .UnitID = 2, .ProcessStartDate = Today}
        Assert.True(item.Save(er), er)
        Dim stage = CInt(Scalar("SELECT ID FROM ArchitecturalStages WHERE StageCode = 'APR' AND ProcessID = @ID", item.ProcessID))
        Dim aa As New ArcClasses.ArchitecturalAction() With {.Action = "Advanced to 'Approved'", .ActionDate = Now, .ActionType = AlmeVo.Enums.ArchitecturalActions.StageAdvanced,
            .ArchitecturalID = item.ID, .StageID = stage}
        Assert.True(aa.Save(er), er)
        Assert.Equal(CStr(stage), Scalar("SELECT StageID FROM ArchitecturalItems WHERE ArchitecturalID = @ID", item.ID))
    End Sub
End Class
