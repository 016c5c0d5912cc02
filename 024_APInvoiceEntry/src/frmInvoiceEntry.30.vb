' Event handlers for the invoice entry form that keep the Ready to Pay, Rejected, posting date,
' recurring and status controls consistent with each other and with curInvoice. User-driven
' changes queue workflow actions in curInvoice.NewWorkFlowActions, and bIsLoading keeps the form's
' own loading from counting as edits or queuing actions. InvoiceStatus is shared state: the
' payment history handler clears it and the status panel's Paint handler rebuilds and draws it.
' Every handler logs entry, times itself with a Stopwatch, logs and rethrows any exception, and
' logs the elapsed milliseconds in Finally.
Imports System.Reflection
Imports Common_Objects
Partial Public Class frmInvoiceEntry
    Inherits DevExpress.XtraEditors.XtraForm

#Region " V A R I A B L E S / P R O P E R T I E S "

#End Region

#Region " C O N T R O L S "

#End Region

#Region " E V E N T S "

    Private Sub chkReadyToPay_CheckedChanged( _
    ByVal sender As Object, _
    ByVal e As EventArgs) _
    Handles chkReadyToPay.CheckedChanged
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "AP.New Invoice Entry", New Object() {sender, e}, False)
        Dim _stopwatch As Stopwatch = Stopwatch.StartNew()
        Try
            ' Only a user change marks the form dirty; values set while loading do not.
            If bIsLoading = False Then
                mBChanged = True
            End If
            If chkReadyToPay.Checked = True And bIsLoading = False Then
                ' An invoice whose payment method is ManualWithOnlineInvoice cannot be made ready
                ' to pay, so the box is turned back off and its date cleared before anything else
                ' runs.
                If cboPaymentMethods.SelectedItem IsNot Nothing AndAlso CType(cboPaymentMethods.SelectedItem, ListItem).Value = AlmeVo.Enums.PaymentTypes.ManualWithOnlineInvoice Then
                    Common_Objects.Globals.MessageBox_THREADSAFE(Me, "A suitable payment method must be selected before this Invoice can be made Ready to Pay.", AlmeVo.Globals.gBrandName, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    chkReadyToPay.Checked = False
                    dtpReadyToPay.Value = Date.MinValue
                    Exit Sub
                End If
            ElseIf chkReadyToPay.Checked = False And bIsLoading = False Then
                ' The opposite rule for unchecking: a method whose list value is -1, or -2 on an
                ' invoice that is not voided, must stay ready to pay, so the box is re-checked and
                ' its date copied from the payment date.
                If Me.cboPaymentMethods.SelectedItem IsNot Nothing AndAlso (CType(cboPaymentMethods.SelectedItem, ListItem).Value = -1 _
                  Or (CType(cboPaymentMethods.SelectedItem, ListItem).Value = -2 And Not curInvoice.Voided)) Then
                    Common_Objects.Globals.MessageBox_THREADSAFE(Me, "Manual or On-Line payments can not be unmarked as ready to pay.", AlmeVo.Globals.gBrandName, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    chkReadyToPay.Checked = True
                    dtpReadyToPay.Value = dtpPaymentDate.Value
                    Exit Sub
                End If
            End If
            'If I need to use DTP value it should follow structure above
            If chkReadyToPay.Checked = True AndAlso curBasis = AlmeVo.Enums.AccountingBasis.AccrualBasis Then
                If chkPostToGL.Checked = False Then chkReadyToPay.Checked = False
            End If
            ' The date can only be edited while the box is checked and the form is not read-only.
            dtpReadyToPay.Enabled = chkReadyToPay.Checked And bReadOnly = False
            ' 1/1/2000 and any date on or before 12/31/1899 count as "no date", so checking the
            ' box on such a value defaults it to today.
            If bIsLoading = False And chkReadyToPay.Checked = True And (GetDTPValue_THREADSAFE(dtpReadyToPay) = #1/1/2000# Or GetDTPValue_THREADSAFE(dtpReadyToPay) = #1/1/2000# Or GetDTPValue_THREADSAFE(dtpReadyToPay) <= #12/31/1899#) Then
                SetDTPValue_THREADSAFE(dtpReadyToPay, Today)
            End If
            ' Workflow actions pair up within a session: checking queues ApproveforPayment once;
            ' unchecking removes that pending action if it is there, otherwise queues the action
            ' that takes the payment off the scheduled board. For example, check then uncheck
            ' leaves neither action queued.
            If bIsLoading = False Then
                If curInvoice IsNot Nothing Then
                    If chkReadyToPay.Checked = True Then
                        If curInvoice.NewWorkFlowActions.Contains(AlmeVo.Enums.WorkFlowActionTypes.ApproveforPayment) = False Then
                            curInvoice.NewWorkFlowActions.Add(AlmeVo.Enums.WorkFlowActionTypes.ApproveforPayment)
                        End If
                    Else
                        If curInvoice.NewWorkFlowActions.Contains(AlmeVo.Enums.WorkFlowActionTypes.ApproveforPayment) = True Then
                            curInvoice.NewWorkFlowActions.Remove(AlmeVo.Enums.WorkFlowActionTypes.ApproveforPayment)
                        Else
                            If chkReadyToPay.Checked = False Then curInvoice.NewWorkFlowActions.Add(AlmeVo.Enums.WorkFlowActionTypes.ReTakethispaymentoffthescheduledboard)
                        End If
                    End If
                End If
            End If

            ' When the box is unchecked and the selected payment method matches
            ' mManuallyAddedPaymentTypeID, the payment method combo is enabled again so the type
            ' can be changed.
            If chkReadyToPay.Checked = False AndAlso
                bIsLoading = False AndAlso
                GetComboSelectedItemTHREADSAFE(cboPaymentMethods) IsNot Nothing AndAlso
                mManuallyAddedPaymentTypeID IsNot Nothing AndAlso
                CType(GetComboSelectedItemTHREADSAFE(cboPaymentMethods), ListItem).Value = mManuallyAddedPaymentTypeID.Value Then

                'User has unchecked the ready to pay box in the Invoice Entry page and now we want to re-enable the ability 
                'to change the Payment type and unschedule it if necessary.
                SetControlEnable_THREADSAFE(cboPaymentMethods, True)
            End If

            FsThemeFix() 'Dark Theme
        Catch objException As Exception
            ' Throw rethrows the same exception after logging, and Finally still records the
            ' elapsed time.
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), objException)
            Throw
        Finally
            _stopwatch.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), _stopwatch.ElapsedMilliseconds, "AP.New Invoice Entry")
        End Try
    End Sub

    Private Sub chkRejected_CheckedChanged( _
    ByVal sender As Object, _
    ByVal e As EventArgs) _
    Handles chkRejected.CheckedChanged
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "AP.New Invoice Entry", New Object() {sender, e}, False)
        Dim _stopwatch As Stopwatch = Stopwatch.StartNew()
        Try
            ' Unchecking clears who rejected it; bRejected mirrors the box and the rejected-by
            ' combo is only usable while it is checked. These steps run during loading too.
            If chkRejected.Checked = False Then cboRejectedBy.SelectedIndex = -1
            bRejected = chkRejected.Checked
            cboRejectedBy.Enabled = chkRejected.Checked

            ' Only unchecking changes the edit status; checking keeps whatever status was in
            ' force, and SetSettingsBasedOnEditStatus applies it in either case.
            If chkRejected.Checked = False Then
                mEditStatus = EditStatuses.UnlockEverything
            End If

            SetSettingsBasedOnEditStatus()

            ' Same placeholder-date rule as Ready to Pay: a 1/1/2000 or pre-1900 rejected date
            ' becomes today.
            If bIsLoading = False And chkRejected.Checked = True And (GetDTPValue_THREADSAFE(dtpRejected) = #1/1/2000# Or GetDTPValue_THREADSAFE(dtpRejected) = #1/1/2000# Or GetDTPValue_THREADSAFE(dtpRejected) <= #12/31/1899#) Then
                SetDTPValue_THREADSAFE(dtpRejected, Today)
            End If
            ' RejectPayment is queued once on check and removed again on uncheck; if it was not
            ' pending, unchecking queues ReversePaymentRejection instead.
            If bIsLoading = False Then
                If curInvoice IsNot Nothing Then
                    If chkRejected.Checked = True Then
                        If curInvoice.NewWorkFlowActions.Contains(AlmeVo.Enums.WorkFlowActionTypes.RejectPayment) = False Then
                            curInvoice.NewWorkFlowActions.Add(AlmeVo.Enums.WorkFlowActionTypes.RejectPayment)
                        End If
                    Else
                        If curInvoice.NewWorkFlowActions.Contains(AlmeVo.Enums.WorkFlowActionTypes.RejectPayment) = True Then
                            curInvoice.NewWorkFlowActions.Remove(AlmeVo.Enums.WorkFlowActionTypes.RejectPayment)
                        Else
                            If chkRejected.Checked = False Then curInvoice.NewWorkFlowActions.Add(AlmeVo.Enums.WorkFlowActionTypes.ReversePaymentRejection)
                        End If
                    End If
                End If
            End If
            ' Runs on every change, including during loading.
            SetCommentsTextBoxSettings()

            FsThemeFix() 'Dark Theme
        Catch objException As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), objException)
            Throw
        Finally
            _stopwatch.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), _stopwatch.ElapsedMilliseconds, "AP.New Invoice Entry")
        End Try
    End Sub

    Private Sub dtpPostingDate_ValueChanged( _
    ByVal sender As Object, _
    ByVal e As EventArgs) _
    Handles dtpPostingDate.ValueChanged
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "AP.New Invoice Entry", New Object() {sender, e}, False)
        Dim _stopwatch As Stopwatch = Stopwatch.StartNew()
        Try
            ' Nothing is synchronised unless Post to GL is checked and the posting date picker is
            ' shown.
            If chkPostToGL.Checked = True And dtpPostingDate.Visible Then
                ' A date before 1900 is treated as empty and replaced by the stored posting date
                ' when that is valid, or by today otherwise.
                If dtpPostingDate.Value < #1/1/1900# Then
                    If curInvoice.PostingDate > #1/1/1900# Then
                        dtpPostingDate.Value = curInvoice.PostingDate
                    Else
                        dtpPostingDate.Value = Date.Today
                    End If
                End If

                ' For an invoice already posted under accrual basis, loading exits here so line
                ' items are left alone. After loading, only the calendar day is compared, so 3/5
                ' 09:00 against a stored 3/5 14:00 passes, while any other day is put back to the
                ' stored date.
                If curInvoice IsNot Nothing AndAlso (curInvoice.APPosted = True And curInvoice.APBasis = AlmeVo.Enums.AccountingBasis.AccrualBasis) Then
                    If bIsLoading = False Then
                        If New Date(curInvoice.PostingDate.Year, curInvoice.PostingDate.Month, curInvoice.PostingDate.Day, 0, 0, 0) <> New Date(Me.dtpPostingDate.Value.Year, Me.dtpPostingDate.Value.Month, Me.dtpPostingDate.Value.Day, 0, 0, 0) Then
                            ' When mRunTelleVanAutomatedFix is set, the message is skipped, but
                            ' the posting date is still put back to the stored value below.
                            If Not mRunTelleVanAutomatedFix Then
                                Common_Objects.Globals.MessageBox_THREADSAFE(Me, "A posting date cannot be changed on an invoice that has been posted to GL.  You must first uncheck post to gl and save, then the date can be changed.", AlmeVo.Globals.gBrandName, MessageBoxButtons.OK, MessageBoxIcon.Information)
                            End If
                            Me.dtpPostingDate.Value = curInvoice.PostingDate
                            Exit Sub
                        End If
                    Else
                        Exit Sub
                    End If
                End If

                ' Copies the posting date to every grid row and to the matching line item: the row
                ' gets the date value, the item its short date string.
                For i As Integer = 0 To gvILIS.RowCount - 1
                    If gvILIS.GetRow(i) IsNot Nothing Then
                        ' Relies on grid row i and the form's default indexer position i referring
                        ' to the same line item.
                        Dim ili As APClasses.InvoiceLineItem = Me(i)
                        gvILIS.GetRow(i)("Posting Date") = Me.dtpPostingDate.Value
                        ili.PostingDate = dtpPostingDate.Value.ToShortDateString
                        ' Only Unchanged items are moved to Updated; items in any other state keep
                        ' it.
                        If ili.State = AlmeVo.Enums.ObjectStates.Unchanged Then
                            ili.State = AlmeVo.Enums.ObjectStates.Updated
                        End If
                    End If
                Next
            End If
            FsThemeFix()  'Dark Theme
        Catch objException As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), objException)
            Throw
        Finally
            _stopwatch.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), _stopwatch.ElapsedMilliseconds, "AP.New Invoice Entry")
        End Try
    End Sub

    Private Sub chkRecurring_CheckedChanged( _
    ByVal sender As Object, _
    ByVal e As EventArgs) _
    Handles chkRecurring.CheckedChanged
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "AP.New Invoice Entry", New Object() {sender, e}, False)
        Dim _stopwatch As Stopwatch = Stopwatch.StartNew()
        Try
            ' The recurring options and the schedule button follow the Recurring box; no dirty
            ' flag or workflow action is involved.
            chkUsePreviousAmounts.Enabled = chkRecurring.Checked
            lblCategory.Enabled = chkRecurring.Checked
            cboRecurringCategory.Enabled = chkRecurring.Checked
            btnSchedule.Enabled = chkRecurring.Checked
        Catch objException As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), objException)
            Throw
        Finally
            _stopwatch.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), _stopwatch.ElapsedMilliseconds, "AP.New Invoice Entry")
        End Try
    End Sub

    Private Sub bbiPaymentHistory_Click( _
    ByVal sender As Object, _
    ByVal e As EventArgs) _
    Handles bbiPaymentHistory.ItemClick
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "AP.New Invoice Entry", New Object() {sender, e}, False)
        Dim _stopwatch As Stopwatch = Stopwatch.StartNew()
        Try
            ' The dialog is modal, so the flags read below reflect what happened in it.
            Dim _frmPaymentHistory As New frmPaymentHistory(curInvoice)
            _frmPaymentHistory.ShowDialog()

            ' Clearing the cached status makes the next paint of pnlStatus rebuild it from
            ' curInvoice.
            InvoiceStatus = ""
            If _frmPaymentHistory.NeedToSaveInvoice = True Then
                ' The save runs before the line items are reloaded when both are requested.
                btnSave.PerformClick()
            End If
            If _frmPaymentHistory.NeedToReloadLineItems = True Then
                LoadCurrentInvoiceLineItems()
            End If
            ' Disposed only after its flags are read, since a form shown with ShowDialog is not
            ' disposed on close.
            _frmPaymentHistory.Dispose()

            UpdatePanel_THREADSAFE(pnlStatus)

            FsThemeFix()             'Dark Theme
        Catch objException As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), objException)
            Throw
        Finally
            _stopwatch.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), _stopwatch.ElapsedMilliseconds, "AP.New Invoice Entry")
        End Try
    End Sub

    Private Sub pnlStatus_Paint( _
        ByVal sender As Object, _
        ByVal e As PaintEventArgs) _
        Handles pnlStatus.Paint
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "AP.New Invoice Entry", New Object() {sender, e}, False)
        Dim _stopwatch As Stopwatch = Stopwatch.StartNew()
        Try
            ' With no cached status, ready to pay shows curInvoice.Status and caches it, unless it
            ' begins "Ready to pay since" or "Rejected by", in which case nothing is drawn. A
            ' voided invoice shows its status without caching it; otherwise the cache is cleared.
            Dim mStatus As String = ""
            If curInvoice IsNot Nothing And String.IsNullOrEmpty(InvoiceStatus.Trim) Then
                If chkReadyToPay.Checked = True Then
                    mStatus = curInvoice.Status
                    If mStatus.StartsWith("Ready to pay since") = False And mStatus.StartsWith("Rejected by") = False Then
                        InvoiceStatus = mStatus
                    Else
                        mStatus = ""
                    End If

                ElseIf curInvoice.Voided = True Then
                    mStatus = curInvoice.Status
                Else
                    InvoiceStatus = ""
                    mStatus = InvoiceStatus
                End If

            ElseIf Not String.IsNullOrEmpty(InvoiceStatus.Trim) Then
                ' A cached status is drawn unless it begins "On Hold since".
                If InvoiceStatus.StartsWith("On Hold since") = False And mStatus.StartsWith("Rejected by") = False Then
                    mStatus = InvoiceStatus
                End If
            End If

            ' The text is wrapped in asterisks, upper-cased and centred: for a 600-pixel panel and
            ' 200-pixel text, x = (600 - 200) / 2 = 200. The font is disposed by the Using block.
            If String.IsNullOrEmpty(mStatus.Trim) = False Then
                mStatus = "*** " & mStatus & " ***"
                Using font As New Font("Arial", 18, System.Drawing.FontStyle.Regular)
                    With e.Graphics
                        .DrawString(mStatus.ToUpper, font, Brushes.DarkRed, CInt((Me.pnlStatus.Width - .MeasureString(mStatus.ToUpper, font, 0).Width) / 2), CInt((Me.pnlStatus.Height - .MeasureString(mStatus.ToUpper, font, 0).Height) / 2))
                    End With
                End Using
            End If

            ' The exact status "Paid" hides the board override and locks Ready to Pay; since this
            ' happens in Paint, it takes effect only once the panel repaints.
            If InvoiceStatus = "Paid" Then
                pbBoardOverride.Visible = False
                chkReadyToPay.Enabled = False
            End If
            FsThemeFix()
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            _stopwatch.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), _stopwatch.ElapsedMilliseconds, "AP.New Invoice Entry")
        End Try
    End Sub

    Private Sub bbiAddNewInvoice_Click( _
    ByVal sender As Object, _
    ByVal e As EventArgs) _
    Handles bbiAddNewInvoice.ItemClick
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "AP.New Invoice Entry", New Object() {sender, e}, False)
        Dim _stopwatch As Stopwatch = Stopwatch.StartNew()
        Try
            ' Permissions are reloaded before the form is cleared, and a GLItemsExist lock from
            ' the previous invoice is lifted so the new one starts unlocked; any other edit status
            ' carries over.
            LoadPermissions()

            If mEditStatus = EditStatuses.GLItemsExist Then mEditStatus = EditStatuses.UnlockEverything

            ClearFormForNew()
            FsThemeFix()  'Dark Theme
        Catch objException As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), objException)
            Throw
        Finally
            _stopwatch.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), _stopwatch.ElapsedMilliseconds, "AP.New Invoice Entry")
        End Try
    End Sub

#End Region

End Class
