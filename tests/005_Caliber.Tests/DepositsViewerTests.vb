' Sets up a logged-in manager session on the fixture's database, then checks the Deposits Viewer
' menu item as a toggle. A fresh frmMain is given a ucAdmin hosted in a plain form, so the dock
' manager the menu acts on is one the test can inspect. Clicking the item twice should show and
' then hide the viewer's panel.
Imports System.Reflection
Imports System.Windows.Forms
Imports DevExpress.XtraBars.Docking
Imports Xunit

' Accounting > Deposits Viewer after deposit slips were switched on in the same session: the first
' click makes the viewer's window and shows it; the second hides it.
Public Class DepositsViewerTests
    Implements IClassFixture(Of LocalDatabase)

    ''' <summary>
    ''' Reflection needs these flags to reach frmMain's non-public mAdmin and
    ''' DepositSlipsToolStripMenuItem.
    ''' </summary>
    Private Const Any As BindingFlags = BindingFlags.NonPublic Or BindingFlags.Public Or BindingFlags.Instance

    Public Sub New(db As LocalDatabase)
        Caliber.Globals.DT = db.Data
        Common_Objects.Globals.DT = db.Data
        SharedObjects.Globals.gUsr = New SharedObjects.Usr(0, AlmeVo.Enums.UserTypes.Employee, "manager", "Welcome1")
        Dim er As String = ""
        ' The assertion's message carries the login error text, so a failed login explains itself.
        Assert.True(db.Data.Login(er), er)
        Caliber.Globals.gCore = New DataCore.Core(db.Data)
        Caliber.Globals.gDepositSettings = New Common_Objects.DepositSettings()
    End Sub

    <Fact>
    Public Sub DepositsViewer_FirstMenuClickShowsIt()
        Sta.Run(Sub()
                    Caliber.Globals.fMain = New Caliber.frmMain()
                    Using host As New Form With {.Width = 1280, .Height = 800}, admin As New Caliber.ucAdmin With {.Dock = DockStyle.Fill}
                        ' Injecting the hosted admin control means the two assertions below read
                        ' the same dock manager the menu item drives.
                        GetType(Caliber.frmMain).GetProperty("mAdmin", Any).SetValue(Caliber.Globals.fMain, admin)
                        host.Controls.Add(admin)
                        host.Show()
                        ' Deposit Settings > Use Deposit Slips, saved as the settings form does.
                        Caliber.Globals.gDepositSettings.UseDepositSlips = True
                        ' The item is read from the same frmMain instance that was stored in the
                        ' global and given the admin control.
                        Dim item = CType(GetType(Caliber.frmMain).GetProperty("DepositSlipsToolStripMenuItem", Any).GetValue(Caliber.Globals.fMain), DevExpress.XtraBars.BarItem)
                        item.PerformClick()
                        Assert.Equal(DockVisibility.Visible, admin.DEDockManager.Panels("Deposits Viewer").Visibility)
                        ' The same item is clicked again on the already-made window, so it hides
                        ' the panel rather than making a second one.
                        item.PerformClick()
                        Assert.Equal(DockVisibility.Hidden, admin.DEDockManager.Panels("Deposits Viewer").Visibility)
                    End Using
                End Sub)
    End Sub
End Class
