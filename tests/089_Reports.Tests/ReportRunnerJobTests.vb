Imports System.Reflection
Imports System.Windows.Forms
Imports Xunit

' The report runner's jobs through 089's own classes and forms, on the local database, from the point
' behind the edition check: user report definitions, report groups, the board packet and the other reports.
Public Class ReportRunnerJobTests
    Implements IClassFixture(Of LocalDatabase)

    Private ReadOnly mDB As LocalDatabase

    Public Sub New(db As LocalDatabase)
        mDB = db
        Reports.Globals.DT = mDB.Data
        SharedObjects.Globals.gUsr = New SharedObjects.Usr(1, AlmeVo.Enums.UserTypes.Employee, "manager", "")
    End Sub

    ' Define reports (frmDefineReports): a saved definition comes back with its column and property, and
    ' joins the report list as report -ID.
    <Fact>
    Public Sub ASavedReportDefinition_LoadsBackWithItsColumnsAndJoinsTheReportList()
        Dim er As String = ""
        Dim urd As New Reports.UserReportDefinition() With {.ReportName = "Owners by lot", .BaseType = AlmeVo.Enums.ReportTypes.Homeowner}
        urd.URDColumns1.Add(New Reports.UserReportDefinition.URDCol("LotNumber", "Lot", 0, True, Reports.UserReportDefinition.ColumnTypes.ARAgingUnitNumber))
        urd.PropertyList = New List(Of Reports.UserReportProperty) From {New Reports.UserReportProperty("Title", "Owners", 0)}
        Assert.True(urd.Save(er), er)

        Dim back As New Reports.UserReportDefinition() With {.ID = urd.ID}
        Dim col = Assert.Single(back.URDColumns1.Cast(Of Reports.UserReportDefinition.URDCol)())
        Assert.Equal("Lot", col.ToString())
        Assert.Equal("Owners by lot", back.ReportName)
        Assert.Equal("Owners", Assert.Single(back.PropertyList).PropertyValue)

        Dim list As New ArrayList
        Reports.Globals.LoadReportListShallow(Nothing, list, False, "", 1, mDB.Data, False, False)
        Assert.Contains(list.Cast(Of Reports.ReportObj)(), Function(r) r.ReportID = -urd.ID AndAlso r.Name = "Owners by lot")
    End Sub

    ' Define reports (frmReportDefinition): a definition of the detailed aging by single cost center reopens as
    ' that report type, not as the plain detailed aging.
    <Fact>
    Public Sub ADetailedAgingBySingleCCDefinition_ReopensAsThatType()
        Dim urd As New Reports.UserReportDefinition() With {.ReportName = "Aging, one CC", .BaseType = AlmeVo.Enums.ReportTypes.ARAgingDetailBySingleCC}
        Dim shown As Object = Nothing
        RunSta(Sub()
                   Using f As New Reports.frmReportDefinition(urd)
                       shown = Control(f, "cmbBaseType").SelectedItem
                   End Using
               End Sub)
        Assert.Equal("AR Aging Report - Detailed By Single CC", CStr(If(shown Is Nothing, "", shown.ToString())))
    End Sub

    ' Report groups (frmManageReportGroups): a saved master group with a report is listed again, with that
    ' report, when the form opens.
    <Fact>
    Public Sub ASavedReportGroup_IsListedWithItsReportWhenTheFormOpens()
        Dim er As String = ""
        Dim rg As New Reports.ReportGroup(0) With {.ReportGroupName = "Board month end"}
        rg.AddChildReport(New Reports.ReportComboObj(-2, "Balance Sheet") With {.ReportType = CType(2, AlmeVo.Enums.ReportTypes)})
        Assert.True(rg.Save(er), er)
        RunSta(Sub()
                    Using f As New Reports.frmManageReportGroups(0, "", False, "", CType(-1, AlmeVo.Enums.CaliberMainModules))
                        Dim listed = Groups(f)
                        Dim g = listed.Single(Function(x) x.ReportGroupID = rg.ReportGroupID)
                        Assert.Equal(-2, Assert.Single(g.ChildReports.Cast(Of Reports.ChildReportGroup)()).ReportID)
                    End Using
                End Sub)
    End Sub

    ' The board packet (BoardPacketReport) on the sample book: its sections are filled from the client's data.
    <Fact>
    Public Sub TheBoardPacket_ShowsTheClientAndItsPeriodsIncome()
        Dim er As String = ""
        Dim report As New Reports.BoardPacketReport(ReportRun.Cp(), 1, "Willow Creek HOA", #1/1/2026#, #12/31/2026#, 1, True)
        Assert.True(report.RunHTMLReport(er), er)
        Assert.Contains("Willow Creek Homeowners Association", report.mHTML)
        Assert.Contains("Assessment Income", report.mHTML)
        Assert.Contains("Awaiting Validation", report.mHTML)
    End Sub

    ' The prepaid report (PrePaidReport): an account paid ahead (a payment above its charges) is listed with its credit.
    <Fact>
    Public Sub ThePrepaidReport_ListsAnAccountPaidAhead()
        Dim er As String = ""
        Assert.True(mDB.Data.ExecuteSQL("INSERT INTO ARTransactions (ClientID, UnitAccountID, TAcctID, PostingCodeID, PostingDate, Amount, Description) " &
                                        "VALUES (1, 1, 1, 3, '2026-02-01', -40, 'Payment')", er), er)
        Try
            Dim report As New Reports.PrePaidReport(ReportRun.Cp(), 1, "Prepaid", "Willow Creek HOA", #12/31/2026#, False)
            Assert.True(report.RunReport(er), er)
            Assert.Contains("WCH-0001", report.mHTML)
            Assert.DoesNotContain("WCH-0003", report.mHTML)
        Finally
            mDB.Data.ExecuteSQL("DELETE FROM ARTransactions WHERE PostingDate = '2026-02-01' AND Amount = -40", er)
        End Try
    End Sub

    ' A client's report groups (frmManageReportGroups for an association): the master group's reports are listed for it,
    ' and its delivery settings saved with SaveOverride are read back when the form opens again.
    <Fact>
    Public Sub AClientsGroupSettings_AreReadBackWithTheMasterGroupsReports()
        Dim er As String = ""
        RunSta(Sub()
                   Using f As New Reports.frmManageReportGroups(1, "Willow Creek HOA", False, "", CType(-1, AlmeVo.Enums.CaliberMainModules))
                       Dim g = Groups(f).Single(Function(x) x.ReportGroupName = "Monthly Board Package")
                       Assert.Equal(2, g.ChildReports.Count)
                       g.SendEmail = True
                       g.EmailAddresses = "board@willowcreek.example"
                       g.Changed = True
                       Assert.True(g.SaveOverride(1, er), er)
                   End Using
                   Using f As New Reports.frmManageReportGroups(1, "Willow Creek HOA", False, "", CType(-1, AlmeVo.Enums.CaliberMainModules))
                       Dim g = Groups(f).Single(Function(x) x.ReportGroupName = "Monthly Board Package")
                       Assert.True(g.SendEmail)
                       Assert.Equal("board@willowcreek.example", g.EmailAddresses)
                       Assert.Equal({-2, -7}, g.ChildReports.Cast(Of Reports.ChildReportGroup)().Select(Function(c) c.ReportID).OrderByDescending(Function(i) i).ToArray())
                   End Using
               End Sub)
    End Sub

    Private Shared Function Groups(f As Reports.frmManageReportGroups) As IEnumerable(Of Reports.ReportGroup)
        Return CType(Control(f, "cmbGroups").Items, IEnumerable).Cast(Of Reports.ReportGroup)()
    End Function

    ' Owner ledgers (OwnerLedgerOutput), transaction accounts combined: each current account of the sample book gets its
    ' ledger with its transactions.
    <Fact>
    Public Sub OwnerLedgers_ListEachAccountWithItsTransactions()
        Dim er As String = ""
        Dim report As New Reports.OwnerLedgerOutput(ReportRun.Cp(), 1, "Willow Creek HOA", True, True, False, False, #1/1/2026#, #12/31/2026#,
                                                    "", "ZZZZ", True, New ArrayList From {1}, False, True, Nothing)
        Assert.True(report.RunReport(er), er)
        Assert.Contains("WCH-0003", report.mHTML)
        Assert.Contains("Quarterly Assessment", report.mHTML)
    End Sub

    ' The master report list (frmClientReportsConfigurator's save): a report disabled there is left out of the report runner's list.
    <Fact>
    Public Sub AReportDisabledInTheMasterList_IsLeftOutOfTheReportList()
        Dim er As String = ""
        Assert.True(mDB.Data.ExecuteSQL("DELETE FROM Client_Reports", er), er)
        Assert.True(New Reports.ReportObj(-2, "Balance Sheet", "", True, 0).Save(er), er)
        RunSta(Sub()
                   Using f As New Form(), grid As New DataGridView()
                       grid.Columns.Add("Name", "Name")
                       grid.Columns.Add("Description", "Description")
                       f.Controls.Add(grid)
                       Reports.Globals.LoadReportsDataGrid(f, Nothing, grid, False, "", 1, False, False)
                       Dim names = grid.Rows.Cast(Of DataGridViewRow)().Select(Function(r) CStr(r.Cells(0).Value)).ToList()
                       Assert.Contains("AP Aging Report", names)
                       Assert.DoesNotContain("Balance Sheet", names)
                   End Using
               End Sub)
    End Sub

    ' Define reports' format dialogs (frmReportColumnDefinition, frmReportCustomOptions): on a section whose
    ' stored font is not in the font list, ticking Bold is kept and the stored font stays.
    <Fact>
    Public Sub AFormatEdit_IsKeptWhenTheStoredFontIsNotInTheList()
        Dim col As New Reports.UserReportDefinition.URDCol("LotNumber", "Lot", 0, True, Reports.UserReportDefinition.ColumnTypes.ARAgingUnitNumber)
        col.ReportColumnSettings.Add(New Reports.ReportColumnSetting(Reports.ReportColumnSetting.ReportSectionTypes.ColumnHeader) With {.FontName = "Calibri"})
        Dim urd As New Reports.UserReportDefinition() With {.ReportFormatSettings = New ArrayList From {New Reports.ReportColumnSetting(Reports.ReportColumnSetting.ReportSectionTypes.TitleArea) With {.FontName = "Calibri"}}}
        RunSta(Sub()
                   For Each f As Form In {New Reports.frmReportColumnDefinition(col), New Reports.frmReportCustomOptions(urd)}
                       Using f
                           f.Show()
                           Control(f, "chkBold").Checked = True
                       End Using
                   Next
               End Sub)
        For Each s As Reports.ReportColumnSetting In {col.ReportColumnSettings(0), urd.ReportFormatSettings(0)}
            Assert.Equal(New Object() {True, "Calibri"}, New Object() {s.Bold, s.FontName})
        Next
    End Sub

    ' Run a report group (frmRunReportGroup): after the tick column's header unticked every client, "Load All
    ' Clients" lists them all ticked again, and the header's next click unticks them all.
    <Fact>
    Public Sub RunReportGroup_TheHeaderUnticksTheClientsThatLoadAllClientsTicked()
        Dim client = Function(id As Integer, name As String) New Common_Objects.Client(mDB.Data.ConnectionString, mDB.Data.URL, mDB.Data.ConnectionType, 1) With {.ClientID = id, .Name = name, .IsActive = True}
        Dim willow = client(1, "Willow Creek HOA")
        RunSta(Sub()
                   Using f As New Reports.frmRunReportGroup(New ArrayList From {willow}, New ArrayList From {willow, client(2, "Harbor View Rentals")}, False)
                       f.Show()
                       Dim grid = CType(Control(f, "dgMain"), DataGridView)
                       Dim clickHeader = Sub() GetType(DataGridView).GetMethod("OnColumnHeaderMouseClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(grid, {New DataGridViewCellMouseEventArgs(0, -1, 1, 1, New MouseEventArgs(MouseButtons.Left, 1, 1, 1, 0))})
                       clickHeader()
                       Control(f, "cbLoadAllClients").Checked = True
                       clickHeader()
                       Assert.Equal({False, False}, grid.Rows.Cast(Of DataGridViewRow)().Select(Function(r) CBool(r.Cells(0).Value)))
                   End Using
               End Sub)
    End Sub

    ' The program's UI thread is single-threaded apartment: the forms are built on such a thread.
    Private Shared Sub RunSta(body As Action)
        Dim failure As Exception = Nothing
        Dim t As New Threading.Thread(Sub()
                                          Try
                                              body()
                                          Catch ex As Exception
                                              failure = ex
                                          End Try
                                      End Sub)
        t.SetApartmentState(Threading.ApartmentState.STA)
        t.Start()
        t.Join()
        If failure IsNot Nothing Then Runtime.ExceptionServices.ExceptionDispatchInfo.Capture(failure).Throw()
    End Sub

    ' A designer's control (a WithEvents field stands as a property of that name).
    Private Shared Function Control(owner As Object, name As String) As Object
        Return owner.GetType().GetProperty(name, BindingFlags.NonPublic Or BindingFlags.Public Or BindingFlags.Instance).GetValue(owner)
    End Function
End Class
