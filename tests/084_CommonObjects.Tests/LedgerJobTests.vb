Imports AlmeVo.Enums
Imports Common_Objects
Imports Xunit

' The batch viewer's AR reversal (frmBatchViewer.ReverseTransactionsEnhanced) on the local database
' with the sample book: the batch's AR entries go to ARTransaction.GetReverseEntryARTBatch (a table
' input of their IDs), and the reversals it builds are posted in a reversal TransactionProcess.
Public Class LedgerJobTests
    Implements IClassFixture(Of LocalDatabase)

    Private ReadOnly mDB As LocalDatabase
    Private ReadOnly mData As CaliberData.Data

    Public Sub New(db As LocalDatabase)
        mDB = db
        mData = db.Data
        Globals.DT = mData
        SharedObjects.Globals.gUsr = New SharedObjects.Usr(1, UserTypes.Employee, "manager", "")
    End Sub

    Private Function Scalar(sql As String) As Integer
        Dim v As Integer = 0, er As String = ""
        Assert.True(mData.SelectScalarInteger(sql, v, er), er)
        Return v
    End Function

    ' Charge 1 (150.00, paid by payment 4) is reversed: its payment application is taken back, a
    ' -150.00 reversal is posted that names it, and it is marked reversed. Charge 2, already reversed,
    ' gets no reversal and no error.
    <Fact>
    Public Sub BatchReversal_PostsAReversalOfEachOpenEntry_AndTakesBackItsPayment()
        Dim er As String = ""
        Assert.True(mData.ExecuteSQL("UPDATE ARTransactions SET Reversed = true WHERE ARTransactionID = 2; " &
                                     "INSERT INTO AppliedPayments (ARTransChargeID, ARTransPaymentID, Amount, PostingDate) VALUES (1, 4, 150, '2026-01-15')", er), er)
        Dim ds As New DataSet
        Assert.True(mData.SelectFill("SELECT * FROM ARTransactions WHERE ARTransactionID IN (1, 2) ORDER BY ARTransactionID", "BD", ds, er), er)
        Dim batch As List(Of ARTransaction) = ds.Tables("BD").Rows.Cast(Of DataRow).Select(Function(r) New ARTransaction(r, 1)).ToList()

        Dim toPost As New ArrayList, failed As Dictionary(Of Integer, String) = Nothing
        Assert.True(ARTransaction.GetReverseEntryARTBatch(batch, #2/1/2026#, toPost, failed, er), er)
        Assert.Empty(failed)
        Dim rev As ARTransaction = Assert.Single(toPost.Cast(Of ARTransaction))
        Assert.Equal({1D, -150D}, {CDec(rev.ReversalID), rev.Amount})
        Assert.Equal(0, Scalar("SELECT count(*) FROM AppliedPayments WHERE ARTransChargeID = 1 AND NOT IsDeleted"))

        Dim tp As New TransactionProcess(rev.CostCenterID) With {.Description = rev.Description, .PostingCode = rev.PostingCode,
            .PostingDate = rev.PostingDate, .Source = CaliberData.GeneralLedgerEntry.GLSources.None, .IsReversal = True}
        tp.ARTransactions.Add(rev)
        Assert.True(tp.PostBatchReversalAREnhanced(mData, er), er)
        Assert.Equal(rev.ID, Scalar("SELECT ARTransactionID FROM ARTransactions WHERE ReversalID = 1 AND Amount = -150 AND PostingDate = '2026-02-01'"))
        Assert.Equal(1, CInt(mDB.Read("SELECT count(*) FROM ARTransactions WHERE ARTransactionID = 1 AND Reversed AND ReversalID = ?", rev.ID).Rows(0)(0)))
    End Sub

    ' The batch viewer's Reverse on a payment (ARTransaction.ReverseEntry, as ReverseItem runs it): Ana Silva's 100.00
    ' payment (WCH-0002) is taken back out of Operating Cash (1000) and put back on the receivables (1200).
    <Fact>
    Public Sub PaymentReversal_TakesTheCashBackOut()
        Dim balance = Function(account As String) CDec(mDB.Read("SELECT coalesce(sum(CASE WHEN g.Debit THEN g.Amount ELSE -g.Amount END), 0) FROM GeneralLedger g JOIN Accounts a ON a.AccountID = g.AccountID WHERE a.ClientID = 1 AND a.AccountNumber = ?", account).Rows(0)(0))
        Dim cash = balance("1000"), receivables = balance("1200"), er As String = ""
        Dim ds As New DataSet
        Assert.True(mData.SelectFill("SELECT * FROM ARTransactions WHERE ARTransactionID = 5", "P", ds, er), er)
        Assert.True(New ARTransaction(ds.Tables("P").Rows(0), 1).ReverseEntry(mData, #2/20/2026#, False, "Returned check", er), er)
        Assert.Equal({cash - 100D, receivables + 100D}, {balance("1000"), balance("1200")})
    End Sub
End Class
