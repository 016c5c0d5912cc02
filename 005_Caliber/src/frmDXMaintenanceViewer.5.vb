' Runs the toolbar and menu commands of a grid-based maintenance problem viewer: opening,
' deleting, bulk-print marking, log printing, auto-load and date filtering. Each command is wired
' to both a toolbar item and a menu item. The two-way handlers find out which one was pressed and
' copy its state to the twin, so the pair stays in step. Settings are written to vs and then
' vs.Save() is called, and some handlers reload the grid through LoadProblems or tsbReload. Every
' handler logs entry, elapsed time and any fault, and rethrows the fault after logging it.
Imports System.ComponentModel
Imports Common_Objects
Imports ReportGenUtility
Imports CaliberData
Imports Reports
Imports System.Linq
Imports DevExpress.XtraBars
Imports DevExpress.XtraGrid.Columns

Partial Public Class frmDXMaintenanceViewer
    Inherits DevExpress.XtraEditors.XtraUserControl

#Region "Private Vars"
#End Region

#Region "Public Vars"
#End Region

#Region "UI Events"

    ''' <summary>
    ''' Opens the selected problem in its own window. More than one selected row gets a warning, and
    ''' no selection does nothing.
    ''' </summary>
    Private Sub tsbEdit_Click(sender As Object, e As EventArgs) Handles tsbEdit.ItemClick, ViewToolStripMenuItem.Click

        ' Each handler in this class uses the same pattern: log entry, start a stopwatch, log a
        ' fault and rethrow it, and log the elapsed time in Finally. Finally also runs on Return
        ' and Exit Sub, so early exits are timed too.
        LoggingService.MethodTimeLogger.Enter(
            System.Reflection.MethodBase.GetCurrentMethod(),
            "Toolboxes.Maintenance Viewer", New Object() {sender, e}, False)
        Dim perfTimer = System.Diagnostics.Stopwatch.StartNew()

        Try
            ' Menus are closed first, so a dropdown does not stay open over the dialog or form
            ' that follows.
            BarManager1.CloseMenus()
            If gvMain.GetSelectedRows.Count > 1 Then
                MsgBox("Please select a single Work Order before opening.", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, AlmeVo.Globals.gBrandName)
            ElseIf gvMain.GetSelectedRows.Count > 0 Then
                ' The cast assumes the grid is bound to data rows. Only the first selected row
                ' handle is used.
                Dim dr As DataRow = CType(gvMain.GetRow(gvMain.GetSelectedRows(0)), DataRowView).Row
                Dim mp As New MaintenanceProblem(dr)
                Dim f As New frmProblem(mp)
                ' Called before Show, so the hierarchy values are handed over while the form is
                ' still hidden.
                GetHierarchyObjects(mp, f.Unit, f.CommonArea, f.Group, f.Client)
                f.Show()
            End If
            Return

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(
                System.Reflection.MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            perfTimer.Stop()
            LoggingService.MethodTimeLogger.Log(
                System.Reflection.MethodBase.GetCurrentMethod(), perfTimer.ElapsedMilliseconds,
                "Toolboxes.Maintenance Viewer")
        End Try
    End Sub
    ''' <summary>
    ''' Toggles vertical grid lines from either the toolbar button or the menu item.
    ''' </summary>
    Private Sub tsbShowGridlines_Click(sender As Object, e As EventArgs) Handles _
        tsbShowGridLines.ItemClick,
        ShowGridLinesToolStripMenuItem.ItemClick
        LoggingService.MethodTimeLogger.Enter(
            System.Reflection.MethodBase.GetCurrentMethod(),
            "Toolboxes.Maintenance Viewer", New Object() {sender, e}, False)
        Dim perfTimer = System.Diagnostics.Stopwatch.StartNew()

        Try
            BarManager1.CloseMenus()
            ' The same handler serves both items, so the pressed link's type name is read first to
            ' find out which item raised the click.
            Dim sType As String = CType(sender, BarManager).PressedLink.GetType.Name
            Dim sTarget As String = ""
            ' Button and check links have different types, so each one is cast on its own branch.
            ' Any other link type leaves sTarget empty, and then nothing is mirrored.
            If sType = "BarButtonItemLink" Then
                sTarget = CType(CType(sender, BarManager).PressedLink, BarButtonItemLink).Item.Name
            ElseIf sType = "BarCheckItemLink" Then
                sTarget = CType(CType(sender, BarManager).PressedLink, BarCheckItemLink).Item.Name
            End If

            ' The clicked item's state is copied onto its twin. Clicking the toolbar button sets
            ' the menu check, and clicking the menu item sets the button's Down state.
            If sTarget = "tsbShowGridLines" Then
                ShowGridLinesToolStripMenuItem.Checked = tsbShowGridLines.Down
            ElseIf sTarget = "ShowGridLinesToolStripMenuItem" Then
                tsbShowGridLines.Down = ShowGridLinesToolStripMenuItem.Checked
            End If

            ' The toolbar button's Down state is the value that gets stored and applied after
            ' mirroring.
            vs.ShowGrid = tsbShowGridLines.Down
            vs.Save()
            If tsbShowGridLines.Down Then
                gvMain.OptionsView.ShowVerticalLines = DevExpress.Utils.DefaultBoolean.True
            Else
                gvMain.OptionsView.ShowVerticalLines = DevExpress.Utils.DefaultBoolean.False
            End If
            Return

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(
                System.Reflection.MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            perfTimer.Stop()
            LoggingService.MethodTimeLogger.Log(
                System.Reflection.MethodBase.GetCurrentMethod(), perfTimer.ElapsedMilliseconds,
                "Toolboxes.Maintenance Viewer")
        End Try

    End Sub

    ''' <summary>
    ''' Builds and shows the maintenance log report for the rows in the grid, after the user picks
    ''' options.
    ''' </summary>
    Private Sub MaintenanceLogToolStripMenuItem_Click(sender As Object, e As EventArgs) _
        Handles MaintenanceLogToolStripMenuItem.ItemClick,
        tsbMaintenanceLog.ItemClick

        LoggingService.MethodTimeLogger.Enter(
            System.Reflection.MethodBase.GetCurrentMethod(),
            "Toolboxes.Maintenance Viewer", New Object() {sender, e}, False)

        Dim perfTimer = System.Diagnostics.Stopwatch.StartNew()

        Dim fVLO As frmViewerLogOptions

        Try
            BarManager1.CloseMenus()
            ' Quits silently when fTV on the admin object is not set.
            If Globals.fMain.uAdmin.fTV Is Nothing Then Exit Sub

            ' An empty view gets a hint to reload instead of an empty report.
            If gvMain.RowCount = 0 Then
                MsgBox("There is nothing to print. Try adjusting filters and clicking the 'Reload' button to display data, then try printing again.", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, "Nothing To Print")
                Exit Sub
            End If

            ' Each ID is copied only when that hierarchy level is currently set. Otherwise the
            ' field keeps whatever value it held before.
            If Not Globals.gCore.CurrentUnit Is Nothing Then UnitID = Globals.gCore.CurrentUnit.UnitID
            If Not Globals.gCore.CurrentGroup Is Nothing Then GroupID = Globals.gCore.CurrentGroup.ID
            If Not Globals.gCore.CurrentClient Is Nothing Then ClientID = Globals.gCore.CurrentClient.ClientID
            If Not Globals.gCore.CurrentDivision Is Nothing Then DivisionID = Globals.gCore.CurrentDivision.DivisionID
            fVLO = New frmViewerLogOptions(AlmeVo.Enums.ReportTypes.RepairLog)
            ' Any result other than Cancel goes ahead, so the option values are read only after a
            ' confirmed dialog.
            If fVLO.ShowDialog <> DialogResult.Cancel Then
                bIncludePics = fVLO.IncludePictures
                bShowLatestActionOnly = fVLO.ShowOnlyLatestAction
                _ShowNonBoardOK = fVLO.ShowNonBoardOK
                ' The worker supports cancellation and progress reporting. It is started before
                ' the status dialog opens.
                bwLog = New System.ComponentModel.BackgroundWorker
                bwLog.WorkerSupportsCancellation = True
                bwLog.WorkerReportsProgress = True
                bwLog.RunWorkerAsync()
                fStatus = New Common_Objects.frmStatus("Preparing Maintenance Log.", True, True, False)
                ' ShowDialog blocks this handler until the status dialog closes. So bLoadCancelled
                ' and mh are checked only after that.
                fStatus.ShowDialog()
                If bLoadCancelled = False Then
                    ' The report is built only when mh is not empty. A cancelled or empty run
                    ' shows nothing.
                    If mh <> "" Then
                        Dim _basicReport = New BasicHTMLReport(
                            New CaliberData.ConnectionParameters(
                                Globals.DT.ConnectionString,
                                Globals.DT.URL,
                                Globals.DT.ConnectionType,
                                SharedObjects.Globals.gUsr), "Maintenance Log", mh)

                        ReportGenUtility.Functions.ShowReportViewer(_basicReport, False)
                    End If
                End If
                ' The flag is reset after every confirmed run, whatever the outcome, so the next
                ' run does not start out marked as cancelled.
                bLoadCancelled = False
            End If
            Return

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(
                System.Reflection.MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            perfTimer.Stop()
            LoggingService.MethodTimeLogger.Log(
                System.Reflection.MethodBase.GetCurrentMethod(), perfTimer.ElapsedMilliseconds,
                "Toolboxes.Maintenance Viewer")
        End Try
    End Sub
    ''' <summary>
    ''' Deletes one maintenance problem after checking the user's role and asking for confirmation.
    ''' </summary>
    Private Sub tsbDelete_Click(sender As Object, e As EventArgs) Handles tsbDelete.ItemClick

        LoggingService.MethodTimeLogger.Enter(
            System.Reflection.MethodBase.GetCurrentMethod(),
            "Toolboxes.Maintenance Viewer", New Object() {sender, e}, False)
        Dim perfTimer = System.Diagnostics.Stopwatch.StartNew()

        Dim s As String = ""

        Try
            ' Without the "Delete Maintenance Problem" role property, the user only gets an
            ' explanation and nothing is changed.
            If SharedObjects.Globals.gUsr.CheckRoleProperty("Delete Maintenance Problem") Then
                If gvMain.GetSelectedRows.Count > 0 Then
                    If MsgBox("Are you sure you want to delete this maintenance problem?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Confirm Delete") = MsgBoxResult.Yes Then
                        ' Only the first selected row is deleted, even when more rows are
                        ' selected.
                        Dim dr As DataRow = CType(gvMain.GetRow(gvMain.GetSelectedRows(0)), DataRowView).Row
                        Dim P As New MaintenanceProblem(dr)
                        P.Delete(s)
                        ' The row is also removed from the view, so the grid matches without a
                        ' reload.
                        gvMain.DeleteRow(gvMain.GetSelectedRows(0))
                    End If
                End If
            Else 'This user doesn't have permissions to delete
                MsgBox("The current user does not have permissions to delete this item.  In order to do so your system administrator must grant your user role the role property for 'Delete Maintenance Problem'.")
            End If
            Return
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(
                System.Reflection.MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            perfTimer.Stop()
            LoggingService.MethodTimeLogger.Log(
                System.Reflection.MethodBase.GetCurrentMethod(), perfTimer.ElapsedMilliseconds,
                "Toolboxes.Maintenance Viewer")
        End Try
    End Sub

    ''' <summary>
    ''' Shared by the toolbar button, the auto-load menu item and the home-level menu item.
    ''' </summary>
    Private Sub AutoLoadToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles _
        AutoLoadToolStripMenuItem1.ItemClick, AutoLoadAtHomeLevelToolStripMenuItem.ItemClick, tsbAutoLoad.ItemClick
        LoggingService.MethodTimeLogger.Enter(
            System.Reflection.MethodBase.GetCurrentMethod(),
            "Toolboxes.Maintenance Viewer", New Object() {sender, e}, False)
        Dim perfTimer = System.Diagnostics.Stopwatch.StartNew()

        Try
            BarManager1.CloseMenus()

            Dim sType As String = CType(sender, BarManager).PressedLink.GetType.Name
            Dim sTarget As String = ""
            If sType = "BarButtonItemLink" Then
                sTarget = CType(CType(sender, BarManager).PressedLink, BarButtonItemLink).Item.Name
            ElseIf sType = "BarCheckItemLink" Then
                sTarget = CType(CType(sender, BarManager).PressedLink, BarCheckItemLink).Item.Name
            End If

            ' The toolbar button and the first menu item mirror each other. The home-level item
            ' has no twin.
            If sTarget = "tsbAutoLoad" Then
                AutoLoadToolStripMenuItem1.Checked = tsbAutoLoad.Down
            ElseIf sTarget = "AutoLoadToolStripMenuItem1" Then
                tsbAutoLoad.Down = AutoLoadToolStripMenuItem1.Checked
            ElseIf sTarget = "AutoLoadAtHomeLevelToolStripMenuItem" Then
            End If

            ' When the main toggle changes, the home-level item follows it. Turning auto-load on
            ' enables and checks the home-level item, and turning it off disables and unchecks it.
            ' That value is then stored in ExcludeHomeFromAutoLoad.
            If sTarget = "tsbAutoLoad" Or sTarget = "AutoLoadToolStripMenuItem1" Then
                vs.AutoLoad = AutoLoadToolStripMenuItem1.Checked
                If vs.AutoLoad = True Then
                    AutoLoadAtHomeLevelToolStripMenuItem.Enabled = True
                    AutoLoadAtHomeLevelToolStripMenuItem.Checked = True
                Else
                    AutoLoadAtHomeLevelToolStripMenuItem.Enabled = False
                    AutoLoadAtHomeLevelToolStripMenuItem.Checked = False
                End If
                vs.ExcludeHomeFromAutoLoad = AutoLoadAtHomeLevelToolStripMenuItem.Checked

            Else
                ' A click on the home-level item stores only its own checked state.
                vs.ExcludeHomeFromAutoLoad = AutoLoadAtHomeLevelToolStripMenuItem.Checked
            End If

            ' Reloads right away when auto-load is on and bSuppressLoad is False. The settings are
            ' saved after the load.
            If vs.AutoLoad = True And bSuppressLoad = False Then
                LoadProblems(False)
            End If

            vs.Save()
            Return
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(
                System.Reflection.MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            perfTimer.Stop()
            LoggingService.MethodTimeLogger.Log(
                System.Reflection.MethodBase.GetCurrentMethod(), perfTimer.ElapsedMilliseconds,
                "Toolboxes.Maintenance Viewer")
        End Try
    End Sub

    ''' <summary>
    ''' Controls whether rows whose status is Closed can stay marked for bulk printing.
    ''' </summary>
    Private Sub AllowClosedItemsToBeBulkPrintedToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles _
        AllowClosedItemsToBeBulkPrintedToolStripMenuItem.ItemClick
        LoggingService.MethodTimeLogger.Enter(
            System.Reflection.MethodBase.GetCurrentMethod(),
            "Toolboxes.Maintenance Viewer", New Object() {sender, e}, False)
        Dim perfTimer = System.Diagnostics.Stopwatch.StartNew()

        Try
            BarManager1.CloseMenus()

            vs.IncludeClosedItemsFromBulkPrint = AllowClosedItemsToBeBulkPrintedToolStripMenuItem.Checked

            ' A reload through the Reload button runs only when auto-load is on and loading is not
            ' suppressed.
            If vs.AutoLoad = True And bSuppressLoad = False Then
                tsbReload.PerformClick()
            End If

            vs.Save()

            If vs.IncludeClosedItemsFromBulkPrint = False Then
                ' Any open cell edit is committed first, so it cannot overwrite the colPrint
                ' values changed below.
                gvMain.CloseEditor()
                gvMain.UpdateCurrentRow()

                ' Walks every row in the view and clears the print mark on rows whose StatusText
                ' is "Closed". Other rows keep their marks.
                For i As Integer = 0 To gvMain.RowCount - 1
                    Dim dRow As DataRow = CType(gvMain.GetRow(i), DataRowView).Row
                    If AlmeVo.xNullFunctions.sNull(dRow("StatusText"), 0, True) = "Closed" Then
                        dRow("colPrint") = False
                    End If
                Next
            End If
            Return
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(
                System.Reflection.MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            perfTimer.Stop()
            LoggingService.MethodTimeLogger.Log(
                System.Reflection.MethodBase.GetCurrentMethod(), perfTimer.ElapsedMilliseconds,
                "Toolboxes.Maintenance Viewer")
        End Try
    End Sub

    ''' <summary>
    ''' The run-bulk-print items are enabled only while the bulk print button is down.
    ''' </summary>
    Private Sub tsbBulkPrint_DownChanged(sender As Object, e As EventArgs) Handles tsbBulkPrint.DownChanged
        LoggingService.MethodTimeLogger.Enter(
            System.Reflection.MethodBase.GetCurrentMethod(),
            "Toolboxes.Maintenance Viewer", New Object() {sender, e}, False)
        Dim perfTimer = System.Diagnostics.Stopwatch.StartNew()

        Try
            ' This event also fires when the menu handler sets tsbBulkPrint.Down, so the run items
            ' follow either control.
            tsbRunBulkPrint.Enabled = tsbBulkPrint.Down
            RunToolStripMenuItem.Enabled = tsbBulkPrint.Down
            Return

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(
                System.Reflection.MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            perfTimer.Stop()
            LoggingService.MethodTimeLogger.Log(
                System.Reflection.MethodBase.GetCurrentMethod(), perfTimer.ElapsedMilliseconds,
                "Toolboxes.Maintenance Viewer")
        End Try
    End Sub
    ''' <summary>
    ''' Switches bulk print mode on or off and refreshes the print marks.
    ''' </summary>
    Private Sub BulkPrintModeToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles BulkPrintModeToolStripMenuItem.ItemClick, tsbBulkPrint.ItemClick
        LoggingService.MethodTimeLogger.Enter(
            System.Reflection.MethodBase.GetCurrentMethod(),
            "Toolboxes.Maintenance Viewer", New Object() {sender, e}, False)
        Dim perfTimer = System.Diagnostics.Stopwatch.StartNew()

        Try
            BarManager1.CloseMenus()
            ' bIsLoading is held True while the colPrint values are rewritten. It is set back to
            ' False on the normal exit.
            bIsLoading = True

            Dim sType As String = CType(sender, BarManager).PressedLink.GetType.Name
            Dim sTarget As String = ""
            If sType = "BarButtonItemLink" Then
                sTarget = CType(CType(sender, BarManager).PressedLink, BarButtonItemLink).Item.Name
            ElseIf sType = "BarCheckItemLink" Then
                sTarget = CType(CType(sender, BarManager).PressedLink, BarCheckItemLink).Item.Name
            End If

            If sTarget = "tsbBulkPrint" Then
                BulkPrintModeToolStripMenuItem.Checked = tsbBulkPrint.Down
            ElseIf sTarget = "BulkPrintModeToolStripMenuItem" Then
                tsbBulkPrint.Down = BulkPrintModeToolStripMenuItem.Checked
            End If

            ' The print column is looked up by field name first, because indexing a column that
            ' does not exist would fail. The column is shown only in bulk print mode.
            If gvMain.Columns.Count > 0 Then
                For Each aColumn As GridColumn In gvMain.Columns
                    If aColumn.FieldName = "colPrint" Then
                        gvMain.Columns("colPrint").Visible = BulkPrintModeToolStripMenuItem.Checked
                        Exit For
                    End If
                Next
            End If

            vs.BulkPrintMode = BulkPrintModeToolStripMenuItem.Checked
            vs.Save()

            ' Multi-select is turned off while bulk print mode is on and back on when it is off.
            gvMain.OptionsSelection.MultiSelect = Not vs.BulkPrintMode

            If vs.BulkPrintMode = True Then
                ' Each visible row's print mark is recomputed from its data. A row with
                ' TemplateName "A" and Print True gets True. An empty TemplateName gives False
                ' whatever Print holds. VB's And evaluates both sides.
                For i As Integer = 0 To gvMain.RowCount - 1
                    Dim dRow As DataRow = CType(gvMain.GetRow(i), DataRowView).Row
                    dRow("colPrint") = AlmeVo.xNullFunctions.sNull(dRow("TemplateName"), 0, True) <> "" And AlmeVo.xNullFunctions.bNull(dRow("Print"), 0, True)
                Next
            End If

            bIsLoading = False
            Return
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(
                System.Reflection.MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            perfTimer.Stop()
            LoggingService.MethodTimeLogger.Log(
                System.Reflection.MethodBase.GetCurrentMethod(), perfTimer.ElapsedMilliseconds,
                "Toolboxes.Maintenance Viewer")
        End Try
    End Sub

    ''' <summary>
    ''' Edits the date filter and reloads when auto-load is on.
    ''' </summary>
    Private Sub DateRangeToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles DateRangeToolStripMenuItem.ItemClick, _
        tsbDateFilter.ItemClick
        LoggingService.MethodTimeLogger.Enter(
            System.Reflection.MethodBase.GetCurrentMethod(),
            "Toolboxes.Maintenance Viewer", New Object() {sender, e}, False)
        Dim perfTimer = System.Diagnostics.Stopwatch.StartNew()

        Dim fDF As frmDateFilter

        Try
            BarManager1.CloseMenus()

            fDF = New frmDateFilter(vs)
            ' The reload hint label is shown only when auto-load is off, because then new dates
            ' take effect only after a manual reload.
            fDF.lblReload.Visible = Not tsbAutoLoad.Down
            ' Any result other than OK leaves the stored date settings unchanged.
            If fDF.ShowDialog = DialogResult.OK Then
                ' All four date values are copied before the save, so they are stored together.
                vs.DateOption = fDF.DateOption
                vs.DateFromOption = fDF.DateFromOption
                vs.DateStart = fDF.StartDate
                vs.DateEnd = fDF.EndDate
                vs.Save()
                ' Reloads right away only when the auto-load toolbar button is down.
                If tsbAutoLoad.Down Then
                    tsbReload.PerformClick()
                End If
            End If
            Return
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(
                System.Reflection.MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            perfTimer.Stop()
            LoggingService.MethodTimeLogger.Log(
                System.Reflection.MethodBase.GetCurrentMethod(), perfTimer.ElapsedMilliseconds,
                "Toolboxes.Maintenance Viewer")
        End Try
    End Sub

#End Region

End Class
