' Checks an accounts-payable invoice on the entry form before it is saved, and returns True only
' when every check passes. IsValidated reads the form's controls through the *_THREADSAFE helpers
' and compares them against curInvoice, the line items in curILIS and the
' arGLExpense/arGLExpenseIDS lookup lists. Checks run in a fixed order and the first failure
' returns False. Date failures only fill eMsg for the caller, while most other failures show their
' own message box and focus the control at fault. Along the way it can change shared state:
' curClientID, curInvoice.ClientID, line-item expense account IDs, curInvoice.RevPostingDate and
' the Post to GL checkbox.
Imports APApplicationLayer
Imports APClasses
Imports Common_Objects
Imports DevExpress.Utils
Imports DevExpress.XtraEditors
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraGrid.Views.Grid
Imports EmailLibrary
Imports iTextSharp.text
Imports iTextSharp.text.pdf
Imports AlmeVo
Imports SharedObjects
Imports Caliber.AP.BLL
Imports DevExpress.DataProcessing.InMemoryDataProcessor
Imports Serilog
Imports System.Data.SqlClient
Imports System.ComponentModel.Design.ObjectSelectorEditor
Imports DevExpress.PivotGrid.OLAP.Mdx
Imports Caliber.Data.Accounts
Imports LoggingService
Imports EventFactory
Imports DevExpress.Office.Utils
Imports DevExpress.XtraPrinting
Imports DevExpress.DXperience.Demos
Imports System.Security.Principal
Imports DevExpress.Pdf.Native.BouncyCastle.Utilities
Imports Caliber.Data
Partial Public Class frmInvoiceEntry
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' Returns False at the first failed rule. eMsg is set only for the date checks and when the
    ''' duplicate-number lookup reports an error; every other failure is reported directly to the
    ''' user, so callers should not rely on eMsg being filled whenever False comes back.
    ''' </summary>
    Private Function IsValidated(ByRef eMsg As String) As Boolean

        ' Entry logging and the stopwatch are paired with the Finally block, which logs elapsed
        ' milliseconds however the method exits, including early returns and rethrown exceptions.
        LoggingService.MethodTimeLogger.Enter(Reflection.MethodBase.GetCurrentMethod, "AP.New Invoice Entry", New Object() {eMsg}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew()

        Try
            Dim e As String = ""

            ' The ValidateAPDates setting gates the whole date block. The date checks run only
            ' when the lookup leaves sDateOnlyValid as an empty string; any other returned value
            ' skips all of them.
            e = "EXEC LoadSetting 'ValidateAPDates'"
            Dim sDateOnlyValid As String = ""
            Globals.DT.SelectScalarString(e, sDateOnlyValid, "")

            If sDateOnlyValid = "" Then

                '-- validate for manual payment date entry
                If Not ValidateDTPInput_THREADSAFE(dtpPaymentDate) Then
                    ' Payment, invoice and due dates are checked unconditionally. The workflow
                    ' dates further down are checked only when their matching checkbox is ticked.
                    eMsg = "Manual payment date is invalid, please re-enter and save again."
                    FsThemeFix()
                    Return False
                End If

                '-- Check Invoice Date
                If Not ValidateDTPInput_THREADSAFE(dtpInvoiceDate) Then
                    eMsg = "Invoice date is invalid, please re-enter and save again."
                    FsThemeFix()
                    Return False
                End If

                '-- Check Due Date
                If Not ValidateDTPInput_THREADSAFE(dtpDueDate) Then
                    eMsg = "Due date is invalid, please re-enter and save again."
                    FsThemeFix()
                    Return False
                End If

                '-- Check Received Date
                If Not (ValidateDTPInput_THREADSAFE(dtpReceived)) And GetCheckBoxValue_THREADSAFE(chkReceived) Then
                    eMsg = "Received date is invalid, please re-enter and save again."
                    FsThemeFix()
                    Return False
                End If

                '-- Check Validated Date
                If Not (ValidateDTPInput_THREADSAFE(dtpValidated)) And GetCheckBoxValue_THREADSAFE(chkValidated) Then
                    eMsg = "Validate date is invalid, please re-enter and save again."
                    FsThemeFix()
                    Return False
                End If

                '-- Check OnHold Date
                If Not (ValidateDTPInput_THREADSAFE(dtpOnHold)) And GetCheckBoxValue_THREADSAFE(chkOnHold) Then
                    eMsg = "On hold date is invalid, please re-enter and save again."
                    FsThemeFix()
                    Return False
                End If

                '-- Check APApproved Date
                If Not (ValidateDTPInput_THREADSAFE(dtpAPApproved)) And GetCheckBoxValue_THREADSAFE(chkAPApproved) Then
                    eMsg = "AP approved date is invalid, please re-enter and save again."
                    FsThemeFix()
                    Return False
                End If

                '-- Check MgrApproved Date
                If Not (ValidateDTPInput_THREADSAFE(dtpMgrApproved)) And GetCheckBoxValue_THREADSAFE(chkMgrApproved) Then
                    eMsg = "Manager approved date is invalid, please re-enter and save again."
                    FsThemeFix()
                    Return False
                End If

                '-- Check BoardApproved Date
                If Not (ValidateDTPInput_THREADSAFE(dtpBoardApproved)) And GetCheckBoxValue_THREADSAFE(chkBoardApproved) Then
                    eMsg = "Board approved date is invalid, please re-enter and save again."
                    FsThemeFix()
                    Return False
                End If

                '-- Check ReadyToPay Date
                If Not (ValidateDTPInput_THREADSAFE(dtpReadyToPay)) And GetCheckBoxValue_THREADSAFE(chkReadyToPay) Then
                    eMsg = "Ready to pay date is invalid, please re-enter and save again."
                    FsThemeFix()
                    Return False
                End If

                '-- Check PostingDate Date
                If Not (ValidateDTPInput_THREADSAFE(dtpPostingDate)) And GetCheckBoxValue_THREADSAFE(chkPostToGL) Then
                    ' Posting date is tied to chkPostToGL rather than to a checkbox of its own
                    ' name.
                    eMsg = "Posting date is invalid, please re-enter and save again."
                    FsThemeFix()
                    Return False
                End If
            End If

            ' isRefund relaxes the payee rules later on: a refund invoice may be saved without a
            ' vendor, employee, other payee or owner selected.
            Dim isRefund As Boolean = False
            '-- Validate Client is selected.  If no, error.

            If curInvoice.Payments.Count > 0 Then
                ' this invoice has payments so do not validate further
                Return True
            ElseIf (curInvoice.ReadyToPay And chkReadyToPay.Checked) Then
                ' Early exits skip every remaining rule, including client, GL, payment method and
                ' line-item checks. This happens when the invoice already has payments, or when it
                ' is flagged ReadyToPay on the object and that box is still checked on the form.
                Return True
            End If

            If curInvoice IsNot Nothing AndAlso curInvoice.Refund Then
                isRefund = True
            End If

            If Not GetInvoiceEntryComboBoxSelectedItemTHREADSAFE(cboClients) Is Nothing Then
                Dim clientItem As InvoiceClient = GetInvoiceEntryComboBoxSelectedItemTHREADSAFE(cboClients)
                ' curClientID is updated here from the combo, and the cost-center and budget
                ' settings below are keyed on it. A client pick therefore affects those lookups
                ' even if validation fails later.
                curClientID = clientItem.ClientID

                If curInvoice.ClientID <> curClientID Then
                    ' A ClientID of 0 means the invoice has no client yet, so it adopts the
                    ' selected one. A different non-zero client means the form and the invoice
                    ' disagree, and the save is refused.
                    If curInvoice.ClientID = 0 Then
                        curInvoice.ClientID = curClientID
                    Else
                        Globals.MessageBox_THREADSAFE(Me, "There was an error validating this invoice, some information may need to be re-entered.", gBrandName, MessageBoxButtons.OK, MessageBoxIcon.Information)
                        Return False
                    End If
                End If
            End If

            ' Negative totals are refused only for online or manual payment methods. Other methods
            ' may save an invoice whose ExtendedTotal is below zero, for example a credit.
            If ExtendedTotal < 0 Then
                If GetComboSelectedItemTHREADSAFE(cboPaymentMethods) IsNot Nothing Then
                    If IsOnlineOrManualPaymentMethod() Then
                        MessageBox_THREADSAFE(Me, "On-line and manual invoices must total to a positive amount.", gBrandName, MessageBoxButtons.OK, MessageBoxIcon.Information)
                        FsThemeFix()
                        Return False
                    End If
                End If
            End If

            '-- Validate cost centers are being used
            Dim bCheckCC As Boolean = True
            ' bCheckCC also controls the whole line-item loop further down. Turning it off skips
            ' every per-line rule, not just the cost-center one.
            Dim bMissingCostCenter As Boolean = False

            ' ForceCostCenters applies only to the client. An accrual invoice that is already
            ' posted and is not being re-posted (Post to GL unticked) is exempt, so both header
            ' and line-item checks are bypassed.
            If SharedObjects.Globals.CCSettings.ForceCostCenters(curClientID) Then
                If curInvoice.APPosted And curInvoice.APBasis = Enums.AccountingBasis.AccrualBasis AndAlso Not GetCheckBoxValue_THREADSAFE(chkPostToGL) Then
                    bCheckCC = False
                End If
                '-- end new code (2015/11/13)
                If bCheckCC Then
                    If GetComboSelectedItemTHREADSAFE(cmbCostCenter) Is Nothing Then
                        bMissingCostCenter = True
                    Else
                        Dim chkID As Integer = DirectCast(GetComboSelectedItemTHREADSAFE(cmbCostCenter), SharedObjects.ComboObj).ID
                        ' Treats the combo's ID as missing when it is zero or negative, except -1,
                        ' which is accepted as a valid choice. For example, ID 0 or -5 fails,
                        ' while -1 or 12 passes.
                        If (DirectCast(GetComboSelectedItemTHREADSAFE(cmbCostCenter), SharedObjects.ComboObj).ID <= 0 And DirectCast(GetComboSelectedItemTHREADSAFE(cmbCostCenter), SharedObjects.ComboObj).ID <> -1) Then
                            bMissingCostCenter = True
                        End If
                    End If
                    If bMissingCostCenter Then
                        Globals.MessageBox_THREADSAFE(Me, "This client is specified to use cost centers for all transactions, you must select a cost center for this invoice.", gBrandName, MessageBoxButtons.OK, MessageBoxIcon.Information)
                        FocusControl_THREADSAFE(cmbCostCenter)
                        FsThemeFix()
                        Return False
                    End If
                End If
            End If

            '-- Validate account is selected based on radio button.  If no, error.
            If GetInvoiceEntryComboBoxSelectedItemTHREADSAFE(cboClients) Is Nothing Then
                Globals.MessageBox_THREADSAFE(Me, "You must first select a Client Name or Client Code.  Please try again.", "Validation Error", MessageBoxButtons.OK, MessageBoxIcon.Information)
                ' Whichever of the client-name and client-code panels sits further left on screen
                ' receives focus, so the user lands on the combo shown first.
                If GetControllocation_THREADSAFE(pnlClient).X < GetControllocation_THREADSAFE(pnlCode).X Then
                    FocusControl_THREADSAFE(cboClients)
                Else
                    FocusControl_THREADSAFE(cboCodes)
                End If
                FsThemeFix()
                Return False
            End If

            '-- RADIO BUTTON VENDOR IS CHECKED AND A VENDOR IS NOT SELECTED.
            If GetInvoiceEntryComboBoxSelectedItemTHREADSAFE(cboVendors) Is Nothing And GetRadioButtonValue_THREADSAFE(rVendor) And isRefund = False Then
                Globals.MessageBox_THREADSAFE(Me, "You must first select a Vendor.  Please try again.", "Validation Error", MessageBoxButtons.OK, MessageBoxIcon.Information)
                FocusControl_THREADSAFE(cboVendors)
                FsThemeFix()
                Return False
            End If

            '-- RADIO BUTTON EMPLOYEE IS CHECKED AND AN EMPLOYEE IS NOT SELECTED.
            If GetInvoiceEntryComboBoxSelectedItemTHREADSAFE(cboEmployees) Is Nothing And GetRadioButtonValue_THREADSAFE(rEmployee) And isRefund = False Then
                Globals.MessageBox_THREADSAFE(Me, "You must first select an Employee.  Please try again.", "Validation Error", MessageBoxButtons.OK, MessageBoxIcon.Information)
                FocusControl_THREADSAFE(cboEmployees)
                FsThemeFix()
                Return False
            End If

            '-- RADIO BUTTON PAYEE IS CHECKED AND A PAYEE IS NOT SELECTED.
            If GetInvoiceEntryComboBoxSelectedItemTHREADSAFE(cboOtherPayees) Is Nothing And GetRadioButtonValue_THREADSAFE(rdoOtherPayee) And isRefund = False Then
                Globals.MessageBox_THREADSAFE(Me, "You must first select an Other Payee.  Please try again.", "Validation Error", MessageBoxButtons.OK, MessageBoxIcon.Information)
                FocusControl_THREADSAFE(cboOtherPayees)
                FsThemeFix()
                Return False
            End If

            '-- RADIO BUTTON Owner IS CHECKED AND A HOMEOWNER/VENDOR IS NOT SELECTED.
            If GetInvoiceEntryComboBoxSelectedItemTHREADSAFE(cboOwners) Is Nothing And GetRadioButtonValue_THREADSAFE(rdoHomeowner) And isRefund = False Then
                Globals.MessageBox_THREADSAFE(Me, "You must first select an Owner.  Please try again.", "Validation Error", MessageBoxButtons.OK, MessageBoxIcon.Information)
                FocusControl_THREADSAFE(cboOwners)
                FsThemeFix()
                Return False
            End If

            '-- If a GL bank account is not selected, the set FOCUS
            'and Return an error message and the Form remains open.
            If GetInvoiceEntryComboBoxSelectedItemTHREADSAFE(cboBankGLAccounts) Is Nothing Then
                Globals.MessageBox_THREADSAFE(Me, "You must first select a Payment GL Account.  Please try again.", "Validation Error", MessageBoxButtons.OK, MessageBoxIcon.Information)
                FocusControl_THREADSAFE(cboBankGLAccounts)
                FsThemeFix()
                Return False
            End If

            '-- check for invoice number duplicates under certain conditions
            If GetRadioButtonValue_THREADSAFE(rVendor) And curInvoice.Refund = False Then
                'New code 2/23/2023
                Dim curInvNo As String = GetTextBoxText_THREADSAFE(txtInvoiceNumber)
                ' Duplicate invoice numbers are checked only for vendor, non-refund invoices with
                ' a non-blank number. The stored procedure receives the vendor, the number and the
                ' current invoice and client IDs, and returns a count of matching uses.
                If curInvNo.ToString <> "" Then
                    Dim ddparameters As New ArrayList
                    ddparameters.Add(AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.Integer, DirectCast(GetInvoiceEntryComboBoxSelectedItemTHREADSAFE(cboVendors), APClasses.InvoiceEntry.Vendor).Id, "@VendorID", ParameterDirection.Input, 0))
                    ddparameters.Add(AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.VarChar, curInvNo, "@InvoiceNumber", ParameterDirection.Input, 50))
                    ddparameters.Add(AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.Integer, curInvoice.InvoiceID, "@CurInvoiceID", ParameterDirection.Input, 0))
                    ddparameters.Add(AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.Integer, curInvoice.ClientID, "@CurInvoiceClientID", ParameterDirection.Input, 0))
                    Dim iDuplicateInvoiceNumbers As Integer = 0
                    Dim curParam() As OleDb.OleDbParameter = ddparameters.ToArray(GetType(OleDb.OleDbParameter))
                    ' A failed lookup shows its error text, which is also written into eMsg, but
                    ' validation continues. The duplicate count then stays at whatever the call
                    ' left, so the duplicate prompt may not appear.
                    If Not DT.ExecuteSPScalarInteger("CheckInvoiceNumberUsage", curParam, iDuplicateInvoiceNumbers, eMsg) Then
                        MessageBox_THREADSAFE(Me, eMsg, gBrandName, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    End If

                    ' Duplicates are not forbidden. The user may answer Yes and keep the duplicate
                    ' number, and only No stops the save.
                    If iDuplicateInvoiceNumbers > 0 Then
                        If Globals.MessageBox_THREADSAFE(Me, "The specified invoice number already exists for the selected vendor." & vbCrLf & "Do you wish to continue with a duplicate invoice number?", "Confirm", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.No Then
                            FsThemeFix()
                            Return False
                        End If
                    End If
                End If
            End If
            '-- Ensure The GL Account they choose is still a valid GL account.
            Dim newGLSave As Common_Objects.ListItem = GetComboSelectedItemTHREADSAFE(cboBankGLAccounts)
            ' The Tag of each bank GL entry is compared with the selected entry's Tag, and Tag
            ' holds a client ID, as the client comparison near the end shows. Any listed account
            ' with a different Tag clears the selection and fails validation, so the whole list
            ' must belong to one client.
            For Each item As Common_Objects.ListItem In GetComboBoxItemsTHREADSAFE(cboBankGLAccounts)
                If Not item.Tag = newGLSave.Tag Then
                    Globals.MessageBox_THREADSAFE(Me, "There is a data entry error, please re-enter data.", "Data Error", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    SetComboSelectedItem_THREADSAFE(cboBankGLAccounts, Nothing)
                    FsThemeFix()
                    Return False
                End If
            Next

            '---------------------------------------------------------[Validate PAYMENT METHOD]
            '-- If a Payment Method is not selected, the set FOCUS
            'and Return an error message and the Form remains open.
            If GetComboSelectedItemTHREADSAFE(cboPaymentMethods) Is Nothing = False Then
                Dim selPMethodTHREADSAFE As Common_Objects.ListItem = GetComboSelectedItemTHREADSAFE(cboPaymentMethods)
                ' -1 is the manual check method and -2 is the warrant method, per the comments
                ' below. Only these two get the payment-date and check-number rules; any other
                ' method value passes this section untouched.
                If selPMethodTHREADSAFE.Value = -1 Or selPMethodTHREADSAFE.Value = -2 Then
                    '-- validate check if selected
                    If GetDTPValue_THREADSAFE(dtpPaymentDate) < GetDTPValue_THREADSAFE(dtpPostingDate) And curInvoice.APBasis <> Enums.AccountingBasis.CashBasis Then
                        Globals.MessageBox_THREADSAFE(Me, "The Payment Date cannot be prior to the GL Posting Date.", gBrandName, MessageBoxButtons.OK, MessageBoxIcon.Information)
                        FocusControl_THREADSAFE(dtpPaymentDate)
                        FsThemeFix()
                        Return False
                    End If
                    If selPMethodTHREADSAFE.Value = -1 Then
                        '-- validate check if selected for -1 (manual check) as we need a check#
                        If GetTextBoxText_THREADSAFE(txtCheckNumber).Trim = "" Then
                            Globals.MessageBox_THREADSAFE(Me, "You must enter a check number to post a manual check.", gBrandName, MessageBoxButtons.OK, MessageBoxIcon.Information)
                            ' Failures here unlock the check number box so the user can correct
                            ' it, since it may otherwise be read-only.
                            SetTextBoxReadOnly_THREADSAFE(txtCheckNumber, False)
                            FsThemeFix()
                            Return False
                        Else
                            Dim chkNum As Long
                            Try
                                ' CLng raises OverflowException for values beyond the Long range
                                ' and other exceptions for non-numeric text. The two Catch blocks
                                ' turn these into the too-large and must-be-numeric messages.
                                chkNum = CLng(txtCheckNumber.Text.Trim)
                                If chkNum > Long.MaxValue Then
                                    Globals.MessageBox_THREADSAFE(Me, "The manual check number you entered cannot be used, it is greater than the maximum numeric check number allowed.", gBrandName, MessageBoxButtons.OK, MessageBoxIcon.Information)
                                    SetTextBoxReadOnly_THREADSAFE(txtCheckNumber, False)
                                    FocusControl_THREADSAFE(txtCheckNumber)
                                    FsThemeFix()
                                    Return False
                                End If
                            Catch oe As System.OverflowException
                                Globals.MessageBox_THREADSAFE(Me, "The manual check number you entered cannot be used, it is greater than the maximum numeric check number allowed.", gBrandName, MessageBoxButtons.OK, MessageBoxIcon.Information)
                                SetTextBoxReadOnly_THREADSAFE(txtCheckNumber, False)
                                FocusControl_THREADSAFE(txtCheckNumber)
                                Return False
                            Catch ex As Exception
                                Globals.MessageBox_THREADSAFE(Me, "The manual check number you entered is invalid, it must be numeric only.", gBrandName, MessageBoxButtons.OK, MessageBoxIcon.Information)
                                SetTextBoxReadOnly_THREADSAFE(txtCheckNumber, False)
                                FocusControl_THREADSAFE(txtCheckNumber)
                                FsThemeFix()
                                Return False
                            End Try
                        End If
                    ElseIf selPMethodTHREADSAFE.Value = -2 Then
                        '-- validate warrant if selected for -2 (warrant)
                        '-- perform warrant validation
                    End If
                End If
            Else  ' if it is EMPTY [nothing]
                ' A missing payment method re-enables the combo as well as focusing it, so the
                ' user can pick one even if it had been disabled.
                Globals.MessageBox_THREADSAFE(Me, "You must select a payment method before saving this invoice.", gBrandName, MessageBoxButtons.OK, MessageBoxIcon.Information)
                FocusControl_THREADSAFE(cboPaymentMethods)
                SetControlEnable_THREADSAFE(cboPaymentMethods, True)
                Return False
            End If
            '--------------------------------------------------------[END OF PAYMENT METHOD VALIDATION]
            If curInvoice.APBasis = Enums.AccountingBasis.AccrualBasis AndAlso Not curInvoice.APPosted AndAlso curInvoice.NewWorkFlowActions.Contains(Enums.WorkFlowActionTypes.PostToGL) Then
                Dim MCF As New APClasses.MgmtCoFunctions
                Dim pdMsg As String = ""
                Dim allowold As Boolean = False
                If Not MCF.CheckPostingDate(Date.Today, GetDTPValue_THREADSAFE(dtpPostingDate), pdMsg, allowold, "Post to GL ", SharedObjects.Globals.gUsr) Then
                    Globals.MessageBox_THREADSAFE(Me, pdMsg, gBrandName, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    FsThemeFix()
                    Return False
                End If
            End If
            ' The budget enforcement level is read once for the client, before the line loop,
            ' rather than once per row.
            Dim forceBudgetedGL As Enums.OptionalSettingSecurity = SharedObjects.Globals.CCSettings.ForceBudgetedGL(curClientID)

            '-- Validate all properties of line items.  Any property missing, show error.
            If bCheckCC Then
                ' Grid row indices are assumed to line up with indices into curILIS. Each line is
                ' read from curILIS(row), not from the grid's row object, which is only tested for
                ' Nothing.
                For row As Integer = 0 To GetDGRowCount_THREADSAFE(dgILIS) - 1
                    If gvILIS.GetRow(row) IsNot Nothing Then
                        Dim ili As APClasses.InvoiceLineItem = Me.curILIS(row)
                        Dim tempClientIDTHREADSAFE As Integer = DirectCast(GetComboSelectedItemTHREADSAFE(cboClients), InvoiceClient).ClientID

                        Dim tempExpenseClientIDTHREADSAFE As Integer = 0
                        ' Looks up which client owns the line's expense account. The same query
                        ' string is reused below, possibly rebuilt for a corrected account ID.
                        e = "SELECT ClientID FROM Accounts WHERE AccountID = " & iNull(ili.ExpenseGLAccountID, 1, True)

                        If DT.SelectScalarInteger(e, tempExpenseClientIDTHREADSAFE, "") = True Then
                            ' Repair step for an account belonging to another client. The cell's
                            ' display text is matched by trimmed name against arGLExpense, the
                            ' matching item's ID is written back into the line item, and the
                            ' lookup query is rebuilt for that ID.
                            If Not tempExpenseClientIDTHREADSAFE = tempClientIDTHREADSAFE Then
                                Dim tempGLAccountName As String = ""
                                tempGLAccountName = gvILIS.GetRowCellDisplayText(row, gvILIS.Columns("Expense GL Account"))
                                For Each itm As Common_Objects.ListItem In Me.arGLExpense
                                    If itm.Text.Trim = tempGLAccountName.Trim Then
                                        ili.ExpenseGLAccountID = itm.Value
                                        e = "SELECT ClientID FROM Accounts WHERE AccountID = " & iNull(ili.ExpenseGLAccountID, 1, True)
                                    End If
                                Next
                            End If
                        End If

                        ' Runs the ownership lookup again, now possibly on the repaired ID. If the
                        ' account still belongs to another client, the save fails on this row.
                        If DT.SelectScalarInteger(e, tempExpenseClientIDTHREADSAFE, "") = True Then
                            If Not tempExpenseClientIDTHREADSAFE = tempClientIDTHREADSAFE Then
                                MessageBox_THREADSAFE(Me, "There is an issue with one of the line item expense GL accounts, please reset the account and save again.", "Validation Error", MessageBoxButtons.OK, MessageBoxIcon.Information)
                                FocusControl_THREADSAFE(dgILIS)
                                SetDGCellSelected_THREADSAFE(dgILIS, row, colExpenseGLAccount)
                                FsThemeFix()
                                Return False
                            End If
                        End If

                        If ili.ExpenseGLAccountID > 0 Then
                            ' arGLExpenseIDS and arGLExpense are parallel lists: the position
                            ' found in the ID list indexes the matching ListItem. An ID missing
                            ' from the list, or an item whose ClientID differs from the invoice's,
                            ' fails the row.
                            If Not arGLExpenseIDS.Contains(ili.ExpenseGLAccountID) Then
                                MessageBox_THREADSAFE(Me, "There is an issue with one of the line item expense GL accounts, please reset the account and save again.", "Validation Error", MessageBoxButtons.OK, MessageBoxIcon.Information)
                                FocusControl_THREADSAFE(dgILIS)
                                SetDGCellSelected_THREADSAFE(dgILIS, row, colExpenseGLAccount)
                                FsThemeFix()
                                Return False
                            Else
                                If DirectCast(arGLExpense(arGLExpenseIDS.IndexOf(ili.ExpenseGLAccountID)), Common_Objects.ListItem).ClientID <> curInvoice.ClientID Then
                                    MessageBox_THREADSAFE(Me, "There is an issue with the expense GL account selections, some information may need to be re-entered.", gBrandName, MessageBoxButtons.OK, MessageBoxIcon.Information)
                                    ' Rerunning the client-change handler reloads the
                                    ' client-dependent lists so the user can pick accounts again.
                                    cboClients_SelectedIndexChanged(Me, EventArgs.Empty)
                                    FsThemeFix()
                                    Return False
                                End If
                            End If
                        End If

                        ' Charging a line back to a rental owner or tenant requires a posting
                        ' code, and 0 means none is selected.
                        If ili.RentalOwnerID > 0 And ili.PostingCodeID = 0 Then
                            MessageBox_THREADSAFE(Me, "When choosing a rental owner or tenant for a line item you must select a posting code for charge backs.  Please try again.", "Validation Error", MessageBoxButtons.OK, MessageBoxIcon.Information)
                            FocusControl_THREADSAFE(dgILIS)
                            SetDGCellSelected_THREADSAFE(dgILIS, row, colPostingCode)
                            FsThemeFix()
                            Return False
                        End If

                        If ili.ExpenseGLAccountID <= 0 Then
                            MessageBox_THREADSAFE(Me, "Each line item must have an Expense GL Account.  Please try again.", "Validation Error", MessageBoxButtons.OK, MessageBoxIcon.Information)
                            FocusControl_THREADSAFE(dgILIS)
                            SetDGCellSelected_THREADSAFE(dgILIS, row, colExpenseGLAccount)
                            FsThemeFix()
                            Return False
                        End If

                        If ili.Amount <= 0 Then
                            MessageBox_THREADSAFE(Me, "Each line item must have an Amount/Extended Price.  Please try again.", "Validation Error", MessageBoxButtons.OK, MessageBoxIcon.Information)
                            FocusControl_THREADSAFE(dgILIS)
                            SetDGCellSelected_THREADSAFE(dgILIS, row, colExtendedPrice)
                            FsThemeFix()
                            Return False
                        End If

                        ' 0& is a Long literal. The per-line cost-center rule uses the same
                        ' ForceCostCenters setting as the header check and applies only when
                        ' bCheckCC let the loop run.
                        If ili.CostCenterID <= 0& And SharedObjects.Globals.CCSettings.ForceCostCenters(curClientID) Then
                            MessageBox_THREADSAFE(Me, "Each line item for this client must have a cost center specified.  Please try again.", gBrandName, MessageBoxButtons.OK, MessageBoxIcon.Information)
                            FocusControl_THREADSAFE(dgILIS)
                            SetDGCellSelected_THREADSAFE(dgILIS, row, colCostCenter)
                            FsThemeFix()
                            Return False
                        End If
                        ' Vendor-credit lines and budgeted lines are exempt. Otherwise Restrict
                        ' blocks the save unless the user may override and answers Yes, Warning
                        ' only asks, and DoNotEnforce skips the check.
                        If ili.VendorCredit = False AndAlso ili.IsBudgetedItem = False AndAlso forceBudgetedGL <> Enums.OptionalSettingSecurity.DoNotEnforce Then
                            If forceBudgetedGL = Enums.OptionalSettingSecurity.Restrict Then
                                If SharedObjects.Globals.CCSettings.CanOverrideBudgetSetting(SharedObjects.Globals.gUsr) Then
                                    If Globals.MessageBox_THREADSAFE(Me, "Each line item for this client requires a budgeted expense GL account, the chosen expense account is not budgeted." & vbCrLf & "The current user settings allow this setting to be overridden, do you wish to continue this operation?", gBrandName, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.No Then
                                        FocusControl_THREADSAFE(dgILIS)
                                        SetDGCellSelected_THREADSAFE(dgILIS, row, colExpenseGLAccount)
                                        FsThemeFix()
                                        Return False
                                    End If
                                Else
                                    Globals.MessageBox_THREADSAFE(Me, "Each line item for this client requires a budgeted expense GL account, the chosen expense account is not budgeted.  Please try again.", gBrandName, MessageBoxButtons.OK, MessageBoxIcon.Information)
                                    FocusControl_THREADSAFE(dgILIS)
                                    SetDGCellSelected_THREADSAFE(dgILIS, row, colExpenseGLAccount)
                                    FsThemeFix()
                                    Return False
                                End If
                            ElseIf forceBudgetedGL = Enums.OptionalSettingSecurity.Warning Then
                                If Globals.MessageBox_THREADSAFE(Me, "Each line item for this client requires a budgeted expense GL account, the chosen expense account is not budgeted. Do you want to continue this operation?", gBrandName, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.No Then
                                    FocusControl_THREADSAFE(dgILIS)
                                    SetDGCellSelected_THREADSAFE(dgILIS, row, colExpenseGLAccount)
                                    FsThemeFix()
                                    Return False
                                End If
                            End If
                        End If
                    End If
                Next
            End If

            If curInvoice IsNot Nothing Then

                ' Applies to a saved invoice (ID above 0) that is posted on accrual basis with
                ' Post to GL now unticked, meaning the user is asking to reverse the posting.
                If curInvoice.InvoiceID > 0 AndAlso (curInvoice.APPosted = True And curInvoice.APBasis = AccountingBasis.AccrualBasis And chkPostToGL.Checked = False) Then
                    '-- check for mbSuppressGLCheckMessage flag; if yes, validate; if no show the message
                    Dim continueSave As Boolean = False
                    ' mbSuppressGLCheckMessage skips the confirmation prompt but never the
                    ' reversal-date prompt that follows.
                    If Not mbSuppressGLCheckMessage Then
                        If Globals.MessageBox_THREADSAFE(Me, "You have unchecked the 'Post to GL' checkbox, but this invoice has already been posted to the GL. If you continue, the posting of this invoice will be reversed." & ControlChars.CrLf & ControlChars.CrLf & "Do you want to continue?", "Reverse GL Posting", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.No Then
                            Return False
                        Else
                            continueSave = True
                        End If
                    Else
                        continueSave = True
                    End If

                    If continueSave Then
                        '-- show message to enter reverse posting date
                        Using formSelDate = New SharedObjects.frmSelectDate(curInvoice.PostingDate)
                            Dim getDate As Boolean = True
                            ' Repeats the date dialog until an acceptable reversal date is chosen
                            ' or the user cancels. Cancelling or a closed-period refusal re-ticks
                            ' Post to GL, so the form no longer asks for a reversal.
                            Do While getDate
                                If formSelDate.ShowDialog() = Windows.Forms.DialogResult.OK Then
                                    ' RevPostingDate is assigned before the date is checked, so a
                                    ' rejected choice stays on the invoice until a later pass
                                    ' overwrites it.
                                    curInvoice.RevPostingDate = formSelDate.SelectedDate
                                    If SharedObjects.Globals.CCSettings.AllowPostingToThisPeriod(curClientID, ClosingTypes.APClosing, formSelDate.SelectedDate) = False Then
                                        If SharedObjects.Globals.ClosedPeriodMsgBox(Me, SharedObjects.Globals.gUsr, False, "") = False Then
                                            SetCheckBoxValue_THREADSAFE(chkPostToGL, True)
                                            MessageBox_THREADSAFE(Me, "Transaction Canceled", gBrandName, MessageBoxButtons.OK, MessageBoxIcon.Information)
                                            getDate = False
                                            FsThemeFix()
                                            Return False
                                        End If
                                    End If
                                    Dim MCF As New APClasses.MgmtCoFunctions
                                    Dim pdMsg As String = ""
                                    If MCF.CheckVoidPostingDate(curInvoice.PostingDate, formSelDate.SelectedDate, pdMsg, False, SharedObjects.Globals.gUsr) = False Then
                                        SetCheckBoxValue_THREADSAFE(chkPostToGL, True)
                                        MessageBox_THREADSAFE(Me, pdMsg, gBrandName, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                                        FsThemeFix()
                                        Return False
                                    Else
                                        ' Compares against the original posting date with its time
                                        ' removed. A reversal later on the same day is allowed,
                                        ' while an earlier day shows a message and the loop asks
                                        ' again.
                                        If curInvoice.RevPostingDate < New Date(curInvoice.PostingDate.Year, curInvoice.PostingDate.Month, curInvoice.PostingDate.Day) Then
                                            MessageBox_THREADSAFE(Me, "You cannot select a reversal posting date that is less than the original posting date of this invoice.", gBrandName, MessageBoxButtons.OK, MessageBoxIcon.Information)
                                        Else
                                            getDate = False
                                        End If
                                    End If
                                Else
                                    MessageBox_THREADSAFE(Me, "Transaction Canceled", gBrandName, MessageBoxButtons.OK, MessageBoxIcon.Information)
                                    SetCheckBoxValue_THREADSAFE(chkPostToGL, True)
                                    FsThemeFix()
                                    getDate = False
                                    Return False
                                End If
                            Loop
                        End Using
                    End If
                End If
                ' A first-time accrual posting into a period closed for AP must be approved
                ' through the closed-period prompt, or the save is cancelled.
                If curInvoice.APPosted = False And chkPostToGL.Checked And curInvoice.APBasis = AccountingBasis.AccrualBasis AndAlso SharedObjects.Globals.CCSettings.AllowPostingToThisPeriod(curClientID, ClosingTypes.APClosing, dtpPostingDate.Value) = False Then

                    If SharedObjects.Globals.ClosedPeriodMsgBox(Me, SharedObjects.Globals.gUsr, False, "") = False Then
                        MessageBox_THREADSAFE(Me, "Transaction Canceled", gBrandName, MessageBoxButtons.OK, MessageBoxIcon.Information)
                        FsThemeFix()
                        Return False
                    End If

                End If
            End If
            ' Accrual clients need an AP GL account, and 0 means none is set. Cash-basis clients
            ' may have 0 here.
            If DirectCast(GetInvoiceEntryComboBoxSelectedItemTHREADSAFE(cboClients), InvoiceClient).APAccountID = 0 And DirectCast(GetInvoiceEntryComboBoxSelectedItemTHREADSAFE(cboClients), InvoiceClient).APBasis = Enums.AccountingBasis.AccrualBasis Then
                MessageBox_THREADSAFE(Me, "The currently selected client has no AP GL Account specified, this invoice cannot be saved.  Please update the AP GL Account setting under Client Info -> Accounting Setup.", gBrandName, MessageBoxButtons.OK, MessageBoxIcon.Information)
                FsThemeFix()
                Return False
            End If

            Try
                ' The bank account's Tag must equal the client ID. Any exception from this check,
                ' such as an unexpected item type, is only logged as a warning, and validation
                ' then goes on to return True.
                If AlmeVo.xNullFunctions.iNull(DirectCast(GetInvoiceEntryComboBoxSelectedItemTHREADSAFE(cboBankGLAccounts), Common_Objects.ListItem).Tag, 0, True) <> DirectCast(GetInvoiceEntryComboBoxSelectedItemTHREADSAFE(cboClients), InvoiceClient).ClientID Then
                    MessageBox_THREADSAFE(Me, "The selected Payment GL Account is not correct for the selected client.  Please report this error to Northwind Systems.  To fix this situation, you must reselect the client and reset the GL account for payment as well as all expense items.  We apologize for the inconvenience.", gBrandName, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    FsThemeFix()
                    Return False
                End If
            Catch ex As Exception
                _logger.ForContext("MethodName", System.Reflection.MethodBase.GetCurrentMethod().Name).Warning(ex, ex.Message)
            End Try

            FsThemeFix()
            ' Reached only after every rule has passed or been confirmed by the user.
            Return True
        Catch ex As Exception
            ' Unexpected errors are recorded as faults and rethrown, so callers see the original
            ' exception rather than a False result.
            LoggingService.MethodTimeLogger.Fault(Reflection.MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            '-- stopping timer
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(Reflection.MethodBase.GetCurrentMethod, sw.ElapsedMilliseconds, "AP.New Invoice Entry")
        End Try


    End Function
End Class
