Imports System.Drawing
Imports System.Reflection
Imports Xunit

' The group dashboard's Unit List colours each home by its open violations (the mode it starts in)
' and, switched to maintenance, by its open work orders; the sample's homes 1 and 2 have both, home 3
' only a closed violation.
Public Class ViolationIndicatorTests
    Implements IClassFixture(Of LocalDatabase)

    Private Const Any As BindingFlags = BindingFlags.NonPublic Or BindingFlags.Public Or BindingFlags.Instance

    Public Sub New(db As LocalDatabase)
        Caliber.Globals.DT = db.Data
        Common_Objects.Globals.DT = db.Data
        SharedObjects.Globals.gUsr = New SharedObjects.Usr(0, AlmeVo.Enums.UserTypes.Employee, "manager", "Welcome1")
        Dim er As String = ""
        Assert.True(db.Data.Login(er), er)
        Caliber.Globals.gCore = New DataCore.Core(db.Data)
    End Sub

    <Fact>
    Public Sub GroupUnitList_ColoursTheHomesWithOpenViolationsAndWorkOrders()
        Sta.Run(Sub()
                    Caliber.Globals.gCore.LoadStubs()
                    Dim group = CType(Caliber.Globals.gCore.GetObjectFromID(DataCore.Core.MainObjectTypes.Group, 1), Common_Objects.Group)
                    ' As the tree's group node loads the group's homes and selects it.
                    Caliber.Globals.gCore.Units.LoadStubs(group, "")
                    Caliber.Globals.gCore.SetCurrentDataHierarchyObjects(group)
                    Using f As New Caliber.frmUnitList(False, False, AlmeVo.Enums.Dashboards.ucGroup)
                        f.Show()
                        f.LoadForm()
                        Dim grid = CType(GetType(Caliber.frmUnitList).GetProperty("dgMain", Any).GetValue(f), ControlsLib.DJDataGridView)
                        Dim colours = Function() grid.AllRows.OrderBy(Function(r) CType(r.Tag, Common_Objects.Unit).UnitID).Select(Function(r) grid.GetCustomColor(r).ToArgb()).ToArray()
                        ' Home 1's violation is past due (red), home 2's monitored (orange).
                        Assert.Equal({Color.FromArgb(255, 0, 0).ToArgb(), Color.FromArgb(255, 160, 0).ToArgb(), Color.Transparent.ToArgb()}, colours())
                        CType(GetType(Caliber.frmUnitList).GetProperty("bbiMode", Any).GetValue(f), DevExpress.XtraBars.BarButtonItem).PerformClick()
                        ' Both homes' work orders are past due.
                        Assert.Equal({Color.FromArgb(255, 0, 0).ToArgb(), Color.FromArgb(255, 0, 0).ToArgb(), Color.Transparent.ToArgb()}, colours())
                    End Using
                End Sub)
    End Sub
End Class
