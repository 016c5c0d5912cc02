' Runs four jobs through the program's own forms against the shared sample database: saving a
' corporate client's accounting settings, generating a sign-in sheet with a long date, opening a
' note and the toolbox menu for a rental client, and running the AR aging report from the reports
' toolbox. The constructor sets the DT global of the Caliber, Common_Objects, Reports and Notes
' assemblies to the fixture's database, signs in the manager and builds gCore with its stubs, so
' each form finds a logged-in user and loaded clients. Each test does its form work inside Sta.Run
' and gives Answer a callback that closes or confirms the dialogs the form raises. Results are
' kept in locals and asserted only after Sta.Run returns.
Imports System.Reflection
Imports System.Windows.Forms
Imports Xunit

' A corporate client's accounting settings, the sign-in sheet's long date and a rental client's note, toolbox
' menu and AR aging: each job through the program's own forms on the sample book.
Public Class CorporateSettingsAndRentalTests
    Implements IClassFixture(Of LocalDatabase)

    ''' <summary>
    ''' Instance members of any visibility, for the reflection calls that reach the forms'
    ''' non-public fields and methods, such as uAdmin_RaiseToolboxPanel and RunReportNow.
    ''' </summary>
    Private Const Any As BindingFlags = BindingFlags.NonPublic Or BindingFlags.Public Or BindingFlags.Instance
    Private ReadOnly mDB As LocalDatabase

    Public Sub New(db As LocalDatabase)
        mDB = db
        Caliber.Globals.DT = mDB.Data
        Common_Objects.Globals.DT = mDB.Data
        Reports.Globals.DT = mDB.Data
        ' Notes.Globals is reached by reflection through the frmNote assembly, and its shared DT
        ' property is set with a Nothing target, so the note form opened in the rental test reads
        ' the same database.
        GetType(Global.Notes.frmNote).Assembly.GetType("Notes.Globals").GetProperty("DT").SetValue(Nothing, mDB.Data)
        ' User 0 with the manager's credentials; Login must succeed before gCore and MgmtCo are
        ' built, and its error text er becomes the assertion message when it fails.
        SharedObjects.Globals.gUsr = New SharedObjects.Usr(0, AlmeVo.Enums.UserTypes.Employee, "manager", "Welcome1")
        Dim er As String = ""
        Assert.True(mDB.Data.Login(er), er)
        Caliber.Globals.gCore = New DataCore.Core(mDB.Data)
        Caliber.Globals.gCore.LoadStubs()
        Caliber.Globals.gMgmtCO = New Common_Objects.MgmtCo(SharedObjects.Globals.gUsr)
        Caliber.Globals.gDepositSettings = New Common_Objects.DepositSettings()
    End Sub

    ''' <summary>
    ''' Returns the first column of the first row as an Integer, with values filling the ?
    ''' placeholders in order; an empty result throws on Rows(0) rather than giving zero.
    ''' </summary>
    Private Function Scalar(sql As String, ParamArray values As Object()) As Integer
        Return CInt(mDB.Read(sql, values).Rows(0)(0))
    End Function

    ' Company dashboard > Settings (the corporate accounting client, Lakeside Corporate), saved: the
    ' client stays the corporate accounting client the program loads (the form stores the kind that
    ' LoadCorporateClient and the others look for).
    <Fact>
    Public Sub CorporateAccountingSettings_Saved_StayTheCorporateClient()
        Dim id As Integer = Scalar("SELECT ClientID FROM Clients WHERE ClientCode = 'LPM'")
        Caliber.Globals.gCore.SetCurrentDataHierarchyObjects(Caliber.Globals.gCore.GetObjectFromIDFull(DataCore.Core.MainObjectTypes.Client, id))
        Sta.Run(Sub()
                    Using f As New Caliber.frmChangeCorpClientAccountingInfo(False), t = Answer(Sub(d) d.Close())
                        f.Show()
                        ' btnSave must leave the form with DialogResult.OK; any dialog the save
                        ' raises is closed by the Answer callback.
                        Click(f, "btnSave")
                        Assert.Equal(DialogResult.OK, f.DialogResult)
                    End Using
                End Sub)
        ' Checked after the form is disposed and outside Sta.Run: LoadCorporateClient reads what
        ' the save stored, so a matching ClientID shows the stored kind is the one it looks for.
        Assert.Equal(id, Caliber.Globals.gCore.LoadCorporateClient().ClientID)
    End Sub

    ' Generate Sign-in Sheet (Willow Creek HOA) with the date shown in its Long form: the sheet's
    ' heading carries the long date, the form the options store.
    <Fact>
    Public Sub SignInSheet_LongDate_IsPrintedInItsLongForm()
        Dim html As String = "", er As String = ""
        Sta.Run(Sub()
                    ' A fresh folder per run, ending in the separator, so gUserSettingsPath starts
                    ' empty and is not shared with other tests.
                    Caliber.Globals.gUserSettingsPath = IO.Directory.CreateDirectory(IO.Path.Combine(IO.Path.GetTempPath(), "signinb6-" & Guid.NewGuid().ToString("N"))).FullName & IO.Path.DirectorySeparatorChar
                    Using f As New Caliber.frmSignInSheetOptions(1, "Willow Creek HOA"), t = Answer(Sub(d) d.Close())
                        f.Show()
                        ' Title off and date on in its long form for a fixed date, so the
                        ' heading's date text can be matched exactly afterwards.
                        CType(Member(f, "chkTitle"), ControlsLib.TGCheckBox).Checked = False
                        CType(Member(f, "chkDate"), ControlsLib.TGCheckBox).Checked = True
                        CType(Member(f, "rDateLong"), RadioButton).Checked = True
                        CType(Member(f, "dpDate"), ControlsLib.BMDatePicker).Value = #3/2/2026#
                        Click(f, "btnNext")
                        Dim sw = Stopwatch.StartNew()
                        ' Waits until the form reports success or an error message, polling every
                        ' 100 ms and giving up after 60 seconds; after a timeout er stays empty,
                        ' so an empty html then fails the Contains check rather than the test
                        ' hanging.
                        Do Until CBool(Member(f, "mReportResult")) OrElse CStr(Member(f, "mReportErMsg")) <> "" OrElse sw.Elapsed.TotalSeconds > 60
                            Threading.Thread.Sleep(100)
                        Loop
                        er = CStr(Member(f, "mReportErMsg"))
                        html = CType(Member(f, "rpt"), CommonClasses.ReportBase).mHTML
                    End Using
                End Sub)
        Assert.True(er = "", er)
        ' The VB date literal is month/day/year whatever the culture, while both string forms
        ' follow the machine's culture; the DoesNotContain check rules out a heading that carries
        ' the short numeric form in place of the spelled-out one.
        Assert.Contains(#3/2/2026#.ToLongDateString(), html)
        Assert.DoesNotContain(#3/2/2026#.ToShortDateString(), html)
    End Sub

    ' Harbor View Rentals (a rental client): a new note on its architectural request offers "Owner OK"
    ' as its violation notes do, and the account dashboard's toolbox menu names its accounts "Tenant
    ' Accounts" as the main window's Account menu does (both test the rental module the rental clients store).
    <Fact>
    Public Sub RentalClient_NoteAndToolboxMenu_TakeTheRentalBranch()
        Dim er As String = "", ds As New DataSet
        ' Unit account 5 of client 2 gives the unit and group that the architectural item and its
        ' form are built for.
        Assert.True(mDB.Data.SelectFill("SELECT UnitID, GroupID FROM UnitAccounts WHERE UnitAccountID = 5 AND ClientID = 2", "U", ds, er), er)
        Dim unitID = CInt(ds.Tables("U").Rows(0)(0)), groupID = CInt(ds.Tables("U").Rows(0)(1))
        ' Inserts a Fence request for that unit and reads the new ArchitecturalID back through
        ' RETURNING; if no Fence type exists, the SELECT inserts nothing and Scalar throws.
        Dim arcID = Scalar("INSERT INTO ArchitecturalItems (ClientID, GroupID, UnitID, TAcctID, ProcessStartDate, Status, RequestTypeID, PrimaryStatus, CreatedByType, CreatedBy, ModifiedBy) " &
                           "SELECT 2, ?, ?, 0, '2026-02-04', 0, ID, -1, 1, 1, 1 FROM ArchitecturalTypes WHERE ArchitecturalType = 'Fence' RETURNING ArchitecturalID", groupID, unitID)
        ' The item is loaded through the same stored procedure the program uses, and Single
        ' requires exactly one row back.
        Dim prm = New OleDb.OleDbParameter() {AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.Integer, arcID, "@ArchitecturalID")}
        Assert.True(mDB.Data.ExecuteSPFill("[LoadArchitecturalItem]", prm, "AI", ds, er), er)
        Dim item As New Caliber.ArchitecturalItem(ds.Tables("AI").Rows.Cast(Of DataRow).Single())
        Dim caption As String = "", toolboxes As String() = Nothing
        Sta.Run(Sub()
                    ' frmMain must exist and be set as fMain before the toolbox panel is raised on
                    ' it, and client 2 is made current before either form opens.
                    Dim fm As New Caliber.frmMain()
                    Caliber.Globals.fMain = fm
                    Caliber.Globals.gCore.SetCurrentDataHierarchyObjects(Caliber.Globals.gCore.Clients.Cast(Of Common_Objects.Client)().First(Function(c) c.ClientID = 2))
                    Using f As New Caliber.frmArchitectural(item, unitID, 5, groupID, 2),
                          t = Answer(Sub(d)
                                         ' Only the note form's chkBoardOK text is recorded; every
                                         ' dialog, the note included, is then closed unchanged.
                                         If TypeOf d Is Global.Notes.frmNote Then caption = CType(Member(d, "chkBoardOK"), Control).Text
                                         d.Close()
                                     End Sub)
                        f.Show()
                        Click(f, "tsbNewNoteDX")
                    End Using
                    ' The private method is invoked directly with the MainAccount dashboard and an
                    ' empty point; the menu's item texts are then read and the menu is closed.
                    fm.GetType().GetMethod("uAdmin_RaiseToolboxPanel", Any).Invoke(fm, {AlmeVo.Enums.Dashboards.MainAccount, Drawing.Point.Empty})
                    toolboxes = fm.ToolboxMenu.clstToolboxes.Items.Cast(Of Object)().Select(Function(i) i.ToString()).ToArray()
                    fm.ToolboxMenu.Close()
                End Sub)
        Assert.Equal("Owner OK", caption)
        Assert.Contains("Tenant Accounts", toolboxes)
    End Sub

    ' Harbor View Rentals > Reporting > Accounts Receivable Aging Report: the owner accounts are listed
    ' under their rental group (the toolbox passes the rental module as the report's rental flag).
    <Fact>
    Public Sub RentalClient_ARAgingFromTheReportsToolbox_ListsUnderTheRentalGroup()
        Dim html As String = ""
        Sta.Run(Sub()
                    Caliber.Globals.fMain = New Caliber.frmMain()
                    Caliber.Globals.gCore.SetCurrentDataHierarchyObjects(Caliber.Globals.gCore.Clients.Cast(Of Common_Objects.Client)().First(Function(c) c.ClientID = 2))
                    Using host As New Form(), f As New Caliber.frmReports(0, AlmeVo.Enums.ReportsToolboxTypes.ClientLevel),
                          t = Answer(Sub(d)
                                         ' The report options dialog is confirmed with its
                                         ' defaults so the report runs; any other dialog is
                                         ' closed.
                                         If TypeOf d Is Common_Objects.frmReportOptionsCC Then Click(d, "btnOK") Else d.Close()
                                     End Sub)
                        host.Controls.Add(f)
                        host.Show()
                        f.LoadClientDetail()
                        Dim grid = CType(Member(f, "dgMain"), ControlsLib.DJDataGridView), sw = Stopwatch.StartNew()
                        ' Matches the grid row whose Tag is a ComboObj carrying the AR aging
                        ' report type; the ID is read late-bound through CObj, so the check needs
                        ' no reference to the ComboObj type.
                        Dim isAging As Func(Of DataGridViewRow, Boolean) = Function(r) r.Tag IsNot Nothing AndAlso r.Tag.GetType().Name = "ComboObj" AndAlso CInt(CObj(r.Tag).ID) = AlmeVo.Enums.ReportTypes.ARAgingReport
                        ' The rows may arrive after LoadClientDetail returns, so the loop pumps
                        ' messages with DoEvents; if the row never appears within 60 seconds,
                        ' First throws.
                        Do Until grid.AllRows.Any(isAging) OrElse sw.Elapsed.TotalSeconds > 60
                            Application.DoEvents()
                            Threading.Thread.Sleep(50)
                        Loop
                        grid.SelectRow(grid.AllRows.First(isAging))
                        ' The overload taking no parameters is chosen explicitly with
                        ' Type.EmptyTypes; the report it starts is then the single entry in
                        ' mListThreadedReports.
                        f.GetType().GetMethod("RunReportNow", Any, Nothing, Type.EmptyTypes, Nothing).Invoke(f, Nothing)
                        Dim report = CType(Member(f, "mListThreadedReports"), List(Of CommonClasses.ReportBase)).Single()
                        ' The same stopwatch keeps running, so this wait ends 120 seconds after
                        ' the grid wait began, not 120 seconds after the report started.
                        Do Until Not String.IsNullOrEmpty(report.mHTML) OrElse sw.Elapsed.TotalSeconds > 120
                            Application.DoEvents()
                            Threading.Thread.Sleep(50)
                        Loop
                        html = report.mHTML
                    End Using
                End Sub)
        ' The group heading cell, with its space before the closing tag, shows that the accounts
        ' are listed under the rental group.
        Assert.Contains("Harbor View Units </th>", html)
    End Sub
End Class
