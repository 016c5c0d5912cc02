Imports System.Reflection
Imports Xunit

' The account dashboard's Owner Accounts list for a Community Manager (the sample's assistant), whose role
' grants no "Manage Unit Owner Accounts": the list is read-only, so its Change of Owner Wizard stays off.
Public Class OwnerAccountsReadOnlyUserTests
    Implements IClassFixture(Of LocalDatabase)

    Private Const Any As BindingFlags = BindingFlags.NonPublic Or BindingFlags.Public Or BindingFlags.Instance

    Public Sub New(db As LocalDatabase)
        Caliber.Globals.DT = db.Data
        Common_Objects.Globals.DT = db.Data
        SharedObjects.Globals.gUsr = New SharedObjects.Usr(3, AlmeVo.Enums.UserTypes.Employee, "assistant", "Welcome1")
        Dim er As String = ""
        Assert.True(db.Data.Login(er), er)
        Caliber.Globals.gCore = New DataCore.Core(db.Data)
        Caliber.Globals.gMgmtCO = New Common_Objects.MgmtCo(SharedObjects.Globals.gUsr)
    End Sub

    ' The second home of Willow Creek HOA, shown as the dashboard shows it (SelectUnit): its current account
    ' WCH-0002 is selected, and then clicked again in the list.
    <Fact>
    Public Sub CurrentAccountSelected_LeavesTheWizardOff()
        Caliber.Globals.gCore.SetCurrentDataHierarchyObjects(New Common_Objects.Client(Caliber.Globals.DT.ConnectionString, Caliber.Globals.DT.URL, Caliber.Globals.DT.ConnectionType, 1) With {.ClientID = 1, .Name = "Willow Creek HOA"})
        Caliber.Globals.gCore.CurrentUnit = New Common_Objects.Unit(2)
        Dim state As Boolean() = Nothing
        Sta.Run(Sub()
                    Using f As New Caliber.frmOwnerAccounts()
                        f.SelectUnit(False, False)
                        Dim grid = CType(f.GetType().GetProperty("dgAccounts", Any).GetValue(f), ControlsLib.DJDataGridView)
                        Dim wizard = Field(Of DevExpress.XtraBars.BarItem)(f, "bbiNewOwnerWiz")
                        Dim afterLoad As Boolean = wizard.Enabled
                        Dim row = grid.AllRows.Single()
                        grid.ClearSelection()
                        grid.SelectRow(row)
                        state = {CType(row.Tag, Common_Objects.UnitAccount).IsCurrent, Field(Of DevExpress.XtraBars.BarItem)(f, "bbiAdd").Enabled, afterLoad, wizard.Enabled}
                    End Using
                End Sub)
        Assert.Equal({True, False, False, False}, state)
    End Sub
End Class
