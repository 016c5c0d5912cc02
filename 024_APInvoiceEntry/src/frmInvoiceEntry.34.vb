' Event handlers for the invoice entry form. They attach a picked file to the current invoice as a
' document, set up the line-item context menu, add recurring-invoice categories, edit the
' recurring schedule, apply AP display options, reset vendor-entry state when a payee combo gets
' focus, rebuild the bank GL account list, and run AP and manager approval behind workflow
' prerequisites. Every handler has the same wrapper: it logs entry through MethodTimeLogger with a
' MethodInfo found by reflection, times the body with a Stopwatch, logs any fault and rethrows it,
' and logs elapsed time in Finally. The handlers share form state such as curInvoice, curClientID,
' mFS, mEditStatus and mBankGlAccountList, and most call FsThemeFix after their work.
Imports Common_Objects.Validator
Imports APClasses
Imports Common_Objects
Imports Caliber.Exceptions
Imports AlmeVo
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.DXErrorProvider
Imports DevExpress.Skins
Imports APClasses.GRBPartial
Imports ControlsLib
Imports SharedObjects
Imports System.Reflection

Partial Public Class frmInvoiceEntry
    Inherits DevExpress.XtraEditors.XtraForm

#Region "Members"

#End Region


#Region "Form Events"


    ''' <summary>
    ''' The reflection lookups spell out the method name and parameter types as literals. If this
    ''' handler is renamed or its parameters change, all three lookups here must be updated to
    ''' match. The same holds for every handler below.
    ''' </summary>
    Private Sub fTV_AttachedInvoice(ByVal file As String) Handles fTV.AttachedInvoice
        LoggingService.MethodTimeLogger.Enter(GetType(frmInvoiceEntry).GetMethod("fTV_AttachedInvoice", BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, {GetType(String)}, Nothing), "AP.New Invoice Entry", New Object() {file}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew
        Try
            Dim title As String = "Invoice"
            Dim comments As String = ""

            'Add invoice as a document

            If title <> "" Then

                Dim oDoc As CommonClasses.Document = New CommonClasses.Document
                Dim nRow As New DataGridViewRow

                ' CreatedBy takes the user's RefID, while AddedBy takes a display name built as
                ' "First Last" with a single space.
                oDoc.CreatedBy = SharedObjects.Globals.gUsr.RefID
                oDoc.AddedBy = SharedObjects.Globals.gUsr.FirstName & " " & SharedObjects.Globals.gUsr.LastName
                oDoc.DocTitle = title
                oDoc.DocPath = file
                ' The extension is the text after the last dot, so "C:\scans\inv.v2.pdf" gives
                ' "pdf". With no dot, LastIndexOf returns -1 and the +1 makes it 0, so the whole
                ' path is stored as the extension.
                oDoc.Extension = file.Substring(file.LastIndexOf(".") + 1)

                ' Links the document to the invoice being edited, so curInvoice must already be
                ' set when the event fires.
                oDoc.ItemID = curInvoice.InvoiceID
                oDoc.ItemType = Enums.ObjectTypes.Invoice

                ' LoadBin receives the file path and the comments string, which is always empty
                ' here.
                oDoc.LoadBin(file, comments)

                ' The document is flagged Added before it joins the invoice, so code that persists
                ' the Documents collection can tell it apart from documents already stored.
                oDoc.State = Enums.ObjectStates.Added

                ' The document goes into both the invoice's collection and the uDocs control.
                ' Skipping either step would leave the saved data and the displayed list out of
                ' step.
                curInvoice.Documents.Add(oDoc)

                uDocs.AddDocument(oDoc, curInvoice)
            End If


            FsThemeFix()
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(GetType(frmInvoiceEntry).GetMethod("fTV_AttachedInvoice", BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, {GetType(String)}, Nothing), ex)
            Throw

        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(GetType(frmInvoiceEntry).GetMethod("fTV_AttachedInvoice", BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, {GetType(String)}, Nothing), sw.ElapsedMilliseconds, "AP.New Invoice Entry")
        End Try
    End Sub

    ''' <summary>
    ''' The menu is rebuilt on each opening, so its items always reflect the current edit status,
    ''' role and payment state rather than the state at the previous opening.
    ''' </summary>
    Private Sub cmnuLineItems_Opening(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles cmnuLineItems.Opening
        LoggingService.MethodTimeLogger.Enter(GetType(frmInvoiceEntry).GetMethod("cmnuLineItems_Opening", BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, {GetType(Object), GetType(System.ComponentModel.CancelEventArgs)}, Nothing), "AP.New Invoice Entry", New Object() {sender, e}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew
        Try
            ' Deleting a line item is allowed only while mEditStatus is UnlockEverything. Any
            ' other status greys the item out without hiding it.
            DeleteLineItemToolStripMenuItem.Enabled = (mEditStatus = EditStatuses.UnlockEverything)

            ' Reclass and its separator are hidden first and shown again only if all three checks
            ' below pass.
            ReclassExpenseToolStripMenuItem.Visible = False
            sepReclass.Visible = False
            ' Reclass needs the "Manage Journal Entries" role property, a loaded invoice and a
            ' fully paid invoice. Failing any one of them keeps it hidden.
            If gUsr.CheckRoleProperty("Manage Journal Entries", True) Then
                If Not curInvoice Is Nothing Then
                    If curInvoice.IsFullyPaid Then
                        sepReclass.Visible = True
                        ReclassExpenseToolStripMenuItem.Visible = True
                    End If
                End If
            End If

            FsThemeFix()
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(GetType(frmInvoiceEntry).GetMethod("cmnuLineItems_Opening", BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, {GetType(Object), GetType(System.ComponentModel.CancelEventArgs)}, Nothing), ex)
            Throw

        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(GetType(frmInvoiceEntry).GetMethod("cmnuLineItems_Opening", BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, {GetType(Object), GetType(System.ComponentModel.CancelEventArgs)}, Nothing), sw.ElapsedMilliseconds, "AP.New Invoice Entry")
        End Try
    End Sub


    ''' <summary>
    ''' The list is expected to hold two fixed entries at indexes 0 and 1, followed by real
    ''' categories from index 2. An item with Value -1 acts as the "add new" trigger. Setting
    ''' SelectedIndex inside this handler raises it again, but the prompt only reappears if the
    ''' newly selected item's value is -1.
    ''' </summary>
    Private Sub cboRecurringCategory_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboRecurringCategory.SelectedIndexChanged
        LoggingService.MethodTimeLogger.Enter(GetType(frmInvoiceEntry).GetMethod("cboRecurringCategory_SelectedIndexChanged", BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, {GetType(Object), GetType(EventArgs)}, Nothing), "AP.New Invoice Entry", New Object() {sender, e}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew
        Try
            Dim sSQL As String = ""

            If cboRecurringCategory.SelectedItem IsNot Nothing Then

                Dim sCategory As String = ""
                Dim sError As String = ""
                With cboRecurringCategory
                    ' The CType cast assumes every entry is a Common_Objects ListItem. Any other
                    ' item type would throw here.
                    If CType(.SelectedItem, ListItem).Value = -1 Then
                        'Ask for new category name
                        sCategory = InputBox("Please enter the new Category:", "Enter New Category")
                        ' InputBox returns an empty string both on Cancel and on blank input.
                        ' Either case falls back to index 1.
                        If sCategory = "" Then
                            .SelectedIndex = 1
                        Else
                            'Check for duplicate
                            For i As Integer = 2 To .Items.Count - 1
                                ' The duplicate check is an exact Text comparison against the
                                ' existing categories only. The fixed entries at 0 and 1 are
                                ' skipped.
                                If CType(.Items(i), ListItem).Text = sCategory Then
                                    MessageBox_THREADSAFE(Me, "This category already exists.  Please try again.", "Duplicate Entry", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                                    .SelectedIndex = 1
                                    ' Exit Sub inside Try still runs Finally, so timing is logged,
                                    ' but FsThemeFix is skipped on this path.
                                    Exit Sub
                                End If
                            Next

                            'Add the new cat
                            sSQL = "INSERT INTO RecurringInvoiceCategories(Category) VALUES (" & sNull(sCategory, 1, True) & ")"
                            ' DT.Insert reports failure through sError rather than by throwing. A
                            ' non-empty sError means the row was not added, so the list is not
                            ' reloaded.
                            DT.Insert(sSQL, sError)
                            If sError <> "" Then
                                MessageBox_THREADSAFE(Me, sError, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                                .SelectedIndex = 1
                                Exit Sub
                            End If

                            'Load up the categories
                            LoadRecInvCategories()

                            'Select them
                            For i As Integer = 2 To .Items.Count - 1
                                If CType(.Items(i), ListItem).Text = sCategory Then
                                    ' Selects the first exact text match. If the reload did not
                                    ' return the name, the selection is left as the reload set it.
                                    .SelectedIndex = i
                                    Exit For
                                End If
                            Next
                        End If
                    End If
                End With
            End If

            FsThemeFix()
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(GetType(frmInvoiceEntry).GetMethod("cboRecurringCategory_SelectedIndexChanged", BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, {GetType(Object), GetType(EventArgs)}, Nothing), ex)
            Throw

        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(GetType(frmInvoiceEntry).GetMethod("cboRecurringCategory_SelectedIndexChanged", BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, {GetType(Object), GetType(EventArgs)}, Nothing), sw.ElapsedMilliseconds, "AP.New Invoice Entry")
        End Try
    End Sub

    ''' <summary>
    ''' The four schedule fields are copied into the dialog and copied back only when it returns OK.
    ''' Cancel leaves the invoice's schedule untouched.
    ''' </summary>
    Private Sub btnSchedule_Click(sender As Object, e As EventArgs) Handles btnSchedule.Click
        LoggingService.MethodTimeLogger.Enter(GetType(frmInvoiceEntry).GetMethod("btnSchedule_Click", BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, {GetType(Object), GetType(EventArgs)}, Nothing), "AP.New Invoice Entry", New Object() {sender, e}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew
        Try
            'Show schedule form
            Dim fSchedule As New frmSetSchedule
            fSchedule.Frequency = curInvoice.SchFrequency
            fSchedule.StartDate = curInvoice.SchStartDate
            fSchedule.EndType = curInvoice.SchEndType
            fSchedule.EndDate = curInvoice.SchEndDate
            If fSchedule.ShowDialog = Windows.Forms.DialogResult.OK Then
                With fSchedule
                    curInvoice.SchFrequency = .Frequency
                    curInvoice.SchStartDate = .StartDate
                    curInvoice.SchEndType = .EndType
                    curInvoice.SchEndDate = .EndDate
                End With
            End If
            ' A form shown with ShowDialog is hidden, not disposed, when it closes, so it is
            ' disposed explicitly once its values have been read.
            fSchedule.Dispose()

            FsThemeFix()
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(GetType(frmInvoiceEntry).GetMethod("btnSchedule_Click", BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, {GetType(Object), GetType(EventArgs)}, Nothing), ex)
            Throw

        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(GetType(frmInvoiceEntry).GetMethod("btnSchedule_Click", BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, {GetType(Object), GetType(EventArgs)}, Nothing), sw.ElapsedMilliseconds, "AP.New Invoice Entry")
        End Try
    End Sub

    ''' <summary>
    ''' Despite its name, this handler runs from the bbiConfigure bar item's ItemClick. The dialog
    ''' opens with the current vendor-address and Enter-as-Tab settings, and its first checkbox is
    ''' preset from APUserOptions.AllowRecurringPopup.
    ''' </summary>
    Private Sub tsbAPOptions_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles bbiConfigure.ItemClick
        LoggingService.MethodTimeLogger.Enter(GetType(frmInvoiceEntry).GetMethod("tsbAPOptions_Click", BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, {GetType(Object), GetType(EventArgs)}, Nothing), "AP.New Invoice Entry", New Object() {sender, e}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew
        Try
            Dim bPrevious As Boolean
            Dim bPrevious2 As Boolean
            Dim options As New frmAPOptions(mFS.ShowVendorAddress, mFS.UseEnterKeyAsTabKey)
            options.CheckBox1.Checked = APUserOptions.AllowRecurringPopup

            If options.ShowDialog = DialogResult.OK Then
                If Not mFS Is Nothing Then
                    ' The old values are kept so settings are saved and vendors reloaded only when
                    ' at least one option actually changed.
                    bPrevious = mFS.ShowVendorAddress
                    bPrevious2 = mFS.UseEnterKeyAsTabKey
                    mFS.ShowVendorAddress = options.ShowVendorAddress
                    mFS.UseEnterKeyAsTabKey = options.UseEnterKeyAsTabKey
                    ' A change to either flag saves the form settings and calls
                    ' LoadVendors(Nothing), so the vendor list is rebuilt under the new display
                    ' options. When both are unchanged, no save or reload happens.
                    If mFS.ShowVendorAddress <> bPrevious Or mFS.UseEnterKeyAsTabKey <> bPrevious2 Then
                        mFS.SaveFormSettings(mFS)
                        LoadVendors(Nothing)
                    End If
                End If
            End If

            FsThemeFix()
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(GetType(frmInvoiceEntry).GetMethod("tsbAPOptions_Click", BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, {GetType(Object), GetType(EventArgs)}, Nothing), ex)
            Throw

        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(GetType(frmInvoiceEntry).GetMethod("tsbAPOptions_Click", BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, {GetType(Object), GetType(EventArgs)}, Nothing), sw.ElapsedMilliseconds, "AP.New Invoice Entry")
        End Try
    End Sub


    ''' <summary>
    ''' One handler serves the Enter event of five payee and code combos. Entering any of them
    ''' clears bDontCheckForRecurring, so the recurring check runs again for the next selection.
    ''' </summary>
    Private Sub cboVendors_Enter(sender As Object, e As EventArgs) Handles cboClients.Enter, cboVendors.Enter, cboCodes.Enter, cboEmployees.Enter, cboOtherPayees.Enter
        LoggingService.MethodTimeLogger.Enter(GetType(frmInvoiceEntry).GetMethod("cboVendors_Enter", BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, {GetType(Object), GetType(EventArgs)}, Nothing), "AP.New Invoice Entry", New Object() {sender, e}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew
        Try
            bDontCheckForRecurring = False
            ' Only the vendor combos reset the Tab-pressed flag and the pending new vendor name,
            ' so each visit to a vendor field starts without leftover typing state.
            If sender Is cboVendorCode OrElse sender Is cboVendors Then
                'Initialize
                _keyTabPressedVendor = False
                _newVendorName = String.Empty
            End If

            FsThemeFix()
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(GetType(frmInvoiceEntry).GetMethod("cboVendors_Enter", BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, {GetType(Object), GetType(EventArgs)}, Nothing), ex)
            Throw

        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(GetType(frmInvoiceEntry).GetMethod("cboVendors_Enter", BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, {GetType(Object), GetType(EventArgs)}, Nothing), sw.ElapsedMilliseconds, "AP.New Invoice Entry")
        End Try
    End Sub

    ''' <summary>
    ''' The cost center combo is kept enabled or disabled together with the bank GL account combo.
    ''' The account list is then rebuilt to suit the new state.
    ''' </summary>
    Private Sub cboBankGLAccounts_EnabledChanged(sender As Object, e As EventArgs) Handles cboBankGLAccounts.EnabledChanged
        LoggingService.MethodTimeLogger.Enter(GetType(frmInvoiceEntry).GetMethod("cboBankGLAccounts_EnabledChanged", BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, {GetType(Object), GetType(EventArgs)}, Nothing), "AP.New Invoice Entry", New Object() {sender, e}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew
        Try
            Dim bEnable As Boolean = GetControlEnable_THREADSAFE(cboBankGLAccounts)

            SetControlEnable_THREADSAFE(cmbCostCenter, bEnable)

            FsThemeFix()

            ' The current selection is read before the list is cleared, because clearing drops it.
            ' It is restored at the end.
            Dim objSave As Object = GetInvoiceEntryComboBoxSelectedItemTHREADSAFE(cboBankGLAccounts)
            ClearComboBoxTHREADSAFE(cboBankGLAccounts)
            For Each item As Common_Objects.ListItem In mBankGlAccountList
                ' When disabled, the account matching the invoice's PaymentGLAccountID1 replaces
                ' the saved selection. If several entries share that value, the last one wins.
                If bEnable = False AndAlso item.Value = curInvoice.PaymentGLAccountID1 Then
                    objSave = item
                End If
                ' Disabled, every account is listed, inactive ones included, so a stored inactive
                ' account can still be shown. Enabled, only active accounts are listed. For
                ' example, with A active and B inactive, disabling lists A and B; enabling lists
                ' only A.
                If bEnable = False AndAlso item.IsInactive Then
                    AddObjectToComboBox_THREADSAFE(cboBankGLAccounts, item)
                Else
                    If Not item.IsInactive Then
                        AddObjectToComboBox_THREADSAFE(cboBankGLAccounts, item)
                    End If
                End If
            Next

            SetInvoiceEntryComboBoxSelectedItem_THREADSAFE(cboBankGLAccounts, objSave)
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(GetType(frmInvoiceEntry).GetMethod("cboBankGLAccounts_EnabledChanged", BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, {GetType(Object), GetType(EventArgs)}, Nothing), ex)
            Throw

        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(GetType(frmInvoiceEntry).GetMethod("cboBankGLAccounts_EnabledChanged", BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, {GetType(Object), GetType(EventArgs)}, Nothing), sw.ElapsedMilliseconds, "AP.New Invoice Entry")
        End Try
    End Sub

    ''' <summary>
    ''' Approval is only offered once the prerequisite stage is checked. The prerequisite is the
    ''' most advanced earlier stage the client's workflow uses, tested in the order PostedToGL, then
    ''' Validated, then Received.
    ''' </summary>
    Private Sub btnAPApproved_Click(sender As Object, e As EventArgs) Handles btnAPApproved.Click
        LoggingService.MethodTimeLogger.Enter(GetType(frmInvoiceEntry).GetMethod("btnAPApproved_Click", BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, {GetType(Object), GetType(EventArgs)}, Nothing), "AP.New Invoice Entry", New Object() {sender, e}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew
        Try

            bAPApprovalChanged = False
            'Client was selected, go ahead and mark
            Dim i As InvoiceClient = Nothing
            Dim bComplete As Boolean = True
            Dim sState As String = ""

            ' Finds the client in cboClients whose ClientID equals curClientID and selects it if
            ' it is not already selected. Each item is cast to InvoiceClient as it is enumerated.
            ' If no client matches, the handler does nothing further.
            Dim oItem As InvoiceClient
            For Each oItem In cboClients.Items
                If oItem.ClientID = curClientID Then
                    If cboClients.SelectedItem IsNot oItem Then cboClients.SelectedItem = oItem
                    i = oItem
                    Exit For
                End If
            Next

            If i IsNot Nothing Then
                ' When APApprovedComp is off, or no earlier stage is enabled, bComplete stays True
                ' and approval proceeds without a check.
                If i.PaymentWorkflowDef.APApprovedComp Then
                    If i.PaymentWorkflowDef.PostedToGL Then
                        bComplete = chkPostToGL.Checked
                        sState = "posted to the GL."
                    Else
                        If i.PaymentWorkflowDef.Validated Then
                            bComplete = chkValidated.Checked
                            sState = "validated."
                        Else
                            If i.PaymentWorkflowDef.Received Then
                                bComplete = chkReceived.Checked
                                sState = "marked as received."
                            End If
                        End If
                    End If
                End If

                If bComplete Then
                    ' frmMultiApproval records AP-type approvals against the invoice and the
                    ' client's workflow definition. The counts read afterwards come from that same
                    ' definition object.
                    Dim x As New frmMultiApproval(curInvoice, i.PaymentWorkflowDef, Approval.ApproverTypes.AP)
                    x.lblStage.Text = "AP Approved"
                    x.ShowDialog()
                    x.Dispose()


                    'See if this enabled the button
                    SetToolTipText_THREADSAFE(ToolTip1, btnAPApproved, i.PaymentWorkflowDef.APApprovals & " of " & i.PaymentWorkflowDef.APApprovedNum & " required AP approvals have been obtained.")
                    ' The checkbox is synced to the counts. With 1 of 2 approvals it is cleared;
                    ' with 2 of 2 it is set. If approvals exceed the required number, neither
                    ' branch runs and the checkbox keeps its state.
                    If chkAPApproved.Checked = True And i.PaymentWorkflowDef.APApprovals < i.PaymentWorkflowDef.APApprovedNum Then
                        chkAPApproved.Checked = False
                    Else
                        If chkAPApproved.Checked = False And i.PaymentWorkflowDef.APApprovals = i.PaymentWorkflowDef.APApprovedNum Then chkAPApproved.Checked = True
                    End If
                Else
                    ' sState finishes the sentence, for example "…until it has been validated."
                    MessageBox_THREADSAFE(Me, "This invoice cannot be AP Approved until it has been " & sState, "Cannot Approve", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                End If
            End If

            FsThemeFix()
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(GetType(frmInvoiceEntry).GetMethod("btnAPApproved_Click", BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, {GetType(Object), GetType(EventArgs)}, Nothing), ex)
            Throw

        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(GetType(frmInvoiceEntry).GetMethod("btnAPApproved_Click", BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, {GetType(Object), GetType(EventArgs)}, Nothing), sw.ElapsedMilliseconds, "AP.New Invoice Entry")
        End Try
    End Sub

    ''' <summary>
    ''' Follows the same flow as AP approval, but the prerequisite chain starts with the AP Approved
    ''' stage, then PostedToGL, Validated and Received.
    ''' </summary>
    Private Sub btnMgrApproved_Click(sender As Object, e As EventArgs) Handles btnMgrApproved.Click
        LoggingService.MethodTimeLogger.Enter(GetType(frmInvoiceEntry).GetMethod("btnMgrApproved_Click", BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, {GetType(Object), GetType(EventArgs)}, Nothing), "AP.New Invoice Entry", New Object() {sender, e}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew
        Try
            'Client was selected, go ahead and mark
            Dim i As InvoiceClient = Nothing
            Dim bComplete As Boolean = True
            Dim sState As String = ""

            ' Uses the same client lookup as the AP handler. The matched client is selected in
            ' cboClients, and nothing happens if none matches.
            Dim oItem As InvoiceClient
            For Each oItem In cboClients.Items
                If oItem.ClientID = curClientID Then
                    If cboClients.SelectedItem IsNot oItem Then cboClients.SelectedItem = oItem
                    i = oItem
                    Exit For
                End If
            Next

            If i IsNot Nothing Then
                ' When MgrApprovedComp is off, or no earlier stage is enabled, bComplete stays
                ' True and the approval dialog opens directly.
                If i.PaymentWorkflowDef.MgrApprovedComp Then
                    If i.PaymentWorkflowDef.APApproved Then
                        bComplete = chkAPApproved.Checked
                        sState = "AP approved."
                    Else
                        If i.PaymentWorkflowDef.PostedToGL Then
                            bComplete = chkPostToGL.Checked
                            sState = "posted to the GL."
                        Else
                            If i.PaymentWorkflowDef.Validated Then
                                bComplete = chkValidated.Checked
                                sState = "validated."
                            Else
                                If i.PaymentWorkflowDef.Received Then
                                    bComplete = chkReceived.Checked
                                    sState = "marked as received."
                                End If
                            End If
                        End If
                    End If
                End If

                If bComplete Then
                    ' The dialog is opened with the Manager approver type. Afterwards the tooltip
                    ' shows counts such as "1 of 2 required manager approvals have been obtained."
                    Dim x As New frmMultiApproval(curInvoice, i.PaymentWorkflowDef, Approval.ApproverTypes.Manager)
                    x.lblStage.Text = "Mgr Approved"
                    x.ShowDialog()
                    x.Dispose()

                    'See if this enabled the button
                    SetToolTipText_THREADSAFE(ToolTip1, btnMgrApproved, i.PaymentWorkflowDef.MgrApprovals & " of " & i.PaymentWorkflowDef.MgrApprovedNum & " required manager approvals have been obtained.")
                    ' If the checkbox was set but the approvals now fall short, it is cleared. A
                    ' workflow action stamped with the current time and user is then queued on
                    ' curInvoice.NewWorkFlowActions to record the certification change. The AP
                    ' handler queues no such action.
                    If chkMgrApproved.Checked = True And i.PaymentWorkflowDef.MgrApprovals < i.PaymentWorkflowDef.MgrApprovedNum Then
                        chkMgrApproved.Checked = False
                        Dim action As New WorkFlowAction
                        action.ActionDate = Now()
                        action.ActionType = Enums.WorkFlowActionTypes.account_for_change_to_certification_state
                        action.ItemID = curInvoice.InvoiceID
                        action.ItemType = Enums.WorkFlowItemTypes.AP_Invoice
                        action.PersonID = gUsr.RefID
                        action.PersonType = WorkFlowAction.PersonTypes.Employee
                        curInvoice.NewWorkFlowActions.Add(action)
                    Else
                        ' The checkbox is set only when approvals exactly equal the required
                        ' number. With more approvals than required it is left unchanged.
                        If chkMgrApproved.Checked = False And i.PaymentWorkflowDef.MgrApprovals = i.PaymentWorkflowDef.MgrApprovedNum Then chkMgrApproved.Checked = True
                    End If
                Else
                    ' sState names the missing prerequisite, for example "…until it has been AP
                    ' approved."
                    MessageBox_THREADSAFE(Me, "This invoice cannot be Mgr Approved until it has been " & sState, "Cannot Approve", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                End If
            End If

            FsThemeFix()
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(GetType(frmInvoiceEntry).GetMethod("btnMgrApproved_Click", BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, {GetType(Object), GetType(EventArgs)}, Nothing), ex)
            Throw

        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(GetType(frmInvoiceEntry).GetMethod("btnMgrApproved_Click", BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, {GetType(Object), GetType(EventArgs)}, Nothing), sw.ElapsedMilliseconds, "AP.New Invoice Entry")
        End Try
    End Sub

#End Region

End Class
