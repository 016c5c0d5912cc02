' Reverses AR transactions and voids AP payments listed in the batch grid, and opens a batch
' report or reloads the whole batch in a new viewer. A single focused row is reversed directly on
' the UI thread once a date (and, for payments, a reason) passes the minimum-date and posting-days
' checks. For checked rows the click handler fills the form-level selRows, aRTransactions, pd and
' reason, then starts bwReverseTransactions and blocks on the modal mFrmProgress dialog. The
' worker reads those shared fields, reverses each row, groups the kept AR transactions into
' TransactionProcess objects and posts them in a second phase. CleanReversalVariables is called
' before the shared collections are filled.
Imports System.ComponentModel
Imports AP
Imports APClasses
Imports Caliber.Base
Imports CaliberData
Imports Common_Objects
Imports ControlsLib
Imports Delinquency
Imports AlmeVo
Imports MCBClasses.Reversals
Imports Reports
Imports SharedObjects
Imports Validation

Partial Public Class frmBatchViewer
    Inherits DevExpress.XtraEditors.XtraForm

#Region "Private Variables"

#End Region

#Region "Reverse AR and AP Batch Entries"

    ''' <summary>
    ''' Reverses only the focused row; the type of the row's Tag picks the dialog: an ARTransaction
    ''' gets a date dialog seeded with its posting date and client, a Payment gets frmReason for
    ''' both date and reason.
    ''' </summary>
    Private Sub ReverseToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ReverseToolStripMenuItem.Click
        ' Each method in this file wraps its body the same way: Enter logs the call, Fault logs
        ' and rethrows, and Finally logs elapsed milliseconds under the same category.
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod(), "Accounting.Batch Viewer", New Object() {sender, e}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
            Dim curEntryDate As Date
            Dim curReason As String = ""
            Dim curARTransaction As ARTransaction = Nothing
            Dim curPayment As Payment = Nothing

            Dim curObject As Object = Nothing

            ' Errors inside this block are shown as a "Reversal Error" message instead of reaching
            ' the outer rethrow; Exit Try on a cancelled dialog also lands past its end, skipping
            ' ReverseItem and the count refresh.
            Try
                ' Negative row handles are not data rows, so nothing is picked and only the counts
                ' are refreshed.
                If gvMain.FocusedRowHandle >= 0 Then
                    If TypeOf CType(gvMain.GetRow(gvMain.FocusedRowHandle), BatchDetail).Tag Is ARTransaction Then
                        curARTransaction = DirectCast(CType(gvMain.GetRow(gvMain.FocusedRowHandle), BatchDetail).Tag, ARTransaction)
                        curObject = curARTransaction
                    ElseIf TypeOf CType(gvMain.GetRow(gvMain.FocusedRowHandle), BatchDetail).Tag Is Payment Then
                        curPayment = DirectCast(CType(gvMain.GetRow(gvMain.FocusedRowHandle), BatchDetail).Tag, Payment)
                        curObject = curPayment
                    End If
                    ' The focused row is unchecked whether or not the user goes on to confirm.
                    gvMain.UnselectRow(gvMain.FocusedRowHandle)
                End If

                If curObject IsNot Nothing Then
                    If MsgBox("Are you sure you want to " & ActionWord & " this transaction?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Confirm Action") = MsgBoxResult.Yes Then

                        Dim finished As Boolean = False
                        ' Every branch of the loop overwrites this default before it is compared.
                        Dim startDate As Date = Today
                        Dim trnOriginalPostingDate As Date
                        ' Repeats until the chosen date is not before the original date and either
                        ' passes the posting-days check or the user accepts it; answering No to
                        ' that check shows the dialog again.
                        While Not finished
                            If Not curARTransaction Is Nothing Then
                                trnOriginalPostingDate = curARTransaction.PostingDate

                                Dim frm2 As New SharedObjects.frmSelectDate(True, curARTransaction.PostingDate, curARTransaction.ClientID)

                                If frm2.ShowDialog() = DialogResult.OK Then
                                    startDate = frm2.SelectedDate
                                Else
                                    Exit Try
                                End If
                            ElseIf Not curPayment Is Nothing Then
                                trnOriginalPostingDate = curPayment.PaymentDate

                                Dim apReason As New frmReason(frmReason.ReasonCodes.EnterDateAndReason, curPayment.APBasis)
                                If apReason.ShowDialog() = DialogResult.OK Then

                                    curEntryDate = apReason.SelectedDate
                                    ' The round trip through the short date string drops the time
                                    ' part, so a choice of 14:30 on the 5th becomes midnight on
                                    ' the 5th before the comparison below.
                                    startDate = CDate(curEntryDate.ToShortDateString)
                                    curReason = apReason.ReasonText
                                Else
                                    Exit Try
                                End If
                            Else
                                'Next is a manual entry

                                trnOriginalPostingDate = Today

                                Dim dlg As New SharedObjects.frmSelectDate()

                                If dlg.ShowDialog = DialogResult.OK Then
                                    startDate = dlg.SelectedDate
                                Else
                                    Exit Try
                                End If
                            End If

                            ' A transaction posted on the 10th cannot be reversed on the 9th;
                            ' Continue While reopens the dialog and skips the posting-days check
                            ' for that pass.
                            If startDate < trnOriginalPostingDate Then
                                MsgBox("The minimum date that can be used to reverse this transaction is '" & trnOriginalPostingDate.ToShortDateString & "'.", MsgBoxStyle.Information, Globals.gBrandName)
                                Continue While
                            Else
                                finished = True
                            End If

                            'Make sure that this transaction is not before closing date
                            Try
                                ' If ValidateDate fails, its ErrorMessage is offered as a Yes/No
                                ' choice; an exception here is swallowed, leaving finished as set
                                ' above.
                                Dim df As New DateValidation(gMgmtCoPostingDaysLimit)
                                If Not df.ValidateDate(startDate, Today) Then
                                    If MsgBox(df.ErrorMessage, MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Confirm") = MsgBoxResult.Yes Then
                                        df.AllowedDates.Add(startDate)
                                        finished = True
                                    Else
                                        finished = False
                                    End If
                                End If
                            Catch ex As Exception
                            End Try
                        End While

                        ' The reason is still empty for AR transactions; the grid row is then
                        ' flagged Reversed by re-reading the focused handle, which assumes focus
                        ' did not move while the dialogs were open.
                        ReverseItem(curObject, startDate, curReason)
                        DirectCast(gvMain.GetRow(gvMain.FocusedRowHandle), frmBatchViewer.BatchDetail).Reversed = True
                    End If
                End If
                ' Runs even when no row qualified, so totals always reflect the grid after the
                ' click.
                UpdateCountsAndAmounts()
            Catch exIn As Exception
                MsgBox(exIn.Message, MsgBoxStyle.Exclamation, "Reversal Error")
            End Try
        Catch exIn As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod(), exIn)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "Accounting.Batch Viewer")
        End Try
    End Sub

    ''' <summary>
    ''' Reverses every checked row in one background run, using one date and one reason for all of
    ''' them.
    ''' </summary>
    Private Sub bbiReverseChecked_Click(sender As Object, e As EventArgs) Handles bbiReverseChecked.ItemClick
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod(), "Accounting.Batch Viewer", New Object() {sender, e}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew()

        Try
            Call CleanReversalVariables()

            If gvMain.SelectedRowsCount > 0 Then
                If MsgBox("Are you sure you want to " & ActionWord & " the checked transactions?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Confirm Action") = MsgBoxResult.Yes Then

                    Dim minimumReversalDate As Date

                    Dim finished As Boolean
                    Dim rowObj As Object
                    ' Getting the minimum date allowed for reversing the selected transactions.
                    minimumReversalDate = New Date(2000, 1, 1)
                    finished = False
                    For i As Integer = 0 To gvMain.RowCount - 1
                        If gvMain.IsRowSelected(i) Then

                            rowObj = gvMain.GetRow(i)
                            ' In corporate accounting batches each checked row's Tag is taken as
                            ' an ARTransaction for the invoice handler built below.
                            If IsCorporateAccountingBatch() Then
                                aRTransactions.Add(CType(rowObj.Tag, ARTransaction))
                            End If

                            selRows.Add(CType(rowObj, BatchDetail))
                            If CType(gvMain.GetRow(i), BatchDetail).PostingDate > minimumReversalDate Then
                                minimumReversalDate = CType(gvMain.GetRow(i), BatchDetail).PostingDate
                            End If
                        End If

                    Next

                    If IsCorporateAccountingBatch() Then
                        ' The handler is built from the collected transactions;
                        ' ValidatePaidInvoices returns a pair whose Item1 False stops everything
                        ' with Item2 as the message, before any date is asked for.
                        mcbReversalHandler = New McbReversalHandler(aRTransactions, Globals.DT.ConnectionString, Globals.DT.URL, Globals.DT.ConnectionType, SharedObjects.Globals.gUsr)
                        Dim mcbValidationResponse = mcbReversalHandler.ValidatePaidInvoices()

                        If Not mcbValidationResponse.Item1 Then
                            MsgBox(mcbValidationResponse.Item2, MsgBoxStyle.Exclamation, gBrandName)
                            Return
                        End If
                    End If

                    ' Same date loop as the single-row path, but the result goes into the form
                    ' field pd that the worker reads; cancelling exits with nothing reversed.
                    Do Until finished
                        Dim frm As New SharedObjects.frmSelectDate()

                        If frm.ShowDialog = DialogResult.OK Then
                            pd = frm.SelectedDate

                            If pd < minimumReversalDate Then
                                MsgBox("The minimum date that can be used to reverse these transactions is '" & minimumReversalDate.ToShortDateString & "'.", MsgBoxStyle.Information, Globals.gBrandName)
                                Continue Do
                            Else
                                finished = True
                            End If

                            'Make sure that this transaction is not before closing date
                            Try
                                Dim df As New DateValidation(gMgmtCoPostingDaysLimit)
                                If Not df.ValidateDate(pd, Today) Then
                                    If MsgBox(df.ErrorMessage, MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Confirm") = MsgBoxResult.Yes Then
                                        df.AllowedDates.Add(pd)
                                        finished = True
                                    Else
                                        'User Selected 'No':
                                        'Asks for another date
                                        finished = False
                                    End If
                                End If
                            Catch ex As Exception
                            End Try

                        Else
                            Exit Try
                        End If
                    Loop
                    ' The reason dialog is needed when grid row 0 holds a Payment or the batch is
                    ' a corporate accounting batch; its date replaces pd from the loop above.
                    If TypeOf DirectCast(gvMain.GetRow(0), BatchDetail).Tag Is Payment OrElse IsCorporateAccountingBatch() Then
                        Dim curReason As frmReason
                        If Not IsCorporateAccountingBatch() Then
                            ' Non-corporate batches take the AP basis from row 0's payment;
                            ' corporate batches use the VoidInvoice code with the handler's
                            ' invoice accounting basis.
                            curReason = New frmReason(frmReason.ReasonCodes.EnterDateAndReason, CType(DirectCast(gvMain.GetRow(0), BatchDetail).Tag, Payment).APBasis)
                        Else
                            curReason = New frmReason(frmReason.ReasonCodes.VoidInvoice, mcbReversalHandler.GetInvoiceAccountingBasis())
                        End If
                        If curReason.ShowDialog() = DialogResult.OK Then
                            pd = CDate(curReason.SelectedDate.ToShortDateString)
                            reason = curReason.ReasonText
                        Else
                            Exit Try
                        End If
                    End If

                    'Validate the Reversal Date for MCB invoices.
                    If IsCorporateAccountingBatch() Then
                        ' The final pd is checked for corporate invoices; a failure returns before
                        ' the worker starts.
                        Dim mcbReversalDateValidationResponse = mcbReversalHandler.ValidateReversalDate(pd)
                        If Not mcbReversalDateValidationResponse.Item1 Then
                            MsgBox(mcbReversalDateValidationResponse.Item2, MsgBoxStyle.Exclamation, gBrandName)
                            Return
                        End If
                    End If

                    ' The progress form must exist before RunWorkerAsync because the worker
                    ' reports through it; ShowDialog then holds the UI until the form is closed.
                    mFrmProgress = New frmStatusComplex("Phase 1 of 2 - Reversing AR Transacions...", True, False, True)
                    mReversalStartTime = Date.Now
                    bwReverseTransactions.RunWorkerAsync()

                    mFrmProgress.ShowDialog()
                End If
            End If
        Catch exIn As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod(), exIn)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "Accounting.Batch Viewer")
        End Try
    End Sub

#End Region

#Region "Toolstrip Buttons Click Event Handlers"

    ''' <summary>
    ''' Shows a batch report in the shared viewer, using the batch's stored SupportingText or text
    ''' rebuilt from the grid.
    ''' </summary>
    Private Sub tsbViewBatchReport_Click(sender As Object, e As EventArgs) Handles bbiViewBatchReport.ItemClick
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod(), "Accounting.Batch Viewer", New Object() {sender, e}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
            If Not curBatch Is Nothing Then
                Dim fullPath As String = ""
                Dim errMsg As String = ""
                ' Batch types 6 and 10 always discard stored text, so their report is rebuilt from
                ' the grid each time.
                If curBatch.BatchTypeID = 6 Or curBatch.BatchTypeID = 10 Then curBatch.SupportingText = ""
                If curBatch.SupportingText <> "" Then
                    fullPath = curBatch.SupportingText
                Else
                    ' An empty result means the build failed; errMsg, when filled, is added to the
                    ' message and no viewer is opened.
                    Dim rs = BuildSupportingTextFromGridView(errMsg)
                    If String.IsNullOrEmpty(rs) Then
                        MsgBox("An error occurred while creating the Batch Report." & IIf(String.IsNullOrEmpty(errMsg), "", "  The error was:  " & errMsg), MsgBoxStyle.Exclamation, "View Batch Report Error")
                        Exit Sub
                    Else
                        fullPath = rs
                    End If
                End If

                ' One viewer is kept per form and reused; each click adds another page to it.
                If mSRV Is Nothing Then
                    mSRV = New ReportGenUtility.frmSuperReportViewer(Globals.gAppName)
                End If
                Dim rpt As New Reports.BasicHTMLReport(New CaliberData.ConnectionParameters(Globals.DT.ConnectionString, Globals.DT.URL, Globals.DT.ConnectionType, SharedObjects.Globals.gUsr), "Batch Report", fullPath)
                mSRV.AddPage(fullPath, AlmeVo.Enums.ReportTypes.BatchDefinitions, "Batch Report", rpt)
                mSRV.Show()
            End If
        Catch exIn As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod(), exIn)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "Accounting.Batch Viewer")
        End Try
    End Sub

    Private Sub tsbShowEntireBatch_Click(sender As Object, e As EventArgs) Handles bbiShowEntireBatch.ItemClick
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod(), "Accounting.Batch Viewer", New Object() {sender, e}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
            ' Opens a fresh viewer on the same batch ID and closes this one; curBatch is read
            ' before Close, so the order matters.
            Dim newView As New frmBatchViewer(True) With {.StartPosition = FormStartPosition.CenterScreen}
            newView.Show()
            newView.BringToFront()
            newView.LoadBatchFromID(curBatch.BatchID, Nothing)
            Me.Close()
        Catch exIn As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod(), exIn)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "Accounting.Batch Viewer")
        End Try
    End Sub

#End Region

#Region "Holding the mSRV Control"

    ''' <summary>
    ''' Clearing the field lets the next report click create a new viewer instead of using a
    ''' disposed one.
    ''' </summary>
    Private Sub mSRV_Disposed(sender As Object, e As EventArgs) Handles mSRV.Disposed
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod(), "Accounting.Batch Viewer", New Object() {sender, e}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
            mSRV = Nothing
        Catch exIn As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod(), exIn)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "Accounting.Batch Viewer")
        End Try
    End Sub

#End Region

#Region "Reversals Background Thread Routines"

    ''' <summary>
    ''' Runs on the background thread started by bwReverseTransactions.RunWorkerAsync;
    ''' gEnhancedReverseTransactions picks between the two reversal routines.
    ''' </summary>
    Private Sub bwReverseTransactions_DoWork(sender As Object, e As DoWorkEventArgs) Handles bwReverseTransactions.DoWork
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod(), "Accounting.Batch Viewer", New Object() {sender, e}, True)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
            'A feature flag was added, so if on, use the new enhanced reverse transactions process.
            If gEnhancedReverseTransactions Then
                ReverseTransactionsEnhanced()
            Else
                ReverseTransactions()
            End If
        Catch exIn As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod(), exIn)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "Accounting.Batch Viewer")
        End Try
    End Sub

    ''' <summary>
    ''' Phase one reverses each row in selRows with the shared pd and reason; phase two groups the
    ''' kept AR transactions and posts them as reversal batches.
    ''' </summary>
    Private Sub ReverseTransactions()
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod(), "Accounting.Batch Viewer", False)

        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
            Dim keepers As New ArrayList
            Dim tps As New ArrayList
            Dim curTP As TransactionProcess
            Dim msg As String = ""
            Dim curCnt As Integer = selRows.Count
            Dim curIter As Integer = 0
            Dim curTran As ARTransaction
            For Each bd As BatchDetail In selRows
                curIter += 1
                ' Phase one fills 0 to 50 percent: with 4 rows the 2nd gives CInt(2 * 100 / 4 / 2)
                ' = 25; an empty selRows skips the loop, so no division by zero.
                mFrmProgress.SetProgress(String.Format("Reversing transaction - {0}/{1}", curIter, curCnt), CInt(curIter * 100 / curCnt / 2))
                Dim artran As ARTransaction = Nothing
                Dim payment As Payment = Nothing
                Dim rowObject As Object = Nothing
                If TypeOf bd.Tag Is ARTransaction Then
                    artran = DirectCast(bd.Tag, ARTransaction)
                    rowObject = artran
                ElseIf TypeOf bd.Tag Is Payment Then
                    payment = DirectCast(bd.Tag, Payment)
                    rowObject = payment
                End If
                ' keepers is passed in here and read back below as ARTransactions, so
                ' ReverseBatchItem is where it gets filled.
                ReverseBatchItem(rowObject, keepers, pd, reason)
                ' The in-memory objects are flagged after their reversal so later reads of the
                ' grid see the new state.
                If Not artran Is Nothing Then
                    artran.Reversed = True
                ElseIf Not payment Is Nothing Then
                    payment.Voided = True
                End If

                ' The item's position in the bound list is converted to its grid row handle.
                Me.Invoke(New Action(Sub() gvMain.UnselectRow(gvMain.GetRowHandle(CType(gcMain.DataSource, List(Of BatchDetail)).IndexOf(bd)))))

                ' For corporate batches each row's invoice is voided with the same date and
                ' reason; artran is Nothing when the Tag was a Payment.
                If IsCorporateAccountingBatch() Then
                    mcbReversalHandler.VoidInvoiceByARTransaction(artran, pd, reason)
                End If
            Next

            For Each curTran In keepers
                ' One TransactionProcess exists per distinct cost center, posting date and posting
                ' code: five keepers in two cost centers with the same date and code end up in two
                ' processes.
                curTP = GetCorrectTP(tps, curTran.CostCenterID, curTran.PostingDate, curTran.PostingCode.ID)

                If curTP Is Nothing Then
                    curTP = New TransactionProcess(curTran.CostCenterID)
                    curTP.Description = curTran.Description
                    curTP.PostingCode = curTran.PostingCode
                    curTP.PostingCode.CostCenterID = curTran.CostCenterID
                    curTP.CostCenterID = curTran.CostCenterID
                    curTP.PostingDate = curTran.PostingDate
                    curTP.Source = GeneralLedgerEntry.GLSources.AccountsReceivable
                    ' Marks the process as an AR-sourced reversal so PostBatchReversalAR posts it
                    ' that way.
                    curTP.IsReversal = True
                    tps.Add(curTP)
                End If
                curTP.ARTransactions.Add(curTran)
            Next

            mFrmProgress.SetMessage("Phase 2 of 2 - Posting Reversal Entries...")

            curCnt = tps.Count
            curIter = 0
            For Each curTP In tps
                curIter += 1
                ' Phase two fills 50 to 100 percent: the 2nd of 4 processes gives CInt(2 * 100 / 4
                ' / 2 + 50) = 75.
                Call mFrmProgress.SetProgress(String.Format("Posting reversal entries - {0}/{1}", curIter, curCnt), CInt(curIter * 100 / curCnt / 2 + 50))

                If curTP.ARTransactions.Count > 0 Then
                    ' The first failed posting shows msg, reloads the current batch and leaves the
                    ' routine, so later processes are not posted and the counts are not refreshed
                    ' here.
                    If Not curTP.PostBatchReversalAR(Globals.DT, msg) Then
                        MsgBox(msg, MsgBoxStyle.Exclamation, gBrandName)
                        If curBatch IsNot Nothing Then
                            fBVH_BatchSelected(curBatch)
                        End If
                        Exit Sub
                    End If
                End If
            Next

            ' Reached only when every process posted.
            Call UpdateCountsAndAmounts()
        Catch exIn As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod(), exIn)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "Accounting.Batch Viewer")
        End Try
    End Sub

#End Region

End Class
