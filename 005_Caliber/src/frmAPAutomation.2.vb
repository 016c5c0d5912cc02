' Drives the Veltalix and Avid payment-automation views of frmAPAutomation. Navigation groups
' switch between batch and payment lists. Double-clicks drill from a batch to its payments, or
' from a payment to its single invoice. A right-click row menu opens a modal details form for the
' focused batch or payment. SelectVeltalixBatchesGroup and SelectVeltalixPaymentGroup load data
' and move the one status chart into the active group's container, while ActiveGroupChanged calls
' them back unless a flag marks the switch as forced or as the initial load. Each method but the
' constructor logs entry, times its body with a Stopwatch, logs and rethrows any exception, and
' logs the elapsed milliseconds in Finally.
Imports Caliber.Base.EnumsNET.DevExpress
Imports DevExpress.Data
Imports DevExpress.Utils.Extensions
Imports DevExpress.XtraEditors
Imports DevExpress.XtraGrid.Extensions
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraNavBar
Imports DevExpress.XtraSplashScreen
Imports Notes.Components.Notes
Imports System.ComponentModel

Partial Public Class frmAPAutomation
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' SelectVeltalixPaymentGroup sets this to True just before it forces the payments group
    ''' active. The ActiveGroupChanged handler reads it, clears it and skips its own reload, so a
    ''' batch-filtered load is not replaced by an unfiltered one.
    ''' </summary>
    Private filteredByBatch_Veltalix As Boolean = False
    ''' <summary>
    ''' Avid counterpart of filteredByBatch_Veltalix.
    ''' </summary>
    Private filteredByBatch_Avid As Boolean = False
    ''' <summary>
    ''' ReadOnly, so it can only be assigned in the constructor.
    ''' </summary>
    Private ReadOnly _enableVeltalix As Boolean = False
    Private ReadOnly _enableAvid As Boolean = False

    ''' <summary>
    ''' While True, the next ActiveGroupChanged is ignored and the flag is cleared, so exactly one
    ''' group change is skipped.
    ''' </summary>
    Private _isInitialLoadVeltalix As Boolean = False
    Private _isInitialLoadAvid As Boolean = False

    Private Sub InitializeVeltalixContextMenu()

        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod, "AP.AP Automation", False)
        Dim totalTime As New System.Diagnostics.Stopwatch : totalTime.Start()


        Try
            ' Built once from the constructor; the popup handler reuses this same strip on every
            ' right-click instead of creating a new one.
            contextMenuStrip_Veltalix = New ContextMenuStrip()
            ' Add your menu items here
            Dim detailsMenuItem As New ToolStripMenuItem("Details")
            ' The item holds no row of its own; the click handler reads the grid's focused row at
            ' click time to decide what to show.
            AddHandler detailsMenuItem.Click, AddressOf DetailsMenuItem_Click_Veltalix
            contextMenuStrip_Veltalix.Items.Add(detailsMenuItem)

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod, ex)
            ' Rethrown after logging, so the constructor that calls this fails instead of going on
            ' with contextMenuStrip_Veltalix left unset.
            Throw
        Finally
            totalTime.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod, totalTime.ElapsedMilliseconds, "AP.AP Automation")
        End Try

    End Sub

    ''' <summary>
    ''' Opens a modal details form for the focused row: a batch row gets the batch details form, a
    ''' payment row gets the payment details form, and any other row, or no row, does nothing.
    ''' </summary>
    Private Sub DetailsMenuItem_Click_Veltalix(sender As Object, e As EventArgs)
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod, "AP.AP Automation", New Object() {sender, e}, False)
        Dim totalTime As New System.Diagnostics.Stopwatch : totalTime.Start()

        Try
            Try
                ' Get the selected row object
                Dim selectedRow = dataViewMaster_GridView.GetFocusedRow()

                ' Open details form based on row type
                If TypeOf selectedRow Is APClasses.VeltalixBatch Then
                    Dim batch = DirectCast(selectedRow, APClasses.VeltalixBatch)
                    ' OpenInvoiceDetailForm is passed as a callback so the details form can open
                    ' invoices through this form; Using disposes the dialog once it closes.
                    Using detailsForm As New Global.AP.frmAPAutomationBatchDetails(batch, AddressOf OpenInvoiceDetailForm)
                    detailsForm.Owner = Me
                    detailsForm.StartPosition = FormStartPosition.CenterParent
                    ' ShowDialog blocks until the user closes the details form, so the Using block
                    ' ends only after that.
                    detailsForm.ShowDialog(Me)
                    End Using
                ElseIf TypeOf selectedRow Is APClasses.VeltalixBatchPayments Then
                    Dim paymentDetail = DirectCast(selectedRow, APClasses.VeltalixBatchPayments)
                    Using detailsForm As New Global.AP.frmAPAutomationPaymentDetails(paymentDetail, AddressOf OpenInvoiceDetailForm)
                    detailsForm.Owner = Me
                    detailsForm.StartPosition = FormStartPosition.CenterParent
                    detailsForm.ShowDialog(Me)
                    End Using
                End If

            Catch ex As Exception
                ' Errors here are logged and shown to the user, not rethrown, so they never reach
                ' the outer Fault path.
                _logger.Error(ex, "Error opening details from Veltalix context menu")
                XtraMessageBox.Show($"Error opening details: {ex.Message}", AlmeVo.Globals.gBrandName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            End Try
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            totalTime.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod, totalTime.ElapsedMilliseconds, "AP.AP Automation")
        End Try

    End Sub

    ''' <summary>
    ''' Replaces the grid's built-in row menu with contextMenuStrip_Veltalix; menus for other parts
    ''' of the grid, such as column headers, are left to DevExpress.
    ''' </summary>
    private sub dataViewMaster_GridView_PopupMenuShowing(sender as object, e as PopupMenuShowingEventArgs) Handles dataViewMaster_GridView.PopupMenuShowing

        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod, "AP.AP Automation", New Object() {sender, e}, False)
        Dim totalTime As New System.Diagnostics.Stopwatch : totalTime.Start()

        Try

            ' Only show popup menu for rows in the master grid (not detail views)
            If e.MenuType = DevExpress.XtraGrid.Views.Grid.GridMenuType.Row Then
                ' MousePosition is in screen coordinates, while Show with a control expects a
                ' point relative to that control, so the cursor position is converted to
                ' grid-control coordinates first.
                contextMenuStrip_Veltalix.Show(dataView_GridControl, dataView_GridControl.PointToClient(MousePosition))
                e.Allow = False ' Prevent the default context menu

                ' Exit Sub inside Try still runs the Finally block, so the elapsed time is logged
                ' on this path too.
                Exit Sub

            End If


        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            totalTime.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod, totalTime.ElapsedMilliseconds, "AP.AP Automation")
        End Try

    End Sub

    ''' <summary>
    ''' Reads the two automation switches and builds both context menus. InitializeComponent runs
    ''' first so the designer-created controls exist before anything below touches the form.
    ''' </summary>
    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Set the minimum size of the form
        Me.MinimumSize = New System.Drawing.Size(896, 576)

        ' Both values are taken from the global management settings once, at construction, so
        ' later settings changes do not reach an open form.
        _enableVeltalix = Caliber.Globals.gMgmtCO.AllowVeltalixPayAutomation
        _enableAvid = Caliber.Globals.gMgmtCO.AllowAvidPayAutomation
        ' The logger is created before the context menus are built, and the menu click handler
        ' uses it to report errors.
        _logger = LoggingService.LogService.GetLogger(Me.GetType(), Nothing)

        ' The Veltalix menu is built here, so PopupMenuShowing can show contextMenuStrip_Veltalix
        ' without checking for Nothing.
        InitializeVeltalixContextMenu()
        InitializeAvidContextMenu()

    End Sub

    ''' <summary>
    ''' Shows the Veltalix batch list: it optionally makes the batches group active, reloads the
    ''' batches, then moves the shared status chart under that group.
    ''' </summary>
    Private Sub SelectVeltalixBatchesGroup(Optional forceGroupActivation As Boolean = False)

        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod, "AP.AP Automation", New Object() {forceGroupActivation}, False)
        Dim totalTime As New System.Diagnostics.Stopwatch : totalTime.Start()

        Try

            If forceGroupActivation Then
                navView_NavBarControl.ActiveGroup = navViewBatchesMenuItem_NavBarGroup
            End If

            ' Called with no filter argument, the same way dateFilterButton_Click reloads the
            ' batch list.
            Call LoadBatches()

            ' One status chart is shared by both Veltalix groups. It is moved into the container of
            ' the group just opened so it shows under the active group.
            Me.navViewTransactionsContentContainer_NavBarGroupControlContainer_Veltalix.Controls.Remove(Me.navViewStatus_ChartControl_Veltalix)
            ' Remove has no effect when the chart is not in that container, so this pair works
            ' whichever group last held the chart.
            Me.navViewBatchesContentContainer_NavBarGroupControlContainer_Veltalix.Controls.Add(Me.navViewStatus_ChartControl_Veltalix)

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            totalTime.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod, totalTime.ElapsedMilliseconds, "AP.AP Automation")
        End Try

    End Sub

    ''' <summary>
    ''' Shows Veltalix payments, optionally limited to one batch. Example: double-clicking a batch
    ''' with BatchId 42 calls this with (True, 42). The flag is set and the payments group made
    ''' active; ActiveGroupChanged sees the flag, clears it and returns; then LoadPayments(42) runs.
    ''' Called with no arguments, as ActiveGroupChanged does, batchId is Nothing.
    ''' </summary>
    Private Sub SelectVeltalixPaymentGroup(Optional forceGroupActivation As Boolean = False, Optional batchId As System.Nullable(Of Integer) = Nothing)

        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod, "AP.AP Automation", New Object() {forceGroupActivation, batchId}, False)
        Dim totalTime As New System.Diagnostics.Stopwatch : totalTime.Start()

        Try


            If forceGroupActivation Then
                ' The flag must be set before ActiveGroup changes, because the group-changed
                ' handler runs during that assignment and checks it.
                filteredByBatch_Veltalix = forceGroupActivation
                navView_NavBarControl.ActiveGroup = navViewPaymentsMenuItem_NavBarGroup_Veltalix
            End If

            Call LoadPayments(batchId)

            Me.navViewBatchesContentContainer_NavBarGroupControlContainer_Veltalix.Controls.Remove(Me.navViewStatus_ChartControl_Veltalix)
            ' Mirror of the move in SelectVeltalixBatchesGroup, placing the shared chart under the
            ' payments group instead.
            Me.navViewTransactionsContentContainer_NavBarGroupControlContainer_Veltalix.Controls.Add(Me.navViewStatus_ChartControl_Veltalix)

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            totalTime.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod, totalTime.ElapsedMilliseconds, "AP.AP Automation")
        End Try

    End Sub

    ''' <summary>
    ''' Keeps the range ordered: once From changes, the To editor no longer accepts a day earlier
    ''' than the new From date.
    ''' </summary>
    Private Sub dateFilterFrom_DateEdit_EditValueChanged(sender As Object, e As EventArgs) Handles dateFilterFrom_DateEdit.EditValueChanged

        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod, "AP.AP Automation", New Object() {sender, e}, False)
        Dim totalTime As New System.Diagnostics.Stopwatch : totalTime.Start()

        Try

            ' Set the minimum date for the "To" date edit control
            Me.dateFilterTo_DateEdit.Properties.MinValue = Me.dateFilterFrom_DateEdit.DateTime

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            totalTime.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod, totalTime.ElapsedMilliseconds, "AP.AP Automation")
        End Try

    End Sub

    ''' <summary>
    ''' Reloads data when the user switches Veltalix navigation groups; a group that is neither
    ''' batches nor payments causes no reload.
    ''' </summary>
    Private Sub navView_NavBarControl_ActiveGroupChanged(sender As Object, e As NavBarGroupEventArgs) Handles navView_NavBarControl.ActiveGroupChanged

        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod, "AP.AP Automation", New Object() {sender, e}, False)
        Dim totalTime As New System.Diagnostics.Stopwatch : totalTime.Start()

        Try

            ' The initial-load check comes first, so the first change after that flag is set is
            ' skipped whatever group becomes active.
            Dim group As NavBarGroup = e.Group

            ' Skip initial load as it is called else where
            If _isInitialLoadVeltalix Then
                _isInitialLoadVeltalix = False
                Exit Sub
            End If

            ' Handle NavViewBatchesMenuItem selection for Veltalix
            If group Is navViewBatchesMenuItem_NavBarGroup Then
                ' Called without forceGroupActivation because the group is already active at this
                ' point.
                SelectVeltalixBatchesGroup()
                Exit Sub
            End If

            ' Handle NavViewTransactionsMenuItem selection for Veltalix
            If group Is navViewPaymentsMenuItem_NavBarGroup_Veltalix Then
                ' True only when SelectVeltalixPaymentGroup forced the switch to show one batch.
                ' Reloading here would replace that filtered list with an unfiltered one.
                If filteredByBatch_Veltalix Then
                    filteredByBatch_Veltalix = False ' Reset the flag
                    Exit Sub ' Exit to prevent double updating
                Else
                    ' No batch id is passed, so this reload shows payments for all batches.
                    SelectVeltalixPaymentGroup()
                End If
            End If

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            totalTime.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod, totalTime.ElapsedMilliseconds, "AP.AP Automation")
        End Try

    End Sub

    ''' <summary>
    ''' Double-click drill-down on the Veltalix master grid. A batch row switches to that batch's
    ''' payments. A payment row expands its Invoices detail and, when that detail holds exactly one
    ''' invoice, opens it.
    ''' </summary>
    Private Sub dataViewMaster_GridView_RowClick(sender As Object, e As RowClickEventArgs) Handles dataViewMaster_GridView.RowClick


        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod, "AP.AP Automation", New Object() {sender, e}, False)
        Dim totalTime As New System.Diagnostics.Stopwatch : totalTime.Start()

        Try


            ' Single clicks fall straight through, so only the Finally logging runs for them.
            If e.Clicks > 1 Then ' double click row

                ' Change the Views DataGrid
                Dim row As Object = DirectCast(sender, GridView).GetRow(e.RowHandle)

                If TypeOf row Is APClasses.VeltalixBatch Then

                    Dim batchId As String = DirectCast(row, APClasses.VeltalixBatch).BatchId.ToString()

                    If batchId IsNot Nothing Then
                        ' Passing True forces the payments group active and marks the load as
                        ' batch-filtered; see SelectVeltalixPaymentGroup.
                        Call SelectVeltalixPaymentGroup(True, CInt(batchId))
                    End If

                ElseIf TypeOf row Is APClasses.VeltalixBatchPayments Then

                    Dim detailRelationName As String = "Invoices" ' Ensure this is the correct relation name

                    ' The master view comes from the grid control's MainView, and the row from its
                    ' focused handle rather than from e.RowHandle.
                    Dim masterView As GridView = CType(dataView_GridControl.MainView, GridView)
                    Dim masterRowHandle As Integer = masterView.FocusedRowHandle
                    Dim relationIndex As Integer = masterView.GetRelationIndex(masterRowHandle, detailRelationName)

                    ' The row stays expanded afterwards, so with zero or several invoices the user
                    ' is left looking at the invoice list instead of a form.
                    masterView.SetMasterRowExpandedEx(masterRowHandle, relationIndex, True)

                    Dim detailView As GridView = CType(masterView.GetDetailView(masterRowHandle, relationIndex), GridView)

                    ' Only a single invoice opens automatically; with none or more than one,
                    ' nothing is chosen for the user.
                    If detailView IsNot Nothing AndAlso detailView.RowCount = 1 Then
                        Dim invoice As APClasses.Invoices = CType(detailView.GetRow(0), APClasses.Invoices)
                        ' The null-conditional yields Nothing when the row object is Nothing, so
                        ' HasValue guards the call below.
                        Dim invoiceId As System.Nullable(Of Integer) = invoice?.InvoiceId
                        If invoiceId.HasValue Then
                            OpenInvoiceDetailForm(invoiceId.Value)
                        End If
                    End If
                End If
            End If

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            totalTime.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod, totalTime.ElapsedMilliseconds, "AP.AP Automation")
        End Try

    End Sub

    ''' <summary>
    ''' Avid version of the double-click drill-down, working on the Avid master grid and calling the
    ''' Avid payment-group method.
    ''' </summary>
    Private Sub dataViewMaster_GridView_Avid_RowClick(sender As Object, e As RowClickEventArgs) Handles dataViewMaster_GridView_Avid.RowClick


        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod, "AP.AP Automation", New Object() {sender, e}, False)
        Dim totalTime As New System.Diagnostics.Stopwatch : totalTime.Start()

        Try


            If e.Clicks > 1 Then ' double click row

                ' Change the Views DataGrid
                Dim row As Object = DirectCast(sender, GridView).GetRow(e.RowHandle)

                If TypeOf row Is APClasses.AvidBatch Then

                    ' As for Veltalix: a double-clicked batch opens the Avid payments group
                    ' filtered to that batch.
                    Dim batchId As String = DirectCast(row, APClasses.AvidBatch).BatchId.ToString()

                    If batchId IsNot Nothing Then
                        ' True makes SelectAvidPaymentGroup treat this as a forced, batch-filtered
                        ' switch, matching the Veltalix call.
                        Call SelectAvidPaymentGroup(True, CInt(batchId))
                    End If

                ElseIf TypeOf row Is APClasses.AvidBatchPayments Then

                    ' Must match the relation name the Avid grid uses for payment invoices, as in
                    ' the Veltalix handler.
                    Dim detailRelationName As String = "Invoices" ' Ensure this is the correct relation name

                    ' Here the master view is the sender, while the Veltalix handler reads it from
                    ' the grid control's MainView.
                    Dim masterView As GridView = DirectCast(sender, GridView)
                    Dim masterRowHandle As Integer = masterView.FocusedRowHandle
                    Dim relationIndex As Integer = masterView.GetRelationIndex(masterRowHandle, detailRelationName)

                    ' The row is expanded before the detail view is requested, as in the Veltalix
                    ' handler.
                    masterView.SetMasterRowExpandedEx(masterRowHandle, relationIndex, True)

                    Dim detailView As GridView = CType(masterView.GetDetailView(masterRowHandle, relationIndex), GridView)

                    ' As for Veltalix, an invoice opens straight away only when the expanded
                    ' detail holds exactly one row.
                    If detailView IsNot Nothing AndAlso detailView.RowCount = 1 Then
                        Dim invoice As APClasses.Invoices = CType(detailView.GetRow(0), APClasses.Invoices)
                        Dim invoiceId As System.Nullable(Of Integer) = invoice?.InvoiceId
                        If invoiceId.HasValue Then
                            OpenInvoiceDetailForm(invoiceId.Value)
                        End If
                    End If
                End If
            End If

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            totalTime.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod, totalTime.ElapsedMilliseconds, "AP.AP Automation")
        End Try

    End Sub

    ''' <summary>
    ''' Re-runs the load for whichever Veltalix group is active so the chosen date range takes
    ''' effect; with any other group active, nothing reloads.
    ''' </summary>
    Private Sub dateFilterButton_Click(sender As Object, e As EventArgs) Handles dateFilter_Button.Click

        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod, "AP.AP Automation", New Object() {sender, e}, False)
        Dim totalTime As New System.Diagnostics.Stopwatch : totalTime.Start()

        Try

            ' Handle NavViewBatchesMenuItem selection for Veltalix
            If navView_NavBarControl.ActiveGroup Is navViewBatchesMenuItem_NavBarGroup Then
                Call LoadBatches()
                ' ActiveGroup holds one group at a time, so once the batches group has matched,
                ' the payments check below cannot match.
                Exit Sub
            End If

            ' Handle NavViewTransactionsMenuItem selection for Veltalix
            If navView_NavBarControl.ActiveGroup Is navViewPaymentsMenuItem_NavBarGroup_Veltalix Then
                ' Nothing is the same value SelectVeltalixPaymentGroup passes by default, so a
                ' batch filter set by a double-click does not survive this reload.
                Call LoadPayments(Nothing)
            End If

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            totalTime.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod, totalTime.ElapsedMilliseconds, "AP.AP Automation")
        End Try

    End Sub

    ''' <summary>
    ''' Avid counterpart of the date-filter reload, reading the active group of the Avid navigation
    ''' bar.
    ''' </summary>
    Private Sub dateFilterButton_Avid_Click(sender As Object, e As EventArgs) Handles dateFilter_Button_Avid.Click

        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod, "AP.AP Automation", New Object() {sender, e}, False)
        Dim totalTime As New System.Diagnostics.Stopwatch : totalTime.Start()

        Try

            ' Handle NavViewBatchesMenuItem selection for Avid
            If navView_NavBarControl_Avid.ActiveGroup Is navViewBatchesMenuItem_NavBarGroup_Avid Then
                ' Reloads the Avid batch list under the current date range; the payments branch
                ' below is skipped.
                Call LoadAvidBatches()
                Exit Sub
            End If

            ' Handle NavViewTransactionsMenuItem selection for Avid
            If navView_NavBarControl_Avid.ActiveGroup Is navViewPaymentsMenuItem_NavBarGroup_Avid Then
                ' As for Veltalix, the Avid payments reload drops any batch filter.
                Call LoadAvidPayments(Nothing)
            End If

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            totalTime.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod, totalTime.ElapsedMilliseconds, "AP.AP Automation")
        End Try

    End Sub

End Class
