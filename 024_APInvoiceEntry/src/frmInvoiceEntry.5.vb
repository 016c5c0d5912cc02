' Fills the invoice entry form from the invoice held in curInvoice, then loads its notes into the
' notes grid. LoadCurrentInvoice runs in a fixed order: it selects the client and waits on
' mThreadComplete, then fills payee, payment method, bank account, terms, line items, dates and
' workflow status check boxes, and finally loads notes, documents and the status panel. While it
' runs, bIsLoading is True so that other form code can tell a load from a user edit. Controls are
' read and written through the *_THREADSAFE helpers. LoadNotes rebuilds both the notes grid and
' curInvoice.Notes from one stored procedure call.
Imports CaliberData.DataAccess
Imports Caliber.Common.CaliberConstants.Strings
Imports CommonClasses
Imports CommonClasses.Note
Imports CaliberData.DataObjects
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.DXErrorProvider
Imports Caliber.Application.Services.CaliberObjectServices
Imports ControlsLib.DJGrid
Imports CaliberData
Imports Caliber.Common
Imports DevExpress.XtraGrid.Views.Grid
Imports CaliberData.FolderTags
Imports Common_Objects
Imports CaliberData.DataObjects.ReportRunnerViewModels
Imports APClasses.InvoiceEntry
Imports ControlsLib
Imports DevExpress.XtraPrinting
Imports APClasses
Imports CaliberData.Views
Imports System.ComponentModel
Imports Caliber.Common.CaliberConstants
Imports System.Reflection
Imports Caliber.AP.AppSvcs
Imports CaliberData.Service_Interface
Imports CaliberData.DataObjects.Travel
Imports Caliber.Infrastructure.Shared.Notes.Queries
Imports Caliber.AP.Calculations.InvoiceRules
Imports AlmeVo
Imports SharedObjects

Partial Public Class frmInvoiceEntry
    Inherits DevExpress.XtraEditors.XtraForm


#Region "Methods"

#Region "Public"

#End Region

#Region "Private"

    ''' <summary>
    ''' Expects curInvoice to be set before the call. Any exception is caught at the end and
    ''' reported, so a failure part way through leaves the controls filled only up to the failing
    ''' step.
    ''' </summary>
    Private Sub LoadCurrentInvoice()
        Try
            SetControlVisible_THREADSAFE(lblVendorNotes, False)
            SetControlVisible_THREADSAFE(txtVendorNotes, False)


            Dim curClient As InvoiceClient = Nothing
            Dim clientData As CaliberData.Data
            ' Stays True until just before the payment method handler is called at the end, so
            ' change events raised by the setters below can tell they come from loading.
            bIsLoading = True

            'If the invoice already has payments, set ReadyToPay = True as we cant refund one more until these are all stopped or voided
            If curInvoice.Payments.Count > 0 Then
                ' Only the in-memory flag changes here. The ReadyToPay block further down then
                ' shows this invoice as ready to pay, although nothing is saved at this point.
                curInvoice.ReadyToPay = True
            End If

            ' Finds the client whose ClientID matches the invoice. If it is not selected yet,
            ' selecting it is all this loop does. If it is already selected, no selection change
            ' happens, so this branch does the client setup itself.
            For Each client As InvoiceClient In GetGridLookupComboBoxItemsTHREADSAFE(cboClients)
                If client.ClientID = curInvoice.ClientID Then

                    If GetComboSelectedItemTHREADSAFE(cboClients) IsNot client Then
                        SetComboSelectedItem_THREADSAFE(cboClients, client)
                    Else
                        ' Starts UpdateCostCenterThreaded on a new BackgroundWorker. The payment
                        ' workflow definition is then loaded synchronously on this thread while
                        ' that worker runs.
                        bwNextClient = New BackgroundWorker
                        AddHandler bwNextClient.DoWork, AddressOf UpdateCostCenterThreaded
                        bwNextClient.RunWorkerAsync()

                        clientData = New CaliberData.Data(cnSTRING, wsURL, cnType)

                        Dim currentClient = New Common_Objects.Client(clientData.ConnectionString, clientData.URL, clientData.ConnectionType, gUsr.RefID)
                        currentClient.ClientID = client.ClientID

                        ' Copies the loaded PaymentWorkflowDef onto the combo's InvoiceClient. The
                        ' Received, Validated and approval blocks below read it through curClient.
                        LoadPaymentWorkflowDefinitionLocal(clientData, currentClient, currentClient.ClientID, curInvoice.InvoiceID)
                        client.PaymentWorkflowDef = currentClient.PaymentWorkflowDef
                        SetToolTipText_THREADSAFE(ToolTip1, btnBoardApproved, $"{CStr(client.PaymentWorkflowDef.BoardApprovals)} of {CStr(client.PaymentWorkflowDef.BoardApprovedNum)} required board approvals have been obtained.")
                        ' In this branch the wait loop below exits at once, because the flag is
                        ' already set here.
                        mThreadComplete = True
                    End If
                    curClient = client
                    Exit For
                End If
            Next

            ' Blocks until mThreadComplete is True. Application.DoEvents keeps processing window
            ' messages meanwhile, so the form stays responsive while the flag is waited on.
            Do Until mThreadComplete
                Application.DoEvents()
            Loop

            ' A refund shows the owner panel in place of the VEOP panel.
            If curInvoice.Refund Then
                SetControlVisible_THREADSAFE(pnlOwner, True)
                SetControlVisible_THREADSAFE(pnlVEOP, False)
            Else
                SetControlVisible_THREADSAFE(pnlOwner, False)
                SetControlVisible_THREADSAFE(pnlVEOP, True)
            End If

            'Select the Payee
            Select Case curInvoice.PayeeType
                Case Enums.ObjectTypes.Vendor
                    rVendor.Checked = True
                    For Each vend As APClasses.InvoiceEntry.Vendor In cboVendors.Items
                        If vend.Id = curInvoice.PayeeID Then
                            SetInvoiceEntryComboBoxSelectedItem_THREADSAFE(cboVendors, vend)
                            Exit For
                        End If
                    Next
                Case Enums.ObjectTypes.Employee
                    rEmployee.Checked = True
                    LoadAllPaymentMethods()
                    For Each item As ListItem In cboEmployees.Items
                        If item.Value = curInvoice.PayeeID Then
                            SetInvoiceEntryComboBoxSelectedItem_THREADSAFE(cboEmployees, item)
                            Exit For
                        End If
                    Next
                Case Enums.ObjectTypes.OtherPayee
                    rdoOtherPayee.Checked = True
                    LoadAllPaymentMethods()
                    For Each item As Object In cboOtherPayees.Items
                        If TypeOf item Is Payee AndAlso CType(item, Payee).PayeeID = curInvoice.PayeeID Then
                            SetInvoiceEntryComboBoxSelectedItem_THREADSAFE(cboOtherPayees, item)
                            Exit For
                        End If
                    Next
                ' The case value is computed bitwise. For a non-refund, Not False is -1, so the
                ' value is HomeOwner; for a refund it is 0, so a homeowner refund falls through to
                ' Case Else.
                Case Enums.ObjectTypes.HomeOwner And Not curInvoice.Refund
                    rdoHomeowner.Checked = True
                    LoadAllPaymentMethods()
                    For Each item As ListItem In cboOwners.Items
                        If item.Value = curInvoice.PayeeID Then
                            SetInvoiceEntryComboBoxSelectedItem_THREADSAFE(cboOwners, item)
                            Exit For
                        End If
                    Next
                Case Else
                    ' Only refunds get this fixed list of payment methods, dated today. A
                    ' non-refund whose payee type matches no case leaves the payee and method
                    ' combos unchanged.
                    If curInvoice.Refund Then
                        LoadAllPaymentMethods()
                        Dim thePayType As New ListItem("Manual Check", Enums.PaymentTypes.ManualCheck)
                        AddObjectToComboBox_THREADSAFE(cboPaymentMethods, thePayType)
                        thePayType = New ListItem("On-line", Enums.PaymentTypes.Online)
                        AddObjectToComboBox_THREADSAFE(cboPaymentMethods, thePayType)
                        thePayType = New ListItem("Veltalix", Enums.PaymentTypes.Veltalix)
                        AddObjectToComboBox_THREADSAFE(cboPaymentMethods, thePayType)
                        thePayType = New ListItem("Avid", Enums.PaymentTypes.Avid)
                        AddObjectToComboBox_THREADSAFE(cboPaymentMethods, thePayType)

                        SetDTPValue_THREADSAFE(dtpPaymentDate, Date.Today)

                        SetTextBoxText_THREADSAFE(txtHomeowner, GetPayeeName(curInvoice.PayeeID))

                        'Disable these initially so the onchecked events don't happen when loading the invoice and fire off an alert request
                        SetControlEnable_THREADSAFE(chkReceived, False)
                        SetControlEnable_THREADSAFE(chkValidated, False)
                        SetControlEnable_THREADSAFE(chkPostToGL, False)
                        SetControlEnable_THREADSAFE(chkRejected, False)

                        ' Central Disbursing is added with the raw value -3, and only when the
                        ' selected client has CentralDisbursing set.
                        If CType(GetComboSelectedItemTHREADSAFE(cboClients), InvoiceClient).CentralDisbursing Then
                            thePayType = New ListItem("Central Disbursing", -3)
                            AddObjectToComboBox_THREADSAFE(cboPaymentMethods, thePayType)
                        End If
                    End If
            End Select

            If curInvoice IsNot Nothing Then
                ' These payment types are added to the combo if they are missing, so the invoice's
                ' stored method can be shown and selected below. Avid also reveals the vendor
                ' notes controls.
                Select Case curInvoice.PaymentTypeID
                    Case -5 'API
                        If Not IsPaymentMethodInCboPaymentMethods(Enums.PaymentTypes.AdvancedPurchase) Then
                            Dim thePayType As New ListItem("API", Enums.PaymentTypes.AdvancedPurchase)
                            AddObjectToComboBox_THREADSAFE(cboPaymentMethods, thePayType)
                        End If
                    Case -7 'Mutual Pay
                        If Not IsPaymentMethodInCboPaymentMethods(Enums.PaymentTypes.MutualPay) Then
                            Dim thePayType As New ListItem("Mutual Pay", Enums.PaymentTypes.MutualPay)
                            AddObjectToComboBox_THREADSAFE(cboPaymentMethods, thePayType)
                        End If
                    Case -10 'Avid
                        SetControlVisible_THREADSAFE(lblVendorNotes, True)
                        SetControlVisible_THREADSAFE(txtVendorNotes, True)
                        If Not PaymentMethodExistsInCboPaymentMethods(Enums.PaymentTypes.Avid) Then
                            Dim thePayType As New ListItem("Avid", Enums.PaymentTypes.Avid)
                            AddObjectToComboBox_THREADSAFE(cboPaymentMethods, thePayType)
                        End If
                End Select
            End If

            ' Selects the bank GL account whose Value equals PaymentGLAccountID1. If none matches,
            ' the current selection is left as it is.
            For Each item As ListItem In cboBankGLAccounts.Items
                If item.Value = curInvoice.PaymentGLAccountID1 Then
                    SetInvoiceEntryComboBoxSelectedItem_THREADSAFE(cboBankGLAccounts, item)
                    Exit For
                End If
            Next

            SetTextBoxText_THREADSAFE(txtInvoiceNumber, curInvoice.InvoiceNumber)
            SetMLTextBoxText_THREADSAFE(txtVendorNotes, curInvoice.VendorNotes)
            SetTextBoxText_THREADSAFE(txtPONumber, curInvoice.PONumber)

            ' When AcctTermID is 0, the first term whose Tag is true through bNull is taken as the
            ' default. Otherwise the term with the matching Value is used.
            For Each payterm As ListItem In cboPaymentTerms.Items
                If curInvoice.AcctTermID = 0 Then
                    If bNull(payterm.Tag, 0) Then
                        SetComboSelectedItem_THREADSAFE(cboPaymentTerms, payterm)
                        Exit For
                    End If
                Else
                    If payterm.Value = curInvoice.AcctTermID Then
                        SetComboSelectedItem_THREADSAFE(cboPaymentTerms, payterm)
                        Exit For
                    End If
                End If
            Next


            ' For example, an invoice saved with a method that this payee's list no longer offers
            ' gets that method added back here, named from the PaymentTypes enum. This lets the
            ' stored value display, and mManuallyAddedPaymentTypeID records which entry was
            ' injected. TBD is never added.
            Dim PayTypeExists As Boolean = False
            For Each pType As ListItem In GetBMComboBoxItemsTHREADSAFE(cboPaymentMethods)
                If pType.Value = curInvoice.PaymentTypeID Then
                    PayTypeExists = True
                    Exit For
                End If
            Next
            'Only add if it doesn 't exist in the list of Payment Types
            If Not PayTypeExists AndAlso curInvoice.PaymentTypeID <> Enums.PaymentTypes.TBD Then
                ' Add the Payment Type to the Combobox that is removed/disabled and selected
                Dim sPayType As String = Enums.GetNameFromEnum([Enum].GetName(GetType(Enums.PaymentTypes), curInvoice.PaymentTypeID))
                Dim thePayType As New ListItem(sPayType, curInvoice.PaymentTypeID)
                AddObjectToComboBox_THREADSAFE(cboPaymentMethods, thePayType)
                mManuallyAddedPaymentTypeID = curInvoice.PaymentTypeID
            End If
            'Set the PaymentType for the Invoice selected
            For Each pType As ListItem In GetBMComboBoxItemsTHREADSAFE(cboPaymentMethods)
                ' Runs after any injection above, so a non-TBD PaymentTypeID always finds an item
                ' to select.
                If pType.Value = curInvoice.PaymentTypeID Then
                    SetComboSelectedItem_THREADSAFE(cboPaymentMethods, pType)
                    Exit For
                End If
            Next

            ' A check number of 0 or less leaves txtCheckNumber untouched.
            If curInvoice.ManualCheckNumber > 0 Then
                SetTextBoxText_THREADSAFE(txtCheckNumber, curInvoice.ManualCheckNumber.ToString())
            End If

            'This check needs to be done to avoid CheckGenerated boolean raise condition arising from the Combos "SelectedIndexChanged" event which is triggered before the method is invoked
            Dim mPayDateEnabled As Boolean = GetControlEnable_THREADSAFE(dtpPaymentDate)
            ' The picker is enabled just long enough to take the stored date, then put back to its
            ' prior state, so a disabled picker still shows ManualPaymentDate.
            SetControlEnable_THREADSAFE(dtpPaymentDate, True)
            SetDTPValue_THREADSAFE(dtpPaymentDate, curInvoice.ManualPaymentDate)
            'End CheckGenerated code
            If Not mPayDateEnabled Then SetControlEnable_THREADSAFE(dtpPaymentDate, False)

            ' Recorded choice of whether payments are combined, placed before the line items load.
            SetCheckBoxValue_THREADSAFE(chkCombine, curInvoice.CombinePayments)

            ' Line items are loaded before the dates and status boxes are set.
            LoadCurrentInvoiceLineItems()

            'now load the other details
            SetDTPValue_THREADSAFE(dtpInvoiceDate, curInvoice.InvoiceDate)
            ' The due date is taken from the invoice as stored, not computed here.
            SetDTPValue_THREADSAFE(dtpDueDate, curInvoice.DueDate)

            'Handle Docs Received
            If curInvoice.Received Then
                'Very important or the Form_QueryUnload event will fire off an alert request.
                SetCheckBoxValue_THREADSAFE(chkReceived, False)  ' Set the value back to False to avoid the ChkReceived from firing an alert request every time 
                'the Invoice Entry form loads.
                SetDTPValue_THREADSAFE(dtpReceived, New Date(2000, 1, 1))
                'Very important or the Form_QueryUnload event will fire off an alert request.
                If curClient IsNot Nothing Then
                    ' Every workflow step below follows one pattern. First the box is cleared and
                    ' the date set to 2000-01-01. Then the stored flag and date are restored only
                    ' when the client's PaymentWorkflowDef uses that step. So a received invoice
                    ' whose client workflow does not include Received, or whose client was not
                    ' found, shows unchecked.
                    If curClient.PaymentWorkflowDef.Received Then
                        SetCheckBoxValue_THREADSAFE(chkReceived, True)
                        SetDTPValue_THREADSAFE(dtpReceived, curInvoice.ReceivedDate)
                    End If
                End If
            Else
                ' 2000-01-01 is the placeholder date written whenever a step is not set.
                SetCheckBoxValue_THREADSAFE(chkReceived, False)
                SetDTPValue_THREADSAFE(dtpReceived, New Date(2000, 1, 1))
            End If

            If curInvoice.Refund Then
                ' On a refund the received date cannot be edited, though its value was still set
                ' above.
                SetControlEnable_THREADSAFE(dtpReceived, False)
            End If

            If curInvoice.Validated Then
                'Very important or the Form_QueryUnload event will fire off an alert request.
                SetCheckBoxValue_THREADSAFE(chkValidated, False)  ' Set the value back to False to avoid the chkValidatedCheckedChanged method from
                'firing an alert request every time the Invoice Entry form loads.
                SetDTPValue_THREADSAFE(dtpValidated, New Date(2000, 1, 1))
                'Very important or the Form_QueryUnload event will fire off an alert request.
                If curClient IsNot Nothing Then
                    ' Same reset-then-restore pattern, applied to Validated.
                    If curClient.PaymentWorkflowDef.Validated Then
                        SetCheckBoxValue_THREADSAFE(chkValidated, True)
                        SetDTPValue_THREADSAFE(dtpValidated, curInvoice.ValidatedDate)
                    End If
                End If
            Else
                SetCheckBoxValue_THREADSAFE(chkValidated, False)
                SetDTPValue_THREADSAFE(dtpValidated, New Date(2000, 1, 1))
            End If

            If curInvoice.Refund Then
                ' On a refund the validated date is locked as well.
                SetControlEnable_THREADSAFE(dtpValidated, False)
            End If


            ' OnHold does not depend on the client workflow definition: the flag and OnHoldDate
            ' are shown as stored.
            If curInvoice.OnHold Then
                SetCheckBoxValue_THREADSAFE(chkOnHold, True)
                SetDTPValue_THREADSAFE(dtpOnHold, curInvoice.OnHoldDate)
            Else
                SetCheckBoxValue_THREADSAFE(chkOnHold, False)
                SetDTPValue_THREADSAFE(dtpOnHold, New Date(2000, 1, 1))
            End If

            If curInvoice.APPosted Then
                'Very important or the Form_QueryUnload event will fire off an alert request.
                SetCheckBoxValue_THREADSAFE(chkPostToGL, False)
                'Very important or the Form_QueryUnload event will fire off an alert request.
                SetDTPValue_THREADSAFE(dtpPostingDate, New Date(2000, 1, 1))
                If curClient IsNot Nothing Then
                    If curClient.PaymentWorkflowDef.PostedToGL Then
                        SetCheckBoxValue_THREADSAFE(chkPostToGL, True)
                        ' dNull is applied to PostingDate before the cast to Date.
                        SetDTPValue_THREADSAFE(dtpPostingDate, CType(dNull(curInvoice.PostingDate), Date))
                    End If
                End If
            Else
                SetCheckBoxValue_THREADSAFE(chkPostToGL, False)
                SetDTPValue_THREADSAFE(dtpPostingDate, New Date(2000, 1, 1))
            End If

            If curInvoice.Refund Then
                ' On a refund the posting box is locked and dtpPostingDate is overwritten with
                ' PostingDate, whatever the workflow check above decided.
                SetControlEnable_THREADSAFE(chkPostToGL, False)
                SetDTPValue_THREADSAFE(dtpPostingDate, curInvoice.PostingDate)
            End If

            If curInvoice.APApproved Then
                'Very important or the Form_QueryUnload event will fire off an alert request.
                SetCheckBoxValue_THREADSAFE(chkAPApproved, False)
                SetDTPValue_THREADSAFE(dtpAPApproved, New Date(2000, 1, 1))
                If curClient IsNot Nothing Then
                    If curClient.PaymentWorkflowDef.APApproved Then
                        SetCheckBoxValue_THREADSAFE(chkAPApproved, True)
                        SetDTPValue_THREADSAFE(dtpAPApproved, curInvoice.APApprovedDate)
                    End If
                    ' The tooltip shows obtained versus required AP approval counts, and is only
                    ' set when the invoice is AP approved and a client was found.
                    SetToolTipText_THREADSAFE(ToolTip1, btnAPApproved, $"{CStr(curClient.PaymentWorkflowDef.APApprovals)} of {CStr(curClient.PaymentWorkflowDef.APApprovedNum)} required AP approvals have been obtained.")
                End If
            Else
                SetCheckBoxValue_THREADSAFE(chkAPApproved, False)
                SetDTPValue_THREADSAFE(dtpAPApproved, New Date(2000, 1, 1))
            End If

            If curInvoice.MgrApproved Then
                'Very important or the Form_QueryUnload event will fire off an alert request.
                SetCheckBoxValue_THREADSAFE(chkMgrApproved, False)
                SetDTPValue_THREADSAFE(dtpMgrApproved, New Date(2000, 1, 1))
                If curClient IsNot Nothing Then
                    If curClient.PaymentWorkflowDef.MgrApproved Then
                        SetCheckBoxValue_THREADSAFE(chkMgrApproved, True)
                        SetDTPValue_THREADSAFE(dtpMgrApproved, curInvoice.MgrApprovedDate)
                    End If
                    ' Manager approval counts, shown under the same conditions as the AP tooltip.
                    SetToolTipText_THREADSAFE(ToolTip1, btnMgrApproved, $"{CStr(curClient.PaymentWorkflowDef.MgrApprovals)} of {CStr(curClient.PaymentWorkflowDef.MgrApprovedNum)} required Manager approvals have been obtained.")
                End If
            Else
                SetCheckBoxValue_THREADSAFE(chkMgrApproved, False)
                SetDTPValue_THREADSAFE(dtpMgrApproved, New Date(2000, 1, 1))
            End If

            If curInvoice.BoardApproved Then
                'Very important or the Form_QueryUnload event will fire off an alert request.
                SetCheckBoxValue_THREADSAFE(chkBoardApproved, False)
                SetDTPValue_THREADSAFE(dtpBoardApproved, New Date(2000, 1, 1))
                If curClient IsNot Nothing Then
                    If curClient.PaymentWorkflowDef.BoardApproved Then
                        SetCheckBoxValue_THREADSAFE(chkBoardApproved, True)
                        SetDTPValue_THREADSAFE(dtpBoardApproved, curInvoice.BoardApprovedDate)
                    End If
                    ' This sets the board tooltip again, whenever the invoice is board approved,
                    ' with the same counts as the one set in the client loop.
                    SetToolTipText_THREADSAFE(ToolTip1, btnBoardApproved, $"{CStr(curClient.PaymentWorkflowDef.BoardApprovals)} of {CStr(curClient.PaymentWorkflowDef.BoardApprovedNum)} required Board approvals have been obtained.")
                End If
            Else
                SetCheckBoxValue_THREADSAFE(chkBoardApproved, False)
                SetDTPValue_THREADSAFE(dtpBoardApproved, New Date(2000, 1, 1))
            End If

            If curInvoice.ReadyToPay Then
                'Very important or the Form_QueryUnload event will fire off an alert request.
                SetCheckBoxValue_THREADSAFE(chkReadyToPay, False)
                SetDTPValue_THREADSAFE(dtpReadyToPay, New Date(2000, 1, 1))
                If curClient IsNot Nothing Then
                    ' Also reflects the ReadyToPay value forced earlier when payments exist.
                    If curClient.PaymentWorkflowDef.ReadyToPay Then
                        SetCheckBoxValue_THREADSAFE(chkReadyToPay, True)
                        SetDTPValue_THREADSAFE(dtpReadyToPay, curInvoice.ReadyToPayDate)
                    End If
                End If
            Else
                SetCheckBoxValue_THREADSAFE(chkReadyToPay, False)
                SetDTPValue_THREADSAFE(dtpReadyToPay, New Date(2000, 1, 1))
            End If

            'Handle Rejected
            If curInvoice.Rejected Then
                'Very important or the Form_QueryUnload event will fire off an alert request.
                SetCheckBoxValue_THREADSAFE(chkRejected, False)
                SetDTPValue_THREADSAFE(dtpRejected, New Date(2000, 1, 1))
                ' Index -1 clears the rejected-by selection before the stored value is restored.
                SetComboSelectedIndex_THREADSAFE(cboRejectedBy, -1)
                If curClient IsNot Nothing Then
                    If curClient.PaymentWorkflowDef.Rejected Then
                        SetCheckBoxValue_THREADSAFE(chkRejected, True)
                        SetDTPValue_THREADSAFE(dtpRejected, curInvoice.RejectedDate)
                        ' A negative RejectedBy selects index 2. Otherwise a non-empty
                        ' RejectedByName is added and selected. Otherwise RejectedBy is used
                        ' directly as the index, so RejectedBy 1 with no name selects item 1.
                        If curInvoice.RejectedBy < 0 Then
                            SetComboSelectedIndex_THREADSAFE(cboRejectedBy, 2)
                        ElseIf curInvoice.RejectedByName <> "" Then
                            AddAndSelectComboItem_THREADSAFE(cboRejectedBy, curInvoice.RejectedByName)
                        Else
                            SetComboSelectedIndex_THREADSAFE(cboRejectedBy, curInvoice.RejectedBy)
                        End If
                    End If
                End If
            Else
                SetCheckBoxValue_THREADSAFE(chkRejected, False)
                SetDTPValue_THREADSAFE(dtpRejected, New Date(2000, 1, 1))
                SetComboSelectedIndex_THREADSAFE(cboRejectedBy, -1)
            End If


            'If this is a refund the user will not be allowed to make invoices for it
            If curInvoice.Refund Then
                ' On a refund the recurring box is locked, but the next line still shows the
                ' stored Recurring value.
                SetControlEnable_THREADSAFE(chkRecurring, False)
            End If
            SetCheckBoxValue_THREADSAFE(chkRecurring, curInvoice.Recurring)
            If curInvoice.Recurring Then
                SetCheckBoxValue_THREADSAFE(chkUsePreviousAmounts, curInvoice.UsePrevAmounts)
                ' Matches the category by RecInvCategoryID. If none matches, the previous
                ' selection stays.
                For i As Integer = 0 To cboRecurringCategory.Items.Count - 1
                    Dim itm As ListItem = cboRecurringCategory.Items(i)
                    If itm.Value = curInvoice.RecInvCategoryID Then
                        SetComboSelectedItem_THREADSAFE(cboRecurringCategory, itm)
                        Exit For
                    End If
                Next i
            Else
                SetCheckBoxValue_THREADSAFE(chkUsePreviousAmounts, False)
                ' Non-recurring invoices reset the category combo to index 1, not to -1.
                SetComboSelectedIndex_THREADSAFE(cboRecurringCategory, 1)
            End If

            ' Notes and documents load after all header fields, then the status panel is
            ' refreshed.
            LoadNotes()
            LoadDocuments()
            Dim invID = curInvoice.InvoiceID
            UpdatePanel_THREADSAFE(pnlStatus)

            ' Cleared before the explicit handler call so that
            ' cboPaymentMethods_SelectedIndexChanged runs as it would for a user change.
            bIsLoading = False

            ' Re-runs the payment method logic only for an invoice that has a selected method, is
            ' not fully paid and is not marked ready to pay.
            If GetComboSelectedItemTHREADSAFE(cboPaymentMethods) IsNot Nothing AndAlso
               Not curInvoice.IsFullyPaid AndAlso
               Not GetCheckBoxValue_THREADSAFE(chkReadyToPay) Then
                cboPaymentMethods_SelectedIndexChanged(Me, EventArgs.Empty)
            End If

            ' Extended price becomes editable only for unpaid Online or Manual Check invoices.
            ' Otherwise the column keeps its existing ReadOnly state.
            If Not curInvoice.IsFullyPaid AndAlso (curInvoice.PaymentTypeID = Enums.PaymentTypes.Online Or curInvoice.PaymentTypeID = Enums.PaymentTypes.ManualCheck) Then
                SetDGColumnReadOnly_THREADSAFE(dgILIS, colExtendedPrice, False)
            End If

        Catch ex As Exception
            ' The user sees the message with its stack trace, and the same exception is logged
            ' with the method name attached.
            MessageBox_THREADSAFE(Me, $"Error loading invoice: {ex.Message}{vbCrLf}{ex.StackTrace}", "Error loading invoice", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            _logger.ForContext("MethodName", MethodBase.GetCurrentMethod()).Error(ex, "Error loading invoice")
        End Try
    End Sub

    ''' <summary>
    ''' Clears the notes grid, then runs the LoadNotes procedure for this invoice's general notes.
    ''' Each returned row becomes a Note on curInvoice.Notes and a grid row tagged with it.
    ''' </summary>
    Private Sub LoadNotes()
        Dim n As New DataSet
        Dim err As String = ""
        dgNotes.ClearDG()
        Dim sql As String = ""
        ' The call text is built by concatenation from three values passed through iNull: the
        ' APInvoice object type, the invoice ID and the GeneralNote type.
        sql = "EXEC LoadNotes " & iNull(Enums.ObjectTypes.APInvoice) & ", " & iNull(curInvoice.InvoiceID) & ", " & iNull(Enums.NoteTypes.GeneralNote)
        ' Results go into table "N" of the local DataSet, which the loop below reads by that name.
        DT.SelectFill(sql, "N", n, err)

        Dim row As DataRow
        Dim theNote As Note
        ' Cleared first so that curInvoice.Notes holds only what this query returned. An empty
        ' result leaves both the list and the grid empty.
        curInvoice.Notes.Clear()
        For Each row In n.Tables("N").Rows
            Dim newRow = New DJDataGridViewRow
            ' Each Note is built from the data row, together with connection parameters from DT
            ' and the current user.
            theNote = New Note(New CaliberData.ConnectionParameters(DT.ConnectionString, DT.URL, DT.ConnectionType, gUsr), row)
            curInvoice.Notes.Add(theNote)
            ' The Tag keeps the Note object with its row, and the cells are, in order, short date,
            ' text, author and category.
            newRow.Tag = theNote
            newRow.CreateCells(dgNotes, theNote.NoteDate.ToShortDateString, theNote.NoteText, theNote.Author, theNote.Category)
        Next
        ' Clears any selection, then applies the grid's properties once all rows have been
        ' processed.
        dgNotes.ClearSelection()
        dgNotes.SetProperties()
    End Sub

#End Region

#End Region
End Class
