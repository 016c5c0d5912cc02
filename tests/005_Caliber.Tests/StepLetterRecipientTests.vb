Imports System.Windows.Forms
Imports Xunit

' Architectural request of 14 Willow Ln (Willow Creek HOA, "Architectural review", under Committee review), opened from the
' Architectural Viewer (Edit Item): its "Application received" step (it sends the Architectural Review Letter) clicked in the
' steps grid and Process Steps clicked, each question and the print dialog answered with their default: the step's action
' names the account contact the letter went to. The sent step (still selected) clicked again, the question whether to
' reverse it answered Yes: the letter's action is dropped and the step is open again when the request is loaded
' anew. With the stand-in services up (a printer among them), a run of its own (.ci/test: the trait Needs=services).
<Trait("Needs", "services")>
Public Class StepLetterRecipientTests
    Implements IClassFixture(Of LocalDatabase), IClassFixture(Of StandInServices)

    Private Const Any As Reflection.BindingFlags = Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Public Or Reflection.BindingFlags.Instance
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
    Public Sub ProcessedLetterStep_NamesTheAccountContact_AndReversingItOpensTheStepAgain()
        Dim id = CInt(mDB.Read("SELECT ArchitecturalID FROM ArchitecturalItems WHERE UnitID = ?", 2).Rows(0)(0))
        Dim sent As String() = Nothing, stepID As Integer
        AlmeVo.Globals.gUserSettingsPath = IO.Directory.CreateDirectory(IO.Path.Combine(IO.Path.GetTempPath(), "arc-" & Guid.NewGuid().ToString("N"))).FullName & "/" ' the viewer's own settings start unsaved
        Sta.Run(Sub()
                    Caliber.Globals.fMain = New Caliber.frmMain()
                    Caliber.Globals.gCore.LoadStubs()
                    Caliber.Globals.gCore.SetCurrentDataHierarchyObjects(Caliber.Globals.gCore.Clients.Cast(Of Common_Objects.Client)().First(Function(c) c.ClientID = 1))
                    Using tv As New Caliber.frmDXMainTreeView(), host As New Form(), v As New Caliber.frmDXArchitecturalViewer(),
                          answering As Timer = Answer(Sub(d)
                                                          If TypeOf d Is Caliber.frmArchFilter Then
                                                              Member(d, "chkApproved").Checked = True ' the viewer's filters: approved requests too
                                                              Click(d, "btnSave")
                                                          ElseIf d.AcceptButton IsNot Nothing Then
                                                              d.AcceptButton.PerformClick()
                                                          Else
                                                              d.Controls.OfType(Of Button)().FirstOrDefault(Function(b) {"OK", "Yes"}.Contains(b.Text.Replace("&", "")))?.PerformClick()
                                                          End If
                                                      End Sub)
                        tv.uAdmin = New Caliber.ucAdmin() With {.fTV = tv}
                        GetType(Caliber.frmMain).GetProperty("mAdmin", Any).SetValue(Caliber.Globals.fMain, tv.uAdmin)
                        host.Controls.Add(v)
                        host.Show()
                        Click(v, "tsbMiscFilter")
                        Click(v, "tsbReload")
                        Dim items = CType(Member(v, "gvMain"), DevExpress.XtraGrid.Views.Grid.GridView)
                        items.SelectRow(Enumerable.Range(0, items.RowCount).Single(Function(i) CInt(items.GetDataRow(i)("ArchitecturalID")) = id))
                        Click(v, "tsbEdit")
                        Using f = Application.OpenForms.OfType(Of Caliber.frmArchitectural)().Single()
                            CType(Member(f, "tabMain"), DevExpress.XtraTab.XtraTabControl).SelectedTabPage = CType(Member(f, "tpCheckListItemsDX"), DevExpress.XtraTab.XtraTabPage)
                            ' The user clicks the step's first cell.
                            Dim gv = CType(Member(f, "gvSteps"), DevExpress.XtraGrid.Views.Grid.GridView)
                            Dim clickStep = Sub()
                                                Dim grid = gv.GridControl.Controls.OfType(Of DataGridView)().Single()
                                                Dim h = Enumerable.Range(0, gv.RowCount).First(Function(i) CType(gv.GetRow(i), ArcClasses.GridFriendlyArcStep).ArcStep.StepText = "Application received")
                                                stepID = CType(gv.GetRow(h), ArcClasses.GridFriendlyArcStep).ArcStep.StepID
                                                Dim cell = grid.GetCellDisplayRectangle(grid.Columns.Cast(Of DataGridViewColumn)().First(Function(c) c.Tag Is gv.Columns(0)).Index, gv.GetVisibleIndex(h), False)
                                                Dim at As New MouseEventArgs(MouseButtons.Left, 1, cell.Left + cell.Width \ 2, cell.Top + cell.Height \ 2, 0)
                                                For Each m In {"OnMouseDown", "OnClick", "OnMouseClick", "OnMouseUp"} ' as the window system hands the grid a click
                                                    GetType(Control).GetMethod(m, Any).Invoke(grid, {at})
                                                Next
                                            End Sub
                            clickStep()
                            Click(f, "btnProcessSteps")
                            sent = mDB.Read("SELECT StepText FROM ArcStepActions WHERE ArcItemID = ?", id).Rows.Cast(Of DataRow)().Select(Function(r) CStr(r(0))).ToArray()
                            clickStep() ' the sent step, still selected: reversed (Yes)
                        End Using
                    End Using
                End Sub)
        Assert.Contains("Printed 'Architectural Review Letter' for Ana Silva", sent)
        Assert.DoesNotContain(stepID, LoadArcItem(id).StepActions.Select(Function(a) a.StepID))
    End Sub
    Private Function LoadArcItem(id As Integer) As Caliber.ArchitecturalItem
        Dim er As String = "", ds As New DataSet
        Dim prm = New OleDb.OleDbParameter() {AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.Integer, id, "@ArchitecturalID")}
        Assert.True(mDB.Data.ExecuteSPFill("[LoadArchitecturalItem]", prm, "AI", ds, er), er)
        Return New Caliber.ArchitecturalItem(ds.Tables("AI").Rows.Cast(Of DataRow).Single())
    End Function
End Class
