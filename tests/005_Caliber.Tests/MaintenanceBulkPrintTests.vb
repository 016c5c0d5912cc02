Imports System.Reflection
Imports System.Windows.Forms
Imports Xunit

' Maintenance bulk print: work orders saved with Print and a letter wait to print with that letter
' (the viewer's rows name the work order's own template, not the empty one of its first action), and
' the sample's WO-1002 keeps its vendor, who is assigned to the association, when it is saved.
Public Class MaintenanceBulkPrintTests
    Implements IClassFixture(Of LocalDatabase)

    Private Const Any As BindingFlags = BindingFlags.NonPublic Or BindingFlags.Public Or BindingFlags.Instance
    Private ReadOnly mDB As LocalDatabase

    Public Sub New(db As LocalDatabase)
        mDB = db
        Caliber.Globals.DT = mDB.Data
        Common_Objects.Globals.DT = mDB.Data
        SharedObjects.Globals.gUsr = New SharedObjects.Usr(0, AlmeVo.Enums.UserTypes.Employee, "manager", "Welcome1")
        Dim er As String = ""
        Assert.True(mDB.Data.Login(er), er)
        Caliber.Globals.gCore = New DataCore.Core(mDB.Data)
        Caliber.Globals.gCore.LoadStubs()
        Caliber.Globals.gMgmtCO = New Common_Objects.MgmtCo(SharedObjects.Globals.gUsr)
        Caliber.Globals.gUserSettingsPath = IO.Path.Combine(IO.Path.GetTempPath(), "bulkprint-" & Guid.NewGuid().ToString("N")) & IO.Path.DirectorySeparatorChar
        IO.Directory.CreateDirectory(Caliber.Globals.gUserSettingsPath & "Templates")
        AlmeVo.Globals.gUserSettingsPath = Caliber.Globals.gUserSettingsPath ' the viewer's own settings (its filters) start unsaved
    End Sub

    ' Clicks Save; a message box the save asks is answered with its default button.
    Private Shared Sub Save(f As Caliber.frmProblem)
        Using answerer As New Timer With {.Interval = 300, .Enabled = True}
            AddHandler answerer.Tick, Sub() Array.ForEach(Application.OpenForms.Cast(Of Form)().Where(Function(d) d.Modal AndAlso d.AcceptButton IsNot Nothing).ToArray(), Sub(d) d.AcceptButton.PerformClick())
            Click(f, "btnSave")
        End Using
    End Sub

    <Fact>
    Public Sub NewWorkOrdersWithTheirLetter_WaitToPrintIt()
        Dim saved As New List(Of Integer), waiting As New List(Of String)
        Sta.Run(Sub()
                    ' A work order letter, made with Templates > New.
                    Using t As New Caliber.frmTemplatesCE()
                        t.Show()
                        Assert.True(NewTemplateUsageTests.NewTemplate(t, "Leak repair notice", "Work Order"))
                    End Using
                    Caliber.Globals.fMain = New Caliber.frmMain()
                    GetType(Caliber.frmMain).GetProperty("mAdmin", Any).SetValue(Caliber.Globals.fMain, New Caliber.ucAdmin())
                    For Each home In {1, 2}
                        Using f As New Caliber.frmProblem()
                            f.Client = Caliber.Globals.gCore.GetObjectFromIDFull(DataCore.Core.MainObjectTypes.Client, 1)
                            f.Group = Caliber.Globals.gCore.GetObjectFromID(DataCore.Core.MainObjectTypes.Group, 1)
                            f.Unit = New Common_Objects.Unit(home)
                            f.Show()
                            Member(f, "cboCategories").Text = "Plumbing"
                            Member(f, "cboItems").Text = "Leaking pipe"
                            CType(Member(f, "chkPrint"), ControlsLib.TGCheckBox).Checked = True
                            Assert.Equal("Leak repair notice", CType(Member(f, "cboTemplates"), Control).Text)
                            Save(f)
                            saved.Add(CType(Member(f, "curProblem"), Common_Objects.MaintenanceProblem).ProblemID)
                        End Using
                    Next
                    ' The maintenance viewer in Bulk Print mode: the rows it ticks to print, with their letter.
                    Using tv As New Caliber.frmDXMainTreeView(), host As New Form(), v As New Caliber.frmDXMaintenanceViewer(), closer As New Timer With {.Interval = 300, .Enabled = True}
                        AddHandler closer.Tick, Sub() Application.OpenForms.Cast(Of Form)().Where(Function(d) d.Visible AndAlso d.Modal AndAlso TypeOf d IsNot Common_Objects.frmStatus).ToList().ForEach(Sub(d) d.Close())
                        tv.uAdmin = New Caliber.ucAdmin() With {.fTV = tv}
                        GetType(Caliber.frmMain).GetProperty("mAdmin", Any).SetValue(Caliber.Globals.fMain, tv.uAdmin)
                        host.Controls.Add(v)
                        host.Show()
                        Click(v, "tsbReload")
                        Click(v, "tsbBulkPrint")
                        Dim gv = Field(Of DevExpress.XtraGrid.Views.Grid.GridView)(v, "gvMain")
                        waiting.AddRange(Enumerable.Range(0, gv.RowCount).Select(Function(i) gv.GetDataRow(i)).Where(Function(r) saved.Contains(CInt(r("ProblemID"))) AndAlso CBool(r("colPrint"))).Select(Function(r) CStr(r("TemplateName"))))
                    End Using
                End Sub)
        Assert.Equal({"Leak repair notice", "Leak repair notice"}, waiting)
    End Sub

    <Fact>
    Public Sub WO1002_KeepsItsVendorWhenSaved()
        Sta.Run(Sub()
                    Caliber.Globals.fMain = New Caliber.frmMain()
                    GetType(Caliber.frmMain).GetProperty("mAdmin", Any).SetValue(Caliber.Globals.fMain, New Caliber.ucAdmin())
                    ' As the maintenance viewer opens the work order from its row.
                    Dim mp As New Common_Objects.MaintenanceProblem(mDB.Read("SELECT * FROM ProblemViewerRow WHERE WorkOrderNumber = ?", "WO-1002").Rows(0))
                    Using f As New Caliber.frmProblem(mp)
                        f.Client = Caliber.Globals.gCore.GetObjectFromIDFull(DataCore.Core.MainObjectTypes.Client, 1)
                        f.Group = Caliber.Globals.gCore.GetObjectFromID(DataCore.Core.MainObjectTypes.Group, 1)
                        f.Unit = New Common_Objects.Unit(2)
                        f.Show()
                        Save(f)
                    End Using
                End Sub)
        Assert.Equal(2, CInt(mDB.Read("SELECT VendorID FROM MaintenanceProblems WHERE WorkOrderNumber = ?", "WO-1002").Rows(0)(0)))
    End Sub
End Class
