Imports System.Reflection
Imports System.Windows.Forms
Imports DevExpress.XtraTreeList.Nodes
Imports Xunit

' Jobs that rest on the values of the module, note, deposit, task and e-mail setting kinds (issue
' 30), each through the program's own forms, behind the edition check: the employee logged in, the
' sample book (Willow Creek HOA, an association; Harbor View Rentals, a rental client).
Public Class ClientKindJobTests
    Implements IClassFixture(Of LocalDatabase)

    Private Const Any As BindingFlags = BindingFlags.NonPublic Or BindingFlags.Public Or BindingFlags.Instance Or BindingFlags.Static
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
        Reports.Globals.DT = mDB.Data
        ' The note form's and the vendor form's parts reach the data through their own module's DT,
        ' which the program sets from the saved connection.
        GetType(Notes.frmNote).Assembly.GetType("Notes.Globals").GetProperty("DT").SetValue(Nothing, mDB.Data)
        GetType(AP___Vendor_Management.ucVendorInfo).Assembly.GetType("AP___Vendor_Management.Globals").GetProperty("DT").SetValue(Nothing, mDB.Data)
    End Sub

    ' Answers the dialogs a handler opens, as a user does: each tick hands the first open dialog of
    ' a type still waiting to its answer, which closes it.
    Private Shared Function Answer(answers As Dictionary(Of Type, Action(Of Form))) As Timer
        Dim t As New Timer With {.Interval = 300}
        AddHandler t.Tick, Sub()
                               For Each f As Form In Application.OpenForms.Cast(Of Form)().ToArray()
                                   Dim a As Action(Of Form) = Nothing
                                   If f.Visible AndAlso answers.TryGetValue(f.GetType(), a) Then answers.Remove(f.GetType()) : a(f) : Exit For
                               Next
                           End Sub
        t.Start()
        Return t
    End Function

    ' The association activated as a user does it (the client dashboard's Change dialog, Active
    ' ticked) is listed in the portfolio tree with the inactive clients hidden; choosing the rental
    ' client (shown with the inactive ones) opens its company dashboard (frmDXMainTreeView).
    <Fact>
    Public Sub ActivatedAssociation_IsListedInTheTree_AndTheRentalClientOpensItsCompanyDashboard()
        Sta.Run(Sub()
                    Caliber.Globals.gCore.LoadStubs()
                    Caliber.Globals.gCore.SetCurrentDataHierarchyObjects(Caliber.Globals.gCore.Clients.Cast(Of Common_Objects.Client)().First(Function(c) c.ClientID = 1))
                    Using uc As New Caliber.ucClient(), answering As Timer = Answer(New Dictionary(Of Type, Action(Of Form)) From {
                        {GetType(Caliber.frmChangeClientInfo), Sub(d)
                                                                   Field(Of CheckBox)(d, "chkActive").Checked = True
                                                                   Field(Of Button)(d, "btnOK").PerformClick()
                                                               End Sub}})
                        Click(uc, "btnChange")
                    End Using
                    Caliber.Globals.fMain = New Caliber.frmMain()
                    Caliber.Globals.gCore = New DataCore.Core(mDB.Data)
                    Using tv As New Caliber.frmDXMainTreeView(), host As New Form(), closer As New Timer With {.Interval = 1000, .Enabled = True}
                        AddHandler closer.Tick, Sub() Array.ForEach(Application.OpenForms.OfType(Of Common_Objects.frmStatus)().Where(Function(d) d.Visible).ToArray(), Sub(d) d.Close())
                        tv.uAdmin = New Caliber.ucAdmin()
                        host.Controls.Add(tv.uAdmin)
                        host.Show()
                        GetType(Caliber.frmMain).GetProperty("mAdmin", Any).SetValue(Caliber.Globals.fMain, tv.uAdmin)
                        tv.LoadControl()
                        Dim toggle = Field(Of DevExpress.XtraBars.BarButtonItem)(tv, "tsbShowHideInactiveClients")
                        If toggle.Caption <> "Show Inactive Clients" Then Click(tv, "tsbShowHideInactiveClients")
                        Dim tree = Field(Of DevExpress.XtraTreeList.TreeList)(tv, "tvMain")
                        Assert.Equal("Willow Creek HOA", CType(tree.Nodes(0).Nodes(0).Nodes(0).Tag, Common_Objects.Client).Name)
                        Assert.Equal(1, tree.Nodes(0).Nodes.Count)
                        Click(tv, "tsbShowHideInactiveClients")
                        tree.FocusedNode = tree.Nodes(0).Nodes(1)
                        Assert.Equal("Harbor View Rentals", CType(tree.FocusedNode.Tag, Common_Objects.Client).Name)
                        Dim company = Assert.IsType(Of Caliber.ucCompany)(Caliber.Globals.gCore.CurrentDashboard)
                        Sta.WaitForToolWindowWorkers(company)
                    End Using
                End Sub)
    End Sub

    ' The rental client's group (Harbor View Units) opens its dashboard on the main window, a suite form: the
    ' worker loads the tool windows through their own Invoke, each once (it nested without end).
    <Fact>
    Public Sub RentalGroup_OpensItsDashboard_WithItsUnits()
        Sta.Run(Sub()
                    Caliber.Globals.fMain = New Caliber.frmMain()
                    Caliber.Globals.gCore = New DataCore.Core(mDB.Data)
                    Using tv As New Caliber.frmDXMainTreeView(), host As New DevExpress.XtraEditors.XtraForm(), closer As New Timer With {.Interval = 1000, .Enabled = True}
                        AddHandler closer.Tick, Sub() Array.ForEach(Application.OpenForms.OfType(Of Common_Objects.frmStatus)().Where(Function(d) d.Visible).ToArray(), Sub(d) d.Close())
                        tv.uAdmin = New Caliber.ucAdmin()
                        host.Controls.Add(tv.uAdmin)
                        host.Show()
                        GetType(Caliber.frmMain).GetProperty("mAdmin", Any).SetValue(Caliber.Globals.fMain, tv.uAdmin)
                        tv.LoadControl()
                        ' The sample associations are inactive: the tree shows them after Show Inactive Clients.
                        Dim toggle As Object = Field(Of Object)(tv, "tsbShowHideInactiveClients")
                        If CStr(toggle.Caption) = "Show Inactive Clients" Then toggle.PerformClick()
                        ' The rental client's node, found by its text once the tree's load has put it there, opening the
                        ' branches (their children load as they open) as a user does until it shows.
                        Dim tree = Field(Of DevExpress.XtraTreeList.TreeList)(tv, "tvMain"), rental As TreeListNode = Nothing
                        Dim until As Date = Now.AddSeconds(30)
                        Do While rental Is Nothing AndAlso Now < until
                            Application.DoEvents()
                            Dim nodes = tree.GetNodeList().Cast(Of TreeListNode)().ToList()
                            rental = nodes.FirstOrDefault(Function(n) tree.Columns.Cast(Of DevExpress.XtraTreeList.Columns.TreeListColumn)().Any(Function(k) n.GetDisplayText(k) = "Harbor View Rentals"))
                            If rental Is Nothing Then nodes.Where(Function(n) n.HasChildren AndAlso Not n.Expanded).ToList().ForEach(Sub(n) n.Expanded = True)
                        Loop
                        Assert.NotNull(rental)
                        rental.Expanded = True
                        tree.FocusedNode = rental.Nodes.Cast(Of TreeListNode)().First(Function(n) TypeOf n.Tag Is Common_Objects.Group)
                        Dim dashboard = Assert.IsType(Of Caliber.ucRentalGrp)(Caliber.Globals.gCore.CurrentDashboard)
                        Sta.WaitForToolWindowWorkers(dashboard)
                        Assert.Equal({"101 - 8 Harbor View Dr", "102 - 8 Harbor View Dr"}, Caliber.Globals.gCore.CurrentGroup.AllUnits.Cast(Of Object)().Select(Function(u) u.ToString()).ToArray())
                    End Using
                End Sub)
    End Sub

    ' Remit Funds to Rental Owners lists the rental client (by division: the company, then the
    ' clients of no division) with its group, and not the association.
    <Fact>
    Public Sub RemitFunds_ListsTheRentalClient()
        Sta.Run(Sub()
                    Caliber.Globals.gCore.LoadStubs()
                    Using f As New Caliber.frmRemitFundsForRentalOwners()
                        Invoke(f, "LoadClients", False)
                        Dim root As TreeListNode = Field(Of DevExpress.XtraTreeList.TreeList)(f, "tvClients").Nodes(0)
                        Assert.Equal({"Harbor View Rentals"}, root.Nodes.Cast(Of TreeListNode)().Select(Function(n) CStr(n.GetValue(0))).ToArray())
                    End Using
                End Sub)
    End Sub

    ' Account notes: a unit account note and a unit note added from a home's account are saved on
    ' the account and the home, and read back by Refresh (frmAccountNotes.bbiAddNote).
    <Fact>
    Public Sub AccountNotes_SaveAUnitAccountNoteAndAUnitNote_ThatRefreshReadsBack()
        Sta.Run(Sub()
                    Caliber.Globals.gCore.CurrentUnit = New Common_Objects.Unit() With {.UnitID = 1, .ClientID = 1}
                    Caliber.Globals.gCore.CurrentUnitAccount = New Common_Objects.UnitAccount() With {.ID = 1, .ClientID = 1}
                    Using f As New Caliber.frmAccountNotes()
                        f.Show()
                        f.LoadForm(True, False)
                        For Each kind In {"rUnitAccount", "rUnit"}
                            Dim k As String = kind
                            Using Answer(New Dictionary(Of Type, Action(Of Form)) From {
                                {GetType(Caliber.frmSelectNoteType), Sub(d)
                                                                         Dim r As Object = d.Controls.Find(k, True)(0)
                                                                         r.Checked = True
                                                                         Click(d, "btnSelect")
                                                                     End Sub},
                                {GetType(Notes.frmNote), Sub(d)
                                                             d.Controls.Find("txtNote", True)(0).Text = "Note on " & k
                                                             Click(d, "btnSave")
                                                         End Sub}})
                                Click(f, "bbiAddNote")
                            End Using
                        Next
                        Invoke(f, "LoadNotes")
                        Dim grid = Field(Of ControlsLib.DJDataGridView)(f, "dgNotes")
                        Dim shown = Enumerable.Range(0, grid.AllRows.Count).Select(Function(i) CStr(grid.GetCellValue(grid.AllRows(i), 0)) & ": " & CStr(grid.GetCellValue(grid.AllRows(i), 2))).Where(Function(s) s.Contains("Note on ")).OrderBy(Function(s) s).ToArray()
                        Assert.Equal({"Unit Account: Note on rUnitAccount", "Unit: Note on rUnit"}, shown)
                    End Using
                End Sub)
    End Sub

    ' E-mail settings: switching the type shows each type's stored From address, and a type with
    ' none yet is added under its own kind (frmEmailSettings.cboTypes_SelectedIndexChanged).
    <Fact>
    Public Sub EmailSettings_SwitchingTheType_KeepsEachTypesFromAddress()
        Sta.Run(Sub()
                    Dim eml As New EmailFactory.Email(False)
                    eml.Settings.Add(New EmailFactory.Email.Setting With {.Type = EmailFactory.Email.Setting.EmailSettingTypes.Compliance, .FromAddress = "board@willowcreek.example.com"})
                    Caliber.Globals.SetGlobalEmailSetting(eml)
                    Using f As New Caliber.frmEmailSettings(True)
                        f.Show()
                        f.LoadForm()
                        Dim types As Object = Field(Of Object)(f, "cboTypes")
                        Dim from = Field(Of Control)(f, "txtFrom")
                        types.SelectedItem = "Compliance"
                        Assert.Equal("board@willowcreek.example.com", from.Text)
                        types.SelectedItem = "Letter"
                        from.Text = "letters@lakeside.example.com"
                        types.SelectedItem = "Compliance"
                        Assert.Equal("board@willowcreek.example.com", from.Text)
                        types.SelectedItem = "Letter"
                        Assert.Equal("letters@lakeside.example.com", from.Text)
                        Assert.Equal(EmailFactory.Email.Setting.EmailSettingTypes.Letter, eml.Settings.Cast(Of EmailFactory.Email.Setting)().Single(Function(s) s.FromAddress = from.Text).Type)
                    End Using
                End Sub)
    End Sub

    ' Manage Vendors opened on a vendor, as the vendor list's Open does (frmDXMain with its vendor ID): the window's
    ' own load finds the vendor and shows it, and an edit enables Save.
    <Fact>
    Public Sub ManageVendors_LoadsAVendor_AndAnEditEnablesSave()
        Dim id = CInt(mDB.Read("SELECT VendorID FROM Vendors WHERE CompanyName = ?", "Greenway Landscaping").Rows(0)(0))
        Sta.Run(Sub()
                    SharedObjects.Globals.MgmtCoAllowedAPAccounts = 2 + 128
                    Using f As New AP___Vendor_Management.frmDXMain(id, SharedObjects.Globals.gUsr, False)
                        f.Show()
                        Dim uc = Field(Of AP___Vendor_Management.ucVendorInfo)(f, "uVend")
                        Assert.Equal("555-0400", Field(Of Control)(uc, "txtPhone").Text)
                        Field(Of Control)(uc, "txtPhone").Text = "555-0401"
                        Assert.True(Field(Of Control)(uc, "btnSave").Enabled)
                    End Using
                End Sub)
    End Sub

    ' Scheduled tasks: a new "Generate Lockbox Validation Files" task opens the lockbox settings
    ' (frmScheduleItems.tsbNew_Click).
    <Fact>
    Public Sub ScheduleItems_NewLockboxValidationTask_OpensTheLockboxSettings()
        Sta.Run(Sub()
                    Dim opened As Form = Nothing
                    Using f As New Caliber.frmScheduleItems(False)
                        f.Show()
                        Using Answer(New Dictionary(Of Type, Action(Of Form)) From {
                            {GetType(Common_Objects.frmSchedTaskType), Sub(d)
                                                                          Dim cbo As Object = d.Controls.Find("cmbTaskType", True)(0)
                                                                          cbo.SelectedItem = CType(cbo.Items, IEnumerable).Cast(Of SharedObjects.ComboObj)().First(Function(i) i.Text = "Generate Lockbox Validation Files")
                                                                          Click(d, "btnSave")
                                                                      End Sub},
                            {GetType(Caliber.frmLockboxSchedulerSettings), Sub(d)
                                                                               opened = d
                                                                               d.Close()
                                                                           End Sub}})
                            Click(f, "tsbNew")
                        End Using
                    End Using
                    Assert.NotNull(opened)
                End Sub)
    End Sub

End Class
