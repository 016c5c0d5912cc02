' Handles the ledger grid, the account list and the ledger's context menu for a rental unit's
' transaction accounts. Double-click and Enter both lead to the View Details action, and mouse
' handlers keep the grid selection in step with where the user clicked. Choosing an account in
' dgTAccts stores it in mCurUnitTransactionAccount and reloads the ledger. The ledger's selected
' row indexes ARTCollection, which decides which menu actions are offered and which transaction is
' edited. The handlers share form state: SourceDT, bIsLoading, bIsReloading, mCurUnitAccount,
' mCurUnitTransactionAccount and fEdit.
Option Compare Binary
Option Explicit On

Imports System.ComponentModel
Imports System.Reflection
Imports APVBCheckPrinting
Imports Caliber.Base.Interfaces
Imports Common_Objects
Imports CommonClasses
Imports ControlsLib
Imports DataCore
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraGrid.Views.Grid
Imports AlmeVo.Enums
Imports Newtonsoft.Json
Imports Reports
Imports SharedObjects

Partial Public Class frmRentalUnitTransactionAccount
    Inherits DevExpress.XtraEditors.XtraForm

#Region "Variables"

#End Region

#Region "Labels"

    ''' <summary>
    ''' Double-clicking anywhere on the grid view runs the same action as the View Details menu
    ''' item, with a fresh EventArgs, so that handler gets no click position.
    ''' </summary>
    Private Sub dgMain_CellDoubleClick(sender As Object, e As EventArgs) Handles gvmain.DoubleClick
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod, "Shared.Transaction Account Ledger", New Object() {sender, e}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew

        ' Every handler here follows the same pattern: it logs Enter first, logs a Fault and
        ' rethrows the exception unchanged, and logs the elapsed milliseconds in Finally whether
        ' the work succeeded or not.
        Try
            ViewDetailsToolStripMenuItem_Click(sender, New EventArgs())
            Return
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod, sw.ElapsedMilliseconds, "Shared.Transaction Account Ledger")
        End Try
    End Sub

    Private Sub dgMain_KeyDown(sender As Object, e As KeyEventArgs) Handles dgMain.KeyDown
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod, "Shared.Transaction Account Ledger", New Object() {sender, e}, False)
        ''' <summary>
        ''' Handles dgMain.KeyDown
        ''' </summary>
        ''' <param name="sender">The sender.</param>
        ''' <param name="e">The <see cref="KeyEventArgs"/> instance containing the event data.</param>
        Dim sw As Stopwatch = Stopwatch.StartNew

        Try
            ' KeyData includes modifier flags, so only a plain Enter matches, not Shift+Enter or
            ' Ctrl+Enter, and only while at least one row is selected.
            If e.KeyData = Keys.Enter And gvmain.SelectedRowsCount > 0 Then
                ' Marking the key as handled keeps the grid from also acting on Enter.
                e.Handled = True
                ' Enter goes through the double-click handler so that keyboard and mouse take one
                ' code path.
                dgMain_CellDoubleClick(sender, New EventArgs)
            End If
            Return
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod, sw.ElapsedMilliseconds, "Shared.Transaction Account Ledger")
        End Try
    End Sub

    Private Sub dgMain_MouseClick(sender As Object, e As MouseEventArgs) Handles dgMain.MouseClick
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod, "Shared.Transaction Account Ledger", New Object() {sender, e}, False)
        ''' <summary>
        ''' Handles dgMain.MouseClick
        ''' </summary>
        ''' <param name="sender">The sender.</param>
        ''' <param name="e">The <see cref="MouseEventArgs"/> instance containing the event data.</param>
        Dim sw As Stopwatch = Stopwatch.StartNew

        Try
            ' A click outside any row clears the selection, so the context menu
            ' then opens with selection-dependent items disabled.
            If gvmain.CalcHitInfo(New Point(e.X, e.Y)).RowHandle = DevExpress.XtraGrid.GridControl.InvalidRowHandle Then
                gvmain.ClearSelection()
            End If
            ' lRect and rRect are invalidated after any selection change, and Update repaints them
            ' at once instead of waiting for the next paint cycle.
            Invalidate(lRect)
            Invalidate(rRect)
            Update()
            Return
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod, sw.ElapsedMilliseconds, "Shared.Transaction Account Ledger")
        End Try
    End Sub

    Private Sub dgMain_MouseDown(sender As Object, e As MouseEventArgs) Handles dgMain.MouseDown
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod, "Shared.Transaction Account Ledger", New Object() {sender, e}, False)
        ''' <summary>
        ''' Handles dgMain.MouseDown
        ''' </summary>
        ''' <param name="sender">The sender.</param>
        ''' <param name="e">The <see cref="MouseEventArgs"/> instance containing the event data.</param>
        Dim index As Integer
        Dim sw As Stopwatch = Stopwatch.StartNew

        Try
            ' A negative handle means the point is not on a data row, so the check below skips
            ' empty space and non-data rows.
            index = gvmain.CalcHitInfo(New Point(e.X, e.Y)).RowHandle
            ' A right-click selects the row under the pointer, so the context menu, which reads
            ' GetSelectedRows(0), acts on that row.
            If e.Button = MouseButtons.Right And index >= 0 Then
                gvmain.SelectRow(index)
            End If
            Invalidate(lRect)
            Invalidate(rRect)
            Update()
            Return
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod, sw.ElapsedMilliseconds, "Shared.Transaction Account Ledger")
        End Try
    End Sub

    Private Sub dgMain_Paint(sender As Object, e As PaintEventArgs) Handles dgMain.Paint
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod, "Shared.Transaction Account Ledger", New Object() {sender, e}, False)
        Dim EmptyMessage As String
        Dim textSize As SizeF
        Dim NoItems As Boolean
        Dim sw As Stopwatch = Stopwatch.StartNew

        Try
            ' An empty grid is either a missing SourceDT or one with zero rows; the nested If
            ' avoids reading Rows when SourceDT is Nothing.
            NoItems = False
            If SourceDT Is Nothing Then
                NoItems = True
            Else
                If SourceDT.Rows.Count = 0 Then NoItems = True
            End If

            If NoItems Then
                EmptyMessage = "No Transactions Present"
                ' While a reload is in progress, the reloading message replaces the empty-ledger
                ' message.
                If bIsReloading Then EmptyMessage = "Reloading Transactions... please wait."
                Using msgFont As New Font("Tahoma", 10.75F, FontStyle.Regular), msgBrush As New SolidBrush(Color.Blue)
                    ' The text is measured with a width limit of dgMain.Width - 6 so that long
                    ' text wraps, then drawn centred; for example, a 400x200 client area and an
                    ' 180x18 text size give a draw point of (110, 91).
                    textSize = e.Graphics.MeasureString(EmptyMessage, msgFont, dgMain.Width - 6)
                    e.Graphics.DrawString(EmptyMessage, msgFont, msgBrush, (dgMain.ClientRectangle.Width - textSize.Width) / 2, (dgMain.ClientRectangle.Height - textSize.Height) / 2)
                End Using
            End If
            Return
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod, sw.ElapsedMilliseconds, "Shared.Transaction Account Ledger")
        End Try
    End Sub

    Private Sub dgTAccts_SelectionChanged(sender As Object, e As EventArgs) Handles dgTAccts.SelectionChanged
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod, "Shared.Transaction Account Ledger", New Object() {sender, e}, False)
        ''' <summary>
        ''' Handles dgTAccts.SelectionChanged
        ''' </summary>
        ''' <param name="sender">The sender.</param>
        ''' <param name="e">The <see cref="EventArgs"/> instance containing the event data.</param>
        Dim sw As Stopwatch = Stopwatch.StartNew

        Try

            ' Selection changes are ignored while bIsLoading is set, so filling the account list
            ' does not trigger reloads; the condition on the next line repeats this check.
            If Not bIsLoading Then
                If dgTAccts.SelectedRows.Count > 0 And Not bIsLoading Then
                    ' The selected row's Tag must hold a TransactionAccount; anything else makes
                    ' DirectCast throw, and the Catch below logs and rethrows that error.
                    mCurUnitTransactionAccount = DirectCast(dgTAccts.SelectedRows(0).Tag, Common_Objects.TransactionAccount)
                    ReloadThisTransactionAccount()
                End If
            End If
            Return
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod, sw.ElapsedMilliseconds, "Shared.Transaction Account Ledger")
        End Try
    End Sub

#End Region

#Region "Context Menus"

    Private Sub ContextMenuStrip1_Opening(sender As Object, e As CancelEventArgs) Handles ContextMenuStrip1.Opening
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod, "Shared.Transaction Account Ledger", New Object() {sender, e}, False)
        Dim aReference As ARTransaction
        Dim sw As Stopwatch = Stopwatch.StartNew

        Try
            ' Menu items keep their state between openings, so each opening first resets them to
            ' the defaults for no selected row.
            AddNewEntryToolStripMenuItem.Enabled = True
            RequestNewEntryToolStripMenuItem.Enabled = True
            RefundToolStripMenuItem.Enabled = True
            RequestRefundToolStripMenuItem.Enabled = True
            mniPrintConfirmation.Enabled = False
            mniTransferTransaction.Enabled = False
            ViewCheckToolStripMenuItem.Visible = False
            ViewCouponToolStripMenuItem.Visible = False
            ReturnedItemWizardToolStripMenuItem.Visible = False
            sepReturnedItem.Visible = False

            ' Items that act on an entry are enabled only when a ledger row is selected; the rules
            ' below may then disable them again.
            ViewDetailsToolStripMenuItem.Enabled = gvmain.SelectedRowsCount > 0
            EditEntryToolStripMenuItem.Enabled = gvmain.SelectedRowsCount > 0
            RequestCorrectionToolStripMenuItem.Enabled = gvmain.SelectedRowsCount > 0
            ReverseEntryToolStripMenuItem.Enabled = gvmain.SelectedRowsCount > 0
            RequestReversalToolStripMenuItem.Enabled = gvmain.SelectedRowsCount > 0
            mniPartialCreditReversal.Enabled = gvmain.SelectedRowsCount > 0

            If gvmain.SelectedRowsCount > 0 Then
                ' The selected row handle is used directly as the index into ARTCollection, so the
                ' grid row order and the collection order must match.
                aReference = DirectCast(ARTCollection.Item(gvmain.GetSelectedRows(0)), ARTransaction)

                ' The check and coupon viewers appear only when the bank has a document of that
                ' type for this transaction ID.
                ViewCheckToolStripMenuItem.Visible = IsBankDocumentAvailable(aReference.ID, LockboxDocumentTypes.Item)
                ViewCouponToolStripMenuItem.Visible = IsBankDocumentAvailable(aReference.ID, LockboxDocumentTypes.Coupon)

                ' The returned-item wizard is offered only for a credit that is neither reversed
                ' nor linked to a reversal, and only to users who have either of the two role
                ' properties.
                If aReference.PostingCode.Type = PostingCodeTypes.Credit And Not aReference.Reversed And aReference.ReversalID = 0 Then
                    If Globals.gUsr.CheckRoleProperty("Allow Return Item Wizard", True) Or Globals.gUsr.CheckRoleProperty("Manage AR Transactions") Then
                        ReturnedItemWizardToolStripMenuItem.Visible = True
                        sepReturnedItem.Visible = True
                    End If
                End If

                If mCurUnitAccount IsNot Nothing Then
                    mniPrintConfirmation.Enabled = True
                End If

                ' Credits can be transferred but not partially reversed, while other posting types
                ' can be partially reversed. The checks that follow only disable items, so they
                ' must stay after this one.
                If aReference.PostingCode.Type = PostingCodeTypes.Credit Then
                    mniPartialCreditReversal.Enabled = False
                    mniTransferTransaction.Enabled = True
                Else
                    mniPartialCreditReversal.Enabled = True
                End If

                ' Entries that are reversed, linked to a reversal or marked as refunds are locked
                ' against change. For example, a credit with ReversalID 57 has transfer enabled
                ' just above, and this block turns it off again.
                If aReference.Reversed Or aReference.ReversalID > 0 Or aReference.Refund Then
                    ReverseEntryToolStripMenuItem.Enabled = False
                    RequestReversalToolStripMenuItem.Enabled = False
                    EditEntryToolStripMenuItem.Enabled = False
                    RequestCorrectionToolStripMenuItem.Enabled = False
                    mniPartialCreditReversal.Enabled = False
                    mniTransferTransaction.Enabled = False
                End If

                ' A partial credit reversal can't be edited or transferred, but its reversal items
                ' keep whatever state the earlier rules gave them.
                If aReference.PartialCreditReversal Then
                    EditEntryToolStripMenuItem.Enabled = False
                    mniTransferTransaction.Enabled = False
                End If
            End If
            Return
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod, sw.ElapsedMilliseconds, "Shared.Transaction Account Ledger")
        End Try
    End Sub

    Private Sub AddNewEntryToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles AddNewEntryToolStripMenuItem.Click
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod, "Shared.Transaction Account Ledger", New Object() {sender, e}, False)
        ''' <summary>
        ''' Handles AddNewEntryToolStripMenuItem.Click
        ''' </summary>
        ''' <param name="sender">The sender.</param>
        ''' <param name="e">The <see cref="EventArgs"/> instance containing the event data.</param>
        Dim fForm As frmAREntry
        Dim sw As Stopwatch = Stopwatch.StartNew

        Try
            ' LoadForm gets Nothing here, where the edit path passes the selected transaction.
            fForm = New frmAREntry(mCurUnitAccount, mCurUnitTransactionAccount)
            fForm.LoadForm(Nothing)

            If fForm.ShowDialog = DialogResult.OK Then
                ' When the account list is shown, column 2 of the selected account row is raised
                ' by the dialog's amount (150 + 25.5 gives 175.5) and the ledger is then reloaded
                ' through the selection handler. This requires a selected row in dgTAccts.
                ' Otherwise the ledger is reloaded directly.
                If dgTAccts.Visible Then
                    dgTAccts.SetCellValue(dgTAccts.SelectedRows(0), 2, dgTAccts.GetCellValue(dgTAccts.SelectedRows(0), 2) + fForm.NewTransactionAmountValue)
                    ' Calling the selection handler directly means the reload is skipped while
                    ' bIsLoading is set.
                    dgTAccts_SelectionChanged(sender, e)
                Else
                    ReloadThisTransactionAccount()
                End If
            End If
            Return
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod, sw.ElapsedMilliseconds, "Shared.Transaction Account Ledger")
        End Try
    End Sub

    Private Sub EditEntryToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles EditEntryToolStripMenuItem.Click
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod, "Shared.Transaction Account Ledger", New Object() {sender, e}, False)
        ''' <summary>
        ''' Handles EditEntryToolStripMenuItem.Click
        ''' </summary>
        ''' <param name="sender">The sender.</param>
        ''' <param name="e">The <see cref="EventArgs"/> instance containing the event data.</param>
        Dim aArt As ARTransaction
        Dim sw As Stopwatch = Stopwatch.StartNew

        Try
            If gvmain.SelectedRowsCount > 0 Then
                ' The dialog is held in the form-level field fEdit rather than in a local
                ' variable.
                fEdit = New frmAREntry(mCurUnitAccount, mCurUnitTransactionAccount)

                aArt = DirectCast(ARTCollection.Item(gvmain.GetSelectedRows(0)), ARTransaction)
                fEdit.LoadForm(aArt)
                If fEdit.ShowDialog = DialogResult.OK Then
                    ' The request count is raised before the alert check, so the check allows
                    ' for the added one.
                    aArt.RequestCount += 1
                    If dgTAccts.Visible Then
                        ' The account total is adjusted and the ledger reloaded in the same way as
                        ' after adding an entry.
                        dgTAccts.SetCellValue(dgTAccts.SelectedRows(0), 2, dgTAccts.GetCellValue(dgTAccts.SelectedRows(0), 2) + fEdit.NewTransactionAmountValue)
                        dgTAccts_SelectionChanged(sender, e)
                    Else
                        ReloadThisTransactionAccount()
                    End If

                    ' An alert is sent only when the count after the increment is above 1: a
                    ' RequestCount of 0 becomes 1 and sends nothing, while 1 becomes 2 and sends a
                    ' Correction alert, after the grid has already been refreshed.
                    If aArt.RequestCount > 1 Then
                        SendResponseAlert(aArt.ID, AccountingRequestTypes.Correction)
                    End If
                End If
            End If
            Return
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod, sw.ElapsedMilliseconds, "Shared.Transaction Account Ledger")
        End Try
    End Sub

#End Region

End Class
