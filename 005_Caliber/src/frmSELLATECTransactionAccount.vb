' Shows the transactions of one transaction account in the gvmain grid and runs its add, reverse,
' void and view actions. Selecting a row in dgTAccts stores its TransactionAccount in
' mCurUnitTransactionAccount and reloads it, and the add, reverse and void actions end in a reload
' so the grid matches the stored data. The actions live on the ContextMenuStrip1 items; the
' toolbar buttons only call PerformClick on those items. Every handler finds the chosen
' transaction by using the first selected grid row handle as an index into ARTCollection. Voids
' are sent by transaction type to VoidPayment or VoidInvoice, which check the closing and posting
' dates before voiding anything.
Imports System.ComponentModel
Imports APClasses
Imports MCBClasses
Imports MCBClasses.MCBTransactions
Imports APApplicationLayer
Imports SharedObjects
Imports AlmeVo
Imports CaliberData
Imports Common_Objects
Imports CommonClasses.Common

Partial Public Class frmMCBTransactionAccount
    Inherits DevExpress.XtraEditors.XtraForm


#Region "Local Variables"

#End Region



#Region "AR Transaction Handling"


    'Form variable to view details

#End Region

#Region "Caliber meets MCB"

#End Region

#Region "Events"

    ''' <summary>
    ''' Draws a centred placeholder over the grid when there is no source table or it has no rows.
    ''' The measure width is the grid width less 6, so long text wraps inside the grid. Example: a
    ''' 400x200 client area and text measured at 180x18 is drawn at (110, 91).
    ''' </summary>
    Private Sub dgMain_Paint(sender As Object, e As PaintEventArgs) Handles dgMain.Paint
        Dim bShowNoTransactionsText As Boolean = False
        If Me.SourceDT Is Nothing Then
            bShowNoTransactionsText = True
        Else
            If Me.SourceDT.Rows.Count = 0 Then bShowNoTransactionsText = True
        End If
        If bShowNoTransactionsText Then
            Dim sNoTransactionsText As String = "No Transactions Present"
            ' bIsReloading switches the placeholder to a wait message while a reload is in
            ' progress.
            If Me.bIsReloading Then sNoTransactionsText = "Reloading Transactions... please wait."
            ' The font and brush are built and disposed on each paint, so no GDI objects are kept
            ' between repaints.
            Using fnt As New Font("Tahoma", 10.75F, FontStyle.Regular), br As New SolidBrush(Me.dgMain.ForeColor)
                Dim s As SizeF = e.Graphics.MeasureString(sNoTransactionsText, fnt, Me.dgMain.Width - 6)
                e.Graphics.DrawString(sNoTransactionsText, fnt, br, (Me.dgMain.ClientRectangle.Width - s.Width) / 2, (Me.dgMain.ClientRectangle.Height - s.Height) / 2)
            End Using
        End If
    End Sub

    ''' <summary>
    ''' Skipped while bIsLoading is set, so filling the account grid does not start a reload for
    ''' each row. The selected row's Tag must hold a TransactionAccount, or the CType fails.
    ''' </summary>
    Private Sub dgTAccts_SelectionChanged(sender As Object, e As System.EventArgs) Handles dgTAccts.SelectionChanged
        If Not Me.bIsLoading AndAlso Me.dgTAccts.SelectedRows.Count > 0 And Not Me.bIsLoading Then
            Me.mCurUnitTransactionAccount = CType(Me.dgTAccts.SelectedRows(0).Tag, TransactionAccount)
            Me.ReloadThisTransactionAccount()
        End If
    End Sub

    ''' <summary>
    ''' Enabled states are reset on each opening and then narrowed for the selected row, because
    ''' menu item state carries over from the last opening. The void item starts hidden and is shown
    ''' only for non-NonBillable rows.
    ''' </summary>
    Private Sub ContextMenuStrip1_Opening(sender As Object, e As CancelEventArgs) Handles ContextMenuStrip1.Opening
        AddNewEntryToolStripMenuItem.Enabled = True
        ReverseEntryToolStripMenuItem.Enabled = True
        VoidTransactionToolStripMenuItem.Enabled = True
        ViewDetailsToolStripMenuItem.Enabled = gvmain.SelectedRowsCount > 0
        VoidTransactionToolStripMenuItem.Visible = False
        If gvmain.SelectedRowsCount > 0 Then
            ' The grid row handle is used directly as the ARTCollection index, so grid row order
            ' and collection order must line up.
            Dim CurrentTransaction As IMcbTransaction = Me.ARTCollection(gvmain.GetSelectedRows()(0))
            ' Reverse applies only to NonBillable transactions, and it is disabled when the
            ' transaction is already reversed or is a refund.
            ReverseEntryToolStripMenuItem.Visible = CurrentTransaction.TransactionType = AlmeVo.Enums.MCBTransactionType.NonBillable
            If CurrentTransaction.IsReversed Then ReverseEntryToolStripMenuItem.Enabled = False
            If CurrentTransaction.Refund Then ReverseEntryToolStripMenuItem.Enabled = False
            If CurrentTransaction.TransactionType <> AlmeVo.Enums.MCBTransactionType.NonBillable Then
                VoidTransactionToolStripMenuItem.Visible = True
                ' An Invoice-type transaction must be a McbArInvoiceTransaction for this cast to
                ' succeed; voiding is disabled once the invoice is voided.
                If CurrentTransaction.TransactionType = AlmeVo.Enums.MCBTransactionType.Invoice AndAlso CType(CurrentTransaction, McbArInvoiceTransaction).IsInvoiceVoided Then VoidTransactionToolStripMenuItem.Enabled = False
            End If
        End If
    End Sub

    Private Sub AddNewEntryToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles AddNewEntryToolStripMenuItem.Click
        ' The entry dialog gets the MCB client, the local client, the corporate accounting
        ' client's ARBasis and the current account.
        Dim eNew As New Caliber.frmMCBAREntry(mMCBClientID, Me.mClientID, gCore.GetCorporateAccountingClient.ARBasis, Me.mCurUnitTransactionAccount)
        eNew.LoadForm(Nothing)
        If eNew.ShowDialog = Windows.Forms.DialogResult.OK Then
            ' With the account grid visible, the new amount is added to column 1 of the selected
            ' account row, and then the selection handler reloads the account. Example: 250 plus a
            ' new amount of 40 shows 290. The Return stops a second reload.
            If Me.dgTAccts.Visible Then
                ' A row must be selected in dgTAccts, because SelectedRows(0) has no fallback.
                Me.dgTAccts.SetCellValue(dgTAccts.SelectedRows(0), 1, Me.dgTAccts.GetCellValue(dgTAccts.SelectedRows(0), 1) + eNew.NewTransactionAmountValue)
                Me.dgTAccts_SelectionChanged(sender, e)
                Return
            End If
            Me.ReloadThisTransactionAccount()
        End If
    End Sub

    Private Sub ReverseEntryToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ReverseEntryToolStripMenuItem.Click
        If gvmain.SelectedRowsCount > 0 Then
            Dim CurrentTransaction As ARTransaction = ARTCollection(gvmain.GetSelectedRows()(0))
            ' The date-and-reason dialog gets the transaction's posting date twice, together with
            ' its client, amount and description.
            Dim fReverseEntry As New frmSelDateAndReasonValidated(True, CurrentTransaction.PostingDate, CurrentTransaction.ClientID, CurrentTransaction.Amount, CurrentTransaction.Description, CurrentTransaction.PostingDate)
            If fReverseEntry.ShowDialog = System.Windows.Forms.DialogResult.OK Then
                Dim gCheck As New MCBArTransaction(DT, CurrentTransaction.ClientID, gUsr)
                ' The reversal itself, including the posting-days limit, is handled by
                ' MCBArTransaction.
                gCheck.ReverseEntry(CurrentTransaction, fReverseEntry.SelectedDate, gMgmtCoPostingDaysLimit, Me, fReverseEntry.ReversalReason, fReverseEntry.ShowReversal)
                Me.ReloadThisTransactionAccount()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Sends the void by type. Any type other than Payment or Invoice raises
    ''' NotImplementedException, and the Catch shows that message, as it does for any exception from
    ''' VoidPayment. VoidInvoice catches its own errors.
    ''' </summary>
    Private Sub VoidEntryToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles VoidTransactionToolStripMenuItem.Click
        Try
            If gvmain.SelectedRowsCount > 0 Then
                Dim transaction As IMcbTransaction = ARTCollection(gvmain.GetSelectedRows()(0))
                If transaction.TransactionType = AlmeVo.Enums.MCBTransactionType.Payment Then
                    Me.VoidPayment(CType(transaction, McbArPaymentTransaction))
                ElseIf transaction.TransactionType = AlmeVo.Enums.MCBTransactionType.Invoice Then
                    Me.VoidInvoice(CType(transaction, McbArInvoiceTransaction))
                Else
                    Throw New NotImplementedException("The transaction type '" & transaction.TransactionType & "' is not supported for this action.")
                End If
            End If
        Catch ex As Exception
            MsgBox(ex.Message())
        End Try
    End Sub

    ''' <summary>
    ''' Voids an AR payment. The payment is loaded first so its PaymentID is known, and a PaymentID
    ''' of zero or less ends the void without showing the reason dialog. On success the payment is
    ''' voided, its MCB entries are reversed, and it is marked Voided and saved, in that order.
    ''' A failed save stops the method before the reload.
    ''' </summary>
    Private Sub VoidPayment(paymentTransaction As McbArPaymentTransaction)
        Dim sError As String = ""
        ' The default of Today is replaced whenever the reason dialog returns OK.
        Dim dtVoidDate As Date = Today
        Dim sVoidReason As String = ""
        Dim fReason As New Global.APVBCheckPrinting.frmReason(Global.APVBCheckPrinting.frmReason.ReasonCodes.PaymentVoid, 0)
        paymentTransaction.LoadPayment(DT.ConnectionString, DT.URL, DT.ConnectionType, gUsr.RefID)
        If paymentTransaction.PaymentModel.PaymentID > 0 AndAlso fReason.ShowDialog() = Windows.Forms.DialogResult.OK Then
            ' Passing the date through ToShortDateString keeps only the date part, so the checks
            ' below compare whole days.
            dtVoidDate = fReason.SelectedDate.ToShortDateString
            ' A void dated on or before the last AR closing date needs the user to accept
            ' ClosedPeriodMsgBox. Example: with a month-end close, a void on that same day
            ' prompts, while the next day does not.
            If dtVoidDate <= CCSettings.GetLastClosingDate(paymentTransaction.PaymentModel.ClientID, AlmeVo.Enums.ClosingTypes.ARClose) AndAlso Not ClosedPeriodMsgBox(Me, gUsr) Then Return
            ' A void date earlier than the payment date is refused, but the same day is allowed.
            If dtVoidDate < paymentTransaction.PaymentModel.PaymentDate Then
                MsgBox("You are attempting to Void this payment using a Void Date that is prior to the Posting Date of the payment, please choose another date.", MsgBoxStyle.Information, gBrandName)
                Return
            End If
            sVoidReason = fReason.ReasonText
            ' When Void fails it fills sError, which is shown before leaving. The MCB reversal
            ' runs only after Void succeeds.
            If paymentTransaction.PaymentModel.Void(dtVoidDate, Me.mTokenID, sVoidReason, sError) Then
                Dim gCheck As New MCBArTransaction(DT, paymentTransaction.PaymentModel.ClientID, gUsr)
                ' The reversal is found by the transaction's PaymentId and uses the same void date
                ' and reason as the payment.
                gCheck.ReverseMCBEntriesFromPaymentId(paymentTransaction.PaymentId, dtVoidDate, gMgmtCoPostingDaysLimit, Me, sVoidReason, True)
                paymentTransaction.PaymentModel.Voided = True
                Dim sSaveError As String = ""
                If Not paymentTransaction.PaymentModel.Save(DT, sSaveError) Then
                    MsgBox(sSaveError, MsgBoxStyle.Exclamation, gBrandName)
                    Return
                End If
            Else
                MsgBox(sError, MsgBoxStyle.Exclamation, gBrandName)
                Return
            End If
            MsgBox("Payment voided correctly!", MsgBoxStyle.OkOnly, "Caliber")
            Me.ReloadThisTransactionAccount()
        End If
    End Sub

    ''' <summary>
    ''' Loads the invoice and its payments, then takes one of two paths by payment count. Both paths
    ''' confirm with the user, take a reason and date, run date checks, void the invoice, reverse
    ''' its MCB entries and flag it Voided. Declining any prompt or failing any check returns with
    ''' nothing voided. Any exception is shown as a message.
    ''' </summary>
    Private Sub VoidInvoice(invoiceTransaction As McbArInvoiceTransaction)
        Try
            invoiceTransaction.LoadInvoice(DT.ConnectionString, DT.URL, DT.ConnectionType, gUsr.RefID)
            invoiceTransaction.LoadInvoicePayments(DT.ConnectionString, DT.URL, DT.ConnectionType, gUsr.RefID)
            Dim sError As String = ""
            Dim dtVoidDate As DateTime = Today
            Dim sVoidReason As String = ""
            If Not invoiceTransaction.InvoiceModel Is Nothing Then
                Dim fReason As New Global.APVBCheckPrinting.frmReason(Global.APVBCheckPrinting.frmReason.ReasonCodes.InvoiceVoid, invoiceTransaction.InvoiceModel.APBasis)
                ' For a homeowner refund invoice, the user must agree that the refund AR
                ' transaction will be reversed too.
                If invoiceTransaction.InvoiceModel.Refund AndAlso MsgBox("This invoice is for a homeowner refund, reversing this invoice will cause the refund AR Transaction to be reversed.  Do you wish to continue?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, gBrandName) = MsgBoxResult.No Then Return

                If invoiceTransaction.InvoiceModel.Payments.Count = 0 Then
                    If MsgBox("Voiding an invoice cannot be undone.  Are you sure you want to void this invoice?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Void Invoice") = MsgBoxResult.Yes AndAlso fReason.ShowDialog() = Windows.Forms.DialogResult.OK Then
                        dtVoidDate = fReason.SelectedDate.ToShortDateString
                        ' In the path without payments, the closing-date and posting-date checks
                        ' apply only to invoices posted to AP on the GAP basis.
                        If invoiceTransaction.InvoiceModel.APPosted And invoiceTransaction.InvoiceModel.APBasis = AlmeVo.Enums.AccountingBasis.GAP Then
                            If dtVoidDate <= CCSettings.GetLastClosingDate(invoiceTransaction.InvoiceModel.ClientID, AlmeVo.Enums.ClosingTypes.ARClose) AndAlso Not ClosedPeriodMsgBox(Me, gUsr) Then Return
                            ' Only year, month and day are compared, so the time of day has no
                            ' effect and a void on the posting day is allowed.
                            If New DateTime(fReason.SelectedDate.Year, fReason.SelectedDate.Month, fReason.SelectedDate.Day) < New DateTime(invoiceTransaction.InvoiceModel.PostingDate.Year, invoiceTransaction.InvoiceModel.PostingDate.Month, invoiceTransaction.InvoiceModel.PostingDate.Day) Then
                                MsgBox("This invoice has been posted to the GL as of " & invoiceTransaction.InvoiceModel.PostingDate.ToShortDateString & " it cannot have a void date prior to the GL posting date.", MsgBoxStyle.Information, gBrandName)
                                Return
                            End If
                            Dim sVoidMsg As String = ""
                            Dim bClosedPeriodReversalWarning As Boolean = False
                            ' CheckVoidPostingDate blocks the void by returning False and supplies
                            ' the message to show.
                            If Not (New MgmtCoFunctions).CheckVoidPostingDate(invoiceTransaction.InvoiceModel.PostingDate, dtVoidDate, sVoidMsg, bClosedPeriodReversalWarning, gUsr) Then
                                MsgBox(sVoidMsg, MsgBoxStyle.Exclamation, gBrandName)
                                Return
                            End If
                        End If
                        sVoidReason = fReason.ReasonText
                        ' When the invoice Void fails, the method returns before the success
                        ' message and the reload.
                        If invoiceTransaction.InvoiceModel.Void(dtVoidDate, sVoidReason, sError) Then
                            Dim gCheck As New MCBArTransaction(DT, invoiceTransaction.InvoiceModel.ClientID, gUsr)
                            ' The MCB entries are found by the transaction's RefundInvoiceID
                            ' and reversed on the same void date and reason as the invoice.
                            gCheck.ReverseMCBEntriesFromInvoiceId(invoiceTransaction.RefundInvoiceID, dtVoidDate, gMgmtCoPostingDaysLimit, Me, sVoidReason, True)
                        Else
                            Return
                        End If
                        invoiceTransaction.InvoiceModel.Voided = True
                    Else
                        Return
                    End If
                Else
                    Dim sCheckQuery As String = ""
                    ' For Central Disbursing invoices, the CheckForCDPayments procedure returns a
                    ' count, and any count above zero blocks the void.
                    If invoiceTransaction.InvoiceModel.PaymentTypeID = AlmeVo.Enums.PaymentTypes.CentralDisbursing Then
                        sCheckQuery = "EXEC [CheckForCDPayments] " & xNullFunctions.iNull(invoiceTransaction.InvoiceModel.InvoiceID, 1, True)
                        Dim iSelectedRows As Integer = 0
                        DT.SelectScalarInteger(sCheckQuery, iSelectedRows)
                        If iSelectedRows > 0 Then
                            MsgBox("This invoice is of type 'Central Disbursing' and has had payment(s) made upon it.  It cannot be voided.", MsgBoxStyle.Information, gBrandName)
                            Return
                        End If
                    End If
                    ' Any payment whose GL transaction is reconciled blocks the whole void.
                    Dim apentry As New APInvoiceEntry(DT.ConnectionString, DT.URL, DT.ConnectionType, gUsr.RefID, gUsr.Username, gUsr.Password, gUsr.DisplayFL)
                    For Each p As APClasses.Payment In invoiceTransaction.InvoiceModel.Payments
                        If apentry.IsPaymentReconciled(p.GLTransactionID) Then
                            MsgBox("Invoices with Payments that have been reconciled cannot be voided, you must first roll back the reconciliation for the payment in question.", MsgBoxStyle.Information, gBrandName)
                            Return
                        End If
                    Next
                    ' The count wording follows the number of payments. Example: 1 payment gives
                    ' "a payment", and 3 give "3 payments".
                    If MsgBox("This invoice already has " & IIf(invoiceTransaction.InvoiceModel.Payments.Count = 1, "a", invoiceTransaction.InvoiceModel.Payments.Count) & " payment" & IIf(invoiceTransaction.InvoiceModel.Payments.Count = 1, "", "s") & " applied to it.  Voiding an invoice requires voiding all applied payments as well.  This operation cannot be undone." & vbCrLf & vbCrLf & "Are you sure you " & "want to void this invoice and all applied payments?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Void Invoice & Payments") = MsgBoxResult.Yes AndAlso fReason.ShowDialog() = Windows.Forms.DialogResult.OK Then
                        dtVoidDate = fReason.SelectedDate.ToShortDateString
                        ' In this path the closing-date check applies to every invoice, whatever
                        ' its basis or posted state.
                        If dtVoidDate <= CCSettings.GetLastClosingDate(invoiceTransaction.InvoiceModel.ClientID, AlmeVo.Enums.ClosingTypes.ARClose) AndAlso Not ClosedPeriodMsgBox(Me, gUsr) Then Return
                        Dim bClosedPeriodReversalWarning As Boolean = False
                        If invoiceTransaction.InvoiceModel.APPosted And invoiceTransaction.InvoiceModel.APBasis = AlmeVo.Enums.AccountingBasis.GAP Then
                            If New DateTime(fReason.SelectedDate.Year, fReason.SelectedDate.Month, fReason.SelectedDate.Day) < New DateTime(invoiceTransaction.InvoiceModel.PostingDate.Year, invoiceTransaction.InvoiceModel.PostingDate.Month, invoiceTransaction.InvoiceModel.PostingDate.Day) Then
                                MsgBox("This invoice has been posted to the GL as of " & invoiceTransaction.InvoiceModel.PostingDate.ToShortDateString & " it cannot have a void date prior to the GL posting date.", MsgBoxStyle.Information, gBrandName)
                                Return
                            End If
                            Dim sVoidMsg As String = ""
                            Dim oMgmtCoFun As New APClasses.MgmtCoFunctions
                            If Not oMgmtCoFun.CheckVoidPostingDate(invoiceTransaction.InvoiceModel.PostingDate, dtVoidDate, sVoidMsg, bClosedPeriodReversalWarning, gUsr) Then
                                MsgBox(sVoidMsg, MsgBoxStyle.Exclamation, gBrandName)
                                Return
                            End If
                        End If
                        ' Each payment that is not yet voided has its own date checked against the
                        ' void date. This loop runs only if the invoice check raised no
                        ' closed-period warning, and it stops at the first payment that raises
                        ' one, so the later payments go unchecked.
                        If Not bClosedPeriodReversalWarning Then
                            For Each p As APClasses.Payment In invoiceTransaction.InvoiceModel.Payments
                                If Not p.Voided Then
                                    Dim sVoidMsg As String = ""
                                    Dim oMgmtCoFun As New APClasses.MgmtCoFunctions
                                    If Not oMgmtCoFun.CheckVoidPostingDate(p.PaymentDate, dtVoidDate, sVoidMsg, bClosedPeriodReversalWarning, gUsr) Then
                                        MsgBox(sVoidMsg, MsgBoxStyle.Exclamation, gBrandName)
                                        Return
                                    End If
                                    If bClosedPeriodReversalWarning Then Exit For
                                End If
                            Next
                        End If

                        sVoidReason = fReason.ReasonText
                        If invoiceTransaction.InvoiceModel.Void(dtVoidDate, sVoidReason, sError) Then
                            Dim gCheck As New MCBArTransaction(DT, invoiceTransaction.InvoiceModel.ClientID, gUsr)
                            ' As in the path without payments, the MCB entries are found by
                            ' RefundInvoiceID.
                            gCheck.ReverseMCBEntriesFromInvoiceId(invoiceTransaction.RefundInvoiceID, dtVoidDate, gMgmtCoPostingDaysLimit, Me, sVoidReason, True)
                        Else
                            Return
                        End If
                        invoiceTransaction.InvoiceModel.Voided = True
                    Else
                        Return
                    End If
                End If
            End If
            MsgBox("Invoice voided correctly!", MsgBoxStyle.OkOnly, "Caliber")
            ReloadThisTransactionAccount()
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' The viewer form is placed from this form's width and location. Loading and showing have
    ''' separate Try blocks, so the cursor is reset and the viewer shown even if loading fails.
    ''' Errors in both blocks are ignored.
    ''' </summary>
    Private Sub ViewDetailsToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ViewDetailsToolStripMenuItem.Click
        fView = New frmViewMCBARTransactionRecord(Me.Width, Me.Location)
        Cursor = Cursors.WaitCursor
        Try
            Me.LoadDetailsThreaded()
        Catch ex As Exception
        End Try
        Try
            Cursor = Cursors.Default
            ShowFRMView_THREADSAFE()
        Catch ex As Exception
        End Try
    End Sub

    Private Sub frmTransactionAccount_Paint(sender As Object, e As PaintEventArgs) Handles Me.Paint

    End Sub

    ''' <summary>
    ''' Recomputes the 12-pixel strips at the left and right edges of the grid and repaints them at
    ''' once through Update.
    ''' </summary>
    Private Sub dgMain_Resize(sender As Object, e As EventArgs) Handles dgMain.Resize
        lRect = New Rectangle(0, dgMain.Top, 12, dgMain.Bottom)
        rRect = New Rectangle(dgMain.Right, dgMain.Top, 12, dgMain.Bottom)
        Me.Invalidate(lRect)
        Me.Invalidate(rRect)
        Me.Update()
    End Sub

    ''' <summary>
    ''' Turns off the grid's own DevExpress popup menus.
    ''' </summary>
    Private Sub gvmain_PopupMenuShowing(sender As Object, e As DevExpress.XtraGrid.Views.Grid.PopupMenuShowingEventArgs) Handles gvmain.PopupMenuShowing
        e.Allow = False
    End Sub

    Private Sub gvmain_RowClick(sender As Object, e As DevExpress.XtraGrid.Views.Grid.RowClickEventArgs) Handles gvmain.RowClick
        Try
            ' Calling the selection handler directly refreshes the toolbar even when the clicked
            ' row was already selected. Exceptions are ignored.
            dgMain_SelectionChanged(sender, New DevExpress.Data.SelectionChangedEventArgs)
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' CustomColors is indexed by row handle, and only handles within its range are styled.
    ''' Transparent entries keep the default look, and the selected row gets no high priority so its
    ''' highlight still shows.
    ''' </summary>
    Private Sub gvmain_RowStyle(sender As Object, e As DevExpress.XtraGrid.Views.Grid.RowStyleEventArgs) Handles gvmain.RowStyle
        Try
            If Not CustomColors Is Nothing Then
                If e.RowHandle > -1 And e.RowHandle < Me.CustomColors.Count Then
                    If Not CType(Me.CustomColors(e.RowHandle), Color) = Color.Transparent Then
                        e.HighPriority = True
                        If gvmain.SelectedRowsCount > 0 AndAlso e.RowHandle = gvmain.GetSelectedRows()(0) Then e.HighPriority = False
                        If e.HighPriority Then
                            e.Appearance.GradientMode = Drawing2D.LinearGradientMode.Vertical
                            ' Dark text (every RGB part below 125) puts the custom colour at the
                            ' bottom of the vertical gradient. Lighter text, such as white at 255,
                            ' moves the old background to the bottom and puts the custom colour on
                            ' top.
                            If (e.Appearance.ForeColor.R < 125 And e.Appearance.ForeColor.G < 125 And e.Appearance.ForeColor.B < 125) Then
                                e.Appearance.BackColor2 = CType(Me.CustomColors(e.RowHandle), Color)
                            Else
                                e.Appearance.BackColor2 = e.Appearance.BackColor
                                e.Appearance.BackColor = CType(Me.CustomColors(e.RowHandle), Color)
                            End If
                        End If
                    End If
                End If
            End If
        Catch ex As Exception

        End Try
    End Sub
#End Region

#Region "Control Functions"

    ''' <summary>
    ''' New is enabled unless bReadOnly is set. View, Edit and Reverse also need a selection, and a
    ''' reversed transaction disables Edit and Reverse. The side strips and pnlLeft are then
    ''' repainted.
    ''' </summary>
    Private Sub dgMain_SelectionChanged(sender As Object, e As DevExpress.Data.SelectionChangedEventArgs) Handles gvmain.SelectionChanged
        tsbNew.Enabled = True And IIf(bReadOnly, False, True)
        tsbView.Enabled = gvmain.SelectedRowsCount > 0 And Not bReadOnly
        tsbEdit.Enabled = gvmain.SelectedRowsCount > 0 And Not bReadOnly
        tsbReverse.Enabled = gvmain.SelectedRowsCount > 0 And Not bReadOnly
        If gvmain.SelectedRowsCount > 0 AndAlso CType(ARTCollection(gvmain.GetSelectedRows()(0)), IMcbTransaction).IsReversed Then
            tsbReverse.Enabled = False
            tsbEdit.Enabled = False
        End If
        Me.Invalidate(lRect)
        Me.Invalidate(rRect)
        Me.Update()
        pnlLeft.Invalidate()
        pnlLeft.Update()
    End Sub


#End Region

#Region "Button Click Events"

    ''' <summary>
    ''' Each toolbar button runs the matching context menu item, so both share one handler.
    ''' </summary>
    Private Sub tsbView_Click(sender As Object, e As EventArgs) Handles tsbView.ItemClick
        ViewDetailsToolStripMenuItem.PerformClick()
    End Sub

    Private Sub tsbNew_Click(sender As Object, e As EventArgs) Handles tsbNew.ItemClick
        AddNewEntryToolStripMenuItem.PerformClick()
    End Sub

    Private Sub tsbReverse_Click(sender As Object, e As EventArgs) Handles tsbReverse.ItemClick
        ReverseEntryToolStripMenuItem.PerformClick()
    End Sub

#End Region
End Class
