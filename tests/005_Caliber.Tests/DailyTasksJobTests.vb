Imports System.Drawing
Imports System.Windows.Forms
Imports Xunit

' Daily tasks (frmTaskViewer, frmAlterTask) on the sample book: a task two employees share, a
' completed task edited again, two timed tasks that start together, and a series changed from one
' of its days. The tasks part opens its data from the saved connection settings, kept here in a
' folder of the test's own.
Public Class DailyTasksJobTests
    Implements IClassFixture(Of LocalDatabase)

    Private ReadOnly mDB As LocalDatabase
    Private ReadOnly mGraceID As Integer

    Public Sub New(db As LocalDatabase)
        mDB = db
        Caliber.Globals.DT = mDB.Data
        Common_Objects.Globals.DT = mDB.Data
        SignIn("manager")
        mGraceID = CInt(mDB.Read("SELECT EmployeeID FROM Employees WHERE Email = ?", "grace.hill@example.com").Rows(0)(0))
    End Sub

    ' A task shared with a colleague: the user marks it Completed from its task menu, and the
    ' colleague's task list still shows it.
    <Fact>
    Public Sub SharedTask_MarkedCompleted_StaysInTheColleaguesList()
        WithSettings(Sub()
                         Dim t = SavedTask("Replace the gate code", Today, Nothing, True)
                         Share(t, mGraceID)
                         Sta.Run(Sub()
                                     Using f As New Tasks.frmTaskViewer(1, True, "Caliber", False)
                                         LoadViewer(f)
                                         SetStatus(f, t.TaskID, "Completed")
                                     End Using
                                     Using f As New Tasks.frmTaskViewer(mGraceID, False, "Caliber", False)
                                         LoadViewer(f)
                                         Assert.Contains(Field(Of List(Of Tasks.Task))(f, "mTaskList"), Function(x) x.TaskID = t.TaskID)
                                     End Using
                                 End Sub)
                     End Sub)
    End Sub

    ' A shared task that Grace Hill completed, edited again by the manager (Edit Task, a new body,
    ' Save): it stays completed, by Grace Hill.
    <Fact>
    Public Sub CompletedTask_EditedAgain_KeepsWhoCompletedIt()
        WithSettings(Sub()
                         Dim t = SavedTask("Order pool chlorine", Today, Nothing, True)
                         Share(t, mGraceID)
                         Try
                             SignIn("ghill")
                             Sta.Run(Sub()
                                         Using f As New Tasks.frmTaskViewer(mGraceID, False, "Caliber", False)
                                             LoadViewer(f)
                                             SetStatus(f, t.TaskID, "Completed")
                                         End Using
                                     End Sub)
                         Finally
                             SignIn("manager")
                         End Try
                         Sta.Run(Sub()
                                     Using f As New Tasks.frmTaskViewer(1, True, "Caliber", False),
                                           editor As New Timer With {.Interval = 200}
                                         LoadViewer(f)
                                         Field(Of List(Of Tasks.Task))(f, "mTaskList").Single(Function(x) x.TaskID = t.TaskID).IsSelected = True
                                         ' The editor's body is typed and saved once; any other dialog is closed.
                                         Dim saved As Boolean = False
                                         AddHandler editor.Tick, Sub()
                                                                     For Each d In Application.OpenForms.Cast(Of Form)().Where(Function(x) x.Visible AndAlso x.Modal).ToArray()
                                                                         If TypeOf d Is Tasks.frmAlterTask AndAlso Not saved Then
                                                                             saved = True
                                                                             Field(Of Control)(d, "txtBody").Text = "Two buckets"
                                                                             Click(d, "btnSave")
                                                                         Else
                                                                             d.Close()
                                                                         End If
                                                                     Next
                                                                 End Sub
                                         editor.Start()
                                         Click(f, "tsbEditTask")
                                     End Using
                                 End Sub)
                         Dim row = mDB.Read("SELECT TaskDesc, IsCompleted, CompletedBy FROM Tasks WHERE TaskID = ?", t.TaskID).Rows(0)
                         Assert.Equal(New Object() {"Two buckets", True, mGraceID}, {row("TaskDesc"), row("IsCompleted"), CInt(row("CompletedBy"))})
                     End Sub)
    End Sub

    ' Two timed tasks that start together on the timed grid: the taller (an hour) takes the first
    ' place, on the left, whether its end holds only a time, as the task editor saves a new task, or
    ' the day too, as it saves an edited one.
    <Theory>
    <InlineData(False, 10)>
    <InlineData(True, 14)>
    Public Sub TimedGrid_PlacesTheTallerOfTwoTasksStartingTogetherFirst(endHoldsTheDay As Boolean, hour As Integer)
        WithSettings(Sub()
                         Dim endDay As Date = If(endHoldsTheDay, Today, #1/1/2000#)
                         Dim tall = SavedTask("Board meeting", Today.AddHours(hour), endDay.AddHours(hour + 1), False)
                         Dim quick = SavedTask("Pool check", Today.AddHours(hour), endDay.AddHours(hour + 0.25), False)
                         Sta.Run(Sub()
                                     Using f As New Tasks.frmTaskViewer(1, True, "Caliber", False),
                                           page As New Bitmap(400, 4900), g = Graphics.FromImage(page)
                                         LoadViewer(f)
                                         Dim panel = Field(Of Control)(f, "pnlTasks")
                                         Invoke(f, "pnlTasks_Paint", panel, New PaintEventArgs(g, New Rectangle(0, 0, 400, 4900)))
                                         Dim list = Field(Of List(Of Tasks.Task))(f, "mTaskList")
                                         Dim x = Function(id As Integer) list.Single(Function(c) c.TaskID = id).Rec.X
                                         Assert.True(x(tall.TaskID) < x(quick.TaskID), "Board meeting at " & x(tall.TaskID) & ", Pool check at " & x(quick.TaskID))
                                     End Using
                                 End Sub)
                     End Sub)
    End Sub

    ' A monthly series edited from one of its days (Edit Task on the day's task): Quarterly and the
    ' Last Day chosen are what the series keeps.
    <Fact>
    Public Sub SeriesEditedFromOneOfItsDays_KeepsTheDayChosen()
        WithSettings(Sub()
                         Dim er As String = ""
                         Dim series As New Tasks.Task() With {.TaskName = "Reserve study", .StartDate = Today, .AllDay = True, .IsRecurring = True,
                                                             .Frequency = Tasks.Enums.Frequency.Monthly, .DaySelection = Tasks.Enums.DaySelection.Today,
                                                             .NextDisplayDate = Today.AddMonths(1), .TaskType = SavedType()}
                         Assert.True(series.Save(er), er)
                         Dim day = SavedTask("Reserve study", Today, Nothing, True)
                         day.TemplateTaskID = series.TaskID
                         Assert.True(day.Save(er), er)
                         Sta.Run(Sub()
                                     Using f As New Tasks.frmAlterTask(day, 1, "Caliber", False, Today, Nothing)
                                         f.Show()
                                         Field(Of DevExpress.XtraEditors.CheckEdit)(f, "rdoQuarterly").Checked = True
                                         Field(Of DevExpress.XtraEditors.CheckEdit)(f, "rdoLastDay").Checked = True
                                         Click(f, "btnSave")
                                         Assert.Equal(DialogResult.OK, f.DialogResult)
                                         Assert.True(f.Task.Save(er), er)
                                     End Using
                                 End Sub)
                         Dim row = mDB.Read("SELECT Frequency, DaySelection FROM Tasks WHERE TaskID = ?", series.TaskID).Rows(0)
                         Assert.Equal({CInt(Tasks.Enums.Frequency.Quarterly), CInt(Tasks.Enums.DaySelection.LastDay)}, {CInt(row("Frequency")), CInt(row("DaySelection"))})
                     End Sub)
    End Sub

    Private Sub SignIn(user As String)
        SharedObjects.Globals.gUsr = New SharedObjects.Usr(0, AlmeVo.Enums.UserTypes.Employee, user, "Welcome1")
        Dim er As String = ""
        Assert.True(mDB.Data.Login(er), er)
    End Sub

    Private Sub WithSettings(body As Action)
        Dim er As String = ""
        Dim home As String = IO.Path.Combine(IO.Path.GetTempPath(), "dailytasks-" & Guid.NewGuid().ToString("N"))
        Dim oldHome As String = Environment.GetEnvironmentVariable("XDG_CONFIG_HOME")
        IO.Directory.CreateDirectory(home)
        Environment.SetEnvironmentVariable("XDG_CONFIG_HOME", home)
        Try
            Assert.True(New CaliberData.ConnectionSettings With {.ConnectionString = mDB.Data.ConnectionString,
                                                                 .ConnectionType = AlmeVo.Enums.ConnectionTypes.DirectOnly}.Save(er), er)
            body()
        Finally
            Environment.SetEnvironmentVariable("XDG_CONFIG_HOME", oldHome)
            IO.Directory.Delete(home, True)
        End Try
    End Sub

    Private mType As Tasks.TaskType

    ' The category the task editor needs a task to have (Edit Task Types, Add).
    Private Function SavedType() As Tasks.TaskType
        If mType Is Nothing Then
            Dim er As String = ""
            mType = New Tasks.TaskType() With {.TypeName = "Maintenance"}
            Assert.True(mType.Save(er), er)
        End If
        Return mType
    End Function

    ' A task as the task editor saves it; with no end, an all-day task.
    Private Function SavedTask(name As String, start As Date, [end] As Date?, allDay As Boolean) As Tasks.Task
        Dim er As String = ""
        Dim t As New Tasks.Task() With {.TaskName = name, .StartDate = start, .AllDay = allDay, .TaskType = SavedType()}
        If [end].HasValue Then t.EndDate = [end].Value
        Assert.True(t.Save(er), er)
        Return t
    End Function

    ' The employee is linked to the task, as each save links the employees it shows the task to.
    Private Sub Share(t As Tasks.Task, employeeID As Integer)
        Dim er As String = ""
        Assert.True(mDB.Data.ExecuteSQL("EXEC [CreateTaskEmployeeLink] " & t.TaskID & ", " & employeeID, er), er)
    End Sub

    Private Shared Sub LoadViewer(f As Tasks.frmTaskViewer)
        Dim args = New Object() {""}
        Assert.True(CBool(Invoke(f, "LoadForm", args)), CStr(args(0)))
    End Sub

    ' The status chosen from the task menu for the task, selected alone.
    Private Shared Sub SetStatus(f As Tasks.frmTaskViewer, taskID As Integer, status As String)
        For Each x In Field(Of List(Of Tasks.Task))(f, "mTaskList")
            x.IsSelected = x.TaskID = taskID
        Next
        Dim menu = Field(Of ToolStripMenuItem)(f, "cmTaskListStatus")
        menu.DropDownItems.Cast(Of ToolStripItem).Single(Function(i) i.Text = status).PerformClick()
    End Sub
End Class
