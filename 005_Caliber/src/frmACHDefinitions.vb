' Lists the ACH definitions of the current unit account in a grid and offers toolbar actions to
' add, view, edit, delete and print them. SelectUnitAccount is the entry point: it stores the
' rental-group flag, then LoadACHDefinitions fills the grid from a stored procedure and tags each
' row with an ACHDefinition that the later actions read back. LoadPermissions sets the shared
' read-only flag, and the selection handler uses it to keep Edit and Delete off for users without
' write roles. After a successful add or edit, the grid reloads and either the rental group
' dashboard or the account dashboard is asked to reload, chosen by the stored flag. Each method
' wraps its body in enter, timing and fault logging and rethrows any exception.
Imports AlmeVo
Imports Caliber.Construction.Common_Objects
Imports Common_Objects
Imports SharedObjects

Public Class frmACHDefinitions
#Region "Properties"
    ''' <summary>
    ''' Written only by LoadPermissions and read by the selection handler, so a user lacking both
    ''' write roles keeps Edit and Delete disabled even after selecting a row.
    ''' </summary>
    Private bReadOnly As Boolean = False
    ''' <summary>
    ''' Set on each SelectUnitAccount call and read after a saved add or edit to pick which
    ''' dashboard is told to reload.
    ''' </summary>
    Private mbRentalGroup As Boolean = False
#End Region

#Region "Public Functions"
    ''' <summary>
    ''' Each call replaces the whole grid, so callers can use it both to open the form and to
    ''' refresh it.
    ''' </summary>
    Public Sub SelectUnitAccount(ByVal bRentalGroup As Boolean)
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod(), "Dashboard Toolboxes.ACH Definitions", New Object() {bRentalGroup}, False)
        Dim sw As Stopwatch = System.Diagnostics.Stopwatch.StartNew()
        Try
            mbRentalGroup = bRentalGroup
            LoadACHDefinitions()
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "Dashboard Toolboxes.ACH Definitions")
        End Try
    End Sub
#End Region

#Region "Private Functions"
    Private Sub LoadACHDefinitions()
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod(), "Dashboard Toolboxes.ACH Definitions", False)
        Dim sw As Stopwatch = System.Diagnostics.Stopwatch.StartNew()
        Try
            ' Stays 0 when there is no current unit account, and that 0 is what goes into the
            ' procedure call below.
            Dim lUnitAcctID As Integer = 0
            Dim sError As String = ""
            Dim DS As New DataSet
            Dim sSQL As String = ""

            If Not gCore.CurrentUnitAccount Is Nothing Then
                lUnitAcctID = gCore.CurrentUnitAccount.ID
            End If

            ' The result set is filled into a table named "ACH", and the loop below reads it by
            ' that same name.
            sSQL = "EXEC LoadACHDefinitions " & xNullFunctions.iNull(lUnitAcctID, 1, True)
            DT.SelectFill(sSQL, "ACH", DS, sError)
            ' Returning here skips the clear, the refill and LoadPermissions, so the grid keeps
            ' its previous rows; the Finally block still logs the elapsed time.
            If sError <> "" Then
                MsgBox(sError, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
                Exit Sub
            End If
            ' Clearing before the refill stops repeated loads (after each add or edit) from
            ' stacking duplicate rows.
            dgMain.ClearDG()
            For Each dbDRow As DataRow In DS.Tables("ACH").Rows
                Dim dbDGRow As New ControlsLib.DJDataGridViewRow
                Dim ACH As New Common_Objects.ACHDefinition(dbDRow)
                ' View, Edit and Delete all take the definition back from the row's Tag, so every
                ' grid row must carry an ACHDefinition here.
                dbDGRow.Tag = ACH
                ' Cells are given in column order: name, active flag, active payment plans,
                ' entered by. The active cell is True only when both flags hold, e.g. IsActive
                ' True with ShowAsActive False shows False.
                dbDGRow.CreateCells(dgMain, xNullFunctions.sNull(dbDRow!Name, 0, True), IIf(ACH.IsActive And ACH.ShowAsActive, True, False), ACH.ActivePaymentPlans, ACH.EnteredBy)

                dgMain.Rows.Add(dbDGRow)
            Next
            ' Permissions are applied after the rows are added, and SetProperties runs last on the
            ' filled grid.
            LoadPermissions()
            dgMain.SetProperties()
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "Dashboard Toolboxes.ACH Definitions")
        End Try
    End Sub
    Private Sub LoadPermissions()
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod(), "Dashboard Toolboxes.ACH Definitions", False)
        Dim sw As Stopwatch = System.Diagnostics.Stopwatch.StartNew()
        Try
            ' Either role on its own grants write access; the user becomes read-only only when
            ' both checks fail. The role names are matched exactly as written.
            If Not gUsr.CheckRoleProperty("Manage Unit ACH Definitions", True) And Not gUsr.CheckRoleProperty("Mange ACH Definitions", True) Then
                bReadOnly = True
            Else
                bReadOnly = False
            End If

            ' These buttons are set without checking for a selected row; the next SelectionChanged
            ' narrows Edit and Delete to when a row is selected.
            If bReadOnly Then
                tsbNew.Enabled = False
                tsbEdit.Enabled = False
                tsbDelete.Enabled = False
            Else
                tsbNew.Enabled = True
                tsbEdit.Enabled = True
                tsbDelete.Enabled = True
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "Dashboard Toolboxes.ACH Definitions")
        End Try
    End Sub
    ''' <summary>
    ''' A double-click prefers editing, falls back to viewing, and does nothing when both buttons
    ''' are disabled.
    ''' </summary>
    Private Sub dgMain_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgMain.CellDoubleClick
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod(), "Dashboard Toolboxes.ACH Definitions", New Object() {sender, e}, False)
        Dim sw As Stopwatch = System.Diagnostics.Stopwatch.StartNew()
        Try
            If tsbEdit.Enabled Then
                tsbEdit.PerformClick()
            Else
                If tsbView.Enabled Then
                    tsbView.PerformClick()
                End If
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "Dashboard Toolboxes.ACH Definitions")
        End Try
    End Sub

    Private Sub dgMain_SelectionChanged(sender As Object, e As EventArgs) Handles dgMain.SelectionChanged
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod(), "Dashboard Toolboxes.ACH Definitions", New Object() {sender, e}, False)
        Dim sw As Stopwatch = System.Diagnostics.Stopwatch.StartNew()
        Try
            ' View needs only a selected row, while Edit and Delete also need write access; with
            ' one row selected and bReadOnly True, only View is enabled.
            tsbView.Enabled = (dgMain.SelectedRows.Count > 0)
            tsbEdit.Enabled = (dgMain.SelectedRows.Count > 0 And Not bReadOnly)
            tsbDelete.Enabled = (dgMain.SelectedRows.Count > 0 And Not bReadOnly)
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "Dashboard Toolboxes.ACH Definitions")
        End Try
    End Sub
    Private Sub tsbNew_Click(sender As Object, e As EventArgs) Handles tsbNew.Click
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod(), "Dashboard Toolboxes.ACH Definitions", New Object() {sender, e}, False)
        Dim sw As Stopwatch = System.Diagnostics.Stopwatch.StartNew()
        Try
            ' The option dialog is shown first, and its SelectedButton and OneTimeAmount are
            ' handed to frmACH along with Nothing as the definition, which marks a new entry. The
            ' final True matches the edit path, while view passes False.
            Dim fNew As New frmNewACHOption
            Dim fFrm As New frmACH
            If fNew.ShowDialog() = DialogResult.OK Then
                fFrm.LoadForm(Nothing, gCore.CurrentUnitAccount.ID, gCore.CurrentUnitAccount.ClientID, fNew.SelectedButton, fNew.OneTimeAmount, True)
                If fFrm.ShowDialog = DialogResult.OK Then
                    ' The grid reloads only after an OK result, then the dashboard it sits on
                    ' is asked to reload.
                    LoadACHDefinitions()
                    If mbRentalGroup Then
                        'Make an RLS call to the admin form to reload dashboard upon save
                        If Not Globals.fMain.uAdmin.uRentalGroup Is Nothing Then Globals.fMain.uAdmin.uRentalGroup.fC.SelectUnitAccount()
                    Else
                        'Make an RLS call to the admin form to reload dashboard upon save
                        If Not Globals.fMain.uAdmin.uAcct.fC Is Nothing Then Globals.fMain.uAdmin.uAcct.fC.SelectUnitAccount()
                    End If
                End If
            End If
            ' Both dialogs are created before the option dialog is shown, so both are disposed
            ' here whatever it returned.
            fNew.Dispose()
            fFrm.Dispose()
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "Dashboard Toolboxes.ACH Definitions")
        End Try
    End Sub
    Private Sub tsbView_Click(sender As Object, e As EventArgs) Handles tsbView.Click
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod(), "Dashboard Toolboxes.ACH Definitions", New Object() {sender, e}, False)
        Dim sw As Stopwatch = System.Diagnostics.Stopwatch.StartNew()
        Try
            ' Without a selected row the click does nothing.
            If dgMain.SelectedRows.Count > 0 Then
                Dim fFrm As New frmACH
                Dim DR As DataGridViewRow = dgMain.SelectedRows(0)
                Dim ACH As Common_Objects.ACHDefinition = DR.Tag
                ' Viewing passes an empty option, a zero amount and False as the last argument,
                ' unlike the True used for add and edit.
                fFrm.LoadForm(ACH, gCore.CurrentUnitAccount.ID, gCore.CurrentUnitAccount.ClientID, "", 0D, False)
                DR.Tag = ACH
                ' The dialog result is ignored, so viewing never reloads the grid or the
                ' dashboard.
                fFrm.ShowDialog()
                fFrm.Dispose()
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "Dashboard Toolboxes.ACH Definitions")
        End Try
    End Sub
    Private Sub tsbEdit_Click(sender As Object, e As EventArgs) Handles tsbEdit.Click
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod(), "Dashboard Toolboxes.ACH Definitions", New Object() {sender, e}, False)
        Dim sw As Stopwatch = System.Diagnostics.Stopwatch.StartNew()
        Try
            If dgMain.SelectedRows.Count > 0 Then
                Dim fFrm As New frmACH
                Dim DR As DataGridViewRow = dgMain.SelectedRows(0)
                Dim ACH As Common_Objects.ACHDefinition = DR.Tag
                ' Same arguments as viewing except the final True.
                fFrm.LoadForm(ACH, gCore.CurrentUnitAccount.ID, gCore.CurrentUnitAccount.ClientID, "", 0D, True)
                DR.Tag = ACH
                If fFrm.ShowDialog = DialogResult.OK Then
                    ' Reloading the grid also reruns LoadPermissions, which turns New, Edit and
                    ' Delete back on for users with write access.
                    LoadACHDefinitions()
                    If mbRentalGroup Then
                        'Make an RLS call to the admin form to reload dashboard upon save
                        If Not Globals.fMain.uAdmin.uRentalGroup Is Nothing Then Globals.fMain.uAdmin.uRentalGroup.fC.SelectUnitAccount()
                    Else
                        'Make an RLS call to the admin form to reload dashboard upon save
                        If Not Globals.fMain.uAdmin.uAcct.fC Is Nothing Then Globals.fMain.uAdmin.uAcct.fC.SelectUnitAccount()
                    End If
                End If
                ' Disposed only inside the selected-row branch, since the form is created only
                ' there.
                fFrm.Dispose()
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "Dashboard Toolboxes.ACH Definitions")
        End Try
    End Sub
    Private Sub tsbDelete_Click(sender As Object, e As EventArgs) Handles tsbDelete.Click
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod(), "Dashboard Toolboxes.ACH Definitions", New Object() {sender, e}, False)
        Dim sw As Stopwatch = System.Diagnostics.Stopwatch.StartNew()
        Try
            Dim sSQL As String = ""

            If dgMain.SelectedRows.Count > 0 Then
                ' Answering No leaves both the database and the grid untouched.
                If MsgBox("Are you sure you want to delete this ACH Definition?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Confirm Delete") = MsgBoxResult.Yes Then
                    Dim sError As String = ""
                    ' The procedure receives the ID of the definition tagged on the first selected
                    ' row and the current user's RefID.
                    sSQL = "EXEC DeleteACHDefinition " & xNullFunctions.iNull(CType(dgMain.SelectedRows(0).Tag, Common_Objects.ACHDefinition).ID, 1, True) & ", " & xNullFunctions.iNull(gUsr.RefID, 1, True)
                    DT.ExecuteSQL(sSQL, sError, Nothing)
                    If sError <> "" Then
                        MsgBox(sError, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
                        ' On a database error the row stays in the grid, so what is shown still
                        ' matches the stored data.
                        Exit Sub
                    End If
                    ' Only the grid row is removed; unlike add and edit, there is no reload and
                    ' the dashboard is not asked to refresh.
                    dgMain.Rows.Remove(dgMain.SelectedRows(0))
                End If
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "Dashboard Toolboxes.ACH Definitions")
        End Try
    End Sub
    Private Sub tsbPrint_Click(sender As Object, e As EventArgs) Handles tsbPrint.Click
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod(), "Dashboard Toolboxes.ACH Definitions", New Object() {sender, e}, False)
        Dim sw As Stopwatch = System.Diagnostics.Stopwatch.StartNew()
        Try
            Dim errMsg As String = ""

            ' The report is built directly from the grid as it now stands and headed with the
            ' current account number, so it prints exactly the rows and columns shown.
            Dim repDG As Reports.DataGridReport = New Reports.DataGridReport(New CaliberData.ConnectionParameters(DT.ConnectionString, DT.URL, DT.ConnectionType, SharedObjects.Globals.gUsr), dgMain, "ACH Definitions", "Account: " & gCore.CurrentUnitAccount.AccountNumber, 1, gCore.CurrentUnitAccount.ClientID)
            ' On failure RunHTMLReport fills errMsg, which is shown instead of the viewer; the
            ' viewer opens only when the report ran.
            If Not repDG.RunHTMLReport(errMsg) Then
                MsgBox(errMsg, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
            Else

                ReportGenUtility.Functions.ShowReportViewer(repDG, False)
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "Dashboard Toolboxes.ACH Definitions")
        End Try
    End Sub

#End Region

End Class
