' Menu and toolbar handlers for the violation viewer that edit the shared settings object vs and
' then refresh the grid. Most handlers close open menus, collect new values (often from a modal
' dialog built around vs), save vs, and when auto-load is on trigger a reload by clicking
' tsbReload, so the grid is rebuilt from the saved settings. Every handler uses the same wrapper:
' an entry log, a stopwatch, a fault log followed by a rethrow, and an elapsed-time log in
' Finally. Bulk print mode ties together a toolbar toggle, a menu check item, the colPrint grid
' column, the run controls and grid multi-selection.
Imports AlmeVo

Partial Public Class frmDXViolationViewer
    Inherits DevExpress.XtraEditors.XtraUserControl

    ''' <summary>
    ''' Copies the menu check state into vs.IncludeClosedItemsFromBulkPrint. Unlike the filter
    ''' handlers, the reload condition here reads vs.AutoLoad and the bSuppressLoad flag rather than
    ''' the tsbAutoLoad button. The reload is clicked before vs.Save, so it works from the in-memory
    ''' vs that already holds the new value.
    ''' </summary>
    Private Sub AllowClosedItemsToBeBulkPrintedToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles AllowClosedItemsToBeBulkPrintedToolStripMenuItem.ItemClick
        LoggingService.MethodTimeLogger.Enter(Reflection.MethodInfo.GetCurrentMethod, "Toolboxes.Violation Viewer", New Object() {sender, e}, False)
        Dim startTime As Stopwatch = Stopwatch.StartNew
        Try
            BarManager1.CloseMenus()

            vs.IncludeClosedItemsFromBulkPrint = Me.AllowClosedItemsToBeBulkPrintedToolStripMenuItem.Checked
            If vs.AutoLoad And Not bSuppressLoad Then tsbReload.PerformClick()
            vs.Save()
            CheckForClosedStatuses()
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(Reflection.MethodInfo.GetCurrentMethod, ex)
            Throw
        Finally
            startTime.Stop()
            LoggingService.MethodTimeLogger.Log(Reflection.MethodInfo.GetCurrentMethod, startTime.ElapsedMilliseconds, "Toolboxes.Violation Viewer")
        End Try
    End Sub

    ''' <summary>
    ''' Runs whenever the bulk-print toggle's pressed state changes, from a click or from code. It
    ''' enables the run button and the run menu item only while the toggle is down, so bulk printing
    ''' can only be started in bulk mode.
    ''' </summary>
    Private Sub tsbBulkPrint_DownChanged(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tsbBulkPrint.DownChanged
        LoggingService.MethodTimeLogger.Enter(Reflection.MethodInfo.GetCurrentMethod, "Toolboxes.Violation Viewer", New Object() {sender, e}, False)
        Dim startTime As Stopwatch = Stopwatch.StartNew
        Try
            Me.tsbRunBulkPrint.Enabled = Me.tsbBulkPrint.Down
            Me.RunToolStripMenuItem.Enabled = Me.tsbBulkPrint.Down

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(Reflection.MethodInfo.GetCurrentMethod, ex)
            Throw
        Finally
            startTime.Stop()
            LoggingService.MethodTimeLogger.Log(Reflection.MethodInfo.GetCurrentMethod, startTime.ElapsedMilliseconds, "Toolboxes.Violation Viewer")
        End Try
    End Sub

    ''' <summary>
    ''' One handler serves both the menu check item and the toolbar toggle. It first finds out which
    ''' of the two was clicked and copies that item's state onto the other, so both end up in the
    ''' same state.
    ''' </summary>
    Private Sub BulkPrintModeToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles BulkPrintModeToolStripMenuItem.ItemClick, tsbBulkPrint.ItemClick
        LoggingService.MethodTimeLogger.Enter(Reflection.MethodInfo.GetCurrentMethod, "Toolboxes.Violation Viewer", New Object() {sender, e}, False)
        Dim startTime As Stopwatch = Stopwatch.StartNew
        Try
            BarManager1.CloseMenus()

            ' Raised while the mode change rewrites the grid, and lowered again in the Finally
            ' block.
            bIsLoading = True
            ' The code treats sender as the BarManager and reads its PressedLink to identify the
            ' clicked item. The link's runtime type name decides which cast is used. If the link
            ' is of any other type, sBarName stays empty and neither control is synchronised. A
            ' sender that is not a BarManager fails the cast; that exception is logged and
            ' rethrown.
            Dim baseName As String = DirectCast(sender, DevExpress.XtraBars.BarManager).PressedLink.GetType().Name
            Dim sBarName As String = ""
            If baseName = "BarButtonItemLink" Then
                sBarName = DirectCast(DirectCast(sender, DevExpress.XtraBars.BarManager).PressedLink, DevExpress.XtraBars.BarButtonItemLink).Item.Name
            ElseIf baseName = "BarCheckItemLink" Then
                sBarName = DirectCast(DirectCast(sender, DevExpress.XtraBars.BarManager).PressedLink, DevExpress.XtraBars.BarCheckItemLink).Item.Name
            End If
            ' Example: clicking the toolbar toggle sets its Down to True, and the menu item's
            ' Checked is then set to True. Clicking the menu item instead copies its Checked value
            ' onto the toggle's Down.
            If sBarName = "tsbBulkPrint" Then
                Me.BulkPrintModeToolStripMenuItem.Checked = Me.tsbBulkPrint.Down
            ElseIf sBarName = "BulkPrintModeToolStripMenuItem" Then
                Me.tsbBulkPrint.Down = BulkPrintModeToolStripMenuItem.Checked
            End If


            ' The print column is shown only in bulk mode. The loop first checks that a column
            ' with FieldName "colPrint" exists, so a grid without that column is left unchanged.
            ' It stops at the first match.
            If gvMain.Columns.Count > 0 Then
                For Each column As DevExpress.XtraGrid.Columns.GridColumn In gvMain.Columns
                    If column.FieldName = "colPrint" Then
                        Me.gvMain.Columns("colPrint").Visible = Me.BulkPrintModeToolStripMenuItem.Checked
                        Exit For
                    End If
                Next

            End If
            ' The mode is saved to vs before the grid options change. Multi-row selection is
            ' enabled only outside bulk mode.
            vs.BulkPrintMode = BulkPrintModeToolStripMenuItem.Checked
            vs.Save()
            Me.gvMain.OptionsSelection.MultiSelect = Not vs.BulkPrintMode
            If vs.BulkPrintMode Then
                CheckForClosedStatuses()
                ' Presets every data row's colPrint flag. The flag is True only when TemplateName
                ' is non-empty and the Print field is true, after xNullFunctions handles nulls.
                ' Example: a row with an empty TemplateName gets False whatever Print holds. A row
                ' with a template and Print True gets True. Because And does not short-circuit,
                ' both fields are always read. Each grid row is expected to be a DataRowView.
                For iRow As Integer = 0 To gvMain.DataRowCount - 1
                    Dim dr As DataRow = DirectCast(gvMain.GetRow(iRow), DataRowView).Row
                    dr.Item("colPrint") = xNullFunctions.sNull(dr.Item("TemplateName"), 0, True) <> "" And xNullFunctions.bNull(dr.Item("Print"), 0, True)

                Next
            End If

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(Reflection.MethodInfo.GetCurrentMethod, ex)
            Throw
        Finally
            ' Cleared in Finally, so an exception during the mode change cannot leave the flag
            ' set.
            bIsLoading = False
            startTime.Stop()
            LoggingService.MethodTimeLogger.Log(Reflection.MethodInfo.GetCurrentMethod, startTime.ElapsedMilliseconds, "Toolboxes.Violation Viewer")
        End Try

    End Sub

    ''' <summary>
    ''' Opens the date filter dialog, built around the current vs. Its reload hint label is shown
    ''' only when auto-load is off, because the grid will not refresh on its own in that case.
    ''' Settings change only when the dialog returns OK; Cancel leaves vs unsaved and untouched.
    ''' </summary>
    Private Sub DateRangeToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles DateRangeToolStripMenuItem.ItemClick, tsbDateFilter.ItemClick
        LoggingService.MethodTimeLogger.Enter(Reflection.MethodInfo.GetCurrentMethod, "Toolboxes.Violation Viewer", New Object() {sender, e}, False)
        Dim startTime As Stopwatch = Stopwatch.StartNew
        Try
            BarManager1.CloseMenus()

            Dim df As New frmDateFilter(vs)
            df.lblReload.Visible = Not tsbAutoLoad.Down
            If df.ShowDialog = Windows.Forms.DialogResult.OK Then
                vs.DateOption = df.DateOption
                vs.DateFromOption = df.DateFromOption
                vs.DateStart = df.StartDate
                vs.DateEnd = df.EndDate
                vs.Save()
                If tsbAutoLoad.Down Then tsbReload.PerformClick()
            End If
            df.Dispose()
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(Reflection.MethodInfo.GetCurrentMethod, ex)
            Throw
        Finally
            startTime.Stop()
            LoggingService.MethodTimeLogger.Log(Reflection.MethodInfo.GetCurrentMethod, startTime.ElapsedMilliseconds, "Toolboxes.Violation Viewer")
        End Try
    End Sub

    ''' <summary>
    ''' Opens the status filter dialog. On OK it copies the All option and the seven individual
    ''' status check boxes into vs, then saves and reloads as the other filters do.
    ''' </summary>
    Private Sub StatusToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles StatusToolStripMenuItem.ItemClick, tsbStatusFilter.ItemClick
        LoggingService.MethodTimeLogger.Enter(Reflection.MethodInfo.GetCurrentMethod, "Toolboxes.Violation Viewer", New Object() {sender, e}, False)
        Dim startTime As Stopwatch = Stopwatch.StartNew
        Try
            BarManager1.CloseMenus()

            Dim sf As New frmStatusFilter(vs)
            sf.lblReload.Visible = Not tsbAutoLoad.Down
            If sf.ShowDialog = Windows.Forms.DialogResult.OK Then
                vs.StatusAll = sf.rAll.Checked
                vs.StatusAwaitingPrinting = sf.chkPrint.Checked
                vs.StatusBypassed = sf.chkBypassed.Checked
                vs.StatusClosed = sf.chkClosed.Checked
                vs.StatusMonitored = sf.chkMonitoredItems.Checked
                vs.StatusOpen = sf.chkOpen.Checked
                vs.StatusPastDue = sf.chkPastDue.Checked
                vs.StatusServiceRequests = sf.chkServiceRequests.Checked
                vs.Save()
                If tsbAutoLoad.Down Then tsbReload.PerformClick()
            End If
            sf.Dispose()
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(Reflection.MethodInfo.GetCurrentMethod, ex)
            Throw
        Finally
            startTime.Stop()
            LoggingService.MethodTimeLogger.Log(Reflection.MethodInfo.GetCurrentMethod, startTime.ElapsedMilliseconds, "Toolboxes.Violation Viewer")
        End Try
    End Sub

    ''' <summary>
    ''' Opens the miscellaneous filter dialog. Here the reload-hint flag goes in through the
    ''' constructor instead of through a lblReload property. On OK the category, item, inspector and
    ''' vendor IDs are copied into vs.
    ''' </summary>
    Private Sub MiscellaneousToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles MiscellaneousToolStripMenuItem.ItemClick, tsbMiscFilter.ItemClick
        LoggingService.MethodTimeLogger.Enter(Reflection.MethodInfo.GetCurrentMethod, "Toolboxes.Violation Viewer", New Object() {sender, e}, False)
        Dim startTime As Stopwatch = Stopwatch.StartNew
        Try
            BarManager1.CloseMenus()

            Dim mf As New frmMiscFilter(vs, Not tsbAutoLoad.Down, False)
            If mf.ShowDialog = Windows.Forms.DialogResult.OK Then
                vs.CategoryID = mf.CategoryID
                vs.ItemID = mf.ItemID
                vs.InspectorID = mf.InspectorID
                vs.VendorID = mf.VendorID
                vs.Save()
                If tsbAutoLoad.Down Then tsbReload.PerformClick()
            End If
            mf.Dispose()
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(Reflection.MethodInfo.GetCurrentMethod, ex)
            Throw
        Finally
            startTime.Stop()
            LoggingService.MethodTimeLogger.Log(Reflection.MethodInfo.GetCurrentMethod, startTime.ElapsedMilliseconds, "Toolboxes.Violation Viewer")
        End Try
    End Sub

    ''' <summary>
    ''' Restores the default filters without a dialog: the date option becomes Today, all statuses
    ''' are selected, the awaiting-printing and bypassed flags are cleared, the category, item and
    ''' vendor IDs become 0, and the inspector ID becomes -1. Only these fields are reset; the other
    ''' status flags, the date range values and the display columns keep their saved values.
    ''' </summary>
    Private Sub ResetFiltersToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles ResetFiltersToolStripMenuItem.ItemClick
        LoggingService.MethodTimeLogger.Enter(Reflection.MethodInfo.GetCurrentMethod, "Toolboxes.Violation Viewer", New Object() {sender, e}, False)
        Dim startTime As Stopwatch = Stopwatch.StartNew
        Try
            BarManager1.CloseMenus()

            vs.DateOption = Common_Objects.ViewerSettings.DateOptions.Today
            vs.StatusAll = True
            vs.StatusAwaitingPrinting = False
            vs.StatusBypassed = False
            vs.InspectorID = -1
            vs.CategoryID = 0
            vs.ItemID = 0
            vs.VendorID = 0
            vs.Save()
            If tsbAutoLoad.Down Then tsbReload.PerformClick()
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(Reflection.MethodInfo.GetCurrentMethod, ex)
            Throw
        Finally
            startTime.Stop()
            LoggingService.MethodTimeLogger.Log(Reflection.MethodInfo.GetCurrentMethod, startTime.ElapsedMilliseconds, "Toolboxes.Violation Viewer")
        End Try
    End Sub

    ''' <summary>
    ''' Opens the column chooser built around vs. On OK it stores the chosen DisplayColumns and
    ''' saves. A reload happens only when auto-load is on; otherwise the dialog's reload hint tells
    ''' the user to reload.
    ''' </summary>
    Private Sub DisplayColumnsToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles DisplayColumnsToolStripMenuItem.ItemClick
        LoggingService.MethodTimeLogger.Enter(Reflection.MethodInfo.GetCurrentMethod, "Toolboxes.Violation Viewer", New Object() {sender, e}, False)
        Dim startTime As Stopwatch = Stopwatch.StartNew
        Try
            BarManager1.CloseMenus()

            Dim dcf As New frmDisplayColumnsFilter(vs)
            dcf.lblReload.Visible = Not tsbAutoLoad.Down
            If dcf.ShowDialog = Windows.Forms.DialogResult.OK Then
                vs.DisplayColumns = dcf.DisplayColumns
                vs.Save()
                If tsbAutoLoad.Down Then tsbReload.PerformClick()
            End If
            dcf.Dispose()
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(Reflection.MethodInfo.GetCurrentMethod, ex)
            Throw
        Finally
            startTime.Stop()
            LoggingService.MethodTimeLogger.Log(Reflection.MethodInfo.GetCurrentMethod, startTime.ElapsedMilliseconds, "Toolboxes.Violation Viewer")
        End Try
    End Sub


    ''' <summary>
    ''' Serves both the menu item and the toolbar button. The report options from frmReportFilter
    ''' are stored in vs before the export runs.
    ''' </summary>
    Private Sub ExportToExcelToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles ExportToExcelToolStripMenuItem.ItemClick, tsbExportToExcel.ItemClick
        LoggingService.MethodTimeLogger.Enter(Reflection.MethodInfo.GetCurrentMethod, "Toolboxes.Violation Viewer", New Object() {sender, e}, False)
        Dim startTime As Stopwatch = Stopwatch.StartNew
        Try
            BarManager1.CloseMenus()

            ' With zero rows in the grid, the handler shows a warning and exits early. The Finally
            ' block still runs, so the timing log is written on this path too.
            If gvMain.RowCount = 0 Then
                Common_Objects.Globals.MessageBox_THREADSAFE(Me, "There is nothing to print. Try adjusting filters and clicking the 'Reload' button to display data, then try printing again.", "Nothing To Print", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Exit Sub
            End If
            Dim rf As New frmReportFilter(vs)
            If rf.ShowDialog = Windows.Forms.DialogResult.OK Then
                vs.ReportTitle = rf.txtTitle.Text
                vs.ReportShowTitle = rf.chkTitle.Checked
                vs.ReportShowDate = rf.chkShowDate.Checked
                vs.ReportShowFilters = rf.chkShowFilters.Checked
                vs.ReportShowCount = rf.chkShowRecordCount.Checked
                vs.ReportLandscape = rf.chkLandscape.Checked
                vs.Save()
                ' A new BackgroundWorker is created for each export and started before the modal
                ' status form opens. The user interface stays blocked behind fStatus while the
                ' report is generated on the worker thread.
                bwReport = New System.ComponentModel.BackgroundWorker
                bwReport.WorkerSupportsCancellation = True
                bwReport.WorkerReportsProgress = True
                bwReport.RunWorkerAsync()
                fStatus = New Common_Objects.frmStatus("Generating Excel report.", True, True, False)
                fStatus.ShowDialog()
            End If
            rf.Dispose()
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(Reflection.MethodInfo.GetCurrentMethod, ex)
            Throw
        Finally
            startTime.Stop()
            LoggingService.MethodTimeLogger.Log(Reflection.MethodInfo.GetCurrentMethod, startTime.ElapsedMilliseconds, "Toolboxes.Violation Viewer")
        End Try
    End Sub

End Class
