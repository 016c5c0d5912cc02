Imports System.Reflection
Imports System.Windows.Forms
Imports Xunit

' Jobs that stopped under Mono or on a join the program lacked: the daily task planner and
' the master AP workflow, through their own forms, behind the edition check.
Public Class TaskPlannerAndWorkflowTests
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
    End Sub

    ' Daily tasks (frmTaskViewer): the planner draws and lists the user's two tasks of the day, and a
    ' status that completes, chosen from its task menu, completes the selected one alone.
    <Fact>
    Public Sub TaskPlanner_ShowsTwoTasksAndCompletesOne()
        Dim er As String = ""
        Dim home As String = IO.Path.Combine(IO.Path.GetTempPath(), "taskplanner-" & Guid.NewGuid().ToString("N"))
        Dim oldHome As String = Environment.GetEnvironmentVariable("XDG_CONFIG_HOME")
        IO.Directory.CreateDirectory(home)
        Environment.SetEnvironmentVariable("XDG_CONFIG_HOME", home)
        Try
            Assert.True(New CaliberData.ConnectionSettings With {.ConnectionString = mDB.Data.ConnectionString,
                                                                 .ConnectionType = AlmeVo.Enums.ConnectionTypes.DirectOnly}.Save(er), er)
            Dim done As New Tasks.TaskStatus(0, "Done") With {.IsCompleting = True}
            Assert.True(done.Save(er), er)
            For Each name In {"Call the roofer", "Order pool chlorine"}
                Dim t As New Tasks.Task() With {.TaskName = name, .StartDate = Today, .AllDay = True, .ActiveDays = "1111111",
                                               .UntilCompleted = True, .TaskType = New Tasks.TaskType()}
                Assert.True(t.Save(er), er)
            Next
            Sta.Run(Sub()
                        Using f As New Tasks.frmTaskViewer(1, True, "Caliber", False)
                            Dim args = New Object() {""}
                            Assert.True(CBool(Invoke(f, "LoadForm", args)), CStr(args(0)))
                            Dim list = Field(Of List(Of Tasks.Task))(f, "mTaskList")
                            Assert.Equal({"Call the roofer", "Order pool chlorine"}, list.Select(Function(x) x.TaskName).ToArray())
                            list(0).IsSelected = True
                            Dim menu = Field(Of ToolStripMenuItem)(f, "cmTaskListStatus")
                            menu.DropDownItems.Cast(Of ToolStripItem).Single(Function(i) i.Text = "Done").PerformClick()
                            list = Field(Of List(Of Tasks.Task))(f, "mTaskList")
                            Assert.Equal({True, False}, list.Select(Function(x) x.Status IsNot Nothing AndAlso x.Status.IsCompleting).ToArray())
                        End Using
                    End Sub)
        Finally
            Environment.SetEnvironmentVariable("XDG_CONFIG_HOME", oldHome)
            IO.Directory.Delete(home, True)
        End Try
    End Sub

    ' Master AP workflow: a new process named and given a second stage in its editor (Add Stage) is
    ' saved by the master form with both stages, and read back by its load.
    <Fact>
    Public Sub APWorkflow_AProcessSavedWithTwoStagesIsReadBack()
        Dim name As String = "Two-step " & Guid.NewGuid().ToString("N").Substring(0, 6)
        Sta.Run(Sub()
                    Using m As New APForms.Forms.frmAPWorkFlowMaster(mDB.Data.ConnectionString, mDB.Data.URL, CInt(mDB.Data.ConnectionType), 1, "manager", "Welcome1", "Maria Lopez"),
                          ed As New APForms.Forms.frmAPEditWFProcess(New APEmptyClasses.Functions.CreateEmptyClass().GetEmptyProcess(), 1)
                        m.Show()
                        ed.Show()
                        Dim uc = Field(Of APForms.UserControls.ucAPEditWFProcess)(ed, "ucEditor")
                        Field(Of Control)(uc, "txtProcessName").Text = name
                        Click(uc, "btnAddStage")
                        uc.APWFProcess.Stages(1).StageName = "Board approval" ' typed into the new stage's cell
                        Field(Of Button)(ed, "btnOK").PerformClick()
                        Assert.Equal(DialogResult.OK, ed.DialogResult)
                        Invoke(m, "SaveEditProcess", ed.Process)
                        Assert.True(ed.Process.ProcessID > 0)
                        Dim back = New APEmptyClasses.Functions.CreateEmptyClass().GetEmptyProcess()
                        back.ProcessID = ed.Process.ProcessID
                        back.Stages.Clear()
                        Invoke(m, "LoadStagesForProcess", back, New APEmptyClasses.Functions.CreateEmptyClass().GetEmptyErrorHelper())
                        Assert.Equal({"New Stage", "Board approval"}, back.Stages.Select(Function(st) st.StageName).ToArray())
                    End Using
                End Sub)
    End Sub

    ' Task agent login (Tools, Task Agent Configuration): the user name and password typed are saved as the task
    ' agent partner's credentials, which keeps its name and address.
    <Fact>
    Public Sub TaskAgentLogin_SavesTheTypedCredentials()
        Sta.Run(Sub()
                    Using f As New Caliber.frmTaskAgentLogin(3), closer As New Timer With {.Interval = 200, .Enabled = True}
                        AddHandler closer.Tick, Sub() Array.ForEach(Application.OpenForms.Cast(Of Form)().Where(Function(d) d.Modal).ToArray(), Sub(d) d.Close())
                        f.Show()
                        Field(Of Control)(f, "txtUsername").Text = "agent.maria"
                        Field(Of Control)(f, "txtPassword").Text = "Rooftop-7"
                        Click(f, "btnSave")
                    End Using
                End Sub)
        Dim p = Common_Objects.CommonFunctions.GetIntegrationPartner(3, mDB.Data, Nothing)
        Assert.Equal("Task Agent|http://localhost:5093/taskagent|agent.maria|Rooftop-7", p.CompanyName & "|" & p.BaseUrl & "|" & p.ClientId & "|" & p.ClientSecret)
    End Sub

    ' E-mail drop onto a note's documents (ucDXDocuments): the dropped file is saved with the note as a document
    ' that holds its content.
    <Fact>
    Public Sub EmailDroppedOnANotesDocuments_IsSavedWithItsContent()
        Dim file As String = IO.Path.Combine(IO.Path.GetTempPath(), "taskplanner-" & Guid.NewGuid().ToString("N").Substring(0, 6) & ".eml")
        IO.File.WriteAllText(file, "Subject: Gate" & vbCrLf & vbCrLf & "The gate is broken.")
        Dim docs As New List(Of CommonClasses.Document), er As String = ""
        Sta.Run(Sub()
                    Using host As New Form(), uc As New CaliberDocuments.ucDXDocuments()
                        host.Controls.Add(uc)
                        host.Show()
                        uc.LoadControl(docs, 1, AlmeVo.Enums.ObjectTypes.Note, 0, False, AlmeVo.Enums.NoteTypes.Violation, SharedObjects.Globals.gUsr)
                        ' The file is dropped once the list has loaded (its worker empties the list first).
                        Do While Field(Of System.ComponentModel.BackgroundWorker)(uc, "_bwLoad").IsBusy : Application.DoEvents() : Loop
                        Dim data As New DataObject(DataFormats.FileDrop, New String() {file})
                        Invoke(uc, "gcMain_DragDrop", Nothing, New DragEventArgs(data, 0, 0, 0, DragDropEffects.Copy, DragDropEffects.Copy))
                    End Using
                End Sub)
        Dim doc = docs.Single()
        doc.ItemID = 1
        Assert.True(doc.Save(New CaliberData.ConnectionParameters(mDB.Data.ConnectionString, mDB.Data.URL, mDB.Data.ConnectionType, SharedObjects.Globals.gUsr), er), er)
        Dim n = CInt(mDB.Read("SELECT length(DocBlob) FROM Documents WHERE DocumentID = ?", doc.ID).Rows(0)(0))
        Assert.Equal(IO.File.ReadAllBytes(file).Length, n)
    End Sub
End Class
