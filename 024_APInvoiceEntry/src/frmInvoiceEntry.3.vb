' Sets which invoice-entry controls, toolbar items and line-item grid columns can be edited, based
' on the invoice's edit status and its on-hold, rejected and voided flags. The single method first
' raises the form-level edit status when posted GL entries or payments exist, then applies one of
' three lock profiles (unlock everything, GL items exist, read-only), and then applies overrides
' shared by all profiles. It reads and writes form state such as mEditStatus, curInvoice, bOnHold,
' bRejected, bReadOnly and bIsNewInvoice, and changes controls only through the _THREADSAFE
' helpers, apart from three toolbar items. Every block runs in its own Try so one failure does not
' stop the rest; failures are logged with a numeric reference that identifies the block. The whole
' run is timed and logged through LoggingService.
Imports System.Reflection
Imports AP
Imports APApplicationLayer.APApplicationLayer
Imports Caliber.Core
Imports CommonClasses.CommonClasses
Imports CommonObjects.CommonObjects
Imports ControlsLib.ControlsLib
Imports ControlsLib.ControlsLib.General
Imports AlmeVo.Enums
Imports AlmeVo.AlmeVo
Imports Serilog
Imports SharedObjects.SharedObjects
Imports UserLibrary.UserLibrary

Partial Public Class frmInvoiceEntry
    Inherits DevExpress.XtraEditors.XtraForm

#Region " Private Functions "
    ''' <summary>
    ''' Applies enable and read-only settings in a fixed order: status upgrade, then the profile
    ''' chosen by mEditStatus, then the on-hold, rejected and voided overrides, then the date
    ''' resets. A later step can override an earlier one; for example, a rejected invoice under
    ''' UnlockEverything still ends with Code read-only and Make Payment disabled.
    ''' </summary>
    Private Sub SetSettingsBasedOnEditStatus()
        ' Never changed in this method, so every "blnAllowEditing Or bOnHold Or bRejected" below
        ' reduces to "bOnHold Or bRejected": such a column is read-only only while the invoice is
        ' on hold or rejected.
        Dim blnAllowEditing As Boolean = False
        ' Always True here, so the Posting Date column is always read-only in the UnlockEverything
        ' profile, and the chkRejected rule reduces to "Not bOnHold Or (bOnHold And bRejected)".
        Dim blnInvoiceDateReadOnly As Boolean = True
        ' Records method entry before the Try, so a failure here is neither logged as a fault nor
        ' timed by the Finally.
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "AP.New Invoice Entry", False)
        ' Started before the Try so the Finally can report elapsed time on every path, including
        ' the early skip and a rethrow.
        Dim methodTimer As Stopwatch = Stopwatch.StartNew()

        Try
            ' Skips all changes only for an existing invoice opened read-only. For example,
            ' bReadOnly=True and bIsNewInvoice=False gives Not (True And True) = False, so the
            ' method does nothing. A new invoice always proceeds, even when bReadOnly is set.
            If Not (bReadOnly And Not bIsNewInvoice) Then
                ' Block marker written into each logged error so the failing block can be found.
                ' It runs 2000–2002 here, then 3000+, 4000+ and 5000+ for the three profiles, and
                ' 6000+ for the shared steps. Each block adds 1 after its Try, so a failure in the
                ' second UnlockEverything block logs as 3001.
                Dim intReference As Integer = 2000
                Try
                    Try
                        ' VB evaluates And before Or, so this reads ((Accrual And posted to GL) Or
                        ' has payments) AndAlso not already ReadOnly. For example, a cash-basis
                        ' invoice with one payment is moved to GLItemsExist, but a ReadOnly status
                        ' is never downgraded. The non-short-circuit And and Or evaluate
                        ' curInvoice.Payments every time, so a Nothing curInvoice throws here; the
                        ' error is logged as 2000 and the status stays unchanged.
                        If (curBasis = AccountingBasis.Accrual And chkPostToGL.Checked Or curInvoice.Payments.Count > 0) AndAlso mEditStatus <> EditStatuses.ReadOnly Then
                            mEditStatus = EditStatuses.GLItemsExist
                        End If
                    Catch ex As Exception
                        ' Log line format is the current time, the block reference, the exception
                        ' message, a line break and the stack trace, for example "<time> 2000 -
                        ' <message>". Every catch in this method builds the same text.
                        Dim loggerText As String = Date.Now & " " & intReference.ToString() & " - " & ex.Message & vbCrLf & ex.StackTrace
                        ' Logs the error and continues, so a failed block leaves its controls in
                        ' their previous state and the next block still runs.
                        AddItemToLog(loggerText, ex, MethodBase.GetCurrentMethod().Name)
                    End Try
                    intReference += 1

                    Try
                        Dim cboClientsSelectedValue As InvoiceClient
                        ' The result is not used after this Try, so the only visible effect of
                        ' this block is a possible logged error under reference 2001.
                        If GetInvoiceEntryComboBoxSelectedItemTHREADSAFE(cboCodes) IsNot Nothing Then
                            cboClientsSelectedValue = CType(GetInvoiceEntryComboBoxSelectedItemTHREADSAFE(cboClients), InvoiceClient)
                        End If
                    Catch ex As Exception
                        Dim loggerText As String = Date.Now & " " & intReference.ToString() & " - " & ex.Message & vbCrLf & ex.StackTrace
                        AddItemToLog(loggerText, ex, MethodBase.GetCurrentMethod().Name)
                    End Try
                    intReference += 1

                    Try
                        ' Any recorded payment marks the invoice object ready to pay, whatever the
                        ' chkReadyToPay checkbox shows.
                        If curInvoice IsNot Nothing AndAlso curInvoice.Payments.Count > 0 Then
                            curInvoice.ReadyToPay = True
                        End If
                    Catch ex As Exception
                        Dim loggerText As String = Date.Now & " " & intReference.ToString() & " - " & ex.Message & vbCrLf & ex.StackTrace
                        AddItemToLog(loggerText, ex, MethodBase.GetCurrentMethod().Name)
                    End Try
                    intReference += 1

                    ' Uses the status after the possible upgrade above. A status other than these
                    ' three gets no profile and goes straight to the shared steps after End
                    ' Select.
                    Select Case mEditStatus
                        Case EditStatuses.UnlockEverything
                            ' Resets the marker to the 3000 range so errors from this profile can
                            ' be told apart from the earlier blocks.
                            intReference = 3000
                            Try
                                ' Only an unsaved invoice (InvoiceID zero or negative) can have
                                ' its client selection unlocked. An existing invoice keeps its
                                ' current client enable state. For example, a new invoice on hold
                                ' gets SetClientEnabled(False).
                                If curInvoice.InvoiceID <= 0 Then
                                    SetClientEnabled(True And Not bOnHold And Not bRejected)
                                End If
                            Catch ex As Exception
                                Dim loggerText As String = Date.Now & " " & intReference.ToString() & " - " & ex.Message & vbCrLf & ex.StackTrace
                                AddItemToLog(loggerText, ex, MethodBase.GetCurrentMethod().Name)
                            End Try
                            intReference += 1

                            Try
                                ' Unlocks the payee controls, then enables the bank account list
                                ' unless the invoice is on hold or rejected.
                                DisablePayeeControls(False)
                                SetControlEnable_THREADSAFE(cboBankGLAccounts, True And Not bOnHold And Not bRejected)
                            Catch ex As Exception
                                Dim loggerText As String = Date.Now & " " & intReference.ToString() & " - " & ex.Message & vbCrLf & ex.StackTrace
                                AddItemToLog(loggerText, ex, MethodBase.GetCurrentMethod().Name)
                            End Try
                            intReference += 1

                            Try
                                ' Must run after the enable step above: an empty bank account list
                                ' is disabled again, even though it was just enabled.
                                If GetInvoiceEntryComboBoxItemCountTHREADSAFE(cboBankGLAccounts) = 0 Then
                                    SetControlEnable_THREADSAFE(cboBankGLAccounts, False)
                                End If

                            Catch ex As Exception
                                Dim loggerText As String = Date.Now & " " & intReference.ToString() & " - " & ex.Message & vbCrLf & ex.StackTrace
                                AddItemToLog(loggerText, ex, MethodBase.GetCurrentMethod().Name)
                            End Try
                            intReference += 1

                            Try
                                SetDGColumnReadOnly_THREADSAFE(dgILIS, "Cost Center", blnAllowEditing Or bOnHold Or bRejected)
                                SetDGColumnReadOnly_THREADSAFE(dgILIS, "Expense GL Account", blnAllowEditing Or bOnHold Or bRejected)
                                SetDGColumnReadOnly_THREADSAFE(dgILIS, "Amount", blnAllowEditing Or bOnHold Or bRejected)
                                ' Because blnInvoiceDateReadOnly is True, this column is read-only
                                ' in every case in this profile, unlike the other columns.
                                SetDGColumnReadOnly_THREADSAFE(dgILIS, "Posting Date", blnInvoiceDateReadOnly Or bOnHold Or bRejected)
                                SetDGColumnReadOnly_THREADSAFE(dgILIS, "Quantity", blnAllowEditing Or bOnHold Or bRejected)
                                SetDGColumnReadOnly_THREADSAFE(dgILIS, "Unit Price", blnAllowEditing Or bOnHold Or bRejected)
                                SetDGColumnReadOnly_THREADSAFE(dgILIS, "Adjustment", blnAllowEditing Or bOnHold Or bRejected)
                            Catch ex As Exception
                                Dim loggerText As String = Date.Now & " " & intReference.ToString() & " - " & ex.Message & vbCrLf & ex.StackTrace
                                AddItemToLog(loggerText, ex, MethodBase.GetCurrentMethod().Name)
                            End Try
                            intReference += 1

                            Try
                                ' The leading "True And" has no effect; the checkbox is enabled
                                ' exactly when the invoice is neither on hold nor rejected.
                                SetControlEnable_THREADSAFE(chkCombine, True And Not bOnHold And Not bRejected)
                            Catch ex As Exception
                                Dim loggerText As String = Date.Now & " " & intReference.ToString() & " - " & ex.Message & vbCrLf & ex.StackTrace
                                AddItemToLog(loggerText, ex, MethodBase.GetCurrentMethod().Name)
                            End Try
                            intReference += 1

                            Try
                                SetDGColumnReadOnly_THREADSAFE(dgILIS, "Code", blnAllowEditing Or bOnHold Or bRejected)
                                SetDGColumnReadOnly_THREADSAFE(dgILIS, "Description", blnAllowEditing Or bOnHold Or bRejected)
                                SetDGColumnReadOnly_THREADSAFE(dgILIS, "Long Description", blnAllowEditing Or bOnHold Or bRejected)
                                ' 1099 Item is passed False in every profile, so flagging a line
                                ' as a 1099 item stays open even when the other columns are
                                ' locked.
                                SetDGColumnReadOnly_THREADSAFE(dgILIS, "1099 Item", False)
                                SetDGColumnReadOnly_THREADSAFE(dgILIS, "Unit of Measure", blnAllowEditing Or bOnHold Or bRejected)
                                SetDGColumnReadOnly_THREADSAFE(dgILIS, "Work Order #", blnAllowEditing Or bOnHold Or bRejected)
                                SetDGColumnReadOnly_THREADSAFE(dgILIS, "Vendor Credit", blnAllowEditing Or bOnHold Or bRejected)
                            Catch ex As Exception
                                Dim loggerText As String = Date.Now & " " & intReference.ToString() & " - " & ex.Message & vbCrLf & ex.StackTrace
                                AddItemToLog(loggerText, ex, MethodBase.GetCurrentMethod().Name)
                            End Try
                            intReference += 1

                            Try
                                ' ANDing with the control's current enabled state means these
                                ' lines can only keep or remove enablement, never turn on a
                                ' control that something else disabled. For example, a disabled
                                ' chkReceived stays disabled even when the invoice is neither on
                                ' hold nor rejected.
                                SetControlEnable_THREADSAFE(chkReceived, True And Not bOnHold And Not bRejected And GetControlEnable_THREADSAFE(chkReceived))
                                SetControlEnable_THREADSAFE(dtpReceived, True And Not bOnHold And Not bRejected And GetControlEnable_THREADSAFE(dtpReceived))
                                SetControlEnable_THREADSAFE(chkValidated, True And Not bOnHold And Not bRejected And GetControlEnable_THREADSAFE(chkValidated))
                                SetControlEnable_THREADSAFE(dtpValidated, True And Not bOnHold And Not bRejected And GetControlEnable_THREADSAFE(dtpValidated))
                                ' On Hold is checked only against rejection, so a held invoice can
                                ' still be released here, while every other status control is
                                ' locked by the hold.
                                SetControlEnable_THREADSAFE(chkOnHold, True And Not bRejected)
                                SetControlEnable_THREADSAFE(chkPostToGL, True And Not bOnHold And Not bRejected And GetControlEnable_THREADSAFE(chkPostToGL))
                                SetControlEnable_THREADSAFE(dtpPostingDate, True And Not bOnHold And Not bRejected And GetControlEnable_THREADSAFE(dtpPostingDate))
                                SetControlEnable_THREADSAFE(chkAPApproved, True And Not bOnHold And Not bRejected And GetControlEnable_THREADSAFE(chkAPApproved))
                                SetControlEnable_THREADSAFE(dtpAPApproved, True And Not bOnHold And Not bRejected And GetControlEnable_THREADSAFE(dtpAPApproved))
                                SetControlEnable_THREADSAFE(chkMgrApproved, True And Not bOnHold And Not bRejected And GetControlEnable_THREADSAFE(chkMgrApproved))
                                SetControlEnable_THREADSAFE(dtpMgrApproved, True And Not bOnHold And Not bRejected And GetControlEnable_THREADSAFE(dtpMgrApproved))
                                SetControlEnable_THREADSAFE(chkBoardApproved, True And Not bOnHold And Not bRejected And GetControlEnable_THREADSAFE(chkBoardApproved))
                                SetControlEnable_THREADSAFE(dtpBoardApproved, True And Not bOnHold And Not bRejected And GetControlEnable_THREADSAFE(dtpBoardApproved))
                                SetControlEnable_THREADSAFE(chkReadyToPay, True And Not bOnHold And Not bRejected And GetControlEnable_THREADSAFE(chkReadyToPay))
                                SetControlEnable_THREADSAFE(dtpReadyToPay, True And Not bOnHold And Not bRejected And GetControlEnable_THREADSAFE(dtpReadyToPay))
                                ' Allowed when the invoice is not on hold, or is both on hold and
                                ' rejected. For example, bOnHold=True with bRejected=False gives
                                ' False, so a held, unrejected invoice cannot be rejected until
                                ' the hold is cleared.
                                SetControlEnable_THREADSAFE(chkRejected, blnInvoiceDateReadOnly And (Not bOnHold Or (bOnHold And bRejected)))
                                ' Reads the checkbox itself rather than bRejected, so the Rejected
                                ' By list becomes available as soon as Rejected is ticked, unless
                                ' the invoice is on hold.
                                SetControlEnable_THREADSAFE(cboRejectedBy, True And Not bOnHold And GetCheckBoxValue_THREADSAFE(chkRejected))
                                ' A held invoice always has Ready To Pay cleared on screen. The
                                ' dtpReadyToPay reset further down then sets its date to 1/1/2000.
                                If bOnHold Then SetCheckBoxValue_THREADSAFE(chkReadyToPay, False)
                                ' In this profile, payment date and check number are always
                                ' editable, whatever the hold or rejected state.
                                SetControlEnable_THREADSAFE(dtpPaymentDate, True)
                                SetTextBoxReadOnly_THREADSAFE(txtCheckNumber, False)
                            Catch ex As Exception
                                Dim loggerText As String = Date.Now & " " & intReference.ToString() & " - " & ex.Message & vbCrLf & ex.StackTrace
                                AddItemToLog(loggerText, ex, MethodBase.GetCurrentMethod().Name)
                            End Try
                            intReference += 1

                        Case EditStatuses.GLItemsExist
                            ' Marker range 4000 identifies errors from the profile used once GL
                            ' entries or payments exist.
                            intReference = 4000
                            Try
                                ' Client, payee and bank account are always locked once GL items
                                ' exist, so the accounting side of the invoice cannot be changed.
                                SetClientEnabled(False)
                                DisablePayeeControls(True)
                                SetControlEnable_THREADSAFE(cboBankGLAccounts, False)
                            Catch ex As Exception
                                Dim loggerText As String = Date.Now & " " & intReference.ToString() & " - " & ex.Message & vbCrLf & ex.StackTrace
                                AddItemToLog(loggerText, ex, MethodBase.GetCurrentMethod().Name)
                            End Try
                            intReference += 1

                            Try
                                ' This profile refers to columns by their column objects, while
                                ' other blocks pass header text such as "Code". Renaming a column
                                ' changes which lines still find it.
                                SetDGColumnReadOnly_THREADSAFE(dgILIS, colCostCenter, True)
                                SetDGColumnReadOnly_THREADSAFE(dgILIS, colExpenseGLAccount, True)
                                SetDGColumnReadOnly_THREADSAFE(dgILIS, colExtendedPrice, True)
                                SetDGColumnReadOnly_THREADSAFE(dgILIS, colPostingDate, True)
                                SetDGColumnReadOnly_THREADSAFE(dgILIS, colQuantity, True)
                                SetDGColumnReadOnly_THREADSAFE(dgILIS, colUnitPrice, True)
                                SetDGColumnReadOnly_THREADSAFE(dgILIS, colAdjustment, True)
                                ' Only this profile sets the manual vendor credit column
                                ' read-only. The other profiles leave it unchanged.
                                SetDGColumnReadOnly_THREADSAFE(dgILIS, colManualVendorCredit, True)
                                SetTextBoxReadOnly_THREADSAFE(txtCheckNumber, True)
                                SetControlEnable_THREADSAFE(dtpPaymentDate, False)
                            Catch ex As Exception
                                Dim loggerText As String = Date.Now & " " & intReference.ToString() & " - " & ex.Message & vbCrLf & ex.StackTrace
                                AddItemToLog(loggerText, ex, MethodBase.GetCurrentMethod().Name)
                            End Try
                            intReference += 1

                            ' With no curInvoice, this block is skipped and the descriptive
                            ' columns and status controls keep whatever state they already had.
                            If curInvoice IsNot Nothing Then
                                Try
                                    ' With payments present, everything except the hold status and
                                    ' the 1099 flag is locked. Without payments, the else branch
                                    ' applies the same rules as UnlockEverything for these
                                    ' controls.
                                    If curInvoice.Payments.Count > 0 Then
                                        SetControlEnable_THREADSAFE(chkCombine, False)
                                        SetDGColumnReadOnly_THREADSAFE(dgILIS, "Code", True)
                                        SetDGColumnReadOnly_THREADSAFE(dgILIS, "Description", True)
                                        SetDGColumnReadOnly_THREADSAFE(dgILIS, "Long Description", True)
                                        SetDGColumnReadOnly_THREADSAFE(dgILIS, "1099 Item", False)
                                        SetDGColumnReadOnly_THREADSAFE(dgILIS, "Unit of Measure", True)
                                        SetDGColumnReadOnly_THREADSAFE(dgILIS, "Work Order #", True)
                                        SetDGColumnReadOnly_THREADSAFE(dgILIS, "Vendor Credit", True)
                                        SetControlEnable_THREADSAFE(chkReceived, False)
                                        SetControlEnable_THREADSAFE(dtpReceived, False)
                                        SetControlEnable_THREADSAFE(chkValidated, False)
                                        SetControlEnable_THREADSAFE(dtpValidated, False)
                                        ' A fully paid invoice also locks On Hold, invoice number
                                        ' and vendor notes. A partly paid one can still be put on
                                        ' or taken off hold.
                                        If curInvoice.IsFullyPaid Then
                                            SetControlEnable_THREADSAFE(chkOnHold, False)
                                            SetControlEnable_THREADSAFE(txtInvoiceNumber, False)
                                            SetControlEnable_THREADSAFE(txtVendorNotes, False)
                                        Else
                                            SetControlEnable_THREADSAFE(chkOnHold, True)
                                        End If
                                        ' Copies chkOnHold's enabled state, so it must come after
                                        ' the fully-paid branch above.
                                        SetControlEnable_THREADSAFE(dtpOnHold, GetControlEnable_THREADSAFE(chkOnHold))
                                        SetControlEnable_THREADSAFE(chkPostToGL, False)
                                        SetControlEnable_THREADSAFE(dtpPostingDate, False)
                                        SetControlEnable_THREADSAFE(chkAPApproved, False)
                                        SetControlEnable_THREADSAFE(dtpAPApproved, False)
                                        SetControlEnable_THREADSAFE(chkMgrApproved, False)
                                        SetControlEnable_THREADSAFE(dtpMgrApproved, False)
                                        SetControlEnable_THREADSAFE(chkBoardApproved, False)
                                        SetControlEnable_THREADSAFE(dtpBoardApproved, False)
                                        SetControlEnable_THREADSAFE(chkReadyToPay, False)
                                        SetControlEnable_THREADSAFE(dtpReadyToPay, False)
                                        SetControlEnable_THREADSAFE(chkRejected, False)
                                        SetControlEnable_THREADSAFE(dtpRejected, False)
                                        SetControlEnable_THREADSAFE(cboRejectedBy, False)
                                    Else
                                        ' Same conditions as the matching UnlockEverything lines,
                                        ' so a posted but unpaid invoice keeps its descriptive and
                                        ' status fields editable, subject to hold and rejection.
                                        SetControlEnable_THREADSAFE(chkCombine, True And Not bOnHold And Not bRejected)
                                        SetDGColumnReadOnly_THREADSAFE(dgILIS, colCode, blnAllowEditing Or bOnHold Or bRejected)
                                        SetDGColumnReadOnly_THREADSAFE(dgILIS, colDescription, blnAllowEditing Or bOnHold Or bRejected)
                                        SetDGColumnReadOnly_THREADSAFE(dgILIS, colLongDescription, blnAllowEditing Or bOnHold Or bRejected)
                                        SetDGColumnReadOnly_THREADSAFE(dgILIS, col1099Item, False)
                                        SetDGColumnReadOnly_THREADSAFE(dgILIS, colUnitofMeasure, blnAllowEditing Or bOnHold Or bRejected)
                                        SetDGColumnReadOnly_THREADSAFE(dgILIS, colWorkOrderNum, blnAllowEditing Or bOnHold Or bRejected)
                                        SetDGColumnReadOnly_THREADSAFE(dgILIS, colVendorCredit, blnAllowEditing Or bOnHold Or bRejected)
                                        SetControlEnable_THREADSAFE(chkReceived, True And Not bOnHold And Not bRejected And GetControlEnable_THREADSAFE(chkReceived))
                                        SetControlEnable_THREADSAFE(dtpReceived, True And Not bOnHold And Not bRejected And GetControlEnable_THREADSAFE(dtpReceived))
                                        SetControlEnable_THREADSAFE(chkValidated, True And Not bOnHold And Not bRejected And GetControlEnable_THREADSAFE(chkValidated))
                                        SetControlEnable_THREADSAFE(dtpValidated, True And Not bOnHold And Not bRejected And GetControlEnable_THREADSAFE(dtpValidated))
                                        SetControlEnable_THREADSAFE(chkOnHold, True And Not bRejected)
                                        SetControlEnable_THREADSAFE(chkPostToGL, True And Not bOnHold And Not bRejected And GetControlEnable_THREADSAFE(chkPostToGL))
                                        SetControlEnable_THREADSAFE(dtpPostingDate, True And Not bOnHold And Not bRejected And GetControlEnable_THREADSAFE(dtpPostingDate))
                                        SetControlEnable_THREADSAFE(chkAPApproved, True And Not bOnHold And Not bRejected And GetControlEnable_THREADSAFE(chkAPApproved))
                                        SetControlEnable_THREADSAFE(dtpAPApproved, True And Not bOnHold And Not bRejected And GetControlEnable_THREADSAFE(dtpAPApproved))
                                        SetControlEnable_THREADSAFE(chkMgrApproved, True And Not bOnHold And Not bRejected And GetControlEnable_THREADSAFE(chkMgrApproved))
                                        SetControlEnable_THREADSAFE(dtpMgrApproved, True And Not bOnHold And Not bRejected And GetControlEnable_THREADSAFE(dtpMgrApproved))
                                        SetControlEnable_THREADSAFE(chkBoardApproved, True And Not bOnHold And Not bRejected And GetControlEnable_THREADSAFE(chkBoardApproved))
                                        SetControlEnable_THREADSAFE(dtpBoardApproved, True And Not bOnHold And Not bRejected And GetControlEnable_THREADSAFE(dtpBoardApproved))
                                        SetControlEnable_THREADSAFE(chkReadyToPay, True And Not bOnHold And Not bRejected And GetControlEnable_THREADSAFE(chkReadyToPay))
                                        SetControlEnable_THREADSAFE(dtpReadyToPay, True And Not bOnHold And Not bRejected And GetControlEnable_THREADSAFE(dtpReadyToPay))
                                        SetControlEnable_THREADSAFE(chkRejected, blnInvoiceDateReadOnly And (Not bOnHold Or (bOnHold And bRejected)))
                                        SetControlEnable_THREADSAFE(cboRejectedBy, True And Not bOnHold And GetCheckBoxValue_THREADSAFE(chkRejected))
                                    End If
                                Catch ex As Exception
                                    Dim loggerText As String = Date.Now & " " & intReference.ToString() & " - " & ex.Message & vbCrLf & ex.StackTrace
                                    AddItemToLog(loggerText, ex, MethodBase.GetCurrentMethod().Name)
                                End Try
                                intReference += 1
                            End If
                        Case EditStatuses.ReadOnly
                            ' Marker range 5000 identifies errors from the fully read-only
                            ' profile.
                            intReference = 5000
                            Try
                                SetClientEnabled(False)
                                DisablePayeeControls(True)
                                SetControlEnable_THREADSAFE(cboBankGLAccounts, False)
                                SetDGColumnReadOnly_THREADSAFE(dgILIS, colCostCenter, True)
                                SetDGColumnReadOnly_THREADSAFE(dgILIS, colExpenseGLAccount, True)
                                SetDGColumnReadOnly_THREADSAFE(dgILIS, colExtendedPrice, True)
                                SetDGColumnReadOnly_THREADSAFE(dgILIS, colPostingDate, True)
                                SetDGColumnReadOnly_THREADSAFE(dgILIS, colQuantity, True)
                                SetDGColumnReadOnly_THREADSAFE(dgILIS, colUnitPrice, True)
                                SetDGColumnReadOnly_THREADSAFE(dgILIS, colAdjustment, True)
                                ' Payment method and combine are locked only in this profile among
                                ' those shown here.
                                SetControlEnable_THREADSAFE(cboPaymentMethods, False)
                                SetControlEnable_THREADSAFE(chkCombine, False)
                                SetDGColumnReadOnly_THREADSAFE(dgILIS, "Code", True)
                                SetDGColumnReadOnly_THREADSAFE(dgILIS, "Description", True)
                                SetDGColumnReadOnly_THREADSAFE(dgILIS, "Long Description", True)
                                ' Still passed False, but further down in this profile the whole
                                ' grid is set read-only.
                                SetDGColumnReadOnly_THREADSAFE(dgILIS, "1099 Item", False)
                                SetDGColumnReadOnly_THREADSAFE(dgILIS, "Unit of Measure", True)
                                SetDGColumnReadOnly_THREADSAFE(dgILIS, "Work Order #", True)
                                SetDGColumnReadOnly_THREADSAFE(dgILIS, "Vendor Credit", True)
                            Catch ex As Exception
                                Dim loggerText As String = Date.Now & " " & intReference.ToString() & " - " & ex.Message & vbCrLf & ex.StackTrace
                                AddItemToLog(loggerText, ex, MethodBase.GetCurrentMethod().Name)
                            End Try
                            intReference += 1

                            Try
                                ' Every status checkbox and its date picker are disabled
                                ' unconditionally, unlike the other profiles, which respect the
                                ' existing enabled state.
                                SetControlEnable_THREADSAFE(chkReceived, False)
                                SetControlEnable_THREADSAFE(dtpReceived, False)
                                SetControlEnable_THREADSAFE(chkValidated, False)
                                SetControlEnable_THREADSAFE(dtpValidated, False)
                                SetControlEnable_THREADSAFE(chkOnHold, False)
                                SetControlEnable_THREADSAFE(dtpOnHold, False)
                                SetControlEnable_THREADSAFE(chkPostToGL, False)
                                SetControlEnable_THREADSAFE(dtpPostingDate, False)
                                SetControlEnable_THREADSAFE(chkAPApproved, False)
                                SetControlEnable_THREADSAFE(dtpAPApproved, False)
                                SetControlEnable_THREADSAFE(chkMgrApproved, False)
                                SetControlEnable_THREADSAFE(dtpMgrApproved, False)
                                SetControlEnable_THREADSAFE(chkBoardApproved, False)
                                SetControlEnable_THREADSAFE(dtpBoardApproved, False)
                                SetControlEnable_THREADSAFE(chkReadyToPay, False)
                                SetControlEnable_THREADSAFE(dtpReadyToPay, False)
                                SetControlEnable_THREADSAFE(chkRejected, False)
                                SetControlEnable_THREADSAFE(dtpRejected, False)
                                SetControlEnable_THREADSAFE(cboRejectedBy, False)
                            Catch ex As Exception
                                Dim loggerText As String = Date.Now & " " & intReference.ToString() & " - " & ex.Message & vbCrLf & ex.StackTrace
                                AddItemToLog(loggerText, ex, MethodBase.GetCurrentMethod().Name)
                            End Try
                            intReference += 1

                            Try
                                ' Blocks adding, voiding and paying from the toolbar, and disables
                                ' both save buttons, so no changes can be written from a read-only
                                ' invoice.
                                SetToolstripItemEnable_THREADSAFE(Bar2, bbiAddNewInvoice, False)
                                SetToolstripItemEnable_THREADSAFE(Bar2, bbiVoidInvoice, False)
                                SetToolstripItemEnable_THREADSAFE(Bar2, bbiMAkePayment, False)
                                SetControlEnable_THREADSAFE(btnSave, False)
                                SetControlEnable_THREADSAFE(btnSaveNew, False)
                                SetDGReadOnly_THREADSAFE(dgILIS, True)
                                SetControlEnable_THREADSAFE(chkRecurring, False)
                                SetTextBoxReadOnly_THREADSAFE(txtPONumber, True)
                                SetControlEnable_THREADSAFE(cboPaymentTerms, False)
                                ' These three note items are assigned directly rather than through
                                ' a _THREADSAFE helper.
                                bbiNewNote.Enabled = False
                                bbiEditNote.Enabled = False
                                bbiDelete.Enabled = False
                                SetTextBoxReadOnly_THREADSAFE(txtCheckNumber, True)
                                SetControlEnable_THREADSAFE(dtpPaymentDate, False)
                            Catch ex As Exception
                                Dim loggerText As String = Date.Now & " " & intReference.ToString() & " - " & ex.Message & vbCrLf & ex.StackTrace
                                AddItemToLog(loggerText, ex, MethodBase.GetCurrentMethod().Name)
                            End Try
                            intReference += 1

                    End Select

                    ' The shared steps start here and run after whichever profile was applied, so
                    ' their settings win over it.
                    intReference = 6000
                    Try
                        ' Only a non-voided invoice gets these extra hold/rejected locks. A
                        ' Nothing curInvoice throws here and is logged as 6000.
                        If Not curInvoice.Voided Then
                            If bOnHold Or bRejected Then
                                SetControlEnable_THREADSAFE(cboPaymentTerms, False)
                                SetTextBoxReadOnly_THREADSAFE(txtPONumber, True)
                                ' Overrides the profile: Code becomes read-only and Make Payment
                                ' is disabled for any held or rejected invoice, even under
                                ' UnlockEverything.
                                SetDGColumnReadOnly_THREADSAFE(dgILIS, "Code", True)
                                SetDGColumnReadOnly_THREADSAFE(dgILIS, "1099 Item", False)
                                SetToolstripItemEnable_THREADSAFE(Bar2, bbiMAkePayment, False)
                            End If
                        End If
                    Catch ex As Exception
                        Dim loggerText As String = Date.Now & " " & intReference.ToString() & " - " & ex.Message & vbCrLf & ex.StackTrace
                        AddItemToLog(loggerText, ex, MethodBase.GetCurrentMethod().Name)
                    End Try
                    intReference += 1

                    Try
                        ' Each status checkbox that is unticked has its paired date picker set to
                        ' 1/1/2000. Ticked boxes keep their dates, so this must run after the
                        ' profile steps that may have cleared Ready To Pay.
                        If Not GetCheckBoxValue_THREADSAFE(chkReceived) Then SetDTPValue_THREADSAFE(dtpReceived, #1/1/2000#)
                        If Not GetCheckBoxValue_THREADSAFE(chkValidated) Then SetDTPValue_THREADSAFE(dtpValidated, #1/1/2000#)
                        If Not GetCheckBoxValue_THREADSAFE(chkOnHold) Then SetDTPValue_THREADSAFE(dtpOnHold, #1/1/2000#)
                        If Not GetCheckBoxValue_THREADSAFE(chkPostToGL) Then SetDTPValue_THREADSAFE(dtpPostingDate, #1/1/2000#)
                        If Not GetCheckBoxValue_THREADSAFE(chkAPApproved) Then SetDTPValue_THREADSAFE(dtpAPApproved, #1/1/2000#)
                        If Not GetCheckBoxValue_THREADSAFE(chkBoardApproved) Then SetDTPValue_THREADSAFE(dtpBoardApproved, #1/1/2000#)
                        If Not GetCheckBoxValue_THREADSAFE(chkMgrApproved) Then SetDTPValue_THREADSAFE(dtpMgrApproved, #1/1/2000#)
                        If Not GetCheckBoxValue_THREADSAFE(chkReadyToPay) Then SetDTPValue_THREADSAFE(dtpReadyToPay, #1/1/2000#)
                        If Not GetCheckBoxValue_THREADSAFE(chkRejected) Then SetDTPValue_THREADSAFE(dtpRejected, #1/1/2000#)
                        ' A voided invoice has its invoice and due dates disabled, whatever
                        ' profile was applied above.
                        If curInvoice.Voided Then
                            SetControlEnable_THREADSAFE(dtpInvoiceDate, False)
                            SetControlEnable_THREADSAFE(dtpDueDate, False)
                        End If
                    Catch ex As Exception
                        Dim loggerText As String = Date.Now & " " & intReference.ToString() & " - " & ex.Message & vbCrLf & ex.StackTrace
                        AddItemToLog(loggerText, ex, MethodBase.GetCurrentMethod().Name)
                    End Try

                Catch ex As Exception
                    ' Catches anything thrown outside the per-block Trys inside the outer Try,
                    ' logging it with whatever marker value was current at that moment.
                    Dim loggerText As String = Date.Now & " " & intReference.ToString() & " - " & ex.Message & vbCrLf & ex.StackTrace
                    AddItemToLog(loggerText, ex, MethodBase.GetCurrentMethod().Name)
                End Try
            End If
        Catch ex As Exception
            ' Reached only by failures outside the inner handler, such as evaluating the skip
            ' condition or an error inside a logging call. These are recorded as a fault and
            ' rethrown to the caller.
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            ' Runs on every exit path, including the read-only skip and a rethrow, so each call
            ' produces exactly one timing entry.
            methodTimer.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), methodTimer.ElapsedMilliseconds, "AP.New Invoice Entry")
        End Try
    End Sub
#End Region
End Class
