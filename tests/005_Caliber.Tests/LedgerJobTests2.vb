' Drives bank reconciliation reports, auto-reconciliation matching, master chart propagation and
' reloading, delinquency binding in entry transfers and the corporate accounting summary through
' the program's forms on the shared local database fixture. Most tests seed rows with raw SQL
' through Exec, build the form inside Sta.Run, read its grids back by control name and then delete
' or reset what they added, so later tests on the same fixture see the data as before. The
' constructor points the Caliber and Common_Objects data globals at the fixture and sets a user
' and management company, which the forms read while they load.
Imports System.Reflection
Imports System.Windows.Forms
Imports Xunit

' More ledger jobs through the program's own forms, on the local database, from the point
' behind the edition check: bank reconciliation reports, the master chart, corporate accounting.
Public Class LedgerJobTests2
    Implements IClassFixture(Of LocalDatabase)

    ''' <summary>
    ''' Private, public and instance together, so the same lookup finds designer fields and private
    ''' methods.
    ''' </summary>
    Private Const Any As BindingFlags = BindingFlags.NonPublic Or BindingFlags.Public Or BindingFlags.Instance
    Private ReadOnly mDB As LocalDatabase

    ''' <summary>
    ''' xUnit makes a new instance of the class for each test, so the globals are reset before every
    ''' test, not once per class.
    ''' </summary>
    Public Sub New(db As LocalDatabase)
        mDB = db
        Caliber.Globals.DT = mDB.Data
        Common_Objects.Globals.DT = mDB.Data
        SharedObjects.Globals.gUsr = New SharedObjects.Usr(1, AlmeVo.Enums.UserTypes.Employee, "manager", "")
        Caliber.Globals.gMgmtCO = New Common_Objects.MgmtCo(SharedObjects.Globals.gUsr)
    End Sub

    ''' <summary>
    ''' A failed statement fails the test, with the data layer's error text as the assertion
    ''' message.
    ''' </summary>
    Private Sub Exec(sql As String)
        Dim er As String = ""
        Assert.True(mDB.Data.ExecuteSQL(sql, er), er)
    End Sub

    ' Bank reconciliation (frmPriorReconReports): the bank account's kept reports of both kinds are
    ' listed newest first; another account's are not.
    <Fact>
    Public Sub PriorReconciliationReports_AreListedNewestFirst_ForTheirAccountOnly()
        ' The enum values are held as Integer so they interpolate into the SQL as plain numbers.
        Dim recon As Integer = AlmeVo.Enums.ReportTypes.ReconReport, outstanding As Integer = AlmeVo.Enums.ReportTypes.OISummary
        ' Three reports: January's reconciliation and February's outstanding-items summary for
        ' account 1, and March's for account 2. Listed for account 1, February comes first,
        ' January second, and March not at all.
        Exec("DELETE FROM Reports; INSERT INTO Reports (ReportDate, ReportType, RefID, HTML) VALUES " &
             $"('2026-01-31', {recon}, 1, '<p>jan</p>'), ('2026-02-28', {outstanding}, 1, '<p>feb</p>'), ('2026-03-31', {recon}, 2, '<p>other</p>')")
        Sta.Run(Sub()
                    Using f As New Caliber.frmPriorReconReports(1)
                        ' The grid's blank new-row placeholder is left out, so only the two
                        ' reports are counted.
                        Dim rows = CType(Member(f, "_dgMain"), DataGridView).Rows.Cast(Of DataGridViewRow).Where(Function(r) Not r.IsNewRow).ToList()
                        ' Column 1 holds each kind's display name; column 0 holds the report date,
                        ' checked on the next line for the newest row.
                        Assert.Equal({"Reconciliation Report - Outstanding Items Only", "Reconciliation Report"}, rows.Select(Function(r) CStr(r.Cells(1).Value)).ToArray())
                        Assert.Equal(#2/28/2026#, CDate(rows(0).Cells(0).Value))
                    End Using
                End Sub)
    End Sub

    ' Bank reconciliation with auto-rec on: of two bank items with a ledger deposit's amount and
    ' date, the matching ticks the deposit for the one with its description.
    <Fact>
    Public Sub AutoReconciliation_MatchesADepositToTheBankItemWithItsDescription()
        ' dues receives the ID of the bank item the deposit should be matched to.
        Dim receipt As Integer = Common_Objects.AutoRecItem.ItemTypes.Receipt, dues As Long, er As String = ""
        ' Both bank items share the deposit's amount 987.65 and date 2026-01-15, so amount and
        ' date alone can't choose; only the description 'Dues deposit' tells them apart.
        Exec("DELETE FROM AutoRecItems WHERE AccountID = 2;" &
             "INSERT INTO GeneralLedger (ClientID, AccountID, PostingDate, Debit, Amount, Description) VALUES (1, 2, '2026-01-15', true, 987.65, 'Dues deposit');" &
             $"INSERT INTO AutoRecItems (AccountID, ItemType, CheckAmount, Description, ClearedDate) VALUES (2, {receipt}, 987.65, 'Transfer in', '2026-01-15'), (2, {receipt}, 987.65, 'Dues deposit', '2026-01-15')")
        Assert.True(mDB.Data.SelectScalarInteger("SELECT AutoRecItemID FROM AutoRecItems WHERE Description = 'Dues deposit'", dues, er), er)
        Sta.Run(Sub()
                    Using answerer = Answer(Sub(d) Sta.Answer()), f As New Caliber.frmReconciliation(2, 2, 1, "Maple Grove", "Reserve Cash-1010", "Coastal Savings Bank")
                        ' The window is made before Load starts the matching worker, which reaches the form through Invoke.
                        Dim handle = f.Handle
                        f.Show()
                        ' The matching runs on a background worker; the grid is read only after it
                        ' stops, or the tick could still be missing.
                        WaitFor(Function() Not CType(Member(f, "bwAutoRec"), System.ComponentModel.BackgroundWorker).IsBusy)
                        Dim grid = CType(Member(f, "dgDeposits"), ControlsLib.DJDataGridView)
                        ' Rows whose Tag is not a ReconciliationItem are skipped before the
                        ' description is compared.
                        Dim row = grid.AllRows.Cast(Of DataGridViewRow).Single(Function(r) TypeOf r.Tag Is Caliber.ReconciliationItem AndAlso CType(r.Tag, Caliber.ReconciliationItem).Description = "Dues deposit")
                        ' Column 0 is the tick; the next line checks the tick came from the
                        ' expected bank item, not the 'Transfer in' one.
                        Assert.True(CBool(grid.GetCellValue(row, 0)))
                        Assert.Equal(CInt(dues), CType(row.Tag, Caliber.ReconciliationItem).AutoRecItemID)
                    End Using
                End Sub)
        ' Removes both bank items and the seeded ledger line.
        Exec("DELETE FROM AutoRecItems WHERE AccountID = 2; DELETE FROM GeneralLedger WHERE Description = 'Dues deposit'")
    End Sub

    ' Master chart of accounts (propagating): a master account goes into an association's chart
    ' once; propagating it again adds no second copy.
    <Fact>
    Public Sub PropagatingAMasterAccount_AddsItToTheAssociationsChartOnce()
        ' Master accounts are those of ClientID 0; any earlier 6100 rows are removed first so the
        ' count below starts from none.
        Exec("DELETE FROM Accounts WHERE AccountNumber = '6100'; INSERT INTO Accounts (ClientID, AccountNumber, AccountName, AccountTypeID) VALUES (0, '6100', 'Landscaping', 5)")
        Dim masterID As Long, count As Long, er As String = ""
        Assert.True(mDB.Data.SelectScalarInteger("SELECT AccountID FROM Accounts WHERE ClientID = 0 AND AccountNumber = '6100'", masterID, er), er)
        Sta.Run(Sub()
                    Using f As New Caliber.frmMasterChartOfAccounts(True)
                        Dim propagate = GetType(Caliber.frmMasterChartOfAccounts).GetMethod("PropagateAccount", Any)
                        ' The private PropagateAccount is called with target client 2 and a list
                        ' of master account IDs; the second identical call must find the copy
                        ' already there and add nothing.
                        propagate.Invoke(f, {2, New ArrayList From {CInt(masterID)}})
                        propagate.Invoke(f, {2, New ArrayList From {CInt(masterID)}})
                    End Using
                End Sub)
        ' Counts client 2's accounts with that number and name; one means the first call added it
        ' and the second did not.
        Assert.True(mDB.Data.SelectScalarInteger("SELECT count(*) FROM Accounts WHERE ClientID = 2 AND AccountNumber = '6100' AND AccountName = 'Landscaping'", count, er), er)
        Assert.Equal(1L, count)
        Exec("DELETE FROM Accounts WHERE AccountNumber = '6100'")
    End Sub

    ' Master chart of accounts (an association's chart opened again, as choosing the association
    ' again does): each account is listed once.
    <Fact>
    Public Sub ChartOfAccounts_OpenedAgain_ListsEachAccountOnce()
        Sta.Run(Sub()
                    Dim client As New Common_Objects.Client(mDB.Data.ConnectionString, mDB.Data.URL, mDB.Data.ConnectionType, 1) With {.ClientID = 1}
                    Using f As New Caliber.frmMasterChartOfAccounts(False)
                        f.Show()
                        ' The chart is loaded once this worker is no longer busy.
                        Dim loaded = Function() Not CType(Member(f, "bwLoad"), System.ComponentModel.BackgroundWorker).IsBusy
                        f.LoadForm(client)
                        WaitFor(loaded)
                        ' The second load stands for choosing the association again; if it added
                        ' to the grid's rows instead of replacing them, account IDs would repeat.
                        f.LoadForm(client)
                        WaitFor(loaded)
                        Dim grid = CType(Member(f, "gvMain"), DevExpress.XtraGrid.Views.Grid.GridView)
                        Dim ids = Enumerable.Range(0, grid.RowCount).Select(Function(i) CType(grid.GetRow(i), Common_Objects.Account).AccountID).ToList()
                        Assert.NotEmpty(ids)
                        ' Equal counts before and after Distinct mean no AccountID appears twice.
                        Assert.Equal(ids.Distinct().Count(), ids.Count)
                    End Using
                End Sub)
    End Sub

    ' Transferring entries between transaction accounts (frmTransferTransactions): an entry of a
    ' delinquency is bound to the other entries of that delinquency, so they move together.
    <Fact>
    Public Sub TransferTransactions_BindsADelinquentEntryToTheOtherEntriesOfItsDelinquency()
        ' Entries 3 and 6 are given one shared DelinquencyID so they belong to the same
        ' delinquency.
        Exec("UPDATE ARTransactions SET DelinquencyID = 77 WHERE ARTransactionID IN (3, 6)")
        Dim ds As New System.Data.DataSet, er As String = ""
        Assert.True(mDB.Data.SelectFill("EXEC LoadUnitTransactionAccountDetails 3, 1", "D", ds, er), er)
        ' Only entry 3 is passed to the form; entry 6 must be found through their shared
        ' delinquency.
        Dim charge As New Common_Objects.ARTransaction(ds.Tables("D").Select("ARTransactionID = 3").Single(), 0)
        Sta.Run(Sub()
                    Using f As New Caliber.frmTransferTransactions(New ArrayList From {charge}, New ArrayList From {New SharedObjects.ComboObj(2, "Fees")},
                                                                   New ArrayList From {Drawing.Color.White}, 1)
                        ' Building the form is enough: entry 3 is bound to entry 6 alone, not to
                        ' itself.
                        Assert.Equal({6}, charge.BoundTransactions.Cast(Of Integer).ToArray())
                    End Using
                End Sub)
        ' Resets the shared DelinquencyID so other tests see the entries unlinked.
        Exec("UPDATE ARTransactions SET DelinquencyID = NULL WHERE DelinquencyID = 77")
    End Sub

    ' Transferring entries: unticking an entry of a delinquency unticks the other entries of that
    ' delinquency too, so none of them moves alone.
    <Fact>
    Public Sub TransferTransactions_UntickingADelinquentEntry_UnticksTheOtherEntriesOfItsDelinquency()
        Exec("UPDATE ARTransactions SET DelinquencyID = 77 WHERE ARTransactionID IN (3, 6)")
        Dim ds As New System.Data.DataSet, er As String = ""
        Assert.True(mDB.Data.SelectFill("EXEC LoadUnitTransactionAccountDetails 3, 1", "D", ds, er), er)
        Dim entries As New ArrayList({3, 6}.Select(Function(id) New Common_Objects.ARTransaction(ds.Tables("D").Select("ARTransactionID = " & id).Single(), 0)).ToList())
        Sta.Run(Sub()
                    Using f As New Caliber.frmTransferTransactions(entries, New ArrayList, New ArrayList From {Drawing.Color.White, Drawing.Color.White}, 1)
                        Dim grid = CType(Member(f, "_dgMain"), ControlsLib.DJDataGridView)
                        Dim rows = grid.AllRows.Cast(Of DataGridViewRow).ToList()
                        ' Ticking row 0 may tick row 1 too; unticking row 0 must then clear row 1,
                        ' or entry 6 would move without entry 3.
                        grid.SetCellValue(rows(0), 0, True)
                        grid.SetCellValue(rows(0), 0, False)
                        Assert.False(CBool(grid.GetCellValue(rows(1), 0)))
                    End Using
                End Sub)
        Exec("UPDATE ARTransactions SET DelinquencyID = NULL WHERE DelinquencyID = 77")
    End Sub

    ' Corporate accounting (the client dashboard's accounting summary): the association's corporate
    ' transaction accounts are listed with what it owes the management company in each, the
    ' default one starred.
    <Fact>
    Public Sub CorporateAccountingSummary_ListsTheAssociationsBalances()
        ' One corporate account, linked to client 1 as its default, with two corporate entries
        ' (UnitAccountID -1) of 1250 and -1000; 1250 + (-1000) gives the 250 balance checked
        ' below.
        Exec("DELETE FROM TransactionAccounts WHERE TAcctName = 'Corporate Fees';" &
             "INSERT INTO TransactionAccounts (TAcctName, IsCorpAcctTA) VALUES ('Corporate Fees', true);" &
             "INSERT INTO LinkClientToTransactionAccount (ClientID, TAcctID, IsDefault) SELECT 1, TAcctID, true FROM TransactionAccounts WHERE TAcctName = 'Corporate Fees';" &
             "DELETE FROM ARTransactions WHERE UnitAccountID = -1;" &
             "INSERT INTO ARTransactions (ClientID, UnitAccountID, TAcctID, PostingCodeID, PostingDate, Amount, Description) " &
             "SELECT 1, -1, TAcctID, 1, '2026-02-01', a, 'Management fee' FROM TransactionAccounts, (VALUES (1250), (-1000)) v(a) WHERE TAcctName = 'Corporate Fees'")
        Sta.Run(Sub()
                    Using c As New Caliber.frmMCBTAccounts()
                        c.LoadForm(1, 0)
                        Dim grid = CType(Member(c, "_dgMain"), ControlsLib.DJDataGridView)
                        ' Single fails if the client has any other corporate account listed.
                        Dim row = grid.AllRows.Single()
                        ' The leading star marks the client's default account.
                        Assert.Equal("*Corporate Fees", CStr(grid.GetCellValue(row, 0)))
                        Assert.Equal(250D, CDec(grid.GetCellValue(row, 1)))
                    End Using
                End Sub)
        ' Entries and links are removed before the account row they point to.
        Exec("DELETE FROM ARTransactions WHERE UnitAccountID = -1; DELETE FROM LinkClientToTransactionAccount WHERE TAcctID IN " &
             "(SELECT TAcctID FROM TransactionAccounts WHERE TAcctName = 'Corporate Fees'); DELETE FROM TransactionAccounts WHERE TAcctName = 'Corporate Fees'")
    End Sub
End Class
