Imports System.Windows.Forms
Imports Xunit

' Advanced Automation: a weekly task's day, as its job form writes it and the task list shows its next run.
Public Class WeeklyTaskScheduleTests
    Implements IClassFixture(Of LocalDatabase)

    Private ReadOnly mDB As LocalDatabase

    Public Sub New(db As LocalDatabase)
        mDB = db
        TaskAgentJobForms.SignIn(db)
    End Sub

    ' A task set to run weekly on Friday (at noon, a Friday in any time zone) has its next run on a Friday.
    <Fact>
    Public Sub WeeklyFridayTask_RunsNextOnAFriday()
        TaskAgentJobForms.WithTaskAgent(mDB,
            Sub(agent, boxes)
                Using f As New Caliber.frmTaskAgentPaymentsJob(agent, 0, Caliber.TaskAgentJobType.ApplicationOfPaymentsJob)
                    f.Show()
                    TaskAgentJobForms.Pick(f, "cboIntervalTypes", Caliber.TaskAgent.Models.TaskIntervals.Weekly)
                    DirectCast(TaskAgentJobForms.Ctl(f, "timeEditSchedule"), DevExpress.XtraEditors.BaseEdit).EditValue = Date.Today.AddHours(12)
                    TaskAgentJobForms.Pick(f, "lueDaysOfWeek", CInt(DayOfWeek.Friday))
                    Assert.Equal("Friday", TaskAgentJobForms.Ctl(f, "lueDaysOfWeek").Text)
                    Sta.Click(f, "btnSave")
                    Assert.Equal(DialogResult.OK, f.DialogResult)
                End Using
                Using jobs As New Telmevia.frmTaskAgentJobs(3)
                    jobs.Show()
                    Dim view = CType(DirectCast(TaskAgentJobForms.Ctl(jobs, "JobsGridControl"), DevExpress.XtraGrid.GridControl).MainView, DevExpress.XtraGrid.Views.Grid.GridView)
                    Dim nextRun = view.GetRowCellDisplayText(0, "NextScheduledRunText")
                    Assert.Equal(DayOfWeek.Friday, Date.Parse(nextRun.Substring(0, nextRun.IndexOf(" ("))).DayOfWeek)
                End Using
            End Sub)
    End Sub
End Class
