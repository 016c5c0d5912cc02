' Runs an owner last-name search from frmSearch across all associations and checks that a single
' match opens that home's account dashboard directly, with no results list. Connection settings
' are saved under a temporary XDG_CONFIG_HOME, then the main tree view's admin control is hosted
' in a plain form and set on frmMain, so the search has a main window whose dashboard it can
' change. Afterwards the variable's earlier value is restored and the folder deleted.
Imports System.Reflection
Imports System.Windows.Forms
Imports Xunit

' The Search toolbox's owner search, on the sample book, behind the edition check.
Public Class OwnerSearchTests
    Implements IClassFixture(Of LocalDatabase)

    Private Const Any As BindingFlags = BindingFlags.NonPublic Or BindingFlags.Public Or BindingFlags.Instance
    Private ReadOnly mDB As LocalDatabase

    Public Sub New(db As LocalDatabase)
        mDB = db
        Caliber.Globals.DT = mDB.Data
        Common_Objects.Globals.DT = mDB.Data
        Reports.Globals.DT = mDB.Data
        SharedObjects.Globals.gUsr = New SharedObjects.Usr(0, AlmeVo.Enums.UserTypes.Employee, "manager", "Welcome1")
        Dim er As String = ""
        Assert.True(mDB.Data.Login(er), er)
        Caliber.Globals.gMgmtCO = New Common_Objects.MgmtCo(SharedObjects.Globals.gUsr)
        Caliber.Globals.gCore = New DataCore.Core(mDB.Data)
        Caliber.Globals.gDepositSettings = New Common_Objects.DepositSettings()
    End Sub

    ' Search toolbox, Owner Last Name (its first choice) "Silva" everywhere: the one home found, Ana
    ' Silva's (14 Willow Ln), opens its account without a results list.
    <Fact>
    Public Sub OwnerNameSearch_OfOneHome_OpensItsAccount()
        ' A new GUID-named folder per run keeps the saved settings apart from any other
        ' configuration.
        Dim er As String = "", home As String = IO.Path.Combine(IO.Path.GetTempPath(), "owner-search-" & Guid.NewGuid().ToString("N"))
        Dim oldHome As String = Environment.GetEnvironmentVariable("XDG_CONFIG_HOME")
        IO.Directory.CreateDirectory(home)
        Environment.SetEnvironmentVariable("XDG_CONFIG_HOME", home)
        ' Saved only after XDG_CONFIG_HOME points at the temporary folder, with the fixture's
        ' connection string and DirectOnly.
        Assert.True(New CaliberData.ConnectionSettings With {.ConnectionString = mDB.Data.ConnectionString, .ConnectionType = AlmeVo.Enums.ConnectionTypes.DirectOnly}.Save(er), er)
        Sta.Run(Sub()
                    Caliber.Globals.fMain = New Caliber.frmMain()
                    Using tv As New Caliber.frmDXMainTreeView(), host As New Form(), closing As Timer = Closer(), f As New Caliber.frmSearch()
                        tv.uAdmin = New Caliber.ucAdmin() With {.fTV = tv}
                        host.Controls.Add(tv.uAdmin)
                        host.Show()
                        ' mAdmin is set by reflection so frmMain refers to the hosted admin
                        ' control.
                        GetType(Caliber.frmMain).GetProperty("mAdmin", Any).SetValue(Caliber.Globals.fMain, tv.uAdmin)
                        tv.LoadControl()
                        f.Show()
                        Invoke(f, "LoadForm")
                        Member(f, "chkEverywhere").Checked = True
                        Member(f, "cboSearch").Text = "Owner Last Name"
                        Member(f, "txtSearch").Text = "Silva"
                        Click(f, "btnSearch")
                        ' The search counts as done once the current dashboard becomes a ucAcct.
                        WaitFor(Function() TypeOf Caliber.Globals.gCore.CurrentDashboard Is Caliber.ucAcct)
                        Dim acct = Assert.IsType(Of Caliber.ucAcct)(Caliber.Globals.gCore.CurrentDashboard)
                        Sta.WaitForToolWindowWorkers(acct)
                        Assert.Equal("14 Willow Ln", Caliber.Globals.gCore.CurrentUnit.Address1)
                        ' No results form is left, so the single match skipped the list.
                        Assert.Null(f.fSR)
                    End Using
                End Sub)
        ' The earlier value may be Nothing, and setting Nothing removes the variable again.
        Environment.SetEnvironmentVariable("XDG_CONFIG_HOME", oldHome)
        IO.Directory.Delete(home, True)
    End Sub
End Class
