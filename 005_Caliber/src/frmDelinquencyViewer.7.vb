' Holds the event handlers of the delinquency viewer control. They format the complex grid's
' detail rows, enable the Edit and Delete buttons from the current selection, run the Excel export
' and apply the filter dialogs. The export and filter dialogs write their results into the shared
' settings object vs and call vs.Save(). After that, a reload runs through bbiReload, or a report
' runs on the background worker bwReport with the modal status form fStatus. Every handler has the
' same wrapper: MethodTimeLogger.Enter, a Stopwatch, Fault plus rethrow on error, and an
' elapsed-time Log in Finally.
Option Strict Off
Imports Common_Objects.ViewerSettings
Imports DevExpress.XtraBars
Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraGrid.Views.Grid
Imports System.ComponentModel
Imports System.Reflection
Imports Newtonsoft

Partial Public Class frmDelinquencyViewer
    Inherits DevExpress.XtraEditors.XtraUserControl

#Region " Variables "

    ' Define a local instance of the settings class.

#End Region

#Region " Events "

    ''' <summary>
    ''' Runs each time a master row opens. It formats that row's first detail view (relation index
    ''' 0) column by column, matched on the exact field name. Date columns get the short date
    ''' pattern "d". Amount columns get "c2", so 1234.5 shows as currency with two decimals, such as
    ''' $1,234.50 under an en-US culture. Key and sort columns are hidden.
    ''' </summary>
    Private Sub gvComplex_MasterRowExpanded(sender As Object, e As CustomMasterRowEventArgs) Handles gvComplex.MasterRowExpanded
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod, "Toolboxes.Delinquency Viewer", New Object() {sender, e}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew
        Try
            ' GetDetailView can return Nothing, which the If below guards. A detail view that is
            ' not a GridView makes CType throw, and the outer Catch logs that and rethrows it.
            Dim detailView As GridView = CType(gvComplex.GetDetailView(e.RowHandle, 0), GridView)
            If detailView IsNot Nothing Then
                For Each column As GridColumn In detailView.Columns
                    If column.FieldName = "Delinquency Date" Then
                        column.DisplayFormat.FormatType = DevExpress.Utils.FormatType.DateTime
                        column.DisplayFormat.FormatString = "d"
                    ElseIf column.FieldName = "Last Payment Date" Then
                        column.DisplayFormat.FormatType = DevExpress.Utils.FormatType.DateTime
                        column.DisplayFormat.FormatString = "d"
                    ElseIf column.FieldName = "Next Action Date" Then
                        column.DisplayFormat.FormatType = DevExpress.Utils.FormatType.DateTime
                        column.DisplayFormat.FormatString = "d"
                    ElseIf column.FieldName = "DelinquencyID" Then
                        ' Turning off ShowInCustomizationForm as well as Visible keeps the user
                        ' from showing the column again through the column chooser. The same pair
                        ' is repeated for every key and sort column below.
                        column.Visible = False
                        column.OptionsColumn.ShowInCustomizationForm = False
                    ElseIf column.FieldName = "ClientID" Then
                        column.Visible = False
                        column.OptionsColumn.ShowInCustomizationForm = False
                    ElseIf column.FieldName = "GroupID" Then
                        column.Visible = False
                        column.OptionsColumn.ShowInCustomizationForm = False
                    ElseIf column.FieldName = "UnitID" Then
                        column.Visible = False
                        column.OptionsColumn.ShowInCustomizationForm = False
                    ElseIf column.FieldName = "UnitAccountID" Then
                        column.Visible = False
                        column.OptionsColumn.ShowInCustomizationForm = False
                    ElseIf column.FieldName = "ProcessID" Then
                        column.Visible = False
                        column.OptionsColumn.ShowInCustomizationForm = False
                    ElseIf column.FieldName = "IsDeleted" Then
                        column.Visible = False
                        column.OptionsColumn.ShowInCustomizationForm = False
                    ElseIf column.FieldName = "VendorID" Then
                        column.Visible = False
                        column.OptionsColumn.ShowInCustomizationForm = False
                    ElseIf column.FieldName = "tacctid" Then
                        column.Visible = False
                        column.OptionsColumn.ShowInCustomizationForm = False
                    ElseIf column.FieldName = "StageID" Then
                        column.Visible = False
                        column.OptionsColumn.ShowInCustomizationForm = False
                    ElseIf column.FieldName = "ManualReasonID" Then
                        column.Visible = False
                        column.OptionsColumn.ShowInCustomizationForm = False
                    ElseIf column.FieldName = "LotNumberSort" Then
                        column.Visible = False
                        column.OptionsColumn.ShowInCustomizationForm = False
                    ElseIf column.FieldName = "AddressSort" Then
                        column.Visible = False
                        column.OptionsColumn.ShowInCustomizationForm = False
                    ElseIf column.FieldName = "UnitNumberSort" Then
                        column.Visible = False
                        column.OptionsColumn.ShowInCustomizationForm = False
                    ElseIf column.FieldName = "Last Payment Amount" Then
                        column.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Numeric
                        column.DisplayFormat.FormatString = "c2"
                    ElseIf column.FieldName = "Current Balance" Then
                        column.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Numeric
                        column.DisplayFormat.FormatString = "c2"
                    ElseIf column.FieldName = "" Then

                    End If
                Next
            End If
        Catch ex As Exception
            ' Throw without an argument rethrows the same exception with its original stack trace,
            ' after the fault has been logged.
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            ' Finally runs on success, on an early Exit Sub or Return, and on an exception, so the
            ' elapsed time is logged in every case.
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod, sw.ElapsedMilliseconds, "Toolboxes.Delinquency Viewer")

        End Try
    End Sub

    ''' <summary>
    ''' Fires before a master row closes. It only looks up the row's detail view and changes nothing
    ''' in e, so the collapse goes ahead as normal.
    ''' </summary>
    Private Sub gvComplex_MasterRowCollapsing(sender As Object, e As MasterRowCanExpandEventArgs) Handles gvComplex.MasterRowCollapsing
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod, "Toolboxes.Delinquency Viewer", New Object() {sender, e}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew
        Try
            Dim detailView As GridView = CType(gvComplex.GetDetailView(e.RowHandle, 0), GridView)

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod, sw.ElapsedMilliseconds, "Toolboxes.Delinquency Viewer")

        End Try
    End Sub


    ''' <summary>
    ''' Sets nothing on e, so the grid makes its own choice about whether the row may expand. The
    ''' handler exists only to log and time the event.
    ''' </summary>
    Private Sub gvComplex_MasterRowExpanding(sender As Object, e As MasterRowCanExpandEventArgs) Handles gvComplex.MasterRowExpanding
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod, "Toolboxes.Delinquency Viewer", New Object() {sender, e}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew
        Try
            ' A Return inside Try still runs the Finally block, so the timing entry is written.
            Return

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod, sw.ElapsedMilliseconds, "Toolboxes.Delinquency Viewer")

        End Try
    End Sub

    ''' <summary>
    ''' e.ChildList is left as it is, so the grid takes the detail rows from its own data source
    ''' relation.
    ''' </summary>
    Private Sub gvComplex_MasterRowGetChildList(sender As Object, e As MasterRowGetChildListEventArgs) Handles gvComplex.MasterRowGetChildList
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod, "Toolboxes.Delinquency Viewer", New Object() {sender, e}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew
        Try
            Return

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod, sw.ElapsedMilliseconds, "Toolboxes.Delinquency Viewer")
        End Try
    End Sub

    ''' <summary>
    ''' Shared by the RowCellClick events of both grids. It picks the view from whichever grid is
    ''' visible, not from sender. The inner Try has an empty Catch, so an error here leaves the
    ''' buttons as they were and never reaches the fault logger.
    ''' </summary>
    Private Sub dgSimple_CellClick(sender As Object, e As RowCellClickEventArgs) Handles gvSimple.RowCellClick, gvComplex.RowCellClick
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod, "Toolboxes.Delinquency Viewer", New Object() {sender, e}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew
        Try
            Dim gv As GridView
            Dim dg As GridControl

            Try
                If dgSimple.Visible = True Then gv = gvSimple Else gv = gvComplex
                If dgSimple.Visible = True Then dg = dgSimple Else dg = dgComplex

                ' GetSelectedRows returns the selected row handles. For example, three selected
                ' rows give Count 3 and enable both buttons, while no selection disables both.
                bbiEdit.Enabled = (gv.GetSelectedRows.Count > 0)
                bbiDelete.Enabled = (gv.GetSelectedRows.Count > 0)

            Catch ex As Exception

            End Try
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod, sw.ElapsedMilliseconds, "Toolboxes.Delinquency Viewer")
        End Try
    End Sub

    ''' <summary>
    ''' Serves both export buttons. It refuses to run when the visible grid has no rows. If neither
    ''' grid is visible, no row check is made and the report dialog opens anyway.
    ''' </summary>
    Private Sub ExportToExcelToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles bbiExportToExcelTSB.ItemClick, bbiExportToExcel.ItemClick
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod, "Toolboxes.Delinquency Viewer", New Object() {sender, e}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew
        Try
            If dgSimple.Visible = True Then
                If gvSimple.RowCount = 0 Then
                    MsgBox("There is nothing to print. Try adjusting filters and clicking the 'Reload' button to display data, then try printing again.", MsgBoxStyle.Exclamation, "Nothing To Print")
                    Exit Sub
                End If
            ElseIf dgComplex.Visible = True Then
                If dgComplex.MainView.RowCount = 0 Then
                    MsgBox("There is nothing to print. Try adjusting filters and clicking the 'Reload' button to display data, then try printing again.", MsgBoxStyle.Exclamation, "Nothing To Print")
                    Exit Sub
                End If
            End If

            ' The report dialog gets vs, so it can show the current settings. The values are
            ' copied back and saved only when the user confirms with OK. Cancel ends the handler
            ' with no changes.
            Dim f As New frmReportFilter(vs)
            If f.ShowDialog = DialogResult.OK Then
                vs.ReportTitle = f.txtTitle.Text
                vs.ReportShowTitle = f.chkTitle.Checked
                vs.ReportShowDate = f.chkShowDate.Checked
                vs.ReportShowFilters = f.chkShowFilters.Checked
                vs.ReportShowCount = f.chkShowRecordCount.Checked
                vs.ReportLandscape = f.chkLandscape.Checked
                vs.Save()

                ' A new worker is created for every export. It has cancellation and progress
                ' reporting turned on.
                bwReport = New ComponentModel.BackgroundWorker
                bwReport.WorkerSupportsCancellation = True
                bwReport.WorkerReportsProgress = True
                ' The worker is started before the status form is shown. ShowDialog then blocks
                ' this handler until the form closes while the work runs alongside it, so swapping
                ' these two steps would leave the status form waiting with no work started.
                bwReport.RunWorkerAsync()

                fStatus = New Common_Objects.frmStatus("Generating Excel report.", True, True, False)
                fStatus.ShowDialog()
            End If

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod, sw.ElapsedMilliseconds, "Toolboxes.Delinquency Viewer")
        End Try
    End Sub

    ''' <summary>
    ''' Saves the chosen display columns and then always reloads, so the grid is rebuilt with the
    ''' new column set.
    ''' </summary>
    Private Sub DisplayColumnsToolStripMenuItem_Click(sender As Object, e As EventArgs)
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod, "Toolboxes.Delinquency Viewer", New Object() {sender, e}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew
        Try
            Dim f As New frmDisplayColumnsFilter(vs)
            If f.ShowDialog = DialogResult.OK Then
                vs.DisplayColumns = f.DisplayColumns
                vs.Save()
                bbiReload.PerformClick()
            End If

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod, sw.ElapsedMilliseconds, "Toolboxes.Delinquency Viewer")
        End Try
    End Sub

    Private Sub MiscellaneousToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles bbiMiscFilter.ItemClick, bbiMiscellaneousToolStripMenuItem.ItemClick
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod, "Toolboxes.Delinquency Viewer", New Object() {sender, e}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew
        Try
            Dim f As New frmDelinquencyFilter(vs)
            ' The filter dialog is told to show its reload notice only when auto-load is off,
            ' because in that case the new filter has no effect until the user reloads.
            f.ReloadLableVisible = Not bbiAutoLoadTSB.Down
            If f.ShowDialog = DialogResult.OK Then
                ' The five filter values are copied into vs one by one and saved together. The
                ' saved settings then match what the next reload will use.
                vs.DelinqProcessID = f.DelinquencyProcessID
                vs.DelinqStages = f.Stages
                vs.StatusOpen = f.LoadOpen
                vs.StatusClosed = f.LoadClosed
                vs.VendorID = f.VendorID
                vs.Save()
                ' Only an auto-load toggle that is pressed down triggers an immediate reload.
                ' Otherwise the new filter waits for the user's next reload.
                If bbiAutoLoadTSB.Down Then
                    bbiReload.PerformClick()
                End If
            End If

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod, sw.ElapsedMilliseconds, "Toolboxes.Delinquency Viewer")
        End Try
    End Sub

    ''' <summary>
    ''' Sets the filter fields back to fixed values. Note that InspectorID becomes -1 while
    ''' CategoryID, ItemID, VendorID and DelinqProcessID become 0. Unlike the miscellaneous filter,
    ''' it saves and reloads whether or not auto-load is on.
    ''' </summary>
    Private Sub ResetFiltersToolStripMenuItem_Click(sender As Object, e As ItemClickEventArgs) Handles bbiResetFilters.ItemClick
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod, "Toolboxes.Delinquency Viewer", New Object() {sender, e}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew
        Try
            vs.DateOption = DateOptions.None
            vs.StatusAll = True
            vs.StatusAwaitingPrinting = False
            vs.StatusBypassed = False

            vs.InspectorID = -1
            vs.CategoryID = 0
            vs.ItemID = 0

            vs.VendorID = 0
            vs.DelinqProcessID = 0

            ' The stage list is cleared in place rather than replaced, so it must already exist. A
            ' Nothing list would throw here, and the exception would be logged and rethrown before
            ' anything is saved.
            vs.DelinqStages.Clear()
            ' After a reset the status filter shows open items only, not closed ones.
            vs.StatusOpen = True
            vs.StatusClosed = False

            vs.Save()

            bbiReload.PerformClick()

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod, sw.ElapsedMilliseconds, "Toolboxes.Delinquency Viewer")
        End Try
    End Sub
#End Region

#Region " Background Worker Code "

#End Region

End Class
