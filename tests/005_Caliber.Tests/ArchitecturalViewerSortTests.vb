Imports System.Windows.Forms
Imports Xunit

' Willow Creek HOA's architectural requests in the Architectural Viewer (the Miscellaneous filter with the
' approved requests ticked too, then Reload): the request of lot 1 (open) and that of lot 2 (approved),
' through the program's own forms, behind the edition check: the employee logged in, the sample book.
Public Class ArchitecturalViewerSortTests
    Implements IClassFixture(Of LocalDatabase)

    Private Const Any As Reflection.BindingFlags = Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Public Or Reflection.BindingFlags.Instance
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

    ' The Lot column sorted ascending lists lot 1 first; sorted descending, lot 2 first.
    <Fact>
    Public Sub LotColumn_SortedDescending_ListsTheHigherLotFirst()
        Dim ascending As Integer() = Nothing, descending As Integer() = Nothing
        AlmeVo.Globals.gUserSettingsPath = IO.Directory.CreateDirectory(IO.Path.Combine(IO.Path.GetTempPath(), "arc-" & Guid.NewGuid().ToString("N"))).FullName & "/" ' the viewer's own settings start unsaved
        Sta.Run(Sub()
                    Caliber.Globals.fMain = New Caliber.frmMain()
                    Caliber.Globals.gCore.LoadStubs()
                    Caliber.Globals.gCore.SetCurrentDataHierarchyObjects(Caliber.Globals.gCore.Clients.Cast(Of Common_Objects.Client)().First(Function(c) c.ClientID = 1))
                    Using tv As New Caliber.frmDXMainTreeView(), host As New Form(), v As New Caliber.frmDXArchitecturalViewer(),
                          answering As Timer = Answer(Sub(d)
                                                          If TypeOf d Is Caliber.frmArchFilter Then
                                                              Member(d, "chkApproved").Checked = True
                                                              Click(d, "btnSave")
                                                          End If
                                                      End Sub)
                        tv.uAdmin = New Caliber.ucAdmin() With {.fTV = tv}
                        GetType(Caliber.frmMain).GetProperty("mAdmin", Any).SetValue(Caliber.Globals.fMain, tv.uAdmin)
                        host.Controls.Add(v)
                        host.Show()
                        Click(v, "tsbMiscFilter")
                        Click(v, "tsbReload")
                        Dim items = CType(Member(v, "gvMain"), DevExpress.XtraGrid.Views.Grid.GridView)
                        Dim lots = Function() Enumerable.Range(0, items.RowCount).Select(Function(i) CInt(items.GetDataRow(i)("LotNumber"))).ToArray()
                        ' As a click on the column's header sorts it.
                        items.Columns("LotNumber").SortOrder = DevExpress.Data.ColumnSortOrder.Ascending
                        ascending = lots()
                        items.Columns("LotNumber").SortOrder = DevExpress.Data.ColumnSortOrder.Descending
                        descending = lots()
                    End Using
                End Sub)
        Assert.Equal({1, 2}, ascending)
        Assert.Equal({2, 1}, descending)
    End Sub
End Class
