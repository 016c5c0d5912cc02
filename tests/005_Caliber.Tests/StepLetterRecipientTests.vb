Imports System.Windows.Forms
Imports Xunit

' Architectural request of 14 Willow Ln (Willow Creek HOA, "Architectural review", under Committee review): its "Application
' received" step (it sends the Architectural Review Letter) ticked and Process Steps clicked, each question and the print
' dialog answered with their default: the step's action names the account contact the letter went to. With the stand-in
' services up (a printer among them), a run of its own (.ci/test: the trait Needs=services).
<Trait("Needs", "services")>
Public Class StepLetterRecipientTests
    Implements IClassFixture(Of LocalDatabase), IClassFixture(Of StandInServices)

    Private ReadOnly mDB As LocalDatabase

    Public Sub New(db As LocalDatabase, queue As StandInServices)
        mDB = db
        Caliber.Globals.DT = mDB.Data
        Common_Objects.Globals.DT = mDB.Data
        GetType(CaliberPrinting.PrintEngine).Assembly.GetType("CaliberPrinting.Globals").GetProperty("DT").SetValue(Nothing, mDB.Data)
        SharedObjects.Globals.gUsr = New SharedObjects.Usr(0, AlmeVo.Enums.UserTypes.Employee, "manager", "Welcome1")
        Dim er As String = ""
        Assert.True(mDB.Data.Login(er), er)
        Caliber.Globals.gMgmtCO = New Common_Objects.MgmtCo(SharedObjects.Globals.gUsr)
        Caliber.Globals.gCore = New DataCore.Core(mDB.Data)
    End Sub

    <Fact>
    Public Sub ProcessedLetterStep_NamesTheAccountContact()
        Dim id = CInt(mDB.Read("SELECT ArchitecturalID FROM ArchitecturalItems WHERE UnitID = ?", 2).Rows(0)(0))
        Sta.Run(Sub()
                    Caliber.Globals.fMain = New Caliber.frmMain()
                    Caliber.Globals.gCore.LoadStubs()
                    Caliber.Globals.gCore.SetCurrentDataHierarchyObjects(Caliber.Globals.gCore.Clients.Cast(Of Common_Objects.Client)().First(Function(c) c.ClientID = 1))
                    Dim ds As New DataSet, er As String = ""
                    Assert.True(mDB.Data.ExecuteSPFill("[LoadArchitecturalItem]", {AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.Integer, id, "@ArchitecturalID")}, "AI", ds, er), er)
                    Dim item As New Caliber.ArchitecturalItem(ds.Tables("AI").Rows(0))
                    Using f As New Caliber.frmArchitectural(item, item.UnitID, item.UnitAccountID, item.GroupID, item.ClientID), answering As Timer = Answer(Sub(d) If d.AcceptButton IsNot Nothing Then d.AcceptButton.PerformClick() Else d.Controls.OfType(Of Button)().FirstOrDefault(Function(b) {"OK", "Yes"}.Contains(b.Text.Replace("&", "")))?.PerformClick())
                        f.Show()
                        CType(Member(f, "tabMain"), DevExpress.XtraTab.XtraTabControl).SelectedTabPage = CType(Member(f, "tpCheckListItemsDX"), DevExpress.XtraTab.XtraTabPage)
                        Dim gv = CType(Member(f, "gvSteps"), DevExpress.XtraGrid.Views.Grid.GridView)
                        Dim h = Enumerable.Range(0, gv.RowCount).First(Function(i) CType(gv.GetRow(i), ArcClasses.GridFriendlyArcStep).ArcStep.StepText = "Application received")
                        Invoke(f, "gvSteps_RowCellClick", gv, New DevExpress.XtraGrid.Views.Grid.RowCellClickEventArgs(New DevExpress.Utils.DXMouseEventArgs(MouseButtons.Left, 1, 5, 5, 0), h, gv.Columns(0), Nothing))
                        Click(f, "btnProcessSteps")
                    End Using
                End Sub)
        Assert.Contains("Printed 'Architectural Review Letter' for Ana Silva", mDB.Read("SELECT StepText FROM ArcStepActions WHERE ArcItemID = ?", id).Rows.Cast(Of DataRow)().Select(Function(r) CStr(r(0))))
    End Sub
End Class
