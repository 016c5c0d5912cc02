' Event handlers for the transaction account ledger form: coupon and check-image lookups,
' cancelling background downloads, the returned item wizard, deposits, restoring the selected row
' on show, and painting the two side panels beside the grid. Every handler uses the same timing
' wrapper: it logs entry, starts a stopwatch, logs and rethrows any fault, and logs the elapsed
' time in Finally. Handlers that read the grid take the first selected row handle and use it
' directly as an index into ARTCollection, so the grid rows and the collection must stay in the
' same order. Slow bank or lockbox calls run on BackgroundWorker threads, which show their dialogs
' back on the UI thread through dgMain.Invoke while a modal status form waits. The paint handler
' works out pixel positions from RowHeight, TopRowIndex and RowVisibility, so that hidden rows and
' scrolling do not shift its marks.
Imports System.ComponentModel
Imports System.Reflection
Imports DevExpress.Utils
Imports DevExpress.Utils.Menu
Imports DevExpress.XtraBars
Imports DevExpress.XtraBars.Docking
Imports DevExpress.XtraEditors
Imports DevExpress.XtraLayout
Imports DevExpress.XtraLayout.Utils
Imports DevExpress.XtraNavBar
Imports DevExpress.XtraPrinting
Imports DevExpress.XtraTab
Imports DevExpress.XtraTreeList
Imports DevExpress.XtraTreeList.Columns
Imports DevExpress.XtraTreeList.Nodes
Imports System.Timers
Imports Telmevia.AP.BLL
Imports Caliber.Common_Objects
Imports System.Drawing.Printing
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraCharts
Imports DevExpress.XtraGrid
Imports System.Math
Imports DevExpress.Data.Linq.Helpers
Imports DevExpress.Spreadsheet
Imports DevExpress.XtraPivotGrid
Imports Integrations.Banking
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraGrid.Views.Grid

Partial Public Class frmTransactionAccount
    Inherits DevExpress.XtraEditors.XtraForm
    Implements ITransactionAccountView

    ''' <summary>
    ''' Only the first selected row is used. Nothing happens when no row is selected.
    ''' </summary>
    Private Sub ViewCouponToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ViewCouponToolStripMenuItem.Click
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "Shared.Transaction Account Ledger", New Object() {sender, e}, False)
        Dim st As Stopwatch = Stopwatch.StartNew
        Try
            If gvmain.SelectedRowsCount > 0 Then
                Dim iSource As Integer = -1
                Dim sResults As String = ""
                Dim tempAR As ARTransaction = ARTCollection(gvmain.GetSelectedRows(0))

                Dim sSQL As String = ""
                ' The transaction ID is concatenated into the procedure call text. iSource starts
                ' at -1 and is read back from SelectScalarInteger along with sResults, which this
                ' handler never examines.
                sSQL = "EXEC GetAutoLockboxSource " & xNullFunctions.iNull(tempAR.ID, 1, True)
                Globals.DT.SelectScalarInteger(sSQL, iSource, sResults)

                ' bDemoMode holds whether Ctrl was down when the item was chosen. It stays set for
                ' the whole coupon request and is cleared again after the Select.
                bDemoMode = My.Computer.Keyboard.CtrlKeyDown

                ' Only the ELMENIA source starts a download; any other result from
                ' GetAutoLockboxSource does nothing and shows no message.
                Select Case iSource
                    Case AlmeVo.Enums.LockboxSources.None
                        'do nothing
                    Case AlmeVo.Enums.LockboxSources.ELMENIA
                        'Cannot pull from inside datagrid because it freezes user's screen while trying to download from ConnectLive 
                        bwViewCouponELMENIA = New BackgroundWorker()
                        ' A new worker is created on each click. Cancellation support lets a
                        ' cancel request reach it while the status dialog is open.
                        bwViewCouponELMENIA.WorkerSupportsCancellation = True
                        bwViewCouponELMENIA.RunWorkerAsync(ARTCollection(gvmain.GetSelectedRows(0)))
                        ' The worker gets the ARTransaction as its argument. ShowDialog blocks
                        ' this handler until the status form closes, so bDemoMode stays True while
                        ' the download runs.
                        fStatus = New frmStatus("Loading coupon from ConnectLive!", True, False, False)
                        fStatus.ShowDialog()
                End Select
                bDemoMode = False
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            st.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), st.ElapsedMilliseconds, "Shared.Transaction Account Ledger")
        End Try
    End Sub

    ''' <summary>
    ''' Runs on a worker thread, so every UI action is marshalled through dgMain.Invoke. e.Argument
    ''' must be the ARTransaction passed to RunWorkerAsync.
    ''' </summary>
    Private Sub bwViewCheckIntegratedBank_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles bwViewCheckIntegratedBank.DoWork
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "Shared.Transaction Account Ledger", New Object() {sender, e}, False)
        Dim st As Stopwatch = Stopwatch.StartNew
        Try
            ' DirectCast already throws on a wrong type. The Nothing check also reports a missing
            ' argument as an InvalidCastException.
            Dim transaction = DirectCast(e.Argument, ARTransaction)
            If transaction Is Nothing Then
                Throw New InvalidCastException("Error casting DoWorkEventArgs.Argument to ARTransaction.")
            End If

            ' A transaction with no lockbox record (ID zero or less) ends the work silently, with
            ' no message.
            If transaction.LockboxRecordID <= 0 Then Return
            Dim lockboxRecord = CommonFunctions.GetLockboxRecord(transaction.LockboxRecordID)
            ' The bank partner comes from the bank of the debit AR account for this transaction
            ' ID. The factory then returns the matching integration to query.
            Dim bankPartner = CommonFunctions.GetBankIntegrationPartner(Common_Objects.CommonFunctions.GetBankIdForDebitArAccount(transaction.ID))
            Dim integratedBank = BankIntegration.BankIntegrationFactory.GetIntegratedBank(bankPartner)
            Dim checkImg As CheckImage = Nothing
            Try
                ' A failure in the bank call is shown to the user with the check's RefNumber, and
                ' the worker then ends normally. It therefore never reaches the outer Fault
                ' logging.
                checkImg = integratedBank.GetArCheckImage(
                    bankPartner.CustomerId,
                    lockboxRecord.LockboxCode,
                    lockboxRecord.BankAccountNumber.ToString(),
                    lockboxRecord.PostingDate,
                    lockboxRecord.GetExternalId())
            Catch ex As Exception
                dgMain.Invoke(New MethodInvoker(Sub() DevExpress.XtraEditors.XtraMessageBox.Show($"Error getting check image for check number {lockboxRecord.RefNumber}.", "Error Downloading Check Image", Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Error)))
                Exit Sub
            End Try

            ' A Nothing image shows nothing. Invoke blocks the worker until the check dialog is
            ' closed on the UI thread.
            If checkImg IsNot Nothing Then
                dgMain.Invoke(New MethodInvoker(Sub()
                                                    Dim chk = New frmCheck({checkImg})
                                                    chk.ShowDialog()
                                                End Sub))
            End If
        Catch ex As Exception
            ' An exception rethrown from DoWork is captured by BackgroundWorker and handed to
            ' RunWorkerCompleted as e.Error. It is not raised on the UI thread.
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            st.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), st.ElapsedMilliseconds, "Shared.Transaction Account Ledger")
        End Try
    End Sub

    ''' <summary>
    ''' Raised by talbero's CancelWaitThread event. CancelAsync only sets CancellationPending, so
    ''' the check worker has to poll it to stop. The status form is updated only when a running
    ''' worker was actually asked to cancel.
    ''' </summary>
    Private Sub CancelWaitThread() Handles talbero.CancelWaitThread
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "Shared.Transaction Account Ledger", False)
        Dim st As Stopwatch = Stopwatch.StartNew
        Try
            If bwViewCheckQUAVENO IsNot Nothing Then
                If bwViewCheckQUAVENO.IsBusy Then
                    bwViewCheckQUAVENO.CancelAsync()
                    StatusForm_THREADSAFE()
                End If
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            st.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), st.ElapsedMilliseconds, "Shared.Transaction Account Ledger")
        End Try
    End Sub

    ''' <summary>
    ''' Same as CancelWaitThread, but driven by the elmenia event and acting on the ELMENIA check
    ''' worker.
    ''' </summary>
    Private Sub CancelWaitThreadELMENIA() Handles elmenia.CancelWaitThread
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "Shared.Transaction Account Ledger", False)
        Dim st As Stopwatch = Stopwatch.StartNew
        Try
            If bwViewCheckELMENIA IsNot Nothing Then
                If bwViewCheckELMENIA.IsBusy Then
                    bwViewCheckELMENIA.CancelAsync()
                    StatusForm_THREADSAFE()
                End If
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            st.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), st.ElapsedMilliseconds, "Shared.Transaction Account Ledger")
        End Try
    End Sub

    ''' <summary>
    ''' Opens the deposit selection dialog for mCurUnitAccount, which must already be loaded. The
    ''' dialog result is ignored and the ledger is not reloaded afterwards.
    ''' </summary>
    Private Sub ToolStripButton1_Click(sender As Object, e As EventArgs) Handles tsbDeposits.ItemClick
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "Shared.Transaction Account Ledger", New Object() {sender, e}, False)
        Dim st As Stopwatch = Stopwatch.StartNew
        Try
            Dim f As New frmSelectItemsForDeposit(mCurUnitAccount.ID)
            f.ShowDialog()
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            st.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), st.ElapsedMilliseconds, "Shared.Transaction Account Ledger")
        End Try
    End Sub

    Private Sub ReturnedItemWizardToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ReturnedItemWizardToolStripMenuItem.Click
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "Shared.Transaction Account Ledger", New Object() {sender, e}, False)
        Dim st As Stopwatch = Stopwatch.StartNew
        Try
            ' When a transaction is waiting to be selected, it is selected first. DoEvents then
            ' lets the grid apply that selection before it is read below. The flag is not cleared
            ' here.
            If bSelectTransaction Then
                SelectTransaction(iTransactionID)
                Application.DoEvents()
            End If
            If gvmain.SelectedRowsCount > 0 Then
                Dim oArTran As ARTransaction = ARTCollection(gvmain.GetSelectedRows(0))
                ' Reversed items and reversal entries are both refused with a message before the
                ' wizard opens.
                If oArTran.Reversed Then
                    MsgBox("This item has already been reversed and cannot be used in the Returned Item Wizard.", MsgBoxStyle.Exclamation, "Item Already Reversed")
                    Exit Sub
                End If
                If oArTran.ReversalID > 0 Then
                    MsgBox("This item is a reversal and cannot be used in the Returned Item Wizard.", MsgBoxStyle.Exclamation, "Item Is Reversal")
                    Exit Sub
                End If
                Dim f As New frmNFSWizard(oArTran, mCurUnitAccount)
                ' The ledger is reloaded only when the wizard closes with OK. A cancelled wizard
                ' leaves the grid as it was.
                If f.ShowDialog = Windows.Forms.DialogResult.OK Then
                    ReloadThisTransactionAccount()
                End If
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            st.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), st.ElapsedMilliseconds, "Shared.Transaction Account Ledger")
        End Try
    End Sub

    ''' <summary>
    ''' The body is empty. Only entry and elapsed time are logged on each resize.
    ''' </summary>
    Private Sub frmTransactionAccount_Resize(sender As Object, e As EventArgs) Handles Me.Resize
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "Shared.Transaction Account Ledger", New Object() {sender, e}, False)
        Dim st As Stopwatch = Stopwatch.StartNew
        Try
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            st.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), st.ElapsedMilliseconds, "Shared.Transaction Account Ledger")
        End Try
    End Sub

    ''' <summary>
    ''' The body is empty, like Resize. Only timing is logged when a resize ends.
    ''' </summary>
    Private Sub frmTransactionAccount_ResizeEnd(sender As Object, e As EventArgs) Handles Me.ResizeEnd
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "Shared.Transaction Account Ledger", New Object() {sender, e}, False)
        Dim st As Stopwatch = Stopwatch.StartNew
        Try

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            st.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), st.ElapsedMilliseconds, "Shared.Transaction Account Ledger")
        End Try
    End Sub

    Private Sub frmTransactionAccount_Shown(sender As Object, e As EventArgs) Handles MyBase.Shown
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "Shared.Transaction Account Ledger", New Object() {sender, e}, False)
        Dim st As Stopwatch = Stopwatch.StartNew
        Try
            ' With no pending transaction, the form restores mRowToSelect (-1 means none). The
            ' restore happens only when data is loaded and that row is visible, and any error is
            ' swallowed so a stale index cannot stop the form showing.
            If bSelectTransaction = False Then
                If mRowToSelect > -1 Then
                    Try
                        If SourceDT IsNot Nothing _
                        AndAlso SourceDT.Rows.Count > 0 _
                        AndAlso RowVisibility(mRowToSelect) Then
                            gvmain.SelectRow(mRowToSelect)
                            gvmain.FocusedRowHandle = mRowToSelect
                            gvmain.MakeRowVisible(mRowToSelect)
                        End If
                    Catch ex As Exception

                    End Try
                End If
            Else
                ' Selects the requested transaction once, then clears both the ID and the flag so
                ' later calls do not select it again.
                SelectTransaction(iTransactionID)
                iTransactionID = 0
                bSelectTransaction = False
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            st.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), st.ElapsedMilliseconds, "Shared.Transaction Account Ledger")
        End Try
    End Sub

    Private Sub frmTransactionAccount_SizeChanged(sender As Object, e As EventArgs) Handles Me.SizeChanged
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "Shared.Transaction Account Ledger", New Object() {sender, e}, False)
        Dim st As Stopwatch = Stopwatch.StartNew
        Try
            ' Settings are saved on every size change except while mbFormLoading is True.
            If Not mbFormLoading Then Call SaveSettings()
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            st.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), st.ElapsedMilliseconds, "Shared.Transaction Account Ledger")
        End Try
    End Sub

    ''' <summary>
    ''' Paints both side panels: a bracket linking the selected row to its reversal partner, and, on
    ''' pnlRight only, an asterisk beside each delinquent row. The inner Try swallows every drawing
    ''' error, so a paint failure never reaches the outer Fault logging.
    ''' </summary>
    Private Sub pnlLeft_Paint(sender As Object, e As PaintEventArgs) Handles pnlLeft.Paint, pnlRight.Paint
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "Shared.Transaction Account Ledger", New Object() {sender, e}, False)
        Dim st As Stopwatch = Stopwatch.StartNew
        Try
            Try
                If gvmain.SelectedRowsCount > 0 Then
                    Dim artSource As ARTransaction = ARTCollection(gvmain.GetSelectedRows(0))
                    Dim artTarget As ARTransaction = Nothing
                    Dim iSelectedRowIndex As Integer = gvmain.GetSelectedRows(0)
                    Dim hasIndicator As Boolean = False
                    Dim iTargetIndex As Integer
                    ' The pen is rebuilt on each paint from the grid's current ForeColor. The
                    ' previous pen is disposed first, so only one is held at a time.
                    If mIndicatorLineColor IsNot Nothing Then mIndicatorLineColor.Dispose()
                    mIndicatorLineColor = New Pen(dgMain.ForeColor, 2)

                    ' On pnlLeft the vertical line sits at x=5 with ticks out to x=12. On pnlRight
                    ' it sits at x=7 with ticks back to x=0, so both brackets point toward the
                    ' grid.
                    Dim iLeftOffset As Integer = 5
                    Dim iRightOffset As Integer = 12
                    If sender Is pnlRight Then
                        iLeftOffset = 7
                        iRightOffset = 0
                    End If

                    ' Partner lookup depends on the selected row. A reversal points to the row
                    ' whose ID equals its ReversalID. A reversed row is matched by another row
                    ' whose ReversalID is its ID. A partial credit reversal points to
                    ' PartialReversalID. Only the first match is used.
                    If artSource.ReversalID > 0 Then
                        For Each art As ARTransaction In ARTCollection
                            If art.ID = artSource.ReversalID Then
                                artTarget = art
                                iTargetIndex = ARTCollection.IndexOf(art)
                                hasIndicator = True
                                Exit For
                            End If
                        Next
                    ElseIf artSource.Reversed Then
                        For Each art As ARTransaction In ARTCollection
                            If art.ReversalID = artSource.ID Then
                                artTarget = art
                                iTargetIndex = ARTCollection.IndexOf(art)
                                hasIndicator = True
                                Exit For
                            End If
                        Next
                    ElseIf artSource.PartialCreditReversal Then
                        For Each art As ARTransaction In ARTCollection
                            If art.ID = artSource.PartialReversalID Then
                                artTarget = art
                                iTargetIndex = ARTCollection.IndexOf(art)
                                hasIndicator = True
                                Exit For
                            End If
                        Next
                    End If

                    ' Counts hidden rows above the source and above the target, so the offsets use
                    ' each row's position among visible rows only.
                    Dim DeadVisibleRowsBeforeSource As Integer = 0
                    Dim DeadVisibleRowsBeforeTarget As Integer = 0
                    For i = 0 To Math.Max(ARTCollection.IndexOf(artSource), ARTCollection.IndexOf(artTarget))
                        If Not RowVisibility(i) Then
                            'Row is not visible.
                            If i < ARTCollection.IndexOf(artSource) Then
                                DeadVisibleRowsBeforeSource += 1
                            End If
                            If i < ARTCollection.IndexOf(artTarget) Then
                                DeadVisibleRowsBeforeTarget += 1
                            End If
                        End If
                    Next

                    If hasIndicator And artSource IsNot Nothing And artTarget IsNot Nothing Then
                        ' Each offset is (index + 1) rows of RowHeight + 1 pixels, less the hidden
                        ' rows above. Example: RowHeight 20, index 3, one hidden row above gives 4
                        ' * 21 - 21 = 63. With TopRowIndex 1, the centre is 63 + 10.5 - 21 = 52.5,
                        ' stored as 52.
                        Dim offsetSource As Integer = (ARTCollection.IndexOf(artSource) + 1) * (gvmain.RowHeight + 1) - (DeadVisibleRowsBeforeSource * (gvmain.RowHeight + 1))
                        Dim offsetTarget As Integer = (ARTCollection.IndexOf(artTarget) + 1) * (gvmain.RowHeight + 1) - (DeadVisibleRowsBeforeTarget * (gvmain.RowHeight + 1))
                        Dim ActualoffsetSource As Integer = offsetSource + 0 + ((gvmain.RowHeight + 1) / 2) - (gvmain.TopRowIndex * (gvmain.RowHeight + 1))
                        Dim ActualoffsetTarget As Integer = offsetTarget + 0 + ((gvmain.RowHeight + 1) / 2) - (gvmain.TopRowIndex * (gvmain.RowHeight + 1))


                        ' The drawing case is chosen from the offsets before the scroll
                        ' adjustment. When both are positive, the bracket joins the two row
                        ' centres, with a tick at each end.
                        If offsetSource > 0 And offsetTarget > 0 Then
                            e.Graphics.DrawLine(mIndicatorLineColor, iLeftOffset, ActualoffsetSource, iLeftOffset, ActualoffsetTarget)
                            e.Graphics.DrawLine(mIndicatorLineColor, iLeftOffset, ActualoffsetSource, iRightOffset, ActualoffsetSource)
                            e.Graphics.DrawLine(mIndicatorLineColor, iLeftOffset, ActualoffsetTarget, iRightOffset, ActualoffsetTarget)
                        ElseIf offsetSource = 0 And offsetTarget = 0 Then
                            ' When both offsets are 0, a full-height line with chevrons at top and
                            ' bottom is drawn. Heights come from pnlLeft for both panels.
                            e.Graphics.DrawLine(mIndicatorLineColor, iLeftOffset, 0, iLeftOffset, pnlLeft.Height)
                            e.Graphics.DrawLine(mIndicatorLineColor, 4, 0, 0, 4)
                            e.Graphics.DrawLine(mIndicatorLineColor, iLeftOffset, 0, 9, 4)
                            e.Graphics.DrawLine(mIndicatorLineColor, 4, pnlLeft.Height - 3, 0, pnlLeft.Height - 7)
                            e.Graphics.DrawLine(mIndicatorLineColor, iLeftOffset, pnlLeft.Height - 3, 9, pnlLeft.Height - 7)
                        ElseIf offsetTarget = 0 And iSelectedRowIndex > iTargetIndex Then
                            'We are searching up this time.
                            e.Graphics.DrawLine(mIndicatorLineColor, iLeftOffset, ActualoffsetSource, iLeftOffset, 0)
                            ' Only the target offset is 0 and the selected row is below it, so the
                            ' line runs from the source to the top edge and ends in a chevron.
                            e.Graphics.DrawLine(mIndicatorLineColor, iLeftOffset, ActualoffsetSource, iRightOffset, ActualoffsetSource)
                            e.Graphics.DrawLine(mIndicatorLineColor, 4, 0, 0, 4)
                            e.Graphics.DrawLine(mIndicatorLineColor, iLeftOffset, 0, 9, 4)
                        ElseIf offsetTarget = 0 And iSelectedRowIndex < iTargetIndex Then
                            'We are searching down this time.
                            e.Graphics.DrawLine(mIndicatorLineColor, iLeftOffset, ActualoffsetSource, iLeftOffset, pnlLeft.Height - 3)
                            ' Only the target offset is 0 and the selected row is above it, so the
                            ' line runs from the source down to the bottom edge, 3 pixels in, with
                            ' a chevron.
                            e.Graphics.DrawLine(mIndicatorLineColor, iLeftOffset, ActualoffsetSource, iRightOffset, ActualoffsetSource)
                            e.Graphics.DrawLine(mIndicatorLineColor, 4, pnlLeft.Height - 3, 0, pnlLeft.Height - 7)
                            e.Graphics.DrawLine(mIndicatorLineColor, iLeftOffset, pnlLeft.Height - 3, 9, pnlLeft.Height - 7)
                        ElseIf offsetSource = 0 And iSelectedRowIndex > iTargetIndex Then
                            'We are searching up this time.
                            e.Graphics.DrawLine(mIndicatorLineColor, iLeftOffset, ActualoffsetTarget, iLeftOffset, pnlLeft.Height - 3)
                            ' Only the source offset is 0 and the selected row index is greater
                            ' than the target's. The line runs from the target down to the bottom
                            ' edge.
                            e.Graphics.DrawLine(mIndicatorLineColor, iLeftOffset, ActualoffsetTarget, iRightOffset, ActualoffsetTarget)
                            e.Graphics.DrawLine(mIndicatorLineColor, 4, pnlLeft.Height - 3, 0, pnlLeft.Height - 7)
                            e.Graphics.DrawLine(mIndicatorLineColor, iLeftOffset, pnlLeft.Height - 3, 9, pnlLeft.Height - 7)
                        ElseIf offsetSource = 0 And iSelectedRowIndex < iTargetIndex Then
                            'We are searching down this time.
                            e.Graphics.DrawLine(mIndicatorLineColor, iLeftOffset, ActualoffsetTarget, iLeftOffset, 0)
                            ' Only the source offset is 0 and the selected row index is less than
                            ' the target's. The line runs from the target up to the top edge.
                            e.Graphics.DrawLine(mIndicatorLineColor, iLeftOffset, ActualoffsetTarget, iRightOffset, ActualoffsetTarget)
                            e.Graphics.DrawLine(mIndicatorLineColor, 4, 0, 0, 4)
                            e.Graphics.DrawLine(mIndicatorLineColor, iLeftOffset, 0, 9, 4)
                        End If

                    End If
                End If

                ' Delinquency asterisks are drawn only on pnlRight, and only when SourceDT has
                ' rows.
                If sender Is pnlRight Then
                    If SourceDT IsNot Nothing Then
                        If SourceDT.Rows.Count > 0 Then
                            Dim iHiddenBefore As Integer = 0
                            For iArt As Integer = 0 To ARTCollection.Count - 1
                                Dim art As ARTransaction = CType(ARTCollection(iArt), ARTransaction)
                                If art.Delinquent Then
                                    Dim iOffset As Integer
                                    ' Same row arithmetic as the reversal line, with hidden rows
                                    ' above subtracted. Example: RowHeight 20, index 2, no hidden
                                    ' rows, TopRowIndex 1: 3 * 21 + 10.5 - 21 = 52.5, stored as 52.
                                    iOffset = (iArt + 1 - iHiddenBefore) * (gvmain.RowHeight + 1)
                                    iOffset = iOffset + ((gvmain.RowHeight + 1) / 2) - (gvmain.TopRowIndex * (gvmain.RowHeight + 1))
                                    e.Graphics.DrawString("*", lblAsterisk.Font, System.Drawing.Brushes.DarkRed, 1, iOffset)
                                End If
                                ' A hidden row is counted only after its own asterisk is drawn, so
                                ' it shifts only the rows after it. A hidden delinquent row still
                                ' gets its own asterisk.
                                If Not RowVisibility(iArt) Then iHiddenBefore += 1
                            Next
                        End If
                    End If
                End If
            Catch ex As Exception

            End Try

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            st.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), st.ElapsedMilliseconds, "Shared.Transaction Account Ledger")
        End Try
    End Sub

End Class
