Imports Common_Objects
Imports MCBClasses.Reversals
Imports Xunit

' Ledger jobs whose procedures take table inputs, on the local database with the sample book, from
' the point behind the edition check: the batch viewer's corporate accounting reversal.
Public Class LedgerTableInputJobTests
    Implements IClassFixture(Of LocalDatabase)

    Private ReadOnly mDB As LocalDatabase

    Public Sub New(db As LocalDatabase)
        mDB = db
        Caliber.Globals.DT = mDB.Data
        Common_Objects.Globals.DT = mDB.Data
        SharedObjects.Globals.gUsr = New SharedObjects.Usr(1, AlmeVo.Enums.UserTypes.Employee, "manager", "")
    End Sub

    Private Function Entries(ParamArray ids As Integer()) As List(Of ARTransaction)
        Return mDB.Read("SELECT * FROM ARTransactions WHERE ARTransactionID IN (" & String.Join(",", ids.Select(Function(i) "?")) & ")", ids.Cast(Of Object)().ToArray()).Rows.Cast(Of DataRow).Select(Function(r) New ARTransaction(r, 1)).ToList()
    End Function

    Private Function Handler(entries As List(Of ARTransaction)) As McbReversalHandler
        Return New McbReversalHandler(entries, mDB.Data.ConnectionString, mDB.Data.URL, mDB.Data.ConnectionType, SharedObjects.Globals.gUsr)
    End Function

    ' Corporate accounting reversal (frmBatchViewer, McbReversalHandler): the invoices billed for the
    ' batch's entries are found through their line links; one still paid (BSE-1990, payment 1) stops the
    ' reversal. Without it, the unpaid invoice of the entry reversed is voided.
    <Fact>
    Public Sub CorporateReversal_RefusesAPaidInvoice_AndVoidsAnUnpaidOne()
        Dim er As String = ""
        Assert.True(mDB.Data.ExecuteSQL("EXEC MCB_SaveARTLineItemLink 7, 0, 3, 0", er), er)
        Assert.True(mDB.Data.ExecuteSQL("EXEC MCB_SaveARTLineItemLink 8, 0, 2, 0", er), er)

        Dim both As McbReversalHandler = Handler(Entries(7, 8))
        Assert.Equal({2, 3}, both.Invoices.Keys.OrderBy(Function(k) k).ToArray())
        Dim check = both.ValidatePaidInvoices()
        Assert.False(check.Item1)
        Assert.Contains("Invoice Number: BSE-1990", check.Item2)
        Assert.DoesNotContain("BSE-2001", check.Item2)

        Dim entry8 As List(Of ARTransaction) = Entries(8)
        Dim one As McbReversalHandler = Handler(entry8)
        Assert.True(one.ValidatePaidInvoices().Item1)
        Assert.True(one.VoidInvoiceByARTransactionEnhanced(entry8(0), #2/1/2026#, "Billed twice", er), er)
        Dim voided As Integer = 0
        Assert.True(mDB.Data.SelectScalarInteger("SELECT count(*) FROM Invoices WHERE InvoiceID = 2 AND Voided", voided, er), er)
        Assert.Equal(1, voided)
    End Sub
End Class
