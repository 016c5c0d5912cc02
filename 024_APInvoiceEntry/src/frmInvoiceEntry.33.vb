' Handles the invoice-entry form's events: role checks on status checkboxes, payment-method
' changes that show date and check-number fields and auto-tick approvals, date syncing, vendor
' combo syncing, total change tracking, the image viewer toggle, and cleanup on closing. Every
' method wraps its work the same way: it logs entry, times itself with a stopwatch, logs and
' rethrows any fault, and logs the elapsed time in Finally. The bAutoChecked and bAutoPostedGL
' flags are shared state. The payment-method handler sets them for each box it ticks itself, so a
' later selection can untick only those boxes. fTV and mbUsedtIFFViewer are shared between the
' viewer button and FormClosing.
Imports System.Reflection
Imports APClasses.InvoiceEntry
Imports Common_Objects
Imports EventFactory
Imports AlmeVo

Partial Public Class frmInvoiceEntry
    Inherits DevExpress.XtraEditors.XtraForm


#Region "Checkbox Operations"
    ''' <summary>
    ''' When the box becomes enabled, the current user's role is checked and the box is disabled
    ''' again if the role lacks the property. Disabling raises EnabledChanged again, but Enabled is
    ''' then False, so the check is skipped and there is no loop.
    ''' </summary>
    Private Sub chkReadyToPay_EnabledChanged(sender As Object, e As EventArgs) Handles chkReadyToPay.EnabledChanged
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod(), "AP.New Invoice Entry", New Object() {sender, e}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
            If chkReadyToPay.Enabled Then
                If Not SharedObjects.Globals.gUsr.CheckRoleProperty("Mark Invoices as Ready To Pay", True) Then
                    chkReadyToPay.Enabled = False
                End If
            End If
            FsThemeFix()
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod(), ex)
            ' Throw with no argument rethrows the original exception with its stack trace after
            ' the fault has been logged.
            Throw
        Finally
            sw.Stop()
            ' Runs on success and on failure, so each call logs its elapsed time.
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "AP.New Invoice Entry")
        End Try
    End Sub

    ''' <summary>
    ''' Same pattern as the ready-to-pay handler, gated by the "Mark Invoices as Received" role
    ''' property.
    ''' </summary>
    Private Sub chkReceived_EnabledChanged(sender As Object, e As EventArgs) Handles chkReceived.EnabledChanged
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod(), "AP.New Invoice Entry", New Object() {sender, e}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try

            If chkReceived.Enabled Then
                If Not SharedObjects.Globals.gUsr.CheckRoleProperty("Mark Invoices as Received", True) Then
                    chkReceived.Enabled = False
                End If
            End If
            FsThemeFix()
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "AP.New Invoice Entry")
        End Try
    End Sub

    ''' <summary>
    ''' Same pattern, gated by the "Reject Invoices" role property.
    ''' </summary>
    Private Sub chkRejected_EnabledChanged(sender As Object, e As EventArgs) Handles chkRejected.EnabledChanged
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod(), "AP.New Invoice Entry", New Object() {sender, e}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try

            If chkRejected.Enabled Then
                If Not SharedObjects.Globals.gUsr.CheckRoleProperty("Reject Invoices", True) Then
                    chkRejected.Enabled = False
                End If
            End If
            FsThemeFix()
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "AP.New Invoice Entry")
        End Try
    End Sub

    ''' <summary>
    ''' Same pattern, gated by the "Mark Invoices as Validated" role property.
    ''' </summary>
    Private Sub chkValidated_EnabledChanged(sender As Object, e As EventArgs) Handles chkValidated.EnabledChanged
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod(), "AP.New Invoice Entry", New Object() {sender, e}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try

            If chkValidated.Enabled Then
                If Not SharedObjects.Globals.gUsr.CheckRoleProperty("Mark Invoices as Validated", True) Then
                    chkValidated.Enabled = False
                End If
            End If
            FsThemeFix()
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "AP.New Invoice Entry")
        End Try
    End Sub
#End Region

    ''' <summary>
    ''' Each selection first hides the payment-date and check-number fields, then shows only what
    ''' the selected value needs. Values -1 and -2 take the payment branch and return early, keeping
    ''' any boxes they auto-ticked. Any other value, or no ListItem, falls through to the undo block
    ''' at the end. For example, picking -1 ticks the enabled approval boxes and sets their flags.
    ''' Picking some other value afterwards unticks exactly those boxes.
    ''' </summary>
    Private Sub cboPaymentMethods_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboPaymentMethods.SelectedIndexChanged
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod(), "AP.New Invoice Entry", New Object() {sender, e}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
            txtCheckNumber.Visible = False
            lblCheckNumber.Visible = False
            dtpPaymentDate.Visible = False
            lblPaymentDate.Visible = False
            SetControlEnable_THREADSAFE(dtpPaymentDate, True)
            'Update payment details link visibility based on payment method selection
            UpdatePaymentDetailsLinkVisibility()

            If cboPaymentMethods.SelectedItem IsNot Nothing AndAlso TypeOf cboPaymentMethods.SelectedItem Is ListItem Then
                Dim li As ListItem = cboPaymentMethods.SelectedItem
                ' Value -1 shows the check number as well as the payment date. Value -2 shows only
                ' the payment date.
                If li.Value = -1 Or li.Value = -2 Then

                    dtpPaymentDate.Visible = True
                    lblPaymentDate.Visible = True
                    ' A date earlier than the literal 1/1/1900 is treated as unset and replaced
                    ' with today.
                    If dtpPaymentDate.Value < #1/1/1900# Then dtpPaymentDate.Value = Today

                    If li.Value = -1 Then
                        txtCheckNumber.Visible = True
                        lblCheckNumber.Visible = True
                        txtCheckNumber.ReadOnly = False
                    End If

                    ' Pumps pending window messages before the checks below. Queued events,
                    ' including other handlers on this form, can run at this point.
                    Application.DoEvents()

                    ' Post to GL is auto-ticked only when it is unchecked, the invoice is not
                    ' voided, and the basis is cash. And does not short-circuit, so curInvoice is
                    ' read even when the box is already checked.
                    If Not chkPostToGL.Checked And Not curInvoice.Voided And Me.curBasis = Enums.AccountingBasis.Cash Then
                        SetCheckBoxValue_THREADSAFE(chkPostToGL, True)
                        bAutoPostedGL = True
                    ElseIf dtpPaymentDate.Enabled = False AndAlso dtpPaymentDate.Value < dtpPostingDate.Value Then
                        dtpPaymentDate.Value = dtpPostingDate.Value
                    End If

                    ' On accrual basis, the invoice date overrides whatever the steps above set.
                    ' Each assignment to dtpPaymentDate.Value raises dtpPaymentDate_ValueChanged,
                    ' which can copy the date on to the ready-to-pay and posting dates.
                    If curBasis = Enums.AccountingBasis.Accrual Then dtpPaymentDate.Value = dtpInvoiceDate.Value

                    ' Approvals are ticked only when their box is enabled, so the role checks in
                    ' the EnabledChanged handlers still apply. Ready-to-pay is handled the same
                    ' way.
                    If chkAPApproved.Enabled Then
                        chkAPApproved.Checked = True
                        bAutoCheckedAPA = True
                    End If
                    If chkMgrApproved.Enabled Then
                        chkMgrApproved.Checked = True
                        bAutoCheckedMGRA = True
                    End If
                    If chkBoardApproved.Enabled Then
                        chkBoardApproved.Checked = True
                        bAutoCheckedBoardA = True
                    End If
                    ' Ready-to-pay is flagged only when this handler changes it from unchecked. A
                    ' box that was already checked is left alone by the undo block.
                    If chkReadyToPay.Enabled AndAlso chkReadyToPay.Checked = False Then
                        chkReadyToPay.Checked = True
                        bAutoCheckedReadyToPay = True
                    End If
                    ' Runs for both -1 and -2, after the ready-to-pay box may have been ticked.
                    dtpReadyToPay.Enabled = False
                    ' Vendor notes are cleared and hidden on the payment branch.
                    SetMLTextBoxText_THREADSAFE(txtVendorNotes, String.Empty)
                    SetControlVisible_THREADSAFE(lblVendorNotes, False)
                    SetControlVisible_THREADSAFE(txtVendorNotes, False)
                    FsThemeFix()
                    ' Returns early so the undo block below does not clear the boxes just ticked.
                    Return
                Else
                    ' Value -10 shows the vendor notes and keeps their text. Every other
                    ' non-payment value clears and hides them.
                    If li.Value = -10 Then
                        SetControlVisible_THREADSAFE(lblVendorNotes, True)
                        SetControlVisible_THREADSAFE(txtVendorNotes, True)
                    Else
                        SetMLTextBoxText_THREADSAFE(txtVendorNotes, String.Empty)
                        SetControlVisible_THREADSAFE(lblVendorNotes, False)
                        SetControlVisible_THREADSAFE(txtVendorNotes, False)
                    End If

                End If
            End If
            ' Undo block. Each flag marks a box this handler ticked earlier. The box is unticked
            ' and its flag reset, so boxes the user ticked by hand stay as they are.
            If bAutoPostedGL Then
                SetCheckBoxValue_THREADSAFE(chkPostToGL, False)
                bAutoPostedGL = False
            End If
            If bAutoCheckedReadyToPay Then
                chkReadyToPay.Checked = False
                bAutoCheckedReadyToPay = False
            End If
            If bAutoCheckedBoardA Then
                chkBoardApproved.Checked = False
                bAutoCheckedBoardA = False
            End If
            If bAutoCheckedMGRA Then
                chkMgrApproved.Checked = False
                bAutoCheckedMGRA = False
            End If
            If bAutoCheckedAPA Then
                chkAPApproved.Checked = False
                bAutoCheckedAPA = False
            End If
            FsThemeFix()
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "AP.New Invoice Entry")
        End Try
    End Sub

    ''' <summary>
    ''' Updates the visibility of the payment details link based on invoice status and payment method.
    ''' Link is visible only when invoice is fully paid AND payment method is ACH or Wire.
    ''' </summary>
    Private Sub UpdatePaymentDetailsLinkVisibility()
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod(), "AP.New Invoice Entry", False)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
            ' The inner Try hides the link and logs a warning on any error, so a failure here
            ' never reaches the outer Fault and rethrow path.
            Try
                If cboPaymentMethods.SelectedItem IsNot Nothing AndAlso curInvoice IsNot Nothing Then
                    Dim li As ListItem = TryCast(cboPaymentMethods.SelectedItem, ListItem)
                    If li IsNot Nothing Then
                        ' CType to the enum does not validate the value. Values with no matching
                        ' member, such as -1 or -2, still convert and simply fail the ACH or wire
                        ' comparison.
                        Dim paymentType As Enums.PaymentTypes = CType(li.Value, Enums.PaymentTypes)
                        Dim isACHorWire As Boolean = (paymentType = Enums.PaymentTypes.ACH OrElse
                                                      paymentType = Enums.PaymentTypes.WireTransfer)
                        ' Evaluated even when the method is not ACH or wire, so an exception from
                        ' IsFullyPaid also hides the link.
                        Dim isFullyPaid As Boolean = curInvoice.IsFullyPaid()

                        ' Show link only if invoice is fully paid AND payment method is ACH/Wire
                        lnkPaymentDetails.Visible = isACHorWire AndAlso isFullyPaid
                    Else
                        lnkPaymentDetails.Visible = False
                    End If
                Else
                    lnkPaymentDetails.Visible = False
                End If
            Catch ex As Exception
                lnkPaymentDetails.Visible = False
                ' Log but don't throw - this is a UI enhancement
                _logger.ForContext("MethodName", System.Reflection.MethodBase.GetCurrentMethod().Name).Warning(ex, ex.Message)
            End Try
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "AP.New Invoice Entry")
        End Try
    End Sub

    ''' <summary>
    ''' Also raised by the programmatic date changes in the payment-method handler. Until the
    ''' invoice is ready to pay, the payment date is copied to the ready-to-pay date. Until it is
    ''' AP-posted, it is copied to the posting date. curInvoice must be set, because it is read
    ''' without a null check.
    ''' </summary>
    Private Sub dtpPaymentDate_ValueChanged(sender As Object, e As EventArgs) Handles dtpPaymentDate.ValueChanged
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod(), "AP.New Invoice Entry", New Object() {sender, e}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
            If Not curInvoice.ReadyToPay Then
                ' Set before the value is written. It is not reset in this method.
                dtpReadyToPay.OverrideParentEnabledCheck = True
                dtpReadyToPay.Value = dtpPaymentDate.Value
            End If
            If Not curInvoice.APPosted Then
                dtpPostingDate.Value = dtpPaymentDate.Value
            End If
            FsThemeFix()
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "AP.New Invoice Entry")
        End Try
    End Sub

    ''' <summary>
    ''' Keeps cboVendors on the same Vendor object as the code combo. Clearing the code combo leaves
    ''' cboVendors unchanged.
    ''' </summary>
    Private Sub cboVendorCode_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboVendorCode.SelectedIndexChanged
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod(), "AP.New Invoice Entry", New Object() {sender, e}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
            If cboVendorCode.SelectedItem IsNot Nothing Then
                If cboVendors.SelectedItem IsNot Nothing Then
                    ' Compares by reference and returns when both combos already hold the same
                    ' object. This avoids reassigning cboVendors and raising its change events
                    ' again.
                    If CType(cboVendorCode.SelectedItem, Vendor) Is cboVendors.SelectedItem Then

                        FsThemeFix()
                        Return

                    End If

                End If

                ' CType throws if the item is not a Vendor. The outer Catch logs the exception and
                ' rethrows it.
                cboVendors.SelectedItem = CType(cboVendorCode.SelectedItem, Vendor)
            End If

            FsThemeFix()
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "AP.New Invoice Entry")
        End Try
    End Sub

    ''' <summary>
    ''' The displayed total is parsed with CDec, which uses the current culture. A mismatch with
    ''' curInvoice.Amount moves the form from Unchanged to Changed. Any other state is left as it
    ''' is. For example, a label reading 125.00 against an amount of 100 marks the form Changed.
    ''' </summary>
    Private Sub lblTotal_TextChanged(sender As Object, e As EventArgs) Handles lblTotal.TextChanged
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod(), "AP.New Invoice Entry", New Object() {sender, e}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
            Try
                If CDec(lblTotal.Text) <> curInvoice.Amount Then
                    If Me.State = AlmeVo.Enums.ObjectStates.Unchanged Then Me.State = Enums.ObjectStates.Changed
                End If
            Catch ex As Exception
                _logger.ForContext("MethodName", System.Reflection.MethodBase.GetCurrentMethod().Name).Error(ex, ex.Message)
            End Try
            FsThemeFix()
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "AP.New Invoice Entry")
        End Try
    End Sub

    ''' <summary>
    ''' Handles RowCountChanged, so the total is recalculated whenever line items are added or
    ''' removed. Unlike the other handlers, it does not call FsThemeFix.
    ''' </summary>
    Private Sub dgILI_RowsRemoved(sender As Object, e As EventArgs) Handles gvILIS.RowCountChanged
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod(), "AP.New Invoice Entry", New Object() {sender, e}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
            UpdateTotal()
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "AP.New Invoice Entry")
        End Try
    End Sub

    Private Sub bbiTiffViewer_Click(sender As Object, e As EventArgs) Handles bbiTiffViewer.ItemClick
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod(), "AP.New Invoice Entry", New Object() {sender, e}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
            Try
                ' Check style makes the button toggle its Down state, and each click shows or
                ' hides the viewer.
                bbiTiffViewer.ButtonStyle = DevExpress.XtraBars.BarButtonStyle.Check
                If bbiTiffViewer.Down Then
                    ' A new viewer is created when there is none or the old one was disposed. The
                    ' flag is reset so that the handler gets attached to the new instance.
                    If fTV Is Nothing OrElse fTV.IsDisposed Then
                        fTV = New frmTiffViewer
                        mbUsedtIFFViewer = False
                    End If
                    ' The ClosedTiffViewer handler is attached on the first show of each viewer. The flag
                    ' tells FormClosing that there is a handler to detach.
                    If mbUsedtIFFViewer = False Then
                        AddHandler fTV.ClosedTiffViewer, AddressOf ClosedTiffViewer
                        mbUsedtIFFViewer = True
                    End If
                    fTV.TopMost = True
                    fTV.Show()
                    fTV.BringToFront()
                Else
                    Try
                        ' Hiding rather than closing keeps the same instance for the next show.
                        If fTV IsNot Nothing Then
                            fTV.TopMost = False
                            fTV.Hide()

                        End If
                    Catch ex As Exception
                        _logger.ForContext("MethodName", System.Reflection.MethodBase.GetCurrentMethod().Name).Warning(ex, ex.Message)
                    End Try
                End If
            Catch ex As Exception
                _logger.ForContext("MethodName", System.Reflection.MethodBase.GetCurrentMethod().Name).Error(ex, ex.Message)
            End Try
            FsThemeFix()
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "AP.New Invoice Entry")
        End Try
    End Sub

    ''' <summary>
    ''' While _Saving is set, the close is cancelled and none of the cleanup runs. The user has to
    ''' close again after the save finishes.
    ''' </summary>
    Private Sub frmMain_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod(), "AP.New Invoice Entry", New Object() {sender, e}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
            ' While a save is in progress the close is cancelled and the steps below are skipped.
            If _Saving Then
                e.Cancel = True
                Return
            End If
            ' And does not short-circuit, but both operands are plain flags. The event is raised
            ' only in approval mode and only if a save happened.
            If mApprovalMode And mbSaveHappened Then EventFactory.Factory.RaiseInvoiceSavedEvent()
            If mbUsedtIFFViewer Then
                If fTV IsNot Nothing Then
                    Try
                        ' Detached only when mbUsedtIFFViewer shows it was attached. A failure is
                        ' logged as a warning so the cleanup can continue.
                        RemoveHandler fTV.ClosedTiffViewer, AddressOf ClosedTiffViewer
                    Catch ex As Exception
                        _logger.ForContext("MethodName", System.Reflection.MethodBase.GetCurrentMethod().Name).Warning(ex, ex.Message)
                    End Try

                End If
            End If
            Try
                ' Detaching keeps EventFactory.Factory from calling ReloadVendors on this form
                ' after it closes.
                RemoveHandler EventFactory.Factory.VendorChangesSaved, AddressOf ReloadVendors
            Catch ex As Exception
                _logger.ForContext("MethodName", System.Reflection.MethodBase.GetCurrentMethod().Name).Warning(ex, ex.Message)
            End Try
            If fTV IsNot Nothing Then
                ' After Dispose, fTV keeps the disposed instance. The viewer button's IsDisposed
                ' check would then create a fresh one.
                fTV.Close()
                fTV.Dispose()
            End If
            FsThemeFix()
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "AP.New Invoice Entry")
        End Try
    End Sub

End Class
