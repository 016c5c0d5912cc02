' Two event handlers on the invoice entry form drive taking a payment and recording receipt of an
' invoice. The make-payment handler runs a long chain of guards in a fixed order: bank account,
' payment method, validation, amount, insurance, saved state, posting, paid state and
' ready-to-pay. Several guards save the invoice and reload it, and a flag stops the later
' catch-all save from saving again. Only after every guard passes does it open the payment dialog
' and then refresh the form from the stored invoice. The received-checkbox handler keeps the
' received date picker and the invoice's pending workflow actions in step with the checkbox.
Imports CaliberData.Web.AP
Imports ControlsLib
Imports DevExpress.XtraEditors.DXErrorProvider
Imports AlmeVo.xNullFunctions
Imports System.Reflection
Imports AlmeVo
Imports AlmeVo.Enums
Imports CommonObjects
Imports Common_Objects.Extensions
Imports CommonClasses
Imports Common_Objects
Imports CommonClasses.Extensions
Imports SharedObjects
Imports Caliber.Common.Core.Business
Imports Caliber.Common.Core.Task_and_Timer
Imports Caliber.Common.Core.Helper
Imports Caliber.Common.Core.Shared
Imports Caliber.Common
Imports Caliber.Enterprise.Core
Imports Caliber.Enterprise.Core.DTO
Imports Caliber.Enterprise.Infrastructure
Imports CaliberData
Imports CaliberData.BLL
Imports CaliberData.BLL.AP
Imports CaliberData.Web
Imports Serilog
Imports Caliber.Enterprise.DTO
Imports Caliber.Enterprise.Core.Constants
Imports Caliber.Enterprise.Core.Extensions
Imports Caliber.Enterprise.Core.Interface
Imports Caliber.Enterprise.Core.Shared


Partial Public Class frmInvoiceEntry
    Inherits DevExpress.XtraEditors.XtraForm

#Region " Methods "

    ''' <summary>
    ''' Each guard below ends the handler with Exit Sub. The Finally block still runs on every one
    ''' of those exits, so the elapsed time is logged whether or not a payment was made.
    ''' </summary>
    Private Sub bbiMAkePayment_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _
        bbiMAkePayment.ItemClick
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "AP.New Invoice Entry", New Object() {sender, e}, False)
        Dim sw = Stopwatch.StartNew()
        Try

            ' The bank GL account ID is taken from the combo's selected item before any other
            ' check, and payment is refused while that account is inactive.
            Dim bankGLID As Integer = cboBankGLAccounts.SelectedItem.Value

            ' Check whether the Bank GL account for this portion of the invoice is inactive if so do not allow payment.
            If IsGLAccountInactive(bankGLID) = True Then
                MessageBox_THREADSAFE(Me, "Payment option is not allowed for Inactive GL Accounts", gBrandName, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                ' payment allowed if GL account is not inactive anymore ( after reactivation of GL account)
                Exit Sub
            End If

            ' Must have a payment type to make a payment on an invoice
            If cboPaymentMethods.SelectedItem Is Nothing Then
                MessageBox_THREADSAFE(Me, "You must select a payment method before making a payment on this invoice.", gBrandName, MessageBoxButtons.OK, MessageBoxIcon.Information)
                cboPaymentMethods.Focus()
                cboPaymentMethods.Enabled = True
                FsThemeFix()
                Exit Sub
            End If

            ' don't make a payment on an invoice whose payment type was added manually
            If mManuallyAddedPaymentTypeID.HasValue AndAlso
               GetComboSelectedItemTHREADSAFE(cboPaymentMethods) IsNot Nothing AndAlso CType(GetComboSelectedItemTHREADSAFE(cboPaymentMethods), ListItem).Value = mManuallyAddedPaymentTypeID.Value Then
                MessageBox_THREADSAFE(Me, "The payment type on this invoice is not permitted. Please correct the payment type before making a payment.", gBrandName, MessageBoxButtons.OK, MessageBoxIcon.Warning)

                FsThemeFix()
                Exit Sub
            End If

            ' The vendor check only runs when the vendor option is selected. When it passes, or
            ' when the payee is not a vendor, control falls into the APValidate checks.
            If rVendor.Checked AndAlso Not ValidateVendors() Then
                Exit Sub
            Else
                Try
                    ' The validator is built on the shared data object DT. It checks the selected
                    ' payment type, then the invoice's ID against its LastModified stamp. Either
                    ' check can throw, and both catch blocks abort the payment.
                    Dim apValidate = New Telmevia.AP.BLL.APValidate(DT)
                    Dim paymentSelected As Integer = TryCast(cboPaymentMethods.SelectedItem, ListItem).Value
                    Dim paytype As PaymentTypes? = CType(paymentSelected, PaymentTypes)
                    apValidate.ValidateIsPaymentTBD(paytype.Value)
                    apValidate.ValidateAPInvoiceModifiedBy(curInvoice.InvoiceID, curInvoice.LastModified)
                Catch ex As Caliber.Exceptions.APInvoicePaymentTypeException
                    ' A payment-type failure also refocuses and re-enables the payment method
                    ' combo so the user can change it. Any other exception only shows its message.
                    MessageBox_THREADSAFE(Me, ex.Message, gBrandName, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    cboPaymentMethods.Focus()
                    cboPaymentMethods.Enabled = True
                    FsThemeFix()
                    Exit Sub
                Catch ex As Exception
                    MessageBox_THREADSAFE(Me, ex.Message, gBrandName, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    FsThemeFix()
                    Exit Sub
                End Try
            End If

            btnSave.Focus()
            Dim strINSSQL As String = ""
            Dim bAttemptedSave As Boolean = False
            ' Only a strictly negative amount is blocked here, so a zero-amount invoice passes
            ' this check and is stopped later only by the fully-paid test.
            If curInvoice.Amount < 0 Then
                MessageBox_THREADSAFE(Me, "Payments cannot be produced for a negative invoice, negative invoices must be combined with other invoices through the " &
                             "Invoice Viewer in order to produce a payment.", gBrandName, MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
            End If

            Dim strPayeeInsurance As String = ""
            Dim bIsPayeeInsuranceExpired As Boolean = False
            ' This first insurance pass applies only to vendor payees and compares expiration
            ' against today. The second pass further down compares against the payment date
            ' instead.
            If curInvoice.PayeeType = ObjectTypes.Vendor Then
                Dim dsPayeeInsurance As New DataSet
                Dim strError As String = ""
                strPayeeInsurance = "EXEC [LoadVendorInsurance] " & curInvoice.PayeeID.ToString
                If Not DT.SelectFill(strPayeeInsurance, "VI", dsPayeeInsurance, strError) Then
                    MessageBox_THREADSAFE(Me, strError, gBrandName, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    FsThemeFix()
                    Exit Sub
                End If
                For Each row As DataRow In dsPayeeInsurance.Tables("VI").Rows
                    ' A single row that both holds payments on expiration and expired before today
                    ' is enough to flag the vendor, and the loop stops there.
                    If row("HoldPaymentsOnExpiration") And (dNull(row("ExpirationDate")) < Date.Today) Then
                        bIsPayeeInsuranceExpired = True
                        Exit For
                    End If
                Next
                ' Select with an empty filter returns every row, so a length of 0 means the vendor
                ' has no insurance rows at all. When the management-company setting is on, a
                ' vendor with no insurance is treated as expired.
                If Not bIsPayeeInsuranceExpired AndAlso gMgmtCoNoInsuranceIsExpired AndAlso dsPayeeInsurance.Tables("VI").Select("", "ExpirationDate DESC").Length = 0 Then
                    bIsPayeeInsuranceExpired = True
                End If
            End If
            If bIsPayeeInsuranceExpired Then
                If MessageBox_THREADSAFE(Me, "The selected vendor has expired insurance policies that designate that payments are to be held if expired. Would you like to continue making payment?", gBrandName, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
                    ' When the user chooses to continue, an InsuranceOverride workflow action
                    ' naming the current user is queued on the invoice. It is stored with
                    ' whichever save runs next.
                    Dim wfa As New WorkFlowAction
                    wfa.ActionDate = Date.Now
                    wfa.ActionType = WorkFlowActionTypes.InsuranceOverride
                    wfa.ItemID = curInvoice.InvoiceID
                    wfa.ItemType = WorkFlowItemTypes.Invoice
                    wfa.Notes = "Vendor Insurance overridden by " & gUsr.DisplayFL
                    wfa.PersonID = gUsr.RefID
                    wfa.PersonType = WorkFlowAction.PersonTypes.Employee
                    curInvoice.NewWorkFlowActions.Add(wfa)
                Else
                    FsThemeFix()
                    Exit Sub
                End If
            End If


            ' Manual-check and on-line payment types are refused here, so only the remaining
            ' payment types can reach the payment dialog.
            If Not (cboPaymentMethods.SelectedItem Is Nothing) AndAlso ((CType(cboPaymentMethods.SelectedItem, ListItem).Value = PaymentTypes.ManualCheck) Or (CType(cboPaymentMethods.SelectedItem, ListItem).Value = PaymentTypes.OnLine)) Then
                MessageBox_THREADSAFE(Me, "Checks cannot be printed on invoices that are manual or on-line.", gBrandName, MessageBoxButtons.OK, MessageBoxIcon.Information)

                FsThemeFix()
                Exit Sub
            End If


            Dim bInvoiceSaveNecessary As Boolean = False
            ' An InvoiceID of 0 means the invoice has never been stored, and a payment needs a
            ' stored invoice.
            If curInvoice.InvoiceID = 0 Then
                ' the invoice hasn't yet been saved so ask the user if they want to save it.

                If MessageBox_THREADSAFE(Me, "You must save the invoice before you can make a payment." & vbCrLf & vbCrLf & "Do you want to save this invoice now?", "Save Invoice", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.No Then
                    FsThemeFix()
                    ' Cancel the save.
                    Exit Sub
                End If

                ' Setting bAttemptedSave here and at the other save points stops the catch-all
                ' save near the end from saving the invoice a second time.
                bAttemptedSave = True

                Dim reason1 As String = ""

                If Not SaveInvoice(reason1, bInvoiceSaveNecessary) Then
                    ' An empty reason is the signal that SaveInvoice failed without anything to
                    ' report, so no message box is shown for it.
                    If reason1 = "" Then
                        ' this means the user declined to update the vendor pay-to swift code
                        Exit Sub
                    End If
                    MessageBox_THREADSAFE(Me, reason1, gBrandName, MessageBoxButtons.OK, MessageBoxIcon.Information)

                    Exit Sub
                End If
                ' The invoice is reloaded only when the call leaves bInvoiceSaveNecessary True, so
                ' the checks below read the stored state of curInvoice.
                If bInvoiceSaveNecessary Then LoadCurrentInvoice()
            End If

            ' Don't let user make final payment if they have not yet posted the invoice for a cash basis invoice.
            If curInvoice.APBasis = AccountingBasis.Cash And curInvoice.APPosted = False Then
                If Not chkPostToGL.Checked Then
                    MessageBox_THREADSAFE(Me, "You did not check the 'Post to GL' checkbox and set the Posting Date.  Please do so first then try again.", gBrandName, MessageBoxButtons.OK, MessageBoxIcon.Warning)

                    Exit Sub
                Else
                    bAttemptedSave = True

                    Dim reason2 As String = ""

                    If Not SaveInvoice(reason2, bInvoiceSaveNecessary) Then
                        If reason2 <> "" Then
                            MessageBox_THREADSAFE(Me, reason2, gBrandName, MessageBoxButtons.OK, MessageBoxIcon.Information)

                        End If
                        FsThemeFix()
                        Exit Sub
                    End If
                    If bInvoiceSaveNecessary Then LoadCurrentInvoice()
                End If
            End If

            ' Now check to make sure the invoice is not fully paid
            Dim bIsFullyPaid As Boolean = True
            ' bIsFullyPaid starts True, and any line with AmountApplied below Amount clears it.
            ' For example, lines of 100/100 and 50 applied 20 leave the invoice payable. A grid
            ' with no rows leaves the flag True, so the invoice is reported as fully paid.
            For i As Integer = 0 To gvILIS.RowCount - 1
                Dim li As APClasses.InvoiceLineItem = CType(gvILIS.GetRow(i), APClasses.InvoiceLineItem)
                If li IsNot Nothing Then
                    If (li.AmountApplied < li.Amount) Then
                        bIsFullyPaid = False
                        Exit For
                    End If
                End If
            Next

            If bIsFullyPaid Then
                MessageBox_THREADSAFE(Me, "This invoice has been fully paid.", "Fully Paid", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                FsThemeFix()
                Exit Sub
            End If

            If chkReadyToPay.Checked = False Then
                Dim bMarkAsReady As Boolean = False

                ' Only users whose role allows marking invoices Ready To Pay are offered the
                ' chance to mark it and continue. Everyone else is stopped.
                If gUsr.CheckRoleProperty("Mark Invoices as Ready To Pay", True) Then
                    If MessageBox_THREADSAFE(Me, "This invoice has not had the 'Ready to Pay' flag set and therefore is not ready to be paid." & vbCrLf & vbCrLf & "Do you wish to mark this invoice as 'Ready to Pay' and proceed with payment?", "Invoice Not Ready To Pay", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.No Then
                        Exit Sub
                    Else

                        bMarkAsReady = True
                    End If
                Else
                    MessageBox_THREADSAFE(Me, "This invoice has not had the 'Ready to Pay' flag set and therefore is not ready to be paid.", "Invoice Not Ready To Pay", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    FsThemeFix()
                    Exit Sub
                End If
                If bMarkAsReady Then
                    ' Mark this invoice as ready to be paid.
                    Dim ic As InvoiceClient = CType(cboClients.SelectedItem, InvoiceClient)
                    chkReadyToPay.Checked = True
                    ' After Ready To Pay is set, the approval steps are cascaded using the
                    ' client's payment workflow definition. Each step is checked only if it is
                    ' still unchecked, enabled in the definition, and its predecessor's Comp flag
                    ' is on. For example, with BoardApproved, APApproved, ReadyToPayComp and
                    ' BoardApprovedComp set but MgrApproved off, Board is checked, Manager is
                    ' skipped, and AP is checked through the BoardApprovedComp branch.
                    dtpReadyToPay.Value = Today
                    ' Mark all the other appropriate spots.
                    If chkBoardApproved.Checked = False And ic.PaymentWorkflowDef.BoardApproved = True And ic.PaymentWorkflowDef.ReadyToPayComp = True Then
                        ' Board Approved
                        chkBoardApproved.Checked = True
                        dtpBoardApproved.Value = Today
                        If chkMgrApproved.Checked = False And ic.PaymentWorkflowDef.MgrApproved = True And ic.PaymentWorkflowDef.BoardApprovedComp = True Then
                            ' Manager Approved
                            chkMgrApproved.Checked = True
                            dtpMgrApproved.Value = Today
                            If chkAPApproved.Checked = False And ic.PaymentWorkflowDef.APApproved = True And ic.PaymentWorkflowDef.MgrApprovedComp = True Then
                                ' AP Approved
                                chkAPApproved.Checked = True
                                dtpAPApproved.Value = Today
                            End If
                        ElseIf chkAPApproved.Checked = False And ic.PaymentWorkflowDef.APApproved = True And ic.PaymentWorkflowDef.BoardApprovedComp = True Then
                            ' AP Approved
                            chkAPApproved.Checked = True
                            dtpAPApproved.Value = Today
                        End If
                    ElseIf chkMgrApproved.Checked = False And ic.PaymentWorkflowDef.MgrApproved = True And ic.PaymentWorkflowDef.ReadyToPayComp = True Then
                        ' Manager Approved
                        chkMgrApproved.Checked = True
                        dtpMgrApproved.Value = Today
                        If chkAPApproved.Checked = False And ic.PaymentWorkflowDef.APApproved = True And ic.PaymentWorkflowDef.MgrApprovedComp = True Then
                            ' AP Approved
                            chkAPApproved.Checked = True
                            dtpAPApproved.Value = Today
                        End If
                    ElseIf chkAPApproved.Checked = False And ic.PaymentWorkflowDef.APApproved = True And ic.PaymentWorkflowDef.ReadyToPayComp = True Then
                        ' AP Approved
                        chkAPApproved.Checked = True
                        dtpAPApproved.Value = Today
                    End If
                    ' This save stores the new Ready To Pay flag and the approval checkboxes and
                    ' dates before the payment proceeds.
                    bAttemptedSave = True

                    Dim reason3 As String = ""

                    If Not SaveInvoice(reason3, bInvoiceSaveNecessary) Then
                        If reason3 <> "" Then
                            MessageBox_THREADSAFE(Me, reason3, gBrandName, MessageBoxButtons.OK, MessageBoxIcon.Information)
                        End If
                        FsThemeFix()
                        Exit Sub
                    End If
                    If bInvoiceSaveNecessary Then LoadCurrentInvoice()
                Else
                    Exit Sub
                End If
            End If

            ' The second insurance pass runs only for vendor payees, after every other guard, and
            ' is measured against the chosen payment date.
            If rVendor.Checked Then
                'Check insurance status of the vendor after all other validations.
                Try
                    Dim vendorID As Integer = 0
                    Dim strError As String = ""
                    Dim ds As New DataSet
                    vendorID = CType(cboVendors.SelectedItem, APClasses.InvoiceEntry.Vendor).Id

                    ' The vendor ID comes from the vendor combo's selected item rather than from
                    ' curInvoice.PayeeID.
                    strINSSQL = "EXEC LoadVendorInsurance " & iNull(vendorID, 1, True)

                    If Not DT.SelectFill(strINSSQL, "INS", ds, strError) Then
                        MessageBox_THREADSAFE(Me, strError, gBrandName, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                        ' A load failure shows the error and leaves the Try block without blocking
                        ' the payment, so the handler carries on to the save.
                        Exit Try
                    End If

                    ' Rows are sorted by ExpirationDate ascending, and each InsuranceID is
                    ' recorded after its first row. Only the earliest-expiring row of each policy
                    ' is therefore tested. For example, a policy with rows expiring 10 and 90 days
                    ' from today is tested once, on the 10-day row. That row triggers the hold if
                    ' the payment date is 30 days out.
                    Dim htInsurance As New ArrayList
                    For Each row As DataRow In ds.Tables("INS").Select("", "ExpirationDate")
                        ' only check each insurance policy once.
                        If Not htInsurance.Contains(iNull(row("InsuranceID"))) Then
                            If dNull(row("ExpirationDate")) < dtpPaymentDate.Value And bNull(row("HoldPaymentsOnExpiration")) Then
                                ' Users without the Accounting Admin role are stopped outright.
                                ' Admins are asked, and any answer other than Yes stops the
                                ' payment.
                                If gUsr.CheckRoleProperty("Accounting Admin") = False Then
                                    MessageBox_THREADSAFE(Me, "The selected vendor has an expired insurance policy that designates that payments are to be held if expired. To continue, please check with an Accounting Admin or update the vendor's insurance information.", gBrandName, MessageBoxButtons.OK, MessageBoxIcon.Information)
                                    Exit Sub
                                End If

                                Dim strMessage As String = "The selected vendor has an expired insurance policy that designates that payments are to be held if expired. Would you like to continue anyways?"
                                If MessageBox_THREADSAFE(Me, strMessage, gBrandName, MessageBoxButtons.YesNo, MessageBoxIcon.Information) <> DialogResult.Yes Then Exit Sub
                            End If
                            htInsurance.Add(iNull(row("InsuranceID")))
                        End If
                    Next
                Catch ex As Exception
                    ' An exception here is only logged, so a failure in this insurance pass does
                    ' not prevent the payment.
                    _logger.ForContext("MethodName", MethodBase.GetCurrentMethod().Name).Error(ex, ex.Message)
                End Try
            End If

            ' Save this invoice must be done before an payment because the pay to each time could be changed triggering a change in the Pay To swift Code
            If Not bAttemptedSave Then
                ' This catch-all save runs only when no earlier step saved. As with the first
                ' save, an empty reason ends the handler silently.
                Dim reason3 As String = ""
                If Not SaveInvoice(reason3, bInvoiceSaveNecessary) Then
                    If reason3 = "" Then
                        ' this means the user declined to update the vendor pay-to swift code
                        Exit Sub
                    End If
                    MessageBox_THREADSAFE(Me, reason3, gBrandName, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Exit Sub
                End If
                If bInvoiceSaveNecessary Then LoadCurrentInvoice()
            End If

            ' This check runs after the save and reload, so it sees the stored line items. A
            ' single line whose ExpenseGLAccountID is 0 blocks payment.
            If Enumerable.Cast(Of APClasses.InvoiceLineItem)(curInvoice.LineItems).Any(Function(x) x.ExpenseGLAccountID = 0) Then
                MessageBox_THREADSAFE(Me, "You can not pay this invoice until you define an expense GL account for all line items.", gBrandName, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Exit Sub

            End If
            ' Finally we made it, now make the payment.
            Dim frm As New AP.frmPayment(gUsr, CType(CInt(CType(cboPaymentMethods.SelectedItem, ListItem).Value), PaymentTypes)) With {
                .Invoice = curInvoice
            }
            ' The payment dialog is modal and receives the current invoice and the selected
            ' payment type. Everything below runs only after the dialog closes.
            frm.ShowDialog()
            frm.Dispose()


            ' Payments and the invoice are reloaded before the edit-status settings are applied,
            ' so those settings reflect any payment just made. The saved-invoice event is raised
            ' afterwards.
            LoadPayments()
            LoadCurrentInvoice()
            SetSettingsBasedOnEditStatus()
            EventFactory.Factory.RaiseInvoiceSavedEvent()
            FsThemeFix()
            Me.Refresh()

        Catch ex As Exception
            ' The fault is logged and rethrown, so the caller still sees the original exception.
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "AP.New Invoice Entry")
        End Try
    End Sub
    Private Sub chkReceived_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkReceived.CheckedChanged
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "AP.New Invoice Entry", New Object() {sender, e}, False)

        Dim sw = Stopwatch.StartNew()

        Try

            ' The received date picker is editable exactly when the checkbox is checked.
            dtpReceived.Enabled = chkReceived.Checked


            ' The date is filled in only from a user action, not while the form is loading. It is
            ' set to today only when the picker still holds one of the placeholder values the
            ' condition tests, so a real date already entered is kept.
            If bIsLoading = False And chkReceived.Checked = True And (GetDTPValue_THREADSAFE(dtpReceived) = #1/1/2000# Or GetDTPValue_THREADSAFE(dtpReceived) = #1/1/2000# Or GetDTPValue_THREADSAFE(dtpReceived) <= #12/31/1899#) Then
                SetDTPValue_THREADSAFE(dtpReceived, Today())
            End If

            If bIsLoading = False And curInvoice IsNot Nothing Then

                ' Checking adds a pending Received action only once. Unchecking removes a Received
                ' action still pending from this session. Otherwise unchecking queues UnReceived.
                ' For example, checking then unchecking before a save leaves no action queued,
                ' while unchecking an already-stored receipt queues UnReceived.
                If chkReceived.Checked = True And curInvoice.NewWorkFlowActions.Contains(WorkFlowActionTypes.Received) = False Then
                    curInvoice.NewWorkFlowActions.Add(WorkFlowActionTypes.Received)
                ElseIf chkReceived.Checked = False And curInvoice.NewWorkFlowActions.Contains(WorkFlowActionTypes.Received) Then
                    curInvoice.NewWorkFlowActions.Remove(WorkFlowActionTypes.Received)
                ElseIf chkReceived.Checked = False Then
                    curInvoice.NewWorkFlowActions.Add(WorkFlowActionTypes.UnReceived)
                End If
            End If

            FsThemeFix()
            ' The workflow update runs on every change, including during loading, after the
            ' pending actions have been adjusted.
            SetWorkflow(chkReceived)
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "AP.New Invoice Entry")
        End Try
    End Sub

#End Region

End Class
