Imports System.Reflection
Imports System.Windows.Forms
Imports Xunit

' Jobs mended by the issue 46 sweep of the note, picture and architectural names the project added
' with values of their own, each through the program's own form on the sample book.
Public Class Issue46SweepNTests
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
        Caliber.Globals.gMgmtCO = New Common_Objects.MgmtCo(SharedObjects.Globals.gUsr)
        Caliber.Globals.gCore = New DataCore.Core(mDB.Data)
    End Sub

    Private Shared Function Member(o As Object, name As String) As Object
        Dim t As Type = o.GetType()
        Do Until t Is Nothing
            Dim f = t.GetField(name, Any Or BindingFlags.DeclaredOnly)
            If f IsNot Nothing Then Return f.GetValue(o)
            Dim p = t.GetProperty(name, Any Or BindingFlags.DeclaredOnly)
            If p IsNot Nothing Then Return p.GetValue(o)
            t = t.BaseType
        Loop
        Return Nothing
    End Function

    ' The Notes toolbox of an association's dashboard (Willow Creek HOA) lists the notes on the
    ' association's record (NoteTypes.Toolbox was its own 19, so none came back).
    <Fact>
    Public Sub NotesToolbox_ListsTheAssociationsNotes()
        Dim notes As String() = Nothing
        Sta.Run(Sub()
                    Caliber.Globals.fMain = New Caliber.frmMain()
                    Caliber.Globals.gCore.LoadStubs()
                    Caliber.Globals.gCore.SetCurrentDataHierarchyObjects(Caliber.Globals.gCore.Clients.Cast(Of Common_Objects.Client)().First(Function(c) c.ClientID = 1))
                    Using f As New Caliber.frmNotesToolbox()
                        f.Show()
                        f.LoadForm()
                        Dim until As Date = Now.AddSeconds(30)
                        Do While CType(Member(f, "bwLoad"), System.ComponentModel.BackgroundWorker).IsBusy AndAlso Now < until
                            Application.DoEvents()
                        Loop
                        notes = CType(Member(f, "dgNotes"), ControlsLib.DJDataGridView).AllRows.Select(Function(r) CType(r.Tag, CommonClasses.Note).NoteText).ToArray()
                    End Using
                End Sub)
        Assert.Contains("Board asked for a pool fence quote", notes)
        Assert.Contains("Quote sent to the board", notes)
    End Sub
    Private Function LoadArcItem(id As Integer) As Caliber.ArchitecturalItem
        Dim er As String = "", ds As New DataSet
        Dim prm = New OleDb.OleDbParameter() {AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.Integer, id, "@ArchitecturalID")}
        Assert.True(mDB.Data.ExecuteSPFill("[LoadArchitecturalItem]", prm, "AI", ds, er), er)
        Return New Caliber.ArchitecturalItem(ds.Tables("AI").Rows.Cast(Of DataRow).Single())
    End Function

    ' Architectural request (Willow Creek HOA, 14 Willow Ln, "Architectural review"): a click on its
    ' done "Send letter" step, answered Yes, reverses the step: the letter's action is dropped and
    ' the step is open again when the request is loaded anew (Record_Letter, the reversal's letter
    ' case, was its own 9, and the stored step types are 0-5).
    <Fact>
    Public Sub ReversingASentLetterStep_OpensTheStepAgain()
        Dim er As String = "", ds As New DataSet
        Assert.True(mDB.Data.SelectFill("SELECT a.ArchitecturalID, s.StepID, s.StageID FROM ArchitecturalItems a JOIN ArchitecturalStages g ON g.ProcessID = a.ProcessID " &
                                        "JOIN ArcSteps s ON s.StageID = g.ID WHERE a.UnitID = 2 AND s.StepText = 'Application received'", "S", ds, er), er)
        Dim r = ds.Tables("S").Rows(0), id = CInt(r("ArchitecturalID")), stepID = CInt(r("StepID"))
        Dim act As New ArcClasses.ArcStepAction() With {.ArcID = id, .StageID = CInt(r("StageID")), .StepID = stepID, .StepType = AlmeVo.Enums.ArcStepActions.PrintedLetter,
            .StepText = "Printed 'Architectural Review Letter' for Ana Silva", .ActionDate = Today}
        Assert.True(act.Save(er, mDB.Data.ConnectionString, mDB.Data.URL, mDB.Data.ConnectionType, 1), er)
        Sta.Run(Sub()
                    Caliber.Globals.fMain = New Caliber.frmMain()
                    Caliber.Globals.gCore.LoadStubs()
                    Caliber.Globals.gCore.SetCurrentDataHierarchyObjects(Caliber.Globals.gCore.Clients.Cast(Of Common_Objects.Client)().First(Function(c) c.ClientID = 1))
                    Dim item = LoadArcItem(id)
                    Using f As New Caliber.frmArchitectural(item, item.UnitID, item.UnitAccountID, item.GroupID, item.ClientID), answerer As New Timer With {.Interval = 300, .Enabled = True}
                        AddHandler answerer.Tick, Sub() Array.ForEach(Application.OpenForms.Cast(Of Form)().Where(Function(d) d.Modal).ToArray(),
                                                                      Sub(d) d.Controls.OfType(Of Button)().FirstOrDefault(Function(b) b.Text.Replace("&", "") = "Yes")?.PerformClick())
                        f.Show()
                        CType(Member(f, "tabMain"), DevExpress.XtraTab.XtraTabControl).SelectedTabPage = CType(Member(f, "tpCheckListItemsDX"), DevExpress.XtraTab.XtraTabPage)
                        Dim gv = CType(Member(f, "gvSteps"), DevExpress.XtraGrid.Views.Grid.GridView)
                        Dim h = Enumerable.Range(0, gv.RowCount).First(Function(i) CType(gv.GetRow(i), ArcClasses.GridFriendlyArcStep).ArcStep.StepID = stepID)
                        Assert.True(CType(gv.GetRow(h), ArcClasses.GridFriendlyArcStep).ArcStep.ActionComplete)
                        f.GetType().GetMethod("gvSteps_RowCellClick", Any).Invoke(f, {gv, New DevExpress.XtraGrid.Views.Grid.RowCellClickEventArgs(New DevExpress.Utils.DXMouseEventArgs(MouseButtons.Left, 1, 5, 5, 0), h, gv.Columns(0), Nothing)})
                    End Using
                End Sub)
        Assert.DoesNotContain(stepID, LoadArcItem(id).StepActions.Select(Function(a) a.StepID))
    End Sub
End Class
