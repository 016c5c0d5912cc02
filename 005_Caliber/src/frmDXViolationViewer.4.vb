' Handles the violation viewer's toolbar and menu commands: adding, editing and deleting
' violations shown in gvMain, reloading, toggling gridlines and auto-load, printing a violation
' log, and clearing print flags on closed rows. Every routine wraps its work the same way:
' MethodTimeLogger.Enter, a stopwatch, Fault plus rethrow on error, and an elapsed-time Log in
' Finally. Add and edit open a non-modal frmViolation and fill its unit, unit account, group and
' client context first. Paired button and menu items are kept in step by reading the name of the
' pressed link from the BarManager. Viewer settings live in vs and are written back with vs.Save.
Imports System.ComponentModel
Imports System.Reflection
Imports DevExpress.XtraGrid.Views.Base
Imports Caliber.Base.Interfaces
Imports ReportGenUtility
Imports CaliberData.DataClasses
Imports Newtonsoft.Json
Imports CaliberData
Imports Caliber.Common_Objects
Imports DevExpress.Utils.Extensions
Imports Caliber.Base.Classes.Features
Imports Caliber.Base.Models.ViewerControls
Imports Caliber.Base.Enums
Imports AlmeVo
Imports Caliber.Base.Classes.Data
Imports Caliber.Base.Classes.Data.Locking
Imports Serilog
Imports System.Text.RegularExpressions
Imports DevExpress.XtraSpellChecker.Native

Partial Public Class frmDXViolationViewer
    Inherits DevExpress.XtraEditors.XtraUserControl

#Region "Declarations"

#End Region

#Region "Code"
    ''' <summary>
    ''' Opens a blank frmViolation unless bReadOnly is set. The hierarchy context depends on which
    ''' admin dashboard is current: on the group dashboard the unit account is looked up from the
    ''' current unit's ID, and on the account dashboard the current unit account is used directly.
    ''' On any other dashboard the form opens with none of these values set.
    ''' </summary>
    Private Sub AddViolation()
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "Toolboxes.Violation Viewer", False)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
            If bReadOnly = True Then
                Common_Objects.Globals.MessageBox_THREADSAFE(Me, "You do not have sufficient permissions to add a violation.", AlmeVo.Globals.gBrandName, MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
            End If
            Dim v As frmViolation
            v = New frmViolation

            ' Is compares object references, so this branch runs only when the current dashboard
            ' is that exact control instance.
            If Globals.gCore.CurrentDashboard Is Globals.fMain.uAdmin.uGroup Then
                '02/28/13 - Pass UnitAccount object to frmViolation.
                Dim sStatus As String
                sStatus = ""
                Dim u As Common_Objects.UnitAccount = Nothing
                ' A False return carries its reason in sStatus, and the method stops before any
                ' form is shown.
                If GetUnitAccountFromUnitID(Globals.gCore.CurrentUnit.UnitID, u, sStatus) = False Then
                    Common_Objects.Globals.MessageBox_THREADSAFE(Me, "Unable to get Unit Account for the following reason:  " & sStatus, "Unit Account Failure", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    Exit Sub
                End If
                ' GetUnitAccountFromUnitID can return True and still leave u as Nothing. The form
                ' then opens without unit, account, group or client.
                If u Is Nothing = False Then
                    v.Unit = Globals.gCore.CurrentUnit
                    v.UnitAccountID = u.ID
                    ' The group is resolved from the unit's own GroupID, not from CurrentGroup.
                    ' The client also comes from CurrentClientFull, unlike the account branch
                    ' below, which uses CurrentGroup and CurrentClient.
                    v.Group = Globals.gCore.GetObjectFromID(DataCore.Core.MainObjectTypes.Group, Globals.gCore.CurrentUnit.GroupID)
                    v.Client = Globals.gCore.CurrentClientFull
                End If
            ElseIf Globals.gCore.CurrentDashboard Is Globals.fMain.uAdmin.uAcct Then
                v.Unit = Globals.gCore.CurrentUnit                  'SEP 28, 2012, 'Brought This in to properly add an Unit detail to the current Unit account.
                v.UnitAccountID = Globals.gCore.CurrentUnitAccount.ID    '02/28/13: added.
                v.Group = Globals.gCore.CurrentGroup: v.Client = Globals.gCore.CurrentClient
            End If
            ' Show is non-modal, so this returns at once and the grid is not refreshed here.
            v.Show()
        Catch ex As Exception
            ' Fault records the exception before Throw rethrows it unchanged. The Finally still
            ' logs the elapsed time, including after the early Exit Sub paths.
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "Toolboxes.Violation Viewer")
        End Try
    End Sub

    ''' <summary>
    ''' Opens the one selected grid row in frmViolation. With several rows selected it warns and
    ''' stops; with none selected it does nothing.
    ''' </summary>
    Private Sub EditViolation()
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "Toolboxes.Violation Viewer", False)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
            ' Closes any open bar menus, such as the popup behind ViewToolStripMenuItem, before a
            ' message box or form appears.
            Me.BarManager1.CloseMenus()
            If gvMain.GetSelectedRows.Count > 1 Then
                Common_Objects.Globals.MessageBox_THREADSAFE(Me, "Please select a single Violation before opening.", AlmeVo.Globals.gBrandName, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Exit Sub
            End If
            If gvMain.GetSelectedRows.Count > 0 Then
                Dim rw As DataRow
                ' GetSelectedRows returns row handles. GetRow gives back the DataRowView bound to
                ' that handle, and .Row reaches the underlying DataRow used to build the
                ' Violation.
                rw = CType(gvMain.GetRow(gvMain.GetSelectedRows(0)), DataRowView).Row
                Dim v As New Common_Objects.Violation(rw)
                Dim fVr As New frmViolation(v)
                ' The form's Unit, UnitAccountID, Group and Client properties are passed as
                ' arguments. VB copies values back into properties only when the matching
                ' parameters are ByRef.
                GetHierarchyObjects(v, fVr.Unit, fVr.UnitAccountID, fVr.Group, fVr.Client)
                fVr.Show()
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "Toolboxes.Violation Viewer")
        End Try
    End Sub

    ''' <summary>
    ''' Deletes a violation only when the current user's role has the "Delete Violation" property.
    ''' After a Yes confirmation, only the first selected row is deleted, even when several are
    ''' selected.
    ''' </summary>
    Private Sub DeleteViolation()
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "Toolboxes.Violation Viewer", False)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
            Dim sErr As String
            sErr = ""
            If SharedObjects.Globals.gUsr.CheckRoleProperty("Delete Violation") = True Then
                If gvMain.GetSelectedRows.Count > 0 Then
                    If Common_Objects.Globals.MessageBox_THREADSAFE(Me, "Are you sure you want to delete this violation?", "Confirm Delete", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
                        Dim rw As DataRow
                        rw = CType(gvMain.GetRow(gvMain.GetSelectedRows(0)), DataRowView).Row
                        Dim v As New Common_Objects.Violation(rw)
                        ' On failure Delete reports its reason in sErr. The method then exits and
                        ' the row stays in the grid.
                        If Not v.Delete(sErr) Then
                            Common_Objects.Globals.MessageBox_THREADSAFE(Me, "Unable to delete the violation for the following reason:  " & sErr, "Delete Failed", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                            Exit Sub
                        End If
                        '08/18/23 - we delete the row so that autoload=off does not give the impression that the row was not deleted.  it was deleted and we want to show that
                        Me.gvMain.DeleteRow(gvMain.GetSelectedRows(0))
                    End If
                End If
            Else
                ' Shown whenever the role property is missing, whether or not any row is selected.
                Common_Objects.Globals.MessageBox_THREADSAFE(Me, "The current user does not have permissions to delete this item. In order to do so, your system administrator must grant your user role the role property for 'Delete Violation'.", "Permission Denied", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "Toolboxes.Violation Viewer")
        End Try
    End Sub

    ''' <summary>
    ''' Thin handler that logs sender and e, then hands off to AddViolation.
    ''' </summary>
    Private Sub tsbNew_Click(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles tsbNew.ItemClick
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "Toolboxes.Violation Viewer", New Object() {sender, e}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
            AddViolation()
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "Toolboxes.Violation Viewer")
        End Try
    End Sub

    ''' <summary>
    ''' Reloads by calling LoadViolations(True). The auto-load handler below passes False.
    ''' </summary>
    Private Sub tsbReload_Click(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles tsbReload.ItemClick
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "Toolboxes.Violation Viewer", New Object() {sender, e}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
            LoadViolations(True)
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "Toolboxes.Violation Viewer")
        End Try
    End Sub

    ''' <summary>
    ''' The toolbar Edit button and the View menu item below both lead to EditViolation.
    ''' </summary>
    Private Sub tsbEdit_Click(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles tsbEdit.ItemClick
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "Toolboxes.Violation Viewer", New Object() {sender, e}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
            EditViolation()
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "Toolboxes.Violation Viewer")
        End Try
    End Sub

    ''' <summary>
    ''' Uses a standard Click with EventArgs rather than ItemClick, but ends in the same edit path
    ''' as tsbEdit.
    ''' </summary>
    Private Sub ViewToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ViewToolStripMenuItem.Click
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "Toolboxes.Violation Viewer", New Object() {sender, e}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
            EditViolation()
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "Toolboxes.Violation Viewer")
        End Try
    End Sub

    ''' <summary>
    ''' Serves both the gridlines button and its menu twin. The sender is cast to the BarManager,
    ''' and PressedLink tells the two items apart.
    ''' </summary>
    Private Sub tsbShowGridlines_Click(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles ShowGridLinesToolStripMenuItem.ItemClick, tsbShowGridLines.ItemClick
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "Toolboxes.Violation Viewer", New Object() {sender, e}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
            Me.BarManager1.CloseMenus()

            'get the link type that was clicked. buttons do not return a checked state, they return a down state instead.
            'grab the control name from the sender object.  menu links return the item and checkboxes return the state.
            'associated button and menu names must match.  I am using tsb[_] par the toolstrip and Tsmi[_] for the menuitems
            Dim sender_type = CType(sender, DevExpress.XtraBars.BarManager).PressedLink().GetType.Name
            ' sName stays empty when the pressed link is neither a BarButtonItemLink nor a
            ' BarCheckItemLink. Neither sibling is then synced, but the setting below is still
            ' saved from the button's Down state.
            Dim sName As String = ""
            If sender_type = "BarButtonItemLink" Then
                sName = CType(CType(sender, DevExpress.XtraBars.BarManager).PressedLink(), DevExpress.XtraBars.BarButtonItemLink).Item.Name
            ElseIf sender_type = "BarCheckItemLink" Then
                sName = CType(CType(sender, DevExpress.XtraBars.BarManager).PressedLink(), DevExpress.XtraBars.BarCheckItemLink).Item.Name
            End If
            If sName = "tsbShowGridLines" Then
                'side effect of click happens after so don't so cleanup after because the state may not change before here executes
                'button was clicked - update its sibling menu option to match.
                Me.ShowGridLinesToolStripMenuItem.Checked = Me.tsbShowGridLines.Down
            ElseIf sName = "ShowGridLinesToolStripMenuItem" Then
                'menuitem was clicked - update its sibling button to match.
                Me.tsbShowGridLines.Down = Me.ShowGridLinesToolStripMenuItem.Checked
            End If

            ' After syncing, the button's Down state is the single value saved to vs and applied
            ' to the grid.
            vs.ShowGrid = Me.tsbShowGridLines.Down
            vs.Save()

            ' Only vertical lines are switched; horizontal line settings are left as they are.
            If Me.tsbShowGridLines.Down = True Then
                Me.gvMain.OptionsView.ShowVerticalLines = DevExpress.Utils.DefaultBoolean.[True]
            Else
                Me.gvMain.OptionsView.ShowVerticalLines = DevExpress.Utils.DefaultBoolean.[False]
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "Toolboxes.Violation Viewer")
        End Try
    End Sub

    ''' <summary>
    ''' Prints the violation log from either the menu item or the toolbar button. Nothing happens
    ''' when fMain.uAdmin.fTV is Nothing, and an empty grid shows a warning instead.
    ''' </summary>
    Private Sub ViolationLogToolStripMenuItem_Click(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles ViolationLogToolStripMenuItem.ItemClick, tsbViolationLog.ItemClick
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "Toolboxes.Violation Viewer", New Object() {sender, e}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
            Me.BarManager1.CloseMenus()
            If fMain.uAdmin.fTV IsNot Nothing Then
                If Me.gvMain.RowCount = 0 Then
                    Common_Objects.Globals.MessageBox_THREADSAFE(Me, "There is nothing to print. Try adjusting filters and clicking the 'Reload' button to display data, then try printing again.", "Nothing To Print", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    Exit Sub
                End If
                ' Each ID field is overwritten only when the matching current object exists.
                ' Otherwise a value left by an earlier call stays in place.
                If gCore.CurrentUnit Is Nothing = False Then : UnitID = gCore.CurrentUnit.UnitID : End If
                If gCore.CurrentGroup Is Nothing = False Then : GroupID = gCore.CurrentGroup.ID : End If
                If gCore.CurrentClient Is Nothing = False Then : ClientID = gCore.CurrentClient.ClientID : End If
                If gCore.CurrentDivision Is Nothing = False Then : DivisionID = gCore.CurrentDivision.DivisionID : End If

                ' Collects the report options for the CSViolation report type in a modal dialog.
                Dim fViolationLogOptions As New frmViewerLogOptions(AlmeVo.Enums.ReportTypes.CSViolation)
                Dim dr As DialogResult = fViolationLogOptions.ShowDialog()
                ' Only Cancel aborts. Every other dialog result goes on to build the log.
                Select Case dr
                    Case DialogResult.Cancel
                        Exit Sub
                    Case Else
                        bShowRequiredAction = fViolationLogOptions.ShowRequiredAction
                        bIncludePics = fViolationLogOptions.IncludePictures
                        bShowLatestActionOnly = fViolationLogOptions.ShowOnlyLatestAction
                        ' These options depend on each other. For example,
                        ' ShowOnlyLatestAction=False with ShowLastStatusChangeOrLetter=True gives
                        ' bShowLastStatusChangeOrLetter=False. That in turn forces
                        ' bShowLastActionPerson to False whatever the dialog returned.
                        bShowLastStatusChangeOrLetter = fViolationLogOptions.ShowLastStatusChangeOrLetter And bShowLatestActionOnly
                        bShowLastActionPerson = fViolationLogOptions.ShowLastActionPerson And bShowLastStatusChangeOrLetter
                        _ShowNonBoardOK = fViolationLogOptions.ShowNonBoardOK

                        'call log report, generate html string
                        bwLog = New System.ComponentModel.BackgroundWorker()
                        ' The new worker allows cancellation and progress reports, and
                        ' RunWorkerAsync starts it before the status dialog opens.
                        bwLog.WorkerSupportsCancellation = True
                        bwLog.WorkerReportsProgress = True
                        bwLog.RunWorkerAsync()

                        ' ShowDialog blocks this method until fStatus closes, so the checks below
                        ' run only after that.
                        fStatus = New Common_Objects.frmStatus("Preparing Violation Log.", True, True, False)
                        fStatus.ShowDialog()

                        ' The report opens only when the run was not cancelled and mh holds
                        ' non-empty HTML. Otherwise the method ends silently.
                        If bLoadCancelled = False Then
                            If mh <> "" Then
                                ' Builds connection parameters from DT and the current user, then
                                ' wraps mh in a BasicHTMLReport titled "Violation Log".
                                Dim p As New CaliberData.ConnectionParameters(DT.ConnectionString, DT.URL, DT.ConnectionType, SharedObjects.Globals.gUsr)
                                Dim r As New Reports.BasicHTMLReport(p, "Violation Log", mh)
                                ReportGenUtility.Functions.ShowReportViewer(r, False)
                            End If
                        End If
                        ' Resets the flag so the next log run does not start out cancelled.
                        bLoadCancelled = False
                End Select
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "Toolboxes.Violation Viewer")
        End Try
    End Sub

    ''' <summary>
    ''' Thin handler that logs sender and e, then hands off to DeleteViolation.
    ''' </summary>
    Private Sub tsbDelete_Click(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles tsbDelete.ItemClick
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "Toolboxes.Violation Viewer", New Object() {sender, e}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
            DeleteViolation()
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "Toolboxes.Violation Viewer")
        End Try
    End Sub

    ''' <summary>
    ''' Serves the auto-load button, its menu twin and the separate home-level menu item. Only the
    ''' first two are synced with each other.
    ''' </summary>
    Private Sub AutoLoadToolStripMenuItem_Click(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles AutoLoadToolStripMenuItem1.ItemClick, AutoLoadAtHomeLevelToolStripMenuItem.ItemClick, tsbAutoLoad.ItemClick
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "Toolboxes.Violation Viewer", New Object() {sender, e}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
            Me.BarManager1.CloseMenus()
            'get the link type that was clicked.
            'grab the control name from the sender object.  menu links return the item and checkboxes return the state.
            'associated button and menu names must match.  I am using tsb[_] par the toolstrip and Tsmi[_] for the menuitems
            Dim sender_type = CType(sender, DevExpress.XtraBars.BarManager).PressedLink().GetType.Name
            ' A click on AutoLoadAtHomeLevelToolStripMenuItem leaves sName as that item's name. It
            ' skips both sync branches and lands in the Else below, which updates only
            ' ExcludeHomeFromAutoLoad.
            Dim sName As String = ""
            If sender_type = "BarButtonItemLink" Then
                sName = CType(CType(sender, DevExpress.XtraBars.BarManager).PressedLink(), DevExpress.XtraBars.BarButtonItemLink).Item.Name
            ElseIf sender_type = "BarCheckItemLink" Then
                sName = CType(CType(sender, DevExpress.XtraBars.BarManager).PressedLink(), DevExpress.XtraBars.BarCheckItemLink).Item.Name
            End If
            If sName = "tsbAutoLoad" Then
                'button was clicked - update its sibling menu option to match.
                Me.AutoLoadToolStripMenuItem1.Checked = Me.tsbAutoLoad.Down
            ElseIf sName = "AutoLoadToolStripMenuItem1" Then
                'menuitem was clicked - update its sibling button to match.
                Me.tsbAutoLoad.Down = Me.AutoLoadToolStripMenuItem1.Checked
            End If

            'side effect of clicking the toolbarbutton happens after so don't do this stuff because AutoLoadAtHomeLevelToolStripMenuItem does not yet exist :(  We'll make it do it, below...
            If sName = "tsbAutoLoad" Or sName = "AutoLoadToolStripMenuItem1" Then
                ' The menu item's Checked value, already synced with the button above, becomes the
                ' saved AutoLoad setting.
                vs.AutoLoad = Me.AutoLoadToolStripMenuItem1.Checked
                'its possible that AutoLoadAtHomeLevelToolStripMenuItem is not yet initialized
                If vs.AutoLoad Then
                    Me.AutoLoadAtHomeLevelToolStripMenuItem.Enabled = True
                    Me.AutoLoadAtHomeLevelToolStripMenuItem.Checked = True   'This was missing in preveious versions. So AutoLoadAtHomeLevel stays checked when Autoload is enabled.
                Else
                    Me.AutoLoadAtHomeLevelToolStripMenuItem.Enabled = False
                    Me.AutoLoadAtHomeLevelToolStripMenuItem.Checked = False   'This was missing in preveious versions
                End If
                vs.ExcludeHomeFromAutoLoad = Me.AutoLoadAtHomeLevelToolStripMenuItem.Checked
            Else
                vs.ExcludeHomeFromAutoLoad = Me.AutoLoadAtHomeLevelToolStripMenuItem.Checked
            End If

            ' The grid loads right away whenever auto-load ends up on and bSuppressLoad is False.
            ' This includes clicks on the home-level item.
            If vs.AutoLoad = True And bSuppressLoad = False Then
                LoadViolations(False)
            End If
            ' Save runs after the load, so an exception from LoadViolations skips it and the
            ' changed settings are not written.
            vs.Save()
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "Toolboxes.Violation Viewer")
        End Try
    End Sub

    ''' <summary>
    ''' Clears the print flags on every row whose StatusText is "Closed", but only when
    ''' vs.IncludeClosedItemsFromBulkPrint is False. When that setting is True, nothing changes.
    ''' </summary>
    Private Sub CheckForClosedStatuses()
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "Toolboxes.Violation Viewer", False)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
            If vs.IncludeClosedItemsFromBulkPrint = False Then
                ' Posts any open cell editor and the current row into the data first. Otherwise a
                ' pending edit could be written back over the values set in the loop.
                Me.gvMain.CloseEditor()
                Me.gvMain.UpdateCurrentRow()
                ' Walks the grid's row handles from 0 to RowCount - 1 and changes each bound
                ' DataRow directly.
                For x As Integer = 0 To Me.gvMain.RowCount - 1
                    Dim dr As DataRow = CType(gvMain.GetRow(x), DataRowView).Row
                    If xNullFunctions.sNull(dr.Item("StatusText"), 0, True) = "Closed" Then
                        ' Both the colPrint and Print columns are cleared so they stay in
                        ' agreement.
                        dr.Item("colPrint") = False
                        dr.Item("Print") = False
                    End If
                Next
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "Toolboxes.Violation Viewer")
        End Try
    End Sub
#End Region
End Class
