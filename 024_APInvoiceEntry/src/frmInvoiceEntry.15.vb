' Saves the invoice open on the entry form. Control values are copied onto curInvoice and
' persisted with Invoice.Save. Approval rows whose earlier workflow stage is no longer complete
' are then reset. When the payment method or a zero total calls for it, a payment is created
' silently through AP.frmPayment. The method shares form state with the rest of the partial class:
' curInvoice, _Saving, mBChanged, mEditStatus and mManuallyAddedPaymentTypeID are read or updated
' here, and most control access goes through the *_THREADSAFE helpers.
Imports APClasses
Imports System.Data.SqlClient
Imports AlmeVo
Imports ControlsLib
Imports Common_Objects
Imports SharedObjects
Imports AP
Imports APApplicationLayer.ApplicationLayerModule
Imports APApplicationLayer.Caliber.Business.BusinessConstants.BusConst

Partial Public Class frmInvoiceEntry

#Region "Methods"

#Region "Subs"


#Region "Invoice"
    ''' <summary>
    ''' Returns True when the invoice (and any payment) was stored; on False, erMsg holds the
    ''' reason. bReloadInvoice is set True only when a payment was created, so the caller knows the
    ''' in-memory invoice is stale.
    ''' </summary>
    Private Function SaveInvoice(ByRef erMsg As String, ByRef bReloadInvoice As Boolean) As Boolean
        Try
            ' _Saving stays True for the whole attempt; the Finally block resets it on every exit,
            ' including early Returns and exceptions.
            _Saving = True

            ' With no invoice loaded, a new Invoice is built from the data connection settings and
            ' the current user's RefID, so the save inserts rather than updates.
            If curInvoice Is Nothing Then curInvoice = New Invoice(DT.ConnectionString, DT.URL, DT.ConnectionType, gUsr.RefID)
            ' Checks the invoice's InvoiceID and LastModified before anything is written; any
            ' exception it raises is caught below, logged, and returned as erMsg with False.
            Call New Telmevia.AP.BLL.APValidate(DT).ValidateAPInvoiceModifiedBy(Me.curInvoice.InvoiceID,
               Me.curInvoice.LastModified)

            ' bCreatePayment and bDoManualPayment come from the payment-method sentinels;
            ' bDoMemoPayment is set later when the total is zero and then overrides
            ' bCreatePayment.
            Dim bCreatePayment As Boolean = False
            Dim bDoManualPayment As Boolean = False
            Dim bDoMemoPayment As Boolean = False
            Dim sql As String = ""
            Dim comments As String = ""
            ' Action comments are taken only while that box is enabled; otherwise an empty string
            ' is stored on the invoice.
            If ShouldActionCommentsBeEnabled() Then
                comments = GetMLTextBoxText_THREADSAFE(txtActionComments)
            End If

            ' IsValidated fills erMsg itself; on failure nothing on curInvoice is changed.
            If IsValidated(erMsg) Then
                curInvoice.Comments = comments
                ' Payment-method values -1 and -2 request an immediate payment: -1 is manual and
                ' uses the typed check number, -2 uses "On-Line" as the check number (see the
                ' payment block below).
                If GetComboSelectedItemTHREADSAFE(cboPaymentMethods) IsNot Nothing AndAlso ((DirectCast(GetComboSelectedItemTHREADSAFE(cboPaymentMethods), ListItem).Value = -1 Or DirectCast(GetComboSelectedItemTHREADSAFE(cboPaymentMethods), ListItem).Value = -2)) Then
                    bCreatePayment = True
                    If DirectCast(GetComboSelectedItemTHREADSAFE(cboPaymentMethods), ListItem).Value = -1 Then bDoManualPayment = True
                End If
                With Me.curInvoice
                    ' The client item supplies ClientID, APBasis and APAccountID together; with no
                    ' client selected the invoice keeps its previous values.
                    If GetInvoiceEntryComboBoxSelectedItemTHREADSAFE(cboClients) IsNot Nothing Then
                        .ClientID = DirectCast(GetInvoiceEntryComboBoxSelectedItemTHREADSAFE(cboClients), InvoiceClient).ClientID
                        .APBasis = DirectCast(GetInvoiceEntryComboBoxSelectedItemTHREADSAFE(cboClients), InvoiceClient).APBasis
                        .APAccountID = DirectCast(GetInvoiceEntryComboBoxSelectedItemTHREADSAFE(cboClients), InvoiceClient).APAccountID
                    End If
                    ' Payee fields are written only for non-refund invoices. The radio buttons are
                    ' tested in order (vendor, employee, owner, other), so the first checked one
                    ' wins. If its combo is empty, PayeeType changes but PayeeID and PayeeName
                    ' keep their earlier values.
                    If .Refund = False Then
                        If GetRadioButtonValue_THREADSAFE(rVendor) = True Then
                            .PayeeType = Enums.ObjectTypes.Vendor
                            If GetInvoiceEntryComboBoxSelectedItemTHREADSAFE(cboVendors) IsNot Nothing Then .PayeeID = DirectCast(GetInvoiceEntryComboBoxSelectedItemTHREADSAFE(cboVendors), APClasses.InvoiceEntry.Vendor).Id
                            If GetInvoiceEntryComboBoxSelectedItemTHREADSAFE(cboVendors) IsNot Nothing Then .PayeeName = DirectCast(GetInvoiceEntryComboBoxSelectedItemTHREADSAFE(cboVendors), APClasses.InvoiceEntry.Vendor).Name
                        ElseIf GetRadioButtonValue_THREADSAFE(rEmployee) = True Then
                            .PayeeType = Enums.ObjectTypes.Employee
                            If GetInvoiceEntryComboBoxSelectedItemTHREADSAFE(cboEmployees) IsNot Nothing Then .PayeeID = CInt(DirectCast(GetInvoiceEntryComboBoxSelectedItemTHREADSAFE(cboEmployees), ListItem).Value)
                            If GetInvoiceEntryComboBoxSelectedItemTHREADSAFE(cboEmployees) IsNot Nothing Then .PayeeName = DirectCast(GetInvoiceEntryComboBoxSelectedItemTHREADSAFE(cboEmployees), ListItem).Text
                        ElseIf GetRadioButtonValue_THREADSAFE(rdoHomeowner) = True Then
                            .PayeeType = Enums.ObjectTypes.Owner
                            If GetInvoiceEntryComboBoxSelectedItemTHREADSAFE(cboOwners) IsNot Nothing Then .PayeeID = CInt(DirectCast(GetInvoiceEntryComboBoxSelectedItemTHREADSAFE(cboOwners), ListItem).Value)
                            If GetInvoiceEntryComboBoxSelectedItemTHREADSAFE(cboOwners) IsNot Nothing Then .PayeeName = DirectCast(GetInvoiceEntryComboBoxSelectedItemTHREADSAFE(cboOwners), ListItem).Text
                        ElseIf GetRadioButtonValue_THREADSAFE(rdoOtherPayee) = True Then
                            .PayeeType = Enums.ObjectTypes.Other
                            If GetInvoiceEntryComboBoxSelectedItemTHREADSAFE(cboOtherPayees) IsNot Nothing Then .PayeeID = DirectCast(GetInvoiceEntryComboBoxSelectedItemTHREADSAFE(cboOtherPayees), APClasses.Payee).PayeeID
                            If GetInvoiceEntryComboBoxSelectedItemTHREADSAFE(cboOtherPayees) IsNot Nothing Then .PayeeName = DirectCast(GetInvoiceEntryComboBoxSelectedItemTHREADSAFE(cboOtherPayees), APClasses.Payee).PayeeName
                        End If
                    End If
                    ' Bank GL account and cost center are overwritten only when something is
                    ' selected; an empty combo leaves the stored ID untouched.
                    If GetInvoiceEntryComboBoxSelectedItemTHREADSAFE(cboBankGLAccounts) IsNot Nothing Then .PaymentGLAccountID1 = CInt(DirectCast(GetInvoiceEntryComboBoxSelectedItemTHREADSAFE(cboBankGLAccounts), ListItem).Value)
                    If GetComboSelectedItemTHREADSAFE(cmbCostCenter) IsNot Nothing Then .PaymentCCID = CType(GetComboSelectedItemTHREADSAFE(cmbCostCenter), ComboObj).ID
                    .InvoiceNumber = GetTextBoxText_THREADSAFE(txtInvoiceNumber)
                    .VendorNotes = GetMLTextBoxText_THREADSAFE(txtVendorNotes)
                    .PONumber = GetTextBoxText_THREADSAFE(txtPONumber)
                    ' Payment terms also need a non-empty display string, so a blank placeholder
                    ' item does not overwrite AcctTermID.
                    If GetComboSelectedItemTHREADSAFE(cboPaymentTerms) IsNot Nothing AndAlso GetComboSelectedItemTHREADSAFE(cboPaymentTerms).ToString <> "" Then .AcctTermID = CInt(DirectCast(GetComboSelectedItemTHREADSAFE(cboPaymentTerms), ListItem).Value)


                    'Now only use ids for payment types.
                    If GetComboSelectedItemTHREADSAFE(cboPaymentMethods) IsNot Nothing Then
                        ' A payment type that was manually added to the list cannot be saved. The
                        ' method returns before Save, and mManuallyAddedPaymentTypeID is left set
                        ' because the clearing line at the end is skipped.
                        If mManuallyAddedPaymentTypeID.HasValue AndAlso DirectCast(GetComboSelectedItemTHREADSAFE(cboPaymentMethods), ListItem).Value = mManuallyAddedPaymentTypeID.Value Then
                            erMsg = "The selected payment type is not permitted for this invoice. Please select a valid payment type before saving."
                            Return False
                        End If
                        ' The raw list value is cast straight to PaymentTypes, so the -1 and -2
                        ' sentinels are stored as those numeric enum values.
                        .PaymentTypeID = CType(DirectCast(GetComboSelectedItemTHREADSAFE(cboPaymentMethods), ListItem).Value, Enums.PaymentTypes)
                    End If


                    .CombinePayments = GetCheckBoxValue_THREADSAFE(chkCombine)

                    ' The invoice amount is the form's extended total, which also decides the zero
                    ' and negative cases further down.
                    .Amount = Me.ExtendedTotal
                    .InvoiceDate = GetDTPValue_THREADSAFE(dtpInvoiceDate)
                    .DueDate = GetDTPValue_THREADSAFE(dtpDueDate)
                    .Received = GetCheckBoxValue_THREADSAFE(chkReceived)
                    ' Each status checkbox follows one pattern. When checked, its date is read
                    ' from the picker. When unchecked, only the picker is reset (Received to
                    ' today, the others to 1/1/2000); the invoice's date property is not cleared.
                    If .Received Then
                        .ReceivedDate = GetDTPValue_THREADSAFE(dtpReceived)
                    Else
                        SetDTPValue_THREADSAFE(dtpReceived, Date.Today)
                    End If
                    .Validated = GetCheckBoxValue_THREADSAFE(chkValidated)
                    If .Validated Then
                        .ValidatedDate = GetDTPValue_THREADSAFE(dtpValidated)
                    Else
                        SetDTPValue_THREADSAFE(dtpValidated, #1/1/2000#)
                    End If
                    .OnHold = GetCheckBoxValue_THREADSAFE(chkOnHold)
                    If .OnHold Then
                        .OnHoldDate = GetDTPValue_THREADSAFE(dtpOnHold)
                    Else
                        SetDTPValue_THREADSAFE(dtpOnHold, #1/1/2000#)
                    End If
                    .APApproved = GetCheckBoxValue_THREADSAFE(chkAPApproved)
                    If .APApproved Then
                        .APApprovedDate = GetDTPValue_THREADSAFE(dtpAPApproved)
                    Else
                        SetDTPValue_THREADSAFE(dtpAPApproved, #1/1/2000#)
                    End If
                    .MgrApproved = GetCheckBoxValue_THREADSAFE(chkMgrApproved)
                    If .MgrApproved Then
                        .MgrApprovedDate = GetDTPValue_THREADSAFE(dtpMgrApproved)
                    Else
                        SetDTPValue_THREADSAFE(dtpMgrApproved, #1/1/2000#)
                    End If
                    .BoardApproved = GetCheckBoxValue_THREADSAFE(chkBoardApproved)
                    If .BoardApproved Then
                        .BoardApprovedDate = GetDTPValue_THREADSAFE(dtpBoardApproved)
                    Else
                        SetDTPValue_THREADSAFE(dtpBoardApproved, #1/1/2000#)
                    End If
                    .ReadyToPay = GetCheckBoxValue_THREADSAFE(chkReadyToPay)
                    If .ReadyToPay Then
                        .ReadyToPayDate = GetDTPValue_THREADSAFE(dtpReadyToPay)
                    Else
                        SetDTPValue_THREADSAFE(dtpReadyToPay, #1/1/2000#)
                    End If
                    .Rejected = GetCheckBoxValue_THREADSAFE(chkRejected)
                    If .Rejected Then
                        .RejectedDate = GetDTPValue_THREADSAFE(dtpRejected)
                    Else
                        SetDTPValue_THREADSAFE(dtpRejected, #1/1/2000#)
                    End If

                    ' RejectedBy stores the combo's selected index. The one exception is a
                    ' negative stored RejectedBy with index 2, which keeps the negative value.
                    ' Example: RejectedBy -1 and index 2 stays -1; RejectedBy 0 and index 2
                    ' becomes 2.
                    If Not (.RejectedBy < 0 And GetComboSelectedIndexTHREADSAFE(cboRejectedBy) = 2) Then
                        .RejectedBy = GetComboSelectedIndexTHREADSAFE(cboRejectedBy)
                    End If
                    .APPosted = GetCheckBoxValue_THREADSAFE(chkPostToGL)
                    If .APPosted Then
                        .PostingDate = GetDTPValue_THREADSAFE(dtpPostingDate)
                    Else
                        SetDTPValue_THREADSAFE(dtpPostingDate, #1/1/2000#)
                    End If
                    .Recurring = GetCheckBoxValue_THREADSAFE(chkRecurring)
                    ' A recurring invoice with no category selected gets RecInvCategoryID 0.
                    If .Recurring Then
                        .UsePrevAmounts = GetCheckBoxValue_THREADSAFE(chkUsePreviousAmounts)
                        If GetComboSelectedItemTHREADSAFE(cboRecurringCategory) IsNot Nothing Then
                            .RecInvCategoryID = CInt(DirectCast(GetComboSelectedItemTHREADSAFE(cboRecurringCategory), ListItem).Value)
                        Else
                            .RecInvCategoryID = 0
                        End If
                    Else
                        ' A non-recurring invoice has every schedule field cleared: flags and IDs
                        ' to 0, and both schedule dates to the value xNullFunctions.dNull returns
                        ' for Nothing.
                        .UsePrevAmounts = False : .RecInvCategoryID = 0 : .SchFrequency = 0 : .SchStartDate = CDate(xNullFunctions.dNull(Nothing, 0, True)) : .SchEndType = 0 : .SchEndDate = CDate(xNullFunctions.dNull(Nothing, 0, True))
                    End If

                    ' Each line item takes the header PostingDate. This holds even when posting is
                    ' unchecked, in which case PostingDate still holds whatever it had before.
                    For Each sli As APClasses.InvoiceLineItem In .LineItems
                        sli.PostingDate = .PostingDate
                    Next

                    ' The manual check number is parsed only when non-blank, with iNull falling
                    ' back to 0; a blank box leaves the earlier number in place.
                    If GetTextBoxText_THREADSAFE(txtCheckNumber).Trim <> "" Then
                        .ManualCheckNumber = CLng(xNullFunctions.iNull(GetTextBoxText_THREADSAFE(txtCheckNumber).Trim, 0, True))
                    End If

                    .ManualPaymentDate = CDate(xNullFunctions.dNull(GetDTPValue_THREADSAFE(dtpPaymentDate), 0, True))

                    ' A zero total switches to the credit-memo path and cancels any payment chosen
                    ' by method. A negative total forces CombinePayments on and ticks the box to
                    ' match; for example, a total of -50 saves with CombinePayments = True
                    ' whatever the user chose.
                    If Me.ExtendedTotal = 0 Then bDoMemoPayment = True : bCreatePayment = False
                    If Me.ExtendedTotal < 0 Then .CombinePayments = True : SetCheckBoxValue_THREADSAFE(chkCombine, True)

                    ShouldActionCommentsBeEnabled()

                    ' A failed Save shows erMsg in a message box and returns False. Nothing after
                    ' this point, including approval resets and payments, runs.
                    If Not .Save(erMsg) Then
                        MessageBox_THREADSAFE(Me, erMsg, "Save Error", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        Return False
                    End If

                    ' For an invoice flagged recurring with a positive mRecurringInvoiceID, the
                    ' invoice with that ID has Recurring, UsePrevAmounts and RecInvCategoryID set
                    ' to 0 after this save succeeds.
                    If mIsRecurringInvoice And mRecurringInvoiceID > 0 Then
                        sql = "UPDATE Invoices SET Recurring = 0, UsePrevAmounts = 0, RecInvCategoryID = 0 WHERE InvoiceID = " & xNullFunctions.iNull(Me.mRecurringInvoiceID, 1, True)
                        DT.Update(sql, erMsg)
                    End If

                    'Save Payment Info
                    If GetInvoiceEntryComboBoxSelectedItemTHREADSAFE(cboBankGLAccounts) IsNot Nothing Then
                        DirectCast(GetInvoiceEntryComboBoxSelectedItemTHREADSAFE(cboClients), InvoiceClient).LastPaymentGLAccountID1 = CInt(DirectCast(GetInvoiceEntryComboBoxSelectedItemTHREADSAFE(cboBankGLAccounts), ListItem).Value)
                        DirectCast(GetInvoiceEntryComboBoxSelectedItemTHREADSAFE(cboCodes), InvoiceClient).LastPaymentGLAccountID1 = CInt(DirectCast(GetInvoiceEntryComboBoxSelectedItemTHREADSAFE(cboBankGLAccounts), ListItem).Value)
                    End If
                    If GetComboSelectedItemTHREADSAFE(cmbCostCenter) IsNot Nothing Then
                        DirectCast(GetInvoiceEntryComboBoxSelectedItemTHREADSAFE(cboClients), InvoiceClient).LastPaymentCCID = CType(GetComboSelectedItemTHREADSAFE(cmbCostCenter), ComboObj).ID
                        DirectCast(GetInvoiceEntryComboBoxSelectedItemTHREADSAFE(cboCodes), InvoiceClient).LastPaymentCCID = CType(GetComboSelectedItemTHREADSAFE(cmbCostCenter), ComboObj).ID
                    Else
                        DirectCast(GetInvoiceEntryComboBoxSelectedItemTHREADSAFE(cboClients), InvoiceClient).LastPaymentCCID = 0
                        DirectCast(GetInvoiceEntryComboBoxSelectedItemTHREADSAFE(cboCodes), InvoiceClient).LastPaymentCCID = 0
                    End If

                    ' With no payment to follow, the UI is refreshed for the new edit status now;
                    ' the payment paths refresh after their own status change.
                    If bCreatePayment = False And bDoMemoPayment = False Then
                        SetSettingsBasedOnEditStatus()
                    End If
                    Dim cmbClient As InvoiceClient = Nothing
                    ' Finds the client item matching the saved ClientID and reselects it if the
                    ' combo shows another. cmbClient then supplies the payment workflow definition
                    ' used by the approval resets below.
                    For Each c As InvoiceClient In cboClients.Items
                        If c.ClientID = .ClientID Then
                            If GetInvoiceEntryComboBoxSelectedItemTHREADSAFE(cboClients) IsNot c Then SetInvoiceEntryComboBoxSelectedItem_THREADSAFE(cboClients, c)
                            cmbClient = c
                            Exit For
                        End If
                    Next
                    'Get client payment workflow
                    If cmbClient.PaymentWorkflowDef.APApprovedComp OrElse .APBasis = Enums.AccountingBasis.Accrual Then
                        If cmbClient.PaymentWorkflowDef.APApproved = True AndAlso cmbClient.PaymentWorkflowDef.APApprovedNum > 1 AndAlso GetCheckBoxValue_THREADSAFE(chkPostToGL) = False Then
                            sql = "UPDATE APApprovals SET IsDeleted = 1, LastModified = GETDATE(), ModifiedBy = " & xNullFunctions.iNull(gUsr.RefID, 1, True) & " WHERE ApproverType = 0 AND InvoiceID = " & xNullFunctions.iNull(.InvoiceID, 1, True)
                            DT.Update(sql, erMsg)
                            cmbClient.PaymentWorkflowDef.APApprovals = 0

                            SetToolTipText_THREADSAFE(ToolTip1, btnAPApproved, cmbClient.PaymentWorkflowDef.APApprovals & " of " & cmbClient.PaymentWorkflowDef.APApprovedNum & " required AP approvals have been obtained.")

                        End If
                    End If
                    ' Manager approvals (ApproverType 1) reset when the stage before them is
                    ' incomplete. That stage is the AP-approved box when the workflow uses AP
                    ' approval, otherwise the post-to-GL box.
                    If cmbClient.PaymentWorkflowDef.MgrApprovedComp = True AndAlso cmbClient.PaymentWorkflowDef.MgrApproved = True AndAlso cmbClient.PaymentWorkflowDef.MgrApprovedNum > 1 Then
                        If ((cmbClient.PaymentWorkflowDef.APApproved = True AndAlso GetCheckBoxValue_THREADSAFE(chkAPApproved) = False) _
                        OrElse (cmbClient.PaymentWorkflowDef.APApproved = False AndAlso GetCheckBoxValue_THREADSAFE(chkPostToGL) = False)) Then
                            sql = "UPDATE APApprovals SET IsDeleted = 1, LastModified = GETDATE(), ModifiedBy = " & xNullFunctions.iNull(gUsr.RefID, 1, True) & " WHERE ApproverType = 1 AND InvoiceID = " & xNullFunctions.iNull(.InvoiceID, 1, True)
                            DT.Update(sql, erMsg)
                            cmbClient.PaymentWorkflowDef.MgrApprovals = 0

                            SetToolTipText_THREADSAFE(ToolTip1, btnMgrApproved, cmbClient.PaymentWorkflowDef.MgrApprovals & " of " & cmbClient.PaymentWorkflowDef.MgrApprovedNum & " required Manager approvals have been obtained.")
                        End If
                    End If
                    ' Board approvals (ApproverType 2) use the same rule, one stage further along.
                    ' The nearest enabled earlier stage is checked: manager first, then AP, then
                    ' posting.
                    If cmbClient.PaymentWorkflowDef.BoardApprovedComp = True AndAlso cmbClient.PaymentWorkflowDef.BoardApproved = True AndAlso cmbClient.PaymentWorkflowDef.BoardApprovedNum > 1 Then
                        If ((cmbClient.PaymentWorkflowDef.MgrApproved = True AndAlso GetCheckBoxValue_THREADSAFE(chkMgrApproved) = False) _
                        OrElse (cmbClient.PaymentWorkflowDef.MgrApproved = False AndAlso cmbClient.PaymentWorkflowDef.APApproved = True AndAlso GetCheckBoxValue_THREADSAFE(chkAPApproved) = False) _
                        OrElse (cmbClient.PaymentWorkflowDef.MgrApproved = False AndAlso cmbClient.PaymentWorkflowDef.APApproved = False AndAlso GetCheckBoxValue_THREADSAFE(chkPostToGL) = False)) Then
                            sql = "UPDATE APApprovals SET IsDeleted = 1, LastModified = GETDATE(), ModifiedBy = " & xNullFunctions.iNull(gUsr.RefID, 1, True) & " WHERE ApproverType = 2 AND InvoiceID = " & xNullFunctions.iNull(.InvoiceID, 1, True)
                            DT.Update(sql, erMsg)
                            cmbClient.PaymentWorkflowDef.BoardApprovals = 0
                            SetToolTipText_THREADSAFE(ToolTip1, btnBoardApproved, cmbClient.PaymentWorkflowDef.BoardApprovals & " of " & cmbClient.PaymentWorkflowDef.BoardApprovedNum & " required Board approvals have been obtained.")
                        End If
                    End If

                    If bCreatePayment Then
                        Dim chkNum As String = ""
                        ' A manual payment uses the typed check number; the other sentinel payment
                        ' records "On-Line".
                        If bDoManualPayment Then
                            chkNum = GetTextBoxText_THREADSAFE(txtCheckNumber).Trim
                        Else
                            chkNum = "On-Line"
                        End If
                        ' No payment is made for an invoice already fully paid. An unposted
                        ' accrual invoice is first given a Post workflow action and saved again,
                        ' so posting is stored before the payment is recorded.
                        If Me.curInvoice.IsFullyPaid = False Then
                            Dim py As New AP.frmPayment(gUsr, DirectCast(GetComboSelectedItemTHREADSAFE(cboPaymentMethods), ListItem).Value)
                            If Me.curInvoice.APPosted = False And Me.curInvoice.APBasis = Enums.AccountingBasis.Accrual Then
                                Me.curInvoice.NewWorkFlowActions.Add(Enums.WorkFlowActionTypes.Post)
                                Me.curInvoice.PostingDate = GetDTPValue_THREADSAFE(dtpPostingDate)
                                If Not Me.curInvoice.Save(erMsg) Then Return False
                            End If
                            py.Invoice = curInvoice
                            ' LoadSilent prepares the payment for the given check number and date,
                            ' then PrintPaymentSilent records it. Either failure returns False
                            ' with erMsg from frmPayment.
                            If Not py.LoadSilent(chkNum, GetDTPValue_THREADSAFE(dtpPaymentDate), erMsg) Then Return False
                            If Not py.PrintPaymentSilent(chkNum, CType(DirectCast(GetComboSelectedItemTHREADSAFE(cboPaymentMethods), ListItem).Value, Enums.PaymentTypes), erMsg) Then Return False
                            py.Dispose()
                            ' Refreshes the payments list and asks the caller to reload the
                            ' invoice, since the payment changed its paid state.
                            LoadPayments()
                            bReloadInvoice = True
                        End If

                        ' After the payment branch the invoice is treated as having GL items and
                        ' as unchanged. The method returns here, so the shared exit at the bottom
                        ' is not reached.
                        mEditStatus = EditStatuses.GLItemsExist : mBChanged = False
                        SetSettingsBasedOnEditStatus()
                        UpdatePanel_THREADSAFE(pnlStatus)
                        mManuallyAddedPaymentTypeID = Nothing
                        Return True
                    ElseIf bDoMemoPayment And curInvoice.ReadyToPay Then
                        Dim chkNum As String = ""
                        chkNum = "Credit Memo Applied"
                        If Me.curInvoice.IsFullyPaid = False Then
                            Dim py As New AP.frmPayment(gUsr, DirectCast(GetComboSelectedItemTHREADSAFE(cboPaymentMethods), ListItem).Value)
                            py.Invoice = curInvoice
                            ' The memo payment date is the ready-to-pay date on cash basis and the
                            ' posting date otherwise. IIf reads both pickers before choosing.
                            If Not py.LoadSilent(chkNum, IIf(curInvoice.APBasis = Enums.AccountingBasis.Cash, GetDTPValue_THREADSAFE(dtpReadyToPay), GetDTPValue_THREADSAFE(dtpPostingDate)), erMsg) Then Return False
                            If Not py.PrintPaymentSilent(chkNum, Enums.PaymentTypes.CreditMemoApplied, erMsg) Then Return False
                            py.Dispose()
                            ' A Payment of type CreditMemoApplied, carrying the invoice amount (0
                            ' on this path, because the amount came from a zero ExtendedTotal), is
                            ' added to curInvoice.Payments so the in-memory invoice shows the
                            ' applied memo.
                            Dim memoPE As New Payment(DT.ConnectionString, DT.URL, DT.ConnectionType, gUsr.RefID, False, Enums.PaymentTypes.CreditMemoApplied)
                            memoPE.Amount = curInvoice.Amount
                            curInvoice.Payments.Add(memoPE)
                            bReloadInvoice = True
                        End If
                        mEditStatus = EditStatuses.GLItemsExist : mBChanged = False
                        SetSettingsBasedOnEditStatus()
                        UpdatePanel_THREADSAFE(pnlStatus)
                        mManuallyAddedPaymentTypeID = Nothing
                        Return True
                    End If
                End With
            Else
                ' Validation failed; erMsg already holds IsValidated's message.
                Return False
            End If
            ' Shared exit for saves with no payment: the changed flag is cleared and the UI and
            ' status panel are refreshed.
            mBChanged = False
            SetSettingsBasedOnEditStatus()
            UpdatePanel_THREADSAFE(pnlStatus)
        Catch ex As Exception
            ' Logs the exception with the method name as context; the message is returned through
            ' erMsg instead of being rethrown.
            _logger.ForContext("MethodName", System.Reflection.MethodBase.GetCurrentMethod().Name, False).Error(ex, ex.Message)
            erMsg = ex.Message
            Return False
        Finally
            _Saving = False
        End Try
        ' A normal save clears the manually added payment type, so it is not blocked again on the
        ' next save.
        mManuallyAddedPaymentTypeID = Nothing
        Return True
    End Function
#End Region
#End Region
#End Region
End Class
