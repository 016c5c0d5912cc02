' Handles the maintenance viewer's filter, column, reset and Excel export commands, all built
' around the shared settings object vs. Each dialog handler opens a modal form seeded from vs,
' copies the user's choices back into vs only on OK, and persists them with vs.Save. When the
' auto-load toggle tsbAutoLoad is down, the handler then clicks tsbReload so the grid refreshes at
' once. Otherwise the new settings wait for a manual reload. Every handler uses the same pattern:
' it logs entry and elapsed time, and it logs any fault before rethrowing it. The export handler
' also starts a fresh background worker and shows a modal status form while the report is
' generated.
Imports System.ComponentModel
Imports System.Reflection
Imports Caliber.Data.Core
Imports Common_Objects
Imports DevExpress.Data.Helpers
Imports DevExpress.Utils
Imports AlmeVo.xNullFunctions

Partial Public Class frmDXMaintenanceViewer
    Inherits DevExpress.XtraEditors.XtraUserControl

    Private Sub StatusToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles StatusToolStripMenuItem.ItemClick, tsbStatusFilter.ItemClick
        ' The MethodInfo passed to the logger is looked up by name and parameter types through
        ' reflection. If the handler is renamed or its signature changes, the string and type
        ' array must change with it, or GetMethod returns Nothing.
        LoggingService.MethodTimeLogger.Enter(GetType(frmDXMaintenanceViewer).GetMethod("StatusToolStripMenuItem_Click", BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {GetType(Object), GetType(System.EventArgs)}, Nothing), "Toolboxes.Maintenance Viewer", New Object() {sender, e}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
            ' Any open bar menu is closed first, so the dropdown that raised the click does not
            ' stay open behind the modal dialog.
            BarManager1.CloseMenus()
            ' The Using block disposes the dialog on exit, so all of its control values must be
            ' read inside the block, as they are below.
            Using f As New frmStatusFilter(vs)
            ' The reload hint is shown only when auto-load is off, because with auto-load on this
            ' handler reloads the grid itself after OK.
            f.lblReload.Visible = Not tsbAutoLoad.Down

            If f.ShowDialog() = DialogResult.OK Then
                ' Every status flag is copied together, including StatusAll, so vs mirrors the
                ' dialog exactly rather than merging with earlier choices.
                vs.StatusAll = f.rAll.Checked
                vs.StatusAwaitingPrinting = f.chkPrint.Checked
                vs.StatusBypassed = f.chkBypassed.Checked
                vs.StatusClosed = f.chkClosed.Checked
                vs.StatusMonitored = f.chkMonitoredItems.Checked
                vs.StatusOpen = f.chkOpen.Checked
                vs.StatusPastDue = f.chkPastDue.Checked
                vs.StatusServiceRequests = f.chkServiceRequests.Checked
                ' Settings are saved even when auto-load is off, so the choices persist until the
                ' user reloads manually.
                vs.Save()
                If tsbAutoLoad.Down Then tsbReload.PerformClick()
            End If
            End Using
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(GetType(frmDXMaintenanceViewer).GetMethod("StatusToolStripMenuItem_Click", BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {GetType(Object), GetType(System.EventArgs)}, Nothing), ex)
            ' A bare Throw rethrows the same exception with its stack trace after the fault has
            ' been logged.
            Throw
        Finally
            ' Finally runs after OK, after Cancel and after a fault, so a timing entry is logged
            ' in every case.
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(GetType(frmDXMaintenanceViewer).GetMethod("StatusToolStripMenuItem_Click", BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {GetType(Object), GetType(System.EventArgs)}, Nothing), sw.ElapsedMilliseconds, "Toolboxes.Maintenance Viewer")
        End Try
    End Sub

    Private Sub MiscellaneousToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MiscellaneousToolStripMenuItem.ItemClick, tsbMiscFilter.ItemClick
        LoggingService.MethodTimeLogger.Enter(GetType(frmDXMaintenanceViewer).GetMethod("MiscellaneousToolStripMenuItem_Click", BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {GetType(Object), GetType(System.EventArgs)}, Nothing), "Toolboxes.Maintenance Viewer", New Object() {sender, e}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Dim where As String

        Try
            ' The dialog gets vs, plus a flag that is True when auto-load is off, matching the
            ' reload hint used by the other filters.
            Dim f As New frmMiscFilter(vs, Not tsbAutoLoad.Down, True)

            'Reload the vendor dropdown
            where = ""
            ' Client takes priority over division when scoping the vendor list. For example,
            ' ClientID 0 with DivisionID 7 gives " AND d.DivisionID = " & iNull(7, 1, True). Any
            ' nonzero ClientID gives the c.ClientID clause whatever the division is. Both zero
            ' leaves where empty, so vendors are not limited.
            If ClientID = 0 Then
                If DivisionID = 0 Then
                    where = "" 'set to all
                Else
                    'division selected
                    where = " AND d.DivisionID = " & iNull(DivisionID, 1, True)
                End If
            Else
                'client selected
                where = " AND c.ClientID = " & iNull(ClientID, 1, True)
            End If

            ' The fragment starts with " AND " and refers to the aliases d and c, so it is a
            ' condition fragment rather than a full clause. The saved vs.VendorID is passed along
            ' with it.
            f.LoadVendors(where, vs.VendorID)


            If f.ShowDialog() = DialogResult.OK Then

                ' Only category, item, inspector, invoiced, assigned-to and vendor come from this
                ' dialog. Status and date settings are left as they were.
                vs.CategoryID = f.CategoryID
                vs.ItemID = f.ItemID

                vs.InspectorID = f.InspectorID

                vs.Invoiced = f.InvoicedValue
                vs.AssignedTo = f.AssignedToValue
                vs.VendorID = f.VendorID
                vs.Save()
                If tsbAutoLoad.Down Then tsbReload.PerformClick()
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(GetType(frmDXMaintenanceViewer).GetMethod("MiscellaneousToolStripMenuItem_Click", BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {GetType(Object), GetType(System.EventArgs)}, Nothing), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(GetType(frmDXMaintenanceViewer).GetMethod("MiscellaneousToolStripMenuItem_Click", BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {GetType(Object), GetType(System.EventArgs)}, Nothing), sw.ElapsedMilliseconds, "Toolboxes.Maintenance Viewer")
        End Try
    End Sub

    Private Sub ResetFiltersToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ResetFiltersToolStripMenuItem.ItemClick
        LoggingService.MethodTimeLogger.Enter(GetType(frmDXMaintenanceViewer).GetMethod("ResetFiltersToolStripMenuItem_Click", BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {GetType(Object), GetType(System.EventArgs)}, Nothing), "Toolboxes.Maintenance Viewer", New Object() {sender, e}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
            BarManager1.CloseMenus()

            ' The reset values differ by field: InspectorID and VendorID go to -1, while
            ' CategoryID, ItemID and AssignedTo go to 0. Keep each field's own value.
            ' StatusClosed, StatusOpen, StatusPastDue, StatusMonitored, StatusServiceRequests,
            ' Invoiced, DisplayColumns and the report settings are not touched here.
            vs.DateOption = ViewerSettings.DateOptions.AllDates
            vs.StatusAll = True
            vs.StatusAwaitingPrinting = False
            vs.StatusBypassed = False
            vs.InspectorID = -1
            vs.CategoryID = 0
            vs.ItemID = 0
            vs.VendorID = -1
            vs.AssignedTo = 0
            ' The reset is saved at once, so it persists even when auto-load is off and no reload
            ' follows.
            vs.Save()
            If tsbAutoLoad.Down Then tsbReload.PerformClick()
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(GetType(frmDXMaintenanceViewer).GetMethod("ResetFiltersToolStripMenuItem_Click", BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {GetType(Object), GetType(System.EventArgs)}, Nothing), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(GetType(frmDXMaintenanceViewer).GetMethod("ResetFiltersToolStripMenuItem_Click", BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {GetType(Object), GetType(System.EventArgs)}, Nothing), sw.ElapsedMilliseconds, "Toolboxes.Maintenance Viewer")
        End Try
    End Sub

    Private Sub DisplayColumnsToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DisplayColumnsToolStripMenuItem.ItemClick
        LoggingService.MethodTimeLogger.Enter(GetType(frmDXMaintenanceViewer).GetMethod("DisplayColumnsToolStripMenuItem_Click", BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {GetType(Object), GetType(System.EventArgs)}, Nothing), "Toolboxes.Maintenance Viewer", New Object() {sender, e}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
            BarManager1.CloseMenus()
            Dim f As New frmDisplayColumnsFilter(vs)
            f.lblReload.Visible = Not tsbAutoLoad.Down

            If f.ShowDialog() = DialogResult.OK Then
                ' The whole column selection from the dialog replaces the previous one.
                vs.DisplayColumns = f.DisplayColumns
                vs.Save()
                If tsbAutoLoad.Down Then tsbReload.PerformClick()
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(GetType(frmDXMaintenanceViewer).GetMethod("DisplayColumnsToolStripMenuItem_Click", BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {GetType(Object), GetType(System.EventArgs)}, Nothing), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(GetType(frmDXMaintenanceViewer).GetMethod("DisplayColumnsToolStripMenuItem_Click", BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {GetType(Object), GetType(System.EventArgs)}, Nothing), sw.ElapsedMilliseconds, "Toolboxes.Maintenance Viewer")
        End Try
    End Sub


    Private Sub ExportToExcelToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExportToExcelToolStripMenuItem.ItemClick, tsbExportToExcel.ItemClick
        LoggingService.MethodTimeLogger.Enter(GetType(frmDXMaintenanceViewer).GetMethod("ExportToExcelToolStripMenuItem_Click", BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {GetType(Object), GetType(System.EventArgs)}, Nothing), "Toolboxes.Maintenance Viewer", New Object() {sender, e}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
            BarManager1.CloseMenus()
            ' An empty grid stops the export before any dialog opens. Because Exit Sub sits inside
            ' Try, the Finally block still logs the elapsed time.
            If gvMain.RowCount = 0 Then
                MsgBox("There is nothing to print. Try adjusting filters and clicking the 'Reload' button to display data, then try printing again.", MsgBoxStyle.Exclamation, "Nothing To Print")
                Exit Sub
            End If

            Using f As New frmReportFilter(vs)

            If f.ShowDialog() = DialogResult.OK Then

                'save the report settings
                vs.ReportTitle = f.txtTitle.Text
                ' The report options are saved before the worker starts, so they persist even if
                ' generation fails or is cancelled.
                vs.ReportShowTitle = f.chkTitle.Checked
                vs.ReportShowDate = f.chkShowDate.Checked
                vs.ReportShowFilters = f.chkShowFilters.Checked
                vs.ReportShowCount = f.chkShowRecordCount.Checked
                vs.ReportLandscape = f.chkLandscape.Checked
                vs.Save()

                ' Any earlier worker is disposed and a new one is created for each export, with
                ' cancellation and progress reporting turned on.
                If bwReport IsNot Nothing Then bwReport.Dispose()
                bwReport = New BackgroundWorker
                bwReport.WorkerSupportsCancellation = True
                bwReport.WorkerReportsProgress = True

                ' The worker starts before the status form is shown. ShowDialog then blocks this
                ' handler until the status form is closed, so the Using block and the timing log
                ' finish only after that.
                bwReport.RunWorkerAsync()

                ' Any earlier status form is disposed before a new one is created for this run.
                If fStatus IsNot Nothing Then fStatus.Dispose()
                fStatus = New frmStatus("Generating Excel report.", True, True, False)
                fStatus.ShowDialog()

            End If
            End Using
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(GetType(frmDXMaintenanceViewer).GetMethod("ExportToExcelToolStripMenuItem_Click", BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {GetType(Object), GetType(System.EventArgs)}, Nothing), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(GetType(frmDXMaintenanceViewer).GetMethod("ExportToExcelToolStripMenuItem_Click", BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {GetType(Object), GetType(System.EventArgs)}, Nothing), sw.ElapsedMilliseconds, "Toolboxes.Maintenance Viewer")
        End Try
    End Sub

End Class
