Imports System.Reflection
Imports System.Windows.Forms
Imports Xunit

' Work-queue jobs (notes, messages and alerts, daily tasks) through the program's own forms and
' classes, on the local database, from the point behind the edition check.
Public Class WorkQueueJobTests
    Implements IClassFixture(Of LocalDatabase)

    Private ReadOnly mDB As LocalDatabase

    Public Sub New(db As LocalDatabase)
        mDB = db
        Caliber.Globals.DT = mDB.Data
        Common_Objects.Globals.DT = mDB.Data
        SharedObjects.Globals.gUsr = New SharedObjects.Usr(1, AlmeVo.Enums.UserTypes.Employee, "manager", "")
        ' The notes part keeps its own data object (a module of the part).
        GetType(Notes.frmNote).Assembly.GetType("Notes.Globals").GetProperty("DT").SetValue(Nothing, mDB.Data)
        GetType(Architectural.ARCProcessX).Assembly.GetType("Architectural.Globals").GetProperty("DT").SetValue(Nothing, mDB.Data)
    End Sub

    ' Notes (frmNote): a note saved on an account opens in the note form with its text and author.
    <Fact>
    Public Sub ASavedNote_OpensInTheNoteForm()
        Dim er As String = ""
        Dim n As New CommonClasses.Note(New CaliberData.ConnectionParameters(mDB.Data.ConnectionString, mDB.Data.URL, mDB.Data.ConnectionType, SharedObjects.Globals.gUsr))
        n.RefType = AlmeVo.Enums.ObjectTypes.UnitAccount
        n.RefID = 1
        n.Type = AlmeVo.Enums.NoteTypes.PrimaryContact
        n.NoteText = "Gate code changed"
        n.NoteDate = Now
        n.AuthorID = 1
        Assert.True(n.Save(er), er)
        Assert.True(n.NoteID > 0)
        Sta.Run(Sub()
                    Using f As New Notes.frmNote(n.NoteID, True, AlmeVo.Enums.NoteTypes.PrimaryContact, False, 0)
                        Dim loaded = CType(Member(f, "curNote"), CommonClasses.Note)
                        Assert.Equal(n.NoteID, loaded.NoteID)
                        Assert.Equal("Gate code changed", loaded.NoteText)
                        Assert.False(String.IsNullOrEmpty(loaded.Author))
                    End Using
                End Sub)
    End Sub

    ' Messages and alerts (frmSendMessage): a message sent to a user is among that user's new
    ' alerts, and no longer once handled.
    <Fact>
    Public Sub ASentMessage_IsANewAlertOfTheRecipient()
        Dim er As String = ""
        Sta.Run(Sub()
                    Using f As New Caliber.frmSendMessage()
                        Dim txt = CType(f.GetType().GetProperty("txtMessage", BindingFlags.NonPublic Or BindingFlags.Public Or BindingFlags.Instance).GetValue(f), Control)
                        txt.Text = "Pool is closed today"
                        f.GetType().GetField("mSendList", BindingFlags.NonPublic Or BindingFlags.Instance).SetValue(f, New List(Of SharedObjects.ComboObj) From {New SharedObjects.ComboObj(1, "manager")})
                        Dim args = New Object() {er}
                        Assert.True(CBool(f.GetType().GetMethod("SendMessage", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(f, args)), CStr(args(0)))
                    End Using
                End Sub)
        Dim ds As New DataSet
        Assert.True(mDB.Data.SelectFill("EXEC [GetNewUserAlerts] 1, '2000-01-01'", "A", ds, er), er)
        Dim row = ds.Tables("A").Rows.Cast(Of DataRow).Last(Function(r) CStr(r("AlertText")).EndsWith("Pool is closed today"))
        Dim alert As New Alerts.Alert(row)
        Assert.True(alert.AlertID > 0)
        Assert.True(mDB.Data.ExecuteSP("[SetAlertLinkHandled]", {AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.Integer, alert.AlertID, "@AlertID"), AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.Integer, 1, "@UserID")}, er), er)
        ds = New DataSet
        Assert.True(mDB.Data.SelectFill("EXEC [GetNewUserAlerts] 1, '2000-01-01'", "A", ds, er), er)
        Assert.DoesNotContain(ds.Tables("A").Rows.Cast(Of DataRow), Function(r) CInt(r("AlertID")) = alert.AlertID)
    End Sub

    ' Daily tasks (frmTaskViewer): a task saved for the user is listed by the user's task viewer.
    ' The tasks part opens its data from the saved connection settings, kept here in a folder of
    ' the test's own.
    <Fact>
    Public Sub ASavedTask_IsListedByTheTaskViewer()
        Dim er As String = ""
        Dim home As String = IO.Path.Combine(IO.Path.GetTempPath(), "workq-tests-" & Guid.NewGuid().ToString("N"))
        Dim oldHome As String = Environment.GetEnvironmentVariable("XDG_CONFIG_HOME")
        IO.Directory.CreateDirectory(home)
        Environment.SetEnvironmentVariable("XDG_CONFIG_HOME", home)
        Try
            Assert.True(New CaliberData.ConnectionSettings With {.ConnectionString = mDB.Data.ConnectionString,
                                                                 .ConnectionType = AlmeVo.Enums.ConnectionTypes.DirectOnly}.Save(er), er)
            TaskIsListed()
        Finally
            Environment.SetEnvironmentVariable("XDG_CONFIG_HOME", oldHome)
            IO.Directory.Delete(home, True)
        End Try
    End Sub

    Private Sub TaskIsListed()
        Dim er As String = ""
        Dim t As New Tasks.Task() With {.TaskName = "Call the roofer", .TaskDesc = "Quote for unit 2", .StartDate = Today,
                                       .AllDay = True, .ActiveDays = "1111111", .UntilCompleted = True,
                                       .TaskType = New Tasks.TaskType()}
        Assert.True(t.Save(er), er)
        Assert.True(t.TaskID > 0)
        Sta.Run(Sub()
                    Using f As New Tasks.frmTaskViewer(1, True, "Caliber", False)
                        Dim args = New Object() {"", False}
                        Assert.True(CBool(GetType(Tasks.frmTaskViewer).GetMethod("LoadTasks", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(f, args)), CStr(args(0)))
                        Dim list = CType(Member(f, "mTaskList"), List(Of Tasks.Task))
                        Assert.Contains(list, Function(x) x.TaskID = t.TaskID AndAlso x.TaskName = "Call the roofer")
                    End Using
                End Sub)
    End Sub

    ' Master architectural processes (frmProcesses): a saved process is listed by the form, and its
    ' saved stage comes back with the process's stages.
    <Fact>
    Public Sub ASavedArchitecturalProcess_IsListedWithItsStage()
        Dim er As String = ""
        Dim process As New Architectural.ARCProcessX("Fence requests")
        Assert.True(process.Save(er), er)
        Assert.True(process.ProcessID > 0)
        Dim stage As New Architectural.Stage(process.ProcessID) With {.Name = "Committee review", .Duration = 30}
        Assert.True(stage.Save(er), er)
        Sta.Run(Sub()
                    Using f As New Architectural.frmProcesses(0)
                        GetType(Architectural.frmProcesses).GetMethod("LoadProcesses", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(f, Nothing)
                        Dim list = CType(f.GetType().GetProperty("lstProcesses", BindingFlags.NonPublic Or BindingFlags.Public Or BindingFlags.Instance).GetValue(f), ControlsLib.TGListBox)
                        Dim listed = list.Items.Cast(Of SharedObjects.ComboObj).Single(Function(c) c.ID = process.ProcessID)
                        Dim loaded = CType(listed.Tag, Architectural.ARCProcessX)
                        Assert.Equal("Fence requests", loaded.Name)
                        loaded.LoadStages()
                        Assert.Contains(loaded.Stages, Function(x) x.Name = "Committee review" AndAlso x.Duration = 30)
                        ' Choosing it in the list makes it the process the form works on.
                        list.SelectedItem = listed
                        Assert.Same(loaded, Member(f, "curProcess"))
                    End Using
                End Sub)
    End Sub

    ' E-mail settings: an employee's saved setting of an e-mail type is the one the e-mail library
    ' sends with.
    <Fact>
    Public Sub ASavedEmailSetting_IsTheOneTheLibraryReads()
        Dim er As String = ""
        Dim cp As New CaliberData.ConnectionParameters(mDB.Data.ConnectionString, mDB.Data.URL, mDB.Data.ConnectionType, SharedObjects.Globals.gUsr)
        Dim setting As New EmailLibrary.Classes.EmailSetting(CInt(EmailLibrary.Email.EmailSettingTypes.Compliance), False, 1) With {
            .FromEmail = "compliance@willowcreek.test", .FromDisplayName = "Willow Creek Compliance"}
        Assert.True(setting.Save(cp, er), er)
        Dim isNew As Boolean = True
        Dim read = EmailLibrary.Email.GetEmailSetting(cp, EmailLibrary.Email.EmailSettingTypes.Compliance, False, 1, isNew, er)
        Assert.False(isNew)
        Assert.Equal("compliance@willowcreek.test", read.FromEmail)
    End Sub

End Class
