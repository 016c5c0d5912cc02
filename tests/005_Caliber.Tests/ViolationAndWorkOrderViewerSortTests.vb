Imports System.Reflection
Imports System.Windows.Forms
Imports Xunit

' The Violation Viewer and the Maintenance Viewer on the sample book (Reload on their default filters),
' their Lot column sorted as a click on its header sorts it, through the program's own forms, behind
' the edition check: the employee logged in.
Public Class ViolationAndWorkOrderViewerSortTests
    Implements IClassFixture(Of LocalDatabase)

    Private Const Any As BindingFlags = BindingFlags.NonPublic Or BindingFlags.Public Or BindingFlags.Instance
    Private ReadOnly mDB As LocalDatabase

    Public Sub New(db As LocalDatabase)
        mDB = db
        Caliber.Globals.DT = db.Data
        Common_Objects.Globals.DT = db.Data
        SharedObjects.Globals.gUsr = New SharedObjects.Usr(1, AlmeVo.Enums.UserTypes.Employee, "manager", "")
        Caliber.Globals.gUserSettingsPath = IO.Path.Combine(IO.Path.GetTempPath(), "viewersort-" & Guid.NewGuid().ToString("N")) & IO.Path.DirectorySeparatorChar
        IO.Directory.CreateDirectory(Caliber.Globals.gUserSettingsPath)
        AlmeVo.Globals.gUserSettingsPath = Caliber.Globals.gUserSettingsPath
        Caliber.Globals.gCore = New DataCore.Core(db.Data)
        Caliber.Globals.gMgmtCO = New Common_Objects.MgmtCo(SharedObjects.Globals.gUsr)
    End Sub

    ' The viewer reloaded, then its Lot column sorted descending: the lots the grid lists, in order.
    Private Shared Function LotsSortedDescending(make As Func(Of Control)) As Integer()
        Dim lots As Integer() = Nothing
        Sta.Run(Sub()
                    Caliber.Globals.fMain = New Caliber.frmMain()
                    Using tv As New Caliber.frmDXMainTreeView(), host As New Form(), statusCloser = Closer(), viewer = make()
                        tv.uAdmin = New Caliber.ucAdmin() With {.fTV = tv}
                        GetType(Caliber.frmMain).GetProperty("mAdmin", Any).SetValue(Caliber.Globals.fMain, tv.uAdmin)
                        host.Controls.Add(viewer)
                        host.Show()
                        Field(Of DevExpress.XtraBars.BarItem)(viewer, "tsbReload").PerformClick()
                        Dim gv = Field(Of DevExpress.XtraGrid.Views.Grid.GridView)(viewer, "gvMain")
                        gv.Columns("LotNumber").SortOrder = DevExpress.Data.ColumnSortOrder.Descending
                        lots = Enumerable.Range(0, gv.RowCount).Select(Function(i) CInt(gv.GetDataRow(i)("LotNumber"))).ToArray()
                    End Using
                End Sub)
        Return lots
    End Function

    <Fact>
    Public Sub ViolationViewer_LotSortedDescending_ListsTheHigherLotsFirst()
        Dim lots = LotsSortedDescending(Function() New Caliber.frmDXViolationViewer())
        Assert.True(lots.Length >= 2)
        Assert.Equal(lots.OrderByDescending(Function(l) l).ToArray(), lots)
    End Sub

    <Fact>
    Public Sub MaintenanceViewer_LotSortedDescending_ListsTheHigherLotsFirst()
        Dim lots = LotsSortedDescending(Function() New Caliber.frmDXMaintenanceViewer())
        Assert.True(lots.Length >= 2)
        Assert.Equal(lots.OrderByDescending(Function(l) l).ToArray(), lots)
    End Sub
End Class
