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

    ' A work order's maintenance company invoice (WO-1002): two labour entries of one category and
    ' code make one line, whose quantity is the sum of their hours as its amount is the sum of
    ' their costs, and so it is stored.
    <Fact>
    Public Sub MaintenanceCompanyInvoice_MergedEntries_AddTheirQuantities()
        Dim quantity As Decimal, stored As Decimal
        Sta.Run(Sub()
                    Caliber.Globals.fMain = New Caliber.frmMain()
                    GetType(Caliber.frmMain).GetProperty("mAdmin", Any).SetValue(Caliber.Globals.fMain, New Caliber.ucAdmin())
                    Dim mp As New Common_Objects.MaintenanceProblem(mDB.Read("SELECT * FROM ProblemViewerRow WHERE WorkOrderNumber = ?", "WO-1002").Rows(0))
                    Using f As New Caliber.frmProblem(mp)
                        f.Client = Caliber.Globals.gCore.GetObjectFromIDFull(DataCore.Core.MainObjectTypes.Client, 1)
                        f.Group = Caliber.Globals.gCore.GetObjectFromID(DataCore.Core.MainObjectTypes.Group, 1)
                        f.Unit = New Common_Objects.Unit(2)
                        f.Show()
                        Dim entries As New ArrayList
                        For Each hours In {2D, 3D}
                            entries.Add(New Common_Objects.TimeMaterialEntry With {.Type = Common_Objects.TimeMaterialEntry.TimeMaterialTypes.Time, .PartNumber = "LAB",
                                        .CategoryID = 1, .Category = "Plumbing", .Quantity = hours, .UnitCost = 40, .TotalCost = hours * 40, .Date = Today})
                        Next
                        Dim args As Object() = {entries, New Common_Objects.MaintenanceCompanyInvoice, ""}
                        Assert.True(CBool(Invoke(f, "CreateMaintenanceCompanyInvoice", args)), CStr(args(2)))
                        Dim mci = CType(args(1), Common_Objects.MaintenanceCompanyInvoice)
                        quantity = CType(mci.LineItems(0), Common_Objects.MaintenanceCompanyInvoiceLineItem).Quantity
                        stored = CDec(mDB.Read("SELECT Quanity FROM MaintenanceCompanyInvoiceLineItems WHERE MCInvoiceID = ?", mci.MCInvoiceID).Rows(0)(0))
                    End Using
                End Sub)
        Assert.Equal(5D, quantity)
        Assert.Equal(5D, stored)
    End Sub

    ' A work order's maintenance company invoice is due on the day it was received when the
    ' vendor's account term is one word with no number of days, such as "COD".
    <Fact>
    Public Sub MaintenanceCompanyInvoice_OneWordTerm_IsDueWhenReceived()
        Dim er As String = ""
        Assert.True(mDB.Data.ExecuteSQL("INSERT INTO AcctTerms (AcctTerm, Days, IsDefault) VALUES ('COD', 0, false)", er), er)
        Dim term = CInt(mDB.Read("SELECT AcctTermID FROM AcctTerms WHERE AcctTerm = ?", "COD").Rows(0)(0))
        Dim due As Date
        Sta.Run(Sub()
                    Using f As New Caliber.frmProblem()
                        due = CDate(Invoke(f, "GetDueDate", term, #3/2/2026#))
                    End Using
                End Sub)
        Assert.Equal(#3/2/2026#, due)
    End Sub
End Class
