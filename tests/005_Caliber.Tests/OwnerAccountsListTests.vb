' Checks frmOwnerAccounts against the fixture database: which account SelectUnit lists for a home,
' that deleting a newly saved account removes only it, and what the account entry form reports
' about web login. The constructor sets the shared globals for user 1 without logging in, and each
' test first sets the current client and unit in gCore before calling SelectUnit. Private grids,
' handlers and labels are reached by reflection with the Any flags, and dialogs are handled by a
' WinForms timer ticking on the same thread.
Imports System.Reflection
Imports System.Windows.Forms
Imports Xunit

' The account dashboard's Owner Accounts list: the account numbers it shows, its Delete, the account it opens.
Public Class OwnerAccountsListTests
    Implements IClassFixture(Of LocalDatabase)

    ''' <summary>
    ''' Lets reflection find public and non-public instance members alike.
    ''' </summary>
    Private Const Any As BindingFlags = BindingFlags.NonPublic Or BindingFlags.Public Or BindingFlags.Instance

    Public Sub New(db As LocalDatabase)
        Caliber.Globals.DT = db.Data
        Common_Objects.Globals.DT = db.Data
        SharedObjects.Globals.gUsr = New SharedObjects.Usr(1, AlmeVo.Enums.UserTypes.Employee, "manager", "")
        Caliber.Globals.gCore = New DataCore.Core(db.Data)
        Caliber.Globals.gMgmtCO = New Common_Objects.MgmtCo(SharedObjects.Globals.gUsr)
    End Sub

    ' The second home of Willow Creek HOA (Ana Silva): frmOwnerAccounts.SelectUnit, as the dashboard calls it.
    <Fact>
    Public Sub OwnerAccounts_ShowsTheAccountNumber()
        ' A Client built in memory with ID 1 is made current, and then Unit(2) is set as the unit
        ' that SelectUnit shows.
        Caliber.Globals.gCore.SetCurrentDataHierarchyObjects(New Common_Objects.Client(Caliber.Globals.DT.ConnectionString, Caliber.Globals.DT.URL, Caliber.Globals.DT.ConnectionType, 1) With {.ClientID = 1, .Name = "Willow Creek HOA"})
        Caliber.Globals.gCore.CurrentUnit = New Common_Objects.Unit(2)
        Sta.Run(Sub()
                    Using f As New frmOwnerAccounts()
                        f.SelectUnit(False, False)
                        ' Single requires exactly one account row; cell 0 holds the account number
                        ' and cell 4 the owner's name.
                        Dim row As ControlsLib.DJDataGridViewRow = CType(f.GetType().GetProperty("dgAccounts", Any).GetValue(f), ControlsLib.DJDataGridView).AllRows.Single()
                        Assert.Equal("WCH-0002", row.CellContent(0))
                        Assert.Equal("Ana Silva", row.CellContent(4))
                    End Using
                End Sub)
    End Sub

    ' A new account of the third home, without activity, picked as a search result picks it
    ' (SelectUnitAccount) and deleted (Yes): it leaves the list, the home's own account stays.
    <Fact>
    Public Sub DeletedAccount_LeavesTheList()
        Dim msg As String = ""
        ' Saved first so that ua.ID is set for SelectUnitAccount; a failed save stops the test
        ' with its message.
        Dim ua As New Common_Objects.UnitAccount With {.ClientID = 1, .UnitID = 3, .GroupID = 1, .AccountNumber = "WCH-0099", .StartDate = #1/1/2020#, .IsCurrent = True}
        Assert.True(ua.Save(msg), msg)
        Caliber.Globals.gCore.SetCurrentDataHierarchyObjects(New Common_Objects.Client(Caliber.Globals.DT.ConnectionString, Caliber.Globals.DT.URL, Caliber.Globals.DT.ConnectionType, 1) With {.ClientID = 1, .Name = "Willow Creek HOA"})
        Caliber.Globals.gCore.CurrentUnit = New Common_Objects.Unit(3)
        Sta.Run(Sub()
                    Using f As New frmOwnerAccounts(), answerer As New Timer With {.Interval = 200, .Enabled = True}
                        ' Each tick clicks Yes on every modal form, which answers the delete
                        ' confirmation; ampersands are stripped so a mnemonic caption still
                        ' matches, and First throws inside the tick if a modal form has no Yes
                        ' button.
                        AddHandler answerer.Tick, Sub() Array.ForEach(Application.OpenForms.Cast(Of Form)().Where(Function(d) d.Modal).ToArray(), Sub(d) d.Controls.OfType(Of Button)().First(Function(b) b.Text.Replace("&", "") = "Yes").PerformClick())
                        f.SelectUnit(False, False)
                        f.SelectUnitAccount(ua.ID)
                        Assert.Equal("WCH-0099", f.CurrentUnitAccount.AccountNumber)
                        ' The Delete handler is invoked directly with a null sender and null event
                        ' arguments.
                        f.GetType().GetMethod("bbiDelete_ItemClick", Any).Invoke(f, {Nothing, Nothing})
                        Dim grid As ControlsLib.DJDataGridView = f.GetType().GetProperty("dgAccounts", Any).GetValue(f)
                        ' Only WCH-0003 remains, so the delete took the new account out of the
                        ' reloaded grid and left the home's own account.
                        Assert.Equal({"WCH-0003"}, grid.AllRows.Select(Function(r) CType(r.Tag, Common_Objects.UnitAccount).AccountNumber))
                    End Using
                End Sub)
    End Sub

    ' The third home's account (WCH-0003, at a final notice that bars web login), View: its Web Access page says so.
    <Fact>
    Public Sub ViewedAccount_ShowsWebLoginBarredByItsDelinquency()
        Caliber.Globals.gCore.SetCurrentDataHierarchyObjects(New Common_Objects.Client(Caliber.Globals.DT.ConnectionString, Caliber.Globals.DT.URL, Caliber.Globals.DT.ConnectionType, 1) With {.ClientID = 1, .Name = "Willow Creek HOA"})
        Caliber.Globals.gCore.CurrentUnit = New Common_Objects.Unit(3)
        Dim status As String = ""
        Sta.Run(Sub()
                    Using f As New frmOwnerAccounts(), reader As New Timer With {.Interval = 200, .Enabled = True}
                        ' The tick reads the login status label of any open account entry form and
                        ' then closes that form.
                        AddHandler reader.Tick, Sub()
                                                    For Each d In Application.OpenForms.OfType(Of frmDXUnitAccountEntry)().ToArray()
                                                        status = CType(d.GetType().GetProperty("lblLoginStatus", Any).GetValue(d), Control).Text
                                                        d.Close()
                                                    Next
                                                End Sub
                        f.SelectUnit(False, False)
                        Click(f, "bbiView")
                    End Using
                End Sub)
        ' status stays empty if no entry form ever opened, so that case fails instead of passing.
        Assert.Equal("Web Login is NOT authorized", status)
    End Sub
End Class
