' Handles two ledger context-menu actions: reversing the selected AR transaction and starting a
' refund. Reversal first rejects refunds, partially reversed items and negative-amount payments
' already applied to a refund. It then takes a date and reason from a dialog, checks the
' closed-period rule and interest fees, calls ReverseEntry, and refreshes either the grid or the
' whole account. Unless an earlier check exits, it then auto-closes open zero-balance delinquency
' processes. Both handlers log entry, faults (then rethrow) and elapsed time.
Imports DevExpress.Utils.Menu
Imports DevExpress.XtraEditors
Imports System.ComponentModel
Imports System.Reflection

Partial Public Class frmRentalUnitTransactionAccount
    Inherits DevExpress.XtraEditors.XtraForm

    Private Sub ReverseEntryToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles ReverseEntryToolStripMenuItem.Click
        ' Paired with the Log call in Finally, so a timing entry is written even when an exception
        ' is rethrown.
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod, "Shared.Transaction Account Ledger", New Object() {sender, e}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
            Dim lSQL As String = ""
            ' Nothing happens without a selection, and only the first selected row is used; its
            ' value indexes ARTCollection.
            If gvmain.SelectedRowsCount > 0 Then
                Dim oTr As ARTransaction
                oTr = ARTCollection(gvmain.GetSelectedRows(0))
                Dim lMsg As String = ""
                ' Refreshes ARBasis from the client's current setting so the reversal uses that
                ' basis, not the one loaded with the transaction.
                If oTr.ARBasis <> GetClientARBasis(oTr.ClientID) Then
                    oTr.ARBasis = GetClientARBasis(oTr.ClientID)
                End If
                If oTr.Refund Then
                    MsgBox("You cannot reverse a refund from this area, you must void the invoice from AP and it will reverse this entry.", MsgBoxStyle.Information, gBrandName)
                    Exit Sub
                End If

                If oTr.PartiallyReversed Then
                    MsgBox("You cannot reverse an item that has been partially reversed, please clear the partial reversal/reversals first.", MsgBoxStyle.Information, gBrandName)
                    Exit Sub
                End If
                ' A negative amount marks a payment receipt, the only kind that can be applied to
                ' a refund, so only these are checked.
                If oTr.Amount < 0D Then
                    'this is a paymentreceipt entry against a refund
                    'we need to not let them reverse it if it is applied to a refund
                    Dim lParams As New ArrayList()
                    ' The procedure returns refund-applied payment IDs for the whole unit account;
                    ' the match against this transaction is done locally below.
                    lParams.Add(BuildParam(OleDb.OleDbType.Integer, mCurUnitAccount.ID, "@UnitAccountID", ParameterDirection.Input, 0))
                    Dim DSPayments As New DataSet()
                    If Not DT.ExecuteSPFill("[GetARTransactionPaymentIDSOnRefund]", DirectCast(lParams.ToArray(GetType(OleDb.OleDbParameter)), OleDb.OleDbParameter()), "AppPayments", DSPayments, lMsg) Then
                        MsgBox(lMsg, MsgBoxStyle.Exclamation, gBrandName)
                        Exit Sub
                    End If
                    Dim dr As DataRow()
                    ' Any row whose ARTransactionID equals this transaction's ID blocks the
                    ' reversal.
                    dr = DSPayments.Tables("AppPayments").Select("ARTransactionID = " & xNullFunctions.iNull(oTr.ID, 1, True))
                    If dr.Length > 0 Then
                        MsgBox("You cannot reverse this payment, it is applied to a refund.  In order to reverse this entry you must first void the refund invoice from AP and it will reverse the refund entry.  You can then reverse this payment.", MsgBoxStyle.Information, gBrandName)
                        Exit Sub
                    End If
                End If

                Using dg As New frmSelDateAndReasonValidated(True, oTr.PostingDate, oTr.ClientID, oTr.Amount, oTr.Description, oTr.PostingDate)
                    If dg.ShowDialog = Windows.Forms.DialogResult.OK Then
                        Dim lReason As String = ""
                        lReason = dg.ReversalReason
                        ' The comparison is against midnight of the posting day, so a same-day
                        ' reversal passes even when the posting carries a time. For example, a
                        ' posting at 15:30 still allows a reversal dated that day at 00:00.
                        If dg.SelectedDate < New Date(oTr.PostingDate.Year, oTr.PostingDate.Month, oTr.PostingDate.Day, 0, 0, 0) Then
                            MsgBox("You cannot select a reversal date prior to the original posting date.", MsgBoxStyle.Information, gBrandName)
                            Exit Sub
                        End If
                        ' When AR is closed for the chosen date, ClosedPeriodMsgBox decides
                        ' whether to go on; a False result cancels.
                        If Not CCSettings.AllowPostingToThisPeriod(oTr.ClientID, AlmeVo.Enums.ClosingTypes.A_RClosed, dg.SelectedDate) Then
                            If Not ClosedPeriodMsgBox(Me, gUsr, False, "") Then
                                MsgBox("Transaction was canceled.", MsgBoxStyle.Information, gBrandName)
                                Exit Sub
                            End If
                        End If
                        Dim lReverseFees As Boolean = False
                        ' Fees are only offered for crediting when interest was applied; otherwise
                        ' lReverseFees stays False.
                        If oTr.InterestHasBeenApplied Then
                            If MsgBox("Interest fees have been charged to this Transaction, do you wish to credit those fees?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, gBrandName) = MsgBoxResult.Yes Then
                                lReverseFees = True
                            End If
                        End If
                        ' Set before ReverseEntry so the dialog's choice is on the transaction
                        ' when it is reversed.
                        oTr.ShowReversal = dg.ShowReversal
                        If oTr.ReverseEntry(DT, dg.SelectedDate, lReverseFees, lReason, lMsg, False, False) Then
                            If dgTAccts.Visible Then
                                ' Adjusts column 2 of the selected account row by the reversed
                                ' amount instead of reloading. A 500 balance with a 200 charge
                                ' becomes 300; a -100 payment raises it to 600. The selection
                                ' handler then refreshes the detail view.
                                dgTAccts.SetCellValue(dgTAccts.SelectedRows(0), 2, xNullFunctions.decNull(dgTAccts.GetCellValue(dgTAccts.SelectedRows(0), 2), 0, True, Nothing) - oTr.Amount)
                                dgTAccts_SelectionChanged(sender, e)
                            Else
                                ReloadThisTransactionAccount()
                            End If
                            If oTr.Source = AlmeVo.Enums.TransactionSources.SentToiColligo Then
                                Dim ldisc As String = ""
                                ' For transactions sent to iColligo, the reversal is also posted
                                ' there by RefNumber. A returned message is shown, but the local
                                ' reversal already stands.
                                lSQL = "EXEC iColligoReversePosting " & xNullFunctions.iNull(oTr.RefNumber, 0, True)
                                DT.ExecuteSQL(lSQL, ldisc, Nothing)
                                If Not String.IsNullOrEmpty(ldisc) Then
                                    MsgBox(ldisc, MsgBoxStyle.Exclamation, gBrandName)
                                End If
                            End If
                            ' Sends a reversal response alert only when accounting requests exist
                            ' for the transaction.
                            If oTr.RequestCount > 0 Then SendResponseAlert(oTr.ID, AlmeVo.Enums.AccountingRequestTypes.Reversal)
                        Else
                            ' Failure text from ReverseEntry is shown without the brand title.
                            MsgBox(lMsg)
                        End If
                    End If
                End Using
                ' Cleanup runs in its own Try, which swallows exceptions. Any failed step exits
                ' the Try, leaving the remaining processes open.
                Try
                    Dim dDelinquencyProcesses As New DataSet()
                    lSQL = "EXEC [LoadDelinquencyOpenProcesses] " & xNullFunctions.iNull(mCurUnitAccount.ClientID, 1, True) & "," & xNullFunctions.iNull(mCurUnitAccount.ID, 1, True)
                    If Not DT.SelectFill(lSQL, "OpenDelinquencyProcesses", dDelinquencyProcesses, lMsg) Then Exit Try
                    ' Only processes whose delinquent amount is exactly zero are candidates.
                    Dim drDelinquencies As DataRow() = dDelinquencyProcesses.Tables("OpenDelinquencyProcesses").Select("DelinquentAmount = 0")
                    'now auto close any processes that are set to autoclose that have a value of 0
                    For Each drDelinquency As DataRow In drDelinquencies
                        'if autoclose  then close it out
                        If xNullFunctions.bNull(drDelinquency("AutoClose"), 0, True) Then
                            ' An action is saved on the delinquency before closing it; if the save
                            ' fails, the close is skipped.
                            Dim lDelinquentAction As New Common_Objects.DelinquencyAction(CInt(xNullFunctions.iNull(drDelinquency("DelinquencyID"), 0, True)), 0)
                            lDelinquentAction.Action = "Auto close delinquency process. Balance of $0.00"
                            lDelinquentAction.ActionDate = Date.Today
                            If Not lDelinquentAction.Save(lMsg, DT) Then Exit Try

                            Dim lParams As New ArrayList()
                            lParams.Add(BuildParam(OleDb.OleDbType.Integer, lDelinquentAction.DelinquencyID, "@DelinquencyID", ParameterDirection.Input, 0))
                            lParams.Add(BuildParam(OleDb.OleDbType.Integer, gUsr.RefID, "@UserID", ParameterDirection.Input, 0))
                            ' Closes the process in the current user's name.
                            If Not DT.ExecuteSP("CloseDelinquency", DirectCast(lParams.ToArray(GetType(OleDb.OleDbParameter)), OleDb.OleDbParameter()), lMsg) Then Exit Try

                        End If
                    Next

                Catch ex As Exception

                End Try

            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod, ex)
            ' Rethrows after the fault is logged, keeping the original stack.
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod, sw.ElapsedMilliseconds, "Shared.Transaction Account Ledger")
        End Try
    End Sub

    ''' <summary>
    ''' When refunded
    ''' </summary>
    Private Sub RefundToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles RefundToolStripMenuItem.Click
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod, "Shared.Transaction Account Ledger", New Object() {sender, e}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
            ' The DT flag selects which refund process runs; only one of the two is called.
            If Not DT.UseNewAPProcess Then
                OldRefund()
            Else
                NewRefund()
            End If

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            ' Runs on success and failure alike, so every call gets a duration entry.
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod, sw.ElapsedMilliseconds, "Shared.Transaction Account Ledger")
        End Try

    End Sub

End Class
