' Implements the Central Disbursing form's actions for paying selected invoices, resizing its
' panels, opening reconciliation and check-register tools, and viewing past payments. The payment
' handler takes each selected client-account group through a fixed sequence: build a Payment with
' one Invoice per selected record, save it unposted, link the invoices, print the check, post a
' balanced general-ledger transaction under a confirmation token, save the payment again with that
' transaction ID, and update the group's CD invoice. Printed payments are kept in three parallel
' lists so the user can reprint chosen checks afterward. Every handler shares the same
' method-timing wrapper from MethodTimeLogger.
Imports ControlsLib.FTIControls
Imports DevExpress.Charts.Model
Imports DevExpress.XtraCharts.Native
Imports DevExpress.XtraEditors
Imports DevExpress.XtraRichEdit.Layout
Imports ControlsLib
Imports System.Reflection
Imports Common_Objects
Imports AlmeVo
Imports LoggingService
Imports SharedObjects

Partial Public Class frmCentralDisbursing
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' Builds, prints and posts one central-disbursing check per selected group. Any failure shows
    ''' a message and leaves the handler at once, so groups handled earlier in the loop stay saved,
    ''' printed and posted, and later groups are not started.
    ''' </summary>
    Private Sub btnPreviewPayments_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnPreviewPayments.Click
        Dim logName As String = "AP.Central Disbursing"
        Dim mb As MethodBase = MethodBase.GetCurrentMethod()
        ' Logging pattern shared by every handler here: record entry, time the body, log a fault
        ' and rethrow from the outer Catch, and log the elapsed time in the outer Finally.
        MethodTimeLogger.Enter(mb, logName, New Object() {sender, e}, False)
        Dim sw = Stopwatch.StartNew()
        Try
            ' This inner Try turns exceptions from the payment work into a message box, so they do
            ' not reach the outer fault logging. Its Finally restores the cursor even when Exit
            ' Sub is used.
            Try
                Dim PrintPayments As New frmCDPayments(mDS)
                If PrintPayments.ShowDialog() = Windows.Forms.DialogResult.OK Then
                    Me.Cursor = Cursors.WaitCursor
                    Application.DoEvents()
                    'Selected payments.
                    Dim alPayments As New ArrayList
                    Dim alAccounts As New ArrayList
                    Dim alClientAccounts As New ArrayList
                    'Get list of selected payments.
                    Dim li As ArrayList = PrintPayments.SelectedPayments
                    Dim PayDate As Date = PrintPayments.PaymentDate
                    Dim pd As New PrintDialog
                    ' Cancelling the printer dialog exits before any payment is created. The
                    ' Finally blocks still run.
                    If pd.ShowDialog() = DialogResult.Cancel Then Me.Cursor = Cursors.Default : Application.DoEvents() : Exit Sub
                    'Create the payments in APPayments

                    Dim errMsg As String = ""
                    ' One CheckPrinting instance serves both the first print pass and any
                    ' reprints.
                    Dim cp As New APClasses.CheckPrinting(DT.ConnectionString, DT.URL, DT.ConnectionType, gUsr.RefID)
                    ' Each entry of the selected list is a ClientAccountCollection and becomes one
                    ' Payment, which means one check.
                    For Each Acc1000Collection As APClasses.ClientAccountCollection In li
                        Dim p As New APClasses.Payment(DT.ConnectionString, DT.URL, DT.ConnectionType, gUsr.RefID, False, AlmeVo.Enums.PaymentTypes.CentralDisbursing)
                        Dim acAccount As APClasses.AccountPaymentCollection = Nothing
                        Dim arInvoiceIds As New ArrayList
                        'Set the general properties of the payment.
                        For Each acAccount In Acc1000Collection.Accounts
                            For Each pi As APClasses.PaymentItem In acAccount.PaymentItems
                                ' These header fields are overwritten on every item, so the last
                                ' account and item processed decide them.
                                p.PaymentGLAccountID1 = acAccount.AccountID1
                                p.PaymentCCID = 0
                                ' The amount accumulates across all items of all accounts in the
                                ' group. For example, items of 100 and 50 give a payment amount of
                                ' 150.
                                p.Amount += pi.Amount(True)
                                p.APBasis = AlmeVo.Enums.AccountingBasis.Accrual
                                p.ClientID = -1
                                p.PayeeAddress = pi.PayeeAddress

                                For Each InvoiceRecord As Common_Objects.InvoiceViewerRecord In pi.Invoices
                                    ' Each selected invoice record becomes an Invoice on the
                                    ' payment, dated on the chosen payment date. Its amount and
                                    ' single line item are the record's remaining balance, so the
                                    ' remaining balance is paid in full.
                                    Dim b As New APClasses.Invoice(DT.ConnectionString, DT.URL, DT.ConnectionType, gUsr.RefID)
                                    b.APAccountID = mCDBankAccountID
                                    b.InvoiceNumber = InvoiceRecord.InvoiceNumber
                                    b.InvoiceID = InvoiceRecord.InvoiceID
                                    b.InvoiceDate = PayDate
                                    b.Amount = InvoiceRecord.RemainingBalance
                                    b.APBasis = AlmeVo.Enums.AccountingBasis.Accrual
                                    b.PaymentGLAccountID1 = acAccount.AccountID1
                                    b.PaymentCCID = 0
                                    b.ClientID = -1
                                    b.PayeeID = pi.PayeeID
                                    b.PayeeName = pi.Payee
                                    b.PayeeType = pi.PayeeType
                                    ' These IDs are used to write link rows once the payment has
                                    ' an ID.
                                    arInvoiceIds.Add(InvoiceRecord.InvoiceID)

                                    Dim lineItem As New APClasses.InvoiceLineItem(DT.ConnectionString, DT.URL, DT.ConnectionType, gUsr.RefID)
                                    lineItem.Amount = InvoiceRecord.RemainingBalance
                                    lineItem.PaymentAmount = InvoiceRecord.RemainingBalance
                                    lineItem.RemainingBalance = InvoiceRecord.RemainingBalance
                                    lineItem.ExpenseGLAccountID = InvoiceRecord.ExpenseGLAccountID
                                    lineItem.ClientName = InvoiceRecord.ClientName
                                    lineItem.VendorClientAccountNumber = InvoiceRecord.InvoiceNumber
                                    b.LineItems.Add(lineItem)
                                    p.Invoices.Add(b)
                                Next
                                p.PayeeID = pi.PayeeID
                                p.PayeeName = pi.Payee
                                p.PayeeType = pi.PayeeType
                                p.PaymentDate = PayDate
                            Next pi
                        Next

                        'Save this payment and post the transaction.
                        If p.SaveNoPost(DT, errMsg) = False Then MsgBox(errMsg, MsgBoxStyle.Exclamation, gBrandName) : Exit Sub
                        For Each InvoiceId As Integer In arInvoiceIds
                            ' pr(4) declares five elements, indexes 0 to 4, one for each
                            ' stored-procedure parameter.
                            Dim pr(4) As System.Data.OleDb.OleDbParameter
                            pr(0) = BuildParam.BuildParam(Data.OleDb.OleDbType.Integer, 0, "@ID", ParameterDirection.Input, 0)
                            pr(1) = BuildParam.BuildParam(Data.OleDb.OleDbType.Integer, p.PaymentID, "@CDPaymentID", ParameterDirection.Input, 0)
                            pr(2) = BuildParam.BuildParam(Data.OleDb.OleDbType.Integer, InvoiceId, "@OriginalPaymentID", ParameterDirection.Input, 0)
                            pr(3) = BuildParam.BuildParam(Data.OleDb.OleDbType.Boolean, 0, "@IsDeleted", ParameterDirection.Input, 0)
                            pr(4) = BuildParam.BuildParam(Data.OleDb.OleDbType.Integer, gUsr.RefID, "@UserID", ParameterDirection.Input, 0)
                            If DT.ExecuteSP("[SaveCDPaymentLink]", pr, errMsg) = False Then
                                MsgBox(errMsg, MsgBoxStyle.Exclamation, gBrandName)
                                Exit Sub
                            End If
                        Next
                        ' The account's ID is replaced with the CD bank account before printing,
                        ' so the check is drawn on that account.
                        acAccount.AccountID1 = mCDBankAccountID
                        p.PaymentType1 = AlmeVo.Enums.PaymentTypes.CentralDisbursing
                        ' Only payments whose check printed are added, at matching indexes in the
                        ' three lists. The reprint loop relies on that alignment.
                        If cp.PrintCheck(p, acAccount, Acc1000Collection, False, "", pd) = True Then
                            alPayments.Add(p)
                            alAccounts.Add(acAccount)
                            alClientAccounts.Add(Acc1000Collection)
                            p.Printed = True
                        End If

                        'post the transactions to the General Ledger

                        Dim transId As Integer = 0
                        Dim ct As New CostCenterTransaction(DT)
                        ' The token from this call becomes the transaction ID on every GL entry.
                        ' It is checked after posting and then stored on the payment.
                        Dim sql As String = "EXEC GetTransactionConfirmationToken"
                        If DT.SelectScalarInteger(sql, transId, errMsg) = False Then MsgBox(errMsg, MsgBoxStyle.Exclamation, gBrandName) : Exit Sub
                        ct.TokenID = transId
                        'Debit the expense accounts.
                        For Each i As APClasses.Invoice In p.Invoices
                            For Each Item As APClasses.InvoiceLineItem In i.LineItems

                                Dim gl As New CaliberData.GeneralLedgerEntry
                                With gl
                                    .AccountID = Item.ExpenseGLAccountID
                                    .Amount = CDec(Item.RemainingBalance)
                                    .ClientID = -1
                                    .CostCenterID = 0
                                    .Debit = True
                                    ' A negative balance becomes a credit of the absolute value.
                                    ' For example, -25 posts as a 25 credit.
                                    If .Amount < 0 Then
                                        .Amount *= -1
                                        .Debit = False
                                    End If
                                    ' p.PostedCheckNumber is read after PrintCheck, so the
                                    ' description carries the check number from printing.
                                    .Description = "Payment: " & p.PayeeName & ", Central Disbursing, Check #: " & p.PostedCheckNumber
                                    .PostingDate = PayDate
                                    .Source = CaliberData.GeneralLedgerEntry.GLSources.CentralDisbursing
                                    .TransactionID = ct.TokenID
                                End With
                                ct.GLEntries.Add(gl)
                            Next
                        Next

                        'Now, create the line for the bank account (credit).
                        Dim gl1 As New CaliberData.GeneralLedgerEntry
                        gl1.AccountID = mCDBankAccountID
                        gl1.Amount = Acc1000Collection.Amount
                        gl1.ClientID = -1
                        gl1.CostCenterID = 0
                        gl1.Debit = False
                        gl1.Description = "Payment: " & p.PayeeName & ", Central Disbursing, Check #: " & p.PostedCheckNumber
                        gl1.PostingDate = PayDate
                        gl1.Source = CaliberData.GeneralLedgerEntry.GLSources.CentralDisbursing
                        gl1.TransactionID = ct.TokenID
                        ct.GLEntries.Add(gl1)

                        ' Post transaction
                        If ct.Post(errMsg) = False Then
                            ' Post can fail without a message, so a generic text is supplied.
                            If errMsg = "" Then errMsg = "Transaction failed to post."
                            MsgBox(errMsg, MsgBoxStyle.Exclamation, gBrandName)
                            Exit Sub
                        End If

                        ' The token is confirmed only after a successful post. The payment then
                        ' gets the transaction ID and is saved a second time.
                        If DT.ValidateAndConfirmToken(transId, False, errMsg) = False Then MsgBox(errMsg, MsgBoxStyle.Exclamation, gBrandName) : Exit Sub

                        p.GLTransactionID = transId
                        If p.Save(DT, errMsg) = False Then MsgBox(errMsg, MsgBoxStyle.Exclamation, gBrandName) : Exit Sub

                        ' Runs after the payment is fully saved, to update the CD invoice recorded
                        ' on the group.
                        sql = "EXEC [UpdateCDInvoice] " & xNullFunctions.iNull(Acc1000Collection.CDInvoiceID, 1, True) & "," & xNullFunctions.iNull(gUsr.RefID, 0, True)

                        If DT.ExecuteSQL(sql, errMsg, Nothing) = False Then
                            MsgBox(errMsg, MsgBoxStyle.Exclamation, gBrandName)
                            Exit Sub
                        End If

                        'Perform memory cleanup
                        GCwrap.Collect()
                        Application.DoEvents()
                    Next
                    ' answer keeps the confirmation loop running. needsToReprint decides whether
                    ' this pass prints again.
                    Dim answer As Boolean = True
                    Dim needsToReprint As Boolean = False
                    Dim alNewIndexes As New ArrayList
                    Me.Cursor = Cursors.Default : Application.DoEvents()
                    If alPayments.Count > 0 Then
                        ' The loop repeats until the user says the checks printed properly,
                        ' declines to reprint, or cancels either dialog. Each cancel or "No"
                        ' clears both flags.
                        While answer = True
                            If MsgBox("Did the checks print properly?", MsgBoxStyle.YesNo Or MsgBoxStyle.Question, gBrandName) = MsgBoxResult.No Then
                                needsToReprint = True
                                Select Case MsgBox("Would you like to reprint the checks now?", MsgBoxStyle.YesNo Or MsgBoxStyle.Question, gBrandName)
                                    Case MsgBoxResult.Yes
                                        Dim cr As New frmCheckReprints(alPayments, alAccounts, alClientAccounts)
                                        If cr.ShowDialog() = DialogResult.OK Then
                                            ' The reprint form returns one flag per payment, in
                                            ' the same order as alPayments.
                                            alNewIndexes = cr.SelectedIndeces
                                            If pd.ShowDialog() = DialogResult.Cancel Then needsToReprint = False : answer = False
                                        Else : needsToReprint = False : answer = False
                                        End If
                                    Case MsgBoxResult.No : needsToReprint = False : answer = False
                                End Select

                            Else : needsToReprint = False : answer = False
                            End If
                            If needsToReprint = True Then
                                ' Reprints only the payments flagged in alNewIndexes, using the
                                ' printer chosen in the last print dialog. alNewIndexes must have
                                ' at least as many entries as alPayments.
                                For i As Integer = 0 To alPayments.Count - 1
                                    If CBool(alNewIndexes.Item(i)) Then
                                        cp.PrintCheck(alPayments.Item(i), alAccounts.Item(i), alClientAccounts.Item(i), False, "", pd)
                                    End If
                                Next
                            End If
                        End While
                    End If
                    ' Reloads the accounts whenever the payment dialog was confirmed, even if no
                    ' check printed.
                    LoadAccounts()
                End If
            Catch ex As Exception
                MsgBox(ex.Message, MsgBoxStyle.Exclamation, gBrandName)
            Finally

                Me.Cursor = Cursors.Default : Application.DoEvents()
            End Try
        Catch ex As Exception
            MethodTimeLogger.Fault(mb, ex)
            Throw
        Finally
            sw.Stop()
            MethodTimeLogger.Log(mb, sw.ElapsedMilliseconds, logName)
        End Try

    End Sub

    ''' <summary>
    ''' Splits the usable height, which is the form height minus 30, among the three stacked panels
    ''' in fixed proportions.
    ''' </summary>
    Private Sub frmCentralDisbursing_ClientSizeChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.ClientSizeChanged
        Dim logName As String = "AP.Central Disbursing"
        Dim mb As MethodBase = MethodBase.GetCurrentMethod()
        MethodTimeLogger.Enter(mb, logName, New Object() {sender, e}, False)
        Dim sw = Stopwatch.StartNew()
        Try
            ' For example, a form height of 1030 gives an intHeight of 1000. The COA panel then
            ' ends at 314 from the top, the transactions panel is 331 high and starts 14 below it,
            ' and the payments panel is 354 high directly beneath. Each Double result is converted
            ' to Integer on assignment.
            Dim intHeight As Integer = Me.Size.Height - 30
            Me.pnlCOAContainer.Height = (intHeight * 0.314) - Me.pnlCOAContainer.Top
            Me.pnlTransContainer.Height = intHeight * 0.331
            Me.pnlTransContainer.Top = Me.pnlCOAContainer.Bottom + 14
            Me.pnlPaymentsContainer.Height = intHeight * 0.354
            Me.pnlPaymentsContainer.Top = Me.pnlTransContainer.Bottom
        Catch ex As Exception
            MethodTimeLogger.Fault(mb, ex)
            Throw
        Finally
            sw.Stop()
            MethodTimeLogger.Log(mb, sw.ElapsedMilliseconds, logName)
        End Try

    End Sub

#Region "MenuStrip"

    ''' <summary>
    ''' Opens reconciliation for the account in the first selected grid row, whose Tag must hold an
    ''' Account.
    ''' </summary>
    Private Sub mniReconcileTransactions_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mniReconcileTransactions.Click
        Dim logName As String = "AP.Central Disbursing"
        Dim mb As MethodBase = MethodBase.GetCurrentMethod()
        MethodTimeLogger.Enter(mb, logName, New Object() {sender, e}, False)
        Dim sw = Stopwatch.StartNew()
        Try
            Dim a As Account = dgMain.SelectedRows(0).Tag
            ' Reconciliation needs the account's bank, so an account without one stops here with a
            ' message.
            If a.Bank Is Nothing Then
                MsgBox("No bank information has been assigned to this account.  You must assign a bank before the account can be reconciled.", MsgBoxStyle.Information, gBrandName)
                Exit Sub
            End If
            Dim f As New frmReconciliation(a.AccountID, a.Bank.BankID, a.ClientID, "Central Disbursing", a.AccountName & "-" & a.AccountNumber, a.Bank.Name)
            If f.ShowDialog = DialogResult.OK Then
                ' After a confirmed reconciliation, the shared report viewer is brought to the
                ' front if one exists.
                If Not ReportGenUtility.Functions.SRV Is Nothing Then ReportGenUtility.Functions.SRV.BringToFront()
            End If
        Catch ex As Exception
            MethodTimeLogger.Fault(mb, ex)
            Throw
        Finally
            sw.Stop()
            MethodTimeLogger.Log(mb, sw.ElapsedMilliseconds, logName)
        End Try

    End Sub

    ''' <summary>
    ''' Shows earlier reconciliation reports for the selected account. It applies the same bank
    ''' check as reconciliation.
    ''' </summary>
    Private Sub ViewReconciliationReportsToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ViewReconciliationReportsToolStripMenuItem.Click
        Dim logName As String = "AP.Central Disbursing"
        Dim mb As MethodBase = MethodBase.GetCurrentMethod()
        MethodTimeLogger.Enter(mb, logName, New Object() {sender, e}, False)
        Dim sw = Stopwatch.StartNew()
        Try
            Dim a As Account = dgMain.SelectedRows(0).Tag
            If a.Bank Is Nothing Then
                MsgBox("No bank information has been assigned to this account.  You must assign a bank before the account can be reconciled.", MsgBoxStyle.Information, gBrandName)
                Exit Sub
            End If
            Dim f As New frmPriorReconReports(a.AccountID)
            f.ShowDialog()
        Catch ex As Exception
            MethodTimeLogger.Fault(mb, ex)
            Throw
        Finally
            sw.Stop()
            MethodTimeLogger.Log(mb, sw.ElapsedMilliseconds, logName)
        End Try

    End Sub

    ''' <summary>
    ''' Runs a complete check register for the selected account over the date range and void option
    ''' from the options dialog. An exception here shows a message instead of reaching the fault
    ''' log.
    ''' </summary>
    Private Sub mniCheckRegister_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mniCheckRegister.Click
        Dim logName As String = "AP.Central Disbursing"
        Dim mb As MethodBase = MethodBase.GetCurrentMethod()
        MethodTimeLogger.Enter(mb, logName, New Object() {sender, e}, False)
        Dim sw = Stopwatch.StartNew()
        Try
            Try
                Dim a As Account = dgMain.SelectedRows(0).Tag
                Dim f As New frmCRReportOptions(False)
                If f.ShowDialog = DialogResult.Cancel Then Exit Sub

                Dim err As String = ""
                Dim r As New Reports.CheckRegisterReport(New CaliberData.ConnectionParameters(DT.ConnectionString, DT.URL, DT.ConnectionType, gUsr), -1, a.AccountID, a.AccountNumber & " " & a.AccountName, f.FromDate, f.ToDate, "Complete Check Register", "Central Disbursing", f.ShowVoids)
                ' On failure, RunReport fills err and the viewer is not opened.
                If r.RunReport(err) = False Then
                    MsgBox(err, MsgBoxStyle.Exclamation, gBrandName)
                Else
                    ReportGenUtility.Functions.ShowReportViewer(r, False)
                End If
            Catch ex As Exception
                MsgBox(ex.Message, MsgBoxStyle.Exclamation, gBrandName)
            End Try
        Catch ex As Exception
            MethodTimeLogger.Fault(mb, ex)
            Throw
        Finally
            sw.Stop()
            MethodTimeLogger.Log(mb, sw.ElapsedMilliseconds, logName)
        End Try

    End Sub

#End Region

    ''' <summary>
    ''' Opens the payment viewer modally. Accounts are reloaded only when the viewer reports that
    ''' data changed.
    ''' </summary>
    Private Sub btnViewPayments_Click(sender As Object, e As EventArgs) Handles btnViewPayments.Click
        Dim logName As String = "AP.Central Disbursing"
        Dim mb As MethodBase = MethodBase.GetCurrentMethod()
        MethodTimeLogger.Enter(mb, logName, New Object() {sender, e}, False)
        Dim sw = Stopwatch.StartNew()
        Try
            Dim frm As New frmCDPaymentViewer
            frm.ShowDialog()
            If frm.NeedReload Then
                LoadAccounts()
            End If
        Catch ex As Exception
            MethodTimeLogger.Fault(mb, ex)
            Throw
        Finally
            sw.Stop()
            MethodTimeLogger.Log(mb, sw.ElapsedMilliseconds, logName)
        End Try

    End Sub

End Class
