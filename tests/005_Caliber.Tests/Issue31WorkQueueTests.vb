Imports System.Reflection
Imports System.Windows.Forms
Imports Xunit

' Issue 31's work queues and reports whose forms hand the procedure T-SQL text to run, through the
' program's own forms on the sample book, from the point behind the edition check.
Public Class Issue31WorkQueueTests
    Implements IClassFixture(Of LocalDatabase)

    Public Sub New(db As LocalDatabase)
        Caliber.Globals.DT = db.Data
        Common_Objects.Globals.DT = db.Data
        Reports.Globals.DT = db.Data
        SharedObjects.Globals.gUsr = New SharedObjects.Usr(1, AlmeVo.Enums.UserTypes.Employee, "manager", "")
    End Sub

    Private Shared Function SettingsPath() As String
        Dim dir = IO.Path.Combine(IO.Path.GetTempPath(), Guid.NewGuid().ToString("N"))
        IO.Directory.CreateDirectory(dir)
        Return dir & IO.Path.DirectorySeparatorChar
    End Function

    ' The report the program's report viewer shows last.
    Private Shared Function ShownReport() As String
        Dim srv = ReportGenUtility.Functions.SRV
        Dim html = CType(srv.GetType().GetField("mRB", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(srv), CommonClasses.ReportBase).mHTML
        srv.Close()
        ReportGenUtility.Functions.KillSRV()
        Return html
    End Function

    Private Shared Function Member(f As Object, name As String) As Object
        Return f.GetType().GetProperty(name, BindingFlags.NonPublic Or BindingFlags.Public Or BindingFlags.Instance).GetValue(f)
    End Function

    ' Memorized Maintenance Items (frmRecurringWorkOrders): opened with every association and
    ' category checked, it lists the sample book's two recurring work orders.
    <Fact>
    Public Sub MemorizedMaintenanceItems_ListTheRecurringWorkOrders()
        Sta.Run(Sub()
                    Using f As New frmRecurringWorkOrders()
                        f.Show()
                        Dim grid = CType(Member(f, "dgMain"), ControlsLib.DJDataGridView)
                        Assert.Equal({"WO-1001", "WO-1002"}, grid.AllRows.Select(Function(r) CType(r.Tag, Common_Objects.MaintenanceProblem).WorkOrderNumber).OrderBy(Function(s) s).ToArray())
                    End Using
                End Sub)
    End Sub

    ' Work Log (frmWorkLogOptions, Next): grouped by association, the report lists the association's
    ' work orders with their items, vendors and notes in every checked column.
    <Fact>
    Public Sub WorkLog_ListsTheWorkOrdersInTheCheckedColumns()
        Caliber.Globals.gUserSettingsPath = SettingsPath()
        Sta.Run(Sub()
                    Using f As New frmWorkLogOptions()
                        f.Show()
                        Dim groupBy As Object = Member(f, "cboGroupBy")
                        groupBy.SelectedItem = "Client"
                        f.GetType().GetMethod("btnNext_Click", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(f, {Nothing, EventArgs.Empty})
                        Dim html = ShownReport()
                        Assert.Matches("Willow Creek HOA[\s\S]*WO-1001[\s\S]*Lawn not mowed[\s\S]*Greenway Landscaping[\s\S]*Vendor confirmed the mowing schedule", html)
                        Assert.Matches("WO-1002[\s\S]*Leaking pipe[\s\S]*Bright Spark Electric", html)
                    End Using
                End Sub)
    End Sub

    ' Notes Report (frmSelectNotesReportOptions, Next): with the homes' notes checked it lists the
    ' association's own notes and its homes' notes, each under its kind and item, and no work order's note.
    <Fact>
    Public Sub NotesReport_ListsTheAssociationsAndItsHomesNotes()
        Caliber.Globals.gUserSettingsPath = SettingsPath()
        Caliber.Globals.gCore = New DataCore.Core(Caliber.Globals.DT)
        Caliber.Globals.gCore.SetCurrentDataHierarchyObjects(New Common_Objects.Client(Caliber.Globals.DT.ConnectionString, Caliber.Globals.DT.URL, Caliber.Globals.DT.ConnectionType, 1) With {.ClientID = 1, .Name = "Willow Creek HOA"})
        Sta.Run(Sub()
                    Using f As New frmSelectNotesReportOptions(1)
                        f.Show()
                        Dim homes As Object = Member(f, "chkUnit")
                        homes.Checked = True
                        f.GetType().GetMethod("btnNext_Click", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(f, {Nothing, EventArgs.Empty})
                        Dim html = ShownReport()
                        Assert.Matches("Association[\s\S]*Willow Creek HOA[\s\S]*Annual meeting set for March[\s\S]*Maria Lopez", html)
                        Assert.Matches("Home[\s\S]*12 Willow Ln[\s\S]*Owner asked about the fence rules[\s\S]*Daniel Kim", html)
                        Assert.DoesNotContain("Vendor confirmed the mowing schedule", html)
                    End Using
                End Sub)
    End Sub

    ' The slices a dashboard chart shows: its series' rows, by status text.
    Private Shared Function Slices(charts As ucCharts, chart As String) As Dictionary(Of String, Integer)
        Dim series As Object = CType(Member(charts, chart), DevExpress.XtraCharts.ChartControl).Series(0)
        Return CType(series.DataSource, DataTable).Rows.Cast(Of DataRow).ToDictionary(Function(r) CStr(r("StatusText")), Function(r) CInt(r("StatusCount")))
    End Function

    ' Dashboard charts (ucCharts.LoadCharts) on an association's dashboard: each chart counts the
    ' association's open items of the sample book by the status its viewer filters on.
    <Fact>
    Public Sub AssociationDashboardCharts_CountTheOpenItemsByStatus()
        Caliber.Globals.gUserSettingsPath = SettingsPath()
        Caliber.Globals.gCore = New DataCore.Core(Caliber.Globals.DT)
        Caliber.Globals.gCore.SetCurrentDataHierarchyObjects(New Common_Objects.Client(Caliber.Globals.DT.ConnectionString, Caliber.Globals.DT.URL, Caliber.Globals.DT.ConnectionType, 1) With {.ClientID = 1})
        ChartsSettings.ActiveDashboard = GetType(ucClient).Name
        Sta.Run(Sub()
                    Using charts As New ucCharts()
                        charts.LoadCharts()
                        Assert.Equal(New Dictionary(Of String, Integer) From {{"Monitored", 1}, {"Past Due", 1}}, Slices(charts, "chartViolations"))
                        Assert.Equal(New Dictionary(Of String, Integer) From {{"Past Due", 2}}, Slices(charts, "chartMaintenance"))
                        Assert.Equal(1, Slices(charts, "chartArchitectures")("Approved"))
                        Assert.Equal(New Dictionary(Of String, Integer) From {{"Reminder letter", 1}, {"Final notice", 1}}, Slices(charts, "chartDelinquencies"))
                        Assert.Equal(1, Slices(charts, "chartInvoices")("Awaiting AP Approval"))
                    End Using
                End Sub)
    End Sub

    ' Maintenance viewer (frmDXMaintenanceViewer.LoadData) on the whole company with its default
    ' filters (any inspector and any vendor, sent as -1): it lists the sample book's work orders.
    <Fact>
    Public Sub MaintenanceViewer_ListsTheWorkOrdersOnItsDefaultFilters()
        Caliber.Globals.gUserSettingsPath = SettingsPath()
        Caliber.Globals.gCore = New DataCore.Core(Caliber.Globals.DT)
        Sta.Run(Sub()
                    Using f As New frmDXMaintenanceViewer()
                        f.GetType().GetMethod("LoadData", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(f, Nothing)
                        Dim ds = CType(f.GetType().GetField("dsP", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(f), DataSet)
                        Assert.Equal({"WO-1001", "WO-1002"}, ds.Tables("P").Rows.Cast(Of DataRow).Select(Function(r) CStr(r("WorkOrderNumber"))).OrderBy(Function(s) s).ToArray())
                    End Using
                End Sub)
    End Sub

    ' Master Chart of Accounts, new account (frmAccount): the account types are offered, the first
    ' choice blank, each with whether it links a bank account.
    <Fact>
    Public Sub NewAccount_OffersTheAccountTypes()
        Sta.Run(Sub()
                    Using f As New frmAccount(False, True)
                        f.GetType().GetMethod("LoadAccountTypes", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(f, Nothing)
                        Dim types As Object = Member(f, "cboAccountTypes")
                        Dim items = CType(types.Items, IEnumerable).Cast(Of Common_Objects.ListItem)().ToList()
                        Assert.Equal({"", "Asset", "Bank", "Liability", "Equity", "Income", "Expense"}, items.Select(Function(i) i.Text).ToArray())
                        Assert.True(CType(items(2).Tag, AccountType).IsBankLink)
                    End Using
                End Sub)
    End Sub

    ' Documents of a home (CommonFunctions.SaveDocument, then GetDocuments as the documents control
    ' loads them): two documents attached to a home are listed again with their size.
    <Fact>
    Public Sub TwoDocumentsAttachedToAHome_AreListedAgain()
        Const home = 1
        For Each title In {"Fence plan", "Survey"}
            Common_Objects.CommonFunctions.SaveDocument(New CommonClasses.Document With {.ItemID = home, .ItemType = AlmeVo.Enums.ObjectTypes.Unit,
                .DocTitle = title, .Extension = "pdf", .Bin = Text.Encoding.ASCII.GetBytes(title), .CreatedBy = 1}, Caliber.Globals.DT)
        Next
        Dim docs = Common_Objects.CommonFunctions.GetDocuments(home, AlmeVo.Enums.ObjectTypes.Unit, Caliber.Globals.DT)
        Assert.Equal({"Fence plan", "Survey"}, docs.Select(Function(d) d.DocTitle).OrderBy(Function(t) t).ToArray())
        Assert.Equal({"10 bytes", "6 bytes"}, docs.OrderBy(Function(d) d.DocTitle).Select(Function(d) d.DocSize).ToArray())
        Assert.All(docs, Sub(d) Assert.Equal(1, d.CreatedBy))
    End Sub

    ' New work order (the maintenance viewer's New opens frmProblem given the current association; its load lists the
    ' association's vendors): the association's vendors are offered.
    <Fact>
    Public Sub NewWorkOrder_OffersTheAssociationsVendors()
        Dim client As New Common_Objects.Client(Caliber.Globals.DT.ConnectionString, Caliber.Globals.DT.URL, Caliber.Globals.DT.ConnectionType, 1) With {.ClientID = 1}
        Caliber.Globals.gMgmtCO = New Common_Objects.MgmtCo(SharedObjects.Globals.gUsr) ' the company, as the program loads it at its start
        Sta.Run(Sub()
                    Using f As New frmProblem() With {.Client = client}
                        f.Show()
                        Assert.Equal({"Bright Spark Electric", "Greenway Landscaping"}, client.Vendors.Cast(Of ClientVendor).Select(Function(v) v.CompanyName).ToArray())
                    End Using
                End Sub)
    End Sub

    ' A home's colours on the unit list and plat map (Unit.UpdateColorBitmask, as frmViolation and
    ' frmProblem call it): the sample book's second home has a monitored violation (8) and a past
    ' due work order (2).
    <Fact>
    Public Sub AHomesColours_ShowItsMonitoredViolationAndPastDueWorkOrder()
        Dim home As New Common_Objects.Unit(2)
        home.UpdateColorBitmask(Common_Objects.Unit.eColorBits.Violations)
        home.UpdateColorBitmask(Common_Objects.Unit.eColorBits.Problems)
        Assert.Equal({8, 2}, {home.ViolationBitmask, home.MaintenanceBitmask})
    End Sub

    ' A home's billing values (Unit.LoadBillingParameters, as the unit form shows them): the
    ' association's billing parameters, each with the value saved for this home.
    <Fact>
    Public Sub AHomesBillingValues_AreTheSavedParameterValues()
        Dim home As New Common_Objects.Unit(2)
        home.LoadBillingParameters()
        Assert.Equal({"Ownership", "Square Feet"}, home.BillingParameters.Cast(Of Common_Objects.ListItem).Select(Function(l) l.Text).ToArray())
        Assert.Equal(2100.0, CDbl(home.BillingParameters.Cast(Of Common_Objects.ListItem).Last().Tag))
    End Sub
End Class
