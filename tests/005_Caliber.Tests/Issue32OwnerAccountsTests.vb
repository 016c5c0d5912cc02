Imports System.Reflection
Imports System.Windows.Forms
Imports Xunit

' The account dashboard's Owner Accounts list (issue 32): each row shows the home's account number.
Public Class Issue32OwnerAccountsTests
    Implements IClassFixture(Of LocalDatabase)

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
        Caliber.Globals.gCore.SetCurrentDataHierarchyObjects(New Common_Objects.Client(Caliber.Globals.DT.ConnectionString, Caliber.Globals.DT.URL, Caliber.Globals.DT.ConnectionType, 1) With {.ClientID = 1, .Name = "Willow Creek HOA"})
        Caliber.Globals.gCore.CurrentUnit = New Common_Objects.Unit(2)
        Sta.Run(Sub()
                    Using f As New frmOwnerAccounts()
                        f.SelectUnit(False, False)
                        Dim row As ControlsLib.DJDataGridViewRow = CType(f.GetType().GetProperty("dgAccounts", Any).GetValue(f), ControlsLib.DJDataGridView).AllRows.Single()
                        Assert.Equal("WCH-0002", row.CellContent(0))
                        Assert.Equal("Ana Silva", row.CellContent(4))
                    End Using
                End Sub)
    End Sub
End Class
