' Handles the accounting step of the ownership-change wizard. The old unit account's transactions
' are shown in dgOldTransactions, and entries for the new unit account are shown in
' dgNewTransactions. The menu handlers turn user actions into TransferTransaction objects:
' reversing a loaded entry, refunding a credit balance, adding entries to either account, and
' removing a new-account entry. Each object is appended to
' curTAcctTransactions.OldTAcctTransactions or NewTAcctTransactions, and the change is mirrored in
' the matching grid. Each handler that changes the old grid ends with ReCalcBalances, which
' rewrites the running-balance column that the refund handler later reads from the last row.
' ConfirmClosedPeriodPosting walks every transaction set in mARTAcctTransactions and checks its
' dates against the AR closing periods of the old account's client.
Imports System.ComponentModel
Imports Common_Objects
Imports AlmeVo.Enums
Imports ControlsLib
Imports AlmeVo

Partial Public Class frmChangeOwnerWizard
    Inherits DevExpress.XtraEditors.XtraForm

    ' Accounting objects

#Region " Accounting "

#Region " Local Functions "

    ''' <summary>
    ''' Confirms that there aren't any closed periods involved
    ''' </summary>
    ''' <returns>True or False</returns>
    Private Function ConfirmClosedPeriodPosting() As Boolean
        ' Stays False unless the loops finish normally or the closed-period prompt returns True;
        ' when a closed date is found, the result is whatever that prompt returns.
        Dim bOK As Boolean

        ' All checks use the old unit account's client, including the entries that belong to the
        ' new account.
        Dim iClientID As Integer = oldUnitAccount.ClientID

        For Each mTAcctTransactions As TAcctTransactions In mARTAcctTransactions
            ' Loop through and check the time frames for issues
            Dim arTrans As New ArrayList
            ' Old and new lists are merged so one pass checks both sides of each set; items that
            ' are not TransferTransaction are skipped by the type test below.
            arTrans.AddRange(mTAcctTransactions.OldTAcctTransactions)
            arTrans.AddRange(mTAcctTransactions.NewTAcctTransactions)

            For Each curFTrans In arTrans
                If TypeOf curFTrans Is TransferTransaction Then
                    Dim curTrans As TransferTransaction = CType(curFTrans, TransferTransaction)

                    ' Examine each particular
                    Dim bPeriodClosed As Boolean = False
                    Select Case curTrans.Type
                        Case TransferTransaction.TransferTypes.Prorated
                            ' A prorated entry posts on two dates, so it fails if either its
                            ' reversal date or its posting date falls in a closed AR period.
                            bPeriodClosed = (Not SharedObjects.Globals.CCSettings.AllowPostingToThisPeriod(iClientID, AlmeVo.Enums.ClosingTypes.ARClosing, curTrans.ReversalDate) OrElse Not SharedObjects.Globals.CCSettings.AllowPostingToThisPeriod(iClientID, AlmeVo.Enums.ClosingTypes.ARClosing, curTrans.PostingDate))
                        Case TransferTransaction.TransferTypes.Reversal, TransferTransaction.TransferTypes.NewTransactionOld, TransferTransaction.TransferTypes.NewTransactionNew
                            ' A reversal or new entry only posts on its posting date. A refund is
                            ' not posted by the wizard, so it is not checked here.
                            bPeriodClosed = Not SharedObjects.Globals.CCSettings.AllowPostingToThisPeriod(iClientID, AlmeVo.Enums.ClosingTypes.ARClosing, curTrans.PostingDate)
                    End Select

                    ' The first closed date leaves both loops through the jump, so the user is
                    ' prompted at most once per call.
                    If bPeriodClosed Then
                        bOK = SharedObjects.Globals.ClosedPeriodMsgBox(Me, SharedObjects.Globals.gUsr)
                        GoTo getOut
                    End If
                End If
            Next
        Next

        ' Reached only when no transaction hit a closed period, including when
        ' mARTAcctTransactions is empty.
        bOK = True
getOut:
        Return bOK
    End Function

    ''' <summary>
    ''' Rewrites the balance column of dgOldTransactions as a running total from top to bottom, so
    ''' the result depends on row order. Each row's Tag must be an ARTransaction or a
    ''' TransferTransaction. For example, rows of 100 and -40 show $100.00 and $60.00.
    ''' </summary>
    Private Sub ReCalcBalances()
        Dim curBalance As Decimal = 0
        ' Update the running balance column
        For CPCount As Integer = 0 To dgOldTransactions.Rows.Count - 1
            If TypeOf dgOldTransactions.Rows(CPCount).Tag Is ARTransaction Then
                ' With full history loaded, whole amounts are summed; otherwise only the
                ' still-open part of each AR entry counts toward the balance.
                If chkLoadAllHistory.Checked Then
                    curBalance += CType(dgOldTransactions.Rows(CPCount).Tag, ARTransaction).Amount
                Else
                    curBalance += CType(dgOldTransactions.Rows(CPCount).Tag, ARTransaction).OpenAmount
                End If
            Else
                ' Transfer rows contribute their full Amount whatever the history setting.
                curBalance += CType(dgOldTransactions.Rows(CPCount).Tag, TransferTransaction).Amount
            End If
            dgOldTransactions.Rows(CPCount).Cells(colOldBalance.Index).Value = FormatCurrency(curBalance, , , , , "$")
        Next

        ' View is offered only while the accounting panel is the current one.
        btnView.Enabled = (curPanel Is pnlAccounting)
    End Sub

#End Region

#Region " Menu Overrides "

    Private Sub cmnuNewAccounting_Opening(sender As Object, e As CancelEventArgs) Handles cmnuNewAccounting.Opening
        ' Remove and edit both need a selected row in the new-account grid.
        RemoveToolStripMenuItem3.Enabled = (dgNewTransactions.SelectedRows.Count > 0)
        EditEntryNewAccounting.Enabled = (dgNewTransactions.SelectedRows.Count > 0)
    End Sub

    Private Sub cmnuOldAccounting_Opening(sender As Object, e As CancelEventArgs) Handles cmnuOldAccounting.Opening
        ' Everything starts disabled so that an earlier opening cannot leave items enabled for a
        ' different selection.
        TransferToNewOwnerToolStripMenuItem2.Enabled = False
        ReverseEntryToolStripMenuItem.Enabled = False
        EditEntryOldAccounting.Enabled = False

        If dgOldTransactions.SelectedRows.Count > 0 Then
            ' Only AR Transactions can be moved, prorated have already been
            ' distributed and don't need to be re-done.
            Dim curTran As ARTransaction = Nothing
            EditEntryOldAccounting.Enabled = True

            ' A transfer row is judged by the AR transaction it wraps, so both kinds of row go
            ' through the same test below.
            If TypeOf dgOldTransactions.SelectedRows(0).Tag Is ARTransaction Then
                curTran = CType(dgOldTransactions.SelectedRows(0).Tag, ARTransaction)
            ElseIf TypeOf dgOldTransactions.SelectedRows(0).Tag Is TransferTransaction Then
                curTran = (CType(dgOldTransactions.SelectedRows(0).Tag, TransferTransaction)).ARTransaction
            End If

            ' If this was a loaded transaction we allow transfer
            If (curTran.ID > 0 And curTran.Refund = False And curTran.Refunded = False) Then
                ' An ID above zero marks an entry loaded from the account, since entries added in
                ' this wizard have their ID reset to 0. Refunds and refunded entries are excluded
                ' too, so such rows can only be edited.
                TransferToNewOwnerToolStripMenuItem2.Enabled = True
                ReverseEntryToolStripMenuItem.Enabled = True
            End If
        End If
    End Sub

    Private Sub ReverseEntryToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ReverseEntryToolStripMenuItem.Click
        Dim curTRAmt As Decimal

        Dim strSQL As String = ""
        If dgOldTransactions.SelectedRows.Count > 0 Then
            Dim curTTrans As New TransferTransaction
            Dim curRow As DataGridViewRow = dgOldTransactions.SelectedRows(0)
            Dim curATrans As ARTransaction = If(TypeOf curRow.Tag Is TransferTransaction, CType(curRow.Tag, TransferTransaction).ARTransaction, CType(curRow.Tag, ARTransaction))
            Dim errMsg As String = ""

            ' Negative amounts are payments; charges skip the refund check.
            If curATrans.Amount < 0 Then
                ' Do a little checking for refund entries creation and if the refund is invoiced,
                ' they're not allowed to be reversed at this point.

                ' if the select returns rows, that means there's a payment we would be trying to reverse 
                ' that actually payed a refund and we can't do that entry.

                Dim arPmts As New ArrayList
                ' The lookup is by unit account and returns payment IDs tied to refunds on it;
                ' this entry is matched against them locally below.
                arPmts.Add(BuildParam.BuildParam(OleDb.OleDbType.Integer, curATrans.UnitAccountID, "@UnitAccountID"))
                Dim ds As New DataSet
                ' A failed lookup shows the error and aborts the reversal, leaving the grid and
                ' the lists untouched.
                If Not Globals.DT.ExecuteSPFill("[GetARTransactionPaymentIDSOnRefund]", arPmts.ToArray(GetType(OleDb.OleDbParameter)), "AppPayments", ds, errMsg) Then
                    MsgBox(errMsg, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
                    Exit Sub
                End If

                If ds.Tables("AppPayments").Select("ARTransactionID = " & xNullFunctions.iNull(curATrans.ID)).Length > 0 Then
                    MsgBox("You cannot reverse this payment, it is applied to a refund.  In order to reverse this entry you must first void the refund invoice from AP and it will reverse the refund entry.  You can then reverse this payment.", MsgBoxStyle.Information, AlmeVo.Globals.gBrandName)
                    Exit Sub
                End If
            End If

            ' The reversal carries the original amount unchanged; its posting date comes from the
            ' dialog below.
            curTTrans.ARTransaction = curATrans
            curTTrans.Amount = curATrans.Amount
            curTTrans.Type = TransferTransaction.TransferTypes.Reversal
            Dim frmReverseEntry As New SharedObjects.frmSelDateAndReasonValidated(False, True, curATrans.Amount, curATrans.Description, curATrans.PostingDate)
            Dim bCont As Boolean = True
            ' The dialog is shown again until the user cancels, which changes nothing, or picks a
            ' date on or after the original posting date. Only the calendar day of the original
            ' date is compared, so a same-day reversal passes even if the original has a time
            ' part.
            While bCont
                If frmReverseEntry.ShowDialog() <> DialogResult.OK Then Exit Sub

                If frmReverseEntry.SelectedDate < New Date(curATrans.PostingDate.Year, curATrans.PostingDate.Month, curATrans.PostingDate.Day) Then
                    MsgBox("Reversal date cannot be prior to the original posting date.", MsgBoxStyle.Information, AlmeVo.Globals.gBrandName)
                Else
                    curTTrans.PostingDate = frmReverseEntry.SelectedDate
                    bCont = False
                End If
            End While

            ' Adjust the charge/payment part
            Dim bSelPmts As Boolean = False
            ' Payments are looked up by payment ID and matched to charge rows, and charges by
            ' charge ID and matched to payment rows; bSelPmts records which side of each applied
            ' record to compare.
            If curATrans.Amount < 0 Then
                strSQL = "EXEC LoadAppliedPaymentsByPaymentTransaction " & xNullFunctions.iNull(curATrans.ID)
                bSelPmts = True
            ElseIf curATrans.Amount > 0 Then
                strSQL = "EXEC LoadAppliedPaymentsByChargeTransactionID " & xNullFunctions.iNull(curATrans.ID)
            End If

            Dim ds1 As New DataSet
            If Globals.DT.SelectFill(strSQL, "AP", ds1, errMsg) Then
                ' The positive amount still to unapply; it is drawn down across the applied
                ' records in query order until it reaches zero.
                curTRAmt = Math.Abs(curTTrans.Amount)
                For Each curRow1 As DataRow In ds1.Tables("AP").Rows
                    Dim curAppPmt As New AppliedPaymentDetail(curRow1)

                    For Each ARow As DataGridViewRow In dgOldTransactions.Rows
                        ' We try to locate what the payment was applied to
                        ' initially
                        If TypeOf ARow.Tag Is ARTransaction AndAlso CType(ARow.Tag, ARTransaction).ID = IIf(bSelPmts, curAppPmt.ARChargeTransactionID, curAppPmt.ARPaymentTransactionID) Then
                            ' Only rows already present in the old grid are adjusted; applied
                            ' records pointing at entries not shown there are passed over.
                            Dim curARTrans As ARTransaction = CType(ARow.Tag, ARTransaction)

                            ' We found the applied entry, now to fix it up (we're going to skip refund entries since those don't have transactions
                            ' to add a charge amount to)
                            If curARTrans.AppliedAmount < 0 Then Exit For

                            ' we need to change the original transaction to show that this amount is no longer applied.
                            If curTRAmt > curAppPmt.AppliedAmount Then
                                ' Example: a -150 payment applied 100 to charge A and 80 to charge
                                ' B is reversed. A loses 100 applied and 50 remains; B then loses
                                ' only 50, the remainder becomes 0 and the loops stop.
                                curTRAmt -= curAppPmt.AppliedAmount
                                curARTrans.AppliedAmount -= curAppPmt.AppliedAmount
                                curATrans.AppliedAmount -= curAppPmt.AppliedAmount
                            Else
                                ' The last record takes only what is left, so applied totals never
                                ' drop by more than the reversal amount.
                                curARTrans.AppliedAmount -= curTRAmt
                                curATrans.AppliedAmount -= curTRAmt
                                curTRAmt = 0
                            End If

                            ' Fix the corresponding row
                            ARow.Cells(colOpenAmount.Index).Value = FormatCurrency(curARTrans.OpenAmount, , , , , "$")
                            ' At most one matching row is adjusted per applied record.
                            Exit For
                        End If

                        ' If we've found all the amount, get out
                        If curTRAmt = 0 Then Exit For
                    Next
                    ' Stops reading applied records once the full amount has been unapplied.
                    If curTRAmt = 0 Then Exit For
                Next
            End If

            ' Add the reversed transaction to the array list and remove the rows, permanently
            ' adding it to the array list of removed rows so that we can put them back in place
            ' if need be.
            curTAcctTransactions.OldTAcctTransactions.Add(curTTrans)
            ' The row leaves the grid before the recalculation, so the reversed entry no longer
            ' counts in the running balance. The row is kept in arReversedRows rather than
            ' discarded.
            dgOldTransactions.Rows.Remove(curRow)
            arReversedRows.Add(curRow)

            ReCalcBalances()
        End If
    End Sub

    Private Sub RefundToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles RefundToolStripMenuItem.Click
        ' With an empty grid the handler does nothing and shows no message.
        If dgOldTransactions.Rows.Count > 0 Then
            ' The last row's balance cell holds the running total written by ReCalcBalances, which
            ' is the account's current balance.
            Dim curAmt As Decimal = xNullFunctions.decNull(dgOldTransactions.Rows(dgOldTransactions.Rows.Count - 1).Cells(colOldBalance.Index).Value)

            ' Only a negative total, a credit, can be refunded; a balance of -$75 offers $75 as
            ' both the available and the default amount.
            If curAmt < 0 Then
                Dim frmRFAt As New frmAcctTransferNewOwner
                frmRFAt.OriginalAmountLabel = "$" & Math.Abs(curAmt)
                frmRFAt.TransferAmount = Math.Abs(curAmt)
                frmRFAt.Text = "Amount to Refund"
                frmRFAt.Label1Text = "Please enter the amount from this transaction account to refund to the previous owner:"
                frmRFAt.Label2Text = "Refund this amount:"
                frmRFAt.Label3Text = "Available amount:"
                frmRFAt.ButtonText = " Refund"
                If frmRFAt.ShowDialog() = DialogResult.OK Then
                    Dim curRefundTrans As New TransferTransaction
                    curRefundTrans.ARTransaction = New ARTransaction
                    ' The refund amount is whatever the user entered in the dialog, which may
                    ' differ from the available credit.
                    curRefundTrans.Amount = xNullFunctions.decNull(frmRFAt.TransferAmount)
                    curRefundTrans.Type = TransferTransaction.TransferTypes.Refund

                    Dim frmDATE As New SharedObjects.frmSelectDate
                    ' Cancelling the date dialog drops the refund entirely, and nothing is added
                    ' to the list or the grid.
                    If frmDATE.ShowDialog() = DialogResult.OK Then
                        curRefundTrans.PostingDate = frmDATE.SelectedDate
                        With curRefundTrans.ARTransaction
                            .Amount = curRefundTrans.Amount
                            .ClientID = oldUnitAccount.ClientID
                            .Description = "REFUND - Change of Ownership"
                            .PostingDate = curRefundTrans.PostingDate
                            .PostingCodeID = 0
                            ' The refund flag makes the old-grid menu withhold transfer and
                            ' reverse for this row, and the closed-period check has no case for
                            ' the Refund type.
                            .Refund = True
                            .Source = TransactionSources.Other
                            .TAcctID = curTAcct.TAcctID
                            .UnitAccountID = oldUnitAccount.ID
                        End With

                        curTAcctTransactions.OldTAcctTransactions.Add(curRefundTrans)

                        ' Now add it to the grid
                        Dim curRow As New DataGridViewRow
                        With curRefundTrans.ARTransaction
                            ' The row is tagged with the ARTransaction rather than the transfer,
                            ' as loaded rows are, so ReCalcBalances and the menu treat it the same
                            ' way.
                            curRow.Tag = curRefundTrans.ARTransaction
                            curRow.CreateCells(dgOldTransactions, New Object() {.PostingDate.ToShortDateString, .PostingCode, .Description, .RefNumber, FormatCurrency(.Amount, , , , , "$"), FormatCurrency(.OpenAmount, , , , , "$"), FormatCurrency(curAmt, , , , , "$")})
                        End With

                        ' Appended at the end regardless of its date; the balance cell set above
                        ' is overwritten by the recalculation.
                        dgOldTransactions.Rows.Add(curRow)
                        curRow.Cells(0).Selected = True

                        ReCalcBalances()
                    End If
                End If
            Else
                MsgBox("There is no credit balance on this account so no refund can be given.", MsgBoxStyle.Exclamation, "Not Eligible For Refund")
                Exit Sub
            End If
        End If
    End Sub

    Private Sub AddNewEntryToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles AddNewEntryToolStripMenuItem.Click
        ' The entry form is opened for the old unit account with curTAcct and may return several
        ' entries, each wrapped and placed separately.
        Dim frmAddNew As New frmAREntryCOE(oldUnitAccount, curTAcct, oldUnitAccount.ClientID, oldUnitAccount.GroupID)
        frmAddNew.LoadForm(Nothing)
        If frmAddNew.ShowDialog = DialogResult.OK Then
            ' Add the new entry
            For Each curARTrans As ARTransaction In frmAddNew.ARTransactions
                ' Create a TransferTransaction object and insert it into the
                ' correct location within OldTAcctTransactions
                Dim curTTrans As New TransferTransaction
                curTTrans.ARTransaction = curARTrans
                ' Clearing the ID marks the entry as added in the wizard, which keeps the old-grid
                ' menu from offering transfer or reversal for it.
                curTTrans.ARTransaction.ID = 0
                curTTrans.Amount = curTTrans.ARTransaction.Amount
                curTTrans.Type = TransferTransaction.TransferTypes.NewTransactionOld
                curTTrans.PostingDate = curARTrans.PostingDate

                ' Find the correct location for the new entry
                Dim bInserted As Boolean = False
                Dim curRow As New DataGridViewRow
                With curTTrans.ARTransaction
                    curRow.Tag = curTTrans.ARTransaction
                    curRow.CreateCells(dgOldTransactions, New Object() {.PostingDate.ToShortDateString, .PostingCode, .Description, .RefNumber, FormatCurrency(.Amount, , , , , "$"), FormatCurrency(.OpenAmount, , , , , "$"), FormatCurrency(0, , , , , "$")})
                End With

                ' Inserts before the first row with a later posting date, so a new entry goes
                ' after existing entries with the same date. With rows dated 1/5, 2/10 and 3/1, a
                ' new 2/10 entry lands before 3/1; with no later row it is appended.
                For CPCount As Integer = 0 To dgOldTransactions.Rows.Count - 1
                    ' Old-grid rows are tagged with either an ARTransaction or a TransferTransaction.
                    Dim rowDate As Date = If(TypeOf dgOldTransactions.Rows(CPCount).Tag Is TransferTransaction, CType(dgOldTransactions.Rows(CPCount).Tag, TransferTransaction).PostingDate, CType(dgOldTransactions.Rows(CPCount).Tag, ARTransaction).PostingDate)
                    If rowDate > curTTrans.PostingDate Then
                        dgOldTransactions.Rows.Insert(CPCount, curRow)
                        bInserted = True
                        Exit For
                    End If
                Next
                If Not bInserted Then dgOldTransactions.Rows.Add(curRow)

                ' Add it to our transactions object for the old tAcct
                curTAcctTransactions.OldTAcctTransactions.Add(curTTrans)

                ' Recalc 
                ReCalcBalances()
            Next
        End If
    End Sub

    Private Sub NewTransactionToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles NewTransactionToolStripMenuItem.Click
        ' Same flow as adding to the old account, but against the new unit account, the new grid
        ' and NewTAcctTransactions; client and group still come from the old account.
        Dim frmAddNew As New frmAREntryCOE(newUnitAccount, curTAcct, oldUnitAccount.ClientID, oldUnitAccount.GroupID)
        frmAddNew.LoadForm(Nothing)
        If frmAddNew.ShowDialog = DialogResult.OK Then
            ' Add the new entry
            For Each curARTrans As ARTransaction In frmAddNew.ARTransactions
                ' Create a TransferTransaction object and insert it into the
                ' correct location within NewTAcctTransactions
                Dim curTTrans As New TransferTransaction
                curTTrans.ARTransaction = curARTrans
                curTTrans.ARTransaction.ID = 0
                curTTrans.Amount = curTTrans.ARTransaction.Amount
                curTTrans.Type = TransferTransaction.TransferTypes.NewTransactionNew
                curTTrans.PostingDate = curARTrans.PostingDate

                ' Find the correct location for the new entry
                Dim bInserted As Boolean = False
                Dim curRow As New DataGridViewRow
                With curTTrans.ARTransaction
                    ' Rows in the new grid are tagged with the TransferTransaction itself, which
                    ' the insertion loop below and the remove handler rely on when casting.
                    curRow.Tag = curTTrans
                    curRow.CreateCells(dgNewTransactions, New Object() {.PostingDate.ToShortDateString, .PostingCode, .Description, FormatCurrency(.Amount, , , , , "$")})
                End With

                For CPCount As Integer = 0 To dgNewTransactions.Rows.Count - 1
                    If CType(dgNewTransactions.Rows(CPCount).Tag, TransferTransaction).PostingDate > curTTrans.PostingDate Then
                        dgNewTransactions.Rows.Insert(CPCount, curRow)
                        bInserted = True
                        Exit For
                    End If
                Next
                ' No balance recalculation is done here because the old grid is unchanged.
                If Not bInserted Then dgNewTransactions.Rows.Add(curRow)

                ' Add it to our transactions object for the new tAcct
                curTAcctTransactions.NewTAcctTransactions.Add(curTTrans)
            Next
        End If
    End Sub

    Private Sub RemoveToolStripMenuItem3_Click(sender As Object, e As EventArgs) Handles RemoveToolStripMenuItem3.Click
        If dgNewTransactions.SelectedRows.Count > 0 Then
            ' New-grid tags are TransferTransaction objects, so the cast holds for rows added by
            ' this form.
            Dim curTTran As TransferTransaction = CType(dgNewTransactions.SelectedRows(0).Tag, TransferTransaction)
            Dim curTransAmt As Decimal = 0
            Dim bFound As Boolean = False

            curTransAmt = curTTran.Amount

            ' If it's an invoice, reverse the amount one more time or it will throw 
            ' the balance off by the amount.
            Try
                ' A charge amount is negated before being added back to the old row, so a 200
                ' charge adds -200 while a -50 payment adds -50. If the posting code cannot be
                ' read, the exception is swallowed and the plain amount is used.
                If curTTran.ARTransaction.PostingCode.Type = PostingCodeTypes.Charge Then
                    curTransAmt = -curTTran.Amount
                Else
                    curTransAmt = curTTran.Amount
                End If
            Catch ex As Exception
            End Try

            ' Remove the amount from the running total in the old account
            For CacheCount As Integer = 0 To dgOldTransactions.Rows.Count - 1
                ' Matching is by object identity, so only an old-grid row holding the very same
                ' ARTransaction instance as this transfer is adjusted.
                If CType(dgOldTransactions.Rows(CacheCount).Tag, ARTransaction) Is curTTran.ARTransaction Then
                    CType(dgOldTransactions.Rows(CacheCount).Tag, ARTransaction).Amount += curTransAmt
                    ' Cell 4 is the amount column, following the cell order used when old-grid
                    ' rows are created.
                    dgOldTransactions.Rows(CacheCount).Cells(4).Value = FormatCurrency(CType(dgOldTransactions.Rows(CacheCount).Tag, ARTransaction).Amount, , , , , "$")
                    bFound = True
                    Exit For
                End If
            Next

            ' Remove it from the transactions list
            If bFound Then
                ' Both branches remove the entry from the list and the grid, but only this one
                ' adjusts an old-grid amount; an entry found in neither place is left in the grid.
                curTAcctTransactions.NewTAcctTransactions.Remove(curTTran)
                dgNewTransactions.Rows.Remove(dgNewTransactions.SelectedRows(0))
                ReCalcBalances()
            ElseIf curTAcctTransactions.NewTAcctTransactions.Contains(curTTran) Then
                curTAcctTransactions.NewTAcctTransactions.Remove(curTTran)
                dgNewTransactions.Rows.Remove(dgNewTransactions.SelectedRows(0))
                ReCalcBalances()
            End If
        End If
    End Sub
#End Region

#End Region

End Class
