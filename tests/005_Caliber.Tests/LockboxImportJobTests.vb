Imports System.Windows.Forms
Imports Xunit

' Advanced Automation's Lockbox job (also AR > Import Lockbox File's list of task agent jobs): a job made through its form,
' on the bank the task agent serves, through the program's task agent client and the task agent stand-in.
Public Class LockboxImportJobTests
    Implements IClassFixture(Of LocalDatabase)

    Private ReadOnly mDB As LocalDatabase

    Public Sub New(db As LocalDatabase)
        mDB = db
        TaskAgentJobForms.SignIn(db)
    End Sub

    ' Two lockbox jobs, each on one of the sample book's banks and the task agent's service of that bank: saved, listed,
    ' and opened again with their bank.
    <Fact>
    Public Sub LockboxJobs_AreSavedOnTheirBank_AndOpenAgainWithIt()
        TaskAgentJobForms.WithTaskAgent(mDB,
            Sub(agent, boxes)
                For Each bank In {1, 2}
                    Using f As New Caliber.frmTaskAgentLockboxJob(agent, 0, Caliber.TaskAgentJobType.ProcessLockboxTransactions)
                        f.Show()
                        TaskAgentJobForms.Ctl(f, "txtName").Text = "Lockbox " & bank
                        TaskAgentJobForms.Pick(f, "lueBanks", bank)
                        TaskAgentJobForms.Pick(f, "lueBankServices", bank)
                        Sta.Click(f, "btnSave")
                        Assert.Equal(DialogResult.OK, f.DialogResult)
                    End Using
                Next
                Dim jobs = agent.GetScheduledJobs(0).Where(Function(j) j.JobType = "ProcessLockboxTransactions").ToList()
                Assert.Empty(boxes)
                Assert.Equal({"Lockbox 1", "Lockbox 2"}, jobs.Select(Function(j) j.Name).ToArray())
                For Each job In jobs
                    Using f As New Caliber.frmTaskAgentLockboxJob(agent, job.ScheduledJobId, Caliber.TaskAgentJobType.ProcessLockboxTransactions)
                        f.Show()
                        Dim bank = If(job.Name = "Lockbox 1", "First Community Bank", "Coastal Savings Bank")
                        Assert.Equal(bank, TaskAgentJobForms.Ctl(f, "lueBanks").Text)
                        Assert.Equal(bank, TaskAgentJobForms.Ctl(f, "lueBankServices").Text)
                    End Using
                Next
            End Sub)
    End Sub

    ' A lockbox job whose bank is switched from one with a stored login to one without keeps no login of the first bank.
    <Fact>
    Public Sub LockboxJob_SwitchedToABankWithoutALogin_KeepsNoLoginOfTheFirstBank()
        Dim er As String = ""
        TaskAgentJobForms.WithTaskAgent(mDB,
            Sub(agent, boxes)
                Dim login = agent.SaveCredential(New Caliber.TaskAgent.Models.ThirdPartyCredential With {.Username = "firstcommunity", .Password = "Secret1"})
                Assert.True(mDB.Data.ExecuteSQL("UPDATE Banks SET TaskAgentCredentialId = " & login.ThirdPartyCredentialId & " WHERE BankID = 1", er), er)
                Try
                    Using f As New Caliber.frmTaskAgentLockboxJob(agent, 0, Caliber.TaskAgentJobType.ProcessLockboxTransactions)
                        f.Show()
                        TaskAgentJobForms.Ctl(f, "txtName").Text = "Lockbox Coastal"
                        TaskAgentJobForms.Pick(f, "lueBanks", 1)
                        TaskAgentJobForms.Pick(f, "lueBanks", 2)
                        TaskAgentJobForms.Pick(f, "lueBankServices", 2)
                        Sta.Click(f, "btnSave")
                        Assert.Equal(DialogResult.OK, f.DialogResult)
                    End Using
                    Assert.Null(agent.GetScheduledJobs(0).Single().JobConfigurations(0).ThirdPartyCredentialId)
                Finally
                    mDB.Data.ExecuteSQL("UPDATE Banks SET TaskAgentCredentialId = 0 WHERE BankID = 1", er)
                End Try
            End Sub)
    End Sub
End Class

' What the task agent job tests share: the signed-in manager, the task agent stand-in at the address the task agent
' partner names, and a job form's controls.
Friend Module TaskAgentJobForms
    Friend Sub SignIn(db As LocalDatabase)
        Caliber.Globals.DT = db.Data
        Common_Objects.Globals.DT = db.Data
        SharedObjects.Globals.gUsr = New SharedObjects.Usr(1, AlmeVo.Enums.UserTypes.Employee, "manager", "Welcome1")
        Dim er As String = ""
        Assert.True(db.Data.Login(er), er)
        Caliber.Globals.gCore = New DataCore.Core(db.Data)
        Caliber.Globals.gMgmtCO = New Common_Objects.MgmtCo(SharedObjects.Globals.gUsr)
    End Sub

    ' Runs the body on a UI thread with the program's task agent client, against a stand-in of its own (no jobs yet). The
    ' message boxes that come up are closed, their captions noted in the list the body is handed.
    Friend Sub WithTaskAgent(db As LocalDatabase, body As Action(Of Caliber.TaskAgent.TaskAgentClient, List(Of String)))
        Dim free As New Net.Sockets.TcpListener(Net.IPAddress.Loopback, 0)
        free.Start()
        Dim url = "http://localhost:" & CType(free.LocalEndpoint, Net.IPEndPoint).Port & "/taskagent"
        free.Stop()
        Dim host As New TaskAgentStandIn.TaskAgentHost(url & "/")
        Try
            Dim partner = Common_Objects.CommonFunctions.GetIntegrationPartner(3, db.Data, Nothing)
            partner.BaseUrl = url
            Common_Objects.CommonFunctions.SaveIntegrationPartner(partner, db.Data)
            Sta.Run(Sub()
                        Dim boxes As New List(Of String)
                        Using closer As New Timer With {.Interval = 200, .Enabled = True}
                            AddHandler closer.Tick, Sub()
                                                        For Each box In Application.OpenForms.Cast(Of Form)().Where(Function(d) d.Modal).ToArray()
                                                            boxes.Add(box.Text)
                                                            box.Close()
                                                        Next
                                                    End Sub
                            body(New Caliber.TaskAgent.TaskAgentClient(url, partner.Token), boxes)
                        End Using
                    End Sub)
        Finally
            host.Stop()
        End Try
    End Sub

    Friend Function Ctl(f As Form, name As String) As Control
        Return f.Controls.Find(name, True).Single()
    End Function

    ' A user's pick in a lookup: the item of that value.
    Friend Sub Pick(f As Form, name As String, value As Object)
        DirectCast(Ctl(f, name), DevExpress.XtraEditors.LookUpEdit).EditValue = value
    End Sub
End Module
