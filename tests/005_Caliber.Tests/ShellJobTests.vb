Imports System.Reflection
Imports System.Windows.Forms
Imports DevExpress.XtraTreeList.Nodes
Imports Xunit

' The main window's own jobs (group 'shell' of the data host): the portfolio tree, search, the
' dashboards, users and roles, company and web settings. Each starts where the program stands
' after the login and the edition check: the employee logged in, the main window built.
Public Class ShellJobTests
    Implements IClassFixture(Of LocalDatabase)

    Private Const Any As BindingFlags = BindingFlags.NonPublic Or BindingFlags.Public Or BindingFlags.Instance Or BindingFlags.Static
    Private ReadOnly mDB As LocalDatabase

    Public Sub New(db As LocalDatabase)
        mDB = db
        Caliber.Globals.DT = mDB.Data
        Common_Objects.Globals.DT = mDB.Data
        SharedObjects.Globals.gUsr = New SharedObjects.Usr(0, AlmeVo.Enums.UserTypes.Employee, "manager", "Welcome1")
        Dim er As String = ""
        Assert.True(mDB.Data.Login(er), er)
        Caliber.Globals.gMgmtCO = New Common_Objects.MgmtCo(SharedObjects.Globals.gUsr)
        Caliber.Globals.gCore = New DataCore.Core(mDB.Data)
    End Sub

    ' The node captions of a tree, one "depth:caption" each, in order.
    Private Shared Function Captions(nodes As TreeListNodes, Optional depth As Integer = 0) As List(Of String)
        Dim r As New List(Of String)
        For Each n As TreeListNode In nodes
            Dim tag As Object = n.Tag
            Dim name As String = If(TypeOf tag Is Common_Objects.Division, CType(tag, Common_Objects.Division).Name,
                                 If(TypeOf tag Is Common_Objects.Client, CType(tag, Common_Objects.Client).Name,
                                 If(TypeOf tag Is Common_Objects.Group, CType(tag, Common_Objects.Group).Name, "Home")))
            r.Add(depth & ":" & name)
            r.AddRange(Captions(n.Nodes, depth + 1))
        Next
        Return r
    End Function

    ' The portfolio tree as ucAdmin docks it (on a shown window, so the home dashboard loads): the
    ' company's division with its association, the association kept directly under the company, each
    ' with its group (both inactive, so shown once "Show Inactive Clients" is clicked); the group's
    ' homes load through DataCore when the group is opened.
    <Fact>
    Public Sub PortfolioTree_LoadsDivisionsAssociationsGroupsAndHomes()
        Sta.Run(Sub()
                    Caliber.Globals.fMain = New Caliber.frmMain()
                    ' The home dashboard loads on a worker behind a "Loading Dashboard." dialog that the worker's completion
                    ' closes; under Mono the completion can come before the dialog stands, so a timer closes one left open (each reload of the tree loads it again).
                    Using tv As New Caliber.frmDXMainTreeView(), host As New Form(), closer As New Timer With {.Interval = 1000, .Enabled = True}
                        AddHandler closer.Tick, Sub() Array.ForEach(Application.OpenForms.OfType(Of Common_Objects.frmStatus)().Where(Function(d) d.Visible).ToArray(), Sub(d) d.Close())
                        tv.uAdmin = New Caliber.ucAdmin()
                        host.Controls.Add(tv.uAdmin)
                        host.Show()
                        GetType(Caliber.frmMain).GetProperty("mAdmin", Any).SetValue(Caliber.Globals.fMain, tv.uAdmin)
                        tv.LoadControl()
                        Dim tree = Field(Of DevExpress.XtraTreeList.TreeList)(tv, "tvMain")
                        Dim toggle = Field(Of DevExpress.XtraBars.BarButtonItem)(tv, "tsbShowHideInactiveClients")
                        If toggle.Caption = "Show Inactive Clients" Then Click(tv, "tsbShowHideInactiveClients")
                        Assert.Equal({"0:Home", "1:Springfield Office", "2:Willow Creek HOA", "3:Willow Creek Homes", "1:Harbor View Rentals", "2:Harbor View Units", "1:Lakeside Corporate"}, Captions(tree.Nodes))
                        Click(tv, "tsbShowHideInactiveClients")
                        Assert.Equal({"0:Home", "1:Springfield Office"}, Captions(tree.Nodes))
                        Click(tv, "tsbShowHideInactiveClients")
                        Dim g As Common_Objects.Group = CType(tree.Nodes(0).Nodes(0).Nodes(0).Nodes(0).Tag, Common_Objects.Group)
                        Assert.True(Caliber.Globals.gCore.Units.LoadStubs(g))
                        Assert.Equal({"12 Willow Ln", "14 Willow Ln", "16 Willow Ln"}, g.AllUnits.Cast(Of Common_Objects.Unit).Select(Function(u) u.Address1).ToArray())
                    End Using
                End Sub)
    End Sub

    ' Search box of the owner search (ucSearchOwner on its form): the homeowners of every client
    ' load, and typing a last name leaves that owner's account.
    <Fact>
    Public Sub OwnerSearch_FindsAHomeownerByLastName()
        Sta.Run(Sub()
                    Using f As New Form With {.Name = "frmShellSearchTest"}
                        Dim uc As New Caliber.ucSearchOwner()
                        f.Controls.Add(uc)
                        f.Show()
                        uc.ConfigureSearchArea()
                        uc.LoadData()
                        uc.LoadDataGrid()
                        Dim gv = Field(Of DevExpress.XtraGrid.Views.Grid.GridView)(uc, "gvMain")
                        Assert.Equal(5, gv.RowCount)
                        Field(Of Control)(uc, "txtLastName").Text = "silv"
                        Assert.Equal(1, gv.RowCount)
                        Assert.Equal("WCH-0002", CStr(gv.GetDataRow(0)("AccountNumber")))
                    End Using
                End Sub)
    End Sub

End Class
