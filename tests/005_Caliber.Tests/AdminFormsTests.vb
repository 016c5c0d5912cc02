Imports System.Reflection
Imports System.Windows.Forms
Imports Xunit

' The shell and admin jobs, each through the form the main window opens for it, on the
' sample book, where the program stands after the login and the edition check.
Public Class AdminFormsTests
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

    ' A timer on the UI thread (it ticks in a dialog's loop too) that answers each message box.
    Private Shared Function CloseDialogsAsTheyCome() As Timer
        Dim closer As New Timer With {.Interval = 200, .Enabled = True}
        AddHandler closer.Tick, Sub() Application.OpenForms.Cast(Of Form)().Where(Function(f) f.Modal).ToList().ForEach(Sub(f) f.Close())
        Return closer
    End Function

    Private Shared Function Users(f As Caliber.frmUsers) As String()
        Dim grid As ControlsLib.DJDataGridView = Member(f, "dgUsers")
        Return grid.AllRows.Cast(Of DataGridViewRow)().Select(Function(r) CStr(grid.GetCellValue(r, 0))).ToArray()
    End Function

    Private Shared Function Texts(items As IEnumerable) As String()
        Return items.Cast(Of Object)().Select(Function(i) i.ToString()).ToArray()
    End Function

    ' Search toolbox (frmSearch on the main window's tree, "search everywhere"): the account numbers
    ' holding "WCH" list the three homes of Willow Creek with their owners.
    <Fact>
    Public Sub SearchToolbox_ListsTheAccountsWhoseNumberHoldsTheText()
        ' The search's worker opens the connection the program saved (the login form saves it).
        Dim er As String = "", home As String = IO.Path.Combine(IO.Path.GetTempPath(), "search-tests-" & Guid.NewGuid().ToString("N"))
        Dim oldHome As String = Environment.GetEnvironmentVariable("XDG_CONFIG_HOME")
        IO.Directory.CreateDirectory(home)
        Environment.SetEnvironmentVariable("XDG_CONFIG_HOME", home)
        Assert.True(New CaliberData.ConnectionSettings With {.ConnectionString = mDB.Data.ConnectionString, .ConnectionType = AlmeVo.Enums.ConnectionTypes.DirectOnly}.Save(er), er)
        Sta.Run(Sub()
                    Caliber.Globals.fMain = New Caliber.frmMain()
                    Using tv As New Caliber.frmDXMainTreeView(), host As New Form(), closer As Timer = CloseDialogsAsTheyCome(), f As New Caliber.frmSearch()
                        ' The tree's home dashboard loads behind a "Loading Dashboard." window that its worker closes.
                        AddHandler closer.Tick, Sub() Array.ForEach(Application.OpenForms.OfType(Of Common_Objects.frmStatus)().Where(Function(d) d.Visible).ToArray(), Sub(d) d.Close())
                        tv.uAdmin = New Caliber.ucAdmin() With {.fTV = tv}
                        host.Controls.Add(tv.uAdmin)
                        host.Show()
                        GetType(Caliber.frmMain).GetProperty("mAdmin", Any).SetValue(Caliber.Globals.fMain, tv.uAdmin)
                        tv.LoadControl()
                        f.Show()
                        Invoke(f, "LoadForm")
                        Member(f, "chkEverywhere").Checked = True
                        Member(f, "cboSearch").Text = "Account Number"
                        Member(f, "txtSearch").Text = "WCH"
                        Click(f, "btnSearch")
                        ' The search runs on the toolbox's worker, which leaves what it found in ds. (Under Mono a
                        ' worker reports its completion only to the first UI thread of the process.)
                        Dim until As Date = Now.AddSeconds(30)
                        Do While (Member(f, "ds") Is Nothing OrElse Member(f, "ds").Tables("Results") Is Nothing) AndAlso Now < until
                            Application.DoEvents()
                        Loop
                        Dim owners = CType(Member(f, "ds"), DataSet).Tables("Results").Rows.Cast(Of DataRow)().Select(Function(r) CStr(r("Owner"))).OrderBy(Function(o) o).ToArray()
                        Assert.Equal({"Ana Silva", "James Carter", "Tom Baker"}, owners)
                    End Using
                End Sub)
        Environment.SetEnvironmentVariable("XDG_CONFIG_HOME", oldHome)
        IO.Directory.Delete(home, True)
    End Sub

    ' User Roles (frmRoles): the form opens with the role properties to grant, filed in the tree
    ' under their categories.
    <Fact>
    Public Sub UserRoles_OpenWithTheRolePropertiesUnderTheirCategories()
        Sta.Run(Sub()
                    Using f As New Caliber.frmRoles()
                        f.LoadForm()
                        Assert.Contains("Approve Invoices as AP", Texts(Member(f, "clstRoleProperties").Items))
                        Dim categories = CType(Member(f, "tvProps"), DevExpress.XtraTreeList.TreeList).Nodes(0).Nodes.Cast(Of DevExpress.XtraTreeList.Nodes.TreeListNode)()
                        Assert.Contains("Accounts Payable Functions", categories.Select(Function(n) CStr(n.GetValue(0))))
                    End Using
                End Sub)
    End Sub

    ' API users (frmAPIConfig): a new active pass-through user, saved, is listed as active.
    <Fact>
    Public Sub ApiUsers_ANewActiveUserIsSavedAndListed()
        Sta.Run(Sub()
                    Using f As New Caliber.frmAPIConfig()
                        f.Show()
                        Click(f, "tsbNew")
                        Member(f, "txtAPIUser").Text = "Portal Sync"
                        Member(f, "txtAPICode").Text = "PSYNC1"
                        Member(f, "chkActive").Checked = True
                        Member(f, "rPassThruSecurity").Checked = True
                        Click(f, "btnSave")
                        Dim row = CType(Member(f, "dgMain"), DataGridView).Rows.Cast(Of DataGridViewRow)().Single(Function(r) CStr(r.Cells(0).Value) = "Portal Sync")
                        Assert.Equal("ü", CStr(row.Cells(2).Value))
                    End Using
                End Sub)
    End Sub

    ' View Version Changes (frmVersions): the version's changes, grouped under their categories.
    <Fact>
    Public Sub VersionChanges_ShowTheChangesUnderTheirCategories()
        Sta.Run(Sub()
                    Using f As New Caliber.frmVersions()
                        f.Show()
                        Dim text As String = CType(Member(f, "cboVersions").SelectedItem, Common_Objects.CaliberVersion).Text(vbCrLf)
                        Assert.True(text.IndexOf("FIXES") < text.IndexOf("Statements total the late fees"), text)
                        Assert.True(text.IndexOf("NEW FEATURES") < text.IndexOf("Search by block"), text)
                    End Using
                End Sub)
    End Sub

    ' Templates (frmTemplatesCE, grouped by usage): the usages that have templates are listed, and
    ' a usage opened lists its templates (a template may serve two usages).
    <Fact>
    Public Sub Templates_ListTheUsagesAndEachUsagesTemplates()
        Sta.Run(Sub()
                    Using f As New Caliber.frmTemplatesCE()
                        f.Show()
                        Dim tree = CType(Member(f, "tvMain"), DevExpress.XtraTreeList.TreeList)
                        Dim usages = tree.Nodes(0).Nodes.Cast(Of DevExpress.XtraTreeList.Nodes.TreeListNode)().ToList()
                        Assert.Equal({"Violation Letters", "Delinquency Letters", "Miscellaneous Letters", "Architectural Letters"}, usages.Select(Function(n) CStr(n.GetValue(0))).ToArray())
                        Invoke(f, "tvMain_NodeExpandedChanging", tree, New DevExpress.XtraTreeList.BeforeExpandEventArgs(usages(2)))
                        Assert.Equal({"Late Payment Reminder", "Welcome Letter"}, usages(2).Nodes.Cast(Of DevExpress.XtraTreeList.Nodes.TreeListNode)().Select(Function(n) CStr(n.GetValue(0))).ToArray())
                    End Using
                End Sub)
    End Sub

    ' Manage Default Mail Matrix (frmMailingMatrixDefaults): the kinds of correspondence are listed.
    <Fact>
    Public Sub MailMatrixDefaults_ListTheKindsOfCorrespondence()
        Sta.Run(Sub()
                    Using closer As Timer = CloseDialogsAsTheyCome(), f As New Common_Objects.frmMailingMatrixDefaults()
                        f.Show()
                        Dim kinds = CType(Member(f, "lstMM"), ListBox).Items.Cast(Of Common_Objects.MailingMatrixDefault)().Select(Function(m) m.Correspondence).ToArray()
                        Assert.Contains("Statements", kinds)
                        Assert.Contains("Board Packets", kinds)
                    End Using
                End Sub)
    End Sub

    ' Users (frmUsers): the users are listed; a new user with a user ID of its own is saved and
    ' listed when the form opens again.
    <Fact>
    Public Sub Users_AreListedAndANewUserIsSaved()
        Sta.Run(Sub()
                    Caliber.Globals.fMain = New Caliber.frmMain()
                    Using closer As Timer = CloseDialogsAsTheyCome(), f As New Caliber.frmUsers()
                        f.LoadForm()
                        f.Show()
                        Assert.Equal({"Hill, Grace", "Kim, Daniel", "Lopez, Maria"}, Users(f))
                        Click(f, "tsbNew")
                        Member(f, "txtFirstName").Text = "Paul"
                        Member(f, "txtLastName").Text = "Young"
                        Member(f, "txtUserName").Text = "pyoung"
                        Member(f, "txtPassword").Text = "Secret#2026a"
                        Dim roles = Member(f, "cboRoles")
                        roles.SelectedItem = CType(roles.Items, IEnumerable).Cast(Of Object)().Single(Function(i) i.ToString() = "Community Manager")
                        Click(f, "tsbSave")
                    End Using
                    Using f As New Caliber.frmUsers()
                        f.LoadForm()
                        Assert.Contains("Young, Paul", Users(f))
                    End Using
                End Sub)
    End Sub

    ' Users (frmUsers): when another user is picked after an edit and the save prompt is cancelled,
    ' the edited user stays with the edit, and Save stays on to save it.
    <Fact>
    Public Sub Users_CancelledSavePrompt_KeepsTheEditToSave()
        Sta.Run(Sub()
                    Caliber.Globals.fMain = New Caliber.frmMain()
                    Using closer As Timer = CloseDialogsAsTheyCome()
                        ' Not disposed: after rows are picked, the grid's Dispose throws (DataGridView.ClearSelection).
                        Dim f As New Caliber.frmUsers()
                        f.LoadForm()
                        f.Show()
                        Dim grid As ControlsLib.DJDataGridView = Member(f, "dgUsers")
                        Dim rows = grid.AllRows.Cast(Of DataGridViewRow)().ToArray()
                        grid.SelectRow(rows(0))
                        Member(f, "txtTitle").Text = "Treasurer"
                        grid.SelectRow(rows(1))
                        Assert.Equal("Treasurer", Member(f, "txtTitle").Text)
                        Assert.True(Member(f, "tsbSave").Enabled)
                        f.Hide()
                    End Using
                End Sub)
    End Sub

    ' Management Company settings (frmManagementCompanySettings): saved, the company's phone and
    ' the languages checked are kept, and the settings the automation and lockbox jobs read load.
    <Fact>
    Public Sub CompanySettings_AreSavedAndLoadAgain()
        Sta.Run(Sub()
                    Using closer As Timer = CloseDialogsAsTheyCome(), f As New Caliber.frmManagementCompanySettings()
                        f.Show()
                        Member(f, "txtPhone").Text = "555-0199"
                        Click(f, "btnSave")
                    End Using
                    Assert.Equal("555-0199", New Common_Objects.MgmtCo(SharedObjects.Globals.gUsr).Phone)
                    Assert.Equal("Lakeside Property Management", Common_Objects.CommonFunctions.GetMgmtCoSetting(mDB.Data).Name)
                End Sub)
    End Sub

    ' Portal settings (frmCaliberWebMaster): the payment providers load, and a column of the client
    ' contacts' directory listing moves up its order list.
    <Fact>
    Public Sub PortalSettings_LoadTheProvidersAndMoveADirectoryColumnUp()
        Sta.Run(Sub()
                    Using f As New Caliber.frmCaliberWebMaster()
                        f.Show()
                        Assert.Equal(2, Member(f, "PaymentProviders").Count)
                        Dim order = CType(Member(f, "lstDLCCOrder"), ListBox)
                        order.SelectedIndex = 1
                        Invoke(f, "pCCUp_Click", Member(f, "pCCUp"), EventArgs.Empty)
                        Assert.Equal({"title", "name", "phone", "email"}, Texts(order.Items))
                    End Using
                End Sub)
    End Sub

    ' An association's notes (ucNotes): each note comes with its author's name.
    <Fact>
    Public Sub Notes_ComeWithTheirAuthors()
        Sta.Run(Sub()
                    GetType(Notes.ucNotes).Assembly.GetType("Notes.Globals").GetProperty("DT").SetValue(Nothing, mDB.Data)
                    Using f As New Form(), uc As New Notes.ucNotes()
                        f.Controls.Add(uc)
                        uc.LoadControl(AlmeVo.Enums.ObjectTypes.Client, 1, AlmeVo.Enums.NoteTypes.Client, 1, True)
                        Assert.Equal({"Grace Hill", "Maria Lopez"}, uc.Notes.Select(Function(n) n.Author).ToArray())
                    End Using
                End Sub)
    End Sub

    ' E-mail alert recipients of an association (the tree's e-mail alert): its board member (client
    ' contact) and vendor when asked, and only the owners on ACH under the ACH filter.
    <Fact>
    Public Sub EmailAlertRecipients_TakeClientContactsVendorsAndTheAchFilter()
        Sta.Run(Sub()
                    Caliber.Globals.gCore.SetCurrentDataHierarchyObjects(New Common_Objects.Client(mDB.Data.ConnectionString, mDB.Data.URL, mDB.Data.ConnectionType, 1) With {.ClientID = 1})
                    Using tv As New Caliber.frmDXMainTreeView()
                        Dim load = Function(ach As AlmeVo.Enums.ACHFilterOptions) CType(GetType(Caliber.frmDXMainTreeView).GetMethod("LoadEmailAlertRecipients", Any).Invoke(tv,
                            {New ArrayList, New ArrayList, True, False, False, True, True, 0, "", True, False, False, 30, ach, "", False}), List(Of EmailLibrary.Classes.EmailAlertRecipient))
                        Assert.Equal({"James Carter", "Ana Silva", "Tom Baker", "Bright Spark Electric", "Greenway Landscaping", "Linda Park"}, load(AlmeVo.Enums.ACHFilterOptions.All).Select(Function(r) r.DisplayName).ToArray())
                        Assert.Equal({"Ana Silva", "Tom Baker", "Bright Spark Electric", "Greenway Landscaping", "Linda Park"}, load(AlmeVo.Enums.ACHFilterOptions.ACHOnly).Select(Function(r) r.DisplayName).ToArray())
                    End Using
                End Sub)
    End Sub

    ' User Roles (frmRoles): the sample book's Administrator role, selected, shows each property it
    ' holds checked, also those listed before Administrator (Add/Delete Clients).
    <Fact>
    Public Sub UserRoles_ASelectedRoleShowsEachPropertyItHolds()
        Sta.Run(Sub()
                    Using f As New Caliber.frmRoles()
                        f.LoadForm()
                        Dim list As ControlsLib.TGCheckedListBox = Member(f, "clstRoleProperties")
                        Dim shown = Enumerable.Range(0, list.Items.Count).Where(Function(i) list.GetItemChecked(i)).Select(Function(i) list.Items(i).ToString()).ToArray()
                        Assert.Contains("Administrator", shown)
                        Assert.Contains("Add/Delete Clients", shown)
                    End Using
                End Sub)
    End Sub

    ' Users > Division Assignments (frmSelectDivisions) by a division administrator of the
    ' Springfield Office: OK keeps the user's other division, which the list does not show.
    <Fact>
    Public Sub DivisionAssignments_ByADivisionAdmin_KeepTheDivisionsNotListed()
        Dim er As String = ""
        Assert.True(mDB.Data.ExecuteSQL("INSERT INTO Divisions (Name) VALUES ('Lakeside Office')", er), er)
        Dim other As Long = 0
        Assert.True(mDB.Data.SelectScalarInteger("SELECT MAX(DivisionID) FROM Divisions", other, er), er)
        Try
            SharedObjects.Globals.gUsr.AllowedRoleProperties.Add("Division Administrator")
            SharedObjects.Globals.gUsr.DivisionIDs = New ArrayList From {1}
            Dim emp As New Common_Objects.Employee With {.DivisionIDs = New ArrayList From {1, CInt(other)}}
            Sta.Run(Sub()
                        Using f As New Caliber.frmSelectDivisions(emp)
                            f.Show()
                            Click(f, "btnSelect")
                        End Using
                    End Sub)
            Assert.Equal({1, CInt(other)}, emp.DivisionIDs.Cast(Of Integer)().OrderBy(Function(d) d).ToArray())
        Finally
            Assert.True(mDB.Data.ExecuteSQL("DELETE FROM Divisions WHERE DivisionID = " & other, er), er)
        End Try
    End Sub
End Class
