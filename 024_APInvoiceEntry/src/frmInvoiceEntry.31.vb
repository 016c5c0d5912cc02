' Voids an AP invoice from the entry form and switches the form among the four payee kinds:
' vendor, employee, other payee and homeowner. The void handler first makes sure the invoice's
' payments are loaded, then takes one of two paths. An invoice without payments needs a
' confirmation, a reason dialog and date checks. An invoice with payments is first screened for
' central disbursing payments, reconciled payments and external-processor submission cutoffs, and
' each payment date is checked as well. Both paths call curInvoice.Void, reverse MCB entries with
' the same date and reason, mark the invoice voided and close the form. The payee handlers load
' each list once on demand and show only the chosen kind's controls.
Imports System.Threading
Imports APClasses
Imports Caliber.AP.BLL
Imports CaliberData.My.Resources
Imports Common_Objects
Imports DevExpress.Utils
Imports DevExpress.XtraEditors
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraBars
Imports DevExpress.Utils.ToolTipIconType
Imports DevExpress.XtraGrid.Views.Grid
Imports AlmeVo
Imports AlmeVo.Enums
Imports AlmeVo.Globals
Imports SharedObjects.Globals
Imports Logging = LoggingService.MethodTimeLogger

Partial Public Class frmInvoiceEntry
    Inherits DevExpress.XtraEditors.XtraForm

#Region "Button Click Events"
    Private Sub bbiVoidInvoice_Click(sender As Object, e As EventArgs) Handles bbiVoidInvoice.ItemClick
        ' Finds this handler by name and signature through reflection so the logger can tie the
        ' entry, the fault and the elapsed time to the same method; the same lookup is repeated in
        ' the outer Catch and Finally.
        Logging.Enter(GetType(frmInvoiceEntry).GetMethod(NameOf(bbiVoidInvoice_Click), Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, {GetType(Object), GetType(EventArgs)}, Nothing), "AP.New Invoice Entry", {sender, e}, False)
        Dim methodTimer As Stopwatch = Stopwatch.StartNew()
        Try
            ' An early Exit Sub inside this Try still runs the inner Finally, which re-enables the
            ' button, and the outer Finally, which logs timing. It skips the FsThemeFix call after
            ' End Try, so every early exit calls FsThemeFix itself first.
            Try
                Dim ErrMsg As String = ""
                Dim dtSelectedDate As Date = Today
                Dim sResult As String = ""
                ' The reason dialog is built up front and shared by both void paths. It supplies
                ' both the void date and the reason text, and is keyed to the invoice's accounting
                ' basis.
                Dim reason As New APVBCheckPrinting.frmReason(APVBCheckPrinting.frmReason.ReasonCodes.InvoiceVoid, Me.curInvoice.APBasis)
                bbiVoidInvoice.Enabled = False

                If curInvoice IsNot Nothing Then
                    ' An InvoiceID of 0 closes the form without calling Void or showing any
                    ' prompt.
                    If curInvoice.InvoiceID = 0 Then
                        Close()
                        Exit Sub
                    End If

                    ' For an invoice that is not AP-posted, a queued AP_POST_VOID workflow action
                    ' is removed before voiding goes on.
                    If Not curInvoice.APPosted And curInvoice.NewWorkFlowActions.Contains(WorkFlowActionTypes.AP_POST_VOID) Then
                        curInvoice.NewWorkFlowActions.Remove(WorkFlowActionTypes.AP_POST_VOID)
                    End If

                    If curInvoice.Refund Then
                        If Globals.MessageBox_THREADSAFE(Me, "This invoice is for a homeowner refund, reversing this invoice will cause the refund AR Transaction to be reversed. Do you wish to continue?", gBrandName, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.No Then Exit Sub
                    End If

                    ' Payments are loaded only when the in-memory list is empty. The next test
                    ' then decides between the no-payment path and the payment path using the
                    ' reloaded list.
                    If curInvoice.Payments.Count = 0 Then
                        Call LoadPayments()
                    End If

                    If curInvoice.Payments.Count = 0 Then
                        'void only invoice with no payments
                        If Globals.MessageBox_THREADSAFE(Me, "Voiding an invoice cannot be undone. Are you sure you want to void this invoice?", "Void Invoice", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
                            If reason.ShowDialog = Windows.Forms.DialogResult.OK = True Then
                                ' Round-tripping through a short date string drops the time of
                                ' day, so later comparisons work on whole dates.
                                dtSelectedDate = CDate(reason.SelectedDate.ToShortDateString())
                                ' On the no-payment path, the closing-date and posting-date checks
                                ' apply only to AP-posted accrual invoices. Other invoices go
                                ' straight to Void with the chosen date.
                                If curInvoice.APPosted And curInvoice.APBasis = AccountingBasis.Accrual Then
                                    'disallow entering of void date before GL Lock Down Date
                                    If dtSelectedDate <= CCSettings.GetLastClosingDate(curInvoice.ClientID, ClosingTypes.GL) Then
                                        If Not ClosedPeriodMsgBox(Me, gUsr, False, "") Then
                                            Call FsThemeFix()
                                            Exit Sub
                                        End If
                                    End If
                                    ' Both dates are rebuilt at midnight so only the calendar day
                                    ' counts. For example, a void on the posting day itself
                                    ' passes, but a void one day earlier is refused.
                                    If New DateTime(reason.SelectedDate.Year, reason.SelectedDate.Month, reason.SelectedDate.Day, 0, 0, 0) < New DateTime(curInvoice.PostingDate.Year, curInvoice.PostingDate.Month, curInvoice.PostingDate.Day, 0, 0, 0) Then
                                        MessageBox_THREADSAFE(Me, "This invoice has been posted to the GL as of " & curInvoice.PostingDate.ToShortDateString & " it cannot have a void date prior to the GL posting date.", gBrandName, MessageBoxButtons.OK, MessageBoxIcon.Information)
                                        Call FsThemeFix()
                                        Exit Sub
                                    End If
                                    Dim ioErrMsg As String = ""
                                    ' False is passed as the deadline flag here. Its result is not
                                    ' read on this path, unlike the payment path below.
                                    If Not New APClasses.MgmtCoFunctions().CheckVoidPostingDate(curInvoice.PostingDate, dtSelectedDate, ioErrMsg, False, gUsr) Then
                                        MessageBox_THREADSAFE(Me, ioErrMsg, gBrandName, MessageBoxButtons.OK, MessageBoxIcon.Warning)

                                        Call FsThemeFix()
                                        Exit Sub
                                    End If
                                End If

                                sResult = reason.ReasonText
                                ' The MCB reversal runs only after Void succeeds, with the same
                                ' date and reason text. If Void fails, the form stays open and
                                ' nothing else changes.
                                If curInvoice.Void(dtSelectedDate, sResult, ErrMsg) Then

                                    Dim mcb As New MCBClasses.MCBArTransaction(DT, curInvoice.ClientID, gUsr)
                                    mcb.ReverseMCBEntriesFromInvoiceId(curInvoice.InvoiceID, dtSelectedDate, gMgmtCoPostingDaysLimit, Me, sResult, True)
                                Else
                                    Call FsThemeFix()
                                    Exit Sub
                                End If

                                ' Clears the status text and sets Voided, then repaints the status
                                ' panel before closing, so anything reading curInvoice after close
                                ' sees it as voided.
                                InvoiceStatus = ""
                                curInvoice.Voided = True
                                pnlStatus.Refresh()
                                Close()
                            End If
                        End If

                    Else
                        Dim sWhere As String = ""
                        ' Central disbursing invoices are checked through a stored procedure that
                        ' returns a count. Any count above zero blocks the void.
                        If curInvoice.PaymentTypeID = Enums.PaymentTypes.CentralDisbursing Then
                            'prevent voiding Central Disbursing Invoices that have had payments made upon them
                            sWhere = "EXEC [CheckForCDPayments] " & xNullFunctions.iNull(curInvoice.InvoiceID, 1, True)
                            Dim uiCount As Integer = 0
                            DT.SelectScalarInteger(sWhere, uiCount, "")

                            If uiCount > 0 Then
                                Globals.MessageBox_THREADSAFE(Me, "This invoice is of type 'Central Disbursing' and has had payment(s) made upon it.  It cannot be voided.", gBrandName, MessageBoxButtons.OK, MessageBoxIcon.Information)
                                Call FsThemeFix()
                                Exit Sub
                            End If
                        End If

                        ' The application-layer service is built from the current connection and
                        ' user credentials. The loop below uses it to check each payment's GL
                        ' transaction for reconciliation. The first reconciled payment stops the
                        ' void.
                        Dim svc = New APApplicationLayer.APInvoiceEntry(DT.ConnectionString, DT.URL, DT.ConnectionType, gUsr.RefID, gUsr.Username, gUsr.Password, gUsr.DisplayFL)

                        For Each pmt As APClasses.Payment In curInvoice.Payments
                            If svc.IsPaymentReconciled(pmt.GLTransactionID) Then
                                Globals.MessageBox_THREADSAFE(Me, "Invoices with Payments that have been reconciled cannot be voided, you must first roll back the reconciliation for the payment in question.", gBrandName, MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
                                Call FsThemeFix()
                                Exit Sub
                            End If
                        Next

                        'prompt to void the invoice and all applied payments
                        Dim pmtCount As Integer = curInvoice.Payments.Count
                        ' Example: one payment reads "a payment", three read "3 payments".
                        Dim pluralMessage As String = If(pmtCount = 1, "a payment", pmtCount & " payments")
                        Dim message As String = "This invoice already has " & pluralMessage & " applied to it. Voiding an invoice requires voiding all applied payments as well. This operation cannot be undone." & vbCrLf & vbCrLf & "Are you sure you want to void this invoice and all applied payments?"
                        Dim voidResponse As DialogResult = Globals.MessageBox_THREADSAFE(Me, message, "Void Invoice & Payments", MessageBoxButtons.YesNo, MessageBoxIcon.Question)

                        If voidResponse = DialogResult.Yes Then
                            'Void logic

                            If reason.ShowDialog = Windows.Forms.DialogResult.OK = True Then
                                'prevent voiding of Avid payments to data file that has been submitted over 1 day from arbitrary number. (3pm EST)
                                If curInvoice.PaymentTypeID = Enums.PaymentTypes.Avid Then
                                    ' Cutoff checks apply only to external-processor payments that
                                    ' have actually been submitted, meaning their status is
                                    ' neither PENDING, ERRORED nor empty. Unsubmitted payments
                                    ' never reach this screening.
                                    If curInvoice.Payments.ToArray.Any(Function(p As APClasses.Payment) p.AvidSubmissionStatus <> "PENDING" AndAlso p.AvidSubmissionStatus <> "ERRORED" AndAlso p.AvidSubmissionStatus <> "") Then
                                        Dim tzEastern = TimeZoneInfo.FindSystemTimeZoneById("Eastern Standard Time")
                                        Dim currentDateEastern = TimeZoneInfo.ConvertTimeFromUtc(DateTime.UtcNow, tzEastern)
                                        ' The cutoff is 15:00 Eastern on the current Eastern date.
                                        ' afterCutOffDateTime is True from that moment until
                                        ' midnight.
                                        Dim currentCutOffDate = currentDateEastern.Date.AddHours(15)
                                        Dim afterCutOffDateTime = currentDateEastern >= currentCutOffDate
                                        Dim atLeastOneCurrentDayCutOffPayment As Boolean = False
                                        Dim atLeastOneCurrentDayCutOffError As Boolean = False
                                        Dim atLeastOnePreviousDayCutOffError As Boolean = False

                                        ' Each submitted payment starts as voidable. The loop
                                        ' stops at the first payment marked non-voidable, so at
                                        ' most one of the three flags can be set.
                                        For Each pmt As APClasses.Payment In curInvoice.Payments.ToArray.Where(Function(p As APClasses.Payment) p.AvidSubmissionStatus <> "PENDING" AndAlso p.AvidSubmissionStatus <> "ERRORED" AndAlso p.AvidSubmissionStatus <> "")
                                            pmt.AvidVoidable = True
                                            ' The submission time is shifted back by its stored
                                            ' offset in minutes, then converted from UTC to
                                            ' Eastern, so it can be compared with the Eastern
                                            ' cutoff.
                                            Dim paymentDateEastern = TimeZoneInfo.ConvertTimeFromUtc(pmt.AvidSubmissionDate.AddMinutes(-pmt.AvidSubmissionDateOffset), tzEastern)

                                            ' Submitted today: while it is still before 15:00 the
                                            ' payment stays voidable. After 15:00, a submission
                                            ' before the cutoff sets the prompt flag and one at or
                                            ' after it sets the blocking flag. For example, now
                                            ' 16:00, submitted 10:00 gives a prompt, submitted
                                            ' 15:30 blocks.
                                            If paymentDateEastern.Date = currentCutOffDate.Date Then
                                                If afterCutOffDateTime Then
                                                    If paymentDateEastern < currentCutOffDate Then
                                                        atLeastOneCurrentDayCutOffPayment = True
                                                    Else
                                                        atLeastOneCurrentDayCutOffError = True
                                                    End If
                                                    pmt.AvidVoidable = False
                                                    Exit For
                                                End If
                                            ElseIf paymentDateEastern < currentCutOffDate.AddDays(-1) OrElse afterCutOffDateTime Then
                                                atLeastOnePreviousDayCutOffError = True
                                                pmt.AvidVoidable = False
                                                Exit For
                                            End If
                                        Next

                                        ' Only the same-day, after-cutoff submission stops the
                                        ' void outright. The other two flags ask for confirmation,
                                        ' and the void continues if the user answers Yes.
                                        If atLeastOneCurrentDayCutOffError Then
                                            Globals.MessageBox_THREADSAFE(Me, "This invoice contains payments submitted to Avid after 3pm ET. This payments can be voided in Avid until the next business day prior to 3pm ET.", gBrandName, MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
                                            Call FsThemeFix()
                                            Exit Sub
                                        End If

                                        If atLeastOneCurrentDayCutOffPayment AndAlso Globals.MessageBox_THREADSAFE(Me, "This invoice contains payments submitted before 3pm ET and current time is after 3pm ET. This payments can be voided in Caliber but you must contact Avid support at support@avidxchange.com" & vbCrLf & vbCrLf & "Are you sure you want to void this invoice and all applied payments only in Caliber?", "Void Invoice & Payments", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.No Then
                                            Call FsThemeFix()
                                            Exit Sub
                                        End If

                                        If atLeastOnePreviousDayCutOffError AndAlso Globals.MessageBox_THREADSAFE(Me, "This invoice contains payments submitted in a previous day out of the limit time range. This payments can be voided in Caliber but you must contact Avid support at support@avidxchange.com" & vbCrLf & vbCrLf & "Are you sure you want to void this invoice and all applied payments only in Caliber?", "Void Invoice & Payments", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.No Then
                                            Call FsThemeFix()
                                            Exit Sub
                                        End If
                                    End If
                                End If
                                dtSelectedDate = CDate(reason.SelectedDate.ToShortDateString())
                                ' On the payment path, the closed-period check applies to every
                                ' invoice, not only to posted accrual invoices.
                                If dtSelectedDate <= CCSettings.GetLastClosingDate(curInvoice.ClientID, ClosingTypes.GL) Then
                                    If Not ClosedPeriodMsgBox(Me, gUsr, False, "") Then
                                        Call FsThemeFix()
                                        Exit Sub
                                    End If
                                End If
                                ' afterDeadline starts False and is handed to each
                                ' CheckVoidPostingDate call. The payment loop below runs only
                                ' while it is still False.
                                Dim afterDeadline As Boolean = False
                                'disallow entering of void date before GL Lock Down Date
                                If curInvoice.APPosted And curInvoice.APBasis = AccountingBasis.Accrual Then
                                    ' Same whole-day comparison as on the no-payment path: the
                                    ' void date may not fall before the invoice's GL posting date.
                                    If New DateTime(reason.SelectedDate.Year, reason.SelectedDate.Month, reason.SelectedDate.Day, 0, 0, 0) < New DateTime(curInvoice.PostingDate.Year, curInvoice.PostingDate.Month, curInvoice.PostingDate.Day, 0, 0, 0) Then
                                        MessageBox_THREADSAFE(Me, "This invoice has been posted to the GL as of " & curInvoice.PostingDate.ToShortDateString & " it cannot have a void date prior to the GL posting date.", gBrandName, MessageBoxButtons.OK, MessageBoxIcon.Information)
                                        Call FsThemeFix()
                                        Exit Sub
                                    End If
                                    Dim ioErrMsg As String = ""
                                    If Not New APClasses.MgmtCoFunctions().CheckVoidPostingDate(curInvoice.PostingDate, dtSelectedDate, ioErrMsg, afterDeadline, gUsr) Then
                                        MessageBox_THREADSAFE(Me, ioErrMsg, gBrandName, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                                        Call FsThemeFix()
                                        Exit Sub
                                    End If
                                End If
                                If afterDeadline = False Then
                                    ' Each payment that is not already voided has its payment date
                                    ' checked against the void date. The first failure shows its
                                    ' message and stops. Once afterDeadline reads True after a
                                    ' check, the remaining payments are skipped.
                                    For Each pmt As APClasses.Payment In curInvoice.Payments
                                        If Not pmt.Voided Then
                                            Dim ioErrMsgPayment As String = ""
                                            If Not New APClasses.MgmtCoFunctions().CheckVoidPostingDate(pmt.PaymentDate, dtSelectedDate, ioErrMsgPayment, afterDeadline, gUsr) Then
                                                MessageBox_THREADSAFE(Me, ioErrMsgPayment, gBrandName, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                                                Call FsThemeFix()
                                                Exit Sub
                                            End If
                                            If afterDeadline Then
                                                Exit For
                                            End If
                                        End If
                                    Next
                                End If

                                sResult = reason.ReasonText
                                ' Same success and failure handling as on the no-payment path. The
                                ' MCB reversal runs only after curInvoice.Void returns True.
                                If curInvoice.Void(dtSelectedDate, sResult, ErrMsg) Then
                                    Dim mcb As New MCBClasses.MCBArTransaction(DT, curInvoice.ClientID, gUsr)
                                    mcb.ReverseMCBEntriesFromInvoiceId(curInvoice.InvoiceID, dtSelectedDate, gMgmtCoPostingDaysLimit, Me, sResult, True)
                                Else
                                    Call FsThemeFix()
                                    Exit Sub
                                End If

                                InvoiceStatus = ""
                                curInvoice.Voided = True
                                pnlStatus.Refresh()
                                Close()
                            End If
                        End If

                        'End of void logic
                    End If
                End If
            Catch ex As Exception
                ' Errors inside the void logic are shown to the user rather than rethrown. The
                ' outer Catch therefore only logs failures from the Finally or the theme call.
                MessageBox_THREADSAFE(Me, ex.Message, gBrandName, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Finally
                ' Re-enables the button on every exit, including early returns and errors, because
                ' it was disabled before any prompt appeared.
                bbiVoidInvoice.Enabled = True
            End Try
            Call FsThemeFix()
        Catch ex As Exception
            Logging.Fault(GetType(frmInvoiceEntry).GetMethod(NameOf(bbiVoidInvoice_Click), Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, {GetType(Object), GetType(EventArgs)}, Nothing), ex)
            Throw
        Finally
            methodTimer.Stop()
            Logging.Log(GetType(frmInvoiceEntry).GetMethod(NameOf(bbiVoidInvoice_Click), Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, {GetType(Object), GetType(EventArgs)}, Nothing), methodTimer.ElapsedMilliseconds, "AP.New Invoice Entry")
        End Try
    End Sub

#End Region
#Region "Radio Click Events"

    '*****************************************************************************
    '*
    '* Radio Button Checked Changed:  Enable/disable the appropriate ddl's
    '*
    '*****************************************************************************
    Private Sub Payee_CheckedChanged(sender As Object, e As EventArgs) Handles _
        rVendor.CheckedChanged, rEmployee.CheckedChanged, rdoOtherPayee.CheckedChanged, rdoHomeowner.CheckedChanged
        ' Shared handler for all four payee radio buttons. It recomputes every control's
        ' visibility from the current Checked states, so it does not depend on which radio raised
        ' the event.
        Logging.Enter(GetType(frmInvoiceEntry).GetMethod(NameOf(Payee_CheckedChanged), Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, {GetType(Object), GetType(EventArgs)}, Nothing), "AP.New Invoice Entry", {sender, e}, False)
        Dim methodTimer As Stopwatch = Stopwatch.StartNew()
        Try
            Dim li As ListItem
            Dim iTermID As Integer

            ' The 1099-required and insurance-expired labels appear only for a checked vendor with
            ' a selection. Every other payee kind hides them.
            If (rVendor.Checked) Then
                If cboVendors.SelectedItem IsNot Nothing Then
                    curVendorID = CType(cboVendors.SelectedItem, APClasses.InvoiceEntry.Vendor).Id
                    lbl1099Required.Visible = IsVendor1099Required(curVendorID)
                    lblInsuranceExpired.Visible = IsInsuranceExpired(curVendorID)
                End If
            Else
                lbl1099Required.Visible = False
                lblInsuranceExpired.Visible = False
            End If

            pbVendorSwitch.Visible = rVendor.Checked
            pbViewVendor.Visible = rVendor.Checked
            pbViewEmployee.Visible = rEmployee.Checked And cboEmployees.SelectedItem IsNot Nothing
            pbViewOtherPayee.Visible = rdoOtherPayee.Checked And cboOtherPayees.SelectedItem IsNot Nothing
            pbViewOwner.Visible = rdoHomeowner.Checked And cboOwners.SelectedItem IsNot Nothing
            'Not sure if we'll ever be able to do this with diff mgmt cos
            pbViewOwner.Visible = False

            'Page load took too long when there are lots of records in the db.
            'Load when selected, and only once
            If rVendor.Checked Then
                ' Each list is loaded the first time its radio is checked, gated by its mbLoaded
                ' flag. Vendors are loaded with Nothing as the argument.
                If mbLoadedVendors = False Then
                    LoadVendors(Nothing)
                End If
            ElseIf rEmployee.Checked Then
                If mbLoadedEmployees = False Then
                    LoadEmployees()
                End If
            ElseIf rdoOtherPayee.Checked Then
                If mbLoadedOtherPayees = False Then
                    LoadOtherPayees()
                End If
            ElseIf rdoHomeowner.Checked Then
                If mbLoadedOwners = False Then
                    LoadOwners()
                End If
            End If

            ' The vendor code box always follows the vendor list's visibility.
            cboVendors.Visible = rVendor.Checked
            cboVendorCode.Visible = cboVendors.Visible
            cboEmployees.Visible = rEmployee.Checked
            cboOtherPayees.Visible = rdoOtherPayee.Checked
            cboOwners.Visible = rdoHomeowner.Checked

            If cboEmployees.Visible Then
                cboEmployees.Focus()
            End If

            If cboOtherPayees.Visible Then
                cboOtherPayees.Focus()
            End If

            If cboOwners.Visible Then
                cboOwners.Focus()
            End If

            ' Vendor branch: payment methods are refreshed, then the vendor's default term is
            ' selected and curVendorID is set before vendor codes load.
            If cboVendors.Visible Then
                FocusVendorSection(False)
                LoadPaymentMethodsForSelectedVendor()
                If Not cboVendors.SelectedItem Is Nothing Then
                    ' PaymentTypesTerms must hold a colon followed by an integer. The part after
                    ' the first colon is the term ID; for example, "2:5" gives 5.
                    iTermID = CInt(CType(cboVendors.SelectedItem, APClasses.InvoiceEntry.Vendor).PaymentTypesTerms.Split(CChar(":"))(1))
                    ' Selects the term list item whose Value equals that ID. If none matches, the
                    ' current term selection is left as it is.
                    For Each li In CType(cboPaymentTerms.Items, DevExpress.XtraEditors.Repository.ComboBoxItemCollection)
                        If li.Value = iTermID Then
                            cboPaymentTerms.SelectedItem = li
                            Exit For
                        End If
                    Next
                    curVendorID = CType(cboVendors.SelectedItem, APClasses.InvoiceEntry.Vendor).Id

                    LoadVendorCodes()
                End If

            Else
                ' Non-vendor branch: after payment methods are refreshed, the method matching the
                ' invoice's PaymentTypeID is reselected. With no invoice loaded, the second item
                ' (index 1) is chosen.
                LoadPaymentMethodsForSelectedVendor()

                If curInvoice IsNot Nothing Then
                    Dim payeeListItem As ListItem

                    For Each payeeListItem In CType(cboPaymentMethods.Items, DevExpress.XtraEditors.Repository.ComboBoxItemCollection)
                        If payeeListItem.Value = curInvoice.PaymentTypeID Then
                            cboPaymentMethods.SelectedItem = payeeListItem
                            Exit For
                        End If
                    Next

                Else
                    cboPaymentMethods.SelectedIndex = 1
                End If
            End If
            Call FsThemeFix()

        Catch ex As Exception
            Logging.Fault(GetType(frmInvoiceEntry).GetMethod(NameOf(Payee_CheckedChanged), Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, {GetType(Object), GetType(EventArgs)}, Nothing), ex)
            Throw
        Finally
            methodTimer.Stop()
            Logging.Log(GetType(frmInvoiceEntry).GetMethod(NameOf(Payee_CheckedChanged), Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, {GetType(Object), GetType(EventArgs)}, Nothing), methodTimer.ElapsedMilliseconds, "AP.New Invoice Entry")
        End Try
    End Sub

    Private Sub cboOtherPayees1_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboOtherPayees.SelectedIndexChanged
        Logging.Enter(GetType(frmInvoiceEntry).GetMethod(NameOf(cboOtherPayees1_SelectedIndexChanged), Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, {GetType(Object), GetType(EventArgs)}, Nothing), "AP.New Invoice Entry", {sender, e}, False)
        Dim methodTimer As Stopwatch = Stopwatch.StartNew()
        Dim newPayee As frmPayee
        Try
            ' The view button appears only when the other-payee radio is checked and an item is
            ' selected. Everything below runs only in that case.
            pbViewOtherPayee.Visible = (cboOtherPayees.SelectedItem IsNot Nothing) And (rdoOtherPayee.Checked)
            If pbViewOtherPayee.Visible Then
                If cboOtherPayees.SelectedItem IsNot Nothing Then
                    ' A plain ListItem here, rather than a Payee object, is the add-new entry.
                    ' Choosing it opens an empty payee form for the current client.
                    If TypeOf cboOtherPayees.SelectedItem Is ListItem Then

                        'always create a new Payee for just in time add using the form
                        Dim newPayeeID As Integer

                        'Create new Payee
                        newPayee = New frmPayee(Nothing, Nothing, False, False, curClientID)
                        ' On OK, the list is reloaded and the new payee is found by ID. If the
                        ' dialog is cancelled, the ListItem stays selected.
                        If newPayee.ShowDialog() = DialogResult.OK Then
                            newPayeeID = newPayee.Payee.PayeeID
                            LoadOtherPayees()

                            ' The search starts at index 1 and casts each item to Payee, so it
                            ' assumes every item from index 1 on is a Payee. Setting SelectedIndex
                            ' raises this handler again, but the newly selected item is a Payee,
                            ' so the add-new form does not reopen.
                            For i = 1 To CType(cboOtherPayees.Items, DevExpress.XtraEditors.Repository.ComboBoxItemCollection).Count - 1
                                If CType(CType(cboOtherPayees.Items, DevExpress.XtraEditors.Repository.ComboBoxItemCollection)(i), APClasses.Payee).PayeeID = newPayeeID Then
                                    cboOtherPayees.SelectedIndex = i
                                    Exit For
                                End If
                            Next
                        End If
                    End If

                    ' Runs whether or not a new payee was added, so the payment methods match
                    ' whatever is selected now.
                    LoadPaymentMethodsForSelectedVendor()
                End If
            End If

            Call FsThemeFix()
        Catch ex As Exception
            Logging.Fault(GetType(frmInvoiceEntry).GetMethod(NameOf(cboOtherPayees1_SelectedIndexChanged), Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, {GetType(Object), GetType(EventArgs)}, Nothing), ex)
            Throw
        Finally
            methodTimer.Stop()
            Logging.Log(GetType(frmInvoiceEntry).GetMethod(NameOf(cboOtherPayees1_SelectedIndexChanged), Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, {GetType(Object), GetType(EventArgs)}, Nothing), methodTimer.ElapsedMilliseconds, "AP.New Invoice Entry")
        End Try
    End Sub

#End Region

End Class
