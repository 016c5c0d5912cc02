Imports System.Reflection
Imports System.Windows.Forms
Imports DevExpress.XtraBars.Docking
Imports Xunit

' The dashboards' tool windows in their default layouts, the plat map, the
' owner account's end date and the account notes, through the program's own forms.
Public Class DashboardToolWindowTests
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
        Caliber.Globals.gDepositSettings = New Common_Objects.DepositSettings()
        ' No saved layouts: each dashboard restores the default one it ships.
        Dim dir = IO.Path.Combine(IO.Path.GetTempPath(), Guid.NewGuid().ToString("N"))
        IO.Directory.CreateDirectory(dir)
        Caliber.Globals.gUserSettingsPath = dir & IO.Path.DirectorySeparatorChar
    End Sub

    ' Message boxes are answered with their default button, the status windows close themselves.
    Private Shared Function AnswerBoxes() As Timer
        Dim t As New Timer With {.Interval = 200, .Enabled = True}
        AddHandler t.Tick, Sub() Array.ForEach(Application.OpenForms.Cast(Of Form)().Where(Function(f) f.Modal AndAlso f.AcceptButton IsNot Nothing).ToArray(), Sub(f) f.AcceptButton.PerformClick())
        Return t
    End Function

    ' Account dashboard of the second home, in its default layout: Accounting Summary and
    ' Contacts are loaded as the dashboard opens, View > Documents shows the Documents window, and
    ' Charts starts closed, as View > Account > Charts reads at start: one click opens it, the next closes it.
    <Fact>
    Public Sub AccountDashboard_LoadsAndShowsItsToolWindows()
        Sta.Run(Sub()
                    Caliber.Globals.fMain = New Caliber.frmMain()
                    Dim admin As New Caliber.ucAdmin()
                    GetType(Caliber.frmMain).GetProperty("mAdmin", Any).SetValue(Caliber.Globals.fMain, admin)
                    Caliber.Globals.gCore.SetCurrentDataHierarchyObjects(New Common_Objects.Client(mDB.Data.ConnectionString, mDB.Data.URL, mDB.Data.ConnectionType, 1) With {.ClientID = 1})
                    Caliber.Globals.gCore.CurrentUnit = New Common_Objects.Unit(2)
                    Caliber.Globals.gCore.CurrentUnitAccount = Common_Objects.CommonFunctions.LoadUnitAccount(2)
                    Using host As New Form With {.Width = 1280, .Height = 800}, dashboard As New Caliber.ucAcct With {.Dock = DockStyle.Fill},
                          closer As New Timer With {.Interval = 300, .Enabled = True}
                        AddHandler closer.Tick, Sub() Array.ForEach(Application.OpenForms.Cast(Of Form)().Where(Function(f) f.Modal OrElse TypeOf f Is Common_Objects.frmStatus).ToArray(), Sub(f) f.Close())
                        admin.uAcct = dashboard
                        host.Controls.Add(dashboard)
                        host.Show()
                        ' The dashboard's loaders load a tool window only where this answers True.
                        Dim loads = Function(title As String) CBool(dashboard.GetType().GetMethod("CheckToolboxVisible", Any).Invoke(dashboard, {title}))
                        Assert.True(loads("Accounting Summary"))
                        Assert.True(loads("Contacts"))
                        dashboard.ToggleToolbox1("Documents", True)
                        Assert.Equal(DockVisibility.Visible, dashboard.Controls.OfType(Of DockPanel)().Single(Function(p) p.Text = "Documents").Visibility)
                        Dim charts = dashboard.Controls.OfType(Of DockPanel)().Single(Function(p) p.Text = "Charts")
                        Dim chartsItem = CType(Member(Caliber.Globals.fMain, "ChartsAccountToolStripMenuItem"), DevExpress.XtraBars.BarItem)
                        Assert.Equal(DockVisibility.AutoHide, charts.Visibility)
                        chartsItem.PerformClick()
                        Assert.Equal(DockVisibility.Visible, charts.Visibility)
                        chartsItem.PerformClick()
                        Assert.Equal(DockVisibility.AutoHide, charts.Visibility)
                        Sta.WaitForToolWindowWorkers(dashboard)
                    End Using
                End Sub)
    End Sub

    ' Plat Map: a plat saved here (Mono writes the JPEG with 0 dpi) shows in the tool window.
    <Fact>
    Public Sub PlatMap_ShowsAPlatSavedHere()
        Sta.Run(Sub()
                    Dim group As New Common_Objects.Group(1)
                    Caliber.Globals.gCore.SetCurrentGroup(group)
                    Dim er As String = ""
                    ' As the plat mapper's Save hands it (the group keeps the image).
                    Assert.True(group.UploadPlatImage(New Drawing.Bitmap(120, 80), er), er)
                    Using f As New Caliber.frmDXPlatMap()
                        f.LoadForm()
                        Assert.NotNull(CType(Member(f, "pbPlat"), PictureBox).Image)
                    End Using
                End Sub)
    End Sub

    ' Owner Account Entry's End Date: after a message box over the form, an unticked
    ' end date stays unticked and blank.
    <Fact>
    Public Sub EndDate_StaysUntickedAfterAMessageBox()
        Sta.Run(Sub()
                    Using host As New Form(), picker As New ControlsLib.BMDatePickerDOB With {.ShowCheckBox = True}, answer = AnswerBoxes()
                        host.Controls.Add(picker)
                        host.Show()
                        picker.Checked = False
                        MessageBox.Show(host, "The specified account number is in use by another system account.")
                        Assert.False(picker.Checked)
                        Assert.Equal(New Date(1900, 1, 1), picker.Value)
                    End Using
                End Sub)
    End Sub

    ' Account notes: a note shows its author after a reload, and a deleted note leaves
    ' the list at once.
    <Fact>
    Public Sub AccountNotes_ShowTheAuthorAndLoseADeletedNote()
        Sta.Run(Sub()
                    Caliber.Globals.gCore.CurrentUnit = New Common_Objects.Unit(1)
                    Caliber.Globals.gCore.CurrentUnitAccount = Common_Objects.CommonFunctions.LoadUnitAccount(1)
                    Dim cp As New CaliberData.ConnectionParameters(mDB.Data.ConnectionString, mDB.Data.URL, mDB.Data.ConnectionType, SharedObjects.Globals.gUsr)
                    Dim er As String = ""
                    Dim note As New CommonClasses.Note(cp) With {.RefType = AlmeVo.Enums.ObjectTypes.UnitAccount, .RefID = 1, .NoteText = "Gate code changed",
                        .NoteDate = Now, .AuthorID = 1, .Type = AlmeVo.Enums.NoteTypes.UnitAccount}
                    Assert.True(note.Save(er, 1), er)
                    Using f As New Caliber.frmAccountNotes(), answer = AnswerBoxes()
                        f.LoadForm(True, False)
                        Dim grid = CType(Member(f, "dgNotes"), ControlsLib.DJDataGridView)
                        Dim row = grid.AllRows.Single(Function(r) CType(r.Tag, CommonClasses.Note).NoteID = note.NoteID)
                        Assert.Equal("Maria Lopez", CStr(grid.GetCellValue(row, 3)))
                        grid.SelectRow(row)
                        Click(f, "bbiDeleteNOte")
                        Assert.DoesNotContain(grid.AllRows, Function(r) CType(r.Tag, CommonClasses.Note).NoteID = note.NoteID)
                    End Using
                End Sub)
    End Sub

    ' Notes window of an account (frmNotesHolder's notes of home 1): the note types left unchecked
    ' stay unchecked as the notes load, and so does one the user unchecks.
    <Fact>
    Public Sub AccountNotes_KeepTheNoteTypesTheUserLeftUnchecked()
        Sta.Run(Sub()
                    Caliber.Globals.gCore.CurrentUnit = New Common_Objects.Unit(1)
                    Caliber.Globals.gCore.CurrentUnitAccount = Common_Objects.CommonFunctions.LoadUnitAccount(1)
                    Using notes As New Caliber.ucAccountNotes()
                        notes.LoadForm(False)
                        notes.ShowUnitNotesToolStripMenuItem.PerformClick()
                        Assert.False(notes.ShowUnitNotesToolStripMenuItem.Checked)
                        Assert.False(notes.ShowViolationNotesToolStripMenuItem.Checked)
                    End Using
                End Sub)
    End Sub
End Class
