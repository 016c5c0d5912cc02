' Event handlers for the unit list toolbox's context menu and toolbar. They open dialogs for
' maintenance issues, violations and architectural requests, print the grid, reconfigure the list,
' switch between compliance and maintenance modes, and open an address lookup in a browser. The
' handlers share state through gCore: they read CurrentUnit, CurrentGroup and CurrentClient, and
' the view and mode handlers also write CurrentUnit or CurrentCommonArea and raise
' UnitDoubleClicked, UnitSelected or ToggleModeChanged so the owning dashboard can react. The
' context menu Opening handler sets which items are enabled, and it does this from the current
' unit and the user's roles before any of the unit-dependent click handlers can run. Each handler
' wraps its body in the same timing pattern: it logs entry, times with a Stopwatch, logs and
' rethrows any fault, and logs the elapsed milliseconds in Finally.
Imports CaliberData
Imports CaliberData.Extensions
Imports CaliberPrinting.Extensions
Imports ControlsLib
Imports Common_Objects
Imports CommonObjects.Events
Imports DataCore.Core
Imports DevExpress.XtraEditors
Imports DevExpress.XtraBars
Imports DevExpress.XtraSpellChecker.Forms
Imports Hydra.Features
Imports AlmeVo
Imports AlmeVo.xObjectExtensions
Imports ReportGenUtility
Imports Serilog
Imports SharedObjects
Partial Public Class frmUnitList
    Inherits Common_Objects.ToolboxBase

    Private Sub NewMaintenanceIssueToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles NewMaintenanceIssueToolStripMenuItem.Click
        ' Entry is logged before the stopwatch starts, and the Finally block logs elapsed time
        ' even when the body returns early or throws, so every call produces a timing entry under
        ' the "Dashboard Toolboxes.Unit List" category.
        LoggingService.MethodTimeLogger.Enter(TryCast(TryCast(System.Reflection.MethodInfo.GetCurrentMethod(), System.Reflection.MethodBase), System.Reflection.MethodBase), "Dashboard Toolboxes.Unit List", {sender, e}, False)
        Dim sw = Stopwatch.StartNew()
        Try
            ' The problem form gets the unit, group and client from gCore, and CommonArea and
            ' AdhocPoint are cleared explicitly, so the issue is tied to the unit rather than to a
            ' common area or an ad hoc point; ShowDialog blocks until the form closes.
            Dim newP As New frmProblem With {.Unit = gCore.CurrentUnit, .CommonArea = Nothing, .AdhocPoint = Nothing, .Group = gCore.CurrentGroup, .Client = gCore.CurrentClient}
            newP.ShowDialog()
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(TryCast(TryCast(System.Reflection.MethodInfo.GetCurrentMethod(), System.Reflection.MethodBase), System.Reflection.MethodBase), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(TryCast(TryCast(System.Reflection.MethodInfo.GetCurrentMethod(), System.Reflection.MethodBase), System.Reflection.MethodBase), sw.ElapsedMilliseconds, "Dashboard Toolboxes.Unit List")
        End Try
    End Sub

    Private Sub CloseMenuToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles CloseMenuToolStripMenuItem.Click
        LoggingService.MethodTimeLogger.Enter(TryCast(TryCast(System.Reflection.MethodInfo.GetCurrentMethod(), System.Reflection.MethodBase), System.Reflection.MethodBase), "Dashboard Toolboxes.Unit List", {sender, e}, False)
        Dim sw = Stopwatch.StartNew()
        ' The Try body is empty, so this handler only produces the entry and timing log records.
        Try
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(TryCast(TryCast(System.Reflection.MethodInfo.GetCurrentMethod(), System.Reflection.MethodBase), System.Reflection.MethodBase), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(TryCast(TryCast(System.Reflection.MethodInfo.GetCurrentMethod(), System.Reflection.MethodBase), System.Reflection.MethodBase), sw.ElapsedMilliseconds, "Dashboard Toolboxes.Unit List")
        End Try
    End Sub

    Private Sub ContextMenuStrip1_Opening(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles ContextMenuStrip1.Opening
        LoggingService.MethodTimeLogger.Enter(TryCast(TryCast(System.Reflection.MethodInfo.GetCurrentMethod(), System.Reflection.MethodBase), System.Reflection.MethodBase), "Dashboard Toolboxes.Unit List", {sender, e}, False)
        Dim sw = Stopwatch.StartNew()
        Try

            ' Every unit- and role-dependent item is first disabled or hidden, so a value left
            ' from an earlier opening never carries over when the current unit or the roles have
            ' changed since.
            NewViolationToolStripMenuItem.Enabled = False
            OpenViolationToolStripMenuItem.Enabled = False

            NewMaintenanceIssueToolStripMenuItem.Enabled = False
            mniArcRequest.Enabled = False

            ' The caption is reset on every opening, so any change another path makes to it lasts
            ' only until the menu next opens.
            NewMaintenanceIssueToolStripMenuItem.Text = "New Maintenance Issue"

            RentalSeparator.Visible = False
            NewRentalApplicantToolStripMenuItem.Visible = False
            ' VB And does not short-circuit, so both flags are evaluated, and the rental items
            ' appear only when both are true.
            If mRentalOwner And gMgmtCO.UseRental Then
                RentalSeparator.Visible = True
                NewRentalApplicantToolStripMenuItem.Visible = True
            End If

            ' Violation, architectural and maintenance items stay disabled with no current unit,
            ' which is what lets the click handlers below dereference gCore.CurrentUnit directly.
            If gCore.CurrentUnit IsNot Nothing Then
                If gUsr.CheckRoleProperty("Manage Violations") Then NewViolationToolStripMenuItem.Enabled = True
                mniArcRequest.Enabled = gUsr.CheckRoleProperty("Manage Architectural Items")
                ' When the client does not track unit maintenance, the maintenance item keeps the
                ' False set above, whatever roles the user holds.
                If gCore.CurrentClientFull.TrackUnitMaintenance Then NewMaintenanceIssueToolStripMenuItem.Enabled = gUsr.CheckRoleProperty("Manage Maintenance Problems")

                ' Opening a violation is enabled only when the unit's ViolationBitmask shares at
                ' least one bit with the mask 11, and this does not depend on the violation role.
                OpenViolationToolStripMenuItem.Enabled = (gCore.CurrentUnit.ViolationBitmask And 11) > 0
            End If

            ' Or does not short-circuit, so both role checks run; either role alone shows the
            ' drive order item and its separator.
            If gUsr.CheckRoleProperty("Manage Unit List", False) Or gUsr.CheckRoleProperty("Manage Unit Drive Order") Then
                tsiDriveOrder.Visible = True
                ToolStripSeparator4.Visible = True
            Else
                tsiDriveOrder.Visible = False
                ToolStripSeparator4.Visible = False
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(TryCast(TryCast(System.Reflection.MethodInfo.GetCurrentMethod(), System.Reflection.MethodBase), System.Reflection.MethodBase), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(TryCast(TryCast(System.Reflection.MethodInfo.GetCurrentMethod(), System.Reflection.MethodBase), System.Reflection.MethodBase), sw.ElapsedMilliseconds, "Dashboard Toolboxes.Unit List")
        End Try
    End Sub

    Private Sub bbiView_Click(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles bbiView.ItemClick
        LoggingService.MethodTimeLogger.Enter(TryCast(TryCast(System.Reflection.MethodInfo.GetCurrentMethod(), System.Reflection.MethodBase), System.Reflection.MethodBase), "Dashboard Toolboxes.Unit List", {sender, e}, False)
        Dim sw = Stopwatch.StartNew()
        Try
            ' Both counts are checked with a non-short-circuit And; when there is no selection or
            ' the grid is empty, nothing changes and no event is raised.
            If dgMain.SelectedRows.Count > 0 And dgMain.AllRows.Count > 0 Then
                ' The grid row's Tag holds the Unit object, and it becomes the global current unit
                ' before UnitDoubleClicked fires, so handlers of that event see the new unit.
                gCore.CurrentUnit = CType(dgMain.SelectedRows(0).Tag, Unit)
                RaiseEvent UnitDoubleClicked()
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(TryCast(TryCast(System.Reflection.MethodInfo.GetCurrentMethod(), System.Reflection.MethodBase), System.Reflection.MethodBase), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(TryCast(TryCast(System.Reflection.MethodInfo.GetCurrentMethod(), System.Reflection.MethodBase), System.Reflection.MethodBase), sw.ElapsedMilliseconds, "Dashboard Toolboxes.Unit List")
        End Try
    End Sub
    Private Sub bbiConfigure_Click(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles bbiConfigure.ItemClick
        LoggingService.MethodTimeLogger.Enter(TryCast(TryCast(System.Reflection.MethodInfo.GetCurrentMethod(), System.Reflection.MethodBase), System.Reflection.MethodBase), "Dashboard Toolboxes.Unit List", {sender, e}, False)
        Dim sw = Stopwatch.StartNew()
        Try
            ' The configurator is scoped to the current group's ID and needs a current group; if
            ' there is none, the ID access throws, and the fault is logged and rethrown.
            Dim f As New frmUnitListConfigurator(gCore.CurrentGroup.ID)
            If f.ShowDialog = DialogResult.OK Then
                ' The list is rebuilt only when the dialog returns OK, and a cancel leaves the
                ' grid as it is.
                LoadForm()
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(TryCast(TryCast(System.Reflection.MethodInfo.GetCurrentMethod(), System.Reflection.MethodBase), System.Reflection.MethodBase), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(TryCast(TryCast(System.Reflection.MethodInfo.GetCurrentMethod(), System.Reflection.MethodBase), System.Reflection.MethodBase), sw.ElapsedMilliseconds, "Dashboard Toolboxes.Unit List")
        End Try
    End Sub
    Private Sub bbiPrint_Click(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles bbiPrint.ItemClick
        LoggingService.MethodTimeLogger.Enter(TryCast(TryCast(System.Reflection.MethodInfo.GetCurrentMethod(), System.Reflection.MethodBase), System.Reflection.MethodBase), "Dashboard Toolboxes.Unit List", {sender, e}, False)
        Dim sw = Stopwatch.StartNew()
        Try
            ' This inner Try catches any failure while building or running the report and shows it
            ' as a message box, so such errors never reach the outer Fault log and are not
            ' rethrown.
            Try

                Dim gID As Integer
                ' gID keeps the Integer default of 0 when there is no current group, and the title
                ' then ends in an empty group name, as in "Unit List - ".
                If gCore.CurrentGroup IsNot Nothing Then gID = gCore.CurrentGroup.ClientID

                ' The report is built straight from dgMain, so it prints the grid as currently
                ' shown, and the connection parameters are rebuilt from DT and gUsr on each click.
                Dim Report As New Reports.DataGridReport(New CaliberData.ConnectionParameters(DT.ConnectionString, DT.URL, DT.ConnectionType, gUsr), dgMain, "Unit List - " & If(gCore.CurrentGroup IsNot Nothing, gCore.CurrentGroup.Name, ""), "", 3, gID)
                Dim Mesg As String = ""

                ' RunReport fills Mesg when it fails, and that text becomes the warning; the
                ' viewer opens non-modally only on success.
                If Not Report.RunReport(Mesg) Then
                    MsgBox(Mesg, vbOKOnly + vbExclamation, gBrandName)
                Else
                    ReportGenUtility.Functions.ShowReportViewer(TryCast(Report, CommonClasses.ReportBase), False)
                End If
            Catch ex As Exception
                MsgBox(ex.Message, vbOKOnly + vbExclamation, gBrandName)
            End Try
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(TryCast(TryCast(System.Reflection.MethodInfo.GetCurrentMethod(), System.Reflection.MethodBase), System.Reflection.MethodBase), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(TryCast(TryCast(System.Reflection.MethodInfo.GetCurrentMethod(), System.Reflection.MethodBase), System.Reflection.MethodBase), sw.ElapsedMilliseconds, "Dashboard Toolboxes.Unit List")
        End Try
    End Sub

    Private Sub bbiMode_Click(sender As Object, e As ItemClickEventArgs) Handles bbiMode.ItemClick
        LoggingService.MethodTimeLogger.Enter(TryCast(TryCast(System.Reflection.MethodInfo.GetCurrentMethod(), System.Reflection.MethodBase), System.Reflection.MethodBase), "Dashboard Toolboxes.Unit List", {sender, e}, False)
        Dim sw = Stopwatch.StartNew()
        Try
            ' The button toggles between the two modes, and after each switch its glyph and
            ' caption describe the mode it will switch to next.
            If mMode = AlmeVo.Enums.PlatMapModes.ComplianceMode Then

                ' The Account Dashboard cannot enter maintenance mode for a client that does not
                ' track unit maintenance. The Return still runs the Finally block, so the timing
                ' is logged and the mode, icon and event stay unchanged.
                If TypeOf gCore.CurrentDashboard Is ucAcct And Not gCore.CurrentClient.TrackUnitMaintenance Then
                    MsgBox("You cannot switch to 'Maintenance Mode' from the Account Dashboard if this client is not set up to track unit maintenance issues.", vbOKOnly + vbExclamation, "Invalid Action")
                    Return
                End If

                mMode = AlmeVo.Enums.PlatMapModes.MaintenanceMode

                ' In maintenance mode without maintenance tracking, the selected unit is cleared
                ' and UnitSelected tells listeners about the cleared selection. And does not
                ' short-circuit, so CurrentClient is dereferenced even when there is no current
                ' unit.
                If gCore.CurrentUnit IsNot Nothing And Not gCore.CurrentClient.TrackUnitMaintenance Then
                    gCore.CurrentUnit = Nothing
                    RaiseEvent UnitSelected()
                End If

                ' ImageList2 index 1 is shown while in maintenance mode and index 0 while in
                ' compliance mode.
                bbiMode.Glyph = ImageList2.Images(1)
                bbiMode.Caption = "Switch to Compliance Mode"
            Else
                ' Leaving maintenance mode clears the current common area, so no common-area
                ' selection survives into compliance mode.
                gCore.CurrentCommonArea = Nothing
                mMode = AlmeVo.Enums.PlatMapModes.ComplianceMode
                bbiMode.Glyph = ImageList2.Images(0)
                bbiMode.Caption = "Switch to Maintenance Mode"
            End If

            ' The list is repainted for the new mode before ToggleModeChanged is raised, so
            ' listeners receive the mode that is now in effect.
            RepaintUnitList()
            RaiseEvent ToggleModeChanged(mMode)
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(TryCast(TryCast(System.Reflection.MethodInfo.GetCurrentMethod(), System.Reflection.MethodBase), System.Reflection.MethodBase), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(TryCast(TryCast(System.Reflection.MethodInfo.GetCurrentMethod(), System.Reflection.MethodBase), System.Reflection.MethodBase), sw.ElapsedMilliseconds, "Dashboard Toolboxes.Unit List")
        End Try
    End Sub


    Private Sub mniArcRequest_Click(sender As Object, e As EventArgs) Handles mniArcRequest.Click
        LoggingService.MethodTimeLogger.Enter(TryCast(TryCast(System.Reflection.MethodInfo.GetCurrentMethod(), System.Reflection.MethodBase), System.Reflection.MethodBase), "Dashboard Toolboxes.Unit List", {sender, e}, False)
        Dim sw = Stopwatch.StartNew()
        Try
            Dim AP As New ArchitecturalProcessing(DT.ConnectionString, DT.URL, DT.ConnectionType)

            ' gCore.CurrentUnit is dereferenced without a check; the menu Opening handler enables
            ' this item only when a current unit exists.
            Dim UnitAcct As UnitAccount = GetUnitAccountFromUnitID(gCore.CurrentUnit.UnitID)
            ' When no owner account is found for the unit, an error box is shown and the handler
            ' returns without creating anything.
            If UnitAcct Is Nothing Then MessageBox.Show("Problem loading the Owner Account for selected Unit.", gBrandName, MessageBoxButtons.OK, MessageBoxIcon.Error) : Return

            ' The unit account's ID is passed in two argument positions, with the account number,
            ' current group and unit, Now as the date, and fixed empty, False and zero values for
            ' the rest.
            AP.AddNewArchitectural(gCore.CurrentClient.ClientID, UnitAcct.ID, UnitAcct.AccountNumber, gCore.CurrentGroup, gCore.CurrentUnit, UnitAcct.ID, "", False, Now, 0, 0)
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(TryCast(TryCast(System.Reflection.MethodInfo.GetCurrentMethod(), System.Reflection.MethodBase), System.Reflection.MethodBase), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(TryCast(TryCast(System.Reflection.MethodInfo.GetCurrentMethod(), System.Reflection.MethodBase), System.Reflection.MethodBase), sw.ElapsedMilliseconds, "Dashboard Toolboxes.Unit List")
        End Try
    End Sub

    ''' <summary>
    ''' One handler serves both the open-violation and view-history menu items, so both follow the
    ''' same zero, one or many rule below.
    ''' </summary>
    Private Sub OpenViolationToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles OpenViolationToolStripMenuItem.Click,
        ViewViolationHistoryToolStripMenuItem.Click
        LoggingService.MethodTimeLogger.Enter(TryCast(TryCast(System.Reflection.MethodInfo.GetCurrentMethod(), System.Reflection.MethodBase), System.Reflection.MethodBase), "Dashboard Toolboxes.Unit List", {sender, e}, False)
        Dim sw = Stopwatch.StartNew()
        Try
            Dim DS As New DataSet
            Dim ErrString As String = ""
            Dim transCount As Integer = 0
            Dim SQL As String = ""

            If gCore.CurrentUnit IsNot Nothing Then
                ' DoEvents lets pending UI messages, such as the menu closing, be processed before
                ' the stored procedure call blocks the thread.
                System.Windows.Forms.Application.DoEvents()
                SQL = "EXEC GetViolationHistoryForUnitID " & xNullFunctions.iNull(gCore.CurrentUnit.UnitID, 1, True)
                ' If SelectFill fails, or the "V" table is missing, the handler ends without any
                ' message.
                If DT.SelectFill(SQL, "V", DS, ErrString) Then
                    If DS.Tables("V") IsNot Nothing Then
                        transCount = DS.Tables("V").Rows.Count
                        ' The row count picks the path: 1 row opens that violation directly, 3
                        ' rows open the history picker so the user can choose one, and 0 rows show
                        ' the "no violations" box.
                        If transCount = 1 Then
                            Dim row = DS.Tables("V").Rows(0)

                            ' iNull maps a null ViolationID or UnitAccountID to 0 before the CInt
                            ' conversion.
                            Dim newVID As Integer = CInt(iNull(row("ViolationID"), 0, True))
                            Dim newUAID As Integer = CInt(iNull(row("UnitAccountID"), 0, True))

                            Dim newUA As UnitAccount = Nothing
                            Dim newViol As Violation = Nothing

                            SQL = "EXEC LoadUnitAccount " & xNullFunctions.iNull(newUAID, 1, True)
                            ' The same DataSet collects the "UA" and "Vio" tables next to "V".
                            ' Only the first row of each is used, because the loops exit after one
                            ' iteration.
                            DT.SelectFill(SQL, "UA", DS, ErrString)
                            For Each row1 As DataRow In DS.Tables("UA").Rows
                                newUA = New UnitAccount(row1, False)
                                newUA.LoadPrimaryContact(ErrString)
                                Exit For
                            Next
                            ' Without an owner account the violation form is not opened; the
                            ' message is shown and the handler returns.
                            If newUA Is Nothing Then MessageBox.Show("Problem loading the Owner Account for selected Unit.", gBrandName, MessageBoxButtons.OK, MessageBoxIcon.Error) : Return

                            SQL = "EXEC LoadViolation " & xNullFunctions.iNull(newVID, 1, True)
                            ' newViol stays Nothing if the load fails or returns no rows, and that
                            ' Nothing is passed to the frmViolation constructor.
                            If DT.SelectFill(SQL, "Vio", DS, ErrString) Then
                                If DS.Tables("Vio") IsNot Nothing Then
                                    For Each row1 As DataRow In DS.Tables("Vio").Rows
                                        newViol = New Violation(row1)
                                        Exit For
                                    Next
                                End If
                            End If

                            ' The form is kept in the fV field and shown non-modally, so this
                            ' handler returns while it stays open.
                            fV = New frmViolation(newViol)
                            fV.Unit = gCore.CurrentUnit
                            fV.UnitAccountID = newUA.ID
                            fV.Group = gCore.CurrentGroup
                            fV.Client = gCore.CurrentClient
                            fV.Show()
                            ' DoEvents lets the new form finish showing before BringToFront raises
                            ' it above the unit list.
                            System.Windows.Forms.Application.DoEvents()
                            fV.BringToFront()
                        ElseIf transCount > 1 Then
                            ' The history dialog receives the full "V" table, and its grid rows
                            ' carry their source DataRow in Tag, which is read back after OK.
                            Dim vH As New frmViolationHistory(DS.Tables("V"))
                            If vH.ShowDialog = DialogResult.OK Then
                                ' A dialog result of OK with no selected row opens nothing.
                                If vH.dgMain.SelectedRows.Count > 0 Then

                                    Dim row = CType(vH.dgMain.SelectedRows(0).Tag, DataRow)

                                    Dim newVID As Integer = CInt(iNull(row("ViolationID"), 0, True))
                                    Dim newUAID As Integer = CInt(iNull(row("UnitAccountID"), 0, True))

                                    Dim newUA As UnitAccount = Nothing
                                    Dim newViol As Violation = Nothing

                                    ' This branch repeats the single-row steps for the row the
                                    ' user picked: load the account, stop if it is missing, load
                                    ' the violation, then show the form.
                                    SQL = "EXEC LoadUnitAccount " & xNullFunctions.iNull(newUAID, 1, True)
                                    DT.SelectFill(SQL, "UA", DS, ErrString)
                                    For Each row1 As DataRow In DS.Tables("UA").Rows
                                        newUA = New UnitAccount(row1, False)
                                        newUA.LoadPrimaryContact(ErrString)
                                        Exit For
                                    Next
                                    If newUA Is Nothing Then MessageBox.Show("Problem loading the Owner Account for selected Unit.", gBrandName, MessageBoxButtons.OK, MessageBoxIcon.Error) : Return

                                    SQL = "EXEC LoadViolation " & xNullFunctions.iNull(newVID, 1, True)
                                    If DT.SelectFill(SQL, "Vio", DS, ErrString) Then
                                        If DS.Tables("Vio") IsNot Nothing Then
                                            For Each row1 As DataRow In DS.Tables("Vio").Rows
                                                newViol = New Violation(row1)
                                                Exit For
                                            Next
                                        End If
                                    End If

                                    fV = New frmViolation(newViol)
                                    fV.Unit = gCore.CurrentUnit
                                    fV.UnitAccountID = newUA.ID
                                    fV.Group = gCore.CurrentGroup
                                    fV.Client = gCore.CurrentClient
                                    fV.Show()
                                    System.Windows.Forms.Application.DoEvents()
                                    fV.BringToFront()
                                End If
                            End If
                        Else
                            MsgBox("There are no violations for this unit.", vbOKOnly + vbExclamation, "No Violations")
                            Return
                        End If
                    End If
                End If
            End If

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(TryCast(TryCast(System.Reflection.MethodInfo.GetCurrentMethod(), System.Reflection.MethodBase), System.Reflection.MethodBase), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(TryCast(TryCast(System.Reflection.MethodInfo.GetCurrentMethod(), System.Reflection.MethodBase), System.Reflection.MethodBase), sw.ElapsedMilliseconds, "Dashboard Toolboxes.Unit List")
        End Try
    End Sub

    Private Sub ZillowToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ZillowToolStripMenuItem.Click
        LoggingService.MethodTimeLogger.Enter(TryCast(TryCast(System.Reflection.MethodInfo.GetCurrentMethod(), System.Reflection.MethodBase), System.Reflection.MethodBase), "Dashboard Toolboxes.Unit List", {sender, e}, False)
        Dim sw = Stopwatch.StartNew()
        Try
            ' Nothing happens when there is no current unit.
            If gCore.CurrentUnit IsNot Nothing Then
                Dim U As Unit = gCore.CurrentUnit
                Dim StartURL As String = "http://www.zillow.com/homes/"
                Dim URL As String
                Dim CZ As String = U.City
                Dim SZ As String = U.State
                Dim ZZ As String = U.Zip

                ' String = in VB treats Nothing like "", so a missing or empty city, state or zip
                ' makes all three come from the client's official address, while Address1 still
                ' comes from the unit.
                If U.City = "" Or U.State = "" Or U.Zip = "" Then
                    CZ = gCore.CurrentClient.OfficialCity
                    SZ = gCore.CurrentClient.OfficialState
                    ZZ = gCore.CurrentClient.OfficialZip
                End If

                ' Spaces become hyphens and periods are removed. For example, "12 Oak St.,
                ' Springfield, IL  62701" becomes "12-Oak-St,-Springfield,-IL--62701" followed by
                ' "_rb/", and the two spaces before the zip give a double hyphen.
                URL = StartURL & String.Concat(U.Address1, ", ", CZ, ", ", SZ, "  ", ZZ).Replace(" ", "-").Replace(".", "") & "_rb/"

                ' Process.Start hands the URL to the shell, which opens it with the system's
                ' default handler for http links, outside this application.
                Process.Start(URL)

            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(TryCast(TryCast(System.Reflection.MethodInfo.GetCurrentMethod(), System.Reflection.MethodBase), System.Reflection.MethodBase), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(TryCast(TryCast(System.Reflection.MethodInfo.GetCurrentMethod(), System.Reflection.MethodBase), System.Reflection.MethodBase), sw.ElapsedMilliseconds, "Dashboard Toolboxes.Unit List")
        End Try
    End Sub

End Class
