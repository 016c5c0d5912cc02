Imports System.Windows.Forms
Imports Xunit

' Advanced Automation > a job's Success Rate (its run history, frmTaskAgentJobHistory): the history of the job asked for.
Public Class TaskAgentJobHistoryTests
    Implements IClassFixture(Of LocalDatabase)

    Private ReadOnly mDB As LocalDatabase

    Public Sub New(db As LocalDatabase)
        mDB = db
        TaskAgentJobForms.SignIn(db)
    End Sub

    ' A saved job that has not run yet has no runs; a job that was never saved is missing, and the history says so.
    <Fact>
    Public Sub JobHistory_ListsTheSavedJobsRuns_AndAMissingJobIsMissing()
        TaskAgentJobForms.WithTaskAgent(mDB,
            Sub(agent, boxes)
                Using f As New Caliber.frmTaskAgentPaymentsJob(agent, 0, Caliber.TaskAgentJobType.ApplicationOfPaymentsJob)
                    f.Show()
                    Sta.Click(f, "btnSave")
                End Using
                Dim job = agent.GetScheduledJobs(0).Single()
                Using history As New Caliber.frmTaskAgentJobHistory(agent, job.ScheduledJobId)
                    history.Show()
                    Assert.Empty(boxes)
                    Assert.Empty(CType(DirectCast(TaskAgentJobForms.Ctl(history, "gcJobHistory"), DevExpress.XtraGrid.GridControl).DataSource, IList(Of Caliber.TaskAgent.Models.JobHistoryItem)))
                End Using
                Using history As New Caliber.frmTaskAgentJobHistory(agent, job.ScheduledJobId + 1)
                    history.Show()
                    Assert.Equal({"Error Loading Job History"}, boxes)
                End Using
            End Sub)
    End Sub
End Class
