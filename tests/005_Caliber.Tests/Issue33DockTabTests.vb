Imports System.Reflection
Imports System.Windows.Forms
Imports DevExpress.XtraBars.Docking
Imports Xunit

' The account dashboard's auto-hidden tool windows (issue 33, point 9): Notes, put on the
' dashboard's edge strip, slides out when the user moves onto its tab and clicks it.
Public Class Issue33DockTabTests
    Implements IClassFixture(Of LocalDatabase)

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
    End Sub

    <Fact>
    Public Sub TheNotesTab_ShowsTheNotesPanel_WhenClicked()
        Sta.Run(Sub()
                    Caliber.Globals.fMain = New Caliber.frmMain()
                    ' The main window's dashboard host, as after the login: the dashboard's load sets its tool window menu items, whose handlers reach it.
                    GetType(Caliber.frmMain).GetProperty("mAdmin", BindingFlags.NonPublic Or BindingFlags.Instance).SetValue(Caliber.Globals.fMain, New Caliber.ucAdmin())
                    Caliber.Globals.gCore.SetCurrentDataHierarchyObjects(New Common_Objects.Client(mDB.Data.ConnectionString, mDB.Data.URL, mDB.Data.ConnectionType, 1) With {.ClientID = 1})
                    Caliber.Globals.gCore.CurrentUnitAccount = Common_Objects.CommonFunctions.LoadUnitAccount(2)
                    Using host As New Form With {.Width = 1280, .Height = 800}, dashboard As New Caliber.ucAcct With {.Dock = DockStyle.Fill},
                          closer As New Timer With {.Interval = 300, .Enabled = True}
                        AddHandler closer.Tick, Sub() Array.ForEach(Application.OpenForms.Cast(Of Form)().Where(Function(f) f.Modal OrElse TypeOf f Is Common_Objects.frmStatus).ToArray(), Sub(f) f.Close())
                        host.Controls.Add(dashboard)
                        host.Show()
                        dashboard.ToggleToolbox1("Notes", False)
                        Dim notes = dashboard.Controls.OfType(Of DockPanel)().Single(Function(p) p.Text = "Notes")
                        Dim tab = dashboard.Controls.OfType(Of AutoHideContainer)().SelectMany(Function(c) c.Controls.OfType(Of Button)()).Single(Function(b) b.Text = "Notes")
                        ' The pointer comes onto the tab, then clicks it.
                        GetType(Control).GetMethod("OnMouseEnter", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(tab, {EventArgs.Empty})
                        tab.PerformClick()
                        Application.DoEvents()
                        Assert.True(notes.Visible AndAlso notes.Height > 100)
                        Assert.True(notes.Controls.OfType(Of ControlContainer)().Single().Controls.OfType(Of Caliber.frmAccountNotes)().Single().Visible)
                        tab.PerformClick()
                        Assert.False(notes.Visible)
                        Sta.WaitForToolWindowWorkers(dashboard)
                    End Using
                End Sub)
    End Sub
End Class
