' Checks, for five dashboard kinds in turn, that raising the toolbox panel on the main window
' fills the toolbox list with that dashboard's menu entries. Only entries that are enabled and not
' tagged "hidden" count, and they must appear in menu order. The constructor must run before the
' window is built. It points the data globals of several assemblies at the fixture's shared
' database, logs in as a manager, and sets up the management, core and deposit-settings globals
' that the window reads.
Imports System.Drawing
Imports System.Windows.Forms
Imports Xunit

' The dashboards' toolbox menus, through the main window on the sample book, behind the edition check.
Public Class DashboardToolboxMenuTests
    Implements IClassFixture(Of LocalDatabase)

    Private ReadOnly mDB As LocalDatabase

    Public Sub New(db As LocalDatabase)
        mDB = db
        Caliber.Globals.DT = mDB.Data
        Common_Objects.Globals.DT = mDB.Data
        Reports.Globals.DT = mDB.Data
        SharedObjects.Globals.gUsr = New SharedObjects.Usr(0, AlmeVo.Enums.UserTypes.Employee, "manager", "Welcome1")
        Dim er As String = ""
        ' The login result is asserted here, so a failed connection stops the test with its error
        ' text instead of failing later inside the form.
        Assert.True(mDB.Data.Login(er), er)
        Caliber.Globals.gMgmtCO = New Common_Objects.MgmtCo(SharedObjects.Globals.gUsr)
        Caliber.Globals.gCore = New DataCore.Core(mDB.Data)
        Caliber.Globals.gDepositSettings = New Common_Objects.DepositSettings()
    End Sub

    ' A right-click on the home, division, client, group and account dashboards (each raises
    ' the dashboard kind it names) lists in the toolbox that dashboard's own menu.
    <Fact>
    Public Sub DashboardRightClick_ListsThatDashboardsToolboxMenu()
        Sta.Run(Sub()
                    Dim fm As New Caliber.frmMain()
                    Caliber.Globals.fMain = fm
                    For Each pair In {(AlmeVo.Enums.Dashboards._Home, "HomeToolStripMenuItem"), (AlmeVo.Enums.Dashboards.Division, "DivisionToolStripMenuItem"),
                                      (AlmeVo.Enums.Dashboards.Client, "ClientToolStripMenuItem"), (AlmeVo.Enums.Dashboards.ucGroup, "GroupToolStripMenuItem"),
                                      (AlmeVo.Enums.Dashboards.MainAccount, "AccountToolStripMenuItem")}
                        Invoke(fm, "uAdmin_RaiseToolboxPanel", pair.Item1, Point.Empty)
                        Dim menu = CType(Member(fm, pair.Item2), DevExpress.XtraBars.BarSubItem)
                        ' The expected captions come from the menu itself rather than a fixed
                        ' list, so a disabled item, or one tagged "hidden", is left out of what
                        ' the toolbox should show.
                        Dim expected = menu.ItemLinks.Cast(Of DevExpress.XtraBars.BarItemLink)().Where(Function(l) l.Item.Enabled AndAlso CStr(l.Item.Tag) <> "hidden").Select(Function(l) l.Item.Caption).ToArray()
                        ' Without this check, a menu with no usable entries and an empty toolbox
                        ' would pass as equal.
                        Assert.NotEmpty(expected)
                        Assert.Equal(expected, fm.ToolboxMenu.clstToolboxes.Items.Cast(Of Object)().Select(Function(i) i.ToString()).ToArray())
                    Next
                    ' The toolbox stays open between kinds, so each raise has to leave only its
                    ' own dashboard's captions in the list; it is closed once after all five.
                    fm.ToolboxMenu.Close()
                End Sub)
    End Sub
End Class
