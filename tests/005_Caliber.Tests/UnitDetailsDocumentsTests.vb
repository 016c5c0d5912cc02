' Runs a home's account dashboard on an STA thread, shows Unit Details through the main form's
' View menu, uploads a text file on its Documents tab and saves, then checks in the database that
' the upload was stored with its title. A second test adds attribute categories and checks which
' of them the Unit Details attribute tree places at its top level. The constructor signs in and
' sets the globals the forms read, including a new temporary settings folder for each test, since
' xUnit builds a new instance of the class for each one. In the upload test, a fast timer answers
' every modal dialog and keeps track of the loading dialogs.
Imports System.Reflection
Imports System.Windows.Forms
Imports DevExpress.XtraBars.Docking
Imports Xunit

' A home's documents uploaded in Unit Details on the account dashboard: home 3 (WCH-0003) opened, View > Documents and
' View > Unit Details, a text file uploaded on Unit Details' Documents tab with its title, then the Parameters tab's
' Save. The loads of the dashboard that showing Unit Details brings find the window shown.
Public Class UnitDetailsDocumentsTests
    Implements IClassFixture(Of LocalDatabase)

    ''' <summary>
    ''' These binding flags reach non-public members by reflection: frmMain's mAdmin property and
    ''' FileDialog's OnClickOpenSaveButton.
    ''' </summary>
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
        Caliber.Globals.gDepositSettings = New Common_Objects.DepositSettings()
        Dim dir = IO.Path.Combine(IO.Path.GetTempPath(), Guid.NewGuid().ToString("N"))
        IO.Directory.CreateDirectory(dir)
        ' The trailing separator is kept because other code appends names to gUserSettingsPath by
        ' plain concatenation.
        Caliber.Globals.gUserSettingsPath = dir & IO.Path.DirectorySeparatorChar
    End Sub

    <Fact>
    Public Sub UnitDetails_UploadedDocuments_AreStoredBySave()
        ' The upload is a uniquely named temporary text file, deleted after the run and before the
        ' assertions.
        Dim file = IO.Path.Combine(IO.Path.GetTempPath(), Guid.NewGuid().ToString("N") & ".txt")
        IO.File.WriteAllText(file, "No glass by the pool.")
        Dim loads As New List(Of Boolean)
        Sta.Run(Sub()
                    Dim core = Caliber.Globals.gCore
                    core.LoadStubs()
                    Dim g = core.Groups.Cast(Of Common_Objects.Group)().Single(Function(x) x.ID = 1)
                    ' Group 1 becomes the current hierarchy before its unit stubs are loaded. Home
                    ' 3 is then taken from that group's units, and its account is loaded by ID 3;
                    ' each Single throws if the item is missing.
                    core.SetCurrentDataHierarchyObjects(g)
                    core.Units.LoadStubs(g)
                    core.CurrentUnit = g.AllUnits.Cast(Of Common_Objects.Unit)().Single(Function(u) u.UnitID = 3)
                    core.CurrentUnitAccount = Common_Objects.CommonFunctions.LoadUnitAccount(3)
                    Caliber.Globals.fMain = New Caliber.frmMain()
                    Dim admin As New Caliber.ucAdmin()
                    ' mAdmin is set by reflection to this ucAdmin, whose uAcct is the dashboard
                    ' built below, linking the main form's menu items to the hosted dashboard.
                    GetType(Caliber.frmMain).GetProperty("mAdmin", Any).SetValue(Caliber.Globals.fMain, admin)
                    Using host As New Form With {.Width = 1024, .Height = 700}, dashboard As New Caliber.ucAcct With {.Dock = DockStyle.Fill},
                          user As New Timer With {.Interval = 20, .Enabled = True}
                        admin.uAcct = dashboard
                        Dim watching As Boolean = False
                        Dim seen As New HashSet(Of Form)
                        ' What the user answers: the file dialog and the title box of the upload, the message box; a loading
                        ' dialog left open after its load ended is closed. Each load of the dashboard while View > Unit Details
                        ' runs is noted with whether Unit Details was shown then.
                        AddHandler user.Tick, Sub()
                                                  Dim shown = Application.OpenForms.Cast(Of Form)().Where(Function(f) f.Visible).ToArray()
                                                  For Each f In shown.OfType(Of Common_Objects.frmStatus)()
                                                      ' seen makes each loading dialog count once, and
                                                      ' only while watching is set. The value recorded is
                                                      ' whether the Unit Details dock panel was visible at
                                                      ' that moment, and any False fails the test.
                                                      If watching AndAlso seen.Add(f) Then loads.Add(dashboard.Controls.OfType(Of DockPanel)().Single(Function(p) p.Text = "Unit Details").Visible)
                                                      ' A loading dialog is closed only once
                                                      ' bwLoadToolboxes is no longer busy.
                                                      If Not Field(Of System.ComponentModel.BackgroundWorker)(dashboard, "bwLoadToolboxes").IsBusy Then f.Close()
                                                  Next
                                                  ' The last visible modal window that is not a
                                                  ' loading dialog is picked. Its Tag marks it as
                                                  ' answered, so later ticks do not act on it twice.
                                                  Dim d = shown.Where(Function(f) f.Modal AndAlso Not TypeOf f Is Common_Objects.frmStatus).LastOrDefault()
                                                  If d Is Nothing OrElse d.Tag IsNot Nothing Then Return
                                                  d.Tag = "answered"
                                                  If d.GetType().Name = "DialogForm" Then
                                                      ' For the file dialog's window, owner is the
                                                      ' FileDialog itself: its file name box gets the
                                                      ' path, and its Open handler is invoked as a click
                                                      ' on Open would.
                                                      Dim dialog = Member(d, "owner")
                                                      Field(Of Control)(dialog, "fileNameComboBox").Text = file
                                                      GetType(FileDialog).GetMethod("OnClickOpenSaveButton", Any).Invoke(dialog, {dialog, EventArgs.Empty})
                                                  ElseIf d.Text = "Title of Document" Then
                                                      d.Controls.OfType(Of TextBox)().Single().Text = "Pool Rules 2026"
                                                      ' Setting DialogResult closes the title box with OK,
                                                      ' keeping the typed title.
                                                      d.DialogResult = DialogResult.OK
                                                  Else
                                                      d.Close()
                                                  End If
                                              End Sub
                        host.Controls.Add(dashboard)
                        host.Show()
                        dashboard.LoadForm(False, False)
                        Dim main = Caliber.Globals.fMain
                        main.DocumentsToolStripMenuItem1.PerformClick()
                        ' watching is set only across the Unit Details click, so only the loads
                        ' that this click brings are recorded.
                        watching = True
                        main.UnitDetailsToolStripMenuItem.PerformClick()
                        watching = False
                        Dim tabs = Field(Of DevExpress.XtraTab.XtraTabControl)(dashboard.fUD, "TabControl1")
                        tabs.SelectedTabPage = Field(Of DevExpress.XtraTab.XtraTabPage)(dashboard.fUD, "tpDocuments")
                        Dim docs = Field(Of CaliberDocuments.ucDocuments)(dashboard.fUD, "uDocs")
                        ' The upload waits until the documents list has finished loading.
                        Sta.WaitFor(Function() Not Field(Of System.ComponentModel.BackgroundWorker)(docs, "bwLoad").IsBusy)
                        Click(docs, "tsbNew")
                        tabs.SelectedTabPage = Field(Of DevExpress.XtraTab.XtraTabPage)(dashboard.fUD, "tpParameters")
                        Click(dashboard.fUD, "btnSave")
                        ' The dashboard's tool window workers are waited on before the forms are
                        ' disposed.
                        Sta.WaitForToolWindowWorkers(dashboard)
                    End Using
                End Sub)
        IO.File.Delete(file)
        ' An empty loads list also passes this assertion.
        Assert.DoesNotContain(False, loads)
        Dim ds As New DataSet, er As String = ""
        Assert.True(mDB.Data.SelectFill("SELECT DocTitle FROM Documents WHERE ItemType = 3 AND ItemID = 3 ORDER BY DocumentID", "D", ds, er), er)
        ' Exactly one stored document with this title is expected for item type 3 and item 3.
        Assert.Equal({"Pool Rules 2026"}, ds.Tables("D").Rows.Cast(Of DataRow)().Select(Function(r) CStr(r("DocTitle"))).ToArray())
    End Sub

    ' The Attributes tab of a Harbor View home (home 4) with two top-level categories, Interior (Kitchen under it)
    ' and Exterior: both stand at the top of the tree.
    <Fact>
    Public Sub UnitDetails_AttributeCategories_StandAtTheirLevels()
        Dim er As String = ""
        ' Two top-level categories (ParentID 0), and then Kitchen is given Interior's CategoryID
        ' as its parent.
        Assert.True(mDB.Data.ExecuteSQL("INSERT INTO AttributeCategories (ObjectType, ParentID, CategoryName, DisplayOrder) VALUES (3, 0, 'Interior', 1), (3, 0, 'Exterior', 2)", er), er)
        Assert.True(mDB.Data.ExecuteSQL("INSERT INTO AttributeCategories (ObjectType, ParentID, CategoryName, DisplayOrder) SELECT 3, CategoryID, 'Kitchen', 1 FROM AttributeCategories WHERE CategoryName = 'Interior'", er), er)
        Dim tree As New List(Of String)
        Sta.Run(Sub()
                    Dim core = Caliber.Globals.gCore
                    core.LoadStubs()
                    Dim g = core.Groups.Cast(Of Common_Objects.Group)().Single(Function(x) x.ID = 2)
                    core.SetCurrentDataHierarchyObjects(g)
                    core.Units.LoadStubs(g)
                    core.CurrentUnit = g.AllUnits.Cast(Of Common_Objects.Unit)().Single(Function(u) u.UnitID = 4)
                    Using details As New Caliber.frmUnitDetailsNew()
                        ' LoadAttributeData is invoked directly, without showing the form.
                        Invoke(details, "LoadAttributeData")
                        For Each n As DevExpress.XtraTreeList.Nodes.TreeListNode In Field(Of DevExpress.XtraTreeList.TreeList)(details, "tvAttrib").Nodes
                            ' Each top-level node is recorded with its child count, so Interior
                            ' with Kitchen under it reads "Interior (1)".
                            tree.Add(CStr(n.GetValue(0)) & " (" & n.Nodes.Count & ")")
                        Next
                    End Using
                End Sub)
        ' Kitchen must sit under Interior, not at the top, and the top-level nodes must come in
        ' this order.
        Assert.Equal({"Interior (1)", "Exterior (0)"}, tree.ToArray())
    End Sub
End Class
