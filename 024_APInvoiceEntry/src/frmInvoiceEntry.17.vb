' Resets the invoice entry form for a new invoice, drives the chain of approval checkboxes from
' the selected client's payment workflow definition, and reloads the current invoice's payments.
' The methods share form state: curInvoice is replaced by ClearFormForNew and read by
' LoadPayments, and bIsLoading, set during the reset, stops SetWorkflow from flagging the form as
' changed. SetWorkflow relies on GetNextCheckbox to find which step follows a given checkbox. Each
' method logs entry through MethodTimeLogger, logs and rethrows any fault, and logs its elapsed
' time in a Finally block.
Imports APClasses
Imports CaliberDocuments
Imports CommonClasses
Imports CommonObjects
Imports ControlsLib
Imports DevExpress.Carousel.Model
Imports DevExpress.Utils.LayoutAccessors
Imports AlmeVo
Imports SharedObjects
Imports System.ComponentModel
Imports System.Reflection
Imports Serilog
Imports LoggingService.LoggerFactory
Imports LoggingService
Imports DevExpress.XtraSplashScreen

Partial Public Class frmInvoiceEntry
    Inherits DevExpress.XtraEditors.XtraForm

    Private Sub ClearFormForNew()
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "AP.New Invoice Entry", False)
        Dim sw As Stopwatch = Stopwatch.StartNew() ' Start stopwatch for benchmarking

        Try
            ' Clears the empty-row tracking so a new invoice starts with no pending empty rows.
            mbRunningEmptyRow = False
            mbEmptyRowCount = 0
            gvILIS.ClearSelection()

            ''Pick first column for new invoice
            Try
                ' Focuses the first visible grid column; a failure here is only logged as a
                ' warning so the rest of the reset still runs.
                For Each o As DevExpress.XtraGrid.Columns.GridColumn In gvILIS.Columns
                    If o.VisibleIndex = 0 Then
                        gvILIS.SelectCell(0, o)
                        gvILIS.FocusedColumn = o
                        Exit For
                    End If
                Next
            Catch ex As Exception
                _logger.ForContext("MethodName", System.Reflection.MethodBase.GetCurrentMethod().Name, False) _
             .Warning(ex, ex.Message)
            End Try

            FsThemeFix()
            curVendorID = 0


            ' The new Invoice object must exist before the workflow actions are added to it at the
            ' end of this method.
            curInvoice = New APClasses.Invoice(Globals.DT.ConnectionString, Globals.DT.URL, Globals.DT.ConnectionType, SharedObjects.Globals.gUsr.RefID)

            Me.rVendor.Checked = True
            ClearVendorSection()

            ' Set only after the vendor controls are reset; while True, SetWorkflow does not set
            ' mBChanged when checkboxes below are changed.
            bIsLoading = True
            Me.txtInvoiceNumber.Text = ""
            Me.txtVendorNotes.Text = String.Empty
            SetControlVisible_THREADSAFE(Me.lblVendorNotes, False)
            SetControlVisible_THREADSAFE(Me.txtVendorNotes, False)
            SetControlEnable_THREADSAFE(Me.txtVendorNotes, True)

            Me.txtPONumber.Text = ""
            Me.cboPaymentMethods.SelectedIndex = -1
            Me.cboPaymentMethods.Enabled = True

            Me.cboPaymentTerms.SelectedIndex = -1
            Me.chkCombine.Checked = True

            ClearLISource()

            Try
                ' After ClearLISource, one blank row is added to the Master table, with
                ' PictureEdit1's image in the Search column; errors are logged as warnings and do
                ' not stop the reset.
                Dim dr As DataRow = mLISource.Tables("Master").NewRow()
                dr("Description") = ""
                dr("Search") = PictureEdit1.Image
                mLISource.Tables("Master").Rows.Add(dr)
            Catch ex As Exception
                _logger.ForContext("MethodName", System.Reflection.MethodBase.GetCurrentMethod().Name, False) _
             .Warning(ex, ex.Message)
            End Try

            dgNotes.ClearDG()
            uDocs.ClearDG()

            'Reset Dates and checkboxes
            dtpInvoiceDate.Value = Today
            dtpDueDate.Value = Today
            chkReceived.Checked = False
            dtpReceived.Value = Today
            chkValidated.Checked = False
            dtpValidated.Value = Today
            chkOnHold.Checked = False
            dtpOnHold.Value = Today
            SetCheckBoxValue_THREADSAFE(chkPostToGL, False)
            dtpPostingDate.Value = Today
            chkAPApproved.Checked = False
            dtpAPApproved.Value = Today
            chkMgrApproved.Checked = False
            dtpMgrApproved.Value = Today
            chkBoardApproved.Checked = False
            dtpBoardApproved.Value = Today
            chkReadyToPay.Checked = False
            dtpReadyToPay.Value = Today
            chkRejected.Checked = False
            dtpRejected.Value = Today
            cboRejectedBy.SelectedIndex = -1
            cboRejectedBy.Text = ""
            InvoiceStatus = ""

            lblTotal.Text = "$0.00"

            Me.txtCheckNumber.Text = ""
            Me.dtpPaymentDate.Value = Today
            Me.chkRecurring.Checked = False

            bInvoiceNumberHasChanged = False

            SetControlEnable_THREADSAFE(Me.txtInvoiceNumber, True)
            SetSettingsBasedOnEditStatus()
            InvoiceStatus = "" 'SetSettingsBasedOnEditStatus sets this to "New"
            pnlStatus.Refresh()
            ' DoEvents processes queued messages while bIsLoading is still True, so handlers run
            ' during it are treated as loading.
            Application.DoEvents()
            bIsLoading = False
            ' Applied after bIsLoading is cleared, and only for a new invoice when
            ' mAutoCheckPostToGL is set.
            If mAutoCheckPostToGL And bIsNewInvoice Then SetCheckBoxValue_THREADSAFE(chkPostToGL, True)

            'Set Registered Workflow Action
            curInvoice.NewWorkFlowActions.Clear()
            curInvoice.NewWorkFlowActions.Add(AlmeVo.Enums.WorkFlowActionTypes.Register)
            If Me.chkPostToGL.Checked And Me.chkPostToGL.Visible Then
                curInvoice.NewWorkFlowActions.Add(AlmeVo.Enums.WorkFlowActionTypes.PostToGL)
            End If

            Me.BringToFront()
            FsThemeFix()
        Catch ex As Exception
            ' The exception is logged and rethrown; the Finally block still logs the elapsed time.
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop() ' Stop stopwatch and log duration
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "AP.New Invoice Entry")
        End Try
    End Sub

    ''' <summary>
    ''' Runs when a workflow checkbox changes: finds the next step for the selected client's
    ''' PaymentWorkflowDef, enables or clears it from chk's state, and can auto-check Ready To Pay
    ''' with chk's date.
    ''' </summary>
    Private Sub SetWorkflow(ByVal chk As TGCheckBox)
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "AP.New Invoice Entry", New Object() {chk}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew() ' Start stopwatch for benchmarking
        Try
            If Not bIsLoading Then mBChanged = True
            ' With no client selected there is no workflow definition, so nothing is changed; the
            ' Finally block still logs timing.
            If GetInvoiceEntryComboBoxSelectedItemTHREADSAFE(cboClients) Is Nothing Then Exit Sub
            Dim vend As InvoiceClient = CType(GetInvoiceEntryComboBoxSelectedItemTHREADSAFE(cboClients), InvoiceClient)
            Dim nextChk As TGCheckBox = GetNextCheckbox(chk, vend.PaymentWorkflowDef)
            ' And binds tighter than Or, so this reads (chk is Board And board approval required)
            ' Or chk is not Board; the Board checkbox only drives the next step when board
            ' approval is required.
            If chk Is chkBoardApproved And RequiresBoardApproval(vend.PaymentWorkflowDef) Or chk IsNot chkBoardApproved Then
                Select Case nextChk.Name
                    Case "chkAPApproved"
                        ' The next step is enabled only if chk is checked and its count is below
                        ' 2; e.g. APApprovedNum = 2 keeps chkAPApproved disabled even after chk is
                        ' checked.
                        SetControlEnable_THREADSAFE(nextChk, GetCheckBoxValue_THREADSAFE(chk) And vend.PaymentWorkflowDef.APApprovedNum < 2)
                    Case "chkMgrApproved"
                        SetControlEnable_THREADSAFE(nextChk, GetCheckBoxValue_THREADSAFE(chk) And vend.PaymentWorkflowDef.MgrApprovedNum < 2)
                    Case "chkBoardApproved"
                        SetControlEnable_THREADSAFE(nextChk, GetCheckBoxValue_THREADSAFE(chk) And vend.PaymentWorkflowDef.BoardApprovedNum < 2)
                    Case Else
                        SetControlEnable_THREADSAFE(nextChk, GetCheckBoxValue_THREADSAFE(chk))
                End Select
                If CType(chk, DevExpress.XtraEditors.CheckEdit).Checked Then
                    ' Ready To Pay is checked only if it is the next step, has auto-check on, and
                    ' is not already checked; its date is then copied from the date picker of the
                    ' step just checked, e.g. Mgr Approved's date.
                    If nextChk Is chkReadyToPay And GetCheckBoxAutoCheck_THREADSAFE(nextChk) And Not GetCheckBoxValue_THREADSAFE(chkReadyToPay) Then
                        SetCheckBoxValue_THREADSAFE(chkReadyToPay, True)
                        If chk Is chkAPApproved Then
                            SetDTPValue_THREADSAFE(dtpReadyToPay, GetDTPValue_THREADSAFE(dtpAPApproved))
                        ElseIf chk Is chkMgrApproved Then
                            SetDTPValue_THREADSAFE(dtpReadyToPay, GetDTPValue_THREADSAFE(dtpMgrApproved))
                        ElseIf chk Is chkBoardApproved Then
                            SetDTPValue_THREADSAFE(dtpReadyToPay, GetDTPValue_THREADSAFE(dtpBoardApproved))
                        End If
                    End If
                Else
                    ' When chk is unchecked, the next step is cleared if it is still checked but
                    ' has just been disabled.
                    If GetCheckBoxValue_THREADSAFE(nextChk) And Not GetControlEnable_THREADSAFE(nextChk) Then SetCheckBoxValue_THREADSAFE(nextChk, False)
                    ' Here the auto-check setting tested is chk's own, not Ready To Pay's.
                    If nextChk Is chkReadyToPay And GetCheckBoxAutoCheck_THREADSAFE(chk) And GetCheckBoxValue_THREADSAFE(chkReadyToPay) Then SetCheckBoxValue_THREADSAFE(chkReadyToPay, False)
                End If

            End If
            ' A checked step whose next step is unchecked is re-enabled, so it can still be
            ' toggled.
            If Not GetCheckBoxValue_THREADSAFE(nextChk) And GetCheckBoxValue_THREADSAFE(chk) And Not GetControlEnable_THREADSAFE(chk) Then SetControlEnable_THREADSAFE(chk, True)
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop() ' Stop stopwatch and log duration
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "AP.New Invoice Entry")
        End Try
    End Sub

    ''' <summary>
    ''' Walks the fixed order Received, Validated, PostToGL, APApproved, MgrApproved, BoardApproved,
    ''' ReadyToPay, skipping steps whose flag in def is False by recursing to the following step;
    ''' e.g. from chkReceived with Validated False and PostedToGL True it returns chkPostToGL. Board
    ''' Approved also needs RequiresBoardApproval. Recursion ends at chkBoardApproved, which always
    ''' returns chkReadyToPay; a name outside the chain returns Nothing.
    ''' </summary>
    Private Function GetNextCheckbox(ByVal chk As TGCheckBox, ByVal def As Common_Objects.PaymentWorkflowDefinition) As TGCheckBox
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "AP.New Invoice Entry", New Object() {chk, def}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew() ' Start stopwatch for benchmarking
        Try
            Select Case chk.Name
                Case "chkReceived"
                    Return If(def.Validated, chkValidated, GetNextCheckbox(chkValidated, def))
                Case "chkValidated"
                    Return If(def.PostedToGL, chkPostToGL, GetNextCheckbox(chkPostToGL, def))
                Case "chkPostToGL"
                    Return If(def.APApproved, chkAPApproved, GetNextCheckbox(chkAPApproved, def))
                Case "chkAPApproved"
                    Return If(def.MgrApproved, chkMgrApproved, GetNextCheckbox(chkMgrApproved, def))
                Case "chkMgrApproved"
                    Return If(def.BoardApproved And RequiresBoardApproval(def), chkBoardApproved, GetNextCheckbox(chkBoardApproved, def))
                Case "chkBoardApproved"
                    Return chkReadyToPay
                Case Else
                    Return Nothing
            End Select
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop() ' Stop stopwatch and log duration
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "AP.New Invoice Entry")
        End Try
    End Function

    ''' <summary>
    ''' Does nothing when curInvoice is Nothing; otherwise the Payments list is cleared and refilled
    ''' so it never keeps payments from an earlier load.
    ''' </summary>
    Private Sub LoadPayments()
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "AP.New Invoice Entry", False)
        Dim sw As Stopwatch = Stopwatch.StartNew() ' Start stopwatch for benchmarking
        Try
            If curInvoice IsNot Nothing Then
                Dim xds As New DataSet
                Dim msg = ""
                curInvoice.Payments.Clear()
                Dim sqlStr = ""
                ' The invoice ID, passed through iNull, is concatenated into the stored procedure
                ' call, whose rows are filled into table "P".
                sqlStr = "EXEC LoadPaymentsAP " & iNull(curInvoice.InvoiceID, 1, True)
                Globals.DT.SelectFill(sqlStr, "P", xds, msg)
                For Each row As DataRow In xds.Tables("P").Rows
                    Dim xp As New APClasses.Payment(row, Globals.DT.ConnectionString, Globals.DT.URL, Globals.DT.ConnectionType, SharedObjects.Globals.gUsr.RefID)
                    ' Voided payments are skipped, so the list and the payment details link
                    ' reflect only non-voided payments.
                    If xp.Voided = False Then
                        curInvoice.Payments.Add(xp)
                    End If
                Next
                UpdatePaymentDetailsLinkVisibility()
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop() ' Stop stopwatch and log duration
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "AP.New Invoice Entry")
        End Try
    End Sub
End Class
