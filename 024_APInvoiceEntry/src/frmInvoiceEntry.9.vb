' Applies a client choice to the invoice entry form from inside a BackgroundWorker DoWork handler.
' It lines up the client and code combos on the same client, copies that client's accounting basis
' and AP account onto the current invoice, and sets grid column visibility. It then rebuilds the
' cost center list and picks its default, loads and applies the payment workflow, and reloads the
' payee, GL, cost center and rental lists. It ends by setting the default check boxes. State is
' shared through form fields such as curInvoice, curClientID, curBasis, mCurClientIsRental and
' bSelecting. Controls are reached through the *_THREADSAFE helpers, and each step sits in its own
' Try so one failure is logged with its step number while later steps still run.
Imports APClasses
Imports AlmeVo
Imports CaliberData
Imports ControlsLib
Imports CommonObjects
Imports SharedObjects
Imports Common_Objects
Imports APClasses.InvoiceReview
Imports DevExpress.XtraBars
Imports ReportGenUtility
Imports System.Net.Mail
Imports EmailLibrary
Imports Caliber.Exceptions
Imports Notes
Imports CaliberPrinting
Imports System.Reflection.Emit
Imports CaliberDocuments
Imports EventFactory
Imports System.Reflection
Imports DevExpress.Images
Imports LoggingService
Imports EmailFormsLibrary
Imports Printing = CaliberPrinting

Partial Public Class frmInvoiceEntry
    Inherits DevExpress.XtraEditors.XtraForm

#Region " Methods/Subs "

    ''' Purpose:	Add Vendors, Owners, OtherPayees as Properly formated cbo objects in cbo boxes
    Private Sub SelectClientThreaded(sender As Object, e As ComponentModel.DoWorkEventArgs)
        ' Enter is paired with Fault in the outer Catch and Log in the Finally block. Every Exit
        ' Sub below runs inside the outer Try, so the elapsed time is logged even when the method
        ' leaves early.
        MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "AP.New Invoice Entry", New Object() {sender, e}, False)
        Dim sw = System.Diagnostics.Stopwatch.StartNew
        Try
            ' Each inner Catch writes the current iStep value, so the log shows which step failed.
            ' The counter rises between blocks in execution order: clearing Ready to Pay logs as
            ' step 1 and enabling the bank account combo as step 3.
            Dim iStep As Integer = 0
            Try
                Dim tmpClient As InvoiceClient
                ' This data object runs the cost center query. Its connection string, URL and
                ' connection type are reused later to build the Client that loads the payment
                ' workflow.
                Dim oData As New CaliberData.Data(cnSTRING, wsURL, cnType)
                ' This method only sets mThreadComplete to False; it does not set it back to True.
                mThreadComplete = False
                Dim sSQL As String = ""
                iStep += 1
                Try
                    ' Ready to Pay is cleared first, so it ends up checked only when the
                    ' auto-check rule further down passes for the newly chosen client.
                    SetCheckBoxValue_THREADSAFE(chkReadyToPay, False)
                Catch ex As Exception
                    AddItemToLog(DateTime.Now & " " & iStep.ToString & " - " & ex.Message & vbCrLf & ex.StackTrace, ex, MethodBase.GetCurrentMethod.Name)
                End Try

                iStep += 1
                Try
                    ' Resetting the three loaded flags and the GL lists stops data from the
                    ' previous client being treated as already loaded. The rental owner list is
                    ' replaced with a new ArrayList rather than cleared.
                    mbLoadedOtherPayees = False
                    mbLoadedOwners = False
                    mbLoadedVendors = False
                    arGLExpense.Clear()
                    arGLExpenseIDS.Clear()
                    mArRentalOwners = New ArrayList
                Catch ex As Exception
                    AddItemToLog(DateTime.Now & " " & iStep.ToString & " - " & ex.Message & vbCrLf & ex.StackTrace, ex, MethodBase.GetCurrentMethod.Name)
                End Try

                iStep += 1
                Try
                    ' The Integer 1 is combined bitwise with the Boolean, where True counts as -1.
                    ' When not read-only, 1 And -1 gives 1, which is True; when read-only, 1 And 0
                    ' gives 0, which is False. The combo is therefore enabled exactly when the
                    ' form is editable.
                    SetControlEnable_THREADSAFE(cboBankGLAccounts, 1 And Not (bReadOnly))
                Catch ex As Exception
                    AddItemToLog(DateTime.Now & " " & iStep.ToString & " - " & ex.Message & vbCrLf & ex.StackTrace, ex, MethodBase.GetCurrentMethod.Name)
                End Try

                iStep += 1
                Try
                    SetControlEnable_THREADSAFE(cmbCostCenter, 1 And Not (bReadOnly))
                Catch ex As Exception
                    AddItemToLog(DateTime.Now & " " & iStep.ToString & " - " & ex.Message & vbCrLf & ex.StackTrace, ex, MethodBase.GetCurrentMethod.Name)
                End Try

                iStep += 1
                Try
                    ' The line item grid is disabled while the client's data reloads.
                    SetControlEnable_THREADSAFE(dgILIS, False)
                Catch ex As Exception
                    AddItemToLog(DateTime.Now & " " & iStep.ToString & " - " & ex.Message & vbCrLf & ex.StackTrace, ex, MethodBase.GetCurrentMethod.Name)
                End Try

                iStep += 1
                Try
                    ' Pending approvals are emptied here. The new client's workflow definition is
                    ' loaded and applied further down.
                    If curInvoice IsNot Nothing Then curInvoice.PendingApprovals.Clear()
                Catch ex As Exception
                    AddItemToLog(DateTime.Now & " " & iStep.ToString & " - " & ex.Message & vbCrLf & ex.StackTrace, ex, MethodBase.GetCurrentMethod.Name)
                End Try

                iStep += 1
                Try
                    ' This cancellation check repeats between steps. On cancel it lowers
                    ' bSelecting and leaves, so FsThemeFix at the end is skipped while the Finally
                    ' timing log still runs. If sender is not a BackgroundWorker, the DirectCast
                    ' throws, the step is logged and work carries on with no way to cancel.
                    If DirectCast(sender, ComponentModel.BackgroundWorker).CancellationPending Then
                        bSelecting = False
                        Exit Sub
                    End If
                Catch ex As Exception
                    AddItemToLog(DateTime.Now & " " & iStep.ToString & " - " & ex.Message & vbCrLf & ex.StackTrace, ex, MethodBase.GetCurrentMethod.Name)
                End Try

                iStep += 1

                'DevNote: why?
                'Maybe if this is a new entry we don't need to do all this unnecessary stuff.  Maybe this was added
                '   so that we could edit an open new invoice but that is already accounted for.  
                Dim oCombo As InvoiceEntryGridLookup = Nothing

                Try
                    ' The argument is compared by reference. Any other argument, including
                    ' Nothing, makes cboCodes the source combo.
                    If (e.Argument Is cboClients) Then
                        oCombo = cboClients
                    Else
                        oCombo = cboCodes
                    End If
                Catch ex As Exception
                    AddItemToLog(DateTime.Now & " " & iStep.ToString & " - " & ex.Message & vbCrLf & ex.StackTrace, ex, MethodBase.GetCurrentMethod.Name)
                End Try

                iStep += 1
                Try
                    If DirectCast(sender, ComponentModel.BackgroundWorker).CancellationPending Then
                        bSelecting = False
                        Exit Sub
                    End If
                Catch ex As Exception
                    AddItemToLog(DateTime.Now & " " & iStep.ToString & " - " & ex.Message & vbCrLf & ex.StackTrace, ex, MethodBase.GetCurrentMethod.Name)
                End Try

                ' All client-specific work runs only when the source combo has a selected item.
                ' Otherwise the Else branch disables and empties the payee controls.
                If Not GetInvoiceEntryComboBoxSelectedItemTHREADSAFE(oCombo) Is Nothing Then
                    Dim myDS As New DataSet
                    Dim sError As String = ""

                    Try
                        '---- find accompanying code for this client
                        If oCombo Is cboClients Then 'If selected from client combo
                            If Not (GetInvoiceEntryComboBoxSelectedItemTHREADSAFE(cboClients) Is Nothing) Then
                                If Not (GetInvoiceEntryComboBoxSelectedItemTHREADSAFE(cboClients) Is Nothing) Then
                                    For myIdx As Integer = 0 To GetInvoiceEntryComboBoxItemCountTHREADSAFE(cboCodes) - 1
                                        If TypeOf GetInvoiceEntryComboBoxItemTHREADSAFE(cboCodes, myIdx) Is InvoiceClient And TypeOf GetInvoiceEntryComboBoxSelectedItemTHREADSAFE(cboClients) Is InvoiceClient Then
                                            If DirectCast(GetInvoiceEntryComboBoxItemTHREADSAFE(cboCodes, myIdx), InvoiceClient).ClientID = DirectCast(GetInvoiceEntryComboBoxSelectedItemTHREADSAFE(cboClients), InvoiceClient).ClientID Then
                                                ' bSelecting is raised just before the programmatic
                                                ' index change. It is lowered once the search is
                                                ' finished, whether or not a match was found.
                                                bSelecting = True
                                                SetInvoiceEntryComboBoxSelectedIndex_THREADSAFE(cboCodes, myIdx)
                                                Exit For
                                            End If
                                        End If
                                    Next
                                End If
                            End If
                        Else
                            ' Mirror of the branch above: a choice in the code combo moves
                            ' cboClients to the item with the same ClientID.
                            If Not (GetInvoiceEntryComboBoxSelectedItemTHREADSAFE(cboCodes) Is Nothing) Then
                                If Not (GetInvoiceEntryComboBoxSelectedItemTHREADSAFE(cboCodes) Is Nothing) Then
                                    For myIdx As Integer = 0 To cboClients.Items.Count - 1
                                        If TypeOf GetInvoiceEntryComboBoxItemTHREADSAFE(cboClients, myIdx) Is InvoiceClient And TypeOf GetInvoiceEntryComboBoxSelectedItemTHREADSAFE(cboCodes) Is InvoiceClient Then
                                            If DirectCast(GetInvoiceEntryComboBoxItemTHREADSAFE(cboClients, myIdx), InvoiceClient).ClientID = DirectCast(GetInvoiceEntryComboBoxSelectedItemTHREADSAFE(cboCodes), InvoiceClient).ClientID Then
                                                bSelecting = True
                                                SetInvoiceEntryComboBoxSelectedIndex_THREADSAFE(cboClients, myIdx)
                                                Exit For
                                            End If
                                        End If
                                    Next
                                End If
                            End If

                        End If
                    Catch ex As Exception
                        AddItemToLog(DateTime.Now & " " & iStep.ToString & " - " & ex.Message & vbCrLf & ex.StackTrace, ex, MethodBase.GetCurrentMethod.Name)
                    End Try

                    iStep += 1
                    ' bSelecting drops back to False here on every path, including when neither
                    ' search found a match.
                    bSelecting = False

                    Try
                        If DirectCast(sender, ComponentModel.BackgroundWorker).CancellationPending Then
                            bSelecting = False
                            Exit Sub
                        End If
                    Catch ex As Exception
                        AddItemToLog(DateTime.Now & " " & iStep.ToString & " - " & ex.Message & vbCrLf & ex.StackTrace, ex, MethodBase.GetCurrentMethod.Name)
                    End Try

                    iStep += 1

                    ' The client is always read from cboClients, even when cboCodes was the
                    ' source. This relies on the search above having moved cboClients to the
                    ' matching client.
                    If Not (GetInvoiceEntryComboBoxSelectedItemTHREADSAFE(cboClients) Is Nothing) Then
                        Try
                            ' If the selected item is not an InvoiceClient, the cast throws and
                            ' the step is logged. tmpClient stays Nothing, so the later steps that
                            ' read it fail and log their own step numbers.
                            tmpClient = DirectCast(GetInvoiceEntryComboBoxSelectedItemTHREADSAFE(cboClients), InvoiceClient)

                            Try
                                If DirectCast(sender, ComponentModel.BackgroundWorker).CancellationPending Then
                                    bSelecting = False
                                    Exit Sub
                                End If
                            Catch
                            End Try

                            ' curClientID and mCurClientIsRental are form state. Later steps here,
                            ' including the rental account and posting code loads near the end,
                            ' depend on them.
                            curClientID = tmpClient.ClientID
                            mCurClientIsRental = tmpClient.IsRentalClient
                        Catch ex As Exception
                            AddItemToLog(DateTime.Now & " " & iStep.ToString & " - " & ex.Message & vbCrLf & ex.StackTrace, ex, MethodBase.GetCurrentMethod.Name)
                        End Try

                        iStep += 1

                        Try
                            ' For rental clients, the rental address and search columns follow
                            ' mRAddressVisible and the posting code column follows
                            ' mPostingCodeVisible. For any other client all three columns are
                            ' hidden.
                            If mCurClientIsRental = True Then
                                SetDGColumnVisible_THREADSAFE(dgILIS, colRentalAddress, mRAddressVisible)
                                SetDGColumnVisible_THREADSAFE(dgILIS, colPostingCode, mPostingCodeVisible)
                                SetDGColumnVisible_THREADSAFE(dgILIS, colSearch, mRAddressVisible)
                            Else
                                SetDGColumnVisible_THREADSAFE(dgILIS, colRentalAddress, False)
                                SetDGColumnVisible_THREADSAFE(dgILIS, colPostingCode, False)
                                SetDGColumnVisible_THREADSAFE(dgILIS, colSearch, False)
                            End If
                        Catch ex As Exception
                            AddItemToLog(DateTime.Now & " " & iStep.ToString & " - " & ex.Message & vbCrLf & ex.StackTrace, ex, MethodBase.GetCurrentMethod.Name)
                        End Try

                        iStep += 1

                        Try
                            ' The client's basis, AP account and ID are copied onto curInvoice
                            ' together, so the invoice always carries the settings of the client
                            ' shown in the combo.
                            curBasis = tmpClient.APBasis
                            curInvoice.APBasis = curBasis
                            curInvoice.APAccountID = tmpClient.APAccountID
                            curInvoice.ClientID = curClientID

                            ' The Post to GL box and the posting date picker are shown only for
                            ' accrual-basis clients.
                            SetControlVisible_THREADSAFE(chkPostToGL, curBasis = AlmeVo.Enums.AccountingBasis.Accrual)
                            SetControlVisible_THREADSAFE(dtpPostingDate, curBasis = AlmeVo.Enums.AccountingBasis.Accrual)
                        Catch ex As Exception
                            AddItemToLog(DateTime.Now & " " & iStep.ToString & " - " & ex.Message & vbCrLf & ex.StackTrace, ex, MethodBase.GetCurrentMethod.Name)
                        End Try

                        iStep += 1

                        Try
                            If DirectCast(sender, ComponentModel.BackgroundWorker).CancellationPending Then
                                bSelecting = False
                                Exit Sub
                            End If
                        Catch ex As Exception
                            AddItemToLog(DateTime.Now & " " & iStep.ToString & " - " & ex.Message & vbCrLf & ex.StackTrace, ex, MethodBase.GetCurrentMethod.Name)
                        End Try

                        iStep += 1

                        Try
                            ' The line item posting date column needs both accrual basis and
                            ' bShowLineItemPostingCodeColumn set to True. A cash-basis client
                            ' always hides it.
                            If curBasis = AlmeVo.Enums.AccountingBasis.Accrual Then
                                SetDGColumnVisible_THREADSAFE(dgILIS, colPostingDate, bShowLineItemPostingCodeColumn)
                            Else
                                SetDGColumnVisible_THREADSAFE(dgILIS, colPostingDate, False)
                            End If
                        Catch ex As Exception
                            AddItemToLog(DateTime.Now & " " & iStep.ToString & " - " & ex.Message & vbCrLf & ex.StackTrace, ex, MethodBase.GetCurrentMethod.Name)
                        End Try

                        iStep += 1

                        Try
                            If DirectCast(sender, ComponentModel.BackgroundWorker).CancellationPending Then
                                bSelecting = False
                                Exit Sub
                            End If
                        Catch ex As Exception
                            AddItemToLog(DateTime.Now & " " & iStep.ToString & " - " & ex.Message & vbCrLf & ex.StackTrace, ex, MethodBase.GetCurrentMethod.Name)
                        End Try

                        iStep += 1

                        Try
                            ' This step can only show the cost center column. When cost centers
                            ' are not forced for the client, the column keeps whatever visibility
                            ' it already had.
                            If SharedObjects.Globals.CCSettings.ForceCostCenters(curClientID) Then
                                SetDGColumnVisible_THREADSAFE(dgILIS, colCostCenter, True)
                            End If
                        Catch ex As Exception
                            AddItemToLog(DateTime.Now & " " & iStep.ToString & " - " & ex.Message & vbCrLf & ex.StackTrace, ex, MethodBase.GetCurrentMethod.Name)
                        End Try

                        iStep += 1

                        Try
                            If DirectCast(sender, ComponentModel.BackgroundWorker).CancellationPending Then
                                bSelecting = False
                                Exit Sub
                            End If
                        Catch ex As Exception
                            AddItemToLog(DateTime.Now & " " & iStep.ToString & " - " & ex.Message & vbCrLf & ex.StackTrace, ex, MethodBase.GetCurrentMethod.Name)
                        End Try

                        iStep += 1

                        Try
                            ' Users limited to assigned cost centers get LoadAssignedCostCenters,
                            ' which takes the client ID and the user's ref ID. Users allowed all
                            ' cost centers get LoadCostCenters, which takes the client ID only.
                            ' Both values are joined into the command text as numbers returned by
                            ' iNull.
                            If Not usrAllCostCenters Then
                                sSQL = "EXEC LoadAssignedCostCenters " & AlmeVo.xNullFunctions.iNull(tmpClient.ClientID, 1, True) & ", " & AlmeVo.xNullFunctions.iNull(usrRefID, 1, True)
                            Else
                                sSQL = "EXEC LoadCostCenters " & AlmeVo.xNullFunctions.iNull(tmpClient.ClientID, 1, True)
                            End If
                        Catch ex As Exception
                            AddItemToLog(DateTime.Now & " " & iStep.ToString & " - " & ex.Message & vbCrLf & ex.StackTrace, ex, MethodBase.GetCurrentMethod.Name)
                        End Try

                        iStep += 1

                        ' A failed fill shows sError in a warning box and leaves the method. The
                        ' rest of the client setup and FsThemeFix are skipped, but the Finally
                        ' timing log still runs.
                        If Not (oData.SelectFill(sSQL, "CC", myDS, sError)) Then
                            Common_Objects.Globals.MessageBox_THREADSAFE(Me, sError, AlmeVo.Globals.gBrandName, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                            Exit Sub
                        End If

                        Try
                            If DirectCast(sender, ComponentModel.BackgroundWorker).CancellationPending Then
                                bSelecting = False
                                Exit Sub
                            End If
                        Catch ex As Exception
                            AddItemToLog(DateTime.Now & " " & iStep.ToString & " - " & ex.Message & vbCrLf & ex.StackTrace, ex, MethodBase.GetCurrentMethod.Name)
                        End Try

                        iStep += 1

                        Dim oLastCC As ComboObj = Nothing
                        Dim oNone As ComboObj = Nothing

                        Try
                            ' The cost center list is rebuilt from empty. The NONE entry with ID 0
                            ' is added only for users allowed all cost centers, while the Use Line
                            ' Item Cost Center entry with ID -1 is always added and is the
                            ' starting default.
                            ClearComboBoxTHREADSAFE(cmbCostCenter)
                            If usrAllCostCenters Then
                                oNone = New ComboObj(0, "NONE")
                                AddObjectToComboBox_THREADSAFE(cmbCostCenter, oNone)
                            End If

                            oNone = New ComboObj(-1, "Use Line Item Cost Center")
                            AddObjectToComboBox_THREADSAFE(cmbCostCenter, oNone)
                        Catch ex As Exception
                            AddItemToLog(DateTime.Now & " " & iStep.ToString & " - " & ex.Message & vbCrLf & ex.StackTrace, ex, MethodBase.GetCurrentMethod.Name)
                        End Try

                        iStep += 1

                        Try
                            If DirectCast(sender, ComponentModel.BackgroundWorker).CancellationPending Then
                                bSelecting = False
                                Exit Sub
                            End If
                        Catch ex As Exception
                            AddItemToLog(DateTime.Now & " " & iStep.ToString & " - " & ex.Message & vbCrLf & ex.StackTrace, ex, MethodBase.GetCurrentMethod.Name)
                        End Try

                        iStep += 1

                        Dim oLastUsed As ComboObj = Nothing

                        Try
                            ' oNone still holds the ID -1 entry at this point, so oLastCC starts
                            ' on it. Each row adds a "Number-Name" entry. On an existing invoice,
                            ' a row matching its PaymentCCID becomes oLastCC; a row matching the
                            ' client's LastPaymentCCID becomes oLastUsed. When IDs repeat, the
                            ' later row wins.
                            oLastCC = oNone
                            For Each row As DataRow In myDS.Tables("CC").Rows
                                oNone = New ComboObj(AlmeVo.xNullFunctions.iNull(row("CostCenterID"), 0, True), AlmeVo.xNullFunctions.sNull(row("CostCenterNumber"), 0, True) & "-" & AlmeVo.xNullFunctions.sNull(row("CostCenterName"), 0, True))
                                AddObjectToComboBox_THREADSAFE(cmbCostCenter, oNone)
                                If curInvoice IsNot Nothing Then
                                    If curInvoice.InvoiceID > 0 AndAlso curInvoice.PaymentCCID = oNone.ID Then
                                        oLastCC = oNone
                                    End If
                                End If
                                If GetInvoiceEntryComboBoxSelectedItemTHREADSAFE(cboClients) IsNot Nothing AndAlso
                                    oNone.ID = AlmeVo.xNullFunctions.iNull(DirectCast(GetInvoiceEntryComboBoxSelectedItemTHREADSAFE(cboClients), InvoiceClient).LastPaymentCCID, 0, True) Then oLastUsed = oNone
                            Next row
                        Catch ex As Exception
                            AddItemToLog(DateTime.Now & " " & iStep.ToString & " - " & ex.Message & vbCrLf & ex.StackTrace, ex, MethodBase.GetCurrentMethod.Name)
                        End Try

                        iStep += 1

                        Try
                            If DirectCast(sender, ComponentModel.BackgroundWorker).CancellationPending Then
                                bSelecting = False
                                Exit Sub
                            End If
                        Catch ex As Exception
                            AddItemToLog(DateTime.Now & " " & iStep.ToString & " - " & ex.Message & vbCrLf & ex.StackTrace, ex, MethodBase.GetCurrentMethod.Name)
                        End Try

                        iStep += 1

                        Try
                            ' A new invoice takes the client's last-used cost center when one was
                            ' found; an existing invoice keeps the entry matching its saved
                            ' PaymentCCID. For example, with rows 5 and 7 and LastPaymentCCID 7, a
                            ' new invoice selects 7. An existing invoice with PaymentCCID 5
                            ' selects 5, and one with PaymentCCID 9 stays on the ID -1 entry.
                            Dim bIsExistingInvoice As Boolean = False
                            If curInvoice IsNot Nothing Then
                                If curInvoice.InvoiceID > 0 Then bIsExistingInvoice = True
                            End If
                            If Not bIsExistingInvoice And Not (IsNothing(oLastUsed)) Then oLastCC = oLastUsed
                            SetComboSelectedItem_THREADSAFE(cmbCostCenter, oLastCC)
                        Catch ex As Exception
                            AddItemToLog(DateTime.Now & " " & iStep.ToString & " - " & ex.Message & vbCrLf & ex.StackTrace, ex, MethodBase.GetCurrentMethod.Name)
                        End Try

                        iStep += 1

                        Try
                            If DirectCast(sender, ComponentModel.BackgroundWorker).CancellationPending Then
                                bSelecting = False
                                Exit Sub
                            End If
                        Catch ex As Exception
                            AddItemToLog(DateTime.Now & " " & iStep.ToString & " - " & ex.Message & vbCrLf & ex.StackTrace, ex, MethodBase.GetCurrentMethod.Name)
                        End Try

                        iStep += 1

                        Try
                            ' This Client object exists only to load the payment workflow
                            ' definition for the chosen client and the current invoice ID. The
                            ' result is copied onto tmpClient. If curInvoice is Nothing, reading
                            ' InvoiceID throws and the step is logged.
                            Dim clientAR As Common_Objects.Client = New Common_Objects.Client(oData.ConnectionString, oData.URL, oData.ConnectionType, SharedObjects.Globals.gUsr.RefID) With {.ClientID = tmpClient.ClientID}

                            LoadPaymentWorkflowDefinitionLocal(oData, clientAR, clientAR.ClientID, curInvoice.InvoiceID)
                            tmpClient.PaymentWorkflowDef = clientAR.PaymentWorkflowDef
                        Catch ex As Exception
                            AddItemToLog(DateTime.Now & " " & iStep.ToString & " - " & ex.Message & vbCrLf & ex.StackTrace, ex, MethodBase.GetCurrentMethod.Name)
                        End Try

                        iStep += 1

                        Try
                            If DirectCast(sender, ComponentModel.BackgroundWorker).CancellationPending Then
                                bSelecting = False
                                Exit Sub
                            End If
                        Catch ex As Exception
                            AddItemToLog(DateTime.Now & " " & iStep.ToString & " - " & ex.Message & vbCrLf & ex.StackTrace, ex, MethodBase.GetCurrentMethod.Name)
                        End Try

                        iStep += 1

                        Try
                            ' The workflow is applied only when a definition was loaded. Otherwise
                            ' the form keeps whatever workflow state it already had.
                            If Not (tmpClient.PaymentWorkflowDef Is Nothing) Then SetAPWorkflow(tmpClient.PaymentWorkflowDef)
                        Catch ex As Exception
                            AddItemToLog(DateTime.Now & " " & iStep.ToString & " - " & ex.Message & vbCrLf & ex.StackTrace, ex, MethodBase.GetCurrentMethod.Name)
                        End Try

                        iStep += 1

                        Try
                            ' Ready to Pay is auto-checked only for a new cash-basis invoice whose
                            ' workflow has AutoCheck set and none of the five approval stages
                            ' required. The terms are evaluated left to right, so a non-cash
                            ' client or an existing invoice never reads the definition. With no
                            ' definition loaded, reading AutoCheck throws, the step is logged and
                            ' the box stays cleared from the first step.
                            If (tmpClient.APBasis = AlmeVo.Enums.AccountingBasis.Cash) AndAlso
                                curInvoice.InvoiceID = 0 AndAlso
                                tmpClient.PaymentWorkflowDef.AutoCheck AndAlso
                                Not (tmpClient.PaymentWorkflowDef.BoardApproved) And
                                Not (tmpClient.PaymentWorkflowDef.MgrApproved) And
                                Not (tmpClient.PaymentWorkflowDef.APApproved) And
                                Not (tmpClient.PaymentWorkflowDef.Received) And
                                Not (tmpClient.PaymentWorkflowDef.Validated) Then
                                SetCheckBoxValue_THREADSAFE(chkReadyToPay, True)
                            End If
                        Catch ex As Exception
                            AddItemToLog(DateTime.Now & " " & iStep.ToString & " - " & ex.Message & vbCrLf & ex.StackTrace, ex, MethodBase.GetCurrentMethod.Name)
                        End Try

                        iStep += 1

                        Try
                            If DirectCast(sender, ComponentModel.BackgroundWorker).CancellationPending Then
                                bSelecting = False
                                Exit Sub
                            End If
                        Catch ex As Exception
                            AddItemToLog(DateTime.Now & " " & iStep.ToString & " - " & ex.Message & vbCrLf & ex.StackTrace, ex, MethodBase.GetCurrentMethod.Name)
                        End Try

                        iStep += 1

                    End If

                    ' The current vendor ID is reset to 0 unless bIsFirst is set.
                    If Not (bIsFirst) Then curVendorID = 0

                    Try
                        If DirectCast(sender, ComponentModel.BackgroundWorker).CancellationPending Then
                            bSelecting = False
                            Exit Sub
                        End If
                    Catch ex As Exception
                        AddItemToLog(DateTime.Now & " " & iStep.ToString & " - " & ex.Message & vbCrLf & ex.StackTrace, ex, MethodBase.GetCurrentMethod.Name)
                    End Try

                    iStep += 1

                    Try
                        ' Only the payee list whose radio button is checked is reloaded for the
                        ' new client. The loaded flags cleared at the start mark the other lists
                        ' as not loaded.
                        If rVendor.Checked Then LoadVendors(sender)
                    Catch ex As Exception
                        AddItemToLog(DateTime.Now & " " & iStep.ToString & " - " & ex.Message & vbCrLf & ex.StackTrace, ex, MethodBase.GetCurrentMethod.Name)
                    End Try

                    iStep += 1

                    Try
                        If DirectCast(sender, ComponentModel.BackgroundWorker).CancellationPending Then
                            bSelecting = False
                            Exit Sub
                        End If
                    Catch ex As Exception
                        AddItemToLog(DateTime.Now & " " & iStep.ToString & " - " & ex.Message & vbCrLf & ex.StackTrace, ex, MethodBase.GetCurrentMethod.Name)
                    End Try

                    iStep += 1

                    Try
                        If rdoHomeowner.Checked Then LoadOwners()
                    Catch ex As Exception
                        AddItemToLog(DateTime.Now & " " & iStep.ToString & " - " & ex.Message & vbCrLf & ex.StackTrace, ex, MethodBase.GetCurrentMethod.Name)
                    End Try

                    iStep += 1

                    Try
                        If DirectCast(sender, ComponentModel.BackgroundWorker).CancellationPending Then
                            bSelecting = False
                            Exit Sub
                        End If
                    Catch ex As Exception
                        AddItemToLog(DateTime.Now & " " & iStep.ToString & " - " & ex.Message & vbCrLf & ex.StackTrace, ex, MethodBase.GetCurrentMethod.Name)
                    End Try

                    iStep += 1

                    Try
                        If rdoOtherPayee.Checked Then LoadOtherPayees()
                    Catch ex As Exception
                        AddItemToLog(DateTime.Now & " " & iStep.ToString & " - " & ex.Message & vbCrLf & ex.StackTrace, ex, MethodBase.GetCurrentMethod.Name)
                    End Try

                    iStep += 1

                    Try
                        If DirectCast(sender, ComponentModel.BackgroundWorker).CancellationPending Then
                            bSelecting = False
                            Exit Sub
                        End If
                    Catch ex As Exception
                        AddItemToLog(DateTime.Now & " " & iStep.ToString & " - " & ex.Message & vbCrLf & ex.StackTrace, ex, MethodBase.GetCurrentMethod.Name)
                    End Try

                    iStep += 1

                    Try
                        ' The bank account combo is enabled only on an editable, existing invoice.
                        ' An empty combo is then disabled anyway and shows placeholder text in
                        ' place of a selection.
                        If Not (bReadOnly) And Not (bIsNewInvoice) Then SetControlEnable_THREADSAFE(cboBankGLAccounts, True)
                    Catch ex As Exception
                        AddItemToLog(DateTime.Now & " " & iStep.ToString & " - " & ex.Message & vbCrLf & ex.StackTrace, ex, MethodBase.GetCurrentMethod.Name)
                    End Try

                    iStep += 1

                    Try
                        If GetComboBoxItemCountTHREADSAFE(cboBankGLAccounts) = 0 Then
                            SetControlEnable_THREADSAFE(cboBankGLAccounts, False)
                            SetComboBoxTextTHREADSAFE(cboBankGLAccounts, "<No Bank Accounts Configured>")
                        End If
                    Catch ex As Exception
                        AddItemToLog(DateTime.Now & " " & iStep.ToString & " - " & ex.Message & vbCrLf & ex.StackTrace, ex, MethodBase.GetCurrentMethod.Name)
                    End Try

                    iStep += 1

                    Try
                        If DirectCast(sender, ComponentModel.BackgroundWorker).CancellationPending Then
                            bSelecting = False
                            Exit Sub
                        End If
                    Catch ex As Exception
                        AddItemToLog(DateTime.Now & " " & iStep.ToString & " - " & ex.Message & vbCrLf & ex.StackTrace, ex, MethodBase.GetCurrentMethod.Name)
                    End Try

                    iStep += 1

                    Try
                        ' The payee controls are re-enabled, and the view vendor button's
                        ' visibility follows usrVendorRoleProperty.
                        DisablePayeeControls(False)
                        SetControlVisible_THREADSAFE(pbViewVendor, usrVendorRoleProperty)
                    Catch ex As Exception
                        AddItemToLog(DateTime.Now & " " & iStep.ToString & " - " & ex.Message & vbCrLf & ex.StackTrace, ex, MethodBase.GetCurrentMethod.Name)
                    End Try

                    iStep += 1

                    Try
                        If DirectCast(sender, ComponentModel.BackgroundWorker).CancellationPending Then
                            bSelecting = False
                            Exit Sub
                        End If
                    Catch
                    End Try
                Else
                    ' With no client selected, the payee combos are disabled and the owner and
                    ' other payee lists are emptied, but cboVendors keeps its items. The client
                    ' resets to ID 0 with cash basis.
                    iStep += 1

                    Try
                        SetControlEnable_THREADSAFE(cboVendors, False)
                    Catch ex As Exception
                        AddItemToLog(DateTime.Now & " " & iStep.ToString & " - " & ex.Message & vbCrLf & ex.StackTrace, ex, MethodBase.GetCurrentMethod.Name)
                    End Try

                    iStep += 1

                    Try
                        SetControlEnable_THREADSAFE(cboOtherPayees, False)
                    Catch ex As Exception
                        AddItemToLog(DateTime.Now & " " & iStep.ToString & " - " & ex.Message & vbCrLf & ex.StackTrace, ex, MethodBase.GetCurrentMethod.Name)
                    End Try

                    iStep += 1

                    Try
                        SetControlEnable_THREADSAFE(cboOwners, False)
                    Catch ex As Exception
                        AddItemToLog(DateTime.Now & " " & iStep.ToString & " - " & ex.Message & vbCrLf & ex.StackTrace, ex, MethodBase.GetCurrentMethod.Name)
                    End Try

                    iStep += 1

                    Try
                        ClearComboBoxTHREADSAFE(cboOtherPayees)
                        SetComboBoxTextTHREADSAFE(cboOtherPayees, "")
                        ClearComboBoxTHREADSAFE(cboOwners)
                        SetComboBoxTextTHREADSAFE(cboOwners, "")
                        curClientID = 0
                        curBasis = AlmeVo.Enums.AccountingBasis.Cash
                        SetControlVisible_THREADSAFE(pbViewVendor, True)
                    Catch ex As Exception
                        AddItemToLog(DateTime.Now & " " & iStep.ToString & " - " & ex.Message & vbCrLf & ex.StackTrace, ex, MethodBase.GetCurrentMethod.Name)
                    End Try
                    iStep += 1
                End If

                Try
                    If DirectCast(sender, ComponentModel.BackgroundWorker).CancellationPending Then
                        bSelecting = False
                        Exit Sub
                    End If
                Catch ex As Exception
                    AddItemToLog(DateTime.Now & " " & iStep.ToString & " - " & ex.Message & vbCrLf & ex.StackTrace, ex, MethodBase.GetCurrentMethod.Name)
                End Try
                iStep += 1

                Try
                    ' The expense GL accounts and cost centers reload in both branches, so with no
                    ' client selected they load with curClientID set to 0.
                    LoadExpenseGLAccounts(True)
                Catch ex As Exception
                    AddItemToLog(DateTime.Now & " " & iStep.ToString & " - " & ex.Message & vbCrLf & ex.StackTrace, ex, MethodBase.GetCurrentMethod.Name)
                End Try


                iStep += 1

                Try
                    If DirectCast(sender, ComponentModel.BackgroundWorker).CancellationPending Then
                        bSelecting = False
                        Exit Sub
                    End If
                Catch ex As Exception
                    AddItemToLog(DateTime.Now & " " & iStep.ToString & " - " & ex.Message & vbCrLf & ex.StackTrace, ex, MethodBase.GetCurrentMethod.Name)
                End Try
                iStep += 1

                Try
                    LoadCostCenters()
                Catch ex As Exception
                    AddItemToLog(DateTime.Now & " " & iStep.ToString & " - " & ex.Message & vbCrLf & ex.StackTrace, ex, MethodBase.GetCurrentMethod.Name)
                End Try

                iStep += 1

                Try
                    If DirectCast(sender, ComponentModel.BackgroundWorker).CancellationPending Then
                        bSelecting = False
                        Exit Sub
                    End If
                Catch ex As Exception
                    AddItemToLog(DateTime.Now & " " & iStep.ToString & " - " & ex.Message & vbCrLf & ex.StackTrace, ex, MethodBase.GetCurrentMethod.Name)
                End Try
                iStep += 1

                ' Rental accounts and posting codes are loaded only when the chosen client is a
                ' rental client.
                If mCurClientIsRental = True Then
                    Try
                        LoadRentalAccounts(True)
                    Catch ex As Exception
                        AddItemToLog(DateTime.Now & " " & iStep.ToString & " - " & ex.Message & vbCrLf & ex.StackTrace, ex, MethodBase.GetCurrentMethod.Name)
                    End Try

                    iStep += 1

                    Try
                        If DirectCast(sender, ComponentModel.BackgroundWorker).CancellationPending Then
                            bSelecting = False
                            Exit Sub
                        End If
                    Catch ex As Exception
                        AddItemToLog(DateTime.Now & " " & iStep.ToString & " - " & ex.Message & vbCrLf & ex.StackTrace, ex, MethodBase.GetCurrentMethod.Name)
                    End Try

                    iStep += 1

                    Try
                        LoadPostingCodes(True)
                    Catch ex As Exception
                        AddItemToLog(DateTime.Now & " " & iStep.ToString & " - " & ex.Message & vbCrLf & ex.StackTrace, ex, MethodBase.GetCurrentMethod.Name)
                    End Try

                    iStep += 1

                    Try
                        If DirectCast(sender, ComponentModel.BackgroundWorker).CancellationPending Then
                            bSelecting = False
                            Exit Sub
                        End If
                    Catch ex As Exception
                        AddItemToLog(DateTime.Now & " " & iStep.ToString & " - " & ex.Message & vbCrLf & ex.StackTrace, ex, MethodBase.GetCurrentMethod.Name)
                    End Try

                    iStep += 1

                End If


                Try
                    If DirectCast(sender, ComponentModel.BackgroundWorker).CancellationPending Then
                        bSelecting = False
                        Exit Sub
                    End If
                Catch ex As Exception
                    AddItemToLog(DateTime.Now & " " & iStep.ToString & " - " & ex.Message & vbCrLf & ex.StackTrace, ex, MethodBase.GetCurrentMethod.Name)
                End Try
                iStep += 1

                ' For new invoices with mAutoCheckPostToGL set, Received and Validated are checked
                ' only when their boxes are enabled. DoEvents after each lets pending window
                ' messages run before the next step.
                If mAutoCheckPostToGL And bIsNewInvoice Then
                    Try
                        If GetControlEnable_THREADSAFE(chkReceived) Then
                            SetCheckBoxValue_THREADSAFE(chkReceived, True)
                            Application.DoEvents()
                        End If
                    Catch ex As Exception
                        AddItemToLog(DateTime.Now & " " & iStep.ToString & " - " & ex.Message & vbCrLf & ex.StackTrace, ex, MethodBase.GetCurrentMethod.Name)
                    End Try

                    iStep += 1

                    Try
                        If GetControlEnable_THREADSAFE(chkValidated) Then
                            SetCheckBoxValue_THREADSAFE(chkValidated, True)
                            Application.DoEvents()
                        End If
                    Catch ex As Exception
                        AddItemToLog(DateTime.Now & " " & iStep.ToString & " - " & ex.Message & vbCrLf & ex.StackTrace, ex, MethodBase.GetCurrentMethod.Name)
                    End Try

                    iStep += 1

                    Try
                        If DirectCast(sender, ComponentModel.BackgroundWorker).CancellationPending Then
                            bSelecting = False
                            Exit Sub
                        End If
                    Catch ex As Exception
                        AddItemToLog(DateTime.Now & " " & iStep.ToString & " - " & ex.Message & vbCrLf & ex.StackTrace, ex, MethodBase.GetCurrentMethod.Name)
                    End Try

                    iStep += 1

                    Try
                        ' Assigning True to a box that is already checked does not count as a
                        ' change, so no CheckedChanged event would fire. When bVal was already
                        ' True, the handler is therefore called directly, and its work runs
                        ' whether the box was checked before or not.
                        Dim bVal As Boolean = GetCheckBoxValue_THREADSAFE(chkPostToGL)
                        SetCheckBoxValue_THREADSAFE(chkPostToGL, True)
                        If bVal Then chkPostToGL_CheckedChanged(Me, EventArgs.Empty)
                        Application.DoEvents()
                    Catch ex As Exception
                        AddItemToLog(DateTime.Now & " " & iStep.ToString & " - " & ex.Message & vbCrLf & ex.StackTrace, ex, MethodBase.GetCurrentMethod.Name)
                    End Try

                    iStep += 1

                ElseIf (bIsNewInvoice) Then
                    ' Other new invoices start with Post to GL cleared. Existing invoices keep
                    ' their current value.
                    Try
                        SetCheckBoxValue_THREADSAFE(chkPostToGL, False)
                    Catch ex As Exception
                        AddItemToLog(DateTime.Now & " " & iStep.ToString & " - " & ex.Message & vbCrLf & ex.StackTrace, ex, MethodBase.GetCurrentMethod.Name)
                    End Try

                    iStep += 1

                End If

            Catch ex As Exception
                ' This catches failures outside the per-step blocks, such as an exception thrown
                ' by SelectFill, and logs the last step number reached. FsThemeFix still runs
                ' afterwards.
                AddItemToLog(DateTime.Now & " " & iStep.ToString & " - " & ex.Message & vbCrLf & ex.StackTrace, ex, MethodBase.GetCurrentMethod.Name)
            End Try

            ' FsThemeFix runs only when the method reaches its end. It is skipped on every early
            ' Exit Sub.
            FsThemeFix()

        Catch ex As Exception
            ' Anything that escapes the inner handler, including an error from FsThemeFix, is
            ' recorded as a fault and rethrown. BackgroundWorker then passes it to
            ' RunWorkerCompleted through the Error property.
            MethodTimeLogger.Fault(MethodBase.GetCurrentMethod, ex)

            Throw
        Finally
            ' The stopwatch is stopped and the elapsed milliseconds are logged on every exit path:
            ' normal end, early Exit Sub or a rethrown error.
            sw.Stop()

            MethodTimeLogger.Log(MethodBase.GetCurrentMethod, sw.ElapsedMilliseconds, "AP.New Invoice Entry")
        End Try
    End Sub


#End Region

End Class
