' Three context-menu handlers on the transaction account ledger act on the transaction selected in
' the grid. The partial credit reversal handler posts a negative credit against a charge. If the
' charge's unapplied balance cannot absorb that credit, it frees applied payments through stored
' procedures, then posts a Clear applied payment linking the credit to the charge. The transfer
' handler reverses the selected transaction, saves a transfer note on both accounts and posts a
' copy on the chosen target account. The view-check handler picks a bank integration from the
' lockbox source and starts a background worker behind a modal status form. Each handler is
' wrapped in method-timing logging that records faults and rethrows.
Imports System.Reflection
Imports APVBCheckPrinting
Imports APVBCentralDispersing
Imports BelteLin.ARAutomation
Imports CaliberData
Imports Caliber.Base.Interfaces
Imports Telmevia.AP.BLL
Imports AlmeVo
Imports SharedObjects

Partial Public Class frmTransactionAccount
    Inherits DevExpress.XtraEditors.XtraForm
    Implements ITransactionAccountView


    ''' <summary>
    ''' Builds a credit for part of the selected charge and posts it. If the charge has less
    ''' unapplied balance than the credit, it clears or reposts enough applied payments to make
    ''' room. It then applies the credit to the charge and reloads the ledger.
    ''' </summary>
    Private Sub mniPartialCreditReversal_Click(sender As Object, e As EventArgs) Handles mniPartialCreditReversal.Click
        Const cSourceClassName As String = "Shared.Transaction Account Ledger"
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), cSourceClassName, New Object() {sender, e}, False)
        Dim sw = Stopwatch.StartNew
        Try
            Dim strSQL As String = ""

            ' With no grid row selected the handler does nothing.
            If gvmain.SelectedRowsCount > 0 Then

                ' Only the first selected row is used; its grid row handle indexes ARTCollection
                ' directly.
                Dim curARTransaction As Common_Objects.ARTransaction = CType(ARTCollection(gvmain.GetSelectedRows(0)), Common_Objects.ARTransaction)

                Dim fPC As New frmPartialCredit(mCurUnitAccount.ClientID, curARTransaction)
                ' Cancelling the partial credit dialog leaves the ledger untouched, because
                ' nothing has been built or posted yet.
                If fPC.ShowDialog = Windows.Forms.DialogResult.Cancel Then Exit Sub

                'clear the transaction account
                Dim ReversalTran As New Common_Objects.ARTransaction

                Dim pCode As CaliberData.PostingCode = Nothing
                Dim strError As String = ""

                ' The comparison is exact, so a credit of 100.00 against a 100.00 charge is routed
                ' to a full reversal, while 99.99 stays a partial credit.
                If fPC.CreditAmount = curARTransaction.Amount Then
                    'we are gonna try to reverse the ENTIRE transaction
                    If MsgBox("You are attempting to post a partial reversal for the full amount of the original charge.  This would be a charge reversal, would you like to continue and reverse the full charge?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Confirm") = MsgBoxResult.No Then
                        'clean up our stuff and bail!
                        Exit Sub
                    Else
                        ' PerformClick runs the full-reversal menu handler. The Exit Sub after it
                        ' keeps this handler from also posting a partial credit.
                        ReverseEntryToolStripMenuItem.PerformClick()
                        Exit Sub
                    End If
                Else
                    ' The inverse posting code is returned through pCode. Only this branch can
                    ' reach the code below, because the other branch always exits, so pCode is set
                    ' whenever it is read.
                    If Not GetInversePostingCodeForCredit(curARTransaction.PostingCode, pCode, strError) Then
                        MsgBox(strError, MsgBoxStyle.Exclamation, gBrandName)
                        Exit Sub
                    End If
                End If

                ' The entered credit is stored negated, so a 40.00 credit becomes an Amount of
                ' -40.00. Later steps take Math.Abs to get the positive figure back.
                ReversalTran.Amount = fPC.CreditAmount * -1
                ' The accounting basis comes from the client's current setting rather than being
                ' copied from the original charge.
                ReversalTran.ARBasis = GetClientARBasis(curARTransaction.ClientID)
                ReversalTran.CCID = curARTransaction.CCID
                ReversalTran.CostCenterID = curARTransaction.CostCenterID
                ReversalTran.Description = fPC.Description
                ReversalTran.GroupID = curARTransaction.GroupID
                ReversalTran.ClientID = curARTransaction.ClientID
                ReversalTran.Source = AlmeVo.Enums.TransactionSources.Manual
                ReversalTran.TAcctID = curARTransaction.TAcctID
                ReversalTran.UnitAccountID = curARTransaction.UnitAccountID
                ReversalTran.PostingCode = pCode
                ReversalTran.PostingCodeID = pCode.ID
                ReversalTran.PostingDate = fPC.PostingDate
                ReversalTran.PartialCreditReversal = True
                ' The reversal records the charge it partially reverses through its ID, alongside
                ' the PartialCreditReversal flag.
                ReversalTran.PartialReversalID = curARTransaction.ID
                ReversalTran.PaymentType = AlmeVo.Enums.PaymentTypes.CreditPayments
                ReversalTran.SupportingText = fPC.Reason

                Dim AList As New ArrayList
                AList.Add(ReversalTran)

                ' The posting process receives a one-item list holding only the reversal, with its
                ' own amount, code, description, date and cost center.
                Dim TProcPayment As New Common_Objects.TransactionProcess(AList, ReversalTran.Amount, ReversalTran.PostingCode, ReversalTran.Description, ReversalTran.PostingDate, CaliberData.GeneralLedgerEntry.GLSources.APPayments, False, ReversalTran.CostCenterID)

                ' The applied payment built further down reads ReversalTran.ID, so it is only
                ' built after this post succeeds.
                If Not TProcPayment.PostAR(DT, 0, strError, False) Then
                    MsgBox(strError, MsgBoxStyle.Exclamation, gBrandName)
                    Exit Sub
                End If

                'now let's handle finding the original charge and reversing/clearing the amount as necessary.
                'first things first, lets see if our original charge is cleared to begin with, that will make things simpler
                If (curARTransaction.Amount - curARTransaction.AppliedAmount) < Math.Abs(ReversalTran.Amount) Then
                    Dim DSAppliedPayments As New DataSet
                    'we have a mess to deal with
                    'first lets find the original transaction - it should be the one on the other side of our 
                    'reversal transaction - that is, the one with an amount equal to - the partial credit reversal amount that is marked partial reversal false...
                    strSQL = "EXEC [LoadAppliedPaymentsByChargeTransactionID] " & xNullFunctions.iNull(curARTransaction.ID)
                    strError = ""
                    DT.SelectFill(strSQL, "APDetail", DSAppliedPayments, strError)
                    If strError <> "" Then
                        MsgBox(strError, MsgBoxStyle.Exclamation, gBrandName)
                        Exit Sub
                    End If

                    ' This is the part of the credit the unapplied balance cannot cover. In the
                    ' example, 50.00 minus 20.00 gives 30.00 to release from applied payments.
                    Dim partialReversalAmount As Decimal = Math.Abs(ReversalTran.Amount) - (curARTransaction.Amount - curARTransaction.AppliedAmount)
                    Dim bDone As Boolean = False
                    ' The first pass clears the first applied payment whose amount exactly equals
                    ' the amount to clear.
                    Dim drReversals() As DataRow = DSAppliedPayments.Tables("APDetail").Select("PartialCreditReversal = 0 AND Amount = " & xNullFunctions.decNull(partialReversalAmount, 1))
                    For i As Integer = 0 To drReversals.Length - 1
                        Dim drReversal As DataRow = drReversals(i)
                        'clear it.
                        strSQL = "EXEC ClearAppliedPaymentByAppliedPaymentID " & xNullFunctions.iNull(drReversal("ID")) & ", " & xNullFunctions.dNull(ReversalTran.PostingDate, 1, True) & "," & xNullFunctions.iNull(gUsr.RefID)
                        DT.ExecuteSQL(strSQL, strError)
                        If strError <> "" Then
                            MsgBox(strError, MsgBoxStyle.Exclamation, gBrandName)
                            Exit Sub
                        End If
                        bDone = True
                        Exit For
                    Next

                    ' The second pass walks the remaining rows in table order. Each row is cleared
                    ' or partly reposted until the shortfall is used up.
                    If Not bDone Then
                        Dim drIndividualCharges() As DataRow = DSAppliedPayments.Tables("APDetail").Select("PartialCreditReversal = 0")
                        For ic = 0 To drIndividualCharges.Length - 1
                            Dim drIndividualReversal As DataRow = drIndividualCharges(ic)
                            ' A row larger than the remaining shortfall is cleared and reposted
                            ' for the difference. The shortfall ends in that row, so the pass
                            ' stops.
                            If xNullFunctions.decNull(drIndividualReversal("Amount"), 0) > partialReversalAmount Then
                                ' With 20.00 still to release and a 25.00 payment, the payment is
                                ' cleared and 5.00 of it is reposted.
                                Dim repostAmount As Decimal = xNullFunctions.decNull(drIndividualReversal("Amount"), 0) - partialReversalAmount
                                strSQL = "EXEC [ClearAndRepostAppliedPaymentByAppliedPaymentID] " & xNullFunctions.iNull(drIndividualReversal("ID")) & ", " & xNullFunctions.dNull(ReversalTran.PostingDate, 1, True) & "," & xNullFunctions.decNull(repostAmount, 1) & "," & xNullFunctions.iNull(gUsr.RefID)
                                DT.ExecuteSQL(strSQL, strError)
                                If strError <> "" Then
                                    MsgBox(strError, MsgBoxStyle.Exclamation, gBrandName)
                                    Exit Sub
                                End If
                                ' The remaining amount can go negative here, for example 20.00
                                ' minus 25.00 gives -5.00. This does not matter, because bDone
                                ' ends the loop.
                                partialReversalAmount = partialReversalAmount - xNullFunctions.decNull(drIndividualReversal("Amount"), 0)
                                bDone = True
                            ElseIf xNullFunctions.decNull(drIndividualReversal("Amount"), 0) = partialReversalAmount Then
                                strSQL = "EXEC ClearAppliedPaymentByAppliedPaymentID " & xNullFunctions.iNull(drIndividualReversal("ID")) & ", " & xNullFunctions.dNull(ReversalTran.PostingDate, 1, True) & "," & xNullFunctions.iNull(gUsr.RefID)
                                DT.ExecuteSQL(strSQL, strError)
                                If strError <> "" Then
                                    MsgBox(strError, MsgBoxStyle.Exclamation, gBrandName)
                                    Exit Sub
                                End If
                                partialReversalAmount = partialReversalAmount - xNullFunctions.decNull(drIndividualReversal("Amount"), 0)
                                bDone = True
                            Else
                                'If the payment we are handling is smaller than our partial reversal amount
                                strSQL = "EXEC ClearAppliedPaymentByAppliedPaymentID " & xNullFunctions.iNull(drIndividualReversal("ID")) & ", " & xNullFunctions.dNull(ReversalTran.PostingDate, 1, True) & "," & xNullFunctions.iNull(gUsr.RefID)
                                DT.ExecuteSQL(strSQL, strError)
                                If strError <> "" Then
                                    MsgBox(strError, MsgBoxStyle.Exclamation, gBrandName)
                                    Exit Sub
                                End If
                                partialReversalAmount = partialReversalAmount - xNullFunctions.decNull(drIndividualReversal("Amount"), 0)
                            End If
                            If bDone Then Exit For
                        Next
                    End If

                End If
                'then reverse it

                Dim aPCascade As New Common_Objects.AppliedPayment(Common_Objects.AppliedPayment.AppliedPaymentApplicationTypes.Clear)
                ' The Clear-type applied payment carries the full positive credit and links the
                ' charge ID to the reversal's ID.
                aPCascade.Amount = Math.Abs(ReversalTran.Amount)
                aPCascade.ARTransChargeID = curARTransaction.ID
                aPCascade.ARTransPaymentID = ReversalTran.ID

                Dim dtDates As New ArrayList
                ' The applied payment's date is chosen from three candidates: the charge's posting
                ' date, the reversal's posting date, and the first day after the last AR closing.
                dtDates.Add(curARTransaction.PostingDate)
                dtDates.Add(ReversalTran.PostingDate)

                Dim lastClosingDate As Date = SharedObjects.Globals.CCSettings.GetLastClosingDate(curARTransaction.ClientID, AlmeVo.Enums.ClosingTypes.AR)
                ' Adding one day and zeroing the time gives midnight of the first open day. A last
                ' closing of 3/31 yields 4/1 00:00.
                Dim dtPastClosing As Date = lastClosingDate.AddDays(1)
                dtPastClosing = New DateTime(dtPastClosing.Year, dtPastClosing.Month, dtPastClosing.Day, 0, 0, 0)
                dtDates.Add(dtPastClosing)
                dtDates.Sort(New DateSorter)
                ' The last entry after sorting with DateSorter is taken. If DateSorter orders
                ' earliest first, a charge dated 3/1, a reversal dated 3/15 and a closing of 3/31
                ' give 4/1.
                Dim PostingDate As Date = dtDates(dtDates.Count - 1)
                ' The time of day is dropped again so that the applied payment is always dated at
                ' midnight.
                PostingDate = New System.DateTime(PostingDate.Year, PostingDate.Month, PostingDate.Day, 0, 0, 0)

                aPCascade.PostingDate = PostingDate

                ' The debit GL account is the charge's debit account. The credit GL account is the
                ' charge's credit account for cash-basis charges and the reversal code's credit
                ' account otherwise. The reversal's cost center is passed before the charge's.
                Dim APProc As New Common_Objects.AppliedPaymentProcess(aPCascade, ReversalTran.ClientID, curARTransaction.PostingCode.DebitGLAcctID, IIf(curARTransaction.ARBasis = AlmeVo.Enums.AccountingBasis.Cash, curARTransaction.PostingCode.CreditGLAcctID, ReversalTran.PostingCode.CreditGLAcctID), ReversalTran.CostCenterID, curARTransaction.CostCenterID, PostingDate, CaliberData.GeneralLedgerEntry.GLSources.APPayments)

                'reversal transaction in THIS case is a payment transaction so we don't have to worry about inverting for cash basis...
                If Not (APProc.Post(DT, strError)) Then
                    MsgBox(strError, MsgBoxStyle.Exclamation, gBrandName)
                    Exit Sub
                End If

                'load new stuff
                LoadTransactionAccount_THREADED()

            End If

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, cSourceClassName)
        End Try
    End Sub

    ''' <summary>
    ''' Moves the selected transaction to another unit account of the same client. It reverses the
    ''' original, records a transfer note on both accounts and posts a copy on the target.
    ''' </summary>
    Private Sub mniTransferTransaction_Click(sender As Object, e As EventArgs) Handles mniTransferTransaction.Click
        Const cSourceClassName As String = "Shared.Transaction Account Ledger"
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), cSourceClassName, New Object() {sender, e}, False)
        Dim sw = Stopwatch.StartNew
        Try
            ' The inner Try reports any failure in a message box and swallows it. As a result, the
            ' outer fault logging only sees exceptions raised outside it.
            Try

                ' The account picker is limited to the current client's unit accounts; anything
                ' other than OK ends the handler.
                Dim fSelectTargetAccount As New FrmUnitAccountSelector(mCurUnitAccount.ClientID)
                If fSelectTargetAccount.ShowDialog = Windows.Forms.DialogResult.OK Then
                    Dim strError As String = ""
                    Dim TargetUnitAccountID As Integer = fSelectTargetAccount.SelectedUnitAccountID
                    Dim targetAccountNumber As String = fSelectTargetAccount.SelectedUnitAccountNumber

                    Dim curARTrans As Common_Objects.ARTransaction = CType(ARTCollection(gvmain.GetSelectedRows(0)), Common_Objects.ARTransaction)
                    Dim NewARTrans As New Common_Objects.ARTransaction
                    Dim userReason As String = ""

                    ' The prompt starts with a single space. Cancel returns an empty string and
                    ' exits silently, and clearing the box before OK does the same. A reason made
                    ' only of spaces gets a message instead.
                    userReason = InputBox("Enter a reason for this transfer.", "Transfer Reason", " ")

                    If userReason = "" Then Exit Sub
                    If userReason.Trim = "" Then
                        MsgBox("A reason must be entered to transfer a transaction.", MsgBoxStyle.Information)
                        Exit Sub
                    End If

                    If Not curARTrans Is Nothing Then

                        'checking trans acc stuff
                        If Not (SharedObjects.Globals.CCSettings.AllowPostingToThisPeriod(mCurUnitAccount.ClientID, AlmeVo.Enums.ClosingTypes.AR, curARTrans.PostingDate)) Then
                            If Not ClosedPeriodMsgBox(Me, gUsr) Then
                                Exit Sub
                            End If
                        End If

                        ' The copy keeps the original's amount, date, codes and batch but moves to
                        ' the target unit account. ChangedID points back at the original
                        ' transaction.
                        NewARTrans.ACH = curARTrans.ACH
                        NewARTrans.AddToDepositSlip = curARTrans.AddToDepositSlip
                        NewARTrans.Amount = curARTrans.Amount
                        NewARTrans.ARBasis = curARTrans.ARBasis
                        NewARTrans.BatchID = curARTrans.BatchID
                        NewARTrans.CCID = curARTrans.CCID
                        NewARTrans.ClientID = curARTrans.ClientID
                        NewARTrans.CostCenterID = curARTrans.CostCenterID
                        NewARTrans.Description = curARTrans.Description
                        NewARTrans.GLTransactionID = curARTrans.GLTransactionID
                        NewARTrans.GroupID = curARTrans.GroupID
                        NewARTrans.PaymentType = curARTrans.PaymentType
                        NewARTrans.PostingCodeID = curARTrans.PostingCodeID
                        NewARTrans.PostingDate = curARTrans.PostingDate
                        NewARTrans.RefNumber = curARTrans.RefNumber
                        NewARTrans.Source = curARTrans.Source
                        NewARTrans.SupportingText = "TRANSFER FROM " & mCurUnitAccount.AccountNumber & " ON " & Date.Today.ToShortDateString & " by " & gUsr.DisplayFL
                        NewARTrans.TAcctID = curARTrans.TAcctID
                        NewARTrans.UnitAccountID = TargetUnitAccountID
                        NewARTrans.ChangedID = curARTrans.ID

                        ' The note object uses the ledger's connection settings and the current
                        ' user. One object is saved twice so that both accounts get the same text.
                        Dim newNote As New CommonClasses.Note(New CaliberData.ConnectionParameters(DT.ConnectionString, DT.URL, DT.ConnectionType, gUsr))

                        newNote.AuthorID = gUsr.RefID
                        newNote.InternalViewOnly = True
                        newNote.NoteDate = Date.Today
                        newNote.RefType = AlmeVo.Enums.ObjectTypes.UnitAccount
                        ' The first save attaches the note to the target unit account.
                        newNote.RefID = NewARTrans.UnitAccountID
                        newNote.Type = AlmeVo.Enums.NoteTypes.Transfer
                        newNote.NoteText = "Payment transaction dated " & NewARTrans.PostingDate.ToShortDateString &
                                                                       " in the amount of " & Functions.FormatCurrency(Math.Abs(NewARTrans.Amount)) &
                                                                       " was transferred from unit account # " & mCurUnitAccount.AccountNumber &
                                                                       " to unit account # " & targetAccountNumber &
                                                                       " on " & Date.Today.ToShortDateString & " by " & gUsr.DisplayFL & ".  Reason: " & userReason


                        ' The original entry is reversed before the notes are saved and the copy is
                        ' posted on the target account. If the reversal fails, nothing is recorded.
                        If Not curARTrans.ReverseEntryForTransfer(curARTrans.PostingDate, "TRANSFER TO " & targetAccountNumber & " ON " & Date.Today.ToShortDateString & " by " & gUsr.DisplayFL, strError) Then
                            MsgBox(strError, MsgBoxStyle.Exclamation, gBrandName)
                            Exit Sub
                        End If

                        newNote.Save(strError)
                        ' NoteID is reset to 0 before the second save so that the note is stored
                        ' again under the source unit account.
                        newNote.NoteID = 0
                        newNote.RefID = curARTrans.UnitAccountID
                        newNote.Save(strError)


                    End If


                    If Not curARTrans Is Nothing Then
                        ' The copy on the target account is posted only after the original has
                        ' been reversed and both notes saved. A posting failure is shown and the
                        ' ledger is not reloaded.
                        If Not NewARTrans.Post(strError, DT) Then
                            MsgBox(strError, MsgBoxStyle.Exclamation, gBrandName)
                            Exit Sub
                        End If
                    End If

                    ' The ledger is reloaded so that the reversal of the transferred entry shows
                    ' on this account.
                    ReloadThisTransactionAccount()

                End If

            Catch ex As Exception
                MsgBox(ex.Message, MsgBoxStyle.Information, gBrandName)
            End Try

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, cSourceClassName)
        End Try
    End Sub

    ''' <summary>
    ''' Shows the check image for the selected transaction using the bank integration reported by
    ''' the lockbox source lookup. Each integration runs on its own background worker while a modal
    ''' status form is shown.
    ''' </summary>
    Private Sub ViewCheckToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ViewCheckToolStripMenuItem.Click
        Const cSourceClassName As String = "Shared.Transaction Account Ledger"
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), cSourceClassName, New Object() {sender, e}, False)
        Dim sw = Stopwatch.StartNew
        Try
            If gvmain.SelectedRowsCount > 0 Then
                ' The bank code starts at -1 and is overwritten by the scalar result of
                ' GetAutoLockboxSource for the selected transaction.
                Dim intAdvancedIntegration_Bank = -1

                Dim strError As String = ""
                Dim curARTransaction As Common_Objects.ARTransaction = CType(ARTCollection(gvmain.GetSelectedRows(0)), Common_Objects.ARTransaction)
                Dim strSQL As String = ""
                strSQL = "EXEC GetAutoLockboxSource " & xNullFunctions.iNull(curARTransaction.ID)
                DT.SelectScalarInteger(strSQL, intAdvancedIntegration_Bank, strError)

                ' Holding Ctrl while choosing the menu item sets demo mode. When the lookup
                ' returns 0, this forces the Columbia Bank path. The flag is cleared again after
                ' the Select.
                bDemoMode = My.Computer.Keyboard.CtrlKeyDown
                If bDemoMode = True And intAdvancedIntegration_Bank = 0 Then intAdvancedIntegration_Bank = CInt(AlmeVo.Enums.AdvancedIntegrationBanks.Columbia_Bank)

                Select Case intAdvancedIntegration_Bank

                    Case AlmeVo.Enums.AdvancedIntegrationBanks.Columbia_Bank
                        ' Each case replaces the form-level worker and status form fields. The
                        ' worker is started with the selected transaction before ShowDialog, so
                        ' the load runs while the modal status form blocks this handler.
                        bwViewCheckQUAVENO = New System.ComponentModel.BackgroundWorker
                        bwViewCheckQUAVENO.WorkerSupportsCancellation = True
                        bwViewCheckQUAVENO.RunWorkerAsync(ARTCollection(gvmain.GetSelectedRows(0)))
                        fStatus = New Common_Objects.frmStatus("Loading check from Columbia Bank.", True, False)
                        fStatus.ShowDialog()

                    Case AlmeVo.Enums.AdvancedIntegrationBanks.Alliance_Association_Bank
                        bwViewCheckELMENIA = New System.ComponentModel.BackgroundWorker
                        bwViewCheckELMENIA.WorkerSupportsCancellation = True
                        bwViewCheckELMENIA.RunWorkerAsync(ARTCollection(gvmain.GetSelectedRows(0)))
                        fStatus = New Common_Objects.frmStatus("Loading check from ConnectLive!", True, False)
                        fStatus.ShowDialog()

                    Case Else
                        ' Any other code falls back to the bank behind the transaction's debit AR
                        ' account. A check is loaded only when that bank uses version-one
                        ' integration; otherwise nothing is shown.
                        Dim aBank As Common_Objects.Bank = Common_Objects.CommonFunctions.GetBank(Common_Objects.CommonFunctions.GetBankIdForDebitArAccount(curARTransaction.ID), DT)
                        If aBank.IsBankIntegrationV1() Then
                            bwViewCheckIntegratedBank = New System.ComponentModel.BackgroundWorker
                            ' Unlike the two named banks, this worker is created without
                            ' cancellation support.
                            bwViewCheckIntegratedBank.WorkerSupportsCancellation = False
                            bwViewCheckIntegratedBank.RunWorkerAsync(ARTCollection(gvmain.GetSelectedRows(0)))
                            fStatus = New Common_Objects.frmStatus("Loading check", True, False)
                            fStatus.ShowDialog()
                        End If


                End Select
                bDemoMode = False

            End If

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, cSourceClassName)
        End Try
    End Sub
End Class
