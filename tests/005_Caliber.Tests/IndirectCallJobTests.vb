Imports System.Reflection
Imports System.Windows.Forms
Imports Xunit

' Jobs whose procedures the program names through a variable: the group lockbox settings, the
' corporate accounting reversal of an invoice's entries, a vendor credit applied to an invoice line,
' the AP load of a GL transaction and the management company's posting day limit; on the local
' database, behind the edition check.
Public Class IndirectCallJobTests
    Implements IClassFixture(Of LocalDatabase)

    Private ReadOnly mDB As LocalDatabase

    Public Sub New(db As LocalDatabase)
        mDB = db
        Caliber.Globals.DT = mDB.Data
        Common_Objects.Globals.DT = mDB.Data
        SharedObjects.Globals.gUsr = New SharedObjects.Usr(1, AlmeVo.Enums.UserTypes.Employee, "manager", "")
        SharedObjects.Globals.CCSettings = New SharedObjects.ClientClosingSettings
    End Sub

    Private Function Scalar(sql As String, ParamArray values As Object()) As Integer
        Return CInt(mDB.Read(sql, values).Rows(0)(0))
    End Function

    ' frmGroupLockboxSettings (New): a setting saved for the group (the payment code, all transaction
    ' accounts) is listed by the form's own load with its posting code and lockbox code.
    <Fact>
    Public Sub AGroupLockboxSetting_IsListedWhenTheFormLoadsAgain()
        Sta.Run(Sub()
                    Using f As New Caliber.frmGroupLockboxSettings()
                        Dim t As Type = GetType(Caliber.frmGroupLockboxSettings)
                        Const flags As BindingFlags = BindingFlags.NonPublic Or BindingFlags.Instance
                        t.GetField("mClientID", flags).SetValue(f, 1)
                        t.GetField("mGroupID", flags).SetValue(f, 1)
                        t.GetProperty("bwLoad", flags).SetValue(f, New System.ComponentModel.BackgroundWorker)
                        Dim setting As Object = Activator.CreateInstance(t.GetNestedType("GroupLockboxSetting", BindingFlags.NonPublic), 1)
                        setting.PostingCodeID = Scalar("SELECT PostingCodeID FROM PostingCodes WHERE ClientID = 1 AND PostingCode = 'PMT'")
                        setting.TAcctID = -1
                        Dim er As String = ""
                        Assert.True(setting.Save(er), er)

                        t.GetMethod("LoadGroupLockboxSettings", flags).Invoke(f, Nothing)
                        Dim grid = CType(t.GetProperty("dgMain", flags).GetValue(f), ControlsLib.DJDataGridView)
                        Dim listed As Object = Assert.Single(grid.AllRows).Tag
                        Assert.Equal({"PMT", "0412", "All Transaction Accounts"}, {CStr(listed.PostingCode), CStr(listed.LockboxCode), CStr(listed.TAcct)})
                        Assert.True(listed.LinkID > 0)
                    End Using
                End Sub)
    End Sub

    ' Voiding a corporate accounting invoice (frmSELLATECTransactionAccount, frmInvoiceEntry): the
    ' management company's charge billed on the invoice is reversed on the void date.
    <Fact>
    Public Sub VoidingACorporateInvoice_ReversesTheChargeBilledOnIt()
        Dim er As String = ""
        Dim invoiceID As Integer = Scalar("SELECT InvoiceID FROM Invoices WHERE InvoiceNumber = 'BSE-2001'")
        Dim chargeID As Integer = Scalar("INSERT INTO ARTransactions (ClientID, UnitAccountID, TAcctID, PostingCodeID, PostingDate, Amount, Description, " &
                                         "Source, RefundInvoiceID, CCID, DebitAccountID, CreditAccountID, CreatedBy) VALUES (1, -2, 1, 1, '2026-01-12', 275, " &
                                         "'Management fee', 10, ?, 1, 3, 6, 1) RETURNING ARTransactionID", invoiceID)

        Dim mcb As New MCBClasses.MCBArTransaction(mDB.Data, 1, SharedObjects.Globals.gUsr)
        mcb.ReverseMCBEntriesFromInvoiceId(invoiceID, #2/1/2026#, 0, Nothing, "Invoice voided")

        Assert.Equal(1, Scalar("SELECT count(*) FROM ARTransactions WHERE ARTransactionID = ? AND Reversed", chargeID))
        Assert.Equal(1, Scalar("SELECT count(*) FROM ARTransactions WHERE ReversalID = ? AND Amount = -275 AND PostingDate = '2026-02-01' AND UnitAccountID = -2", chargeID))
    End Sub

    ' frmVendorCredits: a vendor credit applied to an invoice line is the line's credit application,
    ' whose credit memo is the saved credit.
    <Fact>
    Public Sub AVendorCreditAppliedToALine_IsTheLinesCreditWithItsMemo()
        Dim d As CaliberData.Data = mDB.Data, er As String = ""
        Dim memo As New APClasses.VendorCreditMemo(d.ConnectionString, d.URL, d.ConnectionType, 1) With {
            .ClientID = 1, .PayeeType = AlmeVo.Enums.ObjectTypes.Vendor, .PayeeID = 1, .RefNumber = "CM-77", .Description = "Returned valves",
            .Amount = 40D, .EntryDate = #2/2/2026#}
        Assert.True(memo.Save(er), er)
        Dim lineID As Integer = Scalar("SELECT min(l.LineItemID) FROM InvoiceLineItems l JOIN Invoices i ON i.InvoiceID = l.InvoiceID WHERE i.InvoiceNumber = 'GL-1001'")
        Dim app As New APClasses.VendorCreditApplication(d.ConnectionString, d.URL, d.ConnectionType, 1) With {
            .CreditMemoID = memo.ID, .InvoiceID = Scalar("SELECT InvoiceID FROM InvoiceLineItems WHERE LineItemID = ?", lineID), .LineItemID = lineID, .AppliedAmount = 40D}
        Assert.True(app.Save(er), er)

        Dim line As New APClasses.InvoiceLineItem(d.ConnectionString, d.URL, d.ConnectionType, 1) With {.LineItemID = lineID}
        Dim credit As APClasses.VendorCreditMemo = line.VendorCreditLineItemApplication.CreditMemo
        Assert.Equal({"CM-77", "40"}, {credit.RefNumber, credit.Amount.ToString("0")})
        Assert.Equal(40D, credit.AppliedAmount)
    End Sub

    ' The AP jobs' GL load (GLFunctions.LoadFunctionsBusiness): a posted invoice's GL transaction
    ' comes back with its lines and their accounts, debits equal to credits.
    <Fact>
    Public Sub APostedInvoicesGLTransaction_LoadsWithItsLines()
        Dim transactionID As Integer = Scalar("SELECT GLTransactionID FROM Invoices WHERE InvoiceNumber = 'BSE-1990'")
        Dim d As CaliberData.Data = mDB.Data
        Dim loader As New GLFunctions.LoadFunctionsBusiness(d.ConnectionString, d.URL, d.ConnectionType, 1, "manager", "", "manager")
        Dim helper As New Abstracts.General.ErrorHelperABS()
        Dim gl = loader.GetGLTransactionFromTransactionIDFull(transactionID, helper)
        Assert.False(helper.SomethingWrong, helper.Message)
        Assert.Equal(Scalar("SELECT count(*) FROM GeneralLedger WHERE TransactionID = ?", transactionID), gl.GLRecords.Count)
        Assert.All(gl.GLRecords, Sub(r) Assert.False(String.IsNullOrEmpty(r.Account.AccountNumber)))
        Assert.Equal(gl.GLRecords.Where(Function(r) r.Debit).Sum(Function(r) r.Amount), gl.GLRecords.Where(Function(r) Not r.Debit).Sum(Function(r) r.Amount))
    End Sub

    ' MgmtCoFunctions.CheckVoidPostingDate: a void dated beyond the management company's posting
    ' limit (180 days in the sample book) is refused for a user who is no accounting administrator.
    <Fact>
    Public Sub AVoidBeyondThePostingLimit_IsRefusedWithTheLimit()
        Dim er As String = "", yes As Boolean = False
        Dim check As New APClasses.MgmtCoFunctions()
        Assert.False(check.CheckVoidPostingDate(Date.Today, Date.Today.AddDays(200), er, yes, SharedObjects.Globals.gUsr))
        Assert.Contains("limit of 180 days from today", er)
        Assert.True(check.CheckVoidPostingDate(Date.Today, Date.Today.AddDays(20), er, yes, SharedObjects.Globals.gUsr))
    End Sub
End Class
