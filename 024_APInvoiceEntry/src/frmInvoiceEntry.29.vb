' Event handlers for the invoice form's workflow checkboxes: validated, on hold, post to GL, and
' AP, manager and board approval. Each handler is wrapped the same way: MethodTimeLogger.Enter, a
' Stopwatch, Fault and rethrow on error, and a Finally that logs elapsed time. Inside, a handler
' enables its date picker and fills in today's date when the picker holds a placeholder. It then
' records the change as a pending action in curInvoice.NewWorkFlowActions and calls SetWorkflow
' and FsThemeFix. Nothing is recorded while bIsLoading is set, so filling the form from a saved
' invoice queues no actions.
Imports System.Reflection
Imports System.Runtime.CompilerServices
Imports APApplicationLayer
Imports APClasses
Imports CaliberDocuments
Imports CommonClasses
Imports CommonObjects
Imports DevExpress.XtraEditors
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraPrinting
Imports EmailLibrary
Imports AlmeVo
Imports AlmeVo.General
Imports LoggingService
Imports NotesClass
Imports Serilog
Imports SharedObjects.Objects
Imports StaticObjects
Imports usertools


Partial Public Class frmInvoiceEntry : Inherits DevExpress.XtraEditors.XtraForm

#Region " Windows Form Designer generated code "


#End Region

    ''' <summary>
    ''' Toggles the Validated workflow action. The date picker is editable only while the box is
    ''' checked.
    ''' </summary>
    Private Sub chkValidated_CheckedChanged(sender As Object, e As EventArgs) Handles chkValidated.CheckedChanged
        Dim method As MethodBase = MethodBase.GetCurrentMethod()
        MethodTimeLogger.Enter(method, "AP.New Invoice Entry", New Object() {sender, e}, False)
        Dim timer As Stopwatch = Stopwatch.StartNew()
        Try
            dtpValidated.Enabled = chkValidated.Checked
            ' A picker value of 1/1/2000 or any date on or before 12/31/1899 is treated as not yet
            ' set and is replaced with today. A real date the user already chose is kept.
            If Not bIsLoading And chkValidated.Checked And (GetDTPValue_THREADSAFE(dtpValidated) = #1/1/2000# Or GetDTPValue_THREADSAFE(dtpValidated) = #1/1/2000# Or GetDTPValue_THREADSAFE(dtpValidated) <= #12/31/1899#) Then
                SetDTPValue_THREADSAFE(dtpValidated, Today)
            End If
            If Not bIsLoading And curInvoice IsNot Nothing Then
                ' The three branches make a check and uncheck in one session cancel out. Checking
                ' adds Validated, and unchecking then removes it, leaving nothing queued.
                ' Unchecking a box that was loaded as checked finds no Validated entry, so it
                ' queues UnValidated instead.
                If chkValidated.Checked And Not curInvoice.NewWorkFlowActions.Contains(Enums.WorkFlowActionTypes.Validated) Then
                    curInvoice.NewWorkFlowActions.Add(Enums.WorkFlowActionTypes.Validated)
                ElseIf Not chkValidated.Checked And curInvoice.NewWorkFlowActions.Contains(Enums.WorkFlowActionTypes.Validated) Then
                    curInvoice.NewWorkFlowActions.Remove(Enums.WorkFlowActionTypes.Validated)
                ElseIf Not chkValidated.Checked Then
                    curInvoice.NewWorkFlowActions.Add(Enums.WorkFlowActionTypes.UnValidated)
                End If
            End If
            FsThemeFix()
            SetWorkflow(chkValidated)
        Catch fault As Exception
            MethodTimeLogger.Fault(method, fault)
            Throw
        Finally
            timer.Stop()
            MethodTimeLogger.Log(method, timer.ElapsedMilliseconds, "AP.New Invoice Entry")
        End Try
    End Sub

    ''' <summary>
    ''' Toggles the OnHold workflow action and keeps bOnHold in step with the checkbox. Errors in
    ''' the body are logged and swallowed by the inner Try. Only failures outside it, such as in
    ''' FsThemeFix, reach the outer Fault-and-rethrow.
    ''' </summary>
    Private Sub chkOnHold_CheckedChanged(sender As Object, e As EventArgs) Handles chkOnHold.CheckedChanged
        Dim method As MethodBase = MethodBase.GetCurrentMethod()
        MethodTimeLogger.Enter(method, "AP.New Invoice Entry", New Object() {sender, e}, False)
        Dim timer As Stopwatch = Stopwatch.StartNew()
        Try
            Try
                bOnHold = chkOnHold.Checked
                ' When the hold is released and a client is selected, the selected client's
                ' payment workflow definition is applied again.
                If cboClients.SelectedItem IsNot Nothing And Not chkOnHold.Checked Then
                    Dim client As InvoiceClient = CType(cboClients.SelectedItem, InvoiceClient)
                    SetAPWorkflow(client.PaymentWorkflowDef)
                End If
                ' Runs before the date default and the workflow-action bookkeeping, so edit-status
                ' settings reflect the new hold state first.
                SetSettingsBasedOnEditStatus()
                If Not bIsLoading And chkOnHold.Checked And (GetDTPValue_THREADSAFE(dtpOnHold) = #1/1/2000# Or GetDTPValue_THREADSAFE(dtpOnHold) = #1/1/2000# Or GetDTPValue_THREADSAFE(dtpOnHold) <= #12/31/1899#) Then
                    SetDTPValue_THREADSAFE(dtpOnHold, Today)
                End If
                ' Uses the same cancel-or-reverse pattern as the Validated handler. Releasing a
                ' hold that was loaded from the saved invoice queues RemovedFromHold.
                If Not bIsLoading And curInvoice IsNot Nothing Then
                    If chkOnHold.Checked And Not curInvoice.NewWorkFlowActions.Contains(Enums.WorkFlowActionTypes.OnHold) Then
                        curInvoice.NewWorkFlowActions.Add(Enums.WorkFlowActionTypes.OnHold)
                    ElseIf Not chkOnHold.Checked And curInvoice.NewWorkFlowActions.Contains(Enums.WorkFlowActionTypes.OnHold) Then
                        curInvoice.NewWorkFlowActions.Remove(Enums.WorkFlowActionTypes.OnHold)
                    ElseIf Not chkOnHold.Checked Then
                        curInvoice.NewWorkFlowActions.Add(Enums.WorkFlowActionTypes.RemovedFromHold)
                    End If
                End If
                SetCommentsTextBoxSettings()
            Catch ex As Exception
                _logger.ForContext("MethodName", MethodBase.GetCurrentMethod().Name).Error(ex, ex.Message)
            End Try
            FsThemeFix()
        Catch fault As Exception
            MethodTimeLogger.Fault(method, fault)
            Throw
        Finally
            timer.Stop()
            MethodTimeLogger.Log(method, timer.ElapsedMilliseconds, "AP.New Invoice Entry")
        End Try
    End Sub

    ''' <summary>
    ''' Handles checking and unchecking Post to GL, including reversing an existing accrual posting.
    ''' mbSkipThisPostToGLCheck lets the handler re-check the box itself without running this logic
    ''' again. Each Exit Sub still passes through the outer Finally, so timing is always logged.
    ''' </summary>
    Private Sub chkPostToGL_CheckedChanged(sender As Object, e As EventArgs) Handles chkPostToGL.CheckedChanged
        Dim method As MethodBase = MethodBase.GetCurrentMethod()
        MethodTimeLogger.Enter(method, "AP.New Invoice Entry", New Object() {sender, e}, False)
        Dim timer As Stopwatch = Stopwatch.StartNew()
        Try
            Try
                ' Set only around the programmatic re-check below, so that nested CheckedChanged
                ' returns immediately.
                If mbSkipThisPostToGLCheck Then
                    Exit Sub
                End If
                Application.DoEvents()
                ' Everything in this block runs only when the box has just been unchecked.
                If Not GetCheckBoxValue_THREADSAFE(chkPostToGL) Then
                    If GetComboSelectedItemTHREADSAFE(cboPaymentMethods) IsNot Nothing Then
                        Dim paymentMethod As Common_Objects.ListItem = CType(GetComboSelectedItemTHREADSAFE(cboPaymentMethods), Common_Objects.ListItem)
                        ' A selected payment method whose Value is -1 or -2 does not allow
                        ' unchecking. The box is forced back on and nothing else changes.
                        If paymentMethod.Value = -1 Or paymentMethod.Value = -2 Then
                            SetCheckBoxValue_THREADSAFE(chkPostToGL, True)
                            Exit Sub
                        End If
                    End If
                    If curInvoice IsNot Nothing And Not bIsLoading Then
                        ' The invoice is already posted on an accrual basis, so unchecking means
                        ' reversing the posting, which needs confirmation.
                        If curInvoice.APPosted And curInvoice.APBasis = Enums.AccountingBasis.Accrual Then
                            If Common_Objects.Globals.MessageBox_THREADSAFE(Me, "You have unchecked the 'Post to GL' checkbox, but this invoice has already been posted to the GL. If you continue, the posting of this invoice will be reversed." & vbCrLf & vbCrLf & "Do you want to continue?", "Reverse GL Posting", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.No Then
                                ' The user declined, so the box is re-checked with the skip flag
                                ' raised to block re-entry. The flag is then cleared so later user
                                ' clicks are handled normally.
                                mbSkipThisPostToGLCheck = True
                                SetCheckBoxValue_THREADSAFE(chkPostToGL, True)
                                mbSkipThisPostToGLCheck = False
                                Exit Sub
                            End If
                            ' The user confirmed. Ready to Pay is cleared and UnPostToGL is
                            ' queued. Then the invoice is saved at once through the Save button,
                            ' with the GL message suppressed. The method exits before the
                            ' line-item posting dates below are touched.
                            SetCheckBoxValue_THREADSAFE(chkReadyToPay, False)
                            curInvoice.NewWorkFlowActions.Add(Enums.WorkFlowActionTypes.UnPostToGL)
                            mbSuppressGLCheckMessage = True
                            btnSave.PerformClick()
                            Exit Sub
                        End If
                        ' An invoice that will not post to the GL cannot stay ready to pay.
                        If GetCheckBoxValue_THREADSAFE(chkReadyToPay) AndAlso Not GetCheckBoxValue_THREADSAFE(chkPostToGL) Then
                            SetCheckBoxValue_THREADSAFE(chkReadyToPay, False)
                        End If
                    End If
                    ' Setting these checkboxes fires their own handlers. Each handler marks that
                    ' approver type's pending approvals Deleted and queues the matching
                    ' un-approval action.
                    If chkAPApproved.Checked Then
                        chkAPApproved.Checked = False
                    End If
                    If chkMgrApproved.Checked Then
                        chkMgrApproved.Checked = False
                    End If
                    If chkBoardApproved.Checked Then
                        chkBoardApproved.Checked = False
                    End If
                End If
                dtpPostingDate.Enabled = chkPostToGL.Checked
                ' Every grid row and its line item get the header posting date. Unchanged items
                ' are marked Modified so the new date is saved.
                If chkPostToGL.Checked Then
                    For i As Integer = 0 To gvILIS.RowCount - 1
                        If GetDXDG_THREADSAFE(dgILIS).GetRow(i) IsNot Nothing Then
                            ' Me(i) uses the form's default indexer to get the line item for grid
                            ' row i.
                            Dim lineItem As InvoiceLineItem = Me(i)
                            ' A failure while writing one row is logged as a warning. The loop
                            ' then continues, so one bad row does not stop the others.
                            Try
                                Dim grid As GridView = GetDXDG_THREADSAFE(dgILIS)
                                If grid IsNot Nothing Then
                                    grid.GetRow(i)("Posting Date") = GetDTPValue_THREADSAFE(dtpPostingDate)
                                End If
                                lineItem.PostingDate = CDate(dtpPostingDate.Value.ToShortDateString())
                            Catch ex As Exception
                                _logger.ForContext("MethodName", MethodBase.GetCurrentMethod().Name).Warning(ex, ex.Message)
                            End Try
                            If lineItem.State = Enums.ObjectStates.Unchanged Then
                                lineItem.State = Enums.ObjectStates.Modified
                            End If
                        End If
                    Next
                Else
                    ' When Post to GL is off, every line item's posting date is cleared to the
                    ' value xNullFunctions.dNull returns for Nothing. Rows are marked Modified for
                    ' the same reason as above.
                    For i As Integer = 0 To gvILIS.RowCount - 1
                        If gvILIS.GetRow(i) IsNot Nothing Then
                            Dim lineItem As InvoiceLineItem = Me(i)
                            gvILIS.GetRow(i)("Posting Date") = xNullFunctions.dNull(Nothing, 0, True)
                            lineItem.PostingDate = CDate(xNullFunctions.dNull(Nothing, 0, True))
                            If lineItem.State = Enums.ObjectStates.Unchanged Then
                                lineItem.State = Enums.ObjectStates.Modified
                            End If
                        End If
                    Next
                End If
                ' This runs after the line items were stamped. A placeholder date replaced here is
                ' not copied to rows that were already updated in this call.
                If Not bIsLoading And GetCheckBoxValue_THREADSAFE(chkPostToGL) And (GetDTPValue_THREADSAFE(dtpPostingDate) = #1/1/2000# Or GetDTPValue_THREADSAFE(dtpPostingDate) = #1/1/2000# Or GetDTPValue_THREADSAFE(dtpPostingDate) <= #12/31/1899#) Then
                    SetDTPValue_THREADSAFE(dtpPostingDate, Today)
                End If
                If Not bIsLoading And curInvoice IsNot Nothing Then
                    ' Re-checking after an uncheck in the same session cancels the queued
                    ' UnPostToGL and does not add PostToGL. Unchecking a box that was loaded as
                    ' checked queues UnPostToGL.
                    If chkPostToGL.Checked And curInvoice.NewWorkFlowActions.Contains(Enums.WorkFlowActionTypes.UnPostToGL) Then
                        curInvoice.NewWorkFlowActions.Remove(Enums.WorkFlowActionTypes.UnPostToGL)
                    ElseIf chkPostToGL.Checked And Not curInvoice.NewWorkFlowActions.Contains(Enums.WorkFlowActionTypes.PostToGL) Then
                        curInvoice.NewWorkFlowActions.Add(Enums.WorkFlowActionTypes.PostToGL)
                    ElseIf Not chkPostToGL.Checked And curInvoice.NewWorkFlowActions.Contains(Enums.WorkFlowActionTypes.PostToGL) Then
                        curInvoice.NewWorkFlowActions.Remove(Enums.WorkFlowActionTypes.PostToGL)
                    ElseIf Not chkPostToGL.Checked Then
                        curInvoice.NewWorkFlowActions.Add(Enums.WorkFlowActionTypes.UnPostToGL)
                    End If
                End If
                SetWorkflow(chkPostToGL)
                ' Under accrual accounting, Ready to Pay requires Post to GL. curBasis is the
                ' basis used here, not curInvoice.APBasis.
                If chkReadyToPay.Checked AndAlso curBasis = Enums.AccountingBasis.Accrual AndAlso Not chkPostToGL.Checked Then
                    chkReadyToPay.Checked = False
                End If
            Catch ex As Exception
                _logger.ForContext("MethodName", MethodBase.GetCurrentMethod().Name).Error(ex, ex.Message)
            End Try
            FsThemeFix()
        Catch fault As Exception
            MethodTimeLogger.Fault(method, fault)
            Throw
        Finally
            timer.Stop()
            MethodTimeLogger.Log(method, timer.ElapsedMilliseconds, "AP.New Invoice Entry")
        End Try
    End Sub

    ''' <summary>
    ''' Toggles AP approval. The date picker is editable only when the box is checked and the form
    ''' is not read-only.
    ''' </summary>
    Private Sub chkAPApproved_CheckedChanged(sender As Object, e As EventArgs) Handles chkAPApproved.CheckedChanged
        Dim method As MethodBase = MethodBase.GetCurrentMethod()
        MethodTimeLogger.Enter(method, "AP.New Invoice Entry", New Object() {sender, e}, False)
        Dim timer As Stopwatch = Stopwatch.StartNew()
        Try
            dtpAPApproved.Enabled = chkAPApproved.Checked And Not bReadOnly
            ' Unchecking marks every pending approval with the AP approver type as Deleted, so
            ' saving drops those requests. Other approver types are left alone.
            If Not bIsLoading And Not chkAPApproved.Checked AndAlso curInvoice IsNot Nothing Then
                For Each pending As Approval In curInvoice.PendingApprovals
                    If pending.ApproverType = Approval.ApproverTypes.AP Then
                        pending.State = Enums.ObjectStates.Deleted
                    End If
                Next
            End If
            If Not bIsLoading And chkAPApproved.Checked And (GetDTPValue_THREADSAFE(dtpAPApproved) = #1/1/2000# Or GetDTPValue_THREADSAFE(dtpAPApproved) = #1/1/2000# Or GetDTPValue_THREADSAFE(dtpAPApproved) <= #12/31/1899#) Then
                SetDTPValue_THREADSAFE(dtpAPApproved, Today)
            End If
            ' Same cancel-or-reverse pattern as the other boxes. Unchecking an approval loaded
            ' from the saved invoice queues APUnApproved.
            If Not bIsLoading And curInvoice IsNot Nothing Then
                If chkAPApproved.Checked And Not curInvoice.NewWorkFlowActions.Contains(Enums.WorkFlowActionTypes.APApproved) Then
                    curInvoice.NewWorkFlowActions.Add(Enums.WorkFlowActionTypes.APApproved)
                ElseIf Not chkAPApproved.Checked And curInvoice.NewWorkFlowActions.Contains(Enums.WorkFlowActionTypes.APApproved) Then
                    curInvoice.NewWorkFlowActions.Remove(Enums.WorkFlowActionTypes.APApproved)
                ElseIf Not chkAPApproved.Checked Then
                    curInvoice.NewWorkFlowActions.Add(Enums.WorkFlowActionTypes.APUnApproved)
                End If
            End If
            SetWorkflow(chkAPApproved)
            ' Comment-box settings are refreshed after SetWorkflow, once the approval state is
            ' final.
            SetCommentsTextBoxSettings()
            FsThemeFix()
        Catch fault As Exception
            MethodTimeLogger.Fault(method, fault)
            Throw
        Finally
            timer.Stop()
            MethodTimeLogger.Log(method, timer.ElapsedMilliseconds, "AP.New Invoice Entry")
        End Try
    End Sub

    ''' <summary>
    ''' Manager-approval counterpart of the AP handler. Unchecking deletes pending Manager-type
    ''' approvals and queues MgrUnApproved when no MgrApproved action is pending.
    ''' </summary>
    Private Sub chkMgrApproved_CheckedChanged(sender As Object, e As EventArgs) Handles chkMgrApproved.CheckedChanged
        Dim method As MethodBase = MethodBase.GetCurrentMethod()
        MethodTimeLogger.Enter(method, "AP.New Invoice Entry", New Object() {sender, e}, False)
        Dim timer As Stopwatch = Stopwatch.StartNew()
        Try
            dtpMgrApproved.Enabled = chkMgrApproved.Checked And Not bReadOnly
            If Not bIsLoading And Not chkMgrApproved.Checked AndAlso curInvoice IsNot Nothing Then
                For Each pending As Approval In curInvoice.PendingApprovals
                    If pending.ApproverType = Approval.ApproverTypes.Manager Then
                        pending.State = Enums.ObjectStates.Deleted
                    End If
                Next
            End If
            ' Placeholder approval dates, 1/1/2000 or on or before 12/31/1899, are replaced with
            ' today, only when checked and not loading.
            If Not bIsLoading And chkMgrApproved.Checked And (GetDTPValue_THREADSAFE(dtpMgrApproved) = #1/1/2000# Or GetDTPValue_THREADSAFE(dtpMgrApproved) = #1/1/2000# Or GetDTPValue_THREADSAFE(dtpMgrApproved) <= #12/31/1899#) Then
                SetDTPValue_THREADSAFE(dtpMgrApproved, Today)
            End If
            If Not bIsLoading And curInvoice IsNot Nothing Then
                If chkMgrApproved.Checked And Not curInvoice.NewWorkFlowActions.Contains(Enums.WorkFlowActionTypes.MgrApproved) Then
                    curInvoice.NewWorkFlowActions.Add(Enums.WorkFlowActionTypes.MgrApproved)
                ElseIf Not chkMgrApproved.Checked And curInvoice.NewWorkFlowActions.Contains(Enums.WorkFlowActionTypes.MgrApproved) Then
                    curInvoice.NewWorkFlowActions.Remove(Enums.WorkFlowActionTypes.MgrApproved)
                ElseIf Not chkMgrApproved.Checked Then
                    curInvoice.NewWorkFlowActions.Add(Enums.WorkFlowActionTypes.MgrUnApproved)
                End If
            End If
            SetWorkflow(chkMgrApproved)
            SetCommentsTextBoxSettings()
            FsThemeFix()
        Catch fault As Exception
            MethodTimeLogger.Fault(method, fault)
            Throw
        Finally
            timer.Stop()
            MethodTimeLogger.Log(method, timer.ElapsedMilliseconds, "AP.New Invoice Entry")
        End Try
    End Sub

    ''' <summary>
    ''' Board-approval counterpart of the AP handler. It follows the same order: picker enablement,
    ''' pending-approval deletion, date default, workflow action, then SetWorkflow and the comment
    ''' settings.
    ''' </summary>
    Private Sub chkBoardApproved_CheckedChanged(sender As Object, e As EventArgs) Handles chkBoardApproved.CheckedChanged
        Dim method As MethodBase = MethodBase.GetCurrentMethod()
        MethodTimeLogger.Enter(method, "AP.New Invoice Entry", New Object() {sender, e}, False)
        Dim timer As Stopwatch = Stopwatch.StartNew()
        Try
            dtpBoardApproved.Enabled = chkBoardApproved.Checked And Not bReadOnly
            If Not bIsLoading And Not chkBoardApproved.Checked AndAlso curInvoice IsNot Nothing Then
                For Each pending As Approval In curInvoice.PendingApprovals
                    ' Only Board-type pending approvals are marked Deleted. AP and Manager
                    ' requests stay queued.
                    If pending.ApproverType = Approval.ApproverTypes.Board Then
                        pending.State = Enums.ObjectStates.Deleted
                    End If
                Next
            End If
            If Not bIsLoading And chkBoardApproved.Checked And (GetDTPValue_THREADSAFE(dtpBoardApproved) = #1/1/2000# Or GetDTPValue_THREADSAFE(dtpBoardApproved) = #1/1/2000# Or GetDTPValue_THREADSAFE(dtpBoardApproved) <= #12/31/1899#) Then
                SetDTPValue_THREADSAFE(dtpBoardApproved, Today)
            End If
            ' Checking twice in a session adds BoardApproved once, because the Contains guard
            ' prevents duplicates.
            If Not bIsLoading And curInvoice IsNot Nothing Then
                If chkBoardApproved.Checked And Not curInvoice.NewWorkFlowActions.Contains(Enums.WorkFlowActionTypes.BoardApproved) Then
                    curInvoice.NewWorkFlowActions.Add(Enums.WorkFlowActionTypes.BoardApproved)
                ElseIf Not chkBoardApproved.Checked And curInvoice.NewWorkFlowActions.Contains(Enums.WorkFlowActionTypes.BoardApproved) Then
                    curInvoice.NewWorkFlowActions.Remove(Enums.WorkFlowActionTypes.BoardApproved)
                ElseIf Not chkBoardApproved.Checked Then
                    curInvoice.NewWorkFlowActions.Add(Enums.WorkFlowActionTypes.BoardUnApproved)
                End If
            End If
            SetWorkflow(chkBoardApproved)
            SetCommentsTextBoxSettings()
            FsThemeFix()
        Catch fault As Exception
            MethodTimeLogger.Fault(method, fault)
            Throw
        Finally
            timer.Stop()
            MethodTimeLogger.Log(method, timer.ElapsedMilliseconds, "AP.New Invoice Entry")
        End Try
    End Sub
End Class
