Imports System.Reflection
Imports System.Windows.Forms
Imports Xunit

' The payments jobs of the program (deposits, lockbox, application of payments, ACH, delinquency,
' interest) through its own forms and classes, on the local database (db/setup.sh sample),
' started behind the edition check as the other tests of this project are.
Public Class PaymentsJobTests
    Implements IClassFixture(Of LocalDatabase)

    Private Const Any As BindingFlags = BindingFlags.NonPublic Or BindingFlags.Public Or BindingFlags.Instance
    Private ReadOnly mDB As LocalDatabase

    Public Sub New(db As LocalDatabase)
        mDB = db
        Caliber.Globals.DT = mDB.Data
        Common_Objects.Globals.DT = mDB.Data
        SharedObjects.Globals.gUsr = New SharedObjects.Usr(1, AlmeVo.Enums.UserTypes.Employee, "manager", "")
        Caliber.Globals.gDepositSettings = New Common_Objects.DepositSettings()
        ' The delinquency part keeps its own data object (Delinquency.Globals.DT).
        GetType(Delinquency.Delinquency).Assembly.GetType("Delinquency.Globals").GetField("_mDT", BindingFlags.NonPublic Or BindingFlags.Static).SetValue(Nothing, mDB.Data)
    End Sub

    Private Sub Exec(sql As String)
        Dim er As String = ""
        Assert.True(mDB.Data.ExecuteSQL(sql, er), er)
    End Sub

    Private Function Scalar(sql As String) As Object
        Dim er As String = "", o As Object = Nothing
        Assert.True(mDB.Data.SelectScalarObject(sql, o, "o", er), er)
        Return o
    End Function

    ' Deposits: a new register opened from the register picker (New) is listed, open, by the
    ' picker of the same client and bank account, with the bank account's name.
    <Fact>
    Public Sub DepositRegister_OpenedFromThePicker_IsListedOpenForItsClientAndBankAccount()
        Exec("DELETE FROM DepositItems; DELETE FROM Deposits")
        Dim newID As Integer = 0
        Sta.Run(Sub()
                    Using f As New Caliber.frmSelectOpenDepositRegister(1, 1, 0)
                        Invoke(f, "btnNew_Click")
                        Assert.Equal(DialogResult.OK, f.DialogResult)
                        newID = f.DepositID
                    End Using
                    Using f As New Caliber.frmSelectOpenDepositRegister(1, 1, 0)
                        Invoke(f, "LoadOpenDeposits")
                        Dim grid = CType(GetType(Caliber.frmSelectOpenDepositRegister).GetField("_dgMain", Any).GetValue(f), ControlsLib.DJDataGridView)
                        Dim dep = Assert.IsType(Of Common_Objects.Deposit)(Assert.Single(grid.AllRows).Tag)
                        Assert.Equal(newID, dep.DepositID)
                        Assert.True(dep.IsOpen)
                        Assert.Equal("Willow Creek HOA|Operating Cash", dep.ClientName & "|" & dep.AccountName)
                    End Using
                End Sub)
        Assert.True(newID > 0)
    End Sub

    ' Account delinquencies: a delinquency saved by the program's Delinquency class is read back
    ' by the load the delinquency form and viewer use, on its process's first stage.
    <Fact>
    Public Sub Delinquency_SavedByItsClass_IsReadBackByTheDelinquencyLoad()
        Exec("DELETE FROM Delinquencies; DELETE FROM DelinquencyStages WHERE ProcessID = 901; DELETE FROM DelinquencyProcesses WHERE ProcessID = 901; " &
             "INSERT INTO DelinquencyProcesses (ProcessID, ProcessName) VALUES (901, 'Standard Collections'); " &
             "INSERT INTO DelinquencyStages (StageID, ProcessID, StageName, DisplayOrder) VALUES (9012, 901, 'Demand Letter', 2), (9011, 901, 'Reminder', 1)")
        Dim del As New Delinquency.Delinquency(0, 0) With {.ClientID = 1, .UnitID = 2, .UnitAccountID = 2, .ProcessID = 901,
                                                           .DelinquencyDate = New Date(2026, 3, 1), .AsOfDate = New Date(2026, 3, 1), .Description = "Dues unpaid"}
        Dim er As String = ""
        Assert.True(del.Save(er), er)
        Assert.True(del.DelinquencyID > 0)

        Dim back As New Delinquency.Delinquency(Assert.Single(mDB.Read("EXEC LoadDelinquency ?, 1", del.DelinquencyID).Rows.Cast(Of DataRow)))
        Assert.Equal("2|901|Standard Collections|2026-03-01|False", back.UnitAccountID & "|" & back.ProcessID & "|" & back.ProcessName & "|" & back.DelinquencyDate.ToString("yyyy-MM-dd") & "|" & back.Closed)
        Assert.Equal(9011, CInt(mDB.Read("SELECT StageID FROM Delinquencies WHERE DelinquencyID = ?", del.DelinquencyID).Rows(0)(0)))
    End Sub

    ' Collection policy (frmCollectionPolicy): the text saved by the form is what the form shows
    ' when it opens again for the client.
    <Fact>
    Public Sub CollectionPolicy_SavedByTheForm_IsShownWhenItOpensAgain()
        Exec("UPDATE Clients SET CollectionPolicy = NULL WHERE ClientID = 1")
        Sta.Run(Sub()
                    Using f As New Caliber.frmCollectionPolicy(1)
                        Dim box = CType(GetType(Caliber.frmCollectionPolicy).GetField("_TextBox1", Any).GetValue(f), Control)
                        Assert.Equal("", box.Text)
                        box.Text = "Accounts 30 days late receive a reminder."
                        Invoke(f, "btnSave_Click")
                        Assert.Equal(DialogResult.OK, f.DialogResult)
                    End Using
                    Using f As New Caliber.frmCollectionPolicy(1)
                        Assert.Equal("Accounts 30 days late receive a reminder.", CType(GetType(Caliber.frmCollectionPolicy).GetField("_TextBox1", Any).GetValue(f), Control).Text)
                    End Using
                End Sub)
    End Sub

    ' Interest: an interest process saved by its class and loaded again is run over the client's
    ' assessments: 18% a year on each unpaid assessment from its date, and on an assessment paid in
    ' part, on what stays owed after the payment's date. The client's transactions are first put
    ' back to the sample book's (other classes add and replace some of them).
    <Fact>
    Public Sub InterestProcess_SavedAndLoaded_ChargesInterestOnTheOpenAssessments()
        Exec("DELETE FROM ARTransactions WHERE ClientID = 1 AND ARTransactionID > 9; " &
             "INSERT INTO ARTransactions (ARTransactionID, ClientID, UnitAccountID, TAcctID, PostingCodeID, PostingDate, Amount, Description) VALUES " &
             "(1, 1, 1, 1, 1, '2026-01-01', 150, 'Quarterly Assessment'), (2, 1, 2, 1, 1, '2026-01-01', 150, 'Quarterly Assessment'), (3, 1, 3, 1, 1, '2026-01-01', 150, 'Quarterly Assessment') " &
             "ON CONFLICT (ARTransactionID) DO UPDATE SET ClientID = 1, UnitAccountID = EXCLUDED.UnitAccountID, TAcctID = 1, PostingCodeID = 1, PostingDate = EXCLUDED.PostingDate, Amount = 150, Reversed = false, ReversalID = 0, IsDeleted = false")
        Exec("DELETE FROM AppliedPayments; DELETE FROM AppliedInterest; DELETE FROM LateFeeExceptions; DELETE FROM InterestProcess_PostingCodes; DELETE FROM InterestProcesses; " &
             "INSERT INTO AppliedPayments (ARTransChargeID, ARTransPaymentID, Amount, PostingDate, ApplicationType) VALUES (2, 5, 100, '2026-01-15', 0)")
        Dim ip As New Delinquency.InterestProcess() With {.ClientID = 1, .Name = "Past-due interest", .Percentage = 18D, .Interval = AlmeVo.Enums.InterestIntervals.Annually,
                                                          .DaysLate = 30, .InterestPostingCodeID1 = 2, .AppliedPostingCodes = New ArrayList From {1}}
        Dim er As String = ""
        Assert.True(ip.Save(True, er), er)

        Dim loaded As New Delinquency.InterestProcess(ip.InterestProcessID)
        Assert.Equal({1}, loaded.AppliedPostingCodes.Cast(Of Integer)().ToArray())
        Dim ds As New DataSet
        Assert.True(New Caliber.DelinquencyProcessing(SharedObjects.Globals.gUsr).RunInterestProcess(New ArrayList From {loaded}, ds, New Date(2026, 3, 2), True, New Date(2000, 1, 1),
                                                                                                    True, False, Nothing, New List(Of Integer) From {1}, er), er)
        Assert.Equal({"WCH-0001|4.43|2", "WCH-0002|2.16|2", "WCH-0003|4.43|2"},
                     ds.Tables("Interest").Rows.Cast(Of DataRow).Select(Function(r) r("AccountNumber") & "|" & CDec(r("Amount")).ToString("0.00") & "|" & r("PostingCodeID")).OrderBy(Function(x) x).ToArray())
    End Sub

    ' Pending ACH (frmACHPendingBatches): a generated NACHA batch not yet posted is listed with its
    ' bank, its total and count, and what of it is still unposted; a committed batch is not listed.
    <Fact>
    Public Sub PendingACH_ListsTheUncommittedBatchesWithTheirTotals()
        Exec("DELETE FROM ACHBatchPayments; DELETE FROM ACHBatch; " &
             "INSERT INTO ACHBatch (ACHBatchID, ACHBatchName, ACHBatchDate, ACHFileTime, BankID, CreatedBy) VALUES (1, 'ACH 2026-03-01', '2026-03-01', '0900', 1, 1), (2, 'ACH 2026-02-01', '2026-02-01', '0900', 1, 1); " &
             "UPDATE ACHBatch SET Committed = true WHERE ACHBatchID = 2; " &
             "INSERT INTO ACHBatchPayments (ACHBatchID, ClientID, UnitAccountID, TAcctID, PostingCodeID, PostingDate, ARTransactionID, Amount, Committed) VALUES " &
             "(1, 1, 2, 1, 3, '2026-03-01', 2, 50, false), (1, 1, 3, 1, 3, '2026-03-01', 3, 150, true), (2, 1, 1, 1, 3, '2026-02-01', 1, 150, true)")
        Sta.Run(Sub()
                    Using f As New Caliber.frmACHPendingBatches(SharedObjects.Globals.gUsr, False)
                        Assert.True(CBool(GetType(Caliber.frmACHPendingBatches).GetMethod("LoadList", Any).Invoke(f, Nothing)))
                        Dim grid = CType(GetType(Caliber.frmACHPendingBatches).GetField("_dgACHBatches", Any).GetValue(f), DataGridView)
                        Dim row = Assert.Single(grid.Rows.Cast(Of DataGridViewRow))
                        Assert.Equal(1, CInt(CType(row.Tag, DataRow)("ACHBatchID")))
                        Assert.Equal("First Community Bank|$200.00|2|$50.00|1", String.Join("|", row.Cells(0).Value, row.Cells(4).Value, row.Cells(5).Value, row.Cells(6).Value, row.Cells(7).Value))
                    End Using
                End Sub)
    End Sub

    ' Application of payments, the clean-up after it (ARAutomation.RunApplicationCleanup): where more
    ' was applied to a charge than it holds, the latest applications are cut back to the charge's
    ' amount; the payment that was applied twice keeps only what its charge takes.
    <Fact>
    Public Sub ApplicationCleanup_CutsTheLatestApplicationsBackToTheCharge()
        Exec("DELETE FROM AppliedPayments; " &
             "INSERT INTO AppliedPayments (ARTransChargeID, ARTransPaymentID, Amount, PostingDate, ApplicationType) VALUES " &
             "(1, 4, 120, '2026-01-10', 0), (1, 4, 80, '2026-01-12', 0), (2, 5, 100, '2026-01-15', 0)")
        Dim er As String = ""
        Dim ara As New BelteLin.ARAutomation(SharedObjects.Globals.gUsr)
        ara.RunApplicationCleanup(1, mDB.Data, er)
        Assert.Equal("", er)
        Dim ds As New DataSet
        Assert.True(mDB.Data.SelectFill("SELECT ARTransChargeID || '|' || ARTransPaymentID || '|' || to_char(Amount, 'FM990.00') AS R FROM AppliedPayments WHERE NOT IsDeleted ORDER BY ID", "A", ds, er), er)
        Assert.Equal({"1|4|120.00", "1|4|30.00", "2|5|100.00"}, ds.Tables("A").Rows.Cast(Of DataRow).Select(Function(r) CStr(r("R"))).ToArray())
    End Sub

    ' Interest skips an account while it has an interest exception that runs past the processing
    ' date (ucLateFeeExceptions), and charges it again once the exception has ended.
    <Fact>
    Public Sub InterestProcess_SkipsAnAccountUnderAnInterestException()
        Exec("DELETE FROM AppliedPayments; DELETE FROM LateFeeExceptions; DELETE FROM InterestProcess_PostingCodes; DELETE FROM InterestProcesses; " &
             "INSERT INTO LateFeeExceptions (UnitAccountID, StartDate, EndDate, LateFee, Interest) VALUES (1, '2026-01-01', '2026-06-30', false, true)")
        Dim ip As New Delinquency.InterestProcess() With {.ClientID = 1, .Name = "Past-due interest", .Percentage = 18D, .Interval = AlmeVo.Enums.InterestIntervals.Annually,
                                                          .DaysLate = 30, .InterestPostingCodeID1 = 2, .AppliedPostingCodes = New ArrayList From {1}}
        Dim er As String = ""
        Assert.True(ip.Save(True, er), er)
        Dim run = Function(onDate As Date) As String()
                      Dim ds As New DataSet
                      Assert.True(New Caliber.DelinquencyProcessing(SharedObjects.Globals.gUsr).RunInterestProcess(New ArrayList From {New Delinquency.InterestProcess(ip.InterestProcessID)}, ds, onDate, True,
                                                                                                                  New Date(2000, 1, 1), True, False, Nothing, New List(Of Integer) From {1}, er), er)
                      Return ds.Tables("Interest").Rows.Cast(Of DataRow).Select(Function(r) CStr(r("AccountNumber"))).OrderBy(Function(x) x).ToArray()
                  End Function
        Assert.Equal({"WCH-0002", "WCH-0003"}, run(New Date(2026, 3, 2)))
        Assert.Equal({"WCH-0001", "WCH-0002", "WCH-0003"}, run(New Date(2026, 7, 1)))
    End Sub

    ' Interest posting (frmInterest, Post): a home's interest under two posting codes of the same
    ' transaction account and cost center is posted as one charge a code, each under its own code.
    <Fact>
    Public Sub InterestPosting_TwoPostingCodesOfAHome_ChargesEachUnderItsOwnCode()
        Dim t As New DataTable("Interest"), ds As New DataSet, er As String = ""
        For Each c In {"UnitAccountID", "ClientID", "TAcctID", "PostingCodeID", "CostCenterID", "AccountingBasis", "SourceARTransactionID"}
            t.Columns.Add(c, GetType(Integer))
        Next
        t.Columns.Add("Amount", GetType(Decimal)) : t.Columns.Add("LastInterestPostDate", GetType(String))
        t.Rows.Add(1, 1, 1, 1, 1, 0, 1, 4D, "2026-03-02") : t.Rows.Add(1, 1, 1, 2, 1, 0, 1, 1D, "2026-03-02")
        ds.Tables.Add(t)
        Assert.True(New Caliber.DelinquencyProcessing(SharedObjects.Globals.gUsr).PostInterestCharges(ds, New Date(2026, 3, 2), "Standard Interest Process", Nothing, er), er)
        Dim posted As String = CStr(Scalar("SELECT string_agg(PostingCodeID || ':' || Amount::numeric(9,2), ',' ORDER BY PostingCodeID) FROM ARTransactions WHERE BatchID = (SELECT max(BatchID) FROM Batch)"))
        Exec("DELETE FROM AppliedInterest; DELETE FROM ARTransactions WHERE ClientID = 1 AND ARTransactionID > 9")
        Assert.Equal("1:4.00,2:1.00", posted)
    End Sub

    ' Delinquency posting: in one run, a prior owner's case and then a manual-only stage's case each
    ' get their own manual reason ("Prior Owner", "System Configuration").
    <Fact>
    Public Sub DelinquencyPosting_PriorOwnerThenManualStage_EachGetsItsOwnManualReason()
        Dim proc As New Caliber.DelinquencyProcessing(SharedObjects.Globals.gUsr)
        Dim reason = Function(name As String) Scalar("SELECT ReasonText FROM ManualProcessReasons WHERE ID = " & CInt(GetType(Caliber.DelinquencyProcessing).GetMethod(name, Any).Invoke(proc, Nothing)))
        Assert.Equal("Prior Owner|System Configuration", reason("GetPriorOwnerManualReasonID") & "|" & reason("GetSystemConfigurationManualReasonID"))
    End Sub

    ' Deposits: a closed register reopened from its items form (Reopen) is open again, without its
    ' deposit date, and the deposits viewer's open-only list holds it.
    <Fact>
    Public Sub DepositRegister_ReopenedFromItsItems_IsListedOpenAgain()
        Exec("DELETE FROM DepositItems; DELETE FROM Deposits; " &
             "INSERT INTO Deposits (ClientID, BankAccountID, UserID, IsOpen, OpenDate, DepositDate) VALUES (1, 1, 1, false, '2026-01-20', '2026-02-01')")
        Dim deposits = Function(filter As Integer) As DataRow()
                           Return mDB.Read("EXEC LoadDeposits 0, 1, ?, 1", filter).Rows.Cast(Of DataRow).ToArray()
                       End Function
        Assert.Empty(deposits(0))
        Dim closed As New Common_Objects.Deposit(Assert.Single(deposits(1)))
        Sta.Run(Sub()
                    Using f As New Caliber.frmDepositItems(closed)
                        Click(f, "bbiReopen")
                    End Using
                End Sub)
        Dim reopened As New Common_Objects.Deposit(Assert.Single(deposits(0)))
        Assert.Equal(closed.DepositID, reopened.DepositID)
        Assert.True(reopened.IsOpen)
        Assert.True(reopened.DepositDate < New Date(2000, 2, 2))
    End Sub

End Class
