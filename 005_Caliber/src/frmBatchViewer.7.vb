' Reverses the selected batch lines in this batch viewer and shows bank check images for AR
' transactions. ReverseTransactionsEnhanced reverses payments one at a time and AR transactions in
' chunks, gathers the reversing entries, unselects the handled grid rows, groups the entries into
' TransactionProcess objects, posts them and then runs a cleanup procedure; the RunWorkerCompleted
' handler hides the progress form and reports the elapsed time. Viewing a check picks a
' bank-specific BackgroundWorker from the lockbox source and shows a modal status form while the
' worker runs. The integrated-bank worker finds the lockbox document, then either asks the bank
' object for the image or calls RequestBISARCheckImage, which blocks on the provider call. Every
' method here wraps its body in MethodTimeLogger entry, fault and elapsed-time logging and
' rethrows.
Imports ZalnoTia
Imports APClasses
Imports APVendorManagement
Imports Caliber.BankingIntegration
Imports Caliber.CommonClasses
Imports CaliberData
Imports Common_Objects
Imports DevExpress.XtraBars
Imports DevExpress.XtraLayout.Utils
Imports Hydra.LoggingService
Imports Integrations.Banking
Imports CheckImage = Integrations.Banking.CheckImage
Imports AlmeVo
Imports QUAVENO.Models
Imports System.ComponentModel
Imports System.Reflection
Imports System.Text
Imports System.Threading
Imports VBCheckPrinting

Partial Public Class frmBatchViewer
    Inherits DevExpress.XtraEditors.XtraForm

#Region " Member Variables "

#End Region

    ''' <summary>
    ''' Works from the form's selRows, pd, reason and DT, and reports to mFrmProgress in two phases.
    ''' Phase one, reversal, covers 0 to 50 percent of the bar. Me.Invoke is used for the grid
    ''' calls, which marshals them to the UI thread.
    ''' </summary>
    Private Sub ReverseTransactionsEnhanced()
        LoggingService.MethodTimeLogger.Enter(MethodInfo.GetCurrentMethod(), "Accounting.Batch Viewer", False)
        Dim methodTimer = Stopwatch.StartNew()
        Try
            Dim transactionsToPost As New ArrayList
            Dim processesToPost As New ArrayList
            Dim sErrMsg As String = ""
            Dim rand As New Random()
            Dim paymentBatchDetails As New List(Of BatchDetail)
            Dim arBatchDetails As New List(Of BatchDetail)

            ' Selected rows whose Tag is neither a Payment nor an ARTransaction are left out of
            ' both lists and are not reversed.
            For Each bd As BatchDetail In selRows
                If TypeOf bd.Tag Is Payment Then
                    paymentBatchDetails.Add(bd)
                ElseIf TypeOf bd.Tag Is ARTransaction Then
                    arBatchDetails.Add(bd)
                End If
            Next

            ' Progress is currentItem * 100 / batchSize, halved. For example, 4 of 10 items gives
            ' 40, which becomes 20 percent.
            Dim batchSize As Integer = selRows.Count
            Dim currentItem As Integer = 0

            Dim rowIndexes As New List(Of Integer)

            ' Keyed by ARTransaction ID. A later error for the same ID replaces the earlier
            ' message.
            Dim reversalErrors As New Dictionary(Of Integer, String)

            For Each bd As BatchDetail In paymentBatchDetails
                currentItem += 1
                mFrmProgress.SetProgress($"Reversing transaction - {currentItem}/{batchSize}", CInt((currentItem * 100 / batchSize) / 2))
                Dim pmt As Payment = bd.Tag
                Dim ar As New ArrayList
                ' ReverseBatchItem fills ar with the reversing entries. These are posted later
                ' through a loop that casts each one to ARTransaction, so only ARTransaction
                ' objects may be added here.
                ReverseBatchItem(pmt, ar, pd, reason)
                pmt.Voided = True
                transactionsToPost.AddRange(ar)
                ' The position in the grid's data source list is converted to a row handle for
                ' UnselectRow later.
                ' IndexOf returns -1 when the detail is not in that list.
                rowIndexes.Add(CType(gcMain.DataSource, List(Of BatchDetail)).IndexOf(bd))
            Next

            Dim batchPosition As Integer = 0
            ' AR details are sent in slices of at most cReverseTransactionsBatchSize. For example,
            ' if that size were 50, then 120 details would go as slices of 50, 50 and 20, with
            ' batchPosition at 0, 50 and 100.
            While batchPosition < arBatchDetails.Count
                Dim range As Integer = Math.Min(cReverseTransactionsBatchSize, arBatchDetails.Count - batchPosition)
                Dim arBatchDetailBatch As List(Of BatchDetail) = arBatchDetails.GetRange(batchPosition, range)
                Dim arBatch As New List(Of ARTransaction)
                For Each detail In arBatchDetailBatch
                    arBatch.Add(DirectCast(detail.Tag, ARTransaction))
                Next

                ' The whole slice is counted before the call is made, so the progress bar shows
                ' the chunk as done while it is still being sent.
                currentItem += range

                mFrmProgress.SetProgress($"Reversing transactions - {currentItem}/{batchSize}", CInt((currentItem * 100 / batchSize) / 2))


                Dim errorMessage As String = ""
                ' The batch call is expected to fill this dictionary. It is read with ContainsKey
                ' after a successful call.
                Dim batchReversalErrors As Dictionary(Of Integer, String) = Nothing
                ' If a chunk call fails as a whole, no later chunk is sent. The entries collected
                ' from the earlier chunks are still posted below, and the failed chunk's rows stay
                ' selected.
                If ARTransaction.GetReverseEntryARTBatch(arBatch, pd, transactionsToPost, batchReversalErrors, errorMessage) Then
                    For Each detail In arBatchDetailBatch
                        Dim ar As ARTransaction = CType(detail.Tag, ARTransaction)
                        ' A per-transaction failure from the batch call is copied to
                        ' reversalErrors, and Reversed is left unset. The row index is still added
                        ' below, so failed rows in a successful chunk are unselected as well.
                        If batchReversalErrors.ContainsKey(ar.ID) Then
                            reversalErrors(ar.ID) = batchReversalErrors(ar.ID)
                        Else
                            ' Reversed is set before the corporate void runs and is cleared
                            ' if the void fails.
                            ar.Reversed = True
                            If IsCorporateAccountingBatch() Then
                                ' Trace of the retries. Attempt 1 hits a deadlock, sleeps, and
                                ' retryCount becomes 2. Attempt 2 hits a deadlock, sleeps, and
                                ' retryCount becomes 3. If attempt 3 fails, retryCount < 3 is
                                ' false, so the error is recorded and Reversed is cleared. That
                                ' gives at most three attempts, each sleep lasting 100 to 399 ms.
                                Dim retryCount As Integer = 1
                                Do
                                    'retry the single void if getting multiple deadlock errors for corporate accounting batches
                                    Dim sErrorText As String = ""
                                    If Not mcbReversalHandler.VoidInvoiceByARTransactionEnhanced(ar, pd, reason, sErrorText) Then
                                        ' Any error text that is not a deadlock ends the loop on
                                        ' the first attempt.
                                        If IsDeadlockMessage(sErrorText) AndAlso retryCount < 3 Then
                                            Thread.Sleep(rand.Next(100, 400))
                                        Else
                                            'its not a deadlock exception, do not retry
                                            reversalErrors(ar.ID) = sErrorText
                                            ar.Reversed = False
                                            Exit Do
                                        End If
                                    Else
                                        Exit Do
                                    End If
                                    retryCount += 1
                                Loop While retryCount <= 3
                            End If

                        End If
                        rowIndexes.Add(CType(gcMain.DataSource, List(Of BatchDetail)).IndexOf(detail))
                    Next
                Else
                    MsgBox("The batch reversal call failed: " + errorMessage, MsgBoxStyle.Exclamation, gBrandName)
                    Exit While
                End If

                batchPosition += range
            End While

            ' The error summary is shown and the method carries on: the entries already collected
            ' are still grouped and posted below.
            If reversalErrors.Count > 0 Then
                Dim errorMessage As StringBuilder = New StringBuilder()
                errorMessage.AppendLine($"{reversalErrors.Count} transaction(s) could not be reversed:")
                For Each reversalError In reversalErrors
                    errorMessage.AppendLine($"ARTransactionID {reversalError.Key}: {reversalError.Value}")
                Next
                MsgBox(errorMessage.ToString(), MsgBoxStyle.Exclamation, gBrandName)
            End If

            ' GetRowHandle turns each data-source index into a grid row handle. Invoke runs each
            ' unselect synchronously on the UI thread.
            For Each rowIndex In rowIndexes
                Me.Invoke(New Action(Sub() gvMain.UnselectRow(gvMain.GetRowHandle(rowIndex))))
            Next

            ' Entries are grouped through GetCorrectTP, which is given the cost center, posting
            ' date and posting code ID. If no process matches, a new reversal process is created
            ' for that combination. For example, three entries sharing two combinations end up in
            ' two processes.
            For Each ar As ARTransaction In transactionsToPost
                Dim tp As TransactionProcess = GetCorrectTP(processesToPost, ar.CostCenterID, ar.PostingDate, ar.PostingCode.ID)
                If tp Is Nothing Then
                    tp = New TransactionProcess(ar.CostCenterID)
                    tp.Description = ar.Description
                    tp.PostingCode = ar.PostingCode
                    tp.PostingCode.CostCenterID = ar.CostCenterID
                    tp.CostCenterID = ar.CostCenterID 'maybe this should just be done in New
                    tp.PostingDate = ar.PostingDate
                    ' The processes built here are flagged as reversals with no GL source.
                    ' PostBatchReversalAREnhanced below posts them.
                    tp.Source = GeneralLedgerEntry.GLSources.None
                    tp.IsReversal = True
                    processesToPost.Add(tp)
                End If
                tp.ARTransactions.Add(ar)
            Next

            mFrmProgress.SetMessage("Phase 2 of 2 - Posting Reversal Entries...")

            Dim nProcs As Integer = processesToPost.Count
            Dim nProc As Integer = 0

            ' Processes are posted in order. On the first failure the error is shown, the current
            ' batch is reloaded, and Exit Sub skips the cleanup procedure and the count refresh.
            ' Processes posted before the failure stay posted.
            For Each tp As TransactionProcess In processesToPost
                nProc += 1
                If tp.ARTransactions.Count > 0 Then
                    ' Routes each process's AR posting status events to the progress form during
                    ' phase two.
                    AddHandler tp.PostArStatusChanged, AddressOf mFrmProgress.SetProgress
                    If Not tp.PostBatchReversalAREnhanced(DT, sErrMsg) Then
                        MsgBox(sErrMsg, MsgBoxStyle.Exclamation, gBrandName)
                        If curBatch IsNot Nothing Then
                            fBVH_BatchSelected(curBatch)
                        End If
                        Exit Sub
                    End If
                End If
            Next

            'Call AR Same Day Reversal SP
            Dim sError As String = ""
            ' Runs once, and only after every process has posted. An error from it is shown to the
            ' user but is not thrown.
            DT.ExecuteSQL("EXEC CleanUpSameDayReversalApplications", sError, Nothing)
            If sError <> "" Then MsgBox(sError, MsgBoxStyle.Exclamation, gBrandName)

            ' Refreshes the form's totals after the reversal entries have been posted.
            UpdateCountsAndAmounts()
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodInfo.GetCurrentMethod(), ex)
            ' Rethrows the original exception after logging it, so the caller still sees the
            ' failure.
            Throw
        Finally
            methodTimer.Stop()
            LoggingService.MethodTimeLogger.Log(MethodInfo.GetCurrentMethod(), methodTimer.ElapsedMilliseconds, "Accounting.Batch Viewer")
        End Try
    End Sub

    ''' <summary>
    ''' Runs after the reversal worker ends. The progress form is hidden and the reversal variables
    ''' are cleared before the result is reported. The elapsed time is measured from
    ''' mReversalStartTime, which must have been set when the work began.
    ''' </summary>
    Private Sub bwReverseTransactions_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bwReverseTransactions.RunWorkerCompleted
        Dim elapse As String
        Dim span As TimeSpan
        LoggingService.MethodTimeLogger.Enter(MethodInfo.GetCurrentMethod(), "Accounting.Batch Viewer", New Object() {sender, e}, False)
        Dim methodTimer = Stopwatch.StartNew()
        Try
            mFrmProgress.Hide()
            CleanReversalVariables()
            span = DateTime.Now - mReversalStartTime
            ' The hh format shows the hours part of the span, not total hours. For example, 1
            ' minute 5 seconds shows as 00:01:05.
            elapse = span.ToString("hh\:mm\:ss")

            ' e.Error is set when the worker's work threw. Only its message is shown.
            If e.Error IsNot Nothing Then
                MessageBox.Show($"The reversal process failed after {elapse}: {e.Error.Message}", gBrandName, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Else
                MessageBox.Show($"Process Completed - Elapsed: {elapse}", gBrandName, MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodInfo.GetCurrentMethod(), ex)
            Throw
        Finally
            methodTimer.Stop()
            LoggingService.MethodTimeLogger.Log(MethodInfo.GetCurrentMethod(), methodTimer.ElapsedMilliseconds, "Accounting.Batch Viewer")
        End Try
    End Sub


#Region "Check Viewing Routines"

    ''' <summary>
    ''' Acts only when the focused row is a data row (handle 0 or more) whose Tag is an
    ''' ARTransaction. Otherwise nothing happens.
    ''' </summary>
    Private Sub ViewCheckToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ViewCheckToolStripMenuItem.Click
        LoggingService.MethodTimeLogger.Enter(MethodInfo.GetCurrentMethod(), "Accounting.Batch Viewer", New Object() {sender, e}, False)
        Dim methodTimer = Stopwatch.StartNew()
        Try
            Dim ar As ARTransaction = Nothing
            Dim sSQL As String = ""

            If gvMain.FocusedRowHandle >= 0 AndAlso TypeOf CType(gvMain.GetRow(gvMain.FocusedRowHandle), BatchDetail).Tag Is ARTransaction Then
                ar = CType(gvMain.GetRow(gvMain.FocusedRowHandle), BatchDetail).Tag
            End If

            If ar IsNot Nothing Then
                Dim accountSourceId As Integer = -1
                Dim errorText As String = ""

                ' accountSourceId starts at -1. The value the procedure returns is then cast to
                ' the bank enum to choose which worker to start.
                sSQL = ("EXEC GetAutoLockboxSource " & AlmeVo.xNullFunctions.iNull(ar.ID, 1, True))
                DT.SelectScalarInteger(sSQL, accountSourceId, errorText)

                ' Holding Ctrl while clicking sets demo mode. Because ShowDialog blocks until the
                ' status form closes, the flag stays set while the worker runs and is cleared
                ' afterwards.
                bDemoMode = My.Computer.Keyboard.CtrlKeyDown

                Select Case CType(accountSourceId, AlmeVo.Enums.AdvancedIntegrationBanks)
                    Case Enums.AdvancedIntegrationBanks.ColumbiaBank
                        'this a BISAR check
                        bwViewCheckQUAVENO = New BackgroundWorker()
                        bwViewCheckQUAVENO.WorkerSupportsCancellation = True
                        bwViewCheckQUAVENO.RunWorkerAsync(ar)
                        fStatus = New Common_Objects.frmStatus("Loading check from Columbia Bank.", True, False, False)
                        fStatus.ShowDialog()

                    Case Enums.AdvancedIntegrationBanks.AmericanAgCreditBank
                        'this a BISAR check
                        bwViewCheckELMENIA = New BackgroundWorker()
                        bwViewCheckELMENIA.WorkerSupportsCancellation = True
                        bwViewCheckELMENIA.RunWorkerAsync(ar)
                        fStatus = New Common_Objects.frmStatus("Loading check from ConnectLive!", True, False, False)
                        fStatus.ShowDialog()

                    Case Enums.AdvancedIntegrationBanks.UnionBank
                        'this a BISAR check
                        bwViewCheckUnionBank = New BackgroundWorker()
                        bwViewCheckUnionBank.WorkerSupportsCancellation = True
                        bwViewCheckUnionBank.RunWorkerAsync(ar)
                        fStatus = New Common_Objects.frmStatus("Loading check from Union Bank.", True, False, False)
                        fStatus.ShowDialog()

                    Case Else
                        'is this a bank integration check?
                        Dim b As Bank = GetBank(GetBankIdForDebitArAccount(ar.ID), DT)
                        If b.IsBankIntegrationV1 Or b.IsBankIntegrationV2 Then
                            'Bank integration check
                            bwViewCheckIntegratedBank = New BackgroundWorker()
                            bwViewCheckIntegratedBank.WorkerSupportsCancellation = True
                            bwViewCheckIntegratedBank.RunWorkerAsync(ar)
                            fStatus = New Common_Objects.frmStatus("Loading check from bank.", True, False, False)
                            fStatus.ShowDialog()
                        Else
                            DevExpress.XtraEditors.XtraMessageBox.Show(String.Format("The specified bank ({0}) does not support viewing checks.", CType(accountSourceId, AlmeVo.Enums.AdvancedIntegrationBanks).ToString), "Unsupported Bank", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        End If
                End Select

                bDemoMode = False
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodInfo.GetCurrentMethod(), ex)
            Throw
        Finally
            methodTimer.Stop()
            LoggingService.MethodTimeLogger.Log(MethodInfo.GetCurrentMethod(), methodTimer.ElapsedMilliseconds, "Accounting.Batch Viewer")
        End Try
    End Sub

    ''' <summary>
    ''' Runs on the worker thread. The CheckImage placed in e.Result is what the completion handling
    ''' receives, and it stays Nothing on every early exit.
    ''' </summary>
    Private Sub bwViewCheckIntegratedBank_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles bwViewCheckIntegratedBank.DoWork
        Dim ar As ARTransaction
        LoggingService.MethodTimeLogger.Enter(MethodInfo.GetCurrentMethod(), "Accounting.Batch Viewer", New Object() {sender, e}, False)
        Dim methodTimer = Stopwatch.StartNew()
        Try
            ar = DirectCast(e.Argument, ARTransaction)
            ' DirectCast turns a Nothing argument into Nothing, and that case is caught here. A
            ' non-ARTransaction argument fails at DirectCast itself.
            If ar Is Nothing Then
                Throw New InvalidCastException("Error casting DoWorkEventArgs.Argument to ARTransaction.")
            End If

            Dim lbxDocID As Integer = 0
            Dim checkNum As String = ""
            Dim cc As String = ""

            cc = "SELECT DocumentID FROM LinkARTransactionToLockboxDocument WHERE ARTransactionID = " & AlmeVo.xNullFunctions.iNull(ar.ID, 1, True) & " AND DocType = 0 AND IsDeleted = 0"
            ' The third argument receives the error text. A non-empty error, or a document ID left
            ' at 0, ends the work with a message and no result.
            DT.SelectScalarInteger(cc, lbxDocID, checkNum)
            If checkNum <> "" OrElse lbxDocID = 0 Then
                DevExpress.XtraEditors.XtraMessageBox.Show(String.Format("Error getting check image for check number {0}.", ar.RefNumber), "Error Downloading Check Image", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Return
            End If

            'get ext banking id
            Dim lr = Common_Objects.CommonFunctions.GetLockboxRecordByExternalID(lbxDocID, ar.PostingDate, DT)
            Dim bankId As Integer = Common_Objects.CommonFunctions.GetBankIdForDebitArAccount(ar.ID)
            Dim partner As Integrations.Banking.BankIntegrationPartner = Common_Objects.CommonFunctions.GetBankIntegrationPartner(bankId)
            Dim b As Bank = GetBank(bankId, DT)
            ' The Checkalt flag is checked before the V1 and V2 flags. A Checkalt bank therefore
            ' uses the lockbox record's posting date, while the V2 path uses the transaction's
            ' posting date. A bank with none of these flags leaves the result empty.
            If b.UseCheckaltIntegration Then
                e.Result = RequestBISARCheckImage(ar, b, lr.UnitAccountNumber, lr.PostingDate)
            ElseIf b.IsBankIntegrationV1 Then
                Dim b1 As IIntegratedBank = BankIntegration.BankIntegrationFactory.GetIntegratedBank(partner)
                Dim c As CheckImage
                ' V1 failures are caught here, shown as a message and not rethrown, so the worker
                ' finishes normally with no result.
                Try
                    c = b1.GetArCheckImage(partner.CustomerId, lr.LockboxCode, lr.BankAccountNumber.ToString, lr.PostingDate, lr.GetExternalId)
                    e.Result = c
                Catch ex As Exception
                    DevExpress.XtraEditors.XtraMessageBox.Show(String.Format("Error getting check image for check number {0}.", lr.RefNumber), "Error Downloading Check Image", MessageBoxButtons.OK, MessageBoxIcon.Error)
                End Try
            ElseIf b.IsBankIntegrationV2 Then
                e.Result = RequestBISARCheckImage(ar, b, lr.UnitAccountNumber, ar.PostingDate)
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodInfo.GetCurrentMethod(), ex)
            Throw
        Finally
            methodTimer.Stop()
            LoggingService.MethodTimeLogger.Log(MethodInfo.GetCurrentMethod(), methodTimer.ElapsedMilliseconds, "Accounting.Batch Viewer")
        End Try
    End Sub

    ''' <summary>
    ''' Returns a CheckImage only for non-PDF images. PDFs are opened through ShowPDFFile and
    ''' Nothing is returned. A missing image or any error shows a message and returns Nothing, so
    ''' the outer catch sees only failures from outside the inner Try.
    ''' </summary>
    Private Function RequestBISARCheckImage(ar As ARTransaction, b As Bank, homeOwnerId As String, postingDate As Date) As CheckImage
        LoggingService.MethodTimeLogger.Enter(MethodInfo.GetCurrentMethod(), "Accounting.Batch Viewer", New Object() {ar, b, homeOwnerId, postingDate}, False)
        Dim methodTimer = Stopwatch.StartNew()
        Try
            Try
                Dim provider = Common_Objects.CommonFunctions.GetBankAccountProvider(b.BankID, DT, b.UseCheckaltIntegration)
                Dim lockbox As String =
                    Common_Objects.CommonFunctions.GetLockbox(ar.ClientID, b.BankID)
                Dim bankAccountNumber =
                    Common_Objects.CommonFunctions.GetBankAccountFromARTransactionId(ar.ID)
                Dim custName = Common_Objects.CommonFunctions.GetClientNameFromClientID(ar.ClientID, DT)
                Dim mcSetting = Common_Objects.CommonFunctions.GetMgmtCoSetting(DT)

                Dim reqModel = New Caliber.BankingIntegration.Models.PaymentImagesRequest() With {
                    .CheckNumber = ar.RefNumber,
                    .Date = postingDate,
                    .RoutingNumber = b.CheckRoutingNumber,
                    .ManagementCode = b.MgmtCoID,
                    .HomeOwnerId = homeOwnerId,
                    .AssociationCode = lockbox,
                    .ShortName = b.ShortName,
                    .BankAccountNumber = bankAccountNumber,
                    .ManagementCompanyName = mcSetting.Name,
                    .CustomerId = CStr(ar.ClientID),
                    .CustomerName = custName
                }


                ' For corporate accounting banks that use Checkalt, the request's company name and
                ' home owner ID are replaced with the integration partner's name and the unit
                ' account number, whenever those records load.
                If b.IntegrationPartnerID = CORPORATE_BATCH_TYPE_ID AndAlso b.UseCheckaltIntegration Then
                    ' if the PR batch type is corporate accounting , the bank integration record is per unit - the customer identifier for corp batches is the unit,
                    ' so here we need to assign the provider name to company name instead of the bank name
                    Dim integrationPartner = Common_Objects.CommonFunctions.GetIntegrationPartner(b.IntegrationPartnerID)
                    Dim unitAccount = Common_Objects.CommonFunctions.LoadUnitAccount(ar.UnitAccountID)
                    If integrationPartner IsNot Nothing Then reqModel.CompanyName = integrationPartner.CompanyName
                    If unitAccount IsNot Nothing Then reqModel.HomeOwnerId = unitAccount.AccountNumber
                End If

                ' Task.Run(...).Result blocks the calling thread until the provider returns.
                ' Failures arrive wrapped in an AggregateException, and its inner message is shown
                ' below.
                Dim result = Task.Run(Function() _
                                          provider.GetPaymentImages(reqModel)).Result
                If result Is Nothing Then
                    DevExpress.XtraEditors.XtraMessageBox.Show(String.Format("There is no image for check number {0} available to download yet.", ar.RefNumber), "No available Check Image", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Return Nothing
                End If
                ' A result with no front image falls through to the "no image" message below. Any
                ' FileType other than "PDF" is treated as image data and converted to bitmaps.
                If result.FrontImage IsNot Nothing Then
                    If result.FileType <> "PDF" Then
                        Dim bFrontOfChk As Bitmap = Nothing
                        Dim bBackOfChk As Bitmap = Nothing
                        If result.FrontImage IsNot Nothing Then bFrontOfChk = CheckImage.ConvertToBitmap(result.FrontImage)
                        If result.BackImage IsNot Nothing Then bBackOfChk = CheckImage.ConvertToBitmap(result.BackImage)

                        Return New CheckImage With {
                        .FrontOfCheck = bFrontOfChk,
                        .BackOfCheck = bBackOfChk
                        }
                    Else
                        ' The front is always opened. The back is opened only when it is
                        ' non-empty.
                        ShowPDFFile(result.FrontImage)
                        If Not String.IsNullOrEmpty(result.BackImage) Then
                            ShowPDFFile(result.BackImage)
                        End If

                        Return Nothing
                    End If
                End If
                DevExpress.XtraEditors.XtraMessageBox.Show(String.Format("There is no image for check number {0} available to download yet.", ar.RefNumber), "No available Check Image", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Return Nothing
            Catch ex As AggregateException
                DevExpress.XtraEditors.XtraMessageBox.Show($"Error retrieving check image: {ex.InnerException.Message}", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Return Nothing
            Catch ex As Exception
                DevExpress.XtraEditors.XtraMessageBox.Show($"Error retrieving check image: {ex.Message}", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Return Nothing
            End Try
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodInfo.GetCurrentMethod(), ex)
            Throw
        Finally
            methodTimer.Stop()
            LoggingService.MethodTimeLogger.Log(MethodInfo.GetCurrentMethod(), methodTimer.ElapsedMilliseconds, "Accounting.Batch Viewer")
        End Try
    End Function

#End Region

End Class
