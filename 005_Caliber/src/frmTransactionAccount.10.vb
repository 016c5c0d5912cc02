' Handles the mouse, keyboard, paint and context-menu events of the transaction ledger grid and
' the account list, and opens the entry dialog to add or edit ledger transactions. A double-click
' or Enter on the ledger goes to the view-details action. Left clicks and right clicks manage the
' grid selection, which the context menu's Opening handler then reads to decide which items are
' enabled or shown. Choosing an account in the account list sets mCurUnitTransactionAccount and
' reloads its ledger. A saved add or edit adjusts the selected account's amount cell and then
' reloads. Every handler logs its entry, any fault before rethrowing it, and its elapsed time
' under the same performance category.
Imports Telmevia.AP.BLL
Imports Common_Objects
Imports DevExpress.XtraGrid

Partial Public Class frmTransactionAccount
    Inherits DevExpress.XtraEditors.XtraForm
    Implements ITransactionAccountView

    ''' <summary>
    ''' Wired to the view's DoubleClick, not to a cell event, so a double-click anywhere on the view
    ''' opens the details of the current selection. The sender is passed on, together with a fresh
    ''' EventArgs.
    ''' </summary>
    Private Sub dgMain_CellDoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles gvmain.DoubleClick
        ' Each handler in this class follows the same pattern. Enter records the call and its
        ' arguments, Fault records an exception before Throw rethrows it with its stack intact,
        ' and the Finally block logs the elapsed milliseconds whether or not the body failed.
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodInfo.GetCurrentMethod(), "Shared.Transaction Account Ledger", New Object() {sender, e}, False)
        Const PerfCounter As String = "Shared.Transaction Account Ledger"
        Dim ElapsedStopwatch As Stopwatch = Stopwatch.StartNew
        Try
            ' Calling this handler from the KeyDown handler below nests a second timed log entry
            ' inside the first.
            ViewDetailsToolStripMenuItem_Click(sender, New System.EventArgs)
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodInfo.GetCurrentMethod(), ex)
            Throw
        Finally
            ' Log the runtime
            ElapsedStopwatch.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodInfo.GetCurrentMethod(), ElapsedStopwatch.ElapsedMilliseconds, PerfCounter)
        End Try
    End Sub

    ''' <summary>
    ''' Makes Enter on the ledger act like a double-click, as long as at least one row is selected.
    ''' </summary>
    Private Sub dgMain_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles dgMain.KeyDown
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodInfo.GetCurrentMethod(), "Shared.Transaction Account Ledger", New Object() {sender, e}, False)
        Const PerfCounter As String = "Shared.Transaction Account Ledger"
        Dim ElapsedStopwatch As Stopwatch = Stopwatch.StartNew
        Try
            ' KeyData includes modifier keys, so Shift+Enter or Ctrl+Enter do not match and are
            ' left to the grid.
            If e.KeyData = Keys.Enter And Me.gvmain.SelectedRowsCount > 0 Then
                ' Marking the key handled stops the control's own Enter processing from running as
                ' well.
                e.Handled = True
                dgMain_CellDoubleClick(sender, New System.EventArgs)
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodInfo.GetCurrentMethod(), ex)
            Throw
        Finally
            ' Log the runtime
            ElapsedStopwatch.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodInfo.GetCurrentMethod(), ElapsedStopwatch.ElapsedMilliseconds, PerfCounter)
        End Try
    End Sub

    ''' <summary>
    ''' Runs after a completed click, so it applies to both buttons.
    ''' </summary>
    Private Sub dgMain_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles dgMain.MouseClick
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodInfo.GetCurrentMethod(), "Shared.Transaction Account Ledger", New Object() {sender, e}, False)
        Const PerfCounter As String = "Shared.Transaction Account Ledger"
        Dim ElapsedStopwatch As Stopwatch = Stopwatch.StartNew
        Try
            ' The hit test converts the click point into a row handle. A point outside any data
            ' row yields InvalidRowHandle.
            Dim r As Integer = Me.gvmain.CalcHitInfo(New Point(e.X, e.Y)).RowHandle
            ' Only a hit outside any row clears the selection. That leaves the
            ' selection-dependent menu items disabled on the next opening.
            If r = GridControl.InvalidRowHandle Then
                Me.gvmain.ClearSelection()
            End If
            ' Both stored rectangles are invalidated on the form, and Update then repaints them at
            ' once instead of waiting for the next queued paint.
            Me.Invalidate(lRect)
            Me.Invalidate(rRect)
            Me.Update()
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodInfo.GetCurrentMethod(), ex)
            Throw
        Finally
            ' Log the runtime
            ElapsedStopwatch.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodInfo.GetCurrentMethod(), ElapsedStopwatch.ElapsedMilliseconds, PerfCounter)
        End Try
    End Sub


    ''' <summary>
    ''' A right button press on a data row selects that row before the context menu opens, so the
    ''' menu's Opening handler sees the row under the pointer as selected.
    ''' </summary>
    Private Sub dgMain_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles dgMain.MouseDown
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodInfo.GetCurrentMethod(), "Shared.Transaction Account Ledger", New Object() {sender, e}, False)
        Const PerfCounter As String = "Shared.Transaction Account Ledger"
        Dim ElapsedStopwatch As Stopwatch = Stopwatch.StartNew
        Try
            Dim r As Integer = Me.gvmain.CalcHitInfo(New Point(e.X, e.Y)).RowHandle
            ' r >= 0 excludes negative handles, such as the invalid handle returned for empty
            ' space.
            If e.Button = Windows.Forms.MouseButtons.Right And r >= 0 Then
                Me.gvmain.SelectRow(r)
            End If
            ' Repaints the same two regions as the click handler, so they reflect the new
            ' selection immediately.
            Me.Invalidate(lRect)
            Me.Invalidate(rRect)
            Me.Update()
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodInfo.GetCurrentMethod(), ex)
            Throw
        Finally
            ' Log the runtime
            ElapsedStopwatch.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodInfo.GetCurrentMethod(), ElapsedStopwatch.ElapsedMilliseconds, PerfCounter)
        End Try
    End Sub

    ''' <summary>
    ''' Draws a centred placeholder message on the ledger whenever it has no rows to show.
    ''' </summary>
    Private Sub dgMain_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles dgMain.Paint
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodInfo.GetCurrentMethod(), "Shared.Transaction Account Ledger", New Object() {sender, e}, False)
        Const PerfCounter As String = "Shared.Transaction Account Ledger"
        Dim ElapsedStopwatch As Stopwatch = Stopwatch.StartNew
        Try
            ' A missing table and an empty table are treated alike.
            Dim NoData As Boolean = False
            If SourceDT Is Nothing Then
                NoData = True
            ElseIf SourceDT.Rows.Count = 0 Then
                NoData = True
            End If
            If NoData Then
                Dim sData As String = "No Transactions Present"
                ' The reloading flag only changes the wording. The message is shown whenever there
                ' are no rows.
                If bIsReloading Then sData = "Reloading Transactions... please wait."

                Using fnt As New Font("Tahoma", 10.75, FontStyle.Regular), br As New SolidBrush(dgMain.ForeColor)
                    ' The layout width of dgMain.Width - 6 makes long text wrap within the
                    ' control, and the returned size covers all wrapped lines.
                    Dim SizeF As SizeF = e.Graphics.MeasureString(sData, fnt, dgMain.Width - 6)
                    ' Centring halves the leftover space. For example, a 400 by 300 client area
                    ' with a 200 by 20 message draws at (100, 140). The Using block disposes the
                    ' font and brush after drawing.
                    e.Graphics.DrawString(sData, fnt, br, (dgMain.ClientRectangle.Width - SizeF.Width) / 2, (dgMain.ClientRectangle.Height - SizeF.Height) / 2)
                End Using
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodInfo.GetCurrentMethod(), ex)
            Throw
        Finally
            ' Log the runtime
            ElapsedStopwatch.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodInfo.GetCurrentMethod(), ElapsedStopwatch.ElapsedMilliseconds, PerfCounter)
        End Try
    End Sub


    ''' <summary>
    ''' Keeps the ledger in step with the account chosen in the account list.
    ''' </summary>
    Private Sub dgTAccts_SelectionChanged(ByVal sender As Object, ByVal e As EventArgs) Handles dgTAccts.SelectionChanged
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodInfo.GetCurrentMethod(), "Shared.Transaction Account Ledger", New Object() {sender, e}, False)
        Const PerfCounter As String = "Shared.Transaction Account Ledger"
        Dim ElapsedStopwatch As Stopwatch = Stopwatch.StartNew
        Try
            ' Selection changes raised while bIsLoading is set are ignored, so filling the list
            ' does not trigger a ledger load for each row.
            If Not bIsLoading Then
                If dgTAccts.SelectedRows.Count > 0 And Not bIsLoading Then
                    ' The selected row's Tag carries the transaction account object.
                    mCurUnitTransactionAccount = dgTAccts.SelectedRows.Item(0).Tag
                    ' When the enhancements flag is off, every selection change reloads. When it
                    ' is on, reselecting the account whose TAcctID matches mLastLoadedTAcctID
                    ' skips the reload.
                    If Not Common_Objects.Globals.gCaliberAccountDashboardEnhancements OrElse
                        mCurUnitTransactionAccount.TAcctID <> mLastLoadedTAcctID Then
                        ReloadThisTransactionAccount()
                    End If
                End If
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodInfo.GetCurrentMethod(), ex)
            Throw
        Finally
            ElapsedStopwatch.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodInfo.GetCurrentMethod(), ElapsedStopwatch.ElapsedMilliseconds, PerfCounter)
        End Try
    End Sub

    ''' <summary>
    ''' The menu is reset on every opening and then narrowed according to the first selected ledger
    ''' transaction.
    ''' </summary>
    Private Sub ContextMenuStrip1_Opening(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles ContextMenuStrip1.Opening
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodInfo.GetCurrentMethod(), "Shared.Transaction Account Ledger", New Object() {sender, e}, False)
        Const PerfCounter As String = "Shared.Transaction Account Ledger"
        Dim ElapsedStopwatch As Stopwatch = Stopwatch.StartNew
        Try
            Dim sArt As ARTransaction

            ' Always set these variables.
            AddNewEntryToolStripMenuItem.Enabled = True
            RequestNewEntryToolStripMenuItem.Enabled = True
            RefundToolStripMenuItem.Enabled = True
            RequestRefundToolStripMenuItem.Enabled = True
            mniPrintConfirmation.Enabled = False
            mniTransferTransaction.Enabled = False

            ' The bank document items and the return wizard item start hidden and are shown again
            ' only for a qualifying selection.
            ViewCheckToolStripMenuItem.Visible = False
            ViewCouponToolStripMenuItem.Visible = False

            ReturnedItemWizardToolStripMenuItem.Visible = False
            sepReturnedItem.Visible = False

            ' Without a selection, these items stay disabled and the transaction-specific checks
            ' below are skipped.
            ViewDetailsToolStripMenuItem.Enabled = Me.gvmain.SelectedRowsCount > 0
            EditEntryToolStripMenuItem.Enabled = Me.gvmain.SelectedRowsCount > 0
            RequestCorrectionToolStripMenuItem.Enabled = Me.gvmain.SelectedRowsCount > 0
            ReverseEntryToolStripMenuItem.Enabled = Me.gvmain.SelectedRowsCount > 0
            RequestReversalToolStripMenuItem.Enabled = Me.gvmain.SelectedRowsCount > 0
            mniPartialCreditReversal.Enabled = Me.gvmain.SelectedRowsCount > 0
            If Me.gvmain.SelectedRowsCount > 0 Then
                ' The first selected row handle is used as the index into ARTCollection to get the
                ' transaction.
                sArt = CType(ARTCollection(Me.gvmain.GetSelectedRows(0)), ARTransaction)
                ' Each document item is shown only when a bank document of that type exists for
                ' the transaction's ID.
                ViewCheckToolStripMenuItem.Visible = IsBankDocumentAvailable(sArt.ID, AlmeVo.Enums.LockboxDocumentTypes.Check)
                ViewCouponToolStripMenuItem.Visible = IsBankDocumentAvailable(sArt.ID, AlmeVo.Enums.LockboxDocumentTypes.Remittance)
                ' The wizard needs a Return posting code on an entry that is neither reversed nor
                ' linked to a reversal, plus one of the two role permissions. AndAlso defers the
                ' role checks until the transaction tests pass.
                If sArt.PostingCode.Type = AlmeVo.Enums.PostingCodeTypes.Return And Not sArt.Reversed _
                    And sArt.ReversalID = 0 AndAlso (SharedObjects.Globals.gUsr.CheckRoleProperty("Allow Return Item Wizard", True) Or SharedObjects.Globals.gUsr.CheckRoleProperty("Manage AR Transactions")) Then
                    ReturnedItemWizardToolStripMenuItem.Visible = True
                    sepReturnedItem.Visible = True
                End If

                'Makes sure an account is actually selected, before enabling "Print Confirmation" menu item.
                If Not mCurUnitAccount Is Nothing Then mniPrintConfirmation.Enabled = True
                ' Transfer is only ever enabled here, for Return entries, and Return entries
                ' cannot be partially credit-reversed.
                If sArt.PostingCode.Type = AlmeVo.Enums.PostingCodeTypes.Return Then
                    mniPartialCreditReversal.Enabled = False
                    mniTransferTransaction.Enabled = True
                Else
                    mniPartialCreditReversal.Enabled = True
                End If
                ' The later blocks override this one. For example, a Return entry that is already
                ' Reversed has transfer enabled above and then disabled here.
                If sArt.Reversed Then
                    ReverseEntryToolStripMenuItem.Enabled = False
                    RequestReversalToolStripMenuItem.Enabled = False
                    EditEntryToolStripMenuItem.Enabled = False
                    RequestCorrectionToolStripMenuItem.Enabled = False
                    mniPartialCreditReversal.Enabled = False
                    mniTransferTransaction.Enabled = False
                End If
                ' A nonzero ReversalID locks the same set of correcting actions as a reversed
                ' entry.
                If sArt.ReversalID > 0 Then
                    ReverseEntryToolStripMenuItem.Enabled = False
                    RequestReversalToolStripMenuItem.Enabled = False
                    EditEntryToolStripMenuItem.Enabled = False
                    RequestCorrectionToolStripMenuItem.Enabled = False
                    mniPartialCreditReversal.Enabled = False
                    mniTransferTransaction.Enabled = False
                End If
                ' Refund entries get the same lock.
                If sArt.Refund Then
                    ReverseEntryToolStripMenuItem.Enabled = False
                    RequestReversalToolStripMenuItem.Enabled = False
                    EditEntryToolStripMenuItem.Enabled = False
                    RequestCorrectionToolStripMenuItem.Enabled = False
                    mniPartialCreditReversal.Enabled = False
                    mniTransferTransaction.Enabled = False
                End If
                ' A partial credit reversal can still be reversed, or have a correction requested,
                ' but it cannot be edited or transferred.
                If sArt.PartialCreditReversal Then
                    EditEntryToolStripMenuItem.Enabled = False
                    mniTransferTransaction.Enabled = False
                End If

            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodInfo.GetCurrentMethod(), ex)
            Throw
        Finally
            ElapsedStopwatch.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodInfo.GetCurrentMethod(), ElapsedStopwatch.ElapsedMilliseconds, PerfCounter)
        End Try
    End Sub

    ''' <summary>
    ''' Opens the entry dialog for a new transaction on the current account and transaction account.
    ''' </summary>
    Private Sub AddNewEntryToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles AddNewEntryToolStripMenuItem.Click
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodInfo.GetCurrentMethod(), "Shared.Transaction Account Ledger", New Object() {sender, e}, False)
        Const PerfCounter As String = "Shared.Transaction Account Ledger"
        Dim ElapsedStopwatch As Stopwatch = Stopwatch.StartNew
        Try
            Dim sfrm As New frmAREntry(mCurUnitAccount, mCurUnitTransactionAccount)
            ' Passing Nothing loads the dialog with no existing transaction, whereas the edit
            ' handler passes the selected one.
            sfrm.LoadForm(Nothing)
            If sfrm.ShowDialog() = Windows.Forms.DialogResult.OK Then
                If dgTAccts.Visible Then
                    ' When the account list is visible, a row must be selected there. Its column 2
                    ' value is increased by the dialog's new amount, so 150 plus 25 shows 175. The
                    ' ledger is reloaded in both branches.
                    dgTAccts.SetCellValue(dgTAccts.SelectedRows(0), 2, dgTAccts.GetCellValue(dgTAccts.SelectedRows(0), 2) + sfrm.NewTransactionAmountValue)
                    ReloadThisTransactionAccount()
                Else
                    ReloadThisTransactionAccount()
                End If
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodInfo.GetCurrentMethod(), ex)
            Throw
        Finally
            ElapsedStopwatch.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodInfo.GetCurrentMethod(), ElapsedStopwatch.ElapsedMilliseconds, PerfCounter)
        End Try
    End Sub

    ''' <summary>
    ''' Edits the first selected ledger transaction in the same dialog type. The dialog is held in
    ''' the fEdit field rather than a local variable.
    ''' </summary>
    Private Sub EditEntryToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles EditEntryToolStripMenuItem.Click
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodInfo.GetCurrentMethod(), "Shared.Transaction Account Ledger", New Object() {sender, e}, False)
        Const PerfCounter As String = "Shared.Transaction Account Ledger"
        Dim ElapsedStopwatch As Stopwatch = Stopwatch.StartNew
        Try
            If Me.gvmain.SelectedRowsCount > 0 Then
                ' Nothing happens when no ledger row is selected.
                fEdit = New frmAREntry(mCurUnitAccount, mCurUnitTransactionAccount)
                Dim sT As ARTransaction = CType(ARTCollection(Me.gvmain.GetSelectedRows(0)), ARTransaction)
                fEdit.LoadForm(sT)
                ' After OK, the selected account cell is updated and the list reloaded in the same
                ' way as for a new entry, then the response alert is sent if a request was open.
                If fEdit.ShowDialog = Windows.Forms.DialogResult.OK Then
                    ' The count goes up only when the dialog closes with OK.
                    sT.RequestCount += 1
                    If dgTAccts.Visible Then
                        dgTAccts.SetCellValue(dgTAccts.SelectedRows(0), 2, dgTAccts.GetCellValue(dgTAccts.SelectedRows(0), 2) + fEdit.NewTransactionAmountValue)
                        ReloadThisTransactionAccount()
                    Else
                        ReloadThisTransactionAccount()
                    End If

                    ' The alert is sent only when the count was already at least 1 before this
                    ' edit. For example, 1 becomes 2 and sends the alert, while 0 becomes 1 and
                    ' does not.
                    If sT.RequestCount > 1 Then
                        SendResponseAlert(sT.ID, AlmeVo.Enums.AccountingRequestTypes.AREntryChange)
                    End If
                Else
                    ' If the dialog is closed without OK but its applications changed, the cell
                    ' and ledger are still refreshed. RequestCount is left unchanged and no alert
                    ' is sent.
                    If fEdit.ApplicationsChanged Then
                        If dgTAccts.Visible Then
                            dgTAccts.SetCellValue(dgTAccts.SelectedRows(0), 2, dgTAccts.GetCellValue(dgTAccts.SelectedRows(0), 2) + fEdit.NewTransactionAmountValue)
                            ReloadThisTransactionAccount()
                        Else
                            ReloadThisTransactionAccount()
                        End If
                    End If
                End If
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodInfo.GetCurrentMethod(), ex)
            Throw
        Finally
            ElapsedStopwatch.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodInfo.GetCurrentMethod(), ElapsedStopwatch.ElapsedMilliseconds, PerfCounter)
        End Try
    End Sub


End Class
