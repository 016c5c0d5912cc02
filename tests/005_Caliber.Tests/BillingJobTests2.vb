' Runs more billing jobs through the program's own forms on the local database, with the session
' globals set up the way the main window sets them after the login. The tests run the forms inside
' Sta.Run. They reach private controls and fields with Member and Click. A 300 ms Windows Forms
' timer handles the modal dialogs the forms open: it reads their state into local variables and
' closes them, and the asserts run only after Sta.Run returns. BillingPreviewSampleBookTests
' reuses the shared Nodes helper and sets the same globals, but it leaves the billing records of
' the sample book as they were.
Imports System.Reflection
Imports Xunit

' More billing jobs on the local database, through the program's own forms and classes,
' behind the edition check, on the sample association 1 'Willow Creek HOA'.
Public Class BillingJobTests2
    Implements IClassFixture(Of LocalDatabase)

    Private Const Any As BindingFlags = BindingFlags.NonPublic Or BindingFlags.Public Or BindingFlags.Instance
    Private ReadOnly mDB As LocalDatabase

    ''' <summary>
    ''' xUnit builds a new instance of the class for each test, so these globals are set again
    ''' before every test. The fresh Usr also means that properties granted with AddProp in one test
    ''' do not carry over to the next.
    ''' </summary>
    Public Sub New(db As LocalDatabase)
        mDB = db
        Caliber.Globals.DT = mDB.Data
        Common_Objects.Globals.DT = mDB.Data
        SharedObjects.Globals.gUsr = New SharedObjects.Usr(1, AlmeVo.Enums.UserTypes.Employee, "manager", "")
        Caliber.Globals.gMgmtCO = New Common_Objects.MgmtCo(SharedObjects.Globals.gUsr)
        ' gCore is created without LoadStubs. Tests that need the associations loaded call
        ' LoadStubs themselves, after they have changed the data it reads.
        Caliber.Globals.gCore = New DataCore.Core(mDB.Data)
        Caliber.Globals.gDepositSettings = New Common_Objects.DepositSettings()
    End Sub

    ''' <summary>
    ''' Runs SQL against the fixture's database and fails the test at once if the SQL fails, with
    ''' the error text as the assertion message. Seeding data therefore never fails silently.
    ''' </summary>
    Private Sub Exec(sql As String)
        Dim er As String = ""
        Assert.True(mDB.Data.ExecuteSQL(sql, er), er)
    End Sub

    ''' <summary>
    ''' Turns the tree list's node list into a typed sequence, so callers can filter nodes with LINQ
    ''' by their Tag or display text. It is Friend Shared so that BillingPreviewSampleBookTests can
    ''' use it too.
    ''' </summary>
    Friend Shared Function Nodes(tree As DevExpress.XtraTreeList.TreeList) As IEnumerable(Of DevExpress.XtraTreeList.Nodes.TreeListNode)
        Return tree.GetNodeList().Cast(Of DevExpress.XtraTreeList.Nodes.TreeListNode)()
    End Function

    ' Billing preview (frmBillingPreviewDX): a billing record is listed under its association with
    ' the next date it posts on, and no more once it has ended.
    <Fact>
    Public Sub BillingPreview_ListsARunningRecordWithItsNextPostingDate_AndLeavesAnEndedOneOut()
        ' BillingRuns is emptied along with BillingRecords. One record runs to 2099, and the other
        ' ended in 2021, well before today, so only "Monthly Dues" should be listed.
        Exec("DELETE FROM BillingRuns; DELETE FROM BillingRecords;" &
             "INSERT INTO BillingRecords (ClientID, Name, PostingCodeID, Amount, CalcType, PostingDay, Frequency, StartDate, EndDate) VALUES " &
             "(1, 'Monthly Dues', 1, 150, 0, 1, 0, '2020-01-01', '2099-12-31'), (1, 'Old Dues', 1, 90, 0, 1, 0, '2020-01-01', '2021-12-31')")
        ' PostingDay is 1 and the frequency is monthly, so the expected date is today when today
        ' is the 1st. On any other day it is the 1st of the next month: on the 9th, for example,
        ' it is the 1st of the following month.
        Dim nextFirst As Date = If(Today.Day = 1, Today, New Date(Today.Year, Today.Month, 1).AddMonths(1))
        Sta.Run(Sub()
                    Using f As New Caliber.frmBillingPreviewDX(True, 600, 800, False)
                        f.LoadForm()
                        Dim listed = Nodes(CType(Member(f, "_tvMain"), DevExpress.XtraTreeList.TreeList)) _
                                     .Where(Function(n) TypeOf n.Tag Is Common_Objects.BillingRecord).ToList()
                        ' Single fails the test if the ended record was listed as well, or if no
                        ' record was listed.
                        Dim record = CType(listed.Single().Tag, Common_Objects.BillingRecord)
                        Assert.Equal("Monthly Dues", record.Name)
                        Assert.Equal(nextFirst, record.NextPostingDate.Date)
                        ' The record's parent node is the association node, whose data row must be
                        ' client 1.
                        Assert.Equal(1, CType(listed.Single().ParentNode.Tag, Common_Objects.DataItemObject).MyDataRow("ClientID"))
                    End Using
                End Sub)
    End Sub

    ' The next posting date the preview shows: the posting day of each period of the frequency from
    ' the start month (a short month's last day for a day it lacks), the first one after the last run.
    <Fact>
    Public Sub BillingPreview_NextPostingDate_FollowsTheFrequencyThePostingDayAndTheLastRun()
        ' All start dates are in 2099, so today's date cannot change the results. "Monthly" falls
        ' on day 31 of January, which gives 1/31. "Quarterly" starts in February, and February
        ' 2099 has only 28 days, which gives 2/28. "Run" already has a run on 1/1, so its next
        ' date is 2/1.
        Exec("DELETE FROM BillingRuns; DELETE FROM BillingRecords;" &
             "INSERT INTO BillingRecords (ClientID, Name, PostingCodeID, Amount, CalcType, PostingDay, Frequency, StartDate, EndDate) VALUES " &
             "(1, 'Monthly', 1, 10, 0, 31, 0, '2099-01-01', '2099-12-31'), (1, 'Quarterly', 1, 10, 0, 31, 1, '2099-02-01', '2099-12-31'), " &
             "(1, 'Run', 1, 10, 0, 1, 0, '2099-01-01', '2099-12-31');" &
             "INSERT INTO BillingRuns (BillingRecordID, ClientID, RunDate, PostingDate) SELECT BillingRecordID, 1, '2099-01-01', '2099-01-01' FROM BillingRecords WHERE Name = 'Run'")
        Sta.Run(Sub()
                    Using f As New Caliber.frmBillingPreviewDX(True, 600, 800, False)
                        f.LoadForm()
                        ' The dictionary is keyed by record name, so every name in the seeded data
                        ' must be unique.
                        Dim records = Nodes(CType(Member(f, "_tvMain"), DevExpress.XtraTreeList.TreeList)).Select(Function(n) TryCast(n.Tag, Common_Objects.BillingRecord)) _
                                      .Where(Function(r) r IsNot Nothing).ToDictionary(Function(r) r.Name, Function(r) r.NextPostingDate.Date)
                        Assert.Equal(#1/31/2099#, records("Monthly"))
                        Assert.Equal(#2/28/2099#, records("Quarterly"))
                        Assert.Equal(#2/1/2099#, records("Run"))
                    End Using
                End Sub)
    End Sub

    ' Billing record (frmBillingRecord): New > Select All bills each home of the association; the record
    ' saved and opened again (Edit on the association's billing records list) is eligible on its first
    ' posting day, which it has not run on, and its preview lists a charge for each home.
    <Fact>
    Public Sub BillingRecord_ForAllHomes_SavedAndEditedIsEligible_AndPreviewsEachHome()
        ' Child tables are emptied before BillingRecords: first the runs, then the items, then the
        ' records themselves.
        Exec("DELETE FROM BillingRuns; DELETE FROM BillingRecordItems; DELETE FROM BillingRecords")
        SharedObjects.Globals.gUsr.AddProp("Manage Billing Records")
        Dim client As New Common_Objects.Client(mDB.Data.ConnectionString, mDB.Data.URL, mDB.Data.ConnectionType, 1) With {.ClientID = 1}
        Caliber.Globals.gCore.SetCurrentDataHierarchyObjects(client)
        Dim firstPost As Date = If(Today.Day = 1, Today, New Date(Today.Year, Today.Month, 1).AddMonths(1))
        ' Each value starts as a sentinel. If the timer never reaches a dialog, the asserts then
        ' fail instead of passing on default values.
        Dim previewed As Integer = -1, rows As Integer = -1, nextPost As String = "", eligible As Boolean
        Dim edit As Windows.Forms.Form = Nothing
        Sta.Run(Sub()
                    ' The forms opened by the Save and Edit clicks run modal loops, and the
                    ' timer's ticks are still handled during those loops. This is how the test
                    ' reaches the dialogs while the clicks are still running.
                    Using closer As New Windows.Forms.Timer With {.Interval = 300, .Enabled = True}, f As New Caliber.frmBillingRecord(),
                          host As New Windows.Forms.Form(), list As New Caliber.frmBillingRecords()
                        AddHandler closer.Tick, Sub()
                                                    ' ToList takes a snapshot of OpenForms, because
                                                    ' closing forms inside the loop changes that
                                                    ' collection.
                                                    For Each m In Windows.Forms.Application.OpenForms.Cast(Of Windows.Forms.Form)().Where(Function(d) d.Modal).ToList()
                                                        If TypeOf m Is Caliber.frmBillingPreviewDX Then previewed = CType(Member(m, "dgMain"), ControlsLib.DJDataGridView).AllRows.Count
                                                        ' Only the first frmBillingRecord shown modally is
                                                        ' captured, which is the one Edit opens. Later ticks
                                                        ' leave it open while its preview runs.
                                                        If TypeOf m Is Caliber.frmBillingRecord AndAlso edit Is Nothing Then
                                                            ' The record as Edit opened it; its Preview, then the record closed.
                                                            edit = m
                                                            rows = CType(Member(m, "dgMain"), Windows.Forms.DataGridView).Rows.Count
                                                            nextPost = Member(m, "lblNextPostingDate").Text
                                                            eligible = CBool(Member(m, "bIsEligible"))
                                                            ' The Preview click is deferred with BeginInvoke so
                                                            ' that its modal form opens outside this tick
                                                            ' handler. A later tick then counts the preview's
                                                            ' rows at 470 and closes it through the branch at
                                                            ' 482, and only after that does the record close.
                                                            m.BeginInvoke(New Action(Sub()
                                                                                         Click(m, "bbiPreview")
                                                                                         m.Close()
                                                                                     End Sub))
                                                        ElseIf m IsNot edit Then
                                                            ' Any other modal form is closed, such as a message
                                                            ' shown after Save or the preview once its rows have
                                                            ' been read.
                                                            m.Close()
                                                        End If
                                                    Next
                                                End Sub
                        f.LoadForm(client, Nothing)
                        f.Show()
                        ' Select All assigns every home of the association, so the edited record
                        ' should show three rows.
                        Click(f, "bbiSelectAll")
                        Member(f, "txtName").Text = "Monthly Dues"
                        Member(f, "cboPostingCodes").Text = "ASMT"
                        Member(f, "cboTransactionAccounts").Text = "Assessments"
                        Member(f, "txtAmount").Text = "125"
                        Click(f, "btnSave")
                        host.Controls.Add(list)
                        host.Show()
                        list.LoadForm()
                        ' The test waits until the list reports its initial load, so that the grid
                        ' has rows to select.
                        WaitFor(Function() list.LoadedInitial)
                        Dim grid = CType(Member(list, "dgMain"), ControlsLib.DJDataGridView)
                        grid.SelectRow(grid.AllRows.Single(Function(r) CStr(grid.GetCellValue(r, 0)) = "Monthly Dues"))
                        Click(list, "tsbEdit")
                    End Using
                End Sub)
        Assert.NotNull(edit)
        Assert.Equal(3, rows)
        Assert.Equal(firstPost.ToShortDateString(), nextPost)
        Assert.True(eligible)
        Assert.Equal(3, previewed)
    End Sub

    ' Billing record (frmBillingRecord): a Percent x Billing Value record of 10 saved, opened again with
    ' Edit shows 10.00, and its Preview Next Run bills each home 10% of its billing value.
    <Fact>
    Public Sub BillingRecord_PercentOfBillingValue_OpensAsTyped_AndPreviewsThatPercentOfEachHomesValue()
        ' BillingValue becomes 1000 + 500 × UnitID. Units 1 to 3 therefore get 1500, 2000 and
        ' 2500, and at 10 percent the preview should bill 150, 200 and 250.
        Exec("DELETE FROM BillingRuns; DELETE FROM BillingRecordItems; DELETE FROM BillingRecords;" &
             "UPDATE Units SET BillingValue = 1000 + 500 * UnitID WHERE ClientID = 1")
        SharedObjects.Globals.gUsr.AddProp("Manage Billing Records")
        Dim client As New Common_Objects.Client(mDB.Data.ConnectionString, mDB.Data.URL, mDB.Data.ConnectionType, 1) With {.ClientID = 1}
        Caliber.Globals.gCore.SetCurrentDataHierarchyObjects(client)
        Dim shown As String = "", billed As New Dictionary(Of String, String)
        Dim edit As Windows.Forms.Form = Nothing
        Sta.Run(Sub()
                    Using closer As New Windows.Forms.Timer With {.Interval = 300, .Enabled = True}, f As New Caliber.frmBillingRecord(),
                          host As New Windows.Forms.Form(), list As New Caliber.frmBillingRecords()
                        AddHandler closer.Tick, Sub()
                                                    For Each m In Windows.Forms.Application.OpenForms.Cast(Of Windows.Forms.Form)().Where(Function(d) d.Modal).ToList()
                                                        If TypeOf m Is Caliber.frmBillingPreviewDX Then
                                                            Dim rows = CType(Member(m, "dgMain"), ControlsLib.DJDataGridView)
                                                            For Each r In rows.AllRows
                                                                ' Each home's address in column 6 is mapped to its
                                                                ' billed amount in column 14. If an address appeared
                                                                ' twice, the last amount would win.
                                                                billed(CStr(rows.GetCellValue(r, 6))) = CStr(rows.GetCellValue(r, 14))
                                                            Next
                                                        End If
                                                        If TypeOf m Is Caliber.frmBillingRecord AndAlso edit Is Nothing Then
                                                            edit = m
                                                            shown = Member(m, "txtAmount").Text
                                                            m.BeginInvoke(New Action(Sub()
                                                                                         Click(m, "bbiPreview")
                                                                                         m.Close()
                                                                                     End Sub))
                                                        ElseIf m IsNot edit Then
                                                            m.Close()
                                                        End If
                                                    Next
                                                End Sub
                        f.LoadForm(client, Nothing)
                        f.Show()
                        Click(f, "bbiSelectAll")
                        ' The calculation type is chosen before the amount is typed, so the amount
                        ' is entered as a percentage.
                        Member(f, "cboCalcTypes").Text = "Percent x Billing Value"
                        Member(f, "txtName").Text = "Gate Percent"
                        Member(f, "cboPostingCodes").Text = "ASMT"
                        Member(f, "cboTransactionAccounts").Text = "Assessments"
                        Member(f, "txtAmount").Text = "10"
                        Click(f, "btnSave")
                        host.Controls.Add(list)
                        host.Show()
                        list.LoadForm()
                        WaitFor(Function() list.LoadedInitial)
                        Dim grid = CType(Member(list, "dgMain"), ControlsLib.DJDataGridView)
                        grid.SelectRow(grid.AllRows.Single(Function(r) CStr(grid.GetCellValue(r, 0)) = "Gate Percent"))
                        Click(list, "tsbEdit")
                    End Using
                End Sub)
        ' The amount must come back formatted with two decimals, not as the "10" that was typed.
        Assert.Equal("10.00", shown)
        ' An address with no charge maps to an empty string, so a failing assert shows which home
        ' was left out.
        Assert.Equal({"$150.00", "$200.00", "$250.00"}, {"12 Willow Ln", "14 Willow Ln", "16 Willow Ln"}.Select(Function(a) If(billed.ContainsKey(a), billed(a), "")).ToArray())
    End Sub

    ' Statements (StatementDataLoader): the period is read in slices; the lines keep the balance
    ' brought forward of the first slice, every entry, and the ending balance of the last slice.
    <Fact>
    Public Sub StatementData_ReadInSlices_KeepsOneOpeningAndOneClosingBalance()
        ' A slice size of one month makes the period from 1/5 to 2/28 load in two slices. The
        ' setting is put back to 12 before any assert, so a failure cannot leave the smaller slice
        ' for later tests.
        Assert.True(mDB.Data.SetSetting(Caliber.StatementDataLoader.ChunkMonthsSettingName, "1"))
        Dim ds As New System.Data.DataSet
        Dim er As String = ""
        Dim loaded As Boolean = Caliber.StatementDataLoader.LoadTransactionData(1, #1/5/2026#, #2/28/2026#, ds, er)
        Assert.True(mDB.Data.SetSetting(Caliber.StatementDataLoader.ChunkMonthsSettingName, "12"))
        Assert.True(loaded, er)
        ' Account WCH-0002: charged 150 on 1/1, paid 100 on 1/15.
        Dim lines = ds.Tables("TransactionData").Select("UnitAccountID = 2 AND TAcctID = 1", "SortOrder, Date")
        ' Sort order 1 is the balance brought forward, 2 the entries, and 3 the ending balance.
        ' The charge of 150 on 1/1 comes before the start of the period, so it is brought forward.
        ' The payment of -100 falls inside the period, and the ending balance is 150 - 100 = 50.
        Assert.Equal({1, 2, 3}, lines.Select(Function(r) CInt(r("SortOrder"))).ToArray())
        Assert.Equal({150D, -100D, 50D}, lines.Select(Function(r) CDec(r("Amount"))).ToArray())
    End Sub

    ' Coupons (frmRunCoupons): an association with coupon settings is listed with the billing
    ' records coupons are printed for; a record drafted by ACH is not.
    <Fact>
    Public Sub RunCoupons_ListsTheAssociationsCouponRecords_ButNotAnACHRecord()
        ' Only association 1 gets coupon settings. The two records differ only in the ACH flag, so
        ' ACH alone decides which one is listed.
        Exec("DELETE FROM ClientCouponSettings; INSERT INTO ClientCouponSettings (ClientID, ClientCouponTypeID, ClientCouponCode) VALUES (1, 1, 'WCH');" &
             "DELETE FROM BillingRuns; DELETE FROM BillingRecords;" &
             "INSERT INTO BillingRecords (ClientID, Name, Description, PostingCodeID, Amount, CalcType, PostingDay, Frequency, StartDate, EndDate, ACH) VALUES " &
             "(1, 'Dues', 'Monthly dues', 1, 150, 0, 1, 0, '2026-01-01', '2099-12-31', false), (1, 'Drafted', 'Drafted dues', 1, 150, 0, 1, 0, '2026-01-01', '2099-12-31', true)")
        Dim duesID As Integer, er As String = ""
        Assert.True(mDB.Data.SelectScalarInteger("SELECT BillingRecordID FROM BillingRecords WHERE Name = 'Dues'", duesID, er), er)
        Assert.True(mDB.Data.SetSetting("Ticket69499_LoadFullClient", "false"))
        ' The stubs are loaded only after the data and the setting above have been written, so the
        ' tree built afterward sees them.
        Caliber.Globals.gCore.LoadStubs()
        Sta.Run(Sub()
                    Using f As New Caliber.frmRunCoupons()
                        f.LoadTreeView()
                        Dim tree = CType(Member(f, "_tvMain"), DevExpress.XtraTreeList.TreeList)
                        ' Exactly one association node must appear, because only association 1 has
                        ' coupon settings.
                        Dim client = Nodes(tree).Single(Function(n) TypeOf n.Tag Is SharedObjects.ComboObj)
                        Assert.Equal(1, CType(client.Tag, SharedObjects.ComboObj).ID)
                        Dim records = client.Nodes.Cast(Of DevExpress.XtraTreeList.Nodes.TreeListNode).Select(Function(n) CType(n.Tag, SharedObjects.ClientBillingRecord)).ToList()
                        ' Only "Dues" is listed under the association; the record drafted by ACH
                        ' is left out.
                        Assert.Equal(duesID, records.Single().BillingRecordID)
                    End Using
                End Sub)
    End Sub
End Class

' The billing preview on the sample book as loaded, with its billing records: a class of its own, as each
' class starts from the sample book and the tests above empty the billing records.
Public Class BillingPreviewSampleBookTests
    Implements IClassFixture(Of LocalDatabase)

    Public Sub New(db As LocalDatabase)
        Caliber.Globals.DT = db.Data
        Common_Objects.Globals.DT = db.Data
        SharedObjects.Globals.gUsr = New SharedObjects.Usr(1, AlmeVo.Enums.UserTypes.Employee, "manager", "")
        Caliber.Globals.gMgmtCO = New Common_Objects.MgmtCo(SharedObjects.Globals.gUsr)
        Caliber.Globals.gCore = New DataCore.Core(db.Data)
        Caliber.Globals.gDepositSettings = New Common_Objects.DepositSettings()
    End Sub

    ' Billing preview: Create One-Time Billing Record, in the tree's menu on the association's node and on
    ' the node of its billing record Quarterly Assessment, opens the billing record dialog for the association.
    <Fact>
    Public Sub BillingPreview_OneTimeRecord_OpensFromTheAssociationAndFromItsBillingRecord()
        ' Collects the ClientID of each billing record dialog opened from the preview tree's menu.
        Dim opened As New List(Of Integer)
        Sta.Run(Sub()
                    Using closer As New Windows.Forms.Timer With {.Interval = 300, .Enabled = True}, f As New Caliber.frmBillingPreviewDX(True, 600, 800, False)
                        AddHandler closer.Tick, Sub()
                                                    ' The dialog's private mCurClient is read before the
                                                    ' dialog is closed, so each menu click adds one
                                                    ' entry.
                                                    For Each d In Windows.Forms.Application.OpenForms.OfType(Of Caliber.frmBillingRecord)().ToList()
                                                        opened.Add(CType(Member(d, "mCurClient"), Common_Objects.Client).ClientID) : d.Close()
                                                    Next
                                                End Sub
                        f.LoadForm()
                        f.Show()
                        Dim tree = CType(Member(f, "_tvMain"), DevExpress.XtraTreeList.TreeList)
                        ' Finds the sample book's "Quarterly Assessment" node by its display text.
                        ' Its parent node is the association node.
                        Dim record = BillingJobTests2.Nodes(tree).Single(Function(n) n.GetDisplayText(0) = "Quarterly Assessment")
                        ' The association node is tried first and the record's own node second.
                        ' Each must open the dialog for the same association.
                        For Each node In {record.ParentNode, record}
                            tree.FocusedNode = node
                            ' The context menu is shown for the focused node before its item is
                            ' clicked. The Visible assert confirms the menu opened on that node.
                            tree.ContextMenuStrip.Show(tree, Drawing.Point.Empty)
                            Assert.True(tree.ContextMenuStrip.Visible)
                            Click(f, "CreateOneTimeBillingRecordToolStripMenuItem")
                        Next
                    End Using
                End Sub)
        ' Both clicks must have opened the dialog for association 1, in that order.
        Assert.Equal({1, 1}, opened)
    End Sub
End Class
