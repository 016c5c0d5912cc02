' Event handlers for the invoice entry form. They gate board approval on the client's payment
' workflow, save the invoice on a background worker, warn about duplicate vendor invoice numbers,
' persist the window's geometry and default the ready-to-pay date. On save, bwInvoiceSave_DoWork
' calls SaveInvoice and leaves its outcome in mbInvoiceSaved, mInvoiceSaveErMsg, mReloadINvoice
' and e.Result. bwInvoiceSave_RunWorkerCompleted then reads those fields, shows any error,
' recomputes mEditStatus, reloads the invoice if asked, closes fStat and starts bwEventRaiser to
' announce the save. bInvoiceNumberHasChanged is set by TextChanged outside loading and read on
' Leave. Every handler wraps its body in the same MethodTimeLogger enter, fault and timing
' pattern.
Imports System.ComponentModel
Imports Caliber.Application_Layer
Imports APClasses.InvoiceEntryClasses
Imports APClasses.Invoice
Imports APClasses.InvoiceEntry
Imports Common_Objects
Imports AlmeVo.strings
Imports AlmeVo.DbOps
Imports AlmeVo.Enums
Imports AlmeVo.clsGenericValue
Imports AlmeVo.arrs
Imports AlmeVo.BuildParam
Imports AlmeVo.Globals
Imports ControlsLib.DJTextBox
Imports System.Data.SqlClient
Imports System.Data.OleDb
Imports SharedObjects
Imports CaliberData

Partial Public Class frmInvoiceEntry
    Inherits DevExpress.XtraEditors.XtraForm

#Region "Member Variables"


#End Region
#Region "Event Handlers"

    ''' <summary>
    ''' Board approval depends on the earlier workflow stage configured for the current client. The
    ''' dialog opens only when that stage's checkbox is ticked. Afterwards the board checkbox is
    ''' reconciled with the approval counts.
    ''' </summary>
    Private Sub btnBoardApproved_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBoardApproved.Click
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod, "AP.New Invoice Entry", New Object() {sender, e}, False)
        Dim methodTimer As Stopwatch = System.Diagnostics.Stopwatch.StartNew
        Try
            Dim selectedClient As InvoiceClient = Nothing
            Dim bRaiseForm As Boolean = True
            Dim passage As String = ""
            ' Finds the client whose ClientID equals curClientID and selects it in the combo only
            ' if it is not already selected. If no client matches, selectedClient stays Nothing
            ' and the button does nothing.
            For Each client As InvoiceClient In cboClients.Items
                If client.ClientID = curClientID Then
                    If cboClients.SelectedItem IsNot client Then
                        cboClients.SelectedItem = client
                    End If
                    selectedClient = client
                    Exit For
                End If
            Next

            If selectedClient IsNot Nothing Then
                ' The ElseIf chain checks only the first configured stage in the order manager,
                ' AP, GL, validated, received. For example, if both MgrApproved and Validated are
                ' set, only chkMgrApproved decides. If BoardApprovedComp is off or no stage flag
                ' is set, bRaiseForm stays True and the dialog opens unconditionally.
                If selectedClient.PaymentWorkflowDef.BoardApprovedComp Then
                    If selectedClient.PaymentWorkflowDef.MgrApproved Then
                        bRaiseForm = chkMgrApproved.Checked
                        passage = "manager approved."
                    ElseIf selectedClient.PaymentWorkflowDef.APApproved Then
                        bRaiseForm = chkAPApproved.Checked
                        passage = "AP approved."
                    ElseIf selectedClient.PaymentWorkflowDef.PostedToGL Then
                        bRaiseForm = chkPostToGL.Checked
                        passage = "posted to the GL."
                    ElseIf selectedClient.PaymentWorkflowDef.Validated Then
                        bRaiseForm = chkValidated.Checked
                        passage = "validated."
                    ElseIf selectedClient.PaymentWorkflowDef.Received Then
                        bRaiseForm = chkReceived.Checked
                        passage = "marked as received."
                    End If
                End If
                ' bRaiseForm can only be False in a branch that also set passage, so the warning
                ' in the Else always names a stage.
                If bRaiseForm Then
                    Dim f As New frmMultiApproval(curInvoice, selectedClient.PaymentWorkflowDef, APClasses.Approval.ApproverTypes.Board)
                    f.lblStage.Text = "Board Approved"
                    f.ShowDialog()
                    f.Dispose()
                    ' The tooltip is rebuilt from the counts the dialog may have changed, e.g. "1
                    ' of 2 required board approvals have been obtained."
                    SetToolTipText_THREADSAFE(ToolTip1, btnBoardApproved, (selectedClient.PaymentWorkflowDef.BoardApprovals & " of " & selectedClient.PaymentWorkflowDef.BoardApprovedNum & " required board approvals have been obtained."))
                    ' Reconciles the checkbox with the counts. With 1 of 2 approvals and the box
                    ' checked, it is unchecked and an UnapprovedNow action is queued. With 2 of 2
                    ' and the box unchecked, it is checked. Any other combination leaves it
                    ' unchanged.
                    If chkBoardApproved.Checked And (selectedClient.PaymentWorkflowDef.BoardApprovals) < selectedClient.PaymentWorkflowDef.BoardApprovedNum Then
                        chkBoardApproved.Checked = False
                        ' The unapproval is only appended to curInvoice.NewWorkFlowActions,
                        ' stamped with the current time and the signed-in user's RefID as an
                        ' employee.
                        Dim wfa As New Common_Objects.WorkFlowAction
                        wfa.ActionDate = Now
                        wfa.ActionType = WorkFlowActionTypes.UnapprovedNow
                        wfa.ItemID = curInvoice.InvoiceID
                        wfa.ItemType = WorkFlowItemTypes.Invoice
                        wfa.PersonID = SharedObjects.Globals.gUsr.RefID
                        wfa.PersonType = WorkFlowAction.PersonTypes.Employee
                        curInvoice.NewWorkFlowActions.Add(wfa)
                    ElseIf chkBoardApproved.Checked = False And (selectedClient.PaymentWorkflowDef.BoardApprovals) = selectedClient.PaymentWorkflowDef.BoardApprovedNum Then
                        chkBoardApproved.Checked = True
                    End If

                Else
                    Common_Objects.Globals.MessageBox_THREADSAFE(Me, "This invoice cannot be Board Approved until it has been " & passage, "Cannot Approve", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                End If
            End If
            FsThemeFix()
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            methodTimer.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod, methodTimer.ElapsedMilliseconds, "AP.New Invoice Entry")
        End Try
    End Sub

    Private Sub frmMain_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod, "AP.New Invoice Entry", New Object() {sender, e}, False)
        Dim methodTimer As Stopwatch = System.Diagnostics.Stopwatch.StartNew
        Try
            ' Fills the whole client rectangle with the gradient on every repaint.
            CaliberPrinting.Functions.PaintGradient(MyBase.ClientRectangle, e)
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            methodTimer.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod, methodTimer.ElapsedMilliseconds, "AP.New Invoice Entry")
        End Try
    End Sub

    ''' <summary>
    ''' Runs on the worker thread. It reports back only through mbInvoiceSaved, the fields passed to
    ''' SaveInvoice and e.Result, which RunWorkerCompleted reads on completion.
    ''' </summary>
    Private Sub bwInvoiceSave_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles bwInvoiceSave.DoWork
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod, "AP.New Invoice Entry", New Object() {sender, e}, False)
        Dim methodTimer As Stopwatch = System.Diagnostics.Stopwatch.StartNew
        Try
            ' Reset first so that any exit other than a True return from SaveInvoice leaves the
            ' flag False for the completion handler.
            mbInvoiceSaved = False
            Try
                ' A False return is the ordinary failure path. Its message is wrapped into
                ' e.Result so the completion handler can show it.
                If SaveInvoice(mInvoiceSaveErMsg, mReloadINvoice) Then
                    mbInvoiceSaved = True
                Else
                    e.Result = PackageBWError(mInvoiceSaveErMsg)
                    FsThemeFix()
                    Exit Sub
                End If
            Catch ex As Exception
                mbInvoiceSaved = False
                e.Result = PackageBWError(ex.Message)
                _logger.ForContext("MethodName", System.Reflection.MethodBase.GetCurrentMethod.Name).Error(ex, ex.Message)
                Exit Sub
            End Try
            FsThemeFix()
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            methodTimer.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod, methodTimer.ElapsedMilliseconds, "AP.New Invoice Entry")
        End Try
    End Sub

    ''' <summary>
    ''' Wraps the message in a one-entry dictionary under the key "error", which is the key
    ''' RunWorkerCompleted looks up.
    ''' </summary>
    Private Function PackageBWError(ByVal erMsg As String) As Dictionary(Of String, String)
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod, "AP.New Invoice Entry", New Object() {erMsg}, False)
        Dim methodTimer As Stopwatch = System.Diagnostics.Stopwatch.StartNew
        Try
            Dim dresults As New Dictionary(Of String, String)
            dresults.Add("error", erMsg)
            FsThemeFix()
            Return dresults
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            methodTimer.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod, methodTimer.ElapsedMilliseconds, "AP.New Invoice Entry")
        End Try
    End Function

    Private Sub bwInvoiceSave_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bwInvoiceSave.RunWorkerCompleted
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod, "AP.New Invoice Entry", New Object() {sender, e}, False)
        Dim methodTimer As Stopwatch = System.Diagnostics.Stopwatch.StartNew
        Try
            Dim erResults As Dictionary(Of String, String) = Nothing
            ' e.Result is set only on failure, so after a successful save erResults stays Nothing.
            If e.Result IsNot Nothing Then
                erResults = CType(e.Result, Dictionary(Of String, String))
            End If

            ' On failure, the "error" entry from e.Result takes precedence over mInvoiceSaveErMsg.
            ' The exception path fills only e.Result. If both are empty, no message box is shown.
            If Not (mbInvoiceSaved) Then
                Dim strMsg As String = ""
                If mInvoiceSaveErMsg <> "" Then
                    strMsg = mInvoiceSaveErMsg
                End If
                If erResults IsNot Nothing AndAlso erResults.ContainsKey("error") Then
                    strMsg = erResults.Item("error")
                End If
                If Not (String.IsNullOrEmpty(strMsg)) Then
                    Common_Objects.Globals.MessageBox_THREADSAFE(Me, strMsg, AlmeVo.Globals.gBrandName, MessageBoxButtons.OK, MessageBoxIcon.Information)
                End If
            End If
            ' Edit status is recomputed only after a plain save, not save-and-new. Cash basis with
            ' Post to GL ticked, any recorded payment, or Ready To Pay ticked locks to
            ' GLItemsExist. An invoice that was GLItemsExist but now meets none of these becomes
            ' UnlockEverything. Any other status is kept.
            If mbInvoiceSaved = True And mbSaveAndNew = False Then
                If ((curBasis = AccountingBasis.Cash And GetCheckBoxValue_THREADSAFE(chkPostToGL)) Or curInvoice.Payments.Count > 0) Then
                    mEditStatus = EditStatuses.GLItemsExist
                ElseIf (GetCheckBoxValue_THREADSAFE(chkReadyToPay)) Then
                    mEditStatus = EditStatuses.GLItemsExist
                ElseIf mEditStatus = EditStatuses.GLItemsExist Then
                    mEditStatus = EditStatuses.UnlockEverything
                End If
                SetSettingsBasedOnEditStatus()
            End If

            ' The reload runs whenever SaveInvoice requested it, even if the save failed. The flag
            ' is then cleared so the next save starts from False.
            If mReloadINvoice = True Then
                LoadCurrentInvoice()
                mReloadINvoice = False
            End If
            ' fStat is closed, disposed and set to Nothing here, so it must still be assigned when
            ' the save completes.
            SetTempButtonState(True)
            fStat.Close()
            fStat.Dispose()
            fStat = Nothing
            Application.DoEvents()
            ' A fresh worker is created for each successful save. Because bwEventRaiser is
            ' declared with events, assigning the new instance rebinds bwEventRaiser_DoWork to it.
            If mbInvoiceSaved = True Then
                bwEventRaiser = New System.ComponentModel.BackgroundWorker
                bwEventRaiser.RunWorkerAsync()
            End If
            Application.DoEvents()
            MyBase.BringToFront()
            FsThemeFix()
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            methodTimer.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod, methodTimer.ElapsedMilliseconds, "AP.New Invoice Entry")
        End Try
    End Sub

    ''' <summary>
    ''' Runs on a worker thread after a successful save. The invoice-saved event is skipped in
    ''' approval mode, but the focus request is raised either way.
    ''' </summary>
    Private Sub bwEventRaiser_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles bwEventRaiser.DoWork
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod, "AP.New Invoice Entry", New Object() {sender, e}, False)
        Dim methodTimer As Stopwatch = System.Diagnostics.Stopwatch.StartNew
        Try
            If mApprovalMode = False Then
                EventFactory.Factory.RaiseInvoiceSavedEvent()
            End If
            Application.DoEvents()
            EventFactory.Factory.RaiseFocusMe(Me)
            FsThemeFix()
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            methodTimer.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod, methodTimer.ElapsedMilliseconds, "AP.New Invoice Entry")
        End Try
    End Sub

    Private Sub txtInvoiceNumber_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtInvoiceNumber.Leave
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod, "AP.New Invoice Entry", New Object() {sender, e}, False)
        Dim methodTimer As Stopwatch = System.Diagnostics.Stopwatch.StartNew
        Try
            ' The duplicate check runs only for a vendor invoice with a vendor selected, a
            ' non-empty number and a number edited since loading. Refunds are excluded on the next
            ' line.
            If rVendor.Checked And cboVendors.SelectedItem IsNot Nothing And txtInvoiceNumber.Text <> "" And bInvoiceNumberHasChanged Then
                If GetRadioButtonValue_THREADSAFE(rVendor) And curInvoice.Refund = False Then
                    Dim invoicenumber As String
                    invoicenumber = GetTextBoxText_THREADSAFE(txtInvoiceNumber)
                    If Not (invoicenumber.ToString = "") Then
                        Dim onedata As New ArrayList
                        ' CheckInvoiceNumberUsage receives the vendor id, the number as VarChar of
                        ' length 50, and the current invoice and client ids. Its scalar result
                        ' lands in erNum.
                        onedata.Add(AlmeVo.BuildParam.BuildParam(OleDbType.Integer, (CType(GetInvoiceEntryComboBoxSelectedItemTHREADSAFE(cboVendors), APClasses.InvoiceEntry.Vendor).Id), "@VendorID", ParameterDirection.Input, 0))
                        onedata.Add(AlmeVo.BuildParam.BuildParam(OleDbType.VarChar, invoicenumber, "@InvoiceNumber", ParameterDirection.Input, 50))
                        onedata.Add(AlmeVo.BuildParam.BuildParam(OleDbType.Integer, curInvoice.InvoiceID, "@CurInvoiceID", ParameterDirection.Input, 0))
                        onedata.Add(AlmeVo.BuildParam.BuildParam(OleDbType.Integer, (CType(curInvoice.ClientID, Integer)), "@CurInvoiceClientID", ParameterDirection.Input, 0))
                        Dim erNum As Integer = 0
                        Dim cp As OleDbParameter() = CType(onedata.ToArray(GetType(OleDbParameter)), OleDbParameter())
                        Dim erMsg As String = ""
                        ' A failed call shows erMsg but does not stop the method. erNum is still
                        ' tested afterwards and stays 0 unless the call set it.
                        If Not (Globals.DT.ExecuteSPScalarInteger("CheckInvoiceNumberUsage", cp, erNum, erMsg)) Then
                            Common_Objects.Globals.MessageBox_THREADSAFE(Me, erMsg, AlmeVo.Globals.gBrandName, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                        End If
                        ' Any positive result only produces an informational warning. The user may
                        ' keep the duplicate number.
                        If erNum > 0 Then
                            Common_Objects.Globals.MessageBox_THREADSAFE(Me, "The specified invoice number already exists for the selected vendor." & vbCrLf & "You may continue with this invoice number, but it will be a duplicate.", AlmeVo.Globals.gBrandName, MessageBoxButtons.OK, MessageBoxIcon.Information)
                        End If
                    End If
                End If
            End If
            FsThemeFix()
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            methodTimer.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod, methodTimer.ElapsedMilliseconds, "AP.New Invoice Entry")
        End Try
    End Sub

    Private Sub txtInvoiceNumber_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtInvoiceNumber.TextChanged
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod, "AP.New Invoice Entry", New Object() {sender, e}, False)
        Dim methodTimer As Stopwatch = System.Diagnostics.Stopwatch.StartNew
        Try
            ' Text set while bIsLoading is True does not count as an edit, so merely loading an
            ' invoice never triggers the duplicate check on Leave.
            If Me.bIsLoading = False Then
                bInvoiceNumberHasChanged = True
            End If
            FsThemeFix()
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            methodTimer.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod, methodTimer.ElapsedMilliseconds, "AP.New Invoice Entry")
        End Try
    End Sub

    'Stores the form's size, position and maximized state whenever the form moves
    Private Sub frmMain_LocationChanged(sender As Object, e As System.EventArgs) Handles Me.LocationChanged
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod, "AP.New Invoice Entry", New Object() {sender, e}, False)
        Dim methodTimer As Stopwatch = System.Diagnostics.Stopwatch.StartNew
        Try
            ' Skipped while the form is initializing, so layout changes during setup do not
            ' overwrite the stored settings. mFS is created on first use.
            If Me.mInitializingForm = False Then
                'Reset formsettings
                If mFS Is Nothing Then mFS = New InvoiceFormSettings
                mFS.FormSize = Me.Size
                mFS.Location = Me.Location
                ' When maximized, the stored size and location are those of the maximized window,
                ' and the Maximized flag records that state.
                If Me.WindowState = FormWindowState.Maximized Then
                    mFS.Maximized = True
                Else
                    mFS.Maximized = False
                End If

                mFS.SaveFormSettings(mFS)
                FsThemeFix()
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            methodTimer.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod, methodTimer.ElapsedMilliseconds, "AP.New Invoice Entry")
        End Try
    End Sub

    'Stores the form's size, position and maximized state whenever the form is resized
    Private Sub frmMain_SizeChanged(sender As Object, e As System.EventArgs) Handles Me.SizeChanged
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod, "AP.New Invoice Entry", New Object() {sender, e}, False)
        Dim methodTimer As Stopwatch = System.Diagnostics.Stopwatch.StartNew
        Try
            ' Same logic as LocationChanged. Both handlers save on every event, so a single drag
            ' or resize may save many times.
            If Me.mInitializingForm = False Then
                'Reset formsettings
                If mFS Is Nothing Then mFS = New InvoiceFormSettings
                mFS.FormSize = Me.Size
                mFS.Location = Me.Location
                If Me.WindowState = FormWindowState.Maximized Then
                    mFS.Maximized = True
                Else
                    mFS.Maximized = False
                End If

                mFS.SaveFormSettings(mFS)
                FsThemeFix()
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            methodTimer.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod, methodTimer.ElapsedMilliseconds, "AP.New Invoice Entry")
        End Try
    End Sub

    'If a user checks the box and it's not initialized, set the date to something useful... For Cash Basis, set paid date
    Private Sub dtpReadyToPay_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles dtpReadyToPay.ValueChanged
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod, "AP.New Invoice Entry", New Object() {sender, e}, False)
        Dim methodTimer As Stopwatch = System.Diagnostics.Stopwatch.StartNew
        Try
            ' The 1900 threshold marks an unset date. On cash basis, a posting date after 1900 is
            ' copied, otherwise today is used. On other bases, the invoice date after 1900 is
            ' copied, otherwise today. A posting date of exactly 1/1/1900 counts as unset.
            If chkReadyToPay.Checked And dtpReadyToPay.Value < #1/1/1900# Then
                If curInvoice.APBasis = AccountingBasis.Cash Then
                    'Paid Date
                    If dtpPostingDate.Value > #1/1/1900# Then
                        ' Assigning Value raises ValueChanged again, but the new value is not
                        ' before 1900, so the nested call changes nothing.
                        dtpReadyToPay.Value = dtpPostingDate.Value
                    Else
                        dtpReadyToPay.Value = Today()
                    End If
                Else
                    'Invoice Date
                    If curInvoice.InvoiceDate > #1/1/1900# Then
                        dtpReadyToPay.Value = curInvoice.InvoiceDate
                    Else
                        dtpReadyToPay.Value = Today()
                    End If
                End If
            End If
            FsThemeFix()
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            methodTimer.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod, methodTimer.ElapsedMilliseconds, "AP.New Invoice Entry")
        End Try
    End Sub
#End Region

End Class
