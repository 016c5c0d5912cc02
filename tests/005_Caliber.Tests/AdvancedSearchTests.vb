Imports System.Reflection
Imports System.Windows.Forms
Imports Xunit

' Advanced Search (View > Advanced Search, on the main window's tree) on the sample book: the Account tab's boxes filter
' its rows, and the Client and Group tabs list what the tree opens, each on its dashboard.
Public Class AdvancedSearchTests
    Implements IClassFixture(Of LocalDatabase)

    Private Const Any As BindingFlags = BindingFlags.NonPublic Or BindingFlags.Public Or BindingFlags.Instance
    Private ReadOnly mDB As LocalDatabase

    Public Sub New(db As LocalDatabase)
        mDB = db
        Caliber.Globals.DT = db.Data
        Common_Objects.Globals.DT = db.Data
        SharedObjects.Globals.gUsr = New SharedObjects.Usr(0, AlmeVo.Enums.UserTypes.Employee, "manager", "Welcome1")
        Dim er As String = ""
        Assert.True(mDB.Data.Login(er), er)
        Caliber.Globals.gMgmtCO = New Common_Objects.MgmtCo(SharedObjects.Globals.gUsr)
        Caliber.Globals.gCore = New DataCore.Core(mDB.Data)
    End Sub

    ' The main window's tree with the Advanced Search toolbox shown, for body.
    Private Shared Sub WithAdvancedSearch(body As Action(Of Caliber.frmDXMainTreeView, Caliber.frmSearchAdvanced))
        Caliber.Globals.fMain = New Caliber.frmMain()
        Caliber.Globals.fMain.AdvancedSearchToolStripMenuItem.Checked = True
        Using tv As New Caliber.frmDXMainTreeView(), host As New Form(), closer As New Timer With {.Interval = 300, .Enabled = True}
            AddHandler closer.Tick, Sub() Application.OpenForms.Cast(Of Form)().Where(Function(d) d.Visible AndAlso (d.Modal OrElse TypeOf d Is Common_Objects.frmStatus)).ToList().ForEach(Sub(d) d.Close())
            tv.uAdmin = New Caliber.ucAdmin() With {.fTV = tv}
            GetType(Caliber.frmMain).GetProperty("mAdmin", Any).SetValue(Caliber.Globals.fMain, tv.uAdmin)
            host.Controls.Add(tv.uAdmin)
            host.Show()
            tv.LoadControl()
            GetType(Caliber.ucAdmin).GetMethod("LoadAdvSearchWindow", Any).Invoke(tv.uAdmin, Nothing) ' made hidden at the start
            tv.uAdmin.ToggleToolbox1("Advanced Search", True) ' View > Advanced Search
            body(tv, tv.uAdmin.fAdvSearch)
            Sta.WaitForToolWindowWorkers(tv.uAdmin)
        End Using
    End Sub

    Private Shared Function Column(gv As DevExpress.XtraGrid.Views.Grid.GridView, name As String) As String()
        Return Enumerable.Range(0, gv.RowCount).Select(Function(i) CStr(gv.GetDataRow(i)(name))).OrderBy(Function(s) s).ToArray()
    End Function

    ' Account tab: "Harbor" in the Address box keeps the two accounts at 8 Harbor View Dr; with "Silva" in the Name box
    ' beside it, none (Ana Silva lives in Willow Creek).
    <Fact>
    Public Sub AccountTab_TheAddressBoxKeepsTheAccountsAtThatAddress()
        Sta.Run(Sub()
                    WithAdvancedSearch(Sub(tv, f)
                                           Dim gv = Field(Of DevExpress.XtraGrid.Views.Grid.GridView)(f, "gvMain")
                                           f.Controls.Find("txtAddress", True).Single().Text = "Harbor"
                                           f.Reload()
                                           Assert.Equal({"Owen Reed", "Priya Shah"}, Column(gv, "DisplayName"))
                                           f.Controls.Find("txtName", True).Single().Text = "Silva"
                                           f.Reload()
                                           Assert.Equal(0, gv.RowCount)
                                       End Sub)
                End Sub)
    End Sub

    ' Client and Group tabs, with Willow Creek activated (its dashboard's CHANGE, Active ticked): each lists Willow Creek
    ' alone (not the inactive rental client nor the corporate one), and a double-click opens it on its dashboard.
    <Fact>
    Public Sub ClientAndGroupTabs_ListWhatTheTreeOpens_AndOpenIt()
        Sta.Run(Sub()
                    Caliber.Globals.gCore.LoadStubs()
                    Caliber.Globals.gCore.SetCurrentDataHierarchyObjects(Caliber.Globals.gCore.Clients.Cast(Of Common_Objects.Client)().First(Function(c) c.ClientID = 1))
                    Using uc As New Caliber.ucClient(), answer As New Timer With {.Interval = 300, .Enabled = True}
                        AddHandler answer.Tick, Sub()
                                                    For Each d In Application.OpenForms.OfType(Of Caliber.frmChangeClientInfo)().Where(Function(x) x.Visible).ToArray()
                                                        Field(Of CheckBox)(d, "chkActive").Checked = True
                                                        Field(Of Button)(d, "btnOK").PerformClick()
                                                    Next
                                                End Sub
                        Field(Of Button)(uc, "btnChange").PerformClick()
                    End Using
                    Caliber.Globals.gCore = New DataCore.Core(mDB.Data)
                    WithAdvancedSearch(Sub(tv, f)
                                           Dim gv = Field(Of DevExpress.XtraGrid.Views.Grid.GridView)(f, "gvMain")
                                           Dim grid = Field(Of Control)(f, "gcMain").Controls.OfType(Of DataGridView)().Single()
                                           For Each tabAndName In {({"lblClient", "ClientName", "Willow Creek HOA"}), ({"lblGroup", "GroupName", "Willow Creek Homes"})}
                                               GetType(Control).GetMethod("OnClick", Any).Invoke(Field(Of Label)(f, tabAndName(0)), {EventArgs.Empty})
                                               f.Reload()
                                               Assert.Equal({tabAndName(2)}, Column(gv, tabAndName(1)))
                                               gv.FocusedRowHandle = 0
                                               gv.SelectRow(0)
                                               GetType(Control).GetMethod("OnDoubleClick", Any).Invoke(grid, {EventArgs.Empty})
                                               Assert.Equal(tabAndName(2), tv.GetSelectedNodeText)
                                           Next
                                       End Sub)
                End Sub)
    End Sub

    ' Division tab whose results columns (set in Configure) name two columns its rows lack before Name: the names missing
    ' are skipped, and the tab lists the divisions with Name first.
    <Fact>
    Public Sub DivisionTab_ResultsColumnsTheRowsLack_AreSkipped()
        Sta.Run(Sub()
                    WithAdvancedSearch(Sub(tv, f)
                                           Dim gv = Field(Of DevExpress.XtraGrid.Views.Grid.GridView)(f, "gvMain")
                                           Dim settings = Field(Of Common_Objects.AdvSearchSettings)(f, "advSettings")
                                           settings.GetTabByName("Division").ResultsColumns = New List(Of String) From {"DivisionCode", "Region", "Name"}
                                           GetType(Control).GetMethod("OnClick", Any).Invoke(Field(Of Label)(f, "lblDivision"), {EventArgs.Empty})
                                           f.Reload()
                                           Assert.NotEmpty(Column(gv, "Name"))
                                           Assert.Equal("Name", gv.Columns(0).FieldName)
                                       End Sub)
                End Sub)
    End Sub

    ' Configure, a results column ticked on the Account tab, then Close: the search keeps the settings it had.
    <Fact>
    Public Sub Configure_Close_KeepsTheSettingsAsTheyWere()
        Sta.Run(Sub()
                    Dim settings As New Common_Objects.AdvSearchSettings()
                    Using f As New Telmevia.frmAdvSearchConfiguration(settings), user As New Timer With {.Interval = 300, .Enabled = True}
                        AddHandler user.Tick, Sub()
                                                  user.Stop()
                                                  f.clstTabs.SelectedIndex = 0
                                                  f.clstResultsColumns.SetItemChecked(f.clstResultsColumns.Items.IndexOf("SecurityCode"), True)
                                                  f.btnClose.PerformClick()
                                              End Sub
                        Assert.Equal(DialogResult.Cancel, f.ShowDialog())
                        Assert.Contains("SecurityCode", f.Settings.GetTabByName("Account").ResultsColumns)
                    End Using
                    Assert.DoesNotContain("SecurityCode", settings.GetTabByName("Account").ResultsColumns)
                End Sub)
    End Sub

End Class
