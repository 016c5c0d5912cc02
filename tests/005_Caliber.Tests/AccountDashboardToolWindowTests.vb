' Wires the shared database fixture into each global the account dashboard reads, logs in, and
' gives each test instance its own empty user-settings folder. The test then builds the main
' window with an admin control, selects client 1, unit 1 and that unit's account, and hosts the
' dashboard in a shown form on an STA thread. A timer closes modal and status windows so no dialog
' blocks the test, and reflection reaches members the test cannot call directly.
Imports System.Reflection
Imports System.Windows.Forms
Imports DevExpress.XtraBars.Docking
Imports Xunit

' The account dashboard's tool windows in its default layout: Notes is shown, so its loader (which
' skips auto-hidden windows) loads it as the dashboard opens, and two windows opened from View on the
' bottom edge each get their own room.
Public Class AccountDashboardToolWindowTests
    Implements IClassFixture(Of LocalDatabase)

    ''' <summary>
    ''' Lets GetProperty and GetMethod find instance members whether they are public or private.
    ''' </summary>
    Private Const Any As BindingFlags = BindingFlags.NonPublic Or BindingFlags.Public Or BindingFlags.Instance
    Private ReadOnly mDB As LocalDatabase

    Public Sub New(db As LocalDatabase)
        mDB = db
        Caliber.Globals.DT = mDB.Data
        Common_Objects.Globals.DT = mDB.Data
        SharedObjects.Globals.gUsr = New SharedObjects.Usr(0, AlmeVo.Enums.UserTypes.Employee, "manager", "Welcome1")
        Dim er As String = ""
        ' A failed login stops the test here, with the error text as the message.
        Assert.True(mDB.Data.Login(er), er)
        Caliber.Globals.gCore = New DataCore.Core(mDB.Data)
        Caliber.Globals.gDepositSettings = New Common_Objects.DepositSettings()
        ' Format "N" gives 32 hex digits with no hyphens, so each run gets its own folder.
        Dim dir = IO.Path.Combine(IO.Path.GetTempPath(), Guid.NewGuid().ToString("N"))
        IO.Directory.CreateDirectory(dir)
        Caliber.Globals.gUserSettingsPath = dir & IO.Path.DirectorySeparatorChar
    End Sub

    ' Home 1 (12 Willow Ln).
    <Fact>
    Public Sub AccountDashboard_ShowsNotes_AndGivesEachBottomWindowItsRoom()
        Sta.Run(Sub()
                    Caliber.Globals.fMain = New Caliber.frmMain()
                    GetType(Caliber.frmMain).GetProperty("mAdmin", Any).SetValue(Caliber.Globals.fMain, New Caliber.ucAdmin())
                    Caliber.Globals.gCore.SetCurrentDataHierarchyObjects(New Common_Objects.Client(mDB.Data.ConnectionString, mDB.Data.URL, mDB.Data.ConnectionType, 1) With {.ClientID = 1})
                    Caliber.Globals.gCore.CurrentUnit = New Common_Objects.Unit(1)
                    Caliber.Globals.gCore.CurrentUnitAccount = Common_Objects.CommonFunctions.LoadUnitAccount(1)
                    Using host As New Form With {.Width = 1280, .Height = 800}, dashboard As New Caliber.ucAcct With {.Dock = DockStyle.Fill},
                          closer As New Timer With {.Interval = 300, .Enabled = True}
                        ' Snapshots OpenForms with ToArray before closing, because closing a form
                        ' changes that collection while it is being walked.
                        AddHandler closer.Tick, Sub() Array.ForEach(Application.OpenForms.Cast(Of Form)().Where(Function(f) f.Modal OrElse TypeOf f Is Common_Objects.frmStatus).ToArray(), Sub(f) f.Close())
                        host.Controls.Add(dashboard)
                        host.Show()
                        ' The dashboard's loaders load a tool window only where this answers True.
                        Dim loads = Function(title As String) CBool(dashboard.GetType().GetMethod("CheckToolboxVisible", Any).Invoke(dashboard, {title}))
                        Assert.True(loads("Notes"))
                        dashboard.ToggleToolbox1("Unit Details", True)
                        dashboard.ToggleToolbox1("Documents", True)
                        ' Forces the docking layout now, so Bounds reflects both panels just
                        ' opened.
                        host.PerformLayout()
                        ' Single throws if no panel, or more than one panel, carries the title.
                        Dim bounds = Function(title As String) dashboard.Controls.OfType(Of DockPanel)().Single(Function(p) p.Text = title).Bounds
                        Assert.False(bounds("Unit Details").IntersectsWith(bounds("Documents")))
                        Assert.True(bounds("Documents").Top >= 0 AndAlso bounds("Unit Details").Top >= 0)
                        ' Waits for the tool windows' workers to finish before Using disposes the
                        ' dashboard and host.
                        Sta.WaitForToolWindowWorkers(dashboard)
                    End Using
                End Sub)
    End Sub
End Class
