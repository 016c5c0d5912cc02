' Toolbar and menu handlers for the transaction account ledger form. They record a delinquency,
' move transactions to another transaction account, print a confirmation, and recompute running
' balances after a data-source switch. They also summarize open charges by posting code,
' auto-apply payments and toggle the notation column. Every handler uses the same pattern: it logs
' entry, starts a stopwatch, logs and rethrows any fault, and logs the elapsed time in Finally.
' The handlers share the form's current unit account, current transaction account, ARTCollection
' and SourceDT, whose rows line up by index with ARTCollection.
Imports Telmevia.AP.BLL
Imports Common_Objects
Imports AlmeVo
Imports SharedObjects

Partial Public Class frmTransactionAccount
    Inherits DevExpress.XtraEditors.XtraForm
    Implements ITransactionAccountView

    Private Sub tsbLateHistory_Click(sender As Object, e As EventArgs) Handles tsbLateHistory.ItemClick
        LoggingService.MethodTimeLogger.Enter(Reflection.MethodInfo.GetCurrentMethod, "Shared.Transaction Account Ledger", New Object() {sender, e}, False)
        Dim stopwatch = Diagnostics.Stopwatch.StartNew
        Try
            ' Passes the pieces of the current unit account separately and also the account
            ' itself, so mCurUnitAccount must be set before this toolbar item is clicked.
            AddNewDelinquency(mCurUnitAccount.ClientID, mCurUnitAccount.ID, mCurUnitAccount.AccountNumber, mCurUnitAccount.Unit, mCurUnitAccount)
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(Reflection.MethodInfo.GetCurrentMethod, ex)
            ' A bare Throw rethrows the same exception with its stack trace intact, after the
            ' fault has been logged.
            Throw
        Finally
            stopwatch.Stop()
            LoggingService.MethodTimeLogger.Log(Reflection.MethodInfo.GetCurrentMethod, stopwatch.ElapsedMilliseconds, "Shared.Transaction Account Ledger")
        End Try
    End Sub

    Private Sub tsbChangeTransactionAccounts_Click(sender As Object, e As EventArgs) Handles tsbChangeTransactionAccounts.ItemClick
        LoggingService.MethodTimeLogger.Enter(Reflection.MethodInfo.GetCurrentMethod, "Shared.Transaction Account Ledger", New Object() {sender, e}, False)
        Dim stopwatch = Diagnostics.Stopwatch.StartNew
        Try
            ' The transfer dialog works on the form's transaction collection, with the current
            ' transaction account's ID as the source account.
            Dim fTransT As New frmTransferTransactions(ARTCollection, Nothing, CustomColors, mCurUnitTransactionAccount.TAcctID)
            Dim save_bIsLoading As Boolean
            fTransT.UnitAccount = mCurUnitAccount
            fTransT.LoadFromDB(mCurUnitTransactionAccount.TAcctID)
            If fTransT.ShowDialog = DialogResult.OK Then
                ' When the form reads from the database, the whole account list is reloaded;
                ' otherwise only the grid balances are adjusted in memory by the dialog's net
                ' change.
                If LoadFromDb Then
                    ' The loading flag is saved and forced on during the reload, and the Finally
                    ' block restores its earlier value even if the reload throws.
                    save_bIsLoading = bIsLoading
                    bIsLoading = True
                    Try
                        _transactionAccountPresenter.Value.LoadData(True)
                        ' After the reload, the first selected grid row's Tag becomes the current
                        ' transaction account; this indexing needs at least one selected row.
                        mCurUnitTransactionAccount = dgTAccts.SelectedRows(0).Tag
                        ReloadThisTransactionAccount()
                        RefreshAccountBoxDetails()
                    Finally
                        bIsLoading = save_bIsLoading
                    End Try
                Else
                    RefreshAccountDetails(fTransT)
                End If
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(Reflection.MethodInfo.GetCurrentMethod, ex)
            Throw
        Finally
            stopwatch.Stop()
            LoggingService.MethodTimeLogger.Log(Reflection.MethodInfo.GetCurrentMethod, stopwatch.ElapsedMilliseconds, "Shared.Transaction Account Ledger")
        End Try
    End Sub

    Private Sub RefreshAccountDetails(fTransT As frmTransferTransactions)
        LoggingService.MethodTimeLogger.Enter(Reflection.MethodInfo.GetCurrentMethod, "Shared.Transaction Account Ledger", New Object() {fTransT}, False)
        Dim stopwatch = Diagnostics.Stopwatch.StartNew

        Try
            ' Column 2 holds the account value, and the source row gains NetValueChange while the
            ' destination row loses it, so the combined total is unchanged. Example: with
            ' NetValueChange -30, a source of 100 becomes 70 and a destination of 50 becomes 80.
            Dim newVal As Decimal = dgTAccts.GetCellValue(dgTAccts.SelectedRows(0), 2)
            dgTAccts.SetCellValue(dgTAccts.SelectedRows(0), 2, newVal + fTransT.NetValueChange)
            For Each dgRow As DataGridViewRow In dgTAccts.AllRows
                ' Every row whose tagged account ID equals the dialog's new transaction account is
                ' adjusted; DirectCast throws if a row's Tag is not a TransactionAccount.
                If DirectCast(dgRow.Tag, TransactionAccount).TAcctID = fTransT.NewTransactionAccount Then
                    newVal = dgTAccts.GetCellValue(dgRow, 2)
                    dgTAccts.SetCellValue(dgRow, 2, newVal - fTransT.NetValueChange)
                End If
            Next
            ReloadThisTransactionAccount()
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(Reflection.MethodInfo.GetCurrentMethod, ex)
            Throw
        Finally
            stopwatch.Stop()
            LoggingService.MethodTimeLogger.Log(Reflection.MethodInfo.GetCurrentMethod, stopwatch.ElapsedMilliseconds, "Shared.Transaction Account Ledger")
        End Try
    End Sub

    Private Sub mniPrintConfirmation_Click(sender As Object, e As EventArgs) Handles mniPrintConfirmation.Click
        LoggingService.MethodTimeLogger.Enter(Reflection.MethodInfo.GetCurrentMethod, "Shared.Transaction Account Ledger", New Object() {sender, e}, False)
        Dim stopwatch = Diagnostics.Stopwatch.StartNew

        Try
            Dim sProblem As String
            Dim curArt As ARTransaction
            ' The inner handler logs the failure and shows its message instead of rethrowing, so
            ' printing errors do not leave this handler.
            Try
                If gvmain.SelectedRowsCount > 0 Then
                    sProblem = ""
                    ' Only the first selected grid row is printed, and its row handle is used
                    ' directly as an index into ARTCollection.
                    curArt = ARTCollection(gvmain.GetSelectedRows(0))
                    Dim fAREntry As New frmAREntry(mCurUnitAccount, mCurUnitTransactionAccount)
                    ' When printing reports failure, sProblem is what the user sees.
                    If Not fAREntry.PrintConfirmationReport(curArt, pd1, sProblem) Then
                        MsgBox(sProblem, MsgBoxStyle.Exclamation, gBrandName)
                    End If
                End If
            Catch ex As System.Exception
                LoggingService.MethodTimeLogger.Fault(Reflection.MethodInfo.GetCurrentMethod, ex)
                MsgBox(ex.Message, MsgBoxStyle.Exclamation, gBrandName)
            End Try
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(Reflection.MethodInfo.GetCurrentMethod, ex)
            Throw
        Finally
            stopwatch.Stop()
            LoggingService.MethodTimeLogger.Log(Reflection.MethodInfo.GetCurrentMethod, stopwatch.ElapsedMilliseconds, "Shared.Transaction Account Ledger")
        End Try
    End Sub

    Private Sub tsbShowReversals_Click(sender As Object, e As EventArgs) Handles tsbShowReversals.ItemClick
        LoggingService.MethodTimeLogger.Enter(Reflection.MethodInfo.GetCurrentMethod, "Shared.Transaction Account Ledger", New Object() {sender, e}, False)
        Dim stopwatch = Diagnostics.Stopwatch.StartNew
        Try
            Dim totalAmount As Decimal
            ' After the data source switches, the running balance is rebuilt from zero over
            ' visible rows only, in collection order. Example: visible amounts 100, -40 and 25
            ' give balances of 100, 60 and 85, while hidden rows keep whatever Balance they
            ' already had.
            SwitchDataSource()

            totalAmount = 0
            For Each art In ARTCollection
                ' RowVisibility and SourceDT are both indexed by the transaction's position in
                ' ARTCollection, which IndexOf finds by searching the collection.
                If RowVisibility(ARTCollection.IndexOf(art)) Then

                    totalAmount += art.Amount
                    SourceDT.Rows(ARTCollection.IndexOf(art))("Balance") = totalAmount
                End If
            Next

            pnlMain.Refresh()
            SaveSettings()
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(Reflection.MethodInfo.GetCurrentMethod, ex)
            Throw
        Finally
            stopwatch.Stop()
            LoggingService.MethodTimeLogger.Log(Reflection.MethodInfo.GetCurrentMethod, stopwatch.ElapsedMilliseconds, "Shared.Transaction Account Ledger")
        End Try
    End Sub

    Private Sub tsbBreakdownByPC_Click(sender As Object, e As EventArgs) Handles tsbBreakdownbyPC.ItemClick
        LoggingService.MethodTimeLogger.Enter(Reflection.MethodInfo.GetCurrentMethod, "Shared.Transaction Account Ledger", New Object() {sender, e}, False)
        Dim stopwatch = Diagnostics.Stopwatch.StartNew
        Try
            Dim PCBuckets As New ArrayList
            Dim Unapplied As Decimal = 0
            Dim sResults As String = ""
            Dim total As Decimal = 0

            For Each art As ARTransaction In ARTCollection
                If Me.RowVisibility(Me.ARTCollection.IndexOf(art)) Then
                    Dim openAmount As Decimal = xNullFunctions.decNull(Me.SourceDT.Rows(Me.ARTCollection.IndexOf(art))("Open Amount"))
                    ' Reversed transactions and reversal entries are left out. A debit-only
                    ' posting with a positive open amount goes into a posting-code bucket, and a
                    ' credit-only posting with a negative open amount adds to Unapplied.
                    If art.Reversed = False And art.ReversalID = 0 Then
                        If art.PostingCode.Type = Enums.PostingCodeTypes.DebitOnly And openAmount > 0 Then
                            AddToPCBuckets(PCBuckets, art)
                        ElseIf art.PostingCode.Type = Enums.PostingCodeTypes.CreditOnly And openAmount < 0 Then
                            Unapplied += openAmount
                        End If
                        total += openAmount
                    End If

                End If
            Next

            ' sResults is built only to decide whether anything is outstanding; the breakdown
            ' dialog itself receives PCBuckets and Unapplied. Each bucket item carries its amount
            ' in Tag.
            If PCBuckets.Count > 0 Then
                For Each item As ListItem In PCBuckets
                    sResults &= item.Text & ":  " & Functions.FormatCurrency(xNullFunctions.decNull(item.Tag), , , , , "$") & vbCrLf
                Next
                sResults &= vbCrLf
            End If

            ' Unapplied only ever collects negative open amounts, so this line appears only when
            ' some credit remains open.
            If Unapplied < 0 Then
                sResults &= vbCrLf & "Unapplied Payment Amount:  " & Functions.FormatCurrency(Unapplied, , , , , "$")
            End If

            ' If there are no buckets and no unapplied credit, the handler skips the dialog and
            ' ends with the message below.
            If sResults <> "" Then
                With New frmShowPCBreakdown(PCBuckets, Unapplied, mClientName)
                    .OwnerName = mCurUnitAccount.PrimaryContact.DisplayName
                    ' The address joins only the non-empty parts with commas, puts two spaces
                    ' before the zip, and adds the country unless it is "usa" in any case.
                    ' Example: "12 Oak St, 4B, Springfield, IL  62701" for a USA unit.
                    .UnitAddress = mCurUnitAccount.Unit.Address1 & IIf(mCurUnitAccount.Unit.UnitNumber <> "", ", " & mCurUnitAccount.Unit.UnitNumber, "") & IIf(mCurUnitAccount.Unit.Address2 <> "", ", " & mCurUnitAccount.Unit.Address2, "") & IIf(mCurUnitAccount.Unit.City <> "", ", " & mCurUnitAccount.Unit.City, "") & IIf(mCurUnitAccount.Unit.State <> "", ", " & mCurUnitAccount.Unit.State, "") & IIf(mCurUnitAccount.Unit.Zip <> "", "  " & mCurUnitAccount.Unit.Zip, "") & IIf(mCurUnitAccount.Unit.Country <> "" And mCurUnitAccount.Unit.Country.ToLower <> "usa", ", " & mCurUnitAccount.Unit.Country, "")
                    .AccountNumber = mCurUnitAccount.AccountNumber
                    .TransactionAccount = mCurUnitTransactionAccount.TAcctName
                    .ShowDialog()
                End With
                ' Exit Sub skips the "nothing outstanding" message; the Finally block still logs
                ' the timing.
                Exit Sub
            End If
            MsgBox("There are no outstanding charges or unapplied payments.", MsgBoxStyle.Exclamation, "Breakdown By Posting Codes")
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(Reflection.MethodInfo.GetCurrentMethod, ex)
            Throw
        Finally
            stopwatch.Stop()
            LoggingService.MethodTimeLogger.Log(Reflection.MethodInfo.GetCurrentMethod, stopwatch.ElapsedMilliseconds, "Shared.Transaction Account Ledger")
        End Try
    End Sub

    Private Sub tsbApplyPayments_Click(sender As Object, e As EventArgs) Handles tsbApplyPayments.ItemClick
        LoggingService.MethodTimeLogger.Enter(Reflection.MethodInfo.GetCurrentMethod, "AR.Apply Payments", New Object() {sender, e}, False)
        Dim stopwatch = Diagnostics.Stopwatch.StartNew
        Try
            ' DoEvents lets the wait cursor paint before the long-running auto-application call
            ' blocks the UI thread.
            Cursor = Cursors.WaitCursor
            Application.DoEvents()
            Dim AR As New BelteLin.ARAutomation(gUsr)
            Dim ProblemString As String = ""
            Dim PaymentsApplied As Int32 = 0
            ' Payments are applied for this unit account only, using the client's last AR closing
            ' date and its run-through-today setting. On failure, ProblemString carries the reason
            ' shown to the user.
            If Not AR.RunAutoApplicationOfPaymentByUnitAccounts(mCurUnitAccount.ID, mCurUnitAccount.ClientID, CCSettings.GetLastClosingDate(mCurUnitAccount.ClientID, Enums.ClosingTypes.AR), PaymentsApplied, Nothing, Globals.DT, CCSettings.GetAppliedPaymentRunThroughToday(mCurUnitAccount.ClientID), ProblemString) Then
                MsgBox(ProblemString, MsgBoxStyle.Exclamation, gBrandName)
            End If
            ' The ledger is reloaded whether or not the application succeeded, since some payments
            ' may have been applied before a failure.
            ReloadThisTransactionAccount()
            Cursor = Cursors.Default
            Application.DoEvents()
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(Reflection.MethodInfo.GetCurrentMethod, ex)
            Throw
        Finally
            ' The cursor is reset here as well, so it returns to default even when the
            ' auto-application throws.
            Cursor = Cursors.Default
            stopwatch.Stop()
            LoggingService.MethodTimeLogger.Log(Reflection.MethodInfo.GetCurrentMethod, stopwatch.ElapsedMilliseconds, "AR.Apply Payments")
        End Try
    End Sub

    Private Sub tsbNotationColumn_Click(sender As Object, e As EventArgs) Handles tsbNotationColumn.ItemClick
        LoggingService.MethodTimeLogger.Enter(Reflection.MethodInfo.GetCurrentMethod, "Shared.Transaction Account Ledger", New Object() {sender, e}, False)
        Dim stopwatch = Diagnostics.Stopwatch.StartNew
        Try
            ' The Notation column follows the toggle's pressed state. The caption is then chosen
            ' from colText's visibility, and the layout is saved.
            gvmain.Columns("Notation").Visible = tsbNotationColumn.Down
            If colText.Visible Then
                Me.tsbNotationColumn.Caption = "Hide Notation Column"
            Else
                Me.tsbNotationColumn.Caption = "Show Notation Column"
            End If
            SaveSettings()
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(Reflection.MethodInfo.GetCurrentMethod, ex)
            Throw
        Finally
            stopwatch.Stop()
            LoggingService.MethodTimeLogger.Log(Reflection.MethodInfo.GetCurrentMethod, stopwatch.ElapsedMilliseconds, "Shared.Transaction Account Ledger")
        End Try
    End Sub

End Class
