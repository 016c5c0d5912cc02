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
    End Sub

    Private Shared Function Member(o As Object, name As String) As Object
        Dim p = o.GetType().GetProperty(name, Any)
        Return If(p IsNot Nothing, p.GetValue(o), o.GetType().GetField(name, Any).GetValue(o))
    End Function

    ' Saves as the Save button does; a message box the save asks is answered with its default button.
    Private Shared Sub Save(f As Caliber.frmProblem)
        Using answerer As New Timer With {.Interval = 300, .Enabled = True}
            AddHandler answerer.Tick, Sub() Array.ForEach(Application.OpenForms.Cast(Of Form)().Where(Function(d) d.Modal AndAlso d.AcceptButton IsNot Nothing).ToArray(), Sub(d) d.AcceptButton.PerformClick())
            f.GetType().GetMethod("btnSave_Click", Any).Invoke(f, {Member(f, "btnSave"), EventArgs.Empty})
        End Using
    End Sub

    <Fact>
    Public Sub NewWorkOrdersWithTheirLetter_WaitToPrintIt()
        ' The Welcome Letter used for work orders too, as the templates form saves its usages.
        Dim er As String = ""
        Dim letter As New Common_Objects.Template(mDB.Read("SELECT * FROM LoadTemplate(?)", 3).Rows(0), SharedObjects.Globals.gUsr)
        letter.Usage = letter.Usage Or (1 << AlmeVo.Enums.TemplateUsageTypes.WorkOrder)
        Assert.True(letter.Save(er), er)
        Dim saved As New List(Of Integer)
        Sta.Run(Sub()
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
                            Assert.Equal("Welcome Letter", CType(Member(f, "cboTemplates"), Control).Text)
                            Save(f)
                            saved.Add(CType(Member(f, "curProblem"), Common_Objects.MaintenanceProblem).ProblemID)
                        End Using
                    Next
                End Sub)
        For Each id In saved
            Assert.Equal("Welcome Letter", CStr(mDB.Read("SELECT TemplateName FROM ProblemViewerRow WHERE ProblemID = ?", id).Rows(0)(0)))
        Next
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
