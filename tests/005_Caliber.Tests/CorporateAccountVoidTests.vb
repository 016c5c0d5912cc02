' Tests Harbor View Rentals' Management Fees account form against the fixture database. The
' constructor points every shared global the form reads at that database and a fresh settings
' folder, and it does so before any form is built. WithAccountForm runs each test body on a UI
' thread with the account's transactions loaded and a timer answering the dialogs the form opens.
' Shown and ClickOnRow reach the form's transaction list, grid and menu handlers through
' reflection. The tests gather values inside the form's run and check them, and the database, once
' that run has ended.
Imports System.Reflection
Imports System.Windows.Forms
Imports Xunit

' Corporate accounting: Harbor View Rentals' corporate transaction account (frmMCBTransactionAccount, the
' Management Fees account) loaded as the form loads it, its grid's Void Transaction and the Show Reversals button.
Public Class CorporateAccountVoidTests
    Implements IClassFixture(Of LocalDatabase)

    ''' <summary>
    ''' Matches non-public instance members only, so each name looked up through it must be a
    ''' non-public member of the form.
    ''' </summary>
    Private Const Flags As BindingFlags = BindingFlags.NonPublic Or BindingFlags.Instance
    Private ReadOnly mDB As LocalDatabase

    Public Sub New(db As LocalDatabase)
        mDB = db
        Caliber.Globals.DT = mDB.Data
        Common_Objects.Globals.DT = mDB.Data
        ' A new folder per test class with an empty temp folder inside it; the path kept is the
        ' parent's, with a trailing slash, and both settings globals share it.
        Common_Objects.Globals.gmUserSettingsPath = IO.Directory.CreateDirectory(IO.Path.Combine(IO.Path.GetTempPath(), Guid.NewGuid().ToString(), "temp")).Parent.FullName & "/"
        Caliber.Globals.gUserSettingsPath = Common_Objects.Globals.gmUserSettingsPath
        SharedObjects.Globals.gUsr = New SharedObjects.Usr(1, AlmeVo.Enums.UserTypes.Employee, "manager", "")
        Caliber.Globals.gMgmtCO = New Common_Objects.MgmtCo(SharedObjects.Globals.gUsr)
        Caliber.Globals.gDepositSettings = New Common_Objects.DepositSettings()
        Caliber.Globals.gCore = New DataCore.Core(mDB.Data)
        Caliber.Globals.gCore.LoadStubs()
    End Sub

    ''' <summary>
    ''' Fails the test with the data layer's error text when the query fails; an empty result throws
    ''' on Rows(0).
    ''' </summary>
    Private Function Scalar(sql As String) As Object
        Dim ds As New DataSet, er As String = ""
        Assert.True(mDB.Data.SelectFill(sql, "S", ds, er), er)
        Return ds.Tables("S").Rows(0)(0)
    End Function

    ' The account's form with its transactions loaded (as its Load does), run on a UI thread whose message boxes are answered
    ' with their default button, whose date-and-reason dialogs are filled in and whose new entry is a 300 MGMT charge.
    Private Sub WithAccountForm(body As Action(Of Caliber.frmMCBTransactionAccount))
        ' Resolved before the UI thread starts, so a missing account fails the test without any
        ' form open.
        Dim tacct As New Common_Objects.TransactionAccount With {.TAcctID = CInt(Scalar("SELECT TAcctID FROM TransactionAccounts WHERE SystemTAcctID = 'MGMTFEE'"))}
        Sta.Run(Sub()
                    ' A Windows Forms timer ticks on the UI thread, inside a modal dialog's loop
                    ' too. Tag marks a dialog as handled, so ticks every 200 ms never fill or
                    ' click the same dialog twice.
                    Dim answer As New Timer With {.Interval = 200}
                    AddHandler answer.Tick, Sub() Application.OpenForms.Cast(Of Form)().Where(Function(m) m.Modal AndAlso m.Visible AndAlso m.Tag Is Nothing).ToList().ForEach(
                        Sub(m)
                            ' Any dialog with a txtReason box is a date-and-reason dialog; the
                            ' void dialog continues with btnContinue, the others save with
                            ' btnSave.
                            Dim reason = m.Controls.Find("txtReason", True), void = TypeOf m Is APVBCheckPrinting.frmReason
                            If reason.Length > 0 Then
                                m.Tag = "answered"
                                reason(0).Text = "Billed in error"
                                ' Held as Object so Value and Checked are set late-bound, whatever
                                ' picker control the dialog holds.
                                Dim day As Object = m.Controls.Find("dtpPostingDate", True)(0)
                                day.Value = Today
                                day.Checked = True
                                ' Posted rather than clicked here, so the click runs after this
                                ' tick returns and not inside it.
                                m.BeginInvoke(New Action(AddressOf CType(m.Controls.Find(If(void, "btnContinue", "btnSave"), True)(0), Button).PerformClick))
                            ElseIf TypeOf m Is Caliber.frmMCBAREntry Then
                                m.Tag = "answered"
                                m.Controls.Find("cboPostingCodes", True)(0).Text = "MGMT"
                                m.Controls.Find("txtAmount", True)(0).Text = "300"
                                m.Controls.Find("txtDescription", True)(0).Text = "March management fee"
                                m.Controls.Find("cmbCostCenter", True)(0).Text = "1-Corporate"
                                m.BeginInvoke(New Action(AddressOf CType(m.Controls.Find("btnSaveExit", True)(0), Button).PerformClick))
                            ElseIf TypeOf m Is Caliber.frmMCBBilllingItemByPostingCode Then
                                m.Tag = "answered"
                                ' Setting DialogResult on a modal dialog closes it with OK.
                                m.DialogResult = DialogResult.OK
                            ElseIf m.AcceptButton IsNot Nothing Then
                                m.Tag = "answered"
                                m.AcceptButton.PerformClick()
                            End If
                        End Sub)
                    answer.Start()
                    Using f As New Caliber.frmMCBTransactionAccount(3)
                        f.LoadForm(2, tacct, True)
                        ' Called directly, so the transactions are loaded on this thread before
                        ' body reads them.
                        f.GetType().GetMethod("LoadTransactionAccount_THREADED", Flags).Invoke(f, Nothing)
                        body(f)
                    End Using
                    answer.Stop()
                End Sub)
    End Sub

    Private Shared Function Shown(f As Caliber.frmMCBTransactionAccount) As List(Of MCBClasses.MCBTransactions.IMcbTransaction)
        ' The form's ARTCollection, cast item by item to the transaction interface.
        Return CType(f.GetType().GetProperty("ARTCollection", Flags).GetValue(f), ArrayList).Cast(Of MCBClasses.MCBTransactions.IMcbTransaction)().ToList()
    End Function

    ' Right-clicking a row selects it; the menu item's handler then acts on it.
    Private Shared Sub ClickOnRow(f As Caliber.frmMCBTransactionAccount, row As Integer, handler As String)
        ' Clearing first leaves exactly one selected row for the handler to act on; the form
        ' itself is passed as the sender.
        Dim view = CType(f.GetType().GetProperty("gvmain", Flags).GetValue(f), DevExpress.XtraGrid.Views.Grid.GridView)
        view.ClearSelection()
        view.SelectRow(row)
        f.GetType().GetMethod(handler, Flags).Invoke(f, {f, EventArgs.Empty})
    End Sub

    ' Void Transaction on an invoice row: the invoice is voided in AP and the charge billed on it is reversed, the reversal
    ' listed in the account.
    <Fact>
    Public Sub VoidTransaction_VoidsTheInvoiceAndReversesItsCharge()
        ' Filled inside the form's run and checked only after it has ended.
        Dim invoiceID As Integer, listed As New List(Of Decimal)
        WithAccountForm(Sub(f)
                            ' Add New Entry, posted to the client AP: the charge and its invoice to the corporate payee.
                            Click(f, "AddNewEntryToolStripMenuItem")
                            ' Reloaded so the new charge is listed; the highest RefundInvoiceID
                            ' listed is taken as its invoice.
                            f.GetType().GetMethod("LoadTransactionAccount_THREADED", Flags).Invoke(f, Nothing)
                            invoiceID = Shown(f).Max(Function(t) t.RefundInvoiceID)
                            ClickOnRow(f, Shown(f).FindIndex(Function(t) t.RefundInvoiceID = invoiceID), "VoidEntryToolStripMenuItem_Click")
                            listed.AddRange(Shown(f).Select(Function(t) t.Amount))
                        End Sub)
        ' Voiding flags the invoice and keeps its 300 amount; the charge's reversal, joined
        ' through ReversalID, carries -300.
        Dim invoice As DataRow = mDB.Read("SELECT Voided, Amount FROM Invoices WHERE InvoiceID = ?", invoiceID).Rows(0)
        Assert.True(CBool(invoice("Voided")))
        Assert.Equal(300D, CDec(invoice("Amount")))
        Assert.Equal(-300D, CDec(mDB.Read("SELECT r.Amount FROM ARTransactions r JOIN ARTransactions c ON c.ARTransactionID = r.ReversalID WHERE c.RefundInvoiceID = ?", invoiceID).Rows(0)(0)))
        Assert.Contains(-300D, listed)
    End Sub

    ' Show Reversals: with the button up, a reversed charge and its reversal leave the grid; pressed, they come back.
    <Fact>
    Public Sub ShowReversals_HidesAReversedChargeAndItsReversalUntilPressed()
        Dim hidden As New List(Of String), all As New List(Of String)
        WithAccountForm(Sub(f)
                            ' Reverses the February charge; with Show Reversals up, the reload
                            ' leaves it and its reversal out.
                            ClickOnRow(f, Shown(f).FindIndex(Function(t) t.ARTransactions(0).Description = "February management fee"), "ReverseEntryToolStripMenuItem_Click")
                            hidden.AddRange(Shown(f).Select(Function(t) t.ARTransactions(0).Description))
                            ' Pressed the way a click would press it, and then the button's own
                            ' click handler reloads the list.
                            CObj(f.GetType().GetProperty("tsbShowReversals", Flags).GetValue(f)).Down = True
                            f.GetType().GetMethod("tsbShowReversals_Click", Flags).Invoke(f, {f, EventArgs.Empty})
                            all.AddRange(Shown(f).Select(Function(t) t.ARTransactions(0).Description))
                        End Sub)
        Assert.DoesNotContain("February management fee", hidden)
        Assert.DoesNotContain("REVERSAL - [February management fee]", hidden)
        ' January was never reversed, so it stays listed with the button up.
        Assert.Contains("January management fee", hidden)
        Assert.Contains("February management fee", all)
        Assert.Contains("REVERSAL - [February management fee]", all)
    End Sub
End Class
