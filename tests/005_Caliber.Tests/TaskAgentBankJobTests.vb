' Checks four bank job kinds as Theory cases, each naming its form, job kind, bank ID and expected
' bank name. The form is opened as a new job, filled in with a name, the bank's provider and
' template, transfer login boxes where present and an output type if one exists, then saved. The
' task agent must then hold a single job of that kind. Reopening that job must show the bank's
' name in both bank lookups, with no message raised.
Imports System.Windows.Forms
Imports Xunit

' Advanced Automation's bank jobs besides the lockbox (positive pay file, auto-rec, chargebacks, validation file): a job
' made through its form, on a bank the task agent serves for that kind of job, is saved and opens again with its bank.
Public Class TaskAgentBankJobTests
    Implements IClassFixture(Of LocalDatabase)

    Private ReadOnly mDB As LocalDatabase

    Public Sub New(db As LocalDatabase)
        mDB = db
        TaskAgentJobForms.SignIn(db)
    End Sub

    <Theory>
    <InlineData(GetType(Caliber.frmTaskAgentPositivePayFileJob), Caliber.TaskAgentJobType.GeneratePositivePayFileJob, 1, "First Community Bank")>
    <InlineData(GetType(Caliber.frmTaskAgentAutoRecJob), Caliber.TaskAgentJobType.AutoRecJob, 1, "First Community Bank")>
    <InlineData(GetType(Caliber.frmTaskAgentChargebacksJob), Caliber.TaskAgentJobType.ChargeBacksJob, 2, "Coastal Savings Bank")>
    <InlineData(GetType(Caliber.frmTaskAgentValidationFileJob), Caliber.TaskAgentJobType.GenerateValidationFileJob, 1, "First Community Bank")>
    Public Sub BankJob_IsSavedOnTheTaskAgentsBank_AndOpensAgainWithIt(form As Type, kind As Caliber.TaskAgentJobType, bank As Integer, bankName As String)
        TaskAgentJobForms.WithTaskAgent(mDB,
            Sub(agent, boxes)
                ' Arguments reach the form's constructor as agent, job ID and kind; job ID 0 opens
                ' an empty new job.
                Using f = CType(Activator.CreateInstance(form, agent, 0, kind), Form)
                    f.Show()
                    TaskAgentJobForms.Ctl(f, "txtName").Text = "Nightly " & bankName
                    TaskAgentJobForms.Pick(f, "lueBankProviders", bank)
                    TaskAgentJobForms.Pick(f, "lueBankTemplates", bank)
                    ' The file jobs' transfer: the bank's server and login.
                    For Each box In {"txtHostName:sftp.bank.example", "txtUsername:willowcreek", "txtPassword:Secret1"}.Select(Function(s) s.Split(":"c))
                        ' Find searches nested controls, so a form without one of these boxes
                        ' simply skips it.
                        For Each c In f.Controls.Find(box(0), True)
                            c.Text = box(1)
                        Next
                    Next
                    ' Only some of these forms have an output type, so it is picked only where the
                    ' lookup exists.
                    If f.Controls.Find("lueOutputType", True).Any() Then TaskAgentJobForms.Pick(f, "lueOutputType", 1)
                    Sta.Click(f, "btnSave")
                    Assert.Equal(DialogResult.OK, f.DialogResult)
                End Using
                ' Single fails if the save stored no job or more than one.
                Dim job = agent.GetScheduledJobs(0).Single()
                Assert.Equal(kind.ToString(), job.JobType)
                Using f = CType(Activator.CreateInstance(form, agent, job.ScheduledJobId, kind), Form)
                    f.Show()
                    Assert.Equal(bankName, TaskAgentJobForms.Ctl(f, "lueBankProviders").Text)
                    Assert.Equal(bankName, TaskAgentJobForms.Ctl(f, "lueBankTemplates").Text)
                    Assert.Empty(boxes)
                End Using
            End Sub)
    End Sub
End Class
